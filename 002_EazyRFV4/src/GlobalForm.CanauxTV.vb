' The main window's TV channel state, used by the TV channel screens.
Partial Public Class GlobalForm

    ''' <summary>The document uses its own (local) channel lists rather than the global ones.</summary>
    Public CanauxTVLocal As Boolean
    Public CanauxTVLocalFileName As String = ""
    Public mDocumentCanauxTVEnabled As Boolean = True
    Public mEnTournéeItem_List As New List(Of Object)

    ''' <summary>
    ''' These settings are copied once, when the form instance is built, because they are field
    ''' initializers. Later changes to My.Settings do not reach these fields unless something
    ''' assigns them again.
    ''' </summary>
    Public mVideoStandard As StandardVideo = My.Settings.StandardVideo
    Public mBloquerCanauxNTSC As Boolean = My.Settings.BloquerCanauxNTSC
    Public mBloquerCanauxPALBG As Boolean = My.Settings.BloquerCanauxPALBG
    Public mBloquerCanauxPALI As Boolean = My.Settings.BloquerCanauxPALI
    Public mBloquerCanauxSECAML700 As Boolean = My.Settings.BloquerCanauxSECAML700
    Public mBloquerCanauxSECAML As Boolean = My.Settings.BloquerCanauxSECAML
    Public mDuplexGapSECAML700 As Boolean = My.Settings.DuplexGapSECAML700
    Public mDuplexGapSECAML As Boolean = My.Settings.DuplexGapSECAML
    Public mDuplexGap10MHzSECAML As Boolean = My.Settings.DuplexGap10MHzSECAML

    ''' <summary>
    ''' Each standard's local list is built through CanalTV_Item.Liste with its own count: 68 for
    ''' NTSC, 60 for both PAL lists and 64 for SECAM L.
    ''' </summary>
    Public mCanauxTV_NTSC_ListLocal As List(Of CanalTV_NTSC_Item) = CanalTV_Item.Liste(Of CanalTV_NTSC_Item)(68)
    Public mCanauxTV_PALBG_ListLocal As List(Of CanalTV_PALBG_Item) = CanalTV_Item.Liste(Of CanalTV_PALBG_Item)(60)
    Public mCanauxTV_PALI_ListLocal As List(Of CanalTV_PALI_Item) = CanalTV_Item.Liste(Of CanalTV_PALI_Item)(60)
    Public mCanauxTV_SECAML_ListLocal As List(Of CanalTV_SECAML_Item) = CanalTV_Item.Liste(Of CanalTV_SECAML_Item)(64)

    ''' <summary>
    ''' A second set of lists, built by separate calls with the same type and count arguments as the
    ''' local lists above, so each backup starts out built the same way as its partner.
    ''' </summary>
    Public mCanauxTV_NTSC_ListLocal_Backup As List(Of CanalTV_NTSC_Item) = CanalTV_Item.Liste(Of CanalTV_NTSC_Item)(68)
    Public mCanauxTV_PALBG_ListLocal_Backup As List(Of CanalTV_PALBG_Item) = CanalTV_Item.Liste(Of CanalTV_PALBG_Item)(60)
    Public mCanauxTV_PALI_ListLocal_Backup As List(Of CanalTV_PALI_Item) = CanalTV_Item.Liste(Of CanalTV_PALI_Item)(60)
    Public mCanauxTV_SECAML_ListLocal_Backup As List(Of CanalTV_SECAML_Item) = CanalTV_Item.Liste(Of CanalTV_SECAML_Item)(64)

    ''' <summary>
    ''' The active lists start empty rather than being built through Liste, unlike the two sets
    ''' above.
    ''' </summary>
    Public mCanauxTV_NTSC_ActifsListLocal As New List(Of CanalTV_NTSC_Item)
    Public mCanauxTV_PALBG_ActifsListLocal As New List(Of CanalTV_PALBG_Item)
    Public mCanauxTV_PALI_ActifsListLocal As New List(Of CanalTV_PALI_Item)
    Public mCanauxTV_SECAML_ActifsListLocal As New List(Of CanalTV_SECAML_Item)

End Class

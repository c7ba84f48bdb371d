''' <summary>
''' The TV channel options and channel lists shared by the screens. The options stand for the
''' user settings that the options page reads on load: setting one saves it.
''' </summary>
Public Module GlobalVariables

    ''' <summary>
    ''' Each list is built once, when the module is first used, by CanalTV_Item.Liste with the count
    ''' given here (68, 60, 60, 64); the NomCanal functions below search these same list objects.
    ''' </summary>
    Public CanauxNTSC As List(Of CanalTV_NTSC_Item) = CanalTV_Item.Liste(Of CanalTV_NTSC_Item)(68)
    Public CanauxPALBG As List(Of CanalTV_PALBG_Item) = CanalTV_Item.Liste(Of CanalTV_PALBG_Item)(60)
    Public CanauxPALI As List(Of CanalTV_PALI_Item) = CanalTV_Item.Liste(Of CanalTV_PALI_Item)(60)
    Public CanauxSECAML As List(Of CanalTV_SECAML_Item) = CanalTV_Item.Liste(Of CanalTV_SECAML_Item)(64)

    ''' <summary>
    ''' Every setter below writes its value to My.Settings and calls Save straight away, so each
    ''' change is kept at once, even when the value is unchanged. Every getter reads My.Settings
    ''' again, so a value set elsewhere is seen at the next read.
    ''' </summary>
    Public Property BloquerCanauxNTSC As Boolean
        Get
            Return My.Settings.BloquerCanauxNTSC
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BloquerCanauxNTSC = value
            My.Settings.Save()
        End Set
    End Property

    Public Property BloquerCanauxPALBG As Boolean
        Get
            Return My.Settings.BloquerCanauxPALBG
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BloquerCanauxPALBG = value
            My.Settings.Save()
        End Set
    End Property

    Public Property BloquerCanauxPALI As Boolean
        Get
            Return My.Settings.BloquerCanauxPALI
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BloquerCanauxPALI = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' The SECAML700 pair (this blocking flag and DuplexGapSECAML700) is stored apart from the
    ''' SECAML flags further down. Setting one pair leaves the other pair unchanged.
    ''' </summary>
    Public Property BloquerCanauxSECAML700 As Boolean
        Get
            Return My.Settings.BloquerCanauxSECAML700
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BloquerCanauxSECAML700 = value
            My.Settings.Save()
        End Set
    End Property

    Public Property DuplexGapSECAML700 As Boolean
        Get
            Return My.Settings.DuplexGapSECAML700
        End Get
        Set(ByVal value As Boolean)
            My.Settings.DuplexGapSECAML700 = value
            My.Settings.Save()
        End Set
    End Property

    Public Property BloquerCanauxSECAML As Boolean
        Get
            Return My.Settings.BloquerCanauxSECAML
        End Get
        Set(ByVal value As Boolean)
            My.Settings.BloquerCanauxSECAML = value
            My.Settings.Save()
        End Set
    End Property

    Public Property DuplexGapSECAML As Boolean
        Get
            Return My.Settings.DuplexGapSECAML
        End Get
        Set(ByVal value As Boolean)
            My.Settings.DuplexGapSECAML = value
            My.Settings.Save()
        End Set
    End Property

    Public Property DuplexGap10MHzSECAML As Boolean
        Get
            Return My.Settings.DuplexGap10MHzSECAML
        End Get
        Set(ByVal value As Boolean)
            My.Settings.DuplexGap10MHzSECAML = value
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>The name of an NTSC channel: its stored name, else its number; "" for no such channel.</summary>
    Public Function NomCanalNTSC(ByVal Canal As Integer) As String
        Return NomCanal(CanauxNTSC, Canal)
    End Function

    ''' <summary>
    ''' Like NomCanalNTSC, each of these hands its own list to NomCanal, so all four follow the same
    ''' naming rule.
    ''' </summary>
    Public Function NomCanalPALBG(ByVal Canal As Integer) As String
        Return NomCanal(CanauxPALBG, Canal)
    End Function

    Public Function NomCanalPALI(ByVal Canal As Integer) As String
        Return NomCanal(CanauxPALI, Canal)
    End Function

    Public Function NomCanalSECAML(ByVal Canal As Integer) As String
        Return NomCanal(CanauxSECAML, Canal)
    End Function

    ''' <summary>
    ''' This is a linear search, and the first item whose Canal matches wins if a number appears
    ''' twice. Example: for channel 5 stored with Name "", the result is "5". For a number that is
    ''' in no item, the result is "".
    ''' </summary>
    Private Function NomCanal(Of T As CanalTV_Item)(ByVal Liste As List(Of T), ByVal Canal As Integer) As String
        For Each Item As T In Liste
            If Item.Canal = Canal Then
                ' In Visual Basic, Nothing compares equal to "", so an item whose Name is Nothing
                ' also falls back to its number.
                If Item.Name <> "" Then Return Item.Name
                Return CStr(Canal)
            End If
        Next
        Return ""
    End Function

End Module

Imports RegisControlLibrary

Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Slot k holds the button for channel k+2, so slots 0 to 59 cover channels 2 to 61; the array
    ''' needs at least 60 slots before the routine runs.
    ''' </summary>
    Public CanauxTVPALIChkBox() As GradientButton
    ''' <summary>
    ''' When True, slots 46 and up (channels 48 to 61) are hidden and disabled, or only disabled in
    ''' the local pass.
    ''' </summary>
    Public CurrentBloquerCanauxPALI As Boolean

    Private Sub AfficherCanauxTV_PALI()
        Dim i As Integer
        Dim CtrlName As String
        Dim CTrx As System.Windows.Forms.Control
        Dim GB As GradientButton
        Dim Item As CanalTV_PALI_Item

        For Each CTrx In CanauxTVPALIButtonsPan.Controls
            If Not (TypeOf CTrx Is GradientButton) Then Continue For
            GB = DirectCast(CTrx, GradientButton)
            GB.mImagesList.Add(New ImageDefinition)
            GB.mImagesList(0).ImageX = My.Resources.Ok
            GB.mImagesList(0).ImagePos = GeneralButton.ImgPosition.CenterEnable
            GB.mImagesList(0).ImageAllwaysEnabled = True
            GB.mImagesList(0).ImageDsp = False
            GB.mImagesList(0).ImageMarginH = 0
            GB.mImagesList(0).ImageMarginV = 0
            ToolTip1.SetToolTip(GB, EncodedStrings.Table.GetString(487132))
            ' A Tag of Nothing or zero converts to False and becomes 0; the local pass uses this
            ' flag to whiten a button only once and then sets Tag to 1.
            If Not CBool(GB.Tag) Then GB.Tag = 0
        Next

        ' Channels 2 to 9 and 10 to 61 use different name patterns, so two loops fill slots 0 to 7
        ' and 8 to 59.
        For i = 2 To 9
            CtrlName = EncodedStrings.Table.GetString(487140) & CStr(i) & EncodedStrings.Table.GetString(487150)
            CanauxTVPALIChkBox(i - 2) = CType(CanauxTVPALIButtonsPan.Controls(CtrlName), GradientButton)
        Next

        For i = 10 To 61
            CtrlName = EncodedStrings.Table.GetString(487174) & CStr(i) & EncodedStrings.Table.GetString(487182)
            CanauxTVPALIChkBox(i - 2) = CType(CanauxTVPALIButtonsPan.Controls(CtrlName), GradientButton)
        Next

        For i = 0 To CanauxData.PALI.CanauxSelection.Count - 1
            Item = CanauxData.PALI.CanauxSelection(i)
            ' Channel numbers map to slots by subtracting two, so channel 5 goes to slot 3.
            CanauxTVPALIChkBox(Item.Canal - 2).Visible = True
            CanauxTVPALIChkBox(Item.Canal - 2).Checked = True
        Next

        For i = 0 To 59
            Item = CanauxData.PALI.CanauxListe(i)
            ' Slots 0 to 18 (channels 2 to 20) keep the state set from CanauxSelection; from slot
            ' 19 on, the list's Selected flag replaces it.
            If i < 19 Then Continue For
            If Item.Selected Then
                CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = True
                CanauxTVPALIChkBox(i).Visible = True
                CanauxTVPALIChkBox(i).Checked = True
                CanauxTVPALIChkBox(i).Enabled = True
            Else
                CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = False
                CanauxTVPALIChkBox(i).Visible = False
                CanauxTVPALIChkBox(i).Checked = False
                CanauxTVPALIChkBox(i).Enabled = False
            End If
            If i >= 46 And CurrentBloquerCanauxPALI Then
                CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = False
                CanauxTVPALIChkBox(i).Visible = False
                CanauxTVPALIChkBox(i).Checked = False
                CanauxTVPALIChkBox(i).Enabled = False
            End If
            ' Stores the image state as it stands after the lock has been applied.
            CanauxTVPALIChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp
        Next

        ' Buttons hidden by the earlier pass stay hidden here; only the enabled state and the
        ' image flag change.
        If mGlobalForm.CanauxTVLocal Then
            For i = 0 To 59
                If i < 19 Then Continue For
                CanauxTVPALIChkBox(i).Enabled = True
                Item = mGlobalForm.mCanauxTV_PALI_ListLocal(i)
                Item.TooltipText = Item.Name
                If Item.Selected Then
                    CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = True
                Else
                    CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = False
                End If
                If Not CBool(CanauxTVPALIChkBox(i).Tag) Then
                    CanauxTVPALIChkBox(i).GradientStartColor = Color.White
                    CanauxTVPALIChkBox(i).GradientEndColor = Color.White
                    CanauxTVPALIChkBox(i).Tag = 1
                End If
                If i >= 46 And CurrentBloquerCanauxPALI Then
                    CanauxTVPALIChkBox(i).Enabled = False
                End If
                CanauxTVPALIChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp
            Next
        End If
    End Sub

End Class

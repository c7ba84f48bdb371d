' Builds the grid of PALBG channel buttons in CanauxTVPALBGButtonsPan. It first resets every
' gradient button in the panel with a hidden check image, then maps channel numbers 2 to 61 onto
' CanauxTVPALBGChkBox indices 0 to 59 and paints the official channels in white. Each button then
' shows its selection from CanauxData.PALBG.CanauxListe, and only selected channels are enabled.
' When mGlobalForm.CanauxTVLocal is set, a second pass applies mGlobalForm's local list instead,
' enables every displayed button and grays each one once. CurrentBloquerCanauxPALBG disables the
' last channel in both passes.
Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    Public mGlobalForm As GlobalForm
    ''' <summary>
    ''' Indexed by channel number minus 2, so index 0 is channel 2 and index 59 is channel 61. It
    ''' must hold at least 60 elements before AfficherCanauxTV_PALBG fills it.
    ''' </summary>
    Public CanauxTVPALBGChkBox() As RegisControlLibrary.GradientButton
    ''' <summary>
    ''' When True, the button at index 59 (channel 61) is unchecked and disabled in the shared pass,
    ''' and only disabled in the local pass.
    ''' </summary>
    Public CurrentBloquerCanauxPALBG As Boolean

#Region "Affichage et remise à O du tableau des canaux PALBG"
    ''' <summary>
    ''' Both channel lists must hold at least 60 items, and each generated name must match a control
    ''' in the panel, otherwise a later property access fails on a missing button.
    ''' </summary>
    Private Sub AfficherCanauxTV_PALBG()
        Dim i As Integer
        Dim GroupBtnName As String
        Dim mItemCtrl As System.Windows.Forms.Control
        Dim GroupBtn As RegisControlLibrary.GradientButton
        Dim CurrentCanalTV As CanalTV_PALBG_Item

        GroupBtnName = EncodedStrings.Table.GetString(487038)

        'Remise à 0 de tous les canaux
        For Each mItemCtrl In CanauxTVPALBGButtonsPan.Controls
            If TypeOf mItemCtrl Is RegisControlLibrary.GradientButton Then
                GroupBtn = mItemCtrl
                ' Element 0 of mImagesList carries the check mark that the later loops show or
                ' hide through ImageDsp. It starts hidden here.
                GroupBtn.mImagesList.Add(New RegisControlLibrary.ImageDefinition)
                GroupBtn.mImagesList(0).ImageX = My.Resources.CE_Box_Checked_Black
                GroupBtn.mImagesList(0).ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.CenterEnable
                GroupBtn.mImagesList(0).ImageAllwaysEnabled = True
                GroupBtn.mImagesList(0).ImageDsp = False
                GroupBtn.mImagesList(0).ImageMarginH = 0
                GroupBtn.mImagesList(0).ImageMarginV = 0
                ToolTip1.SetToolTip(GroupBtn, EncodedStrings.Table.GetString(487046))
                ' Buttons whose Tag is already truthy keep it. The rest get 0, so the local pass
                ' below grays them once.
                If Not CBool(GroupBtn.Tag) Then
                    GroupBtn.Tag = 0
                End If
            End If
        Next

        'Mise en place des canaux PALBG
        For i = 2 To 9
            GroupBtnName = EncodedStrings.Table.GetString(487054) & CStr(i) & EncodedStrings.Table.GetString(487064)
            ' Example: i = 2 stores its button at index 0. The second loop puts different name
            ' parts around the number, and i = 10 lands at index 8.
            CanauxTVPALBGChkBox(i - 2) = CanauxTVPALBGButtonsPan.Controls(GroupBtnName)
        Next
        For i = 10 To 61
            GroupBtnName = EncodedStrings.Table.GetString(487090) & CStr(i) & EncodedStrings.Table.GetString(487098)
            CanauxTVPALBGChkBox(i - 2) = CanauxTVPALBGButtonsPan.Controls(GroupBtnName)
        Next

        'Détermination de la Zone Active du CH officiel
        For i = 0 To CanauxData.PALBG.CanauxOfficiels.Count - 1
            CurrentCanalTV = CanauxData.PALBG.CanauxOfficiels.Item(i)
            ' Official channels get white text, but the following loop repaints any unselected one
            ' black.
            CanauxTVPALBGChkBox(CurrentCanalTV.Canal - 2).ForeColor = Color.White
            UpdateGlobalFontColor(CanauxTVPALBGChkBox(CurrentCanalTV.Canal - 2), Color.White)
        Next

        For i = 0 To 59
            CurrentCanalTV = CanauxData.PALBG.CanauxListe.Item(i)
            ' Indices 11 to 18, which are channels 13 to 20, are skipped here and in the local
            ' pass, so their buttons keep only the reset state.
            If Not (i > 10 And i < 19) Then
                If CurrentCanalTV.Selected Then
                    CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp = True
                    CanauxTVPALBGChkBox(i).ForeColor = Color.White
                    UpdateGlobalFontColor(CanauxTVPALBGChkBox(i), Color.White)
                    CanauxTVPALBGChkBox(i).Enabled = True
                Else
                    CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp = False
                    CanauxTVPALBGChkBox(i).ForeColor = Color.Black
                    UpdateGlobalFontColor(CanauxTVPALBGChkBox(i), Color.Black)
                    CanauxTVPALBGChkBox(i).Enabled = False
                End If
                ' This runs after the selection branch, so it overrides a selected channel 61.
                If i >= 59 And CurrentBloquerCanauxPALBG Then
                    CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp = False
                    CanauxTVPALBGChkBox(i).ForeColor = Color.Black
                    UpdateGlobalFontColor(CanauxTVPALBGChkBox(i), Color.Black)
                    CanauxTVPALBGChkBox(i).Enabled = False
                End If
                ' ImageDspBefore records the check state as it stands after this pass.
                CanauxTVPALBGChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp
            End If
        Next

        ' Without local channels, the shared list's state is final. Otherwise the pass below
        ' replaces the check marks.
        If mGlobalForm.CanauxTVLocal = False Then
            Return
        End If

        'Affichage des Canaux TV
        For i = 0 To 59
            If Not (i > 10 And i < 19) Then
                CanauxTVPALBGChkBox(i).Enabled = True
                CurrentCanalTV = mGlobalForm.mCanauxTV_PALBG_ListLocal.Item(i)
                CurrentCanalTV.TooltipText = CurrentCanalTV.Name
                ' Only the check mark follows the local list here. The text color set earlier is
                ' left as it is.
                If CurrentCanalTV.Selected Then
                    CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp = True
                Else
                    CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp = False
                End If
                ' Tag works as a once-only marker: a falsy Tag gets the gray background and
                ' becomes 1, so repeated calls do not repaint that button.
                If Not CBool(CanauxTVPALBGChkBox(i).Tag) Then
                    CanauxTVPALBGChkBox(i).BackColor = Color.Gray
                    UpdateGlobalBackColor(CanauxTVPALBGChkBox(i), Color.Gray)
                    CanauxTVPALBGChkBox(i).Tag = 1
                End If
                ' Unlike the shared pass, this pass leaves the blocked channel 61's check mark in
                ' place and only disables the button.
                If i >= 59 And CurrentBloquerCanauxPALBG Then
                    CanauxTVPALBGChkBox(i).Enabled = False
                End If
                CanauxTVPALBGChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVPALBGChkBox(i).mImagesList(0).ImageDsp
            End If
        Next
    End Sub
#End Region
End Class

' Mirrors the form's per-standard channel selection into mGlobalForm's local lists and keeps a
' summary label of selected channel buttons up to date. A click on a channel button may toggle its
' displayed image, which stands for "selected", and mark the document modified. Every click then
' triggers a recount through UpdateNbCanauxLocaux. That method dispatches on CurrentStandardVideo
' and caches InfosOptions.Text afterwards. Each recount tallies selected buttons by their Tag,
' hides TagWin when nothing is selected, and otherwise composes its text and stores it in a
' per-standard field.
Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Channel buttons for NTSC; the recount reads indexes 0 to 67, and a button counts as selected
    ''' while mImagesList(0).ImageDsp is True.
    ''' </summary>
    Public CanauxTVChkBox() As RegisControlLibrary.GradientButton

    ''' <summary>
    ''' Last TagWin text composed for NTSC; it is written only when at least one channel is
    ''' selected, so it keeps older text once the count drops to zero.
    ''' </summary>
    Private TagWinTextNTSC As String
    Private TagWinTextPALBG As String

    ''' <summary>
    ''' Copy of InfosOptions.Text taken after every recount dispatch.
    ''' </summary>
    Public InfosOptionsText As String

    ''' <summary>
    ''' Copies Selected flags index by index over fixed counts (68 NTSC, 60 PAL B/G, 60 PAL I, 64
    ''' SECAM L), so both sides must hold at least that many entries. Each active list is rebuilt by
    ''' clearing it and re-adding the items in order.
    ''' </summary>
    Private Sub ChargeCanauxLocaux()

        Dim i As Integer

        For i = 0 To 67
            mGlobalForm.mCanauxTV_NTSC_ListLocal(i).Selected = mCanauxTV_NTSC_List(i).Selected
        Next
        ' Clearing first stops repeated calls from appending duplicates.
        mGlobalForm.mCanauxTV_NTSC_ActifsListLocal.Clear()
        For i = 0 To mCanauxTV_NTSC_ActifsList.Count - 1
            mGlobalForm.mCanauxTV_NTSC_ActifsListLocal.Add(mCanauxTV_NTSC_ActifsList(i))
        Next

        For i = 0 To 59
            mGlobalForm.mCanauxTV_PALBG_ListLocal(i).Selected = mCanauxTV_PALBG_List(i).Selected
        Next
        mGlobalForm.mCanauxTV_PALBG_ActifsListLocal.Clear()
        For i = 0 To mCanauxTV_PALBG_ActifsList.Count - 1
            mGlobalForm.mCanauxTV_PALBG_ActifsListLocal.Add(mCanauxTV_PALBG_ActifsList(i))
        Next

        For i = 0 To 59
            mGlobalForm.mCanauxTV_PALI_ListLocal(i).Selected = mCanauxTV_PALI_List(i).Selected
        Next
        mGlobalForm.mCanauxTV_PALI_ActifsListLocal.Clear()
        For i = 0 To mCanauxTV_PALI_ActifsList.Count - 1
            mGlobalForm.mCanauxTV_PALI_ActifsListLocal.Add(mCanauxTV_PALI_ActifsList(i))
        Next

        For i = 0 To 63
            mGlobalForm.mCanauxTV_SECAML_ListLocal(i).Selected = mCanauxTV_SECAML_List(i).Selected
        Next
        mGlobalForm.mCanauxTV_SECAML_ActifsListLocal.Clear()
        For i = 0 To mCanauxTV_SECAML_ActifsList.Count - 1
            mGlobalForm.mCanauxTV_SECAML_ActifsListLocal.Add(mCanauxTV_SECAML_ActifsList(i))
        Next

    End Sub

    Private Sub CanauxTVChkBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim x As RegisControlLibrary.GradientButton

        ' While the lock box is checked nothing toggles, but the recount below still runs.
        If (VerrouChkBox.Checked = False) Then
            x = sender

            ' Buttons with a non-empty LabelStr1 toggle on a plain click; buttons with an empty
            ' label toggle only while Ctrl is held.
            If (x.LabelStr1 <> "") Then
                x.mImagesList(0).ImageDsp = Not x.mImagesList(0).ImageDsp
                DocModifié(True)
            ElseIf ((ModifierKeys And Keys.Control) = Keys.Control) Then
                x.mImagesList(0).ImageDsp = Not x.mImagesList(0).ImageDsp
                DocModifié(True)
            End If
        End If

        ' Runs whether or not a toggle happened.
        UpdateNbCanauxLocaux()

    End Sub

#Region "Update Nbs Locaux"

    Public Sub UpdateNbCanauxLocaux()

        Select Case (CurrentStandardVideo)
            Case StandardVideo.NTSC
                UpdateNbCanauxLocaux_NTSC()
            Case StandardVideo.PALBG
                UpdateNbCanauxLocaux_PALBG()
            Case StandardVideo.PALI
                UpdateNbCanauxLocaux_PALI()
            Case StandardVideo.SECAML
                UpdateNbCanauxLocaux_SECAML()
        End Select

        InfosOptionsText = InfosOptions.Text

    End Sub

    Public Sub UpdateNbCanauxLocaux_NTSC()

        Dim XX As Integer
        Dim NbSel As Integer
        Dim NbAutres As Integer
        Dim NbTag1 As Integer

        NbSel = 0
        NbAutres = 0
        NbTag1 = 0

        ' Set before the lock test, so the list count shows even when locked; with the lock
        ' checked, NbSel stays 0 and TagWin is hidden.
        InfosOptions.Text = Str(mGlobalForm.mCanauxTV_NTSC_ListLocal.Count) & Langues.Courante.Texte(1711, "")

        If (VerrouChkBox.Checked = False) Then
            ' A Tag of Nothing or 1 counts toward NbTag1, and any other Tag counts toward
            ' NbAutres. Example: three selected buttons with Tags Nothing, 1 and 2 give NbSel 3,
            ' NbTag1 2, NbAutres 1.
            For XX = 0 To 67
                If (CanauxTVChkBox(XX).mImagesList(0).ImageDsp = True) Then
                    NbSel = NbSel + 1
                    If (IsNothing(CanauxTVChkBox(XX).Tag)) Then
                        NbTag1 = NbTag1 + 1
                    ElseIf (CanauxTVChkBox(XX).Tag = 1) Then
                        NbTag1 = NbTag1 + 1
                    Else
                        NbAutres = NbAutres + 1
                    End If
                End If
            Next
        End If

        If (NbSel = 0) Then
            TagWin.Visible = False
            Exit Sub
        End If

        TagWin.Visible = True

        ' One selection picks text 1461 or 1460 by its Tag. With more, the example counts (3, 1,
        ' 2) take the mixed branch, showing all three numbers; Str adds a leading space to each.
        If (NbSel = 1) Then
            If (NbTag1 <> 0) Then
                TagWin.Text = Langues.Courante.Texte(1461, "")
            Else
                TagWin.Text = Langues.Courante.Texte(1460, "")
            End If
        ElseIf ((NbAutres > 0) And (NbTag1 > 0)) Then
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, " / ") & Str(NbAutres) & " TV [BG] / " & Str(NbTag1) & Langues.Courante.Texte(1463, " TV Ana.")
        ElseIf (NbAutres <> 0) Then
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbAutres) & ""
        Else
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbTag1) & Langues.Courante.Texte(1463, "")
        End If

        ' Reached only when NbSel > 0.
        TagWinTextNTSC = TagWin.Text

    End Sub

    Public Sub UpdateNbCanauxLocaux_PALBG()

        Dim XX As Integer
        Dim NbSel As Integer
        Dim NbAutres As Integer
        Dim NbTag1 As Integer

        NbSel = 0
        NbAutres = 0
        NbTag1 = 0

        ' Shows the local PAL B/G list count minus 8; for example, 60 entries display as 52.
        InfosOptions.Text = Str(mGlobalForm.mCanauxTV_PALBG_ListLocal.Count - 8) & Langues.Courante.Texte(1712, "")

        ' Calcul du nb de chaînes activées
        If (VerrouChkBox.Checked = False) Then
            ' Same tally as NTSC, over CanauxTVPALBGChkBox indexes 0 to 59.
            For XX = 0 To 59
                If (CanauxTVPALBGChkBox(XX).mImagesList(0).ImageDsp = True) Then
                    NbSel = NbSel + 1
                    If (IsNothing(CanauxTVPALBGChkBox(XX).Tag)) Then
                        NbTag1 = NbTag1 + 1
                    ElseIf (CanauxTVPALBGChkBox(XX).Tag = 1) Then
                        NbTag1 = NbTag1 + 1
                    Else
                        NbAutres = NbAutres + 1
                    End If
                End If
            Next
        End If

        If (NbSel = 0) Then
            TagWin.Visible = False
            Exit Sub
        End If

        TagWin.Visible = True

        If (NbSel = 1) Then
            If (NbTag1 <> 0) Then
                TagWin.Text = Langues.Courante.Texte(1461, "")
            Else
                TagWin.Text = Langues.Courante.Texte(1460, "")
            End If
        ElseIf ((NbAutres > 0) And (NbTag1 > 0)) Then
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, " / ") & Str(NbAutres) & " TV [" & "B/G" & "] / " & Str(NbTag1) & Langues.Courante.Texte(1463, " TV Ana.")
        ElseIf (NbAutres <> 0) Then
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbAutres) & ""
        Else
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbTag1) & Langues.Courante.Texte(1463, "")
        End If

        ' Stored only when at least one PAL B/G channel is selected.
        TagWinTextPALBG = TagWin.Text

    End Sub

#End Region

End Class

Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    Public ToolTip As DalraTec.Tooltip
    Public ChZoneTexte As New DalraTec.ZoneTexte
    Private mListeModifiee As Boolean
    ''' <summary>
    ''' Set only through DocModifié, whenever a click toggles a tick.
    ''' </summary>
    Private mSelectionModifiee As Boolean
    ''' <summary>The SECAM L 700 band is offered.</summary>
    Private mSECAML700Disponible As Boolean
    ''' <summary>
    ''' The file name from the last file dialog. It stays empty until a dialog has been shown.
    ''' </summary>
    Private mOuvrirPath As String = ""

    ' The window's own copy of the channel selections, copied into the main window's local lists on OK.
    Public mCanauxTV_NTSC_List As List(Of CanalTV_NTSC_Item) = CanalTV_Item.Liste(Of CanalTV_NTSC_Item)(68)
    Public mCanauxTV_PALBG_List As List(Of CanalTV_PALBG_Item) = CanalTV_Item.Liste(Of CanalTV_PALBG_Item)(60)
    Public mCanauxTV_PALI_List As List(Of CanalTV_PALI_Item) = CanalTV_Item.Liste(Of CanalTV_PALI_Item)(60)
    Public mCanauxTV_SECAML_List As List(Of CanalTV_SECAML_Item) = CanalTV_Item.Liste(Of CanalTV_SECAML_Item)(64)
    ''' <summary>
    ''' The Actifs lists hold the same item objects as the full lists, limited to the selected ones,
    ''' in channel order.
    ''' </summary>
    Public mCanauxTV_NTSC_ActifsList As New List(Of CanalTV_NTSC_Item)
    Public mCanauxTV_PALBG_ActifsList As New List(Of CanalTV_PALBG_Item)
    Public mCanauxTV_PALI_ActifsList As New List(Of CanalTV_PALI_Item)
    Public mCanauxTV_SECAML_ActifsList As New List(Of CanalTV_SECAML_Item)

#Region "Affichage NTSC"
    Private Sub AfficherCanauxTV_NTSC()
        Dim i As Integer
        Dim GroupBtn As RegisControlLibrary.GradientButton
        Dim CurrentCanalTV As CanalTV_NTSC_Item

        'Remise à 0 de tous les canaux
        For Each GroupBtn In CanauxTVNTSCButtonsPan.Controls.OfType(Of RegisControlLibrary.GradientButton)()
            ' Each call appends another ImageDefinition, while only entry 0 is set up and used
            ' here.
            GroupBtn.mImagesList.Add(New RegisControlLibrary.ImageDefinition)
            GroupBtn.mImagesList(0).ImageX = My.Resources.CE_Box_Checked_Black
            GroupBtn.mImagesList(0).ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.CenterEnable
            GroupBtn.mImagesList(0).ImageAllwaysEnabled = True
            GroupBtn.mImagesList(0).ImageDsp = False
            ' CBool is False for a Tag of Nothing or 0, so any unmarked button gets Tag 0. The
            ' local pass below then sets Tag to 1 when it greys the button.
            If Not CBool(GroupBtn.Tag) Then GroupBtn.Tag = 0
        Next

        For i = 2 To 69
            ' Buttons are found by name, for example channel 5 is "CH05GrdBtn", and go to slot
            ' channel − 2. A name that is not found leaves Nothing in that slot.
            CanauxTVChkBox(i - 2) = CanauxTVNTSCButtonsPan.Controls("CH" & Format(i, "00") & "GrdBtn")
        Next

        ' Blocking turns off indices 50 to 67 (channels 52 to 69).
        For i = 0 To 67
            ' In global mode the global selection decides both the tick and whether the button is
            ' enabled, so an unselected channel cannot be clicked.
            CurrentCanalTV = GlobalVariables.CanauxNTSC(i)
            CanauxTVChkBox(i).mImagesList(0).ImageDsp = CurrentCanalTV.Selected
            CanauxTVChkBox(i).Enabled = CurrentCanalTV.Selected
            ' Index 50 is channel 52, so blocking clears and disables channels 52–69.
            If i >= 50 And CurrentBloquerCanauxNTSC Then
                CanauxTVChkBox(i).mImagesList(0).ImageDsp = False
                CanauxTVChkBox(i).Enabled = False
            End If
            CanauxTVChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVChkBox(i).mImagesList(0).ImageDsp
        Next

        ' In global mode the display ends here. The local pass below replaces the ticks with the
        ' main window's local selection.
        If mGlobalForm.CanauxTVLocal = False Then
            Return
        End If

        For i = 0 To 67
            ' In local mode every channel is enabled first, and the blocked ones are disabled
            ' again further down.
            CanauxTVChkBox(i).Enabled = True
            CurrentCanalTV = mGlobalForm.mCanauxTV_NTSC_ListLocal(i)
            ' The tooltip is written onto the main window's own item object.
            CurrentCanalTV.TooltipText = CurrentCanalTV.Name
            CanauxTVChkBox(i).mImagesList(0).ImageDsp = CurrentCanalTV.Selected
            ' Each button is greyed only once. Setting Tag to 1 makes later passes skip it.
            If Not CBool(CanauxTVChkBox(i).Tag) Then
                UpdateGlobalBackColor(CanauxTVChkBox(i), Color.Gray)
                CanauxTVChkBox(i).Tag = 1
            End If
            If i >= 50 And CurrentBloquerCanauxNTSC Then
                CanauxTVChkBox(i).Enabled = False
            End If
            CanauxTVChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVChkBox(i).mImagesList(0).ImageDsp
        Next
    End Sub
#End Region

#Region "Mises à jour"
    ''' <summary>The window's lists start as the main window's local lists.</summary>
    Private Sub UpdateListeCanaux()
        CopierSelection(mGlobalForm.mCanauxTV_NTSC_ListLocal, mCanauxTV_NTSC_List, mCanauxTV_NTSC_ActifsList)
        CopierSelection(mGlobalForm.mCanauxTV_PALBG_ListLocal, mCanauxTV_PALBG_List, mCanauxTV_PALBG_ActifsList)
        CopierSelection(mGlobalForm.mCanauxTV_PALI_ListLocal, mCanauxTV_PALI_List, mCanauxTV_PALI_ActifsList)
        CopierSelection(mGlobalForm.mCanauxTV_SECAML_ListLocal, mCanauxTV_SECAML_List, mCanauxTV_SECAML_ActifsList)
    End Sub

    Private Sub CopierSelection(Of T As CanalTV_Item)(ByVal Source As List(Of T), ByVal Liste As List(Of T), ByVal Actifs As List(Of T))
        ' Source is indexed by Liste's count, so it must hold at least as many items. Only
        ' Selected is copied, and the window's lists keep their own item objects.
        Actifs.Clear()
        For i As Integer = 0 To Liste.Count - 1
            Liste(i).Selected = Source(i).Selected
            If Liste(i).Selected Then Actifs.Add(Liste(i))
        Next
    End Sub

    ''' <summary>In local mode the four standards show the local selections.</summary>
    Private Sub UpdateAffichageCanaux()
        ' In global mode nothing is redrawn here.
        If mGlobalForm.CanauxTVLocal Then
            AfficherCanauxTV_NTSC()
            AfficherCanauxTV_PALBG()
            AfficherCanauxTV_PALI()
            AfficherCanauxTV_SECAML()
        End If
    End Sub

    ''' <summary>Each standard's title is its button's text; the title band shows the current one.</summary>
    Private Sub UpdateBoutonsCanaux()
        TitreNTSC = Btn_NTSC.Text
        TitrePALBG = Btn_PALBG.Text
        TitrePALI = Btn_PALI.Text
        TitreSECAML = Btn_SECAML.Text
        ' With no current standard button, the label keeps its previous text.
        If CurrentBtn IsNot Nothing Then StandardVideoLbl.Text = CurrentBtn.Text
    End Sub

    ''' <summary>The options the display routines and loaders use are those the boxes show.</summary>
    Private Sub UpdateEtatCanaux()
        CurrentBloquerCanauxNTSC = Chk_BloquerCanauxNTSC.Checked
        CurrentBloquerCanauxPALBG = Chk_BloquerCanauxPALBG.Checked
        CurrentBloquerCanauxPALI = Chk_BloquerCanauxPALI.Checked
        CurrentBloquerCanauxSECAML = Chk_BloquerCanauxSECAML.Checked
        CurrentDuplexGapSECAML = Chk_DuplexGapSECAML.Checked
        CurrentDuplexGap10MHzSECAML = Chk_DuplexGap10MHzSECAML.Checked
    End Sub

    Private Sub DelayedUpdateCanaux()
        ' Refresh repaints the window before the count is recomputed and shown.
        Refresh()
        UpdateNbCanauxLocaux()
    End Sub

    ' After a file is loaded: the buttons show the names read as tooltips and are redrawn, and
    ' from Debut on they are enabled as in the display routine's local pass: all but the blocked
    ' ones from PremierBloque when the loaded block flag is on.
    Private Sub AfficherCanauxNTSC()
        AfficherNomsCanaux(CanauxTVChkBox, mGlobalForm.mCanauxTV_NTSC_ListLocal, 0, 50, CurrentBloquerCanauxNTSC)
    End Sub

    Private Sub AfficherCanauxPALBG()
        AfficherNomsCanaux(CanauxTVPALBGChkBox, mGlobalForm.mCanauxTV_PALBG_ListLocal, 0, 59, CurrentBloquerCanauxPALBG)
    End Sub

    Private Sub UpdateCanauxPALI()
        AfficherNomsCanaux(CanauxTVPALIChkBox, mGlobalForm.mCanauxTV_PALI_ListLocal, 19, 46, CurrentBloquerCanauxPALI)
    End Sub

    Private Sub UpdateCanauxSECAML()
        AfficherNomsCanaux(CanauxTVSECAMLChkBox, mGlobalForm.mCanauxTV_SECAML_ListLocal, 19, 47, CurrentBloquerCanauxSECAML)
        ' This call comes after the names pass, so anything it sets on the SECAM L buttons is
        ' applied last.
        BloquerCanauxSECAMLHorsListe()
    End Sub

    Private Sub AfficherNomsCanaux(Of T As CanalTV_Item)(ByVal Boutons() As RegisControlLibrary.GradientButton, ByVal Liste As List(Of T), ByVal Debut As Integer, ByVal PremierBloque As Integer, ByVal Bloquer As Boolean)
        For i As Integer = 0 To Liste.Count - 1
            ' Boutons must have at least as many slots as Liste has items. Slots left Nothing by a
            ' name lookup are skipped.
            If Boutons(i) IsNot Nothing Then
                ToolTip1.SetToolTip(Boutons(i), Liste(i).TooltipText)
                ' Buttons below Debut keep their current enabled state.
                If i >= Debut Then Boutons(i).Enabled = Not (Bloquer And i >= PremierBloque)
                Boutons(i).Invalidate()
            End If
        Next
    End Sub

    Private Sub DocModifié(ByVal Modifie As Boolean)
        ' Only the flag is recorded; nothing on screen changes.
        mSelectionModifiee = Modifie
    End Sub

    ''' <summary>Text colour in every state of the button.</summary>
    Private Sub UpdateGlobalFontColor(ByVal Bouton As RegisControlLibrary.GradientButton, ByVal Couleur As Color)
        Bouton.TextColor = Couleur
        Bouton.TextColorPressed = Couleur
        Bouton.TextImageColor = Couleur
        Bouton.TextImageColorHover = Couleur
    End Sub

    ''' <summary>Background gradient in every state of the button.</summary>
    Private Sub UpdateGlobalBackColor(ByVal Bouton As RegisControlLibrary.GradientButton, ByVal Couleur As Color)
        Bouton.GradientStartColor = Couleur
        Bouton.GradientEndColor = Couleur
        Bouton.HoverStartColor = Couleur
        Bouton.HoverEndColor = Couleur
        Bouton.PressedStartColor = Couleur
        Bouton.PressedEndColor = Couleur
    End Sub
#End Region

#Region "Update Nbs Locaux PALI / SECAML"
    Public Sub UpdateNbCanauxLocaux_PALI()
        CompterCanauxLocaux(CanauxTVPALIChkBox, mGlobalForm.mCanauxTV_PALI_ListLocal.Count - 19, "I")
    End Sub

    Public Sub UpdateNbCanauxLocaux_SECAML()
        CompterCanauxLocaux(CanauxTVSECAMLChkBox, mGlobalForm.mCanauxTV_SECAML_ListLocal.Count - 19, "L")
    End Sub

    ''' <summary>As UpdateNbCanauxLocaux_PALBG, for channels 21 and up (the first 19 are never local).</summary>
    Private Sub CompterCanauxLocaux(ByVal Boutons() As RegisControlLibrary.GradientButton, ByVal NbLocaux As Integer, ByVal Norme As String)
        Dim NbSel As Integer = 0
        Dim NbAutres As Integer = 0
        Dim NbTag1 As Integer = 0

        ' The count text is written before the lock is checked, so it updates even while locked.
        InfosOptions.Text = Str(NbLocaux) & Langues.Courante.Texte(1712, "")

        If (VerrouChkBox.Checked = False) Then
            For Each Bouton As RegisControlLibrary.GradientButton In Boutons
                If Bouton IsNot Nothing AndAlso Bouton.mImagesList(0).ImageDsp Then
                    NbSel = NbSel + 1
                    ' OrElse avoids comparing a missing Tag with 1. A missing Tag counts as tagged
                    ' 1.
                    If IsNothing(Bouton.Tag) OrElse Bouton.Tag = 1 Then
                        NbTag1 = NbTag1 + 1
                    Else
                        NbAutres = NbAutres + 1
                    End If
                End If
            Next
        End If

        ' While the lock box is checked nothing is counted, so the summary is always hidden.
        If (NbSel = 0) Then
            TagWin.Visible = False
            Exit Sub
        End If

        TagWin.Visible = True

        ' The branches are tried in order: a single selection, a mix of both kinds, other tags
        ' only, then tag 1 only. For example, 4 selected, all tagged 1, takes the last branch and
        ' shows 4 twice.
        If (NbSel = 1) Then
            If (NbTag1 <> 0) Then
                TagWin.Text = Langues.Courante.Texte(1461, "")
            Else
                TagWin.Text = Langues.Courante.Texte(1460, "")
            End If
        ElseIf ((NbAutres > 0) And (NbTag1 > 0)) Then
            ' Norme fills the brackets, so "I" gives " TV [I] / ".
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, " / ") & Str(NbAutres) & " TV [" & Norme & "] / " & Str(NbTag1) & Langues.Courante.Texte(1463, " TV Ana.")
        ElseIf (NbAutres <> 0) Then
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbAutres)
        Else
            TagWin.Text = Str(NbSel) & Langues.Courante.Texte(1462, "") & Str(NbTag1) & Langues.Courante.Texte(1463, "")
        End If
    End Sub
#End Region

#Region "Fichiers et boutons"
    ''' <summary>Asks for a local channel file of the standard; OuvrirPath() then gives its path.</summary>
    Private Function OuvrirPath(ByVal Standard As StandardVideo) As DialogResult
        Using Dlg As New OpenFileDialog()
            ' The first filter is the standard's name with *.xml; the second shows every file.
            Dlg.Filter = Standard.ToString() & " (*.xml)|*.xml|*.*|*.*"
            ' The dialog result becomes the return value. The path is stored whatever the result.
            OuvrirPath = Dlg.ShowDialog(Me)
            mOuvrirPath = Dlg.FileName
        End Using
    End Function

    Private Function OuvrirPath() As String
        ' Returns whatever path the last dialog stored, even from a cancelled dialog.
        Return mOuvrirPath
    End Function

    ''' <summary>OK: the ticked channels become the main window's local selection.</summary>
    Private Sub OnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnOk.Click
        ' The order matters: the ticks are read into this window's lists, then ChargeCanauxLocaux
        ' copies those lists to the main window, then the window closes. Every button slot must be
        ' filled, since each is read.
        LireSelection(CanauxTVChkBox, mCanauxTV_NTSC_List, mCanauxTV_NTSC_ActifsList)
        LireSelection(CanauxTVPALBGChkBox, mCanauxTV_PALBG_List, mCanauxTV_PALBG_ActifsList)
        LireSelection(CanauxTVPALIChkBox, mCanauxTV_PALI_List, mCanauxTV_PALI_ActifsList)
        LireSelection(CanauxTVSECAMLChkBox, mCanauxTV_SECAML_List, mCanauxTV_SECAML_ActifsList)
        ChargeCanauxLocaux()
        Close()
    End Sub

    Private Sub LireSelection(Of T As CanalTV_Item)(ByVal Boutons() As RegisControlLibrary.GradientButton, ByVal Liste As List(Of T), ByVal Actifs As List(Of T))
        Actifs.Clear()
        For i As Integer = 0 To Liste.Count - 1
            Liste(i).Selected = Boutons(i).mImagesList(0).ImageDsp
            If Liste(i).Selected Then Actifs.Add(Liste(i))
        Next
    End Sub

    Private Sub OnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnCancel.Click
        ' Cancel skips the reading and copying, so the main window's local lists stay as they
        ' were.
        Close()
    End Sub

    ''' <summary>Unticking "all channels" switches the document to its local channels, and back.</summary>
    Private Sub Chk_TousLesCanaux_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Chk_TousLesCanaux.CheckedChanged
        ' The switch happens only when the flag disagrees with the box, where local means
        ' unticked. Unticking while CanauxTVLocal is False sets it to True and reloads the
        ' standard. If the two already agree, nothing is done.
        If mGlobalForm.CanauxTVLocal = Chk_TousLesCanaux.Checked Then
            mGlobalForm.CanauxTVLocal = Not Chk_TousLesCanaux.Checked
            ChangeStandard(sender, e)
        End If
    End Sub
#End Region

End Class

Partial Public Class CanauxTV
    Inherits System.Windows.Forms.Form

    ''' <summary>Shows the selected standard's name in the title band.</summary>
    Private Sub AfficherTexteSelection()
        ' CurrentBtn is Nothing until a standard is chosen. The band is then blanked rather than
        ' left showing an earlier standard's name.
        If CurrentBtn Is Nothing Then
            StandardTextBand.Text = ""
        Else
            StandardTextBand.Text = CurrentBtn.Text
        End If
    End Sub

    ''' <summary>Every channel button starts unticked, its image 0 being the tick.</summary>
    Private Sub InitialiserBoutonsCanaux()
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux()
            ' Image entry 0 must already exist on each button, because only its properties are set
            ' here. The tick image is centred, stays drawn even on a disabled button, and ImageDsp
            ' decides whether it shows.
            Bouton.mImagesList(0).ImageX = My.Resources.Ok
            Bouton.mImagesList(0).ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.CenterEnable
            Bouton.mImagesList(0).ImageAllwaysEnabled = True
            Bouton.mImagesList(0).ImageDsp = False
        Next
    End Sub

    ''' <summary>Reads back the channel states, selections and names that SaveCustomSettingsTV wrote.</summary>
    Friend Sub InitialiserEtatCanaux()
        LireCanaux(PanelCanauxNTSC, "CanauxNTSC.txt", GlobalVariables.CanauxNTSC, 1, 69)
        LireCanaux(PanelCanauxPALBG, "CanauxPALBG.txt", GlobalVariables.CanauxPALBG, 1, 61)
        LireCanaux(PanelCanauxPALI, "CanauxPALI.txt", GlobalVariables.CanauxPALI, 1, 61)
        LireCanaux(PanelCanauxSECAML, "CanauxSECAML.txt", GlobalVariables.CanauxSECAML, 3, 65)
    End Sub

    ''' <summary>
    ''' One channel file: three lines per channel (number, tick, value), NbOptions option lines,
    ''' then the names of those channels up to DernierNom. The options come from the settings. The
    ''' tick is also the channel's Selected in Liste.
    ''' </summary>
    Private Sub LireCanaux(Of T As CanalTV_Item)(ByVal Panneau As Control, ByVal Fichier As String, ByVal Liste As List(Of T), ByVal NbOptions As Integer, ByVal DernierNom As Integer)
        ' A missing file is not an error. The buttons and the list keep whatever state they had.
        If Not IO.File.Exists(Fichier) Then Exit Sub
        Dim Lignes() As String = IO.File.ReadAllLines(Fichier)
        Dim Canaux As New List(Of Integer)
        Dim n As Integer = 0
        ' Channels are read as long as the current line is numeric and a full triplet remains. The
        ' first non-numeric line ends the channel block, and n is then left on it.
        While n + 2 < Lignes.Length AndAlso IsNumeric(Lignes(n))
            Dim Canal As Integer = CInt(Lignes(n))
            For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(Panneau)
                ' Tag holds the button's channel number, so every button in the panel with that
                ' number takes the tick and the value.
                If Bouton.Tag = Canal Then
                    ' The tick line is converted with CBool, so it must read as a Boolean ("True",
                    ' "False" or a number). Any other text throws.
                    Bouton.mImagesList(0).ImageDsp = CBool(Lignes(n + 1))
                    Bouton.Value = Lignes(n + 2)
                End If
            Next
            ' Item index is channel − 2, so channel 2 is item 0. A channel past the end of the
            ' list still sets its button but not the list.
            If Canal - 2 < Liste.Count Then Liste(Canal - 2).Selected = CBool(Lignes(n + 1))
            Canaux.Add(Canal)
            n = n + 3
        End While
        n = n + NbOptions
        For Each Canal As Integer In Canaux
            ' Names follow in the order the channels were read, one line each. A channel above
            ' DernierNom uses no name line, and naming stops when the file runs out.
            If Canal <= DernierNom And n < Lignes.Length Then
                Liste(Canal - 2).Name = Lignes(n)
                ' The name is also the tooltip, so each entry gets the same text in both fields.
                Liste(Canal - 2).TooltipText = Lignes(n)
                n = n + 1
            End If
        Next
    End Sub

    ''' <summary>Each channel button shows its number, and its name as tooltip.</summary>
    Private Sub InitialiserTexteBoutons()
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux()
            ' The button's label is its channel number taken from Tag.
            Bouton.LabelStr1 = CStr(Bouton.Tag)
        Next
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(PanelCanauxNTSC)
            ' Tooltip text comes from the per-standard name function, keyed by the channel in Tag.
            ToolTip1.SetToolTip(Bouton, NomCanalNTSC(Bouton.Tag))
        Next
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(PanelCanauxPALBG)
            ToolTip1.SetToolTip(Bouton, NomCanalPALBG(Bouton.Tag))
        Next
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(PanelCanauxPALI)
            ToolTip1.SetToolTip(Bouton, NomCanalPALI(Bouton.Tag))
        Next
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(PanelCanauxSECAML)
            ToolTip1.SetToolTip(Bouton, NomCanalSECAML(Bouton.Tag))
        Next
    End Sub

    ' Blocked channels are disabled: NTSC from 52, PAL B/G 61, PAL I from 48, SECAM L from 49.
    Private Sub AfficherCanauxTV_NTSC()
        ' The two numbers are channel numbers, compared with each button's Tag. PAL B/G's range is
        ' the single channel 61.
        AfficherCanaux(PanelCanauxNTSC, 52, 69, CurrentBloquerCanauxNTSC)
    End Sub

    Private Sub AfficherCanauxTV_PALBG()
        AfficherCanaux(PanelCanauxPALBG, 61, 61, CurrentBloquerCanauxPALBG)
    End Sub

    Private Sub AfficherCanauxTV_PALI()
        AfficherCanaux(PanelCanauxPALI, 48, 61, CurrentBloquerCanauxPALI)
    End Sub

    Private Sub AfficherCanauxTV_SECAML()
        AfficherCanaux(PanelCanauxSECAML, 49, 69, CurrentBloquerCanauxSECAML)
    End Sub

    Private Sub AfficherCanaux(ByVal Panneau As Control, ByVal PremierBloque As Integer, ByVal DernierBloque As Integer, ByVal Bloquer As Boolean)
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(Panneau)
            Bouton.Enabled = Not (Bloquer And Bouton.Tag >= PremierBloque And Bouton.Tag <= DernierBloque)
            ' Invalidate makes each button repaint in its new enabled state.
            Bouton.Invalidate()
        Next
    End Sub

    ''' <summary>After a save: the channel lists take the ticks shown, and the channels are redrawn.</summary>
    Private Sub UpdateCanauxTV()
        ' The ticks shown on the buttons overwrite every list's Selected flags, and only then are
        ' the panels redrawn.
        LireSelection(PanelCanauxNTSC, GlobalVariables.CanauxNTSC)
        LireSelection(PanelCanauxPALBG, GlobalVariables.CanauxPALBG)
        LireSelection(PanelCanauxPALI, GlobalVariables.CanauxPALI)
        LireSelection(PanelCanauxSECAML, GlobalVariables.CanauxSECAML)
        AfficherCanauxTV_NTSC()
        AfficherCanauxTV_PALBG()
        AfficherCanauxTV_PALI()
        AfficherCanauxTV_SECAML()
    End Sub

    Private Sub LireSelection(Of T As CanalTV_Item)(ByVal Panneau As Control, ByVal Liste As List(Of T))
        For Each Bouton As RegisControlLibrary.GradientButton In BoutonsCanaux(Panneau)
            ' The channel in Tag maps to item Tag − 2. Buttons whose channel is past the list's
            ' end are skipped.
            If Bouton.Tag - 2 < Liste.Count Then Liste(Bouton.Tag - 2).Selected = Bouton.mImagesList(0).ImageDsp
        Next
    End Sub

    ''' <summary>The channel buttons of one channel panel, or of all four.</summary>
    Private Function BoutonsCanaux(Optional ByVal Panneau As Control = Nothing) As List(Of RegisControlLibrary.GradientButton)
        Dim Boutons As New List(Of RegisControlLibrary.GradientButton)
        ' Without a panel, all four panels are scanned in the fixed order NTSC, PAL B/G, PAL I,
        ' SECAM L. Only each panel's direct child buttons are collected.
        For Each p As Control In If(Panneau Is Nothing, New Control() {PanelCanauxNTSC, PanelCanauxPALBG, PanelCanauxPALI, PanelCanauxSECAML}, New Control() {Panneau})
            Boutons.AddRange(p.Controls.OfType(Of RegisControlLibrary.GradientButton)())
        Next
        Return Boutons
    End Function

    ''' <summary>The boxes give the options they stand for, once the page is loaded.</summary>
    Private Sub CheckOptions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBloquerNTSC.CheckedChanged, CheckBloquerPALBG.CheckedChanged, CheckBloquerPALI.CheckedChanged, CheckBloquerSECAML.CheckedChanged, CheckDuplexGapSECAML.CheckedChanged, CheckDuplexGap10MHzSECAML.CheckedChanged
        ' FlagInit 0 means the page is still being filled. Box changes made while loading are then
        ' ignored rather than counted as edits.
        If FlagInit = 0 Then Exit Sub
        CurrentBloquerCanauxNTSC = CheckBloquerNTSC.Checked
        CurrentBloquerCanauxPALBG = CheckBloquerPALBG.Checked
        CurrentBloquerCanauxPALI = CheckBloquerPALI.Checked
        CurrentBloquerCanauxSECAML = CheckBloquerSECAML.Checked
        CurrentDuplexGapSECAML = CheckDuplexGapSECAML.Checked
        CurrentDuplexGap10MHzSECAML = CheckDuplexGap10MHzSECAML.Checked
        ' The duplex-gap box is usable only while SECAM L blocking is on. The 10 MHz box also
        ' needs the duplex gap ticked.
        CheckDuplexGapSECAML.Enabled = CurrentBloquerCanauxSECAML
        CheckDuplexGap10MHzSECAML.Enabled = CurrentBloquerCanauxSECAML And CurrentDuplexGapSECAML
        ' Every box change after loading raises the change counter by one, even a change that
        ' restores an earlier value.
        CanauxChange = CanauxChange + 1
        ' All four panels are redrawn, because this handler serves every standard's box.
        AfficherCanauxTV_NTSC()
        AfficherCanauxTV_PALBG()
        AfficherCanauxTV_PALI()
        AfficherCanauxTV_SECAML()
    End Sub

    Private Sub OnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnSave.Click
        ' Saving is delegated entirely to SaveCustomSettingsTV.
        SaveCustomSettingsTV()
    End Sub

    Private Sub OnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnCancel.Click
        ' Cancel closes the options form that holds this page and writes nothing.
        mOptionsForm.Close()
    End Sub

End Class

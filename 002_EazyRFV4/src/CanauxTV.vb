Imports RegisControlLibrary

Partial Public Class CanauxTV
    Inherits Form

    ''' <summary>
    ''' Owning options form; Load writes its LabelInfos and AfficherAideCanaux reads AideDesactivee
    ''' and writes LabelAide, so a Nothing here throws at load.
    ''' </summary>
    Public mOptionsForm As OptionsForm

    ''' <summary>
    ''' Stays 0 until Load has run every initialisation step, then becomes 1.
    ''' </summary>
    Private FlagInit As Integer

    ''' <summary>
    ''' Reset to 0 at the end of Load, after all helpers have run.
    ''' </summary>
    Public CanauxChange As Integer

    ''' <summary>
    ''' Button of the active standard, chosen in Load's Select Case; stays Nothing if the saved
    ''' standard matches no case.
    ''' </summary>
    Public CurrentBtn As TextButton
    Public CurrentStandardVideo As StandardVideo
    Public CurrentBloquerCanauxNTSC As Boolean
    Public CurrentBloquerCanauxPALBG As Boolean
    Public CurrentBloquerCanauxPALI As Boolean
    Public CurrentBloquerCanauxSECAML700 As Boolean
    Public CurrentDuplexGapSECAML700 As Boolean
    Public CurrentBloquerCanauxSECAML As Boolean
    Public CurrentDuplexGapSECAML As Boolean
    Public CurrentDuplexGap10MHzSECAML As Boolean

    Public InfosOptionsText As String

    ''' <summary>
    ''' Text zone shared with the tooltip, which draws it from offset 3,3.
    ''' </summary>
    Public ChZoneTexte As New DalraTec.ZoneTexte

    Private SECAML700Actif As Boolean

    Private Sub CanauxTV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' InitialDelay 0 shows help at once; AutoPopDelay 10000 ms hides it after 10 seconds.
        TooltipAide = New DalraTec.Tooltip()
        TooltipAide.InitialDelay = 0
        TooltipAide.AutoPopDelay = 10000
        TooltipAide.GradientBeginColor = Color.FromArgb(220, 220, 230)
        TooltipAide.GradientEndColor = Color.FromArgb(245, 245, 250)
        TooltipAide.BorderColor = SystemColors.ControlDark
        TooltipAide.TitleForeColor = Color.FromArgb(0, 0, 0)
        TooltipAide.TextColor = Color.FromArgb(32, 32, 32)
        TooltipAide.Image = Nothing
        TooltipAide.TextFont = New Font("", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        TooltipAide.TitleFont = New Font("", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        TooltipAide.Location = DalraTec.ToolTipLocation.Bottom
        TooltipAide.mZoneTexte = ChZoneTexte
        TooltipAide.mZoneTexte.StartX = 3
        TooltipAide.mZoneTexte.StartY = 3
        TooltipAide.CenterTitle = True
        TooltipAide.Shadow = True
        TooltipAide.AutoHide = True
        TooltipAide.HideWhenClicked = False
        TooltipAide.DelayConstructionUntilNeedIt = True

        ' Clear every selection and hide every panel first, so only the one chosen by the Select
        ' Case below ends up shown.
        BtnNTSC.Selected = False
        BtnPALBG.Selected = False
        BtnPALI.Selected = False
        BtnSECAML.Selected = False

        PanelNTSC.Visible = False
        PanelPALBG.Visible = False
        PanelPALI.Visible = False
        PanelSECAML.Visible = False

        PanelPALBG.Location = New Point(12, 37)
        PanelPALI.Location = New Point(12, 37)
        PanelSECAML.Location = New Point(12, 37)

        CurrentStandardVideo = My.Settings.StandardVideo
        CurrentBloquerCanauxNTSC = My.Settings.BloquerCanauxNTSC
        CurrentBloquerCanauxPALBG = My.Settings.BloquerCanauxPALBG
        CurrentBloquerCanauxPALI = My.Settings.BloquerCanauxPALI

        ' The SECAM L 700 fields are always read, so saving writes them back unchanged; their
        ' boxes are set only when SECAML700Actif is True.
        CurrentBloquerCanauxSECAML700 = My.Settings.BloquerCanauxSECAML700
        CurrentDuplexGapSECAML700 = My.Settings.DuplexGapSECAML700

        CurrentBloquerCanauxSECAML = My.Settings.BloquerCanauxSECAML
        CurrentDuplexGapSECAML = My.Settings.DuplexGapSECAML
        CurrentDuplexGap10MHzSECAML = My.Settings.DuplexGap10MHzSECAML

        CheckBloquerNTSC.Checked = CurrentBloquerCanauxNTSC
        CheckBloquerPALBG.Checked = CurrentBloquerCanauxPALBG
        CheckBloquerPALI.Checked = CurrentBloquerCanauxPALI
        CheckBloquerSECAML.Checked = CurrentBloquerCanauxSECAML

        If SECAML700Actif Then
            CheckBloquerSECAML700.Checked = CurrentBloquerCanauxSECAML700
            CheckDuplexGapSECAML700.Checked = CurrentDuplexGapSECAML700
            CheckDuplexGapSECAML700.Enabled = CurrentBloquerCanauxSECAML700
        End If

        ' The SECAM L duplex-gap box is usable only while SECAM L channel locking is on.
        CheckDuplexGapSECAML.Checked = CurrentDuplexGapSECAML
        CheckDuplexGapSECAML.Enabled = CurrentBloquerCanauxSECAML
        CheckDuplexGap10MHzSECAML.Checked = CurrentDuplexGap10MHzSECAML
        ' The 10 MHz gap box is usable only when SECAM L locking and the duplex gap are both on.
        CheckDuplexGap10MHzSECAML.Enabled = CurrentBloquerCanauxSECAML And CurrentDuplexGapSECAML

        ' Example: a saved standard of PALBG selects BtnPALBG, shows PanelPALBG, sets the info
        ' label to the PAL B/G name of My.Settings.CanalPALBG followed by language text 1740, and
        ' disables BtnOptionsCanaux. Only NTSC and SECAM L enable that button.
        Select Case CurrentStandardVideo

            Case StandardVideo.NTSC

                CurrentBtn = BtnNTSC
                BtnNTSC.Selected = True
                PanelNTSC.Visible = True
                mOptionsForm.LabelInfos.Text = NomCanalNTSC(My.Settings.CanalNTSC) & Langues.Courante.Texte(1740, "")
                BtnOptionsCanaux.Enabled = True

            Case StandardVideo.PALBG

                CurrentBtn = BtnPALBG
                BtnPALBG.Selected = True
                PanelPALBG.Visible = True
                mOptionsForm.LabelInfos.Text = NomCanalPALBG(My.Settings.CanalPALBG) & Langues.Courante.Texte(1740, "")
                BtnOptionsCanaux.Enabled = False

            Case StandardVideo.PALI

                CurrentBtn = BtnPALI
                BtnPALI.Selected = True
                PanelPALI.Visible = True
                mOptionsForm.LabelInfos.Text = NomCanalPALI(My.Settings.CanalPALI) & Langues.Courante.Texte(1740, "")
                BtnOptionsCanaux.Enabled = False

            Case StandardVideo.SECAML

                CurrentBtn = BtnSECAML
                BtnSECAML.Selected = True
                PanelSECAML.Visible = True
                mOptionsForm.LabelInfos.Text = NomCanalSECAML(My.Settings.CanalSECAML) & Langues.Courante.Texte(1740, "")
                BtnOptionsCanaux.Enabled = True

        End Select

        ' Keeps a copy of the info label text as set by the Select Case; unchanged label text is
        ' kept if no case matched.
        InfosOptionsText = mOptionsForm.LabelInfos.Text

        ' Help and selection text are shown before the channel buttons and their states are
        ' initialised, and each standard's channel list is drawn afterwards.
        AfficherAideCanaux()
        AfficherTexteSelection()
        InitialiserBoutonsCanaux()
        InitialiserEtatCanaux()
        InitialiserTexteBoutons()

        AfficherCanauxTV_NTSC()
        AfficherCanauxTV_PALBG()
        AfficherCanauxTV_PALI()
        AfficherCanauxTV_SECAML()

        CanauxChange = 0
        FlagInit = 1

    End Sub

    ''' <summary>
    ''' Returns at once when the options form has help turned off; otherwise picks a branch by
    ''' channel-selection mode (0 or any other value) and by current standard. Every branch sets the
    ''' help label to an empty string, so help text is cleared whenever help is enabled and the
    ''' standard matches a case.
    ''' </summary>
    Private Sub AfficherAideCanaux()

        If mOptionsForm.AideDesactivee Then Exit Sub

        If My.Settings.ModeSelectionCanal = 0 Then

            Select Case CurrentStandardVideo

                Case StandardVideo.NTSC

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.PALBG

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.PALI

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.SECAML

                    mOptionsForm.LabelAide.Text = ""

            End Select

        Else

            Select Case CurrentStandardVideo

                Case StandardVideo.NTSC

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.PALBG

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.PALI

                    mOptionsForm.LabelAide.Text = ""

                Case StandardVideo.SECAML

                    mOptionsForm.LabelAide.Text = ""

            End Select

        End If

    End Sub

End Class

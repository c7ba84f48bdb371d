' Builds and drives the SECAM L channel grid of the TV channel form, and switches between the four
' video standards. Each standard button click records the active button and standard, shows only
' that standard's channel panel, sets the local-channel button and recounts local channels.
' AfficherCanauxTV later dispatches on the recorded standard to redraw the matching grid. For
' SECAM L, the grid's buttons are mapped into CanauxTVSECAMLChkBox by channel number minus 2. They
' are then painted from the masked channels, the saved selection and, when enabled, the local
' channel list, with CurrentBloquerCanauxSECAML disabling the upper channels.
Imports TestDLL
Imports RFExplorer
Imports AgilentExplorer
Imports TimsExplorer
Imports IPAddressControlLib

Partial Public Class ChTVForm
    Inherits Form

#Region "Champs"
#Region "Globaux"
    ''' <summary>
    ''' Slot n holds the button of channel n + 2, filled by AfficherCanauxTV_SECAML for channels 2
    ''' to 69, so it is indexed up to 67 and needs at least 68 elements; it is assigned into here,
    ''' not created.
    ''' </summary>
    Public CanauxTVSECAMLChkBox As RegisControlLibrary.GradientButton()
    ''' <summary>
    ''' Standard button currently highlighted; Nothing until a first click, which each click handler
    ''' checks before deselecting it.
    ''' </summary>
    Public CurrentBtn As RegisControlLibrary.TextButton

    ''' <summary>
    ''' Standard chosen by the last click handler; AfficherCanauxTV reads it to pick which grid to
    ''' redraw.
    ''' </summary>
    Public CurrentStandardVideo As StandardVideo
    ''' <summary>
    ''' When True, slots 47 to 67 (channels 49 to 69) end up disabled whatever their selection.
    ''' </summary>
    Public CurrentBloquerCanauxSECAML As Boolean

    ''' <summary>
    ''' Titles written to StandardVideoLbl when the matching standard button is clicked.
    ''' </summary>
    Private TitreNTSC As String
    Private TitrePALBG As String
    Private TitrePALI As String
    Private TitreSECAML As String
#End Region

#End Region

    ''' <summary>
    ''' Redraws the SECAM L grid: wires the buttons, then applies masked channels, saved selections,
    ''' local channels and the block in that order, each later pass overriding the earlier ones.
    ''' </summary>
    Private Sub AfficherCanauxTV_SECAML()
        Dim Nom As String = ""
        Dim CanalTVIndex As Integer
        Dim TVStandard As CanalTV_SECAML_Item

        For Each Ctrl As Control In Me.CanauxTVSECAMLButtonsPan.Controls
            If TypeOf Ctrl Is RegisControlLibrary.GradientButton Then
                Dim b As RegisControlLibrary.GradientButton = CType(Ctrl, RegisControlLibrary.GradientButton)
                ' The settings below apply to entry 0 of the list; the cross starts hidden and the
                ' later passes show it only for selected channels.
                b.mImagesList.Add(New RegisControlLibrary.ImageDefinition())
                b.mImagesList(0).ImageX = My.Resources.ImHameg.cross
                b.mImagesList(0).ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.On_UpperCenter_Border
                b.mImagesList(0).ImageAllwaysEnabled = True
                b.mImagesList(0).ImageDsp = False
                b.mImagesList(0).ImageMarginH = 0
                b.mImagesList(0).ImageMarginV = 0
                Me.ToolTip1.SetToolTip(b, "")
                If Not IsNothing(b.Image) Then
                    ' Tag 0 marks a button as not local; the local pass sets it to 1.
                    b.Image.Tag = 0
                End If
            End If
        Next

        For CanalTVIndex = 2 To 9
            ' Channels 2 to 9 are found by a control name equal to the bare number, e.g. channel 5
            ' is control "5" and goes to slot 3.
            Nom = "" + CanalTVIndex.ToString + ""
            Me.CanauxTVSECAMLChkBox(CanalTVIndex - 2) = CType(Me.CanauxTVSECAMLButtonsPan.Controls(Nom), RegisControlLibrary.GradientButton)
        Next

        For CanalTVIndex = 10 To 69
            ' Channels 10 to 69 use names like btn_ChTV_10_A and go to slots 8 to 67.
            Nom = "btn_ChTV_" + CanalTVIndex.ToString + "_A"
            Me.CanauxTVSECAMLChkBox(CanalTVIndex - 2) = CType(Me.CanauxTVSECAMLButtonsPan.Controls(Nom), RegisControlLibrary.GradientButton)
        Next

        For CanalTVIndex = 0 To ModuleGeneral.Parametres.CanauxTVMasques.Count - 1
            TVStandard = ModuleGeneral.Parametres.CanauxTVMasques(CanalTVIndex)
            ' A masked channel c paints slot c - 2, e.g. channel 30 paints slot 28, so masked
            ' channels must lie between 2 and 69.
            Me.CanauxTVSECAMLChkBox(TVStandard.Canal - 2).GradientStartColor = CouleursCanaux.Selectionne
            Me.CanauxTVSECAMLChkBox(TVStandard.Canal - 2).GradientEndColor = CouleursCanaux.Selectionne
        Next

        For CanalTVIndex = 0 To 63
            TVStandard = ModuleGeneral.Parametres.CanauxTV_SECAML_Selection(CanalTVIndex)
            ' Only slots 19 to 63 (channels 21 to 65) are painted from the saved selection; lower
            ' slots keep their look from the passes above.
            If CanalTVIndex >= 19 Then
                ' Selected channels show the cross in the selected color and stay clickable; the
                ' others are greyed and disabled.
                If TVStandard.Selected Then
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = True
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientStartColor = CouleursCanaux.Selectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientEndColor = CouleursCanaux.Selectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = True
                Else
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = False
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientStartColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientEndColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = False
                End If

                ' With the block on, slots 47 to 58 (channels 49 to 60) are forced off after the
                ' selection, e.g. a selected channel 52 in slot 50 ends up disabled.
                If CanalTVIndex >= 47 And CanalTVIndex <= 58 And Me.CurrentBloquerCanauxSECAML Then
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = False
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientStartColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientEndColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = False
                End If

                ' Slots 59 to 63 (channels 61 to 65) are forced off the same way; with the check
                ' above, every slot from 47 up is covered.
                If CanalTVIndex >= 59 And Me.CurrentBloquerCanauxSECAML Then
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = False
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientStartColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).GradientEndColor = CouleursCanaux.NonSelectionne
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = False
                End If

                ' Stores the final cross state, after every override, as the button's previous
                ' state.
                Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDspBefore = Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp
            End If
        Next

        '-- MAJ Des Canaux locaux au démarrage
        If Me.mGlobalForm.CanauxTVLocal Then
            For CanalTVIndex = 0 To 63
                If CanalTVIndex >= 19 Then
                    ' Local mode re-enables every slot from 19, unselected ones included, before
                    ' the block checks disable some again; only the cross is refreshed, and the
                    ' colors from the pass above stay.
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = True
                    TVStandard = Me.mGlobalForm.mCanauxTV_SECAML_ListLocal(CanalTVIndex)
                    ' The tooltip text is set on the list item from its name, not on the button.
                    TVStandard.TooltipText = TVStandard.Name

                    If TVStandard.Selected Then
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = True
                    Else
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp = False
                    End If

                    If Not IsNothing(Me.CanauxTVSECAMLChkBox(CanalTVIndex).Image) Then
                        ' Buttons carrying an image get the local border color and Tag 1,
                        ' replacing the Tag 0 set at the start.
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).BorderColor = CouleursCanaux.Local
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).HoverBorderColor = CouleursCanaux.Local
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).Image.Tag = 1
                    End If

                    If CanalTVIndex >= 47 And CanalTVIndex <= 58 And Me.CurrentBloquerCanauxSECAML Then
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = False
                    End If

                    If CanalTVIndex >= 59 And Me.CurrentBloquerCanauxSECAML Then
                        Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = False
                    End If

                    ' Stored again because this pass may have changed the cross.
                    Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDspBefore = Me.CanauxTVSECAMLChkBox(CanalTVIndex).mImagesList(0).ImageDsp
                End If
            Next
        End If
        ' Runs after every pass so that slots 64 to 67 follow the block as it stands at the end of
        ' the redraw.
        Me.BloquerCanauxSECAMLHorsListe()
    End Sub

    ''' <summary>
    ''' Slots 64 to 67 (channels 66 to 69) have no entry in the channel lists, so the passes above
    ''' and the file load leave them out: they follow the block alone, disabled while it is on.
    ''' </summary>
    Private Sub BloquerCanauxSECAMLHorsListe()
        For CanalTVIndex As Integer = 64 To 67
            Me.CanauxTVSECAMLChkBox(CanalTVIndex).Enabled = Not Me.CurrentBloquerCanauxSECAML
        Next
    End Sub
    Private Sub TV_PALBG_Btn_Click(sender As Object, e As EventArgs) Handles Btn_PALBG.Click
        If Not IsNothing(Me.CurrentBtn) Then
            ' Clicking the active standard again does nothing, so the panels and local count are
            ' not redone.
            If Me.CurrentBtn.Equals(Me.Btn_PALBG) Then Exit Sub
            Me.CurrentBtn.Selected = False
        End If
        Me.StandardVideoLbl.Text = Me.TitrePALBG

        '-- On sauvegarde le bouton qui devient actif
        Me.CurrentBtn = Me.Btn_PALBG
        Me.CurrentBtn.Selected = True

        Me.CurrentStandardVideo = StandardVideo.PALBG
        Me.CanauxTVNTSCButtonsPan.Visible = False
        Me.CanauxTVPALBGButtonsPan.Visible = True
        Me.CanauxTVPALIButtonsPan.Visible = False
        Me.CanauxTVSECAMLButtonsPan.Visible = False
        Me.CanauxLocauxBtn.Enabled = False
        ' The grid itself is not redrawn here; AfficherCanauxTV does that from
        ' CurrentStandardVideo.
        Me.UpdateNbCanauxLocaux()
    End Sub
#Region "TV PAL I"
    Private Sub TV_PALI_Btn_Click(sender As Object, e As EventArgs) Handles Btn_PALI.Click
        If Not IsNothing(Me.CurrentBtn) Then
            ' Same sequence as PAL B/G; only the title, the standard and the visible panel differ.
            If Me.CurrentBtn.Equals(Me.Btn_PALI) Then Exit Sub
            Me.CurrentBtn.Selected = False
        End If
        Me.StandardVideoLbl.Text = Me.TitrePALI

        '-- On sauvegarde le bouton qui devient actif
        Me.CurrentBtn = Me.Btn_PALI
        Me.CurrentBtn.Selected = True

        Me.CurrentStandardVideo = StandardVideo.PALI
        Me.CanauxTVNTSCButtonsPan.Visible = False
        Me.CanauxTVPALBGButtonsPan.Visible = False
        Me.CanauxTVPALIButtonsPan.Visible = True
        Me.CanauxTVSECAMLButtonsPan.Visible = False
        Me.CanauxLocauxBtn.Enabled = False
        Me.UpdateNbCanauxLocaux()
    End Sub
#End Region

#Region "TV NTSC"
    Private Sub TV_NTSC_Btn_Click(sender As Object, e As EventArgs) Handles Btn_NTSC.Click
        If Not IsNothing(Me.CurrentBtn) Then
            If Me.CurrentBtn.Equals(Me.Btn_NTSC) Then Exit Sub
            Me.CurrentBtn.Selected = False
        End If
        Me.StandardVideoLbl.Text = Me.TitreNTSC

        '-- On sauvegarde le bouton qui devient actif
        Me.CurrentBtn = Me.Btn_NTSC
        Me.CurrentBtn.Selected = True

        Me.CurrentStandardVideo = StandardVideo.NTSC
        Me.CanauxTVNTSCButtonsPan.Visible = True
        Me.CanauxTVPALBGButtonsPan.Visible = False
        Me.CanauxTVPALIButtonsPan.Visible = False
        Me.CanauxTVSECAMLButtonsPan.Visible = False
        ' NTSC keeps the local-channel button usable, as SECAM L does.
        Me.CanauxLocauxBtn.Enabled = True
        Me.UpdateNbCanauxLocaux()
    End Sub
#End Region

#Region "TV SECAM + LL"
    Private Sub TV_SECAML_Btn_Click(sender As Object, e As EventArgs) Handles Btn_SECAML.Click
        '---- TV SECAML
        If Not IsNothing(Me.CurrentBtn) Then
            ' Exiting here leaves the SECAM L panel and local count as they are when SECAM L is
            ' already active.
            If Me.CurrentBtn.Equals(Me.Btn_SECAML) Then Exit Sub
            Me.CurrentBtn.Selected = False
        End If
        Me.StandardVideoLbl.Text = Me.TitreSECAML

        '-- On sauvegarde le bouton qui devient actif
        Me.CurrentBtn = Me.Btn_SECAML
        Me.CurrentBtn.Selected = True

        Me.CurrentStandardVideo = StandardVideo.SECAML
        Me.CanauxTVNTSCButtonsPan.Visible = False
        Me.CanauxTVPALBGButtonsPan.Visible = False
        Me.CanauxTVPALIButtonsPan.Visible = False
        Me.CanauxTVSECAMLButtonsPan.Visible = True
        ' SECAM L enables the local-channel button; the local pass of AfficherCanauxTV_SECAML
        ' applies only while mGlobalForm.CanauxTVLocal is set.
        Me.CanauxLocauxBtn.Enabled = True
        Me.UpdateNbCanauxLocaux()
    End Sub
#End Region

#Region "Fonctions Affichages"
    Sub AfficherCanauxTV()
        ' Dispatches on the standard recorded by the last click handler; any other value leaves
        ' every grid untouched.
        Select Case Me.CurrentStandardVideo
            Case StandardVideo.NTSC
                Me.AfficherCanauxTV_NTSC()
            Case StandardVideo.PALBG
                Me.AfficherCanauxTV_PALBG()
            Case StandardVideo.PALI
                Me.AfficherCanauxTV_PALI()
            Case StandardVideo.SECAML
                Me.AfficherCanauxTV_SECAML()
        End Select
    End Sub
#End Region
End Class

' Sets up the TV channel dialog when it loads. It copies the channel-lock and duplex-gap settings
' from mGlobalForm into the form's Current* fields and checkboxes. It then selects the button and
' panel for the active video standard and restores or clears that standard's local channel
' selections. After that it refreshes the channel list and buttons, and enables or disables the
' controls depending on whether a local channel file is in use. Finally it clears the modification
' flags and schedules DelayedUpdateCanaux to run later.
Imports VB = Microsoft.VisualBasic

Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form


#Region "ChangeStandard"
    ''' <summary>
    ''' Runs as the form's Load handler, so all state below is set before the user can interact. The
    ''' Update* calls further down rely on CurrentStandardVideo, CurrentBtn and the Current* lock
    ''' flags already being assigned here.
    ''' </summary>
    Private Sub ChangeStandard(ByVal e As Object, ByVal g As EventArgs) Handles MyBase.Load

        Dim Index As Integer

        ' A new tooltip is built on every load, and its text area is bound to ChZoneTexte with a
        ' 3,3 starting offset.
        ToolTip = New DalraTec.Tooltip()
        ToolTip.InitialDelay = 0
        ToolTip.AutoPopDelay = 10000
        ToolTip.GradientBeginColor = Color.FromArgb(220, 220, 230)
        ToolTip.GradientEndColor = Color.FromArgb(245, 245, 250)
        ToolTip.BorderColor = Color.Gray
        ToolTip.TextColor = Color.FromArgb(0, 0, 0)
        ToolTip.TitleForeColor = Color.FromArgb(32, 32, 32)
        ToolTip.Image = Nothing
        ToolTip.TextFont = New Font("", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ToolTip.TitleFont = New Font("", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ToolTip.Location = DalraTec.ToolTipLocation.Bottom
        ToolTip.mZoneTexte = ChZoneTexte
        ToolTip.mZoneTexte.StartX = 3
        ToolTip.mZoneTexte.StartY = 3
        ToolTip.CenterTitle = True
        ToolTip.UseGradient = True
        ToolTip.AutoHide = True
        ToolTip.HideWhenClicked = False
        ToolTip.DelayConstructionUntilNeedIt = True

        ' All four standard buttons are cleared and all panels hidden so that at most one is
        ' re-selected by the branch below. If mVideoStandard matches none of the four standards,
        ' no button is selected and CurrentBtn keeps its previous value.
        Btn_NTSC.Selected = False
        Btn_PALBG.Selected = False
        Btn_PALI.Selected = False
        Btn_SECAML.Selected = False

        CanauxTVNTSCButtonsPan.Visible = False
        CanauxTVPALBGButtonsPan.Visible = False
        CanauxTVPALIButtonsPan.Visible = False
        CanauxTVSECAMLButtonsPan.Visible = False

        ' CanauxTVNTSCButtonsPan is not repositioned; the other three panels share position (21, 34).
        CanauxTVPALBGButtonsPan.Location = New Point(21, 34)
        CanauxTVPALIButtonsPan.Location = New Point(21, 34)
        CanauxTVSECAMLButtonsPan.Location = New Point(21, 34)

        ' The form edits these Current* copies, and mGlobalForm's fields are not written to
        ' anywhere in this handler.
        CurrentBloquerCanauxNTSC = mGlobalForm.mBloquerCanauxNTSC
        CurrentBloquerCanauxPALBG = mGlobalForm.mBloquerCanauxPALBG
        CurrentBloquerCanauxPALI = mGlobalForm.mBloquerCanauxPALI
        CurrentBloquerCanauxSECAML700 = mGlobalForm.mBloquerCanauxSECAML700
        CurrentDuplexGapSECAML700 = mGlobalForm.mDuplexGapSECAML700
        CurrentBloquerCanauxSECAML = mGlobalForm.mBloquerCanauxSECAML
        CurrentDuplexGapSECAML = mGlobalForm.mDuplexGapSECAML
        CurrentDuplexGap10MHzSECAML = mGlobalForm.mDuplexGap10MHzSECAML

        Chk_BloquerCanauxNTSC.Checked = CurrentBloquerCanauxNTSC
        Chk_BloquerCanauxPALBG.Checked = CurrentBloquerCanauxPALBG
        Chk_BloquerCanauxPALI.Checked = CurrentBloquerCanauxPALI
        Chk_BloquerCanauxSECAML.Checked = CurrentBloquerCanauxSECAML

        ' The SECAML700 checkboxes are only loaded when mSECAML700Disponible is true; otherwise
        ' they keep whatever state they already had. The duplex gap box is usable only while its
        ' lock is on.
        If (mSECAML700Disponible) Then
            Chk_BloquerCanauxSECAML700.Checked = CurrentBloquerCanauxSECAML700
            Chk_DuplexGapSECAML700.Checked = CurrentDuplexGapSECAML700
            Chk_DuplexGapSECAML700.Enabled = CurrentBloquerCanauxSECAML700
        End If

        Chk_DuplexGapSECAML.Checked = CurrentDuplexGapSECAML
        Chk_DuplexGapSECAML.Enabled = CurrentBloquerCanauxSECAML
        Chk_DuplexGap10MHzSECAML.Checked = CurrentDuplexGap10MHzSECAML
        ' Enabled only when both flags are true. For example, lock True with the 10MHz flag False
        ' leaves it disabled. When local channels are used, this is overridden further down by the
        ' lock checkbox alone.
        Chk_DuplexGap10MHzSECAML.Enabled = CurrentBloquerCanauxSECAML And CurrentDuplexGap10MHzSECAML

        CurrentStandardVideo = mGlobalForm.mVideoStandard

        ' Language 0 gets 190-pixel group boxes and any other language gets 200. The SECAML box is
        ' 334 in both cases.
        If (Parametres.Langue.LangueCourante = 0) Then
            GroupBox_NTSC.Width = 190
            GroupBox_PALBG.Width = 190
            GroupBox_PALI.Width = 190
            GroupBox_SECAML.Width = 334
        Else
            GroupBox_NTSC.Width = 200
            GroupBox_PALBG.Width = 200
            GroupBox_PALI.Width = 200
            GroupBox_SECAML.Width = 334
        End If

        ' Each branch follows the same pattern for its standard. Panel_Options is enabled only for
        ' NTSC and SECAML.
        If (mGlobalForm.mVideoStandard = StandardVideo.NTSC) Then

            CurrentBtn = Btn_NTSC
            Btn_NTSC.Selected = True
            CanauxTVNTSCButtonsPan.Visible = True
            Panel_Options.Enabled = True

            ' With a local channel file, selections are restored from the backup list by index
            ' when the document is enabled and mEnTournéeItem_List has items. The loop runs to the
            ' backup's count, so the live list must be at least as long as the backup. If the
            ' document is disabled, every channel is deselected. If it is enabled but the list is
            ' empty, the selections are left untouched.
            If (mGlobalForm.CanauxTVLocal) Then
                If (mGlobalForm.mDocumentCanauxTVEnabled) Then
                    If (mGlobalForm.mEnTournéeItem_List.Count > 0) Then
                        For Index = 0 To mGlobalForm.mCanauxTV_NTSC_ListLocal_Backup.Count - 1
                            mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).Selected = mGlobalForm.mCanauxTV_NTSC_ListLocal_Backup(Index).Selected
                        Next
                    End If
                Else
                    For Index = 0 To mGlobalForm.mCanauxTV_NTSC_ListLocal.Count - 1
                        mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).Selected = False
                    Next
                End If
            End If

        ElseIf (mGlobalForm.mVideoStandard = StandardVideo.PALBG) Then

            CurrentBtn = Btn_PALBG
            Btn_PALBG.Selected = True
            CanauxTVPALBGButtonsPan.Visible = True
            Panel_Options.Enabled = False

            If (mGlobalForm.CanauxTVLocal) Then
                If (mGlobalForm.mDocumentCanauxTVEnabled) Then
                    If (mGlobalForm.mEnTournéeItem_List.Count > 0) Then
                        For Index = 0 To mGlobalForm.mCanauxTV_PALBG_ListLocal_Backup.Count - 1
                            mGlobalForm.mCanauxTV_PALBG_ListLocal(Index).Selected = mGlobalForm.mCanauxTV_PALBG_ListLocal_Backup(Index).Selected
                        Next
                    End If
                Else
                    For Index = 0 To mGlobalForm.mCanauxTV_PALBG_ListLocal.Count - 1
                        mGlobalForm.mCanauxTV_PALBG_ListLocal(Index).Selected = False
                    Next
                End If
            End If

        ElseIf (mGlobalForm.mVideoStandard = StandardVideo.PALI) Then

            CurrentBtn = Btn_PALI
            Btn_PALI.Selected = True
            CanauxTVPALIButtonsPan.Visible = True
            Panel_Options.Enabled = False

            If (mGlobalForm.CanauxTVLocal) Then
                If (mGlobalForm.mDocumentCanauxTVEnabled) Then
                    If (mGlobalForm.mEnTournéeItem_List.Count > 0) Then
                        For Index = 0 To mGlobalForm.mCanauxTV_PALI_ListLocal_Backup.Count - 1
                            mGlobalForm.mCanauxTV_PALI_ListLocal(Index).Selected = mGlobalForm.mCanauxTV_PALI_ListLocal_Backup(Index).Selected
                        Next
                    End If
                Else
                    For Index = 0 To mGlobalForm.mCanauxTV_PALI_ListLocal.Count - 1
                        mGlobalForm.mCanauxTV_PALI_ListLocal(Index).Selected = False
                    Next
                End If
            End If

        ElseIf (mGlobalForm.mVideoStandard = StandardVideo.SECAML) Then

            CurrentBtn = Btn_SECAML
            Btn_SECAML.Selected = True
            CanauxTVSECAMLButtonsPan.Visible = True
            Panel_Options.Enabled = True

            If (mGlobalForm.CanauxTVLocal) Then
                If (mGlobalForm.mDocumentCanauxTVEnabled) Then
                    If (mGlobalForm.mEnTournéeItem_List.Count > 0) Then
                        For Index = 0 To mGlobalForm.mCanauxTV_SECAML_ListLocal_Backup.Count - 1
                            mGlobalForm.mCanauxTV_SECAML_ListLocal(Index).Selected = mGlobalForm.mCanauxTV_SECAML_ListLocal_Backup(Index).Selected
                        Next
                    End If
                Else
                    For Index = 0 To mGlobalForm.mCanauxTV_SECAML_ListLocal.Count - 1
                        mGlobalForm.mCanauxTV_SECAML_ListLocal(Index).Selected = False
                    Next
                End If
            End If

        End If

        ' These refreshes run only after the standard, button and lock flags above have been
        ' assigned, so they see the final state.
        UpdateListeCanaux()
        UpdateAffichageCanaux()
        UpdateBoutonsCanaux()
        UpdateEtatCanaux()

        ' A local channel file unlocks all the per-standard controls. Without one, everything is
        ' disabled and Chk_TousLesCanaux is forced on.
        If (mGlobalForm.CanauxTVLocal) Then

            Chk_BloquerCanauxNTSC.Enabled = True
            GroupBox_NTSC.Enabled = True
            Chk_OptionNTSC1.Enabled = True
            Chk_OptionNTSC2.Enabled = True
            Chk_BloquerCanauxPALBG.Enabled = True
            GroupBox_PALBG.Enabled = True
            Chk_BloquerCanauxPALI.Enabled = True
            GroupBox_PALI.Enabled = True

            If (mSECAML700Disponible) Then
                Chk_BloquerCanauxSECAML700.Enabled = True
                ' The duplex gap box follows the lock checkbox's current state rather than the
                ' stored flag.
                Chk_DuplexGapSECAML700.Enabled = Chk_BloquerCanauxSECAML700.Checked
            End If

            Chk_BloquerCanauxSECAML.Enabled = True
            Chk_DuplexGapSECAML.Enabled = Chk_BloquerCanauxSECAML.Checked
            ' Unlike the initial setup, the 10MHz option here depends only on the SECAML lock
            ' being checked, not on its own stored flag.
            Chk_DuplexGap10MHzSECAML.Enabled = Chk_BloquerCanauxSECAML.Checked
            GroupBox_SECAML.Enabled = True
            Chk_TousLesCanaux.Checked = False
            Btn_CanauxLocaux1.Enabled = True
            Btn_CanauxLocaux2.Enabled = True
            Btn_CanauxLocaux3.Enabled = True
            LabelFichierLocal.Visible = True
            Btn_CanauxLocaux4.Enabled = True

        Else

            Chk_BloquerCanauxNTSC.Enabled = False
            GroupBox_NTSC.Enabled = False
            Chk_OptionNTSC1.Enabled = False
            Chk_OptionNTSC2.Enabled = False
            Chk_BloquerCanauxPALBG.Enabled = False
            GroupBox_PALBG.Enabled = False
            Chk_BloquerCanauxPALI.Enabled = False
            GroupBox_PALI.Enabled = False
            ' The SECAML700 boxes are disabled here regardless of mSECAML700Disponible.
            Chk_BloquerCanauxSECAML700.Enabled = False
            Chk_DuplexGapSECAML700.Enabled = False
            Chk_BloquerCanauxSECAML.Enabled = False
            Chk_DuplexGapSECAML.Enabled = False
            Chk_DuplexGap10MHzSECAML.Enabled = False
            GroupBox_SECAML.Enabled = False
            Chk_TousLesCanaux.Checked = True
            Btn_CanauxLocaux1.Enabled = False
            Btn_CanauxLocaux2.Enabled = False
            Btn_CanauxLocaux3.Enabled = False
            LabelFichierLocal.Visible = False
            Btn_CanauxLocaux4.Enabled = False

        End If

        ' As set just above, this box is checked exactly in the non-local case, so all four
        ' standards' channel lists are displayed only then.
        If (Chk_TousLesCanaux.Checked) Then
            AfficherCanauxTV_NTSC()
            AfficherCanauxTV_PALBG()
            AfficherCanauxTV_PALI()
            AfficherCanauxTV_SECAML()
        End If

        LabelFichierLocal.Text = mGlobalForm.CanauxTVLocalFileName

        UpdateNbCanauxLocaux()

        ' These are reset after every programmatic change above, so anything set during loading,
        ' including through control events, does not leave them true.
        mListeModifiee = False
        mSelectionModifiee = False

        ' DelayedUpdateCanaux is passed to DelayStartSub with a delay of 50.0 instead of being
        ' called directly, so it runs after this Load handler has returned.
        DelayStartSub.Start(New DelayStartSub.StartSub(AddressOf DelayedUpdateCanaux), 50.0)

    End Sub
#End Region


End Class

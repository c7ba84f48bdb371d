' Loads a saved TV channel selection from an XML file into the form's channel buttons for the
' current video standard. The open handler asks for a path, and ChargerCanauxLocaux dispatches on
' CurrentStandardVideo. The NTSC and PAL B/G loaders read the file into a typed dataset and take
' an optional trailing row as the channel-blocking flag. They then copy each row's display flag,
' state and tooltip onto the button and the global local-channel list entry with the same index.
' Rows and buttons are paired only by position, so row order in the file must match button order.
Imports RegisControlLibrary

Imports DalraTec

Partial Public Class ChTVForm
    Inherits Form

    ''' <summary>
    ''' Blocking flag for NTSC, taken from the last row of a 69-row file; when True, buttons from
    ''' index 50 onward are left as they are during a load.
    ''' </summary>
    Public CurrentBloquerCanauxNTSC As Boolean
    ''' <summary>
    ''' Name of the last NTSC file loaded, set only when that file exists.
    ''' </summary>
    Private FichierLocalNTSC As String
    Private FichierLocalPALBG As String

    Private Sub ButtonOuvrirFichierLocal_Click(ByVal e As Object, ByVal g As System.EventArgs)
        Dim NomFichier As String
        ' The file is loaded only when the dialog returns OK; the chosen path is then read back
        ' through the parameterless overload.
        If (OuvrirPath(CurrentStandardVideo) = Windows.Forms.DialogResult.OK) Then
            NomFichier = OuvrirPath()
            ChargerCanauxLocaux(NomFichier)
        End If
    End Sub

    Private Sub ChargerCanauxLocaux(ByVal e As String)
        ' Standards with no case here load nothing.
        Select Case CurrentStandardVideo
            Case StandardVideo.NTSC
                ChargerCanauxLocauxNTSC(e)
            Case StandardVideo.PALBG
                ChargerCanauxLocauxPALBG(e)
            Case StandardVideo.PALI
                LoadMemCanauxPALI(e)
            Case StandardVideo.SECAML
                LoadMemCanauxSECAML(e)
        End Select

    End Sub

    Private Sub ChargerCanauxLocauxNTSC(ByVal e As String)

        Dim mCanauxTVDataSet As CanauxTVDataSet
        Dim mCanauxTVDtDataTable As CanauxTVDataSet.CanauxTVDtDataTable
        Dim Position As Integer
        Dim NomFichier As String
        Dim CanauxTVChkBoxCount As Integer

        mCanauxTVDataSet = New CanauxTVDataSet()
        ' When the path does not exist, the label, fields and buttons stay unchanged and only the
        ' localized message built around the path is shown.
        If (My.Computer.FileSystem.FileExists(e)) Then
            Position = InStrRev(e, "", -1, CompareMethod.Binary)
            NomFichier = Strings.Right(e, Len(e) - Position)
            LabelFichierLocal.Text = NomFichier
            LabelFichierLocal.Visible = True
            FichierLocalNTSC = NomFichier
            mGlobalForm.CanauxTVLocalFileName = NomFichier

            mCanauxTVDtDataTable = mCanauxTVDataSet.CanauxTVDt
            mCanauxTVDataSet.Clear()
            mCanauxTVDataSet.ReadXml(e, System.Data.XmlReadMode.Auto)
            Application.DoEvents()

            ' A 69-row file holds 68 channel rows plus a final row whose ImageDsp carries the
            ' blocking flag. That row is removed so the remaining rows pair with buttons by index.
            ' Any other row count clears the flag.
            If (mCanauxTVDtDataTable.Rows.Count = 69) Then
                CurrentBloquerCanauxNTSC = mCanauxTVDtDataTable(68).ImageDsp
                Chk_BloquerCanauxNTSC.Checked = CurrentBloquerCanauxNTSC
                mCanauxTVDtDataTable.Rows.RemoveAt(68)
            Else
                CurrentBloquerCanauxNTSC = False
                Chk_BloquerCanauxNTSC.Checked = False
            End If

            CanauxTVChkBoxCount = mCanauxTVDtDataTable.Rows.Count - 1
            For Index As Integer = 0 To CanauxTVChkBoxCount
                ' Example: with blocking on and 68 rows, indexes 0 to 49 are loaded and 50 to 67
                ' keep their current images, state and tooltips.
                If (Index < 50 Or (Index >= 50 And Not CurrentBloquerCanauxNTSC)) Then
                    ' If the row value cannot be read, for instance a null column in the typed
                    ' row, the image falls back to hidden.
                    Try
                        CanauxTVChkBox(Index).mImagesList(0).ImageDsp = mCanauxTVDtDataTable(Index).ImageDsp
                    Catch ex As Exception
                        CanauxTVChkBox(Index).mImagesList(0).ImageDsp = False
                    End Try
                    Try
                        ' Locked buttons keep their state: the file value and the fallback of 0
                        ' are both applied only to unlocked buttons.
                        If (Not CanauxTVChkBox(Index).mState.Locked) Then
                            CanauxTVChkBox(Index).mState.Value = mCanauxTVDtDataTable(Index).Tag
                        End If
                    Catch ex As Exception
                        If (Not CanauxTVChkBox(Index).mState.Locked) Then
                            CanauxTVChkBox(Index).mState.Value = 0
                        End If
                    End Try
                    ' A button whose state is not locked ends up grey with state 1, replacing any
                    ' state read from the file. This step has to stay after the state assignment.
                    If (Not CanauxTVChkBox(Index).mState.Locked) Then
                        CanauxTVChkBox(Index).GradientStartColor = Color.Gray
                        CanauxTVChkBox(Index).GradientEndColor = Color.Gray
                        CanauxTVChkBox(Index).mState.Value = 1
                    End If
                    ' Records the display flag just set, including any fallback, as the previous
                    ' value.
                    CanauxTVChkBox(Index).mImagesList(0).ImageDspBefore = CanauxTVChkBox(Index).mImagesList(0).ImageDsp
                    CanauxTVChkBox(Index).Refresh()

                    Try
                        ' The tooltip goes to the global NTSC local list entry with the same
                        ' index, not to the button. Unreadable text becomes empty.
                        mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).TooltipText = mCanauxTVDtDataTable(Index).TooltipText
                    Catch ex As Exception
                        mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).TooltipText = ""
                    End Try

                    If (Index = 35 And Len(mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).TooltipText) = 0) Then
                        mGlobalForm.mCanauxTV_NTSC_ListLocal(Index).TooltipText = ""
                    End If
                End If
            Next

            ' The redraw and the local channel count run only after every button has been updated.
            AfficherCanauxNTSC()
            UpdateNbCanauxLocaux()
        Else
            MsgBox(Langues.Courante.Texte(800, "") & e & Langues.Courante.Texte(801, ""), MsgBoxStyle.OkOnly, "")
        End If

    End Sub

    Private Sub ChargerCanauxLocauxPALBG(ByVal e As String)

        Dim mCanauxTVDataSet As CanauxTVDataSet
        Dim mCanauxTVDtDataTable As CanauxTVDataSet.CanauxTVDtDataTable
        Dim Position As Integer
        Dim NomFichier As String
        Dim CanauxTVChkBoxCount As Integer

        mCanauxTVDataSet = New CanauxTVDataSet()
        If (My.Computer.FileSystem.FileExists(e)) Then
            Position = InStrRev(e, "", -1, CompareMethod.Binary)
            NomFichier = Strings.Right(e, Len(e) - Position)
            LabelFichierLocal.Text = NomFichier
            LabelFichierLocal.Visible = True
            FichierLocalPALBG = NomFichier
            mGlobalForm.CanauxTVLocalFileName = NomFichier

            mCanauxTVDtDataTable = mCanauxTVDataSet.CanauxTVDt
            mCanauxTVDataSet.Clear()
            mCanauxTVDataSet.ReadXml(e, System.Data.XmlReadMode.Auto)
            Application.DoEvents()

            ' A 61-row file holds 60 channel rows plus the blocking flag in row 60, which is
            ' removed before pairing; any other count clears the flag.
            If (mCanauxTVDtDataTable.Rows.Count = 61) Then
                CurrentBloquerCanauxPALBG = mCanauxTVDtDataTable(60).ImageDsp
                Chk_BloquerCanauxPALBG.Checked = CurrentBloquerCanauxPALBG
                mCanauxTVDtDataTable.Rows.RemoveAt(60)
            Else
                CurrentBloquerCanauxPALBG = False
                Chk_BloquerCanauxPALBG.Checked = False
            End If

            ' Rows past the last button (a file saved for another standard) are left out.
            CanauxTVChkBoxCount = Math.Min(mCanauxTVDtDataTable.Rows.Count, CanauxTVPALBGChkBox.Length) - 1
            For Index As Integer = 0 To CanauxTVChkBoxCount
                ' Indexes 11 to 18 are never updated from the file and keep their current images,
                ' state and tooltips. The blocking flag does not limit this loop.
                If (Index > 10 And Index < 19) Then
                    Continue For
                End If

                Try
                    CanauxTVPALBGChkBox(Index).mImagesList(0).ImageDsp = mCanauxTVDtDataTable(Index).ImageDsp
                Catch ex As Exception
                    CanauxTVPALBGChkBox(Index).mImagesList(0).ImageDsp = False
                End Try
                Try
                    ' As for NTSC, the state read and the 0 fallback skip locked buttons.
                    If (Not CanauxTVPALBGChkBox(Index).mState.Locked) Then
                        CanauxTVPALBGChkBox(Index).mState.Value = mCanauxTVDtDataTable(Index).Tag
                    End If
                Catch ex As Exception
                    If (Not CanauxTVPALBGChkBox(Index).mState.Locked) Then
                        CanauxTVPALBGChkBox(Index).mState.Value = 0
                    End If
                End Try
                If (Not CanauxTVPALBGChkBox(Index).mState.Locked) Then
                    CanauxTVPALBGChkBox(Index).GradientStartColor = Color.Gray
                    CanauxTVPALBGChkBox(Index).GradientEndColor = Color.Gray
                    CanauxTVPALBGChkBox(Index).mState.Value = 1
                End If
                CanauxTVPALBGChkBox(Index).mImagesList(0).ImageDspBefore = CanauxTVPALBGChkBox(Index).mImagesList(0).ImageDsp
                CanauxTVPALBGChkBox(Index).Refresh()

                Try
                    ' Tooltips go to the global PAL B/G local list entry at the same index;
                    ' unreadable text becomes empty.
                    mGlobalForm.mCanauxTV_PALBG_ListLocal(Index).TooltipText = mCanauxTVDtDataTable(Index).TooltipText
                Catch ex As Exception
                    mGlobalForm.mCanauxTV_PALBG_ListLocal(Index).TooltipText = ""
                End Try
            Next

            ' The redraw and count follow the loop so they reflect every updated button.
            AfficherCanauxPALBG()
            UpdateNbCanauxLocaux()
        Else
            MsgBox(Langues.Courante.Texte(800, "") & e & Langues.Courante.Texte(801, ""), MsgBoxStyle.OkOnly, "")
        End If

    End Sub
End Class

Imports RegisControlLibrary

Partial Public Class ChTVForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from the extra settings row of a 66-row SECAM L file, then folded into
    ''' CurrentBloquerCanauxSECAML, so it is always False once a SECAM L load finishes.
    ''' </summary>
    Public CurrentBloquerCanauxSECAML700 As Boolean
    Public CurrentDuplexGapSECAML700 As Boolean
    Public CurrentDuplexGapSECAML As Boolean
    ''' <summary>
    ''' Reset to False on every SECAM L load.
    ''' </summary>
    Public CurrentDuplexGap10MHzSECAML As Boolean

    Private mLastFileOpenCanauxPALI As String

    Private mLastFileOpenCanauxSECAML As String

#Region "PALI"
    ''' <summary>
    ''' Does nothing but show a message when the file does not exist; the label, global file name
    ''' and buttons change only for an existing file.
    ''' </summary>
    Private Sub LoadMemCanauxPALI(ByVal aPath As String)
        Dim lCanauxTVDataSet As CanauxTVDataSet
        lCanauxTVDataSet = New CanauxTVDataSet
        Dim lTblCanauxPALI As CanauxTVDataSet.CanauxTVDtDataTable

        Dim i As Integer
        Dim x As Integer
        Dim lIndexStart As Integer
        Dim lText As String

        If My.Computer.FileSystem.FileExists(aPath) Then
            lIndexStart = InStrRev(aPath, "", -1, CompareMethod.Binary)
            lText = Strings.Right(aPath, Len(aPath) - lIndexStart)

            LabelFichierLocal.Text = lText
            LabelFichierLocal.Visible = True

            mLastFileOpenCanauxPALI = lText

            mGlobalForm.CanauxTVLocalFileName = lText

            ' The variable refers to the dataset's own table, not a copy, so the rows that ReadXml
            ' adds afterwards are seen through it.
            lTblCanauxPALI = lCanauxTVDataSet.CanauxTVDt    'Copy xml datas on table

            lCanauxTVDataSet.Clear()
            lCanauxTVDataSet.ReadXml(aPath, XmlReadMode.Auto)               'Read XML datas to dataset

            ' Lets pending window messages run after the read, before the buttons are updated.
            Application.DoEvents()

            ' A 61-row file carries a settings row at index 60 whose Uplink holds the blocking
            ' flag. It is removed so the loop below does not treat it as a channel. Any other
            ' count turns blocking off.
            If lTblCanauxPALI.Rows.Count = 61 Then
                CurrentBloquerCanauxPALI = lTblCanauxPALI(60).Uplink
                Chk_BloquerCanauxPALI.Checked = CurrentBloquerCanauxPALI
                lTblCanauxPALI.Rows.RemoveAt(60)
            Else
                CurrentBloquerCanauxPALI = False
                Chk_BloquerCanauxPALI.Checked = False
            End If

            ' Rows past the last button (a file saved for another standard) are left out.
            x = Math.Min(lTblCanauxPALI.Rows.Count, CanauxTVPALIChkBox.Length) - 1

            ' Indices 0 to 18 are skipped, so only rows from index 19 reach the buttons.
            For i = 0 To x

                If i < 19 Then
                    Continue For
                End If

                ' If the row's field cannot be read, for example because it is null, the uplink
                ' image is shown as off.
                Try
                    CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = lTblCanauxPALI(i).Uplink
                Catch ex As Exception
                    CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp = False
                End Try

                Try
                    If Not CanauxTVPALIChkBox(i).mState.Locked Then
                        CanauxTVPALIChkBox(i).mState.Value = lTblCanauxPALI(i).Disabled
                    End If
                Catch ex As Exception
                    If Not CanauxTVPALIChkBox(i).mState.Locked Then
                        CanauxTVPALIChkBox(i).mState.Value = 0
                    End If
                End Try

                If Not CanauxTVPALIChkBox(i).mState.Locked Then
                    CanauxTVPALIChkBox(i).GradientStartColor = Color.Transparent
                    CanauxTVPALIChkBox(i).GradientEndColor = Color.Transparent
                    CanauxTVPALIChkBox(i).mState.Value = 1
                End If

                ' Stores the state just loaded as the previous display state of the image.
                CanauxTVPALIChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVPALIChkBox(i).mImagesList(0).ImageDsp

                CanauxTVPALIChkBox(i).Invalidate()

                ' A missing description leaves an empty tooltip.
                Try
                    mGlobalForm.mCanauxTV_PALI_ListLocal(i).TooltipText = lTblCanauxPALI(i).Description
                Catch ex As Exception
                    mGlobalForm.mCanauxTV_PALI_ListLocal(i).TooltipText = ""
                End Try
            Next

            ' Runs only after every button is set, so the display and the channel count reflect
            ' the whole file.
            UpdateCanauxPALI()

            UpdateNbCanauxLocaux()
        Else
            ' The message is built from localized texts 800 and 801 with the path between them.
            MsgBox(Langues.Courante.Texte(800, "") & aPath & Langues.Courante.Texte(801, ""), MsgBoxStyle.OkOnly, "")
        End If
    End Sub
#End Region

#Region "SECAML"

    'Loading config file for SECAML.
    '	Parameters:
    '		- aPath: file path.
    Private Sub LoadMemCanauxSECAML(ByVal aPath As String)
        Dim lCanauxTVDataSet As CanauxTVDataSet
        lCanauxTVDataSet = New CanauxTVDataSet
        Dim lTblCanauxSECAML As CanauxTVDataSet.CanauxTVDtDataTable

        Dim i As Integer
        Dim x As Integer
        Dim lIndexStart As Integer
        Dim lText As String

        If My.Computer.FileSystem.FileExists(aPath) Then
            lIndexStart = InStrRev(aPath, "", -1, CompareMethod.Binary)
            lText = Strings.Right(aPath, Len(aPath) - lIndexStart)

            LabelFichierLocal.Text = lText
            LabelFichierLocal.Visible = True

            mLastFileOpenCanauxSECAML = lText

            mGlobalForm.CanauxTVLocalFileName = lText

            lTblCanauxSECAML = lCanauxTVDataSet.CanauxTVDt    'Copy xml datas on table

            lCanauxTVDataSet.Clear()
            lCanauxTVDataSet.ReadXml(aPath, XmlReadMode.Auto)              'Read XML datas to dataset

            Application.DoEvents()

            ' Both 700 flags start cleared, so only a 66-row file can turn one on.
            CurrentBloquerCanauxSECAML700 = False

            CurrentDuplexGapSECAML700 = False

            ' Below 65 rows there is no settings row, so blocking is off and the duplex gap is
            ' on.
            If lTblCanauxSECAML.Rows.Count < 65 Then
                CurrentBloquerCanauxSECAML = False
                Chk_BloquerCanauxSECAML.Checked = False
                CurrentDuplexGapSECAML = True
                Chk_DuplexGapSECAML.Checked = True
            Else
                ' With 66 rows, row 65 is removed first so that the main settings row is always at
                ' index 64. A 65-row file has only that row. Row 64 stores blocking in Uplink and
                ' the duplex gap in Disabled.
                If lTblCanauxSECAML.Rows.Count = 66 Then
                    CurrentBloquerCanauxSECAML700 = lTblCanauxSECAML(65).Uplink
                    lTblCanauxSECAML.Rows.RemoveAt(65)
                End If

                CurrentBloquerCanauxSECAML = lTblCanauxSECAML(64).Uplink
                Chk_BloquerCanauxSECAML.Checked = CurrentBloquerCanauxSECAML
                CurrentDuplexGapSECAML = CBool(lTblCanauxSECAML(64).Disabled)
                Chk_DuplexGapSECAML.Checked = CurrentDuplexGapSECAML
                lTblCanauxSECAML.Rows.RemoveAt(64)
            End If

            ' The 700 blocking flag only switches on general blocking; it is then cleared.
            If CurrentBloquerCanauxSECAML700 Then
                CurrentBloquerCanauxSECAML = True
                CurrentBloquerCanauxSECAML700 = False
                Chk_BloquerCanauxSECAML.Checked = True
            End If

            CurrentDuplexGap10MHzSECAML = False

            ' The duplex-gap box can be changed only while blocking is on.
            Chk_DuplexGapSECAML.Enabled = CurrentBloquerCanauxSECAML

            x = lTblCanauxSECAML.Rows.Count - 1

            For i = 0 To x

                If i < 19 Then
                    Continue For
                End If

                ' Rows 19 to 46 are always loaded; rows from 47 up are loaded only when blocking
                ' is off. Example: with blocking on, i = 50 is skipped; with blocking off it is
                ' loaded.
                If Not (i < 47 Or (i >= 47 And i <= 58 And CurrentBloquerCanauxSECAML = False) Or (i >= 59 And CurrentBloquerCanauxSECAML = False)) Then
                    Continue For
                End If

                Try
                    CanauxTVSECAMLChkBox(i).mImagesList(0).ImageDsp = lTblCanauxSECAML(i).Uplink
                Catch ex As Exception
                    CanauxTVSECAMLChkBox(i).mImagesList(0).ImageDsp = False
                End Try

                Try
                    If Not CanauxTVSECAMLChkBox(i).mState.Locked Then
                        CanauxTVSECAMLChkBox(i).mState.Value = lTblCanauxSECAML(i).Disabled
                    End If
                Catch ex As Exception
                    If Not CanauxTVSECAMLChkBox(i).mState.Locked Then
                        CanauxTVSECAMLChkBox(i).mState.Value = 0
                    End If
                End Try

                If Not CanauxTVSECAMLChkBox(i).mState.Locked Then
                    CanauxTVSECAMLChkBox(i).GradientStartColor = Color.Transparent
                    CanauxTVSECAMLChkBox(i).GradientEndColor = Color.Transparent
                    CanauxTVSECAMLChkBox(i).mState.Value = 1
                End If

                CanauxTVSECAMLChkBox(i).mImagesList(0).ImageDspBefore = CanauxTVSECAMLChkBox(i).mImagesList(0).ImageDsp

                CanauxTVSECAMLChkBox(i).Invalidate()

                Try
                    mGlobalForm.mCanauxTV_SECAML_ListLocal(i).TooltipText = lTblCanauxSECAML(i).Description
                Catch ex As Exception
                    mGlobalForm.mCanauxTV_SECAML_ListLocal(i).TooltipText = ""
                End Try
            Next

            UpdateCanauxSECAML()

            UpdateNbCanauxLocaux()
        Else
            MsgBox(Langues.Courante.Texte(800, "") & aPath & Langues.Courante.Texte(801, ""), MsgBoxStyle.OkOnly, "")
        End If
    End Sub
#End Region


#Region "Events Sub"
    ''' <summary>
    ''' Loads only when the call with the current standard returns OK; the call without an argument
    ''' then supplies the selected path. After loading, DocModifié is called with False.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal senders As Object, ByVal e As System.EventArgs) Handles Btn_CanauxLocaux1.Click
        Dim lSelectedFileName As String

        If OuvrirPath(CurrentStandardVideo) = Windows.Forms.DialogResult.OK Then
            lSelectedFileName = OuvrirPath()
            LoadMemCanaux(lSelectedFileName)
            DocModifié(False)
        End If
    End Sub


#End Region


    ''' <summary>
    ''' Chooses the loader by the current video standard. A standard not matched here loads nothing.
    ''' </summary>
    Private Sub LoadMemCanaux(ByVal aPath As String)
        If CurrentStandardVideo = StandardVideo.NTSC Then
            ChargerCanauxLocauxNTSC(aPath)
        ElseIf CurrentStandardVideo = StandardVideo.PALBG Then
            ChargerCanauxLocauxPALBG(aPath)
        ElseIf CurrentStandardVideo = StandardVideo.PALI Then
            LoadMemCanauxPALI(aPath)
        ElseIf CurrentStandardVideo = StandardVideo.SECAML Then
            LoadMemCanauxSECAML(aPath)
        End If
    End Sub

End Class

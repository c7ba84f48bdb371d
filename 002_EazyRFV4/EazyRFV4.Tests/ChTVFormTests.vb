''' <summary>
''' Tests the TV channels window: switching standards, ticking and counting channel buttons, blocked
''' ranges, loading local channel files, and copying the selection back on OK. Ouvrir sets the
''' standard and the local flag on a GlobalForm before showing the window, so it opens in that
''' state. A GlobalForm can be passed in to carry state from one opening to the next. Fichier writes
''' a CanauxTVDataSet to a temporary XML file, and Charger feeds that file to the private
''' LoadMemCanaux through reflection. Tick reads a button's tick from the ImageDsp flag of its first
''' image.
''' </summary>
Public Class ChTVFormTests

    Private Shared Function Ouvrir(ByVal Standard As StandardVideo, ByVal Local As Boolean, Optional ByVal g As GlobalForm = Nothing) As ChTVForm
        ' When no GlobalForm is passed, a fresh one is used, so no state carries over.
        If g Is Nothing Then g = New GlobalForm
        g.mVideoStandard = Standard
        g.CanauxTVLocal = Local
        Dim f As New ChTVForm
        f.mGlobalForm = g
        f.Show()
        Pomper(100)
        Return f
    End Function

    Private Shared Function Tick(ByVal b As RegisControlLibrary.GradientButton) As Boolean
        ' The tick is held on the first image entry, so every channel button needs at least one
        ' image.
        Return b.mImagesList(0).ImageDsp
    End Function

    ''' <summary>A local channel file as the loaders read it: one CanauxTVDt row per channel, then the option rows.</summary>
    Private Shared Function Fichier(ByVal NbLignes As Integer, ByVal Remplir As Action(Of DataRow, Integer)) As String
        ' Columns that Remplir does not set keep whatever default the dataset schema gives them.
        Dim ds As New CanauxTVDataSet
        For i As Integer = 0 To NbLignes - 1
            Dim r As DataRow = ds.CanauxTVDt.NewRow()
            Remplir(r, i)
            ds.CanauxTVDt.Rows.Add(r)
        Next
        ' GetTempFileName creates an empty file, which WriteXml overwrites; the caller deletes it.
        Dim Chemin As String = IO.Path.GetTempFileName()
        ds.WriteXml(Chemin)
        Return Chemin
    End Function

    Private Shared Sub Charger(ByVal f As ChTVForm, ByVal Chemin As String)
        ' The method is bound by name with the non-public instance flags. If it is renamed,
        ' GetMethod returns Nothing and Invoke fails; exceptions thrown inside it arrive wrapped
        ' in TargetInvocationException.
        GetType(ChTVForm).GetMethod("LoadMemCanaux", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {Chemin})
    End Sub

    <Fact>
    Public Sub OpensOnMainStandardAndEachButtonShowsItsPanel()
        Dim f As ChTVForm = Ouvrir(StandardVideo.PALI, False)
        Assert.True(f.CanauxTVPALIButtonsPan.Visible)
        Assert.False(f.CanauxTVNTSCButtonsPan.Visible)
        Assert.Equal("PAL I", f.StandardVideoLbl.Text)
        Dim Panneaux() As Panel = {f.CanauxTVNTSCButtonsPan, f.CanauxTVPALBGButtonsPan, f.CanauxTVPALIButtonsPan, f.CanauxTVSECAMLButtonsPan}
        Dim Boutons() As RegisControlLibrary.TextButton = {f.Btn_NTSC, f.Btn_PALBG, f.Btn_PALI, f.Btn_SECAML}
        ' The loop relies on the button order matching the StandardVideo values 0 to 3, as the
        ' CType cast in the assert checks.
        For i As Integer = 0 To 3
            Boutons(i).PerformClick()
            Assert.Equal(CType(i, StandardVideo), f.CurrentStandardVideo)
            Assert.Equal(Boutons(i).Text, f.StandardVideoLbl.Text)
            For j As Integer = 0 To 3
                ' After each click, only the clicked standard has its panel visible and its button
                ' selected.
                Assert.Equal(i = j, Panneaux(j).Visible)
                Assert.Equal(i = j, Boutons(j).Selected)
            Next
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub ClicksTickUntickAndCountUnlessLocked()
        Dim f As ChTVForm = Ouvrir(StandardVideo.NTSC, False)
        ' Unticking "all channels" switches the document to its local channels.
        f.Chk_TousLesCanaux.Checked = False
        Assert.True(f.mGlobalForm.CanauxTVLocal)
        ' Four clicks: 0 and 1 tick, and 2 ticks then unticks, which leaves 2 channels ticked.
        f.CanauxTVChkBox(0).PerformClick()
        f.CanauxTVChkBox(1).PerformClick()
        f.CanauxTVChkBox(2).PerformClick()
        f.CanauxTVChkBox(2).PerformClick()
        Assert.True(Tick(f.CanauxTVChkBox(0)) And Tick(f.CanauxTVChkBox(1)))
        Assert.False(Tick(f.CanauxTVChkBox(2)))
        Assert.True(f.TagWin.Visible)
        ' Str puts a leading space before a positive number, so a count of 2 shows as " 2".
        Assert.StartsWith(" 2", f.TagWin.Text)
        ' An unlabelled button toggles only with Ctrl held.
        f.CanauxTVChkBox(3).LabelStr1 = ""
        f.CanauxTVChkBox(3).PerformClick()
        Assert.False(Tick(f.CanauxTVChkBox(3)))
        ' Once locked, clicks change nothing and the count window is hidden.
        f.VerrouChkBox.Checked = True
        f.CanauxTVChkBox(4).PerformClick()
        Assert.False(Tick(f.CanauxTVChkBox(4)))
        Assert.False(f.TagWin.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub CountTextBranches()
        Dim f As ChTVForm = Ouvrir(StandardVideo.NTSC, True)
        f.CanauxTVChkBox(0).PerformClick()
        ' With the window local and one tick, the text is language entry 1461 rather than a count.
        Assert.Equal(Langues.Courante.Texte(1461, ""), f.TagWin.Text)
        ' With Tag set to 0 on the second button, the text switches to the counted form asserted
        ' below.
        f.CanauxTVChkBox(1).Tag = 0
        f.CanauxTVChkBox(1).PerformClick()
        Assert.Contains(" 1 TV [BG] /  1", f.TagWin.Text)
        f.Btn_SECAML.PerformClick()
        ' Switching to SECAM L refreshes InfosOptions with Str(45), that is " 45", followed by
        ' language entry 1712.
        Assert.Equal(Str(45) & Langues.Courante.Texte(1712, ""), f.InfosOptions.Text)
        f.CanauxTVSECAMLChkBox(30).PerformClick()
        ' The same Tag 0 step on the SECAM L buttons gives the [L] form of the count.
        f.CanauxTVSECAMLChkBox(31).Tag = 0
        f.CanauxTVSECAMLChkBox(31).PerformClick()
        Assert.Contains(" 1 TV [L] /  1", f.TagWin.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub BlockedRangesAreForcedOff()
        Dim g As New GlobalForm
        ' The block flags are set on the GlobalForm before the window opens.
        g.mBloquerCanauxNTSC = True
        g.mBloquerCanauxSECAML = True
        ' These are shared lists, selected directly here and cleared in Finally, because other
        ' tests read the same entries.
        Dim Canaux() As CanalTV_Item = {GlobalVariables.CanauxNTSC(49), GlobalVariables.CanauxNTSC(50), GlobalVariables.CanauxSECAML(46), GlobalVariables.CanauxSECAML(47)}
        Try
            For Each c As CanalTV_Item In Canaux
                c.Selected = True
            Next
            Dim f As ChTVForm = Ouvrir(StandardVideo.NTSC, False, g)
            Assert.True(Tick(f.CanauxTVChkBox(49)) And f.CanauxTVChkBox(49).Enabled)
            ' Index 50 is forced off and disabled even though it is selected, while 49 keeps its
            ' tick; SECAM L shows the same edge between 46 and 47.
            Assert.False(Tick(f.CanauxTVChkBox(50)) Or f.CanauxTVChkBox(50).Enabled)
            Assert.True(Tick(f.CanauxTVSECAMLChkBox(46)) And f.CanauxTVSECAMLChkBox(46).Enabled)
            Assert.False(Tick(f.CanauxTVSECAMLChkBox(47)) Or f.CanauxTVSECAMLChkBox(47).Enabled)
            ' SECAM L index 67 is disabled as well while the block is on.
            Assert.False(f.CanauxTVSECAMLChkBox(67).Enabled)
            Assert.True(f.Chk_BloquerCanauxNTSC.Checked)
            f.Close()
        Finally
            For Each c As CanalTV_Item In Canaux
                c.Selected = False
            Next
        End Try
    End Sub

    <Fact>
    Public Sub NtscFileLoadsTicksBlockAndNamesButKeepsBlockedRows()
        Dim f As ChTVForm = Ouvrir(StandardVideo.NTSC, True)
        ' Button 53 is ticked beforehand to check that a row inside the blocked range does not
        ' overwrite it.
        f.CanauxTVChkBox(53).mImagesList(0).ImageDsp = True
        Dim Chemin As String = Fichier(69, Sub(r, i)
                                               ' The file has 69 rows, with ImageDsp ticked on rows
                                               ' 0, 10, 50 and 68.
                                               r("ImageDsp") = (i = 0 Or i = 10 Or i = 50 Or i = 68)
                                               r("Tag") = 1
                                               r("TooltipText") = "Ch" & i
                                               r("Description") = "Ch" & i
                                           End Sub)
        Charger(f, Chemin)
        Assert.True(f.Chk_BloquerCanauxNTSC.Checked)
        Assert.True(Tick(f.CanauxTVChkBox(0)) And Tick(f.CanauxTVChkBox(10)))
        Assert.False(Tick(f.CanauxTVChkBox(1)))
        ' With the block on, rows from 50 leave their buttons as they were.
        Assert.False(Tick(f.CanauxTVChkBox(50)))
        Assert.True(Tick(f.CanauxTVChkBox(53)))
        Assert.Equal("Ch10", f.mGlobalForm.mCanauxTV_NTSC_ListLocal(10).TooltipText)
        ' Names stop at the block too: index 10 gets "Ch10" while 53 keeps an empty tooltip.
        Assert.Equal("", f.mGlobalForm.mCanauxTV_NTSC_ListLocal(53).TooltipText)
        ' The count is " 3": 0 and 10 from the file, plus 53, which was kept.
        Assert.StartsWith(" 3", f.TagWin.Text)
        ' PAL B/G and PAL I have fewer buttons: the same file fills theirs and the rest is left.
        f.Btn_PALBG.PerformClick()
        Charger(f, Chemin)
        ' On the PAL B/G panel, row 50 is applied.
        Assert.True(Tick(f.CanauxTVPALBGChkBox(50)))
        f.Btn_PALI.PerformClick()
        Charger(f, Chemin)
        Assert.Equal("Ch59", f.mGlobalForm.mCanauxTV_PALI_ListLocal(59).TooltipText)
        ' The file is deleted so that the next Charger call meets a missing file.
        IO.File.Delete(Chemin)

        ' A missing file shows a message and changes nothing.
        Dim Message As Boolean = False
        ' The message is modal, so Charger returns only after this delayed closure finds the
        ' newest open form other than f and closes it.
        DelayStartSub.Start(Sub()
                                Dim m As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x IsNot f)
                                Message = m IsNot Nothing
                                If Message Then m.Close()
                            End Sub, 300)
        Charger(f, Chemin)
        Assert.True(Message)
        ' The tick on 0 from the earlier load is still there.
        Assert.True(Tick(f.CanauxTVChkBox(0)))
        f.Close()
    End Sub

    <Fact>
    Public Sub SecamLFileSkipsFirstRowsKeepsLockedStatesAndSetsBlockAndDuplexGap()
        ' Opened with the block on; the file's settings row turns it off.
        Dim g As New GlobalForm
        g.mBloquerCanauxSECAML = True
        Dim f As ChTVForm = Ouvrir(StandardVideo.SECAML, True, g)
        ' Under the block, SECAM L buttons 48 and 64 start disabled.
        Assert.False(f.CanauxTVSECAMLChkBox(48).Enabled Or f.CanauxTVSECAMLChkBox(64).Enabled)
        ' Button 20 is locked with value 7 to check that loading keeps a locked button's value.
        f.CanauxTVSECAMLChkBox(20).mState.Locked = True
        f.CanauxTVSECAMLChkBox(20).mState.Value = 7
        Dim Chemin As String = Fichier(65, Sub(r, i)
                                               ' In these SECAM L rows the tick comes from Uplink,
                                               ' set on rows 5, 20, 21 and 48.
                                               r("Uplink") = (i = 5 Or i = 20 Or i = 21 Or i = 48)
                                               r("Disabled") = 0
                                               r("Description") = "L" & i
                                           End Sub)
        Charger(f, Chemin)
        ' Row 5 is ticked in the file but not on its button, because the first rows are skipped.
        Assert.False(Tick(f.CanauxTVSECAMLChkBox(5)))
        Assert.True(Tick(f.CanauxTVSECAMLChkBox(20)) And Tick(f.CanauxTVSECAMLChkBox(21)))
        Assert.Equal(7, f.CanauxTVSECAMLChkBox(20).mState.Value)
        ' Unlocked button 21 gets value 1, while locked button 20 is ticked but keeps 7.
        Assert.Equal(1, f.CanauxTVSECAMLChkBox(21).mState.Value)
        Assert.False(f.Chk_BloquerCanauxSECAML.Checked)
        ' With the block turned off, 48 is ticked and enabled and 64 is enabled again.
        Assert.True(Tick(f.CanauxTVSECAMLChkBox(48)) And f.CanauxTVSECAMLChkBox(48).Enabled And f.CanauxTVSECAMLChkBox(64).Enabled)
        Assert.False(f.Chk_DuplexGapSECAML.Checked Or f.CurrentDuplexGapSECAML)
        Assert.Equal("L21", f.mGlobalForm.mCanauxTV_SECAML_ListLocal(21).TooltipText)
        IO.File.Delete(Chemin)

        ' Without the settings row the duplex gap is on, in the box and in the value.
        Chemin = Fichier(64, Sub(r, i) r("Uplink") = False)
        Charger(f, Chemin)
        Assert.True(f.Chk_DuplexGapSECAML.Checked And f.CurrentDuplexGapSECAML)
        IO.File.Delete(Chemin)
        f.Close()
    End Sub

    <Fact>
    Public Sub OkCopiesTickedChannelsIntoMainWindowLocalList()
        Dim f As ChTVForm = Ouvrir(StandardVideo.PALBG, True)
        Dim g As GlobalForm = f.mGlobalForm
        ' Ticks the PAL B/G button at index 25 in the local window.
        f.CanauxTVPALBGChkBox(25).PerformClick()
        f.OnOk.PerformClick()
        Assert.True(g.mCanauxTV_PALBG_ListLocal(25).Selected)
        Assert.False(g.mCanauxTV_PALBG_ListLocal(24).Selected)
        ' ActifsListLocal holds only the ticked channels, and button index 25 carries channel 27.
        Assert.Equal({27}, g.mCanauxTV_PALBG_ActifsListLocal.Select(Function(c) c.Canal))
        ' OK disposes the window.
        Assert.True(f.IsDisposed)
        ' Opened again, the window shows the document's local selection.
        f = Ouvrir(StandardVideo.PALBG, True, g)
        Assert.True(Tick(f.CanauxTVPALBGChkBox(25)))
        Assert.False(Tick(f.CanauxTVPALBGChkBox(24)))
        f.Close()
    End Sub

End Class

''' <summary>
''' Tests groups, their bands and the undo and redo list, working through the document's menus and
''' the multi-scene view's buttons. NouveauDoc shows a document and adds groups through the menu
''' command, so each addition is also an undo entry. MultiScenes opens the multi-scene form and
''' returns the document's own reference to it. Lever calls protected Control methods by reflection
''' to raise user events such as clicks and drops. Some redo paths finish only after the click
''' returns, so those tests pump messages before asserting.
''' </summary>
Public Class GroupesUndoTests

    Private Function NouveauDoc(ByVal nbGroupes As Integer) As EazyRFDoc
        Dim doc As New EazyRFDoc
        doc.Show()
        ' With nbGroupes at 0 the document keeps no bands and an empty undo list, which the index
        ' test relies on.
        For i As Integer = 1 To nbGroupes
            doc.AjouterGroupeMenuItem.PerformClick()
        Next
        Pomper(30)
        Return doc
    End Function

    Private Function MultiScenes(ByVal doc As EazyRFDoc) As MultiScenesForm
        doc.MultiScenesMenuItem.PerformClick()
        Pomper(30)
        ' Returns the document's field, not a form looked up among the open forms.
        Return doc.mMultiScenesForm
    End Function

    <Fact>
    Public Sub AddedGroupsShowNumberedBandsAndAClickedHeaderMakesItsGroupCurrent()
        Dim doc As EazyRFDoc = NouveauDoc(3)
        Dim gf As GlobalForm = doc.mGlobalForm
        ' There is one band per added group, in adding order, in PanelBandeaux.
        Assert.Equal(3, gf.PanelBandeaux.Controls.Count)
        For i As Integer = 0 To 2
            Dim b As GlobalForm.GroupeBand = gf.GetGroupBand(i)
            Assert.Same(b.GroupGrad1, gf.PanelBandeaux.Controls(i))
            Assert.Equal(CStr(i + 1), b.GroupeGradientButton.Text)
            Assert.Equal(2, b.GroupeGradientButton.mImagesList.Count)
            Assert.Same(b, b.GroupGrad1.Tag)
            Assert.Equal(1, b.mEzRFGrpData.NbSectPerm)
        Next
        ' The last group added is the current one.
        Assert.Same(gf.GetGroupBand(2), gf.mCurrentGroup)
        gf.GetGroupBand(1).GroupeGradientButton.PerformClick()
        Assert.Same(gf.GetGroupBand(1), gf.mCurrentGroup)
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub UndoRemovesGroupsAndTheMultiSceneRedoBringsThemBack()
        Dim doc As EazyRFDoc = NouveauDoc(3)
        Dim gf As GlobalForm = doc.mGlobalForm
        ' Two undos after three adds leave one group, because each add is one entry.
        doc.UndoMenuItem.PerformClick()
        doc.UndoMenuItem.PerformClick()
        Assert.Equal(1, gf.mEzRFData.mGroupes.Count)
        Assert.Equal(1, gf.PanelBandeaux.Controls.Count)
        Assert.True(doc.RedoMenuItem.Enabled)

        Dim ms As MultiScenesForm = MultiScenes(doc)
        Assert.True(ms.RedoButton.Enabled)
        ' Redo from the multi-scene button brings the second group back as the current one, and
        ' the view's buttons follow the document's menus.
        ms.RedoButton.PerformClick()
        Pomper(150)
        Assert.Equal(2, gf.mEzRFData.mGroupes.Count)
        Assert.Equal("2", gf.mCurrentGroup.mEzRFGrpData.Title)
        Assert.Equal("2", gf.mCurrentGroup.TitleLabel.Text)
        Assert.Equal("2", gf.mCurrentGroup.GroupeGradientButton.Text)
        Assert.Equal(1, gf.mCurrentGroup.mEzRFGrpData.NbSectPerm)
        ' The view selects the first section of the restored group.
        Assert.Equal(0, ms.SectionsListBox.SelectedIndex)
        Assert.Equal(doc.UndoMenuItem.Enabled, ms.UndoButton.Enabled)
        Assert.Equal(doc.RedoMenuItem.Text, ms.RedoButton.ToolTipText)
        Assert.True(ms.RedoButton.Enabled)
        ' Busy is clear once the pumped redo has finished.
        Assert.False(gf.Busy)

        ' The third redo reaches the end of the list, so both redo controls are disabled.
        ms.RedoButton.PerformClick()
        Pomper(150)
        Assert.Equal(3, gf.PanelBandeaux.Controls.Count)
        Assert.False(doc.RedoMenuItem.Enabled)
        Assert.False(ms.RedoButton.Enabled)
        ms.Dispose()
        doc.Dispose()
    End Sub

    ''' <summary>A user's event on a control: OnClick (toggles a box, then raises Click), OnDragDrop...</summary>
    Private Shared Sub Lever(ByVal c As Control, ByVal nom As String, ByVal e As EventArgs)
        ' GetMethod looks up by name alone, so the name must match exactly one non-public instance
        ' method; the event args are passed as the only argument.
        GetType(Control).GetMethod(nom, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    <Fact>
    Public Sub SectionFinishedIsRecordedAndFollowsUndoAndRedo()
        Dim doc As EazyRFDoc = NouveauDoc(1)
        Dim ms As MultiScenesForm = MultiScenes(doc)
        Dim s As EzRFSectData = doc.mGlobalForm.mCurrentGroup.mCurrentSection.mEzRFSectData
        ' Raising OnClick ticks the box as a user click would, and that records an undo entry.
        Lever(ms.SectTerminéCheckBox, "OnClick", EventArgs.Empty)
        Assert.True(s.SectTerminé)
        ' The newest entry, at UndoIndexPos, carries command 2073.
        Assert.Equal(2073, doc.mGlobalForm.UndoDataList(doc.mGlobalForm.UndoIndexPos).Command)

        ' Undo reverts both the data and the box at once, while the redo needs a pump before its
        ' assert.
        ms.UndoButton.PerformClick()
        Assert.False(s.SectTerminé)
        Assert.False(ms.SectTerminéCheckBox.Checked)
        ms.RedoButton.PerformClick()
        Pomper(150)
        Assert.True(s.SectTerminé)
        Assert.True(ms.SectTerminéCheckBox.Checked)
        ms.Dispose()
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub AHeaderClickBringsTheMultiSceneViewAndItsBoxToTheNewCurrentGroup()
        Dim doc As EazyRFDoc = NouveauDoc(3)
        Dim gf As GlobalForm = doc.mGlobalForm
        Dim ms As MultiScenesForm = MultiScenes(doc)
        ' Ticks the section of group 3, which is current after the adds.
        Lever(ms.SectTerminéCheckBox, "OnClick", EventArgs.Empty)
        ' Clicking band 1's header switches the view to group 1, whose box shows that group's
        ' section unticked.
        gf.GetGroupBand(0).GroupeGradientButton.PerformClick()
        Assert.Equal(0, ms.GroupesListBox.SelectedIndex)
        Assert.Equal("1", ms.GroupTitleLabel.Text)
        Assert.False(ms.SectTerminéCheckBox.Checked)
        Lever(ms.SectTerminéCheckBox, "OnClick", EventArgs.Empty)
        Assert.True(gf.GetGroupBand(0).mCurrentSection.mEzRFSectData.SectTerminé)
        ' Group 3 keeps its tick, because the box acts on the current group's section.
        Assert.True(gf.GetGroupBand(2).mCurrentSection.mEzRFSectData.SectTerminé)
        ms.Dispose()
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub AfterADragUndoAndRedoActOnTheGroupOfEachEntry()
        Dim doc As EazyRFDoc = NouveauDoc(3)
        Dim gf As GlobalForm = doc.mGlobalForm
        Dim ms As MultiScenesForm = MultiScenes(doc)
        ' A copy is taken before the drop, so the order can be compared afterwards.
        Dim grps As List(Of EzRFGrpData) = gf.mEzRFData.mGroupes.ToList()
        Lever(ms.SectTerminéCheckBox, "OnClick", EventArgs.Empty)
        ' Band 3 dropped on band 1: order 3, 1, 2, in the open view too.
        Lever(gf.GetGroupBand(0).GroupGrad1, "OnDragDrop", New DragEventArgs(New DataObject(grps(2).GrpBnd), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
        Assert.Equal({grps(2), grps(0), grps(1)}, gf.mEzRFData.mGroupes)
        Assert.Equal({"3", "1", "2"}, ms.GroupesListBox.Items.Cast(Of String)())
        ' The first undo reverses the tick on grps(2)'s section, wherever that group now sits.
        doc.UndoMenuItem.PerformClick()
        Assert.False(grps(2).mSections(0).SectTerminé)
        doc.UndoMenuItem.PerformClick()
        ' The second undo removes the third group added, leaving groups 1 and 2.
        Assert.Equal({grps(0), grps(1)}, gf.mEzRFData.mGroupes)
        Assert.Equal(2, gf.PanelBandeaux.Controls.Count)
        doc.RedoMenuItem.PerformClick()
        doc.RedoMenuItem.PerformClick()
        ' After both redos, the groups are back in adding order, not the dropped order, with only
        ' group 3's section ticked.
        Assert.Equal({grps(0), grps(1), grps(2)}, gf.mEzRFData.mGroupes)
        Assert.Equal({False, False, True}, grps.Select(Function(g) g.mSections(0).SectTerminé))
        ms.Dispose()
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub UndoIndexAndMenusAtBothEndsAndANewActionDropsTheRedoTail()
        Dim doc As EazyRFDoc = NouveauDoc(0)
        Dim gf As GlobalForm = doc.mGlobalForm
        Assert.False(doc.UndoMenuItem.Enabled)
        Assert.False(doc.RedoMenuItem.Enabled)
        ' Undo with nothing to undo, through the menu or through the handler called directly,
        ' leaves the index at -1.
        doc.UndoMenuItem.PerformClick()
        gf.UndoMenuItem_Click(Nothing, EventArgs.Empty)
        Assert.Equal(-1, gf.UndoIndexPos)

        doc.AjouterGroupeMenuItem.PerformClick()
        doc.AjouterGroupeMenuItem.PerformClick()
        doc.UndoMenuItem.PerformClick()
        doc.UndoMenuItem.PerformClick()
        Assert.Equal(-1, gf.UndoIndexPos)
        Assert.False(doc.UndoMenuItem.Enabled)
        ' Redo after both undos re-applies entry 0, so the index moves to 0 and both menus are
        ' enabled.
        gf.RedoMenuItem_Click(Nothing, EventArgs.Empty)
        Assert.Equal(0, gf.UndoIndexPos)
        Assert.True(doc.UndoMenuItem.Enabled And doc.RedoMenuItem.Enabled)

        ' A new action at index 0 drops the redo tail: entry 1 is replaced, which leaves 2 entries
        ' with the index at 1.
        doc.AjouterGroupeMenuItem.PerformClick()
        Assert.Equal(2, gf.UndoDataList.Count)
        Assert.Equal(1, gf.UndoIndexPos)
        Assert.False(doc.RedoMenuItem.Enabled)
        ' Redo at the end of the list does nothing: the index stays 1 and there are still two
        ' bands.
        gf.RedoMenuItem_Click(Nothing, EventArgs.Empty)
        Assert.Equal(1, gf.UndoIndexPos)
        Assert.Equal(2, gf.PanelBandeaux.Controls.Count)
        doc.Dispose()
    End Sub

    <Fact>
    Public Sub RedoWithReevaluationOrInterferencesEndsNotBusyOnTheRightTab()
        Dim doc As EazyRFDoc = NouveauDoc(1)
        Dim gf As GlobalForm = doc.mGlobalForm
        Dim ms As MultiScenesForm = MultiScenes(doc)
        gf.mCurrentGroup.mEzRFGrpData.MyInterférencesList.Add(New InterférenceData With {.Title = "a"})
        ' There are two interferences, and only the second, "b", is selected.
        gf.mCurrentGroup.mEzRFGrpData.MyInterférencesList.Add(New InterférenceData With {.Title = "b", .Selected = True})
        ' The entries are added directly and the index is set by hand, so MajMenusUndo and
        ' MajDepuisDocument bring the menus and the view in line before redo is clicked.
        gf.AjouterUndo(New GlobalForm.UndoData With {.Command = 1002, .NeedReevaluation = True})
        gf.AjouterUndo(New GlobalForm.UndoData With {.Command = 2210, .InterférencesType = 1})
        gf.UndoIndexPos = 0
        gf.MajMenusUndo()
        ms.MajDepuisDocument()

        ms.RedoButton.PerformClick()
        ' This redo leaves the document busy until the pumped work has ended.
        Assert.True(gf.Busy)
        Pomper(200)
        Assert.False(gf.Busy)

        ' Starting on tab 0 makes the switch to tab 1 visible.
        ms.InterfTabControl.SelectedIndex = 0
        ms.RedoButton.PerformClick()
        Assert.Equal(1, ms.InterfTabControl.SelectedIndex)
        ' Row 1, the selected "b", is checked and becomes the grid's current row.
        Assert.Equal(True, ms.mScenesInterfSceneFrm.Grid.Item(0, 1).Value)
        Assert.Equal(1, ms.mScenesInterfSceneFrm.OldCurrentRow)
        Assert.False(gf.Busy)
        ms.Dispose()
        doc.Dispose()
    End Sub

End Class

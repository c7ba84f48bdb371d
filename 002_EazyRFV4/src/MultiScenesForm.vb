' Maintains a multi-scene view of the current group's sections, devices and interference lists,
' and keeps that view in step with the shared document held by mGlobalForm and mEazyRFDoc. Undo,
' redo and the "section finished" checkbox all go through mGlobalForm's undo list, and each is
' followed by a rebuild through MajDepuisDocument or RefreshDisplay. The redo path reads the
' pending entry before calling RedoMenuItem_Click, then uses what it read to re-shift timeline
' positions, update flags and titles, and reselect interference rows. List boxes are refilled
' under the mMaj flag so their selection handlers do not change the current group or section
' mid-rebuild. SelectJour filters sections into SectionsAccessibles, which both the section list
' and its selection handler index.
Partial Public Class MultiScenesForm
    Inherits System.Windows.Forms.Form

    'Scénario de l'interférence
    Public Const MAXGRP As Integer = 64
    ''' <summary>
    ''' Snapshot of mGlobalForm.mCurrentGroup taken on each update; UpdateGroupTitle reads it, and
    ''' the redo path sizes the device list from it.
    ''' </summary>
    Public mSelectGrp As GlobalForm.GroupeBand
    Public mEazyRFDoc As EazyRFDoc
    Public mGlobalForm As GlobalForm
    Public mEzRFData As EzRFData
    Public mScenesInterfFileFrm As MultiScInterfFile
    Public mScenesInterfSceneFrm As MultiScInterfScène
    Public mScenesInterfAutoFrm As MultiScInterfAuto
    Public mSelectedPage As Integer
    Public UndoIntrIndex As Integer 'index du tableaux des undo

    ''' <summary>
    ''' Day used to filter sections: a section shows when its Jour is 0 or equals this value. It is
    ''' set to MscJourDépart on load, and redo keeps it within the scenario's days.
    ''' </summary>
    Public SelectJour As Integer

    ''' <summary>
    ''' Redoes the next undo entry and brings the form back in line. Every field of the entry at
    ''' UndoIndexPos + 1 is read before RedoMenuItem_Click runs, so the follow-up steps work from
    ''' the entry as it was recorded.
    ''' </summary>
    Private Sub RedoButton_Click(sender As Object, e As EventArgs) Handles RedoButton.Click
        Dim bCmdApp As Boolean = False
        Dim bCmdSect As Boolean = False
        Dim bCmdPerm As Boolean = False
        Dim grpData As EzRFGrpData = Nothing
        Dim sectData As EzRFSectData = Nothing
        Dim bCmdGroupe As Boolean = False
        Dim bCmdTimeline As Boolean = False
        Dim timelineCount As Integer = 0
        Dim timelinePos As Integer = 0
        Dim insertSection As Boolean = False
        Dim scenePhantom As Boolean = False
        Dim bCmdSectTerminée As Boolean = False
        Dim sectTerminée As Boolean = False
        Dim bCmdInterf As Boolean = False
        Dim interfType As Integer = 0
        Dim interfFile As String = ""
        Dim needReevaluation As Boolean = False
        Dim bCmdAppTerminé As Boolean = False
        Dim appTerminé As Boolean = False
        Dim undoData As GlobalForm.UndoData
        Dim selRow As Integer
        Dim sceneGrp As EzRFGrpData

        Me.InfoLabel.Text = Me.RedoInfoText

        ' Clamps the entry's day to the scenario range. Example: MscJourDépart 3 and MscNbJours 4
        ' give days 3 to 6, so a recorded day 0 becomes 3 and a recorded day 9 becomes 6.
        Dim jour As Integer = Math.Max(mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).CurrentDay, mGlobalForm.MscJourDépart)
        jour = Math.Min(jour, mGlobalForm.MscJourDépart + mGlobalForm.MscNbJours - 1)
        needReevaluation = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).NeedReevaluation

        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 1002 Then
            bCmdApp = True
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 1012 Then
            bCmdSect = True
            ' The group and section are looked up by their recorded indexes before the redo
            ' changes the document; sectData is used after the call.
            undoData = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1)
            grpData = mGlobalForm.GetGroupBand(undoData.CurrentGrpNdx).mEzRFGrpData
            sectData = mGlobalForm.GetSectionBand(grpData.GrpBnd, undoData.CurrentSectNdx).mEzRFSectData
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 1023 Then
            bCmdPerm = True
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 1001 Then
            bCmdGroupe = True
            scenePhantom = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).ScenePhantom
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 1011 Then
            timelineCount = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).TimelineCount
            timelinePos = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).TimelinePos
            bCmdTimeline = True
            insertSection = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).InsertSection
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2073 Then
            bCmdSectTerminée = True
            ' The entry stores the value from before the toggle, so for a checkbox flip its
            ' negation is the value the redo restores.
            sectTerminée = Not mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).SectionTerminée
        End If
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2069 Then
            bCmdAppTerminé = True
            appTerminé = Not mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).AppareilTerminé
        End If
        ' Each of these five codes reloads an interference list; the entry's type chooses the file
        ' tab (0) or the scene tab (1).
        If mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2200 Or mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2202 Or mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2205 Or mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2211 Or mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).Command = 2210 Then
            bCmdInterf = True
            interfType = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).InterférencesType
            interfFile = mGlobalForm.UndoDataList(mGlobalForm.UndoIndexPos + 1).InterfOpenFileAfter
        End If

        mGlobalForm.SetBusy(True)
        mGlobalForm.RedoMenuItem_Click(sender, e)
        ' Kept in step with the decrement in UndoButton_Click and the increment in
        ' SectTerminéCheckBox_Click.
        UndoIntrIndex += 1

        UndoButton.Enabled = mEazyRFDoc.UndoMenuItem.Enabled
        UndoButton.ToolTipText = mEazyRFDoc.UndoMenuItem.Text
        RedoButton.Enabled = False
        RedoButton.Visible = False
        RedoButton.Enabled = mEazyRFDoc.RedoMenuItem.Enabled
        RedoButton.ToolTipText = mEazyRFDoc.RedoMenuItem.Text
        RedoButton.Visible = True

        VérifierSiSélectionAppMultiple()
        mSelectGrp = mGlobalForm.mCurrentGroup
        ' SectionsAccessibles is rebuilt only when the redone entry belongs to another day than
        ' the one shown.
        If jour <> SelectJour Then
            SelectJour = jour
            SetAllSectionsAccessibilityForCurrentDay()
        End If

        If bCmdSect Then
            ' Shifts the positions from the group's current event back by one in every section of
            ' the current group, only when the looked-up section had timeline positions.
            If sectData.TimelinePos.Count > 0 Then
                MoveSectionsEvent(grpData.CurrentEvent, -1)
            End If
        End If

        If bCmdGroupe Then
            ' The new group is titled with text 2134 followed by the group count: with 4 groups
            ' the title ends in "4". The same title is copied to both group bands, and the
            ' permanent section count is reset to 1.
            mGlobalForm.mCurrentGroup.mEzRFGrpData.Title = Langues.Courante.Texte(2134, "") & mGlobalForm.mEzRFData.mGroupes.Count.ToString
            mGlobalForm.mCurrentGroup.TitleLabel.Text = mGlobalForm.mCurrentGroup.mEzRFGrpData.Title
            mGlobalForm.mDetailForm.mCurrentGroup.TitleLabel.Text = mGlobalForm.mCurrentGroup.mEzRFGrpData.Title
            mGlobalForm.mCurrentGroup.mEzRFGrpData.NbSectPerm = 1
            UpdateGroupTitle()
        End If
        If scenePhantom Then
            mGlobalForm.ScenePhantomGrp = mGlobalForm.mCurrentGroup.mEzRFGrpData
        End If

        If bCmdSectTerminée Then
            SectTerminéCheckBox.Checked = sectTerminée
            SectTerminéCheckBox.Refresh()
            mGlobalForm.mCurrentGroup.mCurrentSection.mEzRFSectData.SectTerminé = sectTerminée
        End If
        If bCmdAppTerminé Then
            mGlobalForm.mCurrentGroup.mCurrentSection.mCurrentApp.mEzRFAppData.AppTerminé = appTerminé
        End If

        If bCmdTimeline Then
            ' Sections are shifted only while the current event is below MaxEvent. With
            ' insertSection, the current section is left out of the shift and then holds
            ' timelinePos alone. Example: timelinePos 3 turns another section's {3,4} into {4,5}
            ' and sets the current one to {3}.
            If timelineCount > 0 Then
                If mGlobalForm.mCurrentGroup.mEzRFGrpData.CurrentEvent < mGlobalForm.mCurrentGroup.mEzRFGrpData.MaxEvent Then
                    If insertSection Then
                        MoveSectionsEventExceptSect(timelinePos, 1, mGlobalForm.mCurrentGroup.mCurrentSection.mEzRFSectData)
                    Else
                        MoveSectionsEvent(timelinePos, 1)
                    End If
                    mGlobalForm.mCurrentGroup.mCurrentSection.mEzRFSectData.TimelinePos.Clear()
                    mGlobalForm.mCurrentGroup.mCurrentSection.mEzRFSectData.TimelinePos.Add(timelinePos)
                End If
                ' Reselecting the section and setting CurrentEvent happen even when the group is
                ' already at MaxEvent.
                mGlobalForm.SetCurrentSection(mGlobalForm.mCurrentGroup.mCurrentSection)
                mGlobalForm.mCurrentGroup.mEzRFGrpData.CurrentEvent = timelinePos
            End If
        End If

        SetNbSectionsInGrp(mGlobalForm.mCurrentGroup.mEzRFGrpData)
        SetPermanentAppsHeight(mSelectGrp.mEzRFGrpData)
        LireFréquences()
        mScenesInterfFileFrm.RefreshList()
        GenerateDocAutoInterférences()
        mScenesInterfAutoFrm.RefreshList()

        If bCmdApp Or bCmdSect Or bCmdPerm Then
            ' The list rebuilds are handed to DelayStartSub rather than run inline; the second
            ' number passed differs per call.
            DelayStartSub.Start(AddressOf DelayedUpdateSections, 60)
            DelayStartSub.Start(AddressOf AjusterDetailLabelScrollbars, 30)
        End If
        SelectUndoCurrentApp()

        If bCmdInterf Then
            ' Stays -1 when no row is flagged Selected; when several are, the last flagged row is
            ' the one selected.
            selRow = -1
            If interfType = 0 Then
                If InterfTabControl.mSelectedPage.Name.Trim <> "" Then
                    InterfTabControl.SelectedIndex = 0
                End If
                InterfFileLabel.Text = interfFile
                mScenesInterfFileFrm.RefreshList()
                ' Restores each row's check state from the document's interference list, row i
                ' matching list entry i.
                For i As Integer = 0 To mGlobalForm.mInterférencesList.Count - 1
                    mScenesInterfFileFrm.Grid.Item(0, i).Value = mGlobalForm.mInterférencesList(i).Selected
                    If mGlobalForm.mInterférencesList(i).Selected Then
                        selRow = i
                    End If
                Next
                mScenesInterfFileFrm.UpdateSelection()
                mGlobalForm.InterférencesFrm.LoadFile(interfFile)
                ' Grid grows with its rows: 5 rows give 24 + 5 * 20 = 124.
                mScenesInterfFileFrm.Grid.Height = 24 + mScenesInterfFileFrm.Grid.RowCount * 20
                mScenesInterfFileFrm.AdjustSize()
                ' Reset so that SelectRow treats the chosen row as a new selection.
                mScenesInterfFileFrm.OldCurrentRow = -1
                mScenesInterfFileFrm.SelectRow(selRow)
            ElseIf interfType = 1 Then
                If InterfTabControl.mSelectedPage.Name.Trim <> "" Then
                    InterfTabControl.SelectedIndex = 1
                End If
                InterfFileLabel.Text = interfFile
                mScenesInterfSceneFrm.RefreshList()
                sceneGrp = mGlobalForm.mCurrentGroup.mEzRFGrpData
                ' Same restore as the file tab, but from the current group's own interference
                ' list.
                For j As Integer = 0 To sceneGrp.MyInterférencesList.Count - 1
                    mScenesInterfSceneFrm.Grid.Item(0, j).Value = sceneGrp.MyInterférencesList(j).Selected
                    If sceneGrp.MyInterférencesList(j).Selected Then
                        selRow = j
                    End If
                Next
                mScenesInterfSceneFrm.UpdateSelection()
                mGlobalForm.InterférencesFrm.LoadFile(interfFile)
                mScenesInterfSceneFrm.Grid.Height = 24 + mScenesInterfSceneFrm.Grid.RowCount * 20
                mScenesInterfSceneFrm.AdjustSize()
                mScenesInterfSceneFrm.OldCurrentRow = -1
                mScenesInterfSceneFrm.SelectRow(selRow)
            End If
        End If

        DisplayGrpSectInfos()

        ' The group list is rebuilt for group and timeline entries as well, not only for the
        ' device, section and 1023 entries.
        If bCmdApp Or bCmdSect Or bCmdPerm Or bCmdGroupe Or bCmdTimeline Then
            DelayStartSub.Start(AddressOf DelayedUpdateGroups, 60)
            DelayStartSub.Start(AddressOf AjusterDetailLabelScrollbars, 30)
        End If

        ' With a pending re-evaluation the method exits here; DelayedReevaluation then refreshes
        ' the display and clears the busy state set earlier.
        If needReevaluation Then
            DelayStartSub.Start(AddressOf DelayedReevaluation, 50)
            Exit Sub
        End If

        RefreshDisplay(True)
        mGlobalForm.SetBusy(False)
    End Sub

    ''' <summary>
    ''' Status text shown in InfoLabel when a redo starts.
    ''' </summary>
    Public RedoInfoText As String = ""
    ''' <summary>Interferences found between the current group's devices (same frequency).</summary>
    Public mAutoInterférences As New List(Of InterférenceData)
    ''' <summary>Frequencies of the current group's devices.</summary>
    Public mFréquences As New List(Of Double)
    ''' <summary>
    ''' True while more than one device is selected in AppsListBox; refreshed on each selection
    ''' change and after a redo.
    ''' </summary>
    Public AppMultiple As Boolean
    ''' <summary>Sections of the current group active on SelectJour.</summary>
    Public SectionsAccessibles As New List(Of EzRFSectData)
    ''' <summary>
    ''' Set while list boxes are refilled so that their SelectedIndexChanged handlers exit without
    ''' changing the current group or section.
    ''' </summary>
    Private mMaj As Boolean

    ''' <summary>
    ''' Creates the three interference grids and embeds one in each interference tab page.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        mScenesInterfFileFrm = New MultiScInterfFile
        mScenesInterfSceneFrm = New MultiScInterfScène
        mScenesInterfAutoFrm = New MultiScInterfAuto
        Héberger(mScenesInterfFileFrm, InterfFileTabPage)
        Héberger(mScenesInterfSceneFrm, InterfSceneTabPage)
        Héberger(mScenesInterfAutoFrm, InterfAutoTabPage)
    End Sub

    ''' <summary>
    ''' Gives the grid a back-reference to this form and fills the tab page with it.
    ''' </summary>
    Private Sub Héberger(ByVal f As MultiScInterfGrille, ByVal p As TabPage)
        f.mMultiScenesForm = Me
        f.Dock = DockStyle.Fill
        p.Controls.Add(f)
        f.Show()
    End Sub

    Private Sub MultiScenesForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Must be set before MajDepuisDocument, because the section filter reads SelectJour.
        SelectJour = mGlobalForm.MscJourDépart
        MajDepuisDocument()
    End Sub

    ''' <summary>Brings the buttons and lists in line with the document (after its own Undo/Redo/commands).</summary>
    Public Sub MajDepuisDocument()
        ' Undo and redo button states are copied from the document's menu items, so they match
        ' whatever the last command left.
        mSelectGrp = mGlobalForm.mCurrentGroup
        UndoButton.Enabled = mEazyRFDoc.UndoMenuItem.Enabled
        UndoButton.ToolTipText = mEazyRFDoc.UndoMenuItem.Text
        RedoButton.Enabled = mEazyRFDoc.RedoMenuItem.Enabled
        RedoButton.ToolTipText = mEazyRFDoc.RedoMenuItem.Text
        LireFréquences()
        ' mAutoInterférences is rebuilt before the three grids refresh.
        GenerateDocAutoInterférences()
        mScenesInterfFileFrm.RefreshList()
        mScenesInterfSceneFrm.RefreshList()
        mScenesInterfAutoFrm.RefreshList()
        RefreshDisplay(True)
    End Sub

    ''' <summary>Undoes the last entry and brings the view in line.</summary>
    Private Sub UndoButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UndoButton.Click
        mGlobalForm.SetBusy(True)
        mGlobalForm.UndoMenuItem_Click(sender, e)
        ' Decrements the shared counter in step with the increments made by redo and by the
        ' checkbox.
        UndoIntrIndex -= 1
        MajDepuisDocument()
        mGlobalForm.SetBusy(False)
    End Sub

    ''' <summary>The user ticks or unticks "section finished": recorded as entry 2073.</summary>
    Private Sub SectTerminéCheckBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SectTerminéCheckBox.Click
        Dim g As GlobalForm.GroupeBand = mGlobalForm.mCurrentGroup
        If g Is Nothing OrElse g.mCurrentSection Is Nothing Then Exit Sub
        Dim s As EzRFSectData = g.mCurrentSection.mEzRFSectData
        Dim u As New GlobalForm.UndoData
        u.Command = 2073
        u.CurrentDay = SelectJour
        u.CurrentGrpNdx = mEzRFData.mGroupes.IndexOf(g.mEzRFGrpData)
        u.GrpData = g.mEzRFGrpData
        ' SectionTerminée keeps the value from before the click, and the new value is written to
        ' the section before the entry is added.
        u.CurrentSectNdx = g.mEzRFGrpData.mSections.IndexOf(s)
        u.SectionTerminée = s.SectTerminé
        s.SectTerminé = SectTerminéCheckBox.Checked
        mGlobalForm.AjouterUndo(u)
        UndoIntrIndex += 1
        MajDepuisDocument()
    End Sub

    Private Sub GroupesListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GroupesListBox.SelectedIndexChanged
        ' Exits during a list rebuild or when the selection is cleared (index -1).
        If mMaj Or GroupesListBox.SelectedIndex < 0 Then Exit Sub
        mGlobalForm.SetCurrentGroup(mGlobalForm.GetGroupBand(GroupesListBox.SelectedIndex))
        MajDepuisDocument()
    End Sub

    Private Sub SectionsListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SectionsListBox.SelectedIndexChanged
        If mMaj Or SectionsListBox.SelectedIndex < 0 Then Exit Sub
        ' Indexes SectionsAccessibles, not the full section list, because DelayedUpdateSections
        ' fills the list box in that order.
        mGlobalForm.SetCurrentSection(SectionsAccessibles(SectionsListBox.SelectedIndex).SectBnd)
        DisplayGrpSectInfos()
        RemplirAppareils()
    End Sub

    Private Sub AppsListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AppsListBox.SelectedIndexChanged
        VérifierSiSélectionAppMultiple()
    End Sub

    Private Sub VérifierSiSélectionAppMultiple()
        AppMultiple = AppsListBox.SelectedIndices.Count > 1
    End Sub

    Private Sub SetAllSectionsAccessibilityForCurrentDay()
        SectionsAccessibles.Clear()
        If mGlobalForm.mCurrentGroup Is Nothing Then Exit Sub
        ' Example: for day 2, sections with Jour 0, 2 and 3 yield the first two; with no current
        ' group the list stays empty.
        For Each s As EzRFSectData In mGlobalForm.mCurrentGroup.mEzRFGrpData.mSections
            If s.Jour = 0 Or s.Jour = SelectJour Then SectionsAccessibles.Add(s)
        Next
    End Sub

    ''' <summary>Shifts by delta the timeline positions from fromEvent on, in every section of the current group.</summary>
    Private Sub MoveSectionsEvent(ByVal fromEvent As Integer, ByVal delta As Integer)
        MoveSectionsEventExceptSect(fromEvent, delta, Nothing)
    End Sub

    ''' <summary>
    ''' Adds delta to every timeline position at or after fromEvent, in every section of the current
    ''' group except sauf (Nothing excludes none). Example: {2,5} with fromEvent 3 and delta 1
    ''' becomes {2,6}.
    ''' </summary>
    Private Sub MoveSectionsEventExceptSect(ByVal fromEvent As Integer, ByVal delta As Integer, ByVal sauf As EzRFSectData)
        For Each s As EzRFSectData In mGlobalForm.mCurrentGroup.mEzRFGrpData.mSections
            If s IsNot sauf Then
                For i As Integer = 0 To s.TimelinePos.Count - 1
                    If s.TimelinePos(i) >= fromEvent Then s.TimelinePos(i) += delta
                Next
            End If
        Next
    End Sub

    Private Sub UpdateGroupTitle()
        GroupTitleLabel.Text = If(mSelectGrp Is Nothing, "", mSelectGrp.mEzRFGrpData.Title)
    End Sub

    Private Sub SetNbSectionsInGrp(ByVal grp As EzRFGrpData)
        ' Sized for at least one row: an ItemHeight of 13 and no sections give 17. The checkbox
        ' and device list are then stacked below with a 6-pixel gap each.
        SectionsListBox.Height = SectionsListBox.ItemHeight * Math.Max(1, grp.mSections.Count) + 4
        SectTerminéCheckBox.Top = SectionsListBox.Bottom + 6
        AppsListBox.Top = SectTerminéCheckBox.Bottom + 6
    End Sub

    ''' <summary>The device list is as high as the devices of the group's permanent sections.</summary>
    Private Sub SetPermanentAppsHeight(ByVal grp As EzRFGrpData)
        Dim n As Integer = 0
        ' Counts the devices in the first NbSectPerm sections, capped at the section count.
        ' Example: NbSectPerm 1 with sections of 3 and 2 devices gives 3 rows.
        For i As Integer = 0 To Math.Min(grp.NbSectPerm, grp.mSections.Count) - 1
            n += grp.mSections(i).mAppareils.Count
        Next
        AppsListBox.Height = AppsListBox.ItemHeight * Math.Max(1, n) + 4
    End Sub

    Private Sub LireFréquences()
        ' Collects every device frequency of the current group in section order; with no group the
        ' list is left empty.
        mFréquences.Clear()
        If mGlobalForm.mCurrentGroup Is Nothing Then Exit Sub
        For Each s As EzRFSectData In mGlobalForm.mCurrentGroup.mEzRFGrpData.mSections
            For Each a As EzRFAppData In s.mAppareils
                mFréquences.Add(a.Fréquence)
            Next
        Next
    End Sub

    ''' <summary>Two devices of the current group on the same frequency interfere.</summary>
    Private Sub GenerateDocAutoInterférences()
        mAutoInterférences.Clear()
        If mGlobalForm.mCurrentGroup Is Nothing Then Exit Sub
        Dim apps As New List(Of EzRFAppData)
        For Each s As EzRFSectData In mGlobalForm.mCurrentGroup.mEzRFGrpData.mSections
            apps.AddRange(s.mAppareils)
        Next
        ' Each unordered pair is tested once, so three devices on one frequency give three
        ' entries. Frequencies are compared as exact Double values.
        For i As Integer = 0 To apps.Count - 1
            For j As Integer = i + 1 To apps.Count - 1
                If apps(i).Fréquence = apps(j).Fréquence Then
                    mAutoInterférences.Add(New InterférenceData With {.Title = apps(i).Title & " / " & apps(j).Title})
                End If
            Next
        Next
    End Sub

    Private Sub DelayedUpdateSections()
        SetAllSectionsAccessibilityForCurrentDay()
        mMaj = True
        SectionsListBox.Items.Clear()
        For Each s As EzRFSectData In SectionsAccessibles
            ' Items are numbered by their position in the full section list. If section 2 is
            ' filtered out, the items read "1 …" and "3 …".
            SectionsListBox.Items.Add((mGlobalForm.mCurrentGroup.mEzRFGrpData.mSections.IndexOf(s) + 1).ToString & " " & s.Title)
        Next
        Dim g As GlobalForm.GroupeBand = mGlobalForm.mCurrentGroup
        If g IsNot Nothing AndAlso g.mCurrentSection IsNot Nothing Then
            ' IndexOf returns -1 when the current section is not shown that day, which clears the
            ' selection.
            SectionsListBox.SelectedIndex = SectionsAccessibles.IndexOf(g.mCurrentSection.mEzRFSectData)
        End If
        mMaj = False
        ' Runs after mMaj is cleared; it fills the device list for the current section.
        RemplirAppareils()
    End Sub

    Private Sub RemplirAppareils()
        AppsListBox.Items.Clear()
        Dim g As GlobalForm.GroupeBand = mGlobalForm.mCurrentGroup
        If g Is Nothing OrElse g.mCurrentSection Is Nothing Then Exit Sub
        For Each a As EzRFAppData In g.mCurrentSection.mEzRFSectData.mAppareils
            AppsListBox.Items.Add(a.Title)
        Next
        SelectUndoCurrentApp()
    End Sub

    Private Sub AjusterDetailLabelScrollbars()
        ' Lets the detail panel scroll down to the bottom of the device list plus 8 pixels.
        DetailPanel.AutoScrollMinSize = New Size(0, AppsListBox.Bottom + 8)
    End Sub

    Private Sub DelayedUpdateGroups()
        mMaj = True
        GroupesListBox.Items.Clear()
        For Each g As EzRFGrpData In mEzRFData.mGroupes
            GroupesListBox.Items.Add(g.Title)
        Next
        If mGlobalForm.mCurrentGroup IsNot Nothing Then
            ' Selecting here does not re-enter SetCurrentGroup, because mMaj is still True.
            GroupesListBox.SelectedIndex = mEzRFData.mGroupes.IndexOf(mGlobalForm.mCurrentGroup.mEzRFGrpData)
        End If
        mMaj = False
    End Sub

    ''' <summary>Ends a redo that needed the frequencies re-evaluated, and leaves the busy state.</summary>
    Private Sub DelayedReevaluation()
        LireFréquences()
        GenerateDocAutoInterférences()
        mScenesInterfAutoFrm.RefreshList()
        RefreshDisplay(True)
        mGlobalForm.SetBusy(False)
    End Sub

    Private Sub SelectUndoCurrentApp()
        Dim g As GlobalForm.GroupeBand = mGlobalForm.mCurrentGroup
        If g Is Nothing OrElse g.mCurrentSection Is Nothing OrElse g.mCurrentSection.mCurrentApp Is Nothing Then Exit Sub
        ' IndexOf gives -1 when the current device is not in the section. The bounds check also
        ' covers a device list that has not been filled yet.
        Dim n As Integer = g.mCurrentSection.mEzRFSectData.mAppareils.IndexOf(g.mCurrentSection.mCurrentApp.mEzRFAppData)
        AppsListBox.ClearSelected()
        If n >= 0 And n < AppsListBox.Items.Count Then AppsListBox.SelectedIndex = n
    End Sub

    Private Sub DisplayGrpSectInfos()
        Dim g As GlobalForm.GroupeBand = mGlobalForm.mCurrentGroup
        UpdateGroupTitle()
        SectTerminéCheckBox.Enabled = g IsNot Nothing AndAlso g.mCurrentSection IsNot Nothing
        ' AndAlso stops before the section is read when there is none, and the box is then shown
        ' unchecked.
        SectTerminéCheckBox.Checked = SectTerminéCheckBox.Enabled AndAlso g.mCurrentSection.mEzRFSectData.SectTerminé
    End Sub

    ''' <summary>
    ''' Resizes for the current group, then rebuilds groups, sections and devices, then the title
    ''' and checkbox, in that order. Passing True also repaints the form at once.
    ''' </summary>
    Private Sub RefreshDisplay(ByVal b As Boolean)
        If mGlobalForm.mCurrentGroup IsNot Nothing Then
            SetNbSectionsInGrp(mGlobalForm.mCurrentGroup.mEzRFGrpData)
            SetPermanentAppsHeight(mGlobalForm.mCurrentGroup.mEzRFGrpData)
        End If
        DelayedUpdateGroups()
        DelayedUpdateSections()
        DisplayGrpSectInfos()
        AjusterDetailLabelScrollbars()
        If b Then Me.Refresh()
    End Sub

End Class

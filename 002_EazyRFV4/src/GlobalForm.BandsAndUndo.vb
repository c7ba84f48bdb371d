' Builds one band per group in PanelBandeaux and keeps an undo/redo history of group and section
' actions. Each GroupeBand creates a header button and a band, links itself back to its group
' through GrpBnd, and routes clicks, keys and drags to Selectionner or to reordering. Selectionner
' goes through SetCurrentGroup, which moves the header images to the new current group and tells
' the detail form. Dragging one band onto another reorders both mEzRFData.mGroupes and the panel's
' children, so undo entries keep a group reference instead of trusting a stored index. AjouterUndo
' cuts off the redo tail and appends an entry; Undo and Redo move UndoIndexPos one step and then
' refresh the document's menu items through MajMenusUndo.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports WinSCP
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports System.Reflection.Emit
Imports Npgsql
Imports RegisMdiTabCtrl
Imports RegisControlLibrary
Imports RegisControlLibrary.Schema
Imports RegisControlLibrary.Common
Imports RegisControlLibrary.Data
Imports RegisControlLibrary.My
Imports RegisControlLibrary.Drawing2D
Imports System.Net.Mail

Partial Public Class GlobalForm
    Inherits System.Windows.Forms.Form

    Partial Public Class GroupeBand

        ''' <summary>
        ''' Set first in the constructor, because both Init methods read the form's panel and
        ''' margins through it.
        ''' </summary>
        Public mGlobalForm As GlobalForm
        ''' <summary>
        ''' Copied from the panel's back colour before InitGroupGrad runs, which gives it to the
        ''' band as its BackColor.
        ''' </summary>
        Public DefautBackgroundColor As System.Drawing.Color

        ''' <summary>
        ''' e is the header width. The two side images start hidden and are shown only while the
        ''' band is current or hovered.
        ''' </summary>
        Private Sub InitGroupeGradientButton(ByVal e As Integer)

            With Me.GroupeGradientButton
                .AllowDrop = True
                .TabIndex = 0
                .TabStop = False
                .Location = New System.Drawing.Point(0, 0)
                .Margin = New System.Windows.Forms.Padding(0)
                .Size = New System.Drawing.Size(e, 21)
                .DisabledStartColor = System.Drawing.Color.Transparent
                .DisabledEndColor = System.Drawing.Color.Transparent
                .DisabledBorderColor = System.Drawing.Color.Transparent
                .FocusBorderColor = System.Drawing.Color.Transparent
                .Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .HDivide = RegisControlLibrary.GeneralButton.HowDivide.Vertical
                .MultiLigne = True
                .RoundedCorners = True
                .GradientFillMode = RegisControlLibrary.GeneralButton.GradientFillMode.VerticalCenter
                .CornerRadius = 6
                .ImageHeight = 18
                .ForeColor = System.Drawing.Color.Black
                .GradientStartColor = Color.FromArgb(233, 233, 233)
                .GradientEndColor = Color.FromArgb(243, 243, 243)
                .BorderColor = Color.FromArgb(168, 188, 167)
                .DrawTextGlyph = False
                .DrawDeepUpImage = False
                .HoverStartColor = Color.FromArgb(228, 228, 228)
                .HoverEndColor = Color.FromArgb(243, 243, 243)
                .HoverBorderColor = Color.FromArgb(151, 199, 147)
                .PressedStartColor = Color.FromArgb(228, 228, 228)
                .PressedEndColor = Color.FromArgb(253, 253, 253)
                .PressedBorderColor = Color.FromArgb(168, 188, 167)
                .TextColor = System.Drawing.Color.Blue
                .TextColorPressed = System.Drawing.Color.Navy
                .TextColorDisabled = System.Drawing.Color.Gray
                .TextImageColor = System.Drawing.Color.Blue
                .TextImageColorHover = System.Drawing.Color.DarkBlue
                .TextImageColorDisabled = System.Drawing.Color.Gray
                .ShadowColor = System.Drawing.Color.White
                .GlowColor = System.Drawing.Color.Silver
                .FocusColor = System.Drawing.Color.DimGray
                .SelectedColor = System.Drawing.Color.LightGray
                .ImageDsp = True
                .PrettyPadding = 2
                .ImageAlign = System.Drawing.ContentAlignment.TopRight
                .AutoEllipsis = False
                ' The band is not yet in PanelBandeaux at this point, so count + 1 is the number
                ' this band will have once the constructor adds it. With two bands already
                ' present, the result is "3".
                .Name = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                If ModuleLangue.NumLangue <> 0 Then
                    .Text = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                Else
                    .Text = "" & CStr(mGlobalForm.PanelBandeaux.Controls.Count + 1)
                End If
                .TextAlign = System.Drawing.ContentAlignment.TopLeft
                .ImageMarginH = 0
                .ImageMarginV = 7
                .TextMarginH = 2

                Dim g As New RegisControlLibrary.ImageDefinition() ' Instanciate an Image
                g.ImageX = My.Resources.ImageBandeauDroite
                g.ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.Right
                g.ImageAllwaysEnabled = True
                g.ImageDsp = False
                g.ImageMarginH = 0
                g.ImageMarginV = 0
                .mImagesList.Add(g)

                Dim i As New RegisControlLibrary.ImageDefinition() ' Instanciate an Image
                i.ImageX = My.Resources.ImageBandeauGauche
                i.ImagePos = RegisControlLibrary.GeneralButton.ImgPosition.Left
                i.ImageAllwaysEnabled = True
                i.ImageDsp = False
                i.ImageMarginH = 6
                i.ImageMarginV = 3
                .mImagesList.Add(i)
            End With

            ' Every button event either ends in the band's own logic or is forwarded to the
            ' GroupeBand handlers below. That way drags and drops behave the same on the header as
            ' on the body of the band.
            AddHandler Me.GroupeGradientButton.ImageClicked, AddressOf GroupeGradientButton_ImageClicked
            AddHandler Me.GroupeGradientButton.Click, AddressOf GroupeGradientButton_Click
            AddHandler Me.GroupeGradientButton.DoubleClick, AddressOf GroupeGradientButton_DoubleClick
            AddHandler Me.GroupeGradientButton.MouseDown, AddressOf GroupeGradientButton_MouseDown
            AddHandler Me.GroupeGradientButton.MouseUp, AddressOf GroupeGradientButton_MouseUp
            AddHandler Me.GroupeGradientButton.MouseMove, AddressOf GroupeGradientButton_MouseMove
            AddHandler Me.GroupeGradientButton.MouseEnter, AddressOf GroupeGradientButton_MouseEnter
            AddHandler Me.GroupeGradientButton.MouseLeave, AddressOf GroupeGradientButton_MouseLeave
            AddHandler Me.GroupeGradientButton.GiveFeedback, AddressOf GroupeGradientButton_GiveFeedback
            AddHandler Me.GroupeGradientButton.DragEnter, AddressOf GroupeGradientButton_DragEnter
            AddHandler Me.GroupeGradientButton.DragDrop, AddressOf GroupeGradientButton_DragDrop

        End Sub

        ''' <summary>
        ''' e is the band width and g its tab index. The header button is placed inside the band, so
        ''' events on the header are handled separately from events on the band.
        ''' </summary>
        Private Sub InitGroupGrad(ByVal e As Integer, ByVal g As Integer)

            With Me.GroupGrad1
                .AllowDrop = True
                .Controls.Add(Me.GroupeGradientButton)
                .MultiLigne = True
                .EnableButtonMode = True
                .HeaderHeight = 15
                .MarginLeft = mGlobalForm.GrpMrgLeft
                .MarginTop = 12
                .MarginRight = mGlobalForm.GrpMrgRight
                .MarginBottom = 12
                .RoundedCorners = True
                .BorderColor = System.Drawing.Color.FromArgb(92, 172, 92)
                .GradientStartColor = Color.FromArgb(80, 150, 80)
                .ForeColor = System.Drawing.Color.Black
                .BackColor = Me.DefautBackgroundColor
                .HeaderStartColor = Color.FromArgb(244, 244, 244)
                .HeaderEndColor = Color.FromArgb(244, 244, 244)
                .ColumnIndex = DGV_COL_NBESSAI
                .GradientEndColor = Color.FromArgb(245, 250, 245)
                .ButtonBackColor = Color.FromArgb(244, 244, 244)
                .ButtonBorderColor = Color.FromArgb(80, 150, 80)
                .HDivide = RegisControlLibrary.GeneralBand.HowDivide.Both
                .GradientFillMode = RegisControlLibrary.GeneralBand.GradientFillMode.HorizontalCenter
                .CaptionWidth = 95
                .BorderWidth = 5
                .ShowCaption = True
                .TabIndex = g
                .Rectangularise = False
                ' Tag points back to this GroupeBand, so code that only holds the TextBand can
                ' still reach its group.
                .Tag = Me
                .Width = e
                .ButtonWidth = 70
                .TreeWidth = 150
            End With

            AddHandler Me.GroupGrad1.KeyDown, AddressOf GroupeBand_KeyDown
            AddHandler Me.GroupGrad1.Click, AddressOf GroupeBand_Click
            AddHandler Me.GroupGrad1.DoubleClick, AddressOf GroupeBand_DoubleClick
            AddHandler Me.GroupGrad1.DragEnter, AddressOf GroupeBand_DragEnter
            AddHandler Me.GroupGrad1.DragDrop, AddressOf GroupeBand_DragDrop
            AddHandler Me.GroupGrad1.MouseDown, AddressOf GroupeBand_MouseDown
            AddHandler Me.GroupGrad1.MouseMove, AddressOf GroupeBand_MouseMove
            AddHandler Me.GroupGrad1.MouseUp, AddressOf GroupeBand_MouseUp

        End Sub

        ''' <summary>
        ''' Created in the constructor before the Init methods run, since both configure these
        ''' instances.
        ''' </summary>
        Friend GroupeGradientButton As RegisControlLibrary.GradientButton
        Friend GroupGrad1 As RegisControlLibrary.TextBand
        Public mEzRFGrpData As EzRFGrpData
        Public TitleLabel As System.Windows.Forms.Label
        Public mCurrentSection As SectionBand
        ''' <summary>
        ''' Drag threshold rectangle around the last press. Rectangle.Empty means no press is
        ''' pending, so no drag can start.
        ''' </summary>
        Private mDragDepart As Rectangle = Rectangle.Empty

        ''' <summary>
        ''' Builds the band of group grp in gf.PanelBandeaux: header button, band, title.
        ''' </summary>
        Public Sub New(ByVal gf As GlobalForm, ByVal grp As EzRFGrpData, ByVal largeur As Integer, ByVal tabIndex As Integer)
            ' Order matters here: mGlobalForm and DefautBackgroundColor must be set before
            ' InitGroupeGradientButton and InitGroupGrad read them.
            mGlobalForm = gf
            mEzRFGrpData = grp
            DefautBackgroundColor = gf.PanelBandeaux.BackColor
            GroupeGradientButton = New RegisControlLibrary.GradientButton
            GroupGrad1 = New RegisControlLibrary.TextBand
            TitleLabel = New System.Windows.Forms.Label
            InitGroupeGradientButton(largeur)
            InitGroupGrad(largeur, tabIndex)
            TitleLabel.AutoSize = True
            TitleLabel.BackColor = System.Drawing.Color.Transparent
            TitleLabel.Location = New System.Drawing.Point(mGlobalForm.GrpMrgLeft, 28)
            TitleLabel.Text = grp.Title
            GroupGrad1.Controls.Add(TitleLabel)
            ' 64 is the unfolded height. The fold toggle in GroupeGradientButton_ImageClicked
            ' switches between this value and the header height.
            GroupGrad1.Height = 64
            ' Added at the end of the panel's children; InsérerGroupe then moves it to the group's
            ' index.
            gf.PanelBandeaux.Controls.Add(GroupGrad1)
            ' Back link used by GetGroupBand, RetirerGroupe and SelectionnerCible to go from group
            ' data to its band.
            grp.GrpBnd = Me
            For Each s As EzRFSectData In grp.mSections
                ' Only missing section bands are created. When a group is reinserted by Redo, its
                ' sections keep their existing SectionBand objects and current device.
                If s.SectBnd Is Nothing Then s.SectBnd = New SectionBand(s)
            Next
            ' The first section becomes current by default; a group with no sections leaves
            ' mCurrentSection as Nothing.
            If grp.mSections.Count > 0 Then mCurrentSection = grp.mSections(0).SectBnd
        End Sub

        ''' <summary>
        ''' Toggles the fold state. A band taller than the 21-pixel header shrinks to 21; otherwise
        ''' it grows back to 64.
        ''' </summary>
        Private Sub GroupeGradientButton_ImageClicked(ByVal sender As Object, ByVal e As EventArgs)
            ' An image click folds or unfolds the band down to its header.
            GroupGrad1.Height = If(GroupGrad1.Height > GroupeGradientButton.Height, GroupeGradientButton.Height, 64)
        End Sub

        Private Sub GroupeGradientButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Selectionner()
        End Sub

        Private Sub GroupeGradientButton_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Selectionner()
        End Sub

        Private Sub GroupeGradientButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            AfficherImages(True)
        End Sub

        Private Sub GroupeGradientButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            ' When the pointer leaves, the images stay visible only if this band is the current
            ' group.
            AfficherImages(mGlobalForm.mCurrentGroup Is Me)
        End Sub

        Private Sub GroupeGradientButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            DébutGlisser(e)
        End Sub

        Private Sub GroupeGradientButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' Releasing the button ends any pending press, so a later move does not start a drag
            ' without a new press.
            mDragDepart = Rectangle.Empty
        End Sub

        Private Sub GroupeGradientButton_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            Glisser(e)
        End Sub

        Private Sub GroupeGradientButton_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs)
            e.UseDefaultCursors = True
        End Sub

        Private Sub GroupeGradientButton_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
            GroupeBand_DragEnter(sender, e)
        End Sub

        Private Sub GroupeGradientButton_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
            GroupeBand_DragDrop(sender, e)
        End Sub

        ''' <summary>
        ''' The group's position is taken from mGroupes, so it follows any drag reordering. Other
        ''' keys leave without setting Handled.
        ''' </summary>
        Private Sub GroupeBand_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            ' Up and Down make the previous or next group current.
            Dim n As Integer = mGlobalForm.mEzRFData.mGroupes.IndexOf(mEzRFGrpData)
            ' At the first or last group, n goes out of range, GetGroupBand returns Nothing and
            ' nothing is selected, but the key is still marked as handled.
            If e.KeyCode = Keys.Up Then n -= 1 Else If e.KeyCode = Keys.Down Then n += 1 Else Exit Sub
            Dim b As GroupeBand = mGlobalForm.GetGroupBand(n)
            If b IsNot Nothing Then b.Selectionner()
            e.Handled = True
        End Sub

        Private Sub GroupeBand_Click(ByVal sender As Object, ByVal e As EventArgs)
            Selectionner()
        End Sub

        Private Sub GroupeBand_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Selectionner()
        End Sub

        Private Sub GroupeBand_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
            ' Only data carrying a GroupeBand is accepted. Any other data leaves Effect unchanged,
            ' so it cannot be dropped here.
            If e.Data.GetDataPresent(GetType(GroupeBand)) Then e.Effect = DragDropEffects.Move
        End Sub

        ''' <summary>A band dropped on this one takes its place in the groups and the panel.</summary>
        Private Sub GroupeBand_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
            ' n is taken before the dragged group is removed. Groups [A,B,C]: dropping C on A
            ' gives n=0 and [C,A,B]. Dropping A on C gives n=2, remove A gives [B,C], insert gives
            ' [B,C,A].
            Dim b As GroupeBand = CType(e.Data.GetData(GetType(GroupeBand)), GroupeBand)
            If b Is Nothing Or b Is Me Then Exit Sub
            Dim grps As List(Of EzRFGrpData) = mGlobalForm.mEzRFData.mGroupes
            Dim n As Integer = grps.IndexOf(mEzRFGrpData)
            grps.Remove(b.mEzRFGrpData)
            grps.Insert(n, b.mEzRFGrpData)
            ' Moves the dragged band to the same index in the panel, keeping the panel's order
            ' aligned with mGroupes.
            mGlobalForm.PanelBandeaux.Controls.SetChildIndex(b.GroupGrad1, n)
            mGlobalForm.mEazyRFDoc.MajMultiScenes()
        End Sub

        ''' <summary>
        ''' A press selects the band and also records a possible drag start. Glisser only turns it
        ''' into a drag once the pointer leaves the threshold.
        ''' </summary>
        Private Sub GroupeBand_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Selectionner()
            DébutGlisser(e)
        End Sub

        Private Sub GroupeBand_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            Glisser(e)
        End Sub

        Private Sub GroupeBand_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            mDragDepart = Rectangle.Empty
        End Sub

        ''' <summary>Makes this group the current one, in an open multi-scene view too, and gives its band the keyboard.</summary>
        Friend Sub Selectionner()
            ' Focus goes to the band last, so Up and Down reach GroupeBand_KeyDown for this group.
            mGlobalForm.SetCurrentGroup(Me)
            mGlobalForm.mEazyRFDoc.MajMultiScenes()
            GroupGrad1.Focus()
        End Sub

        ''' <summary>
        ''' Sets the display flag on every header image, then invalidates the button so the change
        ''' is drawn.
        ''' </summary>
        Friend Sub AfficherImages(ByVal visible As Boolean)
            For Each d As RegisControlLibrary.ImageDefinition In GroupeGradientButton.mImagesList
                d.ImageDsp = visible
            Next
            GroupeGradientButton.Invalidate()
        End Sub

        ''' <summary>
        ''' Centres the system drag rectangle on the press point. With a 4 by 4 drag size and a
        ''' press at (100, 50), the rectangle is (98, 48, 4, 4).
        ''' </summary>
        Private Sub DébutGlisser(ByVal e As MouseEventArgs)
            Dim t As Size = SystemInformation.DragSize
            mDragDepart = New Rectangle(e.X - t.Width \ 2, e.Y - t.Height \ 2, t.Width, t.Height)
        End Sub

        Private Sub Glisser(ByVal e As MouseEventArgs)
            ' A drag starts only when the left button is held, a press was recorded, and the
            ' pointer has left the threshold rectangle.
            If (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso mDragDepart <> Rectangle.Empty AndAlso Not mDragDepart.Contains(e.X, e.Y) Then
                ' Cleared before DoDragDrop, which blocks until the drop ends, so moves after the
                ' drag need a new press before another drag can start.
                mDragDepart = Rectangle.Empty
                GroupGrad1.DoDragDrop(Me, DragDropEffects.Move)
            End If
        End Sub
    End Class

    ''' <summary>A section of a group, with its current device.</summary>
    Public Class SectionBand
        ''' <summary>
        ''' Set once by the constructor from the section it represents.
        ''' </summary>
        Public mEzRFSectData As EzRFSectData
        ''' <summary>
        ''' The device current in this section; left as Nothing until set from elsewhere.
        ''' </summary>
        Public mCurrentApp As AppareilBand

        Public Sub New(ByVal s As EzRFSectData)
            mEzRFSectData = s
        End Sub
    End Class

    ''' <summary>A device of a section.</summary>
    Public Class AppareilBand
        ''' <summary>
        ''' The device data this band stands for.
        ''' </summary>
        Public mEzRFAppData As EzRFAppData
    End Class

    ''' <summary>
    ''' One entry of the undo history. SectionTerminée and AppareilTerminé hold the value before
    ''' the action; GrpData holds the group of the entry (for 1001, the group it added), which
    ''' Undo and Redo follow rather than CurrentGrpNdx once the bands are reordered.
    ''' </summary>
    Public Class UndoData
        ''' <summary>
        ''' 1001 and 2073 are the only command values that Undo and Redo act on. Menu text for an
        ''' entry is looked up by this same number.
        ''' </summary>
        Public Command As Integer
        Public CurrentDay As Integer
        Public NeedReevaluation As Boolean
        ''' <summary>
        ''' On Redo of 1001, this is where the group is reinserted. For other entries, it locates
        ''' the group only when GrpData is Nothing.
        ''' </summary>
        Public CurrentGrpNdx As Integer
        ''' <summary>
        ''' Section index inside the target group; when left at 0 it points to the first section.
        ''' </summary>
        Public CurrentSectNdx As Integer
        Public ScenePhantom As Boolean
        Public TimelineCount As Integer
        Public TimelinePos As Integer
        Public InsertSection As Boolean
        Public SectionTerminée As Boolean
        Public AppareilTerminé As Boolean
        Public InterférencesType As Integer
        Public InterfOpenFileAfter As String = ""
        Public GrpData As EzRFGrpData
    End Class

    ''' <summary>
    ''' Owner of the Undo and Redo menu items and of the multi-scene refresh; MajMenusUndo does
    ''' nothing while it is Nothing.
    ''' </summary>
    Public mEazyRFDoc As EazyRFDoc
    ''' <summary>
    ''' Read by every new band, both for the band's left and right margins and for the title label's
    ''' x position.
    ''' </summary>
    Public GrpMrgLeft As Integer = 8
    Public GrpMrgRight As Integer = 8
    Public UndoDataList As New List(Of UndoData)
    ''' <summary>Index of the last applied entry of UndoDataList; -1 when none is.</summary>
    Public UndoIndexPos As Integer = -1
    Public MscJourDépart As Integer = 1
    Public MscNbJours As Integer = 1
    ''' <summary>
    ''' Changed only through SetCurrentGroup, which also passes it to mDetailForm.
    ''' </summary>
    Public mCurrentGroup As GroupeBand
    Public mDetailForm As DetailForm
    Public ScenePhantomGrp As EzRFGrpData
    Public mInterférencesList As New List(Of InterférenceData)
    Public InterférencesFrm As InterférencesForm
    Public Busy As Boolean

    ''' <summary>
    ''' Returns Nothing outside the range 0 to Count - 1. With three groups, both -1 and 3 give
    ''' Nothing, which the keyboard and removal code rely on.
    ''' </summary>
    Public Function GetGroupBand(ByVal ndx As Integer) As GroupeBand
        If ndx < 0 Or ndx >= mEzRFData.mGroupes.Count Then Return Nothing
        Return mEzRFData.mGroupes(ndx).GrpBnd
    End Function

    Public Function GetSectionBand(ByVal grpBnd As GroupeBand, ByVal ndx As Integer) As SectionBand
        ' OrElse checks grpBnd first, so a missing band returns Nothing before its sections are
        ' read.
        If grpBnd Is Nothing OrElse ndx < 0 OrElse ndx >= grpBnd.mEzRFGrpData.mSections.Count Then Return Nothing
        Return grpBnd.mEzRFGrpData.mSections(ndx).SectBnd
    End Function

    Public Sub SetCurrentGroup(ByVal b As GroupeBand)
        ' The previous group's images are hidden only when it differs from b, so reselecting the
        ' same group keeps them shown. Passing Nothing clears the current group here and in the
        ' detail form.
        If mCurrentGroup IsNot Nothing AndAlso mCurrentGroup IsNot b Then mCurrentGroup.AfficherImages(False)
        mCurrentGroup = b
        mDetailForm.mCurrentGroup = b
        If b IsNot Nothing Then b.AfficherImages(True)
    End Sub

    Public Sub SetCurrentSection(ByVal s As SectionBand)
        ' Does nothing when there is no current group.
        If mCurrentGroup IsNot Nothing Then mCurrentGroup.mCurrentSection = s
    End Sub

    ''' <summary>Busy state: wait cursor, and the document's commands locked.</summary>
    Public Sub SetBusy(ByVal b As Boolean)
        Busy = b
        ' Cursor.Current switches the cursor at once, and UseWaitCursor keeps the wait cursor over
        ' the form and its controls until it is turned off.
        Cursor.Current = If(b, Cursors.WaitCursor, Cursors.Default)
        Me.UseWaitCursor = b
    End Sub

    ''' <summary>Command "add a group": a group with one permanent section, made current (entry 1001).</summary>
    Public Sub AjouterGroupe()
        Dim grp As New EzRFGrpData
        ' Title is text 2134 of the current language followed by the new position; with two groups
        ' it ends in "3".
        grp.Title = Langues.Courante.Texte(2134, "") & (mEzRFData.mGroupes.Count + 1).ToString
        grp.NbSectPerm = 1
        grp.mSections.Add(New EzRFSectData)
        Dim u As New UndoData
        u.Command = 1001
        u.CurrentDay = MscJourDépart
        ' The current count is the index just past the last group, so the new group goes at the
        ' end.
        u.CurrentGrpNdx = mEzRFData.mGroupes.Count
        u.GrpData = grp
        ' The entry is recorded before the insertion, and the index stored in it is the count
        ' taken before the group is added.
        AjouterUndo(u)
        InsérerGroupe(grp, u.CurrentGrpNdx)
    End Sub

    ''' <summary>Records a new action; the entries after UndoIndexPos (the redo tail) are dropped.</summary>
    Public Sub AjouterUndo(ByVal u As UndoData)
        ' Drops every entry after UndoIndexPos. With 5 entries and position 2, RemoveRange(3, 2)
        ' leaves 3, the Add makes 4, and the position becomes 3. On an empty list, RemoveRange(0,
        ' 0) removes nothing.
        UndoDataList.RemoveRange(UndoIndexPos + 1, UndoDataList.Count - UndoIndexPos - 1)
        UndoDataList.Add(u)
        UndoIndexPos = UndoDataList.Count - 1
        MajMenusUndo()
    End Sub

    Private Sub InsérerGroupe(ByVal grp As EzRFGrpData, ByVal ndx As Integer)
        mEzRFData.mGroupes.Insert(ndx, grp)
        ' Width leaves 25 pixels of the panel's client width free. The tab index matches the
        ' group's index.
        Dim b As New GroupeBand(Me, grp, PanelBandeaux.ClientSize.Width - 25, ndx)
        ' The constructor added the band at the end of the panel; this moves it to ndx so the
        ' panel order matches mGroupes.
        PanelBandeaux.Controls.SetChildIndex(b.GroupGrad1, ndx)
        SetCurrentGroup(b)
    End Sub

    ''' <summary>
    ''' The group data is kept, since the undo entry still refers to it and Redo can reinsert it.
    ''' </summary>
    Private Sub RetirerGroupe(ByVal ndx As Integer)
        Dim grp As EzRFGrpData = mEzRFData.mGroupes(ndx)
        mEzRFData.mGroupes.RemoveAt(ndx)
        PanelBandeaux.Controls.Remove(grp.GrpBnd.GroupGrad1)
        ' The band control is disposed and the back link cleared, so GetGroupBand never returns a
        ' band that is no longer shown.
        grp.GrpBnd.GroupGrad1.Dispose()
        grp.GrpBnd = Nothing
        ' When the removed group was current, the last remaining group becomes current. If none
        ' remain, GetGroupBand(-1) returns Nothing and the current group is cleared.
        If mCurrentGroup Is Nothing OrElse mCurrentGroup.mEzRFGrpData Is grp Then
            SetCurrentGroup(GetGroupBand(mEzRFData.mGroupes.Count - 1))
        End If
    End Sub

    ''' <summary>Reverses the entry UndoIndexPos.</summary>
    Public Sub UndoMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Nothing to undo while the position is -1.
        If UndoIndexPos < 0 Then Exit Sub
        Dim u As UndoData = UndoDataList(UndoIndexPos)
        Select Case u.Command
            Case 1001
                ' The group is found by reference, not by CurrentGrpNdx, because drags may have
                ' moved it since the entry was recorded.
                RetirerGroupe(mEzRFData.mGroupes.IndexOf(u.GrpData))
            Case 2073
                Dim s As SectionBand = SelectionnerCible(u)
                ' Restores the section's finished state as it was before the action.
                If s IsNot Nothing Then s.mEzRFSectData.SectTerminé = u.SectionTerminée
        End Select
        ' Commands other than 1001 and 2073 only move the position back.
        UndoIndexPos -= 1
        MajMenusUndo()
    End Sub

    ''' <summary>Re-applies the entry UndoIndexPos + 1 and makes its group and section current.</summary>
    Public Sub RedoMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Redo applies the entry just after the last applied one, if there is one.
        Dim k As Integer = UndoIndexPos + 1
        If k >= UndoDataList.Count Then Exit Sub
        Dim u As UndoData = UndoDataList(k)
        ' Reinsertion creates a new GroupeBand, which sets GrpData.GrpBnd again before
        ' SelectionnerCible reads it.
        If u.Command = 1001 Then InsérerGroupe(u.GrpData, u.CurrentGrpNdx)
        Dim s As SectionBand = SelectionnerCible(u)
        ' The entry holds the value before the action, so redoing sets its opposite.
        If u.Command = 2073 And s IsNot Nothing Then s.mEzRFSectData.SectTerminé = Not u.SectionTerminée
        UndoIndexPos = k
        MajMenusUndo()
    End Sub

    ''' <summary>Makes the group and section of entry u current; returns that section.</summary>
    Private Function SelectionnerCible(ByVal u As UndoData) As SectionBand
        ' GrpData is preferred because it survives reordering; the stored index is used only when
        ' no group reference was recorded.
        Dim b As GroupeBand = If(u.GrpData Is Nothing, GetGroupBand(u.CurrentGrpNdx), u.GrpData.GrpBnd)
        If b Is Nothing Then Return Nothing
        SetCurrentGroup(b)
        Dim s As SectionBand = GetSectionBand(b, u.CurrentSectNdx)
        If s IsNot Nothing Then b.mCurrentSection = s
        Return s
    End Function

    ''' <summary>The document's Undo and Redo items follow UndoIndexPos.</summary>
    Public Sub MajMenusUndo()
        ' Called while recording entries too, possibly before the document exists, so it returns
        ' early then.
        If mEazyRFDoc Is Nothing Then Exit Sub
        Dim k As Integer = UndoIndexPos + 1
        mEazyRFDoc.UndoMenuItem.Enabled = UndoIndexPos >= 0
        mEazyRFDoc.UndoMenuItem.Text = EazyRFDoc.UndoTexte
        ' Label is the Undo text plus the language text for the entry's command number. TrimEnd
        ' removes the trailing space when that text is empty.
        If UndoIndexPos >= 0 Then mEazyRFDoc.UndoMenuItem.Text = (EazyRFDoc.UndoTexte & " " & Langues.Courante.Texte(UndoDataList(UndoIndexPos).Command, "")).TrimEnd()
        ' Redo is available while an entry exists past the position. With 2 entries and position
        ' 0, both Undo and Redo are enabled.
        mEazyRFDoc.RedoMenuItem.Enabled = k < UndoDataList.Count
        mEazyRFDoc.RedoMenuItem.Text = EazyRFDoc.RedoTexte
        If k < UndoDataList.Count Then mEazyRFDoc.RedoMenuItem.Text = (EazyRFDoc.RedoTexte & " " & Langues.Courante.Texte(UndoDataList(k).Command, "")).TrimEnd()
    End Sub

End Class

''' <summary>Where the tip opens relative to the control it belongs to.</summary>
Public Enum ToolTipLocation
    Bottom
End Enum

''' <summary>
''' A tooltip whose body is a ZoneTexte. SetToolTip attaches it to a control with a title; while the mouse
''' is over that control the tip shows the title (with Image) above mZoneTexte, at Location, after
''' InitialDelay ms, and hides after AutoPopDelay ms when AutoHide is set.
''' </summary>
Public Class Tooltip

    Public Property InitialDelay As Integer = 500
    Public Property AutoPopDelay As Integer = 5000
    Public Property AutoHide As Boolean = True
    Public Property HideWhenClicked As Boolean = True
    Public Property GradientBeginColor As Color = SystemColors.Info
    Public Property GradientEndColor As Color = SystemColors.Info
    Public Property UseGradient As Boolean = True
    Public Property BorderColor As Color = SystemColors.ControlDark
    Public Property TitleForeColor As Color = SystemColors.InfoText
    Public Property TitleFont As Font = SystemFonts.DefaultFont
    ''' <summary>Colour and font of the zone's own style, so of every run that has no style of its own.</summary>
    Public Property TextColor As Color
    Public Property TextFont As Font
    ''' <summary>Drawn at the left of the title.</summary>
    Public Property Image As Image
    Public Property Location As ToolTipLocation
    Public Property CenterTitle As Boolean
    Public Property Shadow As Boolean
    ''' <summary>True builds the tip's window when it is first shown, False when a control is attached.</summary>
    Public Property DelayConstructionUntilNeedIt As Boolean

    Public mZoneTexte As ZoneTexte

    Private Const Pad As Integer = 3
    Private Const ShadowSize As Integer = 3
    Private mTitles As New Dictionary(Of Control, String)
    Private mWindow As TipWindow
    Private mCurrent As Control
    Private mTitleHeight As Integer
    Private WithEvents mShowTimer As New Timer()
    Private WithEvents mHideTimer As New Timer()

    ''' <summary>Shows this tip, under title, while the mouse is over ctl.</summary>
    Public Sub SetToolTip(ByVal ctl As Control, ByVal title As String)
        If Not mTitles.ContainsKey(ctl) Then
            AddHandler ctl.MouseEnter, AddressOf Ctl_MouseEnter
            AddHandler ctl.MouseLeave, AddressOf Ctl_MouseLeave
        End If
        mTitles(ctl) = title
        If Not DelayConstructionUntilNeedIt AndAlso mWindow Is Nothing Then mWindow = New TipWindow(Me)
    End Sub

    Private Sub Ctl_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        mCurrent = CType(sender, Control)
        If InitialDelay <= 0 Then
            ShowTip()
        Else
            mShowTimer.Interval = InitialDelay
            mShowTimer.Start()
        End If
    End Sub

    Private Sub Ctl_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        HideTip()
    End Sub

    Private Sub mShowTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mShowTimer.Tick
        mShowTimer.Stop()
        ShowTip()
    End Sub

    Private Sub mHideTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mHideTimer.Tick
        HideTip()
    End Sub

    Private Sub HideTip()
        mShowTimer.Stop()
        mHideTimer.Stop()
        If mWindow IsNot Nothing Then mWindow.Hide()
    End Sub

    ''' <summary>Sizes the window to the title and the measured zone, and opens it at Location.</summary>
    Private Sub ShowTip()
        If mCurrent Is Nothing OrElse mCurrent.IsDisposed Then Return
        If mWindow Is Nothing Then mWindow = New TipWindow(Me)
        ApplyTextStyle()
        Dim size As Size
        Using g As Graphics = mWindow.CreateGraphics()
            size = Measure(g)
        End Using
        ' Bottom: under the control, moved above it when the screen ends first.
        Dim area As Rectangle = Screen.FromControl(mCurrent).WorkingArea
        Dim p As Point = mCurrent.PointToScreen(New Point(0, mCurrent.Height))
        If p.Y + size.Height > area.Bottom Then p.Y = mCurrent.PointToScreen(Point.Empty).Y - size.Height
        p.X = Math.Max(area.Left, Math.Min(p.X, area.Right - size.Width))
        mWindow.Bounds = New Rectangle(p, size)
        mWindow.Show()
        mWindow.Invalidate()
        If AutoHide AndAlso AutoPopDelay > 0 Then
            mHideTimer.Interval = AutoPopDelay
            mHideTimer.Start()
        End If
    End Sub

    Private Sub ApplyTextStyle()
        If mZoneTexte Is Nothing Then Return
        If mZoneTexte.mStyle Is Nothing Then mZoneTexte.mStyle = New StyleTxt()
        If TextFont IsNot Nothing Then mZoneTexte.mStyle.TextFont = TextFont
        If Not TextColor.IsEmpty Then mZoneTexte.mStyle.TextColor = TextColor
    End Sub

    ''' <summary>Window size: title line, then the zone with its StartX/StartY margins on every side.</summary>
    Private Function Measure(ByVal g As Graphics) As Size
        Dim title As String = mTitles(mCurrent)
        Dim w As Integer = 0
        mTitleHeight = 0
        If title <> "" OrElse Image IsNot Nothing Then
            Dim ts As SizeF = If(title <> "", g.MeasureString(title, TitleFont), SizeF.Empty)
            Dim iw As Integer = If(Image Is Nothing, 0, Image.Width + Pad)
            w = CInt(Math.Ceiling(ts.Width)) + iw + 2 * Pad
            mTitleHeight = Math.Max(CInt(Math.Ceiling(ts.Height)), If(Image Is Nothing, 0, Image.Height)) + 2 * Pad
        End If
        Dim h As Integer = mTitleHeight
        If mZoneTexte IsNot Nothing Then
            Dim zs As SizeF = mZoneTexte.MeasureZoneTexte(g)
            w = Math.Max(w, CInt(Math.Ceiling(zs.Width)) + 2 * mZoneTexte.StartX + 2 * Pad)
            h += CInt(Math.Ceiling(zs.Height)) + 2 * mZoneTexte.StartY
        End If
        Dim sh As Integer = If(Shadow, ShadowSize, 0)
        Return New Size(Math.Max(w, 8) + sh, Math.Max(h, 8) + sh)
    End Function

    Private Sub DrawTip(ByVal g As Graphics, ByVal client As Size)
        Dim sh As Integer = If(Shadow, ShadowSize, 0)
        Dim body As New Rectangle(0, 0, client.Width - sh - 1, client.Height - sh - 1)
        If Shadow Then
            Using b As New SolidBrush(Color.FromArgb(128, 128, 128))
                g.FillRectangle(b, sh, sh, client.Width - sh, client.Height - sh)
            End Using
        End If
        If UseGradient Then
            Using b As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, body.Width + 1, body.Height + 1), GradientBeginColor, GradientEndColor, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(b, body)
            End Using
        Else
            Using b As New SolidBrush(GradientBeginColor)
                g.FillRectangle(b, body)
            End Using
        End If
        Using p As New Pen(BorderColor)
            g.DrawRectangle(p, body)
        End Using
        If mCurrent Is Nothing OrElse Not mTitles.ContainsKey(mCurrent) Then Return
        If mTitleHeight > 0 Then
            Dim title As String = mTitles(mCurrent)
            Dim tr As New Rectangle(Pad, Pad, body.Width - 2 * Pad, mTitleHeight - 2 * Pad)
            If Image IsNot Nothing Then
                g.DrawImage(Image, tr.X, tr.Y + (tr.Height - Image.Height) \ 2, Image.Width, Image.Height)
                tr.X += Image.Width + Pad
                tr.Width -= Image.Width + Pad
            End If
            Using sf As New StringFormat(), b As New SolidBrush(TitleForeColor)
                sf.Alignment = If(CenterTitle, StringAlignment.Center, StringAlignment.Near)
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(title, TitleFont, b, tr, sf)
            End Using
        End If
        If mZoneTexte IsNot Nothing Then
            Dim zr As New Rectangle(Pad, mTitleHeight, body.Width - 2 * Pad, body.Height - mTitleHeight)
            mZoneTexte.MeasureZoneTexte(g, zr)
            mZoneTexte.DrawZoneTexte(g, zr)
        End If
    End Sub

    ''' <summary>The borderless window that shows the tip without taking the focus.</summary>
    Private Class TipWindow
        Inherits Form

        Private mTip As Tooltip

        Public Sub New(ByVal tip As Tooltip)
            mTip = tip
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            TopMost = True
            DoubleBuffered = True
        End Sub

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            mTip.DrawTip(e.Graphics, ClientSize)
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If mTip.HideWhenClicked Then mTip.HideTip()
        End Sub

    End Class

End Class

' Stand-in for the outside control library RegisControlLibrary (not to be had): the band control, a
' container that can take focus and paints a gradient frame with header, caption and button area.
Namespace RegisControlLibrary

    ''' <summary>Base of the library's bands. It holds the enums.</summary>
    Public Class GeneralBand
        Inherits Control

        ''' <summary>How the band is divided: Both draws a header strip and a caption column.</summary>
        Public Enum HowDivide
            Both
        End Enum

        ''' <summary>Direction of the gradient: HorizontalCenter runs from the sides to the centre.</summary>
        Public Enum GradientFillMode
            HorizontalCenter
        End Enum

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
            TabStop = True
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub

    End Class

    ''' <summary>
    ''' A band: rounded gradient frame, header strip, caption column showing Text and a button area on the
    ''' right. Children that dock are laid out inside the margins.
    ''' </summary>
    Public Class TextBand
        Inherits GeneralBand

        Public Shadows GradientFillMode As GeneralBand.GradientFillMode
        Public HDivide As GeneralBand.HowDivide
        ''' <summary>EnableButtonMode shows the button area (ButtonWidth wide) at the right; Rectangularise
        ''' draws square corners whatever RoundedCorners says.</summary>
        Public MultiLigne As Boolean = True, RoundedCorners As Boolean = True, ShowCaption As Boolean = True, EnableButtonMode, Rectangularise As Boolean
        Public HeaderHeight, MarginLeft, MarginTop, MarginRight, MarginBottom, ButtonWidth As Integer, BorderWidth As Integer = 1
        ''' <summary>CaptionWidth: width of the caption column (0: the caption uses the whole width). TreeWidth:
        ''' the column after it, closed by a divider. ColumnIndex: the grid column the band stands for.</summary>
        Public CaptionWidth, TreeWidth, ColumnIndex As Integer
        Public BorderColor As Color = Color.Gray, ButtonBorderColor As Color = Color.Gray
        Public GradientStartColor As Color = Color.Gainsboro, GradientEndColor As Color = Color.White
        Public HeaderStartColor As Color = Color.WhiteSmoke, HeaderEndColor As Color = Color.WhiteSmoke, ButtonBackColor As Color = Color.WhiteSmoke

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 60)
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return New Rectangle(MarginLeft, MarginTop, Math.Max(0, Width - MarginLeft - MarginRight),
                                     Math.Max(0, Height - MarginTop - MarginBottom))
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim rect As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim radius As Integer = If(RoundedCorners AndAlso Not Rectangularise, 8, 0)
            Using p As GraphicsPath = GeneralButton.RoundedPath(rect, radius)
                GeneralButton.FillCentred(g, p, rect, GradientStartColor, GradientEndColor, False)
                Dim oldClip As Region = g.Clip
                g.SetClip(p, CombineMode.Intersect)
                Dim inner As Rectangle = DisplayRectangle
                If HeaderHeight > 0 Then
                    Using br As New LinearGradientBrush(New Rectangle(0, 0, Width, HeaderHeight + 1), HeaderStartColor, HeaderEndColor, LinearGradientMode.Vertical)
                        g.FillRectangle(br, 0, 0, Width, HeaderHeight)
                    End Using
                    ' HowDivide.Both: a line under the header and one after the caption column.
                    Using pen As New Pen(BorderColor)
                        g.DrawLine(pen, 0, HeaderHeight, Width, HeaderHeight)
                    End Using
                End If
                Dim capRight As Integer = If(CaptionWidth > 0, inner.Left + CaptionWidth, inner.Right)
                Using pen As New Pen(BorderColor)
                    If CaptionWidth > 0 Then g.DrawLine(pen, capRight, Math.Max(HeaderHeight, inner.Top), capRight, inner.Bottom)
                    If TreeWidth > 0 AndAlso CaptionWidth > 0 Then g.DrawLine(pen, capRight + TreeWidth, Math.Max(HeaderHeight, inner.Top), capRight + TreeWidth, inner.Bottom)
                End Using
                If EnableButtonMode AndAlso ButtonWidth > 0 Then
                    Dim br As New Rectangle(inner.Right - ButtonWidth, Math.Max(HeaderHeight, inner.Top) + 2, ButtonWidth - 2, Math.Max(1, inner.Bottom - Math.Max(HeaderHeight, inner.Top) - 4))
                    Using bp As GraphicsPath = GeneralButton.RoundedPath(br, 4), b As New SolidBrush(ButtonBackColor)
                        g.FillPath(b, bp)
                    End Using
                    GeneralButton.DrawFrame(g, br, 4, ButtonBorderColor, 1)
                End If
                If ShowCaption AndAlso Text <> "" Then
                    Dim cr As New Rectangle(inner.Left + 2, Math.Max(HeaderHeight, inner.Top), capRight - inner.Left - 4, inner.Bottom - Math.Max(HeaderHeight, inner.Top))
                    Dim flags As TextFormatFlags = If(MultiLigne, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis) Or
                                                   TextFormatFlags.VerticalCenter Or If(CaptionWidth > 0, TextFormatFlags.Left, TextFormatFlags.HorizontalCenter)
                    TextRenderer.DrawText(g, Text, Font, cr, If(Enabled, ForeColor, SystemColors.GrayText), flags)
                End If
                g.Clip = oldClip
            End Using
            GeneralButton.DrawFrame(g, rect, radius, BorderColor, BorderWidth)
            If Focused Then
                Dim fr As Rectangle = rect
                fr.Inflate(-BorderWidth - 1, -BorderWidth - 1)
                ControlPaint.DrawFocusRectangle(g, fr)
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

    End Class

End Namespace

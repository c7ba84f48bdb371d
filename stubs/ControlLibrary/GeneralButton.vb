' Stand-in for the outside control library RegisControlLibrary (not to be had): the base button with the
' library's enums, the image entry of a button's image list and the drawing shared by the buttons.
Namespace RegisControlLibrary

    ''' <summary>Base of the library's buttons. It holds the enums and paints a rounded gradient face.</summary>
    Public Class GeneralButton
        Inherits Button

        ''' <summary>How the face is divided: Vertical splits it into an upper and a lower half.</summary>
        Public Enum HowDivide
            Vertical
        End Enum

        ''' <summary>Direction of the gradient: VerticalCenter runs top to centre and mirrors below.</summary>
        Public Enum GradientFillMode
            VerticalCenter
        End Enum

        ''' <summary>Where an image of the image list is drawn.</summary>
        Public Enum ImgPosition
            Left
            Right
            CenterEnable
            On_UpperCenter_Border
        End Enum

        Protected mHover As Boolean
        Protected mPressed As Boolean

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            mHover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            mHover = False
            mPressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then mPressed = True
            Invalidate()
            MyBase.OnMouseDown(e)
            ' A Button raises no DoubleClick of its own; the library's buttons do.
            If e.Clicks = 2 Then OnDoubleClick(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            mPressed = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' Click handlers change what is drawn (an image shown or hidden) without a Refresh.
            Invalidate()
        End Sub

        ''' <summary>The first colour that is set, or the fallback.</summary>
        Protected Shared Function Pick(c As Color, fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        ''' <summary>The colour a little darker (pressed look).</summary>
        Protected Shared Function Shade(c As Color) As Color
            Return Color.FromArgb(c.A, c.R * 7 \ 8, c.G * 7 \ 8, c.B * 7 \ 8)
        End Function

        ''' <summary>A rectangle with rounded corners (radius 0 gives a plain rectangle).</summary>
        Friend Shared Function RoundedPath(r As Rectangle, radius As Integer) As GraphicsPath
            Dim p As New GraphicsPath()
            Dim d As Integer = Math.Min(radius * 2, Math.Min(r.Width, r.Height))
            If d <= 1 Then
                p.AddRectangle(r)
            Else
                p.AddArc(r.Left, r.Top, d, d, 180, 90)
                p.AddArc(r.Right - d, r.Top, d, d, 270, 90)
                p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                p.AddArc(r.Left, r.Bottom - d, d, d, 90, 90)
                p.CloseFigure()
            End If
            Return p
        End Function

        ''' <summary>Fills a path from c1 at the edges to c2 at the centre line (vertical or horizontal run).</summary>
        Friend Shared Sub FillCentred(g As Graphics, p As GraphicsPath, r As Rectangle, c1 As Color, c2 As Color, vertical As Boolean)
            If r.Width < 1 OrElse r.Height < 1 Then Return
            Using br As New LinearGradientBrush(New Rectangle(r.X, r.Y, r.Width + 1, r.Height + 1), c1, c2,
                                                If(vertical, LinearGradientMode.Vertical, LinearGradientMode.Horizontal))
                br.SetBlendTriangularShape(0.5F)
                g.FillPath(br, p)
            End Using
        End Sub

        ''' <summary>Draws a rounded frame.</summary>
        Friend Shared Sub DrawFrame(g As Graphics, r As Rectangle, radius As Integer, c As Color, width As Integer)
            If c.A = 0 OrElse width < 1 Then Return
            Using pen As New Pen(c, width), p As GraphicsPath = RoundedPath(r, radius)
                pen.Alignment = PenAlignment.Inset
                g.DrawPath(pen, p)
            End Using
        End Sub

    End Class

    ''' <summary>One image drawn on a button, at ImagePos, shifted by its margins.</summary>
    Public Class ImageDefinition
        Public Property ImageX As Image
        Public Property ImagePos As GeneralButton.ImgPosition
        ''' <summary>Drawn in full colour even when the button is disabled.</summary>
        Public Property ImageAllwaysEnabled As Boolean
        ''' <summary>Whether the image is shown.</summary>
        Public Property ImageDsp As Boolean
        ''' <summary>ImageDsp as it was when last stored by the caller.</summary>
        Public Property ImageDspBefore As Boolean
        Public Property ImageMarginH As Integer
        Public Property ImageMarginV As Integer
    End Class

    ''' <summary>State of a button: a locked button keeps Value when the channels are loaded.</summary>
    Public Class StateDefinition
        Public Property Locked As Boolean
        Public Property Value As Integer
    End Class

End Namespace

' Stand-in for the outside control library RegisControlLibrary (not to be had): the gradient button with its
' image list, the RegisButton derived from it and the TextButton.
Namespace RegisControlLibrary

    ''' <summary>
    ''' A rounded gradient button with normal, hover, pressed and disabled colours, text and the images of
    ''' mImagesList. A click on a shown image raises ImageClicked.
    ''' </summary>
    Public Class GradientButton
        Inherits GeneralButton

        Public mImagesList As New List(Of ImageDefinition)
        Public mState As New StateDefinition
        ''' <summary>The value the caller keeps with the button; Nothing when none was given.</summary>
        Public Value As Object

        Public Event ImageClicked(sender As Object, e As EventArgs)

        Private mStart As Color = Color.White
        Private mEnd As Color = Color.FromArgb(225, 225, 230)
        Private mBorder As Color = Color.Gray
        Private mChecked As Boolean

        Public Shadows GradientFillMode As GeneralButton.GradientFillMode
        Public HDivide As GeneralButton.HowDivide
        Public DisabledStartColor, DisabledEndColor, DisabledBorderColor, FocusBorderColor As Color
        Public HoverStartColor, HoverEndColor, HoverBorderColor, PressedStartColor, PressedEndColor, PressedBorderColor As Color
        Public TextColor, TextColorPressed, TextColorDisabled As Color
        ''' <summary>Text colours used while images of mImagesList are shown.</summary>
        Public TextImageColor, TextImageColorHover, TextImageColorDisabled As Color
        ''' <summary>ShadowColor: text shadow when DrawTextGlyph is set; GlowColor: inner line while hovered;
        ''' FocusColor: focus cue; SelectedColor: inner frame of a checked button.</summary>
        Public ShadowColor, GlowColor, FocusColor, SelectedColor As Color
        ''' <summary>First caption line, drawn above Text.</summary>
        Public LabelStr1 As String = ""
        ''' <summary>DrawDeepUpImage: images rise by one pixel while hovered. ImageDsp False hides every image.</summary>
        Public MultiLigne, DrawTextGlyph, DrawDeepUpImage As Boolean, RoundedCorners As Boolean = True, ImageDsp As Boolean = True
        ''' <summary>ImageHeight: height the images are scaled to (0 keeps theirs). ImageMarginH/V: margins of
        ''' the button's own Image from its ImageAlign side.</summary>
        Public CornerRadius As Integer = 4, ImageHeight As Integer, PrettyPadding As Integer = 1, TextMarginH As Integer = 2
        Public ImageMarginH, ImageMarginV As Integer

        Public Property GradientStartColor As Color
            Get
                Return mStart
            End Get
            Set(value As Color)
                mStart = value
                Invalidate()
            End Set
        End Property

        Public Property GradientEndColor As Color
            Get
                Return mEnd
            End Get
            Set(value As Color)
                mEnd = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return mBorder
            End Get
            Set(value As Color)
                mBorder = value
                Invalidate()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return mChecked
            End Get
            Set(value As Boolean)
                mChecked = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Where each shown image of mImagesList is drawn (an empty rectangle for a hidden one).</summary>
        Protected Function ImageRects() As Rectangle()
            Dim r As Rectangle = ClientRectangle
            r.Inflate(-PrettyPadding, -PrettyPadding)
            Dim res(mImagesList.Count - 1) As Rectangle
            For i As Integer = 0 To mImagesList.Count - 1
                Dim d As ImageDefinition = mImagesList(i)
                If Not ImageDsp OrElse Not d.ImageDsp OrElse d.ImageX Is Nothing Then Continue For
                Dim h As Integer = Math.Min(If(ImageHeight > 0, ImageHeight, d.ImageX.Height), Height)
                Dim w As Integer = CInt(d.ImageX.Width * h / Math.Max(1, d.ImageX.Height))
                Dim x As Integer, y As Integer = r.Top + (r.Height - h) \ 2 + d.ImageMarginV
                Select Case d.ImagePos
                    Case ImgPosition.Left
                        x = r.Left + d.ImageMarginH
                    Case ImgPosition.Right
                        x = r.Right - w - d.ImageMarginH
                    Case ImgPosition.On_UpperCenter_Border
                        x = (Width - w) \ 2 + d.ImageMarginH
                        y = d.ImageMarginV
                    Case Else
                        x = (Width - w) \ 2 + d.ImageMarginH
                End Select
                res(i) = New Rectangle(x, y, w, h)
            Next
            Return res
        End Function

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim rects() As Rectangle = ImageRects()
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Left Then Return
            For i As Integer = rects.Length - 1 To 0 Step -1
                If rects(i).Contains(e.Location) Then
                    RaiseEvent ImageClicked(Me, EventArgs.Empty)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>Column and row (0 near, 1 centre, 2 far) of a ContentAlignment.</summary>
        Private Shared Sub Cell(a As ContentAlignment, ByRef col As Integer, ByRef row As Integer)
            col = If((a And &H444) <> 0, 2, If((a And &H222) <> 0, 1, 0))
            row = If(a >= &H100, 2, If(a >= &H10, 1, 0))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim rect As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim radius As Integer = If(RoundedCorners, CornerRadius, 0)
            Dim c1 As Color = mStart, c2 As Color = mEnd, border As Color = mBorder
            If Not Enabled Then
                c1 = Pick(DisabledStartColor, Color.Gainsboro)
                c2 = Pick(DisabledEndColor, Color.WhiteSmoke)
                border = Pick(DisabledBorderColor, Color.DarkGray)
            ElseIf mPressed OrElse mChecked Then
                c1 = Pick(PressedStartColor, Shade(mEnd))
                c2 = Pick(PressedEndColor, Shade(mStart))
                border = Pick(PressedBorderColor, border)
            ElseIf mHover Then
                c1 = Pick(HoverStartColor, c1)
                c2 = Pick(HoverEndColor, c2)
                border = Pick(HoverBorderColor, SystemColors.Highlight)
            End If
            If Focused AndAlso Not FocusBorderColor.IsEmpty Then border = FocusBorderColor

            Using p As GraphicsPath = RoundedPath(rect, radius)
                ' HowDivide.Vertical and GradientFillMode.VerticalCenter: start colour at the top and bottom edges,
                ' end colour on the middle line.
                FillCentred(g, p, rect, c1, c2, True)
            End Using
            If mHover AndAlso Enabled AndAlso Not GlowColor.IsEmpty Then
                Dim gr As Rectangle = rect
                gr.Inflate(-1, -1)
                DrawFrame(g, gr, radius, GlowColor, 1)
            End If
            If mChecked Then
                Dim sr As Rectangle = rect
                sr.Inflate(-1, -1)
                DrawFrame(g, sr, radius, Pick(SelectedColor, SystemColors.Highlight), 2)
            End If
            DrawFrame(g, rect, radius, border, 1)
            If Focused AndAlso ShowFocusCues Then
                ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rect, -2, -2), Pick(FocusColor, ForeColor), c2)
            End If

            ' Images of the list, then the button's own Image at ImageAlign.
            Dim rects() As Rectangle = ImageRects()
            Dim left As Integer = PrettyPadding, right As Integer = Width - PrettyPadding, shown As Boolean
            For i As Integer = 0 To rects.Length - 1
                If rects(i).IsEmpty Then Continue For
                shown = True
                Dim d As ImageDefinition = mImagesList(i)
                If DrawDeepUpImage Then rects(i).Offset(0, If(mHover, -1, 0))
                If Enabled OrElse d.ImageAllwaysEnabled Then
                    g.DrawImage(d.ImageX, rects(i))
                Else
                    Using bmp As New Bitmap(d.ImageX, rects(i).Size)
                        ControlPaint.DrawImageDisabled(g, bmp, rects(i).X, rects(i).Y, Color.Transparent)
                    End Using
                End If
                If d.ImagePos = ImgPosition.Left Then left = Math.Max(left, rects(i).Right)
                If d.ImagePos = ImgPosition.Right Then right = Math.Min(right, rects(i).Left)
            Next
            If Image IsNot Nothing Then
                Dim m As Integer = PrettyPadding + ImageMarginH, col As Integer, row As Integer
                Cell(ImageAlign, col, row)
                Dim ir As New Rectangle(m + col * (Width - 2 * m - Image.Width) \ 2, PrettyPadding + ImageMarginV + row * (Height - 2 * (PrettyPadding + ImageMarginV) - Image.Height) \ 2, Image.Width, Image.Height)
                If Enabled Then g.DrawImage(Image, ir) Else ControlPaint.DrawImageDisabled(g, Image, ir.X, ir.Y, Color.Transparent)
            End If

            ' Text: LabelStr1 above Text, between the side images.
            Dim txt As String = If(LabelStr1 = "", Text, If(Text = "", LabelStr1, LabelStr1 & vbCrLf & Text))
            If txt = "" Then Return
            Dim tc As Color
            If shown Then
                tc = If(Not Enabled, TextImageColorDisabled, If(mHover, TextImageColorHover, TextImageColor))
            Else
                tc = If(Not Enabled, TextColorDisabled, If(mPressed OrElse mChecked, TextColorPressed, TextColor))
            End If
            tc = Pick(tc, Pick(TextColor, If(Enabled, ForeColor, SystemColors.GrayText)))
            Dim tr As New RectangleF(left + TextMarginH, PrettyPadding, right - left - 2 * TextMarginH, Height - 2 * PrettyPadding)
            Using sf As New StringFormat()
                Dim col As Integer, row As Integer
                Cell(TextAlign, col, row)
                sf.Alignment = CType(col, StringAlignment)
                sf.LineAlignment = CType(row, StringAlignment)
                If Not MultiLigne Then sf.FormatFlags = StringFormatFlags.NoWrap
                If AutoEllipsis Then sf.Trimming = StringTrimming.EllipsisCharacter
                If DrawTextGlyph AndAlso Not ShadowColor.IsEmpty Then
                    Using b As New SolidBrush(ShadowColor)
                        g.DrawString(txt, Font, b, New RectangleF(tr.X + 1, tr.Y + 1, tr.Width, tr.Height), sf)
                    End Using
                End If
                Using b As New SolidBrush(tc)
                    g.DrawString(txt, Font, b, tr, sf)
                End Using
            End Using
        End Sub

    End Class

    ''' <summary>The channel button of the designer: a GradientButton.</summary>
    Public Class RegisButton
        Inherits GradientButton
    End Class

    ''' <summary>A gradient button with a Selected state, highlighted while selected.</summary>
    Public Class TextButton
        Inherits GeneralButton

        Private mSelected As Boolean

        Public Property Selected As Boolean
            Get
                Return mSelected
            End Get
            Set(value As Boolean)
                mSelected = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim rect As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim c1 As Color = If(mSelected, SystemColors.Highlight, Color.White)
            Dim c2 As Color = If(mSelected, ControlPaint.Light(SystemColors.Highlight), If(mHover, Color.AliceBlue, Color.Gainsboro))
            Using p As GraphicsPath = RoundedPath(rect, 4)
                FillCentred(g, p, rect, c1, c2, True)
            End Using
            DrawFrame(g, rect, 4, If(mSelected OrElse mHover, SystemColors.Highlight, Color.Gray), 1)
            TextRenderer.DrawText(g, Text, Font, rect, If(Not Enabled, SystemColors.GrayText, If(mSelected, SystemColors.HighlightText, ForeColor)),
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub

    End Class

End Namespace

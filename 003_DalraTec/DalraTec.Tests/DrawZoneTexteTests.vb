Imports DalraTec

Public Class DrawZoneTexteTests

    ' Draws the zone into a white bitmap and returns the bounds of what changed (or of the pixels Encre picks).
    Private Shared Function Dessine(Zone As ZoneTexte, Rect As Rectangle, Optional Encre As Func(Of Color, Boolean) = Nothing) As Rectangle
        Using Bmp As New Bitmap(300, 120), g As Graphics = Graphics.FromImage(Bmp)
            g.Clear(Color.White)
            Zone.MeasureZoneTexte(g)
            Zone.DrawZoneTexte(g, Rect)
            Dim MinX As Integer = Integer.MaxValue, MinY As Integer = Integer.MaxValue, MaxX As Integer = -1, MaxY As Integer = -1
            For y As Integer = 0 To Bmp.Height - 1
                For x As Integer = 0 To Bmp.Width - 1
                    If If(Encre, Function(c) c.ToArgb <> Color.White.ToArgb)(Bmp.GetPixel(x, y)) Then
                        MinX = Math.Min(MinX, x) : MaxX = Math.Max(MaxX, x)
                        MinY = Math.Min(MinY, y) : MaxY = Math.Max(MaxY, y)
                    End If
                Next
            Next
            If MaxX < 0 Then Return Rectangle.Empty
            Return Rectangle.FromLTRB(MinX, MinY, MaxX + 1, MaxY + 1)
        End Using
    End Function

    Private Shared Function Zone(Align As StringAlignment, Texte As String) As ZoneTexte
        Dim Z As New ZoneTexte
        Z.mStyle.TextFont = New Font("DejaVu Sans", 14)
        Z.mStyle.Align = Align
        Z.AddLigneText(Texte)
        Return Z
    End Function

    <Fact>
    Public Sub DrawChangesPixelsInsideRectOnly()
        Dim Rect As New Rectangle(40, 30, 60, 12)
        Dim Encre As Rectangle = Dessine(Zone(StringAlignment.Near, "WWWWWWWWWWWWWWWWWWWW"), Rect)
        Assert.False(Encre.IsEmpty)
        Assert.True(Rect.Contains(Encre), Encre.ToString)
        ' The text is longer than the rect, so it is cut at the rect's right edge.
        Assert.Equal(Rect.Right, Encre.Right)
    End Sub

    <Fact>
    Public Sub AlignmentPlacesTheLineNearCentreOrFar()
        Dim Rect As New Rectangle(0, 0, 300, 40)
        Dim Pres As Rectangle = Dessine(Zone(StringAlignment.Near, "abc"), Rect)
        Dim Centre As Rectangle = Dessine(Zone(StringAlignment.Center, "abc"), Rect)
        Dim Loin As Rectangle = Dessine(Zone(StringAlignment.Far, "abc"), Rect)
        Assert.True(Pres.Left < 10, Pres.ToString)
        Assert.InRange(Centre.Left + Centre.Width \ 2, 130, 170)
        Assert.True(Loin.Right > 280, Loin.ToString)
    End Sub

    <Fact>
    Public Sub RunsAndLinesDoNotOverlap()
        Dim Bleu As New StyleTxt
        Bleu.TextColor = Color.Blue
        Dim Noir As Func(Of Color, Boolean) = Function(c) c.R < 200 AndAlso Math.Abs(CInt(c.B) - c.R) < 30
        Dim EnBleu As Func(Of Color, Boolean) = Function(c) CInt(c.B) - c.R > 60
        Dim Rect As New Rectangle(0, 0, 300, 120)

        ' A tall run then a short one: the next line starts below the tall one.
        Dim Lignes As ZoneTexte = Zone(StringAlignment.Near, "")
        Dim Grand As New StyleTxt
        Grand.TextFont = New Font("DejaVu Sans", 28)
        Lignes.AddSuite("H", Grand)
        Lignes.AddSuite("b")
        Lignes.AddLigneText("x", Bleu)
        Assert.True(Dessine(Lignes, Rect, EnBleu).Top >= Dessine(Lignes, Rect, Noir).Bottom)

        ' A run pushed right by its StartX: the run after it starts where it ends.
        Dim Suites As ZoneTexte = Zone(StringAlignment.Near, "a")
        Dim Lgn As LigneTxt = Suites.mSections(0).mLignes(0)
        Lgn.AddSuite("b", New Point(100, 0))
        Lgn.AddSuite("c", Bleu)
        Assert.True(Dessine(Suites, Rect, EnBleu).Left >= Dessine(Suites, Rect, Noir).Right)
    End Sub

End Class

Imports DalraTec

Public Class DrawZoneTexteTests

    ' Draws one line into a white bitmap and returns the bounds of what changed.
    Private Shared Function Dessine(Zone As ZoneTexte, Rect As Rectangle) As Rectangle
        Using Bmp As New Bitmap(300, 120), g As Graphics = Graphics.FromImage(Bmp)
            g.Clear(Color.White)
            Zone.MeasureZoneTexte(g)
            Zone.DrawZoneTexte(g, Rect)
            Dim MinX As Integer = Integer.MaxValue, MinY As Integer = Integer.MaxValue, MaxX As Integer = -1, MaxY As Integer = -1
            For y As Integer = 0 To Bmp.Height - 1
                For x As Integer = 0 To Bmp.Width - 1
                    If Bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then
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

End Class

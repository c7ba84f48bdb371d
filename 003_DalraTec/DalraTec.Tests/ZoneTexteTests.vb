Imports DalraTec

Public Class ZoneTexteTests

    Private Shared Function Gras() As StyleTxt
        Dim St As New StyleTxt
        St.TextFont = New Font("DejaVu Sans", 12, FontStyle.Bold)
        St.TextColor = Color.Red
        Return St
    End Function

    ' Two sections, several lines, runs in two styles: as the README example builds it.
    Private Shared Function NouvelleZone() As ZoneTexte
        Dim Zone As New ZoneTexte
        ' Runs added without a section index go to the last line of section 0. AddSuite appends a
        ' run to that line.
        Zone.AddLigneText("Titre")
        Zone.AddSuite(" suite", Gras)
        Zone.AddLigneText("Deuxième ligne")
        Dim Sect As SectionTxt = Zone.AddSection(Gras)
        ' Section two starts at Y 40, which is why the measured height must exceed 40.
        Sect.StartY = 40
        ' The 1 targets the second section, and the AddSuite after it extends this new line.
        Zone.AddLigneText("Section deux", 1)
        Zone.AddSuite(" fin")
        Return Zone
    End Function

    Private Shared Function Mesure(Zone As ZoneTexte, Optional Rect As Rectangle? = Nothing) As SizeF
        ' The bitmap only supplies a Graphics for measuring. Its 10×10 size does not limit the
        ' result.
        Using Bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(Bmp)
            If Rect.HasValue Then Return Zone.MeasureZoneTexte(g, Rect.Value)
            Return Zone.MeasureZoneTexte(g)
        End Using
    End Function

    <Fact>
    Public Sub MeasureGrowsWithTextAndIsCappedByRect()
        Dim Zone As ZoneTexte = NouvelleZone()
        Dim Taille As SizeF = Mesure(Zone)
        Assert.True(Taille.Width > 0 AndAlso Taille.Height > 40)

        ' This lengthens the last line of section two and adds another line to that section, so
        ' both width and height must grow.
        Zone.AddSuite(" et encore bien plus de texte")
        Zone.AddLigneText("Une ligne de plus", 1)
        Dim Plus As SizeF = Mesure(Zone)
        Assert.True(Plus.Width > Taille.Width)
        Assert.True(Plus.Height > Taille.Height)

        ' With a rectangle smaller than the text, both dimensions come back equal to the
        ' rectangle's size.
        Dim Bornee As SizeF = Mesure(Zone, New Rectangle(0, 0, 50, 30))
        Assert.Equal(50.0F, Bornee.Width)
        Assert.Equal(30.0F, Bornee.Height)
    End Sub

    <Fact>
    Public Sub ReadCursorWalksEveryRunInOrderThenNothing()
        Dim Zone As ZoneTexte = NouvelleZone()
        Dim Lu As New List(Of String)
        Dim Suite As SuiteMots = Zone.StartReadSuiteMots()
        ' StartReadSuiteMots returns the first run, and each ReadSuiteMots returns the next one,
        ' across lines and sections, until Nothing.
        While Suite IsNot Nothing
            Lu.Add(Suite.Mots)
            Suite = Zone.ReadSuiteMots()
        End While
        Assert.Equal(New String() {"Titre", " suite", "Deuxième ligne", "Section deux", " fin"}, Lu.ToArray())
        ' Once past the end, further reads keep returning Nothing.
        Assert.Null(Zone.ReadSuiteMots())
        ' A new start reads from the first run again.
        Assert.Equal("Titre", Zone.StartReadSuiteMots().Mots)
        ' A section read to its end and reset reads again from its first line.
        Dim Sect As SectionTxt = Zone.mSections(0)
        ' A section has its own read cursor, separate from the zone's. This drains it to its end.
        While Sect.ReadSuiteMots() IsNot Nothing
        End While
        Sect.ResetReadSuitePos()
        Assert.Equal("Titre", Sect.ReadSuiteMots().Mots)
        ' Empty sections, however many, are passed over.
        Dim Vides As New ZoneTexte
        ' Two sections without lines come before section 2, which holds the only line.
        Vides.AddSection()
        Vides.AddSection()
        Vides.AddLigneText("Après", 2)
        Assert.Equal("Après", Vides.StartReadSuiteMots().Mots)
    End Sub

    <Fact>
    Public Sub ClearLeavesOneEmptySection()
        Dim Zone As ZoneTexte = NouvelleZone()
        Zone.ClearSuiteMots()
        ' Clearing keeps exactly one section, and that section has no lines, so reading gives
        ' Nothing at once.
        Assert.Single(Zone.mSections)
        Assert.Empty(Zone.mSections(0).mLignes)
        Assert.Null(Zone.StartReadSuiteMots())
        Zone.AddLigneText("Encore")
        Assert.Equal("Encore", Zone.StartReadSuiteMots().Mots)
    End Sub

    <Fact>
    Public Sub StyleResolvesRunLineSectionZoneThenDefault()
        Dim Zone As New ZoneTexte
        ' With no style anywhere, the run must fall back to the default.
        Zone.mStyle = Nothing
        Dim Lgn As LigneTxt = Zone.AddLigneText("a")
        Dim SansStyle As SuiteMots = Lgn.mSuite(0)
        ' Nothing anywhere: a fresh default each time.
        Assert.Equal(Color.Black, SansStyle.GetStyleText.TextColor)
        ' NotSame shows that a fresh default StyleTxt is created on each call.
        Assert.NotSame(SansStyle.GetStyleText, SansStyle.GetStyleText)

        Dim StZone As New StyleTxt, StSect As New StyleTxt, StLgn As New StyleTxt
        Zone.mStyle = StZone
        ' Each assignment below takes priority over the previous one: line over section, section
        ' over zone.
        Assert.Same(StZone, SansStyle.GetStyleText)
        Zone.mSections(0).mStyle = StSect
        Assert.Same(StSect, SansStyle.GetStyleText)
        Lgn.mStyle = StLgn
        Assert.Same(StLgn, SansStyle.GetStyleText)
        ' A run given a style keeps its own copy.
        Dim AvecStyle As SuiteMots = Zone.AddSuite("b", Gras)
        Assert.Equal(Color.Red, AvecStyle.GetStyleText.TextColor)
        Assert.NotSame(StLgn, AvecStyle.GetStyleText)
    End Sub

End Class

Option Strict On
Option Infer On
Imports PdfSharp.Drawing
Partial Public Class GlobalForm
    Inherits System.Windows.Forms.Form

    'Constantes
    Const dbl_COEF As Double = 0.72
    ''' <summary>
    ''' These layout fields are shared by AddHeaderInfos, GetHeaderHeight and CheckNewPage.
    ''' GetHeaderHeight sets the four heights on every call, so it must run before they are read.
    ''' dbl_PosY is the running vertical cursor that each drawn row moves down.
    ''' </summary>
    Dim dbl_HeightMarge As Double
    Dim dbl_HeightTitleTest As Double
    Dim dbl_HeightLine As Double
    Dim dbl_HeightZoneInfos As Double
    Dim i_WidthZone As Integer
    Dim dbl_PosX As Double
    Dim dbl_PosY As Double
    Const i_Height_BannerNS As Integer = 25
    ''' <summary>
    ''' These are the eight values drawn in the header box. GetHeaderHeight counts them in the same
    ''' order, under the same shown-or-hidden rule.
    ''' </summary>
    Public RapportVersion As String
    Public RapportEvent As String
    Public RapportClient As String
    Public RapportVille As String
    Public RapportDate As String
    Public RapportContact As String
    Public RapportTel As String
    Public RapportEmail As String

    ''' <summary>
    '''Dessine l' en-tête du fichier PDF.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddHeaderInfos(ByRef e As XGraphics)
        Dim myBorderBox As XPen
        Dim mySizeSousTitre As XSize
        Dim myFontLabel As XFont
        Dim myFontValue As XFont
        Dim i_WidthLabel As Integer
        Dim i_WidthValue As Integer
        Dim strInfos As String
        Dim myAlignLeft As XStringFormat
        Dim myAlignTitle As XStringFormat
        Dim myAlignLabel As XStringFormat
        Dim i_NbLines As Integer
        Dim i_HeightHeader As Integer
        Dim myFontTitle As XFont

        'Box
        myBorderBox = New XPen(XColors.DarkGray, 1.5)
        myFontLabel = New XFont("Arial", 9.5, XFontStyle.Regular)
        myFontValue = New XFont("Arial", 9.5, XFontStyle.Bold)
        ' The label column takes half the zone minus 20 and the value column takes the rest. For
        ' example, i_WidthZone 501 gives 501/2-20 = 230.5, which CInt rounds to 230, leaving 271
        ' for the value.
        i_WidthLabel = CInt(i_WidthZone / 2 - 20)
        i_WidthValue = i_WidthZone - i_WidthLabel
        strInfos = ""

        myAlignLeft = New XStringFormat
        myAlignTitle = New XStringFormat
        myAlignLabel = New XStringFormat
        ' This must be zero before the call, because GetHeaderHeight adds its row count to the
        ' value passed by reference.
        i_NbLines = 0
        ' GetHeaderHeight returns the row sum divided by dbl_COEF, so multiplying by dbl_COEF
        ' gives the sum back. A title plus three fields is 24+45 = 69, then 69/0.72 = 95.83, then
        ' times 0.72 = 69.
        i_HeightHeader = CInt(GetHeaderHeight(i_NbLines) * dbl_COEF)
        myAlignLeft.LineAlignment = XLineAlignment.Near
        myAlignLeft.Alignment = XStringAlignment.Near
        myAlignTitle.LineAlignment = XLineAlignment.Near
        myAlignLabel.LineAlignment = XLineAlignment.Near
        myAlignLabel.Alignment = XStringAlignment.Near

        ' With no title and no shown field, nothing is drawn and dbl_PosY does not move.
        If i_NbLines > 0 Then
            ' This adds 4 points of padding at the bottom of the box, so 69 becomes 73.
            i_HeightHeader = CInt(i_HeightHeader + dbl_HeightZoneInfos)
            ' The whole box plus the following margin is tested before anything is drawn, so the
            ' box is not split across pages. The margin is already folded into the height, so 0 is
            ' passed as marge.
            CheckNewPage(e, CInt(i_HeightHeader + dbl_HeightMarge), 0, False)
            ' The frame is drawn before dbl_PosY advances. Its height equals the rows drawn below
            ' only because each row's test matches the one in GetHeaderHeight.
            e.DrawRectangle(myBorderBox, dbl_PosX, dbl_PosY, i_WidthZone + 0, i_HeightHeader)

            'Titre
            If Len(ReportConfig.Current.Title) > 0 Then
                myFontTitle = New XFont("Arial", 14, XFontStyle.Bold)
                ' The title is limited to the zone width minus 10. It is centred across the zone
                ' and vertically within the 24-point band, with a 1-point downward nudge.
                strInfos = TruncateText(ReportConfig.Current.Title, e, myFontTitle, i_WidthZone - 10)
                mySizeSousTitre = e.MeasureString(strInfos, myFontTitle)
                e.DrawString(strInfos, myFontTitle, XBrushes.Black, dbl_PosX + (i_WidthZone - mySizeSousTitre.Width) / 2, dbl_PosY + (dbl_HeightTitleTest - mySizeSousTitre.Height) / 2 + 1, myAlignTitle)
                dbl_PosY += dbl_HeightTitleTest
            End If

            'Version
            If Len(RapportVersion) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                ' The label is optional. Without one, the value is still drawn and the row still
                ' takes its full height.
                If Len(ReportConfig.Current.LabelVersion) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelVersion, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    ' The label is right-aligned by hand so that it ends 5 points before the value
                    ' column. A 40-point label with i_WidthLabel 230 starts at dbl_PosX+185.
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                ' The value starts exactly at the column boundary and is cut to the value width
                ' minus 5.
                strInfos = TruncateText(RapportVersion, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Evénement
            If Len(RapportEvent) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelEvent) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelEvent, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportEvent, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Client
            If Len(RapportClient) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelClient) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelClient, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportClient, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Ville
            If Len(RapportVille) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelCity) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelCity, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportVille, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Date
            If Len(RapportDate) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelDate) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelDate, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportDate, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Contact
            If Len(RapportContact) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelContact) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelContact, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportContact, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Téléphone
            If Len(RapportTel) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelPhone) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelPhone, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportTel, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            'Email
            If Len(RapportEmail) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                If Len(ReportConfig.Current.LabelEmail) > 0 Then
                    strInfos = TruncateText(ReportConfig.Current.LabelEmail, e, myFontLabel, i_WidthLabel - 5)
                    mySizeSousTitre = e.MeasureString(strInfos, myFontLabel)
                    e.DrawString(strInfos, myFontLabel, XBrushes.Black, dbl_PosX + i_WidthLabel - mySizeSousTitre.Width - 5, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLabel)
                End If
                strInfos = TruncateText(RapportEmail, e, myFontValue, i_WidthValue - 5)
                mySizeSousTitre = e.MeasureString(strInfos, myFontValue)
                e.DrawString(strInfos, myFontValue, XBrushes.Black, dbl_PosX + i_WidthLabel + 0, dbl_PosY + (dbl_HeightLine - mySizeSousTitre.Height) / 2 - 1, myAlignLeft)
                dbl_PosY += dbl_HeightLine
            End If

            ' The cursor moves past the bottom padding and the 12-point margin, so the block takes
            ' title + rows + 4 + 12 points in all.
            dbl_PosY += dbl_HeightZoneInfos + dbl_HeightMarge
        End If
    End Sub

    ''' <summary>
    ''' Height of the rows of the header-infos box in hundredths of an inch, and their number added
    ''' to nbLines: the title if there is one, and each field shown (filled, or empty ones not hidden).
    ''' </summary>
    Private Function GetHeaderHeight(ByRef nbLines As Integer) As Double
        ' The four layout heights are reset on every call, which makes AddHeaderInfos depend on
        ' this call coming first.
        Dim hauteur As Double = 0
        dbl_HeightTitleTest = 24
        dbl_HeightLine = 15
        dbl_HeightZoneInfos = 4
        dbl_HeightMarge = 12
        If Len(ReportConfig.Current.Title) > 0 Then
            nbLines += 1
            hauteur += dbl_HeightTitleTest
        End If
        ' This array follows the drawing order in AddHeaderInfos. Len returns 0 for Nothing, so
        ' unset fields count as empty.
        For Each valeur As String In {RapportVersion, RapportEvent, RapportClient, RapportVille, RapportDate, RapportContact, RapportTel, RapportEmail}
            If Len(valeur) > 0 Or Not ReportConfig.Current.HideEmptyFields Then
                nbLines += 1
                hauteur += dbl_HeightLine
            End If
        Next
        ' The sum is divided by dbl_COEF. For a title plus all eight fields, 24+120 = 144, and
        ' 144/0.72 = 200; the caller multiplies the result back by 0.72.
        Return hauteur / dbl_COEF
    End Function

    ''' <summary>
    ''' Goes on at the top of a new page when hauteur points, with marge more below, do not fit
    ''' between dbl_PosY and the foot of the page, or when forcer is set.
    ''' </summary>
    Private Sub CheckNewPage(ByRef e As XGraphics, ByVal hauteur As Integer, ByVal marge As Integer, ByVal forcer As Boolean)
        ' When forcer is set, a new page always starts. Otherwise a break happens when the block
        ' would pass 4 points above PrntPageBasY while the cursor is below PrntMargeHaut. For
        ' example, PosY 700, hauteur 100 and marge 12 against a foot of 800 gives 812 > 796, so a
        ' new page starts.
        If forcer Or (dbl_PosY + hauteur + marge > PrntPageBasY - 4 And dbl_PosY > PrntMargeHaut) Then
            PrntNouvellePage(e)
            ' After the page break, the cursor restarts at the first line position of the new
            ' page.
            dbl_PosY = PrntNextLineYPos
        End If
    End Sub

    ''' <summary>s cut (ending in "...") to be at most maxWidth wide in font f; "" for Nothing or no room.</summary>
    Private Function TruncateText(ByVal s As String, ByVal e As XGraphics, ByVal f As XFont, ByVal maxWidth As Integer) As String
        ' Nothing, or a width of zero or less, gives an empty result.
        If s Is Nothing Or maxWidth <= 0 Then Return ""
        ' Text that already fits is returned unchanged. An empty string measures 0 wide, so it
        ' also comes back as it is.
        If e.MeasureString(s, f).Width <= maxWidth Then Return s
        Dim n As Integer = s.Length
        ' Characters are dropped from the end one at a time until the prefix plus "..." fits,
        ' which costs one measurement per character removed.
        Do While n > 0 AndAlso e.MeasureString(s.Substring(0, n) & "...", f).Width > maxWidth
            n -= 1
        Loop
        ' When even "..." alone is wider than maxWidth, an empty string is returned instead.
        If e.MeasureString(s.Substring(0, n) & "...", f).Width > maxWidth Then Return ""
        Return s.Substring(0, n) & "..."
    End Function

End Class

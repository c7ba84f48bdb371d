' Builds the report as a PDF with PdfSharp. It takes the page size and margins from the default
' printer page, keeps the groups to print, and lays out groups, sections, devices and the selected
' TV channels line by line before saving and opening the file. Layout runs on shared fields: a
' vertical cursor (PrntNextLineYPos), the resume indexes PrntNoGrp, PrntNoSect, PrntNoApp and
' PrntNoCh, and a full-page flag that PrntLigne raises when a line would run into the footer. Each
' drawing routine stops where the page filled and is called again on a fresh page, where it goes
' on from the same indexes. The page total shown in every footer comes first from a dry run of the
' same layout on a scratch document, after which the cursor and indexes are put back for the real
' run.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports VB = Microsoft.VisualBasic

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class GlobalForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the groups that pass the filter in OnSavePDF_Execute; PrntSectList and PrntAppList are
    ''' refilled for each group and each section while drawing.
    ''' </summary>
    Public PrntGrpList As List(Of EzRFGrpData)
    Public PrntSectList As List(Of EzRFSectData)
    Public PrntAppList As List(Of EzRFAppData)
    Public PrntChInfosCount As Integer
    Private PrntLogoLargeurPixels As Integer
    Private PrntLogoHauteurPixels As Integer
    Private PrntLogoRatio As Double
    Private PrntDoubleCorps2 As Boolean
    Private PrntDoubleCorps4 As Boolean
    Private PrntDoubleCorps1 As Boolean
    ''' <summary>
    ''' Total pages found by PrntCompterPages before anything but the logo is drawn, so every footer
    ''' can show it from page 1 on.
    ''' </summary>
    Private PrntNbTotalPages As Integer

    Public RapportMaxNbFréq As Integer
    ''' <summary>
    ''' Converts hundredths of an inch, the unit of printer page settings, into PDF points at 72 per
    ''' inch: 100 gives 72 points and A4's 827 gives 595.44.
    ''' </summary>
    Private Const PrntNextLineFactor As Double = 0.72
    Private PrntPageLargeur As Integer
    Private PrntPageHauteur As Integer

    Private PrntPageGaucheX As Double
    Private PrntPageDroiteX As Double
    ''' <summary>
    ''' PrntLigne treats PrntPageBasY - 4 as the lowest point a line may reach, and footers are
    ''' drawn 2 points above it.
    ''' </summary>
    Private PrntPageBasY As Double
    Private PrntDebutY As Double
    Private PrntChartePosX As Double
    ''' <summary>
    ''' Vertical cursor in points: every drawing routine draws at it and then moves it down.
    ''' </summary>
    Private PrntNextLineYPos As Double
    Private PrntCharteOrdonneePixels As Double
    ' hauteur de la petite boite de légende
    Private PrntPetiteLegendeBoiteCase1Hauteur As Double
    Private PrntHauteurRestante As Double

    Private PdfChart As PdfSharp.Pdf.PdfDocument

    Private PdfPage As PdfSharp.Pdf.PdfPage

    Private PrntLogoLargeur As Integer
    Private PrntLogoHauteur As Integer
    Private PrntLogoLargeurDessin As Integer
    Private PrntLogoHauteurDessin As Integer
    Private PrntLogoX As Integer
    Private PrntLogoY As Integer

    'propriétés du fichier rapport PDF
    Private Const Rpt_TOP_MARGIN As Integer = 25
    Public mEzRFData As EzRFData
    ' N° page du rapport
    Public PrntNoPage As Integer
    ''' <summary>
    ''' Resume indexes: a routine that finds the page full returns without advancing them, so the
    ''' call after the page break goes on at the same group, section, device or channel.
    ''' </summary>
    Public PrntNoGrp As Integer
    Public PrntNoSect As Integer
    Public PrntNoApp As Integer
    Public PrntNoFréq As Integer
    Public PrntNoCh As Integer
    Private PrntMargeGauche As Integer
    Private PrntMargeHaut As Integer
    Private PrntLargeurUtile As Integer
    Private PrntHauteurUtile As Integer
    ''' <summary>
    ''' Set by PrntLigne when a line did not fit; the callers then start a new page and clear it.
    ''' </summary>
    Private PrntPagePleine As Boolean
    Public Const DGV_COL_NBESSAI As Integer = 10

    ' OnSavePDF_Execute: génération du fichier PDF correspondant au rapport
    Public Sub OnSavePDF_Execute(ByVal Filename As String)
        Dim RapportTitleMagnifiyFont As XFont
        ' compteurs de boucle
        Dim RptGrpLoopIndex As Integer
        Dim RptSectLoopIndex As Integer
        Dim NbSectSelect As Integer
        Dim mGroupe As EzRFGrpData
        Dim mSection As EzRFSectData

        Dim MargeGauche As Integer
        Dim MargeDroite As Integer
        Dim MargeHaut As Integer
        Dim MargeBas As Integer
        Dim MargesLargeur As Integer
        Dim MargesHauteur As Integer
        Dim LargeurUtile As Integer
        Dim HauteurUtile As Integer
        Dim LargeurPage As Integer
        Dim HauteurPage As Integer

        Dim Gfx As XGraphics
        Dim PrntFormat As XStringFormat
        Dim TitreSize As XSize
        Dim szText As String

        ' Starts from page 1 with the first group, section, device and channel; PrntCompterPages
        ' resets the same fields after its dry run.
        PrntNoPage = 1
        PrntNoGrp = 0
        PrntNoSect = 0
        PrntNoApp = 0
        PrntNoFréq = 0
        PrntNoCh = 0
        ' PageRapport falls back to portrait A4 with one-inch margins when no printer is
        ' installed.
        Dim Page As PageRapport = PageRapport.De(PrintDocument1)

        MargeGauche = Page.Margins.Left
        MargeDroite = Page.Margins.Right
        MargeHaut = Page.Margins.Top
        MargeBas = Page.Margins.Bottom
        PrntPageGaucheX = MargeGauche * PrntNextLineFactor
        MargesLargeur = MargeGauche + MargeDroite
        MargesHauteur = MargeHaut + MargeBas

        ' PaperSize gives the portrait sizes, so landscape swaps width and height. For portrait A4
        ' with 100 margins the usable area is 627 × 969 hundredths, and the page is 595 × 842
        ' points (CInt of 595.44 and 841.68).
        If Page.Landscape Then
            LargeurUtile = Page.PaperSize.Height - MargesHauteur
            HauteurUtile = Page.PaperSize.Width - MargesLargeur
            LargeurPage = CInt(Page.PaperSize.Height * PrntNextLineFactor)
            HauteurPage = CInt(Page.PaperSize.Width * PrntNextLineFactor)
            RapportMaxNbFréq = 28
        Else
            LargeurUtile = Page.PaperSize.Width - MargesLargeur
            HauteurUtile = Page.PaperSize.Height - MargesHauteur
            LargeurPage = CInt(Page.PaperSize.Width * PrntNextLineFactor)
            HauteurPage = CInt(Page.PaperSize.Height * PrntNextLineFactor)
            RapportMaxNbFréq = 40
        End If

        PrntChartePosX = MargeGauche * PrntNextLineFactor
        PrntNextLineYPos = MargeHaut * PrntNextLineFactor
        PrntPageDroiteX = LargeurPage - MargeDroite * PrntNextLineFactor
        ' Portrait A4 with 100 margins gives a right edge of 595 - 72 = 523 and a bottom of 842 -
        ' 72 = 770 points.
        PrntPageBasY = HauteurPage - MargeBas * PrntNextLineFactor
        PrntMargeGauche = CInt(MargeGauche * PrntNextLineFactor)
        PrntMargeHaut = CInt(MargeHaut * PrntNextLineFactor)
        PrntLargeurUtile = CInt(LargeurUtile * PrntNextLineFactor)
        PrntHauteurUtile = CInt(HauteurUtile * PrntNextLineFactor)
        PrntPageLargeur = PrntLargeurUtile
        PrntPageHauteur = PrntHauteurUtile
        ' The legend box takes 17.5% of the usable width capped at 100, and the chart takes 42.5%.
        ' On A4 portrait that is 109.7 capped to 100, or 72 points, then 627 × 0.425 × 0.72 ≈
        ' 191.9, leaving 451.44 - 72 - 191.9 ≈ 187.6.
        PrntPetiteLegendeBoiteCase1Hauteur = Math.Min(100.0, LargeurUtile * 0.175) * PrntNextLineFactor
        PrntCharteOrdonneePixels = LargeurUtile * 0.425 * PrntNextLineFactor
        PrntHauteurRestante = LargeurUtile * PrntNextLineFactor - PrntPetiteLegendeBoiteCase1Hauteur - PrntCharteOrdonneePixels

        PrntDoubleCorps2 = False
        PrntDoubleCorps4 = False
        PrntDoubleCorps1 = False

        If RapportParams.Courant.ImprimerLogo Then
            PrntLogoLargeurPixels = RapportParams.Courant.Logo.Width
            PrntLogoHauteurPixels = RapportParams.Courant.Logo.Height
            PrntLogoLargeur = CInt(RapportParams.Courant.Logo.Width * PrntNextLineFactor)
            PrntLogoHauteur = CInt(RapportParams.Courant.Logo.Height * PrntNextLineFactor)
            ' Each logo side is capped on its own by the usable width or height, and the drawn
            ' logo is centered across the usable width.
            PrntLogoLargeurDessin = Math.Min(PrntLogoLargeur, PrntLargeurUtile)
            PrntLogoHauteurDessin = Math.Min(PrntLogoHauteur, PrntHauteurUtile)
            PrntLogoX = CInt((PrntLargeurUtile - PrntLogoLargeurDessin) / 2 + PrntMargeGauche)
            PrntLogoY = CInt((PrntHauteurUtile - PrntLogoHauteurDessin) / 2 + PrntMargeHaut)
            PrntLogoRatio = PrntLogoHauteur / PrntLogoHauteurDessin
        End If

        ' These lists are refilled on each run. PrntGrpList must be complete before
        ' PrntDessinePremierePage, whose page count lays out these groups.
        PrntGrpList.Clear()
        PrntSectList.Clear()
        PrntAppList.Clear()

        ' on ne garde que les groupes en fonction ayant au moins une section à imprimer
        For RptGrpLoopIndex = 0 To mEzRFData.mGroupes.Count - 1
            mGroupe = mEzRFData.mGroupes(RptGrpLoopIndex)
            ' Not binds tighter than And, so this means not out of service and selected; the same
            ' test is applied to sections here, in PrntDessineDetail and in PrntDessineGroupe.
            If Not mGroupe.HorsFonction And mGroupe.GrpRapportPrintSelect Then
                NbSectSelect = 0
                For RptSectLoopIndex = 0 To mGroupe.mSections.Count - 1
                    mSection = mGroupe.mSections(RptSectLoopIndex)
                    If Not mSection.HorsFonction And mSection.SectRapportPrintSelect Then
                        NbSectSelect += 1
                    End If
                Next
                If NbSectSelect > 0 Then
                    PrntGrpList.Add(mGroupe)
                End If
            End If
        Next

        ' PrntNouvellePage adds pages to whatever PdfChart holds at the time, and PrntCompterPages
        ' swaps it for a scratch document while it counts.
        PdfChart = New PdfDocument
        PdfChart.Info.CreationDate = Date.Now()
        PdfChart.SecuritySettings.PermitPrint = True
        PdfChart.SecuritySettings.PermitModifyDocument = False
        PdfChart.SecuritySettings.PermitExtractContent = False
        PdfChart.SecuritySettings.PermitAnnotations = False
        PdfChart.SecuritySettings.PermitAssembleDocument = False
        PdfChart.SecuritySettings.PermitFormsFill = False
        PdfChart.SecuritySettings.PermitFullQualityPrint = True
        PdfChart.SecuritySettings.PermitAccessibilityExtractContent = False
        ' The permissions hold only in a protected document: an owner password that nobody is
        ' given protects it, and the file still opens without a password.
        PdfChart.SecuritySettings.OwnerPassword = Guid.NewGuid().ToString()

        PdfPage = PdfChart.AddPage()
        PdfPage.Height = HauteurPage
        PdfPage.Width = LargeurPage
        Gfx = XGraphics.FromPdfPage(PdfPage)
        ' Must run before the header: it draws the logo at the top, fills the channel list and
        ' counts the pages by a dry run that starts from the cursor left below the logo.
        PrntDessinePremierePage(Gfx)
        PrntFormat = New XStringFormat()
        szText = ""
        RapportTitleMagnifiyFont = New XFont("", 8.5, XFontStyle.Regular)
        PrntFormat.LineAlignment = XLineAlignment.Near
        PrntDessineEnTete(Gfx)
        ' The detail block appears only on page 1, between the header and the groups.
        If My.Forms.RapportForm.mDetailFrm.ChkImprimerDetail.Checked Then
            PrntDessineDetail(Gfx)
        End If
        ' Y where the body starts on page 1, below the header and any detail block.
        PrntDebutY = PrntNextLineYPos

        ' impression des groupes
        Do While PrntNoGrp < PrntGrpList.Count
            PrntDessineGroupe(Gfx)
            If PrntPagePleine Then
                szText = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
                TitreSize = Gfx.MeasureString(szText, RapportTitleMagnifiyFont)
                Gfx.DrawString(szText, RapportTitleMagnifiyFont, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - TitreSize.Width) / 2, PrntPageBasY - 2, PrntFormat)
                PdfPage = PdfChart.AddPage()
                PdfPage.Height = HauteurPage
                PdfPage.Width = LargeurPage
                Gfx = XGraphics.FromPdfPage(PdfPage)
                PrntNoPage += 1
                PrntPagePleine = False
                PrntNextLineYPos = PrntMargeHaut
                If RapportParams.Courant.EnTeteComplet Then
                    PrntDessineEnTete(Gfx)
                Else
                    PrntDessineEnTeteReduit(Gfx)
                End If
            End If
        Loop

        ' impression des canaux
        If Not PrntPagePleine And PrntNoGrp = PrntGrpList.Count Then
            If My.Forms.RapportForm.mDetailFrm.ChkImprimerCanaux.Checked Then
                Do While Not PrntPagePleine And PrntNoCh < PrntChInfosCount
                    PrntDessineCanal(Gfx)
                    If PrntPagePleine Then
                        szText = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
                        TitreSize = Gfx.MeasureString(szText, RapportTitleMagnifiyFont)
                        Gfx.DrawString(szText, RapportTitleMagnifiyFont, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - TitreSize.Width) / 2, PrntPageBasY - 2, PrntFormat)
                        PdfPage = PdfChart.AddPage()
                        PdfPage.Height = HauteurPage
                        PdfPage.Width = LargeurPage
                        Gfx = XGraphics.FromPdfPage(PdfPage)
                        PrntNoPage += 1
                        PrntPagePleine = False
                        PrntNextLineYPos = PrntMargeHaut
                        If RapportParams.Courant.EnTeteComplet Then
                            PrntDessineEnTete(Gfx)
                        Else
                            PrntDessineEnTeteReduit(Gfx)
                        End If
                    End If
                Loop
            End If
        End If

        ' The last page gets its footer here, since no page break follows it.
        szText = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
        TitreSize = Gfx.MeasureString(szText, RapportTitleMagnifiyFont)
        Gfx.DrawString(szText, RapportTitleMagnifiyFont, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - TitreSize.Width) / 2, PrntPageBasY - 2, PrntFormat)

        PdfChart.Save(Filename)

        ' Refreshes the PDF file list when that window is open so the new file appears in it.
        If My.Forms.FichiersPdfForm.Visible Then
            My.Forms.FichiersPdfForm.RafraichirListe(Nothing, Nothing)
        End If

        ' Opens the saved file with the program the system associates with it; a failure to open
        ' is ignored because the file is already written.
        Try
            Process.Start(Filename)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Page of the report: the printer's default page where a printer is installed, else A4
    ''' portrait with margins of one inch (sizes in hundredths of an inch).
    ''' </summary>
    Private Class PageRapport
        Public Margins As New Margins(100, 100, 100, 100)
        Public PaperSize As New PaperSize("A4", 827, 1169)
        Public Landscape As Boolean

        ''' <summary>
        ''' Reads the printer's default page only when a printer is installed; otherwise the A4
        ''' values above stay.
        ''' </summary>
        Public Shared Function De(ByVal doc As PrintDocument) As PageRapport
            Dim p As New PageRapport
            If PrinterSettings.InstalledPrinters.Count > 0 Then
                p.Margins = doc.DefaultPageSettings.Margins
                p.PaperSize = doc.DefaultPageSettings.PaperSize
                p.Landscape = doc.DefaultPageSettings.Landscape
            End If
            Return p
        End Function
    End Class

    ' Lignes dessinées sur la page depuis son en-tête, et canaux TV à imprimer
    Private PrntLignesPage As Integer
    ''' <summary>
    ''' Selected channels of the current video standard, filled on page 1; PrntChInfosCount is their
    ''' count.
    ''' </summary>
    Private PrntCanaux As New List(Of CanalTV_Item)

    ''' <summary>
    ''' Page 1: the logo (if asked) above the header; the channels to print (the selected TV channels
    ''' of the current standard); and the number of pages, which the footers show from page 1 on.
    ''' </summary>
    Private Sub PrntDessinePremierePage(ByVal Gfx As XGraphics)
        If RapportParams.Courant.ImprimerLogo Then
            Dim flux As New System.IO.MemoryStream
            RapportParams.Courant.Logo.Save(flux, Imaging.ImageFormat.Png)
            Gfx.DrawImage(XImage.FromStream(flux), PrntLogoX, PrntNextLineYPos, PrntLogoLargeurDessin, PrntLogoHauteurDessin)
            ' Leaves 10 points under the logo before the header.
            PrntNextLineYPos += PrntLogoHauteurDessin + 10
        End If
        PrntCanaux.Clear()
        Select Case My.Settings.StandardVideo
            Case StandardVideo.NTSC : PrntCanaux.AddRange(GlobalVariables.CanauxNTSC)
            Case StandardVideo.PALBG : PrntCanaux.AddRange(GlobalVariables.CanauxPALBG)
            Case StandardVideo.PALI : PrntCanaux.AddRange(GlobalVariables.CanauxPALI)
            Case Else : PrntCanaux.AddRange(GlobalVariables.CanauxSECAML)
        End Select
        PrntCanaux.RemoveAll(Function(c) Not c.Selected)
        PrntChInfosCount = PrntCanaux.Count
        ' Counted last, because the dry run needs the filled channel list and the cursor already
        ' below the logo.
        PrntNbTotalPages = PrntCompterPages()
    End Sub

    ''' <summary>
    ''' Number of pages of the report: the layout of OnSavePDF_Execute run on scratch pages. The
    ''' cursor and the indexes are then put back for the real run.
    ''' </summary>
    Private Function PrntCompterPages() As Integer
        ' The real document, page and cursor are kept for restoring. The dry run draws on a new
        ' page of the same size, so its page breaks fall where the real ones will.
        Dim doc As PdfDocument = PdfChart
        Dim page As PdfPage = PdfPage
        Dim y As Double = PrntNextLineYPos
        PdfChart = New PdfDocument
        PdfPage = PdfChart.AddPage()
        PdfPage.Width = page.Width
        PdfPage.Height = page.Height
        Dim g As XGraphics = XGraphics.FromPdfPage(PdfPage)
        ' Follows the same sequence as OnSavePDF_Execute: full header, optional detail, groups,
        ' then channels, with each page break made through PrntPageSuivante.
        PrntDessineEnTete(g)
        If My.Forms.RapportForm.mDetailFrm.ChkImprimerDetail.Checked Then PrntDessineDetail(g)
        Do While PrntNoGrp < PrntGrpList.Count
            PrntDessineGroupe(g)
            If PrntPagePleine Then PrntPageSuivante(g)
        Loop
        If My.Forms.RapportForm.mDetailFrm.ChkImprimerCanaux.Checked Then
            Do While PrntNoCh < PrntChInfosCount
                PrntDessineCanal(g)
                If PrntPagePleine Then PrntPageSuivante(g)
            Loop
        End If
        ' The scratch document's PageCount is the total. The real document, page and cursor then
        ' come back, and every index and the flag are reset so the real run starts at the
        ' beginning.
        PrntCompterPages = PdfChart.PageCount
        PdfChart = doc
        PdfPage = page
        PrntNextLineYPos = y
        PrntNoPage = 1
        PrntNoGrp = 0
        PrntNoSect = 0
        PrntNoApp = 0
        PrntNoCh = 0
        PrntPagePleine = False
    End Function

    ''' <summary>A full page: the next page, as OnSavePDF_Execute makes it, with its header.</summary>
    Private Sub PrntPageSuivante(ByRef Gfx As XGraphics)
        PrntNouvellePage(Gfx)
        PrntPagePleine = False
        If RapportParams.Courant.EnTeteComplet Then
            PrntDessineEnTete(Gfx)
        Else
            PrntDessineEnTeteReduit(Gfx)
        End If
    End Sub

    ''' <summary>Ends the page with its footer and goes on at the top of a new page of the same size.</summary>
    Private Sub PrntNouvellePage(ByRef Gfx As XGraphics)
        Dim f As New XFont("", 8.5, XFontStyle.Regular)
        Dim szText As String = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
        ' Footer: the page number, text 1171 of the current language and the total, centered in
        ' the usable width.
        Gfx.DrawString(szText, f, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - Gfx.MeasureString(szText, f).Width) / 2, PrntPageBasY - 2, XStringFormats.TopLeft)
        Dim p As PdfPage = PdfChart.AddPage()
        p.Width = PdfPage.Width
        p.Height = PdfPage.Height
        PdfPage = p
        Gfx = XGraphics.FromPdfPage(p)
        PrntNoPage += 1
        ' The new page starts at the top margin and counts as holding no line yet.
        PrntNextLineYPos = PrntMargeHaut
        PrntLignesPage = 0
    End Sub

    ''' <summary>Full header: the header-infos box at the cursor, across the usable width.</summary>
    Private Sub PrntDessineEnTete(ByRef Gfx As XGraphics)
        ' AddHeaderInfos works from the shared dbl_PosX, dbl_PosY and i_WidthZone; its final
        ' dbl_PosY becomes the cursor below the header. Header lines are not counted, so the first
        ' body line of a page is always drawn.
        dbl_PosX = PrntPageGaucheX
        dbl_PosY = PrntNextLineYPos
        i_WidthZone = PrntLargeurUtile
        AddHeaderInfos(Gfx)
        PrntNextLineYPos = dbl_PosY
        PrntLignesPage = 0
    End Sub

    ''' <summary>Reduced header of the next pages: the report title and event on one underlined line.</summary>
    Private Sub PrntDessineEnTeteReduit(ByVal Gfx As XGraphics)
        Dim f As New XFont("Arial", 9.5, XFontStyle.Bold)
        Dim s As String = ReportConfig.Current.Title
        ' Title and event are joined by " - " when both are set: title A and event B give "A - B",
        ' and only an event gives "B".
        If Len(RapportEvent) > 0 Then s = If(Len(s) > 0, s & " - ", "") & RapportEvent
        Gfx.DrawString(TruncateText(s, Gfx, f, PrntLargeurUtile), f, XBrushes.Black, PrntPageGaucheX, PrntNextLineYPos, XStringFormats.TopLeft)
        ' 14 points for the text, then a rule and 8 more points, 22 points in all.
        PrntNextLineYPos += 14
        Gfx.DrawLine(XPens.DarkGray, PrntPageGaucheX, PrntNextLineYPos, PrntPageDroiteX, PrntNextLineYPos)
        PrntNextLineYPos += 8
        PrntLignesPage = 0
    End Sub

    ''' <summary>Detail block of page 1: how many groups, sections and devices the report prints.</summary>
    Private Sub PrntDessineDetail(ByVal Gfx As XGraphics)
        ' Devices counted are all the devices of the sections that pass the same
        ' in-service-and-selected test.
        Dim nSect As Integer
        Dim nApp As Integer
        For Each g As EzRFGrpData In PrntGrpList
            For Each s As EzRFSectData In g.mSections
                If Not s.HorsFonction And s.SectRapportPrintSelect Then
                    nSect += 1
                    nApp += s.mAppareils.Count
                End If
            Next
        Next
        PrntLigne(Gfx, "Groups: " & PrntGrpList.Count & "   Sections: " & nSect & "   Devices: " & nApp, New XFont("Arial", 9.5, XFontStyle.Regular), 0, 13)
        ' 6 points of space after the detail line.
        PrntNextLineYPos += 6
    End Sub

    ''' <summary>
    ''' Group PrntNoGrp from where it stopped: its title, then its printed sections (in service and
    ''' selected) from PrntNoSect, each with its devices from PrntNoApp. The titles are repeated at
    ''' the top of a page the group goes on to. It either ends the group or leaves a full page.
    ''' </summary>
    Private Sub PrntDessineGroupe(ByVal Gfx As XGraphics)
        Dim grp As EzRFGrpData = PrntGrpList(PrntNoGrp)
        Dim sect As EzRFSectData
        Dim app As EzRFAppData
        PrntSectList.Clear()
        ' Refilled on every call, resumes included, so PrntNoSect indexes the same filtered list
        ' each time.
        PrntSectList.AddRange(grp.mSections.Where(Function(s) Not s.HorsFonction And s.SectRapportPrintSelect))
        ' The group title is drawn on every call, so a group continued on a new page repeats it. A
        ' suite of 28 keeps room for a section line (15) and a device line (13) under the title,
        ' so the title is not left alone at the page bottom.
        If Not PrntLigne(Gfx, grp.Title, New XFont("Arial", 12, XFontStyle.Bold), 0, 18, 28) Then Exit Sub
        Do While PrntNoSect < PrntSectList.Count
            sect = PrntSectList(PrntNoSect)
            ' The number is the section's place among all sections of the group, so skipped ones
            ' leave gaps: if the first is out of service, the second prints as "2.". A suite of 13
            ' is asked only while devices remain from PrntNoApp.
            If Not PrntLigne(Gfx, (grp.mSections.IndexOf(sect) + 1) & ". " & sect.Title, New XFont("Arial", 10, XFontStyle.Bold), 12, 15, If(sect.mAppareils.Count > PrntNoApp, 13, 0)) Then Exit Sub
            PrntAppList.Clear()
            PrntAppList.AddRange(sect.mAppareils)
            ' On resume PrntNoApp starts at the device that did not fit.
            Do While PrntNoApp < PrntAppList.Count
                app = PrntAppList(PrntNoApp)
                If Not PrntLigne(Gfx, app.Title & "   " & app.Fréquence.ToString("0.000"), New XFont("Arial", 9.5, XFontStyle.Regular), 24, 13) Then Exit Sub
                PrntNoApp += 1
            Loop
            ' Once the section is done, the device index goes back to 0 for the next section.
            PrntNoApp = 0
            PrntNoSect += 1
        Loop
        ' Once the group is done, it adds a 6-point gap, resets the section index and moves to the
        ' next group.
        PrntNextLineYPos += 6
        PrntNoSect = 0
        PrntNoGrp += 1
    End Sub

    ''' <summary>Channel line PrntNoCh, under a heading before the first channel.</summary>
    Private Sub PrntDessineCanal(ByVal Gfx As XGraphics)
        Dim c As CanalTV_Item = PrntCanaux(PrntNoCh)
        ' The heading is tried only while PrntNoCh is 0. If it fits but the first channel does
        ' not, the next page draws the heading again because the index has not moved; a suite of
        ' 13 keeps room for one channel line.
        If PrntNoCh = 0 AndAlso Not PrntLigne(Gfx, "TV channels (" & My.Settings.StandardVideo.ToString & ")", New XFont("Arial", 10, XFontStyle.Bold), 0, 15, 13) Then Exit Sub
        ' The index moves on only when the line was drawn.
        If PrntLigne(Gfx, "Channel " & c.Canal & If(c.Name <> "", "   " & c.Name, ""), New XFont("Arial", 9.5, XFontStyle.Regular), 12, 13) Then PrntNoCh += 1
    End Sub

    ''' <summary>
    ''' One line of text at the cursor, indented by retrait and cut to the usable width; the cursor
    ''' goes down by hauteur. A line that does not fit above the footer, with the suite points of
    ''' the lines it heads, is left for the next page (PrntPagePleine, False returned), unless the
    ''' page holds no line yet.
    ''' </summary>
    Private Function PrntLigne(ByVal Gfx As XGraphics, ByVal s As String, ByVal f As XFont, ByVal retrait As Double, ByVal hauteur As Double, Optional ByVal suite As Double = 0) As Boolean
        ' On A4 portrait the limit is 770 - 4 = 766, so a group title at cursor 725 needs 725 + 18
        ' + 28 = 771 and goes to the next page. On a page with no line yet the line is drawn
        ' anyway, so every call makes progress and the loops end.
        If PrntNextLineYPos + hauteur + suite > PrntPageBasY - 4 And PrntLignesPage > 0 Then
            PrntPagePleine = True
            Return False
        End If
        ' The text is cut to the usable width less the indent, then drawn from its top left at the
        ' cursor.
        Gfx.DrawString(TruncateText(s, Gfx, f, CInt(PrntLargeurUtile - retrait)), f, XBrushes.Black, PrntPageGaucheX + retrait, PrntNextLineYPos, XStringFormats.TopLeft)
        PrntNextLineYPos += hauteur
        PrntLignesPage += 1
        Return True
    End Function

End Class

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports VB = Microsoft.VisualBasic

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class GlobalForm
    Inherits System.Windows.Forms.Form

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
    Private PrntNbTotalPages As Integer

    Public RapportMaxNbFréq As Integer
    Private Const PrntNextLineFactor As Double = 0.72
    Private PrntPageLargeur As Integer
    Private PrntPageHauteur As Integer

    Private PrntPageGaucheX As Double
    Private PrntPageDroiteX As Double
    Private PrntPageBasY As Double
    Private PrntDebutY As Double
    Private PrntChartePosX As Double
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
    Public PrntNoGrp As Integer
    Public PrntNoSect As Integer
    Public PrntNoApp As Integer
    Public PrntNoFréq As Integer
    Public PrntNoCh As Integer
    Private PrntMargeGauche As Integer
    Private PrntMargeHaut As Integer
    Private PrntLargeurUtile As Integer
    Private PrntHauteurUtile As Integer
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

        PrntNoPage = 1
        PrntNoGrp = 0
        PrntNoSect = 0
        PrntNoApp = 0
        PrntNoFréq = 0
        PrntNoCh = 0
        Dim Page As PageRapport = PageRapport.De(PrintDocument1)

        MargeGauche = Page.Margins.Left
        MargeDroite = Page.Margins.Right
        MargeHaut = Page.Margins.Top
        MargeBas = Page.Margins.Bottom
        ' Printer margins and paper sizes are in hundredths of an inch, and PDF points are 1/72
        ' inch, so multiplying by 0.72 converts them (100 hundredths = 72 points).
        PrntPageGaucheX = MargeGauche * PrntNextLineFactor
        MargesLargeur = MargeGauche + MargeDroite
        MargesHauteur = MargeHaut + MargeBas

        ' PaperSize is always given in portrait orientation, so landscape swaps width and height
        ' here. Landscape pages are shorter, which is why they allow fewer frequencies (28 rather
        ' than 40).
        If Page.Landscape Then
            LargeurUtile = Page.PaperSize.Height - MargesHauteur
            HauteurUtile = Page.PaperSize.Width - MargesLargeur
            LargeurPage = CInt(Page.PaperSize.Height * PrntNextLineFactor)
            HauteurPage = CInt(Page.PaperSize.Width * PrntNextLineFactor)
            RapportMaxNbFréq = 28
        Else
            LargeurUtile = Page.PaperSize.Width - MargesLargeur
            HauteurUtile = Page.PaperSize.Height - MargesHauteur
            ' A4 portrait is 827 x 1169 hundredths, which rounds to a 595 x 842 point page.
            LargeurPage = CInt(Page.PaperSize.Width * PrntNextLineFactor)
            HauteurPage = CInt(Page.PaperSize.Height * PrntNextLineFactor)
            RapportMaxNbFréq = 40
        End If

        PrntChartePosX = MargeGauche * PrntNextLineFactor
        PrntNextLineYPos = MargeHaut * PrntNextLineFactor
        PrntPageDroiteX = LargeurPage - MargeDroite * PrntNextLineFactor
        PrntPageBasY = HauteurPage - MargeBas * PrntNextLineFactor
        PrntMargeGauche = CInt(MargeGauche * PrntNextLineFactor)
        PrntMargeHaut = CInt(MargeHaut * PrntNextLineFactor)
        PrntLargeurUtile = CInt(LargeurUtile * PrntNextLineFactor)
        PrntHauteurUtile = CInt(HauteurUtile * PrntNextLineFactor)
        PrntPageLargeur = PrntLargeurUtile
        PrntPageHauteur = PrntHauteurUtile
        ' The legend box height is 17.5% of the usable width, capped at 100 hundredths. For
        ' example, a usable width of 1000 gives 175, which is capped to 100 and becomes 72 points.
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
            ' The logo is clipped to the usable area and centred in it. For example, a usable
            ' width of 540, a drawn width of 300 and a left margin of 72 give X = 192.
            PrntLogoLargeurDessin = Math.Min(PrntLogoLargeur, PrntLargeurUtile)
            PrntLogoHauteurDessin = Math.Min(PrntLogoHauteur, PrntHauteurUtile)
            PrntLogoX = CInt((PrntLargeurUtile - PrntLogoLargeurDessin) / 2 + PrntMargeGauche)
            PrntLogoY = CInt((PrntHauteurUtile - PrntLogoHauteurDessin) / 2 + PrntMargeHaut)
            ' The drawn height is never larger than the scaled height, so the ratio is always 1 or
            ' more.
            PrntLogoRatio = PrntLogoHauteur / PrntLogoHauteurDessin
        End If

        ' Cleared first so that repeated reports do not accumulate entries from earlier runs.
        PrntGrpList.Clear()
        PrntSectList.Clear()
        PrntAppList.Clear()

        ' on ne garde que les groupes en fonction ayant au moins une section à imprimer
        For RptGrpLoopIndex = 0 To mEzRFData.mGroupes.Count - 1
            mGroupe = CType(mEzRFData.mGroupes(RptGrpLoopIndex), EzRFGrpData)
            If Not mGroupe.HorsFonction And mGroupe.GrpRapportPrintSelect Then
                NbSectSelect = 0
                For RptSectLoopIndex = 0 To mGroupe.mSections.Count - 1
                    mSection = CType(mGroupe.mSections(RptSectLoopIndex), EzRFSectData)
                    If Not mSection.HorsFonction And mSection.SectRapportPrintSelect Then
                        NbSectSelect += 1
                    End If
                Next
                ' A group whose sections are all out of service or unselected is left out, so no
                ' empty group heading is printed.
                If NbSectSelect > 0 Then
                    PrntGrpList.Add(mGroupe)
                End If
            End If
        Next

        PdfChart = New PdfDocument
        PdfChart.Info.CreationDate = Date.Now()
        ' These permissions leave printing allowed and turn off editing, extraction, annotations
        ' and form filling.
        PdfChart.SecuritySettings.PermitPrint = True
        PdfChart.SecuritySettings.PermitModifyDocument = False
        PdfChart.SecuritySettings.PermitExtractContent = False
        PdfChart.SecuritySettings.PermitAnnotations = False
        PdfChart.SecuritySettings.PermitAssembleDocument = False
        PdfChart.SecuritySettings.PermitFormsFill = False
        PdfChart.SecuritySettings.PermitFullQualityPrint = True
        PdfChart.SecuritySettings.PermitAccessibilityExtractContent = False

        PdfPage = PdfChart.AddPage()
        PdfPage.Height = HauteurPage
        PdfPage.Width = LargeurPage
        Gfx = XGraphics.FromPdfPage(PdfPage)
        PrntDessinePremierePage(Gfx)
        PrntFormat = New XStringFormat()
        szText = ""
        RapportTitleMagnifiyFont = New XFont("", 8.5, XFontStyle.Regular)
        PrntFormat.LineAlignment = XLineAlignment.Near
        PrntDessineEnTete(Gfx)
        If My.Forms.RapportForm.mDetailFrm.ChkImprimerDetail.Checked Then
            PrntDessineDetail(Gfx)
        End If
        ' Records where content begins on the first page, after the header and the optional detail
        ' block.
        PrntDebutY = PrntNextLineYPos

        ' impression des groupes
        Do While PrntNoGrp < PrntGrpList.Count
            PrntDessineGroupe(Gfx)
            If PrntPagePleine Then
                ' The footer must be drawn before AddPage, because Gfx is then replaced by the
                ' graphics of the new page.
                szText = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
                TitreSize = Gfx.MeasureString(szText, RapportTitleMagnifiyFont)
                Gfx.DrawString(szText, RapportTitleMagnifiyFont, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - TitreSize.Width) / 2, PrntPageBasY - 2, PrntFormat)
                PdfPage = PdfChart.AddPage()
                PdfPage.Height = HauteurPage
                PdfPage.Width = LargeurPage
                Gfx = XGraphics.FromPdfPage(PdfPage)
                PrntNoPage += 1
                PrntPagePleine = False
                ' Continuation pages start at the top margin, and they get either the full header
                ' or the reduced one depending on the report settings.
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

        ' The last page always gets its footer, even when it holds only a header.
        szText = "" & PrntNoPage & Langues.Courante.Texte(1171, "") & PrntNbTotalPages
        TitreSize = Gfx.MeasureString(szText, RapportTitleMagnifiyFont)
        Gfx.DrawString(szText, RapportTitleMagnifiyFont, XBrushes.Black, PrntPageGaucheX + (PrntPageLargeur - TitreSize.Width) / 2, PrntPageBasY - 2, PrntFormat)

        PdfChart.Save(Filename)

        ' The list window is refreshed only when it is open, so it shows the newly saved file.
        If My.Forms.FichiersPdfForm.Visible Then
            My.Forms.FichiersPdfForm.RafraichirListe(Nothing, Nothing)
        End If

        ' Opens the file in the default PDF viewer. Failures are ignored because the file has
        ' already been saved.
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

    Private Sub PrntDessinePremierePage(ByVal Gfx As XGraphics)
        PrntNbTotalPages = 1
    End Sub

    Private Sub PrntDessineEnTete(ByVal Gfx As XGraphics)
    End Sub

    Private Sub PrntDessineEnTeteReduit(ByVal Gfx As XGraphics)
    End Sub

    Private Sub PrntDessineDetail(ByVal Gfx As XGraphics)
    End Sub

    Private Sub PrntDessineGroupe(ByVal Gfx As XGraphics)
        PrntNoGrp += 1
    End Sub

    Private Sub PrntDessineCanal(ByVal Gfx As XGraphics)
        PrntNoCh += 1
    End Sub

End Class

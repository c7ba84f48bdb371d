''' <summary>
''' Holds a block of styled text as a list of sections, each holding lines made of word runs
''' (SuiteMots) that each carry their own StyleTxt. Callers build the content with AddSection,
''' AddLigneText and AddSuite, then call MeasureZoneTexte, which lays out every run by writing its
''' PosMotX, Width, Height and StartY and each line's Width, Height and CellDescent. DrawZoneTexte
''' reads those stored offsets, so measuring must come before drawing. A separate read cursor
''' (ReadSectPos plus per-section and per-line positions) walks the runs one at a time, starting
''' from StartReadSuiteMots.
''' </summary>
Public Class ZoneTexte

#Region "Composition"

    ''' <summary>
    ''' The constructor and ClearSuiteMots both leave at least one section here, which is what lets
    ''' the AddSuite overloads index Count - 1 without checking for an empty list.
    ''' </summary>
    Public mSections As List(Of SectionTxt)
    Public mStyle As StyleTxt

    ''' <summary>
    ''' Zone-level offsets added by DrawZoneTexte for left and right alignment; MeasureZoneTexte
    ''' does not include them in the size it returns.
    ''' </summary>
    Public StartX As Int32
    Public StartY As Int32

    ''' <summary>
    ''' Index of the section the read cursor is on; ReadSuiteMots only ever moves it forward, and
    ''' StartReadSuiteMots sets it back to 0.
    ''' </summary>
    Public ReadSectPos As Integer
    Public TxtWidth As Integer, TxtHeight As Integer


    Public Sub New()

        mSections = New List(Of SectionTxt)
        mStyle = New StyleTxt
        ReadSectPos = 0
        mSections.Add(New SectionTxt(Me)) 'Une zone de texte a toujours une section
    End Sub

    Public Function AddSection() As SectionTxt
        Dim Sect As New SectionTxt(Me)
        mSections.Add(Sect)
        Return Sect
    End Function

    Public Function AddSection(ByVal Styl As StyleTxt) As SectionTxt
        Dim Sect As New SectionTxt(Me, Styl)
        mSections.Add(Sect)
        Return Sect
    End Function

    Public Function AddLigneText(ByVal Txt As String, Optional ByVal NoSect As Int32 = Nothing) As LigneTxt
        Dim uneSection As SectionTxt
        uneSection = mSections(NoSect)
        Return uneSection.AddLigneText(Txt)
    End Function

    Public Function AddLigneText(ByVal Txt As String, ByVal Styl As StyleTxt, Optional ByVal NoSect As Int32 = Nothing) As LigneTxt
        Dim uneSection As SectionTxt
        uneSection = mSections(NoSect)
        Return uneSection.AddLigneText(Txt, Styl)
    End Function

    ''' <summary>
    ''' Unlike AddLigneText, the AddSuite overloads always target the last section, so a run added
    ''' right after AddSection lands in that new section.
    ''' </summary>
    Public Function AddSuite() As SuiteMots
        Dim uneSection As SectionTxt
        uneSection = mSections(mSections.Count - 1)
        Return uneSection.AddSuite
    End Function

    Public Function AddSuite(ByVal Mot As String) As SuiteMots
        Dim uneSection As SectionTxt
        uneSection = mSections(mSections.Count - 1)
        Return uneSection.AddSuite(Mot)
    End Function

    Public Function AddSuite(ByVal Mot As String, ByVal Styl As StyleTxt) As SuiteMots
        Dim uneSection As SectionTxt
        uneSection = mSections(mSections.Count - 1)
        Return uneSection.AddSuite(Mot, Styl)
    End Function

    ''' <summary>
    ''' Clears every run list and line list before dropping the sections, then puts back one empty
    ''' section so the zone still satisfies the at-least-one-section rule.
    ''' </summary>
    Public Sub ClearSuiteMots()

        Dim uneSect As SectionTxt
        Dim uneLgn As LigneTxt


        For SectionPos As Integer = 0 To mSections.Count - 1
            uneSect = mSections(SectionPos)
            For LignePos As Integer = 0 To uneSect.mLignes.Count - 1
                uneLgn = uneSect.mLignes(LignePos)
                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    uneLgn.mSuite(SuitePos) = Nothing
                Next
                uneLgn.mSuite = Nothing
            Next
            uneSect.mLignes = Nothing
        Next

        mSections = Nothing 'on perd tout

        mSections = New List(Of SectionTxt)
        mSections.Add(New SectionTxt(Me))

    End Sub

    ''' <summary>
    ''' Resets the zone, section and line cursors so a full pass restarts at the first run, then
    ''' returns that first run, or Nothing if the zone holds no runs.
    ''' </summary>
    Public Function StartReadSuiteMots() As SuiteMots
        Dim uneSect As SectionTxt
        Dim uneLgn As LigneTxt


        ReadSectPos = 0

        For SectionPos As Integer = 0 To mSections.Count - 1
            uneSect = mSections(SectionPos)


            uneSect.ReadLgnPos = 0

            For LignePos As Integer = 0 To uneSect.mLignes.Count - 1
                uneLgn = uneSect.mLignes(LignePos)

                uneLgn.ReadSuitePos = 0

            Next LignePos

        Next SectionPos

        Return ReadSuiteMots()

    End Function

    'Retourne la suite de mots suivante à afficher
    Public Function ReadSuiteMots() As SuiteMots

        Dim uneSect As SectionTxt
        Dim Suite As SuiteMots

        ' Once ReadSectPos has passed the last section, every further call returns Nothing until
        ' StartReadSuiteMots resets it.
        If ReadSectPos < mSections.Count Then
            uneSect = mSections(ReadSectPos)
            Suite = uneSect.ReadSuiteMots
            ' While the current section yields nothing, reading moves on to the following section.
            While IsNothing(Suite)
                'si rien trouvé, on prend la section suivante
                If ReadSectPos + 1 < mSections.Count Then
                    ReadSectPos = ReadSectPos + 1
                    uneSect = mSections(ReadSectPos)
                    Suite = uneSect.ReadSuiteMots
                Else
                    Return Nothing 'tout a été lu
                End If
            End While

            Return Suite
        Else
            Return Nothing
        End If

    End Function

    'Retourne la taille necessaire pour afficher
    Public Function MeasureZoneTexte(ByVal g As Graphics) As System.Drawing.SizeF

        Dim uneSect As SectionTxt
        Dim uneLgn As LigneTxt
        Dim unesuiteMot As SuiteMots
        Dim uneSt As StyleTxt
        Dim FinSuiteX As Int32
        Dim Dscnt As Int32
        Dim EmHg As Int32
        Dim HauteurSect As Int32
        Dim EchelleEm As Single

        Dim uneSize As SizeF
        Dim SizeText As New SizeF(0, 0)

        ' Uses the same rendering hint as DrawZoneTexte, so widths from MeasureString agree with
        ' the drawn text.
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

        ' Sections are not stacked: each one's height is its StartY plus the sum of its lines, and
        ' the result keeps only the largest, so sections are laid out from their own StartY.
        For SectionPos As Integer = 0 To mSections.Count - 1
            uneSect = mSections(SectionPos)
            HauteurSect = 0
            For LignePos As Integer = 0 To uneSect.mLignes.Count - 1

                uneLgn = uneSect.mLignes(LignePos)
                'Pour la hauteur,il faut prendre la hauteur ligne et font
                'Calculer le Max, par rapport à l'ENTIER Hauteur Suites Mots ligne

                uneLgn.Width = 0
                uneLgn.Height = uneLgn.Interligne
                FinSuiteX = 0

                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    unesuiteMot = uneLgn.mSuite(SuitePos)
                    uneSt = unesuiteMot.GetStyleText

                    ' A run starts at its own StartX unless the previous run already ends past it;
                    ' for example, with the previous run ending at 40, StartX 0 gives PosMotX 40,
                    ' while StartX 100 gives 100.
                    unesuiteMot.PosMotX = Math.Max(FinSuiteX, unesuiteMot.StartX)

                    uneSize = g.MeasureString(unesuiteMot.Mots, uneSt.TextFont)
                    unesuiteMot.Width = CInt(uneSize.Width)
                    unesuiteMot.Height = CInt(uneSize.Height)

                    ' Line width grows by each run or reaches the run's StartX plus its width,
                    ' whichever is larger; for example, runs of width 40 at StartX 0 and width 30
                    ' at StartX 100 give max(40+30, 100+30) = 130.
                    uneLgn.Width = CInt(Math.Max(uneLgn.Width + uneSize.Width, unesuiteMot.StartX + uneSize.Width))
                    uneLgn.Height = CInt(Math.Max(uneLgn.Height, Math.Max(uneLgn.Interligne, uneSize.Height)))

                    'Calculer ascent , descent
                    EmHg = uneSt.TextFont.FontFamily.GetEmHeight(CType(uneSt.GetFontStyle, FontStyle))
                    ' Scales design units to the font's size; for example, size 12, em height 2048
                    ' and cell descent 434 give 12/2048*434 ≈ 2.54, which rounds to a descent of
                    ' 3.
                    EchelleEm = uneSt.TextFont.Size / EmHg
                    Dscnt = CInt(uneSt.TextFont.FontFamily.GetCellDescent(CType(uneSt.GetFontStyle, FontStyle)) * EchelleEm)
                    ' CellDescent only grows here and is never reset, so the line keeps the
                    ' largest descent it has seen.
                    uneLgn.CellDescent = Math.Max(uneLgn.CellDescent, Dscnt)

                    FinSuiteX = CInt(unesuiteMot.PosMotX + uneSize.Width)

                Next SuitePos

                'Ecart = Hauteur cellule ligne - hauteur du Mot de suite mots de la ligne
                'Calcul propre pour chaque ligne donc, et chaque zone text ne se calibrera pas de la même façon
                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    unesuiteMot = uneLgn.mSuite(SuitePos)
                    If unesuiteMot.Height < uneLgn.Height Then
                        unesuiteMot.StartY = uneLgn.Height - uneLgn.CellDescent - unesuiteMot.Height
                    End If
                Next SuitePos

                ' The line's own StartY is added to the section height as extra spacing after the
                ' line.
                HauteurSect = HauteurSect + (uneLgn.Height + uneLgn.StartY)

                SizeText.Width = Math.Max(SizeText.Width, uneSect.StartX + uneLgn.Width)

            Next LignePos

            SizeText.Height = Math.Max(SizeText.Height, uneSect.StartY + HauteurSect)

        Next SectionPos

        Return SizeText


    End Function

    'rect = limite d'affichage
    Public Function MeasureZoneTexte(ByVal g As Graphics, ByVal rect As Rectangle) As SizeF

        Dim uneSect As SectionTxt
        Dim uneLgn As LigneTxt
        Dim unesuiteMot As SuiteMots
        Dim uneSt As StyleTxt
        Dim FinSuiteX As Int32
        Dim Dscnt As Int32
        Dim EmHg As Int32
        Dim HauteurSect As Int32
        Dim EchelleEm As Single

        Dim uneSize As SizeF
        Dim SizeText As New SizeF

        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

        For SectionPos As Integer = 0 To mSections.Count - 1
            uneSect = mSections(SectionPos)
            HauteurSect = 0
            For LignePos As Integer = 0 To uneSect.mLignes.Count - 1
                uneLgn = uneSect.mLignes(LignePos)

                'Pour la hauteur,il faut prendre la hauteur ligne et font

                'Calculer le Max, par rapport à l'ENTIER Hauteur Suites Mots ligne

                uneLgn.Width = 0
                uneLgn.Height = uneLgn.Interligne
                FinSuiteX = 0

                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    unesuiteMot = uneLgn.mSuite(SuitePos)
                    uneSt = unesuiteMot.GetStyleText

                    unesuiteMot.PosMotX = Math.Max(FinSuiteX, unesuiteMot.StartX)

                    uneSize = g.MeasureString(unesuiteMot.Mots, uneSt.TextFont)
                    unesuiteMot.Width = CInt(uneSize.Width)
                    unesuiteMot.Height = CInt(uneSize.Height)

                    uneLgn.Width = CInt(Math.Max(uneLgn.Width + uneSize.Width, unesuiteMot.StartX + uneSize.Width))
                    uneLgn.Height = CInt(Math.Max(uneLgn.Height, Math.Max(uneLgn.Interligne, uneSize.Height)))

                    'Calculer ascent , descent
                    EmHg = uneSt.TextFont.FontFamily.GetEmHeight(CType(uneSt.GetFontStyle, FontStyle))
                    EchelleEm = uneSt.TextFont.Size / EmHg
                    Dscnt = CInt(uneSt.TextFont.FontFamily.GetCellDescent(CType(uneSt.GetFontStyle, FontStyle)) * EchelleEm)
                    uneLgn.CellDescent = Math.Max(uneLgn.CellDescent, Dscnt)

                    FinSuiteX = CInt(unesuiteMot.PosMotX + uneSize.Width)

                Next SuitePos

                'Ecart = Hauteur cellule ligne - hauteur du Mot de suite mots de la ligne
                'Calcul propre pour chaque ligne donc, et chaque zone text ne se calibrera pas de la même façon
                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    unesuiteMot = uneLgn.mSuite(SuitePos)
                    If unesuiteMot.Height < uneLgn.Height Then
                        unesuiteMot.StartY = uneLgn.Height - uneLgn.CellDescent - unesuiteMot.Height
                    End If
                Next SuitePos

                HauteurSect = HauteurSect + (uneLgn.Height + uneLgn.StartY)

                SizeText.Width = Math.Max(SizeText.Width, uneSect.StartX + uneLgn.Width)

            Next LignePos

            SizeText.Height = Math.Max(SizeText.Height, uneSect.StartY + HauteurSect)

        Next SectionPos

        If Not IsNothing(rect) Then
            SizeText.Width = Math.Min(SizeText.Width, rect.Width)
            SizeText.Height = Math.Min(SizeText.Height, rect.Height)
        End If

        Return SizeText


    End Function

    'Dessin dans rect, avec clip region
    Public Sub DrawZoneTexte(ByVal g As Graphics, ByVal rect As Rectangle)

        Dim uneSect As SectionTxt
        Dim uneLgn As LigneTxt
        Dim unesuiteMot As SuiteMots
        Dim uneSt As StyleTxt
        Dim oldClip As Region

        Dim uneSize As SizeF

        Dim YsectMem As Integer


        Dim YAffichg As Int32
        Dim XAffichg As Int32

        oldClip = Nothing

        ' Saves the current clip so it can be put back once drawing inside rect is done.
        If Not g.IsClipEmpty Then
            oldClip = g.Clip
        End If
        ' Intersect keeps any clip the caller already set, so text is cut by both that clip and
        ' rect.
        g.SetClip(rect, System.Drawing.Drawing2D.CombineMode.Intersect)
        g.TextContrast = 0
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

        For SectionPos As Integer = 0 To mSections.Count - 1
            uneSect = mSections(SectionPos)
            ' Vertical accumulation restarts for every section, so each section draws from its own
            ' StartY rather than below the previous section.
            YsectMem = 0
            For LignePos As Integer = 0 To uneSect.mLignes.Count - 1

                uneLgn = uneSect.mLignes(LignePos)
                ' Line height is rebuilt from Interligne and the run heights measured here, and
                ' this height drives the vertical step to the next line.
                uneLgn.Height = uneLgn.Interligne

                For SuitePos As Integer = 0 To uneLgn.mSuite.Count - 1
                    unesuiteMot = uneLgn.mSuite(SuitePos)
                    uneSt = unesuiteMot.GetStyleText

                    ' Left alignment places the run from rect.Left plus the zone, section, line
                    ' and run offsets, all measured rightward.
                    If uneSt.Align = StringAlignment.Near Then
                        XAffichg = rect.Left + StartX + uneSect.StartX + uneLgn.StartX + unesuiteMot.PosMotX
                    ElseIf uneSt.Align = StringAlignment.Center Then
                        ' Centre alignment centres the measured line width inside rect and does
                        ' not add the zone's StartX.
                        XAffichg = CInt(rect.Left + uneSect.StartX + uneLgn.StartX + (rect.Width - uneLgn.Width - 4) / 2 + unesuiteMot.PosMotX)
                    Else
                        ' Right alignment subtracts the offsets and line width from rect's right
                        ' edge, so the line ends at that edge minus the offsets, and PosMotX then
                        ' spreads the runs rightward from there.
                        XAffichg = rect.Left + rect.Width - (StartX + uneSect.StartX + uneLgn.StartX + uneLgn.Width) + unesuiteMot.PosMotX
                    End If
                    ' StartY from MeasureZoneTexte gives the baseline drop, and YsectMem gives the
                    ' height of the lines already drawn in this section.
                    YAffichg = rect.Top + StartY + uneSect.StartY + uneLgn.StartY + unesuiteMot.StartY + YsectMem


                    uneSize = g.MeasureString(unesuiteMot.Mots, uneSt.TextFont)
                    uneLgn.Height = CInt(Math.Max(uneLgn.Height, uneSize.Height))

                    'Dessin avec offset
                    ' PosMotX and StartY come from MeasureZoneTexte, so a measure call must run
                    ' before drawing or runs land at stale or zero offsets.
                    Using Pinceau As New SolidBrush(uneSt.TextColor)
                        g.DrawString(unesuiteMot.Mots, uneSt.TextFont, Pinceau, XAffichg, YAffichg)
                    End Using

                Next SuitePos


                ' Moves the next line down by this line's height; unlike MeasureZoneTexte, the
                ' line's StartY is not added to this running total.
                YsectMem = YsectMem + uneLgn.Height

            Next LignePos

        Next SectionPos

        ' The saved region is put back with Replace, which undoes the intersection with rect, then
        ' it is disposed because g.Clip handed over its own Region.
        If Not IsNothing(oldClip) Then
            g.SetClip(oldClip, System.Drawing.Drawing2D.CombineMode.Replace)
            oldClip.Dispose()
        End If
    End Sub

#End Region

End Class

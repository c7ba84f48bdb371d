''' <summary>
''' Produces report PDFs through the document's report dialog and checks the text extracted from
''' them. Each test instance shows a document and resets the shared report settings in the
''' constructor; Dispose closes the document and deletes the PDF. Groupes builds groups through the
''' add-group command and fills in titles and devices. Rapport opens the dialog from the menu, lets
''' a delayed closure fill it and save it, then extracts the text with the external pdftotext tool.
''' Pied reads a page's footer line, and the form-feed split lets a test read the footers page by
''' page.
''' </summary>
Public Class RapportPdfTests
    Implements IDisposable

    ''' <summary>
    ''' The name carries the process id, and every report in one test reuses this file.
    ''' </summary>
    Private ReadOnly Fichier As String = IO.Path.Combine(IO.Path.GetTempPath(), "RapportPdfTests" & Process.GetCurrentProcess().Id & ".pdf")
    Private ReadOnly Doc As New EazyRFDoc

    Public Sub New()
        ' These settings are shared, so each instance resets them, including HideEmptyFields,
        ' which one test turns on.
        ReportConfig.Current.HideEmptyFields = False
        ReportConfig.Current.Title = "Festival report"
        RapportParams.Courant.EnTeteComplet = False
        Doc.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Doc.Dispose()
        IO.File.Delete(Fichier)
    End Sub

    ''' <summary>Groups added by the document's command, each with its section and nbApp devices.</summary>
    Private Function Groupes(ByVal nb As Integer, ByVal nbApp As Integer) As List(Of EzRFGrpData)
        For i As Integer = 1 To nb
            Doc.AjouterGroupeMenuItem.PerformClick()
            ' Group i is at index i − 1, which holds only if the document starts with no groups.
            Dim g As EzRFGrpData = Doc.mGlobalForm.mEzRFData.mGroupes(i - 1)
            g.Title = "Group " & i
            g.mSections(0).Title = "Stage " & i
            For j As Integer = 1 To nbApp
                ' The frequency is 500 + j, so device 2 gets 502, printed as "502.000".
                g.mSections(0).mAppareils.Add(New EzRFAppData With {.Title = "Mic " & i & "-" & j, .Fréquence = 500 + j})
            Next
        Next
        Return Doc.mGlobalForm.mEzRFData.mGroupes
    End Function

    ''' <summary>The report dialog opened from the menu, filled by remplir, saved; the text of the PDF.</summary>
    Private Function Rapport(ByVal remplir As Action(Of RapportForm)) As String
        Dim erreur As Exception = Nothing
        ' The file is deleted first, so a failed save cannot leave an older report to be read.
        IO.File.Delete(Fichier)
        DelayStartSub.Start(Sub()
                                Dim r As RapportForm = Ouverte(Of RapportForm)()
                                Try
                                    ' Only the dialog's direct TextBox children are cleared,
                                    ' before remplir fills the ones the test needs.
                                    For Each t As TextBox In r.Controls.OfType(Of TextBox)()
                                        t.Text = ""
                                    Next
                                    remplir(r)
                                    r.EnregistrerPdf(Fichier)
                                Catch ex As Exception
                                    ' The error is caught inside the closure and rethrown after
                                    ' the dialog closes, so a save failure fails the test with its
                                    ' cause.
                                    erreur = ex
                                End Try
                                ' The dialog is closed even after an error, because otherwise
                                ' PerformClick would not return.
                                r.Close()
                            End Sub, 200)
        Doc.RapportMenuItem.PerformClick()
        If erreur IsNot Nothing Then Throw New Exception("report", erreur)
        Dim p As New Process
        ' -layout keeps the page layout and "-" sends the text to standard output; pdftotext must
        ' be on the PATH.
        p.StartInfo = New ProcessStartInfo("pdftotext", "-layout """ & Fichier & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        p.Start()
        ' The output is read to the end before WaitForExit, so a full pipe cannot stall the child
        ' process.
        Dim texte As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return texte
    End Function

    ''' <summary>The last line of a page's text: its footer.</summary>
    Private Shared Function Pied(ByVal page As String) As String
        ' TrimEnd runs first, so trailing blank lines and form feeds do not become the last line.
        Return page.TrimEnd().Split(ChrW(10)).Last().Trim()
    End Function

    Private Shared Sub Options(ByVal r As RapportForm, ByVal detail As Boolean, ByVal canaux As Boolean)
        r.mDetailFrm.ChkImprimerDetail.Checked = detail
        r.mDetailFrm.ChkImprimerCanaux.Checked = canaux
    End Sub

    <Fact>
    Public Sub SaveAsPdfPrintsTheHeaderTheGroupsInServiceAndTheFooter()
        ' The third of the three groups is taken out of service.
        Groupes(3, 2)(2).HorsFonction = True
        IO.File.Delete(Fichier)
        Doc.FichiersPdfMenuItem.PerformClick()
        Dim liste As FichiersPdfForm = Ouverte(Of FichiersPdfForm)()
        Dim texte As String = Rapport(Sub(r)
                                          Options(r, False, False)
                                          r.TxtClient.Text = "ACME Events"
                                          r.TxtVille.Text = "Lyon"
                                      End Sub)
        For Each attendu As String In {"Festival report", "Client", "ACME Events", "City", "Lyon", "Phone",
                                       "Group 1", "1. Stage 1", "Mic 1-2", "502.000", "Group 2", "Stage 2"}
            Assert.Contains(attendu, texte)
        Next
        ' The footer: page number and total, with the hidden separator empty.
        Assert.Equal("11", Pied(texte))
        Assert.DoesNotContain("Group 3", texte)
        ' "Groups:" is the summary line that only the detail box adds.
        Assert.DoesNotContain("Groups:", texte)
        ' Print only: the permissions hold in a protected file.
        Assert.Contains("/Encrypt", IO.File.ReadAllText(Fichier))
        ' The open list of PDF files shows the new file.
        Assert.Contains(IO.Path.GetFileName(Fichier), liste.FichiersListBox.Items.Cast(Of String)())
        liste.Dispose()
    End Sub

    <Fact>
    Public Sub OnlySelectedGroupsWithASelectedSectionInServiceArePrinted()
        ' Four groups are made, with one device each.
        Dim g As List(Of EzRFGrpData) = Groupes(4, 1)
        g(0).GrpRapportPrintSelect = False
        g(1).mSections(0).HorsFonction = True
        g(2).mSections.Add(New EzRFSectData With {.Title = "Backstage", .SectRapportPrintSelect = False})
        g(2).mSections.Add(New EzRFSectData With {.Title = "Foyer"})
        Dim texte As String = Rapport(Sub(r) Options(r, True, False))
        Assert.DoesNotContain("Group 1", texte)
        Assert.DoesNotContain("Group 2", texte)
        Assert.Contains("Group 3", texte)
        Assert.DoesNotContain("Backstage", texte)
        ' Foyer is third in group 3's section list, so it is numbered 3 even though Backstage is
        ' hidden.
        Assert.Contains("3. Foyer", texte)
        Assert.Contains("Group 4", texte)
        ' Groups 3 and 4 print, giving 2 groups. Stage 3, Foyer and Stage 4 give 3 sections. One
        ' device each in Stage 3 and Stage 4, with none in Foyer, gives 2 devices.
        Assert.Matches("Groups: 2 +Sections: 3 +Devices: 2", texte)
    End Sub

    <Fact>
    Public Sub ALongReportGoesOnOverPagesAndEveryFooterGivesTheTotal()
        ' Twelve groups of six devices fill more than one page.
        Groupes(12, 6)
        Dim texte As String = Rapport(Sub(r)
                                          Options(r, True, False)
                                          r.TxtEvent.Text = "Summer fest"
                                      End Sub)
        ' pdftotext ends each page with a form feed, and trimming the last one keeps an empty page
        ' out of the split.
        Dim pages As String() = texte.TrimEnd(ChrW(12)).Split(ChrW(12))
        Assert.True(pages.Length >= 2, texte)
        For i As Integer = 1 To pages.Length
            ' The footer of page i of n is i & "" & n, so page 2 of 3 gives "23".
            Assert.Equal(i & "" & pages.Length, Pied(pages(i - 1)))
        Next
        ' Reduced header on the next pages: the title and the event, no header box.
        Assert.Contains("Festival report - Summer fest", pages(1))
        Assert.DoesNotContain("Client", pages(1))
        For i As Integer = 1 To 12
            Assert.Contains("Mic " & i & "-6", texte)
        Next
    End Sub

    <Fact>
    Public Sub TheDetailAndChannelBoxesAddTheirBlocks()
        Groupes(1, 1)
        ' Index 19 of each standard's shared list is selected, and the report names it Channel 21.
        For Each c As CanalTV_Item In {CType(GlobalVariables.CanauxNTSC(19), CanalTV_Item), GlobalVariables.CanauxPALBG(19), GlobalVariables.CanauxPALI(19), GlobalVariables.CanauxSECAML(19)}
            c.Selected = True
        Next
        Try
            ' The same report is made twice: with the detail and channel boxes off, then with both
            ' on.
            Dim sans As String = Rapport(Sub(r) Options(r, False, False))
            Dim avec As String = Rapport(Sub(r) Options(r, True, True))
            Assert.DoesNotContain("Groups: 1", sans)
            Assert.DoesNotContain("Channel 21", sans)
            Assert.Matches("Groups: 1 +Sections: 1 +Devices: 1", avec)
            Assert.Contains("TV channels", avec)
            Assert.Contains("Channel 21", avec)
        Finally
            ' The shared lists are restored whatever the outcome.
            For Each c As CanalTV_Item In {CType(GlobalVariables.CanauxNTSC(19), CanalTV_Item), GlobalVariables.CanauxPALBG(19), GlobalVariables.CanauxPALI(19), GlobalVariables.CanauxSECAML(19)}
                c.Selected = False
            Next
        End Try
    End Sub

    <Fact>
    Public Sub EmptyFieldsAreHiddenOnlyWhenAskedAndLongValuesAreCut()
        Groupes(1, 1)
        ' This shared setting is set back to False by the next instance's constructor.
        ReportConfig.Current.HideEmptyFields = True
        Dim texte As String = Rapport(Sub(r)
                                          Options(r, False, False)
                                          ' The 300 x's push the client value past the cut, so
                                          ' "END" never appears.
                                          r.TxtClient.Text = "ACME " & New String("x"c, 300) & " END"
                                      End Sub)
        Assert.Contains("Client", texte)
        Assert.DoesNotContain("Phone", texte)
        Assert.DoesNotContain("City", texte)
        Assert.Contains("ACME xxx", texte)
        Assert.Contains("...", texte)
        Assert.DoesNotContain("END", texte)
    End Sub

End Class

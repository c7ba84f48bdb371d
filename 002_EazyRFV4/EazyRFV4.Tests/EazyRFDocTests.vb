<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These helpers are used by every test class; parallel runs are disabled for the assembly, so all
''' tests share one UI thread and the shared lists in turn.
''' </summary>
Public Module Pompe
    ''' <summary>Lets the UI run (timers, events) for ms milliseconds.</summary>
    Public Sub Pomper(ByVal ms As Integer)
        ' Date.Now resolution and the 5 ms sleeps make the wait approximate; an ms of 0 or less
        ' returns at once.
        Dim fin As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < fin
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Public Function Tous(ByVal c As Control) As IEnumerable(Of Control)
        ' Walks the tree depth-first, each control before its children; the result is enumerated
        ' lazily.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Tous(x)))
    End Function

    Public Function Ouverte(Of T As Form)() As T
        ' Returns Nothing when no form of type T is open, and callers dereference the result
        ' directly.
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function
End Module

Public Class EazyRFDocTests

    <Fact>
    Public Sub MainWindowOpensEveryScreen()
        Dim doc As New EazyRFDoc
        doc.Show()
        Pomper(50)
        Assert.True(doc.mGlobalForm.Visible, "global view")
        Assert.True(doc.mGlobalForm.PanelBandeaux.Visible, "bands panel")
        Assert.Same(doc.EditionMenuItem, doc.UndoMenuItem.OwnerItem)
        Assert.Same(doc.EditionMenuItem, doc.RedoMenuItem.OwnerItem)

        ' The modal dialogs are closed from a timer once they are up.
        Dim vu As Boolean = False
        DelayStartSub.Start(Sub()
                                Dim rapport As RapportForm = Ouverte(Of RapportForm)()
                                vu = rapport.mDetailFrm.ChkImprimerDetail.Visible And rapport.TxtClient.Visible
                                rapport.Close()
                            End Sub, 300)
        ' PerformClick stays in the modal dialog until the delayed closure closes it, so vu is set
        ' by the time the assert runs.
        doc.RapportMenuItem.PerformClick()
        Assert.True(vu, "report dialog")

        Dim options As OptionsForm = Nothing
        vu = False
        DelayStartSub.Start(Sub()
                                options = Ouverte(Of OptionsForm)()
                                vu = Tous(options).Any(Function(c) TypeOf c Is CanauxTV AndAlso c.Visible)
                                options.Close()
                            End Sub, 300)
        doc.OptionsMenuItem.PerformClick()
        ' options is assigned inside the closure and stays Nothing if the dialog never appeared.
        Assert.Same(doc.mGlobalForm, options.mGlobalForm)
        Assert.True(vu, "options dialog with the TV channel page")

        doc.FichiersPdfMenuItem.PerformClick()
        doc.MultiScenesMenuItem.PerformClick()
        doc.InterferencesMenuItem.PerformClick()
        doc.ChTVMenuItem.PerformClick()
        ' These windows are not modal, so a pump lets them finish showing before the asserts.
        Pomper(100)
        Assert.True(Ouverte(Of FichiersPdfForm)().FichiersListBox.Visible)
        Assert.True(Ouverte(Of MultiScenesForm)().InterfTabControl.Visible)
        Assert.True(Ouverte(Of InterférencesForm)().SousVuesTabControl.Visible)
        Assert.Same(doc.mGlobalForm, Ouverte(Of ChTVForm)().mGlobalForm)

        ' ToList takes a snapshot, because disposing a form removes it from OpenForms while the
        ' loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

End Class

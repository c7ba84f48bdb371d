''' <summary>
''' Checks the typed dataset's table widths and that rows written with WriteXml come back through
''' ReadXml into a new instance with the same values and types. Rows are filled through the untyped
''' indexer and read back as typed rows, so a column that is dropped or given another type in the
''' schema fails here.
''' </summary>
Public Class EazyRFdsTests

    <Fact>
    Public Sub RowsComeBackTypedThroughWriteXmlAndReadXml()
        Dim Ds As New EazyRFds()
        ' The column counts pin the width of each table's schema.
        Assert.Equal(46, Ds.AppareilDt.Columns.Count)
        Assert.Equal(167, Ds.ParamsDt.Columns.Count)

        For i As Integer = 1 To 2
            Dim App As DataRow = Ds.AppareilDt.NewRow()
            App("siteid") = "S" & CStr(i)
            ' status is True for the first row only.
            App("status") = (i = 1)
            App("m_id") = i
            Ds.AppareilDt.Rows.Add(App)
        Next
        Dim Par As DataRow = Ds.ParamsDt.NewRow()
        Par("Fila_ID") = "F1"
        Par("SpectrumScan_Var") = True
        Ds.ParamsDt.Rows.Add(Par)

        Dim Flux As New IO.MemoryStream()
        Ds.WriteXml(Flux)
        ' The stream is rewound so that ReadXml reads from the start.
        Flux.Position = 0
        Dim Lu As New EazyRFds()
        Lu.ReadXml(Flux)

        Assert.Equal(2, Lu.AppareilDt.Count)
        Dim App2 As EazyRFds.AppareilDtRow = Lu.AppareilDt(1)
        ' Values are compared as Object, so one read back as text instead of its column type
        ' fails.
        Assert.Equal(Of Object)("S2", App2("siteid"))
        Assert.Equal(Of Object)(False, App2("status"))
        Assert.Equal(Of Object)(2, App2("m_id"))
        Assert.Equal(Of Object)(True, Lu.AppareilDt(0)("status"))
        Assert.Equal(1, Lu.ParamsDt.Count)
        Dim Par2 As EazyRFds.ParamsDtRow = Lu.ParamsDt(0)
        Assert.Equal(Of Object)("F1", Par2("Fila_ID"))
        Assert.Equal(Of Object)(True, Par2("SpectrumScan_Var"))
    End Sub

End Class

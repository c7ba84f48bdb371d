''' <summary>Title and labels of the header-infos box of the PDF report.</summary>
Public Class ReportConfig
    Public Shared Current As New ReportConfig

    Public Title As String = ""
    ''' <summary>Leaves out the rows whose value is empty.</summary>
    Public HideEmptyFields As Boolean
    Public LabelVersion As String = "Version"
    Public LabelEvent As String = "Event"
    Public LabelClient As String = "Client"
    Public LabelCity As String = "City"
    Public LabelDate As String = "Date"
    Public LabelContact As String = "Contact"
    Public LabelPhone As String = "Phone"
    Public LabelEmail As String = "E-mail"
End Class

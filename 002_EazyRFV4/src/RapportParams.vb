''' <summary>Options of the PDF report.</summary>
Public Class RapportParams
    Public Shared Courant As New RapportParams

    Public ImprimerLogo As Boolean
    Public Logo As Image
    ''' <summary>Full header (rather than the reduced one) on the pages after the first.</summary>
    Public EnTeteComplet As Boolean
    ''' <summary>Folder where the reports are saved, listed by FichiersPdfForm.</summary>
    Public DossierPdf As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
End Class

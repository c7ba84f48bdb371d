''' <summary>
''' Report dialog: the header fields and the options of the PDF report, and its Save-as-PDF command.
''' </summary>
Public Class RapportForm

    Public mGlobalForm As GlobalForm

    ''' <summary>
    ''' Only the captions come from ReportConfig.Current. The text boxes next to them are not filled
    ''' here.
    ''' </summary>
    Private Sub RapportForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LabelVersion.Text = ReportConfig.Current.LabelVersion
        LabelEvent.Text = ReportConfig.Current.LabelEvent
        LabelClient.Text = ReportConfig.Current.LabelClient
        LabelVille.Text = ReportConfig.Current.LabelCity
        LabelDate.Text = ReportConfig.Current.LabelDate
        LabelContact.Text = ReportConfig.Current.LabelContact
        LabelTel.Text = ReportConfig.Current.LabelPhone
        LabelEmail.Text = ReportConfig.Current.LabelEmail
    End Sub

    Private Sub SavePdfButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SavePdfButton.Click
        ' The dialog opens in the folder of the last saved report, because EnregistrerPdf records
        ' that folder on each save.
        SaveFileDialog1.InitialDirectory = RapportParams.Courant.DossierPdf
        ' Cancelling saves nothing and leaves DossierPdf as it was.
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        EnregistrerPdf(SaveFileDialog1.FileName)
    End Sub

    ''' <summary>Saves the report, with the header fields of the dialog, into the file Filename.</summary>
    Friend Sub EnregistrerPdf(ByVal Filename As String)
        ' The folder is recorded before the report is written, so it changes even if the write
        ' then fails.
        RapportParams.Courant.DossierPdf = IO.Path.GetDirectoryName(Filename)
        ' All eight header fields are copied to mGlobalForm before OnSavePDF_Execute starts, so
        ' they hold what the dialog shows at that moment.
        mGlobalForm.RapportVersion = TxtVersion.Text
        mGlobalForm.RapportEvent = TxtEvent.Text
        mGlobalForm.RapportClient = TxtClient.Text
        mGlobalForm.RapportVille = TxtVille.Text
        mGlobalForm.RapportDate = TxtDate.Text
        mGlobalForm.RapportContact = TxtContact.Text
        mGlobalForm.RapportTel = TxtTel.Text
        mGlobalForm.RapportEmail = TxtEmail.Text
        mGlobalForm.OnSavePDF_Execute(Filename)
    End Sub

End Class

''' <summary>List of the PDF reports saved in the report folder (RapportParams.Courant.DossierPdf).</summary>
Public Class FichiersPdfForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FichiersListBox As System.Windows.Forms.ListBox

    Public Sub New()
        Me.FichiersListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'FichiersListBox
        '
        Me.FichiersListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FichiersListBox.Name = "FichiersListBox"
        Me.FichiersListBox.TabIndex = 0
        '
        'FichiersPdfForm
        '
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.FichiersListBox)
        Me.Name = "FichiersPdfForm"
        Me.Text = "PDF files"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The list is cleared first, then filled with bare file names from the top level of the folder
    ''' only. A missing folder leaves the list empty. Because the method is public, it can be called
    ''' again to re-read the folder.
    ''' </summary>
    Public Sub RafraichirListe(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FichiersListBox.Items.Clear()
        If IO.Directory.Exists(RapportParams.Courant.DossierPdf) Then
            For Each f As String In IO.Directory.GetFiles(RapportParams.Courant.DossierPdf, "*.pdf")
                FichiersListBox.Items.Add(IO.Path.GetFileName(f))
            Next
        End If
    End Sub

End Class

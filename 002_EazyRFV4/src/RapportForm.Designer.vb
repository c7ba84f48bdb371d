<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RapportForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.TxtVersion = New System.Windows.Forms.TextBox()
        Me.LabelEvent = New System.Windows.Forms.Label()
        Me.TxtEvent = New System.Windows.Forms.TextBox()
        Me.LabelClient = New System.Windows.Forms.Label()
        Me.TxtClient = New System.Windows.Forms.TextBox()
        Me.LabelVille = New System.Windows.Forms.Label()
        Me.TxtVille = New System.Windows.Forms.TextBox()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.TxtDate = New System.Windows.Forms.TextBox()
        Me.LabelContact = New System.Windows.Forms.Label()
        Me.TxtContact = New System.Windows.Forms.TextBox()
        Me.LabelTel = New System.Windows.Forms.Label()
        Me.TxtTel = New System.Windows.Forms.TextBox()
        Me.LabelEmail = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.mDetailFrm = New RapportDetailForm()
        Me.SavePdfButton = New System.Windows.Forms.Button()
        Me.FermerButton = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'LabelVersion
        '
        Me.LabelVersion.Location = New System.Drawing.Point(12, 15)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(100, 20)
        '
        'TxtVersion
        '
        Me.TxtVersion.Location = New System.Drawing.Point(118, 12)
        Me.TxtVersion.Name = "TxtVersion"
        Me.TxtVersion.Size = New System.Drawing.Size(300, 20)
        Me.TxtVersion.TabIndex = 0
        '
        'LabelEvent
        '
        Me.LabelEvent.Location = New System.Drawing.Point(12, 41)
        Me.LabelEvent.Name = "LabelEvent"
        Me.LabelEvent.Size = New System.Drawing.Size(100, 20)
        '
        'TxtEvent
        '
        Me.TxtEvent.Location = New System.Drawing.Point(118, 38)
        Me.TxtEvent.Name = "TxtEvent"
        Me.TxtEvent.Size = New System.Drawing.Size(300, 20)
        Me.TxtEvent.TabIndex = 1
        '
        'LabelClient
        '
        Me.LabelClient.Location = New System.Drawing.Point(12, 67)
        Me.LabelClient.Name = "LabelClient"
        Me.LabelClient.Size = New System.Drawing.Size(100, 20)
        '
        'TxtClient
        '
        Me.TxtClient.Location = New System.Drawing.Point(118, 64)
        Me.TxtClient.Name = "TxtClient"
        Me.TxtClient.Size = New System.Drawing.Size(300, 20)
        Me.TxtClient.TabIndex = 2
        '
        'LabelVille
        '
        Me.LabelVille.Location = New System.Drawing.Point(12, 93)
        Me.LabelVille.Name = "LabelVille"
        Me.LabelVille.Size = New System.Drawing.Size(100, 20)
        '
        'TxtVille
        '
        Me.TxtVille.Location = New System.Drawing.Point(118, 90)
        Me.TxtVille.Name = "TxtVille"
        Me.TxtVille.Size = New System.Drawing.Size(300, 20)
        Me.TxtVille.TabIndex = 3
        '
        'LabelDate
        '
        Me.LabelDate.Location = New System.Drawing.Point(12, 119)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(100, 20)
        '
        'TxtDate
        '
        Me.TxtDate.Location = New System.Drawing.Point(118, 116)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Size = New System.Drawing.Size(300, 20)
        Me.TxtDate.TabIndex = 4
        '
        'LabelContact
        '
        Me.LabelContact.Location = New System.Drawing.Point(12, 145)
        Me.LabelContact.Name = "LabelContact"
        Me.LabelContact.Size = New System.Drawing.Size(100, 20)
        '
        'TxtContact
        '
        Me.TxtContact.Location = New System.Drawing.Point(118, 142)
        Me.TxtContact.Name = "TxtContact"
        Me.TxtContact.Size = New System.Drawing.Size(300, 20)
        Me.TxtContact.TabIndex = 5
        '
        'LabelTel
        '
        Me.LabelTel.Location = New System.Drawing.Point(12, 171)
        Me.LabelTel.Name = "LabelTel"
        Me.LabelTel.Size = New System.Drawing.Size(100, 20)
        '
        'TxtTel
        '
        Me.TxtTel.Location = New System.Drawing.Point(118, 168)
        Me.TxtTel.Name = "TxtTel"
        Me.TxtTel.Size = New System.Drawing.Size(300, 20)
        Me.TxtTel.TabIndex = 6
        '
        'LabelEmail
        '
        Me.LabelEmail.Location = New System.Drawing.Point(12, 197)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(100, 20)
        '
        'TxtEmail
        '
        Me.TxtEmail.Location = New System.Drawing.Point(118, 194)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(300, 20)
        Me.TxtEmail.TabIndex = 7
        '
        'mDetailFrm
        '
        Me.mDetailFrm.Location = New System.Drawing.Point(12, 222)
        Me.mDetailFrm.Name = "mDetailFrm"
        Me.mDetailFrm.Size = New System.Drawing.Size(406, 56)
        Me.mDetailFrm.Visible = True
        '
        'SavePdfButton
        '
        Me.SavePdfButton.Location = New System.Drawing.Point(222, 290)
        Me.SavePdfButton.Name = "SavePdfButton"
        Me.SavePdfButton.Size = New System.Drawing.Size(110, 25)
        Me.SavePdfButton.TabIndex = 8
        Me.SavePdfButton.Text = "Save as PDF..."
        '
        'FermerButton
        '
        Me.FermerButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.FermerButton.Location = New System.Drawing.Point(338, 290)
        Me.FermerButton.Name = "FermerButton"
        Me.FermerButton.Size = New System.Drawing.Size(80, 25)
        Me.FermerButton.TabIndex = 9
        Me.FermerButton.Text = "Close"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "pdf"
        Me.SaveFileDialog1.Filter = "PDF (*.pdf)|*.pdf"
        '
        'RapportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.FermerButton
        Me.ClientSize = New System.Drawing.Size(430, 327)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.TxtVersion)
        Me.Controls.Add(Me.LabelEvent)
        Me.Controls.Add(Me.TxtEvent)
        Me.Controls.Add(Me.LabelClient)
        Me.Controls.Add(Me.TxtClient)
        Me.Controls.Add(Me.LabelVille)
        Me.Controls.Add(Me.TxtVille)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.TxtDate)
        Me.Controls.Add(Me.LabelContact)
        Me.Controls.Add(Me.TxtContact)
        Me.Controls.Add(Me.LabelTel)
        Me.Controls.Add(Me.TxtTel)
        Me.Controls.Add(Me.LabelEmail)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.mDetailFrm)
        Me.Controls.Add(Me.SavePdfButton)
        Me.Controls.Add(Me.FermerButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RapportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents TxtVersion As System.Windows.Forms.TextBox
    Friend WithEvents LabelEvent As System.Windows.Forms.Label
    Friend WithEvents TxtEvent As System.Windows.Forms.TextBox
    Friend WithEvents LabelClient As System.Windows.Forms.Label
    Friend WithEvents TxtClient As System.Windows.Forms.TextBox
    Friend WithEvents LabelVille As System.Windows.Forms.Label
    Friend WithEvents TxtVille As System.Windows.Forms.TextBox
    Friend WithEvents LabelDate As System.Windows.Forms.Label
    Friend WithEvents TxtDate As System.Windows.Forms.TextBox
    Friend WithEvents LabelContact As System.Windows.Forms.Label
    Friend WithEvents TxtContact As System.Windows.Forms.TextBox
    Friend WithEvents LabelTel As System.Windows.Forms.Label
    Friend WithEvents TxtTel As System.Windows.Forms.TextBox
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents mDetailFrm As RapportDetailForm
    Friend WithEvents SavePdfButton As System.Windows.Forms.Button
    Friend WithEvents FermerButton As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class

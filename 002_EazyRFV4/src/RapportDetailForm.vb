''' <summary>
''' Detail options of the report dialog: what the report prints besides the groups. A control of
''' the dialog (a form inside it would be locked with the other forms while the dialog is up).
''' </summary>
Public Class RapportDetailForm
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ChkImprimerDetail As System.Windows.Forms.CheckBox
    Friend WithEvents ChkImprimerCanaux As System.Windows.Forms.CheckBox

    Public Sub New()
        Me.ChkImprimerDetail = New System.Windows.Forms.CheckBox()
        Me.ChkImprimerCanaux = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ChkImprimerDetail
        '
        Me.ChkImprimerDetail.AutoSize = True
        Me.ChkImprimerDetail.Location = New System.Drawing.Point(4, 6)
        Me.ChkImprimerDetail.Name = "ChkImprimerDetail"
        Me.ChkImprimerDetail.TabIndex = 0
        Me.ChkImprimerDetail.Text = "Print the detail"
        '
        'ChkImprimerCanaux
        '
        Me.ChkImprimerCanaux.AutoSize = True
        Me.ChkImprimerCanaux.Location = New System.Drawing.Point(4, 30)
        Me.ChkImprimerCanaux.Name = "ChkImprimerCanaux"
        Me.ChkImprimerCanaux.TabIndex = 1
        Me.ChkImprimerCanaux.Text = "Print the channels"
        '
        'RapportDetailForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(406, 56)
        Me.Controls.Add(Me.ChkImprimerDetail)
        Me.Controls.Add(Me.ChkImprimerCanaux)
        Me.Name = "RapportDetailForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class

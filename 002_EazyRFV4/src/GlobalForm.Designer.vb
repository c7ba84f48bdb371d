<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GlobalForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        PolicesPdf.Installer()
        PrntGrpList = New List(Of EzRFGrpData)
        PrntSectList = New List(Of EzRFSectData)
        PrntAppList = New List(Of EzRFAppData)
        mEzRFData = New EzRFData
        mDetailForm = New DetailForm
        InterférencesFrm = New InterférencesForm
        InterférencesFrm.mGlobalForm = Me
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PanelBandeaux = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'PanelBandeaux
        '
        Me.PanelBandeaux.AutoScroll = True
        Me.PanelBandeaux.BackColor = System.Drawing.Color.White
        Me.PanelBandeaux.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBandeaux.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.PanelBandeaux.Location = New System.Drawing.Point(0, 0)
        Me.PanelBandeaux.Name = "PanelBandeaux"
        Me.PanelBandeaux.Size = New System.Drawing.Size(784, 561)
        Me.PanelBandeaux.TabIndex = 0
        Me.PanelBandeaux.WrapContents = False
        '
        'GlobalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.PanelBandeaux)
        Me.Name = "GlobalForm"
        Me.Text = "GlobalForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PanelBandeaux As System.Windows.Forms.FlowLayoutPanel

End Class

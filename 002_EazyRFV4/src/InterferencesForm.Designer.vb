<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterférencesForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        Héberger(mIMAppNormalFrm, NormalTabPage)
        Héberger(mIMAppSortFrm, SortTabPage)
        Héberger(mIMAppVarFrm, AppVarTabPage)
        Héberger(mIMGrpAppFrm, GrpAppTabPage)
        InfoZoneTexte = New DalraTec.ZoneTexte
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
        Me.SousVuesTabControl = New System.Windows.Forms.TabControl()
        Me.NormalTabPage = New System.Windows.Forms.TabPage()
        Me.SortTabPage = New System.Windows.Forms.TabPage()
        Me.AppVarTabPage = New System.Windows.Forms.TabPage()
        Me.GrpAppTabPage = New System.Windows.Forms.TabPage()
        Me.ModeCalculListView = New System.Windows.Forms.ListView()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.mIMAppNormalFrm = New IMAppNormalForm()
        Me.mIMAppSortFrm = New IMAppSortForm()
        Me.mIMAppVarFrm = New AppVarForm()
        Me.mIMGrpAppFrm = New GrpAppForm()
        Me.SousVuesTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'SousVuesTabControl
        '
        Me.SousVuesTabControl.Controls.Add(Me.NormalTabPage)
        Me.SousVuesTabControl.Controls.Add(Me.SortTabPage)
        Me.SousVuesTabControl.Controls.Add(Me.AppVarTabPage)
        Me.SousVuesTabControl.Controls.Add(Me.GrpAppTabPage)
        Me.SousVuesTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SousVuesTabControl.Location = New System.Drawing.Point(0, 0)
        Me.SousVuesTabControl.Name = "SousVuesTabControl"
        Me.SousVuesTabControl.SelectedIndex = 0
        Me.SousVuesTabControl.Size = New System.Drawing.Size(500, 380)
        Me.SousVuesTabControl.TabIndex = 0
        '
        'NormalTabPage
        '
        Me.NormalTabPage.Name = "NormalTabPage"
        Me.NormalTabPage.Text = "Devices"
        '
        'SortTabPage
        '
        Me.SortTabPage.Name = "SortTabPage"
        Me.SortTabPage.Text = "Sorted"
        '
        'AppVarTabPage
        '
        Me.AppVarTabPage.Name = "AppVarTabPage"
        Me.AppVarTabPage.Text = "Variables"
        '
        'GrpAppTabPage
        '
        Me.GrpAppTabPage.Name = "GrpAppTabPage"
        Me.GrpAppTabPage.Text = "Group"
        '
        'ModeCalculListView
        '
        Me.ModeCalculListView.Dock = System.Windows.Forms.DockStyle.Right
        Me.ModeCalculListView.Location = New System.Drawing.Point(500, 0)
        Me.ModeCalculListView.Name = "ModeCalculListView"
        Me.ModeCalculListView.Size = New System.Drawing.Size(180, 380)
        Me.ModeCalculListView.TabIndex = 1
        Me.ModeCalculListView.View = System.Windows.Forms.View.List
        '
        'InfoPanel
        '
        Me.InfoPanel.BackColor = System.Drawing.Color.White
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoPanel.Location = New System.Drawing.Point(0, 380)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Size = New System.Drawing.Size(680, 60)
        Me.InfoPanel.TabIndex = 2
        '
        'InterférencesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 440)
        Me.Controls.Add(Me.SousVuesTabControl)
        Me.Controls.Add(Me.ModeCalculListView)
        Me.Controls.Add(Me.InfoPanel)
        Me.Name = "InterférencesForm"
        Me.Text = "Interferences"
        Me.SousVuesTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SousVuesTabControl As System.Windows.Forms.TabControl
    Friend WithEvents NormalTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SortTabPage As System.Windows.Forms.TabPage
    Friend WithEvents AppVarTabPage As System.Windows.Forms.TabPage
    Friend WithEvents GrpAppTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel

End Class

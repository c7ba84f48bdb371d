<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiScenesForm
    Inherits System.Windows.Forms.Form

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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.UndoButton = New System.Windows.Forms.ToolStripButton()
        Me.RedoButton = New System.Windows.Forms.ToolStripButton()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.GroupesListBox = New System.Windows.Forms.ListBox()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.GroupTitleLabel = New System.Windows.Forms.Label()
        Me.SectionsListBox = New System.Windows.Forms.ListBox()
        Me.SectTerminéCheckBox = New System.Windows.Forms.CheckBox()
        Me.AppsListBox = New System.Windows.Forms.ListBox()
        Me.InterfFileLabel = New System.Windows.Forms.Label()
        Me.InterfTabControl = New MultiScTabControl()
        Me.InterfFileTabPage = New System.Windows.Forms.TabPage()
        Me.InterfSceneTabPage = New System.Windows.Forms.TabPage()
        Me.InterfAutoTabPage = New System.Windows.Forms.TabPage()
        Me.ToolStrip1.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.InterfTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoButton, Me.RedoButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(760, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'UndoButton
        '
        Me.UndoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Text = "Undo"
        '
        'RedoButton
        '
        Me.RedoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Text = "Redo"
        '
        'InfoLabel
        '
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoLabel.Location = New System.Drawing.Point(0, 497)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(760, 20)
        Me.InfoLabel.TabIndex = 1
        '
        'GroupesListBox
        '
        Me.GroupesListBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupesListBox.IntegralHeight = False
        Me.GroupesListBox.Location = New System.Drawing.Point(0, 25)
        Me.GroupesListBox.Name = "GroupesListBox"
        Me.GroupesListBox.Size = New System.Drawing.Size(160, 472)
        Me.GroupesListBox.TabIndex = 2
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoScroll = True
        Me.DetailPanel.Controls.Add(Me.GroupTitleLabel)
        Me.DetailPanel.Controls.Add(Me.SectionsListBox)
        Me.DetailPanel.Controls.Add(Me.SectTerminéCheckBox)
        Me.DetailPanel.Controls.Add(Me.AppsListBox)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DetailPanel.Location = New System.Drawing.Point(160, 25)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Size = New System.Drawing.Size(260, 472)
        Me.DetailPanel.TabIndex = 3
        '
        'GroupTitleLabel
        '
        Me.GroupTitleLabel.AutoSize = True
        Me.GroupTitleLabel.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.GroupTitleLabel.Location = New System.Drawing.Point(8, 8)
        Me.GroupTitleLabel.Name = "GroupTitleLabel"
        Me.GroupTitleLabel.TabIndex = 0
        '
        'SectionsListBox
        '
        Me.SectionsListBox.IntegralHeight = False
        Me.SectionsListBox.Location = New System.Drawing.Point(8, 30)
        Me.SectionsListBox.Name = "SectionsListBox"
        Me.SectionsListBox.Size = New System.Drawing.Size(240, 120)
        Me.SectionsListBox.TabIndex = 1
        '
        'SectTerminéCheckBox
        '
        Me.SectTerminéCheckBox.AutoSize = True
        Me.SectTerminéCheckBox.Location = New System.Drawing.Point(8, 156)
        Me.SectTerminéCheckBox.Name = "SectTerminéCheckBox"
        Me.SectTerminéCheckBox.TabIndex = 2
        Me.SectTerminéCheckBox.Text = "Section finished"
        '
        'AppsListBox
        '
        Me.AppsListBox.IntegralHeight = False
        Me.AppsListBox.Location = New System.Drawing.Point(8, 182)
        Me.AppsListBox.Name = "AppsListBox"
        Me.AppsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.AppsListBox.Size = New System.Drawing.Size(240, 120)
        Me.AppsListBox.TabIndex = 3
        '
        'InterfFileLabel
        '
        Me.InterfFileLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InterfFileLabel.Location = New System.Drawing.Point(420, 25)
        Me.InterfFileLabel.Name = "InterfFileLabel"
        Me.InterfFileLabel.Size = New System.Drawing.Size(340, 20)
        Me.InterfFileLabel.TabIndex = 4
        '
        'InterfTabControl
        '
        Me.InterfTabControl.Controls.Add(Me.InterfFileTabPage)
        Me.InterfTabControl.Controls.Add(Me.InterfSceneTabPage)
        Me.InterfTabControl.Controls.Add(Me.InterfAutoTabPage)
        Me.InterfTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InterfTabControl.Location = New System.Drawing.Point(420, 45)
        Me.InterfTabControl.Name = "InterfTabControl"
        Me.InterfTabControl.SelectedIndex = 0
        Me.InterfTabControl.Size = New System.Drawing.Size(340, 452)
        Me.InterfTabControl.TabIndex = 5
        '
        'InterfFileTabPage
        '
        Me.InterfFileTabPage.Name = "InterfFileTabPage"
        Me.InterfFileTabPage.TabIndex = 0
        Me.InterfFileTabPage.Text = "File"
        '
        'InterfSceneTabPage
        '
        Me.InterfSceneTabPage.Name = "InterfSceneTabPage"
        Me.InterfSceneTabPage.TabIndex = 1
        Me.InterfSceneTabPage.Text = "Scene"
        '
        'InterfAutoTabPage
        '
        Me.InterfAutoTabPage.Name = "InterfAutoTabPage"
        Me.InterfAutoTabPage.TabIndex = 2
        Me.InterfAutoTabPage.Text = "Auto"
        '
        'MultiScenesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 517)
        Me.Controls.Add(Me.InterfTabControl)
        Me.Controls.Add(Me.InterfFileLabel)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.GroupesListBox)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "MultiScenesForm"
        Me.Text = "Multi-scenes"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.InterfTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents UndoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents GroupesListBox As System.Windows.Forms.ListBox
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupTitleLabel As System.Windows.Forms.Label
    Friend WithEvents SectionsListBox As System.Windows.Forms.ListBox
    Friend WithEvents SectTerminéCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AppsListBox As System.Windows.Forms.ListBox
    Friend WithEvents InterfFileLabel As System.Windows.Forms.Label
    Friend WithEvents InterfTabControl As MultiScTabControl
    Friend WithEvents InterfFileTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InterfSceneTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InterfAutoTabPage As System.Windows.Forms.TabPage

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EazyRFDoc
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FichierMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RapportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichiersPdfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AjouterGroupeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AffichageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiScenesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InterferencesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChTVMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutilsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichierMenuItem, Me.EditionMenuItem, Me.AffichageMenuItem, Me.OutilsMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FichierMenuItem
        '
        Me.FichierMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RapportMenuItem, Me.FichiersPdfMenuItem, Me.ToolStripSeparator1, Me.QuitterMenuItem})
        Me.FichierMenuItem.Name = "FichierMenuItem"
        Me.FichierMenuItem.Text = "&File"
        '
        'RapportMenuItem
        '
        Me.RapportMenuItem.Name = "RapportMenuItem"
        Me.RapportMenuItem.Text = "&Report..."
        '
        'FichiersPdfMenuItem
        '
        Me.FichiersPdfMenuItem.Name = "FichiersPdfMenuItem"
        Me.FichiersPdfMenuItem.Text = "&PDF files..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'QuitterMenuItem
        '
        Me.QuitterMenuItem.Name = "QuitterMenuItem"
        Me.QuitterMenuItem.Text = "&Quit"
        '
        'EditionMenuItem
        '
        Me.EditionMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenuItem, Me.RedoMenuItem, Me.ToolStripSeparator2, Me.AjouterGroupeMenuItem})
        Me.EditionMenuItem.Name = "EditionMenuItem"
        Me.EditionMenuItem.Text = "&Edit"
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Name = "UndoMenuItem"
        Me.UndoMenuItem.Text = "&Undo"
        '
        'RedoMenuItem
        '
        Me.RedoMenuItem.Name = "RedoMenuItem"
        Me.RedoMenuItem.Text = "&Redo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'AjouterGroupeMenuItem
        '
        Me.AjouterGroupeMenuItem.Name = "AjouterGroupeMenuItem"
        Me.AjouterGroupeMenuItem.Text = "&Add a group"
        '
        'AffichageMenuItem
        '
        Me.AffichageMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MultiScenesMenuItem, Me.InterferencesMenuItem, Me.ChTVMenuItem})
        Me.AffichageMenuItem.Name = "AffichageMenuItem"
        Me.AffichageMenuItem.Text = "&View"
        '
        'MultiScenesMenuItem
        '
        Me.MultiScenesMenuItem.Name = "MultiScenesMenuItem"
        Me.MultiScenesMenuItem.Text = "&Multi-scenes"
        '
        'InterferencesMenuItem
        '
        Me.InterferencesMenuItem.Name = "InterferencesMenuItem"
        Me.InterferencesMenuItem.Text = "&Interferences"
        '
        'ChTVMenuItem
        '
        Me.ChTVMenuItem.Name = "ChTVMenuItem"
        Me.ChTVMenuItem.Text = "&TV channels"
        '
        'OutilsMenuItem
        '
        Me.OutilsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsMenuItem})
        Me.OutilsMenuItem.Name = "OutilsMenuItem"
        Me.OutilsMenuItem.Text = "&Tools"
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        Me.OptionsMenuItem.Text = "&Options..."
        '
        'EazyRFDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "EazyRFDoc"
        Me.Text = "EazyRF"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FichierMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RapportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FichiersPdfMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AjouterGroupeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AffichageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiScenesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterferencesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChTVMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutilsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

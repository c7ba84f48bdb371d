''' <summary>
''' The options dialog. It hosts the TV channel page (CanauxTV), whose Save button saves the TV
''' options; LabelInfos shows the current channel and LabelAide the help text.
''' </summary>
Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Public mGlobalForm As GlobalForm
    ''' <summary>True when the help text is switched off.</summary>
    Public AideDesactivee As Boolean

    Friend WithEvents PageCanauxTV As CanauxTV
    Friend WithEvents LabelInfos As System.Windows.Forms.Label
    Friend WithEvents LabelAide As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PageCanauxTV = New CanauxTV()
        Me.LabelInfos = New System.Windows.Forms.Label()
        Me.LabelAide = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PageCanauxTV
        '
        Me.PageCanauxTV.TopLevel = False
        Me.PageCanauxTV.Location = New System.Drawing.Point(0, 0)
        Me.PageCanauxTV.Name = "PageCanauxTV"
        '
        'LabelInfos
        '
        Me.LabelInfos.Location = New System.Drawing.Point(12, 476)
        Me.LabelInfos.Name = "LabelInfos"
        Me.LabelInfos.Size = New System.Drawing.Size(784, 20)
        '
        'LabelAide
        '
        Me.LabelAide.Location = New System.Drawing.Point(12, 500)
        Me.LabelAide.Name = "LabelAide"
        Me.LabelAide.Size = New System.Drawing.Size(784, 40)
        '
        'OptionsForm
        '
        Me.ClientSize = New System.Drawing.Size(808, 546)
        Me.Controls.Add(Me.PageCanauxTV)
        Me.Controls.Add(Me.LabelInfos)
        Me.Controls.Add(Me.LabelAide)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The page gets its host and the main window before it loads.</summary>
    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PageCanauxTV.mOptionsForm = Me
        PageCanauxTV.mGlobalForm = mGlobalForm
        PageCanauxTV.Show()
    End Sub

End Class

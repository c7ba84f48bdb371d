<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebugForm
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Msg As System.Windows.Forms.ListBox
    '<This method can be modified using the Windows Form Designer.  
    '    Do not modify it using the code editor.>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Msg = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'Msg
        '
        Me.Msg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Msg.FormattingEnabled = True
        Me.Msg.Location = New System.Drawing.Point(0, 0)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(302, 680)
        Me.Msg.TabIndex = 0
        '
        'DebugForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 680)
        Me.Controls.Add(Me.Msg)
        Me.DoubleBuffered = True
        Me.MaximizeBox = False
        Me.Name = "DebugForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Лог"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class

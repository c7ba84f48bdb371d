''' <summary>
''' Debug log window that fits itself to the screen when it loads, and empties its list when the
''' list is double-clicked.
''' </summary>
Public Class DebugForm
    Private Sub DebugForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Height = My.Computer.Screen.WorkingArea.Height - 200
        ' Leaves a gap of one form width plus 125 pixels between the form's right edge and the
        ' screen's right edge.
        Left = My.Computer.Screen.WorkingArea.Width - (Me.Width * 2 + 125)
        Me.Top = 120
    End Sub
    Private Sub Msg_DoubleClick(sender As Object, e As System.EventArgs) Handles Msg.DoubleClick
        Msg.Items.Clear()
        Text = "Лог"
    End Sub
End Class

Imports System.Reflection
Imports DalraTec

Public Class DebugFormTests

    <Fact>
    Public Sub OpensAtComputedPositionAndDoubleClickClearsTheList()
        ' Using disposes the form at the end of the test, even when an assert fails.
        Using Frm As New DebugForm
            Frm.Show()
            ' Processing pending messages lets the position set on showing take effect before it
            ' is read.
            Application.DoEvents()
            Dim Zone As Rectangle = Screen.PrimaryScreen.WorkingArea
            ' Worked example: for a working area 1080 high, the form is 880 high.
            Assert.Equal(Zone.Height - 200, Frm.Height)
            Assert.Equal(Zone.Width - (Frm.Width * 2 + 125), Frm.Left)
            Assert.Equal(120, Frm.Top)

            Dim Liste As ListBox = CType(Frm.Controls("Msg"), ListBox)
            Liste.Items.Add("ligne 1")
            Liste.Items.Add("ligne 2")
            ' OnDoubleClick is protected, so reflection raises the double-click with no real
            ' mouse.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Liste, New Object() {EventArgs.Empty})
            Assert.Empty(Liste.Items)
            Assert.Equal("Лог", Frm.Text)
        End Using
    End Sub

End Class

' Shows an interference file in two lists, one in file order and one sorted, with the file's short
' name drawn in an info panel. LoadFile fills the lists of mIMAppNormalFrm and mIMAppSortFrm and
' rebuilds InfoZoneTexte. It then invalidates InfoPanel so its Paint handler redraws the name.
' Sub-forms are placed on tab pages by Héberger.
Imports System.Drawing.Font
Imports System.Drawing.FontStyle
Imports System.Drawing.GraphicsUnit
Imports System.Drawing.Color
Imports System.Threading
Imports Microsoft.Win32



Partial Public Class InterférencesForm
    Inherits System.Windows.Forms.Form

    Public mEazyRFDoc As EazyRFDoc
    Public mGlobalForm As GlobalForm
    Dim ListAppNCWDouble() As Double
    Dim ListAppNCRInt() As Integer
    Public ModeCalculListView As ListView
    Public OpenFileNameShort As String
    Public CallFromGlobalDblClck As Boolean
    Public mIMAppNormalFrm As IMAppNormalForm
    Public mIMAppSortFrm As IMAppSortForm
    Public mIMAppVarFrm As AppVarForm
    Public mIMGrpAppFrm As GrpAppForm
    Public InterfMenuRecentFiles() As ToolStripMenuItem
    Public InfoZoneTexte As DalraTec.ZoneTexte
    Public DragInfoLabelTimer As System.Windows.Forms.Timer
    Public InterfDgvScrollTimer As System.Windows.Forms.Timer

End Class

Partial Public Class InterférencesForm

    Private Sub Héberger(ByVal f As InterfSousForm, ByVal p As TabPage)
        ' Adding f to the page's controls makes the tab page its container before it is shown.
        p.Controls.Add(f)
        f.Show()
    End Sub

    ''' <summary>
    ''' Opens an interference file (one interference a line) and shows it: in file order, sorted,
    ''' and its name in the info zone. The lists' selections are left as they are.
    ''' </summary>
    Public Sub LoadFile(ByVal fichier As String)
        ' A missing file gives an empty array, so both lists end up cleared while the title still
        ' shows the name.
        Dim lignes As String() = If(IO.File.Exists(fichier), IO.File.ReadAllLines(fichier), New String() {})
        OpenFileNameShort = IO.Path.GetFileName(fichier)
        Me.Text = OpenFileNameShort
        mIMAppNormalFrm.Liste.Items.Clear()
        mIMAppNormalFrm.Liste.Items.AddRange(lignes)
        ' Sorting in place happens after the file-order copy was added, so only the second list is
        ' sorted.
        Array.Sort(lignes)
        mIMAppSortFrm.Liste.Items.Clear()
        mIMAppSortFrm.Liste.Items.AddRange(lignes)
        ' A new zone on each load means only the current file's name is drawn.
        InfoZoneTexte = New DalraTec.ZoneTexte
        InfoZoneTexte.AddLigneText(OpenFileNameShort)
        InfoPanel.Invalidate()
    End Sub

    Private Sub InfoPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles InfoPanel.Paint
        InfoZoneTexte.DrawZoneTexte(e.Graphics, InfoPanel.ClientRectangle)
    End Sub

    ''' <summary>Closing hides the window; the global view keeps it.</summary>
    Private Sub InterférencesForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only closes by the user are turned into hiding; other close reasons still close the
        ' form.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class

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
    ''' <summary>
    ''' Dim at class level makes these arrays private; they stay Nothing until sized.
    ''' </summary>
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
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can touch this form's
    ''' controls without Invoke.
    ''' </summary>
    Public DragInfoLabelTimer As System.Windows.Forms.Timer
    Public InterfDgvScrollTimer As System.Windows.Forms.Timer

End Class

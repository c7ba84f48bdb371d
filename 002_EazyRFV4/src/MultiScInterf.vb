''' <summary>
''' Grid of interferences shown in the multi-scene view: column 0 ticks the selected ones,
''' column 1 names them. The three kinds differ by the list they show.
''' </summary>
Public MustInherit Class MultiScInterfGrille
    Inherits System.Windows.Forms.Form

    Public mMultiScenesForm As MultiScenesForm
    Public OldCurrentRow As Integer = -1
    Friend WithEvents Grid As System.Windows.Forms.DataGridView

    Public Sub New()
        Me.Grid = New System.Windows.Forms.DataGridView()
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToDeleteRows = False
        Me.Grid.BackgroundColor = System.Drawing.Color.White
        Me.Grid.ColumnHeadersVisible = False
        Me.Grid.Columns.Add(New System.Windows.Forms.DataGridViewCheckBoxColumn() With {.Name = "Selected", .Width = 24})
        Me.Grid.Columns.Add(New System.Windows.Forms.DataGridViewTextBoxColumn() With {.Name = "Title", .AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill, .ReadOnly = True})
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.RowTemplate.Height = 20
        Me.Grid.Size = New System.Drawing.Size(300, 24)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.TopLevel = False
        Me.Controls.Add(Me.Grid)
    End Sub

    ''' <summary>The list this grid shows.</summary>
    Public MustOverride Function Liste() As List(Of InterférenceData)

    ''' <summary>One row per entry of the list, ticked as the entry is selected.</summary>
    Public Sub RefreshList()
        Dim l As List(Of InterférenceData) = Liste()
        Grid.Rows.Clear()
        For Each d As InterférenceData In l
            Grid.Rows.Add(d.Selected, d.Title)
        Next
        UpdateSelection()
    End Sub

    ''' <summary>Ticked rows are highlighted.</summary>
    Public Sub UpdateSelection()
        For Each r As System.Windows.Forms.DataGridViewRow In Grid.Rows
            r.DefaultCellStyle.BackColor = If(CBool(r.Cells(0).Value), System.Drawing.Color.LightSteelBlue, System.Drawing.Color.White)
        Next
    End Sub

    Public Sub AdjustSize()
        Me.Height = Grid.Height
        Grid.Width = Me.ClientSize.Width
    End Sub

    Public Sub SelectRow(ByVal n As Integer)
        Grid.ClearSelection()
        If n >= 0 And n < Grid.RowCount Then
            Grid.CurrentCell = Grid.Item(1, n)
            OldCurrentRow = n
        End If
    End Sub

    ''' <summary>A ticked cell selects or deselects its entry.</summary>
    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick
        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Then Exit Sub
        Grid.CommitEdit(System.Windows.Forms.DataGridViewDataErrorContexts.Commit)
        Liste()(e.RowIndex).Selected = CBool(Grid.Item(0, e.RowIndex).Value)
        UpdateSelection()
    End Sub

End Class

''' <summary>Interferences of the file opened in the interference window.</summary>
Public Class MultiScInterfFile
    Inherits MultiScInterfGrille

    Public Overrides Function Liste() As List(Of InterférenceData)
        Return mMultiScenesForm.mGlobalForm.mInterférencesList
    End Function
End Class

''' <summary>Interferences of the current group's scene.</summary>
Public Class MultiScInterfScène
    Inherits MultiScInterfGrille

    Public Overrides Function Liste() As List(Of InterférenceData)
        If mMultiScenesForm.mGlobalForm.mCurrentGroup Is Nothing Then Return New List(Of InterférenceData)
        Return mMultiScenesForm.mGlobalForm.mCurrentGroup.mEzRFGrpData.MyInterférencesList
    End Function
End Class

''' <summary>Interferences the program found between the current group's devices.</summary>
Public Class MultiScInterfAuto
    Inherits MultiScInterfGrille

    Public Overrides Function Liste() As List(Of InterférenceData)
        Return mMultiScenesForm.mAutoInterférences
    End Function
End Class

''' <summary>Tab control of the multi-scene view; mSelectedPage is the page shown.</summary>
Public Class MultiScTabControl
    Inherits System.Windows.Forms.TabControl

    Public ReadOnly Property mSelectedPage() As System.Windows.Forms.TabPage
        Get
            Return Me.SelectedTab
        End Get
    End Property
End Class

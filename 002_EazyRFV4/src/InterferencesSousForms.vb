''' <summary>A sub-view of the interference window: one list, docked in its tab.</summary>
Public Class InterfSousForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Liste As System.Windows.Forms.ListBox

    Public Sub New()
        Me.Liste = New System.Windows.Forms.ListBox()
        Me.Liste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Liste.IntegralHeight = False
        Me.Liste.Name = "Liste"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.TopLevel = False
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.Liste)
    End Sub
End Class

''' <summary>Interferences of the file, in file order.</summary>
Public Class IMAppNormalForm
    Inherits InterfSousForm
End Class

''' <summary>Interferences of the file, sorted.</summary>
Public Class IMAppSortForm
    Inherits InterfSousForm
End Class

''' <summary>Devices of the current group's current section.</summary>
Public Class AppVarForm
    Inherits InterfSousForm
End Class

''' <summary>Devices of the current group.</summary>
Public Class GrpAppForm
    Inherits InterfSousForm
End Class

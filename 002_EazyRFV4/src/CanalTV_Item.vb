''' <summary>One TV channel of a standard's channel list: its number, whether it is selected, its name and tooltip text.</summary>
Public Class CanalTV_Item
    Public Canal As Integer
    Public Selected As Boolean
    Public Name As String = ""
    Public TooltipText As String = ""

    ''' <summary>A list of Nombre channels numbered from 2, so item i is channel i + 2.</summary>
    Public Shared Function Liste(Of T As {CanalTV_Item, New})(ByVal Nombre As Integer) As List(Of T)
        Dim l As New List(Of T)
        For i As Integer = 0 To Nombre - 1
            l.Add(New T With {.Canal = i + 2})
        Next
        Return l
    End Function
End Class

Public Class CanalTV_NTSC_Item
    Inherits CanalTV_Item
End Class

Public Class CanalTV_PALBG_Item
    Inherits CanalTV_Item
End Class

Public Class CanalTV_PALI_Item
    Inherits CanalTV_Item
End Class

Public Class CanalTV_SECAML_Item
    Inherits CanalTV_Item
End Class

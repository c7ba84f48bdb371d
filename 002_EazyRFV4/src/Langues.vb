''' <summary>
''' Text look-up of the program: the text held for a number in the current language
''' (ModuleLangue.NumLangue), or the default given by the caller when none is held.
''' </summary>
Public Class Langues

    Public Shared Courante As New Langues

    ''' <summary>Texts held, by language number then by text number.</summary>
    Public Textes As New Dictionary(Of Integer, Dictionary(Of Integer, String))

    Public Function Texte(ByVal Id As Integer, ByVal Defaut As String) As String
        Dim t As Dictionary(Of Integer, String) = Nothing
        Dim s As String = Nothing
        If Textes.TryGetValue(ModuleLangue.NumLangue, t) AndAlso t.TryGetValue(Id, s) Then
            Return s
        End If
        Return Defaut
    End Function

End Class

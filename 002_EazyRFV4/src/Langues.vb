''' <summary>
''' Text look-up of the program. The texts behind the numbers are hidden strings, so the
''' look-up gives the default given by the caller.
''' </summary>
Public Class Langues

    Public Shared Courante As New Langues

    Public Function Texte(ByVal Id As Integer, ByVal Defaut As String) As String
        Return Defaut
    End Function

End Class

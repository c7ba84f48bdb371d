' Stand-in for the program's hidden-string decoder: the strings behind the numbers are hidden and are not decoded
' here; the look-up returns String.Empty.

Namespace EncodedStrings
    Public Class Table
        ' Stand-in: returns String.Empty for every number.
        Public Shared Function GetString(ByVal Index As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace

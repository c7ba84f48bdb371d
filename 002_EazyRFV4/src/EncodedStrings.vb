' Stand-in for the program's hidden-string decoders: the strings behind the numbers are hidden and are not decoded
' here; both look-ups return String.Empty.

Namespace mcXXTcYbfkVqkTGt2n
    Public Class wMWjpxsQTBJLDqPfNy
        ' Stand-in: returns String.Empty for every number.
        Public Shared Function q83fSxBgcCU(ByVal Index As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace

Namespace EncodedStrings
    Public Class Table
        ' Stand-in: returns String.Empty for every number.
        Public Shared Function GetString(ByVal Index As Integer) As String
            Return String.Empty
        End Function
    End Class
End Namespace

''' <summary>
''' Fonts of the PDF report under Mono, where PDFsharp reads no font through GDI: every family
''' is drawn with DejaVu Sans (regular or bold) from /usr/share/fonts/truetype/dejavu.
''' </summary>
Public Class PolicesPdf
    Implements IFontResolver

    Private Const Dossier As String = "/usr/share/fonts/truetype/dejavu/"

    ''' <summary>Sets the resolver once, when running under Mono.</summary>
    Public Shared Sub Installer()
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New PolicesPdf
        End If
    End Sub

    Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"))
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        Return IO.File.ReadAllBytes(Dossier & faceName & ".ttf")
    End Function

End Class

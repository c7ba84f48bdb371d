Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Images of the program, embedded as PNG files (Resources\*.png, blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Friend Function GetImage(ByVal name As String) As Global.System.Drawing.Bitmap
            Using s As Global.System.IO.Stream = GetType(Resources).Assembly.GetManifestResourceStream("EazyRF_V4." & name & ".png")
                Return New Global.System.Drawing.Bitmap(s)
            End Using
        End Function

        Friend ReadOnly Property ImageBandeauDroite() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("ImageBandeauDroite")
            End Get
        End Property

        Friend ReadOnly Property ImageBandeauGauche() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("ImageBandeauGauche")
            End Get
        End Property

        Friend ReadOnly Property CE_Box_Checked_Black() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("CE_Box_Checked_Black")
            End Get
        End Property

        Friend ReadOnly Property Ok() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Ok")
            End Get
        End Property
    End Module

    ''' <summary>Second resource class of the program.</summary>
    Friend Class ImHameg

        Friend Shared ReadOnly Property cross() As Global.System.Drawing.Bitmap
            Get
                Return Resources.GetImage("cross")
            End Get
        End Property
    End Class
End Namespace

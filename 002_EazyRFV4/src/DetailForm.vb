''' <summary>Detail view of the current group of the global view.</summary>
Public Class DetailForm
    Inherits System.Windows.Forms.Form

    Public mCurrentGroup As GlobalForm.GroupeBand
End Class

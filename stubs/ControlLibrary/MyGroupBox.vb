' Stand-in for the outside control library MyControls (not to be had): its group box, used as a plain GroupBox.
Namespace MyControls

    ''' <summary>The library's group box; the code uses only the GroupBox members.</summary>
    Public Class MyGroupBox
        Inherits GroupBox
    End Class

End Namespace

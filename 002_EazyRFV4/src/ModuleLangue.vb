Public Module ModuleLangue
    ''' <summary>Number of the current language (0 = the first one).</summary>
    Public NumLangue As Integer
End Module

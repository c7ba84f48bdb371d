''' <summary>
''' Runs a Sub once, on the UI thread, after a delay in milliseconds. Several may wait at the
''' same time; a new one does not cancel an earlier one.
''' </summary>
Public Class DelayStartSub

    Public Delegate Sub StartSub()

    Public Shared Sub Start(ByVal S As StartSub, ByVal Delai As Double)
        Dim t As New Timer
        t.Interval = CInt(Math.Max(1, Delai))
        AddHandler t.Tick, Sub(sender As Object, e As EventArgs)
                               t.Stop()
                               t.Dispose()
                               S()
                           End Sub
        t.Start()
    End Sub

End Class

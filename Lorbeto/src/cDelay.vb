' Event-processing and waiting helpers: cDelay (Shared members), clsDelay its instance type.
Namespace Lorbeto

    Public Class cDelay

        Private Shared LastDoEvents As Date = Date.MinValue

        ''' <summary>Lets the form repaint and handle input.</summary>
        Public Shared Sub DoEvents()
            Application.DoEvents()
            LastDoEvents = Date.Now
        End Sub

        ''' <summary>For long loops: processes events at most every 100 ms.</summary>
        Public Shared Sub RegularDoEvents()
            If (Date.Now - LastDoEvents).TotalMilliseconds >= 100 Then DoEvents()
        End Sub

        ''' <summary>Processes events now, twice, so that a newly shown window paints.</summary>
        Public Shared Sub DoEventsForced()
            Application.DoEvents()
            Threading.Thread.Sleep(1)
            DoEvents()
        End Sub

        ''' <summary>Waits the given milliseconds while still processing events.</summary>
        Public Shared Sub Delay(ByVal Milliseconds As Integer)
            Dim until As Date = Date.Now.AddMilliseconds(Milliseconds)
            Do
                DoEvents()
                Dim left As Double = (until - Date.Now).TotalMilliseconds
                If left <= 0 Then Exit Do
                Threading.Thread.Sleep(CInt(Math.Min(left, 10)))
            Loop
        End Sub

        ''' <summary>Blocks the thread for the given milliseconds.</summary>
        Public Shared Sub Sleep(ByVal Milliseconds As Integer)
            Threading.Thread.Sleep(Math.Max(0, Milliseconds))
        End Sub

    End Class

    Public Class clsDelay
        Inherits cDelay
    End Class

End Namespace

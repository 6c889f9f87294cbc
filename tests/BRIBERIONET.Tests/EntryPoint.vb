''' <summary>
''' Runs the tests. xunit starts a watchdog on the thread pool as its runner returns; if Mono is
''' already shutting down when that watchdog makes its first timer, Mono aborts the process. A
''' short pause lets the watchdog start first.
''' </summary>
Module EntryPoint
    Function Main(ByVal Args() As String) As Integer
        Dim Result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(Args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(250)
        Return Result
    End Function
End Module

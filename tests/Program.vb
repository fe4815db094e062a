' Runs the tests with xunit's console runner. After the tests the runner starts a watchdog on the
' thread pool; Mono aborts when the process ends while that watchdog is still starting, so Main
' waits a moment before it returns.
Module Program
    Function Main(args As String()) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(300)
        Return result
    End Function
End Module

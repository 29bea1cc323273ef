' The tests' entry point: xunit's console runner, then a short wait so that the runner's exit
' watchdog (a Task.Delay on the thread pool) is waiting before the process ends; under Mono, ending
' while it starts its timer aborts the process after all tests have passed.
Module TestMain
    Function Main(args As String()) As Integer
        Dim result = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(500)
        Return result
    End Function
End Module

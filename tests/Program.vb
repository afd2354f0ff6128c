Module Program
    ' The runner's own Main leaves a timer thread that can crash Mono at exit.
    Function Main(args As String()) As Integer
        Using runner As New Xunit.Runner.InProc.SystemConsole.ConsoleRunner(args)
            Return runner.EntryPoint().Result
        End Using
    End Function
End Module

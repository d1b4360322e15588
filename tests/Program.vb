''' <summary>
''' Runs the tests, then ends the process with Environment.Exit: letting Mono shut down on its own
''' after the in-process runner sometimes aborts it (SIGABRT) after all tests passed.
''' </summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        Dim code As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Environment.Exit(code)
        Return code
    End Function
End Module

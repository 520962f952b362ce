' Runs every test of this assembly with NUnit's own runner and prints the totals; with --child it
' runs one scenario of ChildScenarios in this process instead (for jobs that end the program).
Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length > 0 AndAlso args(0) = "--child" Then Return ChildScenarios.Run(args)
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(GetType(Program).Assembly, New Dictionary(Of String, Object))
        Dim result As ITestResult = runner.Run(TestListener.NULL, TestFilter.Empty)
        Report(result)
        Console.WriteLine(result.PassCount & " passed, " & result.FailCount & " failed")
        Dim code As Integer = If(result.FailCount = 0 AndAlso result.PassCount > 0, 0, 1)
        Environment.Exit(code)
        Return code
    End Function

    ''' <summary>Prints each test's outcome, and a failure's message and stack.</summary>
    Private Sub Report(ByVal result As ITestResult)
        For Each child In result.Children
            Report(child)
        Next
        If result.HasChildren Then Return
        Console.WriteLine(result.ResultState.Status.ToString.ToUpper & "  " & result.FullName)
        If result.ResultState.Status = TestStatus.Failed Then Console.WriteLine(result.Message & vbLf & result.StackTrace)
    End Sub
End Module

Imports System.Reflection
Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs every test of this assembly on the main thread (the forms need one UI thread) and ends
''' with the line "N passed, N failed".
''' </summary>
Module Program
    ''' <summary>
    ''' The settings make NUnit run every test on the calling thread with no worker threads. The
    ''' exit code is 0 only when at least one test passed and none failed, so a filter that matches
    ''' nothing gives 0 passed, 0 failed and exit code 1.
    ''' </summary>
    Function Main(args As String()) As Integer
        Dim settings As New Dictionary(Of String, Object) From {{"RunOnMainThread", True}, {"NumberOfTestWorkers", 0}}
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(Assembly.GetExecutingAssembly(), settings)
        Dim filter As TestFilter = TestFilter.Empty
        ' The first argument is used as a regular expression on test names. It is escaped so that
        ' characters such as & or < in it don't break the filter XML.
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re='1'>" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim listener As New Listener
        runner.Run(listener, filter)
        Console.WriteLine("{0} passed, {1} failed", listener.Passed, listener.Failed)
        Return If(listener.Failed = 0 AndAlso listener.Passed > 0, 0, 1)
    End Function

    Private Class Listener
        Implements ITestListener
        Public Passed, Failed As Integer
        ' NUnit redirects Console while a test runs.
        Private ReadOnly Out As IO.TextWriter = Console.Out

        Public Sub TestFinished(result As ITestResult) Implements ITestListener.TestFinished
            ' Suites report a result as well; returning here keeps both counters to single tests.
            If result.Test.IsSuite Then Return
            If result.ResultState.Status = TestStatus.Passed Then
                Passed += 1
                Out.WriteLine("PASS " & result.FullName)
            Else
                ' Every status other than Passed counts here, skipped and inconclusive included,
                ' so any of them makes the exit code 1.
                Failed += 1
                Out.WriteLine("FAIL " & result.FullName & ": " & result.Message & vbNewLine & result.StackTrace)
            End If
        End Sub

        Public Sub TestStarted(test As ITest) Implements ITestListener.TestStarted
        End Sub
        Public Sub TestOutput(output As TestOutput) Implements ITestListener.TestOutput
            ' Test output goes to the writer captured at construction, so it appears among the
            ' PASS and FAIL lines.
            Out.Write(output.Text)
        End Sub
        Public Sub SendMessage(message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class
End Module

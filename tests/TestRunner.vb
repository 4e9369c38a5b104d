Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the tests in this program's own process, so that Application.StartupPath is the folder
''' that holds Evvibex's Default, Languages, Sounds and News, as it is for the program. An argument
''' is a regular expression that the tests' full names must match. The exit code is the number of
''' failed tests.
''' </summary>
Public Class TestRunner
    Implements ITestListener

    ' NUnit captures Console while tests run: the report goes to the real standard output.
    Private Shared ReadOnly Out As New IO.StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True}

    Public Shared Function Main(ByVal args() As String) As Integer
        Dim Runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Runner.Load(GetType(TestRunner).Assembly, New Dictionary(Of String, Object))
        Dim Filter As ITestFilter = TestFilter.Empty
        If args.Length > 0 Then Filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim Result As ITestResult = Runner.Run(New TestRunner(), Filter)
        Out.WriteLine("{0} passed, {1} failed, {2} skipped", Result.PassCount, Result.FailCount, Result.SkipCount)
        Return Result.FailCount
    End Function

    Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
    End Sub

    Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
        If result.Test.IsSuite Then Exit Sub
        Out.WriteLine("{0}: {1}", result.ResultState.Status, result.FullName)
        If result.ResultState.Status = TestStatus.Failed Then Out.WriteLine(result.Message & vbLf & result.StackTrace)
    End Sub

    Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
        Out.Write(output.Text)
    End Sub

    Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
    End Sub

End Class

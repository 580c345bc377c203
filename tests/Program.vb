Imports System.Reflection
Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

' Runs this assembly's NUnit tests on the main thread (the forms need it) and prints each failure and the totals.
Module Program
    <STAThread>
    Function Main(ByVal args As String()) As Integer
        If args.Length >= 2 AndAlso args(0) = "--form" Then Return Dialogs.RunForm(args(1), args.Skip(2).ToArray())
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(Assembly.GetExecutingAssembly(), New Dictionary(Of String, Object) From {{"RunOnMainThread", True}})
        ' One argument runs the tests whose full name matches it, e.g. StudentListTests.
        Dim filter As TestFilter = If(args.Length = 1, TestFilter.FromXml($"<filter><test re=""1"">{args(0)}</test></filter>"), TestFilter.Empty)
        Dim result As ITestResult = runner.Run(TestListener.NULL, filter)
        Report(result)
        Console.WriteLine($"{result.PassCount} passed, {result.FailCount} failed, {result.SkipCount} skipped")
        Return If(result.FailCount > 0 OrElse result.PassCount = 0, 1, 0)
    End Function

    Private Sub Report(ByVal result As ITestResult)
        If Not result.HasChildren AndAlso result.ResultState.Status = TestStatus.Failed Then
            Console.WriteLine("FAILED " & result.FullName & ": " & result.Message & vbNewLine & result.StackTrace)
        End If
        For Each child As ITestResult In result.Children
            Report(child)
        Next
    End Sub
End Module

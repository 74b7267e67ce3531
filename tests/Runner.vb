' Runs the NUnit tests of this assembly on the program's own thread, one after the other (no
' NUnit runner is served here), and closes with "N passed, N failed".
Imports System.Reflection

Public Module Runner
    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim passed, failed As Integer
        ' An optional first argument keeps only tests whose "Type.Method" contains it, e.g.
        ' "ReportTests.Uploads" runs both upload tests.
        Dim tests = From t In GetType(Runner).Assembly.GetTypes Where t.GetCustomAttributes(GetType(TestFixtureAttribute), True).Any
                    From m In t.GetMethods Where m.GetCustomAttributes(GetType(TestAttribute), True).Any
                    Where args.Length = 0 OrElse (t.Name & "." & m.Name).Contains(args(0))
                    Select t, m
        For Each test In tests
            Dim name As String = test.t.Name & "." & test.m.Name
            ' A fresh fixture per test keeps field state from carrying over between tests.
            Dim fixture As Object = Activator.CreateInstance(test.t)
            Try
                Using New NUnit.Framework.Internal.TestExecutionContext.IsolatedContext
                    Try
                        Call (From m In test.t.GetMethods Where m.GetCustomAttributes(GetType(SetUpAttribute), True).Any).ToList.ForEach(Sub(m) m.Invoke(fixture, Nothing))
                        test.m.Invoke(fixture, Nothing)
                    Finally
                        ' Teardown sits in Finally so it runs even when setup or the test throws.
                        Call (From m In test.t.GetMethods Where m.GetCustomAttributes(GetType(TearDownAttribute), True).Any).ToList.ForEach(Sub(m) m.Invoke(fixture, Nothing))
                    End Try
                End Using
                passed += 1
                Console.WriteLine("PASS " & name)
            Catch ex As TargetInvocationException
                failed += 1
                Console.WriteLine("FAIL " & name & ": " & ex.InnerException.Message)
                Console.WriteLine(ex.InnerException.ToString)
            End Try
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' The exit code is 0 only if at least one test ran and none failed, so a filter matching
        ' nothing returns 1.
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function
End Module

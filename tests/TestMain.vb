Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs this assembly's tests in this process, so the program sees no command-line argument, and
''' prints "N passed, N failed" last.
''' </summary>
Module TestMain

    ''' <summary>
    ''' Returns 0 only when nothing failed and at least one test passed, so an empty run also exits
    ''' with 1.
    ''' </summary>
    Function Main() As Integer
        Dim passed As Integer = 0
        Dim failed As Integer = 0
        ' Without an AppDomain the tests run in this process, and finished lets Main block until
        ' the runner reports completion.
        Using finished As New ManualResetEvent(False), runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(TestMain).Assembly.Location)
            runner.OnTestPassed = Sub(info) passed += 1
            runner.OnTestFailed = Sub(info)
                                      failed += 1
                                      Console.WriteLine("FAILED " & info.TestDisplayName & ": " & info.ExceptionMessage & vbLf & info.ExceptionStackTrace)
                                  End Sub
            ' Runner errors outside any test are counted as failures too.
            runner.OnErrorMessage = Sub(info)
                                        failed += 1
                                        Console.WriteLine("ERROR " & info.ExceptionMessage & vbLf & info.ExceptionStackTrace)
                                    End Sub
            runner.OnExecutionComplete = Sub(info) finished.Set()
            ' Tests run one at a time: each Session sets XDG_CONFIG_HOME for the whole process and
            ' uses the program's default AlarmForm.
            runner.Start(parallel:=False)
            finished.WaitOne()
            ' The completion callback can come before the runner reports Idle, so Main waits for
            ' Idle before Using disposes the runner.
            Do While runner.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(100)
            Loop
        End Using
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function

End Module

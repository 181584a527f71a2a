Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' form steps on one STA thread, as the program's UI thread would (Mono's Windows
''' Forms synchronization context posts to the thread that first made it), and pumps its messages
''' while a background worker runs.
''' </summary>
Module Ui
    Private ReadOnly Queue As New BlockingCollection(Of Action)

    Sub New()
        Dim t As New Thread(Sub()
                                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                For Each steps As Action In Queue.GetConsumingEnumerable()
                                    steps()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    Sub Run(ByVal steps As Action)
        Dim failure As Exception = Nothing
        Dim finished As New ManualResetEventSlim()
        Queue.Add(Sub()
                      Try
                          steps()
                      Catch ex As Exception
                          failure = ex
                      End Try
                      finished.Set()
                  End Sub)
        ' A message box from ExceptionHandler would wait for a click for ever.
        Assert.True(finished.Wait(TimeSpan.FromSeconds(90)), "The form steps did not finish (a message box?)")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(60)
        Do Until done()
            Assert.True(Now < deadline, "Timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub
End Module

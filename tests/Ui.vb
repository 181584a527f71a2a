Imports System.Runtime.ExceptionServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's form steps on an STA thread of their own, as the program's UI thread would, and
''' pumps its messages while a background worker runs.
''' </summary>
Module Ui
    Sub Run(ByVal steps As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                    steps()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ' A message box from ExceptionHandler would wait for a click for ever.
        Assert.True(t.Join(TimeSpan.FromSeconds(90)), "The form steps did not finish (a message box?)")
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

Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test steps on one long-lived STA thread with a real message loop, as the program runs its
''' forms, and hands back what a step threw. User input comes from xdotool while the loop runs.
''' </summary>
Public Module UiThread
    Private invoker As Control

    Public Sub Run(action As Action)
        SyncLock GetType(UiThread)
            If invoker Is Nothing Then
                Dim ready As New ManualResetEventSlim
                Dim worker As New Thread(Sub()
                                             ' A display that cannot open ends the run here instead of leaving it waiting.
                                             Try
                                                 invoker = New Control
                                                 invoker.CreateControl()
                                             Finally
                                                 ready.Set()
                                             End Try
                                             Application.Run()
                                         End Sub)
                worker.IsBackground = True
                worker.SetApartmentState(ApartmentState.STA)
                worker.Start()
                ready.Wait()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        invoker.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Lets the loop handle what is pending.</summary>
    Public Sub Pump()
        Thread.Sleep(200)
        Run(Sub()
            End Sub)
    End Sub

    ''' <summary>Types or clicks as a user does: xdotool sends real X events to the display.</summary>
    Public Sub Xdotool(args As String)
        Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False}).WaitForExit()
        Pump()
    End Sub

    ''' <summary>Clicks the middle of rectangle r of control c (client coordinates).</summary>
    Public Sub Click(c As Control, r As Rectangle)
        Dim p As Point
        Run(Sub() p = c.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)))
        Xdotool("mousemove --sync " & p.X & " " & p.Y & " click 1")
    End Sub
End Module

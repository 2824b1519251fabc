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
                                                 ' Mono's X11 loop can miss the wake-up of a posted call:
                                                 ' a timer wakes it every 100 ms.
                                                 Dim wake As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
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
        Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False}).WaitForExit(10000)
        Pump()
    End Sub

    ''' <summary>Clicks the middle of rectangle r of control c (client coordinates).</summary>
    Public Sub Click(c As Control, r As Rectangle)
        Dim p As Point
        Run(Sub() p = c.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)))
        Xdotool("mousemove --sync " & p.X & " " & p.Y & " click 1")
    End Sub

    ''' <summary>Clicks item from the message loop, as a user's click comes, so the test can answer the
    ''' modal dialogs its handler opens; the event returned is set once that handler has returned.</summary>
    Public Function Press(item As ToolStripItem) As ManualResetEventSlim
        Dim done As New ManualResetEventSlim
        Run(Sub() invoker.BeginInvoke(Sub()
                                          Try
                                              item.PerformClick()
                                          Finally
                                              done.Set()
                                          End Try
                                      End Sub))
        Return done
    End Function

    ''' <summary>Waits (up to 10 s) for a modal dialog other than the one given.</summary>
    Public Function WaitForDialog(other As Form) As Form
        Dim shown As Form = Nothing
        For i = 1 To 50
            Run(Sub() shown = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot other))
            If shown IsNot Nothing Then Return shown
            Thread.Sleep(200)
        Next
        Return Nothing
    End Function

    ''' <summary>Runs a menu item whose file dialog is answered with the path, and the dialog after it
    ''' with Return when ok, or by answer (given that dialog, on the test's thread); then waits (up to
    ''' 10 s) until the item's handler has returned.</summary>
    Public Sub FileMenu(item As ToolStripItem, file As String, Optional ok As Boolean = False, Optional answer As Action(Of Form) = Nothing)
        Dim done = Press(item)
        Dim fileDialog = WaitForDialog(Nothing)
        Xdotool("type --delay 20 " & file)
        Xdotool("key Return")
        ' A Return that comes while the dialog still lists the folder is lost: send it again, while
        ' no other dialog is above it.
        For i = 1 To 10
            Dim up As Boolean
            Thread.Sleep(300)
            Run(Sub() up = fileDialog IsNot Nothing AndAlso fileDialog.Visible AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot fileDialog))
            If Not up Then Exit For
            Xdotool("key Return")
        Next
        If ok Then WaitForDialog(fileDialog) : Xdotool("key Return")
        If answer IsNot Nothing Then answer(WaitForDialog(fileDialog))
        done.Wait(10000)
    End Sub
End Module

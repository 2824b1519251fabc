Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

''' <summary>
''' What the test classes share (call on the UI thread): the main window, a new sheet and the log
''' window opened from it, a form's private fields, and mouse events on a chart.
''' </summary>
Public Module Sheets

    Public ReadOnly Property Main As MDIForm1
        Get
            Return MyProject.Forms.MDIForm1
        End Get
    End Property

    Public Function Field(owner As Object, name As String) As Object
        Return owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>A new sheet holding the given rows from grid row 1.</summary>
    Public Function NewSheet(rows As String()()) As Grid
        Main.Show()
        Module1.GenNew()
        Dim g = DirectCast(Main.ActiveMdiChild.ActiveControl, Grid)
        For r = 0 To rows.Length - 1
            For c = 0 To rows(r).Length - 1
                g.Cell(r + 1, c + 1).Text = rows(r)(c)
            Next
        Next
        Return g
    End Function

    ''' <summary>A new sheet of the rows through Logplotopt's OK (title, top and bottom depth as
    ''' given, else as they stand); gives back the log window it opened, the sheet closed.</summary>
    Public Function PlotSheet(rows As String()(), Optional title As String = Nothing, Optional top As String = Nothing, Optional bottom As String = Nothing) As Section1
        NewSheet(rows)
        Dim sheet = Main.ActiveMdiChild
        Dim opt = MyProject.Forms.Logplotopt
        opt.Show()
        If title IsNot Nothing Then opt.TextBox1.Text = title
        If top IsNot Nothing Then opt.TextBox2.Text = top : opt.TextBox3.Text = bottom
        opt.Button1.PerformClick()
        Dim plot = DirectCast(Main.ActiveMdiChild, Section1)
        FState(Val(sheet.Tag)).Edit1 = False
        sheet.Close()
        Return plot
    End Function

    ''' <summary>The PDFs the printer stand-in (.ci/run's default queue) has written in ~/PDF.</summary>
    Public Function Pdfs() As String()
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return If(Directory.Exists(folder), Directory.GetFiles(folder), {})
    End Function

    ''' <summary>The PDFs written since before, once the first is whole (waits up to 30 s).</summary>
    Public Function NewPdfs(before As String()) As String()
        Dim written As String() = {}
        For i = 1 To 60
            written = Pdfs().Except(before).ToArray()
            If written.Length > 0 AndAlso File.ReadAllText(written(0)).Contains("%%EOF") Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Return written
    End Function

    ''' <summary>Presses (or moves, releases) the mouse on the chart at pixel x, y.</summary>
    Public Sub Mouse(chart As Control, what As String, x As Integer, y As Integer)
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(chart, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Public Sub Drag(chart As Control, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Mouse(chart, "OnMouseDown", x1, y1)
        Mouse(chart, "OnMouseMove", x2, y2)
        Mouse(chart, "OnMouseUp", x2, y2)
    End Sub

    ''' <summary>Answers each message box with the given button (or closes it); gives back each
    ''' box's "title: text". Call on the UI thread, and stop the timer it returns.</summary>
    Public Function AnswerBoxes(shown As List(Of String), Optional answer As DialogResult = DialogResult.None) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                       shown.Add(f.Text & ": " & CStr(text))
                                       If answer = DialogResult.None Then f.Close() Else f.DialogResult = answer
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Answers the open Plot Size dialog (ResizePlot1) OK with the size across and down
    ''' in cm and its fit-the-window box off.</summary>
    Public Sub AnswerPlotSize(across As String, down As String)
        MyProject.Forms.ResizePlot1.TextBox1.Text = across
        MyProject.Forms.ResizePlot1.TextBox2.Text = down
        MyProject.Forms.ResizePlot1.CheckBox1.Checked = False
        MyProject.Forms.ResizePlot1.Button1.PerformClick()
    End Sub

    ''' <summary>Runs a step on the UI thread, its message boxes answered as AnswerBoxes does.</summary>
    Public Function Answering(stepToRun As Action, Optional answer As DialogResult = DialogResult.None) As List(Of String)
        Dim shown As New List(Of String)
        UiThread.Run(Sub()
                         Using t = AnswerBoxes(shown, answer)
                             stepToRun()
                         End Using
                     End Sub)
        Return shown
    End Function
End Module

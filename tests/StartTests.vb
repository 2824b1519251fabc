Imports Logplotms
Imports Logplotms.My

Public Class StartTests

    ' The start refuses the licence: GetLIcenseInfo shows Expired1 with its message. The test
    ' stops there, on a thread of its own, as the End that follows the dialog would end the test
    ' process too.
    <Fact>
    Public Sub StartShowsTheExpiryDialog()
        Dim shownText As String = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Dim dialog = MyProject.Forms.Expired1
                                          AddHandler dialog.Shown, Sub()
                                                                       shownText = dialog.TextBox1.Text
                                                                       Threading.Thread.CurrentThread.Abort()
                                                                   End Sub
                                          Try
                                              Module1.GetLIcenseInfo()
                                          Catch ex As Threading.ThreadAbortException
                                              Threading.Thread.ResetAbort()
                                          End Try
                                          dialog.Dispose()
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(30000))
        ' The aborted modal loop leaves the other open windows disabled: enable them as it would.
        UiThread.Run(Sub() Application.OpenForms.Cast(Of Form).ToList().ForEach(Sub(f) f.Enabled = True))
        Assert.Contains("evaluation has expired", shownText)
        Assert.Contains(Module1.MachCode, shownText)
    End Sub

    ' Behind the check: the main window loads and opens a blank sheet whose cells keep what is
    ' typed into them.
    <Fact>
    Public Sub MainWindowOpensASheetThatKeepsTypedText()
        Dim sheet As Main1 = Nothing
        Dim view As DataGridView = Nothing
        UiThread.Run(Sub()
                         MyProject.Forms.MDIForm1.Show()
                         If MyProject.Forms.MDIForm1.MdiChildren.Length > 1 Then Module1.GenNew()
                         sheet = DirectCast(MyProject.Forms.MDIForm1.ActiveMdiChild, Main1)
                         MyProject.Forms.MDIForm1.Activate()
                         Assert.Same(sheet.Grid1, sheet.ActiveControl)
                         view = DirectCast(sheet.Grid1.Controls(0), DataGridView)
                     End Sub)
        UiThread.Pump()
        UiThread.Click(view, view.GetCellDisplayRectangle(0, 1, False))
        UiThread.Xdotool("type abc")
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal("abc", sheet.Grid1.Cell(2, 1).Text)
                         Assert.Equal("3", MyProject.Forms.MDIForm1.ToolStripStatusLabel3.Text)
                     End Sub)
    End Sub

    ' File > Exit with an edited sheet, its save prompt answered No, closes the main window and
    ' ends its message loop, as the program's own loop ends: on a thread of its own, with its own
    ' main window.
    <Fact>
    Public Sub ExitAfterTheSavePromptEndsTheLoop()
        Dim shown As New List(Of String)
        ' Its start numbers the sheets anew: the open sheets' numbers are put back after it.
        Dim keep = (FState, ArrayCount, NewFile, Module1.Main)
        Dim t As New Threading.Thread(Sub()
                                          Dim window = MyProject.Forms.MDIForm1
                                          AddHandler window.Shown, Sub()
                                                                     FState(Val(window.ActiveMdiChild.Tag)).Edit1 = True
                                                                     AnswerBoxes(shown, DialogResult.No)
                                                                     window.ExitToolStripMenuItem.PerformClick()
                                                                 End Sub
                                          System.Windows.Forms.Application.Run(window)
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(20000))
        FState = keep.Item1 : ArrayCount = keep.Item2 : NewFile = keep.Item3 : Module1.Main = keep.Item4
        Assert.Single(shown.Where(Function(s) s.StartsWith("Save File: Save changes to")))
    End Sub

End Class

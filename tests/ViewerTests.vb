Imports Logplotms
Imports Logplotms.My

''' <summary>
''' Each test runs its steps on UiThread's single STA thread, and answers file dialogs with real
''' keystrokes sent by xdotool.
''' </summary>
Public Class ViewerTests

    ' FileViewer1 shows the curve file as plain text, Save As writes that text back out, and
    ' Open shows the chosen file.
    <Fact>
    Public Sub FileViewerShowsTheCurveFileAndSavesItAs()
        Dim curve = Path.Combine(Path.GetTempPath(), "viewer-curve.las")
        Dim copy = Path.Combine(Path.GetTempPath(), "viewer-copy.txt")
        ' Line ends are LF only, and the check trims trailing whitespace, so it passes whether or
        ' not the viewer shows the final line end.
        File.WriteAllText(curve, "~A" & vbLf & "10 1.5" & vbLf & "20 2.5" & vbLf)
        ' Removed first so the comparison reads a file that Save As wrote, not one left over from
        ' an earlier run; File.Delete raises nothing when the file is absent.
        File.Delete(copy)
        Dim viewer As FileViewer1 = Nothing
        UiThread.Run(Sub()
                         ' Set before Show, because the check right after Show expects the file's
                         ' text to be loaded already.
                         Module2.CurveFile = curve
                         viewer = MyProject.Forms.FileViewer1
                         viewer.Show()
                         Assert.Equal("~A" & vbLf & "10 1.5" & vbLf & "20 2.5", viewer.RichTextBoxPrintCtrl1.Text.TrimEnd())
                     End Sub)
        UiThread.FileMenu(viewer._mnuFile1_1, copy)
        ' ReadAllLines splits on CR, LF or CRLF, so the copy matches whichever line ends Save As
        ' writes.
        Assert.Equal(File.ReadAllLines(curve), File.ReadAllLines(copy))
        ' The text differs from the curve file, so the Open check can show that the chosen file
        ' was loaded.
        File.WriteAllText(copy, "opened")
        UiThread.FileMenu(viewer.mnuOpen, copy)
        UiThread.Run(Sub()
                         Assert.Equal("opened", viewer.RichTextBoxPrintCtrl1.Text)
                         viewer.Close()
                     End Sub)
    End Sub

    ' SymbLeg1's Open loads the chosen legend file as rich text.
    <Fact>
    Public Sub SymbolLegendOpensARichTextFile()
        Dim legend = Path.Combine(Path.GetTempPath(), "legend.rtf")
        File.WriteAllText(legend, "{\rtf1\ansi {\b Sandstone} dotted}")
        Dim viewer As SymbLeg1 = Nothing
        UiThread.Run(Sub()
                         viewer = MyProject.Forms.SymbLeg1
                         viewer.Show()
                         ' Posted with BeginInvoke so that Run returns before the modal open
                         ' dialog blocks the loop; Pump lets the dialog appear so xdotool can type
                         ' the path into it.
                         viewer.BeginInvoke(Sub() viewer.mnuOpen.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Xdotool("type --delay 20 " & legend)
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal("Sandstone dotted", viewer.RichTextBoxPrintCtrl1.Text.Trim())
                         viewer.Close()
                     End Sub)
    End Sub

    ' StrikeSymb1: OK keeps the chosen symbol, strike and size; Cancel sets Cancel1; a stored
    ' strike outside 0-360 starts at 0.
    <Fact>
    Public Sub StrikeSymbolDialogKeepsItsChoiceOrCancels()
        UiThread.Run(Sub()
                         ' 400 lies outside 0-360, so showing the dialog must reset both the box
                         ' and the stored value to 0.
                         Module1.GlobStrikeVal = 400
                         Dim dialog = MyProject.Forms.StrikeSymb1
                         dialog.Show()
                         Assert.Equal("0", dialog.TextBox1.Text)
                         Assert.Equal(0, Module1.GlobStrikeVal)
                         dialog.ComboBox1.SelectedIndex = 2
                         dialog.TextBox1.Text = "45"
                         dialog.ComboBox2.Text = "20"
                         dialog.Button1.PerformClick()
                         Assert.Equal(89, Module1.GlobStrikePat)
                         Assert.Equal(45, Module1.GlobStrikeVal)
                         Assert.Equal(20, Module1.GlobStrikeSize)
                         Assert.Equal(0, Module1.Cancel1)
                         ' Taken again from MyProject.Forms, which gives a new default instance if
                         ' OK left the first one disposed.
                         MyProject.Forms.StrikeSymb1.Show()
                         MyProject.Forms.StrikeSymb1.Button2.PerformClick()
                         Assert.Equal(-1, Module1.Cancel1)
                     End Sub)
    End Sub

End Class

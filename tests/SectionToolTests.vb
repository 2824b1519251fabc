Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The log window's drawing tools, undo and redo, Delete All, the .drl log files and the print page.
Public Class SectionToolTests

    ''' <summary>A log of two intervals from a new sheet, through Plot > Log Plot's options (UI thread).</summary>
    Private Shared Function PlotLog() As Section1
        Return PlotSheet({"Depth,Pattern,Color,Text", "0,10,2,Topsoil", "5,24,3,", "10,,,"}.Select(Function(r) r.Split(","c)).ToArray())
    End Function

    ''' <summary>Arms the text tool with the given text (its dialog answered OK), and a click then
    ''' places it; the line tool (its options answered OK) and a drag draws a line.</summary>
    Private Shared Sub DrawTextAndLine(plot As Section1)
        plot.BeginInvoke(Sub()
                             MyProject.Forms.TypeTextBox1.TextBox1.Text = "Sandstone"
                             MyProject.Forms.TypeTextBox1.Button1.PerformClick()
                         End Sub)
        plot.ToolStripButton7.PerformClick()
        Mouse(plot.TChart1, "OnMouseDown", 300, 300)
        Mouse(plot.TChart1, "OnMouseUp", 300, 300)
        plot.BeginInvoke(Sub() MyProject.Forms.boxoptions1.Button1.PerformClick())
        plot.ToolStripButton5.PerformClick()
        Drag(plot.TChart1, 320, 420, 450, 520)
    End Sub

    ''' <summary>Arms the Symbol tool with character code (its dialog answered OK) and places
    ''' the symbol at (300, y).</summary>
    Private Shared Sub PlaceSymbol(plot As Section1, code As Integer, y As Integer)
        plot.BeginInvoke(Sub()
                             MyProject.Forms.Font2.NumericUpDown1.Value = code
                             MyProject.Forms.Font2.Button1.PerformClick()
                         End Sub)
        plot.ToolStripButton6.PerformClick()
        Mouse(plot.TChart1, "OnMouseDown", 300, y)
        Mouse(plot.TChart1, "OnMouseUp", 300, y)
    End Sub

    Private Shared Function Texts(plot As Section1) As String()
        Return plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active).Select(Function(t) t.Text).ToArray()
    End Function

    ' A text placed with the text tool is a chart text at the clicked depth, and the saved .drl
    ' holds it where it was dragged to; the log opened again has the same text and line there.
    <Fact>
    Public Sub DrawnTextAndLineAreSavedAndOpenAgain()
        Dim log = Path.Combine(Path.GetTempPath(), "tools-log.drl")
        File.Delete(log)
        Dim plot As Section1 = Nothing
        Dim depth As Single
        UiThread.Run(Sub()
                         plot = PlotLog()
                         DrawTextAndLine(plot)
                         Assert.Contains("Sandstone", Texts(plot))
                         depth = plot.Points1.YScreenToValue(300)
                         Assert.Equal(depth, DirectCast(Field(plot, "ណᙂ"), Single())(2))
                         Assert.Equal(1, plot.DrawLine1.Lines.Count)
                         ' Dragged 40 px down with no tool armed, the text is saved where it lies.
                         plot.ToolStripButton3.PerformClick()
                         Drag(plot.TChart1, 305, 305, 305, 345)
                         depth = plot.Points1.YScreenToValue(340)
                     End Sub)
        UiThread.FileMenu(plot.ToolStripMenuItem21, log)
        Dim saved = File.ReadAllLines(log).Select(Function(l) l.Trim()).ToArray()
        Dim at = Array.IndexOf(saved, "[Text]")
        Assert.Equal({"2", "Topsoil"}, {saved(at + 1), saved(at + 4)})
        Assert.Equal(depth, CSng(Val(saved(at + 11))), 3)
        Assert.Equal("Sandstone", saved(at + 12))
        Assert.Equal({"1", "Line"}, {saved(Array.IndexOf(saved, "[Lines]") + 1), saved(Array.IndexOf(saved, "[Lines]") + 9)})
        UiThread.Run(Sub() DirectCast(Field(plot, "gw"), String())(2) = "changed")
        UiThread.FileMenu(plot.ToolStripMenuItem22, log, ok:=True)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(2, CInt(Field(plot, "gu")))
                             Assert.Equal({"Sandstone", "Topsoil"}, Texts(plot).Where(Function(t) t <> "").OrderBy(Function(t) t))
                             Assert.Equal(1, plot.DrawLine1.Lines.Count)
                             Assert.Equal(CInt(plot.Points1.CalcYPosValue(depth)), plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().First(Function(t) t.Active And t.Text = "Sandstone").Top)
                             Assert.Equal(2, CInt(Field(plot, "ᡄᙂ")))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A log with a LAS curve in track 1 and a Core Log header, saved and opened in a new log
    ' window, shows the curve's points in track 1 and the Core header again.
    <Fact>
    Public Sub CurveAndHeaderAreSavedAndOpenAgain()
        Dim las = Path.Combine(Path.GetTempPath(), "tools-curve.las")
        File.WriteAllLines(las, {"~Curve", " DEPT.M :", " GR.API :", "~A DEPTH GR", "1.0 45.5", "2.0 -999.25", "3.0 60.25"})
        Dim log = Path.Combine(Path.GetTempPath(), "tools-curve.drl")
        File.Delete(log)
        Dim plot As Section1 = Nothing, again As Section1 = Nothing, head = GlobHead1
        UiThread.Run(Sub() plot = PlotLog())
        Dim lineInTrack1 As Action = Sub()
                                         Dim dlg = MyProject.Forms.Curveplot1
                                         dlg.TextBox3.Text = "1"
                                         dlg.ComboBox1.SelectedIndex = 0
                                         dlg.ComboBox2.SelectedItem = "Line"
                                         dlg.Button1.PerformClick()
                                     End Sub
        UiThread.FileMenu(plot.ImportLASToolStripMenuItem, las, answer:=Sub(curves) UiThread.Run(lineInTrack1))
        Dim done = UiThread.Press(plot.CoreLogToolStripMenuItem)
        WaitForDialog(Nothing)
        UiThread.Run(Sub() MyProject.Forms.CoreEdit.Button1.PerformClick())
        done.Wait(10000)
        UiThread.FileMenu(plot.ToolStripMenuItem21, log)
        UiThread.Run(Sub() again = PlotLog())
        UiThread.FileMenu(again.ToolStripMenuItem22, log, ok:=True)
        UiThread.Run(Sub()
                         Try
                             Dim s = again.SubChartTool2.Charts(0)(0)
                             Assert.Equal({"1:45.5", "3:60.25"}, Enumerable.Range(0, s.Count).Select(Function(i) s.YValues(i) & ":" & s.XValues(i)))
                             Assert.True(again.SubChartTool1.Active)
                             Assert.Contains("Borehole:", Texts(again))
                         Finally
                             GlobHead1 = head
                             plot.Dispose()
                             again.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Undo takes the newest object off (the line, then the text) and Redo puts the last one back.
    <Fact>
    Public Sub UndoRemovesTheLastObjectAndRedoRestoresIt()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             DrawTextAndLine(plot)
                             plot.ToolStripButton2.PerformClick()
                             Assert.Equal(0, plot.DrawLine1.Lines.Count)
                             Assert.Equal(0, CInt(Field(plot, "gv")))
                             Assert.True(plot.ToolStripMenuItem11.Enabled)
                             plot.ToolStripMenuItem11.PerformClick()
                             Assert.Equal(1, plot.DrawLine1.Lines.Count)
                             Assert.Equal({"Sandstone", "Topsoil"}, Texts(plot).Where(Function(t) t <> "").OrderBy(Function(t) t))
                             Assert.False(plot.ToolStripMenuItem11.Enabled)
                             plot.UndoDrawToolStripMenuItem.PerformClick()
                             plot.UndoDrawToolStripMenuItem.PerformClick()
                             Assert.Equal(0, plot.DrawLine1.Lines.Count)
                             Assert.DoesNotContain("Sandstone", Texts(plot))
                             plot.ToolStripMenuItem11.PerformClick()
                             Assert.Contains("Sandstone", Texts(plot))
                             Assert.Equal(2, CInt(Field(plot, "gu")))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A dragged text stays where it was dragged to when Redo puts back the line or the text itself.
    <Fact>
    Public Sub RedoKeepsADraggedTextWhereItWasDragged()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Dim top = Function() plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().First(Function(t) t.Active And t.Text = "Sandstone").Top
                         Try
                             DrawTextAndLine(plot)
                             plot.ToolStripButton3.PerformClick()
                             Drag(plot.TChart1, 305, 305, 305, 355)
                             plot.ToolStripButton2.PerformClick()
                             plot.ToolStripMenuItem11.PerformClick()
                             Assert.Equal(350, top())
                             plot.ToolStripButton2.PerformClick() : plot.ToolStripButton2.PerformClick()
                             plot.ToolStripMenuItem11.PerformClick()
                             Assert.Equal(350, top())
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Draw Colour's Cancel keeps the pen's colour, though a colour (red) was clicked in the dialog.
    <Fact>
    Public Sub DrawColourCancelKeepsThePenColour()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = PlotLog())
        Dim done = UiThread.Press(plot.DrawColorToolStripMenuItem)
        UiThread.Click(WaitForDialog(Nothing), New Rectangle(14, 54, 1, 1))
        UiThread.Xdotool("key Escape")
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(System.Drawing.Color.Black, Field(plot, "ColorChoice"))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' After a strike symbol, the Symbol tool places the chosen plain symbol (character 40).
    <Fact>
    Public Sub SymbolToolAfterAStrikeSymbolPlacesAPlainSymbol()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             Module1.Cancel1 = 0
                             plot.BeginInvoke(Sub() MyProject.Forms.StrikeSymb1.Button1.PerformClick())
                             plot.ToolStripButton14.PerformClick()
                             Mouse(plot.TChart1, "OnMouseDown", 300, 300)
                             Mouse(plot.TChart1, "OnMouseUp", 300, 300)
                             PlaceSymbol(plot, 40, 400)
                             Assert.Equal("DrillSymbol", DirectCast(Field(plot, "ᤝ"), String())(1))
                             Assert.NotEqual("DrillSymbol", DirectCast(Field(plot, "ᤝ"), String())(2))
                             Assert.Equal(40, DirectCast(Field(plot, "ᙖᙂ"), Single())(2))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Draw > Symbol Legend lists each distinct symbol once, a line each.
    <Fact>
    Public Sub SymbolLegendListsEachSymbolOnce()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             PlaceSymbol(plot, 74, 300) : PlaceSymbol(plot, 65, 350) : PlaceSymbol(plot, 74, 400)
                             plot.ToolStripMenuItem4.PerformClick()
                             Assert.Equal({"Symbol/Pattern Legend", "A", "J"}, MyProject.Forms.SymbLeg1.RichTextBoxPrintCtrl1.Lines.Where(Function(l) l <> ""))
                         Finally
                             MyProject.Forms.SymbLeg1.Close()
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A pattern box with typed depths is added at once over the log column (its dialog shows the
    ' log's depths), and Undo takes it off.
    <Fact>
    Public Sub PatternBoxAtTypedDepthsIsAddedAtOnce()
        Dim shown = ""
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             plot.BeginInvoke(Sub()
                                                  With MyProject.Forms.patboxoptions1
                                                      .CheckBox1.Checked = True
                                                      .TextBox1.Text = "8" : .TextBox2.Text = "9.5"
                                                      .ComboBox2.SelectedItem = "Cross"
                                                      shown = .Label1.Text
                                                      .Button1.PerformClick()
                                                  End With
                                              End Sub)
                             plot.ToolStripButton15.PerformClick()
                             Assert.EndsWith("Depths 0 to 10", shown)
                             Assert.Equal(3, CInt(Field(plot, "ᡄᙂ")))
                             Assert.Equal({8.0, 9.5}, {DirectCast(Field(plot, "ᣤ"), Double())(3), DirectCast(Field(plot, "ᣥ"), Double())(3)})
                             Assert.Equal(Drawing2D.HatchStyle.Cross, DirectCast(Field(plot, "ᣨ"), Drawing2D.HatchStyle())(3))
                             plot.ToolStripButton2.PerformClick()
                             Assert.Equal(2, CInt(Field(plot, "ᡄᙂ")))
                         Finally
                             Module2.GlobUsePatDepths = False
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Draw > Pattern Box opens its dialog on the log's count of pattern boxes.
    <Fact>
    Public Sub PatternBoxDialogShowsTheLogsBoxCount()
        Dim shown = ""
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             plot.BeginInvoke(Sub()
                                                  shown = MyProject.Forms.patboxoptions1.Label1.Text
                                                  MyProject.Forms.patboxoptions1.Button2.PerformClick()
                                              End Sub)
                             plot.ToolStripMenuItem19.PerformClick()
                             Assert.StartsWith("Boxes: 2 ", shown)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A right click edits the text under the pointer, and the edit is what Save writes.
    <Fact>
    Public Sub RightClickEditsTheTextUnderThePointer()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             DrawTextAndLine(plot)
                             plot.BeginInvoke(Sub()
                                                  MyProject.Forms.TypeTextBox1.TextBox1.Text = "Wet sandstone"
                                                  MyProject.Forms.TypeTextBox1.Button1.PerformClick()
                                              End Sub)
                             GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(plot.TChart1, {New MouseEventArgs(MouseButtons.Right, 1, 305, 305, 0)})
                             Assert.Contains("Wet sandstone", Texts(plot))
                             Assert.Contains("Topsoil", Texts(plot))
                             Assert.Equal("Wet sandstone", DirectCast(Field(plot, "gw"), String())(2))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' With the select tool, a click picks an object and the Delete key takes it off the log.
    <Fact>
    Public Sub DeleteKeyRemovesThePickedObject()
        UiThread.Run(Sub()
                         Dim plot = PlotLog()
                         Try
                             DrawTextAndLine(plot)
                             plot.ToolStripButton1.PerformClick()
                             Mouse(plot.TChart1, "OnMouseDown", 305, 305)
                             Mouse(plot.TChart1, "OnMouseUp", 305, 305)
                             GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(plot.TChart1, {New KeyEventArgs(Keys.Delete)})
                             Assert.DoesNotContain("Sandstone", Texts(plot))
                             Assert.Equal({"Topsoil"}, DirectCast(Field(plot, "gw"), String()).Skip(1).Take(CInt(Field(plot, "gu"))))
                             Assert.Equal(1, plot.DrawLine1.Lines.Count)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Delete All, once confirmed, clears the drawn lines, texts and pattern boxes.
    <Fact>
    Public Sub DeleteAllClearsTheDrawings()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub()
                         plot = PlotLog()
                         DrawTextAndLine(plot)
                     End Sub)
        Dim done = UiThread.Press(plot.DeleteAllToolStripMenuItem)
        WaitForDialog(Nothing)
        UiThread.Xdotool("key Return")
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(0, plot.DrawLine1.Lines.Count)
                             Assert.Empty(Texts(plot).Where(Function(t) t <> ""))
                             Assert.Equal(0, CInt(Field(plot, "gu")))
                             Assert.Equal(0, CInt(Field(plot, "CatNumber")))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Options > Set Ticks steps the depth axis in the count chosen; Minor Ticks hides the minor
    ' ticks and they stay hidden when the log is drawn again (Show Depth Title).
    <Fact>
    Public Sub SetTicksAndMinorTicksReachTheAxes()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = PlotLog())
        Try
            Dim done = UiThread.Press(plot.ToolStripMenuItem25)
            UiThread.WaitForDialog(Nothing)
            UiThread.Run(Sub()
                             MyProject.Forms.SetTicks1.NumericUpDown1.Value = 4
                             MyProject.Forms.SetTicks1.Button1.PerformClick()
                         End Sub)
            done.Wait(10000)
            UiThread.Run(Sub()
                             Dim depth = plot.TChart1.Axes.Left
                             Assert.Equal((depth.Maximum - depth.Minimum) / 4, depth.Increment, 6)
                             plot.ToolStripMenuItem27.PerformClick()
                             plot.ToolStripMenuItem17.PerformClick()
                             Assert.False(plot.TChart1.Axes.Left.MinorTicks.Visible Or plot.TChart1.Axes.Bottom.MinorTicks.Visible)
                         End Sub)
        Finally
            UiThread.Run(Sub() plot.Dispose())
        End Try
    End Sub

    ' Print Diagram after Print Preview, answered OK in the print dialog, sends the diagram to the
    ' default printer: the PDF queue (.ci/run) writes it in ~/PDF.
    <Fact>
    Public Sub PrintDiagramAfterPreviewWritesAPdf()
        Dim before = Pdfs()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = PlotLog())
        Try
            Dim done = UiThread.Press(plot.ToolStripMenuItem2)
            Dim preview = UiThread.WaitForDialog(Nothing)
            UiThread.Pump()
            UiThread.Run(Sub() preview.Close())
            done.Wait(10000)
            done = UiThread.Press(plot.PrintDiagramToolStripMenuItem)
            UiThread.WaitForDialog(Nothing)
            UiThread.Xdotool("key Return")
            done.Wait(10000)
            Assert.Contains(NewPdfs(before), Function(f) File.ReadAllText(f).Contains("/Image"))
        Finally
            UiThread.Run(Sub() plot.Dispose())
        End Try
    End Sub

    ''' <summary>File > Open of the file, its message boxes answered Yes; gives back what they showed.</summary>
    Private Shared Function OpenAnswered(plot As Section1, file As String) As List(Of String)
        Dim shown As New List(Of String), timer As Timer = Nothing
        UiThread.Run(Sub() timer = AnswerBoxes(shown, DialogResult.Yes))
        UiThread.FileMenu(plot.ToolStripMenuItem22, file)
        UiThread.Run(Sub() timer.Dispose())
        Return shown
    End Function

    ' Open of a file that is not a log, answered Yes, clears the drawings' records with the
    ' screen, and tells that the file did not read.
    <Fact>
    Public Sub OpenOfANonLogFileClearsTheRecords()
        Dim notes = Path.Combine(Path.GetTempPath(), "tools-notes.drl")
        File.WriteAllLines(notes, {"Some notes"})
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub()
                         plot = PlotLog()
                         DrawTextAndLine(plot)
                     End Sub)
        Dim shown = OpenAnswered(plot, notes)
        UiThread.Run(Sub()
                         Try
                             Assert.Contains(shown, Function(m) m.StartsWith("Open File Error: "))
                             Assert.Equal({0, 0}, {CInt(Field(plot, "gu")), CInt(Field(plot, "gv"))})
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Open of a log without curves takes the curve labels (the scale ends) of the log shown off.
    <Fact>
    Public Sub OpenOfALogWithoutCurvesTakesTheCurveLabelsOff()
        Dim las = Path.Combine(Path.GetTempPath(), "tools-labels.las")
        File.WriteAllLines(las, {"~Curve", " DEPT.M :", " GR.API :", "~A DEPTH GR", "1.0 45.5", "3.0 60.25"})
        Dim log = Path.Combine(Path.GetTempPath(), "tools-labels.drl")
        File.Delete(log)
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = PlotLog())
        UiThread.FileMenu(plot.ToolStripMenuItem21, log)
        UiThread.FileMenu(plot.ImportLASToolStripMenuItem, las, answer:=Sub(curves) UiThread.Run(Sub()
                                                                                                  With MyProject.Forms.Curveplot1
                                                                                                      .TextBox3.Text = "1" : .ComboBox1.SelectedIndex = 0 : .ComboBox2.SelectedItem = "Line"
                                                                                                      .Button1.PerformClick()
                                                                                                  End With
                                                                                              End Sub))
        UiThread.Run(Sub() Assert.Contains("60.25", Texts(plot)))
        UiThread.FileMenu(plot.ToolStripMenuItem22, log, ok:=True)
        UiThread.Run(Sub()
                         Try
                             Assert.DoesNotContain("60.25", Texts(plot))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A log file that does not read through (a colour name no converter knows) ends the Open
    ' with the error shown, and frees file number 1.
    <Fact>
    Public Sub OpenOfABadLogFileClosesIt()
        Dim bad = Path.Combine(Path.GetTempPath(), "tools-bad.drl")
        File.WriteAllLines(bad, {"Logplotms Log File", "now", "[Lines]", "1", "1", "2", "3", "4", "1", "NoSuchColour", "0", "Line", "0"})
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = PlotLog())
        Dim shown = OpenAnswered(plot, bad)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(2, shown.Count)
                             Assert.StartsWith("Open File Error: ", shown(1))
                             Assert.Equal(1, FreeFile())
                             Assert.Equal(0, plot.DrawLine1.Lines.Count)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

End Class

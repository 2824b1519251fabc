Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The map window's drawing tools, undo and redo, Delete, Delete All, plan files, the background
' image, patterns, the symbol legend and the print page.
Public Class XYGraphToolTests

    ''' <summary>A map of three samples from a new sheet, through XYOpt with autoscale (UI thread);
    ''' the sheet is closed after.</summary>
    Private Shared Function Map() As XYGraph1
        ' The rows are split on commas into a jagged string array, with the header row first; each
        ' of the three sample rows gives a symbol number, a colour number and an easting and
        ' northing, so the map gets three points.
        NewSheet({"ID #,Name,Symbol,Color,Easting,Northing", "S1,granite,3,2,100,300", "S2,basalt,5,4,200,400", "S3,andesite,2,1,150,350"}.Select(Function(r) r.Split(","c)).ToArray())
        ' The sheet form is kept so that its Tag can index FState and so that it can be closed
        ' once the map exists.
        Dim sheet = Main.ActiveMdiChild
        ' The current column settings are saved before they are overwritten, and they are put back
        ' after the plot is built, so tests that run later see the same globals.
        Dim columns = {SampleCol, NameCol, SymbolCol, ColorCol, XCol, YCol}
        ' The globals point at the six header columns in order, numbered 1 to 6, which is the
        ' layout the options window reads when it builds the plot.
        SampleCol = 1 : NameCol = 2 : SymbolCol = 3 : ColorCol = 4 : XCol = 5 : YCol = 6
        Main.ClassificationPlotToolStripMenuItem.PerformClick()
        ' CheckBox2 is ticked before Button1 is pressed, so the map is built with autoscale.
        MyProject.Forms.XYOpt.CheckBox2.Checked = True
        MyProject.Forms.XYOpt.Button1.PerformClick()
        SampleCol = columns(0) : NameCol = columns(1) : SymbolCol = columns(2) : ColorCol = columns(3) : XCol = columns(4) : YCol = columns(5)
        ' The sheet's FState entry is found through Val of its Tag, and Edit1 is set False on it
        ' before the sheet is closed.
        FState(Val(sheet.Tag)).Edit1 = False
        sheet.Close()
        ' The new map is read from XYPlot at index ArrayCount3 after the options window has built
        ' it.
        Return XYPlot(ArrayCount3)
    End Function

    ''' <summary>A line (its options answered OK) dragged from (200, 150) to (400, 300), then a
    ''' symbol (character 40, turned 30 degrees) placed at (300, 200).</summary>
    Private Shared Sub DrawLineAndSymbol(map As XYGraph1)
        ' BeginInvoke queues the OK press, so it runs only once the tool's modal options dialog is
        ' pumping messages; pressed directly, it would come before the dialog exists.
        map.BeginInvoke(Sub() MyProject.Forms.boxoptions1.Button1.PerformClick())
        map.ToolStripButton5.PerformClick()
        ' The drag coordinates are pixels on TChart1, not data values.
        Drag(map.TChart1, 200, 150, 400, 300)
        ' The symbol dialog is answered the same way, through a queued call that sets character 40
        ' and a 30 degree turn and then presses OK.
        map.BeginInvoke(Sub()
                            MyProject.Forms.Font2.NumericUpDown1.Value = 40 : MyProject.Forms.Font2.NumericUpDown2.Value = 30
                            MyProject.Forms.Font2.Button1.PerformClick()
                        End Sub)
        map.ToolStripButton6.PerformClick()
        ' A down and an up at the same pixel make a click rather than a drag, so the symbol is
        ' placed at (300, 200).
        Mouse(map.TChart1, "OnMouseDown", 300, 200)
        Mouse(map.TChart1, "OnMouseUp", 300, 200)
    End Sub

    ''' <summary>The text tool (its text dialog answered with Return) places its text at (250, y).</summary>
    Private Shared Sub PlaceText(map As XYGraph1, Optional y As Integer = 120)
        ' The press is run through UiThread.Press so that the modal text dialog does not block
        ' this thread; the dialog is found and Return is sent to it, and then the press is awaited
        ' for up to ten seconds.
        Dim done = UiThread.Press(map.ToolStripButton7)
        WaitForDialog(Nothing)
        UiThread.Xdotool("key Return")
        done.Wait(10000)
        ' The placing click runs back on the UI thread after the dialog has closed.
        UiThread.Run(Sub()
                         Mouse(map.TChart1, "OnMouseDown", 250, y)
                         Mouse(map.TChart1, "OnMouseUp", 250, y)
                     End Sub)
    End Sub

    Private Shared Function Texts(map As XYGraph1) As String()
        ' Only active rectangle tools with non-empty text are counted, so a text tool that is
        ' switched off or blank does not appear in the result.
        Return map.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active And t.Text <> "").Select(Function(t) t.Text).ToArray()
    End Function

    ' The line tool leaves a line on the chart recorded at its two ends; the symbol tool records
    ' the chosen character and turn at the click, and the chart draws it; a filled box is
    ' recorded with the fill pattern of its options.
    <Fact>
    Public Sub ToolsRecordAndDrawWhatIsDrawn()
        ' The whole test runs on the UI thread because Map and the tool presses must run there.
        UiThread.Run(Sub()
                         Dim m = Map()
                         Try
                             DrawLineAndSymbol(m)
                             Assert.Equal(1, m.DrawLine1.Lines.Count)
                             ' Private fields are read through Field by their names as they stand;
                             ' the first drawn object is stored at index 1, not 0.
                             Assert.Equal(1, CInt(Field(m, "ᢰ")))
                             ' The stored start x is compared, to six decimals, with the axis
                             ' value of screen x 200, so the line ends are kept in data units
                             ' rather than pixels.
                             Assert.Equal(m.Points1.XScreenToValue(200), DirectCast(Field(m, "ᣖ"), Double())(1), 6)
                             Assert.Equal(m.Points1.YScreenToValue(300), DirectCast(Field(m, "lineEndY"), Double())(1), 6)
                             Assert.Equal(1, CInt(Field(m, "ᙊᙂ")))
                             ' Character 40 and the 30 degree turn are both read back as Single
                             ' values at index 1.
                             Assert.Equal({40.0F, 30.0F}, {DirectCast(Field(m, "ᙆᙂ"), Single())(1), DirectCast(Field(m, "ᤖ"), Single())(1)})
                             ' Draw forces a paint, and the NTE count is checked only after that
                             ' paint.
                             m.TChart1.Draw()
                             Assert.Equal(1, CInt(Field(m, "NTE")))
                             m.BeginInvoke(Sub()
                                               ' Cross is picked in the box options before OK, so
                                               ' the filled box takes that hatch.
                                               MyProject.Forms.boxoptions1.ComboBox2.SelectedItem = "Cross"
                                               MyProject.Forms.boxoptions1.Button1.PerformClick()
                                           End Sub)
                             m.ToolStripButton12.PerformClick()
                             Drag(m.TChart1, 150, 100, 250, 180)
                             ' The filled box counts as a second entry in DrawLine1.Lines, so its
                             ' kind and hatch are read at index 2; the line stays at index 1.
                             Assert.Equal(2, m.DrawLine1.Lines.Count)
                             Assert.Equal("FilledBox", DirectCast(Field(m, "ᣞ"), String())(2))
                             Assert.Equal(Drawing2D.HatchStyle.Cross, DirectCast(Field(m, "ᣚ"), Drawing2D.HatchStyle())(2))
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Undo takes the newest object off (the symbol, then the line), Redo puts the last one back.
    <Fact>
    Public Sub UndoRemovesTheLastObjectAndRedoRestoresIt()
        ' The map is built, drawn on and disposed inside one UI-thread run.
        UiThread.Run(Sub()
                         Dim m = Map()
                         Try
                             DrawLineAndSymbol(m)
                             ' The first undo takes off the symbol, which is the newest object,
                             ' and leaves the line in place.
                             m.ToolStripButton2.PerformClick()
                             Assert.Equal(0, CInt(Field(m, "NTE")))
                             Assert.Equal(4, DirectCast(Field(m, "SymbolColor"), Color()).Length)
                             Assert.Equal(1, m.DrawLine1.Lines.Count)
                             ' The second undo takes off the line, which leaves no line items.
                             m.UndoDrawToolStripMenuItem.PerformClick()
                             Assert.Equal(0, m.DrawLine1.Lines.Count)
                             ' Redo becomes enabled once something has been undone.
                             Assert.True(m.ToolStripMenuItem11.Enabled)
                             m.ToolStripMenuItem11.PerformClick()
                             Assert.Equal(1, m.DrawLine1.Lines.Count)
                             Assert.Equal(1, CInt(Field(m, "ᢰ")))
                             ' One redo brings back only the line, and Redo is disabled again
                             ' after it even though the symbol was also undone.
                             Assert.False(m.ToolStripMenuItem11.Enabled)
                             ' Undo and redo leave the three sample points alone.
                             Assert.Equal(3, m.Points1.Count)
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' With the select tool a click on a line picks it, and the Delete key takes it off; so too a
    ' symbol, and a text picked after a line (the line stays; the text after it keeps its place).
    <Fact>
    Public Sub DeleteKeyRemovesThePickedLineAndSymbol()
        ' m is declared outside the UI-thread runs because PlaceText drives a modal dialog from
        ' this thread between them.
        Dim m As XYGraph1 = Nothing
        UiThread.Run(Sub()
                         m = Map()
                         Try
                             DrawLineAndSymbol(m)
                             m.ToolStripButton9.PerformClick()
                             ' (300, 225) lies on the line: halfway from x 200 to x 400, y goes
                             ' from 150 to 150 + (300 − 150) / 2 = 225.
                             Mouse(m.TChart1, "OnMouseDown", 300, 225)
                             Mouse(m.TChart1, "OnMouseUp", 300, 225)
                             ' OnKeyDown is protected, so it is called through reflection to send
                             ' Delete to the chart as a key press.
                             GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.TChart1, {New KeyEventArgs(Keys.Delete)})
                             Assert.Equal(0, m.DrawLine1.Lines.Count)
                             Assert.Equal(0, CInt(Field(m, "ᢰ")))
                             ' The symbol count stays at 1 because only the picked line is
                             ' removed.
                             Assert.Equal(1, CInt(Field(m, "ᙊᙂ")))
                             ' A mouse-down two pixels right of and three below the symbol picks
                             ' it, and no mouse-up is needed before Delete.
                             Mouse(m.TChart1, "OnMouseDown", 302, 203)
                             GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.TChart1, {New KeyEventArgs(Keys.Delete)})
                             Assert.Equal(0, CInt(Field(m, "ᙊᙂ")))
                             ' The line and symbol are drawn again so that the last part has a
                             ' line that must survive the text delete.
                             DrawLineAndSymbol(m)
                         Catch
                             m.Dispose()
                             Throw
                         End Try
                     End Sub)
        PlaceText(m)
        ' A second text is placed at y 60, above the first one at y 120.
        PlaceText(m, 60)
        UiThread.Run(Sub()
                         Try
                             ' Last picks the newest active "Enter Text" tool, and its vertical
                             ' middle is noted to check later that it does not move.
                             Dim second = m.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Last(Function(t) t.Active And t.Text = "Enter Text")
                             Dim middle = second.Top + second.Height / 2
                             m.ToolStripButton9.PerformClick()
                             Mouse(m.TChart1, "OnMouseDown", 300, 225)
                             Mouse(m.TChart1, "OnMouseUp", 300, 225)
                             ' After the line is picked, a click at (252, 120) picks the first
                             ' text, and Delete then removes only that text.
                             Mouse(m.TChart1, "OnMouseDown", 252, 120)
                             Mouse(m.TChart1, "OnMouseUp", 252, 120)
                             GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.TChart1, {New KeyEventArgs(Keys.Delete)})
                             Assert.Equal(1, m.DrawLine1.Lines.Count)
                             ' Single confirms that exactly one active "Enter Text" is left, and
                             ' its middle must match the noted one to zero decimals.
                             Dim kept = m.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Single(Function(t) t.Active And t.Text = "Enter Text")
                             Assert.Equal(middle, kept.Top + kept.Height / 2, 0)
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Delete All, once confirmed, clears the drawn lines and symbols.
    <Fact>
    Public Sub DeleteAllClearsTheDrawings()
        Dim m As XYGraph1 = Nothing
        UiThread.Run(Sub()
                         m = Map()
                         DrawLineAndSymbol(m)
                     End Sub)
        ' Delete All asks for confirmation in a modal box, so the press goes through
        ' UiThread.Press and Return is sent from this thread.
        Dim done = UiThread.Press(m.DeleteAllToolStripMenuItem)
        WaitForDialog(Nothing)
        UiThread.Xdotool("key Return")
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(0, m.DrawLine1.Lines.Count)
                             Assert.Equal({0, 0}, {CInt(Field(m, "ᢰ")), CInt(Field(m, "ᙊᙂ"))})
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A saved plan holds the drawn line, text and symbol; an undone text is redone; the plan opened
    ' again gives the same objects, also where the decimal separator is a comma.
    <Fact>
    Public Sub PlanSavedAndOpenedGivesTheSameObjects()
        ' The fixed temp file is deleted first so that an old plan cannot pass the checks.
        Dim plan = Path.Combine(Path.GetTempPath(), "tools-map.pln")
        File.Delete(plan)
        Dim m As XYGraph1 = Nothing
        Dim x1 As Double
        ' de-DE uses a comma as its decimal separator; the culture is set on this thread and put
        ' back in the Finally.
        Dim comma = Globalization.CultureInfo.GetCultureInfo("de-DE"), before = Globalization.CultureInfo.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = comma
        Try
            UiThread.Run(Sub()
                             m = Map()
                             DrawLineAndSymbol(m)
                             ' The stored start x at index 1 is kept to compare with the saved
                             ' file and with the reopened plan.
                             x1 = DirectCast(Field(m, "ᣖ"), Double())(1)
                         End Sub)
            PlaceText(m)
            UiThread.Run(Sub() Assert.Contains("Enter Text", Texts(m)))
            UiThread.FileMenu(m.ToolStripMenuItem12, plan)
            ' Each line is trimmed so that padding does not affect the comparisons.
            Dim saved = File.ReadAllLines(plan).Select(Function(l) l.Trim()).ToArray()
            ' Values are found by their offset from each section header: the count is 1 line after
            ' [Lines], the start x 3 lines after and the kind "Line" 9 lines after.
            Dim at = Array.IndexOf(saved, "[Lines]")
            Assert.Equal("1", saved(at + 1))
            ' CDbl parses the saved x with this thread's culture, here de-DE, and the result must
            ' match x1 to three decimals.
            Assert.Equal(x1, CDbl(saved(at + 3)), 3)
            Assert.Equal("Line", saved(at + 9))
            ' In [Text] and [Symbols], the count is at offset 1 and the text or the character,
            ' here 40, is at offset 4.
            Assert.Equal({"1", "Enter Text"}, {saved(Array.IndexOf(saved, "[Text]") + 1), saved(Array.IndexOf(saved, "[Text]") + 4)})
            Assert.Equal({"1", "40"}, {saved(Array.IndexOf(saved, "[Symbols]") + 1), saved(Array.IndexOf(saved, "[Symbols]") + 4)})
            UiThread.Run(Sub()
                             ' Undo removes the text because it is the newest object, and redo
                             ' restores it; a final undo takes it off again, so only the reopened
                             ' plan can bring it back.
                             m.UndoDrawToolStripMenuItem.PerformClick()
                             Assert.Empty(Texts(m))
                             m.ToolStripMenuItem11.PerformClick()
                             Assert.Equal({"Enter Text"}, Texts(m))
                             m.UndoDrawToolStripMenuItem.PerformClick()
                         End Sub)
            ' ToolStripMenuItem14 opens the plan that was just saved, over the map whose text was
            ' undone.
            UiThread.FileMenu(m.ToolStripMenuItem14, plan)
            UiThread.Run(Sub()
                             Try
                                 Assert.Equal(1, m.DrawLine1.Lines.Count)
                                 Assert.Equal(x1, m.DrawLine1.Lines(0).StartPos.X, 3)
                                 Assert.Equal({"Enter Text"}, Texts(m))
                                 ' After the plan is opened, each of the four counters read
                                 ' through Field is 1.
                                 Assert.Equal({1, 1, 1, 1}, {CInt(Field(m, "ᢰ")), CInt(Field(m, "uo")), CInt(Field(m, "ᙊᙂ")), CInt(Field(m, "NTE"))})
                                 ' The three sample points survive the plan load.
                                 Assert.Equal(3, m.Points1.Count)
                             Finally
                                 m.Dispose()
                             End Try
                         End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub

    ' A text stays at its place on the map when Resize Plot changes the chart's size.
    <Fact>
    Public Sub TextFollowsResizePlot()
        Dim m As XYGraph1 = Nothing
        Dim place As Double()
        UiThread.Run(Sub() m = Map())
        PlaceText(m)
        ' The data position of pixel (250, 120) is noted before the resize, while that pixel still
        ' marks the text.
        UiThread.Run(Sub() place = {m.Points1.XScreenToValue(250), m.Points1.YScreenToValue(120)})
        Dim done = UiThread.Press(m.ToolStripMenuItem10)
        WaitForDialog(Nothing)
        ' The plot size dialog is answered with 12 and 9.
        UiThread.Run(Sub() AnswerPlotSize("12", "9"))
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             m.TChart1.Draw()
                             Dim text = m.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().First(Function(t) t.Active And t.Text = "Enter Text")
                             ' After a redraw, the text's left edge must sit within one pixel of
                             ' the noted x, converted back to screen.
                             Assert.InRange(text.Left, m.Points1.CalcXPosValue(place(0)) - 1, m.Points1.CalcXPosValue(place(0)) + 1)
                             ' The vertical middle, with Height halved by integer division, must
                             ' sit within one pixel of the noted y.
                             Assert.InRange(text.Top + text.Height \ 2, m.Points1.CalcYPosValue(place(1)) - 1, m.Points1.CalcYPosValue(place(1)) + 1)
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A plan file that does not read through ends the Open with a message and frees file number 1;
    ' the All Files filter is refused with a message.
    <Fact>
    Public Sub OpenOfABadPlanClosesIt()
        Dim bad = Path.Combine(Path.GetTempPath(), "tools-bad.pln")
        ' The file has a plan header and a one-line [Lines] section, and it ends on a token the
        ' reader cannot take, so reading fails partway through.
        File.WriteAllLines(bad, {"Logplotms MS Plan File", "now", "[Lines]", "1", "1", "2", "3", "4", "1", "NoSuchColour"})
        Dim m As XYGraph1 = Nothing
        Dim shown As String = Nothing
        UiThread.Run(Sub() m = Map())
        ' The answer callback receives the message form, or Nothing; it records the form's title
        ' and closes it, and the ?. operator skips both when no form is shown.
        UiThread.FileMenu(m.ToolStripMenuItem14, bad, answer:=Sub(f) UiThread.Run(Sub()
                                                                                     shown = f?.Text
                                                                                     f?.Close()
                                                                                 End Sub))
        UiThread.Run(Sub()
                         Assert.Equal("Open File Error", shown)
                         ' FreeFile returns 1 only if file number 1 is no longer open, so this
                         ' shows that the plan was closed after the error.
                         Assert.Equal(1, FreeFile())
                         ' Filter index 2 is set, and the next Open is expected to be refused with
                         ' a message that is answered OK.
                         m.OpenFileDialog1.FilterIndex = 2
                     End Sub)
        UiThread.FileMenu(m.ToolStripMenuItem14, bad, ok:=True)
        UiThread.Run(Sub()
                         Try
                             ' Neither open loads any line from the bad file.
                             Assert.Equal(0, m.DrawLine1.Lines.Count)
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A picture opened as background fills the chart; Remove takes it away and lets it go.
    <Fact>
    Public Sub BackgroundImageOpensAndIsRemoved()
        Dim png = Path.Combine(Path.GetTempPath(), "tools-map.png")
        ' A 20 × 10 PNG is written, so its width of 20 can be checked after it loads.
        Using b As New Bitmap(20, 10)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim m As XYGraph1 = Nothing
        UiThread.Run(Sub()
                         m = Map()
                         ' The open dialog's filter is set to index 8 before Change is used.
                         m.OpenFileDialog1.FilterIndex = 8
                     End Sub)
        UiThread.FileMenu(m.ChangeToolStripMenuItem, png)
        UiThread.Run(Sub()
                         Try
                             Assert.True(m.ChartImage1.Active)
                             Assert.Equal(20, m.ChartImage1.Image.Width)
                             m.RemoveToolStripMenuItem.PerformClick()
                             Assert.False(m.ChartImage1.Active)
                             ' After Remove the image is set to Nothing as well as switched off.
                             Assert.Null(m.ChartImage1.Image)
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Patterns shows each fill pattern numbered; Symbol Descriptions lists each rock's symbol; Save
    ' Diagram As opens the export window; the print page draws the chart inside the margins.
    <Fact>
    Public Sub PatternsLegendAndPrintPage()
        UiThread.Run(Sub()
                         Dim m = Map()
                         Try
                             m.PatternsSymbolsToolStripMenuItem.PerformClick()
                             Dim pats = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Patterns")
                             ' The window holds 53 controls, and the Tag of the last one, at index
                             ' 52, must be a defined HatchStyle.
                             Assert.Equal(53, pats.Controls.Count)
                             Assert.True([Enum].IsDefined(GetType(Drawing2D.HatchStyle), pats.Controls(52).Tag))
                             pats.Close()
                             m.SymbolDescriprtionsToolStripMenuItem.PerformClick()
                             ' andesite comes from sample S3, so the legend lists every rock on
                             ' the map.
                             Assert.Contains("andesite", MyProject.Forms.SymbLeg1.RichTextBoxPrintCtrl1.Text)
                             MyProject.Forms.SymbLeg1.Close()
                             m.SaveDiagramAsToolStripMenuItem.PerformClick()
                             Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Export Diagram").Close()
                             Dim page As New Bitmap(850, 1100)
                             Using g = Graphics.FromImage(page)
                                 g.Clear(System.Drawing.Color.White)
                                 ' The margin bounds are x 100 to 750 and y 100 to 1000 on an 850
                                 ' × 1100 page.
                                 Dim args As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                                 ' OnPrintPage is protected, so it is called through reflection to
                                 ' raise PrintDocument1's page handler on this bitmap.
                                 GetType(Printing.PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.PrintDocument1, {args})
                             End Using
                             ' Eighty pixels are sampled along y 300, from x 100 to x 100 + 79 × 8
                             ' = 732, which is inside the margins; at least one of them must not
                             ' be white.
                             Assert.True(Enumerable.Range(0, 80).Any(Function(i) page.GetPixel(100 + i * 8, 300).ToArgb() <> System.Drawing.Color.White.ToArgb()))
                             ' A pixel at (20, 20), outside the margins, must stay white.
                             Assert.Equal(System.Drawing.Color.White.ToArgb(), page.GetPixel(20, 20).ToArgb())
                         Finally
                             m.Dispose()
                         End Try
                     End Sub)
    End Sub

End Class

Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My
Imports Steema.TeeChart.Styles

' The drill hole / sample map: Plot > Drill Hole/Sample Map on a sheet, XYOpt, and the map window
' (XYGraph1) it opens on the main window's default instance.
Public Class XYGraphTests
    Implements IDisposable

    Private Shared ReadOnly Samples As String()() = {
        New String() {"ID #", "Name", "Symbol", "Color", "Easting", "Northing", "Data"},
        New String() {"S1", "granite", "3", "2", "120.5", "340", "1"},
        New String() {"S2", "basalt", "5", "4", "80.1", "310", "3"},
        New String() {"S3", "andesite", "2", "1", "150", "290", "8"},
        New String() {"S4", "granite", "4", "3", "95.4", "365", "4"}}

    Private before As Form()
    Private columns As Integer()

    Public Sub New()
        UiThread.Run(Sub()
                         Main.Show()
                         before = Main.MdiChildren
                         columns = {SampleCol, NameCol, SymbolCol, ColorCol, XCol, YCol, DataCol, InclCol}
                         SampleCol = 1 : NameCol = 2 : SymbolCol = 3 : ColorCol = 4 : XCol = 5 : YCol = 6 : DataCol = 7 : InclCol = 12
                     End Sub)
    End Sub

    ' Maps are disposed (their close asks first), sheets closed; the column settings come back.
    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub()
                         For Each f In Main.MdiChildren.Except(before)
                             If TypeOf f Is XYGraph1 Then
                                 f.Dispose()
                             Else
                                 FState(Val(f.Tag)).Edit1 = False
                                 f.Close()
                             End If
                         Next
                         SampleCol = columns(0) : NameCol = columns(1) : SymbolCol = columns(2) : ColorCol = columns(3)
                         XCol = columns(4) : YCol = columns(5) : DataCol = columns(6) : InclCol = columns(7)
                         Main.Activate()
                     End Sub)
    End Sub

    ''' <summary>A new sheet holding the rows from grid row 1, then XYOpt from the Plot menu, set by
    ''' setOptions and confirmed; gives back the map it opened (call on the UI thread).</summary>
    Private Shared Function MapOf(rows As String()(), setOptions As Action(Of XYOpt)) As XYGraph1
        NewSheet(rows)
        Main.ClassificationPlotToolStripMenuItem.PerformClick()
        Dim opt = MyProject.Forms.XYOpt
        setOptions(opt)
        opt.Button1.PerformClick()
        Return XYPlot(ArrayCount3)
    End Function

    Private Shared Function MarkText(map As XYGraph1, i As Integer) As String
        Dim e As New GetSeriesMarkEventArgs(i, "")
        map.Points1_GetSeriesMark(map.Points1, e)
        Return e.MarkText
    End Function

    ' The job: the map opens as a child of the main window named after the sheet, with one point
    ' per sample at its easting/northing in its colour and symbol, labelled with its ID, under the
    ' title and axis titles chosen in XYOpt; the read-out follows the mouse.
    <Fact>
    Public Sub MapShowsEachSampleAtItsEastingAndNorthing()
        UiThread.Run(Sub()
                         Dim map = MapOf(Samples, Sub(o)
                                                      o.TextBox1.Text = "Samples"
                                                      o.TextBox2.Text = "Easting" : o.TextBox3.Text = "Northing"
                                                      o.CheckBox1.Checked = True : o.RadioButton1.Checked = True
                                                      o.CheckBox2.Checked = True
                                                  End Sub)
                         Assert.Same(Main, map.MdiParent)
                         Dim sheet = Main.MdiChildren.Except({map}).Last().Text
                         Assert.Equal("XYPlot (" & ArrayCount3 & ")-" & sheet.Substring(sheet.IndexOf("-") + 1), map.Text)
                         Assert.Equal(4, map.Points1.Count)
                         Assert.Equal({120.5, 80.1, 150, 95.4}, Enumerable.Range(0, 4).Select(Function(i) Math.Round(map.Points1.XValues(i), 1)))
                         Assert.Equal({340.0, 310, 290, 365}, Enumerable.Range(0, 4).Select(Function(i) map.Points1.YValues(i)))
                         Assert.Equal({2, 4, 1, 3}.Select(Function(c) ColorTranslator.FromOle(ColSet1(c)).ToArgb()),
                                      Enumerable.Range(0, 4).Select(Function(i) map.Points1(i).Color.ToArgb()))
                         ' Symbol n is character 32 + n of the symbol font, drawn instead of the pointer.
                         Assert.Equal({35.0F, 37, 34, 36}, DirectCast(Field(map, "SymbolCode"), Single()).Take(4))
                         Dim style As New GetPointerStyleEventArgs(0, PointerStyles.Rectangle)
                         map.Points1_GetPointerStyle(map.Points1, style)
                         Assert.Equal(PointerStyles.Nothing, style.Style)
                         Assert.True(map.Points1.Marks.Visible)
                         Assert.Equal({"S1", "S2", "S3", "S4"}, Enumerable.Range(0, 4).Select(Function(i) MarkText(map, i)))
                         Assert.Equal("Samples", map.TChart1.Chart.Header.Text)
                         Assert.Equal("Easting", map.TChart1.Axes.Bottom.Title.Text)
                         Assert.Equal("Northing", map.TChart1.Axes.Left.Title.Text)
                         Assert.True(map.TChart1.Axes.Bottom.Minimum <= 80.1 And map.TChart1.Axes.Bottom.Maximum >= 150)
                     End Sub)
        Dim chart As Steema.TeeChart.TChart = Nothing
        Dim px As Point
        UiThread.Pump()
        UiThread.Run(Sub()
                         chart = XYPlot(ArrayCount3).TChart1
                         px = New Point(XYPlot(ArrayCount3).Points1.CalcXPosValue(120.5), XYPlot(ArrayCount3).Points1.CalcYPosValue(340))
                     End Sub)
        UiThread.Click(chart, New Rectangle(px, New Size(1, 1)))
        UiThread.Run(Sub()
                         Dim map = XYPlot(ArrayCount3)
                         Assert.InRange(CDbl(map.XToolStripTextBox1.Text), 118, 123)
                         Assert.InRange(CDbl(map.YToolStripTextBox1.Text), 338, 342)
                     End Sub)
        ' Closing asks first; No keeps the map, Yes closes it.
        Dim closing = XYPlot(ArrayCount3)
        For Each answer In {DialogResult.No, DialogResult.Yes}
            Assert.Equal({"Close Map?: Exiting will delete all. Do you want to close the map and delete all?"}, Answering(Sub() closing.Close(), answer))
            UiThread.Run(Sub() Assert.Equal(answer = DialogResult.No, Main.MdiChildren.Contains(closing)))
        Next
        UiThread.Run(Sub() Assert.True(closing.IsDisposed))
    End Sub

    ' GetGraphCoords: rows of one sample ID make one point, at the first row's place; symbols
    ' outside 1 to 24 and colours outside 1 to 14 become 5. GetGraphCoords2 takes a blank
    ' inclination as 360.
    <Fact>
    Public Sub RowsOfOneSampleMakeOnePointAndCodesOutOfRangeBecomeFive()
        UiThread.Run(Sub()
                         Dim rows = {Samples(0).Concat({"Depth", "Length", "Datum", "Bearing", "Incl"}).ToArray(),
                                     New String() {"H1", "granite", "3", "2", "10", "20", "1", "", "", "", "", "45"},
                                     New String() {"H1", "granite", "3", "2", "11", "21", "1"},
                                     New String() {"H2", "basalt", "30", "20", "30", "40", "2"}}
                         Dim map = MapOf(rows, Sub(o) o.CheckBox2.Checked = True)
                         Assert.Equal(2, map.Points1.Count)
                         Assert.Equal({10.0, 30}, {map.Points1.XValues(0), map.Points1.XValues(1)})
                         Assert.Equal({20.0, 40}, {map.Points1.YValues(0), map.Points1.YValues(1)})
                         Assert.Equal(37.0F, DirectCast(Field(map, "SymbolCode"), Single())(1))
                         Assert.Equal(ColorTranslator.FromOle(ColSet1(5)).ToArgb(), map.Points1(1).Color.ToArgb())
                         Assert.Equal({45.0F, 360, 360}, GlobIncl.Skip(1).Take(3))
                     End Sub)
    End Sub

    ' Without autoscale the axes take the limits from XYOpt and only the samples within them are
    ' plotted.
    <Fact>
    Public Sub FixedLimitsSetTheAxesAndKeepTheSamplesWithin()
        UiThread.Run(Sub()
                         Dim map = MapOf(Samples, Sub(o)
                                                      o.CheckBox2.Checked = False
                                                      o.TextBox4.Text = "90" : o.TextBox5.Text = "200"
                                                      o.TextBox6.Text = "300" : o.TextBox7.Text = "400"
                                                  End Sub)
                         Assert.Equal({90.0, 200, 300, 400}, {map.TChart1.Axes.Bottom.Minimum, map.TChart1.Axes.Bottom.Maximum,
                                                            map.TChart1.Axes.Left.Minimum, map.TChart1.Axes.Left.Maximum})
                         Assert.Equal({120.5, 95.4}, Enumerable.Range(0, map.Points1.Count).Select(Function(i) Math.Round(map.Points1.XValues(i), 1)))
                     End Sub)
    End Sub

    ''' <summary>Closes the message boxes open now; gives back each one's "title: text".</summary>
    Private Shared Function CloseMessageBoxes() As List(Of String)
        Dim shown As New List(Of String)
        UiThread.Run(Sub()
                         For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                             shown.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                             f.Close()
                         Next
                     End Sub)
        Return shown
    End Function

    ' Options: border size 4, the grid, a label format and the ticks from SetTicks1 change the axes;
    ' Resize Plot gives the chart the size chosen in cm.
    <Fact>
    Public Sub AxesFollowBorderGridLabelFormatAndTicks()
        Dim map As XYGraph1 = Nothing
        UiThread.Run(Sub()
                         map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.ToolStripMenuItem8.PerformClick()
                         Assert.Equal(4, map.TChart1.Axes.Bottom.AxisPen.Width)
                         Assert.Equal({False, False, False, True, False}, {map.ToolStripMenuItem5.Checked, map.ToolStripMenuItem6.Checked, map.ToolStripMenuItem7.Checked, map.ToolStripMenuItem8.Checked, map.ToolStripMenuItem9.Checked})
                         map.ShowGridToolStripMenuItem.PerformClick()
                         Assert.True(map.TChart1.Axes.Left.Grid.Visible)
                         map.ToolStripMenuItem22.PerformClick()
                         Assert.Equal("0.0", map.TChart1.Axes.Bottom.Labels.ValueFormat)
                         map.BeginInvoke(Sub() map.ToolStripMenuItem25.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         MyProject.Forms.SetTicks1.NumericUpDown1.Value = 5
                         MyProject.Forms.SetTicks1.Button1.PerformClick()
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Dim bottom = map.TChart1.Axes.Bottom
                         Assert.Equal((bottom.Maximum - bottom.Minimum) / 5, bottom.Increment, 6)
                         map.BeginInvoke(Sub() map.ToolStripMenuItem10.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub() AnswerPlotSize("10", "8"))
        UiThread.Pump()
        UiThread.Run(Sub()
                         Using g = map.CreateGraphics()
                             Assert.Equal(CInt(10 / 2.54 * g.DpiX), map.TChart1.Width)
                         End Using
                     End Sub)
    End Sub

    ' Borders hides the frame of axis lines, also when the map is drawn again, and shows it again.
    <Fact>
    Public Sub BordersHidesAndShowsTheFrame()
        UiThread.Run(Sub()
                         Dim map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.BordersToolStripMenuItem.PerformClick()
                         map.ToolStripMenuItem17.PerformClick()
                         Assert.False(map.BordersToolStripMenuItem.Checked Or map.TChart1.Axes.Left.AxisPen.Visible Or map.TChart1.Axes.Bottom.AxisPen.Visible)
                         map.BordersToolStripMenuItem.PerformClick()
                         Assert.True(map.BordersToolStripMenuItem.Checked And map.TChart1.Axes.Left.AxisPen.Visible And map.TChart1.Axes.Bottom.AxisPen.Visible)
                     End Sub)
    End Sub

    ' Minor ticks turned on stay on when the map is drawn again (Replot); the axis title font is
    ' kept when its dialog is cancelled and takes the font chosen on OK.
    <Fact>
    Public Sub MinorTicksStayThroughAReplotAndTheTitleFontIsChosen()
        Dim map As XYGraph1 = Nothing
        Dim saved = {AxesTFont1, CStr(AxesTFontSize1), CStr(AxesTFontColor1)}
        UiThread.Run(Sub()
                         map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.TrueToolStripMenuItem2.PerformClick()
                         map.ToolStripMenuItem17.PerformClick()
                         Assert.True(map.TChart1.Axes.Left.MinorTicks.Visible)
                         map.FontDialog1.Font = New Font("DejaVu Serif", 14)
                     End Sub)
        Try
            For Each answer In {"Escape", "Return"}
                UiThread.Run(Sub() map.BeginInvoke(Sub() map.AxesFontToolStripMenuItem.PerformClick()))
                UiThread.Pump()
                UiThread.Xdotool("key " & answer)
                UiThread.Run(Sub() Assert.Equal(If(answer = "Escape", saved(0), "DejaVu Serif"), map.TChart1.Axes.Bottom.Title.Font.Name))
            Next
        Finally
            AxesTFont1 = saved(0) : AxesTFontSize1 = CSng(saved(1)) : AxesTFontColor1 = CInt(saved(2))
        End Try
    End Sub

    ' Paper Size opens on the map fitting its window; a size larger than the window keeps the map
    ' at that size with scroll bars, which move the chart.
    <Fact>
    Public Sub PaperSizeLargerThanTheWindowScrolls()
        Dim map As XYGraph1 = Nothing
        Dim left As Integer
        UiThread.Run(Sub()
                         map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.WindowState = FormWindowState.Maximized
                         map.BeginInvoke(Sub() map.ToolStripMenuItem24.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Assert.True(MyProject.Forms.ResizePlot1.CheckBox1.Checked)
                         AnswerPlotSize("40", "30")
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Assert.True(map.TChart1.Width > map.Width And map.HScrollBar1.Visible And map.VScrollBar1.Visible)
                         left = map.TChart1.Left
                     End Sub)
        UiThread.Click(map.HScrollBar1, New Rectangle(map.HScrollBar1.Width - 30, 0, 10, 20))
        UiThread.Run(Sub() Assert.True(map.TChart1.Left < left))
    End Sub

    ' A click on a point marks it with a square and, with the callout on, names it; Enter in the
    ' go-to box turns point N red and the one chosen before back to its colour, as does a row
    ' chosen in the point list.
    <Fact>
    Public Sub ClickedOrChosenPointIsMarked()
        Dim map As XYGraph1 = Nothing
        Dim px As Point
        UiThread.Run(Sub()
                         map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.WindowState = FormWindowState.Maximized
                         map.ToolStripMenuItem13.PerformClick()
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub() px = New Point(map.Points1.CalcXPosValue(120.5), map.Points1.CalcYPosValue(340)))
        UiThread.Click(map.TChart1, New Rectangle(px, New Size(1, 1)))
        UiThread.Run(Sub()
                         Dim square = map.DrawLine6.Lines(0)
                         Assert.True(square.StartPos.X < 120.5 And square.EndPos.X > 120.5)
                         Assert.Contains("ID: S1", map.TChart1.Tools.OfType(Of Steema.TeeChart.Tools.Annotation).Last(Function(a) a.Active).Text)
                         map.ToolStripTextBox2.Text = "3"
                         map.ToolStripTextBox2.Focus()
                     End Sub)
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal(System.Drawing.Color.Red.ToArgb(), map.Points1(2).Color.ToArgb())
                         map.ToolStripTextBox2.Text = "1"
                     End Sub)
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal(ColorTranslator.FromOle(ColSet1(1)).ToArgb(), map.Points1(2).Color.ToArgb())
                         map.ToolStripButton1.PerformClick()
                         Dim list = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text.StartsWith("Points - "))
                         Dim g = DirectCast(list.Controls(0), Grid)
                         Assert.Equal({"S4", "granite", "95.4", "365"}, Enumerable.Range(1, 4).Select(Function(c) g.Cell(4, c).Text))
                         g.Cell(4, 1).SetFocus()
                         Assert.Equal(System.Drawing.Color.Red.ToArgb(), map.Points1(3).Color.ToArgb())
                         list.Close()
                     End Sub)
    End Sub

    ' File > Open Template draws each line's segment x1,y1,x2,y2; a second template is refused,
    ' and a line that is no segment is reported.
    <Fact>
    Public Sub TemplateDrawsItsSegmentsOnce()
        Dim map As XYGraph1 = Nothing
        For Each lines In {"100,300,150,350|90,280,90,360", "100,300"}
            Dim template = Path.Combine(Path.GetTempPath(), "map-template" & lines.Length & ".dht")
            File.WriteAllLines(template, lines.Split("|"c))
            UiThread.Run(Sub()
                             map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                             map.BeginInvoke(Sub() map.OpenTemplateToolStripMenuItem.PerformClick())
                         End Sub)
            UiThread.Pump()
            UiThread.Xdotool("type --delay 20 " & template)
            UiThread.Xdotool("key Return")
        Next
        Assert.StartsWith("Open File Error: ", Assert.Single(CloseMessageBoxes()))
        UiThread.Run(Sub()
                         map = XYPlot(ArrayCount3 - 1)
                         Assert.Equal(2, map.DrawLine5.Lines.Count)
                         Dim s = map.DrawLine5.Lines(0)
                         Assert.Equal({100.0, 300, 150, 350}, {s.StartPos.X, s.StartPos.Y, s.EndPos.X, s.EndPos.Y})
                         map.BeginInvoke(Sub() map.OpenTemplateToolStripMenuItem.PerformClick())
                     End Sub)
        UiThread.Pump()
        Assert.Equal({"Cannot Load Template: A template is already opened"}, CloseMessageBoxes())
        Array.ForEach(Directory.GetFiles(Path.GetTempPath(), "map-template*.dht"), AddressOf File.Delete)
    End Sub

    ' The text tool puts an editable "Enter Text" box in the chosen font where the chart is
    ' clicked (none when its font dialog is cancelled), and Undo takes it away again; the zoom
    ' box zooms the axes about their middle.
    <Fact>
    Public Sub TextIsPlacedAndUndoneAndTheZoomBoxZooms()
        Dim map As XYGraph1 = Nothing
        Dim p As Point
        UiThread.Run(Sub()
                         map = MapOf(Samples, Sub(o) o.CheckBox2.Checked = True)
                         map.WindowState = FormWindowState.Maximized
                     End Sub)
        For Each answer In {"Escape", "Return"}
            UiThread.Run(Sub() map.BeginInvoke(Sub() map.ToolStripButton7.PerformClick()))
            UiThread.Pump()
            UiThread.Xdotool("key " & answer)
            UiThread.Run(Sub() p = New Point(map.Points1.CalcXPosValue(If(answer = "Escape", 130, 100)), map.Points1.CalcYPosValue(320)))
            UiThread.Click(map.TChart1, New Rectangle(p, New Size(1, 1)))
            If answer = "Escape" Then UiThread.Run(Sub() Assert.DoesNotContain("Enter Text", map.TChart1.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool).Select(Function(t) t.Text)))
        Next
        UiThread.Run(Sub()
                         Dim text = map.TChart1.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool).Last()
                         Assert.Equal("Enter Text", text.Text)
                         Assert.True(text.Active)
                         Assert.Equal(p.X, text.Left)
                         map.UndoDrawToolStripMenuItem.PerformClick()
                         Assert.DoesNotContain(text, map.TChart1.Tools)
                         map.ToolStripTextBox1.Text = "200"
                         map.ToolStripTextBox1.Focus()
                     End Sub)
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub() Assert.Equal((150 - 80.1) / 2, map.TChart1.Axes.Bottom.Maximum - map.TChart1.Axes.Bottom.Minimum, 3))
    End Sub

End Class

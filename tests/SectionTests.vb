Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The log plot: a sheet of depth intervals, Plot > Log Plot's options form, and the Section1
' window it opens.
Public Class SectionTests

    ' Pattern 0 gives no box, colour 20 (outside 1 to 14) falls back to ColSet1(5), and an empty
    ' text gives no note.
    <Fact>
    Public Sub LogPlotDrawsTheSheetIntervals()
        UiThread.Run(Sub()
                         Dim plot = PlotSheet({
                             New String() {"Depth", "Pattern", "Color", "Text"},
                             New String() {"0", "10", "2", "Topsoil"},
                             New String() {"2.5", "0", "3", "Clay"},
                             New String() {"6", "24", "20", ""},
                             New String() {"10", "", "", ""}}, "Test log")
                         Try
                             Assert.Equal("Test log", plot.TChart1.Chart.Header.Text)
                             ' Four rows give three intervals (0 to 2.5, 2.5 to 6, 6 to 10), but
                             ' the one with pattern 0 gets no box, so only two are counted.
                             Assert.Equal(2, CInt(Field(plot, "CatNumber")))
                             ' The box arrays start at index 1. Each top is the depth of a row
                             ' with a pattern, and each bottom is the next row's depth: 0 gives
                             ' 2.5, and 6 gives 10.
                             Dim tops = DirectCast(Field(plot, "RectLeft"), Double())
                             Dim bottoms = DirectCast(Field(plot, "RectRight"), Double())
                             Dim hatches = DirectCast(Field(plot, "HatchStyle2"), Drawing2D.HatchStyle())
                             Dim colours = DirectCast(Field(plot, "PointerBrushColor2"), Color())
                             Assert.Equal({0.0, 6.0}, {tops(1), tops(2)})
                             Assert.Equal({2.5, 10.0}, {bottoms(1), bottoms(2)})
                             ' The sheet's pattern numbers become hatch styles one lower: 10 gives
                             ' 9, and 24 gives 23.
                             Assert.Equal({CType(9, Drawing2D.HatchStyle), CType(23, Drawing2D.HatchStyle)}, {hatches(1), hatches(2)})
                             ' Colours are compared by ToArgb because Color equality also weighs
                             ' whether a colour is named, which would fail for two values with the
                             ' same ARGB.
                             Assert.Equal(ColorTranslator.FromOle(ColSet1(2)).ToArgb(), colours(1).ToArgb())
                             Assert.Equal(ColorTranslator.FromOle(ColSet1(5)).ToArgb(), colours(2).ToArgb())
                             ' Only active rectangle tools with text count as notes, so the third
                             ' row's empty text adds none.
                             Dim notes = plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active AndAlso t.Text <> "").ToList()
                             Assert.Equal({"Topsoil", "Clay"}, notes.Select(Function(t) t.Text))
                             ' A smaller Top is higher on screen, so Topsoil at depth 0 has to lie
                             ' above Clay at 2.5.
                             Assert.True(notes(0).Top < notes(1).Top)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' The depth range chosen in Logplotopt is the axis range, and notes above its top are left out.
    <Fact>
    Public Sub LogPlotKeepsToTheChosenDepthRange()
        UiThread.Run(Sub()
                         ' The two trailing arguments are the depth range's top (3) and bottom
                         ' (8), the values passed on to Logplotopt.
                         Dim plot = PlotSheet({
                             New String() {"Depth", "Pattern", "Color", "Text"},
                             New String() {"0", "10", "2", "Topsoil"},
                             New String() {"4", "21", "3", "Clay"},
                             New String() {"8", "", "", ""}}, "Test log", "3", "8")
                         Try
                             Assert.Equal({3.0, 8.0}, {plot.Points1.Chart.Axes.Left.Minimum, plot.Points1.Chart.Axes.Left.Maximum})
                             ' With the axis inverted, depth grows downwards, so 3 is at the top
                             ' and 8 at the bottom.
                             Assert.True(plot.Points1.Chart.Axes.Left.Inverted)
                             Dim notes = plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active AndAlso t.Text <> "")
                             ' Topsoil starts at 0, above the chosen top of 3, so only Clay at 4
                             ' keeps a note.
                             Assert.Equal({"Clay"}, notes.Select(Function(t) t.Text))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Plot > Log Plot reads the sheet by the columns Options > Define Columns for Log Plot chose,
    ' and names the window after the sheet.
    <Fact>
    Public Sub LogPlotReadsTheDefinedColumns()
        UiThread.Run(Sub()
                         ' Pattern comes before Depth here, so reading this sheet by the default
                         ' column layout would take depths from the pattern column.
                         NewSheet({New String() {"Pattern", "Depth", "Color", "Text"}, New String() {"10", "0", "2", "Topsoil"}, New String() {"", "10", "", ""}})
                         Dim sheet = Main.ActiveMdiChild
                         sheet.Text = "Sheet9-well.plt"
                         ' ToolStripMenuItem5 opens DefColsLog, which is set to take depths from
                         ' column 2 and patterns from column 1.
                         Main.ToolStripMenuItem5.PerformClick()
                         MyProject.Forms.DefColsLog.NumericUpDown1.Value = 2
                         MyProject.Forms.DefColsLog.NumericUpDown2.Value = 1
                         MyProject.Forms.DefColsLog.Button1.PerformClick()
                         Try
                             Main.LogPlotToolStripMenuItem.PerformClick()
                             MyProject.Forms.Logplotopt.Button1.PerformClick()
                             Dim plot = DirectCast(Main.ActiveMdiChild, Section1)
                             ' Read through the defined columns, the single interval runs from 0
                             ' to 10 with pattern 10.
                             Assert.Equal({0.0, 10.0}, {DirectCast(Field(plot, "RectLeft"), Double())(1), DirectCast(Field(plot, "RectRight"), Double())(1)})
                             Assert.Equal(CType(9, Drawing2D.HatchStyle), DirectCast(Field(plot, "HatchStyle2"), Drawing2D.HatchStyle())(1))
                             ' The "-well.plt" ending of the sheet's name carries over to the
                             ' title after the ArrayCount2 number.
                             Assert.Equal("LogPlot (" & ArrayCount2 & ")-well.plt", plot.Text)
                             plot.Dispose()
                         Finally
                             ' DepthCol and PatternCol are shared settings, so they go back to 1
                             ' and 2 to leave the other tests on the usual layout.
                             DepthCol = 1 : PatternCol = 2
                             ' The sheet's FState entry is found by the number in its Tag, and its
                             ' edit flag is cleared before Close.
                             FState(Val(sheet.Tag)).Edit1 = False
                             sheet.Close()
                         End Try
                     End Sub)
    End Sub

    ' A negative depth is reported and opens no log window: the options stay, and Cancel closes them.
    <Fact>
    Public Sub NegativeDepthOpensNoLogWindow()
        ' These variables are filled inside the Answering callback so the later UiThread.Run block
        ' can check and clean up.
        Dim windows = 0, sheet As Form = Nothing
        ' Answering gives back the text of the message boxes shown while its body runs, and the
        ' error is looked for there.
        Dim shown = Answering(Sub()
                                  NewSheet({New String() {"Depth", "Pattern", "Color", "Text"}, New String() {"-10", "10", "2", "Topsoil"}})
                                  sheet = Main.ActiveMdiChild
                                  ' The child-window count is taken before the plot attempt, so an
                                  ' unchanged count proves no log window was opened.
                                  windows = Main.MdiChildren.Length
                                  Main.LogPlotToolStripMenuItem.PerformClick()
                                  MyProject.Forms.Logplotopt.Button1.PerformClick()
                              End Sub)
        UiThread.Run(Sub()
                         Try
                             Assert.Equal(windows, Main.MdiChildren.Length)
                             Assert.Contains("Error Reading Data: Enter a positive depth value, Check Data", shown)
                             Assert.True(MyProject.Forms.Logplotopt.Visible)
                             ' Button2 is the options form's Cancel, which hides the form once the
                             ' error has left it open.
                             MyProject.Forms.Logplotopt.Button2.PerformClick()
                             Assert.False(MyProject.Forms.Logplotopt.Visible)
                         Finally
                             FState(Val(sheet.Tag)).Edit1 = False
                             sheet.Close()
                         End Try
                     End Sub)
    End Sub

End Class

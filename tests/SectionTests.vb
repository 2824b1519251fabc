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
                             Assert.Equal(2, CInt(Field(plot, "CatNumber")))
                             Dim tops = DirectCast(Field(plot, "RectLeft"), Double())
                             Dim bottoms = DirectCast(Field(plot, "RectRight"), Double())
                             Dim hatches = DirectCast(Field(plot, "HatchStyle2"), Drawing2D.HatchStyle())
                             Dim colours = DirectCast(Field(plot, "PointerBrushColor2"), Color())
                             Assert.Equal({0.0, 6.0}, {tops(1), tops(2)})
                             Assert.Equal({2.5, 10.0}, {bottoms(1), bottoms(2)})
                             Assert.Equal({CType(9, Drawing2D.HatchStyle), CType(23, Drawing2D.HatchStyle)}, {hatches(1), hatches(2)})
                             Assert.Equal(ColorTranslator.FromOle(ColSet1(2)).ToArgb(), colours(1).ToArgb())
                             Assert.Equal(ColorTranslator.FromOle(ColSet1(5)).ToArgb(), colours(2).ToArgb())
                             Dim notes = plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active AndAlso t.Text <> "").ToList()
                             Assert.Equal({"Topsoil", "Clay"}, notes.Select(Function(t) t.Text))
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
                         Dim plot = PlotSheet({
                             New String() {"Depth", "Pattern", "Color", "Text"},
                             New String() {"0", "10", "2", "Topsoil"},
                             New String() {"4", "21", "3", "Clay"},
                             New String() {"8", "", "", ""}}, "Test log", "3", "8")
                         Try
                             Assert.Equal({3.0, 8.0}, {plot.Points1.Chart.Axes.Left.Minimum, plot.Points1.Chart.Axes.Left.Maximum})
                             Assert.True(plot.Points1.Chart.Axes.Left.Inverted)
                             Dim notes = plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active AndAlso t.Text <> "")
                             Assert.Equal({"Clay"}, notes.Select(Function(t) t.Text))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

End Class

Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The log plot's headers, graph templates, curve tracks, axes and layout, each through its menu
' item on a log window opened from a sheet.
Public Class SectionLayoutTests

    ''' <summary>A log window on a small sheet, opened with Logplotopt's OK (call on the UI thread).</summary>
    Private Shared Function NewPlot() As Section1
        Return PlotSheet({"Depth|Pattern|Color|Text", "0|10|2|Topsoil", "4|21|3|Clay", "10|||"}.Select(Function(r) r.Split("|"c)).ToArray())
    End Function

    ''' <summary>Texts the plot shows in its text boxes.</summary>
    Private Shared Function Texts(plot As Section1) As List(Of String)
        Return plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active).Select(Function(t) t.Text).ToList()
    End Function

    ' Core Log: CoreEdit's fields, then Corelog1.hdr's labels in the header strip; None takes
    ' them down, and Core Log brings them back (CoreEdit keeps the entered fields).
    <Fact>
    Public Sub CoreHeaderShowsTheEnteredBorehole()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = StartModal(plot.CoreLogToolStripMenuItem)
        UiThread.Run(Sub()
                         MyProject.Forms.CoreEdit.TextBox1.Text = "BH-7"
                         MyProject.Forms.CoreEdit.Button1.PerformClick()
                     End Sub)
        done.Wait(10000)
        UiThread.Run(Sub()
                         Dim shown = Texts(plot)
                         Assert.Contains("BH-7", shown)
                         Assert.Contains("Borehole:", shown)
                         Assert.True(plot.SubChartTool1.Active)
                         plot.NoneToolStripMenuItem.PerformClick()
                         Assert.DoesNotContain("BH-7", Texts(plot))
                         Assert.False(plot.SubChartTool1.Active)
                     End Sub)
        done = StartModal(plot.CoreLogToolStripMenuItem)
        UiThread.Run(Sub() MyProject.Forms.CoreEdit.Button1.PerformClick())
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Assert.Contains("BH-7", Texts(plot))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ''' <summary>The pixel row of the note with the given text.</summary>
    Private Shared Function NoteTop(plot As Section1, text As String) As Integer
        Return plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().First(Function(t) t.Active And t.Text = text).Top
    End Function

    ' A header moves the depth axis down, and the notes with it: each stays at its depth.
    <Fact>
    Public Sub NotesStayAtTheirDepthsUnderAHeader()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = StartModal(plot.CoreLogToolStripMenuItem)
        UiThread.Run(Sub() MyProject.Forms.CoreEdit.Button1.PerformClick())
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Assert.True(plot.Points1.CalcYPosValue(0) > 200)
                             Assert.Equal(plot.Points1.CalcYPosValue(4), NoteTop(plot, "Clay"))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Set Title shows the title above the log; the notes keep their depths, and Save writes them.
    <Fact>
    Public Sub NotesKeepTheirDepthsAfterSetTitle()
        Dim log = IO.Path.Combine(IO.Path.GetTempPath(), "sectitle.drl")
        IO.File.Delete(log)
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = UiThread.Press(plot.SetTitleToolStripMenuItem)
        Dim box = WaitForDialog(Nothing)
        UiThread.Run(Sub()
                         box.Controls.OfType(Of TextBox)().First().Text = "Hole7"
                         box.AcceptButton.PerformClick()
                     End Sub)
        done.Wait(10000)
        UiThread.Run(Sub() Assert.Equal("Hole7", plot.TChart1.Chart.Header.Text))
        UiThread.FileMenu(plot.ToolStripMenuItem21, log)
        UiThread.Run(Sub() plot.Dispose())
        Dim saved = IO.File.ReadAllLines(log).Select(Function(l) l.Trim()).ToArray()
        Dim at = Array.IndexOf(saved, "[Text]")
        Assert.Equal({"Topsoil", "Clay"}, {saved(at + 4), saved(at + 12)})
        Assert.Equal(0.0, Val(saved(at + 3)), 1)
        Assert.Equal(4.0, Val(saved(at + 11)), 1)
    End Sub

    ''' <summary>Runs a menu item whose dialog is modal and waits (up to 10 s) for the dialog; the
    ''' event returned is set when the item's handler has returned.</summary>
    Private Shared Function StartModal(item As ToolStripMenuItem) As Threading.ManualResetEventSlim
        Dim done = UiThread.Press(item)
        WaitForDialog(Nothing)
        Return done
    End Function

    ''' <summary>A file in the temp folder with the given lines.</summary>
    Private Shared Function TempFile(name As String, ParamArray lines As String()) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), name)
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>The points of the curve in sub chart tool t as "depth:value".</summary>
    Private Shared Function CurvePoints(t As Steema.TeeChart.Tools.SubChartTool) As String()
        Dim s = t.Charts(0)(0)
        Return Enumerable.Range(0, s.Count).Select(Function(i) s.YValues(i) & ":" & s.XValues(i)).ToArray()
    End Function

    ' Import LAS: the file typed into the open dialog, shown by Curveplot1's View File; the rows
    ' after ~A are the curve in track 1, less the null row, on the log's depth axis.
    <Fact>
    Public Sub LasCurveIsDrawnInTrackOne()
        Dim las = TempFile("sechdr1.las", "~Version", " VERS. 2.0 :", "~Curve", " DEPT.M :", " GR.API :", " RES.OHMM :",
                           "~A DEPTH GR RES", "1.0 45.5 3.0", "2.0 -999.25 4.0", "3.0 60.25 5.5")
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        UiThread.FileMenu(plot.ImportLASToolStripMenuItem, las, answer:=
                          Sub(curves)
                              UiThread.Run(Sub() curves.BeginInvoke(Sub() MyProject.Forms.Curveplot1.Button3.PerformClick()))
                              WaitForDialog(curves)
                              UiThread.Run(Sub()
                                               Assert.Contains("~A DEPTH GR RES", MyProject.Forms.FileViewer1.RichTextBoxPrintCtrl1.Text)
                                               MyProject.Forms.FileViewer1.Close()
                                               Dim dlg = MyProject.Forms.Curveplot1
                                               dlg.TextBox1.Text = "Gamma"
                                               dlg.TextBox3.Text = "1"
                                               dlg.ComboBox1.SelectedIndex = 0
                                               dlg.ComboBox2.SelectedItem = "Line"
                                               dlg.Button1.PerformClick()
                                           End Sub)
                          End Sub)
        UiThread.Run(Sub()
                         Try
                             Assert.True(plot.SubChartTool2.Active)
                             Assert.Equal({"1:45.5", "3:60.25"}, CurvePoints(plot.SubChartTool2))
                             Dim depth = plot.SubChartTool2.Charts(0).Chart.Axes.Left
                             Assert.Equal({0.0, 10.0}, {depth.Minimum, depth.Maximum})
                             Assert.Contains("Gamma", Texts(plot))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Import Text Data: a tab-delimited file (the dialog's first filter) read as text after its
    ' header line, depth in field 1 and the curve in field 3, drawn in track 2 as points.
    <Fact>
    Public Sub TextCurveIsDrawnInItsTrack()
        Dim txt = TempFile("sechdr2.txt", "Depth" & vbTab & "GR" & vbTab & "RES", "2" & vbTab & "50" & vbTab & "7.5", "5" & vbTab & "55" & vbTab & "8.25")
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        UiThread.FileMenu(plot.ImportTextDataToolStripMenuItem, txt, answer:=
                          Sub(curves) UiThread.Run(Sub()
                                                       Dim dlg = MyProject.Forms.Curveplot2
                                                       dlg.TextBox3.Text = "1"
                                                       dlg.TextBox4.Text = "3"
                                                       dlg.TextBox5.Text = "1"
                                                       dlg.ComboBox1.SelectedIndex = 1
                                                       dlg.ComboBox2.SelectedItem = "Points"
                                                       dlg.Button1.PerformClick()
                                                   End Sub))
        UiThread.Run(Sub()
                         Try
                             Assert.Equal({"2:7.5", "5:8.25"}, CurvePoints(plot.SubChartTool3))
                             Assert.IsType(Of Steema.TeeChart.Styles.Points)(plot.SubChartTool3.Charts(0)(0))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' A LAS file with no ~A section gives the track no rows, and the plot goes on. A comma file
    ' (filter 5) gives the rows after its ~Ascii line.
    <Fact>
    Public Sub LasFileWithoutDataGivesAnEmptyTrack()
        UiThread.Run(Sub()
                         Dim plot = NewPlot()
                         Try
                             CurveFile = TempFile("sechdr3.las", "~Version", " VERS. 2.0 :", "~Curve", " DEPT.M :")
                             Filter1 = 1 : PlotCol1 = 1 : CurveCol1 = 1 : CurveChartType1 = "Line" : PlotOverlay1 = False
                             plot.PlotCurve1()
                             Assert.Equal(0.0F, DirectCast(Field(plot, "Filur"), Single())(1))
                             Assert.Equal(0, plot.SubChartTool2.Charts(0)(0).Count)
                             CurveFile = TempFile("sechdr5.csv", "Well 5", "~Ascii", "1,45.5", "2,60.25")
                             Filter1 = 5 : CurveCol1 = 2
                             plot.PlotCurve1()
                             Dim depths = DirectCast(Field(plot, "lud"), Single(,)), values = DirectCast(Field(plot, "par"), Single(,))
                             Assert.Equal({2.0F, 1.0F, 2.0F, 45.5F, 60.25F}, {DirectCast(Field(plot, "Filur"), Single())(1), depths(1, 1), depths(1, 2), values(1, 1), values(1, 2)})
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Graph 2 frames the log and two tracks beside it over its depth range; None takes them away.
    <Fact>
    Public Sub GraphTemplateAddsItsFrames()
        UiThread.Run(Sub()
                         Dim plot = NewPlot()
                         Try
                             plot.Graph2ToolStripMenuItem.PerformClick()
                             Dim frames = plot.DrawLine9.Lines
                             Assert.Equal(3, frames.Count)
                             Assert.Equal({0.0, 10.0}, {frames(0).StartPos.Y, frames(0).EndPos.Y})
                             plot.NoneToolStripMenuItem1.PerformClick()
                             Assert.Equal(0, plot.DrawLine9.Lines.Count)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Open Template: each "x,width,y,height" line of the .dht file is a box drawn on the log.
    <Fact>
    Public Sub OpenTemplateDrawsItsBoxes()
        Dim dht = TempFile("sechdr4.dht", "10,20,1,3", "50,10,4,2")
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        UiThread.FileMenu(plot.OpenTemplateToolStripMenuItem, dht)
        UiThread.Run(Sub()
                         Try
                             Dim boxes = plot.DrawLine5.Lines
                             Assert.Equal(2, boxes.Count)
                             Assert.Equal({10.0, 1.0, 30.0, 4.0}, {boxes(0).StartPos.X, boxes(0).StartPos.Y, boxes(0).EndPos.X, boxes(0).EndPos.Y})
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Depth unit, border width and grid from the Options menu.
    <Fact>
    Public Sub AxesOptionsChangeThePlot()
        UiThread.Run(Sub()
                         Dim plot = NewPlot()
                         Try
                             plot.FeetToolStripMenuItem.PerformClick()
                             Assert.Equal("Depth (ft)", plot.Points1.Chart.Axes.Left.Title.Text)
                             plot.ToolStripMenuItem8.PerformClick()
                             Assert.Equal(4.0F, BordSize1)
                             Assert.Equal(4, plot.Points1.Chart.Axes.Left.AxisPen.Width)
                             Assert.True(plot.ToolStripMenuItem8.Checked And Not plot.ToolStripMenuItem7.Checked)
                             plot.ShowGridToolStripMenuItem.PerformClick()
                             Assert.True(plot.Points1.Chart.Axes.Left.Grid.Visible)
                             plot.ShowGridToolStripMenuItem.PerformClick()
                             Assert.False(plot.Points1.Chart.Axes.Left.Grid.Visible)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Resize: the chart takes ResizePlot1's plot shape (width = client height * width / height),
    ' from the window's left edge when wider than it, the depth axis over its height and the notes
    ' at their depths.
    <Fact>
    Public Sub ResizeTakesThePlotShape()
        LaysOutOnNewSize(Function(p) p.ToolStripMenuItem10, "30", "20",
                         Sub(plot)
                             Assert.InRange(plot.TChart1.Width, plot.ClientSize.Height * 3 \ 2 - 1, plot.ClientSize.Height * 3 \ 2 + 1)
                             Assert.True(plot.TChart1.Left >= 0 And plot.AutoScroll)
                         End Sub)
    End Sub

    ' Paper Size lays the log out on the size typed in (8 x 8 cm) in the same way.
    <Fact>
    Public Sub PaperSizeLaysTheLogOutOnTheChosenSize()
        LaysOutOnNewSize(Function(p) p.ToolStripMenuItem24, "8", "8", Sub(plot) Assert.InRange(plot.TChart1.Height, 290, 320))
    End Sub

    ''' <summary>Sizes a new log window through the given item's Plot Size dialog, answered OK with
    ''' the size across and down in cm (the map's fit-to-window box off); then checks the chart's
    ''' size, and that the whole depth range lies within the chart and the notes at their depths.</summary>
    Private Shared Sub LaysOutOnNewSize(item As Func(Of Section1, ToolStripMenuItem), across As String, down As String, checkSize As Action(Of Section1))
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = StartModal(item(plot))
        UiThread.Run(Sub() AnswerPlotSize(across, down))
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             checkSize(plot)
                             Assert.InRange(plot.Points1.CalcYPosValue(10), plot.TChart1.Height - 50, plot.TChart1.Height)
                             Assert.Equal(plot.Points1.CalcYPosValue(4), NoteTop(plot, "Clay"))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Environmental: EnvironEdit's fields after Enviro1.hdr's labels, the frames from its first
    ' block; and Log Plot's Enviro header. Enviro1.hdr is held open by a reader that lets others
    ' only read it, as a read-only install does (the tests run as root).
    <Fact>
    Public Sub EnvironmentalHeaderShowsItsFields()
        Dim plot As Section1 = Nothing, again As Section1 = Nothing, head = GlobHead1
        Dim template = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Section1).Assembly.Location), "Templates", "Enviro1.hdr")
        Using held As New IO.FileStream(template, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            UiThread.Run(Sub() plot = NewPlot())
            Dim done = StartModal(plot.EnvironmentalToolStripMenuItem)
            UiThread.Run(Sub()
                             MyProject.Forms.EnvironEdit.TextBox1.Text = "MW-3"
                             MyProject.Forms.EnvironEdit.TextBox9.Text = "J. Smith"
                             MyProject.Forms.EnvironEdit.Button1.PerformClick()
                         End Sub)
            done.Wait(10000)
            UiThread.Run(Sub()
                             Try
                                 Dim shown = Texts(plot)
                                 Assert.Contains("MW-3", shown)
                                 Assert.Contains("J. Smith", shown)
                                 Assert.Contains("Logged", shown)
                                 Assert.Equal(3, DirectCast(Field(plot, "DrawLine"), Steema.TeeChart.Tools.DrawLine())(0).Lines.Count)
                                 GlobHead1 = "Enviro"
                                 again = NewPlot()
                                 Assert.Contains("Logged", Texts(again))
                             Finally
                                 GlobHead1 = head
                                 plot.Dispose()
                                 If again IsNot Nothing Then again.Dispose()
                             End Try
                         End Sub)
        End Using
    End Sub

    ' Logo: the positions Logo1.hdr and the menu give across then down; the borehole lies left of
    ' the logged-by field and above it.
    <Fact>
    Public Sub LogoHeaderPlacesItsFields()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = StartModal(plot.LogoToolStripMenuItem)
        UiThread.Run(Sub()
                         MyProject.Forms.LogoEdit.TextBox1.Text = "BH-9"
                         MyProject.Forms.LogoEdit.TextBox5.Text = "A. Jones"
                         MyProject.Forms.LogoEdit.Button1.PerformClick()
                     End Sub)
        done.Wait(10000)
        UiThread.Run(Sub()
                         Try
                             Dim tools = plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active).ToList()
                             Dim hole = tools.First(Function(t) t.Text = "BH-9")
                             Dim logged = tools.First(Function(t) t.Text = "A. Jones")
                             Assert.True(hole.Left < logged.Left And hole.Top < logged.Top)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Axes Label Font: the font chosen in the font dialog is the depth axis labels' font. Cancel
    ' in Axes Title Font and in Fonts keeps the axis title's and the new text's fonts.
    <Fact>
    Public Sub AxesLabelFontIsTheLabelsFont()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub() plot = NewPlot())
        Dim done = StartModal(plot.AxesLabelFontToolStripMenuItem)
        UiThread.Xdotool("key Return")
        done.Wait(10000)
        Dim title = AxesTFont1, text As Object = Nothing
        UiThread.Run(Sub()
                         Assert.Equal(plot.FontDialog1.Font.Name, AxesFont1)
                         Assert.Equal(AxesFont1, plot.Points1.Chart.Axes.Left.Labels.Font.Name)
                         plot.FontDialog1.Font = New Font("DejaVu Serif", 14)
                         text = Field(plot, "NewTextFont")
                     End Sub)
        For Each item In {plot.AxesFontToolStripMenuItem, plot.FontsToolStripMenuItem}
            done = StartModal(item)
            UiThread.Xdotool("key Escape")
            done.Wait(10000)
        Next
        UiThread.Run(Sub()
                         Try
                             Assert.Equal({title, text}, {AxesTFont1, Field(plot, "NewTextFont")})
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

End Class

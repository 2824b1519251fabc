' Draws one log curve into each of two small TeeChart sub-charts placed over the Points1 track,
' and labels each with its scale ends and log name. PlotSubChart1 and PlotSubChart2 run the same
' steps and differ only in the sub-chart tool, the horizontal pixel position and the label slots.
' Each builds a chart, fixes its axes to the shared range fields and pins its top and height to
' Points1's left axis. It then adds the samples of log Index1 that pass the range and null
' filters, redraws TChart1 and places three labels. Both read the same form fields, so the caller
' sets Index1 and the scale and range values before each call.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Vertical data range of each sub-chart; MaxLogValue1 also sets the sub-chart's bottom edge
    ''' through Points1's left axis.
    ''' </summary>
    Dim MaxLogValue1 As Single
    Dim MinLogValue1 As Single
    ''' <summary>
    ''' Value on Points1's left axis whose pixel position is the top edge of both sub-charts and the
    ''' row where all six labels are placed.
    ''' </summary>
    Dim StartY As Single
    ''' <summary>
    ''' eX and eY hold each label's screen position, and eX_Value and eY_Value hold the same point
    ''' in Points1 data units; slots 1 to 3 belong to PlotSubChart1 and 4 to 6 to PlotSubChart2, so
    ''' these arrays need an upper bound of at least 6.
    ''' </summary>
    Dim eX() As Single
    Dim eY() As Single
    Dim eX_Value() As Single
    Dim eY_Value() As Single
    ''' <summary>
    ''' Indexed as (log, sample) with samples counted from 1: WallType1 gives each sample's
    ''' horizontal value and Pts its vertical value.
    ''' </summary>
    Dim WallType1(,) As Single
    Dim Pts(,) As Single
    ''' <summary>
    ''' Row of the per-log arrays that both plot routines draw.
    ''' </summary>
    Dim Index1 As Integer
    Dim ScaleMinimum1 As Single
    Dim ScaleMaximum1 As Single
    ''' <summary>
    ''' Number of samples per log; the plot loop runs from 1 to this count.
    ''' </summary>
    Dim PtsN() As Single
    Dim LogText1() As String
    ''' <summary>
    ''' Per-log inclusive bounds and null marker used to filter samples before plotting.
    ''' </summary>
    Dim LogMaximum1() As Single
    Dim LogMinimum1() As Single
    Dim LogNull1() As Single
    ''' <summary>
    ''' TChart1 is resized to this height plus 225 pixels on every plot.
    ''' </summary>
    Dim TrackHeight As Single

    'PlotLogSubC with overlay function 
    Public Sub PlotSubChart1()
        ' Any runtime error jumps to Check1, which shows it and leaves the sub, keeping whatever
        ' chart settings and points were already applied.
        On Error GoTo Check1
2:
        Call ResizeLog1()
        SubChartTool2.Active = True
        ' Without overlay the tool is emptied first, so only the new chart remains; with overlay,
        ' earlier charts stay and each new one is also named Chart0.
        If PlotOverlay1 = False Then SubChartTool2.Charts.Clear()
        Dim SubChart As Steema.TeeChart.TChart = SubChartTool2.Charts.AddChart("Chart0")

        ' Only these three values add a series; with any other value the chart has no series, so
        ' the later SubChart(0) access fails and the error handler takes over.
        Select Case CurveChartType1
            Case "Line"
                SubChart.Series.Add(New Steema.TeeChart.Styles.HorizLine)
                CType(SubChart(0), Steema.TeeChart.Styles.HorizLine).LinePen.Width = 1
                CType(SubChart(0), Steema.TeeChart.Styles.HorizLine).LinePen.Style = Drawing2D.DashStyle.Solid

            Case "Points"
                SubChart.Series.Add(New Steema.TeeChart.Styles.Points)
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Draw3D = False
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Dark3D = False
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.VertSize = 1
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.HorizSize = 1
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Cross

            Case "Histogram"
                SubChart.Series.Add(New Steema.TeeChart.Styles.HorizHistogram)
                CType(SubChart(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Style = Drawing2D.DashStyle.Solid
                CType(SubChart(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Width = 1

        End Select
        ' Automatic scaling is off and the vertical axes are inverted so MinLogValue1 is at the
        ' top; the range comes from the form fields rather than the added points, so overlaid
        ' charts share one scale.
        SubChart.Chart.Aspect.View3D = False
        SubChart.Chart.Axes.Right.Inverted = True
        SubChart.Chart.Axes.Left.Inverted = True
        SubChart.Chart.Axes.Bottom.AutomaticMaximum = False
        SubChart.Chart.Axes.Right.AutomaticMaximum = False
        SubChart.Chart.Axes.Left.AutomaticMaximum = False
        SubChart.Chart.Axes.Top.AutomaticMaximum = False
        SubChart.Chart.Axes.Right.AutomaticMinimum = False
        SubChart.Chart.Axes.Bottom.AutomaticMinimum = False
        SubChart.Chart.Axes.Left.AutomaticMinimum = False
        SubChart.Chart.Axes.Top.AutomaticMinimum = False
        SubChart.Chart.Axes.Left.Minimum = MinLogValue1
        SubChart.Chart.Axes.Left.Maximum = MaxLogValue1
        SubChart.Chart.Axes.Bottom.Minimum = ScaleMinimum1
        SubChart.Chart.Axes.Bottom.Maximum = ScaleMaximum1
        SubChart.Chart.Axes.Top.Visible = False
        SubChart.Chart.Axes.Bottom.Visible = False
        SubChart.Chart.Axes.Left.Visible = False
        SubChart.Chart.Axes.Top.Labels.Visible = True
        SubChart.Chart.Axes.Right.Visible = False
        SubChart.Chart.Axes.Left.StartPosition = 0
        SubChart.Chart.Axes.Bottom.StartPosition = 0

        SubChart.Chart.Axes.Left.EndPosition = 100
        SubChart.Chart.Axes.Bottom.EndPosition = 100

        Points1.Chart.Axes.Bottom.AxisPen.Width = 1
        Points1.Chart.Axes.Right.AxisPen.Width = 1
        Points1.Chart.Axes.Left.AxisPen.Width = 1
        Points1.Chart.Axes.Top.AxisPen.Width = 1
        ' The sub-chart spans pixels 80 to 135, and the labels below use these edges and their
        ' midpoint.
        SubChart.Left = 80
        SubChart.Top = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        SubChart.Width = 55
        Dim Temp3 As Single
        Temp3 = MaxLogValue1 - MinLogValue1

        ' Height runs from the StartY pixel down to the MaxLogValue1 pixel; if StartY maps to 40
        ' and MaxLogValue1 to 540, the sub-chart is 500 pixels high.
        Temp3 = Points1.Chart.Axes.Left.CalcYPosValue(MaxLogValue1)
        SubChart.Height = Temp3 - SubChart.Top
        SubChart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        SubChart.Zoom.Allow = False
        SubChart.Chart.Walls.Visible = False
        SubChart.Chart.Panel.Visible = True
        SubChart.Chart.Panel.Pen.Width = 1
        SubChart.Chart.Panel.Pen.Visible = True
        ' Zero margins let the plotting area fill the whole rectangle set above.
        SubChart.Chart.Panel.MarginBottom = 0
        SubChart.Chart.Panel.MarginTop = 0
        SubChart.Chart.Panel.MarginLeft = 0
        SubChart.Chart.Panel.MarginRight = 0
        SubChart.Chart.Panel.Gradient.Visible = False
        SubChart.Chart.Panel.Color = System.Drawing.Color.Transparent
        SubChart.Chart.Panel.Height = Points1.Chart.Height
        SubChart.Chart.Header.Visible = False
        ' These settings change the host charts TChart1 and Points1 on every call, not just the
        ' new sub-chart.
        TChart1.Chart.Panel.Gradient.Visible = False
        TChart1.Height = TrackHeight + 225
        Points1.Chart.Panel.Transparent = False
        Points1.Chart.Panel.Color = System.Drawing.Color.White
        Points1.Chart.Zoom.Allow = False
        Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Points1.Chart.Walls.Visible = False

        Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
        SubChart(0).Active = True
        Dim i As Single
        Dim ArrayAverL As Single
        ArrayAverL = PtsN(Index1)
        For i = 1 To ArrayAverL
            ' A sample is plotted only if its vertical value lies in the inclusive range
            ' LogMinimum1 to LogMaximum1 and neither of its values equals LogNull1; with bounds
            ' 100 and 200, a value of 200 is kept and 250 is dropped.
            If Pts(Index1, i) >= LogMinimum1(Index1) And Pts(Index1, i) <= LogMaximum1(Index1) Then
                If Pts(Index1, i) = LogNull1(Index1) Then
                ElseIf WallType1(Index1, i) = LogNull1(Index1) Then
                Else
                    ' Each kept sample is added as (WallType1 value, Pts value) in black with no
                    ' label text.
                    SubChart(0).Add(WallType1(Index1, i), Pts(Index1, i), "", System.Drawing.Color.Black)
                End If
            End If

        Next

        Call ResizeLog1()

        ' Label positions below are read from Points1's axes only after TChart1 has been redrawn
        ' at its new height.
        TChart1.Draw()
        Dim LeftX As Single
        Dim LeftY As Single

        LeftX = 80
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        ' Slot 1 is the left-edge label showing ScaleMinimum1; its pixel is also converted to
        ' Points1 data units and stored beside the screen position.
        eX(1) = LeftX
        eY(1) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(1) = Points1.XScreenToValue(CInt(eX(1)))
        eY_Value(1) = Points1.YScreenToValue(CInt(eY(1)))

        Dim Text1 As Single
        Text1 = ScaleMinimum1
        Text1 = Format(Text1, "####0.0#")
        Call InitClassLabel(1, CInt(LeftX), CInt(LeftY), Text1)

        ' Slot 2 sits at the right edge, 80 plus the width of 55, and shows ScaleMaximum1.
        LeftX = 135
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        eX(2) = 135
        eY(2) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(2) = Points1.XScreenToValue(CInt(eX(2)))
        eY_Value(2) = Points1.YScreenToValue(CInt(eY(2)))

        Text1 = ScaleMaximum1
        Text1 = Format(Text1, "####0.0#")
        Call InitClassLabel(2, CInt(LeftX), CInt(LeftY), Text1)

        ' Slot 3 is centred at 107.5 and shows the log name; CInt rounds half to even, so it is
        ' placed at pixel 108.
        LeftX = 107.5
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        eX(3) = 107.5
        eY(3) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(3) = Points1.XScreenToValue(CInt(eX(3)))
        eY_Value(3) = Points1.YScreenToValue(CInt(eY(3)))

        Call InitClassLabel(3, CInt(LeftX), CInt(LeftY), LogText1(Index1))
        Exit Sub
Check1:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub

    'PlotLogSubC with overlay function 
    Public Sub PlotSubChart2()
        ' Same steps and error handling as PlotSubChart1, but on SubChartTool3 at pixels 150 to
        ' 205 with label slots 4 to 6.
        On Error GoTo Check1
2:
        Call ResizeLog1()
        SubChartTool3.Active = True
        If PlotOverlay1 = False Then SubChartTool3.Charts.Clear()
        Dim SubChart As Steema.TeeChart.TChart = SubChartTool3.Charts.AddChart("Chart0")

        Select Case CurveChartType1
            Case "Line"
                SubChart.Series.Add(New Steema.TeeChart.Styles.HorizLine)
                CType(SubChart(0), Steema.TeeChart.Styles.HorizLine).LinePen.Width = 1
                CType(SubChart(0), Steema.TeeChart.Styles.HorizLine).LinePen.Style = Drawing2D.DashStyle.Solid

            Case "Points"
                SubChart.Series.Add(New Steema.TeeChart.Styles.Points)
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Draw3D = False
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Dark3D = False
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.VertSize = 1
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.HorizSize = 1
                CType(SubChart(0), Steema.TeeChart.Styles.Points).Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Cross

            Case "Histogram"
                SubChart.Series.Add(New Steema.TeeChart.Styles.HorizHistogram)
                CType(SubChart(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Style = Drawing2D.DashStyle.Solid
                CType(SubChart(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Width = 1

        End Select
        SubChart.Chart.Aspect.View3D = False
        SubChart.Chart.Axes.Right.Inverted = True
        SubChart.Chart.Axes.Left.Inverted = True
        SubChart.Chart.Axes.Bottom.AutomaticMaximum = False
        SubChart.Chart.Axes.Right.AutomaticMaximum = False
        SubChart.Chart.Axes.Left.AutomaticMaximum = False
        SubChart.Chart.Axes.Top.AutomaticMaximum = False
        SubChart.Chart.Axes.Right.AutomaticMinimum = False
        SubChart.Chart.Axes.Bottom.AutomaticMinimum = False
        SubChart.Chart.Axes.Left.AutomaticMinimum = False
        SubChart.Chart.Axes.Top.AutomaticMinimum = False
        SubChart.Chart.Axes.Left.Minimum = MinLogValue1
        SubChart.Chart.Axes.Left.Maximum = MaxLogValue1
        SubChart.Chart.Axes.Bottom.Minimum = ScaleMinimum1
        SubChart.Chart.Axes.Bottom.Maximum = ScaleMaximum1
        SubChart.Chart.Axes.Top.Visible = False
        SubChart.Chart.Axes.Bottom.Visible = False
        SubChart.Chart.Axes.Left.Visible = False
        SubChart.Chart.Axes.Top.Labels.Visible = True
        SubChart.Chart.Axes.Right.Visible = False
        SubChart.Chart.Axes.Left.StartPosition = 0
        SubChart.Chart.Axes.Bottom.StartPosition = 0

        SubChart.Chart.Axes.Left.EndPosition = 100
        SubChart.Chart.Axes.Bottom.EndPosition = 100

        Points1.Chart.Axes.Bottom.AxisPen.Width = 1
        Points1.Chart.Axes.Right.AxisPen.Width = 1
        Points1.Chart.Axes.Left.AxisPen.Width = 1
        Points1.Chart.Axes.Top.AxisPen.Width = 1
        ' Left edge 150 leaves a 15-pixel gap after the first sub-chart's right edge at 135.
        SubChart.Left = 150
        SubChart.Top = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        SubChart.Width = 55
        Dim Temp3 As Single
        Temp3 = MaxLogValue1 - MinLogValue1

        Temp3 = Points1.Chart.Axes.Left.CalcYPosValue(MaxLogValue1)
        SubChart.Height = Temp3 - SubChart.Top
        SubChart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        SubChart.Zoom.Allow = False
        SubChart.Chart.Walls.Visible = False
        SubChart.Chart.Panel.Visible = True
        SubChart.Chart.Panel.Pen.Width = 1
        SubChart.Chart.Panel.Pen.Visible = True
        SubChart.Chart.Panel.MarginBottom = 0
        SubChart.Chart.Panel.MarginTop = 0
        SubChart.Chart.Panel.MarginLeft = 0
        SubChart.Chart.Panel.MarginRight = 0
        SubChart.Chart.Panel.Gradient.Visible = False
        SubChart.Chart.Panel.Color = System.Drawing.Color.Transparent
        SubChart.Chart.Panel.Height = Points1.Chart.Height
        SubChart.Chart.Header.Visible = False
        TChart1.Chart.Panel.Gradient.Visible = False
        TChart1.Height = TrackHeight + 225
        Points1.Chart.Panel.Transparent = False
        Points1.Chart.Panel.Color = System.Drawing.Color.White
        Points1.Chart.Zoom.Allow = False
        Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Points1.Chart.Walls.Visible = False

        Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
        SubChart(0).Active = True
        Dim i As Single
        Dim ArrayAverL As Single
        ArrayAverL = PtsN(Index1)
        For i = 1 To ArrayAverL
            ' Same inclusive range and null filter as the first sub-chart, applied to the same log
            ' Index1.
            If Pts(Index1, i) >= LogMinimum1(Index1) And Pts(Index1, i) <= LogMaximum1(Index1) Then
                If Pts(Index1, i) = LogNull1(Index1) Then
                ElseIf WallType1(Index1, i) = LogNull1(Index1) Then
                Else
                    SubChart(0).Add(WallType1(Index1, i), Pts(Index1, i), "", System.Drawing.Color.Black)
                End If
            End If

        Next

        Call ResizeLog1()

        TChart1.Draw()
        Dim LeftX As Single
        Dim LeftY As Single

        LeftX = 150
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        ' Slots 4 and 5 mark the left and right edges at 150 and 205 and show the scale ends.
        eX(4) = LeftX
        eY(4) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(4) = Points1.XScreenToValue(CInt(eX(4)))
        eY_Value(4) = Points1.YScreenToValue(CInt(eY(4)))

        Dim Text1 As Single
        Text1 = ScaleMinimum1
        Text1 = Format(Text1, "####0.0#")
        Call InitClassLabel(4, CInt(LeftX), CInt(LeftY), Text1)

        LeftX = 205
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        eX(5) = 205
        eY(5) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(5) = Points1.XScreenToValue(CInt(eX(5)))
        eY_Value(5) = Points1.YScreenToValue(CInt(eY(5)))

        Text1 = ScaleMaximum1
        Text1 = Format(Text1, "####0.0#")
        Call InitClassLabel(5, CInt(LeftX), CInt(LeftY), Text1)

        ' The centre of 150 to 205 is 177.5, which CInt rounds to 178.
        LeftX = 177.5
        LeftY = Points1.Chart.Axes.Left.CalcYPosValue(StartY)

        eX(6) = 177.5
        eY(6) = Points1.Chart.Axes.Left.CalcYPosValue(StartY)
        eX_Value(6) = Points1.XScreenToValue(CInt(eX(6)))
        eY_Value(6) = Points1.YScreenToValue(CInt(eY(6)))

        Call InitClassLabel(6, CInt(LeftX), CInt(LeftY), LogText1(Index1))
        Exit Sub
Check1:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub

End Class

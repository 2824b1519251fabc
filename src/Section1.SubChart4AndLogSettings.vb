' Draws one log curve as a narrow overlay chart inside the main depth plot, keeps the overlay
' charts and scale labels lined up with that plot, asks before closing, and resets plot settings.
' PlotSubChart4 reads the arrays for log LogIndex, keeps only samples inside the log's depth
' window that are not null, and adds them as points. It then places three labels above the chart:
' the minimum, the maximum and the log name. RePosSubCharts works out each active overlay chart's
' top and height again from the Points1 left axis, so it must run after that axis or TopDepth
' changes. InitVariablesLog fills the settings from global values and shrinks the per-curve arrays
' to match CurveCount.
Imports System.Drawing.Drawing2D
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private TrackCount As Integer
    Private CurveTrackCount As Integer
    Private ColumnIndex As Integer
    Private YMax As Single
    Private YMin As Single
    Private ScaleFactor As Single
    ''' <summary>
    ''' Per-curve arrays are all indexed by curve number. InitVariablesLog resizes them together to
    ''' CurveCount, so with a count of 0 each array holds a single element at index 0.
    ''' </summary>
    Private CurveColumns() As Integer
    Private CurveTracks() As Integer
    Private CurveLineWidths() As Single
    Private CurveMinValues() As Double
    Private CurveMaxValues() As Double

    Private CurveDashStyles() As System.Drawing.Drawing2D.DashStyle
    Private CurveNames() As String
    Private CurveHatchStyles() As System.Drawing.Drawing2D.HatchStyle
    Private CurveColors() As System.Drawing.Color


    ''' <summary>
    ''' Holds five titles, at indices 0 to 4. InitVariablesLog fills index 1 with the depth axis
    ''' title.
    ''' </summary>
    Private AxisTitles(4) As String
    Private GraphSize As String
    Private LineColor() As System.Drawing.Color
    Private IsModified As Boolean

    ''' <summary>
    ''' Depth shown at the top of the plot. Every overlay chart and scale label is anchored to this
    ''' depth's pixel row on the Points1 left axis.
    ''' </summary>
    Private TopDepth As Single
    Private PageNumber As Integer
    Private OffsetY As Single

    ''' <summary>
    ''' Label positions are indexed by label number. PlotSubChart4 writes slots 10, 11 and 12,
    ''' storing both the screen pixel position and the matching Points1 axis values for each label.
    ''' </summary>
    Private LabelScreenX() As Single
    Private LabelScreenY() As Single
    Private LabelValueX() As Single
    Private LabelValueY() As Single
    Private ClassLabels() As String


    Private ClassLabelCount As Integer

    Private ClassCount As Integer
    Private LabelFontSize As Integer
    ''' <summary>
    ''' RePosSubCharts moves the tools at indices 1 to 15 up or down, so the array must reach at
    ''' least index 15 before that sub runs.
    ''' </summary>
    Private LabelTools() As Steema.TeeChart.Tools.RectangleTool
    Private ChartTitle As String
    Private LabelClassCount As Integer
    Private CurveCount As Integer
    Private DepthUnit As String
    Private PaperSize As String
    Private ShowGrid As Boolean
    Private ShowTrack1 As Boolean
    Private ShowTrack2 As Boolean
    Private ShowTrack3 As Boolean
    Private ShowTrack4 As Boolean
    Private ShowTrack5 As Boolean

    Private StartDepth As Single
    Private EndDepth As Single

    ''' <summary>
    ''' Both arrays are indexed first by log number, then by sample number. PlotSubChart4 reads
    ''' samples 1 through LogPointCounts(LogIndex) and never reads sample 0.
    ''' </summary>
    Private LogValues(,) As Single
    Private LogDepths(,) As Single
    Private LogIndex As Integer
    Private Log1Min As Single
    Private Log1Max As Single
    ''' <summary>
    ''' Per-log sample counts. Each log also has a depth window (LogDepthMins, LogDepthMaxs) and a
    ''' null marker (LogNullValues).
    ''' </summary>
    Private LogPointCounts() As Single
    Private LogNames() As String
    Private ShowLabels As Boolean
    Private LogDepthMaxs() As Single
    Private LogDepthMins() As Single
    Private LogNullValues() As Single
    Private ContinuousLog As Boolean


    ''' <summary>
    ''' Indexed by track number. RePosSubCharts reads only tracks 2 and 4.
    ''' </summary>
    Private TrackHasScale() As Boolean
    Private TemplateTracks As String
    Private ShowFrame As Boolean
    Private ChartWidth As Single
    Private ChartHeight As Single


    Private CurveLogScale() As Boolean
    Private PageCount As Single


    ''' <summary>
    ''' Builds the overlay chart for the current log in SubChartTool5. The series type comes from
    ''' CurveChartType1, the vertical range from YMin to YMax, and the horizontal range from Log1Min
    ''' to Log1Max. Any runtime error jumps to EH.
    ''' </summary>
    Public Sub PlotSubChart4()
        On Error GoTo EH
        Dim i As Single
        Dim x As Single
        Dim y As Single
        Dim TX2 As Single


        ResizeLog1()


        SubChartTool5.Active = True
        ' When PlotOverlay1 is false, the tool's charts are cleared first, so the new chart is the
        ' only one. Otherwise the new chart is added after the existing ones.
        If Not PlotOverlay1 Then SubChartTool5.Charts.Clear()
        Dim mychart4 As Steema.TeeChart.TChart = SubChartTool5.Charts.AddChart("Chart0")
        ' If CurveChartType1 is none of these three values, no series is added. The later
        ' mychart4(0) access then fails, and control goes to EH.
        Select Case CurveChartType1

            Case "Line"
                mychart4.Series.Add(New Steema.TeeChart.Styles.HorizLine())
                DirectCast(mychart4(0), Steema.TeeChart.Styles.HorizLine).LinePen.Width = 1
                DirectCast(mychart4(0), Steema.TeeChart.Styles.HorizLine).LinePen.Style = System.Drawing.Drawing2D.DashStyle.Solid
            Case "Points"
                mychart4.Series.Add(New Steema.TeeChart.Styles.Points())
                DirectCast(mychart4(0), Steema.TeeChart.Styles.Points).Pointer.Draw3D = False
                DirectCast(mychart4(0), Steema.TeeChart.Styles.Points).Pointer.Dark3D = False
                DirectCast(mychart4(0), Steema.TeeChart.Styles.Points).Pointer.VertSize = 1
                DirectCast(mychart4(0), Steema.TeeChart.Styles.Points).Pointer.HorizSize = 1
                DirectCast(mychart4(0), Steema.TeeChart.Styles.Points).Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Cross
            Case "Histogram"
                mychart4.Series.Add(New Steema.TeeChart.Styles.HorizHistogram())
                DirectCast(mychart4(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Style = System.Drawing.Drawing2D.DashStyle.Solid
                DirectCast(mychart4(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Width = 1
        End Select


        mychart4.Chart.Aspect.View3D = False


        ' Inverting the vertical axes makes depth grow downward. Switching off automatic limits on
        ' all four axes stops the library from rescaling over the fixed ranges set below.
        mychart4.Chart.Axes.Right.Inverted = True
        mychart4.Chart.Axes.Left.Inverted = True
        mychart4.Chart.Axes.Bottom.AutomaticMaximum = False
        mychart4.Chart.Axes.Right.AutomaticMaximum = False
        mychart4.Chart.Axes.Left.AutomaticMaximum = False
        mychart4.Chart.Axes.Top.AutomaticMaximum = False

        mychart4.Chart.Axes.Right.AutomaticMinimum = False
        mychart4.Chart.Axes.Bottom.AutomaticMinimum = False
        mychart4.Chart.Axes.Left.AutomaticMinimum = False
        mychart4.Chart.Axes.Top.AutomaticMinimum = False


        mychart4.Chart.Axes.Left.Minimum = YMin
        mychart4.Chart.Axes.Left.Maximum = YMax
        mychart4.Chart.Axes.Bottom.Minimum = Log1Min
        mychart4.Chart.Axes.Bottom.Maximum = Log1Max
        mychart4.Chart.Axes.Top.Visible = False
        mychart4.Chart.Axes.Bottom.Visible = False
        mychart4.Chart.Axes.Left.Visible = False
        mychart4.Chart.Axes.Top.Labels.Visible = True

        mychart4.Chart.Axes.Right.Visible = False
        mychart4.Chart.Axes.Left.StartPosition = 0
        mychart4.Chart.Axes.Bottom.StartPosition = 0
        mychart4.Chart.Axes.Left.EndPosition = 100
        mychart4.Chart.Axes.Bottom.EndPosition = 100

        Points1.Chart.Axes.Bottom.AxisPen.Width = 1
        Points1.Chart.Axes.Right.AxisPen.Width = 1
        Points1.Chart.Axes.Left.AxisPen.Width = 1
        Points1.Chart.Axes.Top.AxisPen.Width = 1

        ' The chart sits at a fixed 290 pixels from the left and is 55 pixels wide, so its right
        ' edge is at 345. The label positions below rely on these numbers. Its top is the pixel
        ' row of TopDepth and its bottom is the pixel row of YMax. For example, if TopDepth maps
        ' to 100 px and YMax to 900 px, the height is 800.
        mychart4.Left = 290
        mychart4.Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        mychart4.Width = 55
        y = YMax - YMin
        y = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
        mychart4.Height = y - mychart4.Top

        mychart4.Panning.Allow = Steema.TeeChart.ScrollModes.None
        mychart4.Zoom.Allow = False


        mychart4.Chart.Walls.Visible = False
        mychart4.Chart.Panel.Visible = True
        mychart4.Chart.Panel.Pen.Width = 1
        mychart4.Chart.Panel.Pen.Visible = True
        mychart4.Chart.Panel.MarginBottom = 0
        mychart4.Chart.Panel.MarginTop = 0
        mychart4.Chart.Panel.MarginLeft = 0
        mychart4.Chart.Panel.MarginRight = 0
        mychart4.Chart.Panel.Gradient.Visible = False
        mychart4.Chart.Panel.Color = System.Drawing.Color.Transparent
        mychart4.Chart.Panel.Height = Points1.Chart.Height
        mychart4.Chart.Header.Visible = False

        TChart1.Chart.Panel.Gradient.Visible = False
        ' With the default ChartHeight of 1200 from InitVariablesLog, this gives 1425.
        TChart1.Height = ChartHeight + 225
        Points1.Chart.Panel.Transparent = False
        Points1.Chart.Panel.Color = System.Drawing.Color.White

        Points1.Chart.Zoom.Allow = False
        Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Points1.Chart.Walls.Visible = False
        Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels    ' added for line charts and histograms.

        mychart4(0).Active = True


        ' A sample is kept only if its depth lies inside the log's depth window, bounds included,
        ' and neither its depth nor its value equals the log's null marker. Each kept sample is
        ' drawn in black, with the value on X and the depth on Y.
        For i = 1 To LogPointCounts(LogIndex)
            If LogDepths(LogIndex, i) >= LogDepthMins(LogIndex) And LogDepths(LogIndex, i) <= LogDepthMaxs(LogIndex) Then
                If LogDepths(LogIndex, i) <> LogNullValues(LogIndex) Then

                    If LogValues(LogIndex, i) <> LogNullValues(LogIndex) Then
                        mychart4(0).Add(LogValues(LogIndex, i), LogDepths(LogIndex, i), "", System.Drawing.Color.Black)
                    End If
                End If
            End If
        Next

        ResizeLog1()

        TChart1.Draw()

        ' Labels 10 and 11 sit on the chart's left edge (290) and right edge (345) and show
        ' Log1Min and Log1Max. The format keeps at least one decimal and at most two: 3 becomes
        ' "3.0" and 2.456 becomes "2.46".
        x = 290
        y = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelScreenX(10) = x
        LabelScreenY(10) = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelValueX(10) = Points1.XScreenToValue(LabelScreenX(10))
        LabelValueY(10) = Points1.YScreenToValue(LabelScreenY(10))
        TX2 = Log1Min
        TX2 = Format(TX2, "####0.0#")
        Call InitClassLabel(10, x, y, TX2)

        x = 345
        y = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelScreenX(11) = x
        LabelScreenY(11) = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelValueX(11) = Points1.XScreenToValue(LabelScreenX(11))
        LabelValueY(11) = Points1.YScreenToValue(LabelScreenY(11))
        TX2 = Log1Max
        TX2 = Format(TX2, "####0.0#")
        Call InitClassLabel(11, x, y, TX2)

        ' Label 12 sits at the chart's centre, 290 + 55/2 = 317.5, and shows the log name.
        x = 317.5
        y = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelScreenX(12) = x
        LabelScreenY(12) = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
        LabelValueX(12) = Points1.XScreenToValue(LabelScreenX(12))
        LabelValueY(12) = Points1.YScreenToValue(LabelScreenY(12))
        Call InitClassLabel(12, x, y, LogNames(LogIndex))

        Exit Sub

' Any error in this sub is shown and ends it, leaving whatever has been built so far.
EH:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub


    ''' <summary>
    ''' For each active tool from SubChartTool2 to SubChartTool6, moves its first chart's top to the
    ''' TopDepth pixel row and stretches it down to the YMax row. It then moves the scale labels so
    ''' they sit above that row.
    ''' </summary>
    Public Sub RePosSubCharts()
        On Error GoTo EH
        Dim x As Single
        Dim TX2 As Single
        Dim j As Short


        If SubChartTool2.Active Then
            SubChartTool2.Charts(0).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
            x = YMax - YMin
            x = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
            SubChartTool2.Charts(0).Height = x - SubChartTool2.Charts(0).Top
        End If

        If SubChartTool3.Active Then
            SubChartTool3.Charts(0).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
            x = YMax - YMin
            x = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
            SubChartTool3.Charts(0).Height = x - SubChartTool3.Charts(0).Top
        End If

        If SubChartTool4.Active Then
            SubChartTool4.Charts(0).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
            TX2 = YMax - YMin
            TX2 = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
            SubChartTool4.Charts(0).Height = TX2 - SubChartTool4.Charts(0).Top
        End If

        If SubChartTool5.Active Then
            SubChartTool5.Charts(0).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
            TX2 = YMax - YMin
            TX2 = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
            SubChartTool5.Charts(0).Height = TX2 - SubChartTool5.Charts(0).Top
        End If

        If SubChartTool6.Active Then
            SubChartTool6.Charts(0).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth)
            TX2 = YMax - YMin
            TX2 = Points1.Chart.Axes.Left.CalcYPosValue(YMax)
            SubChartTool6.Charts(0).Height = TX2 - SubChartTool6.Charts(0).Top
        End If

        ' Tracks 2 and 4 take the first branch, and tracks 1, 3 and 5 take the Else branch. Labels
        ' 4, 5, 10 and 11 are lifted two label-heights only when a scaled track reaches them.
        ' Because of the loop order, they end up lifted if either track 2 or track 4 has a scale.
        ' Labels 6 and 12 always end one label-height above.
        For j = 1 To 5
            If j <> 1 And j <> 3 And j <> 5 Then
                If TrackHasScale(j) Then
                    LabelTools(4).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(4).Bounds.Height * 2
                    LabelTools(5).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(5).Bounds.Height * 2
                    LabelTools(6).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(6).Bounds.Height
                    LabelTools(10).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(10).Bounds.Height * 2
                    LabelTools(11).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(11).Bounds.Height * 2
                    LabelTools(12).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(12).Bounds.Height
                Else
                    LabelTools(6).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(6).Bounds.Height
                    LabelTools(12).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(12).Bounds.Height
                End If
            Else
                ' These nine labels are always placed one label-height above the TopDepth row.
                ' Each Else pass repeats the same assignments.
                LabelTools(1).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(1).Bounds.Height
                LabelTools(2).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(2).Bounds.Height
                LabelTools(3).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(3).Bounds.Height
                LabelTools(7).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(7).Bounds.Height
                LabelTools(8).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(8).Bounds.Height
                LabelTools(9).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(9).Bounds.Height
                LabelTools(13).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(13).Bounds.Height
                LabelTools(14).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(14).Bounds.Height
                LabelTools(15).Top = Points1.Chart.Axes.Left.CalcYPosValue(TopDepth) - LabelTools(15).Bounds.Height
            End If
        Next

        Exit Sub

' The handler is empty, so an error ends the sub silently. Any charts and labels already moved
' stay where they are.
EH:


    End Sub

    ''' <summary>
    ''' Restores the stacking order each time the form gains focus.
    ''' </summary>
    Private Sub Section1_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        UpdateZOrder()

    End Sub

    Private Sub Section1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

    End Sub

    Private Sub Section1_ControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlRemoved

    End Sub

    ''' <summary>
    ''' On No, closing is cancelled and nothing is disposed. On Yes, the close goes ahead, and
    ''' TChart1 and the form are disposed during the close itself.
    ''' </summary>
    Private Sub Section1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim PromptMessage As String
        Dim PromptCaption As String
        Dim PromptResult As DialogResult
        PromptMessage = "Exiting will delete all. Do you want to close the log and delete all?"
        PromptCaption = "Close Log?"
        PromptResult = MessageBox.Show(PromptMessage, PromptCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If PromptResult = DialogResult.Yes Then
            e.Cancel = False
        End If
        If PromptResult = DialogResult.No Then
            e.Cancel = True
        Else
            TChart1.Dispose()
            MyBase.Dispose()
        End If
    End Sub

    Private Sub Section1_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated

    End Sub

    ''' <summary>
    ''' Resets the plot settings from the global values.
    ''' </summary>
    Public Sub InitVariablesLog()

        ' Every call resets all counters to zero and copies the depth range, the continuity flag
        ' and the page count from the global values. Any curves or labels set up earlier are
        ' therefore dropped.
        PaperSize = "A4"
        DepthUnit = GlobUnit2

        ShowFrame = False
        LineColor = {System.Drawing.Color.Black}
        PageNumber = 1
        TemplateTracks = 1
        ScaleFactor = 1
        ChartWidth = 100
        ChartHeight = 1200

        LabelFontSize = 10

        LogIndex = 0
        OffsetY = 0
        CurveCount = 0
        ClassCount = 0
        ColumnIndex = 0
        TrackCount = 0
        CurveTrackCount = 0


        LabelClassCount = 0 'Number of label classes specified for mode 1 classification
        ClassLabelCount = 0 'total number of class label selected.

        ContinuousLog = GlobContinuousLog
        StartDepth = GlobYMin
        EndDepth = GlobYMax

        YMax = GlobYMax
        YMin = GlobYMin

        ShowTrack1 = True
        ShowTrack2 = True
        ShowTrack3 = True
        ShowTrack4 = True
        ShowTrack5 = True
        ShowLabels = True
        ShowGrid = True
        GraphSize = GraphSize1
        ChartTitle = "Log Plot"
        IsModified = False
        PageCount = GlobPages

        AxisScroll1.Active = False
        ' This adds DrawLine10 to the first sub-chart's tools and then switches both the tool and
        ' the line off. Nothing is drawn until something turns them on again.
        SubChartTool1.Chart.Tools.Add(DrawLine10)
        SubChartTool1.Active = False
        DrawLine10.Active = False
        TChart1.Walls.Visible = False
        TChart1.Panel.Shadow.Visible = False
        AxisTitles(1) = "Depth (" & GlobUnit1 & ")"
        ' "Single" gives 1 track and "Two" gives 2. Any other template keeps the value of 1 set
        ' above.
        If GlobTemplate = "Single" Then TemplateTracks = 1 Else If GlobTemplate = "Two" Then TemplateTracks = 2

        ' Overrides the value copied from GraphSize1 a few lines earlier, so the graph size always
        ' starts as "Large".
        GraphSize = "Large"  'Graph Size combo box

        ' Since ClassLabelCount and CurveCount were just set to 0, each array ends with exactly
        ' one element at index 0. Element 0 is kept if it existed, and all others are dropped.
        ReDim Preserve ClassLabels(ClassLabelCount)
        ReDim Preserve CurveNames(CurveCount)
        ReDim Preserve CurveHatchStyles(CurveCount)
        ReDim Preserve CurveColors(CurveCount)
        ReDim Preserve CurveLineWidths(CurveCount)
        ReDim Preserve CurveDashStyles(CurveCount)
        ReDim Preserve CurveColumns(CurveCount)
        ReDim Preserve CurveMinValues(CurveCount)
        ReDim Preserve CurveTracks(CurveCount)
        ReDim Preserve CurveMaxValues(CurveCount)
        ReDim Preserve CurveLogScale(CurveCount)

    End Sub

End Class

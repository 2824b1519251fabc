' Builds two narrow overlay sub-charts on the main chart. Each plots one curve's values against
' depth, for the curve chosen by CurveChartIndex1. Both subs take the same path: add a chart to a
' SubChartTool (clearing it first unless PlotOverlay1 is set), pick the series style from
' CurveCHartType1, pin the axes to the depth window and value range in the shared fields, place
' the chart in pixels over Points1, then add the filtered samples. After TChart1 is redrawn, each
' sub places three labels (minimum, maximum and overlay text) along the chart's top edge and
' stores their screen points and matching Points1 values in slots 7–9 or 13–15. The shared fields
' must be filled before either sub runs.
Imports System
Imports System.Math
Imports System.Convert
Imports Steema.TeeChart.Styles

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ValueFromScreenTop and ValueFromScreenBottom are the depth limits used as each sub-chart's
    ''' left-axis minimum and maximum; the bottom one also fixes the chart's lower pixel edge.
    ''' </summary>
    Dim ValueFromScreenBottom As Single
    Dim ValueFromScreenTop As Single
    ''' <summary>
    ''' Depth on Points1's left axis where each sub-chart's top edge and its three labels are
    ''' placed.
    ''' </summary>
    Dim CurveChartHorizontalDepth As Single

    ''' <summary>
    ''' Parallel arrays indexed by label slot: the screen x and y of a label and the Points1 value
    ''' and depth at that point. These subs write slots 7–9 and 13–15, so each array needs an upper
    ''' bound of at least 15.
    ''' </summary>
    Dim CurveChartLabelXPt() As Single
    Dim CurveChartLabelYPt() As Single
    Dim CurveChartLabelReslinePt() As Single
    Dim CurveChartLabelDepthPt() As Single

    ''' <summary>
    ''' Sample tables indexed by curve, then by sample number starting at 1. They hold each sample's
    ''' curve value and depth, and one sample is the pair at the same indices.
    ''' </summary>
    Dim CurveCHartResLine(,) As Single
    Dim CurveChartResDepth(,) As Single

    ''' <summary>
    ''' Selects the curve row read from the sample tables and the per-curve arrays.
    ''' </summary>
    Dim CurveChartIndex1 As Integer
    ''' <summary>
    ''' Fixed bottom-axis range of each sub-chart, also shown as its minimum and maximum labels.
    ''' </summary>
    Dim CurveChartResMin As Single
    Dim CurveChartResMax As Single

    ''' <summary>
    ''' Per-curve arrays indexed by CurveChartIndex1: sample count and overlay label text.
    ''' </summary>
    Dim CurveChartCount() As Single
    Dim CurveChartOverlayLabel() As String

    ''' <summary>
    ''' Per-curve depth interval to plot and the value that marks a missing sample.
    ''' </summary>
    Dim CurveEndDepth() As Single
    Dim CurveStartDepth() As Single
    Dim CurveChartNullValue() As Single

    ''' <summary>
    ''' Added to 225 to set TChart1's height in both subs.
    ''' </summary>
    Dim CurveChartTitleHeight As Single

    ''' <summary>
    ''' Draws the selected curve into a new chart of SubChartTool4 spanning x = 220 to 275, and
    ''' labels it through slots 7, 8 and 9.
    ''' </summary>
    Public Sub PlotSubChart3()
        ' ErrorHandler shows any error and ends the sub; the steps after the failing line do not
        ' run.
        On Error GoTo ErrorHandler


        Call ResizeLog1()

        SubChartTool4.Active = True
        ' With PlotOverlay1 True, earlier charts stay and the new one is drawn over them.
        If PlotOverlay1 = False Then
            SubChartTool4.Charts.Clear()
        End If

        ' AddChart gives a fresh chart with no series, so the one series added below is always
        ' Item(0). If CurveCHartType1 matches none of the three cases, no series exists, and the
        ' first use of .Item(0) raises an error that goes to ErrorHandler.
        With SubChartTool4.Charts.AddChart("Chart0")

            Select Case CurveCHartType1
                Case "Line"
                    Dim Series1 As New HorizLine
                    .Series.Add(Series1)
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizLine).LinePen.Width = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizLine).LinePen.Style = Drawing.Drawing2D.DashStyle.Solid

                Case "Points"
                    Dim Series1 As New Points
                    .Series.Add(Series1)
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Draw3D = False
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Dark3D = False
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.VertSize = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.HorizSize = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Cross

                Case "Histogram"
                    Dim Series1 As New HorizHistogram
                    .Series.Add(Series1)
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Style = Drawing.Drawing2D.DashStyle.Solid
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Width = 1

            End Select

            .Chart.Aspect.View3D = False


            ' Inverting the left axis puts smaller depths at the top.
            .Chart.Axes.Right.Inverted = True
            .Chart.Axes.Left.Inverted = True

            ' Turning off automatic limits on all four axes stops the data's own extent from
            ' replacing the explicit ranges set below. That keeps the curve aligned with the depth
            ' window and the shared value range.
            .Chart.Axes.Bottom.AutomaticMaximum = False
            .Chart.Axes.Right.AutomaticMaximum = False
            .Chart.Axes.Left.AutomaticMaximum = False
            .Chart.Axes.Top.AutomaticMaximum = False

            .Chart.Axes.Right.AutomaticMinimum = False
            .Chart.Axes.Bottom.AutomaticMinimum = False
            .Chart.Axes.Left.AutomaticMinimum = False
            .Chart.Axes.Top.AutomaticMinimum = False

            .Chart.Axes.Left.Minimum = ValueFromScreenTop
            .Chart.Axes.Left.Maximum = ValueFromScreenBottom
            .Chart.Axes.Bottom.Minimum = CurveChartResMin
            .Chart.Axes.Bottom.Maximum = CurveChartResMax
            .Chart.Axes.Top.Visible = False
            .Chart.Axes.Bottom.Visible = False
            .Chart.Axes.Left.Visible = False
            .Chart.Axes.Top.Labels.Visible = True
            .Chart.Axes.Right.Visible = False

            ' Start 0 and end 100 let the axes span the whole panel, which together with the zero
            ' margins below leaves no border inside the sub-chart.
            .Chart.Axes.Left.StartPosition = 0
            .Chart.Axes.Bottom.StartPosition = 0
            .Chart.Axes.Left.EndPosition = 100
            .Chart.Axes.Bottom.EndPosition = 100

            Points1.Chart.Axes.Bottom.AxisPen.Width = 1
            Points1.Chart.Axes.Right.AxisPen.Width = 1
            Points1.Chart.Axes.Left.AxisPen.Width = 1
            Points1.Chart.Axes.Top.AxisPen.Width = 1

            ' Left and width are fixed pixels. Top is CurveChartHorizontalDepth converted to a
            ' pixel on Points1's left axis.
            .Left = 220
            .Top = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)

            .Width = 55
            Dim dd1 As Single
            dd1 = ValueFromScreenBottom - ValueFromScreenTop
            dd1 = Points1.Chart.Axes.Left.CalcYPosValue(ValueFromScreenBottom)
            ' Height runs from the top edge to the pixel of ValueFromScreenBottom. For example, if
            ' those map to 40 and 640, the sub-chart is 600 pixels tall.
            .Height = dd1 - .Top

            ' With panning and zoom off, the axes stay on the window set above.
            .Panning.Allow = Steema.TeeChart.ScrollModes.None
            .Zoom.Allow = False

            .Chart.Walls.Visible = False
            .Chart.Panel.Visible = True
            .Chart.Panel.Pen.Width = 1
            .Chart.Panel.Pen.Visible = True
            .Chart.Panel.MarginBottom = 0
            .Chart.Panel.MarginTop = 0
            .Chart.Panel.MarginLeft = 0
            .Chart.Panel.MarginRight = 0
            .Chart.Panel.Gradient.Visible = False
            ' The sub-chart panel is transparent, while Points1's panel is set to opaque white
            ' below.
            .Chart.Panel.Color = System.Drawing.Color.Transparent
            .Chart.Panel.Height = Points1.Chart.Height
            .Chart.Header.Visible = False
            TChart1.Chart.Panel.Gradient.Visible = False
            TChart1.Height = CurveChartTitleHeight + 225


            Points1.Chart.Panel.Transparent = False
            Points1.Chart.Panel.Color = System.Drawing.Color.White

            Points1.Chart.Zoom.Allow = False
            Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
            Points1.Chart.Walls.Visible = False
            Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
            ' Series at Item(0) is the one created in the Select Case above.
            .Item(0).Active = True

            ' Samples run from 1 to the stored count. A sample is added only if its depth is
            ' within the curve's start and end depths and neither its depth nor its value equals
            ' the curve's null marker. Example: with start 100, end 200 and null -1, depth 150
            ' with value -1 is skipped, while depth 150 with value 12 is plotted.
            Dim count As Single = CurveChartCount(CurveChartIndex1)
            For i As Single = 1 To count
                If CurveChartResDepth(CurveChartIndex1, i) >= CurveStartDepth(CurveChartIndex1) And CurveChartResDepth(CurveChartIndex1, i) <= CurveEndDepth(CurveChartIndex1) Then
                    If CurveChartResDepth(CurveChartIndex1, i) <> CurveChartNullValue(CurveChartIndex1) Then
                        If CurveCHartResLine(CurveChartIndex1, i) <> CurveChartNullValue(CurveChartIndex1) Then
                            ' Value goes on x and depth on y, drawn black with no label text.
                            .Item(0).Add(CurveCHartResLine(CurveChartIndex1, i), CurveChartResDepth(CurveChartIndex1, i), "", System.Drawing.Color.Black)
                        End If
                    End If
                End If
            Next
        End With

        ' Labels are positioned only after TChart1 is redrawn, using Points1's left axis at that
        ' moment.
        Call ResizeLog1()
        TChart1.Draw()
        Dim CurveChartXPos3 As Single
        Dim CurveChartYpos3 As Single

        ' Minimum label sits at the sub-chart's left edge, x = 220. Later, the maximum goes at 275
        ' (220 + 55 width), and the overlay label at 247.5, the midpoint. All three share the y of
        ' CurveChartHorizontalDepth.
        CurveChartXPos3 = 220
        CurveChartYpos3 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)
        CurveChartLabelXPt(7) = CurveChartXPos3
        CurveChartLabelYPt(7) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        ' Each stored screen point is converted back to a value and depth on Points1 and kept in
        ' the Resline and Depth arrays for that slot.
        CurveChartLabelReslinePt(7) = Points1.XScreenToValue(CurveChartLabelXPt(7))
        CurveChartLabelDepthPt(7) = Points1.YScreenToValue(CurveChartLabelYPt(7))

        Dim lbl3 As Single
        lbl3 = CurveChartResMin
        ' Formatting with "####0.0#" and storing the text back in a Single rounds the minimum to
        ' at most two decimals; for example, 3.14159 becomes 3.14.
        lbl3 = Format(lbl3, "####0.0#")
        Call InitClassLabel(7, CurveChartXPos3, CurveChartYpos3, lbl3)

        CurveChartXPos3 = 275
        CurveChartYpos3 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)
        CurveChartLabelXPt(8) = 275
        CurveChartLabelYPt(8) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        CurveChartLabelReslinePt(8) = Points1.XScreenToValue(CurveChartLabelXPt(8))
        CurveChartLabelDepthPt(8) = Points1.YScreenToValue(CurveChartLabelYPt(8))

        Dim lbl4 As Single
        lbl4 = CurveChartResMax
        ' Same rounding for the maximum before it becomes label 8.
        lbl4 = Format(lbl4, "####0.0#")
        Call InitClassLabel(8, CurveChartXPos3, CurveChartYpos3, lbl4)


        CurveChartXPos3 = 247.5
        CurveChartYpos3 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)

        CurveChartLabelXPt(9) = 247.5
        CurveChartLabelYPt(9) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        CurveChartLabelReslinePt(9) = Points1.XScreenToValue(CurveChartLabelXPt(9))
        CurveChartLabelDepthPt(9) = Points1.YScreenToValue(CurveChartLabelYPt(9))

        ' Middle label shows the selected curve's overlay text.
        Call InitClassLabel(9, CurveChartXPos3, CurveChartYpos3, CurveChartOverlayLabel(CurveChartIndex1))

        ' Exit Sub keeps the normal path from falling into ErrorHandler.
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub


    ''' <summary>
    ''' Same steps as PlotSubChart3, but for SubChartTool6, placed 140 pixels further right at x =
    ''' 360 to 415 and using label slots 13, 14 and 15.
    ''' </summary>
    Public Sub PlotSubChart5()
        ' Any runtime error below jumps to ErrorHandler, which shows the message and skips the
        ' remaining steps.
        On Error GoTo ErrorHandler


        Call ResizeLog1()

        SubChartTool6.Active = True
        ' Without overlay, the tool's existing charts are removed so only the new one shows.
        If PlotOverlay1 = False Then
            SubChartTool6.Charts.Clear()
        End If

        ' If CurveCHartType1 matches none of the three cases, no series is added, and .Item(0)
        ' later raises an error handled by ErrorHandler.
        With SubChartTool6.Charts.AddChart("Chart0")

            Select Case CurveCHartType1
                Case "Line"
                    Dim Series1 As New HorizLine
                    .Series.Add(Series1)
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizLine).LinePen.Width = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizLine).LinePen.Style = Drawing.Drawing2D.DashStyle.Solid

                Case "Points"
                    Dim Series1 As New Points
                    .Series.Add(Series1)

                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Draw3D = False
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Dark3D = False
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.VertSize = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.HorizSize = 1
                    TryCast(.Item(0), Steema.TeeChart.Styles.Points).Pointer.Style = Steema.TeeChart.Styles.PointerStyles.Cross

                Case "Histogram"
                    Dim Series1 As New HorizHistogram
                    .Series.Add(Series1)
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Style = Drawing.Drawing2D.DashStyle.Solid
                    TryCast(.Item(0), Steema.TeeChart.Styles.HorizHistogram).LinePen.Width = 1
            End Select

            .Chart.Aspect.View3D = False


            .Chart.Axes.Right.Inverted = True
            .Chart.Axes.Left.Inverted = True

            .Chart.Axes.Bottom.AutomaticMaximum = False
            .Chart.Axes.Right.AutomaticMaximum = False
            .Chart.Axes.Left.AutomaticMaximum = False
            .Chart.Axes.Top.AutomaticMaximum = False

            .Chart.Axes.Right.AutomaticMinimum = False
            .Chart.Axes.Bottom.AutomaticMinimum = False
            .Chart.Axes.Left.AutomaticMinimum = False
            .Chart.Axes.Top.AutomaticMinimum = False

            ' Same fixed depth window and value range as PlotSubChart3, so the two sub-charts line
            ' up vertically.
            .Chart.Axes.Left.Minimum = ValueFromScreenTop
            .Chart.Axes.Left.Maximum = ValueFromScreenBottom
            .Chart.Axes.Bottom.Minimum = CurveChartResMin
            .Chart.Axes.Bottom.Maximum = CurveChartResMax
            .Chart.Axes.Top.Visible = False
            .Chart.Axes.Bottom.Visible = False
            .Chart.Axes.Left.Visible = False
            .Chart.Axes.Top.Labels.Visible = True
            .Chart.Axes.Right.Visible = False

            .Chart.Axes.Left.StartPosition = 0
            .Chart.Axes.Bottom.StartPosition = 0
            .Chart.Axes.Left.EndPosition = 100
            .Chart.Axes.Bottom.EndPosition = 100

            Points1.Chart.Axes.Bottom.AxisPen.Width = 1
            Points1.Chart.Axes.Right.AxisPen.Width = 1
            Points1.Chart.Axes.Left.AxisPen.Width = 1
            Points1.Chart.Axes.Top.AxisPen.Width = 1

            ' Left edge 360 and width 55 put this chart beside the x = 220 chart, with the same
            ' top and height arithmetic.
            .Left = 360
            .Top = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)
            .Width = 55
            Dim dd1 As Single
            dd1 = ValueFromScreenBottom - ValueFromScreenTop
            dd1 = Points1.Chart.Axes.Left.CalcYPosValue(ValueFromScreenBottom)
            .Height = dd1 - .Top

            .Panning.Allow = Steema.TeeChart.ScrollModes.None
            .Zoom.Allow = False

            .Chart.Walls.Visible = False
            .Chart.Panel.Visible = True
            .Chart.Panel.Pen.Width = 1
            .Chart.Panel.Pen.Visible = True
            .Chart.Panel.MarginBottom = 0
            .Chart.Panel.MarginTop = 0
            .Chart.Panel.MarginLeft = 0
            .Chart.Panel.MarginRight = 0
            .Chart.Panel.Gradient.Visible = False
            .Chart.Panel.Color = System.Drawing.Color.Transparent
            .Chart.Panel.Height = Points1.Chart.Height
            .Chart.Header.Visible = False
            TChart1.Chart.Panel.Gradient.Visible = False
            TChart1.Height = CurveChartTitleHeight + 225

            Points1.Chart.Panel.Transparent = False
            Points1.Chart.Panel.Color = System.Drawing.Color.White

            Points1.Chart.Zoom.Allow = False
            Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
            Points1.Chart.Walls.Visible = False
            Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
            .Item(0).Active = True

            Dim count As Single = CurveChartCount(CurveChartIndex1)
            ' Same filter as PlotSubChart3: index 1 to count, depth within the curve's interval,
            ' and neither depth nor value equal to its null marker.
            For i As Single = 1 To count
                If CurveChartResDepth(CurveChartIndex1, i) >= CurveStartDepth(CurveChartIndex1) And CurveChartResDepth(CurveChartIndex1, i) <= CurveEndDepth(CurveChartIndex1) Then
                    If CurveChartResDepth(CurveChartIndex1, i) <> CurveChartNullValue(CurveChartIndex1) Then
                        If CurveCHartResLine(CurveChartIndex1, i) <> CurveChartNullValue(CurveChartIndex1) Then
                            .Item(0).Add(CurveCHartResLine(CurveChartIndex1, i), CurveChartResDepth(CurveChartIndex1, i), "", System.Drawing.Color.Black)
                        End If
                    End If
                End If
            Next
        End With

        ' Layout and redraw happen before label positions are read, as in PlotSubChart3.
        Call ResizeLog1()
        TChart1.Draw()

        Dim CurveChartXPos5 As Single
        Dim CurveChartYpos5 As Single

        ' Minimum label at the left edge, x = 360; maximum later at 415 (360 + 55); overlay label
        ' at the midpoint 387.5.
        CurveChartXPos5 = 360
        CurveChartYpos5 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)
        CurveChartLabelXPt(13) = CurveChartXPos5
        CurveChartLabelYPt(13) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        ' Screen point of slot 13 converted to Points1 value and depth.
        CurveChartLabelReslinePt(13) = Points1.XScreenToValue(CurveChartLabelXPt(13))
        CurveChartLabelDepthPt(13) = Points1.YScreenToValue(CurveChartLabelYPt(13))

        Dim lbl5 As Single
        lbl5 = CurveChartResMin
        ' Minimum rounded to at most two decimals through the "####0.0#" format, e.g. 7.256
        ' becomes 7.26.
        lbl5 = Format(lbl5, "####0.0#")
        Call InitClassLabel(13, CurveChartXPos5, CurveChartYpos5, lbl5)


        CurveChartXPos5 = 415
        CurveChartYpos5 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)
        CurveChartLabelXPt(14) = 415
        CurveChartLabelYPt(14) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        CurveChartLabelReslinePt(14) = Points1.XScreenToValue(CurveChartLabelXPt(14))
        CurveChartLabelDepthPt(14) = Points1.YScreenToValue(CurveChartLabelYPt(14))

        Dim lbl6 As Single
        lbl6 = CurveChartResMax
        ' Same rounding for the maximum shown in slot 14.
        lbl6 = Format(lbl6, "####0.0#")
        Call InitClassLabel(14, CurveChartXPos5, CurveChartYpos5, lbl6)


        CurveChartXPos5 = 387.5
        CurveChartYpos5 = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)

        CurveChartLabelXPt(15) = 387.5
        CurveChartLabelYPt(15) = Points1.Chart.Axes.Left.CalcYPosValue(CurveChartHorizontalDepth)


        CurveChartLabelReslinePt(15) = Points1.XScreenToValue(CurveChartLabelXPt(15))
        CurveChartLabelDepthPt(15) = Points1.YScreenToValue(CurveChartLabelYPt(15))

        ' Slot 15 shows the selected curve's overlay text between the two limit labels.
        Call InitClassLabel(15, CurveChartXPos5, CurveChartYpos5, CurveChartOverlayLabel(CurveChartIndex1))

        Exit Sub
' Error message title matches PlotSubChart3, so both subs report failures the same way.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub

End Class

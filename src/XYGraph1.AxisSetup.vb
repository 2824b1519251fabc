' Pushes the form's stored plot settings onto the Points1 series, its chart and that chart's four
' axes. InitXY reads the fields declared here along with menu check states and the AxesFont,
' AxesTFont and BordSize1 values, and copies them into chart properties. It runs in a fixed order:
' it resets the drawing tools, sets 3D mode, fonts, the pointer, pens and ticks, then axis and
' grid visibility, and finally the axis titles. The fields must be filled before InitXY is called,
' because it only reads them. Grid styling when the grid is shown is left to ShowGrid1.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Convert
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitXY reads only index 1 (bottom title) and index 2 (left title), so the array needs at
    ''' least three entries; a shorter one raises an error at the very end, after everything else
    ''' has been applied.
    ''' </summary>
    Dim YAxisLabels() As String
    ''' <summary>
    ''' InitXY deactivates entries 1 to 20 and never touches index 0, so the array must have at
    ''' least 21 slots, and a Nothing entry stops the sub at that point.
    ''' </summary>
    Dim RectangleTools As Steema.TeeChart.Tools.RectangleTool()
    ''' <summary>
    ''' One colour is shared by the label fonts, title fonts, axis lines, ticks and minor ticks on
    ''' all four axes.
    ''' </summary>
    Dim BColor As Color
    ''' <summary>
    ''' Full pointer size, halved before use. For example, 9 gives 4.5, which the conversion to
    ''' Short rounds to the even value 4, while 11 gives 5.5, which rounds to 6.
    ''' </summary>
    Dim PointS16 As Single
    Dim Fill_Point As Boolean
    Dim gridsx As Boolean
    ''' <summary>
    ''' Only 1, 2 and 3 change which axes are shown; any other value leaves axis visibility as it
    ''' already was.
    ''' </summary>
    Dim YAxsitick As Short
    ''' <summary>
    ''' Changes only appearance and visibility, not data points, so it can be called again after any
    ''' setting or menu check changes.
    ''' </summary>
    Public Sub InitXY()
        ' Any runtime error jumps to Err_xy and ends the sub with a message. Settings applied
        ' before the failing line stay, and the rest are skipped.
        On Error GoTo Err_xy

        ' Each call starts with line drawing switched off and no lines left in DrawLine2 or
        ' DrawLine4.
        DrawLine1.EnableDraw = False
        For Iii As Integer = 1 To 20
            RectangleTools(Iii).Active = False
        Next
        DrawLine2.Lines.Clear()
        DrawLine4.Lines.Clear()
        ' The 3D branch gives a full-depth perspective view (Orthogonal off, Chart3DPercent 100)
        ' and enables Rotate1; setting the menu item's Checked state again does not change it.
        If DChartToolStripMenuItem.Checked = True Then
            Points1.Chart.Aspect.View3D = True
            Points1.Chart.Walls.Visible = True
            Points1.Chart.Aspect.Orthogonal = False
            Points1.Chart.Aspect.Chart3DPercent = 100
            Points1.Chart.Aspect.View3D = True
            Rotate1.Active = True
            DChartToolStripMenuItem.Checked = True
        Else
            Points1.Chart.Aspect.View3D = False
            Points1.Chart.Walls.Visible = False
            ' The flat branch turns off the tool at position 5 of the chart's tool list, so that
            ' list must hold at least six tools.
            Points1.Chart.Tools(5).Active = False
            DChartToolStripMenuItem.Checked = False
        End If
        ' Label fonts take their settings from the AxesFont group, and every attribute is the same
        ' on all four axes.
        Points1.Chart.Axes.Bottom.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Right.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Left.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Top.Labels.Font.Name = AxesFont1

        Points1.Chart.Axes.Bottom.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Right.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Left.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Top.Labels.Font.Size = AxesFontSize1

        Points1.Chart.Axes.Bottom.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Right.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Left.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Top.Labels.Font.Bold = AxesFontBold1

        Points1.Chart.Axes.Bottom.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Right.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Left.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Top.Labels.Font.Italic = AxesFontItalic1

        Points1.Chart.Axes.Bottom.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Right.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Left.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Top.Labels.Font.Underline = AxesFontUnderline1

        Points1.Chart.Axes.Bottom.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Right.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Left.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Top.Labels.Font.Strikeout = AxesFontStrikeOut1

        Points1.Chart.Axes.Bottom.Labels.Font.Color = BColor
        Points1.Chart.Axes.Right.Labels.Font.Color = BColor
        Points1.Chart.Axes.Left.Labels.Font.Color = BColor
        Points1.Chart.Axes.Top.Labels.Font.Color = BColor

        ' Titles use a separate AxesTFont group, so titles and labels can differ in face and style
        ' but not in colour.
        Points1.Chart.Axes.Bottom.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Right.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Left.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Top.Title.Font.Name = AxesTFont1

        Points1.Chart.Axes.Bottom.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Right.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Left.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Top.Title.Font.Size = AxesTFontSize1

        Points1.Chart.Axes.Bottom.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Right.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Left.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Top.Title.Font.Bold = AxesTFontBold1

        Points1.Chart.Axes.Bottom.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Right.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Left.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Top.Title.Font.Italic = AxesTFontItalic1

        Points1.Chart.Axes.Bottom.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Right.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Left.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Top.Title.Font.Underline = AxesTFontUnderline1

        Points1.Chart.Axes.Bottom.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Right.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Left.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Top.Title.Font.Strikeout = AxesTFontStrikeOut1

        Points1.Chart.Axes.Bottom.Title.Font.Color = BColor
        Points1.Chart.Axes.Right.Title.Font.Color = BColor
        Points1.Chart.Axes.Left.Title.Font.Color = BColor
        Points1.Chart.Axes.Top.Title.Font.Color = BColor


        ' Title boxes are sized to their text, so changing the font size above also changes the
        ' space the titles take up.
        Points1.Chart.Axes.Bottom.Title.AutoSize = True
        Points1.Chart.Axes.Right.Title.AutoSize = True
        Points1.Chart.Axes.Left.Title.AutoSize = True
        Points1.Chart.Axes.Top.Title.AutoSize = True


        Dim PointS As Short
        ' Implicit Single to Short conversion, rounding half to even.
        PointS = PointS16 / 2
        Points1.Pointer.HorizSize = PointS
        Points1.Pointer.VertSize = PointS
        Points1.Pointer.Visible = True
        ' The black foreground colour is set only when filling is off, so a filled pointer keeps
        ' whatever brush colour it already had.
        If Fill_Point = True Then
            Points1.Pointer.Brush.Visible = True
        Else
            Points1.Pointer.Brush.Visible = False
            Points1.Pointer.Brush.ForegroundColor = System.Drawing.Color.Black
        End If
     
        Points1.Chart.Axes.Bottom.AxisPen.Color = BColor
        Points1.Chart.Axes.Left.AxisPen.Color = BColor
        Points1.Chart.Axes.Right.AxisPen.Color = BColor
        Points1.Chart.Axes.Top.AxisPen.Color = BColor

        ' Tick length and width are fixed values, not user settings; only the tick colour follows
        ' BColor.
        Points1.Chart.Axes.Left.Ticks.Length = 7
        Points1.Chart.Axes.Right.Ticks.Length = 7
        Points1.Chart.Axes.Bottom.Ticks.Length = 7
        Points1.Chart.Axes.Top.Ticks.Length = 7
        Points1.Chart.Axes.Left.Ticks.Width = 1
        Points1.Chart.Axes.Right.Ticks.Width = 1
        Points1.Chart.Axes.Bottom.Ticks.Width = 1
        Points1.Chart.Axes.Top.Ticks.Width = 1
        Points1.Chart.Axes.Bottom.Ticks.Color = BColor
        Points1.Chart.Axes.Left.Ticks.Color = BColor
        Points1.Chart.Axes.Right.Ticks.Color = BColor
        Points1.Chart.Axes.Top.Ticks.Color = BColor

        Points1.Chart.Axes.Bottom.MinorTicks.Color = BColor
        Points1.Chart.Axes.Left.MinorTicks.Color = BColor
        Points1.Chart.Axes.Right.MinorTicks.Color = BColor
        Points1.Chart.Axes.Top.MinorTicks.Color = BColor

        ' When tick marks are on, top-axis labels stay hidden even though top ticks are shown.
        ' Minor ticks follow gridsx.
        Select Case TickMarksToolStripMenuItem.Checked
            ' With tick marks off, labels, ticks and minor ticks are hidden on every axis, but the
            ' axis lines themselves are still governed by the Borders setting below.
            Case False
                Points1.Chart.Axes.Right.Labels.Visible = False
                Points1.Chart.Axes.Bottom.Labels.Visible = False
                Points1.Chart.Axes.Left.Labels.Visible = False
                Points1.Chart.Axes.Top.Labels.Visible = False
                Points1.Chart.Axes.Left.Ticks.Visible = False
                Points1.Chart.Axes.Right.Ticks.Visible = False
                Points1.Chart.Axes.Bottom.Ticks.Visible = False
                Points1.Chart.Axes.Top.Ticks.Visible = False
                Points1.Chart.Axes.Bottom.MinorTicks.Visible = False
                Points1.Chart.Axes.Left.MinorTicks.Visible = False
                Points1.Chart.Axes.Right.MinorTicks.Visible = False
                Points1.Chart.Axes.Top.MinorTicks.Visible = False

            Case True
                Points1.Chart.Axes.Right.Labels.Visible = True
                Points1.Chart.Axes.Bottom.Labels.Visible = True
                Points1.Chart.Axes.Left.Labels.Visible = True
                Points1.Chart.Axes.Top.Labels.Visible = False
                Points1.Chart.Axes.Left.Ticks.Visible = True
                Points1.Chart.Axes.Right.Ticks.Visible = True
                Points1.Chart.Axes.Bottom.Ticks.Visible = True
                Points1.Chart.Axes.Top.Ticks.Visible = True
                Points1.Chart.Axes.Bottom.MinorTicks.Visible = gridsx
                Points1.Chart.Axes.Left.MinorTicks.Visible = gridsx
                Points1.Chart.Axes.Right.MinorTicks.Visible = gridsx
                Points1.Chart.Axes.Top.MinorTicks.Visible = gridsx
        End Select
        ' Axis line width and visibility apply to all four axes regardless of YAxsitick, so a
        ' border can be switched on for an axis that the next block hides.
        Points1.Chart.Axes.Bottom.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Right.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Left.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Top.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Bottom.AxisPen.Visible = BordersToolStripMenuItem.Checked
        Points1.Chart.Axes.Right.AxisPen.Visible = BordersToolStripMenuItem.Checked
        Points1.Chart.Axes.Left.AxisPen.Visible = BordersToolStripMenuItem.Checked
        Points1.Chart.Axes.Top.AxisPen.Visible = BordersToolStripMenuItem.Checked
        ' Value 1 shows the left and bottom axes, 2 adds the right axis, and 3 shows all four; the
        ' top axis appears only for 3.
        Select Case YAxsitick
            Case 1
                Points1.Chart.Axes.Right.Visible = False
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 2
                Points1.Chart.Axes.Right.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 3
                Points1.Chart.Axes.Right.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = True
        End Select
        ' With the grid off, all four grids are hidden here; with it on, which grids appear and
        ' how they look is decided entirely by ShowGrid1.
        Select Case ShowGridToolStripMenuItem.Checked
            Case False
                Points1.Chart.Axes.Bottom.Grid.Visible = False
                Points1.Chart.Axes.Left.Grid.Visible = False
                Points1.Chart.Axes.Right.Grid.Visible = False
                Points1.Chart.Axes.Top.Grid.Visible = False
            Case True
                ShowGrid1()
        End Select
        Points1.Visible = True
        ' Titles are set last, so a YAxisLabels array that is too short fails only after the rest
        ' of the chart has been configured.
        Points1.Chart.Axes.Bottom.Title.Text = YAxisLabels(1)
        Points1.Chart.Axes.Left.Title.Text = YAxisLabels(2)
  ' Keeps a successful run from falling through into the error handler.
  Exit Sub
' An error leaves the chart partly configured and is reported.
Err_xy:
        ' Err.Description is shown as an exclamation box titled Plot Error, and the error is not
        ' raised further to the caller.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plot Error")

    End Sub
End Class

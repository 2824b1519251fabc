' Configures the axes of the chart held by SubChartTool1, converts between user coordinates and
' pixel positions on TChart1, and redoes one drawn line or text box. InitSubchart reads form
' fields (the 3D menu check, ViewAxe1, ShowGridType1, TextColor1, NewComments and the axis font
' settings) and applies them to the axes, calling ShowGrid1 when ShowGridType1 is True. Two kinds
' of conversion exist: ConvXtoPix and ConvYtoPix scale linearly using the Size and Separator
' fields, while the variants ending in 2 ask the Points1 series for its pixel position. Redo1
' advances the counters InitLine1, InitText1 and ActualStateNumber1 and appends to
' UndoRedoRestart111.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Imports Steema.TeeChart.Drawing
Imports FlexCell
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Count of text boxes redone so far; Redo1 increments it and then uses the new value directly
    ''' as the index into MyGradeTool3.
    ''' </summary>
    Dim InitText1 As Integer
    ''' <summary>
    ''' Count of lines redone so far; Redo1 increments it and then shows the line at the new value
    ''' minus one, because DrawLine1.Lines is zero-based.
    ''' </summary>
    Dim InitLine1 As Integer

    ''' <summary>
    ''' Axis title text: InitSubchart puts element 1 on the left axis and element 2 on the bottom
    ''' axis, so the array must reach index 2 or the setup stops in the error handler.
    ''' </summary>
    Dim NewComments() As String
    Dim TextColor1 As System.Drawing.Color
    Dim ShowGridType1 As Boolean
    ''' <summary>
    ''' XSeparator1 is the user-space X value that maps to pixel 0, and XSize1 is the user-space
    ''' span that maps to the full chart width in ConvXtoPix; the Y pair does the same for height in
    ''' ConvYtoPix.
    ''' </summary>
    Dim XSeparator1 As Single
    Dim XSize1 As Single
    Dim YSeparator1 As Single
    Dim YSize1 As Single
    Dim NewNorthPosit1 As Boolean

    ''' <summary>
    ''' History of redone action kinds, grown by one slot per redo with ActualStateNumber1 as the
    ''' index of the newest entry.
    ''' </summary>
    Dim UndoRedoRestart111() As String
    Dim ActualStateNumber1 As Integer
    ''' <summary>
    ''' Selects which kind of action Redo1 restores; only the exact strings "UndoLine" and
    ''' "UndoText" have an effect.
    ''' </summary>
    Dim ActionsRestart1 As String

    ''' <summary>
    ''' Axis display mode read by InitSubchart: 1 shows only the left axis, 2 shows the left and
    ''' bottom axes, 3 shows the left, bottom and right axes, and 4 hides all of them.
    ''' </summary>
    Dim ViewAxe1 As Short
    ''' <summary>
    ''' Rectangle tools that Redo1 reactivates by index; the array must already hold an element at
    ''' the incremented InitText1.
    ''' </summary>
    Dim MyGradeTool3() As RectangleTool
    Dim CalloutAnnot1 As Steema.TeeChart.Tools.Annotation

#Region "New"
    Public Sub InitSubchart()
        ' The handler at the end is empty, so any exception, for example from a short NewComments
        ' array, silently skips every remaining setting.
        On Error GoTo ErrorHandler
        DrawLine1.EnableDraw = False
        DrawLine2.Lines.Clear()
        DrawLine4.Lines.Clear()
        ' The 3D branch turns rotation on through Rotate1, while the 2D branch instead deactivates
        ' the tool at index 5 of the subchart's tool list.
        If DChartToolStripMenuItem.Checked Then
            SubChartTool1.Chart.Aspect.View3D = True
            SubChartTool1.Chart.Walls.Visible = True
            SubChartTool1.Chart.Aspect.Orthogonal = False
            SubChartTool1.Chart.Aspect.Chart3DPercent = 100
            SubChartTool1.Chart.Aspect.View3D = True
            Rotate1.Active = True
            DChartToolStripMenuItem.Checked = True
        Else
            SubChartTool1.Chart.Aspect.View3D = False
            SubChartTool1.Chart.Walls.Visible = False
            SubChartTool1.Chart.Tools(5).Active = False
            DChartToolStripMenuItem.Checked = False
        End If

        ' "0.#" shows at most one decimal place on the left axis, so 12.34 is displayed as 12.3
        ' and 12 as 12.
        SubChartTool1.Chart.Axes.Left.Labels.ValueFormat = "0.#"

        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Name = AxesFont1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Name = AxesFont1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Name = AxesFont1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Name = AxesFont1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Size = AxesFontSize1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Size = AxesFontSize1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Size = AxesFontSize1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Size = AxesFontSize1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Bold = AxesFontBold1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Bold = AxesFontBold1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Bold = AxesFontBold1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Bold = AxesFontBold1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Italic = AxesFontItalic1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Italic = AxesFontItalic1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Italic = AxesFontItalic1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Italic = AxesFontItalic1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Underline = AxesFontUnderline1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Underline = AxesFontUnderline1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Underline = AxesFontUnderline1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Underline = AxesFontUnderline1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Strikeout = AxesFontStrikeOut1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Strikeout = AxesFontStrikeOut1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Strikeout = AxesFontStrikeOut1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Strikeout = AxesFontStrikeOut1
        SubChartTool1.Chart.Axes.Bottom.Labels.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Right.Labels.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.Labels.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Top.Labels.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Name = AxesTFont1
        SubChartTool1.Chart.Axes.Right.Title.Font.Name = AxesTFont1
        SubChartTool1.Chart.Axes.Left.Title.Font.Name = AxesTFont1
        SubChartTool1.Chart.Axes.Top.Title.Font.Name = AxesTFont1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Size = AxesTFontSize1
        SubChartTool1.Chart.Axes.Right.Title.Font.Size = AxesTFontSize1
        SubChartTool1.Chart.Axes.Left.Title.Font.Size = AxesTFontSize1
        SubChartTool1.Chart.Axes.Top.Title.Font.Size = AxesTFontSize1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Bold = AxesTFontBold1
        SubChartTool1.Chart.Axes.Right.Title.Font.Bold = AxesTFontBold1
        SubChartTool1.Chart.Axes.Left.Title.Font.Bold = AxesTFontBold1
        SubChartTool1.Chart.Axes.Top.Title.Font.Bold = AxesTFontBold1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Italic = AxesTFontItalic1
        SubChartTool1.Chart.Axes.Right.Title.Font.Italic = AxesTFontItalic1
        SubChartTool1.Chart.Axes.Left.Title.Font.Italic = AxesTFontItalic1
        SubChartTool1.Chart.Axes.Top.Title.Font.Italic = AxesTFontItalic1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Underline = AxesTFontUnderline1
        SubChartTool1.Chart.Axes.Right.Title.Font.Underline = AxesTFontUnderline1
        SubChartTool1.Chart.Axes.Left.Title.Font.Underline = AxesTFontUnderline1
        SubChartTool1.Chart.Axes.Top.Title.Font.Underline = AxesTFontUnderline1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Strikeout = AxesTFontStrikeOut1
        SubChartTool1.Chart.Axes.Right.Title.Font.Strikeout = AxesTFontStrikeOut1
        SubChartTool1.Chart.Axes.Left.Title.Font.Strikeout = AxesTFontStrikeOut1
        SubChartTool1.Chart.Axes.Top.Title.Font.Strikeout = AxesTFontStrikeOut1
        SubChartTool1.Chart.Axes.Bottom.Title.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Right.Title.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.Title.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Top.Title.Font.Color = TextColor1
        SubChartTool1.Chart.Axes.Bottom.Title.AutoSize = True
        SubChartTool1.Chart.Axes.Right.Title.AutoSize = True
        SubChartTool1.Chart.Axes.Left.Title.AutoSize = True
        SubChartTool1.Chart.Axes.Top.Title.AutoSize = True

        Dim S1 As Integer
        S1 = 1
        If NewNorthPosit1 = True Then

        Else 'NewNorthPosit1=False

        End If

        SubChartTool1.Chart.Axes.Bottom.AxisPen.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.AxisPen.Color = TextColor1
        SubChartTool1.Chart.Axes.Right.AxisPen.Color = TextColor1
        SubChartTool1.Chart.Axes.Top.AxisPen.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.Ticks.Length = 7
        SubChartTool1.Chart.Axes.Right.Ticks.Length = 7
        SubChartTool1.Chart.Axes.Bottom.Ticks.Length = 7
        SubChartTool1.Chart.Axes.Top.Ticks.Length = 7
        SubChartTool1.Chart.Axes.Left.Ticks.Width = 1
        SubChartTool1.Chart.Axes.Right.Ticks.Width = 1
        SubChartTool1.Chart.Axes.Bottom.Ticks.Width = 1
        SubChartTool1.Chart.Axes.Top.Ticks.Width = 1
        SubChartTool1.Chart.Axes.Bottom.Ticks.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.Ticks.Color = TextColor1
        SubChartTool1.Chart.Axes.Right.Ticks.Color = TextColor1
        SubChartTool1.Chart.Axes.Top.Ticks.Color = TextColor1
        SubChartTool1.Chart.Axes.Bottom.MinorTicks.Color = TextColor1
        SubChartTool1.Chart.Axes.Left.MinorTicks.Color = TextColor1
        SubChartTool1.Chart.Axes.Right.MinorTicks.Color = TextColor1
        SubChartTool1.Chart.Axes.Top.MinorTicks.Color = TextColor1

        ' Only the left and right axes show labels and ticks; bottom and top keep their pen but
        ' show no labels or ticks.
        SubChartTool1.Chart.Axes.Right.Labels.Visible = True
        SubChartTool1.Chart.Axes.Bottom.Labels.Visible = False
        SubChartTool1.Chart.Axes.Left.Labels.Visible = True
        SubChartTool1.Chart.Axes.Top.Labels.Visible = False
        SubChartTool1.Chart.Axes.Left.Ticks.Visible = True
        SubChartTool1.Chart.Axes.Right.Ticks.Visible = True
        SubChartTool1.Chart.Axes.Bottom.Ticks.Visible = False
        SubChartTool1.Chart.Axes.Top.Ticks.Visible = False
        SubChartTool1.Chart.Axes.Bottom.AxisPen.Width = BordSize1
        SubChartTool1.Chart.Axes.Right.AxisPen.Width = BordSize1
        SubChartTool1.Chart.Axes.Left.AxisPen.Width = BordSize1
        SubChartTool1.Chart.Axes.Top.AxisPen.Width = BordSize1
        ' A ViewAxe1 value outside 1 to 4 matches no case, which leaves every axis with the
        ' visibility it already had.
        Select Case ViewAxe1
            Case 1 'AxeX
                SubChartTool1.Chart.Axes.Right.Visible = False
                SubChartTool1.Chart.Axes.Bottom.Visible = False
                SubChartTool1.Chart.Axes.Left.Visible = True
                SubChartTool1.Chart.Axes.Top.Visible = False
            Case 2 'AxeY
                SubChartTool1.Chart.Axes.Right.Visible = False
                SubChartTool1.Chart.Axes.Bottom.Visible = True
                SubChartTool1.Chart.Axes.Left.Visible = True
                SubChartTool1.Chart.Axes.Top.Visible = False
            Case 3 'AxesXY
                SubChartTool1.Chart.Axes.Right.Visible = True
                SubChartTool1.Chart.Axes.Bottom.Visible = True
                SubChartTool1.Chart.Axes.Left.Visible = True
                SubChartTool1.Chart.Axes.Top.Visible = False
            Case 4 'AxesOff
                SubChartTool1.Chart.Axes.Right.Visible = False
                SubChartTool1.Chart.Axes.Bottom.Visible = False
                SubChartTool1.Chart.Axes.Left.Visible = False
                SubChartTool1.Chart.Axes.Top.Visible = False
        End Select

        ' The True branch delegates to ShowGrid1, which sets the grid on the chart of the Points1
        ' series rather than on SubChartTool1's chart.
        Select Case ShowGridType1
            Case False 'Off
                SubChartTool1.Chart.Axes.Bottom.Grid.Visible = False
                SubChartTool1.Chart.Axes.Left.Grid.Visible = False
                SubChartTool1.Chart.Axes.Right.Grid.Visible = False
                SubChartTool1.Chart.Axes.Top.Grid.Visible = False
            Case True 'On
                ShowGrid1()
        End Select
        ' Inverting both vertical axes places the minimum at the top, so values grow downward on
        ' the left and right scales alike.
        SubChartTool1.Chart.Axes.Right.Inverted = True
        SubChartTool1.Chart.Axes.Left.Inverted = True
        SubChartTool1.Chart.Axes.Bottom.Title.TextAlign = System.Drawing.StringAlignment.Center
        SubChartTool1.Chart.Axes.Left.Title.TextAlign = System.Drawing.StringAlignment.Center
        SubChartTool1.Chart.Axes.Bottom.Title.Text = NewComments(2)
        SubChartTool1.Chart.Axes.Left.Title.Text = NewComments(1)

        Exit Sub
ErrorHandler:
    End Sub

    Public Sub ShowGrid1()
        On Error GoTo ErrorHandler
        Me.Points1.Chart.Axes.Bottom.Grid.DrawingPen.Width = 1
        Me.Points1.Chart.Axes.Left.Grid.DrawingPen.Width = 1
        Me.Points1.Chart.Axes.Right.Grid.DrawingPen.Width = 1
        Me.Points1.Chart.Axes.Top.Grid.DrawingPen.Width = 1
        Me.Points1.Chart.Axes.Bottom.Grid.Visible = True
        Me.Points1.Chart.Axes.Left.Grid.Visible = True
        Me.Points1.Chart.Axes.Right.Grid.Visible = True
        Me.Points1.Chart.Axes.Top.Grid.Visible = True
        ' InitXY calls this with the grid on, so a replot (GetPlotType runs InitXY) would not end.
        TChart1.Draw()

        ' The handler is empty, so an error here skips the rest without notice.
        Exit Sub
ErrorHandler:
    End Sub

    Public Sub ConvXtoPix(ByRef XUser1 As Single, ByRef XPix1 As Single)
        Dim scaleX As Single
        Dim ChartHeight1 As Single
        ' The local variable named ChartHeight1 actually receives the chart's width, which is the
        ' correct extent for an X conversion.
        ChartHeight1 = TChart1.Width
        ' Worked example: width 500, XSize1 50, XSeparator1 100 gives a scale of 10, so XUser1
        ' 120 becomes 200. XSize1 of zero makes Single division yield infinity rather than an
        ' error.
        scaleX = ChartHeight1 / XSize1
        XPix1 = (XUser1 - XSeparator1) * scaleX
    End Sub

    Public Sub ConvXtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef XPix1 As Single)
        ' CalcXPosValue returns the pixel position of XUser1 on the series' horizontal axis;
        ' YUser1 is accepted but not read.
        XPix1 = Points1.CalcXPosValue(XUser1)
        ' Taking the absolute value turns a position left of the chart origin, such as -15, into
        ' 15, so the result is never negative.
        XPix1 = Math.Abs(XPix1)
    End Sub

    Public Sub ConvYtoPix(ByRef YUser1 As Single, ByRef YPix1 As Single)
        Dim scaleY As Single
        Dim ChartHeight1 As Single
        ' Example: height 400 and YSize1 40 give a scale of 10; with YSeparator1 50, a YUser1 of
        ' 55 becomes pixel 50.
        ChartHeight1 = TChart1.Height
        scaleY = ChartHeight1 / YSize1
        YPix1 = (YUser1 - YSeparator1) * scaleY
    End Sub

    Public Sub ConvYtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef YPix1 As Single)
        ' The pixel position comes from the vertical axis of the Points1 series, so it follows
        ' that axis's current range and inversion; Abs then makes the result non-negative.
        YPix1 = Points1.CalcYPosValue(YUser1)
        YPix1 = Math.Abs(YPix1)
        Dim I As Integer
        I = 2
    End Sub
    ''' <summary>
    ''' Rescales a coordinate given against a reference width of 535 to the current chart width,
    ''' writing the result back through the ByRef argument.
    ''' </summary>
    Public Sub ConvertX(ByRef XCoord1 As Single)
        Dim ViewX0, ViewX1, ViewY0, ViewY1 As Single
        ViewX0 = 0
        ViewX1 = TChart1.Width
        ViewY0 = 0
        ViewY1 = TChart1.Height
        Dim ConvertX0 As Single
        ' Example: a chart 1070 wide and XCoord1 100 give 200; CInt then rounds halves to even, so
        ' 2.5 becomes 2 and 3.5 becomes 4.
        ConvertX0 = (XCoord1 / 535) * ViewX1
        XCoord1 = CInt(ConvertX0)
    End Sub

    ''' <summary>
    ''' Applies the same 535-based rescaling to a vertical coordinate, using the control's bounds
    ''' height.
    ''' </summary>
    Public Sub ConvertY(ByRef YCoord1 As Single)
        Dim ViewX0, ViewX1, ViewY0, ViewY1 As Single
        ViewX0 = 0
        ViewX1 = TChart1.Width
        ViewY0 = 0
        ViewY1 = TChart1.Bounds.Height
        Dim ConvertY0 As Single
        Dim FactModel1, FactModel2 As Single
        FactModel1 = YCoord1 / 96
        FactModel2 = ViewY1 / 96
        ' Example: a bounds height of 1070 doubles the input, so YCoord1 30 becomes 60 after CInt.
        ConvertY0 = YCoord1 * (ViewY1 / 535)
        YCoord1 = CInt(ConvertY0)
    End Sub

    Private Sub Redo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        ' RedoLast1 runs before Redo1, so anything it changes in ActionsRestart1 or the counters
        ' is what Redo1 acts on.
        RedoLast1()
        Redo1()
    End Sub

    ''' <summary>
    ''' No error handling is present, so an index beyond DrawLine1.Lines or MyGradeTool3 raises an
    ''' exception to the caller.
    ''' </summary>
    Public Sub Redo1()
        If ActionsRestart1 = "UndoLine" Then
            ActualStateNumber1 = ActualStateNumber1 + 1
            InitLine1 = InitLine1 + 1
            DrawLine1.Lines(InitLine1 - 1).Pen.Visible = True
            ' ReDim Preserve keeps the earlier history and adds exactly one slot for the new
            ' entry.
            ReDim Preserve UndoRedoRestart111(ActualStateNumber1)
            UndoRedoRestart111(ActualStateNumber1) = "UndoLine"
        End If

        If ActionsRestart1 = "UndoText" Then
            InitText1 = InitText1 + 1
            ActualStateNumber1 = ActualStateNumber1 + 1
            ' Unlike the line case, the new InitText1 itself is the index: InitText1 2 becomes 3
            ' and MyGradeTool3(3) is activated.
            MyGradeTool3(InitText1).Active = True
            ReDim Preserve UndoRedoRestart111(ActualStateNumber1)
            UndoRedoRestart111(ActualStateNumber1) = "UndoText"
        End If

        ' The menu item is disabled after every call, even when neither string matched, so each
        ' enabling allows exactly one redo.
        ToolStripMenuItem11.Enabled = False
    End Sub

    Sub ConvClassLabel(ByVal LabelXCoord As Single, ByVal LabelYCoord As Single, ByVal NumberLabel As Integer)
    End Sub

    Sub InitAnnotCallout()
        ' Each call builds a new annotation attached to TChart1's chart and stores it in
        ' CalloutAnnot1, replacing whatever that field referred to before.
        CalloutAnnot1 = New Steema.TeeChart.Tools.Annotation(TChart1.Chart)

        ' With pixel units and a custom position, Left and Top below are read as pixel offsets
        ' within the chart.
        CalloutAnnot1.PositionUnits = Steema.TeeChart.PositionUnits.Pixels
        CalloutAnnot1.AllowEdit = False
        CalloutAnnot1.AutoSize = True
        CalloutAnnot1.Shape.Color = System.Drawing.Color.White
        CalloutAnnot1.Shape.Pen.Color = System.Drawing.Color.Black
        CalloutAnnot1.Shape.Transparent = False
        CalloutAnnot1.Shape.Font.Color = System.Drawing.Color.Black
        CalloutAnnot1.Shape.Font.Name = "MS SansSerif"
        CalloutAnnot1.Shape.Font.Size = 8
        CalloutAnnot1.Shape.Font.Bold = False
        CalloutAnnot1.Shape.Font.Italic = False
        CalloutAnnot1.Shape.Font.Underline = False
        CalloutAnnot1.Shape.CustomPosition = True

        ' The callout and arrow are set up but left hidden: Callout.Visible ends False and the
        ' tool is inactive, so both Active and Callout.Visible must be set before it is seen.
        CalloutAnnot1.Callout.Visible = True
        CalloutAnnot1.Callout.Arrow.Visible = True
        CalloutAnnot1.Callout.Arrow.Color = System.Drawing.Color.Black
        CalloutAnnot1.Callout.Visible = False
        CalloutAnnot1.Active = False
        ' TChart1.Left and Top are the control's position on the form, used here as the
        ' annotation's pixel offset inside the chart.
        CalloutAnnot1.Left = TChart1.Left
        CalloutAnnot1.Top = TChart1.Top
    End Sub

    Private Sub TimerWheel1_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub Form12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
#End Region

End Class

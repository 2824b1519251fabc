' Draws and manages a TeeChart scatter plot inside a Windows form, using per-point and
' per-annotation arrays that the form fills before drawing. ShowGrid1 either builds dashed
' reference lines on DrawLine4 for three named diagram layouts or switches on the axis grids. The
' AfterDraw handler paints three things on top of the chart: point symbols drawn as font glyphs,
' rotated single-character text labels, and hatched ellipses or boxes sized from DrawLine1 lines.
' All of these are placed through Points1's value-to-pixel conversions. Several handlers share
' Tempg to move a red highlight between points, and Redo1 reverses the last undo recorded in
' Remember and logs it in TAction.
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart.Tools

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the point currently shown in red; every selection handler first restores this point
    ''' to SymbolColor(Tempg) before highlighting a new one.
    ''' </summary>
    Private Tempg As Integer
    ''' <summary>
    ''' Character code per point; AfterDraw draws a glyph only for codes from 33 through 56
    ''' inclusive.
    ''' </summary>
    Private SymbolCode() As Single
    Private SymbolColor() As Color
    Private LineGraphName As String
    Private TotalRowNumber As Integer
    Private CodeNumber() As String
    ''' <summary>
    ''' Count of visible text annotations; Redo1 increments it and uses it directly as the RectClass
    ''' index.
    ''' </summary>
    Private NumberAnnotate As Integer
    ''' <summary>
    ''' Count of visible annotation lines; AfterDraw walks DrawLine1.Lines(0) to
    ''' Lines(NumberAnnoLines - 1) while reading the style arrays at 1-based index n.
    ''' </summary>
    Private NumberAnnoLines As Integer
    Private HatchStyle1() As HatchStyle
    Private LineColor() As Color
    ''' <summary>
    ''' Per-line shape kind read in AfterDraw: "FilledEllipse" or "FilledBox" fills the line's
    ''' bounding box, and any other value draws nothing.
    ''' </summary>
    Private ShapeFillStyle() As String
    ''' <summary>
    ''' 1-based flags for text labels 1 to NTE; only labels with True are drawn.
    ''' </summary>
    Private FillText() As Boolean
    Private xx1() As Single
    Private yy1() As Single
    Private yy2() As Double
    Private TextGraph() As String
    Private TextSize() As Single
    Private FillBrush() As Boolean
    Private TextItalic() As Boolean
    Private TextColor() As Color
    ''' <summary>
    ''' Rotation of text label n in degrees, passed negated to RotateLabel.
    ''' </summary>
    Private RepTag() As Single
    ''' <summary>
    ''' Character code of the glyph drawn for text label n, despite the name.
    ''' </summary>
    Private TextRotate() As Single
    Private NTE As Integer
    ''' <summary>
    ''' XMin/DXm and YMin/DYm give the linear user-to-pixel mapping used by ConvXtoPix and
    ''' ConvYtoPix.
    ''' </summary>
    Private XMin As Single
    Private DXm As Single
    Private YMin As Single
    Private DYm As Single
    ''' <summary>
    ''' Action log indexed 1 to NumTAction; Redo1 grows it with ReDim Preserve and appends the
    ''' redone action kind.
    ''' </summary>
    Private TAction() As String
    Private NumTAction As Integer
    ''' <summary>
    ''' Kind of the last undone action ("UndoLine" or "UndoText"), which tells Redo1 what to
    ''' restore.
    ''' </summary>
    Private Remember As String
    ''' <summary>
    ''' Pixel positions worked out for each text label during AfterDraw, indexed like the label
    ''' arrays.
    ''' </summary>
    Private XPCalcM() As Single
    Private YPCalcM() As Single
    ''' <summary>
    ''' ShowUT takes precedence over ShowYT when choosing point mark text in Points1_GetSeriesMark.
    ''' </summary>
    Private ShowUT As Boolean
    Private ShowYT As Boolean
    ''' <summary>
    ''' Set by a series click so that the chart Click handler that follows does not hide the
    ''' callout.
    ''' </summary>
    Private Annot5Click As Boolean
    Private RectClass() As Steema.TeeChart.Tools.RectangleTool
    Private CalloutClass As Steema.TeeChart.Tools.Annotation
    ''' <summary>
    ''' Data-space coordinates of text label n, converted to pixels on every redraw so labels follow
    ''' zoom and scroll.
    ''' </summary>
    Private XSTlabel() As Single
    Private YSTlabel() As Single

    ''' <summary>
    ''' Either builds a fixed dashed grid on DrawLine4 for the three named layouts or turns on all
    ''' four axis grids; any error silently ends the method.
    ''' </summary>
    Public Sub ShowGrid1()
        On Error GoTo EndSub
        Select Case LineGraphName
            Case "TAS-Le Bas, 1986"
                ' Clearing DrawLine4's lines first keeps repeated calls from stacking duplicate
                ' grid lines.
                With DrawLine4
                    .Pen.Color = System.Drawing.Color.Gray
                    .Pen.Width = 1
                    .Active = True
                    .EnableSelect = False
                    .Lines.Clear()
                    .Pen.Style = Drawing2D.DashStyle.Dash
                End With
                Dim StartX As Single
                Dim StartY As Single
                Dim EndX As Single
                Dim EndY As Single
                ' Eleven horizontal lines at y = 0, 2, ..., 20, each running from x = 33 to x =
                ' 90.
                For n = 0 To 20 Step 2
                    StartX = 33
                    StartY = n
                    EndX = 90
                    EndY = n
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    ' Turning EnableDraw off stops the user from drawing new lines with the mouse
                    ' on this grid tool.
                    DrawLine4.EnableDraw = False
                Next n
                ' Twelve vertical lines at x = 35, 40, ..., 90, each running from y = 0 to y = 20.
                For n = 35 To 90 Step 5
                    StartX = n
                    StartY = 0
                    EndX = n
                    EndY = 20
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    DrawLine4.EnableDraw = False
                Next n
            ' Same geometry as the previous case: 11 horizontal and 12 vertical dashed lines.
            Case "TAS-Middlemost, 1994"
                With DrawLine4
                    .Pen.Color = System.Drawing.Color.Gray
                    .Pen.Width = 1
                    .Active = True
                    .EnableSelect = False
                    .Lines.Clear()
                    .Pen.Style = Drawing2D.DashStyle.Dash
                End With
                Dim StartX As Single
                Dim StartY As Single
                Dim EndX As Single
                Dim EndY As Single
                For n = 0 To 20 Step 2
                    StartX = 33
                    StartY = n
                    EndX = 90
                    EndY = n
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    DrawLine4.EnableDraw = False
                Next n
                For n = 35 To 90 Step 5
                    StartX = n
                    StartY = 0
                    EndX = n
                    EndY = 20
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    DrawLine4.EnableDraw = False
                Next n
            Case "TAS-Plutonic"
                With DrawLine4
                    .Pen.Color = System.Drawing.Color.Gray
                    .Pen.Width = 1
                    .Active = True
                    .EnableSelect = False
                    .Lines.Clear()
                    .Pen.Style = Drawing2D.DashStyle.Dash
                End With
                Dim StartX As Single
                Dim StartY As Single
                Dim EndX As Single
                Dim EndY As Single
                ' Eight horizontal lines at y = 2, 4, ..., 16 from x = 40 to x = 80; the vertical
                ' set below covers x = 45 to 75 over y = 0 to 16.
                For n = 2 To 16 Step 2
                    StartX = 40
                    StartY = n
                    EndX = 80
                    EndY = n
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    DrawLine4.EnableDraw = False
                Next n
                For n = 45 To 75 Step 5
                    StartX = n
                    StartY = 0
                    EndX = n
                    EndY = 16
                    Dim DLine As DrawLineItem
                    DLine = New DrawLineItem(Me.DrawLine4)
                    DLine.StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, StartY)
                    DLine.EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, EndY)
                    DrawLine4.EnableDraw = False
                Next n
            ' Any other graph name uses the chart's own 1-pixel axis grids instead of drawn lines.
            Case Else
                Points1.Chart.Axes.Bottom.Grid.DrawingPen.Width = 1.0
                Points1.Chart.Axes.Left.Grid.DrawingPen.Width = 1.0
                Points1.Chart.Axes.Right.Grid.DrawingPen.Width = 1.0
                Points1.Chart.Axes.Top.Grid.DrawingPen.Width = 1.0
                Points1.Chart.Axes.Bottom.Grid.Visible = True
                Points1.Chart.Axes.Left.Grid.Visible = True
                Points1.Chart.Axes.Top.Grid.Visible = True
                Points1.Chart.Axes.Right.Grid.Visible = True
        End Select
        Exit Sub
EndSub:
    End Sub
    ''' <summary>
    ''' Linear mapping that ignores the chart's plot offset; for example XMin = 0, DXm = 100, Width
    ''' = 500 and X = 20 give 100 pixels.
    ''' </summary>
    Public Sub ConvXtoPix(ByRef XUser1 As Single, ByRef XPix1 As Single)
        XPix1 = (XUser1 - XMin) * (TChart1.Width / DXm)
    End Sub
    ''' <summary>
    ''' Forces a TChart1.Draw first so the axis scale is current, then takes the absolute pixel X
    ''' from Points1's bottom axis.
    ''' </summary>
    Public Sub ConvXtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef XPix1 As Single)
        TChart1.Draw()
        XPix1 = Points1.CalcXPosValue(XUser1)
        XPix1 = System.Math.Abs(XPix1)
        Dim a As Integer
        a = 2
    End Sub
    ''' <summary>
    ''' Same linear form as ConvXtoPix but scaled by chart height; the result grows upward from YMin
    ''' rather than following screen direction.
    ''' </summary>
    Public Sub ConvYtoPix(ByRef YUser1 As Single, ByRef YPix1 As Single)
        YPix1 = (YUser1 - YMin) * (TChart1.Height / DYm)
    End Sub
    ''' <summary>
    ''' Unlike ConvXtoPix2 it does not redraw, so the result reflects the last chart layout.
    ''' </summary>
    Public Sub ConvYtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef YPix1 As Single)
        YPix1 = Points1.CalcYPosValue(YUser1)
        YPix1 = System.Math.Abs(YPix1)
        Dim a As Integer
        a = 2
    End Sub
    ''' <summary>
    ''' Rescales a coordinate from a 535-unit span to TChart1.Width and rounds it; for example 107
    ''' with a width of 1070 becomes 214.
    ''' </summary>
    Public Sub ConvertX(ByRef XCoord1 As Single)
        Dim SourceX1 As Single
        Dim SourceX2 As Single
        Dim DestX1 As Single
        Dim DestX2 As Single
        SourceX1 = 0.0
        SourceX2 = TChart1.Width
        DestX1 = 0.0
        DestX2 = TChart1.Height
        XCoord1 = CInt(((XCoord1 / 535.0F) * SourceX2))
    End Sub
    ''' <summary>
    ''' Rescales by TChart1.Bounds.Height over 535 and rounds; for example 107 with a height of 428
    ''' gives 85.6, stored as 86.
    ''' </summary>
    Public Sub ConvertY(ByRef YCoord1 As Single)
        Dim SourceY1 As Single
        Dim SourceY2 As Single
        Dim DestY1 As Single
        Dim DestY2 As Single
        Dim DestHeigth As Single
        SourceY1 = 0.0
        SourceY2 = (TChart1.Width)
        DestY1 = 0.0
        DestY2 = (TChart1.Bounds.Height)
        Dim yub As Single
        Dim ybp As Single
        yub = YCoord1 / 96.0F
        ybp = DestY2 / 96.0F
        DestHeigth = YCoord1 * (DestY2 / 535.0F)
        YCoord1 = CInt(DestHeigth)
    End Sub
    ''' <summary>
    ''' The menu click runs RedoLast1 and then the Redo1 overload, in that order.
    ''' </summary>
    Private Sub Redo1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        RedoLast1()
        Redo1()
    End Sub
    ''' <summary>
    ''' Restores whatever Remember names and logs it again in TAction. The menu item is then
    ''' disabled, so only one redo is possible until something re-enables it.
    ''' </summary>
    Public Sub Redo1()
        If Remember = "UndoLine" Then
            ' For example, with NumberAnnoLines = 2 the count becomes 3 and DrawLine1.Lines(2) has
            ' its pen made visible again.
            NumTAction = NumTAction + 1
            NumberAnnoLines = NumberAnnoLines + 1
            DrawLine1.Lines(NumberAnnoLines - 1).Pen.Visible = True 'Show Line
            ReDim Preserve TAction(NumTAction)
            TAction(NumTAction) = "UndoLine"
        End If
        If Remember = "UndoText" Then
            NumberAnnotate = NumberAnnotate + 1
            NumTAction = NumTAction + 1
            RectClass(NumberAnnotate).Active = True 'Show Text
            ReDim Preserve TAction(NumTAction)
            TAction(NumTAction) = "UndoText"
        End If
        ToolStripMenuItem11.Enabled = False
    End Sub
    Public Sub ConvClassLabel(ByVal LabelXCoord As Single, ByVal LabelYCoord As Single, ByVal NumberLabel As Integer)
    End Sub
    ''' <summary>
    ''' Creates the single Annotation tool on TChart1's chart. It is positioned in pixels by custom
    ''' position, starts at the chart control's Left/Top, and stays inactive until its Active flag
    ''' is set; TChart1_Click and DChartToolStripMenuItem_Click turn it off.
    ''' </summary>
    Public Sub InitAnnotCallout()
        CalloutClass = New Steema.TeeChart.Tools.Annotation(Me.TChart1.Chart)
        CalloutClass.PositionUnits = Steema.TeeChart.PositionUnits.Pixels
        CalloutClass.AllowEdit = False
        CalloutClass.AutoSize = True
        CalloutClass.Shape.Color = System.Drawing.Color.White
        CalloutClass.Shape.Pen.Color = System.Drawing.Color.Black
        CalloutClass.Shape.Transparent = False
        CalloutClass.Shape.Font.Color = System.Drawing.Color.Black
        CalloutClass.Shape.Font.Name = "MS SansSerif"
        CalloutClass.Shape.Font.Size = 8
        CalloutClass.Shape.Font.Bold = False
        CalloutClass.Shape.Font.Italic = False
        CalloutClass.Shape.Font.Underline = False
        CalloutClass.Shape.CustomPosition = True
        CalloutClass.Callout.Visible = True
        CalloutClass.Callout.Arrow.Visible = True
        CalloutClass.Callout.Arrow.Color = System.Drawing.Color.Black
        CalloutClass.Callout.Visible = False
        CalloutClass.Active = False
        CalloutClass.Left = TChart1.Left
        CalloutClass.Top = TChart1.Top
    End Sub
    ''' <summary>
    ''' Supplies the mark text for each point: yy2 when ShowUT is set, otherwise CodeNumber when
    ''' ShowYT is set, and otherwise the default text. Indexing errors are caught by On Error and
    ''' leave the default.
    ''' </summary>
    Public Sub Points1_GetSeriesMark(ByVal series As Steema.TeeChart.Styles.Series, ByVal e As Steema.TeeChart.Styles.GetSeriesMarkEventArgs)
        On Error GoTo EndSub
        If e.ValueIndex > TotalRowNumber Then
            Exit Sub
        End If
        If ShowUT = True Then
            e.MarkText = yy2(e.ValueIndex)
        ElseIf ShowYT = True Then
            e.MarkText = CodeNumber(e.ValueIndex)
        End If
        Exit Sub
EndSub:
    End Sub
    Private Sub ToolStripTextBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.Click
    End Sub

    ''' <summary>
    ''' On Enter, treats the text box value as a 1-based point number. For example, "5" selects
    ''' index 4, but only when it lies in 1..TotalRowNumber.
    ''' </summary>
    Private Sub ToolStripTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox2.KeyPress
        On Error GoTo EndSub
        Dim c As Char
        Dim Xval1 As Integer
        Dim Xpos1 As Integer
        Dim YPos1 As Integer
        c = e.KeyChar
        If c = ChrW(Keys.Enter) Then
            ' The old highlight is restored before parsing, so text that CInt cannot convert jumps
            ' to EndSub with no point left red.
            Points1.Item(Tempg).Color = SymbolColor(Tempg)
            Xval1 = CInt(ToolStripTextBox2.Text) - 1
            If Xval1 >= 0 And Xval1 <= TotalRowNumber - 1 Then
                Points1.Item(Xval1).Color = System.Drawing.Color.Red
                Tempg = Xval1
                ' Pixel position of the chosen point, used to draw the selection square around it.
                Xpos1 = Points1.CalcXPos(Xval1)
                YPos1 = Points1.CalcYPos(Xval1)
                MarkSquareDataPoint(Xval1, Xpos1, YPos1)
            End If
        End If
EndSub:
    End Sub
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Form2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = e.KeyValue
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
        End Select
    End Sub
    Private Sub FlexCell1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
    ''' <summary>
    ''' Converts the grid row to a point index by subtracting one, for example row 3 to point 2.
    ''' Errors such as an out-of-range index are swallowed after the old highlight has been
    ''' restored.
    ''' </summary>
    Private Sub PointList_RowColChange(ByVal sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs)
        Dim cc As Integer
        On Error GoTo EndSub
        Points1.Item(Tempg).Color = SymbolColor(Tempg)
        cc = e.Row - 1
        Points1.Item(cc).Color = System.Drawing.Color.Red
        Tempg = cc
EndSub:
    End Sub
    ''' <summary>
    ''' Hides the callout, toggles the menu check, then rebuilds the chart through InitXY and
    ''' GetGraphType so the new check state takes effect.
    ''' </summary>
    Private Sub DChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DChartToolStripMenuItem.Click
        CalloutClass.Active = False
        If DChartToolStripMenuItem.Checked = True Then
            DChartToolStripMenuItem.Checked = False
        Else
            DChartToolStripMenuItem.Checked = True
        End If
        InitXY()
        GetGraphType()
    End Sub
    Private Sub XYGraph1_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.StyleChanged
    End Sub
    ''' <summary>
    ''' Custom painting after each chart draw; any exception ends the whole pass, and anything not
    ''' yet drawn is skipped for that redraw.
    ''' </summary>
    Private Sub TChart1_AfterDraw(ByVal sender As Object, ByVal E As Steema.TeeChart.Drawing.Graphics3D) Handles TChart1.AfterDraw
        On Error GoTo EndSub
        ToDrawNames()
        ' Pixel units make font sizes and the TextWidth and Height measurements below all pixel
        ' values.
        E.Font.Unit = System.Drawing.GraphicsUnit.Pixel
        Dim SourceY1 As Single
        Dim SourceY2 As Single
        Dim DestY1 As Single
        Dim DestY2 As Single
        Dim DestHeigth As Single
        Dim Xpix As Single
        Dim Ypix As Single
        Dim Symbwidth As Single
        Dim Symbheigth As Single
        For n = 0 To TotalRowNumber - 1
            ' Only points inside the current bottom and left axis ranges are drawn, so zoomed-out
            ' points leave no glyph over the axes.
            If xx1(n) >= TChart1.Axes.Bottom.Minimum And xx1(n) <= TChart1.Axes.Bottom.Maximum And yy1(n) >= TChart1.Axes.Left.Minimum And yy1(n) <= TChart1.Axes.Left.Maximum Then
                If SymbolCode(n) <= 56 And SymbolCode(n) >= 33 Then
                    ConvertSymbol(n)
                    E.Font.Name = "DrillSymbol"
                    E.Font.Size = CInt(SymbSize1)
                    E.Font.Italic = False
                    E.Font.Bold = False
                    E.Font.Underline = False
                    E.Font.Color = SymbolColor(n)
                    Xpix = (Points1.CalcXPosValue(xx1(n)))
                    Ypix = (Points1.CalcYPosValue(yy1(n)))
                    Dim MinimunHeigth As Single
                    MinimunHeigth = E.Font.DrawingFont.Height
                    Dim MinimunWidth As Single
                    MinimunWidth = CSng((E.TextWidth(Chr(SymbolCode(n))).ToString))
                    ' Centres the glyph on the data point; for example a point at (200,150) with a
                    ' glyph 12 wide and 16 tall is drawn from (194,142).
                    Xpix = Xpix - (MinimunWidth / 2)
                    Ypix = Ypix - (MinimunHeigth / 2)
                    E.TextOut(Convert.ToInt32(Xpix), Convert.ToInt32(Ypix), "" & Chr(SymbolCode(n)))
                End If
            End If
        Next n
        ' Text labels use 1-based indices 1 to NTE.
        For n = 1 To NTE
            If FillText(n) = True Then
                E.Font.Name = TextGraph(n)
                E.Font.Size = CInt(TextSize(n))
                E.Font.Italic = TextItalic(n)
                ' Bold comes from FillBrush(n).
                E.Font.Bold = FillBrush(n)
                E.Font.Underline = False
                E.Font.Color = TextColor(n)
                Dim myFamily As System.Drawing.FontFamily
                myFamily = New System.Drawing.FontFamily(TextGraph(n))
                Dim fontFormat As System.Drawing.Font
                fontFormat = New System.Drawing.Font(myFamily, TextSize(n), FontStyle.Regular, GraphicsUnit.Pixel)
                Dim pointFormat As System.Drawing.PointF
                pointFormat = New System.Drawing.PointF(10, 10)
                Dim newFontHeight1 As Integer
                newFontHeight1 = CInt(myFamily.GetLineSpacing(E.Font.Style) * E.Font.Size / myFamily.GetEmHeight(E.Font.Style))
                Dim newFontLineSpacing2 As Int32
                newFontLineSpacing2 = Convert.ToInt32(myFamily.GetCellDescent(E.Font.Style) * E.Font.Size / myFamily.GetEmHeight(E.Font.Style))
                Dim newFontLineSpacing1 As Int32
                newFontLineSpacing1 = Convert.ToInt32(myFamily.GetCellAscent(E.Font.Style) * E.Font.Size / myFamily.GetEmHeight(E.Font.Style))
                newFontLineSpacing2 = (newFontHeight1 - newFontLineSpacing1)
                Dim MinimunHeigth1 As Single
                Dim MinimunHeigth2 As Single
                MinimunHeigth1 = E.Font.DrawingFont.Height
                MinimunHeigth2 = E.Font.DrawingFont.Height
                Dim MinimunWidth As Single
                MinimunWidth = E.TextWidth(Chr(TextRotate(n)))
                Dim Xang As Double
                Xang = RepTag(n)
                Dim Theta1 As Single
                Dim Theta2 As Single
                ' Converts the label's degrees to radians, negated. Theta2 is the direction
                ' perpendicular to the text baseline.
                Theta1 = -((Xang * 3.1415926) / 180)
                Theta2 = CSng(1.5707963 - Theta1)
                Dim xp1 As Single
                Dim yp1 As Single
                Dim xp3 As Single
                Dim yp3 As Single
                ' Adds the glyph height along the perpendicular to its width along the baseline,
                ' giving the diagonal of the rotated text box. At 0 degrees this is simply (width,
                ' height).
                xp1 = CSng((MinimunHeigth2 * Math.Cos(Theta2)) + (MinimunWidth * Math.Cos(Theta1)))
                yp1 = CSng((MinimunHeigth2 * Math.Sin(Theta2)) + (MinimunWidth * Math.Sin(Theta1)))
                xp3 = CSng((MinimunHeigth1 * Math.Cos(Theta2)) + (MinimunWidth * Math.Cos(Theta1)))
                yp3 = CSng((MinimunHeigth1 * Math.Sin(Theta2)) + (MinimunWidth * Math.Sin(Theta1)))
                Dim Xpix1 As Single
                Dim Ypix1 As Single
                Xpix1 = Points1.CalcXPosValue(XSTlabel(n))
                Ypix1 = Points1.CalcYPosValue(YSTlabel(n))
                ' Shifts the anchor so the rotated box is centred on the label's data point. At 0
                ' degrees Xpix1 = x - width/2 and Ypix1 = y + height/2 - height = y - height/2.
                Xpix1 = Xpix1 - (xp1 / 2)
                Ypix1 = Ypix1 + (yp1 / 2)
                Ypix1 = (Ypix1 - (MinimunHeigth2 * Math.Cos(Theta1)))
                Xpix1 = Xpix1 - ((xp3 - xp1) / 2)
                Ypix1 = Ypix1 - ((yp3 - yp1) / 2)
                ' Preserve keeps earlier labels' positions while the arrays grow to fit index n.
                ReDim Preserve XPCalcM(n)
                ReDim Preserve YPCalcM(n)
                XPCalcM(n) = Xpix1
                YPCalcM(n) = Ypix1
                E.RotateLabel(Convert.ToInt32(Xpix1), Convert.ToInt32(Ypix1), "" & Chr(TextRotate(n)), -(RepTag(n)))
            End If
        Next n
        ' The lines are read from DrawLine1 with a 0-based index, while ShapeFillStyle,
        ' HatchStyle1 and LineColor are read at 1-based n.
        If DrawLine1.Lines.Count > 0 Then
            For n = 1 To NumberAnnoLines
                Dim XPStart As Point
                Dim XPEnd As Point
                XPStart.X = DrawLine1.Lines(n - 1).StartHandle.X
                XPStart.Y = DrawLine1.Lines(n - 1).StartHandle.Y
                XPEnd.X = DrawLine1.Lines(n - 1).EndHandle.X
                XPEnd.Y = DrawLine1.Lines(n - 1).EndHandle.Y
                Dim Widthp As Integer
                Dim Heigthp As Integer
                Widthp = Math.Abs(DrawLine1.Lines(n - 1).EndHandle.X - DrawLine1.Lines(n - 1).StartHandle.X)
                Heigthp = Math.Abs(DrawLine1.Lines(n - 1).EndHandle.Y - DrawLine1.Lines(n - 1).StartHandle.Y)
                Dim Rect As Rectangle = New Rectangle
                ' Puts the rectangle's corner at the smaller X and Y with a 4-pixel inset. For
                ' example, start (100,50) and end (40,90) give X = 44, Y = 54, width 60 and height
                ' 40. If the two X or the two Y values are equal, no branch matches and the corner
                ' stays at (0,0).
                If XPStart.X < XPEnd.X And XPStart.Y < XPEnd.Y Then
                    Rect.X = XPStart.X + 4
                    Rect.Y = XPStart.Y + 4
                ElseIf XPStart.X > XPEnd.X And XPStart.Y < XPEnd.Y Then
                    Rect.X = XPEnd.X + 4
                    Rect.Y = XPStart.Y + 4
                ElseIf XPStart.X < XPEnd.X And XPStart.Y > XPEnd.Y Then
                    Rect.X = XPStart.X + 4
                    Rect.Y = XPEnd.Y + 4
                ElseIf XPStart.X > XPEnd.X And XPStart.Y > XPEnd.Y Then
                    Rect.X = XPEnd.X + 4
                    Rect.Y = XPEnd.Y + 4
                End If
                Dim Path As New GraphicsPath()
                Select Case ShapeFillStyle(n)
                    Case "FilledEllipse"
                        Rect.Height = Heigthp
                        Rect.Width = Widthp
                        ' Hatches in the line's colour over a transparent background, so the chart
                        ' stays visible between hatch strokes.
                        Dim Brush As New HatchBrush _
                              (HatchStyle1(n), LineColor(n), System.Drawing.Color.Transparent)
                        Path.AddEllipse(Rect)
                        Dim Region As New Region(Path)
                        E.FillRegion(Brush, Region)
                        ' The brush and region are disposed on each pass so drawing many shapes
                        ' does not pile up GDI objects.
                        Brush.Dispose() : Region.Dispose()
                    Case "FilledBox"
                        Rect.Height = Heigthp
                        Rect.Width = Widthp
                        Dim Brush As New HatchBrush _
                        (HatchStyle1(n), LineColor(n), System.Drawing.Color.Transparent)
                        Path.AddRectangle(Rect)
                        Dim Region As New Region(Path)
                        E.FillRegion(Brush, Region)
                        Brush.Dispose() : Region.Dispose()
                    Case Else
                End Select
                Path.Dispose()
            Next n
        End If
        ' Redrawing DrawLine8's handles after the custom painting keeps them visible on top of it.
        If DrawLine8.Active = True Then
            DrawLine8.Lines(0).DrawHandles()
        End If
        Exit Sub
EndSub:
    End Sub

    ''' <summary>
    ''' A click that follows a series click keeps the callout shown. The flag is then cleared, so
    ''' the next plain chart click hides it.
    ''' </summary>
    Private Sub TChart1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.Click
        If Annot5Click = False Then
            CalloutClass.Active = False
        End If
        Annot5Click = False
    End Sub
    ''' <summary>
    ''' Highlights the clicked point, drawing the selection square at the mouse position rather than
    ''' the point's computed pixel position.
    ''' </summary>
    Private Sub TChart1_ClickSeries(ByVal sender As Object, ByVal e As Steema.TeeChart.Styles.Series, ByVal ValueIndex As Integer, ByVal e1 As System.Windows.Forms.MouseEventArgs) Handles TChart1.ClickSeries
        Annot5Click = True
        MarkSquareDataPoint(ValueIndex, e1.X, e1.Y)
    End Sub

    Private Sub TChart1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TChart1.DragDrop
    End Sub

    ''' <summary>
    ''' Legend entry e.Index shows CodeNumber(e.Index); an index outside the array is caught and the
    ''' default legend text is kept.
    ''' </summary>
    Private Sub TChart1_GetLegendText(ByVal sender As Object, ByVal e As Steema.TeeChart.GetLegendTextEventArgs) Handles TChart1.GetLegendText
        On Error GoTo EndSub
        e.Text = CodeNumber(e.Index)
EndSub:
    End Sub

    Private Sub TChart1_ImeModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.ImeModeChanged
    End Sub
End Class

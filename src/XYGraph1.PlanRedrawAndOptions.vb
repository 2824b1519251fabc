' Rebuilds the chart's overlays (text annotations, symbol positions and drawn shapes) from
' per-item arrays, and handles the surrounding menu and toolbar options: strike symbols, axis
' label formats, zoom, scrolling, paper size, minor ticks and a background image. The per-item
' arrays are 1-based and bounded by the counters LastAnnot, LastSym and nlines. RedrawPlan2 and
' SetVisible1 grow them with ReDim Preserve so that every index up to the current counter exists.
' Screen positions come from stored axis values through Points1's axis conversion, so RedrawPlan2
' repaints Points1 before converting. Dialog handlers read the shared Cancel1 flag, where -1 means
' cancelled, and reset it to 0.
Option Explicit On
Imports System.IO
Imports System.Drawing.Imaging
Imports FlexCell
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private ActiveMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Point count shown in PointsToolStripLabel3 at the end of RedrawPlan2.
    ''' </summary>
    Private ptexts As Integer
    ''' <summary>
    ''' Number of text annotations; Comment5, the TextFont arrays, XLength5/YLength5 and ZG are read
    ''' at indexes 1 to this value.
    ''' </summary>
    Private LastAnnot As Integer
    ''' <summary>
    ''' Number of drawn shapes; LineColor1, LineThickness1, LineType1 and the endpoint arrays are
    ''' read at indexes 1 to this value.
    ''' </summary>
    Private nlines As Integer
    Private Comment5() As String
    ''' <summary>
    ''' xet/yet and xdi/ydi hold each shape's start and end in pixels, recomputed on every redraw
    ''' from the axis-unit endpoints.
    ''' </summary>
    Private xet() As Integer
    Private xdi() As Integer
    Private yet() As Integer
    Private ydi() As Integer
    ''' <summary>
    ''' Pixel anchor of each annotation, derived from XLength5/YLength5 during the redraw.
    ''' </summary>
    Private XPoint5() As Single
    Private YPoint5() As Single
    Private LineThickness1() As Single
    ''' <summary>
    ''' Shape start (X1ep2, Y1ep2) and end (X1ep3, Y1ep3) in axis units; these values feed the
    ''' DrawLineItem positions directly.
    ''' </summary>
    Private X1ep2() As Double
    Private X1ep3() As Double
    Private Y1ep2() As Double
    Private Y1ep3() As Double
    Private LineColor1() As System.Drawing.Color
    ''' <summary>
    ''' Per-shape kind; only "Line", "Box", "Ellipse", "FilledEllipse" and "FilledBox" produce a
    ''' drawn item, and any other value adds nothing.
    ''' </summary>
    Private LineType1() As String
    Private SymbVisible5() As Boolean
    Private LineVisible1() As Boolean
    Private TextVisible5() As Boolean
    Private TextFont5() As String
    Private TextFontSize5() As Single
    Private TextFontBold5() As Boolean
    Private TextFontItalic5() As Boolean
    Private TextFontColor5() As System.Drawing.Color
    Private ChangeStrikeTool As String
    Private ChangeSymbSize5 As Single
    Private UseLastSymb As Boolean
    Private ChngMSymb As Boolean
    Private ChngESymb As Boolean
    Private SymbValue5 As Single
    Private LastStrStart As System.Drawing.Color
    Private ColorSymb As System.Drawing.Color
    Private CreatedSym5 As Single
    ''' <summary>
    ''' Pixel positions of symbols, derived from SymbXLength/SymbYLength.
    ''' </summary>
    Private XPoint3() As Single
    Private YPoint3() As Single
    Private LastSym As Integer
    Private symbolv As Boolean
    Private thesymb As Boolean
    ''' <summary>
    ''' Annotation anchors in axis units, the source for XPoint5/YPoint5 and the ZG placement.
    ''' </summary>
    Private XLength5() As Single
    Private YLength5() As Single
    ''' <summary>
    ''' XL13/YL13 hold the plot size in pixels and X13/Y13 the screen DPI, all set by GetPapsize5.
    ''' </summary>
    Private XL13 As Single
    Private YL13 As Single
    Private Autosizemap2 As Boolean
    Private NumTicks As Integer
    Private ShowMinor As Boolean
    Private X13 As Single
    Private Y13 As Single
    ''' <summary>
    ''' One rectangle tool per annotation at indexes 1 to LastAnnot; index 0 is not filled.
    ''' </summary>
    Private ZG() As Steema.TeeChart.Tools.RectangleTool
    Private SymbXLength() As Single
    Private SymbYLength() As Single


    ''' <summary>
    ''' Any runtime error jumps to L4 and leaves the sub with no message, so a redraw can stop
    ''' partway through.
    ''' </summary>
    Public Sub RedrawPlan2()

        On Error GoTo L4

        Points1.Repaint()
        Dim i As Integer, k As Integer
        For k = 1 To LastAnnot
            ReDim Preserve XPoint5(k)
            ReDim Preserve YPoint5(k)
            ReDim Preserve ZG(k)
            ' Each redraw builds a fresh tool for annotation k and stores it in ZG(k), replacing
            ' the reference held there before.
            ZG(k) = New Steema.TeeChart.Tools.RectangleTool(Me.TChart1.Chart)
            ZG(k).PositionUnits = PositionUnits.Pixels
            ZG(k).AllowResize = True
            ZG(k).AllowEdit = True
            ZG(k).AllowDrag = True
            ZG(k).AutoSize = True
            ZG(k).Shape.Transparent = True
            ZG(k).Shape.Font.Color = TextFontColor5(k)
            ZG(k).Shape.Font.Name = TextFont5(k)
            ZG(k).Shape.Font.Size = CInt(TextFontSize5(k))
            ZG(k).Shape.Font.Bold = TextFontBold5(k)
            ZG(k).Shape.Font.Italic = TextFontItalic5(k)
            ZG(k).Shape.CustomPosition = True
            ZG(k).Text = Comment5(k)
            ZG(k).EndEdit()
            ZG(k).Left = Points1.CalcXPosValue(XLength5(k))
            ' Centres the box vertically on the anchor: with an anchor at pixel 200 and a box 20
            ' pixels high, Top becomes 190, while Left sits exactly on the anchor's x.
            ZG(k).Top = CInt(Points1.CalcYPosValue(YLength5(k)) - ZG(k).Bounds.Height / 2)
            XPoint5(k) = Points1.CalcXPosValue(XLength5(k))
            YPoint5(k) = Points1.CalcYPosValue(YLength5(k))
            ZG(k).Shape.Visible = True
            ZG(k).Active = True
            ZG(k).Shape.Visible = True
        Next
        ' Symbols are only repositioned here; their pixel positions follow the current axis
        ' scales.
        For i = 1 To LastSym
            ReDim Preserve XPoint3(i)
            ReDim Preserve YPoint3(i)
            XPoint3(i) = Points1.CalcXPosValue(SymbXLength(i))
            YPoint3(i) = Points1.CalcYPosValue(SymbYLength(i))
        Next
        For j = 1 To nlines
            ReDim Preserve xet(j)
            ReDim Preserve yet(j)
            ReDim Preserve xdi(j)
            ReDim Preserve ydi(j)
            DrawLine1.Pen.Color = LineColor1(j)
            DrawLine1.Pen.Width = CInt(LineThickness1(j))
            DrawLine1.Active = True
            DrawLine1.EnableSelect = False
            DrawLine1.EnableDraw = True
            DrawLine1.Pen.Style = PointDash(j)
            Dim sp As Steema.TeeChart.Drawing.PointDouble
            Dim ep As Steema.TeeChart.Drawing.PointDouble
            sp.X = X1ep2(j)
            sp.Y = Y1ep2(j)
            ep.X = X1ep3(j)
            ep.Y = Y1ep3(j)
            ' Pixel endpoints are kept alongside the axis-unit endpoints so that later code can
            ' work in screen space.
            xet(j) = Points1.CalcXPosValue(X1ep2(j))
            yet(j) = Points1.CalcYPosValue(Y1ep2(j))
            xdi(j) = Points1.CalcXPosValue(X1ep3(j))
            ydi(j) = Points1.CalcYPosValue(Y1ep3(j))
            Dim R3 As Integer = CInt(Math.Abs(sp.X - ep.X))
            Dim R4 As Integer = CInt(Math.Abs(sp.Y - ep.Y))
            Dim P3 As New System.Drawing.Rectangle
            If sp.X < ep.X And sp.Y < ep.Y Then
                P3.X = CInt(sp.X + 4)
                P3.Y = CInt(sp.Y + 4)
            ElseIf sp.X > ep.X And sp.Y < ep.Y Then
                P3.X = CInt(ep.X + 4)
                P3.Y = CInt(sp.Y + 4)
            ElseIf sp.X < ep.X And sp.Y > ep.Y Then
                P3.X = CInt(sp.X + 4)
                P3.Y = CInt(ep.Y + 4)
            ElseIf sp.X > ep.X And sp.Y > ep.Y Then
                P3.X = CInt(ep.X + 4)
                P3.Y = CInt(ep.Y + 4)
            End If
            Dim gpath As New System.Drawing.Drawing2D.GraphicsPath
            ' Each matching case attaches a new DrawLineItem to DrawLine1, using axis-unit start
            ' and end points, so the shape follows zooming and scrolling.
            Select Case LineType1(j)
                Case "Line"
                    Dim a As New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine1)
                    a.Style = Steema.TeeChart.Tools.DrawLineStyle.Line
                    a.StartPos = sp
                    a.EndPos = ep
                Case "Box"
                    Dim a As New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine1)
                    a.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
                    a.StartPos = sp
                    a.EndPos = ep
                Case "Ellipse"
                    Dim a As New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine1)
                    a.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
                    a.StartPos = sp
                    a.EndPos = ep
                Case "FilledEllipse"
                    Dim a As New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine1)
                    a.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
                    a.StartPos = sp
                    a.EndPos = ep
                Case "FilledBox"
                    Dim a As New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine1)
                    a.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
                    a.StartPos = sp
                    a.EndPos = ep
            End Select
        Next
        ' Once the stored items are rebuilt, undo is disabled and mouse drawing is switched off
        ' before the chart is forced to redraw.
        UndoDrawToolStripMenuItem.Enabled = False
        PointsToolStripLabel3.Text = ptexts
        Me.DrawLine1.EnableDraw = False
        Me.TChart1.Draw()
        Exit Sub
L4:
    End Sub

    Private Sub STRIKETOPLOT(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        StrikeDraw1()
    End Sub

    ''' <summary>
    ''' Cancelling the dialog returns with no state changed; otherwise UnDoStatus runs first and the
    ''' chosen value, pattern and size are copied from the Glob settings into the pending-symbol
    ''' fields.
    ''' </summary>
    Public Sub StrikeDraw1()
        On Error GoTo L48

        StrikeSymb1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub

        UnDoStatus()
        symbolv = True
        thesymb = True
        ᙋᙂ = True
        SymbValue5 = GlobStrikeVal
        CreatedSym5 = GlobStrikePat
        ChangeStrikeTool = "DrillSymbol"
        ChangeSymbSize5 = GlobStrikeSize
        UseLastSymb = True
        ChngMSymb = False
        ChngESymb = False
        ' The current ColorSymb is remembered as the start colour for the next symbol.
        LastStrStart = ColorSymb
        Exit Sub

L48:
    End Sub

    ''' <summary>
    ''' The menu item and ToolStripButton14 both route to StrikeDraw1, so they behave the same.
    ''' </summary>
    Private Sub SYMBTOPLOT(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        StrikeDraw1()
    End Sub

    ''' <summary>
    ''' Marks every line, annotation and symbol visible, growing each flag array up to its counter;
    ''' a counter of zero leaves its array untouched.
    ''' </summary>
    Public Sub SetVisible1()
        Dim i As Integer, j As Integer


        On Error GoTo L5
        For i = 1 To nlines
            ReDim Preserve LineVisible1(i)
            LineVisible1(i) = True
        Next
        For j = 1 To LastAnnot
            ReDim Preserve TextVisible5(j)
            TextVisible5(j) = True
        Next
        For k = 1 To LastSym
            ReDim Preserve SymbVisible5(k)
            SymbVisible5(k) = True
        Next
        Exit Sub

L5:
    End Sub


    ''' <summary>
    ''' Counts the available patterns before they are displayed, so the display sees the current
    ''' set.
    ''' </summary>
    Private Sub PATTERNS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PatternsSymbolsToolStripMenuItem.Click
        GetNumberPats()
        DisplayPatterns()
    End Sub



    Private Sub FreePlots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enables mouse zoom on both axes; ZoomOff only clears Allow and keeps the direction.
    ''' </summary>
    Private Sub ZoomOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem.Click
        Me.TChart1.Zoom.Allow = True
        Me.TChart1.Zoom.Direction = ZoomDirections.Both
    End Sub

    Private Sub ZoomOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem.Click
        TChart1.Zoom.Allow = False
    End Sub


    ''' <summary>
    ''' Applies the same .NET format to the left, right and bottom axes: "0" shows 12.34 as 12,
    ''' "0.0" as 12.3, "#,##0.00" shows 1234.5 as 1,234.50 and "#.0E+0" shows 1234 as 1.2E+3.
    ''' </summary>
    Private Sub ZeroDecimalPlaces(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        Points1.Chart.Axes.Left.Labels.ValueFormat = "0"
        Points1.Chart.Axes.Right.Labels.ValueFormat = "0"
        Points1.Chart.Axes.Bottom.Labels.ValueFormat = "0"
    End Sub


    Private Sub DecimalPlace(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        Points1.Chart.Axes.Left.Labels.ValueFormat = "0.0"
        Points1.Chart.Axes.Right.Labels.ValueFormat = "0.0"
        Points1.Chart.Axes.Bottom.Labels.ValueFormat = "0.0"
    End Sub


    Private Sub DecimalPlaces(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        Points1.Chart.Axes.Left.Labels.ValueFormat = "#,##0.00"
        Points1.Chart.Axes.Right.Labels.ValueFormat = "#,##0.00"
        Points1.Chart.Axes.Bottom.Labels.ValueFormat = "#,##0.00"
    End Sub


    Private Sub Nscale(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E0ToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Labels.ValueFormat = "#.0E+0"
        Points1.Chart.Axes.Right.Labels.ValueFormat = "#.0E+0"
        Points1.Chart.Axes.Bottom.Labels.ValueFormat = "#.0E+0"
    End Sub

    Private Sub ToolStripMenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        ' Reinitialises the plot before the graph type is read again.
        InitXY()
        GetGraphType()
    End Sub


    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        ' Slides the chart up as the bar moves down. With a form height of 600, bars of 25 and 24,
        ' a chart height of 800 and a value of 50: 300 + 50 − 400 = −50. The menus are brought to
        ' the front because the chart can move under them.
        TChart1.Top = CInt(Me.Height / 2 + (1 + ToolStrip1.Height + MenuStrip1.Height) - (TChart1.Height) * (VScrollBar1.Value / 100))

        MenuStrip1.BringToFront()
        ToolStrip1.BringToFront()
    End Sub


    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' With a form width of 800, a chart width of 1000 and a value of 30, Left becomes 400 −
        ' 300 = 100.
        TChart1.Left = CInt(Me.Width / 2 - (TChart1.Width) * (HScrollBar1.Value / 100))
    End Sub

    Private Sub PaperSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click

        ' Refreshes the DPI, then turns pixels back into centimetres for the dialog: 1000 px at
        ' 100 dpi is 10 in, or 25.4 cm.
        GetPapsize5()
        XplotSize = XL13 / X13 * 2.54
        YPlotSize = YL13 / Y13 * 2.54
        Autosizemap1 = ZoomFlag
        ResizePlot1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            ' Only on confirm is the chosen autosize flag kept and the plot resized at the new
            ' size.
            Autosizemap2 = Autosizemap1
            GetPapsize5()
            ResizePlots1()
        End If
    End Sub
    ''' <summary>
    ''' Converts the centimetre plot size to pixels at the form's DPI: 25.4 cm at 96 dpi gives 960
    ''' px. The Graphics object is disposed as soon as the DPI values are read.
    ''' </summary>
    Sub GetPapsize5()
        Dim P As Graphics = Me.CreateGraphics
        Y13 = P.DpiY
        X13 = P.DpiX
        P.Dispose()
        XL13 = XplotSize / 2.54 * X13
        YL13 = YPlotSize / 2.54 * Y13
    End Sub


    Private Sub SetTicks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        SetTicks(Points1, TChart1, NumTicks)
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click
    End Sub


    Private Sub ToolStripTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox1.KeyPress

        ' Acts only on Enter. Val reads the leading number, so "150%" gives 150 and "abc" gives 0,
        ' which is rejected along with anything outside 1 to 1000.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Dim zoomsize As Integer = CInt(Val(Me.ToolStripTextBox1.Text))
            If zoomsize < 1 Or zoomsize > 1000 Then
                MsgBox("Enter a value between 1 and 1000", MsgBoxStyle.Exclamation, "Incorrect Zoom Percent")
                Exit Sub
            End If
            Me.TChart1.Chart.Graphics3D.Chart.Zoom.ZoomPercent(Val(Me.ToolStripTextBox1.Text))
        End If
    End Sub


    Private Sub TrueToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem1.Click
        AxisScroll1.Active = True
    End Sub


    Private Sub FalseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem1.Click
        AxisScroll1.Active = False
    End Sub


    Private Sub TrueToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem2.Click
        ' The choice is also copied into gridsx so other code sees the same setting.
        ShowMinor = True : gridsx = ShowMinor
        ShowMinorTicks(Points1, TChart1, ShowMinor)
    End Sub


    Private Sub FalseToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem2.Click
        ShowMinor = False : gridsx = ShowMinor
        ShowMinorTicks(Points1, TChart1, ShowMinor)
    End Sub


    Private Sub ImageProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem28.Click

    End Sub


    Private Sub Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeToolStripMenuItem.Click
        ' A file that cannot be loaded as an image jumps to L18, which restores the cursor and
        ' reports it.
        On Error GoTo L18

        Me.OpenFileDialog1.Filter = "Image file (All Files (*.*)|*.*|Bitmap Files|*.bmp|Enhanced Windows MetaFile|*.emf|Exchangeable Image File|*.exif|Gif Files|*.gif|Icons|*.ico|JPEG Files|*.jpg|PNG Files|*.png|TIFF Files|*.tif|Windows MetaFile|*.wmf"
        If Me.OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        'Upon enter a logo file
        Me.OpenFileDialog1.FileName = Me.OpenFileDialog1.FileName
        ' FilterIndex is 1-based, so 1 is the "All Files" entry, which is refused because no
        ' format can be inferred from it.
        Filter1 = OpenFileDialog1.FilterIndex
        Dim FileName1 As String
        If Filter1 = 1 Then
            MsgBox("Unable to Open this File Format", MsgBoxStyle.Exclamation, "Open File Error")
            Cursor.Current = Cursors.Default
            Exit Sub
        Else
            FileName1 = OpenFileDialog1.FileName
            Dim bmp As System.Drawing.Image
            ' The new image is loaded before the old one is disposed, so a failed load jumps to
            ' L18 and keeps the current picture. Image.FromFile holds the file open until the
            ' image is disposed.
            bmp = System.Drawing.Image.FromFile(OpenFileDialog1.FileName)
            If ChartImage1.Image IsNot Nothing Then ChartImage1.Image.Dispose()
            ChartImage1.Image = bmp
            ChartImage1.ImageMode = ImageMode.Stretch
            ChartImage1.Active = True
            Cursor.Current = Cursors.WaitCursor
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

L18:
        Cursor.Current = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Open File Error")

    End Sub


    Private Sub RemoveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        ' Turning the tool off hides the picture; the picture is released, and with it its file.
        ChartImage1.Active = False
        If ChartImage1.Image IsNot Nothing Then ChartImage1.Image.Dispose()
        ChartImage1.Image = Nothing
    End Sub

End Class

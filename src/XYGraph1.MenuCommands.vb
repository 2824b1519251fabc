' The map title, the point marker and list, the pattern window, and the Options, Edit, File and Help commands.
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Tools

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>Shows the map title (GraphTitle) above the chart in the title font of the options.</summary>
    Public Sub PlotTitle()
        With TChart1.Chart.Header
            .Text = GraphTitle
            If TitleFont <> "" Then .Font.Name = TitleFont
            If TitleFontSize > 0 Then .Font.Size = TitleFontSize
            .Font.Bold = TitleFontBold1 : .Font.Italic = TitleFontItalic1 : .Font.Color = TitleFontCol
            .Visible = True
        End With
    End Sub

    ''' <summary>Marks point i with a red square and, with the callout on, shows its number, ID, name
    ''' and position in the callout, its arrow at the click (x, y).</summary>
    Public Sub MarkSquareDataPoint(ByVal i As Integer, ByVal x As Integer, ByVal y As Integer)
        On Error GoTo L0
        Dim r As Rectangle = RectFromPoint1(Points1.CalcXPos(i), Points1.CalcYPos(i))
        r.Inflate(CInt(SymSize / 2), CInt(SymSize / 2))
        DrawLine6.Lines.Clear()
        DrawLine6.Active = True
        DrawLine6.Pen.Color = System.Drawing.Color.Red
        Dim square As New DrawLineItem(DrawLine6)
        square.Style = DrawLineStyle.Rectangle
        square.StartPos = New PointDouble(Points1.XScreenToValue(r.Left), Points1.YScreenToValue(r.Top))
        square.EndPos = New PointDouble(Points1.XScreenToValue(r.Right), Points1.YScreenToValue(r.Bottom))
        If Callout1on12m Then
            CalloutClass.Text = "Point: " & (i + 1) & vbCrLf & "ID: " & SortSamples(i) & vbCrLf & "Name: " & SortNames(i) & vbCrLf & "X: " & Points1.XValues(i) & "  Y: " & Points1.YValues(i)
            CalloutClass.Left = x + 15
            CalloutClass.Top = y - 15
            CalloutClass.Callout.XPosition = x
            CalloutClass.Callout.YPosition = y
            CalloutClass.Callout.Visible = True
            CalloutClass.Active = True
        End If
        TChart1.Refresh()
L0:
    End Sub

    ''' <summary>A clicked pointer: marks it as MarkSquareDataPoint does.</summary>
    Public Sub DrawSelection1(ByVal p As Integer, ByVal x As Integer, ByVal y As Integer)
        MarkSquareDataPoint(p, x, y)
    End Sub

    ''' <summary>The point list: number, ID, name, X and Y of each point; the point of the chosen row
    ''' turns red (PointList_RowColChange).</summary>
    Public Sub PopupPoints()
        Dim f As New Form With {.Text = "Points - " & Me.Text, .Size = New Size(460, 320), .ShowInTaskbar = False}
        Dim g As New FlexCell.Grid With {.Dock = DockStyle.Fill, .Cols = 5, .Rows = NumOfSym + 1}
        g.Cell(0, 1).Text = "ID" : g.Cell(0, 2).Text = "Name" : g.Cell(0, 3).Text = "X" : g.Cell(0, 4).Text = "Y"
        For i As Integer = 0 To NumOfSym - 1
            g.Cell(i + 1, 1).Text = SortSamples(i) : g.Cell(i + 1, 2).Text = SortNames(i)
            g.Cell(i + 1, 3).Text = XArray1(i) : g.Cell(i + 1, 4).Text = YArray1(i)
        Next
        AddHandler g.RowColChange, AddressOf PointList_RowColChange
        f.Controls.Add(g)
        f.Show()
    End Sub

    ''' <summary>Room for the fitted segments CurveFit1 stores at 0 to Num6 - 2.</summary>
    Sub InitCurve()
        ReDim LinX1(Num6) : ReDim LinY1(Num6) : ReDim LinX2(Num6) : ReDim LinY2(Num6)
    End Sub

    ''' <summary>Clears the drawn lines, shapes and texts before a plan is drawn again.</summary>
    Sub Clearplotdisplay()
        DrawLine1.Lines.Clear() : DrawLine5.Lines.Clear() : DrawLine6.Lines.Clear()
        For Each t As Annotation In If(ZG, New RectangleTool() {}).Concat(If(zd, New RectangleTool() {}))
            If t IsNot Nothing Then t.Dispose()
        Next
        TChart1.Refresh()
    End Sub

    ''' <summary>The number of fill patterns: the hatch styles (each value once), numbered from 1.</summary>
    Sub GetNumberPats()
        GlobPatternNum = [Enum].GetValues(GetType(HatchStyle)).Cast(Of Integer).Distinct().Count()
    End Sub

    ''' <summary>Shows each fill pattern with its number.</summary>
    Sub DisplayPatterns()
        Dim f As New Form With {.Text = "Patterns", .Size = New Size(520, 440), .AutoScroll = True, .ShowInTaskbar = False}
        For n As Integer = 1 To GlobPatternNum
            Dim b As New Label With {.Text = n, .TextAlign = ContentAlignment.BottomCenter, .Size = New Size(56, 56),
                                     .Location = New Point(((n - 1) Mod 8) * 62 + 4, ((n - 1) \ 8) * 62 + 4), .Tag = n - 1}
            AddHandler b.Paint, Sub(s, e)
                                    Using hb As New HatchBrush(CType(s.Tag, HatchStyle), System.Drawing.Color.Black, System.Drawing.Color.White)
                                        e.Graphics.FillRectangle(hb, 4, 4, 48, 34)
                                    End Using
                                End Sub
            f.Controls.Add(b)
        Next
        f.Show()
    End Sub

    ''' <summary>Border sizes 2, 4 and 5, as items 5 and 7 set 1 and 3.</summary>
    Private Sub BorderSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem6.Click, ToolStripMenuItem8.Click, ToolStripMenuItem9.Click
        For Each item As ToolStripMenuItem In {ToolStripMenuItem5, ToolStripMenuItem6, ToolStripMenuItem7, ToolStripMenuItem8, ToolStripMenuItem9}
            item.Checked = item Is sender
        Next
        BordSize1 = Val(CType(sender, ToolStripMenuItem).Text)
        InitXY()
        GetGraphType()
    End Sub

    ''' <summary>Show Grid, Tick Marks and Borders (the frame of axis lines) turn their item's check
    ''' over; InitXY reads the checks.</summary>
    Private Sub GridOrTicks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowGridToolStripMenuItem.Click, TickMarksToolStripMenuItem.Click, BordersToolStripMenuItem.Click
        CType(sender, ToolStripMenuItem).Checked = Not CType(sender, ToolStripMenuItem).Checked
        TickMarksOn = TickMarksToolStripMenuItem.Checked
        InitXY()
        GetGraphType()
    End Sub

    ''' <summary>The axis label font, as the title font item sets the title's (AxesFont* globals).</summary>
    Private Sub AxesLabelFontToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AxesLabelFontToolStripMenuItem.Click
        FontDialog1.ShowColor = True
        If FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        AxesFont1 = FontDialog1.Font.Name : AxesFontSize1 = FontDialog1.Font.Size
        AxesFontBold1 = FontDialog1.Font.Bold : AxesFontItalic1 = FontDialog1.Font.Italic
        AxesFontUnderline1 = FontDialog1.Font.Underline : AxesFontStrikeOut1 = FontDialog1.Font.Strikeout
        AxesFontColor1 = ColorTranslator.ToOle(FontDialog1.Color)
        BColor = FontDialog1.Color
        InitXY()
        GetGraphType()
    End Sub

    ''' <summary>Point labels: the sample IDs, the rock names, or the chart's own (the Y values).</summary>
    Private Sub PointLabels_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SampleToolStripMenuItem.Click, RocknameToolStripMenuItem.Click, StandardToolStripMenuItem.Click
        CodeNumber = If(sender Is RocknameToolStripMenuItem, SortNames, SortSamples)
        ShowYT = sender IsNot StandardToolStripMenuItem
        Points1.Marks.Visible = True
        TChart1.Refresh()
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteAllToolStripMenuItem.Click, ToolStripButton11.Click
        CompactObjects() : ToUndoNames()
        DeleteAllDrawings()
        FromUndoNames()
    End Sub

    ''' <summary>Copy Diagram: the chart as a picture on the clipboard.</summary>
    Private Sub CopyDiagramToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyDiagramToolStripMenuItem.Click
        Using bmp As New Bitmap(TChart1.Width, TChart1.Height)
            TChart1.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
            Clipboard.SetImage(bmp)
        End Using
    End Sub

    ''' <summary>Diagram Colour: the colour of the chart's panel.</summary>
    Private Sub DiagramColorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DiagramColorToolStripMenuItem.Click
        ColorDialog1.Color = TChart1.Chart.Panel.Color
        If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        TChart1.Chart.Panel.Color = ColorDialog1.Color
        TChart1.Refresh()
    End Sub

    ''' <summary>Set Title: the map title (GraphTitle) PlotTitle shows; an empty answer keeps it.</summary>
    Private Sub SetTitleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetTitleToolStripMenuItem.Click
        Dim answer As String = InputBox("Map title:", "Set Title", GraphTitle)
        If answer = "" Then Exit Sub
        GraphTitle = answer
        PlotTitle()
    End Sub

    ''' <summary>Page Setup, Print Preview and Print Diagram: the chart on one page (PrintDocument1).</summary>
    Private Sub Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click, ToolStripMenuItem2.Click, PrintDiagramToolStripMenuItem.Click
        On Error GoTo L0
        If PrintDocument1 Is Nothing Then PrintDocument1 = New Printing.PrintDocument() With {.DocumentName = Me.Text}
        If sender Is ToolStripMenuItem1 Then
            PageSetupDialog1 = New PageSetupDialog() With {.Document = PrintDocument1}
            PageSetupDialog1.ShowDialog()
        ElseIf sender Is ToolStripMenuItem2 Then
            PrintPreviewDialog1 = New PrintPreviewDialog() With {.Document = PrintDocument1}
            PrintPreviewDialog1.ShowDialog()
        Else
            PrintDialog1 = New PrintDialog() With {.Document = PrintDocument1}
            ' Mono's preview leaves its preview controller on the document: print through the printer's.
            PrintDocument1.PrintController = New Printing.StandardPrintController()
            If PrintDialog1.ShowDialog() = DialogResult.OK Then PrintDocument1.Print()
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Print Error")
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage, PrintDocument2.PrintPage
        Using bmp As New Bitmap(TChart1.Width, TChart1.Height)
            TChart1.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
            Dim scale As Single = Math.Min(e.MarginBounds.Width / bmp.Width, e.MarginBounds.Height / bmp.Height)
            e.Graphics.DrawImage(bmp, e.MarginBounds.X, e.MarginBounds.Y, bmp.Width * scale, bmp.Height * scale)
        End Using
    End Sub

    ''' <summary>Contents and About as on the main window.</summary>
    Private Sub HelpItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContentsToolStripMenuItem.Click, AboutContourMSToolStripMenuItem.Click
        If sender Is ContentsToolStripMenuItem Then MDIForm1.ContentsToolStripMenuItem.PerformClick()
        If sender Is AboutContourMSToolStripMenuItem Then AboutBox1.ShowDialog()
    End Sub

    ''' <summary>The draw colour: Color1 keeps it as NewColor; the drawing tools draw in these.</summary>
    Private Sub DrawColorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DrawColorToolStripMenuItem.Click, ToolStripButton10.Click
        Color1()
        drawcoltemp = NewColor : AxisFontColor = NewColor : vv = NewColor
    End Sub

End Class

Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing

' The drawn objects' records are handed from the names the mouse handlers fill to the names
' Undo1, DeleteAll1_Click/DeleteAll2 and CompactObjects read, and back; and the handlers of
' the Edit, File, Options and Help items that have none elsewhere.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private NumTicks As Integer

    Private Sub ToUndoNames()
        Undo = ដᙂ : Undopoin = ឋᙂ : numtext = gu : numline1 = gv : numsymbol1 = ᙚᙂ : numRun = ᡄᙂ
        TypeTextArray = [me] : Fb1 = gz : LineDown = ᣲ : SymbolDown = ᣱ : PatDown = nb : UndoStatus1 = ""
    End Sub

    ''' <summary>Takes back the counts Undo1 or DeleteAll lowered; what Undo1 took off can be
    ''' redone once.</summary>
    Private Sub FromUndoNames()
        ឋᙂ = Undopoin : gu = numtext : gv = numline1 : ᙚᙂ = numsymbol1 : ᡄᙂ = numRun
        ActionsRestart1 = UndoStatus1 : ToolStripMenuItem11.Enabled = UndoStatus1 <> ""
    End Sub

    Private Sub ToCompactNames()
        textCount = gu : textBoxes = [me] : textActive = gz : textStrings = gw : textFontColors = ᤚ : textFontSizes = ᤖ : textFontNames = ᤕ
        textFontBold = ᤗ : textFontItalic = ᤀ : textFontUnderline = hb : textLeft = ᣑ : textTop = ᣒ : textXValue = ឍᙂ : textYValue = ណᙂ
        symbolCount = ᙚᙂ : symbolActive = ᣱ : symbolColors = hf : symbolFontSizes = ᤞ : symbolFontNames = ᤝ : symbolBold = hc : symbolItalic = hd
        symbolUnderline = he : symbolLeft = ᙀᙂ : symbolTop = ᙳᙂ : symbolSizes = ᙖᙂ : symbolXValue = ᠮᙂ : symbolYValue = ᠯᙂ : symbolLineWidths = hj
        lineCount = gv : lineActive = ᣲ : lineColors = ᣚ : lineKinds = ᣬ : lineStyles = ᣫ : lineWidths = ᣔ : lineHatchStyles = ᣳ
        lineX1 = ᣘ : lineY1 = ᣎ : lineX2 = ᣍ : lineY2 = ᣏ : lineXValue1 = ᣕ : lineYValue1 = ᣗ : lineXValue2 = ᣖ : lineYValue2 = ᣀ
    End Sub

    Private Sub FromCompactNames()
        gu = textCount : [me] = textBoxes : gz = textActive : gw = textStrings : ᤚ = textFontColors : ᤖ = textFontSizes : ᤕ = textFontNames
        ᤗ = textFontBold : ᤀ = textFontItalic : hb = textFontUnderline : ᣑ = textLeft : ᣒ = textTop : ឍᙂ = textXValue : ណᙂ = textYValue
        ᙚᙂ = symbolCount : ᣱ = symbolActive : hf = symbolColors : ᤞ = symbolFontSizes : ᤝ = symbolFontNames : hc = symbolBold : hd = symbolItalic
        he = symbolUnderline : ᙀᙂ = symbolLeft : ᙳᙂ = symbolTop : ᙖᙂ = symbolSizes : ᠮᙂ = symbolXValue : ᠯᙂ = symbolYValue : hj = symbolLineWidths
        gv = lineCount : ᣲ = lineActive : ᣚ = lineColors : ᣬ = lineKinds : ᣫ = lineStyles : ᣔ = lineWidths : ᣳ = lineHatchStyles
        ᣘ = lineX1 : ᣎ = lineY1 : ᣍ = lineX2 : ᣏ = lineY2 : ᣕ = lineXValue1 : ᣗ = lineYValue1 : ᣖ = lineXValue2 : ᣀ = lineYValue2
    End Sub

    ''' <summary>Counts the object Undo1 took off back in (its record is still in place), puts its
    ''' undo tag back and draws the texts (each at the place it was dragged to, the one taken off
    ''' too) and lines again; then Redo1 finds them where it looks.</summary>
    Private Sub RedoLast1()
        Select Case ActionsRestart1
            Case "UndoLine" : gv = gv + 1 : ᣲ(gv) = True
            Case "UndoText" : gu = gu + 1 : gz(gu) = True
            Case "UndoSymbol" : ᙚᙂ = ᙚᙂ + 1 : ᣱ(ᙚᙂ) = True
            Case "PatternBox" : ᡄᙂ = ᡄᙂ + 1 : nb(ᡄᙂ) = True
            Case Else : Exit Sub
        End Select
        ឋᙂ = ឋᙂ + 1
        ReDim Preserve ដᙂ(ឋᙂ)
        ដᙂ(ឋᙂ) = If(ActionsRestart1 = "PatternBox", "UndoPattern", ActionsRestart1)
        For m As Integer = 1 To gu
            gw(m) = [me](m).Text
            ឍᙂ(m) = Points1.XScreenToValue([me](m).Left) : ណᙂ(m) = Points1.YScreenToValue([me](m).Top)
            [me](m).Dispose()
        Next
        DrawLine1.Lines.Clear()
        RedrawLog2()
        UndoDrawToolStripMenuItem.Enabled = True
        InitLine1 = gv - 1 : InitText1 = gu - 1 : MyGradeTool3 = [me]
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllToolStripMenuItem.Click, ToolStripButton11.Click
        ToUndoNames()
        DeleteAll1_Click()
        FromUndoNames()
        ' Drawn again with the counts handed back, so the pattern boxes go from the screen too.
        TChart1.Draw()
    End Sub

    ' The tool bar buttons with no code of their own: the ellipse the Draw menu lacks and the draw
    ' colour (Delete All's button runs the menu item's handler).
    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        LineWidth1 = LineWidthY
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 Else Ellipse1()
    End Sub

    Private Sub DrawColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrawColorToolStripMenuItem.Click, ToolStripButton10.Click
        Color1()
    End Sub

    ''' <summary>The chart as a picture, as it shows on the screen.</summary>
    Private Function ChartImage1() As Bitmap
        ChartImage1 = New Bitmap(TChart1.Width, TChart1.Height)
        TChart1.DrawToBitmap(ChartImage1, New System.Drawing.Rectangle(0, 0, TChart1.Width, TChart1.Height))
    End Function

    Private Sub CopyDiagramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyDiagramToolStripMenuItem.Click
        Clipboard.SetImage(ChartImage1())
    End Sub

    Private Sub SaveDiagramAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveDiagramAsToolStripMenuItem.Click
        Dim export As New Steema.TeeChart.Editors.Export.ExportEditor(TChart1.Chart)
        export.Text = "Export Diagram"
        export.ShowDialog(Me)
    End Sub

    Private Sub ChartEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChartEditorToolStripMenuItem.Click
        TChart1.ShowEditor()
    End Sub

    ''' <summary>Page Setup, Print Preview and Print Diagram, as on the map: the diagram on one page
    ''' (PrintDocument1), printed through PrintDialog1.</summary>
    Private Sub Print_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click, ToolStripMenuItem2.Click, PrintDiagramToolStripMenuItem.Click
        On Error GoTo PrintError
        If sender Is ToolStripMenuItem1 Then
            PageSetupDialog1.ShowDialog(Me)
        ElseIf sender Is ToolStripMenuItem2 Then
            PrintPreviewDialog1.ShowDialog(Me)
        ElseIf PrintDialog1.ShowDialog(Me) = DialogResult.OK Then
            ' Mono's preview leaves its preview controller on the document: print through the printer's.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController()
            PrintDocument1.Print()
        End If
        Exit Sub
PrintError:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Print Diagram")
    End Sub

    ''' <summary>One page: the chart scaled to fit the margins, keeping its shape.</summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage, PrintDocument2.PrintPage
        Dim image As Bitmap = ChartImage1()
        Dim scale As Single = Math.Min(e.MarginBounds.Width / image.Width, e.MarginBounds.Height / image.Height)
        e.Graphics.DrawImage(image, e.MarginBounds.Left, e.MarginBounds.Top, image.Width * scale, image.Height * scale)
    End Sub

    ''' <summary>Paper Size, as on the map: ResizePlot1 opens on the chart's size in cm; OK gives the
    ''' chart the size chosen, or the log's own size in the window when it is to fit the window.</summary>
    Private Sub PaperSize_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem24.Click
        XplotSize = TChart1.Width / Xpi * 2.54 : YPlotSize = TChart1.Height / Ypi * 2.54
        ResizePlot1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub
        If Autosizemap1 Then Size_ChangedBU() Else ResizePlots1(New Size(XplotSize / 2.54 * Xpi, YPlotSize / 2.54 * Ypi))
    End Sub

    Private Sub SetTicks_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click
        SetTicks(Points1, TChart1, NumTicks)
    End Sub

    ''' <summary>Axis Scroll and Minor Ticks are on while their item is checked.</summary>
    Private Sub AxisScrollOrMinorTicks_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click, ToolStripMenuItem27.Click
        AxisScroll1.Active = ToolStripMenuItem26.Checked
        ShowMinorTicks(Points1, TChart1, ToolStripMenuItem27.Checked)
    End Sub

    Private Sub SetTitleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetTitleToolStripMenuItem.Click
        Dim NewTitle As String = InputBox("Title of the log:", "Set Title", Title1)
        If NewTitle = "" Then Exit Sub
        Title1 = NewTitle
        PlotTitle()
        ' The title's room moves the depth axis: the notes and curve labels go with their depths.
        TChart1.Draw()
        For m As Integer = 1 To gu
            [me](m).Top = Points1.CalcYPosValue(ណᙂ(m))
        Next
        RePosSubCharts()
        TChart1.Draw()
    End Sub

    Private Sub DiagramColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiagramColorToolStripMenuItem.Click
        ColorDialog1.Color = TChart1.Chart.Panel.Color
        If ColorDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        TChart1.Chart.Panel.Color = ColorDialog1.Color
        TChart1.Refresh()
    End Sub

    ' Help items: the main window's twins.
    Private Sub AboutContourMSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutContourMSToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        Logplotms.MDIForm1.ContentsToolStripMenuItem.PerformClick()
    End Sub

    Private Sub RockClassificationWizardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RockClassificationWizardToolStripMenuItem.Click
        Logplotms.MDIForm1.ToolStripMenuItem14.PerformClick()
    End Sub

End Class

' Menu and toolbar handlers on the log form start drawing tools, build a symbol legend and swap
' header templates, passing their work through form-wide fields rather than through arguments. The
' strike and pattern handlers show a dialog, check the shared cancel flag it sets, and then set
' the drawing flags that the chart's mouse handlers read. The symbol legend needs GetNumSymbols2
' to fill the SymbolLabel2, SymbolFont2 and SymbolColor2 arrays before DisplaySymbols writes them
' out. Changing a header template means reading a header file, adding fixed fields to the header
' arrays, and then calling HeaderFrames, HeaderTexts and PlotHeader in that order.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports System.Drawing.Printing

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private Sub StrikeToolStripButton_Click(sender As Object, e As EventArgs) Handles ToolStripButton14.Click
        StrikeDraw1()

        ' StrikeDraw1 has already cleared a cancel, so this only resets Cancel1 if it is still -1,
        ' so the next dialog starts from 0.
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
        End If
    End Sub

    Public Sub StrikeDraw1()

        ' The error label has no code after it, so any runtime error quietly ends the method and
        ' leaves the flags as they were before the error.
        On Error GoTo err_Renamed
        StrikeSymb1.ShowDialog()
        ' The dialog reports a cancel by setting Cancel1 to -1. It is reset to 0 here, before
        ' returning, so a later dialog is not read as cancelled too.
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        ' The undo state is recorded before the drawing flags change, so an undo can return to the
        ' state before this strike.
        UnDoStatus()
        DrawStrikeSymb = True
        UndoStrike = True
        ᙛᙂ = True
        ' The values chosen in the dialog, held in the Glob fields, are copied into the working
        ' fields that the drawing code reads.
        pHoriVal = GlobStrikeVal
        pPatCol = GlobStrikePat
        FormNam1 = "DrillSymbol"
        StrikeSymbSize = GlobStrikeSize
        ' Of the three point flags, only TeePoint1OK starts True, so drawing starts again from the
        ' first point even if an earlier strike was left unfinished.
        TeePoint1OK = True
        StrikeEndOK = False
        TeePoint2OK = False

        PatLineCol = BoxLinePatCol

        Exit Sub
err_Renamed:

    End Sub

    Private Sub UserStrikeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click
        StrikeDraw1()
    End Sub

    Private Sub SymbolLegendToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        GetNumSymbols2()
        DisplaySymbols()
    End Sub

    Public Sub DisplaySymbols()

        Dim i As Integer
        On Error GoTo err_Renamed
        ' This expects GetNumSymbols2 to have run first, because it reads entries 1 to NumSymbol2
        ' of the three legend arrays. When NumSymbol2 is 0, only the title is written.
        SymbLeg1.Show()
        i = 0
        SymbLeg1.RichTextBoxPrintCtrl1.Rtf = ""
        ' The box stays hidden while text is inserted, and is shown again at the end.
        SymbLeg1.RichTextBoxPrintCtrl1.Visible = False
        ' Each vbCrLf adds an empty line at the caret.
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCrLf
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCrLf
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionColor = System.Drawing.Color.Black
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionAlignment = HorizontalAlignment.Left
        ' Indent, font, colour and alignment apply to the text inserted next, so each is set
        ' before its SelectedText assignment.
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionIndent = 50
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = "Symbol/Pattern Legend"
        Dim count1 As Integer
        count1 = 0
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCrLf
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCrLf
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionAlignment = HorizontalAlignment.Left
        For i = 1 To NumSymbol2
            SymbLeg1.RichTextBoxPrintCtrl1.SelectionIndent = 50
            ' Each symbol is written as one 20-pixel character in its own font and colour. Chr
            ' turns the stored code into the glyph, so a code of 65 draws whatever that font shows
            ' for "A".
            SymbLeg1.RichTextBoxPrintCtrl1.SelectionFont = New Font(SymbolFont2(i), 20, FontStyle.Bold, GraphicsUnit.Pixel)
            SymbLeg1.RichTextBoxPrintCtrl1.SelectionColor = SymbolColor2(i)
            SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = Chr(SymbolLabel2(i))
            SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCrLf
        Next i
        ' The caret goes back near the start so the box opens at the top rather than at the last
        ' symbol.
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionStart = 1
        SymbLeg1.RichTextBoxPrintCtrl1.Visible = True
        Exit Sub
err_Renamed:

    End Sub

    Public Sub GetNumSymbols2()
        ''Finds the number of symbols drawn and stores for drawing a legend
        On Error GoTo err_Renamed
        ' The working names used in the scan are loaded from the shared symbol fields, and UND
        ' gives the number of drawn symbols.
        UND = ᙚᙂ : SNo2 = ᙖᙂ : SymbFormNam1 = ᤝ : StrikeSymbCol = hf

        Dim IF1(iVTU) As Single
        Dim U As Short

        Dim U1 As Short
        Dim llMatched As Boolean
        NumSymbol2 = 0

        ' Entry U is kept only if no later entry has the same symbol code and font, so the last
        ' copy of each pair is the one kept. Colour is not compared: two copies that differ only
        ' in colour become one legend line with the later colour. Example: (65,Arial), (66,Arial),
        ' (65,Arial) gives NumSymbol2 = 2, in the order 66 then 65.
        For U = 1 To UND
            llMatched = False
            For U1 = U + 1 To UND
                If SNo2(U1) = SNo2(U) And SymbFormNam1(U1) = SymbFormNam1(U) Then
                    llMatched = True
                    Exit For
                Else
                    llMatched = False
                End If
            Next U1

            If llMatched = False Then
                NumSymbol2 = NumSymbol2 + 1
                ' The arrays grow by one per kept symbol and index 0 is not used, so entry k of
                ' each array describes legend line k.
                ReDim Preserve SymbolLabel2(NumSymbol2), SymbolFont2(NumSymbol2), SymbolColor2(NumSymbol2)
                SymbolLabel2(NumSymbol2) = SNo2(U)
                SymbolFont2(NumSymbol2) = SymbFormNam1(U)
                SymbolColor2(NumSymbol2) = StrikeSymbCol(U)
            Else

            End If
        Next U
        Exit Sub
err_Renamed:

    End Sub

    Private Sub DrawLine7_Select(ByVal sender As DrawLine) Handles DrawLine7.[Select]

    End Sub

    Private Sub DrawLine7_Selecting(ByVal sender As DrawLine, ByVal e As DrawLineItem, ByRef cancel As Boolean) Handles DrawLine7.Selecting

    End Sub

    Private Sub NoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoneToolStripMenuItem.Click
        TemplateType = "None"
        ShowHeader = False
        Header2Plot1 = False
        SubChartTool1.Active = False
        Dim i As Short
        ' The count of annotations to remove is read here, before NumHeader and NumHeadLines1 are
        ' set to zero below.
        For i = 1 To NumHeader + NumHeadLines1
            HeaderAnnot(i).EndEdit()
            HeaderAnnot(i).Active = False
            HeaderAnnot(i).Dispose()
            HeaderAnnot(i).Invalidate()
        Next i
        NumHeadLines1 = 0
        NumHeader = 0
        NumHeadLines2 = 0
        ' With no header left, the log is resized and the sub-charts are placed again to use the
        ' space that was freed.
        ResizeLog1()
        RePosSubCharts()
    End Sub

    Public Sub DeleteHeader()
        Dim i As Short
        ' Texts are cleared from 0 to the current count. Every annotation up to the upper bound of
        ' HeaderAnnot is then deactivated, whatever the count.
        For i = 0 To NumHeader + NumHeadLines1
            HeaderText(i) = ""
        Next i
        For i = 1 To UBound(HeaderAnnot, 1)
            HeaderAnnot(i).Text = HeaderText(i)
            HeaderAnnot(i).Active = False
        Next i
        ' GetHeader(0) runs while NumHeader and NumHeadLines1 still hold their old values, and
        ' they are set to zero only after it returns.
        GetHeader(0)
        NumHeader = 0
        NumHeadLines1 = 0
    End Sub

    Private Sub AddPatternToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripButton15.Click, LogPatternsToolStripMenuItem.Click
        On Error GoTo err_Renamed
        ' The current box count and Y range are stored in Glob fields so the options dialog can
        ' read them.
        GlobNumPatBoxes = NumPatBoxes
        LYMin = YMin : LYMax = YMax
        GlobLYMin = LYMin
        GlobLYMax = LYMax

        patboxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
            PatDraw = False
            Exit Sub
        End If
        Dim I1 As Integer
        ' Any rectangle left on DrawLine8 from an earlier pattern is removed before a new one is
        ' started.
        For I1 = DrawLine8.Lines.Count - 1 To 0 Step -1
            DrawLine8.Lines.RemoveAt(I1)
        Next I1
        DrawLine8.Lines.Clear()
        lWidth = LineWidth1
        lStyle = LineStyle1

        PatBoxDraw1()
        Exit Sub
err_Renamed:

    End Sub

    Public Sub PatBoxDraw1()

        On Error GoTo err_Renamed
        ' The fill pattern chosen in the dialog becomes iPatNum. The hatch stored below is one
        ' less, so FillPat1 = 3 stores hatch 2.
        iPatNum = FillPat1
        UnDoStatus()
        DrawPatBox = True
        PatDraw = True
        ᢋᙂ = True
        ' If the depths were typed in, the box is built at once from them and no rectangle is
        ' dragged. An undo entry is added, and every Pat array grows to NumPatBoxes so that index
        ' k across all of them describes box k.
        If GlobUsePatDepths = True Then
            UndoDrawToolStripMenuItem.Enabled = True
            iUndoNum = iUndoNum + 1
            NumPatBoxes = NumPatBoxes + 1
            ReDim Preserve UndoStatusList(iUndoNum)
            UndoStatusList(iUndoNum) = "UndoPattern" ''While Undoing, no partial plot is required.
            ReDim Preserve PatBoxList(NumPatBoxes)
            PatBoxList(NumPatBoxes) = "PatBox"
            ReDim Preserve PatBoxHatch(NumPatBoxes)
            PatBoxHatch(NumPatBoxes) = iPatNum - 1
            ReDim Preserve PatBoxColor(NumPatBoxes)
            PatBoxColor(NumPatBoxes) = BoxLinePatCol
            ReDim Preserve PatLineWidth(NumPatBoxes)
            PatLineWidth(NumPatBoxes) = lWidth
            ReDim Preserve PatLineStyle(NumPatBoxes)
            PatLineStyle(NumPatBoxes) = lStyle
            ReDim Preserve PatLeft(NumPatBoxes)
            ' The box spans screen X 80 to 135. Each edge is kept both as a pixel and as an axis
            ' value from XScreenToValue.
            PatLeft(NumPatBoxes) = 80
            ReDim Preserve PatXLeft(NumPatBoxes)
            PatXLeft(NumPatBoxes) = Points1.XScreenToValue(80)
            ReDim Preserve PatOK(NumPatBoxes)
            PatOK(NumPatBoxes) = True
            ReDim Preserve PatTopYV(NumPatBoxes)
            ' The top and bottom are kept both as a screen position from CalcYPosValue and as the
            ' typed depth in PatDTop and PatDBot.
            PatTopYV(NumPatBoxes) = Points1.CalcYPosValue(GlobTopPatDepth)
            ReDim Preserve PatDTop(NumPatBoxes)
            PatDTop(NumPatBoxes) = GlobTopPatDepth
            ReDim Preserve PatRight(NumPatBoxes)
            PatRight(NumPatBoxes) = 135
            ReDim Preserve PatXRight(NumPatBoxes)
            PatXRight(NumPatBoxes) = Points1.XScreenToValue(135)
            ReDim Preserve PatBot(NumPatBoxes)
            PatBot(NumPatBoxes) = Points1.CalcYPosValue(GlobBotPatDepth)
            ReDim Preserve PatDBot(NumPatBoxes)
            PatDBot(NumPatBoxes) = GlobBotPatDepth
            ' The mouse handlers record the box at the typed depths as if it were pressed on the log.
            TChart1_MouseDown(TChart1, New MouseEventArgs(MouseButtons.Left, 1, 81, 0, 0)) : TChart1_MouseUp(TChart1, New MouseEventArgs(MouseButtons.Left, 1, 81, 0, 0)) : ᢋᙂ = False
            ' PatDraw is cleared after the simulated click, so later clicks on the chart do not
            ' add another box.
            TChart1.Refresh()
            PatDraw = False
            Exit Sub
        End If
        ' Otherwise DrawLine8 is set to draw one rectangle with a one-pixel pen in PatBoxLineCol,
        ' and the user drags it on the chart.
        DrawLine8.Active = True
        DrawLine8.Active = True
        DrawLine8.EnableSelect = False
        DrawLine8.Pen.Color = PatBoxLineCol
        DrawLine8.Pen.Width = 1
        DrawLine8.Style = DrawLineStyle.Rectangle
        DrawLine8.EnableDraw = True
        Exit Sub
err_Renamed:

    End Sub

    Private Sub DrawLine4_NewLine(ByVal sender As DrawLine) Handles DrawLine4.NewLine

    End Sub

    Private Sub NoneToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoneToolStripMenuItem1.Click
        ' GraphB chooses the template layout that PlotTemplates draws. The menu items set it to
        ' values from 0 to 5.
        GraphB = 0

        PlotTemplates()
    End Sub

    Private Sub StandardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolStripMenuItem.Click
        GraphB = 1

        PlotTemplates()
    End Sub

    Private Sub Graph1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Graph1ToolStripMenuItem.Click
        GraphB = 2
        PlotTemplates()
    End Sub

    Private Sub Graph2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Graph2ToolStripMenuItem.Click
        GraphB = 3
        PlotTemplates()
    End Sub

    Private Sub Graph3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Graph3ToolStripMenuItem.Click
        GraphB = 4
        PlotTemplates()
    End Sub

    Private Sub Graph4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Graph4ToolStripMenuItem.Click
        GraphB = 5
        PlotTemplates()
    End Sub

    Private Sub ShowDepthToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem17.Click
        ' The menu check and the left-axis title visibility are toggled together, and ShowDepth
        ' follows them. The whole log is then drawn again, because the width of the axis title
        ' changes the layout.
        If ToolStripMenuItem17.Checked = True Then
            ToolStripMenuItem17.Checked = False
            Points1.Chart.Axes.Left.Title.Visible = False
            ShowDepth = False
        Else
            ToolStripMenuItem17.Checked = True
            Points1.Chart.Axes.Left.Title.Visible = True
            ShowDepth = True
        End If
        InitXY()
        PlotNewLog()
        PlotXY()
        ResizeLog1()
        PlotTemplates()
        PlotTitle()
        TChart1.Draw()
    End Sub

    Private Sub ShowLogoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click

    End Sub

    Private Sub MmToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MmToolStripMenuItem.Click
        ' This handler and the other unit items change only the axis title text. The depth values
        ' themselves are not scaled.
        Points1.Chart.Axes.Left.Title.Text = "Depth (mm)"
        TChart1.Draw()
    End Sub

    Private Sub CmToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CmToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (cm)"
        TChart1.Draw()
    End Sub

    Private Sub InchesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InchesToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (inch)"
        TChart1.Draw()
    End Sub

    Private Sub FeetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FeetToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (ft)"
        TChart1.Draw()
    End Sub

    Private Sub MetersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MetersToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (m)"
        TChart1.Draw()
    End Sub

    Private Sub MilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MilesToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (mile)"
        TChart1.Draw()
    End Sub

    Private Sub KilometersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KilometersToolStripMenuItem.Click
        Points1.Chart.Axes.Left.Title.Text = "Depth (km)"
        TChart1.Draw()
    End Sub

    Private Sub CoreLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoreLogToolStripMenuItem.Click
        On Error GoTo err_Renamed
        Dim fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim i, i1, i2 As Short
        ' Before the editor opens, the header texts now shown are copied into the Glob fields so
        ' CoreEdit starts with them. Each template keeps a field in its own slot; the borehole,
        ' for example, is in slot 7 for Core and 17 for Enviro. Any other template type leaves the
        ' fields unchanged.
        Select Case TemplateType

            Case ("Core")
                GlobBoreHole1 = HeaderText(7)
                GlobEquip1 = HeaderText(8)
                GlobLoc1 = HeaderText(9)
                GlobGroundLev1 = HeaderText(10)
                GlobClient1 = HeaderText(11)
                GlobDate1 = HeaderText(12)
            Case ("Enviro")
                GlobBoreHole1 = HeaderText(17)
                GlobEquip1 = HeaderText(16)
                GlobLoc1 = HeaderText(13)
                GlobGroundLev1 = HeaderText(15)
                GlobClient1 = HeaderText(12)
                GlobDate1 = HeaderText(14)
                GlobProject1 = HeaderText(10)
                GlobTitle1 = HeaderText(11)
                GlobLogged1 = HeaderText(18)

            Case ("Oil")
                GlobBoreHole1 = HeaderText(11)
                GlobLong1 = HeaderText(18)
                GlobLoc1 = HeaderText(16)
                GlobLat1 = HeaderText(17)
                GlobDate1 = HeaderText(20)
                GlobProject1 = HeaderText(12)
                GlobField1 = HeaderText(13)
                GlobLogged1 = HeaderText(19)
                GlobMud1 = HeaderText(14)
                GlobRw1 = HeaderText(15)
            Case ("Logo")
                GlobBoreHole1 = HeaderText(6)
                GlobLoc1 = HeaderText(7)
                GlobGroundLev1 = HeaderText(9)
                GlobDate1 = HeaderText(8)
                GlobLogged1 = HeaderText(10)
        End Select

        CoreEdit.ShowDialog()
        ' CoreEdit reports a cancel through CancelSelect, not Cancel1. On a cancel the current
        ' header is left untouched.
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        RemoveHeader()
        TemplateType = "Core"
        ShowHeader = True
        SubChartTool1.Active = True
        HeaderFile = My.Application.Info.DirectoryPath & "\Templates\Corelog1.hdr"
        ' Filter1 is always 2 at this point, so the Select always sets the delimiter to a comma.
        Filter1 = 2
        Select Case Filter1
            Case (1)
                Delimiter1 = vbTab
                Skip1 = False

            Case (2)
                Delimiter1 = ","
                Skip1 = False
            Case (3)
        End Select
        fs = New System.IO.FileStream(HeaderFile, IO.FileMode.Open, IO.FileAccess.Read)
        sr = New IO.StreamReader(fs)

        ' The file begins with a count of frame lines, followed by five lines for each frame: x,
        ' y, colour, font and size.
        NumHeadLines2 = CInt(sr.ReadLine)
        For i = 1 To NumHeadLines2
            XH2(i) = sr.ReadLine
            YH2(i) = sr.ReadLine
            iHC2(i) = sr.ReadLine
            HeadF2(i) = sr.ReadLine
            HeadSize2(i) = sr.ReadLine

        Next i

        ' Next comes a count of text items, followed by eight lines for each: x, y, colour, text,
        ' font, first flag, size and second flag. A flag line holding 0 gives False and any other
        ' value gives True.
        NumHeader = sr.ReadLine
        For i = 1 To NumHeader
            XH(i) = sr.ReadLine
            YH(i) = sr.ReadLine
            iHC(i) = sr.ReadLine
            HeaderText(i) = sr.ReadLine
            HeadF(i) = sr.ReadLine
            i1 = sr.ReadLine
            HeadSize(i) = sr.ReadLine
            i2 = sr.ReadLine
            If i1 = 0 Then
                ParamYN(i) = False
            Else
                ParamYN(i) = True
            End If
            If i2 = 0 Then
                ParamYN2(i) = False
            Else
                ParamYN2(i) = True
            End If
        Next

        sr.Close()
        fs.Close()

        ' Six fixed fields are added after the texts from the file, filled with the values edited
        ' in CoreEdit. If the file gives NumHeader = 20, they take slots 21 to 26 and HeaderTexts
        ' receives 26 items.
        NumHeadLines1 = 6
        XH(NumHeader + 1) = 21.0#
        YH(NumHeader + 1) = -44.4#
        ' Colours are stored as OLE colour integers in iHC, the same form the file supplies.
        iHC(NumHeader + 1) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 1) = GlobBoreHole1
        HeadF(NumHeader + 1) = "Arial"
        ParamYN(NumHeader + 1) = False
        HeadSize(NumHeader + 1) = 14
        ParamYN2(NumHeader + 1) = False

        XH(NumHeader + 2) = 7.0#
        YH(NumHeader + 2) = -33.0#
        iHC(NumHeader + 2) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 2) = GlobEquip1
        HeadF(NumHeader + 2) = "Arial"
        ParamYN(NumHeader + 2) = False
        HeadSize(NumHeader + 2) = 12
        ParamYN2(NumHeader + 2) = False

        XH(NumHeader + 3) = 63.5#
        YH(NumHeader + 3) = -33.0#
        iHC(NumHeader + 3) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 3) = GlobLoc1
        HeadF(NumHeader + 3) = "Arial"
        ParamYN(NumHeader + 3) = False
        HeadSize(NumHeader + 3) = 12
        ParamYN2(NumHeader + 3) = False

        XH(NumHeader + 4) = 63.5#
        YH(NumHeader + 4) = -15.7#
        iHC(NumHeader + 4) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 4) = GlobGroundLev1
        HeadF(NumHeader + 4) = "Arial"
        ParamYN(NumHeader + 4) = False
        HeadSize(NumHeader + 4) = 12
        ParamYN2(NumHeader + 4) = False

        XH(NumHeader + 5) = 7.0#
        YH(NumHeader + 5) = -15.7#
        iHC(NumHeader + 5) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 5) = GlobClient1
        HeadF(NumHeader + 5) = "Arial"
        ParamYN(NumHeader + 5) = False
        HeadSize(NumHeader + 5) = 12
        ParamYN2(NumHeader + 5) = False

        XH(NumHeader + 6) = 112.0#
        YH(NumHeader + 6) = -15.7#
        iHC(NumHeader + 6) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        HeaderText(NumHeader + 6) = GlobDate1
        HeadF(NumHeader + 6) = "Arial"
        ParamYN(NumHeader + 6) = False
        HeadSize(NumHeader + 6) = 12
        ParamYN2(NumHeader + 6) = False

        ' The first block of the file is the frames, as GetHeader reads it (x, y, x2, y2, colour).
        HeaderFrames(NumHeadLines2, XH2, YH2, iHC2, HeadF2, HeadSize2)
        HeaderTexts(NumHeader + NumHeadLines1, XH, YH, iHC, HeaderText, HeadF, HeadSize, ParamYN, ParamYN2)
        PlotHeader()
        Exit Sub
err_Renamed:
        ' On an error the stream is closed if it was opened, and the message is shown under the
        ' title "Template Error".
        If fs IsNot Nothing Then fs.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Template Error")
    End Sub

    Private Sub BlankToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlankToolStripMenuItem.Click

        TemplateType = "Blank"
        ' Switching to the blank template sets the type and then loads the header through
        ' GetHeader(1).
        GetHeader(1)

    End Sub

    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        On Error GoTo err_Renamed

        ' The range is reset on each scroll so it follows the chart's current height.
        VScrollBar1.Minimum = 0
        VScrollBar1.Maximum = TChart1.Height
        ' The chart is sent behind the other controls so the menu and toolbar stay on top once it
        ' moves up past them.
        TChart1.SendToBack()
        ' The chart moves up by the scroll value, below the menu and toolbar plus a 30-pixel gap.
        ' With NewValue 200, a toolbar of 25 and a menu of 24, Top = -200 + 49 + 30 = -121.
        TChart1.Top = ((-1 * e.NewValue) + ToolStrip1.Height + MenuStrip1.Height) + 30
        Exit Sub
err_Renamed:

    End Sub
End Class

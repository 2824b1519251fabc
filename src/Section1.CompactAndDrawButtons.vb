' Keeps the user-drawn text boxes, symbols and lines on the chart in parallel arrays indexed from
' 1, and wires toolbar buttons and menu items to drawing, text, font and symbol commands.
' CompactObjects drops entries marked inactive (and empty texts) by shifting later entries down,
' trims the arrays to the surviving counts and refreshes the chart. UndoLastDraw compacts first,
' so the highest index is the newest live object, then retires that object according to the action
' kind stored in undoActions. The box and line commands swap width, style and a cancel flag with
' the options dialog through module-level values.
Imports Logplotms.Module1
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Functions
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private isDrawing As Boolean
    ''' <summary>
    ''' Count of text slots in use; every text array is read at indices 1 to textCount, so slot 0
    ''' goes unused.
    ''' </summary>
    Private textCount As Integer
    Private lineCount As Integer
    Private textStrings() As String
    ''' <summary>
    ''' Pixel end points of each line, kept next to the data-value end points in lineXValue1 to
    ''' lineYValue2.
    ''' </summary>
    Private lineX1() As Integer
    Private lineY1() As Integer
    Private lineX2() As Integer
    Private lineY2() As Integer
    Private textLeft() As Single
    Private textTop() As Single
    Private currentLineWidth As Single
    Private lineWidths() As Single
    Private lineXValue1() As Double
    Private lineYValue1() As Double
    Private lineXValue2() As Double
    Private lineYValue2() As Double
    Private lineHatchStyles() As HatchStyle
    Private lineColors() As Color
    Private currentLineStyle As Drawing2D.DashStyle
    Private lineStyles() As Drawing2D.DashStyle
    Private lineKinds() As String
    ''' <summary>
    ''' A False flag marks a slot for removal by the next CompactObjects, and UndoLastDraw clears it
    ''' to retire an object.
    ''' </summary>
    Private symbolActive() As Boolean
    Private lineActive() As Boolean
    Private textActive() As Boolean
    Private lineDrawMode As Boolean
    Private textFontNames() As String
    Private textFontSizes() As Single
    Private textFontBold() As Boolean
    Private textFontItalic() As Boolean
    Private textFontUnderline() As Boolean
    Private textFontColors() As Color
    Private symbolFontNames() As String
    Private symbolFontSizes() As Single
    Private symbolBold() As Boolean
    Private symbolItalic() As Boolean
    Private symbolUnderline() As Boolean
    Private symbolColors() As Color
    Private symbolLineWidths() As Single
    Private drawColor As Color
    Private symbolLeft(), symbolTop(), symbolSizes() As Single
    Private symbolCount As Integer
    ''' <summary>
    ''' Holds "UndoLine", "UndoText" or "UndoSymbol"; UndoLastDraw reads the entry at undoCount to
    ''' pick which kind to remove.
    ''' </summary>
    Private undoActions() As String
    Private undoCount As Integer
    Private lastUndo As String
    Private textXValue(), textYValue() As Single
    ''' <summary>
    ''' Chart tools that display the texts; slot k shows textStrings(k) at data position
    ''' textXValue(k), textYValue(k).
    ''' </summary>
    Private textBoxes() As RectangleTool
    Private symbolXValue(), symbolYValue() As Single
    Public Sub CompactObjects()
        'Compacta objetos visible = false
        'You have to Resync all objects when you use TeeChart Editor to Delete Objets in the Chart
        On Error GoTo Err
        ' Paired with FromCompactNames at the Err label, which both the normal path and any error
        ' reach, so the two calls always run together.
        ToCompactNames()
        Dim i, j, k, removed As Integer
        Dim oldCount As Integer = textCount
        removed = 0
        ' Walking downward means a removal only shifts slots that were already checked. With three
        ' texts and slot 2 inactive, slot 3 moves into 2, removed ends at 1, textCount becomes 2
        ' and box 3 is disposed.
        For i = textCount To 1 Step -1
            ' Ends any edit in progress so the box's Text is final before it is tested or copied
            ' down.
            textBoxes(i).EndEdit()
            If textActive(i) = False Or textStrings(i) = "" Then
                removed = removed + 1
                For k = i To textCount - 1
                    textFontColors(k) = textFontColors(k + 1)
                    textFontSizes(k) = textFontSizes(k + 1)
                    textFontNames(k) = textFontNames(k + 1)
                    textFontBold(k) = textFontBold(k + 1)
                    textFontItalic(k) = textFontItalic(k + 1)
                    textFontUnderline(k) = textFontUnderline(k + 1)
                    ' The string comes from the next box's live Text rather than textStrings, so
                    ' edits made in the chart tool survive the shift.
                    textStrings(k) = textBoxes(k + 1).Text.ToString
                    textActive(k) = textActive(k + 1)
                    textLeft(k) = textLeft(k + 1)
                    textTop(k) = textTop(k + 1)
                    textXValue(k) = textXValue(k + 1)
                    textYValue(k) = textYValue(k + 1)
                    ' The box objects stay in their slots; only their font, text and position are
                    ' rewritten from the shifted array values.
                    TryCast(textBoxes(k).Shape, TextShape).Font.Color = textFontColors(k)
                    TryCast(textBoxes(k).Shape, TextShape).Font.Name = textFontNames(k)
                    TryCast(textBoxes(k).Shape, TextShape).Font.Size = textFontSizes(k)
                    TryCast(textBoxes(k).Shape, TextShape).Font.Bold = textFontBold(k)
                    TryCast(textBoxes(k).Shape, TextShape).Font.Italic = textFontItalic(k)
                    TryCast(textBoxes(k).Shape, TextShape).Font.Underline = textFontUnderline(k)
                    textBoxes(k).Shape.CustomPosition = True
                    textBoxes(k).Text = textStrings(k)
                    textBoxes(k).EndEdit()
                    ' Converts the stored data coordinates to pixels through the Points1 series
                    ' axes, so boxes follow the data after zooming or rescaling.
                    textBoxes(k).Left = Points1.CalcXPosValue(textXValue(k))
                    textBoxes(k).Top = Points1.CalcYPosValue(textYValue(k))
                Next
            End If
        Next
        textCount = textCount - removed
        ' Every slot left below the new count holds a kept entry, so all of those boxes are shown
        ' again.
        For j = 1 To textCount
            textBoxes(j).Active = True
        Next
        If oldCount > textCount Then
            ' Boxes past the new count hold stale copies left by the shifting and are disposed.
            For j = textCount + 1 To oldCount
                textBoxes(j).EndEdit()
                textBoxes(j).Active = False
                textBoxes(j).Dispose()
            Next
        End If
        oldCount = symbolCount
        removed = 0
        ' Symbols use the same downward shift as texts, but they have no tool objects to rewrite,
        ' only array values.
        For i = symbolCount To 1 Step -1
            If symbolActive(i) = False Then
                removed = removed + 1
                For k = i To symbolCount - 1
                    symbolColors(k) = symbolColors(k + 1)
                    symbolFontSizes(k) = symbolFontSizes(k + 1)
                    symbolFontNames(k) = symbolFontNames(k + 1)
                    symbolBold(k) = symbolBold(k + 1)
                    symbolItalic(k) = symbolItalic(k + 1)
                    symbolUnderline(k) = symbolUnderline(k + 1)
                    symbolLeft(k) = symbolLeft(k + 1)
                    symbolTop(k) = symbolTop(k + 1)
                    symbolSizes(k) = symbolSizes(k + 1)
                    symbolXValue(k) = symbolXValue(k + 1)
                    symbolYValue(k) = symbolYValue(k + 1)
                    symbolActive(k) = symbolActive(k + 1)
                    symbolLineWidths(k) = symbolLineWidths(k + 1)
                    DrawLine7.Active = False
                Next
            End If
        Next
        symbolCount = symbolCount - removed
        ' Reset the flags so slots 1 to symbolCount read as live and the trailing slots as
        ' removed.
        For j = 1 To symbolCount
            symbolActive(j) = True
        Next
        If oldCount > symbolCount Then
            For j = symbolCount + 1 To oldCount
                symbolActive(j) = False
            Next
        End If
        oldCount = lineCount
        removed = 0
        ' Lines use the same shift; both pixel and data end points move together so the two stay
        ' paired.
        For i = lineCount To 1 Step -1
            If lineActive(i) = False Then
                removed = removed + 1
                For k = i To lineCount - 1
                    lineColors(k) = lineColors(k + 1)
                    lineKinds(k) = lineKinds(k + 1)
                    lineStyles(k) = lineStyles(k + 1)
                    lineWidths(k) = lineWidths(k + 1)
                    lineHatchStyles(k) = lineHatchStyles(k + 1)
                    lineX1(k) = lineX1(k + 1)
                    lineY1(k) = lineY1(k + 1)
                    lineX2(k) = lineX2(k + 1)
                    lineY2(k) = lineY2(k + 1)
                    lineXValue1(k) = lineXValue1(k + 1)
                    lineYValue1(k) = lineYValue1(k + 1)
                    lineXValue2(k) = lineXValue2(k + 1)
                    lineYValue2(k) = lineYValue2(k + 1)
                    lineActive(k) = lineActive(k + 1)
                Next
            End If
        Next
        lineCount = lineCount - removed
        For j = 1 To lineCount
            lineActive(j) = True
        Next
        If oldCount > lineCount Then
            For j = lineCount + 1 To oldCount
                lineActive(j) = False
            Next
        End If
        'Size arrays
        ReDim Preserve lineKinds(lineCount), lineHatchStyles(lineCount), lineColors(lineCount), lineWidths(lineCount), lineStyles(lineCount), lineX1(lineCount), lineX2(lineCount), lineYValue1(lineCount), lineYValue2(lineCount), lineActive(lineCount)
        ' ReDim Preserve keeps the first count+1 elements (indices 0 to count), so the kept
        ' entries survive and the trailing copies are cut off.
        ReDim Preserve textFontColors(textCount), textFontNames(textCount), textFontSizes(textCount), textFontBold(textCount), textFontItalic(textCount), textFontUnderline(textCount), textStrings(textCount), textLeft(textCount), textTop(textCount), textXValue(textCount), textYValue(textCount), textYValue(textCount), textActive(textCount), symbolTop(symbolCount), symbolSizes(symbolCount), symbolXValue(symbolCount), symbolYValue(symbolCount)
        ReDim Preserve symbolLeft(symbolCount), symbolFontSizes(symbolCount), symbolColors(symbolCount), symbolFontNames(symbolCount), symbolUnderline(symbolCount), symbolItalic(symbolCount), symbolBold(symbolCount), symbolActive(symbolCount), symbolLineWidths(symbolCount)
        ' Redraws the chart so the removed objects disappear at once.
        TChart1.Refresh()
Err:
        FromCompactNames()
    End Sub
    ''' <summary>
    ''' Seeds the dialog with the current width; the dialog writes LineWidth1, LineStyle1 and
    ''' Cancel1 back through shared module values.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click, BoxDraToolStripMenuItem.Click
        LineWidth1 = currentLineWidth
        boxoptions1.ShowDialog()
        ' -1 means the dialog was cancelled; the flag is reset to 0 so the next dialog starts
        ' clean, and the current width and style stay as they were.
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            currentLineWidth = LineWidth1
            currentLineStyle = LineStyle1
            BoxDraw1()
        End If
    End Sub
    ''' <summary>
    ''' Same dialog exchange as the box command, but ends in line drawing mode.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click, LineDrawToolStripMenuItem.Click
        LineWidth1 = currentLineWidth
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            currentLineWidth = LineWidth1
            currentLineStyle = LineStyle1
            LineDraw1()
        End If
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, InsertTextToolStripMenuItem.Click
        InsertTextBox1()
    End Sub


    Private Sub ToolStripButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, FontsToolStripMenuItem.Click
        ChangeFonts()
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click, SymbolToolStripMenuItem.Click
        SymbolText()
    End Sub
    ''' <summary>
    ''' Arms the DrawLine1 tool so the next mouse drag on the chart draws a line in drawColor, with
    ''' isDrawing and lineDrawMode set for the handlers that use them.
    ''' </summary>
    Public Sub LineDraw1()
        UnDoStatus()
        lineDrawMode = True
        isDrawing = True
        gs = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = drawColor
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = DrawLineStyle.Line
        DrawLine1.EnableDraw = True
    End Sub
    ''' <summary>
    ''' Removes the newest object of the kind named by the last undo action, then disables the menu
    ''' item when nothing of that kind is left to undo.
    ''' </summary>
    Private Sub UndoLastDraw()
        On Error GoTo Err
        ' Compacting first ensures the object at each count is the newest live one and not a hole
        ' left by an earlier delete.
        CompactObjects()
        If undoCount = 0 Then
            UndoDrawToolStripMenuItem.Enabled = False
            Exit Sub
        Else
            If undoActions(undoCount) = "UndoLine" And lineCount > 0 Then
                ' Steps back past one trailing inactive slot before retiring the line at the new
                ' count.
                If lineActive(lineCount) = False Then lineCount = lineCount - 1
                lastUndo = "Line"
                lineActive(lineCount) = False
                lineCount = lineCount - 1
                ' The index can reach 0 here; slot 0 exists because the arrays are sized count+1,
                ' so the lookup stays in range.
                If lineCount = 0 Or lineActive(lineCount) = False Then
                    UndoDrawToolStripMenuItem.Enabled = False
                End If
            End If
            If undoActions(undoCount) = "UndoText" And textCount > 0 Then
                If textActive(textCount) = False Then textCount = textCount - 1
                lastUndo = "UndoText"
                textActive(textCount) = False
                ' Unlike lines and symbols, a text also owns a chart tool, which is committed,
                ' hidden and disposed.
                textBoxes(textCount).EndEdit()
                textBoxes(textCount).Active = False
                textBoxes(textCount).Dispose()
                textCount = textCount - 1
                If textCount = 0 Or textActive(textCount) = False Then
                    UndoDrawToolStripMenuItem.Enabled = False
                End If
            End If
            If undoActions(undoCount) = "UndoSymbol" And symbolCount > 0 Then
                If symbolActive(symbolCount) = False Then symbolCount = symbolCount - 1
                lastUndo = "UndoSymbol"
                symbolActive(symbolCount) = False
                symbolCount = symbolCount - 1
                If symbolCount = 0 Or symbolActive(symbolCount) = False Then
                    UndoDrawToolStripMenuItem.Enabled = False
                End If
            End If
        End If
        ' With no objects of any kind left, the undo history is reset as well.
        If textCount = 0 And symbolCount = 0 And lineCount = 0 Then
            UndoDrawToolStripMenuItem.Enabled = False
            undoCount = 0
        End If
        Exit Sub
' Any error ends the undo silently, with no message shown.
Err:
    End Sub
End Class

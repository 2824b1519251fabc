' Fields of the map window: the plotted points, the drawing modes, the undo log and the drawn objects' records.
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart.Tools

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ' The plotted points and the axis limits.
    Dim NumOfSym, GroupCount, TempOverCount As Integer
    ''' <summary>
    ''' Point i sits at index i from 0 to NumOfSym - 1, and the point list shows it on grid row i +
    ''' 1.
    ''' </summary>
    Dim XArray1(), YArray1(), SymbolArray(), ArraySymb() As Single
    ''' <summary>
    ''' The legend groups points by rock name, symbol character and CachedColors value, so two
    ''' points differing only in colour get separate entries. FromUndoNames copies SymbolColors back
    ''' so the points are redrawn in their kept colours.
    ''' </summary>
    Dim CachedColors(), SymbolColors() As Color
    Dim Colors() As Integer
    Dim AxesAutoScale, JustLoaded, PlotSample As Boolean
    Dim XLogMaxV, XLogMinV, YLogMaxV, YLogMinV As Single
    Dim HMax, HMin, VMax, VMin As Double
    ''' <summary>
    ''' GraphTitle goes into the plan file and is read back from it; Set Title keeps the old value
    ''' when the answer is empty.
    ''' </summary>
    Dim GraphTypeXY, GraphTitle As String
    Dim Min1Comp1(), Min2Comp1(), Min3Comp1(), Min4Comp1(), Min1Hold(), SortSymbols(), SortSymbols1(), SymbolSizes() As Single
    ''' <summary>
    ''' These are indexed like the points. The callout and the point list read both, and the point
    ''' label item takes one of them as the label source.
    ''' </summary>
    Dim SortSamples(), SortNames() As String
    Dim SampleMax, SampleMin, TypMax, TypMin, SampleMaxx, SampleMinn, TypMaxx, TypMinn As Single
    Dim drawcoltemp As Color
    ''' <summary>
    ''' Filled from the template arrays just before PlotTemplate, so they start at index 1 and
    ''' TempOverCount is the number of lines read.
    ''' </summary>
    Dim tempX1(), tempY1(), tempX2(), tempY2() As Single

    ' Drawing modes.
    Dim UnDoAddLine, UnDoAddPoly, UnDoAddCurve, UnDoDeleteLine, UnDoDeletePoly, UnDoColorPoly, UnDoCheckLine, UnDoCheckPoly,
        UnDoCheckCurve, UnDoMovePoly, UnDoChangeLinePoly, UnDoAddBox, UnDoDrawBox, UnDoColorBox, UnDoDrawLine, UnDoChangeLine,
        UnDoPasted, UnDoCheckBox, UnDoDeleteBox, FinishDrawLine As Boolean
    Dim BoxDraw, BoxHold, BoxHold1, BoxHold2, BoxDrawn, BoxHoldFilled, LineHold, PolyLineHold, TextHold, TextActive1, LineAnno,
        TextAnno, LineActive1, SymbolHold, SymbolActive1, EllipseDraw, HoldFilledEllipse, FilledEllipse, Active As Boolean
    Dim UndoText, LineNum2, XYAxesText1, Polyline, PolyPoints, LineLabelNum, nl As Integer
    Dim EllArea As Single

    ' Undo log of the drawn texts, lines and symbols.
    Dim Undo, TextNumber, LineNumber, SymbolNum As Integer
    Dim UndoObjType(), TextString(), TextFontFace(), SymbolString(), TextLine() As String
    ''' <summary>
    ''' ToUndoNames clears this to empty. It is "UndoLine", "UndoText" or "UndoSymbol" when a redo
    ''' is possible, and the redo item is enabled only while it is not empty.
    ''' </summary>
    Dim UndoType As String
    Dim TextCollection() As Annotation
    Dim LineActive(), SymbolActive(), UndoTextActive(), TextActive(), ItalicText(), BoldText(), UnderlineText(), OutVisibleText(), VisibleSymbol(), SymbolBold() As Boolean
    Dim TextFontSize(), Xposition(), Yposition(), XPositionUndo(), YPositionUndo(), XPositionUndoLine(), YPositionUndoLine(), SymbolFontSize(), SymbolWidth(), BrushLineWidth() As Single
    Dim BrushHatch() As HatchStyle
    Dim BrushColor(), BrushBackColor() As Color
    Dim UndoObj1(), SymbolStyle(), SymbolStyle1(), SymbolAnnotate() As Object

    ' Fonts and colours the tools draw with.
    Dim FontName1, NewSymbolFontName, TempString, errorMessage As String
    Dim FontSize1, NewSymbolFontSize, SelSymbol1, GlobStrike1 As Single
    ''' <summary>
    ''' A series click clears this and a click on a point sets it again, so a true value means the
    ''' last click hit a point.
    ''' </summary>
    Dim FontBold, FontItalic, FontULine, NewSymbolFontBold, NewSymbolFontItalic, NewSymbolFontUnderline, pointClicked As Boolean
    Dim SelectedColor, NewColor, AxisFontColor, AxesFontColor As Color
    Dim FillPattern As HatchStyle
    Dim ZMenu1 As New Tool

    ' Notes, labels and lines as CompactObjects, GetPositions and MouseUp keep them.
    Dim annotationCount, labelCount, lineCount, mouseDownX, mouseDownY, textItemCount As Integer
    Dim annotationTools() As Annotation
    Dim annotationFontColor(), labelColor() As Color
    Dim annotationFontName(), annotationText(), labelFontName(), lineName(), textItems() As String
    Dim annotationFontSize(), annotationScreenX(), annotationScreenY(), labelFontSize(), labelScreenX(), labelScreenY(), labelWidth(), labelHeight(),
        lineStartScreenX(), lineStartScreenY(), lineEndScreenX(), lineEndScreenY() As Single
    ''' <summary>
    ''' GetPositions rebuilds the line values from DrawLine1, whose items start at 0, so item i - 1
    ''' fills slot i.
    ''' </summary>
    Dim annotationValueX(), annotationValueY(), labelValueX(), labelValueY(), lineStartX(), lineStartY(), lineEndX(), lineEndY() As Double
    Dim annotationBold(), annotationItalic(), annotationUnderline(), annotationActive(), labelBold(), labelItalic(), labelUnderline(), labelActive() As Boolean
    Dim lineDashStyle() As DashStyle
    Dim lineHatchStyle() As HatchStyle
    Dim lineMode, boxMode, filledBoxMode, ellipseMode, filledEllipseMode As Boolean

    ' Template segments and the data rows SortData orders.
    Dim templateOpened, templateCount, dataCount As Integer
    ''' <summary>
    ''' SortData orders the data rows by dataDepth over indices 0 to dataCount - 1 and swaps each
    ''' parallel array with it.
    ''' </summary>
    Dim templateStartX(), templateStartY(), templateEndX(), templateEndY(), dataDepth(), dataValue(), dataWidth() As Single
    Dim dataName(), dataLabel() As String
    Dim dataColor() As Color

    ' What the chart's MouseDown handler keeps: click, modes, texts, symbols and lines.
    Dim ᣉ, ᣊ, ᝮᙂ, uo, ᙊᙂ, ᢰ As Integer
    Dim ᣟ, um, ᙋᙂ, ᙘᙂ, ul, ចᙂ, uk, ᝈᙂ, ងᙂ, us, ᤚ, ᤛ As Boolean
    Dim wy(), ᤗ, ᤅ(), ᢱ(), ᤍ(), ᣞ() As String
    Dim zd() As RectangleTool
    Dim vi, vv, ᤊ(), ᤒ(), ᣛ() As Color
    Dim ᤀ, ᙇᙂ, ᤙ, ᣔ, ᤆ(), ᣒ(), ᣓ(), ᙈᙂ(), ᙉᙂ(), ᙆᙂ(), ᤎ(), ᤖ(), ᣕ(), ᣍ(), ᣏ() As Single
    Dim ᝰᙂ(), wz(), zz(), aaa(), ᣖ(), ᣀ() As Double
    Dim ᤇ(), ᤈ(), ᤉ(), ᣥ(), ᤏ(), ur(), ᤑ(), ᣣ(), ᣤ() As Boolean
    Dim uw As HatchStyle
    Dim ᣚ() As HatchStyle
    Dim ᣙ As DashStyle
    Dim ᣝ() As DashStyle

End Class

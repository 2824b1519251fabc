Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing

' The drawn objects' records are kept under the names the mouse-down handler fills (texts uo/zd,
' symbols ᙊᙂ, lines and shapes ᢰ with their ends in lineEnd*, undo tags ᝮᙂ/wy); these hand them
' to and from the names CompactObjects, Undo1, Redo1, AfterDraw, the pick, the plan file and its
' redraw read, and handle the Symbol Descriptions and Rock Classification Wizard items.
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    Private Shared Function Sng(Of T)(a As T()) As Single()
        Return Array.ConvertAll(If(a, New T() {}), Function(v) CSng(CObj(v)))
    End Function

    Private Shared Function Dbl(a As Single()) As Double()
        Return Array.ConvertAll(If(a, New Single() {}), Function(v) CDbl(v))
    End Function

    ''' <summary>Texts are the notes, symbols the labels (their character and rotation ride in the
    ''' width and height slots), lines and shapes the lines.</summary>
    Private Sub ToCompactNames()
        annotationCount = uo : annotationTools = zd : annotationFontColor = ᤊ : annotationFontName = ᤅ : annotationFontSize = ᤆ : annotationBold = ᤇ : annotationItalic = ᤈ
        annotationUnderline = ᤉ : annotationText = ᢱ : annotationActive = ᣥ : annotationScreenX = ᣒ : annotationScreenY = ᣓ : annotationValueX = ᝰᙂ : annotationValueY = wz
        labelCount = ᙊᙂ : labelColor = ᤒ : labelFontSize = ᤎ : labelFontName = ᤍ : labelBold = ᤏ : labelItalic = ur : labelUnderline = ᤑ : labelScreenX = ᙈᙂ : labelScreenY = ᙉᙂ
        labelValueX = zz : labelValueY = aaa : labelWidth = ᙆᙂ : labelHeight = ᤖ : labelActive = ᣣ
        lineCount = ᢰ : lineColor = ᣛ : lineName = ᣞ : lineDashStyle = ᣝ : lineWidths = ᣕ : lineHatchStyle = ᣚ : lineStartScreenX = ᣍ : lineStartScreenY = ᣏ
        lineStartX = ᣖ : lineStartY = ᣀ : lineActive = ᣤ
    End Sub

    Private Sub FromCompactNames()
        uo = annotationCount : ᙊᙂ = labelCount : ᢰ = lineCount
    End Sub

    Private Sub ToUndoNames()
        Undo = ᝮᙂ : UndoObjType = wy : TextCollection = zd : TextNumber = uo : UndoTextActive = ᣥ
        LineNumber = ᢰ : LineActive = ᣤ : SymbolNum = ᙊᙂ : SymbolActive = ᣣ : UndoType = ""
    End Sub

    ''' <summary>Takes back the counts Undo1 or Delete All lowered; what Undo1 took off (a text
    ''' with the text it had) can be redone once. The points keep their colours, and are drawn
    ''' again with them.</summary>
    Private Sub FromUndoNames()
        ᝮᙂ = Undo : uo = TextNumber : ᢰ = LineNumber : ᙊᙂ = SymbolNum : SymbolColor = SymbolColors
        If UndoType = "UndoText" Then ᢱ(uo + 1) = zd(uo + 1).Text
        Remember = UndoType : ToolStripMenuItem11.Enabled = UndoType <> ""
        TChart1.Refresh()
    End Sub

    ''' <summary>Counts the object Undo1 took off back in (its record is still in place), draws it
    ''' again and puts its undo tag back; then Redo1 finds it where it looks.</summary>
    Private Sub RedoLast1()
        Select Case Remember
            Case "UndoLine"
                ᢰ = ᢰ + 1 : ᣤ(ᢰ) = True
                Dim item As New DrawLineItem(DrawLine1) With {.StartPos = New PointDouble(ᣖ(ᢰ), ᣀ(ᢰ)), .EndPos = New PointDouble(lineEndX(ᢰ), lineEndY(ᢰ))}
                item.Style = If(ᣞ(ᢰ).EndsWith("Box"), DrawLineStyle.Rectangle, If(ᣞ(ᢰ).EndsWith("Ellipse"), DrawLineStyle.Ellipse, DrawLineStyle.Line))
                item.Pen.Color = ᣛ(ᢰ) : item.Pen.Width = ᣕ(ᢰ) : item.Pen.Style = ᣝ(ᢰ)
            Case "UndoText"
                uo = uo + 1 : ᣥ(uo) = True
                zd(uo) = New RectangleTool(TChart1.Chart) With {.PositionUnits = Steema.TeeChart.PositionUnits.Pixels, .AllowEdit = True, .AllowDrag = True, .AllowResize = True, .AutoSize = True}
                With zd(uo).Shape
                    .Transparent = True : .CustomPosition = True
                    .Font.Name = ᤅ(uo) : .Font.Size = ᤆ(uo) : .Font.Bold = ᤇ(uo) : .Font.Italic = ᤈ(uo) : .Font.Underline = ᤉ(uo) : .Font.Color = ᤊ(uo)
                End With
                zd(uo).Text = ᢱ(uo) : zd(uo).EndEdit()
                zd(uo).Left = Points1.CalcXPosValue(ᝰᙂ(uo)) : zd(uo).Top = Points1.CalcYPosValue(wz(uo)) - zd(uo).Height / 2
            Case "UndoSymbol"
                ᙊᙂ = ᙊᙂ + 1 : ᣣ(ᙊᙂ) = True
            Case Else : Exit Sub
        End Select
        ᝮᙂ = ᝮᙂ + 1
        ReDim Preserve wy(ᝮᙂ)
        wy(ᝮᙂ) = Remember
        UndoDrawToolStripMenuItem.Enabled = True
        TChart1.Refresh()
        NumberAnnoLines = ᢰ - 1 : NumberAnnotate = uo - 1 : RectClass = zd
    End Sub

    ''' <summary>AfterDraw fills the shapes and draws the symbols from these names.</summary>
    Private Sub ToDrawNames()
        NumberAnnoLines = ᢰ : ShapeFillStyle = ᣞ : HatchStyle1 = ᣚ : LineColor = ᣛ
        NTE = ᙊᙂ : FillText = ᣣ : TextGraph = ᤍ : TextSize = ᤎ : TextItalic = ur : FillBrush = ᤏ : TextColor = ᤒ : TextRotate = ᙆᙂ : RepTag = ᤖ : XSTlabel = Sng(zz) : YSTlabel = Sng(aaa)
    End Sub

    ''' <summary>The pick looks at the texts (a box a text's height around its left middle), at
    ''' the lines and shapes, where they are now, and at the symbols (a box of the symbol's size
    ''' about the click that placed it, from its top left corner).</summary>
    Private Sub ToPickNames()
        GetPositions()
        strtings = uo : Vp = ᣥ : TEXTX = Sng(ᝰᙂ) : TEXTY = Sng(wz) : LinePts = ᣒ : LinePts1 = ᣓ
        lE = If(zd, New RectangleTool() {}).Select(Function(t) If(t Is Nothing, 0.0F, CSng(t.Height))).ToArray()
        stringnum4 = ᢰ : Vp2 = ᣤ : DPts1X = ᣖ : DPts1Y = lineEndX : DPts2 = ᣀ : DPts2Y = lineEndY
        s1 = ᙊᙂ : lP2 = ᣣ
        If ᙊᙂ = 0 Then Exit Sub
        SymbolG = Enumerable.Range(0, ᙊᙂ + 1).Select(Function(j) New RectangleTool() With {.Width = ᤎ(j), .Height = ᤎ(j)}).ToArray()
        DPtsX = SymbolG.Select(Function(t, j) CSng(Points1.XScreenToValue(Points1.CalcXPosValue(zz(j)) - t.Width / 2))).ToArray()
        DPtsY = SymbolG.Select(Function(t, j) CSng(Points1.YScreenToValue(Points1.CalcYPosValue(aaa(j)) - t.Height / 2))).ToArray()
    End Sub

    ''' <summary>The plan file's sections: lines and shapes (X, Y the start, Z, T the end), texts
    ''' (outline is bold, fill is italic), symbols (corner is the character, border size the
    ''' rotation, back colour italic); the map's title.</summary>
    Private Sub ToPlanNames()
        PointNumber = ᢰ : PointPosX = ᣖ : PointPosY = ᣀ : PointPosZ = lineEndX : PointPosT = lineEndY : PointSize = ᣕ : PointColor = ᣛ : PointDash = ᣝ : PointWindowStyle = ᣞ : PointFillStyle = ᣚ
        UsedPoints = uo : NWAnnotation = zd : WindowPosX = Sng(ᝰᙂ) : WindowPosY = Sng(wz) : WindowColor = ᤊ : WindowName = ᤅ : WindowOutline = ᤇ : WindowSize = ᤆ : WindowFillSolid = ᤈ
        PlanSymbolCount = ᙊᙂ : NoteWindowPosX = Sng(zz) : NoteWindowPosY = Sng(aaa) : NoteWindowPosCorner = ᙆᙂ : NoteWindowBorderColor = ᤒ : NoteWindowCaption = ᤍ : NoteWindowBorder = ᤏ
        NoteWindowBorderSize = ᤖ : NoteWindowBackColor = ur : NoteWindowSize = ᤎ
        PTitle = GraphTitle : AxesTForeColor = ColorTranslator.FromOle(AxesTFontColor1) : TForeColor = ColorTranslator.FromOle(TitleFontColor1)
    End Sub

    ''' <summary>What OpenFile read, under the names RedrawPlan and RedrawPlan2 draw from.</summary>
    Private Sub ToRedrawNames()
        nlines = PointNumber : X1ep2 = PointPosX : Y1ep2 = PointPosY : X1ep3 = PointPosZ : Y1ep3 = PointPosT : LineColor1 = PointColor : LineThickness1 = PointSize : LineType1 = PointWindowStyle
        LastAnnot = UsedPoints : Comment5 = PointNames : TextFont5 = WindowName : TextFontSize5 = WindowSize : TextFontBold5 = WindowOutline : TextFontItalic5 = WindowFillSolid : TextFontColor5 = WindowColor : XLength5 = WindowPosX : YLength5 = WindowPosY
        LastSym = PlanSymbolCount : SymbXLength = NoteWindowPosX : SymbYLength = NoteWindowPosY
        GraphTitle = PTitle
    End Sub

    ''' <summary>The opened plan's objects become the map's drawn objects, drawn with the points
    ''' (whose count the tool bar shows again).</summary>
    Private Sub FromRedrawNames()
        uo = LastAnnot : zd = ZG : ᢱ = Comment5 : ᤅ = TextFont5 : ᤆ = TextFontSize5 : ᤇ = TextFontBold5 : ᤈ = TextFontItalic5 : ᤊ = TextFontColor5
        ᣒ = XPoint5 : ᣓ = YPoint5 : ᝰᙂ = Dbl(XLength5) : wz = Dbl(YLength5) : ReDim ᤉ(uo) : ᣥ = Enumerable.Repeat(True, uo + 1).ToArray()
        ᙊᙂ = LastSym : zz = Dbl(SymbXLength) : aaa = Dbl(SymbYLength) : ᙈᙂ = XPoint3 : ᙉᙂ = YPoint3 : ᙆᙂ = NoteWindowPosCorner : ᤒ = NoteWindowBorderColor : ᤍ = NoteWindowCaption
        ᤏ = NoteWindowBorder : ᤖ = NoteWindowBorderSize : ur = NoteWindowBackColor : ᤎ = NoteWindowSize : ReDim ᤑ(ᙊᙂ) : ᣣ = Enumerable.Repeat(True, ᙊᙂ + 1).ToArray()
        ᢰ = nlines : ᣖ = X1ep2 : ᣀ = Y1ep2 : lineEndX = X1ep3 : lineEndY = Y1ep3 : ᣛ = LineColor1 : ᣕ = LineThickness1 : ᣝ = PointDash : ᣞ = LineType1 : ᣚ = PointFillStyle
        ᣍ = Sng(xet) : ᣏ = Sng(yet) : lineEndScreenX = Sng(xdi) : lineEndScreenY = Sng(ydi) : ᣤ = Enumerable.Repeat(True, ᢰ + 1).ToArray()
        ᝮᙂ = 0 : PointsToolStripLabel3.Text = NumOfSym
        TChart1.Refresh()
    End Sub

    ''' <summary>The legend window: each symbol of the map with its colour and rock name.</summary>
    Private Sub SymbolDescriprtionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SymbolDescriprtionsToolStripMenuItem.Click
        SymbLeg1.Show()
        With SymbLeg1.RichTextBoxPrintCtrl1
            .Clear()
            .SelectionFont = New Font("Arial", 12, FontStyle.Bold) : .SelectedText = "Symbol Descriptions" & vbCrLf
            For Each i In Enumerable.Range(0, NumOfSym).GroupBy(Function(k) SortNames(k) & Chr(SymbolCode(k)) & CachedColors(k).ToArgb()).Select(Function(g) g.First())
                .SelectionFont = New Font("DrillSymbol", Math.Max(8, SymbSize1)) : .SelectionColor = CachedColors(i) : .SelectedText = Chr(SymbolCode(i))
                .SelectionFont = New Font("Arial", 10) : .SelectionColor = System.Drawing.Color.Black : .SelectedText = "   " & SortNames(i) & vbCrLf
            Next
        End With
    End Sub

    Private Sub RockClassificationWizardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RockClassificationWizardToolStripMenuItem.Click
        Logplotms.MDIForm1.ToolStripMenuItem14.PerformClick()
    End Sub

End Class

' Lets the user click a text item, a drawn line or a symbol box on the chart to pick it, and press
' Delete to remove it. CheckObject1 tests the click against text items first, then lines, then
' symbols, and stops at the first hit. It stores that item's index in CheckObject and marks the
' kind of hit through DrawLine8.Active, DeletePick1 or DeletePick2. The KeyDown handler reads
' those flags and that index, clears the item's visibility flag, calls CompactObjects and lowers
' Rcnt1, so a click through CheckObject1 must come before Delete can remove anything.
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    Dim stmark1 As String
    Dim s1 As Integer
    ''' <summary>
    ''' Per text item, the half-size in pixels of the square around its anchor that counts as a
    ''' click on it; it also sizes the highlight rectangle.
    ''' </summary>
    Dim lE() As Single
    Dim DeletePick As Boolean
    Dim DeletePick1 As Boolean
    Dim DeletePick2 As Boolean
    ''' <summary>
    ''' One-based index of the last picked item; whether it indexes Vp, Vp2 or lP2 depends on which
    ''' pick state is set.
    ''' </summary>
    Dim CheckObject As Integer
    ''' <summary>
    ''' Line flags, indexed from 1; lines with False are skipped by the hit test.
    ''' </summary>
    Dim Vp2() As Boolean
    ''' <summary>
    ''' Symbol flags, indexed from 1; symbols with False are skipped by the hit test.
    ''' </summary>
    Dim lP2() As Boolean
    ''' <summary>
    ''' Text flags, indexed from 1; texts with False are skipped by the hit test.
    ''' </summary>
    Dim Vp() As Boolean
    ''' <summary>
    ''' Pixel x per text item, the base point when turning the pixel half-size into axis units;
    ''' LinePts1 holds the matching y.
    ''' </summary>
    Dim LinePts() As Single
    Dim LinePts1() As Single
    Dim Ls As Color
    Dim TEXTX() As Single
    Dim TEXTY() As Single
    Dim strtings As Integer
    Dim stringnum4 As Integer
    Dim Rcnt1 As Integer
    Dim DPtsY() As Single
    Dim DPtsX() As Single
    Dim SymbolG() As Steema.TeeChart.Tools.RectangleTool
    Dim DPts1X() As Double
    Dim DPts1Y() As Double
    Dim DPts2() As Double
    Dim DPts2Y() As Double

Sub CheckObject1(ByVal XPix As Object, ByVal YPix As Object) 'determine if line is picked
        ' Any runtime error, such as an index past an array's end, ends the sub quietly and keeps
        ' whatever flags were already set.
        On Error GoTo looexit
        ToPickNames()
        SetVisible1()
        Dim i As Single
        Dim o As Single
        Dim z As Single
        Dim y As Single
        Dim z1 As Single
        Dim y1 As Single

        Dim g As Integer
        ' Removes the highlight from every symbol, so only the symbol hit by this click can show a
        ' border.
        For g = 1 To s1
            SymbolG(g).Shape.Pen.Visible = True
            SymbolG(g).Shape.Pen.Color = System.Drawing.Color.Black
            SymbolG(g).Shape.Pen.Visible = False
            SymbolG(g).Shape.Transparent = True
            DeletePick2 = False
        Next g
        ' A line picked before is no longer picked, whatever this click hits.
        DeletePick1 = False
        Dim aa As Integer

        For aa = 1 To strtings                                'loop to check if lines are there

            If Vp(aa) = True Then                           'if vp is true (line still exists)
                o = lE(aa)
                i = lE(aa)

                ' The hit box is a square of plus or minus lE pixels around the text's screen
                ' position, because o and i both take the value lE.
                If XPix >= Points1.CalcXPosValue(TEXTX(aa)) - o And XPix <= Points1.CalcXPosValue(TEXTX(aa)) + o And YPix >= Points1.CalcYPosValue(TEXTY(aa)) - i And YPix <= Points1.CalcYPosValue(TEXTY(aa)) + i Then
                    DrawLine8.EnableDraw = False
                    DrawLine8.Pen.Color = Ls
                    DrawLine8.Pen.Width = 1
                    DrawLine8.EnableSelect = False
                    DrawLine8.Active = True
                    DrawLine8.Lines.Clear()
                    DrawLine8.Pen.Style = System.Drawing.Drawing2D.DashStyle.Solid
                    Dim LP() As Steema.TeeChart.Tools.DrawLineItem
                    ReDim Preserve LP(1)

                    ' Converts the pixel half-size to axis units. Example: lE is 5, and moving
                    ' from LinePts to LinePts+5 changes the x value by 0.2. Then z is TEXTX-0.2
                    ' and z1 is TEXTX+0.2.
                    z = LinePts(aa) + o
                    z = TEXTX(aa) - (Points1.XScreenToValue(CInt(z)) - Points1.XScreenToValue(CInt(LinePts(aa))))
                    y = LinePts1(aa) + i
                    y = TEXTY(aa) - (Points1.YScreenToValue(CInt(y)) - Points1.YScreenToValue(CInt(LinePts1(aa))))

                    z1 = LinePts(aa) + o
                    z1 = TEXTX(aa) + (Points1.XScreenToValue(CInt(z1)) - Points1.XScreenToValue(CInt(LinePts(aa))))

                    y1 = LinePts1(aa) + i
                    y1 = TEXTY(aa) + (Points1.YScreenToValue(CInt(y1)) - Points1.YScreenToValue(CInt(LinePts1(aa))))

                    LP(0) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine8)
                    LP(0).Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
                    LP(0).StartPos = New Steema.TeeChart.Drawing.PointDouble(z, y)
                    LP(0).EndPos = New Steema.TeeChart.Drawing.PointDouble(z1, y1)
                    CheckObject = aa
                    LP(0).DrawHandles()
                    Exit Sub
                End If

            End If
            ' Runs after each text item that was missed, so the text highlight stays off unless a
            ' text was hit.
            DrawLine8.Active = False
        Next aa

        For bb As Integer = 1 To stringnum4
            If Vp2(bb) = True Then
                ' The four branches accept a click inside the box spanned by the line's two ends,
                ' whatever the order of those ends, for example a line drawn right to left or
                ' bottom to top.
                If XPix >= Points1.CalcXPosValue(DPts1X(bb)) And XPix <= Points1.CalcXPosValue(DPts1Y(bb)) And YPix >= Points1.CalcYPosValue(DPts2(bb)) And YPix <= Points1.CalcYPosValue(DPts2Y(bb)) Then
                    DeletePick1 = True
                    CheckObject = bb
                    Exit Sub
                ElseIf XPix <= Points1.CalcXPosValue(DPts1X(bb)) And XPix >= Points1.CalcXPosValue(DPts1Y(bb)) And YPix >= Points1.CalcYPosValue(DPts2(bb)) And YPix <= Points1.CalcYPosValue(DPts2Y(bb)) Then
                    DeletePick1 = True
                    CheckObject = bb
                    Exit Sub
                ElseIf XPix <= Points1.CalcXPosValue(DPts1X(bb)) And XPix >= Points1.CalcXPosValue(DPts1Y(bb)) And YPix <= Points1.CalcYPosValue(DPts2(bb)) And YPix >= Points1.CalcYPosValue(DPts2Y(bb)) Then
                    CheckObject = bb
                    DeletePick1 = True
                    Exit Sub
                ElseIf XPix >= Points1.CalcXPosValue(DPts1X(bb)) And XPix <= Points1.CalcXPosValue(DPts1Y(bb)) And YPix <= Points1.CalcYPosValue(DPts2(bb)) And YPix >= Points1.CalcYPosValue(DPts2Y(bb)) Then
                    CheckObject = bb
                    DeletePick1 = True
                    Exit Sub
                End If
            End If
            DeletePick1 = False
        Next bb

        For j As Integer = 1 To s1
            o = SymbolG(j).Width
            i = SymbolG(j).Height
            If lP2(j) = True Then
                ' A symbol's box starts at the screen point of DPtsX and DPtsY and extends Width
                ' pixels to the right and Height pixels down.
                If XPix >= Points1.CalcXPosValue(DPtsX(j)) And XPix <= Points1.CalcXPosValue(DPtsX(j)) + o And YPix >= Points1.CalcYPosValue(DPtsY(j)) And YPix <= Points1.CalcYPosValue(DPtsY(j)) + i Then

                    CheckObject = j
                    DeletePick2 = True
                    CheckObject = j
                    SymbolG(j).Shape.Pen.Visible = True
                    SymbolG(j).Shape.Pen.Color = System.Drawing.Color.Black
                    SymbolG(j).Shape.Pen.Visible = True
                    SymbolG(j).Shape.Transparent = False
                    Exit Sub
                End If
            End If
            DeletePick2 = False
        Next

        Exit Sub

looexit:
    End Sub

Sub Delete1()
    Dim AItem As String
        On Error GoTo Exit1

        ' AItem is assigned just above, so only the Symbol branch runs. It hides the symbol at
        ' CheckObject and builds a tag such as "Symbol-3" for index 3.
        AItem = "Symbol"
        Select Case AItem
            Case "Symbol"

                lP2(CheckObject) = False
                stmark1 = "Symbol-" & CheckObject


        End Select
        ' An index outside lP2 jumps to Exit1, and DeletePick is then left as it was.
        DeletePick = True
        Exit Sub
Exit1:
    End Sub

    Private Sub TChart1_KeyDown(sender As Object, e As KeyEventArgs) Handles TChart1.KeyDown
        On Error GoTo looexit
        If DeletePick1 And e.KeyCode = Keys.Delete Then DrawLine1.Selected = DrawLine1.Lines(CheckObject - 1)
        Select Case e.KeyCode

            Case Keys.Delete 'case of  delete key
                If DeletePick1 = True Then
                    DrawLine1.DeleteSelected()
                    Me.UndoDrawToolStripMenuItem.Enabled = False

                    ' Once the flag is cleared, later clicks skip this index.
                    Vp2(CheckObject) = False       ' line is gone and no longer visible
                    Call CompactObjects()
                    ' Rcnt1 drops by one for each item deleted, in each of the three branches.
                    Rcnt1 = Rcnt1 - 1
                    DeletePick1 = False
                End If

                If DeletePick2 = True Then
                    Me.UndoDrawToolStripMenuItem.Enabled = False
                    ' Puts the symbol back in the hidden, transparent state that CheckObject1
                    ' resets symbols to.
                    Me.SymbolG(CheckObject).Shape.Pen.Visible = True
                    Me.SymbolG(CheckObject).Shape.Pen.Color = System.Drawing.Color.Black
                    Me.SymbolG(CheckObject).Shape.Pen.Visible = False
                    Me.SymbolG(CheckObject).Shape.Transparent = True

                    DeletePick2 = False
                    lP2(CheckObject) = False
                    Call CompactObjects()
                    Rcnt1 = Rcnt1 - 1
                    DeletePick2 = False
                End If
                ' DrawLine8 stays active only after a text hit, so here it stands for a picked
                ' text.
                If DrawLine8.Active = True Then

                    DrawLine8.Active = False
                    Me.UndoDrawToolStripMenuItem.Enabled = False
                    Vp(CheckObject) = False
                    Call CompactObjects()
                    Rcnt1 = Rcnt1 - 1
                End If

                Exit Sub
            ' Any key other than Delete does nothing.
            Case Else
                Exit Sub
        End Select


        Exit Sub
looexit:
    End Sub
End Class

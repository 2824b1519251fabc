' Keeps the chart's user-drawn annotation notes, labels and line shapes in parallel 1-based
' arrays, each group with its own count, and keeps them in step with the TeeChart tools that show
' them. CompactObjects removes inactive entries and shrinks the arrays. GetPositions copies
' positions between screen and data coordinates, and the mouse-up handler finishes or discards a
' shape drawn with the mouse. A comma-separated template file can be loaded once and plotted.
' SortData orders the data rows by depth, and CompactObjects wraps its work between ToCompactNames
' and FromCompactNames on both its success and error paths.
Imports System.IO
Imports System.Drawing.Color
Imports FlexCell
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports LogicNP.CryptoLicensing
Imports System.ComponentModel
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every inactive annotation, label and line by shifting later entries down one slot.
    ''' It walks from the highest index to the lowest so a shift never skips an entry still to be
    ''' checked. Example: with three annotations where slot 2 is inactive, slot 3 moves into slot 2,
    ''' the count drops to 2, and the spare tool 3 is disposed.
    ''' </summary>
    Sub CompactObjects()
        On Error GoTo ErrorHandler
        ' Paired with FromCompactNames, which runs on both the normal exit and the error exit.
        ToCompactNames()
        Dim i, j As Integer, I1 As Integer, p As Integer
        p = annotationCount
        I1 = 0
        For i = annotationCount To 1 Step -1
            ' Ends any in-place edit on the tool before its Text is copied below.
            annotationTools(i).EndEdit()
            If Not annotationActive(i) Then
                I1 = I1 + 1
                For j = i To annotationCount - 1
                    annotationFontColor(j) = annotationFontColor(j + 1)
                    annotationFontSize(j) = annotationFontSize(j + 1)
                    annotationFontName(j) = annotationFontName(j + 1)
                    annotationBold(j) = annotationBold(j + 1)
                    annotationItalic(j) = annotationItalic(j + 1)
                    annotationUnderline(j) = annotationUnderline(j + 1)
                    ' Text is taken from the next tool itself, not from annotationText, so the
                    ' text currently on the chart is what moves down.
                    annotationText(j) = annotationTools(j + 1).Text.ToString
                    annotationActive(j) = annotationActive(j + 1)
                    annotationScreenX(j) = annotationScreenX(j + 1)
                    annotationScreenY(j) = annotationScreenY(j + 1)
                    annotationValueX(j) = annotationValueX(j + 1)
                    annotationValueY(j) = annotationValueY(j + 1)
                    ' The tools stay in their slots while only their data moves, so the tool at j
                    ' is restyled and retexted from the shifted values.
                    annotationTools(j).Shape.Font.Color = annotationFontColor(j)
                    annotationTools(j).Shape.Font.Name = annotationFontName(j)
                    annotationTools(j).Shape.Font.Size = annotationFontSize(j)
                    annotationTools(j).Shape.Font.Bold = annotationBold(j)
                    annotationTools(j).Shape.Font.Italic = annotationItalic(j)
                    annotationTools(j).Shape.Font.Underline = annotationUnderline(j)
                    annotationTools(j).Shape.CustomPosition = True
                    annotationTools(j).Text = annotationText(j)
                    annotationTools(j).EndEdit()
                    ' The position is worked out again from the stored data values (Y is the note's
                    ' vertical middle), so a moved note stays on the same depth and value.
                    annotationTools(j).Left = Points1.CalcXPosValue(annotationValueX(j))
                    annotationTools(j).Top = Points1.CalcYPosValue(annotationValueY(j)) - annotationTools(j).Height / 2
                Next j
            End If
        Next i
        ' I1 counted the removed entries.
        annotationCount = annotationCount - I1
        ' Every entry left below the new count is active, since inactive ones were shifted out.
        For i = 1 To annotationCount
            annotationTools(i).Active = True
        Next i
        ' p still holds the count from before compaction. Example: with 5 notes of which 2 were
        ' inactive, tools 4 and 5 are hidden and disposed.
        If p > annotationCount Then
            For i = annotationCount + 1 To p
                annotationTools(i).EndEdit()
                annotationTools(i).Active = False
                annotationTools(i).Dispose()
            Next i
        End If
        p = labelCount
        I1 = 0
        ' Labels have no chart tool handled here, so only their arrays are shifted.
        For i = labelCount To 1 Step -1
            If Not labelActive(i) Then
                I1 = I1 + 1
                For j = i To labelCount - 1
                    labelColor(j) = labelColor(j + 1)
                    labelFontSize(j) = labelFontSize(j + 1)
                    labelFontName(j) = labelFontName(j + 1)
                    labelBold(j) = labelBold(j + 1)
                    labelItalic(j) = labelItalic(j + 1)
                    labelUnderline(j) = labelUnderline(j + 1)
                    labelScreenX(j) = labelScreenX(j + 1)
                    labelScreenY(j) = labelScreenY(j + 1)
                    labelValueX(j) = labelValueX(j + 1)
                    labelValueY(j) = labelValueY(j + 1)
                    labelWidth(j) = labelWidth(j + 1)
                    labelHeight(j) = labelHeight(j + 1)
                    labelActive(j) = labelActive(j + 1)
                Next j
            End If
        Next i
        labelCount = labelCount - I1
        For i = 1 To labelCount
            labelActive(i) = True
        Next i
        ' Slots past the new count are flagged inactive before the ReDim calls below cut them off.
        For i = labelCount + 1 To p
            labelActive(i) = False
        Next i
        p = lineCount
        I1 = 0
        For i = lineCount To 1 Step -1
            If Not lineActive(i) Then
                I1 = I1 + 1
                For j = i To lineCount - 1
                    lineColor(j) = lineColor(j + 1)
                    lineName(j) = lineName(j + 1)
                    lineDashStyle(j) = lineDashStyle(j + 1)
                    lineWidths(j) = lineWidths(j + 1)
                    lineHatchStyle(j) = lineHatchStyle(j + 1)
                    lineStartScreenX(j) = lineStartScreenX(j + 1)
                    lineEndScreenX(j) = lineEndScreenX(j + 1)
                    lineStartScreenY(j) = lineStartScreenY(j + 1)
                    lineEndScreenY(j) = lineEndScreenY(j + 1)
                    lineStartX(j) = lineStartX(j + 1)
                    lineEndX(j) = lineEndX(j + 1)
                    lineStartY(j) = lineStartY(j + 1)
                    lineEndY(j) = lineEndY(j + 1)
                    lineActive(j) = lineActive(j + 1)
                Next j
            End If
        Next i
        lineCount = lineCount - I1
        For i = 1 To lineCount
            lineActive(i) = True
        Next i
        For i = lineCount + 1 To p
            lineActive(i) = False
        Next i
        ' ReDim Preserve to the count keeps slots 0 through count. With a count of 0, only the
        ' unused slot 0 remains.
        ReDim Preserve lineDashStyle(lineCount)
        ReDim Preserve lineName(lineCount)
        ReDim Preserve lineHatchStyle(lineCount)
        ReDim Preserve lineColor(lineCount)
        ReDim Preserve lineWidths(lineCount)
        ReDim Preserve lineDashStyle(lineCount)
        ReDim Preserve lineStartScreenX(lineCount)
        ReDim Preserve lineStartScreenY(lineCount)
        ReDim Preserve lineEndX(lineCount)
        ReDim Preserve lineEndY(lineCount)
        ReDim Preserve lineActive(lineCount)
        ReDim Preserve annotationFontColor(annotationCount)
        ReDim Preserve annotationFontName(annotationCount)
        ReDim Preserve annotationFontSize(annotationCount)
        ReDim Preserve annotationBold(annotationCount)
        ReDim Preserve annotationItalic(annotationCount)
        ReDim Preserve annotationUnderline(annotationCount)
        ReDim Preserve annotationText(annotationCount)
        ReDim Preserve annotationScreenX(annotationCount)
        ReDim Preserve annotationScreenY(annotationCount)
        ReDim Preserve annotationValueX(annotationCount)
        ReDim Preserve annotationValueY(annotationCount)
        ReDim Preserve annotationValueY(annotationCount)
        ReDim Preserve annotationActive(annotationCount)
        ReDim Preserve labelScreenY(labelCount)
        ReDim Preserve labelValueX(labelCount)
        ReDim Preserve labelValueY(labelCount)
        ReDim Preserve labelWidth(labelCount)
        ReDim Preserve labelScreenX(labelCount)
        ReDim Preserve labelFontSize(labelCount)
        ReDim Preserve labelColor(labelCount)
        ReDim Preserve labelFontName(labelCount)
        ReDim Preserve labelUnderline(labelCount)
        ReDim Preserve labelItalic(labelCount)
        ReDim Preserve labelBold(labelCount)
        ReDim Preserve labelActive(labelCount)
        ReDim Preserve labelHeight(labelCount)
        FromCompactNames()
        ' Redraws so the removed objects disappear from the chart.
        TChart1.Refresh()
        Exit Sub
' On an error, the compact names are restored and the chart is not refreshed.
ErrorHandler:
        FromCompactNames()
    End Sub

    ''' <summary>
    ''' Annotation screen positions are read from the tools and turned into data values. Line data
    ''' values are read from DrawLine1 and turned into screen positions. Annotation Y is stored at
    ''' the note's vertical middle, matching the Height / 2 that CompactObjects subtracts when it
    ''' places a note.
    ''' </summary>
    Sub GetPositions()
        On Error GoTo ErrorHandler
        ToCompactNames()
        Dim i As Integer
        For i = 1 To annotationCount
            annotationScreenX(i) = annotationTools(i).Left
            annotationScreenY(i) = annotationTools(i).Top + annotationTools(i).Height / 2
            annotationValueX(i) = Points1.XScreenToValue(annotationScreenX(i))
            annotationValueY(i) = Points1.YScreenToValue(annotationScreenY(i))
        Next i
        ' lineCount is reset to the number of lines DrawLine1 actually holds, and the end arrays
        ' are grown to fit that count.
        lineCount = DrawLine1.Lines.Count
        ReDim Preserve lineEndX(lineCount) : ReDim Preserve lineEndY(lineCount) : ReDim Preserve lineEndScreenX(lineCount) : ReDim Preserve lineEndScreenY(lineCount)
        For i = 1 To lineCount
            ' DrawLine1.Lines is 0-based while the arrays are 1-based, hence i - 1.
            lineStartX(i) = DrawLine1.Lines.Item(i - 1).StartPos.X
            lineStartY(i) = DrawLine1.Lines.Item(i - 1).StartPos.Y
            lineStartScreenX(i) = Points1.CalcXPosValue(lineStartX(i))
            lineStartScreenY(i) = Points1.CalcYPosValue(lineStartY(i))
            lineEndX(i) = DrawLine1.Lines.Item(i - 1).EndPos.X
            lineEndY(i) = DrawLine1.Lines.Item(i - 1).EndPos.Y
            lineEndScreenX(i) = Points1.CalcXPosValue(lineEndX(i))
            lineEndScreenY(i) = Points1.CalcYPosValue(lineEndY(i))
        Next i
        Exit Sub
' Errors end the method silently.
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Shows the data coordinates under the mouse in the two toolbar boxes. Format gives a string
    ''' with at least one and at most four decimals, which becomes a Single and then text again.
    ''' Example: a value of 12.345678 shows as 12.3457, and 5 formats as "5.0" but shows as 5.
    ''' </summary>
    Private Sub MouseMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        On Error GoTo ErrorHandler
        Dim X_, Y_ As Single
        X_ = Format(Points1.XScreenToValue(e.X), "########0.0###")
        Y_ = Format(Points1.YScreenToValue(e.Y), "########0.0###")
        XToolStripTextBox1.Text = X_
        YToolStripTextBox1.Text = Y_
        Exit Sub
ErrorHandler:
    End Sub

    Sub DrawSelection(ByVal Part As Steema.TeeChart.ChartClickedPart)
    End Sub

    ''' <summary>
    ''' A press and release on the same pixel discards the shape being drawn. Otherwise the release
    ''' point is stored as the end of the newest line, in both screen and data coordinates.
    ''' </summary>
    Private Sub TChart1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseUp
        On Error GoTo ErrorHandler
        ' The press and the shape modes as the mouse-down handler kept them; a shape that left no
        ' item on DrawLine1 (a plain click) has its record and undo tag dropped.
        mouseDownX = ᣉ : mouseDownY = ᣊ : lineMode = ul : boxMode = uk : filledBoxMode = ចᙂ : ellipseMode = ᝈᙂ : filledEllipseMode = ងᙂ
        If (ul Or uk Or ចᙂ Or ᝈᙂ Or ងᙂ) And ᢰ > DrawLine1.Lines.Count Then ᢰ = ᢰ - 1 : ᝮᙂ = ᝮᙂ - 1 : TChart1.Draw() : Exit Sub
        ' From here the line arrays are indexed by the counter kept in ᢰ.
        lineCount = ᢰ
        ' Example: down and up both at (120, 80) with a shape mode on drops the last slot of the
        ' start arrays and redraws without recording an end point.
        If mouseDownX = e.X And mouseDownY = e.Y Then
            If lineMode Or boxMode Or filledBoxMode Or ellipseMode Or filledEllipseMode Then
                lineCount = lineCount - 1
                ReDim Preserve textItems(textItemCount)
                ReDim Preserve lineName(lineCount)
                ReDim Preserve lineHatchStyle(lineCount)
                ReDim Preserve lineColor(lineCount)
                ReDim Preserve lineWidths(lineCount)
                ReDim Preserve lineDashStyle(lineCount)
                ReDim Preserve lineStartScreenX(lineCount)
                ReDim Preserve lineStartScreenY(lineCount)
                ReDim Preserve lineStartX(lineCount)
                ReDim Preserve lineStartY(lineCount)
                ReDim Preserve lineActive(lineCount)
                TChart1.Draw()
                Exit Sub
            Else
                TChart1.Draw()
            End If
        End If
        ' Each end array is grown to lineCount before it is written, so the newest shape's slot
        ' exists.
        If lineMode Or boxMode Or filledBoxMode Or ellipseMode Or filledEllipseMode Then
            ReDim Preserve lineEndScreenX(lineCount)
            lineEndScreenX(lineCount) = e.X
            ReDim Preserve lineEndScreenY(lineCount)
            lineEndScreenY(lineCount) = e.Y
            ReDim Preserve lineEndX(lineCount)
            lineEndX(lineCount) = Points1.XScreenToValue(lineEndScreenX(lineCount))
            ReDim Preserve lineEndY(lineCount)
            lineEndY(lineCount) = Points1.YScreenToValue(lineEndScreenY(lineCount))
        End If
        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Builds a square of half-width 3 pixels around the point. Example: (10, 20) gives left 7, top
    ''' 17, right 13, bottom 23.
    ''' </summary>
    Function RectFromPoint1(ByVal X As Integer, ByVal Y As Integer) As Object
        Dim cw As Integer = 3
        Return Utils.FromLTRB(X - cw, Y - cw, X + cw, Y + cw)
    End Function

    Private Sub Points1_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Points1.Click

        ' Any click on the series clears the flag.
        pointClicked = False
    End Sub

    Private Sub Points1_ClickPointer(ByVal sender As Steema.TeeChart.Styles.CustomPoint, ByVal p As Integer, ByVal mouseX As Integer, ByVal mouseY As Integer) Handles Points1.ClickPointer

        ' Hitting a pointer sets the flag and passes the point index and mouse position to
        ' DrawSelection1.
        pointClicked = True
        DrawSelection1(p, mouseX, mouseY)
    End Sub

    Private Sub DrawLine2_Select(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine2.Select
        Dim yi As Integer = 1
    End Sub

    Private Sub Points1_DblClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Points1.DblClick

    End Sub

    ''' <summary>
    ''' Loads a template file with one segment per line, given as start X, start Y, end X, end Y.
    ''' Example: the line "0,100,50,200" gives a segment from (0,100) to (50,200). Once a load
    ''' succeeds, templateOpened is -1 and later loads are refused.
    ''' </summary>
    Private Sub OpenTemplateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTemplateToolStripMenuItem.Click

        On Error GoTo ErrorHandler
        '1. Make sure a template is not already drawn
        If templateOpened = -1 Then
            MsgBox("A template is already opened", MsgBoxStyle.Exclamation, Title:="Cannot Load Template")
            Exit Sub
        End If
        '2. Load template
        Dim fd_ As OpenFileDialog = New OpenFileDialog()
        fd_.Filter = "Template Files (*.dht)|*.dht|All Files (*.*)|*.*"
        Dim ReadTemplate As String
        If fd_.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            ReadTemplate = fd_.FileName
            ' Filter1 is set to 2 just before the Select, so the comma delimiter is the case
            ' taken.
            Filter1 = 2
            Select Case Filter1
                Case 1
                    Delimiter1 = vbTab
                    Skip1 = 0
                Case 2
                    Delimiter1 = ","
                    Skip1 = 0
                Case 3
            End Select
        End If
        Dim Temp As String
        Dim arr1
        Dim fs2 As FileStream
        Dim sr2 As StreamReader
        Dim tempcnt As Integer
        tempcnt = 0
        'Read Data 
        fs2 = New FileStream(ReadTemplate, FileMode.Open)
        sr2 = New StreamReader(fs2)
        ' Every line read grows the four arrays by one slot, leaving slot 0 unused. A line with
        ' fewer than four fields or a field CSng cannot parse raises an error, which goes to the
        ' handler.
        Do While sr2.EndOfStream <> True
            tempcnt = tempcnt + 1
            ReDim Preserve templateStartX(tempcnt)
            ReDim Preserve templateEndX(tempcnt)
            ReDim Preserve templateStartY(tempcnt)
            ReDim Preserve templateEndY(tempcnt)
            Temp = sr2.ReadLine()
            arr1 = Split(Temp, Delimiter1)
            templateStartX(tempcnt) = CSng(arr1(0))
            templateStartY(tempcnt) = CSng(arr1(1))
            templateEndX(tempcnt) = CSng(arr1(2))
            templateEndY(tempcnt) = CSng(arr1(3))
        Loop
        templateCount = tempcnt
        sr2.Close()
        fs2.Close()
        ' PlotTemplate draws the segments from these.
        tempX1 = templateStartX : tempY1 = templateStartY : tempX2 = templateEndX : tempY2 = templateEndY : TempOverCount = templateCount
        PlotTemplate()
        ' Set only after plotting, so a failed read or plot leaves loading open.
        templateOpened = -1
        Exit Sub
ErrorHandler:
        errorMessage = Err.Description
        ' fs2 is still Nothing if the error came before the file opened, for example on a missing
        ' path.
        If fs2 IsNot Nothing Then fs2.Close()
        MsgBox(errorMessage, MsgBoxStyle.Exclamation, Title:="Open File Error")
        Exit Sub
    End Sub

    Private Sub PrintSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ReCreateItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ResetObjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Bubble sort by ascending dataDepth over slots 0 to dataCount - 1. Each matching entry in
    ''' every data array is swapped too, so rows stay together. Equal depths are never swapped, so
    ''' their order is kept. Example: depths 30, 10, 20 become 10, 30, 20 on the first pass and 10,
    ''' 20, 30 on the second.
    ''' </summary>
    Private Sub SortData()
        Dim i, j As Integer
        Dim tempvar As Single
        Dim temp_ As String
        Dim tempcolor As System.Drawing.Color
        Dim SameDepth As Boolean
        For i = 1 To dataCount - 1
            For j = dataCount - 1 To i Step -1
                If dataDepth(j - 1) > dataDepth(j) Then
                    tempvar = dataDepth(j - 1)
                    dataDepth(j - 1) = dataDepth(j)
                    dataDepth(j) = tempvar
                    tempvar = dataValue(j - 1)
                    dataValue(j - 1) = dataValue(j)
                    dataValue(j) = tempvar
                    temp_ = dataName(j - 1)
                    dataName(j - 1) = dataName(j)
                    dataName(j) = temp_
                    tempcolor = dataColor(j - 1)
                    dataColor(j - 1) = dataColor(j)
                    dataColor(j) = tempcolor
                    tempvar = dataWidth(j - 1)
                    dataWidth(j - 1) = dataWidth(j)
                    dataWidth(j) = tempvar
                    tempvar = dataValue2(j - 1)
                    dataValue2(j - 1) = dataValue2(j)
                    dataValue2(j) = tempvar
                    temp_ = dataLabel(j - 1)
                    dataLabel(j - 1) = dataLabel(j)
                    dataLabel(j) = temp_
                    ' SameDepth is True whenever this pass swapped at least once.
                    SameDepth = True
                End If
            Next j
            ' A pass with no swap means the rows are in order, and setting i to dataCount ends the
            ' outer loop early.
            If SameDepth = False Then
                i = dataCount
            Else
                SameDepth = False
            End If
        Next i
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click

        Me.Close()
    End Sub


End Class

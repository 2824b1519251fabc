' Finishes or discards shapes drawn on the chart when the mouse is released, lays the log plot out
' again when its size changes, and loads a comma-separated template of boxes. Most state is in
' form-level arrays that start at index 1 and grow with ReDim Preserve. Dialogs report a cancel by
' setting a flag such as Cancel1 or CancelSelect to -1, and the caller resets it to 0.
' GetPositions reads each note's pixel corner into depth values. ResizeLog1 and ResizePlots1 turn
' those values back into pixels after a TChart1.Draw, so a note keeps its depth only if
' GetPositions has run since it last moved.
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Tools
Imports System.Math
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports FlexCell


Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private Sub TChart1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseUp
        ' The shape pressed down on ends here; a plain click leaves no line on DrawLine1 and its
        ' record is dropped. A pattern box ends at the release depth, or at the typed bottom.
        If (gs Or បᙂ Or ᢨ Or jb Or នᙂ) And gv > 0 And DrawLine1.Lines.Count < gv Then gv = gv - 1 : ឋᙂ = ឋᙂ - 1
        ' DrawLine1.Lines starts at 0 and the records start at 1, so record gv takes the end point
        ' of Lines(gv - 1). For example, with three lines, gv = 3 reads Lines(2). All four arrays
        ' grow together even though only two are written here.
        If (gs Or បᙂ Or ᢨ Or jb Or នᙂ) And gv > 0 Then ReDim Preserve ᣖ(gv), ᣀ(gv), ᣍ(gv), ᣏ(gv) : ᣖ(gv) = DrawLine1.Lines(gv - 1).EndPos.X : ᣀ(gv) = DrawLine1.Lines(gv - 1).EndPos.Y
        If ᢋᙂ And ᡄᙂ > 0 Then
            ' The box's left edge is always column 134 px. Its axis value and its depth are both
            ' kept beside their pixel forms, and the pixel y is worked out from the depth rather
            ' than read from the mouse.
            ReDim Preserve ᣙ(ᡄᙂ), ᣞ(ᡄᙂ), ᣣ(ᡄᙂ), ᣥ(ᡄᙂ)
            ᣙ(ᡄᙂ) = 134 : ᣣ(ᡄᙂ) = Points1.XScreenToValue(134)
            ᣥ(ᡄᙂ) = If(GlobUsePatDepths, GlobBotPatDepth, Points1.YScreenToValue(e.Y)) : ᣞ(ᡄᙂ) = Points1.CalcYPosValue(ᣥ(ᡄᙂ))
            ' Refresh repaints the chart so the new bottom edge shows at once.
            TChart1.Refresh()
        End If

        ' The press and the release fell on the same pixel, so this was a click and not a drag.
        If PressX = e.X And PressY = e.Y Then

            If DrawLine2Pressed = True Or DrawLine3Pressed = True Or DrawLine4Pressed = True Or _
            DrawLine6Pressed = True Or DrawLine7Pressed = True Then

                ' DrawLineLast counts the line records. Lowering it and cutting every parallel
                ' array to the new bound keeps them all the same length. For example, from 5 to 4,
                ' each array's top index becomes 4.
                DrawLineLast = DrawLineLast - 1

                ReDim Preserve LineName1(DrawLineLast)
                ReDim Preserve LineText1(DrawLineLast)
                ReDim Preserve hatchstyle4(DrawLineLast)
                ReDim Preserve forecolor2(DrawLineLast)
                ReDim Preserve LineWidthX(DrawLineLast)
                ReDim Preserve LineStyleX(DrawLineLast)
                ReDim Preserve LineRed(DrawLineLast)
                ReDim Preserve LineGreen(DrawLineLast)
                ReDim Preserve LineBlue(DrawLineLast)
                ReDim Preserve LineAlpha(DrawLineLast)
                ReDim Preserve LineNum1(DrawLineLast)

                ' Returning here skips the start-point conversion below, so no point is stored for
                ' the dropped line.
                TChart1.Draw()
                Exit Sub
            End If

        End If

        If DrawLine2Pressed = True Or DrawLine3Pressed = True Or DrawLine4Pressed = True Or _
        DrawLine6Pressed = True Or DrawLine7Pressed = True Then

            ' The release pixel and its axis values are stored at index DrawLineLast, the record
            ' of the line being drawn now.
            ReDim Preserve DrawXStart(DrawLineLast)
            DrawXStart(DrawLineLast) = e.X 'save starting location
            ReDim Preserve DrawYStart(DrawLineLast)
            DrawYStart(DrawLineLast) = e.Y
            ReDim Preserve DrawXStartV(DrawLineLast)
            DrawXStartV(DrawLineLast) = Points1.XScreenToValue(DrawXStart(DrawLineLast)) 'convert screen coordinates to real coordinate values
            ReDim Preserve DrawYStartV(DrawLineLast)
            DrawYStartV(DrawLineLast) = Points1.YScreenToValue(DrawYStart(DrawLineLast))

        ElseIf DrawLine1Clicked = True Then
            ' A mnemonic record at index K always sits at column 134 px. With pattern depths on,
            ' its depth is the typed bottom and the pixel is computed from it. Otherwise the
            ' release y is the pixel and the depth is computed from that.
            If GlobUsePatDepths = True Then

                ReDim Preserve Mnemonicx(K)
                Mnemonicx(K) = 134
                ReDim Preserve Mnemonic(K)
                Mnemonic(K) = Points1.XScreenToValue(Mnemonicx(K))
                ReDim Preserve Mnemonicy(K)
                Mnemonicy(K) = Points1.CalcYPosValue(GlobBotPatDepth)
                ReDim Preserve MnemonicT(K)
                MnemonicT(K) = GlobBotPatDepth
            Else
                ReDim Preserve Mnemonicx(K)
                Mnemonicx(K) = 134
                ReDim Preserve Mnemonic(K)
                Mnemonic(K) = Points1.XScreenToValue(Mnemonicx(K))
                ReDim Preserve Mnemonicy(K)

                Mnemonicy(K) = e.Y
                ReDim Preserve MnemonicT(K)
                MnemonicT(K) = Points1.YScreenToValue(Mnemonicy(K))
            End If

        End If
        ' Clearing the click flag keeps the next release from adding another mnemonic record.
        DrawLine8.Active = False
        DrawLine1Clicked = False


    End Sub
    ''' <summary>
    ''' Returns a square 6 px wide around the point. For example, (100, 50) gives left 97, top 47,
    ''' right 103, bottom 53. No return type is declared, so callers receive an Object.
    ''' </summary>
    Public Function RectFromPoint1(ByVal X As Integer, ByVal Y As Integer)

        Const TOLERANCE As Integer = 3

        RectFromPoint1 = Steema.TeeChart.Utils.FromLTRB(X - TOLERANCE, Y - TOLERANCE,
                                      X + TOLERANCE, Y + TOLERANCE)

    End Function
    Private Sub DrawLine2_Select(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine2.Select
        Dim J As Integer
        J = 1
    End Sub
    Private Sub OpenTemplateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTemplateToolStripMenuItem.Click
        On Error GoTo BadFile1

        ' FileOpenFlag is set to -1 after a successful load, and any later load is refused.
        If FileOpenFlag = -1 Then
            MsgBox("A template is already opened", MsgBoxStyle.Exclamation, "Cannot Load Template")
            Exit Sub
        End If

        Dim openFileDialogTemplate As New OpenFileDialog()
        openFileDialogTemplate.Filter = "Template Files (*.dht)|*.dht|All Files (*.*)|*.*"

        Dim FileTemplateName As String
        If (openFileDialogTemplate.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            FileTemplateName = openFileDialogTemplate.FileName

            ' Filter1 is fixed at 2, so the Select always picks a comma delimiter with no skipped
            ' lines.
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
        Else
            Exit Sub
        End If

        Dim flow As FileStream
        Dim s As StreamReader
        Dim Dimcount As Integer = 0
        Dim MInput As String

        flow = New FileStream(FileTemplateName, FileMode.Open)
        s = New StreamReader(flow)
        Dim V
        ' Each line of the file is one box, read as X, width, Y, height. For example,
        ' "10,200,30,50" gives X 10, width 200, Y 30, height 50. Index 0 of the arrays stays
        ' unused. A line with fewer than four fields raises an error that jumps to BadFile1.
        Do While Not s.EndOfStream
            Dimcount = Dimcount + 1
            ReDim Preserve TemplateX1(Dimcount)
            ReDim Preserve TemplateY1(Dimcount)
            ReDim Preserve TemplateWidth1(Dimcount)
            ReDim Preserve TemplateHeight1(Dimcount)
            MInput = s.ReadLine()
            V = Split(MInput, Delimiter1)
            TemplateX1(Dimcount) = V(0)
            TemplateWidth1(Dimcount) = V(1)
            TemplateY1(Dimcount) = V(2)
            TemplateHeight1(Dimcount) = V(3)
        Loop
        ' An empty file gives zero boxes, and the two calls below still run.
        NumOfTemplateBoxes1 = Dimcount
        s.Close()
        flow.Close()
        ' TemplateBoxes and PlotTemplate run only after the box count is set and the file is
        ' closed.
        TemplateBoxes()

        PlotTemplate()

        FileOpenFlag = -1  'template file opened

        Exit Sub

' s and flow stay Nothing if the failure happened before they were opened, hence the checks.
' FileOpenFlag is not set on this path, so the user can try another file.
BadFile1:
        CantOpenFileString1 = Err.Description
        If s IsNot Nothing Then s.Close()
        If flow IsNot Nothing Then flow.Close()
        MsgBox(CantOpenFileString1, MsgBoxStyle.Exclamation, "Open File Error")
    End Sub
    ''' <summary>
    ''' Bubble-sorts indices 0 to TotReadings - 1 into ascending LineRedX. The six other arrays are
    ''' swapped in step, so each index still holds one record.
    ''' </summary>
    Private Sub SortLineRedX()

        Dim Temp As Single
        Dim Temp1 As String
        Dim ctemp As Color
        Dim i As Integer
        Dim j As Integer
        Dim swapyesno As Boolean

        For i = 1 To TotReadings - 1  'Sort
            ' Each pass moves the smallest remaining value down to index i - 1. For example,
            ' {3,1,2} becomes {1,3,2} on pass 1 and {1,2,3} on pass 2.
            For j = TotReadings - 1 To i Step -1
                If LineRedX(j - 1) > LineRedX(j) Then

                    'swap bed
                    Temp = LineRedX(j - 1)
                    LineRedX(j - 1) = LineRedX(j)
                    LineRedX(j) = Temp

                    'swap bed2
                    Temp = LineRedX2(j - 1)
                    LineRedX2(j - 1) = LineRedX2(j)
                    LineRedX2(j) = Temp

                    'swap bed
                    Temp1 = LineName2(j - 1)
                    LineName2(j - 1) = LineName2(j)
                    LineName2(j) = Temp1

                    'swap backcolor
                    ctemp = backcolor4(j - 1)
                    backcolor4(j - 1) = backcolor4(j)
                    backcolor4(j) = ctemp

                    'swap ncptemp
                    Temp = LineWidthX2(j - 1)
                    LineWidthX2(j - 1) = LineWidthX2(j)
                    LineWidthX2(j) = Temp

                    Temp = LineRedY2(j - 1)
                    LineRedY2(j - 1) = LineRedY2(j)
                    LineRedY2(j) = Temp

                    Temp1 = LineText2(j - 1)
                    LineText2(j - 1) = LineText2(j)
                    LineText2(j) = Temp1

                    swapyesno = True
                End If
            Next
            ' If a pass made no swap, setting i to TotReadings ends the outer loop at its next
            ' step.
            If swapyesno = False Then
                i = TotReadings
            Else
                swapyesno = False
            End If
        Next i
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub DrawLine1_NewLine1(ByVal sender As Steema.TeeChart.Tools.DrawLine)
    End Sub
    Private Sub DrawLine1_Select1(ByVal sender As Steema.TeeChart.Tools.DrawLine)
    End Sub
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        ' Any error in the dialog or the resize ends the handler silently.
        On Error GoTo DrawingResizeError1

        ResizePlot1.ShowDialog()

        ' The dialog sets Cancel1 to -1 on cancel. It is reset here so the next dialog starts
        ' clear.
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        ' The chart takes the shape of the plot size the dialog set: height over width.
        IncludeWidth = YPlotSize / XplotSize
        ' With a plot 8 wide and 10 high, IncludeWidth is 1.25. ResizePlots1 then makes the chart
        ' 1000 / 1.25 = 800 px wide for a client height of 1000.
        ResizePlots1()

        Exit Sub
DrawingResizeError1:


    End Sub
    Public Sub ResizeLog1()

        Dim IntX As Integer
        Dim IntY As Integer
        Dim P As Point

        On Error GoTo L9

        ' A header strip makes the plot intercalated: 100 px taller, the log axis from 245 px.
        IntercalateFlag = Header2Plot1
        ' The width is fixed at 800 px. GetLogHeight runs before TChart1Height is read just below.
        TChart1.Width = 800
        GetLogHeight()


        TChart1.Dock = DockStyle.None
        If IntercalateFlag = False Then
            TChart1.Height = TChart1Height
        Else
            TChart1.Height = (TChart1Height + 100)
        End If
        ' The chart is centred across the form and sits 30 px below the tool and menu strips.
        P.X = ((Me.Width / 2) - (TChart1.Width / 2))
        P.Y = ToolStrip1.Height + MenuStrip1.Height + 30
        TChart1.Location = P

        If IntercalateFlag = False Then
            ' For TChart1Height 1000, the plain layout runs the depth axis from 50 to 950 px on a
            ' 1000 px chart. The header layout runs it from 245 to 1000 px on an 1100 px chart.
            Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
            Points1.Chart.Axes.Left.StartPosition = 50
            Points1.Chart.Axes.Left.EndPosition = TChart1Height - 50

            Points1.Chart.Axes.Top.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Percent
            Points1.Chart.Axes.Top.StartPosition = 0
            Points1.Chart.Axes.Top.EndPosition = 100

        Else
            Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
            Points1.Chart.Axes.Left.StartPosition = 245
            Points1.Chart.Axes.Left.EndPosition = TChart1Height

            Points1.Chart.Axes.Top.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Percent
            Points1.Chart.Axes.Top.StartPosition = 0
            Points1.Chart.Axes.Top.EndPosition = 100
        End If
        TChart1.Walls.Visible = False
        ' Zero panel margins leave the axis positions above as the only offsets from the chart's
        ' edges.
        Points1.Chart.Panel.MarginLeft = 0
        Points1.Chart.Panel.MarginRight = 0
        Points1.Chart.Panel.MarginTop = 0
        Points1.Chart.Panel.MarginBottom = 0

        ' The notes' records, as GetPositions names them, put each note back at its depth.
        Total_T_Annotations = gu : Annotations1 = [me] : LineRedX1 = ឍᙂ : LineRedY1 = ណᙂ
        If Total_T_Annotations > 0 Then
            Dim X1 As Single
            Dim Y1 As Single
            For i = 1 To Total_T_Annotations
                ' The chart is drawn before each conversion so the axis scales match the new size.
                ' Pixel units make Left and Top below plain pixels.
                TChart1.Draw()
                Annotations1(i).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                Annotations1(i).EndEdit()
                Y1 = LineRedY1(i)
                X1 = LineRedX1(i)
                ' The stored value pair goes to ConvXtoPix2 and ConvYtoPix2, and IntX and IntY are
                ' then used as the note's pixel corner.
                ConvXtoPix2(X1, Y1, IntX)
                Annotations1(i).Left = IntX
                ConvYtoPix2(X1, Y1, IntY)
                Annotations1(i).Top = IntY
            Next
        End If
        RePosSubCharts()

        PlotTitle()
        TChart1.Draw()
        Exit Sub

L9:
        ' An error anywhere leaves the layout as far as it got, with no message.
        Exit Sub
    End Sub
    ''' <summary>Lays the log out on a new chart size: PaperSize when given, else the window's
    ''' height in the plot shape IncludeWidth.</summary>
    Public Sub ResizePlots1(Optional PaperSize As Size = Nothing)

        Dim IntX As Integer
        Dim IntY As Integer
        Dim P As Point

        On Error GoTo bye7

        ' Docking is turned off so the size set below holds.
        TChart1.Dock = DockStyle.None
        ' The default Nothing gives an empty Size, which selects the window-based size. The height
        ' is 90% of the client area below the strips. The width comes from the full client height
        ' divided by IncludeWidth.
        If PaperSize.IsEmpty Then
            TChart1.Height = ((Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height) * 0.9)
            TChart1.Width = (Me.ClientSize.Height / IncludeWidth)
        Else
            TChart1.Size = PaperSize
        End If
        ' The depth axis spans the new height as ResizeLog1 lays it out.
        Points1.Chart.Axes.Left.EndPosition = TChart1.Height - If(IntercalateFlag, 100, 50)
        ' A chart wider than the window starts at its left edge, and the window scrolls to the rest.
        P.X = Math.Max(0, ((Me.Width / 2) - (TChart1.Width / 2)))
        P.Y = ToolStrip1.Height + MenuStrip1.Height
        TChart1.Location = P
        ' AutoScroll lets the form scroll to any part of the chart that lies outside the window.
        AutoScroll = True

        ' The notes go back to their depths, as in ResizeLog1.
        Total_T_Annotations = gu : Annotations1 = [me] : LineRedX1 = ឍᙂ : LineRedY1 = ណᙂ
        If Total_T_Annotations > 0 Then
            Dim X1 As Single
            Dim Y1 As Single
            ' Unlike ResizeLog1, the notes are moved here without an EndEdit call.
            For i = 1 To Total_T_Annotations
                TChart1.Draw()
                Annotations1(i).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                Y1 = LineRedY1(i)
                X1 = LineRedX1(i)
                ConvXtoPix2(X1, Y1, IntX)
                Annotations1(i).Left = IntX
                ConvYtoPix2(X1, Y1, IntY)
                Annotations1(i).Top = IntY
            Next
        End If
        RePosSubCharts()

        PlotTitle()

' The success path also falls through to this label, so both paths end here.
bye7:
        Exit Sub

    End Sub
    Private Sub RectangleTool1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RectangleTool1.KeyDown
    End Sub
    Private Sub Annotation1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Annotation1.Click
        ' Only the right button opens the text editor. The other buttons do nothing.
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Exit Sub
            Case Windows.Forms.MouseButtons.Right

                TChart1.Chart.ToolTip.Text = "Edit Text"
                ' Basic formatting
                TChart1.Chart.ToolTip.ForeColor = System.Drawing.Color.Black
                TChart1.Chart.ToolTip.Show()
                EditTextBox1()

            Case Windows.Forms.MouseButtons.Middle
                Exit Sub
            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub Annotation1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Annotation1.KeyDown
    End Sub
    Public Sub EditTextBox1()
        ' The texts' records under the names edited below; the text is the one under the pointer.
        Annotations1 = [me] : UnDoTextFlag = gz : UnDoFrontColor = ᤚ : UnDoFont = ᤕ : UnDoFontSize = ᤖ : UnDoFontBold = ᤗ : UnDoFontItalic = ᤀ : UnDoLineRedX = hb : UnDoLineText1 = gw
        TChart1.Chart.ToolTip.ForeColor = System.Drawing.Color.Black
        ' CheckObject1 is called with ᣆ and ᣇ. Nothing is edited unless ᣯ is set after the call,
        ' and ᣰ gives the index of the text.
        CheckObject1(ᣆ, ᣇ)
        If Not ᣯ Then Exit Sub
        CurrentTextNum2 = ᣰ

        ' The current text goes to the dialog through GlobTextLabel. The dialog hands the edited
        ' text and font back in the Glob values and sets CancelSelect to -1 on cancel.
        GlobTextLabel = Annotations1(CurrentTextNum2).Text
        TypeTextBox1.ShowDialog()

        If CancelSelect = -1 Then
            CancelSelect = 0
        Else
            font8 = GlobNewTextFont
            fontsize8 = GlobNewTextSize
            fontbold8 = GlobNewTextBold
            fontitalic8 = GlobNewTextItalic
            fontunderline8 = GlobNewTextUnderline
            FrontColor4 = GlobFontColor

            ' UnDoStatus runs before the font changes are applied.
            UnDoStatus()

            FlagX = False
            FlagY = False
            Annotations1(CurrentTextNum2).Shape.Font.Color = FrontColor4
            Annotations1(CurrentTextNum2).Shape.Font.Name = font8
            Annotations1(CurrentTextNum2).Shape.Font.Size = fontsize8
            Annotations1(CurrentTextNum2).Shape.Font.Bold = fontbold8
            Annotations1(CurrentTextNum2).Shape.Font.Italic = fontitalic8
            Annotations1(CurrentTextNum2).Shape.Font.Underline = fontunderline8

            ' EndEdit is called after the font changes and before the text is replaced.
            Annotations1(CurrentTextNum2).EndEdit()

            ' The records at the same index keep the new settings. The underline setting goes into
            ' UnDoLineRedX, and the text is set from the stored record.
            UnDoTextFlag(CurrentTextNum2) = True
            UnDoFrontColor(CurrentTextNum2) = FrontColor4
            UnDoFont(CurrentTextNum2) = font8
            UnDoFontSize(CurrentTextNum2) = fontsize8
            UnDoFontBold(CurrentTextNum2) = fontbold8
            UnDoFontItalic(CurrentTextNum2) = fontitalic8
            UnDoLineRedX(CurrentTextNum2) = fontunderline8
            UnDoLineText1(CurrentTextNum2) = GlobTextLabel
            Annotations1(CurrentTextNum2).Text = UnDoLineText1(CurrentTextNum2)

        End If
        ' The text picked for the edit is shown plain again.
        Annotations1(CurrentTextNum2).Shape.Pen.Visible = False : Annotations1(CurrentTextNum2).Shape.Transparent = True

    End Sub
    Private Sub TChart1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TChart1.Paint
    End Sub
    Private Sub TChart1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.Resize
    End Sub
    Private Sub TChart1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.SizeChanged
    End Sub
    Private Sub DrawLine7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click

        ' The dialog starts from the current width and pattern. Only the width and style are
        ' copied back on OK, and then the box is drawn.
        LineWidth1 = LineWidthY
        FillPat1 = HatchPattern1

        boxoptions1.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
            LineWidthY = LineWidth1
            LineStyleY = LineStyle1
            FilledBoxDraw1()
        End If
    End Sub
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click

        ' Same flow as the box button, ending in an ellipse.
        FillPat1 = HatchPattern1
        LineWidth1 = LineWidthY

        boxoptions1.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
            LineWidthY = LineWidth1
            LineStyleY = LineStyle1
            FilledEllipseDraw1()
        End If
    End Sub
    ''' <summary>
    ''' Bubble-sorts indices 1 to MaxYS into ascending FillValue3. Nine other fill arrays move in
    ''' step, so each index stays one fill record.
    ''' </summary>
    Public Sub SortY()

        Dim Temp1 As String
        Dim i As Integer
        Dim j As Integer
        Dim swapyesno As Short

        For i = 2 To MaxYS  'Sort
            For j = MaxYS To i Step -1
                If FillValue3(j - 1) > FillValue3(j) Then

                    ' Every swapped value passes through the String Temp1, whatever the array's
                    ' type.
                    Temp1 = FillValue1(j - 1)
                    FillValue1(j - 1) = FillValue1(j)
                    FillValue1(j) = Temp1

                    Temp1 = FillValue3(j - 1)
                    FillValue3(j - 1) = FillValue3(j)
                    FillValue3(j) = Temp1

                    Temp1 = FillValue5(j - 1)
                    FillValue5(j - 1) = FillValue5(j)
                    FillValue5(j) = Temp1

                    Temp1 = FillValue4(j - 1)
                    FillValue4(j - 1) = FillValue4(j)
                    FillValue4(j) = Temp1

                    Temp1 = FillColor1(j - 1)
                    FillColor1(j - 1) = FillColor1(j)
                    FillColor1(j) = Temp1

                    Temp1 = FillColor2(j - 1)
                    FillColor2(j - 1) = FillColor2(j)
                    FillColor2(j) = Temp1

                    Temp1 = FillColor3(j - 1)
                    FillColor3(j - 1) = FillColor3(j)
                    FillColor3(j) = Temp1

                    Temp1 = RectFillStyle(j - 1)
                    RectFillStyle(j - 1) = RectFillStyle(j)
                    RectFillStyle(j) = Temp1

                    Temp1 = PatternBrush1(j - 1)
                    PatternBrush1(j - 1) = PatternBrush1(j)
                    PatternBrush1(j) = Temp1

                    Temp1 = FillIndex1(j - 1)
                    FillIndex1(j - 1) = FillIndex1(j)
                    FillIndex1(j) = Temp1

                    swapyesno = 1
                End If
            Next
            ' A pass with no swap ends the sort early by setting i to MaxYS.
            If swapyesno = 0 Then
                i = MaxYS
            Else
                swapyesno = 0
            End If
        Next i

    End Sub
    Private Sub DipCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DipCalculatorToolStripMenuItem.Click

        ' The calculator opens as a modeless window beside the log.
        AppDipCalc1.Show()

    End Sub
    Private Sub TrueVerticalDepthCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueVerticalDepthCalculatorToolStripMenuItem.Click
        TrueDepth1.Show()
    End Sub

    ''' <summary>
    ''' On OK only RectLineWidth takes the dialog's width before InitXY runs.
    ''' </summary>
    Private Sub RectLineWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        boxoptions1.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
            RectLineWidth = LineWidth1
            InitXY()
        End If
    End Sub
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click

        ' Same flow as ToolStripButton12.
        LineWidth1 = LineWidthY
        FillPat1 = HatchPattern1

        boxoptions1.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
            LineWidthY = LineWidth1
            LineStyleY = LineStyle1
            FilledBoxDraw1()
        End If
    End Sub
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click

        ' Same flow as ToolStripButton13.
        FillPat1 = HatchPattern1
        LineWidth1 = LineWidthY

        boxoptions1.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        Else
            LineWidthY = LineWidth1
            LineStyleY = LineStyle1
            FilledEllipseDraw1()
        End If
    End Sub

    Private Sub DrawLine1_NewLine(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine1.NewLine
    End Sub

    Private Sub DrawLine1_Select(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine1.Select
    End Sub

    Private Sub DrawLine1_Selecting(ByVal sender As Steema.TeeChart.Tools.DrawLine, ByVal e As Steema.TeeChart.Tools.DrawLineItem, ByRef allow As Boolean) Handles DrawLine1.Selecting
    End Sub
    Public Sub GetPositions()

        On Error GoTo L00
        ' The texts' and lines' records take the places they were dragged to on the chart.
        Total_T_Annotations = gu : Annotations1 = [me] : TextLeft1 = ᣑ : LineRedY = ᣒ : LineRedX1 = ឍᙂ : LineRedY1 = ណᙂ
        LineBlue = ᣕ : LineAlpha = ᣗ : LineRed = ᣘ : LineGreen = ᣎ : DrawXStartV = ᣖ : DrawYStartV = ᣀ : DrawXStart = ᣍ : DrawYStart = ᣏ

        Dim j As Integer
        Dim i As Short

        For j = 1 To Total_T_Annotations
            TextLeft1(j) = Annotations1(j).Left
            LineRedY(j) = Annotations1(j).Top
            LineRedX1(j) = Points1.XScreenToValue(TextLeft1(j))
            LineRedY1(j) = Points1.YScreenToValue(LineRedY(j))
        Next

        ' The template texts are 1-based, with ThisManyFills1 + Boxes_Plot1 of them. Their current
        ' text is copied into LineText4.
        For i = 1 To (ThisManyFills1 + Boxes_Plot1)
            LineText4(i) = TemplateAnnotationsX3(i).Text
        Next i

        ' DrawLineLast takes the number of lines now on DrawLine1. These arrays are not resized
        ' here, so each must already reach that index, or the error handler ends the method.
        DrawLineLast = DrawLine1.Lines.Count
        For j = 1 To DrawLineLast
            ' Each start and end position is kept both as read and as converted by CalcXPosValue
            ' and CalcYPosValue. Line j of the records is Lines item j - 1.
            LineBlue(j) = DrawLine1.Lines.Item(j - 1).StartPos.X
            LineAlpha(j) = DrawLine1.Lines.Item(j - 1).StartPos.Y
            LineRed(j) = Points1.CalcXPosValue(LineBlue(j))
            LineGreen(j) = Points1.CalcYPosValue(LineAlpha(j))

            DrawXStartV(j) = DrawLine1.Lines.Item(j - 1).EndPos.X
            DrawYStartV(j) = DrawLine1.Lines.Item(j - 1).EndPos.Y

            DrawXStart(j) = Points1.CalcXPosValue(DrawXStartV(j))
            DrawYStart(j) = Points1.CalcYPosValue(DrawYStartV(j))
        Next

' An error ends the method silently, and any records written before it stay updated.
L00:
        Exit Sub

    End Sub

End Class

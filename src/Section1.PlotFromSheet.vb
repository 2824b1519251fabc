' Lays out a TeeChart log plot on the form and fills it from spreadsheet rows. GetPlotType drives
' the sequence: it sets up the axes, draws the log, picks a header by name, and applies templates
' and title. Only then, when plotting from the sheet, does it call Plotlogfromspread. That routine
' runs GetFillPattern to turn each row's pattern number into a hatch style. It then builds a
' pattern box from each row's depth to the next, and a text annotation for rows inside the VName2
' to VName1 window, storing both in form-level arrays grown in step. InitVariables resets the
' tools, fonts, menu checks and drawing defaults these steps start from.
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports System.Drawing.Drawing2D
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the chart to a fixed 800 px width and a page height of LenPerPage, adding 225 px when
    ''' ActivePage is set. It then centres the chart horizontally under the two strips, so a 1000 px
    ''' form gives X = 500 - 400 = 100. Any error jumps to the label at the end, and the sub returns
    ''' quietly with whatever was already applied.
    ''' </summary>
    Public Sub Size_ChangedBU()
        Dim Position As Point
        On Error GoTo Err_Renamed
        TChart1.Width = 800
        Call GetLogHeight()
        ' Docking is cleared so the explicit Height and Location take effect; a docked control has
        ' its bounds set by its parent.
        TChart1.Dock = DockStyle.None
        If ActivePage = False Then
            TChart1.Height = LenPerPage
        Else
            TChart1.Height = LenPerPage + 225
        End If
        Position.X = (Me.Width / 2) - (TChart1.Width / 2)
        ' The chart's top edge sits just below the menu strip and tool strip combined.
        Position.Y = ToolStrip1.Height + MenuStrip1.Height
        TChart1.Location = Position
        Exit Sub
Err_Renamed:
    End Sub

    ''' <summary>
    ''' Resets the chart tools, drawing state, fonts and menu checks before a new plot. Each tool
    ''' array gets a placeholder created on TChart1 and left inactive, so later code can grow it
    ''' from the next index with ReDim Preserve. Rectangle gets 30 inactive tools in slots 1 to 30.
    ''' An error anywhere jumps to the end, leaving every later assignment undone.
    ''' </summary>
    Public Sub InitVariables()
        Dim F As FontStyle
        Dim k As FontStyle
        Dim r As FontStyle
        Dim s As FontStyle
        Dim c As FontStyle
        Dim I As Integer

        On Error GoTo Err_Renamed

        ReDim Annotations(0)
        Annotations(0) = New RectangleTool(TChart1.Chart)
        Annotations(0).Active = False

        Annotation1.Active = False
        ReDim Rectangle1(1)
        Rectangle1(1) = New RectangleTool(TChart1.Chart)
        Rectangle1(1).Active = False
        FirstAnnot = False

        Call InitAnnotCallout()

        ReDim DrawTool(0)
        DrawTool(0) = New RectangleTool(TChart1.Chart)
        DrawTool(0).Active = False
        DChartToolStripMenuItem.Checked = False

        ReDim Rectangle(30)
        For I = 1 To 30
            Rectangle(I) = New RectangleTool(TChart1.Chart)
            Rectangle(I).Active = False
        Next I

        Call InitSelPatterns()

        Call InitFieldPatterns()

        SubChartTool1.Active = False
        SubChartTool2.Active = False
        SubChartTool3.Active = False
        SubChartTool4.Active = False
        SubChartTool5.Active = False
        SubChartTool6.Active = False

        ' NoLabels = 0 shows each point's label as a small Arial mark; any other value hides the
        ' marks.
        If NoLabels = 0 Then
            Points1.Marks.AutoSize = True
            Points1.Marks.Font.Name = "Arial"
            Points1.Marks.Font.Size = 6
            Points1.Marks.Visible = True
            Points1.Marks.Style = MarksStyles.Label
        Else
            Points1.Marks.Visible = False
        End If

        TChart1.Chart.Header.Text = ""

        ReDim FirstTimeLines(1)
        ReDim DrawingLines(1)
        ReDim FirstTime(1)

        FirstTimeLines(1) = False
        DrawingLines(1) = False
        FirstTime(1) = False

        DrawLine1.Active = False
        DrawLine2.Active = False
        DrawLine3.Active = False
        DrawLine4.Active = False
        DrawLine5.Active = False
        DrawLine6.Active = False
        DrawLine7.Active = False
        DrawLine8.Active = False
        DrawLine8.Active = False

        DrawLine9.Active = False
        DrawLine9.Style = DrawLineStyle.Rectangle

        ReDim DrawLine(0)
        DrawLine(0) = New DrawLine(TChart1.Chart)
        DrawLine(0).Active = False

        MaxPoints = ArrayCount3
        TempPrinted = DisplayLabels1
        LoadFromFile = False
        LineThrough = Fieldlines1
        ' FromOle turns the stored OLE colour integer into a Color.
        DrawColor = ColorTranslator.FromOle(DefaultColor)
        UseDefColor = True
        CancelPat = UseDefColor
        PaintMode = Drawing2D.HatchStyle.Horizontal
        PatDash = DashStyle.Solid
        LineThickness = 1
        HeadColor = ColorTranslator.FromOle(FontColor1)
        FieldColor = System.Drawing.Color.Black
        ShowBorder = False
        LineSize = SymbSize1
        SymbFill = SymbolSolid
        SymbType = LinePlot
        BordSize = 1
        SymolSize = SymbSize1
        SymbBoxSize = 100
        UseDefColor = True
        FieldFill = 0
        SampleFill = 0
        Plottingsymbols = False
        LocatorLine = False
        ContLabel = False
        XplotSize = 100
        YPlotSize = 100
        ChartMinX1 = MinXT1
        ChartMaxX1 = MaxXT1
        ChartMinY1 = MinYT1
        ChartMaxY1 = MaxYT1
        SymbolFont2 = {"MinPlotting2"}
        XYStyle = True
        DigitalStyle = 2

        AxesTFontSize1 = 8
        AxesFontSize1 = 8

        AxesTFontBold1 = False
        AxesFontBold1 = False

        ' Each style starts Regular and ORs in one flag per set option, so bold plus italic gives
        ' Bold Or Italic. Both bold settings are set False just above, so here only italic,
        ' underline and strikeout can change F and k.
        F = FontStyle.Regular

        If AxesTFontBold1 = True Then F = F Or FontStyle.Bold

        If AxesTFontItalic1 = True Then F = F Or FontStyle.Italic

        If AxesTFontUnderline1 = True Then F = F Or FontStyle.Underline

        If AxesTFontStrikeOut1 = True Then F = F Or FontStyle.Strikeout

        ' Fonts are made in pixel units, so the sizes are pixel heights rather than points.
        TTitleFont = New Font(AxesTFont1, AxesTFontSize1, F, GraphicsUnit.Pixel)
        TTitleFontColor = ColorTranslator.FromOle(AxesTFontColor1)

        k = FontStyle.Regular

        If AxesFontBold1 = True Then k = k Or FontStyle.Bold
        If AxesFontItalic1 = True Then k = k Or FontStyle.Italic
        If AxesFontUnderline1 = True Then k = k Or FontStyle.Underline
        If AxesFontStrikeOut1 = True Then k = k Or FontStyle.Strikeout

        TTitleFont2 = New Font(AxesFont1, AxesFontSize1, k, GraphicsUnit.Pixel)
        TTitleFontColor2 = ColorTranslator.FromOle(AxesFontColor1)

        TTitleFont5 = TitleFont1
        TTitleFont6 = TitleFontSize1
        r = FontStyle.Regular

        If TitleFontBold1 = True Then r = r Or FontStyle.Bold
        If TitleFontItalic1 = True Then r = r Or FontStyle.Italic
        If TitleFontUnderline1 = True Then r = r Or FontStyle.Underline
        If TitleFontStrikeOut1 = True Then r = r Or FontStyle.Strikeout

        TTitleFont8 = ColorTranslator.FromOle(TitleFontColor1)
        SymbolFontStyle = New Font("Symbol", 8, r, GraphicsUnit.Pixel)
        c = FontStyle.Regular
        NewSymbolFont = New Font("Arial", 12, c, GraphicsUnit.Pixel)
        ' OLE colour 0 is black.
        NewSymbolColor = ColorTranslator.FromOle(0)
        s = FontStyle.Regular
        GlobSymbolFont = New Font("Small Fonts", 6, c, GraphicsUnit.Pixel)

        HeadFont = "Arial"
        HeadFontSize = 10
        HeadFontBold = False
        HeadFontItalic = False

        Titel(1) = AxesTitle(1)
        Titel(2) = AxesTitle(2)
        Titel(3) = AxesTitle(3)
        Titel(4) = AxesTitle(4)
        TTitleFont3 = Title11

        UndoDrawToolStripMenuItem.Enabled = False

        GlobPatSize = 12
        GlobPatType = 108

        GlobPatFont = "WingDings"
        SelSymbol = "33"

        GlobPatWDCress = 0
        oops = False
        Counter = 1
        Cancel1 = 0
        ' The axes' ticks, which InitXY draws, as the map's: 7 px long, 1 px wide, black.
        TickLength1 = 7 : TickSize1 = 1 : TickColor1 = System.Drawing.Color.Black
        ' Total is the row count that GetFillPattern and Plotlogfromspread walk.
        Total = Num
        ᢛ = Total

        ' Border sizes outside 1 to 5 fall back to 3; for example 7 becomes 3, and
        ' ToolStripMenuItem7 is checked below.
        If BordSize1 < 1 Or BordSize1 > 5 Then

            BordSize1 = 3

        End If

        ' Items 5 to 9 stand for border sizes 1 to 5. All are cleared first so only the one
        ' matching BordSize1 ends up checked.
        ToolStripMenuItem5.Checked = False
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = False
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False

        If BordSize1 = 1 Then ToolStripMenuItem5.Checked = True
        If BordSize1 = 2 Then ToolStripMenuItem6.Checked = True
        If BordSize1 = 3 Then ToolStripMenuItem7.Checked = True
        If BordSize1 = 4 Then ToolStripMenuItem8.Checked = True
        If BordSize1 = 5 Then ToolStripMenuItem9.Checked = True


        Exit Sub

Err_Renamed:

    End Sub

    ''' <summary>
    ''' Sets lhs and RHS to 9.9E+21 and Rhs1 and Lhs1 to -9.9E+21. GetPlotType calls it only when
    ''' plotting from the sheet, before PlotNewLog.
    ''' </summary>
    Public Sub GetDepths()
        lhs = 9.9E+21F
        RHS = lhs
        Rhs1 = -9.9E+21F
        Lhs1 = -9.9E+21F
    End Sub


    ''' <summary>
    ''' Builds the whole plot in a fixed order. Plotlogfromspread comes last because it turns depths
    ''' into pixels with Points1.CalcYPosValue, which depends on the axis scale the earlier steps
    ''' set up. Any error stops the sequence and shows its description in a message box.
    ''' </summary>
    Public Sub GetPlotType()

        On Error GoTo Err_Renamed

        WindowState = FormWindowState.Normal

        Call InitXY()

        GraphType = "Logplot"
        XToolStripLabel1.Text = "X:"
        YToolStripLabel1.Text = "Y:"

        If Plotfromspread Then Call GetDepths()

        Call PlotNewLog()

        Call PlotXY()

        ' Each known header name is copied to GlobHead and mapped to a GetHeader index from 0 to
        ' 5. An unrecognised name leaves GlobHead as it was and draws no header.
        If GlobHead1 = "None" Then

            GlobHead = GlobHead1
            Call GetHeader(0)

        ElseIf GlobHead1 = "Blank" Then

            GlobHead = GlobHead1
            Call GetHeader(1)

        ElseIf GlobHead1 = "Core" Then
            GlobHead = GlobHead1
            Call GetHeader(2)

        ElseIf GlobHead1 = "Enviro" Then
            GlobHead = GlobHead1
            Call GetHeader(3)

        ElseIf GlobHead1 = "Oil" Then
            GlobHead = GlobHead1
            Call GetHeader(4)

        ElseIf GlobHead1 = "Logo" Then
            GlobHead = GlobHead1
            Call GetHeader(5)

        End If

        Call PlotTemplates()

        Call PlotTitle()

        If Plotfromspread Then Call Plotlogfromspread()

        Exit Sub

Err_Renamed:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Plotting Error")
    End Sub

    ' The hatch of each spreadsheet row, apart from XHatchStyle's one per pattern box.
    Private RowHatch() As HatchStyle

    ''' <summary>
    ''' Turns each row's pattern number into RowHatch(k) for rows 1 to Total, growing RowHatch so
    ''' that index k is valid. The sheet number is shifted down by one first: a stored 5 becomes 4,
    ''' and both RowHatch and the range check in Plotlogfromspread read that shifted value.
    ''' </summary>
    Public Sub GetFillPattern()
        Dim k As Integer
        Dim K1 As Integer
        Dim I As Integer

        K1 = 10
        I = 10
        Cancel1 = 0

        For k = 1 To Total

            ' The shift is written back into GlobPattern, so running this again moves each row one
            ' step further.
            GlobPattern(k) = GlobPattern(k) - 1
            ReDim Preserve RowHatch(k)

            ' Only whole numbers 0 to 52 get a hatch style here. Any other value leaves
            ' RowHatch(k) at its default of 0.
            For K1 = 0 To 52
                ' HatchStyle values span 0 to 52, so a match is stored directly as that style
                ' number.
                If GlobPattern(k) = K1 Then
                    RowHatch(k) = K1
                End If
            Next K1

        Next k

    End Sub

    ''' <summary>
    ''' Adds the sheet's rows to the chart as pattern boxes and text annotations, appending after
    ''' the counts already in NumPatBoxes and NumAnnotations1. Every parallel array is grown to the
    ''' new count before its slot is written, so index n names the same box or annotation in each
    ''' array.
    ''' </summary>
    Public Sub Plotlogfromspread()

        Call GetColors()
        Call GetFillPattern()

        Dim j As Integer

        ' Row j's box runs from its own depth down to row j+1's, so the loop stops at Total - 1;
        ' the last row only marks the bottom of the one above. With depths 10, 15 and 22, rows 1
        ' and 2 give boxes from 10 to 15 and from 15 to 22.
        For j = 1 To Total - 1

            ' Rows whose shifted pattern lies outside 0 to 52 get no box, but they can still get a
            ' text annotation below.
            If GlobPattern(j) >= 0 And GlobPattern(j) <= 52 Then
                UndoDrawToolStripMenuItem.Enabled = False
                NumPatBoxes = NumPatBoxes + 1
                ReDim Preserve DrawingStyle(NumPatBoxes)
                DrawingStyle(NumPatBoxes) = "PatBox"
                ReDim Preserve XHatchStyle(NumPatBoxes)
                XHatchStyle(NumPatBoxes) = RowHatch(j)
                ReDim Preserve ForeColor(NumPatBoxes)
                ForeColor(NumPatBoxes) = ColorTranslator.FromOle(ᢕ(j))
                ReDim Preserve PBrushSize(NumPatBoxes)
                PBrushSize(NumPatBoxes) = 1
                ReDim Preserve PBrushStyle(NumPatBoxes)
                PBrushStyle(NumPatBoxes) = DashStyle.Solid
                ReDim Preserve ScrStartX(NumPatBoxes)
                ' Boxes span screen x 80 to 135. The Val fields keep the same corners in axis
                ' units, converted through Points1, so the screen and value forms describe one
                ' box.
                ScrStartX(NumPatBoxes) = 80
                ReDim Preserve ValStartX(NumPatBoxes)
                ValStartX(NumPatBoxes) = Points1.XScreenToValue(ScrStartX(NumPatBoxes))
                ReDim Preserve ScrStartY(NumPatBoxes)
                ScrStartY(NumPatBoxes) = Points1.CalcYPosValue(GlobDepth(j))
                ReDim Preserve ValStartY(NumPatBoxes)
                ValStartY(NumPatBoxes) = GlobDepth(j)
                ReDim Preserve ScrEndX(NumPatBoxes)
                ScrEndX(NumPatBoxes) = 135
                ReDim Preserve ValEndX(NumPatBoxes)
                ValEndX(NumPatBoxes) = Points1.XScreenToValue(ScrEndX(NumPatBoxes))
                ReDim Preserve ScrEndY(NumPatBoxes)
                ScrEndY(NumPatBoxes) = Points1.CalcYPosValue(GlobDepth(j + 1))
                ReDim Preserve ValEndY(NumPatBoxes)
                ValEndY(NumPatBoxes) = GlobDepth(j + 1)
                ReDim Preserve JFlag(NumPatBoxes)
                JFlag(NumPatBoxes) = True
            End If

            ' Only rows with a depth in the VName2 to VName1 range and non-empty text become
            ' annotations. The box step above does not check this range.
            If GlobDepth(j) >= VName2 And GlobDepth(j) <= VName1 Then
                If Not GlobText(j) = "" Then
                    NumAnnotations1 = NumAnnotations1 + 1
                    ReDim Preserve Annotations(NumAnnotations1)
                    Annotations(NumAnnotations1) = New RectangleTool(TChart1.Chart)
                    ' Pixel units make Left and Top below screen positions, the same kind of
                    ' values stored in NewStartXSc and NewStartYSc.
                    Annotations(NumAnnotations1).PositionUnits = PositionUnits.Pixels
                    Annotations(NumAnnotations1).AllowResize = False
                    Annotations(NumAnnotations1).AllowEdit = True
                    Annotations(NumAnnotations1).AllowDrag = True
                    Annotations(NumAnnotations1).AutoSize = True
                    Annotations(NumAnnotations1).TextAlign = StringAlignment.Near
                    Annotations(NumAnnotations1).ClipText = True
                    Annotations(NumAnnotations1).Shape.Transparent = True
                    Annotations(NumAnnotations1).Shape.Font.Color = System.Drawing.Color.Black
                    Annotations(NumAnnotations1).Shape.Font.Name = "Arial"
                    Annotations(NumAnnotations1).Shape.Font.Size = 8
                    Annotations(NumAnnotations1).Shape.Font.Bold = False
                    Annotations(NumAnnotations1).Shape.Font.Italic = False
                    Annotations(NumAnnotations1).Shape.Font.Underline = False
                    Annotations(NumAnnotations1).Shape.CustomPosition = True
                    Annotations(NumAnnotations1).EndEdit()
                    ' Text sits at x 150 for the Single template and 215 for any other, the same
                    ' values stored in NewStartXSc below. Top lines the text up with the row's
                    ' depth in pixels.
                    If GlobTemplate = "Single" Then
                        Annotations(NumAnnotations1).Left = 150
                    Else
                        Annotations(NumAnnotations1).Left = 215
                    End If
                    Annotations(NumAnnotations1).Top = Points1.CalcYPosValue(GlobDepth(j))
                    Annotations(NumAnnotations1).Shape.Visible = True
                    ReDim Preserve AnnotColor(NumAnnotations1)
                    ReDim Preserve AnnotFont(NumAnnotations1)
                    ReDim Preserve AnnotFontSize(NumAnnotations1)
                    ReDim Preserve AFontBold(NumAnnotations1)
                    ReDim Preserve AFontItalic(NumAnnotations1)
                    ReDim Preserve AFontUnder(NumAnnotations1)
                    ReDim Preserve AnnotText(NumAnnotations1)
                    ReDim Preserve NewStartXSc(NumAnnotations1)
                    ReDim Preserve NewStartYSc(NumAnnotations1)
                    ReDim Preserve NewStartX(NumAnnotations1)
                    ReDim Preserve NewStartY(NumAnnotations1)
                    ReDim Preserve NewStartY(NumAnnotations1)
                    ReDim Preserve FirstTime(NumAnnotations1)
                    FirstTime(NumAnnotations1) = True
                    AnnotColor(NumAnnotations1) = System.Drawing.Color.Black
                    AnnotFont(NumAnnotations1) = "Arial"
                    AnnotFontSize(NumAnnotations1) = 8
                    AFontBold(NumAnnotations1) = False
                    AFontItalic(NumAnnotations1) = False
                    AFontUnder(NumAnnotations1) = False
                    If GlobTemplate = "Single" Then
                        NewStartX(NumAnnotations1) = Points1.XScreenToValue(150)
                        NewStartXSc(NumAnnotations1) = 150
                    Else
                        NewStartX(NumAnnotations1) = Points1.XScreenToValue(215)
                        NewStartXSc(NumAnnotations1) = 215
                    End If
                    NewStartY(NumAnnotations1) = GlobDepth(j)
                    NewStartYSc(NumAnnotations1) = Points1.CalcYPosValue(GlobDepth(j))
                    AnnotText(NumAnnotations1) = GlobText(j)
                    Annotations(NumAnnotations1).Text = AnnotText(NumAnnotations1)
                    Annotations(NumAnnotations1).Active = True
                    Annotations(NumAnnotations1).Shape.Visible = True
                    Annotations(NumAnnotations1).AutoSize = True
                End If
            End If
        Next j

        ' XHatchStyle has one entry per pattern box (slot 0 alone when the sheet gives none).
        ReDim Preserve XHatchStyle(NumPatBoxes)
        ' AfterDraw paints the boxes from these names.
        CatNumber = NumPatBoxes
        ' Assigning an array in VB shares it rather than copying it, so these names see the same
        ' contents. A later ReDim Preserve on one name makes a new array that the other names do
        ' not follow.
        RectLeft = ValStartY : RectRight = ValEndY : HatchStyle2 = XHatchStyle : PointerBrushColor2 = ForeColor
        ' They are also the log's pattern boxes and texts, saved, picked and edited as those.
        ᡄᙂ = NumPatBoxes : ᣛ = ScrStartX : ᣝ = ScrStartY : ᣙ = ScrEndX : ᣞ = ScrEndY : ᣢ = ValStartX : ᣤ = ValStartY : ᣣ = ValEndX : ᣥ = ValEndY : ᣨ = XHatchStyle : ᣩ = ForeColor : ᣦ = PBrushStyle : ᣧ = DrawingStyle : ᣡ = PBrushSize : nb = JFlag
        gu = NumAnnotations1 : [me] = Annotations : ᤚ = AnnotColor : ᤕ = AnnotFont : ᤖ = AnnotFontSize : ᤗ = AFontBold : ᤀ = AFontItalic : hb = AFontUnder : gw = AnnotText : ឍᙂ = NewStartX : ណᙂ = NewStartY : ᣑ = NewStartXSc : ᣒ = NewStartYSc : gz = FirstTime
        ' Draw repaints the chart, so AfterDraw paints the boxes just stored and the new
        ' annotations appear.
        TChart1.Draw()

    End Sub
    ''' <summary>
    ''' Places the x coordinate at RightVal plus half the magnitude of TopVal, so RightVal 100 and
    ''' TopVal -8 give 104. Xcoord is ByRef, so the result goes back through the caller's variable.
    ''' </summary>
    Public Sub GetXCoord(ByRef Xcoord As Single, ByVal RightVal As Single, ByVal TopVal As Single)
        'Quick fix to always set label to right of symbol on Data Plot
        Xcoord = RightVal + Math.Abs(TopVal / 2)

    End Sub

End Class

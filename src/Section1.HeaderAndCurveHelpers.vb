' Room for the header and curve records, and the hand-over of the header frames and texts, the
' curves and the template boxes from the names that fill them to the names that draw them.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>Room for the header records the .hdr readers and the header menus fill from 1.</summary>
    Private Sub HeaderArrays()
        Const n As Integer = 100
        ReDim HeadSymX(n), HeadSymY(n), HSXAdd(n), HSYAdd(n), HSColour(n), HTX(n), HTY(n), TextValue1(n), TextText(n)
        ReDim FName1(n), TextSize(n), Bold1(n), Italic1(n), HSTextColour(n), XPosA4(n), YPosA4(n)
        ReDim XH2(n), YH2(n), iHC2(n), HeadF2(n), HeadSize2(n), XH(n), YH(n), iHC(n), HeaderText(n), HeadF(n), HeadSize(n), ParamYN(n), ParamYN2(n)
        ReDim GlobX1(n), GlobY1(n), GlobDepth1(n), GlobValue1(n), GlobPointColor1(n), GlobText1(n), GlobTextSize1(n), GlobTextRotation1(n)
        ReDim GlobTextColor1(n), GlobTextFont1(n), GlobTextHatch1(n), GlobTextBold1(n), GlobTextUnderline1(n)
        ReDim HeaderTopDepth(n), HeaderBaseDepth(n), HeaderDepth(n), CurveIndex1(n), CurveStart(n), CommentY(n), CommentX(n), CommentColor(n)
        ReDim Comment1(n), GlobHeader(n), BMP1(n), ImageYear(n), ImageRev(n)
    End Sub

    ''' <summary>Hands a header menu's frame records 1 to count (corners x, y and x2, y2 in header
    ''' units, OLE colour; the first five lines of each .hdr record) to PlotHeader.</summary>
    Private Sub HeaderFrames(count As Integer, x As Object, y As Object, x2 As Object, y2 As Object, colour As Object)
        NoOfHeadSym1 = count
        For i = 1 To count
            HeadSymX(i) = x(i) : HeadSymY(i) = y(i) : HSXAdd(i) = x2(i) : HSYAdd(i) = y2(i) : HSColour(i) = colour(i)
        Next
    End Sub

    ''' <summary>Hands a header menu's texts 1 to count (template texts, then the entered fields) to
    ''' PlotHeader and shows the header strip.</summary>
    Private Sub HeaderTexts(count As Integer, x As Object, y As Object, colour As Object, text As Object, font As Object, size As Object, bold As Object, Optional italic As Object = Nothing)
        NoOfHeadTxts = count
        NoOfLines1 = 0
        For i = 1 To count
            HTX(i) = x(i) : HTY(i) = y(i) : HSTextColour(i) = colour(i) : TextText(i) = text(i)
            FName1(i) = font(i) : TextSize(i) = size(i) : Bold1(i) = bold(i)
            Italic1(i) = italic IsNot Nothing AndAlso italic(i)
        Next
        Header2Plot1 = True
    End Sub

    ''' <summary>Room in PlotCurve1's per-curve arrays (slots 0 to 6) for a curve on every line of
    ''' CurveFile, and in the sub charts' label slots 1 to 15.</summary>
    Private Sub CurveArrays()
        Dim rows As Integer = IO.File.ReadAllLines(CurveFile).Length
        If rsd Is Nothing Then
            ReDim rsd(6), mrd(6), rsf(6), rsi(6), jkm(6), rsh(6), rsOverlay(6), rsg(6), rsb(6), rsc(6), rse(6), Filur(6), lob(6)
            ReDim Unit1(6), Unit2(6), Par1(6), par2(6), Lud1(6), Lud2(6), par(6, 0), lud(6, 0)
            ReDim eX(15), eY(15), eX_Value(15), eY_Value(15), LabelScreenX(15), LabelScreenY(15), LabelValueX(15), LabelValueY(15)
            ReDim CurveChartLabelXPt(15), CurveChartLabelYPt(15), CurveChartLabelReslinePt(15), CurveChartLabelDepthPt(15)
        End If
        If UBound(par, 2) < rows Then
            ReDim Preserve par(6, rows)
            ReDim Preserve lud(6, rows)
        End If
    End Sub

    ''' <summary>Hands curve slot PlotCol as PlotCurve1 read it (depths lud, values par, Filur rows,
    ''' null value rse, title rsf, depths Lud2 to Lud1, values par2 to Par1) to the names
    ''' PlotSubChart1 to 5 read, on the log's depth axis YMin to YMax.</summary>
    Private Sub CurveToTracks()
        Index1 = PlotCol : CurveChartIndex1 = PlotCol : LogIndex = PlotCol
        Pts = lud : WallType1 = par : PtsN = Filur : LogNull1 = rse : LogText1 = rsf : LogMinimum1 = Lud2 : LogMaximum1 = Lud1
        CurveChartResDepth = lud : CurveCHartResLine = par : CurveChartCount = Filur : CurveChartNullValue = rse
        CurveChartOverlayLabel = rsf : CurveStartDepth = Lud2 : CurveEndDepth = Lud1
        LogDepths = lud : LogValues = par : LogPointCounts = Filur : LogNullValues = rse : LogNames = rsf
        LogDepthMins = Lud2 : LogDepthMaxs = Lud1
        ScaleMinimum1 = par2(PlotCol) : ScaleMaximum1 = Par1(PlotCol)
        CurveChartResMin = par2(PlotCol) : CurveChartResMax = Par1(PlotCol)
        Log1Min = par2(PlotCol) : Log1Max = Par1(PlotCol)
        StartY = YMin : MinLogValue1 = YMin : MaxLogValue1 = YMax : TopDepth = YMin
        ValueFromScreenTop = YMin : ValueFromScreenBottom = YMax : CurveChartHorizontalDepth = YMin
        TrackHeight = TChart1Height : CurveChartTitleHeight = TChart1Height
    End Sub

    ''' <summary>Hands the boxes Open Template read (x, width, y, height in axis values) to
    ''' PlotTemplate as rectangles from (x, y) to (x + width, y + height); the log is drawn as an
    ''' XY plot (PlotXY), the plot type PlotTemplate draws templates on.</summary>
    Private Sub TemplateBoxes()
        im = NumOfTemplateBoxes1
        ReDim ᥑ(im), ᥒ(im), ᥓ(im), ᥔ(im)
        For i = 1 To im
            ᥑ(i) = TemplateX1(i) : ᥒ(i) = TemplateX1(i) + TemplateWidth1(i)
            ᥓ(i) = TemplateY1(i) : ᥔ(i) = TemplateY1(i) + TemplateHeight1(i)
        Next
        ᢚ = "XY Plot"
        DrawLine5.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
    End Sub

    ''' <summary>Options > Show Grid: InitXY shows the grid (ShowGrid1) while ᥛ is on and hides it
    ''' while it is off.</summary>
    Private Sub ShowGridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowGridToolStripMenuItem.Click
        ShowGridToolStripMenuItem.Checked = Not ShowGridToolStripMenuItem.Checked
        ᥛ = ShowGridToolStripMenuItem.Checked
        InitXY()
        TChart1.Draw()
    End Sub

    ' The chart keeps its size and place in the window (and the header's room) when the window
    ' is resized, once Load has laid the plot out.
    Private Sub Section1_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.ResizeBegin, Me.ResizeEnd, Me.SizeChanged
        If LoadFrom1 Then ResizeLog1()
    End Sub

End Class

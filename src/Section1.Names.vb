' Fields of the log window that its routines share; types as their uses imply.
Partial Class Section1
    ''' <summary>
    ''' None of these Boolean fields has an initializer, so each starts False, and code that reads a
    ''' flag before any routine sets it sees False.
    ''' </summary>
    Private ActivePage, AWMeta, AxesInverted1, AxesSelect, BHAFlag, BitDiv, BitLib, BitMul, BoxDraw, CancelPat As Boolean
    Private CircleDraw, ContLabel, CrossStatus, CrossStatus2, DrawAvibility, DrawLine1Clicked, DrawLine2Pressed As Boolean
    Private DrawLine3Pressed, DrawLine4Pressed, DrawLine6Pressed, DrawLine7Pressed, DrawPatBox, DrawStrikeSymb As Boolean
    Private EllipseDraw, FilledBoxDraw, FilledEllipseDraw, FilledIn1, FirstAnnot, FlagX, FlagY, fontbold8 As Boolean
    Private fontitalic8, fontunderline8, GrainSizeLeft, Header2Plot1, HeadFontBold, HeadFontItalic, hm As Boolean
    Private hn, ho, IntercalateFlag, LithoLegendOn, LithoPatternsOn, LithoSBToggle, LoadFrom1, LoadFromFile As Boolean
    Private LocatorLine, ManualY, MicroFossilsLeft, MinInclusionsLeft, MotleHomogeneousLeft, MWDFlag, NewTextBold As Boolean
    Private NewTextItalic, NewTextUnderline, oops, PaintOn, PatDraw, Plottingsymbols, ReadPoint, RectDraw As Boolean
    Private SectFlag1, ShowBorder, ShowDepth, ShowHeader, StartSymbolEdit, StartTextEdit, StrikeEndOK As Boolean
    Private SymbFill, SymbolDraw, SymbType, TeeChartTitlesOn, TeePoint1OK, TeePoint2OK, TernaryToggle As Boolean
    Private TextDraw, TextFill, TextFlag, UndoStrike, UseBear1, UseDefColor, WeatheringsLeft, XYStyle As Boolean
    ''' <summary>
    ''' An array field declared with empty parentheses is Nothing until a routine ReDims it, so
    ''' indexing it before then raises NullReferenceException; every such array in this class
    ''' behaves the same way.
    ''' </summary>
    Private AFontBold(), AFontItalic(), AFontUnder(), AxesLineStatus(), Bold1() As Boolean
    Private DrawingLines(), EvntLnLabelOn(), EvntLnOn(), Fb1(), FirstTime(), FirstTimeLines(), hb(), he() As Boolean
    Private Italic1(), JFlag(), LineDown(), LogBarOn(), LogBarShadeOn(), ParamYN(), ParamYN2() As Boolean
    Private PatDown(), PatOK(), PatStatus(), ScGrid(), ScLogX(), ScLogY(), SymbolDown(), TextBold() As Boolean
    Private TextItalic(), TextUnderline(), UnDoFontBold(), UnDoFontItalic(), UnDoTextFlag() As Boolean
    ''' <summary>
    ''' Short holds only -32768 to 32767. Converting a larger Integer or Single into one raises
    ''' OverflowException, because Visual Basic checks integer overflow by default, rather than
    ''' wrapping.
    ''' </summary>
    Private AspectR, AspectRatio1, NumOfExtraColumns, ScaleUnits As Short
    Private LineRedX(), LineRedX2(), LineRedY2(), LineWidthX2(), TColourX(), TValuesX() As Short
    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Private Boxes_Plot1, Counter, CurrentTextNum2, DrawLineLast, GraphB, hv, iUndoNum, iVTU, K, LenPerPage As Integer
    Private LineThrough, MaxDrawLineLast, MaxPoints, MaxYS, NoOfHeadSym1, NoOfHeadTxts, NoOfLines1, NumAnnotations1 As Integer
    Private NumHeader, NumHeadLines1, NumHeadLines2, numline1, NumOfTemplateBoxes1, NumPatBoxes, numRun As Integer
    Private numsymbol1, numtext, PicBoxHeight, PicBoxWidth, pPatCol, PressX, PressY, TChart1Height, TChartHeight1 As Integer
    Private TChartWidth1, TempPrinted, ThisManyFills1, TickLength1, TickSize1, Total, Total_T_Annotations As Integer
    Private TotReadings, UND, Undopoin, ᣆ, ᣇ As Integer
    ''' <summary>
    ''' After a ReDim, each element of these Integer arrays starts at 0.
    ''' </summary>
    Private DrawXStart(), DrawYStart(), HSColour(), HSTextColour(), iHC(), iHC2(), LineThick(), Mnemonicy() As Integer
    ''' <summary>
    ''' Single fields start at 0 and keep about seven significant digits, so 1234567.89 is stored as
    ''' 1234567.875, the nearest step of 0.125 at that size.
    ''' </summary>
    Private AspectBase1, BearingFactor, BordSize, ChartMaxX1, ChartMaxY1, ChartMinX1, ChartMinY1, CleanSelect As Single
    Private CurrentScOffset, CurrentScWidth, CurrentYear, DigitalStyle, FieldFill, FileOpenFlag, FirstColumn As Single
    Private fontsize8, FooterPositionScaled, FooterPositionScaled1, GlobalStrike, GlobPatWDCress, HeaderPositionScaled As Single
    Private HeaderPositionScaled1, HeadFontSize, hl, hp, IncludeWidth, lhs, Lhs1, LineSize, LineThickness As Single
    Private LineWidthY, LithoScale, LogFac, LogHeight, LogHeight1, LogScale1, lWidth, LYMax, LYMin, ManualXMax As Single
    Private ManualXMin, ManualYMax, ManualYMin, NewTextSize, NoDepthCol, numCircle, numEdraw, numline As Single
    Private NumOfColumns, NumOfEventLines, NumOfItems, NumOfLogBars, NumOfSubcharts, numRect, pHoriVal As Single
    Private PixPCm1, RectLineWidth, RHS, Rhs1, SampleFill, ScaleFactor2, SelectChar1, SelectPat As Single
    Private SizeBoundScaleH, SpotCounter, StepChange, StrikeSymbSize, SubChartNum, SymbBoxSize, SymolSize As Single
    Private TCol, TeeChartSCnumO, TemplateIndex1, TernaryAxesValue, TernarySideValue, TracerNo, TTitleFont6 As Single
    Private VName1, VName2, XBCol, Xpi, YBCol, Ypi, ᙗᙂ, ᣓ As Single
    ''' <summary>
    ''' A plain ReDim of these Single arrays clears every element to 0, while ReDim Preserve keeps
    ''' the existing values up to the new bound.
    ''' </summary>
    Private AnnotFontSize(), AxesDash(), AxesPat(), AxesWidth() As Single
    Private EvntLnMetSc(), EvntLnNumSc() As Single
    Private EvntLnWidth(), FB(), FillColor1(), FillColor2(), FillColor3(), FillIndex1(), FillValue1() As Single
    Private FillValue3(), FillValue4(), FillValue5(), HeadSize(), HeadSize2(), HeadSymX(), HeadSymY() As Single
    Private HSXAdd(), HSYAdd(), HTX(), HTY(), K1Arr(), K2Arr(), KArr(), LDash() As Single
    Private LineNum1(), LinePenSize(), LineRedX1(), LineRedY(), LineRedY1(), LineStyleX() As Single
    Private LineWidthX(), LogBarLength(), LogBarShade(), LogBarStartx(), LogBarStartY(), LogBarWidth() As Single
    Private LSlope(), LTh(), LType(), Mnemonic(), MnemonicT(), Mnemonicx(), NewStartX(), NewStartXSc() As Single
    Private NewStartY(), NewStartYSc(), PatBot(), PatBoxHatch(), PatDBot(), PatDTop(), PatLeft(), PatLineStyle() As Single
    Private PatLineWidth(), PatRight(), PatternBrush1(), PatTopYV(), PatXLeft(), PatXRight(), PBrushSize() As Single
    Private Pen1(), PenSize(), PosX2(), PosY2(), PtX1(), PtX2(), PtX2XY(), PtX31(), PtY1(), PtY2(), PtY2XY() As Single
    Private PtY31(), RectFillStyle(), ScBottom(), ScFontSize(), ScHeight(), ScLeft(), ScMaximum(), ScMinimum() As Single
    Private ScNumOfPoints(), ScOffset(), sCOnumo(), ScRight() As Single
    Private ScScale(), ScTop(), ScWidth() As Single
    Private SelSymSize(), SPosX(), SPosY(), SymbolHeight(), SymbolHor() As Single
    Private SymbolRot(), SymbolVer(), SymbolWidth(), TArr2X(), TArr2Y(), TarrayC2X(), TarrayC2Y() As Single
    Private TemplateHeight1(), TemplateWidth1(), TemplateX1(), TemplateY1(), TextLeft1(), TextRot(), TextSize() As Single
    Private TextValue1(), TxtPosX1(), TxtPosY1(), UnDoFontSize() As Single
    Private ValX1(), ValX2(), ValY1(), ValY2(), XH(), XH2(), XPosA4() As Single
    Private YH(), YH2(), YPosA4(), ᣡ() As Single
    ''' <summary>
    ''' These arrays are two-dimensional, so a ReDim must give both bounds, and ReDim Preserve can
    ''' change only the last one.
    ''' </summary>
    Private LinePath(,), ScPointX(,), ScPointY(,), TextPathXfinish(,), TextPathXstart(,), TextPathYfinish(,) As Single
    Private TextPathYstart(,), TextXscale(,) As Single
    ''' <summary>
    ''' These arrays are three-dimensional with inclusive bounds, so ReDim LineXpoint(2, 3, 4) gives
    ''' 3 × 4 × 5 = 60 elements.
    ''' </summary>
    Private LineXpoint(,,), LineYpoint(,,) As Single
    ''' <summary>
    ''' String fields start as Nothing. Calling an instance method such as Trim on one before it is
    ''' assigned raises NullReferenceException, although the Visual Basic Len function returns 0 for
    ''' it.
    ''' </summary>
    Private CantOpenFileString1, DepthUnits, font8, FormNam1, GlobHead, HeaderFile, HeaderLine1, HeaderLine10 As String
    Private HeaderLine2, HeaderLine3, HeaderLine4, HeaderLine5, HeaderLine6, HeaderLine7, HeaderLine8 As String
    Private HeaderLine9, HeadFont, hk, LithoWidth, MainTitle2, NewTextFont, PapSizeSect, Sect1, skiptemp As String
    Private TemplateType, TernaryLabel, Title1, Ttitle1, TTitleFont3, TTitleFont5, UndoStatus1 As String
    Private AnnotFont(), AnnotText(), DrawingStyle(), EvntLnName(), EvntLnSty() As String
    Private FName1(), HeaderText(), HeadF(), HeadF2(), LineComment(), LineName1(), LineName2(), LineText1() As String
    Private LineText2(), LineText4(), LogBarName(), PatBoxList(), ScComment(), ScdefChartType(), ScLabel() As String
    Private ScTitle(), SymbFormNam1(), SymbolName() As String
    Private TextText(), TxtFontName(), TxtStr(), Undo(), UnDoFont(), UnDoLineText1(), UndoStatusList() As String
    Private ដᙂ() As String
    ''' <summary>
    ''' Color is a structure, so these fields start as Color.Empty rather than Black; ColorChoice
    ''' below is the one Color field given a starting value.
    ''' </summary>
    Private AxesTFontColor, FieldColor, FontPickerColor, FrontColor4, HeadColor As Color
    Private PatBoxLineCol, PatLineCol, TickColor1, TitleFontColor, TTitleFont8, TTitleFontColor, TTitleFontColor2 As Color
    Private UndoColor, ᥘ, ᥳ As Color
    Private AnnotColor(), AxesColor(), backcolor4(), EvntLnCol(), FillColor(), forecolor2(), LogBarColor() As Color
    Private PatBoxColor(), ScColor(), StrikeSymbCol(), SymbolColor(), TextColor() As Color
    Private TextColour(), UnDoFrontColor() As Color
    ''' <summary>
    ''' Font fields start as Nothing, and reading Size or Name from one before it is assigned fails.
    ''' </summary>
    Private GlobSymbolFont, SymbolFontStyle, TTitleFont, TTitleFont2 As Font
    ''' <summary>
    ''' HatchStyle fields default to 0, which is HatchStyle.Horizontal, so an unassigned field
    ''' already names a valid style.
    ''' </summary>
    Private HatchPattern1, HatchStylePat1, iPatNum, PaintMode As Drawing2D.HatchStyle
    Private hatchstyle4(), LineHatch(), ScHatch(), XHatchStyle() As Drawing2D.HatchStyle
    ''' <summary>
    ''' DashStyle fields default to 0, which is DashStyle.Solid.
    ''' </summary>
    Private LineStyleY, lStyle, PatDash, ᣪ As Drawing2D.DashStyle
    Private LineStyle(), PBrushStyle(), ScLineStyle() As Drawing2D.DashStyle
    ''' <summary>
    ''' ReDim on these RectangleTool arrays only makes slots holding Nothing; each tool still has to
    ''' be created with New before its members are used.
    ''' </summary>
    Private Ann4(), Annotation1So(), Annotations(), Annotations1(), DrawTool(), HeaderAnnot(), Rectangle1() As Steema.TeeChart.Tools.RectangleTool
    Private TemplateAnnotationsX3() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Shadows makes ForeColor inside this class name this Color array, hiding any inherited member
    ''' of that name, so it is not a single color property here.
    ''' </summary>
    Private Shadows ForeColor() As Color
    Private Rectangle() As Steema.TeeChart.Tools.RectangleTool
    Private DrawLine() As Steema.TeeChart.Tools.DrawLine
    ''' <summary>
    ''' This field is Friend rather than Private like the fields around it, so any code in the same
    ''' assembly can reach this annotation tool.
    ''' </summary>
    Friend AxesTextTool As Steema.TeeChart.Tools.Annotation
    ''' <summary>
    ''' The elements are typed Object, so members called on them are bound late, at run time.
    ''' </summary>
    Private TypeTextArray() As Object
    Private ValStartY(), ValEndY() As Double
    ''' <summary>
    ''' Titel(4) has an upper bound of 4, so it holds five elements indexed 0 through 4, allocated
    ''' from the start.
    ''' </summary>
    Private Titel(4) As String
    ' The paper scale GetLogHeight sets after GetPapSize1 has used it.
    Private ScaleF As Single = 1
    ' Types and sizes as the records they are handed to (Open, the sheet's boxes, EditTextBox1,
    ' GetPositions).
    Private XOneDx(), XTwoDx(), YOneDx(), YTwoDx(), ScXleft(), ScXwidth(), ScYupper(), ScYHeight(), ValStartX(), ValEndX() As Double
    ''' <summary>
    ''' These arrays are Double, while LineRed and LineGreen below are Integer. CInt between them
    ''' rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private LineBlue(), LineAlpha(), DrawXStartV(), DrawYStartV() As Double
    Private LineRed(), LineGreen() As Integer
    Private sCtwoDx(), sCtwoDy(), sCtwoDLogx(), sCtwoDLogy(), ScrStartX(), ScrStartY(), ScrEndX(), ScrEndY() As Integer
    ''' <summary>
    ''' ScEnabled(5) is allocated with six False elements, indices 0 to 5, while UnDoLineRedX stays
    ''' Nothing until it is ReDimmed.
    ''' </summary>
    Private UnDoLineRedX(), ScEnabled(5) As Boolean
    Private SNo2() As Single
    ''' <summary>
    ''' Every other Color field begins as Color.Empty, so until a routine changes ColorChoice, it is
    ''' the one that already holds a visible color.
    ''' </summary>
    Private ColorChoice As Color = System.Drawing.Color.Black
    ' Sized as the records Save writes them from, for Open to read into.
    Private teeChart2Title(20), TeeChartTitleName(20), TeeChartTitleNUMBER(20), ColName(20), ColType(20) As String
    ''' <summary>
    ''' Each (20) array is already allocated with 21 elements, indices 0 to 20, so index 20 can be
    ''' written without a ReDim, and index 21 raises IndexOutOfRangeException.
    ''' </summary>
    Private TeeChartTitleSize(20), ColLeft(20), ColTop(20), ColWidth(20), ColHeight(20), ColMin(20), ColMax(20), ColFontSize(20) As Single
    Private TeeChartTitleColor(20) As Color
    ''' <summary>
    ''' LithoColumnsOn(6) holds seven elements, 0 to 6, not the 21 that ColVisible and ColLog beside
    ''' it hold.
    ''' </summary>
    Private LithoColumnsOn(6), ColVisible(20), ColLog(20) As Boolean
    ''' <summary>
    ''' ColColor is a 64-bit Long, not a Color. The Integer from Color.ToArgb fits in it, for
    ''' example -16777216 for opaque black, but it must be converted back to Integer before it is
    ''' passed to Color.FromArgb.
    ''' </summary>
    Private ColColor(20) As Long
End Class

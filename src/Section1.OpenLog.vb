' Loads a saved drill-log layout from a .drl text file into shared fields and redraws the chart
' from them. One menu handler asks for a file and resets the current chart. It then reads the file
' strictly line by line in a fixed order: marker lines are skipped, and each count line decides
' how many record lines follow. After reading, the counts and arrays are handed on to further
' fields, enabled sub chart slots 1 to 5 are rebuilt one at a time, and the log is repositioned
' and redrawn. A runtime error anywhere in that sequence goes to the single handler at the end.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the file dialog comes first, then the chart reset, then a full
    ''' sequential read of file number 1, and only then rebuilding and drawing. Every read depends
    ''' on the line position left by the read before it, so adding or removing a single LineInput
    ''' shifts every later field.
    ''' </summary>
    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        ' Any failure, such as a bad cast or an index past an array bound, jumps to Open1Err. That
        ' handler closes file 1, restores the cursor and shows the error. Globals read before the
        ' failure keep their new values.
        On Error GoTo Open1Err
        ' FilterIndex is 1-based, so choosing "Drill Log file" gives 1 and choosing "All Files"
        ' gives 2, which the check below rejects.
        OpenFileDialog1.Filter = "Drill Log file (*.drl)|*.drl|All Files (*.*)|*.*"

        ' Cancelling returns before any shared state is touched.
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.Cancel Then
            Exit Sub
        End If
        OpenFileDialog1.FileName = OpenFileDialog1.FileName
        Filter1 = OpenFileDialog1.FilterIndex


        ' Only the .drl filter entry is accepted; picking "All Files" stops here even when the
        ' chosen file is a .drl.
        If Filter1 = 2 Then
            Dim Msg As String
            Msg = "Unable to Open this File Format"
            MsgBox(Msg, MsgBoxStyle.Exclamation, "Open File Error")
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Dim File_Name As String = OpenFileDialog1.FileName
        Dim FileNbr As Integer = 0

        ' PlotCurve1's curve slots, sized to the file's lines, take the [Curves V3] records.
        CurveFile = File_Name : CurveArrays()
        ' File number 1 is fixed, and every LineInput and FileClose below uses it. If that number
        ' is already open elsewhere, FileOpen raises an error and control goes to Open1Err.
        FileOpen(1, File_Name, OpenMode.Input)



        Cursor.Current = Cursors.WaitCursor
        ' ConvertFromString turns each stored color text back into a Color; text it cannot parse
        ' throws, which sends control to the error handler.
        Dim gf As New ColorConverter


        UnDoStatus()
        Call AbortLoadProcedure()
        ' Cancel1 is cleared before leaving, so the next open does not start already cancelled.
        If Cancel1 = True Then
            Cancel1 = False
            FileClose(1)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' The header, the existing sub charts and GlobHead1 are reset before any file data is
        ' read, so a failed read leaves a cleared chart rather than the old one.
        GetHeader(0)
        DeleteSubChart2()
        GlobHead1 = "None"


        Dim dummy1 As String
        Dim i1, subchartnumber, iPos, InputLen, IlineDummy1, k1 As Integer
        Dim InCommas, PairText, ValueText As String
        Dim PointDummy, ILineDummy2 As Single
        ' The [Curves V3] records are read into those slots: the sub chart names are PlotCurve1's.
        ScLeft = rse : ScTop = Lud2 : ScBottom = Lud1 : ScMinimum = par2 : ScMaximum = Par1 : ScNumOfPoints = Filur : ScTitle = rsf : ScEnabled = rsd : ScdefChartType = rsc : ScPointX = lud : ScPointY = par
        ' These arrays are recreated with upper bound 6, so sub chart indexes 0 to 6 are valid. A
        ' file listing a seventh sub chart raises an index error and goes to Open1Err.
        ReDim ScRight(6), ScScale(6), ScWidth(6), ScHeight(6), ScFontSize(6), sCOnumo(6), ScLogX(6), ScLogY(6), ScLabel(6), ScGrid(6), ScOffset(6), LineThick(6)

        ' Each pass reads one complete layout. A file holding exactly one layout ends right after
        ' the trailing skipped lines. If the file ends partway through a pass, LineInput raises an
        ' end-of-file error.
        Do Until EOF(1)

            ' Three marker lines are skipped, and the fourth line holds the item count. Val
            ' returns 0 for non-numeric text, so the loop below then runs no times.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            NumOfItems = Val(dummy1)
            ' Each ReDim Preserve grows the array to the current index and keeps earlier entries;
            ' index 0 is never filled. With 3 items every array ends with bound 3. With 0 items
            ' the arrays are not resized and keep whatever they held before.
            For i1 = 1 To NumOfItems
                ReDim Preserve XOneDx(i1)
                ReDim Preserve XTwoDx(i1)
                ReDim Preserve YOneDx(i1)
                ReDim Preserve YTwoDx(i1)
                ReDim Preserve LinePenSize(i1)
                ReDim Preserve LineColor(i1)
                ReDim Preserve LineStyle(i1)
                ReDim Preserve LineComment(i1)
                ReDim Preserve LineHatch(i1)

                ' Each item takes exactly nine lines in this order: X1, X2, Y1, Y2, pen size,
                ' color, style, comment, hatch.
                dummy1 = LineInput(1)
                XOneDx(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                XTwoDx(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                YOneDx(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                YTwoDx(i1) = Val(dummy1)

                dummy1 = LineInput(1)
                LinePenSize(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                LineColor(i1) = gf.ConvertFromString(dummy1)
                dummy1 = LineInput(1)
                LineStyle(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                LineComment(i1) = dummy1
                dummy1 = LineInput(1)
                LineHatch(i1) = dummy1

            Next i1

            ' One marker line is skipped before the sub chart count.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)

            NumOfSubcharts = Val(dummy1)
            For subchartnumber = 1 To NumOfSubcharts

                ReDim Preserve sCtwoDx(subchartnumber)
                ReDim Preserve sCtwoDy(subchartnumber)
                ReDim Preserve sCtwoDLogx(subchartnumber)
                ReDim Preserve sCtwoDLogy(subchartnumber)
                ReDim Preserve ScXleft(subchartnumber)
                ReDim Preserve ScXwidth(subchartnumber)
                ReDim Preserve ScYupper(subchartnumber)
                ReDim Preserve ScYHeight(subchartnumber)
                ReDim Preserve ScColor(subchartnumber)
                ReDim Preserve ScLineStyle(subchartnumber)
                ReDim Preserve ScComment(subchartnumber)
                ReDim Preserve ScHatch(subchartnumber)

                ' Each sub chart record is twelve lines. In file order, hatch comes before color,
                ' which differs from the order of the ReDim list above.
                dummy1 = LineInput(1)
                sCtwoDx(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                sCtwoDy(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                sCtwoDLogx(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                sCtwoDLogy(subchartnumber) = Val(dummy1)

                dummy1 = LineInput(1)
                ScXleft(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                ScXwidth(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                ScYupper(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                ScYHeight(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                ScHatch(subchartnumber) = dummy1
                dummy1 = LineInput(1)
                ScColor(subchartnumber) = gf.ConvertFromString(dummy1)
                dummy1 = LineInput(1)
                ScLineStyle(subchartnumber) = Val(dummy1)
                dummy1 = LineInput(1)
                ScComment(subchartnumber) = dummy1

            Next

            'event line data
            dummy1 = LineInput(1)
            ' After one skipped marker line, this line gives the event line count. Each event line
            ' then takes eight lines, with color fourth and style fifth.
            dummy1 = LineInput(1)
            NumOfEventLines = Val(dummy1)
            For i1 = 1 To NumOfEventLines

                ReDim Preserve EvntLnNumSc(i1)
                ReDim Preserve EvntLnMetSc(i1)
                ReDim Preserve EvntLnName(i1)
                ReDim Preserve EvntLnSty(i1)
                ReDim Preserve EvntLnCol(i1)
                ReDim Preserve EvntLnOn(i1)
                ReDim Preserve EvntLnWidth(i1)
                ReDim Preserve EvntLnLabelOn(i1)

                dummy1 = LineInput(1)
                EvntLnNumSc(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                EvntLnMetSc(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                EvntLnName(i1) = dummy1
                dummy1 = LineInput(1)
                EvntLnCol(i1) = gf.ConvertFromString(dummy1)
                dummy1 = LineInput(1)
                EvntLnSty(i1) = dummy1
                dummy1 = LineInput(1)
                EvntLnOn(i1) = dummy1
                dummy1 = LineInput(1)
                EvntLnWidth(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                EvntLnLabelOn(i1) = dummy1

            Next

            ' After one skipped marker line, this line gives the log bar count. Each bar takes
            ' nine lines, and its color is read before its name.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            NumOfLogBars = Val(dummy1)
            For i1 = 1 To NumOfLogBars

                ReDim Preserve LogBarStartx(i1)
                ReDim Preserve LogBarStartY(i1)
                ReDim Preserve LogBarWidth(i1)
                ReDim Preserve LogBarName(i1)
                ReDim Preserve LogBarColor(i1)
                ReDim Preserve LogBarOn(i1)
                ReDim Preserve LogBarShade(i1)
                ReDim Preserve LogBarShadeOn(i1)
                ReDim Preserve LogBarLength(i1)

                dummy1 = LineInput(1) 'LogBarStartx(i1)
                LogBarStartx(i1) = Val(dummy1)
                dummy1 = LineInput(1) 'LogBarStartY(i1)
                LogBarStartY(i1) = Val(dummy1)
                dummy1 = LineInput(1) 'LogBarWidth(i1)
                LogBarWidth(i1) = Val(dummy1)

                dummy1 = LineInput(1) 'LogBarColor(i1)
                LogBarColor(i1) = gf.ConvertFromString(dummy1)
                dummy1 = LineInput(1) 'LogBarName(i1)
                LogBarName(i1) = dummy1
                dummy1 = LineInput(1) 'LogBarOn(i1)
                LogBarOn(i1) = dummy1
                dummy1 = LineInput(1) 'LogBarShade(i1)
                LogBarShade(i1) = Val(dummy1)
                dummy1 = LineInput(1) 'LogBarShadeOn(i1)
                LogBarShadeOn(i1) = dummy1
                dummy1 = LineInput(1) 'LogBarLength(i1)
                LogBarLength(i1) = Val(dummy1)

            Next i1

            ' The axis font block is one skipped marker line followed by font name, size, bold,
            ' italic and color.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            AxesTFont1 = dummy1
            dummy1 = LineInput(1)
            AxesTFontSize1 = Val(dummy1)
            dummy1 = LineInput(1)
            AxesTFontBold1 = dummy1
            dummy1 = LineInput(1)
            AxesTFontItalic1 = dummy1
            dummy1 = LineInput(1)
            AxesTFontColor = gf.ConvertFromString(dummy1)

            ' The title block is one skipped marker line followed by title text, font, size, bold,
            ' italic and color.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            Ttitle1 = dummy1
            dummy1 = LineInput(1)
            TitleFont1 = dummy1
            dummy1 = LineInput(1)
            TitleFontSize1 = Val(dummy1)
            dummy1 = LineInput(1)
            TitleFontBold1 = dummy1
            dummy1 = LineInput(1)
            TitleFontItalic1 = dummy1
            dummy1 = LineInput(1)
            TitleFontColor = gf.ConvertFromString(dummy1)

            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            ' SubChartNum is set here to the file's count, but the rebuild loop after the read
            ' overwrites it.
            SubChartNum = Val(dummy1)
            ' Each sub chart record starts with twenty fixed lines (ScHeight is read twice, the
            ' ninth line replacing the seventh), then ScNumOfPoints point lines, then its
            ' line-path block.
            For i1 = 1 To SubChartNum
                dummy1 = LineInput(1)
                ScLeft(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScTop(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScRight(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScBottom(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScScale(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScWidth(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScHeight(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScMinimum(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScHeight(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScMaximum(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScNumOfPoints(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScTitle(i1) = dummy1
                dummy1 = LineInput(1)
                ScFontSize(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                sCOnumo(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ScLogX(i1) = dummy1
                dummy1 = LineInput(1)
                ScLogY(i1) = dummy1
                dummy1 = LineInput(1)
                ScLabel(i1) = dummy1
                dummy1 = LineInput(1)
                ScEnabled(i1) = dummy1
                dummy1 = LineInput(1)
                ScGrid(i1) = dummy1
                dummy1 = LineInput(1)
                ScdefChartType(i1) = dummy1

                InCommas = " "

                ' Each point line holds X and Y separated by two spaces. For "12.5  300", the
                ' two-space pair is found at position 5, giving X = Val("12.5") = 12.5 and Y =
                ' Val("300") = 300. A line with no double space splits at its last character, and
                ' Y becomes 0.
                For PointDummy = 1 To ScNumOfPoints(i1)
                    dummy1 = LineInput(1)
                    InputLen = Len(dummy1)
                    For iPos = 1 To InputLen

                        PairText = Mid(dummy1, iPos, 2)
                        InCommas = InCommas & PairText

                        If PairText = "  " Or iPos = Len(dummy1) Then

                            ValueText = Microsoft.VisualBasic.Left(dummy1, (iPos - 1))
                            ScPointX(i1, PointDummy) = Val(ValueText)

                            ValueText = Mid(dummy1, (iPos + 2))
                            ScPointY(i1, PointDummy) = Val(ValueText)
                            Exit For
                        End If
                    Next


                Next

                ' LineThick is the number of paths. Each path has a point count, two lines per
                ' point, then five text-path values. One path with two points therefore uses 1 + 1
                ' + 4 + 5 = 11 lines.
                dummy1 = LineInput(1)
                LineThick(i1) = Val(dummy1)
                For IlineDummy1 = 1 To LineThick(i1)
                    dummy1 = LineInput(1)
                    LinePath(i1, IlineDummy1) = Val(dummy1)
                    For ILineDummy2 = 1 To LinePath(i1, IlineDummy1)
                        dummy1 = LineInput(1)
                        LineXpoint(i1, IlineDummy1, ILineDummy2) = Val(dummy1)
                        dummy1 = LineInput(1)
                        LineYpoint(i1, IlineDummy1, ILineDummy2) = Val(dummy1)
                    Next

                    dummy1 = LineInput(1)
                    TextPathXstart(i1, IlineDummy1) = Val(dummy1)
                    dummy1 = LineInput(1)
                    TextPathYstart(i1, IlineDummy1) = Val(dummy1)
                    dummy1 = LineInput(1)
                    TextPathXfinish(i1, IlineDummy1) = Val(dummy1)
                    dummy1 = LineInput(1)
                    TextPathYfinish(i1, IlineDummy1) = Val(dummy1)
                    dummy1 = LineInput(1)
                    TextXscale(i1, IlineDummy1) = Val(dummy1)
                Next IlineDummy1
            Next
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            TeeChartSCnumO = Val(dummy1)
            ' The loop starts at 0, so a count of 3 reads four title records of five lines each.
            For i1 = 0 To TeeChartSCnumO
                dummy1 = LineInput(1)
                teeChart2Title(i1) = dummy1
                dummy1 = LineInput(1)
                TeeChartTitleName(i1) = dummy1
                dummy1 = LineInput(1)
                TeeChartTitleNUMBER(i1) = dummy1
                dummy1 = LineInput(1)
                TeeChartTitleSize(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                TeeChartTitleColor(i1) = gf.ConvertFromString(dummy1)

            Next

            ' The titles-on flag is followed by one skipped marker line and then the scale units.
            dummy1 = LineInput(1)
            TeeChartTitlesOn = dummy1
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            ScaleUnits = Val(dummy1)

            ' After one skipped marker line come four header/footer positions, two manual-axis
            ' flags and four manual axis limits.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            HeaderPositionScaled = Val(dummy1)
            dummy1 = LineInput(1)
            HeaderPositionScaled1 = Val(dummy1)
            dummy1 = LineInput(1)
            FooterPositionScaled = Val(dummy1)
            dummy1 = LineInput(1)
            FooterPositionScaled1 = Val(dummy1)
            dummy1 = LineInput(1)
            ManualX = dummy1
            dummy1 = LineInput(1)
            ManualY = dummy1
            dummy1 = LineInput(1)
            ManualXMin = Val(dummy1)
            dummy1 = LineInput(1)
            ManualXMax = Val(dummy1)
            dummy1 = LineInput(1)
            ManualYMin = Val(dummy1)
            dummy1 = LineInput(1)
            ManualYMax = Val(dummy1)

            ' After one skipped marker line come the ternary toggle, the label and two numeric
            ' values.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            TernaryToggle = dummy1
            dummy1 = LineInput(1)
            TernaryLabel = dummy1
            dummy1 = LineInput(1)
            TernaryAxesValue = Val(dummy1)
            dummy1 = LineInput(1)
            TernarySideValue = Val(dummy1)

            ' After one skipped marker line come exactly ten header text lines.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            HeaderLine1 = dummy1
            dummy1 = LineInput(1)
            HeaderLine2 = dummy1
            dummy1 = LineInput(1)
            HeaderLine3 = dummy1
            dummy1 = LineInput(1)
            HeaderLine4 = dummy1
            dummy1 = LineInput(1)
            HeaderLine5 = dummy1
            dummy1 = LineInput(1)
            HeaderLine6 = dummy1
            dummy1 = LineInput(1)
            HeaderLine7 = dummy1
            dummy1 = LineInput(1)
            HeaderLine8 = dummy1
            dummy1 = LineInput(1)
            HeaderLine9 = dummy1
            dummy1 = LineInput(1)
            HeaderLine10 = dummy1

            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            DepthUnits = dummy1
            dummy1 = LineInput(1)
            FirstColumn = Val(dummy1)
            dummy1 = LineInput(1)
            NumOfColumns = Val(dummy1)
            dummy1 = LineInput(1)
            NumOfExtraColumns = Val(dummy1)
            ' Column records cover both the regular and the extra columns, twelve lines each. With
            ' 4 regular and 2 extra columns, that is 72 lines.
            For i1 = 1 To NumOfColumns + NumOfExtraColumns
                dummy1 = LineInput(1)
                ColLeft(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColTop(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColWidth(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColHeight(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColMin(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColMax(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColVisible(i1) = dummy1
                dummy1 = LineInput(1)
                ColColor(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColName(i1) = dummy1
                dummy1 = LineInput(1)
                ColLog(i1) = dummy1
                dummy1 = LineInput(1)
                ColFontSize(i1) = Val(dummy1)
                dummy1 = LineInput(1)
                ColType(i1) = dummy1
            Next

            ' After one skipped marker line come five left-side flags, then another skipped line.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            GrainSizeLeft = dummy1
            dummy1 = LineInput(1)
            MinInclusionsLeft = dummy1
            dummy1 = LineInput(1)
            WeatheringsLeft = dummy1
            dummy1 = LineInput(1)
            MicroFossilsLeft = dummy1
            dummy1 = LineInput(1)
            MotleHomogeneousLeft = dummy1
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            LithoSBToggle = dummy1
            dummy1 = LineInput(1)
            ' Val, as for the other numbers here, takes '.' as the decimal point whatever the culture.
            LithoScale = Val(dummy1)
            dummy1 = LineInput(1)
            LithoPatternsOn = dummy1
            dummy1 = LineInput(1)
            ' Passing the text through Val and back to a string normalises it: " 12.50" becomes
            ' "12.5", and non-numeric text becomes "0".
            LithoWidth = CStr(Val(dummy1))
            dummy1 = LineInput(1)
            ' DepthUnits is read a second time here and replaces the value read in the column
            ' section; this later value is the one passed on after the loop.
            DepthUnits = dummy1
            ' Exactly six column flags are read, whatever the column counts above.
            For i1 = 1 To 6
                dummy1 = LineInput(1)
                LithoColumnsOn(i1) = dummy1
            Next
            dummy1 = LineInput(1)
            LithoLegendOn = dummy1
            ' Five trailing lines end each layout; the EOF test then decides whether another pass
            ' starts.
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)
            dummy1 = LineInput(1)

        Loop




        FileClose(1)
        Cursor.Current = Cursors.Default
        ' The sections read above are the log's lines, pattern boxes, texts and symbols.
        gv = NumOfItems : ᣕ = XOneDx : ᣗ = XTwoDx : ᣖ = YOneDx : ᣀ = YTwoDx : ᣔ = LinePenSize : ᣚ = LineColor : ᣫ = LineStyle : ᣬ = LineComment : ᣳ = LineHatch
        ᡄᙂ = NumOfSubcharts : ᣛ = sCtwoDx : ᣝ = sCtwoDy : ᣙ = sCtwoDLogx : ᣞ = sCtwoDLogy : ᣢ = ScXleft : ᣤ = ScXwidth : ᣣ = ScYupper : ᣥ = ScYHeight : ᣨ = ScHatch : ᣩ = ScColor : ᣦ = ScLineStyle : ᣧ = ScComment
        ' The counts and arrays just read are handed to the short-named fields after the loop, so
        ' they carry the values from the last complete pass.
        gu = NumOfEventLines : ឍᙂ = EvntLnNumSc : ណᙂ = EvntLnMetSc : gw = EvntLnName : ᤚ = EvntLnCol : ᤕ = EvntLnSty : ᤗ = EvntLnOn : ᤖ = EvntLnWidth : ᤀ = EvntLnLabelOn
        ᙚᙂ = NumOfLogBars : ᠮᙂ = LogBarStartx : ᠯᙂ = LogBarStartY : ᙖᙂ = LogBarWidth : hf = LogBarColor : ᤝ = LogBarName : hc = LogBarOn : ᤞ = LogBarShade : hd = LogBarShadeOn : hj = LogBarLength
        ' ᣮᙂ takes the second DepthUnits value. Later it is looked up in the header name list to
        ' choose GetHeader's argument: "Core" gives 2, and a name not in the list gives -1, which
        ' is raised to 0.
        Title1 = Ttitle1 : ᣮᙂ = DepthUnits
        ' These three arrays are resized to the event line, log bar and sub chart counts, keeping
        ' their existing entries. With 4 event lines, hb gets upper bound 4.
        ReDim Preserve hb(gu), he(ᙚᙂ), ᣡ(ᡄᙂ)

        ' Only slots 1 to 5 are rebuilt, even though the arrays reach index 6. For each enabled
        ' slot, the current-slot fields are set before GetSubChart is called, so after the loop
        ' SubChartNum and PlotCol hold the last enabled slot.
        For k1 = 1 To 5
            If ScEnabled(k1) = True Then
                sCOnumo(k1) = k1
                CurveChartType1 = ScdefChartType(k1)
                SubChartNum = k1 : PlotCol = k1 : rsg(k1) = k1
                CurrentScOffset = ScOffset(k1)
                CurrentScWidth = ScWidth(k1)
                Call GetSubChart()

            End If
        Next

        ' Repositioning and redrawing run once, after every enabled slot has been rebuilt.
        RePosSubCharts()
        RedrawLog()
        ' The header of the kind read (GlobHead1's names, as the plot's first drawing maps them).
        TemplateType = Nothing : GetHeader(Math.Max(0, Array.IndexOf({"None", "Blank", "Core", "Enviro", "Oil", "Logo"}, ᣮᙂ)))


        ' The window caption shows the full path of the loaded file.
        Text = "logplot" & "-" & File_Name
        ' Exit Sub keeps a successful load from falling through into the error handler below.
        Exit Sub
Open1Err:
        FileClose(1)
        Cursor.Current = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Open File Error")

    End Sub


End Class

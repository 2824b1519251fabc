' Reads one curve from a well-log data file into one of five plot slots, routes it to the matching
' sub chart, and can tear all five sub charts down again. PlotCurve1 copies the pending curve
' settings into per-slot arrays indexed by PlotCol. It then parses depth and value pairs into the
' shared lud and par tables, derives the depth and value ranges, and calls GetSubChart.
' GetSubChart switches on the slot's sub chart tool and runs its plot routine. DeleteSubChart and
' DeleteSubChart2 reset every slot; each sub chart owns three consecutive rectangle tools in mub,
' so slot n uses entries 3n-2 to 3n. PlotCurve1 calls CurveArrays before it writes any slot entry.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cz and ub form the undo list: ub counts the entries and cz(ub) names the latest action. mub
    ''' holds the sub charts' rectangle tools, three per slot, at indexes 1 to 15.
    ''' </summary>
    Private ufi As Single, ufe As Single, cz() As String, ub As Integer, lou As String, mub() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' par and lud are indexed by slot and row and hold curve values and depths. After a read, krb
    ''' and krc are the value maximum and minimum, and kre and krd are the depth maximum and
    ''' minimum.
    ''' </summary>
    Private LineB1 As Integer, w12 As Boolean, w13 As Boolean, w14 As Boolean, w15 As Boolean, par(,) As Single, lud(,) As Single, PlotCol As Integer, krc As Single, krb As Single, krd As Single, kre As Single
    ''' <summary>
    ''' Filur holds the row count per slot. rse holds the null value that is left out of the value
    ''' range. Par1/par2 and Lud1/Lud2 keep each slot's value and depth bounds.
    ''' </summary>
    Private Filur() As Single, rsf() As String, rsg() As Integer, UndoDisabled As Boolean, SubChart1Used As Boolean, Par1() As Single, par2() As Single, Lud1() As Single, Lud2() As Single, rse() As Single
    Private mrd() As Boolean, rsh() As Boolean, jkm() As Boolean, rsOverlay() As Boolean, ic As Integer, SurveyTitlu As String, lus As Boolean, lun As String, nyu As Boolean, mpo As Single, add1 As Boolean, ris As Short
    ''' <summary>
    ''' wef and rit take the top and bottom depth, which are copied into Unit1 and Unit2 for the
    ''' slot.
    ''' </summary>
    Private rsi() As String, lob() As String, rsb() As Boolean, rsc() As String, wef As Single, rit As Single, Unit2() As Single, Unit1() As Single, add3 As Boolean, rsd() As Boolean

    ''' <summary>
    ''' Adds one curve to slot PlotCol1. The undo entry is pushed first, so it is recorded even when
    ''' the curve is then refused or PlotOverlay1 stops the method. Any run-time error jumps to
    ''' errcur, which skips GetSubChart and leaves the slot only partly filled.
    ''' </summary>
    Public Sub PlotCurve1()

        Dim kra As Single

        On Error GoTo errcur

        add3 = add1 'added to fix error on reading in curve values from null start depth by overloaded y axis curves.


        Call UnDoStatus()
        Me.UndoDrawToolStripMenuItem.Enabled = True
        ub = ub + 1

        ReDim Preserve cz(ub)
        cz(ub) = "UndoCurveBox"

        UndoDisabled = True
        If PlotOverlay1 = True Then Exit Sub
        CurveCol2 = 0

        ris = Filter1
        SurveyTitlu = CurveFile

        rit = BotDepth1
        wef = TopDepth1
        mpo = StepDepth1

        lus = False
        nyu = False
        kra = 0


        PlotCol = PlotCol1
        ' Slots run from 1 to 5. A sixth curve is refused with a message before any slot array is
        ' written.
        If PlotCol > 5 Then
            lou = "You Have Exceeded 5 Curves on One Plot. Delete Some Curves"
            Call MsgBox(lou, MsgBoxStyle.Exclamation, "Plotting Error")
            Exit Sub
        End If
        CurveArrays()
        rsd(PlotCol) = True
        mrd(PlotCol) = CurveGrid1
        rsf(PlotCol) = CurveTitle1

        rsi(PlotCol) = Unit1c


        CurveCol2 = CurveCol1

        jkm(PlotCol) = PlotUnits1
        rsh(PlotCol) = PlotTitle1
        rsOverlay(PlotCol) = PlotOverlay1
        rsg(PlotCol) = PlotCol1
        rsb(PlotCol) = PlotScale1
        rsc(PlotCol) = CurveChartType1

        ' NullDepth1 becomes the slot's null marker; rows whose value equals it are ignored when
        ' the value range is computed below.
        rse(PlotCol) = NullDepth1

        Filur(PlotCol) = 0
        ic = NumHead1
        lob(PlotCol) = CurveChartType1
        lus = False
        Dim a As Single, pw As Short, mpu As String, cv As String, fdpr As Single, po As String, ug As String, me1 As Integer
        Dim dd As Single, lc As String, sz As Boolean, du As String, ye As String, arr1 As String, duu As String, kr As String


        ' ris picks the file layout. Values 1 and 2 read whitespace-separated rows after a ~A
        ' line, 6 reads delimited text after NumHead1 header lines, and 5 reads comma-separated
        ' rows after a ~Ascii line. Any other value reads nothing and leaves Filur at 0.
        Select Case ris
            Case 1, 2
                Dim bs As New System.IO.FileStream(CurveFile, IO.FileMode.Open)
                Dim sr As New System.IO.StreamReader(bs)

                Do While (sr.EndOfStream <> True)

                    lun = sr.ReadLine

                    ' Lines before the ~A marker are skipped. The marker line itself is consumed,
                    ' and the next line, with its leading spaces removed, becomes the first row.
                    If Strings.Left(lun, 2) = "~A" Then
                        lus = True
                        lun = sr.ReadLine
                        lun = LTrim(lun)
                    End If

                    If lus = True Then

                        Filur(PlotCol) = Filur(PlotCol) + 1
                        po = ""
                        cv = ""
                        kra = 1
                        ' Finds the first non-blank character. The depth token runs from there to
                        ' the next space, so a row holding a single token stores no depth.
                        For dd = 1 To Len(lun)

                            lc = Mid(lun, dd, 1)

                            If lc <> " " Then
                                fdpr = dd
                                Exit For
                            End If

                        Next
                        For dd = fdpr To Len(lun)

                            lc = Mid(lun, dd, 1)

                            If lc = " " Then
                                po = Mid(lun, fdpr, dd - fdpr)
                                lud(PlotCol, Filur(PlotCol)) = Val(po)
                                Exit For
                            End If

                        Next

                        kra = 0
                        sz = False

                        ' Counts whitespace-separated tokens; token CurveCol2 + 1 is the value, so
                        ' CurveCol2 = 0 would pick the depth itself. For the row '100.5  23.4
                        ' 7.1' with CurveCol2 = 1, kra reaches 2 at '23.4' and fdpr marks its
                        ' start.
                        For dd = 1 To Len(lun)

                            lc = Mid(lun, dd, 1)


                            If lc = " " Then
                                sz = False
                            End If
                            If lc <> " " Then
                                If sz = False Then
                                    kra = kra + 1
                                    sz = True
                                End If

                                If kra = CurveCol2 + 1 Then
                                    fdpr = dd
                                    Exit For
                                End If
                            End If

                        Next

                        mpu = ""

                        For dd = fdpr To Len(lun)

                            lc = Mid(lun, dd, 1)

                            ' The token ends at a space or at the last character. At line end the
                            ' length includes that character, so '23.4' at the end of a row is
                            ' read whole.
                            If lc = " " Or dd = Len(lun) Then
                                If lc = " " Then
                                    mpu = Mid(lun, fdpr, dd - fdpr)
                                Else
                                    mpu = Mid(lun, fdpr, dd - fdpr + 1)
                                End If
                                par(PlotCol, Filur(PlotCol)) = Val(mpu)

                                Exit For
                            End If

                        Next


                    End If

                    ' With add3 set, the line after each processed line is discarded, both before
                    ' and after the marker.
                    If add3 = True Then
                        ug = sr.ReadLine
                    End If


                Loop

                sr.Close()
                bs.Close()
            Case 6
                Dim bs1 As New System.IO.FileStream(CurveFile, IO.FileMode.Open)
                Dim sr1 As New System.IO.StreamReader(bs1)

                ' Skips the ic header lines so that reading starts at the first data row.
                For dd = 1 To ic
                    lun = sr1.ReadLine
                Next

                Do While (sr1.EndOfStream <> True)

                    lun = sr1.ReadLine
                    Filur(PlotCol) = Filur(PlotCol) + 1
                    mpu = ""
                    cv = ""
                    du = ""
                    ye = ""
                    ' pw and kra are field counters. Starting them at 1 for columns above 1 means
                    ' the first delimiter moves the count to 2, so the second field begins right
                    ' after it.
                    If CurveCol2 > 1 Then
                        pw = 1
                    Else : pw = 0
                    End If ' for no depth check for +1 on nullstart
                    If PlotColDepth1 > 1 Then
                        kra = 1
                    Else : kra = 0
                    End If

                    ' Walks the row counting delimiters until the count equals PlotColDepth1. It
                    ' then copies that field, starting just after the delimiter (or at the row
                    ' start for column 1), up to the next delimiter or the row end. For 'a,b,c'
                    ' with PlotColDepth1 = 3, the count reaches 3 at the second comma and 'c' is
                    ' read. The copied text keeps its closing delimiter, and Val takes only the
                    ' leading number.
                    For a = 1 To Len(lun)
                        du = Mid(lun, a, 1)
                        ye = ye + du
                        If du = Delimiter1 Or PlotColDepth1 = 1 Then
                            arr1 = ""
                            duu = ""
                            kra = kra + 1
                            If kra = PlotColDepth1 + 1 Then Exit For
                            If kra = PlotColDepth1 Then
                                If PlotColDepth1 > 1 Then
                                    For dd = a + 1 To Len(lun)
                                        arr1 = Mid(lun, dd, 1)
                                        duu = duu + arr1
                                        If arr1 = Delimiter1 Or dd = Len(lun) Then
                                            lud(PlotCol, Filur(PlotCol)) = Val(duu)
                                            Exit For
                                        End If
                                    Next dd
                                Else
                                    For dd = a To Len(lun)
                                        arr1 = Mid(lun, dd, 1)
                                        duu = duu + arr1
                                        If arr1 = Delimiter1 Or dd = Len(lun) Then
                                            lud(PlotCol, Filur(PlotCol)) = Val(duu)
                                            Exit For
                                        End If
                                    Next dd
                                End If
                            End If
                        End If
                    Next a
                    me1 = a
                    ' Repeats the same scan for the value column CurveCol2, using pw as the
                    ' counter, and fills par for the row.
                    For a = 1 To Len(lun)
                        du = Mid(lun, a, 1)
                        ye = ye + du
                        If du = Delimiter1 Or CurveCol2 = 1 Then
                            arr1 = ""
                            duu = ""
                            pw = pw + 1
                            If pw = CurveCol2 + 1 Then Exit For
                            If pw = CurveCol2 Then
                                If CurveCol2 > 1 Then
                                    For dd = a + 1 To Len(lun)
                                        arr1 = Mid(lun, dd, 1)
                                        duu = duu + arr1
                                        If arr1 = Delimiter1 Or dd = Len(lun) Then
                                            par(PlotCol, Filur(PlotCol)) = Val(duu)
                                            Exit For
                                        End If
                                    Next dd
                                Else
                                    For dd = a To Len(lun)
                                        arr1 = Mid(lun, dd, 1)
                                        duu = duu + arr1
                                        If arr1 = Delimiter1 Or dd = Len(lun) Then
                                            par(PlotCol, Filur(PlotCol)) = Val(duu)
                                            Exit For
                                        End If
                                    Next dd
                                End If
                            End If
                        End If
                    Next a

                Loop


                sr1.Close()
                bs1.Close()
            Case 5
                Dim bs2 As New System.IO.FileStream(CurveFile, IO.FileMode.Open)
                Dim sr2 As New System.IO.StreamReader(bs2)
                Do While (sr2.EndOfStream <> True)
                    kr = sr2.ReadLine

                    ' As with "~A" above, the line after the marker is the first data row.
                    If Strings.Left(kr, 6) = "~Ascii" Then
                        lus = True
                        kr = sr2.ReadLine
                    End If
                    If lus = True Then

                        Filur(PlotCol) = Filur(PlotCol) + 1
                        po = ""
                        cv = ""
                        kra = 1

                        ' The depth is everything before the first comma.
                        For dd = 1 To Len(kr)
                            lc = Mid(kr, dd, 1)
                            If lc = "," Then Exit For
                            po = po + lc
                        Next
                        lud(PlotCol, Filur(PlotCol)) = Val(po)

                        ' kra counts commas starting from 1. While kra equals CurveCol2, the
                        ' character after each position is appended to cv. For '100,5.2,7' with
                        ' CurveCol2 = 2, cv becomes '5.2,' and Val gives 5.2.
                        For dd = 1 To Len(kr)
                            mpu = Mid(kr, dd, 1)
                            If mpu = "," Then kra = kra + 1

                            If kra = CurveCol2 + 1 Then Exit For

                            If kra = CurveCol2 Then
                                mpu = Mid(kr, dd + 1, 1)
                                cv = cv + mpu

                            End If

                        Next
                        par(PlotCol, Filur(PlotCol)) = Val(cv)

                        ' A row starting with # ends the data. The count drops by 2, which removes
                        ' this row and the one before it from the rows counted in Filur.
                        If Strings.Left(kr, 1) = "#" Then
                            Filur(PlotCol) = Filur(PlotCol) - 2
                            Exit Do
                        End If
                    End If
                    If add3 = True Then
                        kr = sr2.ReadLine
                    End If
                Loop

                sr2.Close()
                bs2.Close()

        End Select
        ' Start values lie far outside any real reading, so the first row sets each minimum and
        ' maximum.
        krc = 9.9E+21F
        krd = 9.9E+21F
        krb = -9.9E+21F
        kre = -9.9E+21F
        For dd = 1 To Filur(PlotCol)


            If lud(PlotCol, dd) > kre Then kre = lud(PlotCol, dd)
            If lud(PlotCol, dd) < krd Then krd = lud(PlotCol, dd)

            ' Rows equal to the slot's null value are left out of the value range but still count
            ' toward the depth range.
            If par(PlotCol, dd) <> rse(PlotCol) Then
                If par(PlotCol, dd) > krb Then krb = par(PlotCol, dd)
                If par(PlotCol, dd) < krc Then krc = par(PlotCol, dd)

            End If
        Next dd

        ' A very wide value range is scaled down by 100, so 0 to 200000 becomes 0 to 2000. A flat
        ' range sets the maximum to 1 so the axis keeps a span. For example, all values 5 gives
        ' krb 1 and krc 5, which the swap below turns into 5 and 1.
        If krb - krc > 100000 Then
            krb = krb / 100
            krc = krc / 100
        End If

        If krb - krc = 0 Then
            krb = 1
            ufi = 0
        End If
        If kre - krd > 10000000 Then
            kre = kre / 100

            ' A zero depth minimum is kept as it is; otherwise both depth ends are divided by 100.
            If krd <> 0 Then
                krd = krd / 100
            Else
                krd = 0
            End If

        End If
        If kre - krd = 0 Then
            kre = 1
            ufe = 0
        End If


        ' The slot's depth bounds come from TopDepth1 and BotDepth1, not from the scanned kre and
        ' krd.
        Unit2(PlotCol) = rit
        Unit1(PlotCol) = wef

        Par1(PlotCol) = krb
        par2(PlotCol) = krc
        Lud1(PlotCol) = Unit2(PlotCol)
        Lud2(PlotCol) = Unit1(PlotCol)

        ' Ensures Par1 holds the larger value bound. If every row was null or none was read, krb
        ' and krc keep their start values and are swapped here, giving 9.9E+21 and -9.9E+21.
        If krb < krc Then
            Par1(PlotCol) = krc
            par2(PlotCol) = krb
            krc = par2(PlotCol)
            krb = Par1(PlotCol)
        End If


        Call GetSubChart()

errcur:

    End Sub
    ''' <summary>
    ''' Activates the sub chart for the current slot. rsg(PlotCol) holds the slot number, and slots
    ''' 1 to 5 map to SubChartTool2 to SubChartTool6 and PlotSubChart1 to PlotSubChart5.
    ''' CurveToTracks runs before any tool is switched on, and only slot 1 sets SubChart1Used.
    ''' </summary>
    Public Sub GetSubChart()
        CurveToTracks()

        If rsg(PlotCol) = 1 Then

            w12 = True
            SubChart1Used = True

            SubChartTool2.Active = True

            Call PlotSubChart1()
        End If

        If rsg(PlotCol) = 2 Then
            w13 = True

            SubChartTool3.Active = True

            Call PlotSubChart2()

        End If

        If rsg(PlotCol) = 3 Then

            w14 = True
            SubChartTool4.Active = True

            Call PlotSubChart3()

        End If
        If rsg(PlotCol) = 4 Then
            w15 = True

            SubChartTool5.Active = True

            Call PlotSubChart4()
        End If

        If rsg(PlotCol) = 5 Then

            w15 = True
            SubChartTool6.Active = True

            Call PlotSubChart5()
        End If


    End Sub
    ''' <summary>
    ''' Switches off all five sub chart tools and their fifteen rectangle tools, marks every slot
    ''' unused in rsd, resets LineB1 and redraws through RedrawLog. It uses mub as it stands, so mub
    ''' must already hold tools at indexes 1 to 15.
    ''' </summary>
    Public Sub DeleteSubChart()

        SubChartTool2.Active = False

        mub(1).Active = False
        mub(2).Active = False
        mub(3).Active = False
        rsd(1) = False
        LineB1 = 0


        SubChartTool3.Active = False
        mub(4).Active = False
        mub(5).Active = False
        mub(6).Active = False
        rsd(2) = False

        SubChartTool4.Active = False
        mub(7).Active = False
        mub(8).Active = False
        mub(9).Active = False
        rsd(3) = False

        SubChartTool5.Active = False
        mub(10).Active = False
        mub(11).Active = False
        mub(12).Active = False
        rsd(4) = False

        SubChartTool6.Active = False
        mub(13).Active = False
        mub(14).Active = False
        mub(15).Active = False

        rsd(5) = False

        Call RedrawLog()

    End Sub

    ''' <summary>
    ''' Performs the same reset as DeleteSubChart, but first reloads mub from LabelTools and does
    ''' not redraw afterward. On Error Resume Next lets each later step run even if an earlier one
    ''' fails, such as when a mub entry is missing.
    ''' </summary>
    Public Sub DeleteSubChart2()
        On Error Resume Next
        ' The sub charts' three labels each are the ones InitClassLabel made.
        mub = LabelTools
        SubChartTool2.Active = False
        mub(1).Active = False
        mub(2).Active = False
        mub(3).Active = False
        rsd(1) = False
        LineB1 = 0

        SubChartTool3.Active = False
        mub(4).Active = False
        mub(5).Active = False
        mub(6).Active = False
        rsd(2) = False

        SubChartTool4.Active = False
        mub(7).Active = False
        mub(8).Active = False
        mub(9).Active = False
        rsd(3) = False

        SubChartTool5.Active = False
        mub(10).Active = False
        mub(11).Active = False
        mub(12).Active = False
        rsd(4) = False

        SubChartTool6.Active = False
        mub(13).Active = False
        mub(14).Active = False
        mub(15).Active = False
        rsd(5) = False

    End Sub


End Class

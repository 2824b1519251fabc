' Holds the shared state and working routines of a spreadsheet-style MDI program whose child
' sheets each show a FlexCell grid. Public module fields carry data between routines: grid text in
' DataB and DataD, per-row numbers in Min1 to Min4, column indexes, plot extents and fonts, and
' per-sheet flags in FState indexed by each child window's Tag. The grid routines act on
' MDIForm1.ActiveMdiChild.ActiveControl, so the wanted sheet must be active and its grid focused
' before they run. A typical path reads the grid with ReadGrid or ReadGridPrint and transforms the
' arrays by sorting, converting or formatting. It then calls GenNew to open a fresh sheet, and
' PlaceText or PlaceConvertText writes the result there and releases the arrays.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Math
Imports LogicNP.CryptoLicensing
Imports FlexCell

Module Module1
    ''' <summary>
    ''' Filen(1) to Filen(4) mirror the four recent-file menu items that UpDateMenu reorders; slot 0
    ''' is not used by it.
    ''' </summary>
    Public Desc(25), Filen(4), AxesTitle(4) As String
    Public ColSet1(18), GlobLeg(20) As Integer
    Public Response As Boolean
    Public SavedRow, SavedCol, SavedStartRow, SavedStartCol, SavedEndRow, SavedEndCol, SavedTopRow, SavedLeftCol As Integer
    Public AppPath As String
    Public StartRow2, NumRows, NextTopRow, ThisRow, LastTopRow, NextRow, TestX, TestY, RowHeight, PixelWidth As Integer
    Public GlobLegText(20), GlobLegText1(20), GlobLegText2(20) As String
    Public X, W1 As Object
    Public GraphType As String
    Public GraphType3 As String
    ''' <summary>
    ''' Grid column numbers (1 to 100) of the fields used for plotting; ReadGrid reads X, Y and Z
    ''' only when the matching index is above 0, and stores 0 otherwise.
    ''' </summary>
    Public XCol, YCol, ZCol, SampleCol, SymbolCol, ColorCol, NameCol As Integer
    Public XYPlot() As XYGraph1
    Public Section1Form() As Section1
    Public DataA() As Single
    ''' <summary>
    ''' Grid text laid out as DataB(column, dataRow): the column matches the grid column, and data
    ''' row n comes from grid row n + 1 because grid row 1 holds the titles.
    ''' </summary>
    Public DataB(,) As String
    Public DataC() As String
    ''' <summary>
    ''' Numbers parsed per data row, indexed like DataB's second dimension; ReadGrid fills Min1 with
    ''' X, Min2 with Y, Min3 with Z and Min4 with an elevation, and CalcStats1 sorts Min1 in place.
    ''' </summary>
    Public Min1() As Single
    Public Min2() As Single
    Public Min3() As Single
    Public Min4() As Single
    ''' <summary>
    ''' Colour and symbol numbers per data row, taken from ColorCol and SymbolCol or generated by
    ''' ReadGrid when AutoColor or AutoSymbol is set.
    ''' </summary>
    Public Color() As Single
    Public Symbol() As Single
    Public Sample() As String
    ''' <summary>
    ''' Count of data rows from the last grid read; zeroed when a read is rejected, and used as the
    ''' loop bound by the sort, convert, format and statistics routines.
    ''' </summary>
    Public Num As Single
    ''' <summary>
    ''' Titles from grid row 1, indexed by column; each read routine re-creates it with slots 0 to
    ''' 100.
    ''' </summary>
    Public ColTitle() As String
    Public GlobStrike As Single
    Public Main1Height As Integer
    Public Search1, Search2, Replace1 As String
    Public Replace2, ReplaceAll As Integer
    Public Filename1 As String
    Public Cancel1 As Integer
    Public View As Boolean
    Public NoLabels As Integer
    Public Title11 As String
    Public Xconv, YConv As Single
    Public Noconversion As Boolean
    Public DTables As Integer
    Public ScreenWidth, ScreenHeight As Single
    Public MainName As String
    Public XVal() As Single
    Public ReadStatus As Integer
    Public ArrayCount, OpenFile, NewFile, NamedFile, ArrayCount2, ArrayCount3, ArrayCount4, ArrayCount5 As Integer
    Public StartRow, StartCol, StartCol2 As Integer
    Public GraphSize1 As String
    Public MenuEnabled As Integer
    Public DisplayLabels1 As Integer
    Public PrintLabels1 As Integer
    Public Tickmarks1 As Integer
    Public SysRes As Integer
    Public Rockname() As String
    Public Thisname As String
    Public Fieldlines1 As Integer
    Public SmallFonts As String
    Public CancelSelect As Integer
    ''' <summary>
    ''' Copy of all 100 grid columns made by ReadGridPrint, laid out like DataB; ConvertChem1 picks
    ''' columns from it by title.
    ''' </summary>
    Public DataD(,) As String
    Public SelectExit As Integer
    ''' <summary>
    ''' Columns in use: the read routines set it from the header row, and PlaceText,
    ''' PlaceConvertText, GenSort1 and FormatData loop up to it.
    ''' </summary>
    Public NumCols As Integer
    ''' <summary>
    ''' Decimal places FormatData writes, 0 to 6; any other value leaves the cells as they are.
    ''' </summary>
    Public Prec1 As Integer
    Public DefaultColor As Integer
    Public ReDraw As Integer
    Public FontColor1 As Integer
    Public MRight As Boolean
    Public dbasePath As String
    Public Formula11 As String
    Public FormatAll As Boolean
    Public Locked As Boolean
    Public UndoCol1, UndoCol2, UndoRow1, UndoRow2 As Integer
    Public UndoText1 As String
    Public UndoEdit As Boolean
    Public ClipCol1, ClipCol2, ClipRow1, ClipRow2 As Integer
    ''' <summary>
    ''' CancelSearch is polled once per row by the search loops and cleared when acted on. AutoColor
    ''' and AutoSymbol make ReadGrid number the rows' colours and symbols itself instead of reading
    ''' them from the grid.
    ''' </summary>
    Public CancelSearch, AutoColor, AutoSymbol, SwapRowCol As Boolean
    Public LinePlot As Boolean
    ''' <summary>
    ''' Grid column GenSort1 orders the rows by.
    ''' </summary>
    Public SortCol As Integer
    Public SelFont As String
    Public SelFontSize As Single
    Public SelFontBold As Boolean
    Public SelColor As Integer
    Public SelFontItalic As Boolean
    Public ShowAxesT As Boolean
    Public ShowTitle As Boolean
    Public ChangeFont As Boolean
    Public SelSymbol As Single
    Public PNumCols As Integer
    Public WinDir As String
    Public HelpFile As String
    Public FilenamePlot As String
    Public Filter1 As Integer
    Public PlotFile1, PlotFile2 As Boolean
    ''' <summary>
    ''' X and Y extents ReadGrid takes over Min1 and Min2; it seeds them with plus and minus 9.9E+21
    ''' so the first data row replaces both bounds.
    ''' </summary>
    Public GlobXMin, GlobXMax, GlobYMin, GlobYMax As Single
    Public AutoPlotScale As Boolean
    Public AxesTFont1 As String
    Public AxesTFontBold1 As Boolean
    Public AxesTFontUnderline1 As Boolean
    Public AxesTFontStrikeOut1 As Boolean
    Public AxesTFontSize1 As Single
    Public AxesTFontItalic1 As Boolean
    Public AxesTFontColor1 As Integer
    Public TitleFont1 As String
    Public TitleFontBold1 As Boolean
    Public TitleFontUnderline1 As Boolean
    Public TitleFontStrikeOut1 As Boolean
    Public TitleFontSize1 As Single
    Public TitleFontItalic1 As Boolean
    Public TitleFontColor1 As Integer
    Public AxesFont1 As String
    Public AxesFontBold1 As Boolean
    Public AxesFontSize1 As Single
    Public AxesFontItalic1 As Boolean
    Public AxesFontUnderline1 As Boolean
    Public AxesFontStrikeOut1 As Boolean
    Public AxesFontColor1 As Integer
    Public Username As String
    Public CompanyName As String
    Public TitleColor1 As Integer
    Public AxesColor1 As Integer
    Public AxesTColor1 As Integer
    Public dbasePath2 As String
    Public ClassTables As Boolean
    Public DRRadius As Single
    Public DRAspect As Single
    Public dbasePathmin As String
    Public dbasePathgchem As String
    Public dbasePathemin As String
    Public dbasePathpet As String
    Public dbasePathxrd As String
    Public dbasePathrfmin As String
    Public ClassPlutonic As Boolean
    Public ClassUMafic As Boolean
    Public ClassVolc As Boolean
    Public Borderstyle1 As Short
    Public FillPat1 As HatchStyle
    Public MinYTLog1 As Single
    Public MaxYTLog1 As Single
    Public MinXT1 As Single
    Public MaxXT1 As Single
    Public MinYT1 As Single
    Public MaxYT1 As Single
    Public MinXTLog1 As Single
    Public MaxXTLog1 As Single
    Public Cycles1 As Single
    Public SpreadFont1 As String
    Public SpreadFontSize As Single
    Public SpreadFontItalic As Boolean
    Public SpreadFontBold As Boolean
    Public Delimiter1 As String
    Public Skip1 As Short
    ''' <summary>
    ''' Outputs of CalcStats1, all taken over Min1(1) to Min1(Num).
    ''' </summary>
    Public MaxVal1 As Single
    Public MinVal1 As Single
    Public Median1 As Single
    Public StdDev1 As Single
    Public Mean1 As Single
    Public GraphicsFile As String
    Public RockColor1 As Boolean
    Public Birefringence1 As Boolean
    Public SedSymbols1 As Boolean
    Public GeoAge1 As Boolean
    Public Roundness1 As Boolean
    Public Volume1 As Boolean
    Public Grainsize1 As Boolean
    Public Grainsize2 As Boolean
    Public PaleoSymbols1 As Boolean
    Public Registered1 As Boolean
    Public Periodic1 As Boolean
    Public TimeScale1 As Boolean
    Public Ratio1 As Single
    Public Ratio2 As Single
    Public GlobPatFont As String
    Public GlobPatSize As Single
    Public GlobPatType As Single
    Public GlobDrawPen As Boolean
    Public SymbSize1 As Single
    Public BordSize1 As Single
    Public PapSize3 As Integer
    Public PapSizeDesc As String
    Public Orient2 As Integer
    Public PapWidth3 As Single
    Public PapHeight3 As Single
    Public NumCopies As Integer
    Public LoadedForm As Boolean
    Public ColHead1 As String
    Public GlobDrawPat As Boolean
    Public GlobPenWidth As Integer
    Public NewSymbolFont As Font
    Public NewSymbolColor As System.Drawing.Color
    Public SymbolSolid As Boolean
    Public EnteredCell1 As Boolean
    Public GraphicsFile1 As String
    Public Filter2 As Boolean
    Public XplotSize As Single
    Public YPlotSize As Single
    Public Quick3D1 As Boolean
    Public NoFill1 As Boolean
    Public ColModel As Short
    Public Polymodel As Short
    ''' <summary>
    ''' License code GetLIcenseInfo saves into the license store when the stored license can't be
    ''' loaded or has the status it tests for.
    ''' </summary>
    Public LicenseCode1 As String
    Public Zlabel1 As Boolean
    Public MForm As MDIForm1
    Public Nolabels1 As Boolean
    Public IDLabel1 As Boolean
    ''' <summary>
    ''' Sheet forms opened by GenNew, indexed by ArrayCount, the same number GenNew stores in the
    ''' form's Tag.
    ''' </summary>
    Public Main() As Main1
    ''' <summary>
    ''' Flags for each sheet, indexed by the child window's Tag, so the Tag must be set before any
    ''' routine writes here.
    ''' </summary>
    Public FState() As FormState
    ''' <summary>
    ''' This machine's code as reported by CryptoLicensing, recorded by GetLIcenseInfo.
    ''' </summary>
    Public MachCode As String
    Public Autosizemap1 As Boolean
    ''' <summary>
    ''' These share names with LSQFIT2's parameters; inside LSQFIT2 the parameters hide them, so the
    ''' fit only reads and writes these fields when a caller passes them in as arguments.
    ''' </summary>
    Public SDEV As Double
    Public SX1() As Double
    Public SY1() As Double
    Public COEF() As Double
    Public MDEG As Integer
    Public Npts As Integer
    Public LinX1() As Double
    Public LinY1() As Double
    Public LinX2() As Double
    Public LinY2() As Double
    Public YCol1, YCol2, YCol3 As Short
    Public ArrayCount8 As Integer
    Public ArrayCount9 As Integer
    Public MultiBar1 As Boolean
    Public GlobDatum2 As Single
    Public aspratio As Single
    Public GlobUnit1 As String
    Public UseTrueDip As Boolean
    Public TopoScale1 As Boolean
    Public UseBear As Boolean
    Public UseEasting As Boolean
    Public CalcTrueDistance As Boolean
    Public GlobSelHoleID() As String
    Public ManualX As Boolean
    Public PapSizeSec1 As String
    Public Autoscale1 As Boolean
    Public BottCol, DatumCol, TopCol As Integer
    Public GlobYMinSect, GlobYMaxSect As Single
    Public CorrIncl1 As Boolean
    Public UndoSection As Boolean
    Public DrawSection As Boolean
    Public GlobSelx() As Single
    Public GlobSElY() As Single
    Public SelColorg As System.Drawing.Color
    Public LineWidth1 As Single
    Public LineStyle1 As System.Drawing.Drawing2D.DashStyle
    Public GlobNum2, GlobStrikePat As Integer
    Public GlobStrikeVal, GlobStrikeSize As Single
    Public GlobNumLeg As Integer
    Public GlobPLotLeg1, GlobPLotTem As Boolean
    Public GlobPatCol() As System.Drawing.Color
    Public ChangeScale1 As Boolean
    Public NorthArr1 As Integer
    Public PlanLegend As Boolean
    Public DepthLabel As Boolean
    Public IDLabel As Boolean
    Public SymbolLabel2() As Integer
    Public SymbolColor2() As System.Drawing.Color
    Public SymbolFont2() As String
    Public NumSymbol2 As Integer

    ''' <summary>
    ''' Flags one sheet carries: Edit1 is set True by GenSort1, ConvertChem1 and PlaceConvertText
    ''' and False when a sheet is created, opened or saved; GraphType starts as "Not Defined" in
    ''' GenNew; Sort is set by GenSort1 and Convert by PlaceConvertText.
    ''' </summary>
    Public Structure FormState
        Dim Edit1 As Boolean
        Dim Save1 As Boolean
        Dim SaveAs1 As Boolean
        Dim Loaded As Boolean
        Dim GraphType As String
        Dim Convert As Boolean
        Dim Sort As Boolean
    End Structure

    Public Const TWIPS1 As Integer = 1
    Public Const POINTSUNIT1 As Integer = 2
    Public Const PIXELS1 As Integer = 3
    Public Const CHARACTERS1 As Integer = 4
    Public Const INCHES1 As Integer = 5
    Public Const MILLIMETERS1 As Integer = 6
    Public Const CENTIMETERS1 As Integer = 7

    Public Property myCell() As DataGridCell
        Get
        End Get
        Set(ByVal value As DataGridCell)
        End Set
    End Property

    ''' <summary>
    ''' Checks the CryptoLicensing license at start-up and ends the program when the evaluation
    ''' dialog returns False. It reads this machine's code first and keeps it in MachCode so the
    ''' expiry message can show it.
    ''' </summary>
    Public Sub GetLIcenseInfo()
        Dim MachineCode0 As String
        Dim PublicKey As String = "<<public key>>"

        Dim myLicense As New CryptoLicense("<<license code>>", PublicKey)
        ' A second, unconfigured instance is used only to read the local machine code.
        Dim myLicense1 As New CryptoLicense

        MachineCode0 = myLicense1.GetLocalMachineCodeAsString
        MachCode = MachineCode0

        ' The storage mode is set before Load so that loading and the Save below use the same
        ' store.
        myLicense.StorageMode = CType(2, LicenseStorageMode)
        ' When the license can't be loaded, or its status equals the value tested here,
        ' LicenseCode1 replaces the stored code and is saved, so LicenseCode1 must already hold
        ' the user's code when this runs.
        If myLicense.Load = False Or myLicense.Status = CType(262144, LicenseStatus) Then
            myLicense.LicenseCode = LicenseCode1
            myLicense.Save()
        End If

        'If the program is not yet registered and the evaluation period has expired,
        'show the Evaluation Expired dialog and quit.
        If myLicense.ShowEvaluationInfoDialog("LogplotMS V1", "http://www.vendor.example/order.htm") = False Then
            ' The machine code goes into the message because the key the user asks for is issued
            ' against it.
            Expired1.TextBox1.Text = "Your evaluation has expired, purchase a license key and email your user name and serial number: (" & MachineCode0 & ") to support@vendor.example to get your registration key"
            Expired1.ShowDialog()
            ' Application.Exit only asks the message loops to close; the End that follows stops
            ' the process at once, so no code after this check runs.
            Application.Exit()
            End
        Else
            If myLicense.IsEvaluationLicense Then
            End If
        End If

        ' This step is important! 
        ' CryptoLicense implements IDisposable interface and as such 
        ' you must call Dispose method on each instance when you no 
        ' longer need it.
        myLicense.Dispose()


    End Sub

    ''' <summary>
    ''' Fits a polynomial of degree MDEG to NPts points (SX1, SY1) by building polynomials
    ''' orthonormal over the x values one degree at a time, projecting y onto each and summing the
    ''' projections. PHI and PHIM1 hold the current and previous basis values at each point, AK1 the
    ''' current basis polynomial's power-series coefficients and AK the running fit. COEF(1)
    ''' receives the constant term and COEF(d + 1) the x^d coefficient, so COEF needs at least MDEG
    ''' + 2 slots; SDEV receives the residual deviation.
    ''' </summary>
    Public Sub LSQFIT2(ByRef NPts As Long, ByRef SX1() As Double, ByRef SY1() As Double, ByRef MDEG As Integer, ByRef SDEV As Double, ByRef COEF() As Double)
        'LEAST SQUARES CURVE FIT TO STRAIGHT LINES OR POLYNOMIALS  USING A MODIFICATION
        'OF FORSYTHE'S METHOD DESCRIBED BY CONTE
        Dim I As Integer
        Dim MP1, MM1, K, K0, KM1, C12, H, H1 As Double
        Dim PHI(), AK(), AK1(), AJM1(), PHIM1(), SUM(), aj, aj0, beta, ADEV As Double

        On Error GoTo line1
        MP1 = MDEG + 1
        ' The coefficient arrays reach index MDEG + 1 because index 1, not 0, holds the constant
        ' term.
        ReDim AJM1(MP1), AK1(MP1), PHIM1(NPts), PHI(NPts), AK(MP1), SUM(NPts)
        C12 = Sqrt(NPts)
        K0 = C12
        '
        For I = 0 To NPts - 1
            ' The degree-0 basis is the constant 1/sqrt(NPts), chosen so its squares sum to 1 over
            ' the points.
            PHI(I) = 1 / K0
        Next I
        '
        K = C12
        aj = 0
        For I = 0 To NPts - 1
            ' aj is the mean of x weighted by PHI squared; it becomes the shift in the recurrence
            ' for the next degree.
            aj = aj + SX1(I) * PHI(I) ^ 2
        Next I
        '
        beta = 0.0
        ' beta is y projected onto the current basis. For degree 0, AK(1) = beta / sqrt(NPts) is
        ' the mean of y: with y = 2, 4, 6, 8, beta = 20 / 2 = 10 and AK(1) = 10 / 2 = 5.
        For I = 0 To NPts - 1
            beta = beta + SY1(I) * PHI(I)
        Next I
        AK1(1) = 1 / K
        AK(1) = AK1(1) * beta
        For I = 0 To NPts - 1
            ' SUM holds each point's fitted value so far; the residuals are taken from it after
            ' every degree.
            SUM(I) = SUM(I) + beta * PHI(I)
        Next I
        ' Each pass adds one degree. MDEG is the caller's variable, passed ByRef, and serves as
        ' the loop counter, so the caller sees it change; on return it holds one more than the
        ' degree passed in. With MDEG 0 the loop body never runs, so COEF is not written and SDEV
        ' is 0.
        For MDEG = 2 To MP1
            KM1 = K
            aj0 = aj
            K = 0.0
            For I = 0 To NPts - 1
                H = PHI(I)
                ' Three-term recurrence: the next basis is (x - aj0) times the current one minus
                ' KM1 times the previous one, which keeps it orthogonal to both; H saves the
                ' current value so PHIM1 can take it.
                PHI(I) = (SX1(I) - aj0) * PHI(I) - KM1 * PHIM1(I)
                PHIM1(I) = H
                K = K + PHI(I) ^ 2
            Next I
            ' K is the new basis's norm; dividing by it makes the squares sum to 1 again.
            K = Sqrt(K)
            For I = 0 To NPts - 1
                PHI(I) = PHI(I) / K
            Next I
            aj = 0.0
            For I = 0 To NPts - 1
                aj = aj + SX1(I) * PHI(I) ^ 2
            Next I
            beta = 0.0
            For I = 0 To NPts - 1
                beta = beta + PHI(I) * SY1(I)
            Next I
            ' Rebuilds AK1 for the new basis from the highest index down, so AK1(MM1 - 1) still
            ' holds the old coefficient when it is read. Multiplying by x moves each coefficient
            ' up one index, and AJM1 supplies the basis before the current one.
            For I = 0 To MDEG
                MM1 = MDEG - I
                H1 = AK1(MM1)
                If MM1 > 1 Then GoTo 15
                C12 = 0.0
                GoTo 20
15:             C12 = AK1(MM1 - 1)
20:             C12 = C12 - aj0 * AK1(MM1) - KM1 * AJM1(MM1)
                AK1(MM1) = C12 / K
                AJM1(MM1) = H1
            Next I
            For I = 0 To NPts - 1
                SUM(I) = SUM(I) + beta * PHI(I)
            Next I
            ' AK gains beta times the new basis's coefficients, turning the sum of basis
            ' polynomials into ordinary powers of x; COEF is refreshed on every pass.
            For I = 1 To MP1
                AK(I) = AK(I) + beta * AK1(I)
                COEF(I) = AK(I)
            Next I
            ' ADEV is the root-mean-square residual of the fit so far; MM1 is 0 when the inner
            ' loop above ends, so the sum is divided by NPts - 1.
            ADEV = 0.0
            For I = 0 To NPts - 1
                ADEV = ADEV + (SUM(I) - SY1(I)) ^ 2
            Next I
            ADEV = Sqrt(ADEV / (NPts - MM1 - 1))
            MM1 = MDEG
        Next MDEG
        MDEG = MDEG - 1
        SDEV = ADEV
        Erase AJM1, AK1, PHIM1, PHI, AK, SUM
        Exit Sub
line1:
        ' On a runtime error only the cursor is restored, so COEF, SDEV and MDEG can be left
        ' partly updated.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens a new empty sheet and makes it active. It enables the sheet commands, clears the file
    ''' name, adds a Main1 child to MDIForm1, and stores the new ArrayCount in the child's Tag so
    ''' FState entries can be found from whichever child is active.
    ''' </summary>
    Public Sub GenNew()

        On Error GoTo line1
        Cursor.Current = Cursors.WaitCursor

        Enable1()
        Filename1 = " "
        NamedFile = 0
        ArrayCount = ArrayCount + 1 'increment array counter
        ' Preserve keeps the flags of sheets already open while FState grows by one slot.
        ReDim Preserve FState(ArrayCount)
        ReDim Main(ArrayCount)
        Main(ArrayCount) = New Main1
        Main(ArrayCount).MdiParent = MDIForm1
        Main(ArrayCount).Show()
        ' Show activates the new child, so ActiveMdiChild here is that form; callers rely on this
        ' when they write to the active grid right after GenNew.
        MDIForm1.ActiveMdiChild.Tag = ArrayCount

        FState(MDIForm1.ActiveMdiChild.Tag).Save1 = False
        FState(MDIForm1.ActiveMdiChild.Tag).Edit1 = False
        Cursor.Current = Cursors.Default

        FState(Val(MDIForm1.ActiveMdiChild.Tag)).GraphType = "Not Defined"

        Exit Sub

line1:
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Turns on the file, edit, plot and print commands listed here, which need an open sheet;
    ''' Disable1 turns off the same eleven controls.
    ''' </summary>
    Public Sub Enable1()
        MDIForm1.mnuPrintPreview.Enabled = True
        MDIForm1.mnuSave.Enabled = True
        MDIForm1.mnuSaveAs.Enabled = True
        MDIForm1.mnuImport.Enabled = True
        MDIForm1.mnuEdit.Enabled = True
        MDIForm1.mnuOptions.Enabled = True
        MDIForm1.mnuPlot.Enabled = True
        MDIForm1.mnuCore.Enabled = True
        MDIForm1.butSave.Enabled = True
        MDIForm1.butPrint.Enabled = True
        MDIForm1.butPrintPreview.Enabled = True
    End Sub
    Public Sub Disable1()

        MDIForm1.mnuPrintPreview.Enabled = False
        MDIForm1.mnuSave.Enabled = False
        MDIForm1.mnuSaveAs.Enabled = False
        MDIForm1.mnuImport.Enabled = False
        MDIForm1.mnuEdit.Enabled = False
        MDIForm1.mnuOptions.Enabled = False
        MDIForm1.mnuPlot.Enabled = False
        MDIForm1.mnuCore.Enabled = False
        MDIForm1.butSave.Enabled = False
        MDIForm1.butPrint.Enabled = False
        MDIForm1.butPrintPreview.Enabled = False

    End Sub
    ''' <summary>
    ''' Reads a delimited text file into a newly opened sheet. GenNew runs first, so the active grid
    ''' is the new, empty one. Each line of the file then fills one grid row, split on Delimiter1;
    ''' filter values other than 1 to 4 leave the grid empty.
    ''' </summary>
    Public Sub OpenTextFile(ByVal Filename1 As String, ByVal Delimiter1 As String, ByVal Skip1 As Short, ByVal Filter1 As Short)

        GenNew()
        Cursor.Current = Cursors.WaitCursor
        Dim myGrid As Grid
        Dim fs As System.IO.FileStream
        Dim sr As IO.StreamReader
        Dim line1 As String
        Dim dataArray As Object
        Dim row, i As Integer
        Dim j As Short
        If Main Is Nothing = False Then
            Try
                myGrid = MDIForm1.ActiveMdiChild.ActiveControl
                If myGrid Is Nothing = False Then

                    Select Case Filter1
                        Case 1, 2, 3, 4  'ALL Filter, TextFile (*.txt), Data File (*.dat), CSV (*.csv)
                            fs = New System.IO.FileStream(Filename1, IO.FileMode.Open)
                            sr = New System.IO.StreamReader(fs)

                            row = 0
                            myGrid.AutoRedraw = False
                            ' The grid starts with only row 0 and gains one row per line read;
                            ' Cols is widened while loading and set to 101 once the load ends.
                            myGrid.Rows = 1
                            myGrid.Cols = 102

                            While Not sr.EndOfStream
                                line1 = sr.ReadLine()
                                'Parse your file
                                dataArray = Split(line1, Delimiter1)
                                row = row + 1
                                myGrid.Rows = myGrid.Rows + 1
                                j = UBound(dataArray)
                                If j > 101 Then j = 101
                                'Inserts data into fg
                                For i = 0 To j
                                    If row >= Skip1 Then
                                        myGrid.Cell(row, i + 1).Text = dataArray(i)
                                    Else
                                        Exit For
                                    End If
                                Next
                            End While

                            sr.Close()
                            fs.Close()
                    End Select

                    myGrid.AutoRedraw = True ' turn auto redraw back on
                    myGrid.Refresh()
                    ' Keeps at least row 0 and row 1 even when the file was empty.
                    If myGrid.Rows < 2 Then
                        myGrid.Rows = 2
                    End If
                    myGrid.Cols = 101
                End If
            Catch ex As Exception
                ' The message reports the error, but the routine goes on to title the sheet and
                ' mark it as opened.
                MessageBox.Show(Err.Description, "Open Error", MessageBoxButtons.OK)
            End Try
        End If


        MDIForm1.ActiveMdiChild.Text = "Sheet" & NewFile & "-" & Filename1
        FState(MDIForm1.ActiveMdiChild.Tag).Edit1 = False
        FState(MDIForm1.ActiveMdiChild.Tag).Save1 = False 'unsave the public array
        Enable1()
        OpenFile = -1
        Cursor.Current = Cursors.Default
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Moves Filename1 to the top of the four-entry recent-file menu and shifts the names that were
    ''' above it down one place; a new name pushes the fourth off. Example: with A, B, C, D listed,
    ''' opening C gives C, A, B, D and opening E gives E, A, B, C.
    ''' </summary>
    Public Sub UpDateMenu(ByVal Filename1)
        On Error GoTo line1
        ' The list is read back from the menu texts on every call, so the menu itself carries the
        ' list from one call to the next.
        Filen(1) = MDIForm1.ToolStripMenuItem7.Text
        Filen(2) = MDIForm1.ToolStripMenuItem8.Text
        Filen(3) = MDIForm1.ToolStripMenuItem9.Text
        Filen(4) = MDIForm1.ToolStripMenuItem10.Text


        If Filename1 <> Filen(1) Then
            If Filename1 = Filen(2) Then
                Dim temp8 As String
                temp8 = Filen(1)
                Filen(1) = Filen(2)
                Filen(2) = temp8

            ElseIf Filename1 = Filen(3) Then
                Dim temp8 As String

                temp8 = Filen(1)
                Filen(1) = Filen(3)
                Filen(3) = Filen(2)
                Filen(2) = temp8

            ElseIf Filename1 = Filen(4) Then
                Dim temp8 As String

                temp8 = Filen(1)
                Filen(1) = Filen(4)
                Filen(4) = Filen(3)
                Filen(3) = Filen(2)
                Filen(2) = temp8

                'Renumber
            Else
                Dim temp8 As String
                temp8 = Filen(1)
                Filen(1) = Filename1
                Filen(4) = Filen(3)
                Filen(3) = Filen(2)
                Filen(2) = temp8
            End If
        End If
        MDIForm1.ToolStripMenuItem7.Text = Filen(1)
        ' All four items are shown, including any whose text is still empty.
        MDIForm1.ToolStripMenuItem7.Visible = True

        MDIForm1.ToolStripMenuItem8.Text = Filen(2)
        MDIForm1.ToolStripMenuItem8.Visible = True

        MDIForm1.ToolStripMenuItem9.Text = Filen(3)
        MDIForm1.ToolStripMenuItem9.Visible = True

        MDIForm1.ToolStripMenuItem10.Text = Filen(4)
        MDIForm1.ToolStripMenuItem10.Visible = True
        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Routes a find command: index 1 searches the active grid with SearchForT, while 0, 2 and any
    ''' other value do nothing.
    ''' </summary>
    Public Sub GenSearch1(ByVal Index)
        On Error GoTo line1
        Cancel1 = 0
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing = False Then
                Select Case Index
                    Case 0
                        Exit Sub
                    Case 1
                        SearchForT()
                    Case 2

                End Select
            End If
        End If
        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Finds the next cell whose whole text equals Search1 and focuses it. The scan starts just
    ''' after the active cell, covers columns 1 to 100 of each row and wraps from the last row to
    ''' row 1. It reports "Search Completed" when it comes back to the starting cell or reaches the
    ''' blank-row limit below.
    ''' </summary>
    Public Sub SearchForT()
        Dim i, row As Long
        Dim ColStart As Integer
        Dim count9 As Short
        Dim count10 As Long
        Dim text1 As String
        Dim count3 As Short
        Dim row2 As Long

        On Error GoTo line1
        count3 = 0
        count9 = 1
        row2 = 1
        count10 = 1000000

        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub

            StartRow = myGrid.ActiveCell.Row
            If StartRow < 1 Then StartRow = 1
            StartCol = myGrid.ActiveCell.Col
            If StartCol < 1 Then StartCol = 1
            StartCol = StartCol

            'Do another loop Exit on StartRow, Startcol
            row = StartRow
            Do 'ActiveCell is an editbox
                ' count9 is 1 only while the first row is scanned, so only that row starts after
                ' the active cell; every later row starts at column 1.
                If row = StartRow And count9 = 1 Then
                    ColStart = StartCol + 1
                Else
                    ColStart = 1
                End If
                count3 = 0
                For i = ColStart To 100

                    text1 = myGrid.Cell(row, i).Text
                    If text1 = "" Then
                        ' count3 counts empty cells in the current row. Once a row has 99 of them,
                        ' count10 takes the active cell's row, and the search ends when row2, one
                        ' more than the rows finished, exceeds count10 + 2. Example: with the
                        ' active cell in row 5, that happens after seven rows.
                        count3 = count3 + 1
                        If count3 = 99 Then
                            count10 = myGrid.ActiveCell.Row
                            count3 = 0
                        End If

                    End If
                    ' The match test comes first, so on the wrap-around the starting cell itself
                    ' can still be found before the completion test is reached.
                    If Search1 = text1 Then
                        Cursor.Current = Cursors.Default
                        myGrid.Cell(row, i).SetFocus()
                        Exit Sub
                    ElseIf row = StartRow And i = StartCol And count9 = 0 Then ' finishes search and resets startcol
                        MsgBox("Search Completed", MsgBoxStyle.Critical, "Not Found")
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                Next

                row = row + 1
                ' Cancel is checked only between rows and is reset once acted on.
                If CancelSearch = True Then
                    Cursor.Current = Cursors.Default
                    CancelSearch = False
                    Exit Sub
                End If
                count9 = 0
                ' The last grid row is Rows - 1, so reaching Rows wraps the scan to row 1.
                If row = myGrid.Rows Then 'Myrow
                    row = 1
                End If
                row2 = row2 + 1
                If row2 > count10 + 2 Then
                    MsgBox("Search Completed", MsgBoxStyle.Critical, "Search Completed")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Loop
        End If
        Cursor.Current = Cursors.Default
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces every cell whose whole text equals Search1 with Replace1, using the same
    ''' wrap-around scan and stop rules as SearchForT. Unlike the search, the first row starts at
    ''' the active cell itself, and each match is focused before it is overwritten.
    ''' </summary>
    Public Sub ReplaceAllT()
        Dim i, row As Integer
        Dim ColStart As Integer
        Dim count9 As Short
        Dim count10 As Integer
        Dim text1 As String
        Dim count3 As Short
        Dim row2 As Integer


        On Error GoTo line1
        count3 = 0
        count9 = 1
        row2 = 1
        count10 = 1000000

        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub

            StartRow = myGrid.ActiveCell.Row
            If StartRow < 1 Then StartRow = 1
            StartCol = myGrid.ActiveCell.Col
            If StartCol < 1 Then StartCol = 1
            StartCol = StartCol

            'Do another loop Exit on StartRow, Startcol
            row = StartRow
            Do 'ActiveCell is an editbox
                If row = StartRow And count9 = 1 Then
                    ColStart = StartCol
                Else
                    ColStart = 1
                End If
                count3 = 0
                For i = ColStart To 100

                    text1 = myGrid.Cell(row, i).Text
                    If text1 = "" Then
                        count3 = count3 + 1
                        If count3 = 99 Then
                            count10 = myGrid.ActiveCell.Row
                            count3 = 0
                        End If

                    End If
                    If Search1 = text1 Then
                        Cursor.Current = Cursors.Default
                        myGrid.Cell(row, i).SetFocus()
                        myGrid.Cell(row, i).Text = Replace1
                    End If
                    If row = StartRow And i = StartCol And count9 = 0 Then
                        MsgBox("Search/Replace Completed", MsgBoxStyle.Critical, "Completed")
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                Next
                '
                row = row + 1
                If CancelSearch = True Then
                    Cursor.Current = Cursors.Default
                    CancelSearch = False
                    Exit Sub
                End If
                count9 = 0
                If row = myGrid.Rows Then 'Myrow
                    row = 1
                End If
                row2 = row2 + 1
                If row2 > count10 + 2 Then
                    MsgBox("Search/Replace Completed", MsgBoxStyle.Critical, "Search Completed")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Loop
        End If
        Cursor.Current = Cursors.Default
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the active cell's text with Replace1 only when it equals Search1 exactly; it does
    ''' not move on to the next match.
    ''' </summary>
    Public Sub ReplaceT()
        Dim i, row As Integer
        Dim count9 As Short
        Dim count10 As Integer
        Dim count3 As Short
        Dim row2 As Integer


        On Error GoTo line1
        count3 = 0
        count9 = 1
        row2 = 1
        count10 = 1000000

        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub

            row = myGrid.ActiveCell.Row
            If row < 1 Then row = 1
            i = myGrid.ActiveCell.Col
            If i < 1 Then i = 1

            If myGrid.Cell(row, i).Text = Search1 Then
                myGrid.Cell(row, i).Text = Replace1

            End If

        End If
        Cursor.Current = Cursors.Default
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Sorts the rows of the active sheet by SortCol in ascending order and shows the result in a
    ''' new sheet, leaving the source grid as it was. ReadGrid loads the rows into DataB. Whole rows
    ''' are swapped across all NumCols columns so each record stays together, and GenNew plus
    ''' PlaceText write the sorted rows out.
    ''' </summary>
    Public Sub GenSort1()

        On Error GoTo line1
        Cursor.Current = Cursors.WaitCursor

        Call ReadGrid()
        Dim row As Integer
        Dim Flag As Integer = 0
        Dim sw As String
        Dim v1 As Integer
        Dim col As Integer

        Dim text1 As String

        '*****Column Sort Ascending, text values
        If Val(DataB(SortCol, 1)) = 0 And Not Asc(DataB(SortCol, 1)) = Asc(0) Then
            ' Bubble sort: each pass runs from the bottom row up to v1 and carries the smallest
            ' remaining key up to row v1 - 1; a pass without swaps leaves Flag at 0 and sets v1 to
            ' Num to stop early.
            For v1 = 2 To Num
                For row = Num To v1 Step -1
                    ' Compared as text, "10" sorts before "9", since strings compare character by
                    ' character.
                    If DataB(SortCol, row - 1) > DataB(SortCol, row) Then
                        For col = 1 To NumCols
                            sw = DataB(col, row - 1)
                            DataB(col, row - 1) = DataB(col, row)
                            DataB(col, row) = sw
                        Next col ' column
                        Flag = 1 ' If a switch was made, set Flag to 1
                    End If
                Next  ' last "For" indicates top of subscan

                If Flag = 0 Then
                    v1 = Num
                Else
                    Flag = 0
                End If                        ' This resets for the next pass

            Next v1 ' Continue passes

        Else ' Sort the column Ascending, numeric values
            For v1 = 2 To Num
                For row = Num To v1 Step -1
                    If CSng(DataB(SortCol, row - 1)) > CSng(DataB(SortCol, row)) Then
                        For col = 1 To NumCols
                            sw = DataB(col, row - 1)
                            DataB(col, row - 1) = DataB(col, row)
                            DataB(col, row) = sw
                        Next col ' column
                        Flag = 1 ' If a switch was made, set Flag to 1
                    End If
                Next  ' last "For" indicates top of subscan
                If Flag = 0 Then
                    v1 = Num
                Else
                    Flag = 0
                End If ' This resets for the next pass
            Next v1 ' Continue passes

        End If
        ' GenNew makes a new child active, so PlaceText, the FState flags and the Tag below all
        ' refer to the new sheet rather than the one that was read.
        GenNew()
        Call PlaceText()
        FState(MDIForm1.ActiveMdiChild.Tag).Sort = True
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Edit1 = True
        Cursor.Current = Cursors.Default

        Exit Sub

line1:
        text1 = "Sorting Error, Check Data"
        MsgBox(text1, MsgBoxStyle.Exclamation, "Sort Error")
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the active grid into DataB and the per-row arrays used for plotting. Grid row 1 gives
    ''' the titles and NumCols; each following grid row r becomes data row r - 1, until a row blank
    ''' across all NumCols columns is met. Along the way it parses X, Y, Z and elevation into Min1
    ''' to Min4, checks several columns' values, assigns symbols and colours, and tracks the X and Y
    ''' extents. A failed check shows a message, sets Num to 0 and CancelSelect, and leaves the
    ''' arrays partly filled.
    ''' </summary>
    Public Sub ReadGrid()
        Dim row, col As Integer
        Dim i, rows1 As Single
        Dim text1, text2 As String
        Dim count3 As Integer
        Dim Exitr As Boolean
        Dim symbolcount, colorcount As Single
        Dim colorcount2 As Integer

        On Error GoTo line1
        DataB = Nothing
        GlobXMin = 9.9E+21
        GlobYMin = GlobXMin
        GlobXMax = -9.9E+21
        GlobYMax = -9.9E+21
        symbolcount = 0.0
        ReadStatus = -1
        count3 = 0
        Num = 0.0
        ReDim ColTitle(100)
        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub
            col = 1 'header is one row
            ' NumCols becomes the number of titles before the first empty one: 100 when columns 1
            ' to 100 all have titles, and 0 when the first title is empty.
            Do

                ColTitle(col) = myGrid.Cell(1, col).Text

                If ColTitle(col) = "" Then
                    NumCols = col - 1
                    Exit Do
                Else
                    If col >= 100 Then NumCols = 100
                    col = col + 1
                End If

            Loop Until col > 100
            col = 1
            ' Rows - 1 is the last grid row, so every row below the title row is a candidate.
            rows1 = myGrid.Rows - 1 'myrow

            For row = 2 To rows1

                ' Every array grows by one slot per grid row; ReDim Preserve can change only the
                ' last dimension, which is why DataB keeps rows second.
                ReDim Preserve DataB(100, row) 'myrow

                ReDim Preserve Rockname(row)
                ReDim Preserve Min1(row)
                ReDim Preserve Min2(row)
                ReDim Preserve Min3(row)
                ReDim Preserve Min4(row)
                ReDim Preserve Symbol(row)
                ReDim Preserve Color(row)

                count3 = 0 'Blank Cells get counted

                For i = 1 To NumCols
                    DataB(i, row - 1) = myGrid.Cell(row, i).Text 'Makes matrix not collumn
                    If DataB(i, row - 1) = "" Then
                        count3 = count3 + 1
                    End If
                Next
                ' A fully blank row ends the read, and rows below it are ignored even if they hold
                ' data.
                If count3 = NumCols Then
                    Exitr = True
                    Exit For
                End If


                '********Create columns for maximum points *************
                If XCol > 0 Then
                    text1 = DataB(XCol, row - 1)
                    ' Val reads the leading number and gives 0 for text or a blank, so a bad X
                    ' becomes 0 rather than an error.
                    Min1(row - 1) = Val(text1)
                Else
                    Min1(row - 1) = 0
                End If
                If YCol > 0 Then
                    text1 = DataB(YCol, row - 1)
                    Min2(row - 1) = Val(text1)
                Else
                    Min2(row - 1) = 0
                End If
                If ZCol > 0 Then
                    text1 = DataB(ZCol, row - 1)
                    Min3(row - 1) = Val(text1)
                Else
                    Min3(row - 1) = 0
                End If

                If DatumCol > 0 Then
                    text1 = DataB(DatumCol, row - 1)
                    Min4(row - 1) = Val(text1)
                Else
                    Min4(row - 1) = 0
                End If
                'Handles elevation value

                If ZCol < 100 And ZCol > 0 And Min1(row - 1) = 0 And DataB(ZCol + 1, row - 1) <> "" Then
                    text1 = DataB(ZCol + 1, row - 1)
                    Min4(row - 1) = Val(text1)
                Else
                    Min4(row - 1) = 0
                End If

                ' The checks run in this order and stop at the first failure: sample ID present,
                ' inclination 0 to 90, elevation not negative, bearing 0 to 360, then depth,
                ' thickness, easting and northing not negative. Val turns blank cells into 0, so
                ' blanks pass the numeric checks.
                If DataB(SampleCol, row - 1) = "" And Exitr <> True Then
                    text2 = "Drill Hole or Sample ID is Required, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If (Val(DataB(InclCol, row - 1)) < 0 Or Val(DataB(InclCol, row - 1)) > 90) And Exitr <> True Then
                    text2 = "Enter a positive inclination value <= 90 degrees, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If Val(DataB(DatumCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive elevation value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If (Val(DataB(BearCol, row - 1)) < 0 Or Val(DataB(BearCol, row - 1)) > 360) And Exitr <> True Then
                    text2 = "Enter a positive bearing value <= 360 degrees and >= 0 degrees, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If Val(DataB(ZCol, row - 1)) < 0 Or Val(DataB(TopCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive depth value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If Val(DataB(LengthCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive thickness value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If Val(DataB(XCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive easting value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                If Val(DataB(YCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive northing value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
                ' AutoSymbol numbers rows in blocks of 24: each block's first row starts at symbol
                ' 1 with the next colour, later rows count the symbol up, and colours cycle from 1
                ' to 24. Example: data row 30 falls in the second block (rows 25 to 48) and gets
                ' colour 2, symbol 6. The numbers are also written into DataB's symbol and colour
                ' columns.
                If AutoSymbol = True Then

                    symbolcount = symbolcount + 1
                    If (row - 2) Mod 24 = 0 Then '  'Mod is a divisor procedure
                        If colorcount Mod 24 = 0 Then colorcount = 0
                        symbolcount = 1
                        colorcount = colorcount + 1
                        Color(row - 1) = colorcount
                        Symbol(row - 1) = symbolcount

                        DataB(SymbolCol, row - 1) = Trim(Symbol(row - 1)) 'Symbol 1
                        DataB(ColorCol, row - 1) = Trim(Color(row - 1)) 'Color 1

                    Else

                        Symbol(row - 1) = symbolcount
                        Color(row - 1) = colorcount
                        DataB(SymbolCol, row - 1) = Trim(Symbol(row - 1)) 'Symbol 1
                        DataB(ColorCol, row - 1) = Trim(Color(row - 1)) 'Color 1
                    End If
                End If
                ' With AutoSymbol off, AutoColor works the other way round in blocks of 14:
                ' colours run 1 to 14 within a block and the symbol rises by one per block.
                ' Example: data row 16 is the second row of the second block (rows 15 to 28) and
                ' gets colour 2, symbol 2. It runs after AutoSymbol, so its values are the ones
                ' kept when both are set.
                If AutoColor = True Then

                    colorcount2 = colorcount2 + 1
                    If (row - 2) Mod 14 = 0 Then '  'Mod is a divisor procedure
                        If colorcount2 Mod 14 = 0 Then colorcount2 = 0
                        colorcount2 = 1
                        symbolcount = symbolcount + 1
                        Color(row - 1) = colorcount2
                        Symbol(row - 1) = symbolcount

                        DataB(SymbolCol, row - 1) = Trim(Symbol(row - 1)) 'Symbol 1
                        DataB(ColorCol, row - 1) = Trim(Color(row - 1)) 'Color 1

                    Else

                        Symbol(row - 1) = symbolcount
                        Color(row - 1) = colorcount2
                        DataB(SymbolCol, row - 1) = Trim(Symbol(row - 1)) 'Symbol 1
                        DataB(ColorCol, row - 1) = Trim(Color(row - 1)) 'Color 1
                    End If
                End If
                ' Without automatic numbering, the values come from their columns, defaulting to
                ' symbol 2 and colour 0 when no column is set.
                If AutoSymbol = False Then
                    If SymbolCol > 0 Then
                        Symbol(row - 1) = Val(DataB(SymbolCol, row - 1))
                    Else
                        Symbol(row - 1) = 2
                    End If
                End If
                If AutoColor = False Then
                    If ColorCol > 0 Then
                        Color(row - 1) = Val(DataB(ColorCol, row - 1))
                    Else
                        Color(row - 1) = 0
                    End If
                End If

                ' The extents cover every data row read, including rows whose X or Y parsed as 0.
                If Min2(row - 1) > GlobYMax Then GlobYMax = Min2(row - 1)
                If Min2(row - 1) < GlobYMin Then GlobYMin = Min2(row - 1)
                If Min1(row - 1) > GlobXMax Then GlobXMax = Min1(row - 1)
                If Min1(row - 1) < GlobXMin Then GlobXMin = Min1(row - 1)
            Next

            'Added Data is move into DataB
            If Exitr = True Then
                ' When a blank row ends the loop, row is that blank grid row; after a full pass,
                ' the For leaves row at rows1 + 1. Either way row - 2 is the count of data rows.
                ' Example: titles in row 1, data in rows 2 to 11 and row 12 blank give Num = 10.
                Num = row - 2
            Else
                Num = row - 2  'counts the rows
            End If

        End If
        Cursor.Current = Cursors.Default
        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Log-data counterpart of ReadGrid: the same title and row reading fills DataB. Each row's
    ''' depth, pattern, colour and text then go into GlobDepth, GlobPattern, GlobColor2 and
    ''' GlobText, from DepthCol, PatternCol, Color2Col and TextCol. The only value check rejects a
    ''' negative depth.
    ''' </summary>
    Public Sub ReadGridLog()
        Dim rows1 As Single
        Dim i As Single
        Dim row, col As Integer
        Dim text1, text2 As String
        Dim count3 As Integer
        Dim Exitr As Boolean
        On Error GoTo line1

        DataB = Nothing
        i = 0.0
        ReadStatus = -1
        count3 = 0
        Num = 0.0
        ReDim ColTitle(100)

        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub
            col = 1 'header is one row
            Do

                ColTitle(col) = myGrid.Cell(1, col).Text

                If ColTitle(col) = "" Then
                    NumCols = col - 1
                    Exit Do
                Else
                    If col >= 100 Then NumCols = 100
                    col = col + 1
                End If

            Loop Until col > 100
            col = 1
            rows1 = myGrid.Rows - 1 'myrow

            For row = 2 To rows1

                ReDim Preserve DataB(100, row)

                ReDim Preserve GlobDepth(row)
                ReDim Preserve GlobPattern(row)
                ReDim Preserve GlobColor2(row)
                ReDim Preserve GlobText(row)

                count3 = 0 'Blank Cells get counted

                For col = 1 To NumCols
                    DataB(col, row - 1) = myGrid.Cell(row, col).Text 'Makes matrix not collumn

                    If DataB(col, row - 1) = "" Then
                        count3 = count3 + 1
                    End If
                Next
                If count3 = NumCols Then
                    Exitr = True
                    Exit For

                End If
                If DepthCol > 0 Then
                    text1 = DataB(DepthCol, row - 1)
                    ' Depth uses CSng, not Val, so a blank or non-numeric depth raises an error;
                    ' the handler then only restores the cursor, and Num stays 0.
                    GlobDepth(row - 1) = CSng(text1)
                Else
                    GlobDepth(row - 1) = 0
                End If
                If PatternCol > 0 Then
                    text1 = DataB(PatternCol, row - 1)
                    GlobPattern(row - 1) = Val(text1)
                Else
                    GlobPattern(row - 1) = 0
                End If
                If Color2Col > 0 Then
                    text1 = DataB(Color2Col, row - 1)
                    GlobColor2(row - 1) = Val(text1)
                Else
                    GlobColor2(row - 1) = 0
                End If

                If TextCol > 0 Then
                    text1 = DataB(TextCol, row - 1)
                    GlobText(row - 1) = text1
                Else
                    GlobText(row - 1) = ""
                End If

                If Val(DataB(DepthCol, row - 1)) < 0 And Exitr <> True Then
                    text2 = "Enter a positive depth value, Check Data"
                    MsgBox(text2, MsgBoxStyle.Exclamation, "Error Reading Data")
                    Num = 0.0
                    CancelSelect = True
                    Exit Sub
                End If
            Next

            'Added Data is move into DataB
            If Exitr = True Then
                Num = row - 2
            Else
                Num = row - 2
            End If

        End If
        Cursor.Current = Cursors.Default
        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies all 100 columns of the active grid into DataD, whatever the titles, and also fills
    ''' Min1 to Min4 from the X, Y and Z columns and the column after Z. It makes no value checks
    ''' and does no symbol or colour handling. Reading stops at the first row blank across all 100
    ''' columns.
    ''' </summary>
    Public Sub ReadGridPrint()
        Dim rows1, i As Single
        Dim row, col As Integer

        Dim text1 As String
        Dim count3 As Integer
        Dim Exitr As Boolean

        On Error GoTo line1
        DataD = Nothing
        Cursor.Current = Cursors.WaitCursor
        i = 0.0
        ReadStatus = -1 'Flag for reading data previously by not reading data

        count3 = 0
        Num = 0.0
        ReDim ColTitle(100)

        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl


            If myGrid Is Nothing Then Exit Sub
            col = 1 'header is one row

            Do

                ColTitle(col) = myGrid.Cell(1, col).Text

                col += 1

            Loop Until col > 100

            ' NumCols is fixed at 100 here, and the shared value stays set for later routines such
            ' as PlaceText.
            NumCols = 100
            col = 1
            rows1 = myGrid.Rows - 1 'myrow

            For row = 2 To rows1

                ReDim Preserve DataD(100, row) 'myrow

                ReDim Preserve Rockname(row)
                ReDim Preserve Min1(row)
                ReDim Preserve Min2(row)
                ReDim Preserve Min3(row)
                ReDim Preserve Min4(row)
                ReDim Preserve Symbol(row)
                ReDim Preserve Color(row)

                count3 = 0 'Blank Cells get counted

                For col = 1 To NumCols
                    DataD(col, row - 1) = myGrid.Cell(row, col).Text 'Makes matrix not collumn

                    If DataD(col, row - 1) = "" Then
                        count3 = count3 + 1
                    End If
                Next
                If count3 = NumCols Then
                    Exitr = True
                    Exit For

                End If
                '********Create columns for maximum points *************

                If XCol > 0 Then
                    text1 = DataD(XCol, row - 1)
                    Min1(row - 1) = Val(text1)
                Else
                    Min1(row) = 0
                End If
                If YCol > 0 Then
                    text1 = DataD(YCol, row - 1)
                    Min2(row - 1) = Val(text1)
                Else
                    Min2(row) = 0
                End If
                If ZCol > 0 Then
                    text1 = DataD(ZCol, row - 1)
                    Min3(row - 1) = Val(text1)
                Else
                    Min3(row - 1) = 0
                End If
                'Handles elevation value

                If ZCol < 100 And ZCol > 0 And Min1(row - 1) = 0 And DataD(ZCol + 1, row - 1) <> "" Then
                    text1 = DataD(ZCol + 1, row - 1)
                    Min4(row - 1) = Val(text1)
                Else
                    Min4(row - 1) = 0
                End If
            Next

            'Added Data is move into DataD
            If Exitr = True Then
                Num = row - 2
            Else
                Num = row - 2
            End If
        End If
        Cursor.Current = Cursors.Default
        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes ColTitle and DataB back into the active grid, sized to Num data rows, then releases
    ''' DataB, Min1 to Min3, Symbol and Color; anything that needs those arrays afterwards must read
    ''' the grid again.
    ''' </summary>
    Public Sub PlaceText()
        Dim i As Integer
        Dim j As Integer

        On Error GoTo line1
        Cursor.Current = Cursors.WaitCursor
        If Not Main Is Nothing Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub
            ' Num + 2 rows: row 0, title row 1, and the data in grid rows 2 to Num + 1.
            myGrid.Rows = Num + 2
            For j = 1 To NumCols
                myGrid.Cell(1, j).Text = ColTitle(j)
            Next
            ' Grid row i takes data row i - 1, the reverse of ReadGrid's mapping.
            For i = 2 To Num + 1 'myrow
                For j = 1 To NumCols
                    myGrid.Cell(i, j).Text = DataB(j, i - 1)
                Next
            Next
        End If
        Cursor.Current = Cursors.Default
        DataB = Nothing
        Min1 = Nothing
        Min2 = Nothing
        Min3 = Nothing
        Symbol = Nothing
        Color = Nothing
        MDIForm1.UndoToolStripMenuItem.Enabled = False
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the active sheet's data in a fixed seven-column layout in a new sheet.
    ''' ReadGridPrint loads all columns into DataD. Columns titled ID..., NAME, SYMBOL, COLOR, X, Y
    ''' or Z are then copied into DataB columns 1 to 7, and GenNew, PlaceText and PlaceHead write
    ''' the result out with standard titles.
    ''' </summary>
    Public Sub ConvertChem1()
        Dim j As Integer
        Dim row As Integer
        On Error GoTo line1

        ReadGridPrint()
        Cursor.Current = Cursors.WaitCursor

        ' With no data rows nothing is converted and no sheet is opened.
        If Num < 1 Then
            Exit Sub
        Else
            ' DataB is started with a row 0 so ReDim Preserve can grow the row dimension below.
            ReDim DataB(100, 0)
        End If

        For row = 1 To Num
            'myrow
            ReDim Preserve DataB(100, row)

            For j = 1 To 100
                ' Titles are trimmed and upper-cased in place, so matching ignores case and spaces
                ' at the ends; PlaceText writes these forms before PlaceHead replaces the title
                ' row.
                ColTitle(j) = Trim(ColTitle(j))
                ColTitle(j) = UCase(ColTitle(j))

                ' Any title beginning with ID matches, such as "ID #" or "IDENT". If several
                ' columns match one slot, the rightmost wins, because later columns overwrite
                ' earlier ones.
                If Left(ColTitle(j), 2) = "ID" Then
                    DataB(1, row) = DataD(j, row)
                End If

                If ColTitle(j) = "NAME" Then
                    DataB(2, row) = DataD(j, row)
                End If

                If ColTitle(j) = "SYMBOL" Then
                    DataB(3, row) = DataD(j, row)
                End If

                If ColTitle(j) = "COLOR" Then
                    DataB(4, row) = DataD(j, row)
                End If

                If ColTitle(j) = "X" Then
                    DataB(5, row) = DataD(j, row)
                End If

                If ColTitle(j) = "Y" Then
                    DataB(6, row) = DataD(j, row)
                End If

                If ColTitle(j) = "Z" Then
                    DataB(7, row) = DataD(j, row)
                End If

            Next


        Next

        ' NumCols is 100 after ReadGridPrint, so PlaceText writes all 100 columns, and only the
        ' first seven carry data.
        GenNew()
        PlaceText()
        PlaceHead()
        Cursor.Current = Cursors.Default
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Edit1 = True
        Exit Sub

line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears all 100 header cells, then labels columns 1 to 7 ID, name, symbol, colour, X, Y and Z
    ''' to match the ConvertChem1 layout.
    ''' </summary>
    Public Sub PlaceHead()
        Dim i As Short
        On Error GoTo line1
        If Main Is Nothing = False Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub

            For i = 1 To 100
                myGrid.Cell(1, i).Text = ""
            Next
            myGrid.Cell(1, 1).Text = "ID #"
            myGrid.Cell(1, 2).Text = "Name"
            myGrid.Cell(1, 3).Text = "Symbol"
            myGrid.Cell(1, 4).Text = "Color"
            myGrid.Cell(1, 5).Text = "X"
            myGrid.Cell(1, 6).Text = "Y"
            myGrid.Cell(1, 7).Text = "Z"

        End If
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Normalises each row's three parts to percentages for ternary plotting, in place in Min1 to
    ''' Min4, and copies them into DataB's X, Y and Z columns. Rows with a non-zero X use X, Y and
    ''' Z; rows with an X of 0 use Min4 in place of X. It needs ReadGrid's arrays still in memory,
    ''' so it must run before PlaceText releases them. Example: 1, 1, 2 becomes 25, 25, 50.
    ''' </summary>
    Public Sub ConvertXYZ()
        Dim num1 As Integer
        Dim sumval As Single
        Cursor.Current = Cursors.WaitCursor

        For num1 = 1 To Num 'myrow
            ReDim Preserve XVal(num1)
            'Ternary point math, values normalised to 100
            If Min1(num1) <> 0 Then
                sumval = Min1(num1) + Min2(num1) + Min3(num1)
                Min1(num1) = (Min1(num1) / (sumval)) * 100
                Min2(num1) = (Min2(num1) / (sumval)) * 100
                Min3(num1) = (Min3(num1) / (sumval)) * 100
                Min4(num1) = 0

            Else
                sumval = Min4(num1) + Min2(num1) + Min3(num1)
                Min4(num1) = (Min4(num1) / (sumval)) * 100
                Min2(num1) = (Min2(num1) / (sumval)) * 100
                Min3(num1) = (Min3(num1) / (sumval)) * 100
                Min1(num1) = 0
            End If
            DataB(XCol, num1) = Min1(num1)
            DataB(YCol, num1) = Min2(num1)
            DataB(ZCol, num1) = Min3(num1)
            ' Only a positive Min4 is written, so on rows where X was used, the column after Z
            ' keeps its text.
            If Min4(num1) > 0 Then DataB(ZCol + 1, num1) = Min4(num1)
        Next
        Cursor.Current = Cursors.Default
        Exit Sub

    End Sub

    ''' <summary>
    ''' Shows converted values in a new sheet. After GenNew, DataB's X, Y and Z columns, and the
    ''' column after Z when Min4 is non-zero, are refilled from Min1 to Min4 rounded to whole
    ''' numbers. Every DataB column then goes to the grid. The routine marks the new sheet as edited
    ''' and converted, and releases the arrays as PlaceText does.
    ''' </summary>
    Public Sub PlaceConvertText()
        Dim i As Integer
        Dim j As Integer
        Dim text1 As String
        On Error GoTo line1
        GenNew()
        Cursor.Current = Cursors.WaitCursor
        If Not Main Is Nothing Then
            Dim myGrid As Grid
            myGrid = MDIForm1.ActiveMdiChild.ActiveControl
            If myGrid Is Nothing Then Exit Sub
            myGrid.Rows = Num + 2
            For j = 1 To NumCols
                myGrid.Cell(1, j).Text = ColTitle(j)
            Next
            For i = 1 To Num
                ' "##0" rounds to a whole number, so the three shares may no longer total 100:
                ' 33.33 three times gives 33, 33, 33.
                DataB(XCol, i) = Format(Min1(i), "##0")
                DataB(YCol, i) = Format(Min2(i), "##0")
                DataB(ZCol, i) = Format(Min3(i), "##0")
                If ZCol < 100 And Not Min4(i) = 0 Then DataB(ZCol + 1, i) = Format(Min4(i), "##0")
                For j = 1 To NumCols
                    text1 = DataB(j, i)
                    myGrid.Cell(i + 1, j).Text = text1
                Next
            Next
        End If
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Edit1 = True
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Convert = True
        Cursor.Current = Cursors.Default
        MDIForm1.UndoToolStripMenuItem.Enabled = False
        DataB = Nothing
        Min1 = Nothing
        Min2 = Nothing
        Min3 = Nothing
        Symbol = Nothing
        Color = Nothing
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rewrites DataB cells with Prec1 decimal places, in columns 5 to NumCols of every data row;
    ''' columns 1 to 4, which hold ID, name, symbol and colour in the ConvertChem1 layout, are left
    ''' alone. Example: with Prec1 = 2, "3.14159" becomes "3.14", and text such as "abc" becomes
    ''' "0.00" because Val gives 0.
    ''' </summary>
    Public Sub FormatData()
        Dim i As Integer
        Dim j As Short

        '---=======Formats strings for the grid========

        For i = 1 To Num  'myrow
            For j = 5 To NumCols 'row of title
                If Prec1 = 0 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0")
                ElseIf Prec1 = 1 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.0")
                ElseIf Prec1 = 2 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.00")
                ElseIf Prec1 = 3 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.000")
                ElseIf Prec1 = 4 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.0000")
                ElseIf Prec1 = 5 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.00000")
                ElseIf Prec1 = 6 Then
                    DataB(j, i) = Format(Val(DataB(j, i)), "######0.000000")
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Sorts Min1(1) to Min1(Num) ascending in place, then sets MinVal1, MaxVal1, Median1, Mean1
    ''' and StdDev1 from it. Min1 must be filled by a read beforehand, and its original order is
    ''' lost.
    ''' </summary>
    Public Sub CalcStats1()
        Dim i As Single
        Dim num2 As Integer
        Dim num3 As Short
        Dim num4 As Single
        Dim sum2, sum3 As Single
        Dim SortFlag As Short

        On Error GoTo line1

        'Simple Insertion Sort

        For num2 = 2 To Num  'myrow

            ' Bubble passes as in GenSort1: each carries the smallest remaining value up to num2 -
            ' 1, and a pass without swaps ends the sort.
            For num3 = Num To num2 Step -1  'myrow

                If Min1(num3 - 1) > Min1(num3) Then

                    i = Min1(num3 - 1)
                    Min1(num3 - 1) = Min1(num3)
                    Min1(num3) = i
                    SortFlag = 1
                End If
            Next  ' last "For" indicates top of subscan
            If SortFlag = 0 Then
                num2 = Num
            Else
                SortFlag = 0
            End If                        ' This resets for the next pass
        Next

        MaxVal1 = Min1(Num)
        MinVal1 = Min1(1)

        ' num4 is Num / 2. An even Num averages the two middle values, and an odd Num takes
        ' Min1(num4 + 0.5), the middle one. Example: Num = 4 uses (Min1(2) + Min1(3)) / 2, while
        ' Num = 5 gives num4 = 2.5 and uses Min1(3).
        num4 = Num / 2
        'Calculates Median
        If num4 - Fix(num4) = 0.0 Then
            Median1 = (Min1(num4) + Min1(num4 + 1)) / 2

        Else
            Median1 = Min1(num4 + 0.5)
        End If


        'Calculates Mean
        sum2 = 0.0
        For num2 = 1 To Num  'myrow
            sum2 = sum2 + Min1(num2)
        Next
        Mean1 = sum2 / Num

        'Calculates Standard Deviation
        sum3 = 0.0
        For num2 = 1 To Num  'myrow
            sum3 = sum3 + (Mean1 - Min1(num2)) ^ 2
        Next num2
        ' Sample standard deviation, divided by Num - 1; with Num = 1 this is 0 / 0, which in
        ' Single arithmetic gives NaN rather than an error.
        StdDev1 = (sum3 / (Num - 1)) ^ 0.5


        Exit Sub

line1:
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves the active grid in the format chosen by Filter1: 1 the grid's own file, 2 and 3
    ''' tab-delimited text, 4 CSV, 5 Excel, 6 XML, 7 PDF, 8 HTML. A save that fails shows the error
    ''' and leaves the title and saved state as they were.
    ''' </summary>
    Public Sub SaveAs1(ByVal [Filename1], ByVal [Filter1])
        Dim FileT1 As System.IO.FileStream
        Dim Sw As IO.StreamWriter
        Dim row, col As Integer
        Dim ValToString As String
        Cursor.Current = Cursors.WaitCursor
        '**** Saves information as .txt file
        If Main Is Nothing = False Then
            Try
                Dim myGrid As Grid
                myGrid = MDIForm1.ActiveMdiChild.ActiveControl

                If myGrid Is Nothing = False Then

                    Select Case [Filter1]
                        Case 1 'All files (*.txt)
                            myGrid.SaveFile([Filename1])
                        Case 2, 3 ' txt and dat File
                            'Save the grid into a tab delimited file
                            Delimiter1 = vbTab
                            FileT1 = New System.IO.FileStream([Filename1], System.IO.FileMode.Create)
                            Sw = New System.IO.StreamWriter(FileT1)
                            myGrid.AutoRedraw = False 'turns off auto redraw important
                            ' Each row from 1 to Rows - 1 becomes one line of exactly 100
                            ' tab-separated fields, columns 1 to 100 with blanks kept. The title
                            ' row is therefore the file's first line, and Open1 can read the file
                            ' back with a tab delimiter.
                            For row = 1 To myGrid.Rows - 1
                                ValToString = ""
                                col = 0
                                Do
                                    If col = 0 Then
                                        ValToString = myGrid.Cell(row, col + 1).Text
                                    Else
                                        ValToString = ValToString & vbTab & myGrid.Cell(row, col + 1).Text
                                    End If
                                    col = col + 1
                                Loop Until col > 99
                                Sw.WriteLine(ValToString)
                            Next
                            Sw.Close()
                            FileT1.Close()
                            myGrid.AutoRedraw = True 'turn auto redraw back on
                            myGrid.Refresh()
                        Case 4
                            myGrid.ExportToCSV([Filename1], False, False)
                        Case 5
                            myGrid.ExportToExcel([Filename1], False, False)
                        Case 6
                            myGrid.ExportToXML([Filename1])
                        Case 7
                            myGrid.ExportToPDF([Filename1])
                        Case 8
                            myGrid.ExportToHTML([Filename1])

                    End Select
                End If
            Catch ex As Exception
                MessageBox.Show(Err.Description, "Open Error", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try
        End If
        ' Only filter 2 adds the file to the recent-file menu.
        If Filter1 = 2 Then UpDateMenu(Filename1)

        'Saves tag, File Has been Opened
        MDIForm1.ActiveMdiChild.Text = "Sheet" & NewFile & "-" & [Filename1]
        FState(MDIForm1.ActiveMdiChild.Tag).Edit1 = False
        FState(MDIForm1.ActiveMdiChild.Tag).Save1 = False 'unsave the public array
        Enable1()
        OpenFile = -1  'just for convertx
        Cursor.Current = Cursors.Default
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads a file into a newly opened sheet, picking the reader by Filter1: 1 the grid's own
    ''' format, 2 to 4 delimited text, 5 the first worksheet of an Excel workbook, and 6 the grid's
    ''' XML. A failure shows the error, yet the sheet is still titled and marked as opened.
    ''' </summary>
    Public Sub Open1(ByVal Filename1, ByVal Delimiter1, ByVal Skip1, ByVal Filter1)
        'Opens text files into the grid, by using filter
        'filter = filetype, ie sheet1.txt
        GenNew()
        Cursor.Current = Cursors.WaitCursor
        If Main Is Nothing = False Then
            Try
                Dim col, row As Integer
                Dim i As Integer
                Dim myGrid As Grid
                Dim fs1 As System.IO.FileStream
                Dim sr1 As IO.StreamReader
                myGrid = MDIForm1.ActiveMdiChild.ActiveControl
                If myGrid Is Nothing = False Then

                    Select Case Filter1
                        Case 1  'ALL Filter
                            myGrid.OpenFile([Filename1])
                        ' Text is parsed as in OpenTextFile: one grid row per line, fields split
                        ' on Delimiter1, and lines below Skip1 left blank.
                        Case 2, 3, 4  'TextFile (*.txt), Data File (*.dat), CSV (*.csv)
                            fs1 = New System.IO.FileStream([Filename1], System.IO.FileMode.Open)
                            sr1 = New System.IO.StreamReader(fs1)
                            'direct insertion
                            row = 0
                            myGrid.AutoRedraw = False
                            myGrid.Rows = 1
                            myGrid.Cols = 102
                            While Not sr1.EndOfStream
                                Dim line1 As String
                                line1 = sr1.ReadLine()
                                'Parse your file
                                Dim dataArray = Split(line1, Delimiter1)
                                row = row + 1
                                myGrid.Rows = myGrid.Rows + 1
                                col = UBound(dataArray)
                                If col > 101 Then col = 101
                                'Inserts data into fg
                                For i = 0 To col
                                    If row >= Skip1 Then
                                        myGrid.Cell(row, i + 1).Text = dataArray(i)
                                    Else
                                        Exit For
                                    End If
                                Next
                            End While

                            sr1.Close()
                            fs1.Close()

                        Case 5
                            Dim MyXLS As Object
                            Dim Wb As Object
                            Dim ws As Object
                            Dim Result, Result1 As String

                            ' Excel is driven through late-bound COM automation, so it must be
                            ' installed on the machine; the instance stays hidden and only the
                            ' first worksheet is read.
                            MyXLS = CreateObject("Excel.Application")
                            Wb = MyXLS.workbooks.open([Filename1])
                            MyXLS.Visible = False
                            ws = Wb.Worksheets(1)
                            myGrid.Cols = 102
                            myGrid.Rows = 1
                            col = 1
                            ' Here col counts worksheet rows: sheet row n fills grid row n from
                            ' cells 1 to 101, so sheet row 1 becomes the title row. Reading ends
                            ' at the first row whose 101 cells join to an empty string, or after
                            ' row 35000.
                            Do
                                myGrid.Rows = myGrid.Rows + 1
                                Result1 = ""

                                For i = 1 To 101
                                    Result = ws.Cells(col, i).Value
                                    myGrid.Cell(col, i).Text = Result
                                    Result1 = Result1 & Result
                                Next

                                If Result1 = "" Then Exit Do
                                col = col + 1
                            Loop While col <= 35000
                            ' Closing without saving and then quitting ends the hidden Excel
                            ' instance once the read finishes.
                            Wb.Close(SaveChanges:=False)
                            MyXLS.Quit()

                            MyXLS = Nothing
                            Wb = Nothing

                        Case 6
                            myGrid.LoadFromXML(Filename1)


                    End Select

                    myGrid.AutoRedraw = True 'turn auto redraw back on
                    myGrid.Refresh()
                    If myGrid.Rows < 2 Then
                        myGrid.Rows = 2
                    End If
                    myGrid.Cols = 101
                End If
            Catch ex As Exception
                MessageBox.Show(Err.Description, "Open Error", MessageBoxButtons.OK)
            End Try
        End If


        If Filter1 = 2 Then UpDateMenu(Filename1)

        'Saves tag, File Has been Opened
        MDIForm1.ActiveMdiChild.Text = "Sheet" & NewFile & "-" & [Filename1]
        FState(MDIForm1.ActiveMdiChild.Tag).Edit1 = False
        FState(MDIForm1.ActiveMdiChild.Tag).Save1 = False 'unsave the public array
        Enable1()
        OpenFile = -1  'just for convertx
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Sets gr's transform to a plain translation that centres picture_bounds within margin_bounds;
    ''' ResetTransform comes first so transforms from earlier calls don't add up. Example: margins
    ''' starting at 100 and 800 wide, with a picture at 0 and 400 wide, give dx = 100 - 0 + (800 -
    ''' 400) / 2 = 300.
    ''' </summary>
    Public Sub CenterPictureInMargins(ByVal gr As Graphics, ByVal picture_bounds As RectangleF, ByVal margin_bounds As RectangleF)
        gr.ResetTransform()

        ' Center the picture horizontally.
        Dim dx As Single = margin_bounds.Left - picture_bounds.Left + (margin_bounds.Width - picture_bounds.Width) / 2

        ' Center the picture vertically.
        Dim dy As Single = margin_bounds.Top - picture_bounds.Top + (margin_bounds.Height - picture_bounds.Height) / 2

        ' Translate to center the picture.
        gr.TranslateTransform(dx, dy)
    End Sub

    ''' <summary>
    ''' Works out a drawing scale (ScaleWidth1, ScaleHeight1, ScaleTop1, Scaleleft1) that fits the
    ''' box X1, Y1 to X2, Y2 plus a margin into an output of Width1 by Height1, allowing for aspect
    ''' ratio and the Conv1 factor. All arguments are ByRef Objects, and Margin1 is doubled in
    ''' place, so the caller's margin value changes on every call.
    ''' </summary>
    Public Sub ScaleObject(ByRef X1 As Object, ByRef Y1 As Object, ByRef X2 As Object, ByRef Y2 As Object, ByRef Conv1 As Object, ByRef Margin1 As Object, ByRef Width1 As Object, ByRef Height1 As Object, ByRef ScaleWidth1 As Object, ByRef ScaleHeight1 As Object, ByRef ScaleTop1 As Object, ByRef Scaleleft1 As Object)
        On Error GoTo line1


        Margin1 = Margin1 * 2
        Dim Width2, Height2, Difference1, Difference2 As Single
        Width2 = X2 - X1
        Height2 = Y2 - Y1
        ' The margin is a fraction added to the extent: a 0.1 margin, doubled to 0.2, turns a
        ' width of 100 into 120.
        Difference1 = Width2 * Margin1 + Width2
        Difference2 = Height2 * Margin1 + Height2
        Dim DRAspect1, Heightmod, Widthmod As Single
        DRAspect1 = Height1 / Width1
        ' A tall output scales the height by Height1 / Width1; a wide one gives Widthmod = Width1
        ' / Height1, which only affects the width when Conv1 is below 1.
        If DRAspect1 > 1 Then
            Heightmod = DRAspect1
            Widthmod = 1
        Else
            Widthmod = 1 / DRAspect1
            Heightmod = 1
        End If
        Dim Convmod, sizemod As Single
        ' A Conv1 above 1 stretches the height by an extra Conv1 - 1; a Conv1 of 1 or below widens
        ' the width by 1 / Conv1 - 1 times Widthmod, which means no change at exactly 1.
        If Conv1 > 1 Then
            sizemod = Conv1 - 1
            Convmod = 0
        Else
            Convmod = (1 / Conv1) - 1
            sizemod = 0
        End If

        ScaleWidth1 = Difference1 + (Difference1 * Convmod * Widthmod)
        ScaleHeight1 = (Difference2 + (Difference2 * sizemod)) * Heightmod
        ' The offsets move the origin by half the added extent, keeping the box centred; a
        ' negative width or a positive height reverses the shift. Example: X from 0 to 100, Y from
        ' 0 to 50, margin 0.1, output 200 by 100 and Conv1 of 1 give width 120, height 60,
        ' Scaleleft1 of -10 and ScaleTop1 of -5.
        ScaleTop1 = Y1 + (Abs(ScaleHeight1 / 2) - Abs(Height2 / 2))
        Scaleleft1 = X1 - (Abs(ScaleWidth1 / 2) - Abs(Width2 / 2))
        If Width2 < 0 Then
            Scaleleft1 = X1 + (Abs(ScaleWidth1 / 2) - Abs(Width2 / 2))
        End If
        If Height2 > 0 Then
            ScaleTop1 = Y1 - (Abs(ScaleHeight1 / 2) - Abs(Height2 / 2))
        End If


        Exit Sub

line1:

        Cursor.Current = Cursors.Default

    End Sub
    Public Sub ConvertToPixels(ByVal UserX1, ByVal UserY1, ByVal UserX2, ByVal UserY2, ByVal UserWidth1, ByVal UserHeight1, ByVal PageX1, ByVal PageY1, ByVal PageX2, ByVal PageY2, ByVal PageWidth1, ByVal PageHeight1)

    End Sub
    ''' <summary>
    ''' Prints one string on a single page at (50, 50) in 10-point type. prt keeps the text in a
    ''' field because the PrintPage handler can reach it only through the instance. It attaches the
    ''' handler just for the duration of Print, which runs synchronously, and detaches it before the
    ''' document is disposed.
    ''' </summary>
    Public Class myPrinter

        Friend TextToBePrinted As String

        Public Sub prt(ByVal text As String)
            TextToBePrinted = text
            Using pd As New Printing.PrintDocument()
                With pd
                    .PrinterSettings.PrinterName = "PrinterName"
                    AddHandler .PrintPage, AddressOf PrintPageHandler
                    .Print()
                    RemoveHandler .PrintPage, AddressOf PrintPageHandler
                End With
            End Using
        End Sub
        ''' <summary>
        ''' Draws the stored text in black; the handler leaves HasMorePages unset, so the output is
        ''' one page whatever the text length.
        ''' </summary>
        Private Sub PrintPageHandler(ByVal sender As Object, _
            ByVal e As Printing.PrintPageEventArgs)
            Dim myFont As New System.Drawing.Font("Microsoft San Serif", 10)
            e.Graphics.DrawString(TextToBePrinted, New Font(myFont, _
                FontStyle.Regular), _
                    Brushes.Black, 50, 50)
        End Sub

    End Class

End Module

' Loads page headers for a log plot from template files and draws them, and holds the startup,
' sizing and sorting routines of the Section1 form. GetHeader clears the old header texts, reads
' symbol rectangles and text entries from a line-per-value .hdr file into shared arrays, then
' calls PlotHeader. PlotHeader builds a fixed-scale sub-chart above the log, draws the rectangles
' with one DrawLine tool and places one RectangleTool per text on TChart1. RemoveHeader undoes
' this. GetPapSize1 and GetLogHeight turn paper names and centimetre log depths into pixel sizes
' from the screen's DPI, and these feed the chart layout that PlotHeader also sets.
Imports System.IO
Imports Steema.TeeChart.Styles

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index picks the template: 0 hides the header, 1 shows an empty header frame, 2 to 5 load a
    ''' named template, and any other value falls through with Blank.hdr. The existing texts are
    ''' torn down first, using the counts left by the last header, before those counts are zeroed.
    ''' </summary>
    Public Sub GetHeader(ByVal Index As Integer)
        On Error GoTo L0
        Dim i, Temp As Short
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim b1 As Short
        Dim TempStr As String
        Dim Index2 As Short
        Dim Index4 As Short

        ' Ann4 runs from 1 to this sum, so the loop must use the counts from before they are reset
        ' below.
        Temp = NoOfHeadTxts + NoOfLines1

        For i = 1 To Temp
            Ann4(i).EndEdit()
            Ann4(i).Active = False
            Ann4(i).Dispose()
            Ann4(i).Invalidate()
        Next
        NoOfLines1 = 0
        NoOfHeadTxts = 0
        HeaderArrays()

        TempStr = My.Application.Info.DirectoryPath & "\Templates\Blank.hdr"
        TemplateIndex1 = Index
        skiptemp = "Blank"
        ' Cases 0 and 1 return before any file is read, so the symbol and text arrays keep
        ' whatever HeaderArrays left in them.
        Select Case Index
            Case 0
                Header2Plot1 = False
                SubChartTool1.Active = False
                NoOfHeadTxts = 0
                NoOfHeadSym1 = 0
                ResizeLog1()
                Exit Sub
            Case 1
                Header2Plot1 = True
                SubChartTool1.Active = True
                NoOfHeadTxts = 0
                NoOfHeadSym1 = 0
                PlotHeader()
                Exit Sub
            Case 2
                Header2Plot1 = True
                SubChartTool1.Active = True
                TempStr = My.Application.Info.DirectoryPath & "\Templates\Corelog1.hdr"
            Case 3
                Header2Plot1 = True
                SubChartTool1.Active = True
                TempStr = My.Application.Info.DirectoryPath & "\Templates\Enviro1.hdr"
            Case 4
                Header2Plot1 = True
                SubChartTool1.Active = True
                TempStr = My.Application.Info.DirectoryPath & "\Templates\OilLog1.hdr"
            Case 5
                Header2Plot1 = True
                SubChartTool1.Active = True
                TempStr = My.Application.Info.DirectoryPath & "\Templates\Logo1.hdr"
        End Select

        '========================== Invoke New Dialog Variables ===========================================

        Filter1 = 2
        ' Filter1 is set to 2 just above, so only the comma case runs here.
        Select Case Filter1
            Case 1      'Tab Delimited Format
                Delimiter1 = vbTab
                Skip1 = 0

            Case 2      'CSV Comma Delimited
                Delimiter1 = ","
                Skip1 = 0

            Case 3      'ITF
        End Select

        '========================== Invoke New Dialog Variables ===========================================

        fs = New FileStream(TempStr, FileMode.Open, FileAccess.Read)
        sr = New StreamReader(fs)

        ' The file holds one value per line: the symbol count, then five lines for each symbol
        ' (start X, start Y, end X, end Y, OLE colour), then the text count, then eight lines for
        ' each text. A file of 2 symbols and 1 text therefore has 1 + 10 + 1 + 8 = 20 lines.
        NoOfHeadSym1 = sr.ReadLine()

        For b1 = 1 To NoOfHeadSym1 Step 1
            HeadSymX(b1) = sr.ReadLine()
            HeadSymY(b1) = sr.ReadLine()
            HSXAdd(b1) = sr.ReadLine()
            HSYAdd(b1) = sr.ReadLine()
            HSColour(b1) = sr.ReadLine()

        Next b1

        NoOfHeadTxts = sr.ReadLine()

        For b1 = 1 To NoOfHeadTxts Step 1
            HTX(b1) = sr.ReadLine()
            HTY(b1) = sr.ReadLine()
            TextValue1(b1) = sr.ReadLine()
            TextText(b1) = sr.ReadLine()
            FName1(b1) = sr.ReadLine()
            ' Index2 and Index4 are flags: 0 reads as regular, and any other number turns bold or
            ' italic on.
            Index2 = sr.ReadLine()
            TextSize(b1) = sr.ReadLine()
            Index4 = sr.ReadLine()
            If Index2 = 0 Then
                Bold1(b1) = False
            Else
                Bold1(b1) = True
            End If
            If Index4 = 0 Then
                Italic1(b1) = False
            Else
                Italic1(b1) = True
            End If
        Next b1
        sr.Close()
        fs.Close()
        PlotHeader()
        Exit Sub
' A missing file, or a line that will not convert to its field's type, lands here. The streams are
' closed and the header is left as far as it was read, with no message.
L0:
        If sr IsNot Nothing Then sr.Close()
        If fs IsNot Nothing Then fs.Close()
    End Sub

    ''' <summary>
    ''' Header coordinates from the template are in this sub-chart's axis units: X from 3 to 138 and
    ''' Y from -46 to -10, with the Y axis inverted. CalcXPosValue and CalcYPosValue later turn them
    ''' into pixels for the text boxes.
    ''' </summary>
    Public Sub PlotHeader()
        Dim LineTool1() As Steema.TeeChart.Tools.DrawLineItem
        Dim Temp As Short
        Dim i As Integer
        Dim Temp2 As Integer
        Dim i6 As Integer
        Dim k As Integer
        '********** Draw Sub Charts for Header  **********
        ResizeLog1()

        ' A new sub-chart is added on every call to PlotHeader.
        Dim t0 As Steema.TeeChart.TChart = SubChartTool1.Charts.AddChart("Chart0")
        t0.Series.Add(New Points())

        t0.Chart.Aspect.View3D = False
        t0.Chart.Axes.Right.Inverted = True
        t0.Chart.Axes.Left.Inverted = True

        t0.Chart.Axes.Bottom.AutomaticMaximum = False
        t0.Chart.Axes.Right.AutomaticMaximum = False
        t0.Chart.Axes.Left.AutomaticMaximum = False
        t0.Chart.Axes.Top.AutomaticMaximum = False
        t0.Chart.Axes.Right.AutomaticMinimum = False
        t0.Chart.Axes.Bottom.AutomaticMinimum = False
        t0.Chart.Axes.Left.AutomaticMinimum = False
        t0.Chart.Axes.Top.AutomaticMinimum = False

        t0.Chart.Axes.Left.Minimum = -46
        t0.Chart.Axes.Left.Maximum = -10
        t0.Chart.Axes.Bottom.Minimum = 3
        t0.Chart.Axes.Bottom.Maximum = 138
        t0.Chart.Axes.Top.Visible = False
        t0.Chart.Axes.Bottom.Visible = False
        t0.Chart.Axes.Left.Visible = False

        t0.Chart.Axes.Left.Labels.Visible = False

        t0.Chart.Axes.Right.Visible = False
        t0.Left = 1
        t0.Top = 0
        ' The header panel is 215 pixels high inside a 225-pixel panel. TChart1 grows by 225
        ' further down so that the log below keeps its LogHeight1.
        t0.Width = Points1.Chart.Width - 5
        t0.Height = 215

        t0.Panning.Allow = Steema.TeeChart.ScrollModes.None
        t0.Zoom.Allow = False    '******************* Allow zoom FALSE *******************
        t0.Chart.Walls.Visible = False
        t0.Chart.Panel.MarginBottom = 0
        t0.Chart.Panel.MarginTop = 0
        t0.Chart.Panel.MarginLeft = 0
        t0.Chart.Panel.MarginRight = 0
        t0.Chart.Panel.Transparent = False
        t0.Chart.Panel.Shadow.Visible = False
        t0.Chart.Panel.Gradient.Visible = False

        t0.Chart.Panel.Pen.Width = 2
        t0.Chart.Panel.Pen.Visible = True
        t0.Chart.Panel.Pen.Color = System.Drawing.Color.Black
        t0.Chart.Panel.Pen.Transparency = 0
        t0.Chart.Panel.Color = System.Drawing.Color.White
        t0.Chart.Panel.Gradient.Transparency = 100
        t0.Chart.Panel.Width = 700
        t0.Chart.Panel.Height = 225

        t0.Chart.Header.Visible = False

        TChart1.Chart.Panel.Gradient.Visible = False    '******************** FALSE *******************

        TChart1.Height = (CDbl(LogHeight1) + 225)

        Points1.Chart.Panel.Transparent = False
        Points1.Chart.Panel.Color = System.Drawing.Color.White
        Points1.Chart.Zoom.Allow = False    '******************* FALSE *******************
        Points1.Chart.Panning.Allow = Steema.TeeChart.ScrollModes.None
        Points1.Chart.Walls.Visible = False
        ' The log's left axis starts 245 pixels down, below the header band. With LogHeight1 at
        ' 1045 the axis spans pixels 245 to 800.
        Points1.Chart.Axes.Left.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Pixels
        Points1.Chart.Axes.Left.StartPosition = 245
        Points1.Chart.Axes.Left.EndPosition = LogHeight1 - 245
        Points1.Chart.Axes.Top.StartEndPositionUnits = Steema.TeeChart.PositionUnits.Percent
        Points1.Chart.Axes.Top.StartPosition = 0
        Points1.Chart.Axes.Top.EndPosition = 100

        If Header2Plot1 = True Then SubChartTool1.Active = True Else SubChartTool1.Active = False

        '----------SET USER ENABLE OR DISABLE TEMPLATE BACKGROUND LINES----------
        If Header2Plot1 = True Then t0.Item(0).Active = True Else t0.Item(0).Active = False
        '----------SET USER ENABLE OR DISABLE TEMPLATE  BACKGROUND LINES----------


        '********** Draw Sub Charts for Header  **********

        '------------ DRAW HEADER  ------------

        t0.Item(0).Add(0, 0, "", System.Drawing.Color.Transparent)

        ' The error handler is only set after this line, so a failure while building the sub-chart
        ' is not caught by L0.
        t0.Chart.Tools.Add(DrawLine(0))

        On Error GoTo L0

        Dim t3 As Single
        Dim t4 As Single
        Dim t5 As Single
        Dim t6 As Single

        Temp2 = 0
        ' Lines are removed from last to first so that each RemoveAt leaves the lower indexes in
        ' place. Clear then empties whatever is left.
        For i6 = DrawLine(0).Lines.Count - 1 To 1 Step -1
            DrawLine(0).Lines.RemoveAt(i6)
        Next

        DrawLine(0).Lines.Clear()
        DrawLine(0).Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
        DrawLine(0).Pen.Width = 2
        DrawLine(0).Active = True
        DrawLine(0).EnableSelect = False
        DrawLine(0).Lines.Clear()

        For k = 1 To NoOfHeadSym1
            DrawLine(0).Pen.Color = System.Drawing.ColorTranslator.FromOle(HSColour(k))
            ReDim Preserve LineTool1(0 To Temp2)
            t3 = HeadSymX(k)
            t4 = HeadSymY(k)
            t5 = HSXAdd(k)
            t6 = HSYAdd(k)
            ' Each DrawLineItem is created with DrawLine(0) as its owner, and it joins that tool's
            ' Lines; LineTool1 only keeps the references. Each symbol becomes a rectangle from
            ' (HeadSymX, HeadSymY) to (HSXAdd, HSYAdd) in the sub-chart's axis units.
            LineTool1(Temp2) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine(0))
            LineTool1(Temp2).Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
            LineTool1(Temp2).Pen.Width = 2
            LineTool1(Temp2).StartPos = New Steema.TeeChart.Drawing.PointDouble(t3, t4)
            LineTool1(Temp2).EndPos = New Steema.TeeChart.Drawing.PointDouble(t5, t6)
            DrawLine(0).EnableDraw = False
            Temp2 = Temp2 + 1
        Next
        DrawLine(0).EnableDraw = False
        DrawLine(0).EnableSelect = False

        '------------ DRAW HEADER  ------------
        Temp = NoOfHeadTxts + NoOfLines1
        ' Element 0 is left empty; texts run from 1 to Temp so they line up with the 1-based HTX,
        ' HTY and TextText arrays.
        ReDim Ann4(Temp)
        ' The None header menu takes these texts down as HeaderAnnot(1 to NumHeader + NumHeadLines1).
        HeaderAnnot = Ann4 : NumHeader = Temp : NumHeadLines1 = 0
        For i = 1 To Temp
            Ann4(i) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)

            Ann4(i).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            Ann4(i).AllowResize = False
            Ann4(i).AllowEdit = True
            Ann4(i).AllowDrag = False
            Ann4(i).AutoSize = True

            Ann4(i).TextAlign = StringAlignment.Near
            Ann4(i).ClipText = True
            Ann4(i).Shape.Transparent = True

            Dim FStyle1 As FontStyle = FontStyle.Regular

            If Bold1(i) = True Then FStyle1 = FStyle1 Or FontStyle.Bold

            If Italic1(i) = True Then FStyle1 = FStyle1 Or FontStyle.Italic

            ' The font is built in pixel units and only its name, rounded size and style flags are
            ' copied, so a TextSize of 10.6 becomes size 11.
            Dim NewFont1 As Font = New Font(FName1(i), TextSize(i), FStyle1, GraphicsUnit.Pixel)

            Ann4(i).Shape.Font.Color = System.Drawing.ColorTranslator.FromOle(HSTextColour(i))
            Ann4(i).Shape.Font.Name = NewFont1.Name
            Ann4(i).Shape.Font.Size = CInt(NewFont1.Size)
            Ann4(i).Shape.Font.Bold = NewFont1.Bold
            Ann4(i).Shape.Font.Italic = NewFont1.Italic
            Ann4(i).Shape.Font.Underline = NewFont1.Underline

            '--------------------------- Special Symbol -----------------------------
            Ann4(i).Shape.CustomPosition = True

            Ann4(i).Shape.Pen.Visible = False

            '--------------------------- Special Symbol -----------------------------

            Ann4(i).EndEdit()

            ' Drawing before the position calls lets the sub-chart axes hold their current pixel
            ' extents. Without it the conversion would use stale or zero positions.
            TChart1.Draw()

            ' A template X of 70.5 falls halfway along the 3 to 138 axis, so the box's left edge
            ' lands at the middle of the bottom axis's pixel span.
            XPosA4(i) = t0.Chart(0).CalcXPosValue(HTX(i))
            Ann4(i).Left = CInt(XPosA4(i))

            YPosA4(i) = t0.Chart(0).CalcYPosValue(HTY(i))
            Ann4(i).Top = CInt(YPosA4(i))

            Ann4(i).Shape.Visible = True
            Ann4(i).Text = TextText(i)


            Ann4(i).Active = True

            Ann4(i).Shape.Visible = True
            Ann4(i).AutoSize = True

        Next
        ResizeLog1()
        RePosSubCharts()
        TChart1.Draw()


        '------------ DRAW HEADER  ------------
L0:
        ' A text that fails ends the header there: the error is shown, and the counts the
        ' clean-ups loop on keep to the boxes made (1 to i).
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Header Error")
            ' When the error comes after the loop has finished, i is Temp + 1. The Min keeps the
            ' trimmed array and the counts at Temp.
            i = Math.Min(i, Temp)
            ReDim Preserve Ann4(i)
            HeaderAnnot = Ann4
            NumHeader = i : NoOfHeadTxts = i : NoOfLines1 = 0
        End If
    End Sub

    ''' <summary>
    ''' HeaderArrays runs before the loop, and the loop still disposes Ann4 entries 1 to
    ''' NoOfHeadTxts + NoOfLines1 from the header being removed.
    ''' </summary>
    Public Sub RemoveHeader()
        Dim i, Temp As Short

        HeaderArrays()
        Header2Plot1 = False
        SubChartTool1.Active = False

        Temp = NoOfHeadTxts + NoOfLines1

        For i = 1 To Temp
            Ann4(i).EndEdit()
            Ann4(i).Active = False
            Ann4(i).Dispose()
            Ann4(i).Invalidate()
        Next

        NoOfLines1 = 0
        NoOfHeadTxts = 0
        NoOfHeadSym1 = 0
        ResizeLog1()
    End Sub


    ''' <summary>
    ''' Resets the section's plot settings to defaults and copies the shared options (bearing, paper
    ''' size, aspect, log scale) into this form's own fields.
    ''' </summary>
    Public Sub InitVariablesSect()
        Dim i As Integer

        AWMeta = False
        ScaleFactor2 = Val(GlobDatum2)

        ' Sixteen slots, 0 to 15, get blue text and pen size 45.
        For i = 0 To 15
            TextColour(i) = System.Drawing.Color.Blue
            PenSize(i) = 45
        Next

        ScaleF = 1.0
        SizeBoundScaleH = 4.0
        BordSize1 = 3.0
        AspectRatio1 = CShort(aspratio)
        UseBear1 = UseBear
        PapSizeSect = PapSizeSec1
        SectFlag1 = False
        ' LogFac is 1 only when LogScale1 is 1; any other value gives 0.
        LogFac = If(LogScale1 = 1, 1, 0)
        BearingFactor = 0
        SpotCounter = 0
        NoDepthCol = 0
        TCol = 0
        XBCol = 0
        YBCol = 0
        TracerNo = 0


        '****************************************************************************************************

        BHAFlag = False
        MWDFlag = False

        MainTitle2 = "Logplot"

        UseBear1 = UseBear
        StepChange = 0
        NoDepthCol = CInt(Num)

        ' An empty paper size falls back to A5. GetPapSize1 treats any unknown name the same way.
        If PapSizeSec1 = "" Then
            PapSizeSect = "A5"
        End If

    End Sub

    ''' <summary>
    ''' Each pass walks from the last row down to i, swapping neighbours when the left X is larger.
    ''' Every parallel array is swapped with TArr2X so each row stays together. With X values 3, 1,
    ''' 2 the first pass gives 1, 3, 2 and the second gives 1, 2, 3.
    ''' </summary>
    Public Sub SortX()
        'Sort X-Values in ascending order
        Dim i As Integer
        Dim j As Integer
        Dim Temp As String
        Dim Temp1a As Short

        For i = 2 To NoDepthCol
            For j = NoDepthCol To i Step -1
                If TArr2X(j - 1) > TArr2X(j) Then
                    ' Values pass through the string Temp on each swap and are converted back with
                    ' CSng or CInt.
                    Temp = CStr(TArr2X(j - 1))
                    TArr2X(j - 1) = TArr2X(j)
                    TArr2X(j) = CSng(Temp)
                    Temp = CStr(TArr2Y(j - 1))
                    TArr2Y(j - 1) = TArr2Y(j)
                    TArr2Y(j) = CSng(Temp)
                    Temp = CStr(TarrayC2X(j - 1))
                    TarrayC2X(j - 1) = TarrayC2X(j)
                    TarrayC2X(j) = CSng(Temp)
                    Temp = CStr(TarrayC2Y(j - 1))
                    TarrayC2Y(j - 1) = TarrayC2Y(j)
                    TarrayC2Y(j) = CSng(Temp)
                    Temp = CStr(K1Arr(j - 1))
                    K1Arr(j - 1) = K1Arr(j)
                    K1Arr(j) = CSng(Temp)
                    Temp = CStr(K2Arr(j - 1))
                    K2Arr(j - 1) = K2Arr(j)
                    K2Arr(j) = CSng(Temp)
                    Temp = CStr(KArr(j - 1))
                    KArr(j - 1) = KArr(j)
                    KArr(j) = CSng(Temp)
                    Temp = TColourX(j - 1)
                    TColourX(j - 1) = TColourX(j)
                    TColourX(j) = Temp
                    Temp = TValuesX(j - 1)
                    TValuesX(j - 1) = TValuesX(j)
                    TValuesX(j) = Temp
                    Temp = CStr(Pen1(j - 1))
                    Pen1(j - 1) = Pen1(j)
                    Pen1(j) = CInt(Temp)
                    Temp1a = 1
                End If
            Next j
            ' Temp1a marks a pass with at least one swap. After a pass with none, setting i to
            ' NoDepthCol lets the For loop end after this pass.
            If Temp1a = 0 Then
                i = NoDepthCol
            Else
                Temp1a = 0
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Any error in the startup calls jumps to L0, and the load then ends with no message.
    ''' </summary>
    Private Sub Section1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error GoTo L0

        Title1 = Title11
        InitVariables()
        InitVariablesLog()
        LoadFrom1 = True
        RectangleTool1.Active = False
        Thisname = MDIForm1.ActiveMdiChild.Text
        Dim i As Integer
        ' Only the first nine characters are searched for a dash. A caption of "Data-Well A"
        ' leaves Thisname as "Well A", and a caption with no early dash is kept whole.
        For i = 1 To 9
            If Mid(Thisname, i, 1) = "-" Then  'searches for char "-"
                Thisname = Mid(Thisname, i + 1, 100)
                Exit For
            End If
        Next i
        If Plotfromspread = False Then
            Me.Text = "LogPlot-" & (ArrayCount2)    'Change to Header name for window caption
        Else
            Me.Text = "LogPlot (" & ArrayCount2 & ")-" & Thisname  'Change to Header name for window caption
        End If

        GetPlotType()
        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Screen bounds are in pixels whatever PageUnit is set to, so both pairs of reads hold the
    ''' same width and height. aspratio ends as TChart1's height over its width, times 100 over
    ''' AspectBase1, and the earlier assignments to it are overwritten.
    ''' </summary>
    Public Sub GetWidth1()
        '*************************************************************************************************************
        '   THIS READ IN SCREEN SIZE PARAMETERS AND CALCULATES THE ASPECT RATC & RESOLUTION RATIOS
        '   ASPECT &  RESOLUTION
        '
        'W.GETWIDTH1-1) CALCuLATE SCREEN SIZE(1024X768) &  SET ASPECT RATC; Aspratio=Height/width
        'w.GETWIDTH1-2) APPLY SCREEN ASPECT RATIO TO ASPECT RATIO ARRAY TO CALCULATE THE HEIGHT
        '   FROM HARD LOADED WIDTH VALUE w.Tchart1.width=1000,1920,2160
        'W.GETWIDTH1-3) use screen resolution of 101 dpi(1024x768)  AS BASE TO calcute
        '*************************************************************************************************************
        '*************************************************************************************************************
        '   W.GETWIDTH1-1) CALCuLATE SCREEN SIZE(1024X768) &  SET ASPECT RATC; Aspratio=Height/width
        '   W.GETWIDTH1-2) APPLY SCREEN ASPECT RATIO TO ASPECT RATIO ARRAY TO CALCULATE THE HEIGHT
        '   FROM HARD LOADED WIDTH VALUE w.Tchart1.width=1000,1920,2160
        '*************************************************************************************************************
        Dim temp1X As Single
        Dim temp2X As Single
        Dim temp1Y As Single
        Dim temp2Y As Single

        Dim X As Graphics = Me.CreateGraphics()
        X.PageUnit = GraphicsUnit.Inch
        Dim ScreenWidth1 As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight1 As Integer = Screen.PrimaryScreen.Bounds.Height
        temp1X = ScreenWidth1
        temp1Y = ScreenHeight1
        X.PageUnit = GraphicsUnit.Pixel
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        temp2X = ScreenWidth
        temp2Y = ScreenHeight

        'Get screen resolution settings
        Ypi = X.DpiY    'Vertical resolution
        Xpi = X.DpiX    'Horizontal resolution
        PicBoxWidth = CInt(temp2X)
        PicBoxHeight = CInt(temp2Y)
        ' CShort rounds the ratio to a whole number, so 768 / 1024 = 0.75 is stored as 1.
        AspectR = CShort(PicBoxHeight / PicBoxWidth)   'SET SCREEN ASCPECT RATIo
        AspectRatio1 = CShort(PicBoxHeight / PicBoxWidth)   'SET SCREEN ASCPECT RATIo
        aspratio = AspectRatio1
        aspratio = (TChart1.Height / TChart1.Width)  'set satio to actual graphics ctrl dimensions
        aspratio = aspratio * 100 / AspectBase1
        X.Dispose()
    End Sub

    ''' <summary>
    ''' The chart is first fitted and centred in the client area below the tool and menu strips. It
    ''' is then resized to the paper's inch dimensions times the screen DPI and ScaleF. At 96 DPI,
    ''' A4 gives 11.6929 × 96 ≈ 1123 by 8.2677 × 96 ≈ 794 pixels.
    ''' </summary>
    Public Sub GetPapSize1()
        Dim X As Graphics = CreateGraphics()

        'Get screen resolution settings
        Ypi = X.DpiY    'Vertical resolution
        Xpi = X.DpiX    'Horizontal resolution
        X.Dispose()
        TChart1.Dock = DockStyle.None
        TChart1.Height = Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
        TChart1.Width = Me.Width  'usually get form width

        Dim NewPoint As Point

        NewPoint.X = ((Me.Width / 2) - (TChart1.Width / 2))
        NewPoint.Y = ToolStrip1.Height + MenuStrip1.Height
        TChart1.Location = NewPoint

        If PapSizeSect = "A5" Then
            TChart1.Width = CInt(8.26771653543307 * Xpi * ScaleF)
            TChart1.Height = CInt(5.826771653543307 * Ypi * ScaleF)
        ElseIf PapSizeSect = "A4" Then
            TChart1.Width = CInt(11.69291338582677 * Xpi * ScaleF)
            TChart1.Height = CInt(8.26771653543307 * Ypi * ScaleF)
        ElseIf PapSizeSect = "A3" Then
            TChart1.Width = CInt(16.53543307086614 * Xpi * ScaleF)
            TChart1.Height = CInt(11.69291338582677 * Ypi * ScaleF)
        ElseIf PapSizeSect = "C " Then
            TChart1.Width = CInt(22.0 * Xpi * ScaleF)
            TChart1.Height = CInt(17.0 * Ypi * ScaleF)
        ElseIf PapSizeSect = "D " Then
            TChart1.Width = CInt(34.0 * Xpi * ScaleF)
            TChart1.Height = CInt(22.0 * Ypi * ScaleF)
        ElseIf PapSizeSect = "A2" Then
            TChart1.Width = CInt(23.38582677165354 * Xpi * ScaleF)
            TChart1.Height = CInt(16.53543307086614 * Ypi * ScaleF)
        ElseIf PapSizeSect = "A1" Then
            TChart1.Width = CInt(33.11023622047244 * Xpi * ScaleF)
            TChart1.Height = CInt(23.38582677165354 * Ypi * ScaleF)
        Else

            PapSizeSect = "A5"
            TChart1.Width = CInt(8.26771653543307 * Xpi * ScaleF)
            TChart1.Height = CInt(5.826771653543307 * Ypi * ScaleF)
        End If


        If AspectRatio1 = 0.77 Then
            TChart1.Width = TChart1.Height
        End If
        ' TChartWidth1 keeps the paper width before the chart is made square on the next lines.
        TChartWidth1 = TChart1.Width
        TChartHeight1 = TChart1.Height
        ' ResizeLog1 sizes the chart from TChart1Height.
        TChart1Height = TChartHeight1

        TChart1.Width = TChart1.Height

    End Sub
    ''' <summary>
    ''' GetPapSize1 runs first, so the paper size and DPI are set before the log height is worked
    ''' out.
    ''' </summary>
    Public Sub GetLogHeight()
        'THIS SET INITIAL VALUE FOR AREA SELECT FOR GetMultiWidths/BACKGROUND
        'MULTI BACKGRUND PARAMETERS CANNOT RUN ON STARTUP WHEN LOGHEIGHT = 0
        GetPapSize1()
        Dim X As Graphics = CreateGraphics()

        'Get screen resolution settings
        Ypi = X.DpiY    'Vertical resolution
        Xpi = X.DpiX    'Horizontal resolution
        X.Dispose()
        ScaleF = 1.0                 ' This implements the additional paper scale feature - autoscaling feature on Panel Color
        ' LogHeight is in centimetres and has a floor of 10. At 96 DPI, a value of 25 gives 25 /
        ' 2.54 × 96 ≈ 945 pixels, plus 100 gives 1045. The floor of 10 gives about 478.
        If LogHeight <= 10 Then LogHeight = 10
        LogHeight1 = CSng(((LogHeight / 2.54) * Ypi * ScaleF))    'This LOGHIGHT IN PIXELS
        LogHeight1 = LogHeight1 + 100    ' This adds extra "Log" on top of the cut line - distance from top marker to Header


    End Sub

    ''' <summary>
    ''' This item sets border size 3 and unticks the other four width items so only one shows as
    ''' chosen.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        '####################################################################################
        '    LINE WIDTH SM->ME->LA
        '####################################################################################
        ToolStripMenuItem5.Checked = False
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = True
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False
        ' InitXY draws the axes in the new width.
        BordSize1 = 3
        InitXY()
        TChart1.Draw()


    End Sub

    ''' <summary>
    ''' This item sets border size 1, the thinnest of the five choices.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ''####################################################################################
        ''    LINE WIDTH SM->ME->LA
        ''####################################################################################
        ToolStripMenuItem5.Checked = True
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = False
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False

        BordSize1 = 1
        InitXY()
        TChart1.Draw()
    End Sub

    ''' <summary>Border sizes 2, 4 and 5, as items 5 and 7 set 1 and 3.</summary>
    Private Sub BorderSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem6.Click, ToolStripMenuItem8.Click, ToolStripMenuItem9.Click
        ' Only the clicked item stays ticked. The width comes from the number at the start of its
        ' text, because Val stops at the first character that is not numeric.
        For Each item As ToolStripMenuItem In {ToolStripMenuItem5, ToolStripMenuItem6, ToolStripMenuItem7, ToolStripMenuItem8, ToolStripMenuItem9}
            item.Checked = item Is sender
        Next
        BordSize1 = Val(CType(sender, ToolStripMenuItem).Text)
        InitXY()
        TChart1.Draw()
    End Sub

End Class

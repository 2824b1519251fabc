' Sets up and lays out the XY chart window and its annotations. InitVariables copies settings from
' shared variables into the form's fields. It also creates the chart's rectangle tools and builds
' fonts from style flags. SizeChanged shows or hides the scroll bars and sizes and centres TChart1
' below the tool and menu bars. It then moves the class annotations back to their data positions
' and redraws the title. SlopeFieldPoint and InitClassLabel fill in the callout and label tools
' that InitVariables creates, so InitVariables must run before them.
Imports FlexCell.Grid
Imports FlexCell
Imports System.Drawing.Printing
Imports System.Math
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart.Editors
Imports Steema.TeeChart.Editors.Export
Imports System.Drawing

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    Dim LogIncrement As Integer
    Dim ContextAllZones As Boolean
    Dim CountDeletedPoints As Integer
    Dim ArrayCount0 As Integer
    Dim SampleLabel() As String
    Dim FilledSymbols As Boolean
    Dim AnnotArray As Integer
    Dim ChartLineSize As Single
    Dim ChartLineDash As System.Drawing.Drawing2D.DashStyle
    Dim RectSelect As Boolean
    Dim MergeClasses As Boolean
    Dim LinesOn As Boolean
    Dim Title1 As String
    Dim OptFontName As String
    Dim OptFontSize As Single
    Dim SelAllClass As Boolean
    Dim MergeInProgress As Boolean
    Dim AxesTFont As System.Drawing.Font
    Dim ZoomPercent As Single
    Dim AxesFont As System.Drawing.Font
    Dim AxesFontCol As System.Drawing.Color
    Dim AxesTFontCol As System.Drawing.Color
    Dim HatchFill As System.Drawing.Drawing2D.HatchStyle
    Dim TitleFont As String
    Dim TitleFontSize As Single
    Dim TitleFontCol As System.Drawing.Color
    Dim LeftTitle As Single
    Dim TopTitle As Single
    Dim AxisTitle() As String
    Dim FontColor As System.Drawing.Color
    Dim OtherFontColor As System.Drawing.Color
    Dim VisibleAnnot As Boolean
    Dim TickMarksOn As Boolean
    Dim FieldLines As Boolean
    Dim ChartLineColor As System.Drawing.Color
    Dim ArrayCount4 As Integer
    Dim MinimumX As Single
    Dim MaximumX As Single
    Dim MinimumY As Single
    Dim MaximumY As Single
    Dim AutoPlotScale As Boolean
    Dim CustomFont As System.Drawing.Font
    Dim SymSize As Single
    Dim AxisTitleFont As System.Drawing.Font
    Dim LegendTitleFont As System.Drawing.Font
    Dim SolidSymbols As Boolean
    Dim ClassType As Boolean
    ''' <summary>
    ''' Stored data value for each class annotation, indexed 1 to AnnotArray; SizeChanged passes it
    ''' as the first argument of ConvXtoPix2 and ConvYtoPix2.
    ''' </summary>
    Dim LastZoom() As Single
    ''' <summary>
    ''' Paired with LastZoom at the same index and passed as the second conversion argument when a
    ''' class annotation is placed again.
    ''' </summary>
    Dim HorizLine() As Single
    Dim AnnotFontSize As Short
    Dim AnnotFlag As Boolean
    Dim ZValLabel As Boolean
    Dim IDLabel As Boolean
    Dim NoLabel As Boolean
    ''' <summary>
    ''' Chart width used when ZoomFlag is False; InitVariables starts it at the form width.
    ''' </summary>
    Dim ChartWidth As Single
    Dim ChartHeight As Single
    ''' <summary>
    ''' When True, SizeChanged makes the chart fill the form width and the client height below the
    ''' tool and menu bars; otherwise ChartWidth and ChartHeight are used.
    ''' </summary>
    Dim ZoomFlag As Boolean
    Dim LabelInterval As Integer
    Dim LegendAssignment As Boolean
    Dim ArrowTextLab As Boolean
    Dim StartIndex As Short
    Dim ClassAnnot() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Holds 21 label tools, indexes 0 to 20, created in InitVariables and configured one at a time
    ''' by InitClassLabel.
    ''' </summary>
    Dim ClassAnnotIndex() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Only index 1 is created and used; SizeChanged places it as the title annotation when the
    ''' form is maximized.
    ''' </summary>
    Dim ClassAnnotSaved() As Steema.TeeChart.Tools.RectangleTool
    Dim AnnotCallout As Steema.TeeChart.Tools.Annotation

    ''' <summary>
    ''' v1 indexes both Points1 and SampleLabel. ClickX and ClickY are pixel positions that become
    ''' the callout's arrow anchor.
    ''' </summary>
    Private Sub SlopeFieldPoint(ByVal v1 As Integer, ByVal ClickX As Integer, ByVal ClickY As Integer)
        ' Any error, such as v1 beyond SampleLabel, jumps to PlotError and leaves quietly, so the
        ' callout may be only partly updated.
        On Error GoTo PlotError
        If AnnotFlag = True Then
            Dim s1 As String = Points1.XValues(v1)
            Dim sr1 As String = Points1.YValues(v1)

            ' Values are rounded to three decimals, so 12.3456 shows as 12.346 and 2.5 as 2.500.
            s1 = Format(Val(s1), "##0.000")
            sr1 = Format(Val(sr1), "##0.000")

            Dim Sample As String = SampleLabel(v1)

            ' The index string plus 1 is added as a number, so the point number is one-based: v1 =
            ' 3 shows "Point: 4". Argument {4} is a line break, so the text has three lines.
            AnnotCallout.Text = String.Format("Point: {0} {4}Value: {1} {2} {4}Sample #: {3}", v1.ToString + 1, s1, sr1, Sample, vbCrLf)

            AnnotCallout.Shape.AutoSize = True
            AnnotCallout.TextAlign = StringAlignment.Near
            AnnotCallout.Shape.Color = System.Drawing.Color.White
            AnnotCallout.Shape.Transparency = 0
            AnnotCallout.Callout.ArrowHead = ArrowHeadStyles.Line
            AnnotCallout.Active = True
            With AnnotCallout.Callout
                .Visible = True
                .XPosition = ClickX
                .YPosition = ClickY
                .ZPosition = 0
            End With
        Else
            ' With AnnotFlag off, the callout is turned off and its anchor is reset to the origin.
            AnnotCallout.Active = False
            With AnnotCallout.Callout
                .Visible = False
                .XPosition = 0
                .YPosition = 0
                .ZPosition = 0
            End With
        End If
        Exit Sub
PlotError:
    End Sub
    ''' <summary>
    ''' LabelIndex must be 0 to 20, the tools InitVariables creates. LabelX and LabelY are pixel
    ''' positions, since the units are set to pixels first.
    ''' </summary>
    Public Sub InitClassLabel(ByVal LabelIndex As Integer, ByVal LabelX As Integer, ByVal LabelY As Integer, ByVal LabelT As String)
        ClassAnnotIndex(LabelIndex).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
        ClassAnnotIndex(LabelIndex).Shape.AutoSize = True
        ClassAnnotIndex(LabelIndex).AllowResize = False
        ClassAnnotIndex(LabelIndex).AllowEdit = False
        ClassAnnotIndex(LabelIndex).AllowDrag = False

        ClassAnnotIndex(LabelIndex).AutoSize = True
        ClassAnnotIndex(LabelIndex).Shape.Transparent = True
        ClassAnnotIndex(LabelIndex).Shape.Font.Color = FontColor
        ClassAnnotIndex(LabelIndex).Shape.Font.Name = "MS Sans Serif"
        ClassAnnotIndex(LabelIndex).Shape.Font.Size = 6
        ClassAnnotIndex(LabelIndex).Shape.Font.Bold = False
        ClassAnnotIndex(LabelIndex).Shape.Font.Italic = False
        ClassAnnotIndex(LabelIndex).Shape.Font.Underline = False
        ClassAnnotIndex(LabelIndex).Shape.CustomPosition = True
        ClassAnnotIndex(LabelIndex).Text = LabelT
        ClassAnnotIndex(LabelIndex).Active = True

        ' The label is shifted left by a quarter of its width; the width is read after the text is
        ' set. For example, LabelX 100 with a width of 40 gives Left 90.
        ClassAnnotIndex(LabelIndex).Left = CInt(LabelX - (ClassAnnotIndex(LabelIndex).Bounds.Width / 4))
        ClassAnnotIndex(LabelIndex).Top = LabelY
        ClassAnnotIndex(LabelIndex).Shape.Visible = True
    End Sub

    ''' <summary>
    ''' Flips a Y value against a top value in place through ByRef: TopY 500 and Yval1 120 leave
    ''' Yval1 at 380.
    ''' </summary>
    Public Sub ConvY2(ByRef Yval1 As Single, ByRef TopY As Single)
        Yval1 = TopY - Yval1
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' Puts the chart into rectangle-selection mode; UnDoStatus runs first, then DrawLine1 is
        ' allowed to select.
        UnDoStatus()
        Me.DrawLine1.EnableSelect = True
        RectSelect = True
        ᣟ = True
    End Sub
    Private Sub SaveDiagramAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveDiagramAsToolStripMenuItem.Click
        ' Opens the TeeChart export dialog for the current chart without blocking. The legend
        ' scroll bar tool is switched off first.
        Dim export As New ExportEditor(TChart1.Chart)
        LegendScrollBar1.Active = False
        export.Text = "Export Diagram"
        export.Show()
        On Error GoTo PlotError
        Exit Sub
PlotError:
    End Sub
    Private Sub XYGraph1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub XYGraph1_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
    End Sub
    Private Sub XYGraph1_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
    End Sub
    Private Sub XYGraph1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Dim XCoor As Integer
        Dim YCoor As Integer
        On Error GoTo PlotError

        ' Scroll bars appear when the chart is wider than the form or taller than the client area
        ' below the bars. For example, a client height of 600 with bars of 25 and 24 leaves 551,
        ' so a chart 560 high brings up both bars.
        If TChart1.Width > Me.Width Or TChart1.Height > (Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height) Then
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = Me.ClientSize.Width
            HScrollBar1.Left = 0
            ' The horizontal bar sits on the bottom 20 pixels of the client area. The vertical bar
            ' below fills the height between the top bars and the horizontal bar.
            HScrollBar1.Top = Me.ClientSize.Height - 20
            HScrollBar1.Enabled = True
            HScrollBar1.Visible = True
            VScrollBar1.Height = Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height - HScrollBar1.Height - 1
            VScrollBar1.Left = Me.ClientSize.Width - 20
            VScrollBar1.Top = 1 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = True
            VScrollBar1.Visible = True
        Else
            ' When the chart fits, the bars are still sized and placed but disabled and hidden.
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = Me.Width
            HScrollBar1.Left = 0
            HScrollBar1.Top = Me.ClientSize.Height - 20 - ToolStrip1.Height - MenuStrip1.Height
            HScrollBar1.Enabled = False
            HScrollBar1.Visible = False
            VScrollBar1.Height = Me.ClientSize.Height - ToolStrip1.Height - 20 - MenuStrip1.Height
            VScrollBar1.Left = Me.Width - 20
            VScrollBar1.Top = 0 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = False
            VScrollBar1.Visible = False
        End If
        ' Normal and maximized states are handled separately; when the form is minimized neither
        ' block runs and the chart keeps its layout.
        If WindowState = FormWindowState.Normal Then
            TChart1.Dock = DockStyle.None
            If ZoomFlag = True Then
                TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
                TChart1.Width = Width
            Else
                TChart1.Height = ChartHeight
                TChart1.Width = ChartWidth
            End If
            Dim Loc As Point

            ' Centres the chart horizontally: a form 1000 wide with a chart 800 wide gives X =
            ' 100. The top edge sits just under the tool and menu bars.
            Loc.X = (Me.Width / 2) - (TChart1.Width / 2)
            Loc.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = Loc
            ' Each class annotation is placed again from its stored data values. The chart is
            ' drawn on each pass, so the conversions work from its current size and axes.
            If ClassType Then 'Update Annotation position
                For J As Integer = 1 To AnnotArray
                    TChart1.Draw()
                    ClassAnnot(J).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    ClassAnnot(J).EndEdit()
                    Dim Yval2 As Single
                    Dim TopY2 As Single
                    TopY2 = HorizLine(J)
                    Yval2 = LastZoom(J)
                    ConvXtoPix2(Yval2, TopY2, XCoor)
                    ClassAnnot(J).Left = XCoor
                    ConvYtoPix2(Yval2, TopY2, YCoor)
                    ' Centres the annotation vertically on the converted point by moving it up
                    ' half its height.
                    ClassAnnot(J).Top = YCoor - (ClassAnnot(J).Bounds.Height / 2)
                Next
            End If
        End If
        If WindowState = FormWindowState.Maximized Then
            TChart1.Dock = DockStyle.None
            If ZoomFlag = True Then
                TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
                TChart1.Width = Width
            Else
                TChart1.Height = ChartHeight
                TChart1.Width = ChartWidth
            End If
            Dim Loc2 As Point
            Loc2.X = (Me.Width / 2) - (TChart1.Width / 2)
            Loc2.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = Loc2
            If ClassType Then  'Update Annotation Position
                ' When maximized, the title annotation is also placed again, at the top centre of
                ' the plot.
                ClassAnnotSaved(1).PositionUnits = PositionUnits.Pixels

                Dim YTopAxis As Single
                ' Midpoint of the top axis range: a minimum of 0 and a maximum of 100 give 50.
                YTopAxis = ((Points1.Chart.Axes.Top.MaxXValue - Points1.Chart.Axes.Top.MinXValue) / 2) + Points1.Chart.Axes.Top.MinXValue

                Dim XOrigin As Single
                ' Uses the left axis maximum so the converted point lies on the top edge of the
                ' plot.
                XOrigin = Points1.Chart.Axes.Left.Maximum

                ConvXtoPix2(YTopAxis, XOrigin, LeftTitle)
                ConvYtoPix2(YTopAxis, XOrigin, TopTitle)
                ' Centres the title horizontally on that point, with its bottom edge resting on
                ' it.
                ClassAnnotSaved(1).Left = CInt(LeftTitle - (ClassAnnotSaved(1).Bounds.Width / 2))
                ClassAnnotSaved(1).Top = CInt(TopTitle - (ClassAnnotSaved(1).Bounds.Height))

                'Move the class annotations as well
                For J As Integer = 1 To AnnotArray
                    TChart1.Draw()
                    ClassAnnot(J).PositionUnits = PositionUnits.Pixels
                    ClassAnnot(J).EndEdit()

                    XOrigin = HorizLine(J)
                    YTopAxis = LastZoom(J)
                    ConvXtoPix2(YTopAxis, XOrigin, XCoor)
                    ClassAnnot(J).Left = XCoor
                    ConvYtoPix2(YTopAxis, XOrigin, YCoor)
                    ClassAnnot(J).Top = YCoor - (ClassAnnot(J).Height / 2)
                Next
            End If
        End If
        If ClassType Then
            ' The title is redrawn after every size change whenever class annotations are in use.
            PlotTitle()
        End If
        Exit Sub
PlotError:
    End Sub

    Private Sub ChartEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChartEditorToolStripMenuItem.Click
        TChart1.ShowEditor()
    End Sub

    ''' <summary>
    ''' Resets the form for a new plot from shared settings. It creates the rectangle tools and the
    ''' callout, then sets the fonts and menu checks.
    ''' </summary>
    Public Sub InitVariables()
        ' Any error stops setup at that step without a message, and the fields after it keep their
        ' previous values.
        On Error GoTo PlotError
        ' ClassAnnot starts with only an inactive placeholder at index 0; the loops in SizeChanged
        ' use indexes 1 to AnnotArray.
        ReDim ClassAnnot(0)
        ClassAnnot(0) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
        ClassAnnot(0).Active = False
        Annotation1.Active = False
        ReDim NWIAnnotation(0)
        ReDim ClassAnnotSaved(1)
        ClassAnnotSaved(1) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
        ClassAnnotSaved(1).Active = False
        ReDim ClassAnnotIndex(20)
        Dim J As Integer
        For J = 0 To 20
            ClassAnnotIndex(J) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
            ClassAnnotIndex(J).Active = False
        Next
        ' RectangleTools and ClassAnnotIndex refer to the same array afterwards, so changes
        ' through either name affect the same tools.
        RectangleTools = ClassAnnotIndex
        ArrowTextLab = False
        ' Creates AnnotCallout, which SlopeFieldPoint needs before it can run.
        InitAnnotCallout()
        TChart1.Chart.Header.Text = ""
        ChartImage1.Active = False
        AxisScroll1.Active = False
        RectSelect = False
        MergeClasses = False
        DrawLine2.Active = False
        DrawLine3.Active = False
        DrawLine4.Active = False
        DrawLine5.Active = False
        DrawLine6.Active = False
        DrawLine7.Active = False
        DrawLine8.Active = False
        TChart1.Zoom.Direction = ZoomDirections.Both
        GlobSelHoles = 0
        ArrayCount4 = ArrayCount3
        VisibleAnnot = DisplayLabels1
        AnnotFlag = False
        ZValLabel = Zlabel1
        IDLabel = IDLabel1
        NoLabel = Nolabels1
        LabelInterval = 10  'Every 10th Label is displayed
        FieldLines = Fieldlines1
        FontColor = System.Drawing.ColorTranslator.FromOle(DefaultColor)
        ' Tickmarks1 is set to -1, the Visual Basic value for True, so TickMarksOn starts on and
        ' the tick mark menu item is checked below.
        Tickmarks1 = -1
        TickMarksOn = Tickmarks1
        LegendAssignment = True
        OtherFontColor = System.Drawing.ColorTranslator.FromOle(FontColor1)
        ChartLineColor = System.Drawing.Color.Black
        ' The line colour, black, is copied into several shared colour variables at once.
        NewColor = ChartLineColor : drawcoltemp = NewColor : AxisFontColor = NewColor : vv = NewColor
        HatchFill = System.Drawing.Drawing2D.HatchStyle.Horizontal
        ChartLineDash = System.Drawing.Drawing2D.DashStyle.Solid
        ChartLineSize = 1
        FilledSymbols = False
        SymSize = SymbSize1
        SolidSymbols = SymbolSolid
        LinesOn = LinePlot
        StartIndex = 1
        AutoPlotScale = Module1.AutoPlotScale
        ' Chart size starts at the form size. ZoomFlag starts True, so the first resize still
        ' makes the chart fill the window.
        ChartWidth = Me.Width
        ChartHeight = Me.Height
        HScrollBar1.Value = 50
        VScrollBar1.Value = 50
        ZoomFlag = True
        ZoomPercent = 100
        MinimumX = MinXT1
        MaximumX = MaxXT1
        MinimumY = MinYT1
        MaximumY = MaxYT1
        ' Autoscale plots every sample; fixed limits set the axes and keep the samples within them.
        AxesAutoScale = AutoPlotScale : XLogMinV = MinXT1 : XLogMaxV = MaxXT1 : YLogMinV = MinYT1 : YLogMaxV = MaxYT1
        PlotSample = AutoPlotScale : TypMin = MinXT1 : TypMax = MaxXT1 : SampleMin = MinYT1 : SampleMax = MaxYT1
        ' Fonts in this method are sized in pixels, not points.
        CustomFont = New Font("MinPlotting2", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        AnnotFontSize = 2
        Dim fn As FontStyle = System.Drawing.FontStyle.Regular

        ' Each style flag is combined with Or, so bold and italic settings give Bold Or Italic.
        ' The next two blocks use the same pattern.
        If (AxesTFontBold1) Then
            fn = (fn Or FontStyle.Bold)
        End If

        If (AxesTFontItalic1) Then
            fn = (fn Or FontStyle.Italic)
        End If

        If (AxesTFontUnderline1) Then
            fn = (fn Or FontStyle.Underline)
        End If

        If (AxesTFontStrikeOut1) Then
            fn = (fn Or FontStyle.Strikeout)
        End If

        AxesTFont = New Font(AxesTFont1, AxesTFontSize1, fn, GraphicsUnit.Pixel)
        AxesTFontCol = System.Drawing.ColorTranslator.FromOle(AxesTFontColor1)

        Dim fn1 As FontStyle = System.Drawing.FontStyle.Regular

        If (AxesFontBold1) Then
            fn1 = (fn1 Or FontStyle.Bold)
        End If

        If (AxesFontItalic1) Then
            fn1 = (fn1 Or FontStyle.Italic)
        End If

        If (AxesFontUnderline1) Then
            fn1 = (fn1 Or FontStyle.Underline)
        End If

        If (AxesFontStrikeOut1) Then
            fn1 = (fn1 Or FontStyle.Strikeout)
        End If

        AxesFont = New Font(AxesFont1, AxesFontSize1, fn1, GraphicsUnit.Pixel)
        AxesFontCol = System.Drawing.ColorTranslator.FromOle(AxesFontColor1)

        TitleFont = TitleFont1
        TitleFontSize = TitleFontSize1
        Dim fn2 As FontStyle = System.Drawing.FontStyle.Regular

        If (TitleFontBold1) Then
            fn2 = (fn2 Or FontStyle.Bold)
        End If

        If (TitleFontItalic1) Then
            fn2 = (fn2 Or FontStyle.Italic)
        End If

        If (TitleFontUnderline1) Then
            fn2 = (fn2 Or FontStyle.Underline)
        End If

        If (TitleFontStrikeOut1) Then
            fn2 = (fn2 Or FontStyle.Strikeout)
        End If

        TitleFontCol = System.Drawing.ColorTranslator.FromOle(TitleFontColor1)
        ' The title style flags are applied to the axis title font, while the title font name and
        ' size are kept as plain values.
        AxisTitleFont = New Font("Symbol", 8, fn2, GraphicsUnit.Pixel)
        Dim fn3 As FontStyle = System.Drawing.FontStyle.Regular

        NewSymbolFont = New Font("Arial", 12, fn3, GraphicsUnit.Pixel)
        NewSymbolColor = System.Drawing.ColorTranslator.FromOle(0)
        Dim fn4 As FontStyle = System.Drawing.FontStyle.Regular
        LegendTitleFont = New Font("Small Fonts", 6, fn3, GraphicsUnit.Pixel)
        OptFontName = "Arial"
        OptFontSize = 10
        SelAllClass = False
        MergeInProgress = False

        ' Axis titles use indexes 1 to 4 for AxesTitle 0 to 3 (bottom, left, ...).
        ReDim AxisTitle(4)
        AxisTitle(1) = AxesTitle(0)
        AxisTitle(2) = AxesTitle(1)
        AxisTitle(3) = AxesTitle(2)
        AxisTitle(4) = AxesTitle(3)
        ' YAxisLabels refers to the same array as AxisTitle, not a copy.
        YAxisLabels = AxisTitle : BColor = AxesFontCol : PointS16 = SymSize : Fill_Point = SolidSymbols
        Title1 = Title11
        UndoDrawToolStripMenuItem.Enabled = False
        GlobPatSize = 12
        GlobPatType = 108
        GlobPatFont = "WingDings"
        SelSymbol = "33"
        ' View is set only when Num is 0.
        If Num = 0 Then
            View = True
        Else
            View = False
        End If
        CountDeletedPoints = 0

        ContextAllZones = False

        LogIncrement = 1
        ArrayCount0 = Num
        '-------------------------
        'Reinitialize Tickmark menus
        '----------------------------------

        If TickMarksOn = False Then
            TickMarksToolStripMenuItem.Checked = False
        Else
            TickMarksToolStripMenuItem.Checked = True
            TickMarksOn = True
        End If
        ' Border size is held to 1 to 5, and anything else becomes 3. Then exactly one of the five
        ' size menu items is checked; for example, BordSize1 = 7 checks ToolStripMenuItem7.
        If BordSize1 < 1 Or BordSize1 > 5 Then BordSize1 = 3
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
PlotError:
    End Sub
    ''' <summary>
    ''' InitXY runs before PlotXY and PlotTitle. The Z entry box and its label are hidden, and the X
    ''' and Y labels are set for a two-axis plot.
    ''' </summary>
    Public Sub GetPlotType()
        ' An error in any step skips the rest, so the title may not be drawn if plotting fails.
        On Error GoTo PlotError
        InitXY()
        SampleToolStripMenuItem.Enabled = True
        ToolStripLabel1.Visible = False
        ZToolStripTextBox1.Visible = False
        XToolStripLabel1.Text = "X:"
        YToolStripLabel1.Text = "Y:"
        PlotXY()
        PlotTitle()
        Exit Sub
PlotError:
    End Sub
    Public Sub GetXCoord(ByRef Xcoord As Single, ByVal RightVal As Single, ByVal TopVal As Single)
        ' Adds half the size of TopVal to RightVal: RightVal 10 and TopVal -6 give 13.
        Xcoord = RightVal + (Math.Abs(TopVal / 2))
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs)
        ' InitXY runs before GetGraphType, the same order GetPlotType uses before plotting.
        InitXY()
        GetGraphType()
    End Sub

End Class

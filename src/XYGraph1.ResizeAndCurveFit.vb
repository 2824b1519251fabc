' Handles the XY graph window's resizing, legend toggling, curve fitting and drawing-option menus.
' ResizePlots1 reads the chosen size through GetPapsize5, sizes and centres TChart1 below the tool
' and menu strips, and puts the annotation boxes back at their data positions. TChart1_SizeChanged
' then shows scroll bars when the chart outgrows the window. CurveFit1 fits a polynomial of degree
' MDEG to the Num6 points in Xscott and Yscott and keeps the fitted segments above the
' FitXScott/FitYScott limits. GetGraphCoords2 copies per-hole and per-point data into shared Glob
' and g arrays, and the dialogs share Cancel1, where -1 means cancelled.
Option Strict Off
Option Explicit On
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-point arrays indexed 0 to Num6 - 1, which GetGraphCoords2 copies into the g arrays
    ''' together with SymbolS, Graph2Symbol and SampleS.
    ''' </summary>
    Dim Symbol2() As Single
    Dim SymbolS() As System.Drawing.Color
    Dim Num6 As Integer
    Dim Graph2Symbol() As Single
    Dim SampleS() As String
    Dim PlotCntr As Integer
    Dim LineWidth As Single
    Dim LineStyle As System.Drawing.Drawing2D.DashStyle
    ''' <summary>
    ''' Plotted X and Y values, 0-based and Num6 long; CurveFit1 fits them and GetGraphCoords2
    ''' copies them.
    ''' </summary>
    Dim Xscott() As Double
    Dim Yscott() As Double
    Dim SImpYscot() As Double
    Dim SImpYscot1() As Double
    Dim FillPat As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' Set to True by CurveFit1 before InitCurve runs.
    ''' </summary>
    Dim LinFit1 As Boolean
    Dim FitXScott As Single
    Dim FitYScott As Single
    Dim AnnotationT2() As Single
    Dim AnnotationT3() As Single
    Dim TextCntr As Integer
    Dim AnnotationY3m() As Single
    Dim AnnotationX2nm() As Single
    Dim Draw23 As Boolean
    ''' <summary>
    ''' Data coordinates of the marker annotations, indexed 1 to PlotCntr; ResizePlots1 turns them
    ''' back into pixels after each size change.
    ''' </summary>
    Dim AnnotationYnm() As Single
    Dim AnnotationXnm() As Single
    Dim Callout1on12m As Boolean
    ''' <summary>
    ''' Last size applied by ResizePlots1, and whether the chart fills the window rather than taking
    ''' a fixed size.
    ''' </summary>
    Dim winappSizexm As Single
    Dim winappSizeym As Single
    Dim WinMaxym As Boolean
    Dim TitleY As String
    Dim AnnotationM() As RectangleTool
    Dim AnnotationT() As RectangleTool
    Dim Annotation2m() As RectangleTool


    Private Sub DrawLine1_NewLine(ByVal sender As DrawLine) Handles DrawLine1.NewLine

    End Sub

    Private Sub DrawLine1_Select(ByVal sender As DrawLine) Handles DrawLine1.Select

    End Sub
    Private Sub ChartLegendToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartLegendToolStripMenuItem.Click
        ' fix legend and position

        Dim test As Boolean = True

        ' Any error jumps to the empty handler, so the menu click ends silently.
        On Error GoTo Err_Handler

        Dim temp1 As Boolean

        temp1 = ChartLegendToolStripMenuItem.Checked

        If temp1 = False Then
            ChartLegendToolStripMenuItem.Checked = True
            Points1.Chart.Legend.Alignment = Steema.TeeChart.LegendAlignments.Right
            Points1.Chart.Legend.Transparent = False
            Points1.Chart.Legend.Transparency = 0
            Points1.Chart.Legend.Height = 200
            Points1.Chart.Legend.Width = 130
            ' With AutoSize and ResizeChart off, the legend keeps its fixed 130 by 200 size and
            ' sits over the plot instead of shrinking it. The scroll bar appears only when the
            ' entries overflow that box.
            Points1.Chart.Legend.AutoSize = False
            Points1.Chart.Legend.ResizeChart = False
            Points1.Chart.Legend.Visible = True
            Points1.Chart.Legend.Title.Font.Name = "Arial"
            Points1.Chart.Legend.Title.Font.Size = 12
            Points1.Chart.Legend.Title.Text = "Legend"
            Points1.Chart.Legend.Title.Visible = True
            LegendScrollBar1.DrawStyle = Steema.TeeChart.Tools.ScrollBarDrawStyle.WhenNeeded
            Points1.Chart.Legend.CustomPosition = False
            Points1.Chart.Legend.TopLeftPos = 1
        ElseIf temp1 = test Then
            Points1.Chart.Legend.Visible = False
            ChartLegendToolStripMenuItem.Checked = False
        End If
        Exit Sub

Err_Handler:

    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        On Error GoTo Err_Handler
        Autosizemap1 = ZoomFlag ' the dialog opens on whether the map fits its window now
        ResizePlot1.ShowDialog()
        ' A cancelled dialog sets Cancel1 to -1. It is reset to 0 so the next dialog that shares
        ' the flag does not look cancelled too.
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub

        ResizePlots1()

        Exit Sub

Err_Handler:

    End Sub
    Sub ResizePlots1()
        'resize the plot/chart
        Dim cntr As Point, cntr2 As Point
        Dim count As Integer
        Dim i As Single, o As Single
        Dim px As Integer, py As Integer

        ' Errors anywhere in the resize leave the chart as far as it got, with no message.
        On Error GoTo Err_Handler
        ' The drawn texts' data coordinates, taken where they sit before the chart changes size.
        GetPositions()
        ' The size chosen in cm, in pixels (GetPapsize5), or the whole window.
        GetPapsize5() : winappSizexm = XL13 : winappSizeym = YL13 : WinMaxym = Autosizemap1
        ' The window's own layout (and its scroll bars) keeps this size from now on.
        ZoomFlag = WinMaxym : ChartWidth = XL13 : ChartHeight = YL13

        ' Only the Normal and Maximized states reposition the chart. When the window is minimized,
        ' the code goes straight to the title and text redraw.
        If WindowState = FormWindowState.Normal Then
            TChart1.Dock = Windows.Forms.DockStyle.None
            If WinMaxym = True Then
                TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
                TChart1.Width = Width
            Else
                TChart1.Height = winappSizeym
                TChart1.Width = winappSizexm
            End If
            ' Centres the chart horizontally, for example a form 1000 wide and a chart 600 wide
            ' give X = 200. A chart wider than the form gets a negative X, and its edges are
            ' reached through the scroll bars.
            cntr.X = CInt((Width / 2) - TChart1.Width / 2) 'find center of long axis +/- offset
            cntr.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = cntr

            'draw annotation leader
            If Draw23 = True Then
                Annotation2m(1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels

                ' TChart1.Draw runs before each conversion so ConvXtoPix2 and ConvYtoPix2 work
                ' from the axes at the new size. Each marker's top is pushed down by a quarter of
                ' its height.
                For count = 1 To PlotCntr
                    Me.TChart1.Draw()
                    AnnotationM(count).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    i = AnnotationXnm(count)
                    o = AnnotationYnm(count)
                    ConvXtoPix2(o, i, px)
                    AnnotationM(count).Left = px
                    ConvYtoPix2(o, i, py)
                    AnnotationM(count).Top = py + AnnotationM(count).Height / 4

                Next count
                ' In the Normal state, text annotations reuse their stored pixel positions,
                ' shifted left by a quarter of their width.
                For count = 1 To TextCntr
                    AnnotationT(count).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    AnnotationT(count).Left = AnnotationT2(count) - AnnotationT(count).Bounds.Width / 4
                    AnnotationT(count).Top = AnnotationT3(count)
                Next count
            End If
        End If
        If WindowState = FormWindowState.Maximized Then

            TChart1.Dock = Windows.Forms.DockStyle.None
            If WinMaxym = True Then
                TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
                TChart1.Width = Width
            Else
                TChart1.Height = winappSizeym
                TChart1.Width = winappSizexm
            End If
            cntr2.X = CInt((Width / 2) - TChart1.Width / 2) 'find center of long axis +/- offset
            cntr2.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = cntr2

            'draw annotation leader
            If Draw23 = True Then
                Annotation2m(1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels

                For count = 1 To PlotCntr
                    Me.TChart1.Draw()
                    AnnotationM(count).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    i = AnnotationXnm(count)
                    o = AnnotationYnm(count)
                    ConvXtoPix2(o, i, px)
                    AnnotationM(count).Left = px
                    ConvYtoPix2(o, i, py)
                    AnnotationM(count).Top = py + AnnotationM(count).Height / 4
                Next count
                ' In the Maximized state, text annotations are instead placed by converting their
                ' stored coordinates to pixels after a redraw, with the same quarter-width and
                ' quarter-height offsets as the markers.
                For count = 1 To TextCntr
                    Me.TChart1.Draw()
                    AnnotationT(count).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    o = AnnotationY3m(count)
                    ConvXtoPix2(o, i, px)
                    AnnotationT(count).Left = px - AnnotationT(count).Bounds.Width / 4
                    i = AnnotationX2nm(count)
                    ConvYtoPix2(o, i, py)
                    AnnotationT(count).Top = py + AnnotationT(count).Height / 4
                Next count
            End If
        End If

        ' Calls the form's own size handler directly with empty arguments so it runs at the new
        ' chart size.
        XYGraph1_SizeChanged(Me, EventArgs.Empty)
        'draw the plot title/SampleID only
        PlotTitle()
        ' The drawn texts follow the new size from their data coordinates, as RedoLast1 places them.
        TChart1.Draw()
        ' These positions are worked out after the redraw above, so CalcXPosValue and
        ' CalcYPosValue use the axes at the new size rather than the old layout.
        For count = 1 To uo
            zd(count).Left = Points1.CalcXPosValue(ᝰᙂ(count)) : zd(count).Top = Points1.CalcYPosValue(wz(count)) - zd(count).Height / 2
        Next count

        Exit Sub

Err_Handler:

    End Sub
    Private Sub RectangleTool1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RectangleTool1.KeyDown
    End Sub
    Private Sub Annotation1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Annotation1.KeyDown
    End Sub
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        If ToolStripMenuItem13.Checked = True Then
            ToolStripMenuItem13.Checked = False
            Callout1on12m = False
        Else
            ' The callout setup runs only when the option is switched on, before the flag is
            ' raised.
            InitAnnotCallout()
            ToolStripMenuItem13.Checked = True
            Callout1on12m = True
        End If
    End Sub
    Private Sub TChart1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TChart1.Paint
    End Sub

    Private Sub TChart1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.SizeChanged
        'enable/disable scrollbars

        If TChart1.Width > Width Or TChart1.Height > ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height Then
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = ClientSize.Width
            HScrollBar1.Left = 0
            HScrollBar1.Top = ClientSize.Height - 20
            HScrollBar1.Enabled = True
            HScrollBar1.Visible = True
            ' The vertical bar runs from one pixel below the strips down to just above the
            ' 20-pixel horizontal bar, so the two do not overlap.
            VScrollBar1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height - HScrollBar1.Height - 1
            VScrollBar1.Left = ClientSize.Width - 20
            VScrollBar1.Top = 1 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = True
            VScrollBar1.Visible = True
        Else
            ' Hidden bars still get their size and position, but are disabled and invisible.
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = Width
            HScrollBar1.Left = 0
            HScrollBar1.Top = ClientSize.Height - 20 - ToolStrip1.Height - MenuStrip1.Height
            HScrollBar1.Enabled = False
            HScrollBar1.Visible = False
            VScrollBar1.Height = ClientSize.Height - ToolStrip1.Height - 20 - MenuStrip1.Height
            VScrollBar1.Left = Width - 20
            VScrollBar1.Top = 0 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = False
            VScrollBar1.Visible = False
        End If
    End Sub

    Sub CurveFit1()
        Dim i As Integer
        Dim num As Integer

        On Error GoTo Err_Handler


        ' COEF is 1-based with MDEG + 2 slots, and it is cleared so no earlier fit leaks into this
        ' one.
        ReDim COEF(MDEG + 2)
        For i = 1 To MDEG + 2
            COEF(i) = 0.0#
        Next i
        ReDim SX1(Num6)
        ReDim SY1(Num6)

        Npts = Num6
        LinFit1 = True
        InitCurve()
        For i = 0 To Num6 - 1
            SX1(i) = Xscott(i)
            SY1(i) = Yscott(i)
        Next
        ' The evaluation below reads COEF(1) as the constant and COEF(k + 1) as the coefficient of
        ' x^k.
        LSQFIT2(Num6, SX1, SY1, MDEG, SDEV, COEF)
        ' SY1 is overwritten with fitted values for degrees 1 to 4. For MDEG = 2 with COEF = 1, 2,
        ' 3 and x = 2, the fitted value is 1 + 4 + 12 = 17. Any other degree leaves the raw Y
        ' copies in SY1.
        For i = 0 To Num6 - 1
            If MDEG = 1 Then
                SY1(i) = (COEF(1) + COEF(2) * Xscott(i))
            End If
            If MDEG = 2 Then
                SY1(i) = COEF(1) + COEF(2) * Xscott(i) + COEF(3) * ((Xscott(i)) ^ 2)
            End If
            If MDEG = 3 Then
                SY1(i) = COEF(1) + COEF(2) * Xscott(i) + COEF(3) * ((Xscott(i)) ^ 2) + COEF(4) * ((Xscott(i)) ^ 3)
            End If
            If MDEG = 4 Then
                SY1(i) = COEF(1) + COEF(2) * Xscott(i) + COEF(3) * ((Xscott(i)) ^ 2) + COEF(4) * ((Xscott(i)) ^ 3) + COEF(5) * ((Xscott(i)) ^ 4)
            End If
        Next i
        num = 0
        ' Each consecutive pair of points forms a segment, stored at index i. It is kept only when
        ' its right end lies above both FitXScott and FitYScott, and skipped indices keep whatever
        ' LinX1, LinY1, LinX2 and LinY2 held before.
        For i = 0 To Num6 - 2
            If Xscott(i + 1) > FitXScott And SY1(i + 1) > FitYScott Then
                num = num + 1
                LinX1(i) = Xscott(i + 1)
                LinY1(i) = SY1(i + 1)
                LinX2(i) = Xscott(i)
                LinY2(i) = SY1(i)
            End If
        Next i
        Exit Sub
Err_Handler:
        ' The error text is kept in TitleY as well as shown to the user.
        TitleY = Err.Description
        MsgBox(TitleY, MsgBoxStyle.Exclamation, "Curve Fitting Error")
        Exit Sub
    End Sub
    Sub GetGraphCoords2()
        Dim i As Integer
        ' Hole data is 1-based, and ReDim Preserve grows each Glob array by one per pass, keeping
        ' earlier entries.
        For i = 1 To Num
            ReDim Preserve GlobSectX(i)
            ReDim Preserve GlobSectY(i)
            ReDim Preserve GlobSEctZ(i)
            ReDim Preserve GlobHoleID(i)
            ReDim Preserve GlobDatum(i)
            ReDim Preserve GlobBear(i)
            ReDim Preserve GlobIncl(i)
            ReDim Preserve GlobLength(i)
            ReDim Preserve GlobName(i)
            ReDim Preserve GlobColor(i)
            GlobSectX(i) = Min1(i)
            GlobSectY(i) = Min2(i)
            GlobSEctZ(i) = Min3(i)

            GlobHoleID(i) = DataB(SampleCol, i)
            GlobBear(i) = Val(DataB(BearCol, i))
            ' A blank inclination becomes 360, while Val turns other non-numeric text into 0.
            If DataB(InclCol, i) = "" Then
                GlobIncl(i) = 360.0#
            Else
                GlobIncl(i) = Val(DataB(InclCol, i))
            End If
            GlobLength(i) = Val(DataB(LengthCol, i))
            GlobColor(i) = Color(i)
            GlobName(i) = DataB(DataCol, i)
        Next i
        ' After the loop i is Num + 1, so this stores Num. When Num is 0 the loop never runs, i
        ' stays 1, and the count is 0.
        GlobNumHoles = i - 1
        GlobSelHoles = 0
        i = 0

        ' Plot points are 0-based, so the g arrays end up Num6 long and Numg matches them.
        For i = 0 To Num6 - 1
            ReDim Preserve Min1g(i)
            ReDim Preserve Min2g(i)
            ReDim Preserve Min3g(i)
            ReDim Preserve Min4g(i)
            ReDim Preserve SampleG(i) 'sample name/ID
            ReDim Preserve ColorG(i)
            Min1g(i) = Xscott(i)
            Min2g(i) = Yscott(i)
            Min3g(i) = SImpYscot(i)
            Min4g(i) = SImpYscot1(i)
            SampleG(i) = SampleS(i)
            ColorG(i) = SymbolS(i)
            ReDim Preserve Symbol2G(i)
            ReDim Preserve Graph2Symbolg(i)
            Graph2Symbolg(i) = Graph2Symbol(i)
            Symbol2G(i) = Symbol2(i)

        Next i
        Numg = Num6
    End Sub
    Private Sub Line1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Line1.Click

    End Sub
    Private Sub DrawLine1_Selecting(ByVal sender As Tools.DrawLine, ByVal e As Tools.DrawLineItem, ByRef b As Boolean) Handles DrawLine1.Selecting
    End Sub
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        'draw filled box on x y axis

        LineWidth1 = LineWidth : FillPat1 = FillPat
        ' The dialog is seeded with the current width and fill through LineWidth1 and FillPat1.
        ' Its choices are copied back only if it was not cancelled.
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub
        LineWidth = LineWidth1 : FillPat = FillPat1 : LineStyle = LineStyle1
        FilledBoxDraw1()
    End Sub
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        'draw filled circle on x y axis

        FillPat1 = FillPat : LineWidth1 = LineWidth
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub
        LineWidth = LineWidth1 : LineStyle = LineStyle1
        FillPat = FillPat1
        FilledEllipseDraw1()
    End Sub
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GlobSelHoles = 0
        ' Lines are removed from the end down to index 1 so the remaining indices stay valid, and
        ' Clear then removes the first one.
        For penup As Integer = Me.DrawLine7.Lines.Count - 1 To 1 Step -1
            DrawLine7.Lines.RemoveAt(penup)
        Next
        DrawLine7.Lines.Clear()
    End Sub
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        'draw filled box on x y axis

        FillPat1 = FillPat : LineWidth1 = LineWidth
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub
        LineStyle = LineStyle1 : LineWidth = LineWidth1
        FillPat = FillPat1
        FilledBoxDraw1()
    End Sub
    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        'draw filled circle on plot

        FillPat1 = FillPat : LineWidth1 = LineWidth
        ' The ellipse uses the same options dialog and the same shared settings as the box tools.
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then Cancel1 = 0 : Exit Sub
        LineStyle = LineStyle1 : LineWidth = LineWidth1
        FillPat = FillPat1
        FilledEllipseDraw1()
    End Sub
End Class

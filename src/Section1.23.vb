' Routines the Section1 pieces call and no piece holds, written from their callers.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>Sets up the log for PlotXY: x 0 to 100 across, depth YMin to YMax down the
    ''' inverted left axis in ten steps, titled with the depth unit when ShowDepth is on.</summary>
    Public Sub PlotNewLog()
        ᝃᙂ = 0 : ᝄᙂ = 100
        ᝅᙂ = YMin : ᝆᙂ = YMax : ᢏᙂ = YMax : ln = 10
        AxesInverted1 = True
        Points1.Chart.Axes.Left.Inverted = AxesInverted1
        ig(1) = AxisTitles(1)
        Points1.Chart.Axes.Left.Title.Text = ig(1)
        Points1.Chart.Axes.Left.Title.Visible = ShowDepth
        ' Notes are made for depths in VName2 to VName1, and AfterDraw keeps the boxes in this range.
        VName2 = YMin : VName1 = YMax
        ZTSPlelYAxis2Min2 = YMin : ZTSPlelYAxis2Max2 = YMax
    End Sub

    ''' <summary>Shows the plot title (Title1) in the title font the options hold.</summary>
    Public Sub PlotTitle()
        TChart1.Chart.Header.Text = Title1
        TChart1.Chart.Header.Visible = True
    End Sub

    ''' <summary>Puts label slot n at pixel x, y with the given text.</summary>
    Public Sub InitClassLabel(n As Integer, x As Integer, y As Integer, text As String)
        If LabelTools Is Nothing OrElse UBound(LabelTools) < n Then ReDim Preserve LabelTools(n)
        If LabelTools(n) Is Nothing Then LabelTools(n) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
        LabelTools(n).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
        LabelTools(n).Shape.Transparent = True
        LabelTools(n).Text = text
        LabelTools(n).Left = x
        LabelTools(n).Top = y
        LabelTools(n).Active = True
    End Sub

    ''' <summary>The selectable fill patterns: pattern number n + 1 is hatch style n.</summary>
    Public Sub InitSelPatterns()
        ReDim HatchStyle(52)
        For i = 0 To 52
            HatchStyle(i) = CType(i, Drawing2D.HatchStyle)
        Next
    End Sub

    ''' <summary>The field pattern colours: ColSet1 numbers 1 to 14 as colours.</summary>
    Public Sub InitFieldPatterns()
        ReDim PointerBrushColor(14)
        For i = 1 To 14
            PointerBrushColor(i) = ColorTranslator.FromOle(ColSet1(i))
        Next
    End Sub

    ''' <summary>Asks before a log file replaces the plot; No sets Cancel1.</summary>
    Public Sub AbortLoadProcedure()
        If MsgBox("Opening a log file replaces the current plot. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Cancel1 = True
    End Sub

    ''' <summary>The select tool: ends every drawing mode.</summary>
    Private Sub ᙀ()
        BoxDraw = False : RectDraw = False : EllipseDraw = False : CircleDraw = False : TextDraw = False
        SymbolDraw = False : FilledBoxDraw = False : FilledEllipseDraw = False : PatDraw = False
    End Sub

End Class

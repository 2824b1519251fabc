' Setting up a new log: its depth axis and title, the class labels, the pattern state, the
' prompt before a load and the select tool.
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

    ''' <summary>Shows the plot title (Title1) in the title font InitVariables took from the
    ''' options (TTitleFont5 name, TTitleFont6 size, TTitleFont8 colour).</summary>
    Public Sub PlotTitle()
        With TChart1.Chart.Header
            .Text = Title1
            .Font.Name = TTitleFont5
            .Font.Size = TTitleFont6
            .Font.Color = TTitleFont8
            .Font.Bold = TitleFontBold1
            .Font.Italic = TitleFontItalic1
            .Font.Underline = TitleFontUnderline1
            .Visible = True
        End With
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

    ''' <summary>A new plot starts with no pattern selected and no pattern box.</summary>
    Public Sub InitSelPatterns()
        SelectPat = 0
        NumPatBoxes = 0
    End Sub

    ''' <summary>A new plot starts with the field fill off, in black.</summary>
    Public Sub InitFieldPatterns()
        FieldFill = 0
        FieldColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>Asks before a log file replaces the plot; No sets Cancel1.</summary>
    Public Sub AbortLoadProcedure()
        If MsgBox("Opening a log file replaces the current plot. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Cancel1 = True Else ToUndoNames() : DeleteAll2() : FromUndoNames()
    End Sub

    ''' <summary>The select tool: ends every drawing mode.</summary>
    Private Sub ᙀ()
        UnDoStatus() : ᤈ = True
        BoxDraw = False : RectDraw = False : EllipseDraw = False : CircleDraw = False : TextDraw = False
        SymbolDraw = False : FilledBoxDraw = False : FilledEllipseDraw = False : PatDraw = False
    End Sub

End Class

' Applies stored display settings to the Points1 series' chart each time InitXY runs: the 2D/3D
' mode, axis label and title fonts, the point symbol, axis pens, ticks, which axes and labels
' show, grids, inversion and the left-axis title. The settings come from values named AxesFont1,
' TickColor1, BordSize1, FilledIn1 and so on, which are read here and never written. The 3D menu
' item's checked state chooses the chart mode, and the ᥛ field chooses between hiding every grid
' and calling ShowGrid1. Any runtime error jumps to L0, so whatever comes after the failing line
' is left unapplied and no error is raised.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by the grid Select in InitXY: False hides all four grids and True hands grid setup
    ''' to ShowGrid1.
    ''' </summary>
    Private ᥛ As Boolean
    Private jm As Boolean
    ''' <summary>
    ''' InitXY assigns this just before its Select Case, so only the first branch runs from that
    ''' method.
    ''' </summary>
    Private lu As Short

    ''' <summary>
    ''' Rebuilds the chart's look from the settings values, so it can be called again after any
    ''' setting changes; it does not load or alter the series data.
    ''' </summary>
    Sub InitXY()

        ' With On Error GoTo, a failure such as an unknown font name or a missing tool index skips
        ' every remaining step, leaving the chart half configured.
        On Error GoTo L0
        ' Turns off drawing on DrawLine1 and empties the line collections of DrawLine2 and
        ' DrawLine4 before the axes are reset.
        Me.DrawLine1.EnableDraw = False
        Me.DrawLine2.Lines.Clear()
        Me.DrawLine4.Lines.Clear()

        ' The menu item's checked state is the only input for the 3D choice; it is written back in
        ' both branches, so it stays in step with the chart.
        If Me.DChartToolStripMenuItem.Checked = True Then
            Points1.Chart.Aspect.View3D = True
            Points1.Chart.Walls.Visible = True
            ' Orthogonal False with Chart3DPercent 100 gives full-depth perspective instead of an
            ' oblique box, and Rotate1 lets the user turn it.
            Points1.Chart.Aspect.Orthogonal = False
            Points1.Chart.Aspect.Chart3DPercent = 100
            Points1.Chart.Aspect.View3D = True
            Rotate1.Active = True
            Me.DChartToolStripMenuItem.Checked = True
        Else
            ' The 2D branch hides the walls and deactivates the tool at position 5 of the Tools
            ' collection, the sixth entry counting from zero; this throws if fewer tools exist.
            Points1.Chart.Aspect.View3D = False
            Points1.Chart.Walls.Visible = False
            Points1.Chart.Tools.Item(5).Active = False
            Me.DChartToolStripMenuItem.Checked = False
        End If

        '----------------------------------
        'Do axis
        Points1.Chart.Axes.Left.Labels.ValueFormat = "0.#"

        'write axis font size
        Points1.Chart.Axes.Bottom.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Right.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Left.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Top.Labels.Font.Name = AxesFont1

        Points1.Chart.Axes.Bottom.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Right.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Left.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Top.Labels.Font.Size = AxesFontSize1

        Points1.Chart.Axes.Bottom.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Right.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Left.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Top.Labels.Font.Bold = AxesFontBold1

        Points1.Chart.Axes.Bottom.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Right.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Left.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Top.Labels.Font.Italic = AxesFontItalic1

        Points1.Chart.Axes.Bottom.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Right.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Left.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Top.Labels.Font.Underline = AxesFontUnderline1

        Points1.Chart.Axes.Bottom.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Right.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Left.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Top.Labels.Font.Strikeout = AxesFontStrikeOut1

        'write axis font color
        Points1.Chart.Axes.Bottom.Labels.Font.Color = ColorTranslator.FromOle(AxesFontColor1)
        ' FromOle reads the stored integer as an OLE color, with red in the low byte, so a value
        ' of 255 gives pure red on all four axes.
        Points1.Chart.Axes.Right.Labels.Font.Color = ColorTranslator.FromOle(AxesFontColor1)
        Points1.Chart.Axes.Left.Labels.Font.Color = ColorTranslator.FromOle(AxesFontColor1)
        Points1.Chart.Axes.Top.Labels.Font.Color = ColorTranslator.FromOle(AxesFontColor1)

        'write axis title font
        Points1.Chart.Axes.Bottom.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Right.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Left.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Top.Title.Font.Name = AxesTFont1

        'write axis title font size
        Points1.Chart.Axes.Bottom.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Right.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Left.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Top.Title.Font.Size = AxesTFontSize1

        'write title bold
        Points1.Chart.Axes.Bottom.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Right.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Left.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Top.Title.Font.Bold = AxesTFontBold1

        'write title italic
        Points1.Chart.Axes.Bottom.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Right.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Left.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Top.Title.Font.Italic = AxesTFontItalic1

        'write title underline
        Points1.Chart.Axes.Bottom.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Right.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Left.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Top.Title.Font.Underline = AxesTFontUnderline1

        'write title strikeout
        Points1.Chart.Axes.Bottom.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Right.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Left.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Top.Title.Font.Strikeout = AxesTFontStrikeOut1

        'write title color
        Points1.Chart.Axes.Bottom.Title.Font.Color = ColorTranslator.FromOle(AxesTFontColor1)
        Points1.Chart.Axes.Right.Title.Font.Color = ColorTranslator.FromOle(AxesTFontColor1)
        Points1.Chart.Axes.Left.Title.Font.Color = ColorTranslator.FromOle(AxesTFontColor1)
        Points1.Chart.Axes.Top.Title.Font.Color = ColorTranslator.FromOle(AxesTFontColor1)

        'title autosize
        Points1.Chart.Axes.Bottom.Title.AutoSize = True
        ' With AutoSize on, each axis title grows or shrinks to fit its text at the font size set
        ' above.
        Points1.Chart.Axes.Right.Title.AutoSize = True
        Points1.Chart.Axes.Left.Title.AutoSize = True
        Points1.Chart.Axes.Top.Title.AutoSize = True

        'Do symbols
        Dim SymbolSize1 As Integer
        ' Symbols are fixed at 1 pixel each way here, whatever other size settings exist.
        SymbolSize1 = 1
        Points1.Pointer.HorizSize = SymbolSize1
        Points1.Pointer.VertSize = SymbolSize1
        Points1.Pointer.Visible = True
        'Write symbol color
        If FilledIn1 = True Then
            ' FilledIn1 decides whether markers are solid or hollow; when hollow, the brush colour
            ' is still set to black so it is defined if the brush is shown again.
            Points1.Pointer.Brush.Visible = True
        Else
            Points1.Pointer.Brush.Visible = False
            Points1.Pointer.Brush.ForegroundColor = System.Drawing.Color.Black
        End If
        'Do axis color
        Points1.Chart.Axes.Bottom.AxisPen.Color = ColorTranslator.FromOle(AxesColor1)
        ' Axis line colours use the same OLE-to-Color conversion as the fonts, while the tick
        ' colours below are assigned without FromOle.
        Points1.Chart.Axes.Left.AxisPen.Color = ColorTranslator.FromOle(AxesColor1)
        Points1.Chart.Axes.Right.AxisPen.Color = ColorTranslator.FromOle(AxesColor1)
        Points1.Chart.Axes.Top.AxisPen.Color = ColorTranslator.FromOle(AxesColor1)

        'Do ticks length
        Points1.Chart.Axes.Left.Ticks.Length = TickLength1
        Points1.Chart.Axes.Right.Ticks.Length = TickLength1
        Points1.Chart.Axes.Bottom.Ticks.Length = TickLength1
        Points1.Chart.Axes.Top.Ticks.Length = TickLength1

        Points1.Chart.Axes.Left.Ticks.Width = TickSize1
        Points1.Chart.Axes.Right.Ticks.Width = TickSize1
        Points1.Chart.Axes.Bottom.Ticks.Width = TickSize1
        Points1.Chart.Axes.Top.Ticks.Width = TickSize1
        'Do ticks color
        Points1.Chart.Axes.Bottom.Ticks.Color = TickColor1
        ' Major and minor ticks share TickColor1 on every axis.
        Points1.Chart.Axes.Left.Ticks.Color = TickColor1
        Points1.Chart.Axes.Right.Ticks.Color = TickColor1
        Points1.Chart.Axes.Top.Ticks.Color = TickColor1

        'Do minor ticks color
        Points1.Chart.Axes.Bottom.MinorTicks.Color = TickColor1
        Points1.Chart.Axes.Left.MinorTicks.Color = TickColor1
        Points1.Chart.Axes.Right.MinorTicks.Color = TickColor1
        Points1.Chart.Axes.Top.MinorTicks.Color = TickColor1

        'do back wall
        TChart1.Chart.Walls.Visible = True
        'set axis visibility (all will be visible except top and Bottom)
        Points1.Chart.Axes.Right.Labels.Visible = True
        ' Labels and ticks are turned off on the horizontal axes, so only the left and right axes
        ' show values.
        Points1.Chart.Axes.Bottom.Labels.Visible = False
        Points1.Chart.Axes.Left.Labels.Visible = True
        Points1.Chart.Axes.Top.Labels.Visible = False

        Points1.Chart.Axes.Left.Ticks.Visible = True
        Points1.Chart.Axes.Right.Ticks.Visible = True
        Points1.Chart.Axes.Bottom.Ticks.Visible = False
        Points1.Chart.Axes.Top.Ticks.Visible = False

        'Do axis Size top BordSize1
        Points1.Chart.Axes.Bottom.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Right.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Left.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Top.AxisPen.Width = BordSize1

        'Do axis labels
        lu = 1
        ' Because lu was set to 1 on the line above, only the left axis stays visible; cases 2 to
        ' 5 show other axis sets but cannot be reached from this method.
        Select Case lu
            Case 1 '1 labels on left side bottom track UP
                Points1.Chart.Axes.Right.Visible = False 'middle
                Points1.Chart.Axes.Bottom.Visible = False 'right
                Points1.Chart.Axes.Left.Visible = True 'left
                Points1.Chart.Axes.Top.Visible = False 'top
            Case 2 '1r
                Points1.Chart.Axes.Right.Visible = False 'middle
                Points1.Chart.Axes.Bottom.Visible = True 'right
                Points1.Chart.Axes.Left.Visible = True 'left
                Points1.Chart.Axes.Top.Visible = False 'top
            Case 3 '2
                Points1.Chart.Axes.Right.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 4 'no track
                Points1.Chart.Axes.Right.Visible = False
                Points1.Chart.Axes.Bottom.Visible = False
                Points1.Chart.Axes.Left.Visible = False
                Points1.Chart.Axes.Top.Visible = False
            Case 5
                Points1.Chart.Axes.Right.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = True
        End Select

        'Do grids
        Select Case ᥛ
            ' When ᥛ is True the grid settings made by ShowGrid1 are left in place; this method
            ' does not reset them first.
            Case False
                Points1.Chart.Axes.Bottom.Grid.Visible = False
                Points1.Chart.Axes.Left.Grid.Visible = False
                Points1.Chart.Axes.Right.Grid.Visible = False
                Points1.Chart.Axes.Top.Grid.Visible = False
            Case True
                Call ShowGrid1()
        End Select

        'Do axis invert
        Points1.Chart.Axes.Right.Inverted = AxesInverted1
        ' Only the vertical axes follow AxesInverted1, so values can run top to bottom while the
        ' horizontal axes keep their direction.
        Points1.Chart.Axes.Left.Inverted = AxesInverted1
        Points1.Visible = True

        Points1.Chart.Axes.Left.Title.TextAlign = StringAlignment.Center
        ' The left-axis title is centred and takes its text from ig(1); the Left labels earlier
        ' use the "0.#" format, so 3.14 shows as 3.1 and 2.0 shows as 2.
        Points1.Chart.Axes.Left.Title.Text = ig(1)

        ' Exit Sub keeps normal completion from running into the L0 label; that label only ends
        ' the method.
        Exit Sub
L0:
    End Sub

End Class

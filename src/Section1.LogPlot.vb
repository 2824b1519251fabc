' Sets up the Points1 chart for either a log-log plot or a plot with a logarithmic Y axis and a
' linear X axis, then reloads the series from the point arrays. The fields ptyp, npts, mtitle, bs,
' xs, xe, ys, ye and the arrays xvar, yvar and colorvar must be set before LogPlot is called.
' LogPlot sets the axes, adds points 1 to npts, calling ConvertSymbol before each one, and
' finishes with PlotTitle. The pointer-style handler draws points as circles.
Partial Public Class Section1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-point colours, read at indices 1 to npts in step with xvar and yvar.
    ''' </summary>
    Private colorvar() As System.Drawing.Color
    ''' <summary>
    ''' "LogLog" makes every axis logarithmic; any other value gives a logarithmic Y axis with a
    ''' linear X axis.
    ''' </summary>
    Private ptyp As String
    Private npts As Integer
    Private mtitle As String
    Dim xvar() As Double      'X variable (linear)
    Dim yvar() As Double      'Y variable 
    ''' <summary>
    ''' Axis start and end values, applied only when bs is False.
    ''' </summary>
    Dim xs, xe, ys, ye As Single
    Dim bs As Boolean

    Public Sub LogPlot()

        ' Local copies let a start value be swapped for 0 without changing the fields.
        Dim xmin As Single = xs
        Dim ymin As Single = ys
        Dim xmax As Single = xe
        Dim ymax As Single = ye
        Dim npm As Integer 'No. of points

        If ptyp = "LogLog" Then

            ' A start of exactly 0.1F becomes a minimum of 0, so ys = 0.1 gives the Left and Right
            ' axes a minimum of 0.
            If ys = 0.1F Then ymin = 0
            If xs = 0.1F Then xmin = 0
            Points1.Chart.Axes.Bottom.Logarithmic = True
            Points1.Chart.Axes.Right.Logarithmic = True
            Points1.Chart.Axes.Left.Logarithmic = True
            Points1.Chart.Axes.Top.Logarithmic = True
            Points1.Chart.Axes.Bottom.LogarithmicBase = 10
            Points1.Chart.Axes.Left.LogarithmicBase = 10
            Points1.Chart.Axes.Right.LogarithmicBase = 10
            Points1.Chart.Axes.Top.LogarithmicBase = 10
            TChart1.Chart.Header.Text = mtitle
            ' Jumps past the semi-log branch to the shared setup, so the header text is set only
            ' on this path.
            GoTo LogXLog     'Log X Log Y

        Else

            ' Only the Y start is mapped here, because X stays linear and keeps xs.
            If ys = 0.1F Then ymin = 0
            Points1.Chart.Axes.Bottom.Logarithmic = False
            Points1.Chart.Axes.Right.Logarithmic = True
            Points1.Chart.Axes.Left.Logarithmic = True
            Points1.Chart.Axes.Top.Logarithmic = False
            Points1.Chart.Axes.Left.LogarithmicBase = 10
            Points1.Chart.Axes.Right.LogarithmicBase = 10

        End If

LogXLog:

        Points1.Chart.Axes.Bottom.Labels.OnAxis = True
        Points1.Chart.Axes.Left.Labels.OnAxis = True
        Points1.Chart.Axes.Right.Labels.OnAxis = True
        Points1.Chart.Axes.Top.Labels.OnAxis = True
        ' An increment of 0 leaves the label step to the chart.
        Points1.Chart.Axes.Bottom.Increment = 0
        Points1.Chart.Axes.Left.Increment = 0
        Points1.Chart.Axes.Right.Increment = 0
        Points1.Chart.Axes.Top.Increment = 0

        Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
        Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Points1.Chart.Axes.Top.MinorTicks.Visible = True

        Points1.Chart.Axes.Bottom.MinorTickCount = 8
        Points1.Chart.Axes.Left.MinorTickCount = 8
        Points1.Chart.Axes.Right.MinorTickCount = 8
        Points1.Chart.Axes.Top.MinorTickCount = 8

        Points1.Chart.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Right.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Top.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto


        ' Bottom takes the X limits, and Left and Right share the Y limits.
        If bs = False Then      'bs=False then actual min and max values are used; if True, automatic
            Points1.Chart.Axes.Right.AutomaticMaximum = False
            Points1.Chart.Axes.Bottom.AutomaticMaximum = False
            Points1.Chart.Axes.Left.AutomaticMaximum = False
            Points1.Chart.Axes.Top.AutomaticMaximum = False

            Points1.Chart.Axes.Right.AutomaticMinimum = False
            Points1.Chart.Axes.Bottom.AutomaticMinimum = False
            Points1.Chart.Axes.Left.AutomaticMinimum = False
            Points1.Chart.Axes.Top.AutomaticMinimum = False

            Points1.Chart.Axes.Bottom.Maximum = xmax
            Points1.Chart.Axes.Bottom.Minimum = xmin
            Points1.Chart.Axes.Left.Maximum = ymax
            Points1.Chart.Axes.Left.Minimum = ymin
            Points1.Chart.Axes.Right.Maximum = ymax
            Points1.Chart.Axes.Right.Minimum = ymin
        ElseIf bs = True Then
            Points1.Chart.Axes.Right.AutomaticMaximum = True
            Points1.Chart.Axes.Bottom.AutomaticMaximum = True
            Points1.Chart.Axes.Left.AutomaticMaximum = True
            Points1.Chart.Axes.Top.AutomaticMaximum = True

            Points1.Chart.Axes.Right.AutomaticMinimum = True
            Points1.Chart.Axes.Bottom.AutomaticMinimum = True
            Points1.Chart.Axes.Left.AutomaticMinimum = True
            Points1.Chart.Axes.Top.AutomaticMinimum = True
        End If

        ' Zero offsets make the axes end exactly at their limits with no padding.
        Points1.Chart.Axes.Bottom.MaximumOffset = 0
        Points1.Chart.Axes.Bottom.MinimumOffset = 0
        Points1.Chart.Axes.Top.MaximumOffset = 0
        Points1.Chart.Axes.Top.MinimumOffset = 0
        Points1.Chart.Axes.Left.MaximumOffset = 0
        Points1.Chart.Axes.Left.MinimumOffset = 0
        Points1.Chart.Axes.Right.MaximumOffset = 0
        Points1.Chart.Axes.Right.MinimumOffset = 0

        Points1.Clear()

        ' Order None keeps points in the order they were added, so series index npm - 1 holds
        ' array element npm.
        Points1.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.None
        Points1.YValues.Order = Steema.TeeChart.Styles.ValueListOrder.None

        ' The arrays are 1-based, and npts = 0 runs no iterations.
        For npm = 1 To npts
            ConvertSymbol(npm)
            Points1.Add(xvar(npm), yvar(npm), "", colorvar(npm))
        Next npm

        npm = Points1.Count
        ' With no data, one transparent point at (33, 33) keeps the series from being empty.
        If npts = 0 Then
            Points1.Add(33, 33, "", Drawing.Color.Transparent)
        End If

        PlotTitle()

    End Sub


    Public Sub ConvPix(XCoord As Single, XPix As Single)
        Exit Sub


    End Sub

    Public Sub Points1_GetPointerStyle(series As Object, e As Steema.TeeChart.Styles.GetPointerStyleEventArgs)

        ' Any error jumps to BAD, which ends the handler and leaves e.Style unchanged.
        On Error GoTo BAD

        ' ValueIndex is zero-based, and indices 0 to npts are accepted, so npts = 3 styles indices
        ' 0 to 3.
        If e.ValueIndex < 0 Or e.ValueIndex > npts Then Exit Sub

        e.Style = Steema.TeeChart.Styles.PointerStyles.Circle
        Exit Sub


BAD:


    End Sub

End Class

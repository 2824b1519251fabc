' Sets up a TeeChart points series for logarithmic plotting and fills it from the form's point
' arrays. LogPlot chooses log-log or linear-X/log-Y axes from REPLOT, applies either fixed or
' automatic axis ranges from AxisScale, then adds each point in its own color and finishes with
' PlotTitle. The fields x, y, GraphColor, NumberOfPoints and the axis limits are read directly, so
' they must be filled before LogPlot is called. The pointer-style handler hides the marker of each
' point whose SymbolCode lies in 33 to 57.
Imports System
Imports System.Drawing.Color
Imports System.Windows.Forms

Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    Dim SymbolSize() As Single
    Dim GraphColor() As System.Drawing.Color
    ''' <summary>
    ''' Only the exact text "LogLog" makes both axes logarithmic; any other value gives a linear X
    ''' axis with a logarithmic Y axis.
    ''' </summary>
    Dim REPLOT As String
    ''' <summary>
    ''' x, y and GraphColor are indexed from 0 to NumberOfPoints - 1, so none of them may be shorter
    ''' than this count.
    ''' </summary>
    Dim NumberOfPoints As Integer
    Dim Header As String
    Dim x() As Double
    Dim y() As Double
    Dim MinAxisX As Single
    Dim MaxAxisX As Single
    Dim MinAxisY As Single
    Dim MaxAxisY As Single
    ''' <summary>
    ''' False applies the Min/Max fields as fixed axis ranges, and True lets the chart fit the
    ''' ranges to the data.
    ''' </summary>
    Dim AxisScale As Boolean

    Sub LogPlot()

        Dim bb As Boolean = True
        Dim MinAxisXLin As Single
        Dim MinAxisYLin As Single
        Dim CurrentPoint As Integer
        Dim AxisScaleXLog As Single
        Dim AxisScaleYLog As Single

        ' Local copies are used so that only the values passed to the chart are adjusted, and the
        ' fields keep their stored limits.
        MinAxisYLin = MinAxisY
        AxisScaleYLog = MaxAxisY
        MinAxisXLin = MinAxisX
        AxisScaleXLog = MaxAxisX

        Select Case REPLOT
            Case Is = "LogLog"
                ' A minimum stored as exactly 0.1F is sent to the chart as 0, so MinAxisY = 0.1
                ' gives Left and Right a Minimum of 0.
                If MinAxisY = 0.1F Then MinAxisYLin = 0
                If MinAxisX = 0.1F Then MinAxisXLin = 0

                Points1.Chart.Axes.Bottom.Logarithmic = True
                Points1.Chart.Axes.Right.Logarithmic = True
                Points1.Chart.Axes.Left.Logarithmic = True
                Points1.Chart.Axes.Top.Logarithmic = True


                Points1.Chart.Axes.Bottom.LogarithmicBase = 10
                Points1.Chart.Axes.Left.LogarithmicBase = 10
                Points1.Chart.Axes.Right.LogarithmicBase = 10
                Points1.Chart.Axes.Top.LogarithmicBase = 10

                TChart1.Chart.Header.Text = Header


            Case Else

                ' Only the Y minimum is remapped here, because the X axis stays linear in this
                ' case.
                If MinAxisY = 0.1F Then MinAxisYLin = 0
                Points1.Chart.Axes.Bottom.Logarithmic = False
                Points1.Chart.Axes.Right.Logarithmic = True
                Points1.Chart.Axes.Left.Logarithmic = True
                Points1.Chart.Axes.Top.Logarithmic = False

                Points1.Chart.Axes.Left.LogarithmicBase = 10
                Points1.Chart.Axes.Right.LogarithmicBase = 10


        End Select


        Points1.Chart.Axes.Bottom.Labels.OnAxis = True
        Points1.Chart.Axes.Left.Labels.OnAxis = True
        Points1.Chart.Axes.Right.Labels.OnAxis = True
        Points1.Chart.Axes.Top.Labels.OnAxis = True

        ' An increment of 0 leaves the spacing of the axis labels to the chart.
        Points1.Chart.Axes.Bottom.Increment = 0
        Points1.Chart.Axes.Left.Increment = 0
        Points1.Chart.Axes.Right.Increment = 0
        Points1.Chart.Axes.Top.Increment = 0

        Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
        Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Points1.Chart.Axes.Top.MinorTicks.Visible = True

        ' Eight minor ticks are drawn between each pair of major ticks on all four axes.
        Points1.Chart.Axes.Bottom.MinorTickCount = 8
        Points1.Chart.Axes.Left.MinorTickCount = 8
        Points1.Chart.Axes.Right.MinorTickCount = 8
        Points1.Chart.Axes.Top.MinorTickCount = 8

        Points1.Chart.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Right.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
        Points1.Chart.Axes.Top.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto

        Select Case AxisScale

            Case False                  'fixed scales established on the fulscrnAxis form

                Points1.Chart.Axes.Right.AutomaticMaximum = False
                Points1.Chart.Axes.Bottom.AutomaticMaximum = False
                Points1.Chart.Axes.Left.AutomaticMaximum = False
                Points1.Chart.Axes.Top.AutomaticMaximum = False

                Points1.Chart.Axes.Right.AutomaticMinimum = False
                Points1.Chart.Axes.Bottom.AutomaticMinimum = False
                Points1.Chart.Axes.Left.AutomaticMinimum = False
                Points1.Chart.Axes.Top.AutomaticMinimum = False

                ' Only the Bottom, Left and Right axes receive fixed limits, and Top keeps the
                ' range it already has.
                Points1.Chart.Axes.Bottom.Maximum = AxisScaleXLog
                Points1.Chart.Axes.Bottom.Minimum = MinAxisXLin
                Points1.Chart.Axes.Left.Maximum = AxisScaleYLog
                Points1.Chart.Axes.Left.Minimum = MinAxisYLin
                Points1.Chart.Axes.Right.Maximum = AxisScaleYLog
                Points1.Chart.Axes.Right.Minimum = MinAxisYLin

            ' bb is always True, so this case is taken whenever AxisScale is True.
            Case bb                  'automatically adjust the axes to cover the range of the data set

                Points1.Chart.Axes.Right.AutomaticMaximum = True
                Points1.Chart.Axes.Bottom.AutomaticMaximum = True
                Points1.Chart.Axes.Left.AutomaticMaximum = True
                Points1.Chart.Axes.Top.AutomaticMaximum = True

                Points1.Chart.Axes.Right.AutomaticMinimum = True
                Points1.Chart.Axes.Bottom.AutomaticMinimum = True
                Points1.Chart.Axes.Left.AutomaticMinimum = True
                Points1.Chart.Axes.Top.AutomaticMinimum = True


        End Select


        ' Zero offsets stop the chart from padding the ends of the axes, so the plotted range
        ' matches the limits exactly.
        Points1.Chart.Axes.Bottom.MaximumOffset = 0
        Points1.Chart.Axes.Bottom.MinimumOffset = 0
        Points1.Chart.Axes.Top.MaximumOffset = 0
        Points1.Chart.Axes.Top.MinimumOffset = 0
        Points1.Chart.Axes.Left.MaximumOffset = 0
        Points1.Chart.Axes.Left.MinimumOffset = 0
        Points1.Chart.Axes.Right.MaximumOffset = 0
        Points1.Chart.Axes.Right.MinimumOffset = 0


        ' Clearing first makes each call replace the series contents instead of appending to them.
        Points1.Clear()

        ' With no ordering, points stay in the order they are added rather than being sorted by X
        ' or Y.
        Points1.XValues.Order = ValueListOrder.None
        Points1.YValues.Order = ValueListOrder.None

        For CurrentPoint = 0 To NumberOfPoints - 1


            ConvertSymbol(CurrentPoint)

            Points1.Add(x(CurrentPoint), y(CurrentPoint), "", GraphColor(CurrentPoint))


        Next CurrentPoint

        CurrentPoint = Points1.Count


        ' With no data, one transparent point at (33, 33) is added, so the series is not left
        ' empty.
        If NumberOfPoints = 0 Then
            Points1.Add(33, 33, "", System.Drawing.Color.Transparent)
        End If

        PlotTitle()

    End Sub

    Sub ConvPix(ByVal XCoord As Single, ByVal XPix As Single)

        'CONVERTS POINT QUANTITIES INTO PIXELS SO THE BACKGROUND COLOR CAN BE REMOVED
        'WHEN COLLIDING GRAPHS ARE OVERLAID ON EACH OTHER

    End Sub

    Public Sub Points1_GetPointerStyle(ByVal series As Object, ByVal e As Steema.TeeChart.Styles.GetPointerStyleEventArgs)

        'ASSIGNS UNCONVERTED SYMBOL PLOTTING TO THE SPECIFC VALUE INDEX

        On Error GoTo Error_Renamed

        ' Indexes outside 0 to NumberOfPoints - 1 keep the default style, and this check keeps
        ' SymbolCode from being read out of range.
        If e.ValueIndex < 0 Or e.ValueIndex >= NumberOfPoints Then
            Exit Sub
        End If



        ' Codes 33 through 57 inclusive get no marker, and every other code keeps the default
        ' marker.
        If SymbolCode(e.ValueIndex) < 33 Or SymbolCode(e.ValueIndex) > 57 Then Exit Sub

        e.Style = PointerStyles.[Nothing]
        Exit Sub

' Any runtime error in the handler lands here, and the point keeps whatever style it had.
Error_Renamed:

    End Sub
End Class

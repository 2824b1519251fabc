' Stand-in for Steema TeeChart's axes (part of Steema.TeeChart), not to be had here. Written from
' the program's calls: each axis autoscales from the data of the series that use it (Right and
' Top follow Left and Bottom when no series uses them), or keeps the Minimum/Maximum it is given;
' it may be inverted or logarithmic; its pixel span is the plot area's side cut by Start/End
' Position (percent or pixels) and the Minimum/Maximum offsets. CalcPosValue and CalcPosPoint are
' the one value<->pixel mapping every other call goes through.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports GDI = System.Drawing
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Namespace Steema.TeeChart

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class Axes
        Public ReadOnly Property Left As Axis
        Public ReadOnly Property Right As Axis
        Public ReadOnly Property Top As Axis
        Public ReadOnly Property Bottom As Axis

        Friend Sub New(chart As Chart)
            Left = New Axis(chart, False, False)
            Right = New Axis(chart, False, True)
            Top = New Axis(chart, True, True)
            Bottom = New Axis(chart, True, False)
            Right.Grid.Visible = False
            Top.Grid.Visible = False
        End Sub

        Friend ReadOnly Property All As Axis()
            Get
                Return New Axis() {Left, Right, Top, Bottom}
            End Get
        End Property
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class AxisLabels
        Public Property Visible As Boolean = True
        Public Property Font As New ChartFont()
        ''' <summary>
        ''' Style, OnAxis and RoundFirstLabel are only stored in this stub and never read, so the
        ''' labels always show the axis values in ValueFormat; in TeeChart, Style can make an axis
        ''' show the series' point texts or no labels instead.
        ''' </summary>
        Public Property Style As AxisLabelStyle = AxisLabelStyle.Auto
        ''' <summary>A .NET number format for the label values.</summary>
        Public Property ValueFormat As String = "#,##0.###"
        Public Property OnAxis As Boolean = True
        Public Property RoundFirstLabel As Boolean = True
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class Axis
        Private ReadOnly owner As Chart
        Friend ReadOnly Horizontal As Boolean
        ''' <summary>True for Right and Top.</summary>
        Friend ReadOnly OtherSide As Boolean
        Private minV, maxV As Double
        ' The range and pixel span in use since the last layout.
        Friend iMin As Double, iMax As Double = 1
        Friend iStart, iEnd, iPos As Integer

        Public Property Visible As Boolean = True
        Public Property Labels As New AxisLabels()
        Public Property Title As New ChartTitle()
        Public Property AxisPen As New ChartPen()
        Public Property Ticks As New ChartPen() With {.Length = 4}
        Public Property MinorTicks As New ChartPen() With {.Length = 2}
        Public Property Grid As New ChartPen(GDI.Color.Silver) With {.Style = DashStyle.Dot}
        ''' <summary>The wished step between labels (0 = automatic); widened when labels would overlap.</summary>
        Public Property Increment As Double
        Public Property MinorTickCount As Integer = 3
        Public Property AutomaticMinimum As Boolean = True
        Public Property AutomaticMaximum As Boolean = True
        Public Property Inverted As Boolean
        Public Property Logarithmic As Boolean
        Public Property LogarithmicBase As Double = 10
        Public Property StartPosition As Double = 0
        Public Property EndPosition As Double = 100
        Public Property StartEndPositionUnits As PositionUnits = PositionUnits.Percent
        ''' <summary>Pixels kept free before the minimum and after the maximum.</summary>
        Public Property MinimumOffset As Integer
        Public Property MaximumOffset As Integer

        Friend Sub New(chart As Chart, horizontal As Boolean, otherSide As Boolean)
            owner = chart
            Me.Horizontal = horizontal
            Me.OtherSide = otherSide
            Title.Visible = True
        End Sub

        Public Property Minimum As Double
            Get
                Return minV
            End Get
            Set(value As Double)
                minV = value
                owner.Invalidate()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return maxV
            End Get
            Set(value As Double)
                maxV = value
                owner.Invalidate()
            End Set
        End Property

        ''' <summary>Fixes the axis to min..max (automatic scaling off).</summary>
        Public Sub SetMinMax(min As Double, max As Double)
            AutomaticMinimum = False : AutomaticMaximum = False
            minV = min : maxV = max
            owner.Invalidate()
        End Sub

        Private ReadOnly Property Opposite As Axis
            Get
                If Horizontal Then Return If(OtherSide, owner.Axes.Bottom, owner.Axes.Top)
                Return If(OtherSide, owner.Axes.Left, owner.Axes.Right)
            End Get
        End Property

        Private Function OwnSeries() As List(Of Series)
            Return owner.Series.Where(Function(s) s.Active AndAlso s.Count > 0 AndAlso
                                          (s.GetHorizAxis Is Me OrElse s.GetVertAxis Is Me)).ToList()
        End Function

        ''' <summary>Smallest or largest X or Y of the series on this axis (all series when none is).</summary>
        Private Function Extent(ofX As Boolean, wantMin As Boolean) As Double
            Dim list As List(Of Series) = OwnSeries()
            If list.Count = 0 Then list = owner.Series.Where(Function(s) s.Active AndAlso s.Count > 0).ToList()
            Dim found As Boolean = False, r As Double = 0
            For Each s As Series In list
                Dim vl As ValueList = If(ofX, s.XValues, s.YValues)
                For i As Integer = 0 To vl.Count - 1
                    Dim v As Double = vl(i)
                    If Not found OrElse (wantMin AndAlso v < r) OrElse (Not wantMin AndAlso v > r) Then r = v : found = True
                Next
            Next
            Return r
        End Function

        Public ReadOnly Property MinXValue As Double
            Get
                Return Extent(True, True)
            End Get
        End Property
        Public ReadOnly Property MaxXValue As Double
            Get
                Return Extent(True, False)
            End Get
        End Property
        Public ReadOnly Property MinYValue As Double
            Get
                Return Extent(False, True)
            End Get
        End Property
        Public ReadOnly Property MaxYValue As Double
            Get
                Return Extent(False, False)
            End Get
        End Property

        ''' <summary>Sets the range in use: from the data where automatic, else Minimum/Maximum.</summary>
        Friend Sub AdjustRange()
            Dim list As List(Of Series) = OwnSeries()
            Dim lo As Double = Double.MaxValue, hi As Double = Double.MinValue, posLo As Double = Double.MaxValue
            For Each s As Series In list
                Dim vl As ValueList = If(Horizontal, s.XValues, s.YValues)
                For i As Integer = 0 To vl.Count - 1
                    Dim v As Double = vl(i)
                    If v < lo Then lo = v
                    If v > hi Then hi = v
                    If v > 0 AndAlso v < posLo Then posLo = v
                Next
            Next
            If list.Count = 0 AndAlso OtherSide Then
                lo = Opposite.iMin : hi = Opposite.iMax : posLo = lo
            End If
            If lo <= hi Then
                If AutomaticMinimum Then minV = lo
                If AutomaticMaximum Then maxV = hi
            End If
            iMin = minV : iMax = maxV
            If Logarithmic Then
                Dim b As Double = LogBase()
                If iMax <= 0 Then iMax = If(hi > 0, hi, 1)
                If iMin <= 0 Then iMin = If(posLo < iMax, posLo, iMax / b)
                If iMin = iMax Then iMin /= b : iMax *= b
            ElseIf iMin = iMax Then
                Dim d As Double = If(iMin = 0, 1, Math.Abs(iMin) / 10)
                iMin -= d : iMax += d
            End If
        End Sub

        Private Function LogBase() As Double
            Return If(LogarithmicBase > 1, LogarithmicBase, 10)
        End Function

        ''' <summary>Gives the axis its pixel span on the plot area r.</summary>
        Friend Sub SetPixels(r As GDI.Rectangle)
            Dim start As Integer = If(Horizontal, r.Left, r.Top)
            Dim length As Integer = If(Horizontal, r.Width, r.Height)
            If StartEndPositionUnits = PositionUnits.Pixels Then
                iStart = start + CInt(StartPosition) : iEnd = start + CInt(EndPosition)
            Else
                iStart = start + CInt(length * StartPosition / 100) : iEnd = start + CInt(length * EndPosition / 100)
            End If
            If Horizontal Then
                iPos = If(OtherSide, r.Top, r.Bottom)
            Else
                iPos = If(OtherSide, r.Right, r.Left)
            End If
        End Sub

        ' The pixels of the minimum (low) and the maximum (high).
        Private Sub Ends(ByRef low As Double, ByRef high As Double)
            If Horizontal Xor Inverted Then
                low = iStart + MinimumOffset : high = iEnd - MaximumOffset
            Else
                low = iEnd - MinimumOffset : high = iStart + MaximumOffset
            End If
        End Sub

        ''' <summary>Pixel (x for horizontal axes, y for vertical ones) of value v.</summary>
        Friend Function CalcPosValue(v As Double) As Integer
            owner.EnsureLayout()
            Dim low, high, t As Double
            Ends(low, high)
            If Logarithmic Then
                t = If(v <= 0, 0, (Math.Log(v) - Math.Log(iMin)) / (Math.Log(iMax) - Math.Log(iMin)))
            Else
                t = (v - iMin) / (iMax - iMin)
            End If
            Dim px As Double = low + t * (high - low)
            If Double.IsNaN(px) Then px = low
            Return CInt(Math.Round(Math.Max(-1000000.0, Math.Min(1000000.0, px))))
        End Function

        Public Function CalcYPosValue(v As Double) As Integer
            Return CalcPosValue(v)
        End Function

        ''' <summary>Value at pixel px: the inverse of CalcPosValue.</summary>
        Friend Function CalcPosPoint(px As Double) As Double
            owner.EnsureLayout()
            Dim low, high As Double
            Ends(low, high)
            If high = low Then Return iMin
            Dim t As Double = (px - low) / (high - low)
            If Logarithmic Then Return Math.Exp(Math.Log(iMin) + t * (Math.Log(iMax) - Math.Log(iMin)))
            Return iMin + t * (iMax - iMin)
        End Function

        ''' <summary>Shows factor times the present range about its middle (automatic scaling off).</summary>
        Friend Sub ZoomAbout(factor As Double)
            Dim low, high As Double
            Ends(low, high)
            Dim mid As Double = (low + high) / 2, half As Double = (high - low) / 2 * factor
            SetRange(CalcPosPoint(mid - half), CalcPosPoint(mid + half))
        End Sub

        ''' <summary>Moves the range by the given pixels.</summary>
        Friend Sub Scroll(pixels As Double)
            Dim low, high As Double
            Ends(low, high)
            SetRange(CalcPosPoint(low - pixels), CalcPosPoint(high - pixels))
        End Sub

        ''' <summary>Shows the values between two pixels.</summary>
        Friend Sub SetRange(min As Double, max As Double)
            AutomaticMinimum = False : AutomaticMaximum = False
            minV = Math.Min(min, max) : maxV = Math.Max(min, max)
            iMin = minV : iMax = maxV
        End Sub

        Friend Sub Restore(min As Double, max As Double, autoMin As Boolean, autoMax As Boolean)
            minV = min : maxV = max : AutomaticMinimum = autoMin : AutomaticMaximum = autoMax
        End Sub

        ' ---- labels and ticks -------------------------------------------------------------------

        Private Function Text(v As Double) As String
            Try
                Return v.ToString(If(String.IsNullOrEmpty(Labels.ValueFormat), "#,##0.###", Labels.ValueFormat))
            Catch ex As FormatException
                Return v.ToString()
            End Try
        End Function

        Private Function LabelWidth() As Integer
            Dim w As Integer = 0
            For Each v As Double In New Double() {iMin, iMax, (iMin + iMax) / 2, iMin + (iMax - iMin) / 3}
                w = Math.Max(w, Graphics3D.TextWidth(Labels.Font, Text(v)))
            Next
            Return w
        End Function

        Private Function LabelExtent() As Integer
            If Not Labels.Visible Then Return 0
            Return If(Horizontal, Labels.Font.DrawingFont.Height, LabelWidth())
        End Function

        Private Function TickLength() As Integer
            Return If(Ticks.Visible, Math.Max(0, Ticks.Length), 0)
        End Function

        ''' <summary>Room the axis needs beside the plot area (ticks, labels, title).</summary>
        Friend Function Space() As Integer
            If Not Visible Then Return 0
            Dim s As Integer = TickLength() + 2 + LabelExtent() + 2
            If Title.Visible AndAlso Not String.IsNullOrEmpty(Title.Text) Then s += Title.Font.DrawingFont.Height + 4
            Return s
        End Function

        Private Shared Function NiceStep(x As Double) As Double
            If x <= 0 OrElse Double.IsNaN(x) OrElse Double.IsInfinity(x) Then Return 1
            Dim p As Double = Math.Pow(10, Math.Floor(Math.Log10(x)))
            Dim m As Double = x / p
            Return If(m <= 1, 1, If(m <= 2, 2, If(m <= 5, 5, 10))) * p
        End Function

        ''' <summary>The label values and the minor tick values for the present range.</summary>
        Private Sub TickValues(major As List(Of Double), minor As List(Of Double))
            Dim lo As Double = Math.Min(iMin, iMax), hi As Double = Math.Max(iMin, iMax)
            Dim low, high As Double
            Ends(low, high)
            Dim pixels As Double = Math.Abs(high - low)
            If pixels < 2 OrElse hi <= lo Then Return
            Dim room As Double = If(Horizontal, LabelWidth() + 12, Labels.Font.DrawingFont.Height + 4)
            Dim count As Integer = Math.Max(0, MinorTickCount)
            If Logarithmic Then
                Dim b As Double = LogBase()
                Dim k0 As Integer = CInt(Math.Floor(Math.Log(lo) / Math.Log(b) + 0.000000001))
                Dim k1 As Integer = CInt(Math.Ceiling(Math.Log(hi) / Math.Log(b) - 0.000000001))
                Dim every As Integer = Math.Max(1, CInt(Math.Ceiling((k1 - k0 + 1) * room / pixels)))
                For k As Integer = k0 To k1
                    Dim v As Double = Math.Pow(b, k)
                    If (k - k0) Mod every = 0 AndAlso v >= lo * 0.999999 AndAlso v <= hi * 1.000001 Then major.Add(v)
                    For j As Integer = 1 To count
                        Dim m As Double = v * (1 + j * (b - 1) / (count + 1))
                        If m >= lo AndAlso m <= hi Then minor.Add(m)
                    Next
                Next
            Else
                Dim need As Double = (hi - lo) / Math.Max(1, pixels / room)
                Dim stepV As Double = If(Increment > 0, Increment * Math.Max(1, Math.Ceiling(need / Increment - 0.000000001)), NiceStep(need))
                If (hi - lo) / stepV > 2000 Then Return
                Dim first As Double = Math.Ceiling(lo / stepV - 0.000000001) * stepV
                Dim i As Integer = -1
                Do
                    Dim v As Double = first + i * stepV
                    If Math.Abs(v) < stepV * 0.000000001 Then v = 0
                    If v > hi + stepV * 0.000000001 Then Exit Do
                    If v >= lo - stepV * 0.000000001 Then major.Add(v)
                    If count > 0 AndAlso stepV / (count + 1) * pixels / (hi - lo) >= 2 Then
                        For j As Integer = 1 To count
                            Dim m As Double = v + j * stepV / (count + 1)
                            If m >= lo AndAlso m <= hi Then minor.Add(m)
                        Next
                    End If
                    i += 1
                Loop
            End If
        End Sub

        Friend Sub PaintGrid(g As GDI.Graphics)
            If Not Visible OrElse Not Grid.Visible Then Return
            Dim major As New List(Of Double), minor As New List(Of Double)
            TickValues(major, minor)
            Dim r As GDI.Rectangle = owner.ChartRect
            Using p As GDI.Pen = Grid.DrawingPen
                For Each v As Double In major
                    Dim px As Integer = CalcPosValue(v)
                    If Horizontal Then g.DrawLine(p, px, r.Top, px, r.Bottom) Else g.DrawLine(p, r.Left, px, r.Right, px)
                Next
            End Using
        End Sub

        Friend Sub Paint(g As GDI.Graphics)
            If Not Visible Then Return
            Dim dir As Integer = If(OtherSide, 1, -1)
            If Horizontal Then dir = -dir
            If AxisPen.Visible Then
                Using p As GDI.Pen = AxisPen.DrawingPen
                    If Horizontal Then g.DrawLine(p, iStart, iPos, iEnd, iPos) Else g.DrawLine(p, iPos, iStart, iPos, iEnd)
                End Using
            End If
            Dim major As New List(Of Double), minor As New List(Of Double)
            TickValues(major, minor)
            Dim lo As Integer = Math.Min(iStart, iEnd) - 1, hi As Integer = Math.Max(iStart, iEnd) + 1
            If MinorTicks.Visible Then
                Using p As GDI.Pen = MinorTicks.DrawingPen
                    For Each v As Double In minor
                        Dim px As Integer = CalcPosValue(v)
                        If px < lo OrElse px > hi Then Continue For
                        If Horizontal Then g.DrawLine(p, px, iPos, px, iPos + dir * MinorTicks.Length) Else g.DrawLine(p, iPos, px, iPos + dir * MinorTicks.Length, px)
                    Next
                End Using
            End If
            Dim off As Integer = TickLength() + 2, extent As Integer = LabelExtent()
            Using p As GDI.Pen = Ticks.DrawingPen
                For Each v As Double In major
                    Dim px As Integer = CalcPosValue(v)
                    If px < lo OrElse px > hi Then Continue For
                    If Ticks.Visible Then
                        If Horizontal Then g.DrawLine(p, px, iPos, px, iPos + dir * Ticks.Length) Else g.DrawLine(p, iPos, px, iPos + dir * Ticks.Length, px)
                    End If
                    If extent = 0 Then Continue For
                    Dim s As String = Text(v)
                    Dim w As Integer = Graphics3D.TextWidth(Labels.Font, s), h As Integer = Labels.Font.DrawingFont.Height
                    If Horizontal Then
                        DrawPlain(g, s, px - w \ 2, If(OtherSide, iPos - off - h, iPos + off))
                    Else
                        DrawPlain(g, s, If(OtherSide, iPos + off, iPos - off - w), px - h \ 2)
                    End If
                Next
            End Using
            If Title.Visible AndAlso Not String.IsNullOrEmpty(Title.Text) Then
                Dim tOff As Integer = off + extent + 2
                Dim tw As Integer = Graphics3D.TextWidth(Title.Font, Title.Text), th As Integer = Title.Font.DrawingFont.Height
                Dim mid As Integer = (iStart + iEnd) \ 2
                Dim state As GDI.Drawing2D.GraphicsState = g.Save()
                If Horizontal Then
                    g.TranslateTransform(mid - tw \ 2, If(OtherSide, iPos - tOff - th, iPos + tOff))
                ElseIf OtherSide Then
                    g.TranslateTransform(iPos + tOff + th, mid - tw \ 2) : g.RotateTransform(90)
                Else
                    g.TranslateTransform(iPos - tOff - th, mid + tw \ 2) : g.RotateTransform(-90)
                End If
                Using b As New GDI.SolidBrush(Title.Font.Color)
                    g.DrawString(Title.Text, Title.Font.DrawingFont, b, 0, 0, GDI.StringFormat.GenericTypographic)
                End Using
                g.Restore(state)
            End If
        End Sub

        Private Sub DrawPlain(g As GDI.Graphics, s As String, x As Integer, y As Integer)
            Using b As New GDI.SolidBrush(Labels.Font.Color)
                g.DrawString(s, Labels.Font.DrawingFont, b, x, y, GDI.StringFormat.GenericTypographic)
            End Using
        End Sub
    End Class

End Namespace

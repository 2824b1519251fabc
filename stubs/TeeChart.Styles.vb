' Stand-in for Steema TeeChart's series (Steema.TeeChart.Styles), not to be had here. Written from
' the program's calls: a series keeps its points (x, y, label, colour) in the order they are
' added, maps them through its chart's Bottom axis and its vertical axis, paints them plainly
' (pointers, lines, horizontal bars, marks), raises GetPointerStyle and GetSeriesMark for each
' point while it paints, and Click/DblClick/ClickPointer when the mouse hits it.
Imports System.Drawing.Drawing2D
Imports GDI = System.Drawing
Imports Steema.TeeChart.Drawing

Namespace Steema.TeeChart.Styles

    Public Enum ValueListOrder
        None = 0
    End Enum

    Public Enum VerticalAxis
        Left = 0
    End Enum

    Public Enum PointerStyles
        Rectangle = 0
        Circle = 1
        Cross = 2
        [Nothing] = 3
    End Enum

    Public Enum MarksStyles
        Value = 0
        Label = 1
    End Enum

    ''' <summary>The X or the Y values of a series.</summary>
    Public Class ValueList
        Friend ReadOnly Values As New List(Of Double)
        ''' <summary>Kept for the program; points always stay in the order they are added.</summary>
        Public Property Order As ValueListOrder = ValueListOrder.None

        Default Public ReadOnly Property Item(index As Integer) As Double
            Get
                Return Values(index)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property
    End Class

    ''' <summary>One point of a series, as Series.Item gives it (its colour can be changed).</summary>
    Public Class SeriesPoint
        Private ReadOnly owner As Series
        Private ReadOnly index As Integer

        Friend Sub New(s As Series, i As Integer)
            owner = s : index = i
        End Sub

        Public ReadOnly Property X As Double
            Get
                Return owner.XValues(index)
            End Get
        End Property

        Public ReadOnly Property Y As Double
            Get
                Return owner.YValues(index)
            End Get
        End Property

        Public Property Color As GDI.Color
            Get
                Return owner.PointColor(index)
            End Get
            Set(value As GDI.Color)
                owner.Colors(index) = value
                owner.Repaint()
            End Set
        End Property
    End Class

    Public Class SeriesPointer
        ''' <summary>Half width and half height in pixels.</summary>
        Public Property HorizSize As Integer = 4
        Public Property VertSize As Integer = 4
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' Draw3D and Dark3D are kept but never read when painting, so pointers always come out
        ''' flat here. In TeeChart, setting Draw3D gives pointers a raised look.
        ''' </summary>
        Public Property Draw3D As Boolean
        Public Property Dark3D As Boolean
        Public Property Style As PointerStyles = PointerStyles.Rectangle
        Public Property Brush As New ChartBrush()
    End Class

    Public Class SeriesMarks
        Public Property Visible As Boolean
        Public Property AutoSize As Boolean = True
        Public Property Style As MarksStyles = MarksStyles.Value
        Public Property Transparent As Boolean
        Public Property Font As New ChartFont()
        Public Property Arrow As New ChartPen(GDI.Color.Gray)
        ''' <summary>
        ''' The arrow length is fixed here, unlike TeeChart, where a series' marks carry an
        ''' ArrowLength setting that can be changed.
        ''' </summary>
        Friend Const ArrowLength As Integer = 8
    End Class

    Public Class GetPointerStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property ValueIndex As Integer
        Public Property Style As PointerStyles
        Public Sub New(index As Integer, style As PointerStyles)
            ValueIndex = index : Me.Style = style
        End Sub
    End Class

    Public Class GetSeriesMarkEventArgs
        Inherits EventArgs
        Public ReadOnly Property ValueIndex As Integer
        Public Property MarkText As String
        Public Sub New(index As Integer, text As String)
            ValueIndex = index : MarkText = text
        End Sub
    End Class

    ''' <summary>A series of points; the kinds below paint them.</summary>
    Public MustInherit Class Series
        Friend Shared ReadOnly Palette As GDI.Color() = {GDI.Color.Red, GDI.Color.Green, GDI.Color.Yellow, GDI.Color.Blue,
            GDI.Color.White, GDI.Color.Gray, GDI.Color.Fuchsia, GDI.Color.Teal, GDI.Color.Navy, GDI.Color.Maroon}

        Friend ChartOf As Chart
        Friend ReadOnly Labels As New List(Of String)
        Friend ReadOnly Colors As New List(Of GDI.Color)
        Private activeFlag As Boolean = True

        Public ReadOnly Property XValues As New ValueList()
        Public ReadOnly Property YValues As New ValueList()
        Friend Title As String = ""
        Friend Color As GDI.Color = GDI.Color.Empty
        ''' <summary>The series always uses the Bottom and Left axes.</summary>
        Public Property VertAxis As VerticalAxis = VerticalAxis.Left
        Public Property Marks As New SeriesMarks()

        Public Delegate Sub GetSeriesMarkEventHandler(series As Series, e As GetSeriesMarkEventArgs)
        Public Event GetSeriesMark As GetSeriesMarkEventHandler
        Public Event Click As MouseEventHandler
        Public Event DblClick As MouseEventHandler

        ''' <summary>The chart the series is in; setting it adds the series to that chart.</summary>
        Public Property Chart As Chart
            Get
                Return ChartOf
            End Get
            Set(value As Chart)
                If value IsNot Nothing Then
                    value.Series.Add(Me)
                ElseIf ChartOf IsNot Nothing Then
                    ChartOf.Series.Remove(Me)
                End If
            End Set
        End Property

        Public Property Active As Boolean
            Get
                Return activeFlag
            End Get
            Set(value As Boolean)
                activeFlag = value
                Repaint()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Active
            End Get
            Set(value As Boolean)
                Active = value
            End Set
        End Property

        Public Function Add(x As Double, y As Double, label As String, color As GDI.Color) As Integer
            XValues.Values.Add(x)
            YValues.Values.Add(y)
            Labels.Add(If(label, ""))
            Colors.Add(color)
            Repaint()
            Return Count - 1
        End Function

        Public Sub Clear()
            XValues.Values.Clear() : YValues.Values.Clear() : Labels.Clear() : Colors.Clear()
            Repaint()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return XValues.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As SeriesPoint
            Get
                If index < 0 OrElse index >= Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return New SeriesPoint(Me, index)
            End Get
        End Property

        Public Sub Repaint()
            If ChartOf IsNot Nothing Then ChartOf.Invalidate()
        End Sub

        Friend Function PointColor(i As Integer) As GDI.Color
            Dim c As GDI.Color = Colors(i)
            Return If(c.IsEmpty, Color, c)
        End Function

        Friend ReadOnly Property GetHorizAxis As Axis
            Get
                Return If(ChartOf Is Nothing, Nothing, ChartOf.Axes.Bottom)
            End Get
        End Property

        Friend ReadOnly Property GetVertAxis As Axis
            Get
                If ChartOf Is Nothing Then Return Nothing
                Return ChartOf.Axes.Left
            End Get
        End Property

        ' ---- mapping (through the series' axes) ----------------------------------------------------

        Public Function CalcXPosValue(value As Double) As Integer
            Return GetHorizAxis.CalcPosValue(value)
        End Function

        Public Function CalcYPosValue(value As Double) As Integer
            Return GetVertAxis.CalcPosValue(value)
        End Function

        Public Function CalcXPos(index As Integer) As Integer
            Return CalcXPosValue(XValues(index))
        End Function

        Public Function CalcYPos(index As Integer) As Integer
            Return CalcYPosValue(YValues(index))
        End Function

        Public Function XScreenToValue(pixel As Double) As Double
            Return GetHorizAxis.CalcPosPoint(pixel)
        End Function

        Public Function YScreenToValue(pixel As Double) As Double
            Return GetVertAxis.CalcPosPoint(pixel)
        End Function

        ' ---- painting and mouse ------------------------------------------------------------------

        Friend MustOverride Sub Paint(g As GDI.Graphics)

        ''' <summary>The index of the point at (x, y), or -1.</summary>
        Friend Overridable Function Clicked(x As Integer, y As Integer) As Integer
            Dim best As Integer = -1, bestD As Double = 5
            For i As Integer = 0 To Count - 1
                If Not Shown(PointColor(i)) Then Continue For
                Dim d As Double = Math.Sqrt((CalcXPos(i) - x) ^ 2 + (CalcYPos(i) - y) ^ 2)
                If d <= bestD Then best = i : bestD = d
            Next
            Return best
        End Function

        Friend Sub RaiseClick(e As MouseEventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Friend Sub RaiseDblClick(e As MouseEventArgs)
            RaiseEvent DblClick(Me, e)
        End Sub

        Protected Shared Function Shown(c As GDI.Color) As Boolean
            Return c.A > 0
        End Function

        ''' <summary>Paints the marks (texts beside the points) when they are visible.</summary>
        Protected Sub PaintMarks(g As GDI.Graphics)
            If Not Marks.Visible Then Return
            For i As Integer = 0 To Count - 1
                Dim text As String = If(Marks.Style = MarksStyles.Label AndAlso Labels(i) <> "", Labels(i), YValues(i).ToString("0.###"))
                Dim e As New GetSeriesMarkEventArgs(i, text)
                RaiseEvent GetSeriesMark(Me, e)
                If String.IsNullOrEmpty(e.MarkText) Then Continue For
                Dim s As GDI.Size = Global.Steema.TeeChart.Chart.TextSize(e.MarkText, Marks.Font)
                Dim x As Integer = CalcXPos(i), y As Integer = CalcYPos(i)
                Dim box As New GDI.Rectangle(x - s.Width \ 2 - 2, y - SeriesMarks.ArrowLength - s.Height - 2, s.Width + 4, s.Height + 2)
                If Marks.Arrow.Visible AndAlso SeriesMarks.ArrowLength > 0 Then
                    Using p As GDI.Pen = Marks.Arrow.DrawingPen
                        g.DrawLine(p, x, y, x, box.Bottom)
                    End Using
                End If
                If Not Marks.Transparent Then
                    g.FillRectangle(GDI.Brushes.LightYellow, box)
                    g.DrawRectangle(GDI.Pens.Gray, box)
                End If
                Global.Steema.TeeChart.Chart.DrawText(g, e.MarkText, Marks.Font, box.X + 2, box.Y + 1)
            Next
        End Sub
    End Class

    ''' <summary>A series with pointers and an optional line between the points.</summary>
    Public Class CustomPoint
        Inherits Series

        Public Delegate Sub GetPointerStyleEventHandler(sender As CustomPoint, e As GetPointerStyleEventArgs)
        Public Event GetPointerStyle As GetPointerStyleEventHandler
        Public Event ClickPointer(sender As CustomPoint, valueIndex As Integer, x As Integer, y As Integer)

        Public Property Pointer As New SeriesPointer()
        Public Property LinePen As New ChartPen()
        Friend JoinPoints As Boolean

        Friend Overrides Sub Paint(g As GDI.Graphics)
            If JoinPoints AndAlso LinePen.Visible Then
                For i As Integer = 1 To Count - 1
                    Dim c As GDI.Color = PointColor(i)
                    If Not Shown(c) OrElse Not Shown(PointColor(i - 1)) Then Continue For
                    Using p As GDI.Pen = LinePen.DrawingPen
                        p.Color = c
                        g.DrawLine(p, CalcXPos(i - 1), CalcYPos(i - 1), CalcXPos(i), CalcYPos(i))
                    End Using
                Next
            End If
            If Pointer.Visible Then
                For i As Integer = 0 To Count - 1
                    Dim e As New GetPointerStyleEventArgs(i, Pointer.Style)
                    RaiseEvent GetPointerStyle(Me, e)
                    If Shown(PointColor(i)) Then PaintPointer(g, e.Style, PointColor(i), CalcXPos(i), CalcYPos(i))
                Next
            End If
            PaintMarks(g)
        End Sub

        Private Sub PaintPointer(g As GDI.Graphics, style As PointerStyles, c As GDI.Color, x As Integer, y As Integer)
            Dim w As Integer = Math.Max(1, Pointer.HorizSize), h As Integer = Math.Max(1, Pointer.VertSize)
            Dim r As New GDI.Rectangle(x - w, y - h, 2 * w, 2 * h)
            Dim fill As Boolean = Pointer.Brush.Visible
            Using b As New GDI.SolidBrush(c), p As New GDI.Pen(If(fill, GDI.Color.Black, c))
                Select Case style
                    Case PointerStyles.Nothing
                    Case PointerStyles.Cross
                        Using cp As New GDI.Pen(c)
                            g.DrawLine(cp, x - w, y, x + w, y)
                            g.DrawLine(cp, x, y - h, x, y + h)
                        End Using
                    Case PointerStyles.Circle
                        If fill Then g.FillEllipse(b, r)
                        g.DrawEllipse(p, r)
                    Case Else
                        If fill Then g.FillRectangle(b, r)
                        g.DrawRectangle(p, r)
                End Select
            End Using
        End Sub

        Friend Overrides Function Clicked(x As Integer, y As Integer) As Integer
            Dim reach As Double = Math.Max(Pointer.HorizSize, Pointer.VertSize) + 2
            Dim best As Integer = -1
            For i As Integer = 0 To Count - 1
                If Not Shown(PointColor(i)) Then Continue For
                Dim d As Double = Math.Sqrt((CalcXPos(i) - x) ^ 2 + (CalcYPos(i) - y) ^ 2)
                If d <= reach Then best = i : reach = d
            Next
            If best >= 0 OrElse Not JoinPoints Then Return best
            For i As Integer = 1 To Count - 1
                If NearSegment(x, y, CalcXPos(i - 1), CalcYPos(i - 1), CalcXPos(i), CalcYPos(i)) Then
                    Return If(Math.Abs(CalcXPos(i - 1) - x) + Math.Abs(CalcYPos(i - 1) - y) <= Math.Abs(CalcXPos(i) - x) + Math.Abs(CalcYPos(i) - y), i - 1, i)
                End If
            Next
            Return -1
        End Function

        Friend Shared Function NearSegment(x As Double, y As Double, x0 As Double, y0 As Double, x1 As Double, y1 As Double) As Boolean
            Dim dx As Double = x1 - x0, dy As Double = y1 - y0
            Dim l2 As Double = dx * dx + dy * dy
            Dim t As Double = If(l2 = 0, 0, Math.Max(0, Math.Min(1, ((x - x0) * dx + (y - y0) * dy) / l2)))
            Return Math.Sqrt((x0 + t * dx - x) ^ 2 + (y0 + t * dy - y) ^ 2) <= 3
        End Function

        Friend Sub RaiseClickPointer(index As Integer, x As Integer, y As Integer)
            RaiseEvent ClickPointer(Me, index, x, y)
        End Sub
    End Class

    ''' <summary>Pointers only.</summary>
    Public Class Points
        Inherits CustomPoint
    End Class

    ''' <summary>A line through the points in the order they were added.</summary>
    Public Class Line
        Inherits CustomPoint
        Public Sub New()
            JoinPoints = True
            Pointer.Visible = False
        End Sub
    End Class

    ''' <summary>A line for values along the bottom axis at depths along the vertical one.</summary>
    Public Class HorizLine
        Inherits Line
    End Class

    ''' <summary>Steps: each value drawn as a bar outline from the left of the plot down to the next point's depth.</summary>
    Public Class HorizHistogram
        Inherits Series

        Public Property LinePen As New ChartPen()

        Private Function Bar(i As Integer) As GDI.Rectangle
            Dim y0 As Integer = CalcYPos(i)
            Dim y1 As Integer = If(i + 1 < Count, CalcYPos(i + 1), If(i > 0, 2 * y0 - CalcYPos(i - 1), y0))
            Dim x0 As Integer = ChartOf.ChartRect.Left, x1 As Integer = CalcXPos(i)
            Return GDI.Rectangle.FromLTRB(Math.Min(x0, x1), Math.Min(y0, y1), Math.Max(x0, x1), Math.Max(y0, y1))
        End Function

        Friend Overrides Sub Paint(g As GDI.Graphics)
            For i As Integer = 0 To Count - 1
                Dim c As GDI.Color = PointColor(i)
                If Not Shown(c) Then Continue For
                Dim r As GDI.Rectangle = Bar(i)
                If LinePen.Visible Then
                    Using p As GDI.Pen = LinePen.DrawingPen
                        p.Color = c
                        g.DrawRectangle(p, r)
                    End Using
                End If
            Next
            PaintMarks(g)
        End Sub

        Friend Overrides Function Clicked(x As Integer, y As Integer) As Integer
            For i As Integer = 0 To Count - 1
                If Bar(i).Contains(x, y) Then Return i
            Next
            Return -1
        End Function
    End Class

End Namespace

Namespace Steema.TeeChart.Functions

    ''' <summary>A smoothing function for a series: declared by the map window, never used.</summary>
    Public Class Smoothing
    End Class

End Namespace

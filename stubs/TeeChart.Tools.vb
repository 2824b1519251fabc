' Stand-in for Steema TeeChart's tools (Steema.TeeChart.Tools), not to be had here. Written from
' the program's calls: a tool made with a chart joins that chart's Tools list (in order); DrawLine
' keeps items whose ends are axis values, draws them, lets the mouse draw new ones (NewLine) and
' select and drag them (Selecting, Select); Annotation and RectangleTool are text boxes whose
' size is measured from their text, which the mouse can drag, resize and edit in place;
' SubChartTool holds small charts drawn inside its chart; ChartImage draws a picture behind the
' plot. Rotate, AxisScroll, LegendScrollBar and PageNumber hold their settings; AxisScroll lets
' the mouse drag an axis.
Imports System.Drawing.Drawing2D
Imports GDI = System.Drawing
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Namespace Steema.TeeChart.Tools

    ''' <summary>The kind of item a DrawLine draws. 3 (the value the plots cast for their track frames) is the box.</summary>
    Public Enum DrawLineStyle
        Line = 0
        Ellipse = 1
        Rectangle = 3
    End Enum

    Public Enum ScrollBarDrawStyle
        WhenNeeded = 0
    End Enum

    Public Enum ArrowHeadStyles
        None = 0
        Line = 1
    End Enum

    ''' <summary>Base of the tools. A tool is in at most one chart's Tools list.</summary>
    Public Class Tool
        Inherits TeeBase

        Private activeFlag As Boolean = True

        Public Sub New()
        End Sub

        ''' <summary>Makes the tool and adds it to chart's Tools.</summary>
        Public Sub New(chart As Chart)
            If chart IsNot Nothing Then chart.Tools.Add(Me)
        End Sub

        Public Overrides Property Chart As Chart
            Get
                Return MyBase.Chart
            End Get
            Set(value As Chart)
                If value Is MyBase.Chart Then Return
                If value IsNot Nothing Then
                    value.Tools.Add(Me)
                Else
                    MyBase.Chart.Tools.Remove(Me)
                End If
            End Set
        End Property

        Friend Sub SetChart(c As Chart)
            MyBase.Chart = c
        End Sub

        Public Property Active As Boolean
            Get
                Return activeFlag
            End Get
            Set(value As Boolean)
                activeFlag = value
                Invalidate()
            End Set
        End Property

        Friend Overridable Sub Paint(g As GDI.Graphics)
        End Sub

        ''' <summary>True when the tool takes the press (the chart then follows it to MouseUp).</summary>
        Friend Overridable Function MouseDown(e As MouseEventArgs) As Boolean
            Return False
        End Function

        Friend Overridable Sub MouseMove(e As MouseEventArgs)
        End Sub

        Friend Overridable Sub MouseUp(e As MouseEventArgs)
        End Sub

        Friend Overridable Function DoubleClick(e As MouseEventArgs) As Boolean
            Return False
        End Function

        ''' <summary>Disposing a tool takes it out of its chart.</summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso MyBase.Chart IsNot Nothing Then MyBase.Chart.Tools.Remove(Me)
            MyBase.Dispose(disposing)
        End Sub

        Friend Function ToPixel(p As PointDouble) As GDI.Point
            Return New GDI.Point(Chart.Axes.Bottom.CalcPosValue(p.X), Chart.Axes.Left.CalcPosValue(p.Y))
        End Function

        Friend Function ToValue(x As Double, y As Double) As PointDouble
            Return New PointDouble(Chart.Axes.Bottom.CalcPosPoint(x), Chart.Axes.Left.CalcPosPoint(y))
        End Function
    End Class

    ' ---- DrawLine ---------------------------------------------------------------------------------

    Public Class DrawLineItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of DrawLineItem)

        Private ReadOnly owner As DrawLine

        Friend Sub New(tool As DrawLine)
            owner = tool
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DrawLineItem)
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            If owner.Selected Is Me(index) Then owner.Selected = Nothing
            MyBase.RemoveItem(index)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            owner.Selected = Nothing
            MyBase.ClearItems()
            owner.Invalidate()
        End Sub
    End Class

    ''' <summary>One drawn line, box or ellipse; its ends are in axis values.</summary>
    Public Class DrawLineItem
        Friend ReadOnly Parent As DrawLine
        Public Property StartPos As New PointDouble()
        Public Property EndPos As New PointDouble()
        Public Property Style As DrawLineStyle
        Public Property Pen As ChartPen

        ''' <summary>Makes an item with its tool's present pen and style, and adds it to the tool's Lines.</summary>
        Public Sub New(parent As DrawLine)
            Me.Parent = parent
            Pen = parent.Pen.Copy()
            Style = parent.Style
            parent.Lines.Add(Me)
        End Sub

        Private Shared Function Handle(p As GDI.Point) As GDI.Rectangle
            Return New GDI.Rectangle(p.X - 4, p.Y - 4, 8, 8)
        End Function

        ''' <summary>The 8-pixel box around the start, in pixels.</summary>
        Public ReadOnly Property StartHandle As GDI.Rectangle
            Get
                Return Handle(Parent.ToPixel(StartPos))
            End Get
        End Property

        Public ReadOnly Property EndHandle As GDI.Rectangle
            Get
                Return Handle(Parent.ToPixel(EndPos))
            End Get
        End Property

        ''' <summary>Draws the two handles on the chart being painted.</summary>
        Public Sub DrawHandles()
            If Parent.Chart Is Nothing Then Return
            Dim g As GDI.Graphics = Parent.Chart.Graphics3D.Graphics
            For Each r As GDI.Rectangle In {StartHandle, EndHandle}
                g.FillRectangle(GDI.Brushes.White, r)
                g.DrawRectangle(GDI.Pens.Black, r)
            Next
        End Sub

        Private Function Box() As GDI.Rectangle
            Dim a As GDI.Point = Parent.ToPixel(StartPos), b As GDI.Point = Parent.ToPixel(EndPos)
            Return GDI.Rectangle.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
        End Function

        Friend Sub Paint(g As GDI.Graphics)
            If Not Pen.Visible Then Return
            Using p As GDI.Pen = Pen.DrawingPen
                Select Case Style
                    Case DrawLineStyle.Rectangle : g.DrawRectangle(p, Box())
                    Case DrawLineStyle.Ellipse : g.DrawEllipse(p, Box())
                    Case Else
                        g.DrawLine(p, Parent.ToPixel(StartPos), Parent.ToPixel(EndPos))
                End Select
            End Using
        End Sub

        ''' <summary>1 on the start handle, 2 on the end handle, 0 on the outline, -1 elsewhere.</summary>
        Friend Function HitPart(x As Integer, y As Integer) As Integer
            If StartHandle.Contains(x, y) Then Return 1
            If EndHandle.Contains(x, y) Then Return 2
            Dim r As GDI.Rectangle = Box()
            Select Case Style
                Case DrawLineStyle.Rectangle
                    Dim outer As GDI.Rectangle = r, inner As GDI.Rectangle = r
                    outer.Inflate(3, 3) : inner.Inflate(-3, -3)
                    If outer.Contains(x, y) AndAlso Not inner.Contains(x, y) Then Return 0
                Case DrawLineStyle.Ellipse
                    If r.Width > 0 AndAlso r.Height > 0 Then
                        Dim dx As Double = (x - r.X - r.Width / 2) / (r.Width / 2), dy As Double = (y - r.Y - r.Height / 2) / (r.Height / 2)
                        If Math.Abs(Math.Sqrt(dx * dx + dy * dy) - 1) * Math.Min(r.Width, r.Height) / 2 <= 3 Then Return 0
                    End If
                Case Else
                    Dim a As GDI.Point = Parent.ToPixel(StartPos), b As GDI.Point = Parent.ToPixel(EndPos)
                    If CustomPoint.NearSegment(x, y, a.X, a.Y, b.X, b.Y) Then Return 0
            End Select
            Return -1
        End Function
    End Class

    ''' <summary>Lines, boxes and ellipses drawn over the chart by the program or the mouse.</summary>
    Public Class DrawLine
        Inherits Tool

        Private drawing, dragging As DrawLineItem
        Private dragPart As Integer
        Private last As GDI.Point

        Public ReadOnly Property Lines As DrawLineItemCollection
        Public Property Pen As New ChartPen()
        Public Property Style As DrawLineStyle = DrawLineStyle.Line
        ''' <summary>A left-button drag on the chart adds an item (then NewLine).</summary>
        Public Property EnableDraw As Boolean = True
        ''' <summary>A press on an item selects it (Selecting, then Select) and drags it or one of its ends.</summary>
        Public Property EnableSelect As Boolean = True
        Public Property Selected As DrawLineItem

        Public Event NewLine(sender As DrawLine)
        Public Event [Select](sender As DrawLine)
        Public Event Selecting(sender As DrawLine, item As DrawLineItem, ByRef allow As Boolean)

        Public Sub New()
            Lines = New DrawLineItemCollection(Me)
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
            Lines = New DrawLineItemCollection(Me)
        End Sub

        Friend ReadOnly Property IsDrawing As Boolean
            Get
                Return drawing IsNot Nothing
            End Get
        End Property

        Public Sub DeleteSelected()
            If Selected IsNot Nothing Then Lines.Remove(Selected)
            Selected = Nothing
        End Sub

        ''' <summary>Draws the items, clipped to the plot area.</summary>
        Friend Overrides Sub Paint(g As GDI.Graphics)
            Dim state As GDI.Drawing2D.GraphicsState = g.Save()
            Dim r As GDI.Rectangle = Chart.ChartRect
            r.Inflate(2, 2)
            g.SetClip(r, CombineMode.Intersect)
            For Each item As DrawLineItem In Lines
                item.Paint(g)
            Next
            g.Restore(state)
        End Sub

        Friend Overrides Function MouseDown(e As MouseEventArgs) As Boolean
            If e.Button <> MouseButtons.Left Then Return False
            If EnableSelect Then
                For i As Integer = Lines.Count - 1 To 0 Step -1
                    Dim item As DrawLineItem = Lines(i)
                    Dim part As Integer = item.HitPart(e.X, e.Y)
                    If part < 0 Then Continue For
                    Dim allow As Boolean = True
                    RaiseEvent Selecting(Me, item, allow)
                    If Not allow Then Continue For
                    Selected = item
                    RaiseEvent [Select](Me)
                    dragging = item : dragPart = part : last = e.Location
                    Invalidate()
                    Return True
                Next
                If Selected IsNot Nothing Then
                    Selected = Nothing
                    Invalidate()
                End If
            End If
            If Not EnableDraw Then Return False
            drawing = New DrawLineItem(Me)
            drawing.StartPos = ToValue(e.X, e.Y)
            drawing.EndPos = ToValue(e.X, e.Y)
            Return True
        End Function

        Friend Overrides Sub MouseMove(e As MouseEventArgs)
            If drawing IsNot Nothing Then
                drawing.EndPos = ToValue(e.X, e.Y)
            ElseIf dragging IsNot Nothing Then
                Dim a As GDI.Point = ToPixel(dragging.StartPos), b As GDI.Point = ToPixel(dragging.EndPos)
                Dim dx As Integer = e.X - last.X, dy As Integer = e.Y - last.Y
                If dragPart <> 2 Then dragging.StartPos = ToValue(a.X + dx, a.Y + dy)
                If dragPart <> 1 Then dragging.EndPos = ToValue(b.X + dx, b.Y + dy)
                last = e.Location
            Else
                Return
            End If
            Invalidate()
        End Sub

        ''' <summary>Ends a drag: a new item of no length is dropped, any other raises NewLine.</summary>
        Friend Overrides Sub MouseUp(e As MouseEventArgs)
            dragging = Nothing
            If drawing Is Nothing Then Return
            Dim item As DrawLineItem = drawing
            drawing = Nothing
            If ToPixel(item.StartPos) = ToPixel(item.EndPos) Then
                Lines.Remove(item)
            Else
                RaiseEvent NewLine(Me)
            End If
            Invalidate()
        End Sub
    End Class

    ' ---- text boxes -------------------------------------------------------------------------------

    Public Class AnnotationCallout
        Public Property Visible As Boolean
        Public Property Arrow As New ChartPen()
        Public Property ArrowHead As ArrowHeadStyles = ArrowHeadStyles.None
        ''' <summary>The pixel the arrow points at.</summary>
        Public Property XPosition As Integer
        Public Property YPosition As Integer
        Public Property ZPosition As Integer
    End Class

    ''' <summary>A text box on the chart, sized from its text, with an optional arrow (Callout).</summary>
    Public Class Annotation
        Inherits Tool

        Private textOf As String = ""
        Private leftV, topV As Double
        Private widthV, heightV As Integer
        Private drag As Integer
        Private dragOffset As GDI.Point
        Private editor As TextBox

        Public Property Shape As New TextShape()
        Public Property PositionUnits As PositionUnits = PositionUnits.Pixels
        Public Property AutoSize As Boolean = True
        Public Property AllowDrag As Boolean = True
        Public Property AllowResize As Boolean
        Public Property AllowEdit As Boolean = True
        Public Property TextAlign As GDI.StringAlignment = GDI.StringAlignment.Near
        Public Property ClipText As Boolean
        Public ReadOnly Property Callout As New AnnotationCallout()

        ''' <summary>A press on the box (any button).</summary>
        Public Event Click As MouseEventHandler
        ''' <summary>A key pressed while the text is edited on the chart.</summary>
        Public Event KeyDown As KeyEventHandler

        Public Sub New()
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Public Property Text As String
            Get
                Return textOf
            End Get
            Set(value As String)
                textOf = If(value, "")
                Invalidate()
            End Set
        End Property

        Private Function ChartSize(horizontal As Boolean) As Integer
            If Chart Is Nothing Then Return 100
            Return If(horizontal, Chart.Width, Chart.Height)
        End Function

        Private Function ToPixels(v As Double, horizontal As Boolean) As Integer
            Return If(PositionUnits = PositionUnits.Pixels, CInt(v), CInt(v * ChartSize(horizontal) / 100))
        End Function

        Private Function FromPixels(px As Integer, horizontal As Boolean) As Double
            Return If(PositionUnits = PositionUnits.Pixels, px, px * 100.0 / ChartSize(horizontal))
        End Function

        ''' <summary>In PositionUnits; setting it places the box there (Shape.CustomPosition).</summary>
        Public Property Left As Integer
            Get
                Return If(Shape.CustomPosition, CInt(leftV), CInt(FromPixels(10, True)))
            End Get
            Set(value As Integer)
                If Not Shape.CustomPosition Then topV = FromPixels(10, False)
                leftV = value
                Shape.CustomPosition = True
                Invalidate()
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return If(Shape.CustomPosition, CInt(topV), CInt(FromPixels(10, False)))
            End Get
            Set(value As Integer)
                If Not Shape.CustomPosition Then leftV = FromPixels(10, True)
                topV = value
                Shape.CustomPosition = True
                Invalidate()
            End Set
        End Property

        Private Function Measured() As GDI.Size
            Dim s As GDI.Size = Global.Steema.TeeChart.Chart.TextSize(If(textOf = "", " ", textOf), Shape.Font)
            Return New GDI.Size(s.Width + 8, s.Height + 4)
        End Function

        ''' <summary>Pixels; measured from the text while AutoSize is on.</summary>
        Public Property Width As Integer
            Get
                Return If(AutoSize, Measured().Width, widthV)
            End Get
            Set(value As Integer)
                widthV = value
                Invalidate()
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return If(AutoSize, Measured().Height, heightV)
            End Get
            Set(value As Integer)
                heightV = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The box in pixels.</summary>
        Public ReadOnly Property Bounds As GDI.Rectangle
            Get
                Return New GDI.Rectangle(ToPixels(Left, True), ToPixels(Top, False), Width, Height)
            End Get
        End Property

        ''' <summary>Draws the arrow, the box and the text; a box with no text is not drawn.</summary>
        Friend Overrides Sub Paint(g As GDI.Graphics)
            If textOf = "" AndAlso editor Is Nothing Then Return
            Dim r As GDI.Rectangle = Bounds
            If Callout.Visible AndAlso Callout.Arrow.Visible Then PaintCallout(g, r)
            If Not Shape.Visible Then Return
            If Not Shape.Transparent Then
                Using b As New GDI.SolidBrush(ChartPen.Fade(Shape.Color, Shape.Transparency))
                    g.FillRectangle(b, r)
                End Using
                If Shape.Pen.Visible Then
                    Using p As GDI.Pen = Shape.Pen.DrawingPen
                        g.DrawRectangle(p, r)
                    End Using
                End If
            End If
            If editor IsNot Nothing Then Return
            Dim state As GDI.Drawing2D.GraphicsState = g.Save()
            If ClipText Then g.SetClip(r, CombineMode.Intersect)
            Using f As New GDI.StringFormat() With {.Alignment = TextAlign}, b As New GDI.SolidBrush(Shape.Font.Color)
                g.DrawString(textOf, Shape.Font.DrawingFont, b, New GDI.RectangleF(r.X + 4, r.Y + 2, Math.Max(1, r.Width - 8), Math.Max(1, r.Height - 4)), f)
            End Using
            g.Restore(state)
        End Sub

        Private Sub PaintCallout(g As GDI.Graphics, r As GDI.Rectangle)
            Dim tx As Integer = Callout.XPosition, ty As Integer = Callout.YPosition
            Dim fx As Integer = Math.Max(r.Left, Math.Min(r.Right, tx)), fy As Integer = Math.Max(r.Top, Math.Min(r.Bottom, ty))
            Using p As GDI.Pen = Callout.Arrow.DrawingPen
                g.DrawLine(p, fx, fy, tx, ty)
                If Callout.ArrowHead <> ArrowHeadStyles.None AndAlso (fx <> tx OrElse fy <> ty) Then
                    Dim a As Double = Math.Atan2(fy - ty, fx - tx)
                    For Each d As Double In {-0.4, 0.4}
                        g.DrawLine(p, tx, ty, CInt(tx + 8 * Math.Cos(a + d)), CInt(ty + 8 * Math.Sin(a + d)))
                    Next
                End If
            End Using
        End Sub

        Friend Overrides Function MouseDown(e As MouseEventArgs) As Boolean
            Dim r As GDI.Rectangle = Bounds
            If textOf = "" OrElse Not Shape.Visible OrElse Not r.Contains(e.Location) Then Return False
            RaiseEvent Click(Me, e)
            drag = 0
            If e.Button = MouseButtons.Left Then
                If AllowResize AndAlso r.Right - e.X <= 5 AndAlso r.Bottom - e.Y <= 5 Then
                    drag = 2
                ElseIf AllowDrag Then
                    drag = 1
                    dragOffset = New GDI.Point(e.X - r.X, e.Y - r.Y)
                End If
            End If
            Return True
        End Function

        Friend Overrides Sub MouseMove(e As MouseEventArgs)
            If drag = 1 Then
                Left = CInt(FromPixels(e.X - dragOffset.X, True))
                Top = CInt(FromPixels(e.Y - dragOffset.Y, False))
            ElseIf drag = 2 Then
                Dim r As GDI.Rectangle = Bounds
                AutoSize = False
                widthV = Math.Max(10, e.X - r.X) : heightV = Math.Max(8, e.Y - r.Y)
                Invalidate()
            End If
        End Sub

        Friend Overrides Sub MouseUp(e As MouseEventArgs)
            drag = 0
        End Sub

        ''' <summary>A double click on the box opens an editor over it when AllowEdit is on.</summary>
        Friend Overrides Function DoubleClick(e As MouseEventArgs) As Boolean
            If textOf = "" OrElse Not AllowEdit OrElse Not Shape.Visible OrElse Not Bounds.Contains(e.Location) Then Return False
            If Chart Is Nothing OrElse Chart.Host IsNot Nothing OrElse editor IsNot Nothing Then Return True
            Dim r As GDI.Rectangle = Bounds
            editor = New TextBox() With {.Multiline = True, .AcceptsReturn = True, .Text = textOf.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf),
                                         .Font = Shape.Font.DrawingFont, .Bounds = New GDI.Rectangle(r.X, r.Y, Math.Max(r.Width + 40, 80), r.Height + 6)}
            AddHandler editor.KeyDown, AddressOf EditorKeyDown
            AddHandler editor.Leave, Sub() EndEdit()
            Chart.Parent.Controls.Add(editor)
            editor.Focus()
            editor.SelectAll()
            Invalidate()
            Return True
        End Function

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If e.KeyCode = Keys.Escape Then
                editor.Text = textOf
                e.SuppressKeyPress = True
                EndEdit()
            ElseIf e.KeyCode = Keys.Enter AndAlso Not e.Shift Then
                e.SuppressKeyPress = True
                EndEdit()
            End If
        End Sub

        ''' <summary>Closes the on-chart editor, keeping the text typed there.</summary>
        Public Sub EndEdit()
            If editor Is Nothing Then Return
            Dim ed As TextBox = editor
            editor = Nothing
            textOf = ed.Text
            If ed.Parent IsNot Nothing Then
                ed.Parent.Focus()
                ed.Parent.Controls.Remove(ed)
            End If
            ed.Dispose()
            Invalidate()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then EndEdit()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A text box (the plots' labels): the same as Annotation here.</summary>
    Public Class RectangleTool
        Inherits Annotation

        Public Sub New()
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    ' ---- sub-charts ---------------------------------------------------------------------------------

    Public Class SubChartCollection
        Inherits System.Collections.ObjectModel.Collection(Of TChart)

        Private ReadOnly owner As SubChartTool

        Friend Sub New(tool As SubChartTool)
            owner = tool
        End Sub

        ''' <summary>A new chart drawn inside the tool's chart at its Left/Top/Width/Height (pixels of that chart).</summary>
        Public Function AddChart(name As String) As TChart
            Dim c As New TChart() With {.Name = name}
            c.Chart.Host = owner.Chart
            Add(c)
            owner.Invalidate()
            Return c
        End Function

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.Invalidate()
        End Sub
    End Class

    Public Class SubChartTool
        Inherits Tool

        Public ReadOnly Property Charts As SubChartCollection

        Public Sub New()
            Charts = New SubChartCollection(Me)
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
            Charts = New SubChartCollection(Me)
        End Sub

        Friend Overrides Sub Paint(g As GDI.Graphics)
            For Each c As TChart In Charts
                If Not c.Visible Then Continue For
                c.Chart.Host = Chart
                Dim state As GDI.Drawing2D.GraphicsState = g.Save()
                g.TranslateTransform(c.Left, c.Top)
                g.SetClip(New GDI.Rectangle(0, 0, c.Width, c.Height), CombineMode.Intersect)
                c.PaintChart(g)
                g.Restore(state)
            Next
        End Sub
    End Class

    ' ---- the other tools --------------------------------------------------------------------------

    ''' <summary>A picture drawn behind the plot area.</summary>
    Public Class ChartImage
        Inherits Tool

        Public Property Image As GDI.Image
        Public Property ImageMode As Global.Steema.TeeChart.Drawing.ImageMode = Global.Steema.TeeChart.Drawing.ImageMode.Stretch

        Public Sub New()
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub

        Friend Overrides Sub Paint(g As GDI.Graphics)
            If Image Is Nothing OrElse Chart Is Nothing Then Return
            Dim r As GDI.Rectangle = Chart.ChartRect
            Select Case ImageMode
                Case Global.Steema.TeeChart.Drawing.ImageMode.Stretch
                    g.DrawImage(Image, r)
                ' Every mode other than Stretch draws the picture once, at its own size, from the
                ' plot area's top-left corner. In TeeChart, Tile repeats the picture over the plot
                ' and Center centres it.
                Case Else
                    g.DrawImage(Image, r.X, r.Y, Image.Width, Image.Height)
            End Select
        End Sub
    End Class

    ''' <summary>3D rotation by mouse: kept as a setting, the chart is drawn flat.</summary>
    Public Class Rotate
        Inherits Tool
        ''' <summary>
        ''' Rotate adds no mouse handling, so the base MouseDown returns False and the tool never
        ''' takes a press here. In TeeChart, dragging with an active Rotate tool turns a 3D chart.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    ''' <summary>While active, a left-button drag beside an axis scrolls that axis.</summary>
    Public Class AxisScroll
        Inherits Tool
        Public Sub New()
        End Sub
        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    ''' <summary>While active, the mouse wheel over the legend scrolls its lines.</summary>
    Public Class LegendScrollBar
        Inherits Tool
        Public Property DrawStyle As ScrollBarDrawStyle = ScrollBarDrawStyle.WhenNeeded
        Public Sub New()
        End Sub
        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

    Public Class PageNumber
        Inherits Tool
        Public Sub New()
        End Sub
        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

End Namespace

' Stand-in for Steema TeeChart (Steema.TeeChart), the outside chart engine the log plot (Section1)
' and the map (XYGraph1) are built on; it is not to be had here, and it is not rebuilt.
' Written from the program's calls only. TChart is a plain Control holding one Chart: the series
' collection, four axes with one value<->pixel mapping, the tools list and the appearance parts
' (settable properties with plain defaults). Painting is plain: panel, grid, series, axes with
' labels and titles, tools, legend, header, then AfterDraw with a Graphics3D over the paint's
' Graphics. Draw() lays the chart out at once, so the mapping is up to date when it returns.
' The series are in TeeChart.Styles.vb, the tools in TeeChart.Tools.vb, the painter and pens in
' TeeChart.Drawing.vb and the two plain editors in TeeChart.Editors.vb.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports GDI = System.Drawing
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Namespace Steema.TeeChart

    ''' <summary>
    ''' A WinForms chart control: TChart owns one Chart, passes it the control's paints and mouse
    ''' input, and raises AfterDraw, ClickSeries and GetLegendText for it through Friend methods.
    ''' While a paint is running, the painting flag makes Draw only lay the chart out. A chart
    ''' hosted in another chart is repainted through that host. Series and tools belong to one chart
    ''' at a time: their collections set the owner and ask for a repaint.
    ''' </summary>
    Public Enum PositionUnits
        Percent = 0
        Pixels = 1
    End Enum

    ''' <summary>
    ''' Only None and Both exist here; TeeChart's ScrollModes also has Horizontal and Vertical.
    ''' </summary>
    Public Enum ScrollModes
        None = 0
        Both = 1
    End Enum

    ''' <summary>
    ''' Only Both exists here; TeeChart's ZoomDirections also offers Horizontal and Vertical.
    ''' </summary>
    Public Enum ZoomDirections
        Both = 0
    End Enum

    Public Enum AxisLabelStyle
        Auto = 0
    End Enum

    ''' <summary>
    ''' Only Right exists here; TeeChart's legend can also be aligned left, top or bottom.
    ''' </summary>
    Public Enum LegendAlignments
        Right = 0
    End Enum

    Public NotInheritable Class Utils
        Private Sub New()
        End Sub
        Public Shared Function FromLTRB(left As Integer, top As Integer, right As Integer, bottom As Integer) As GDI.Rectangle
            Return GDI.Rectangle.FromLTRB(left, top, right, bottom)
        End Function
    End Class

    ''' <summary>The part of the chart under the mouse (passed around only).</summary>
    Public Class ChartClickedPart
    End Class

    Public Class GetLegendTextEventArgs
        Inherits EventArgs
        Public ReadOnly Property Index As Integer
        Public Property Text As String
        Public Sub New(index As Integer, text As String)
            Me.Index = index : Me.Text = text
        End Sub
    End Class

    Public Delegate Sub PaintChartEventHandler(sender As Object, g As Graphics3D)
    Public Delegate Sub SeriesEventHandler(sender As Object, s As Series, valueIndex As Integer, e As MouseEventArgs)
    Public Delegate Sub GetLegendTextEventHandler(sender As Object, e As GetLegendTextEventArgs)

    ''' <summary>The chart control.</summary>
    Public Class TChart
        Inherits Control

        Private ReadOnly chartOf As Chart
        Private painting As Boolean

        Public Event AfterDraw As PaintChartEventHandler
        Public Event ClickSeries As SeriesEventHandler
        Public Event GetLegendText As GetLegendTextEventHandler

        Public Sub New()
            chartOf = New Chart(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = GDI.Color.White
            Size = New GDI.Size(400, 250)
        End Sub

        Public ReadOnly Property Chart As Chart
            Get
                Return chartOf
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Series
            Get
                Return chartOf.Series(index)
            End Get
        End Property

        Public ReadOnly Property Series As SeriesCollection
            Get
                Return chartOf.Series
            End Get
        End Property
        Public ReadOnly Property Axes As Axes
            Get
                Return chartOf.Axes
            End Get
        End Property
        Public ReadOnly Property Walls As ChartWalls
            Get
                Return chartOf.Walls
            End Get
        End Property
        Public ReadOnly Property Panel As ChartPanel
            Get
                Return chartOf.Panel
            End Get
        End Property
        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return chartOf.Tools
            End Get
        End Property
        Public ReadOnly Property Zoom As ChartZoom
            Get
                Return chartOf.Zoom
            End Get
        End Property
        Public ReadOnly Property Panning As ChartPanning
            Get
                Return chartOf.Panning
            End Get
        End Property

        ''' <summary>Lays the chart out at once (autoscale, plot area, axis mapping) and repaints it.</summary>
        Public Sub Draw()
            chartOf.DoLayout()
            If painting Then Return
            If chartOf.Host IsNot Nothing Then
                chartOf.Host.Parent.Draw()
            ElseIf IsHandleCreated AndAlso Visible Then
                Refresh()
            Else
                ' Not on screen: the chart is still drawn, so AfterDraw runs as it would.
                Using bmp As New GDI.Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                    Using g As GDI.Graphics = GDI.Graphics.FromImage(bmp)
                        PaintChart(g)
                    End Using
                End Using
            End If
        End Sub

        ''' <summary>Lays the chart out at once and repaints it now.</summary>
        Public Overrides Sub Refresh()
            chartOf.DoLayout()
            MyBase.Refresh()
        End Sub

        ''' <summary>Opens a plain editor: a property grid on the chart.</summary>
        Public Sub ShowEditor()
            Using f As New Editors.ChartEditor(chartOf)
                f.ShowDialog(FindForm())
            End Using
        End Sub

        ''' <summary>The chart drawn on a new bitmap of the control's size.</summary>
        Friend Function Bitmap() As GDI.Bitmap
            Dim bmp As New GDI.Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g As GDI.Graphics = GDI.Graphics.FromImage(bmp)
                g.Clear(GDI.Color.White)
                PaintChart(g)
            End Using
            Return bmp
        End Function

        Friend Sub PaintChart(g As GDI.Graphics)
            Dim was As Boolean = painting
            painting = True
            Try
                chartOf.Paint(g)
            Finally
                painting = was
            End Try
        End Sub

        Friend Sub RaiseAfterDraw(g As Graphics3D)
            RaiseEvent AfterDraw(Me, g)
        End Sub

        Friend Sub RaiseClickSeries(s As Series, index As Integer, e As MouseEventArgs)
            RaiseEvent ClickSeries(Me, s, index, e)
        End Sub

        Friend Function LegendText(index As Integer, text As String) As String
            Dim e As New GetLegendTextEventArgs(index, text)
            RaiseEvent GetLegendText(Me, e)
            Return e.Text
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            PaintChart(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If CanFocus Then Focus()
            MyBase.OnMouseDown(e)
            chartOf.Mouse.PressDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            chartOf.Mouse.Moved(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            chartOf.Mouse.Released(e)
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            chartOf.Mouse.Wheel(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            chartOf.Mouse.DoubleClicked(e)
            MyBase.OnMouseDoubleClick(e)
        End Sub
    End Class

    ''' <summary>The chart itself: series, axes, tools and parts, with layout and painting.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class Chart
        Friend ReadOnly Parent As TChart
        ''' <summary>The chart a sub-chart is drawn in (SubChartTool), or Nothing.</summary>
        Friend Host As Chart
        Friend ChartRect As GDI.Rectangle
        Friend LaidOut As Boolean
        Friend ReadOnly Mouse As ChartMouse
        Private ReadOnly LegendFont As New ChartFont()

        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Axes As Axes
        Public ReadOnly Property Tools As ToolsCollection
        Public ReadOnly Property Panel As New ChartPanel()
        Public ReadOnly Property Walls As New ChartWalls()
        Public ReadOnly Property Aspect As New ChartAspect()
        Public ReadOnly Property Legend As New ChartLegend()
        Public ReadOnly Property Header As New ChartTitle() With {.Visible = True}
        Public ReadOnly Property Zoom As ChartZoom
        Public ReadOnly Property Panning As New ChartPanning()
        <Browsable(False)> Public ReadOnly Property ToolTip As ChartToolTip
        <Browsable(False)> Public ReadOnly Property Graphics3D As Graphics3D

        Friend Sub New(parent As TChart)
            Me.Parent = parent
            Series = New SeriesCollection(Me)
            Axes = New Axes(Me)
            Tools = New ToolsCollection(Me)
            Zoom = New ChartZoom(Me)
            ToolTip = New ChartToolTip(Me)
            Graphics3D = New Graphics3D(Me)
            Mouse = New ChartMouse(Me)
            Header.Font.Size = 10
            Legend.Owner = Me
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Series
            Get
                Return Series(index)
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return Parent.Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Parent.Height
            End Get
        End Property

        ''' <summary>Asks for a repaint of the control the chart is shown in.</summary>
        Public Sub Invalidate()
            If Host IsNot Nothing Then
                Host.Invalidate()
            ElseIf Parent.IsHandleCreated Then
                Parent.Invalidate()
            End If
        End Sub

        Friend Sub EnsureLayout()
            If Not LaidOut Then DoLayout()
        End Sub

        ' ---- layout ---------------------------------------------------------------------------

        ''' <summary>
        ''' Autoscales the axes, works out the plot area (panel margins, header, legend and the room
        ''' the visible axes need) and gives every axis its pixel span.
        ''' </summary>
        Friend Sub DoLayout()
            For Each a As Axis In New Axis() {Axes.Left, Axes.Bottom, Axes.Right, Axes.Top}
                a.AdjustRange()
            Next
            Dim w As Integer = Width, h As Integer = Height
            Dim l As Double = w * Panel.MarginLeft / 100, r As Double = w - w * Panel.MarginRight / 100
            Dim t As Double = h * Panel.MarginTop / 100, b As Double = h - h * Panel.MarginBottom / 100
            If Header.Visible AndAlso Not String.IsNullOrEmpty(Header.Text) Then
                t += TextSize(Header.Text, Header.Font).Height + 4
            End If
            If Legend.Visible AndAlso Legend.ResizeChart AndAlso Not Legend.CustomPosition Then r -= LegendSize().Width + 8
            l += Axes.Left.Space() : r -= Axes.Right.Space()
            t += Axes.Top.Space() : b -= Axes.Bottom.Space()
            ChartRect = GDI.Rectangle.FromLTRB(CInt(l), CInt(t), Math.Max(CInt(l) + 1, CInt(r)), Math.Max(CInt(t) + 1, CInt(b)))
            For Each a As Axis In Axes.All
                a.SetPixels(ChartRect)
            Next
            LaidOut = True
            For Each tool As Tool In Tools
                Dim sub1 As SubChartTool = TryCast(tool, SubChartTool)
                If sub1 IsNot Nothing Then
                    For Each c As TChart In sub1.Charts
                        c.Chart.DoLayout()
                    Next
                End If
            Next
        End Sub

        Friend Shared Function TextSize(text As String, f As ChartFont) As GDI.Size
            If String.IsNullOrEmpty(text) Then Return New GDI.Size(0, f.DrawingFont.Height)
            Dim s As GDI.SizeF = Graphics3D.Measurer.MeasureString(text, f.DrawingFont)
            Return New GDI.Size(CInt(Math.Ceiling(s.Width)), CInt(Math.Ceiling(s.Height)))
        End Function

        ' ---- legend ---------------------------------------------------------------------------

        ''' <summary>Legend lines: the points of the only active series, or else one per series.</summary>
        Private Function LegendItems() As List(Of KeyValuePair(Of String, GDI.Color))
            Dim items As New List(Of KeyValuePair(Of String, GDI.Color))
            Dim active As List(Of Series) = Series.Where(Function(s) s.Active).ToList()
            If active.Count = 1 Then
                Dim s As Series = active(0)
                For i As Integer = 0 To s.Count - 1
                    Dim text As String = s.Labels(i)
                    If String.IsNullOrEmpty(text) Then text = s.YValues(i).ToString("0.###")
                    items.Add(New KeyValuePair(Of String, GDI.Color)(Parent.LegendText(i, text), s.PointColor(i)))
                Next
            Else
                For i As Integer = 0 To active.Count - 1
                    items.Add(New KeyValuePair(Of String, GDI.Color)(Parent.LegendText(i, active(i).Title), active(i).Color))
                Next
            End If
            Return items
        End Function

        Private Function LegendSize() As GDI.Size
            If Not Legend.AutoSize Then Return New GDI.Size(Legend.Width, Legend.Height)
            Dim w As Integer = 0, h As Integer = 4
            If Legend.Title.Visible AndAlso Legend.Title.Text <> "" Then
                Dim ts As GDI.Size = TextSize(Legend.Title.Text, Legend.Title.Font)
                w = ts.Width : h += ts.Height + 2
            End If
            For Each it As KeyValuePair(Of String, GDI.Color) In LegendItems()
                Dim s As GDI.Size = TextSize(it.Key, LegendFont)
                w = Math.Max(w, s.Width + 18) : h += s.Height
            Next
            Return New GDI.Size(w + 8, h + 4)
        End Function

        ''' <summary>A framed box at the right: the title, then a colour square and a text for each line.</summary>
        Private Sub PaintLegend(g As GDI.Graphics)
            Dim s As GDI.Size = LegendSize()
            Dim x As Integer = Width - s.Width - 4, y As Integer = ChartRect.Top + Legend.TopLeftPos
            Dim legendRect As New GDI.Rectangle(x, y, s.Width, s.Height)
            If Not Legend.Transparent Then
                Using b As New GDI.SolidBrush(ChartPen.Fade(GDI.Color.White, Legend.Transparency))
                    g.FillRectangle(b, legendRect)
                End Using
                g.DrawRectangle(GDI.Pens.Black, legendRect)
            End If
            Dim state As GDI.Drawing2D.GraphicsState = g.Save()
            g.SetClip(legendRect)
            Dim ty As Integer = y + 3
            If Legend.Title.Visible AndAlso Legend.Title.Text <> "" Then
                DrawText(g, Legend.Title.Text, Legend.Title.Font, x + 4, ty)
                ty += TextSize(Legend.Title.Text, Legend.Title.Font).Height + 2
            End If
            Dim lineH As Integer = LegendFont.DrawingFont.Height
            Dim items As List(Of KeyValuePair(Of String, GDI.Color)) = LegendItems()
            For i As Integer = Math.Max(0, Legend.FirstValue) To items.Count - 1
                If ty > legendRect.Bottom Then Exit For
                Using b As New GDI.SolidBrush(items(i).Value)
                    g.FillRectangle(b, x + 4, ty + lineH \ 2 - 4, 9, 9)
                End Using
                g.DrawRectangle(GDI.Pens.Black, x + 4, ty + lineH \ 2 - 4, 9, 9)
                DrawText(g, items(i).Key, LegendFont, x + 17, ty)
                ty += lineH
            Next
            g.Restore(state)
        End Sub

        Friend Shared Sub DrawText(g As GDI.Graphics, text As String, f As ChartFont, x As Integer, y As Integer)
            Using b As New GDI.SolidBrush(f.Color)
                g.DrawString(text, f.DrawingFont, b, x, y)
            End Using
        End Sub

        ' ---- painting -------------------------------------------------------------------------

        ''' <summary>Draws the whole chart on g (the control's paint, a bitmap or a host chart).</summary>
        Friend Sub Paint(g As GDI.Graphics)
            DoLayout()
            Dim whole As New GDI.Rectangle(0, 0, Width, Height)
            If Panel.Visible AndAlso Not Panel.Transparent AndAlso Panel.Color.A > 0 Then
                If Panel.Gradient.Visible Then
                    Using b As New LinearGradientBrush(New GDI.Rectangle(0, 0, Math.Max(1, Width), Math.Max(1, Height)),
                                                       GDI.Color.White, Panel.Color, LinearGradientMode.Vertical)
                        g.FillRectangle(b, whole)
                    End Using
                Else
                    Using b As New GDI.SolidBrush(Panel.Color)
                        g.FillRectangle(b, whole)
                    End Using
                End If
            End If
            For Each img As ChartImage In Tools.OfType(Of ChartImage)()
                If img.Active Then img.Paint(g)
            Next
            For Each a As Axis In Axes.All
                a.PaintGrid(g)
            Next
            Dim state As GDI.Drawing2D.GraphicsState = g.Save()
            Dim clip As GDI.Rectangle = ChartRect
            clip.Inflate(6, 6)
            g.SetClip(clip, CombineMode.Intersect)
            g.SmoothingMode = SmoothingMode.AntiAlias
            For Each s As Series In Series
                If s.Active Then s.Paint(g)
            Next
            g.Restore(state)
            For Each a As Axis In Axes.All
                a.Paint(g)
            Next
            For Each tool As Tool In Tools
                If tool.Active AndAlso Not TypeOf tool Is ChartImage Then tool.Paint(g)
            Next
            If Legend.Visible Then PaintLegend(g)
            If Header.Visible AndAlso Not String.IsNullOrEmpty(Header.Text) Then
                Dim ts As GDI.Size = TextSize(Header.Text, Header.Font)
                DrawText(g, Header.Text, Header.Font, (Width - ts.Width) \ 2, CInt(Height * Panel.MarginTop / 100) + 2)
            End If
            If Panel.Visible AndAlso Panel.Pen.Visible AndAlso Panel.Pen.Width > 0 Then
                Using p As GDI.Pen = Panel.Pen.DrawingPen
                    Dim hw As Integer = CInt(p.Width) \ 2
                    g.DrawRectangle(p, hw, hw, Math.Max(0, Width - 1 - 2 * hw), Math.Max(0, Height - 1 - 2 * hw))
                End Using
            End If
            Mouse.PaintBand(g)
            ' AfterDraw gets the painter with a plain font.
            Graphics3D.Font = New ChartFont()
            Graphics3D.Attach(g)
            Try
                g.SmoothingMode = SmoothingMode.None
                Parent.RaiseAfterDraw(Graphics3D)
                For Each dl As DrawLine In Tools.OfType(Of DrawLine)()
                    If dl.Active AndAlso dl.Selected IsNot Nothing AndAlso dl.Lines.Contains(dl.Selected) Then dl.Selected.DrawHandles()
                Next
            Finally
                Graphics3D.Attach(Nothing)
            End Try
        End Sub
    End Class

    ' ---- collections ------------------------------------------------------------------------------

    Public Class SeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of Series)

        Private ReadOnly owner As Chart

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Public Overloads Function Add(s As Series) As Series
            MyBase.Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            If item.ChartOf IsNot Nothing AndAlso item.ChartOf IsNot owner Then item.ChartOf.Series.Remove(item)
            If Contains(item) Then Return
            item.ChartOf = owner
            If item.Title = "" Then item.Title = item.GetType().Name & (Count + 1)
            If item.Color.IsEmpty Then item.Color = Series.Palette(Count Mod Series.Palette.Length)
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).ChartOf = Nothing
            MyBase.RemoveItem(index)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each s As Series In Me
                s.ChartOf = Nothing
            Next
            MyBase.ClearItems()
            owner.Invalidate()
        End Sub
    End Class

    ''' <summary>The chart's tools in the order they were added.</summary>
    Public Class ToolsCollection
        Inherits System.Collections.ObjectModel.Collection(Of Tool)

        Private ReadOnly owner As Chart

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Public Overloads Function Add(t As Tool) As Tool
            MyBase.Add(t)
            Return t
        End Function

        ''' <summary>A tool joins one chart at a time: adding it here takes it from the other one.</summary>
        Protected Overrides Sub InsertItem(index As Integer, item As Tool)
            If Contains(item) Then Return
            If item.Chart IsNot Nothing AndAlso item.Chart IsNot owner Then item.Chart.Tools.Remove(item)
            item.SetChart(owner)
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).SetChart(Nothing)
            MyBase.RemoveItem(index)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each t As Tool In Me
                t.SetChart(Nothing)
            Next
            MyBase.ClearItems()
            owner.Invalidate()
        End Sub
    End Class

    ' ---- appearance parts (plain settable properties) --------------------------------------------

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartPanel
        Public Property Visible As Boolean = True
        Public Property Color As GDI.Color = GDI.Color.White
        Public Property Transparent As Boolean
        Public Property Pen As New ChartPen() With {.Visible = False}
        Public Property Gradient As New ChartGradient()
        Public Property Shadow As New ChartShadow()
        ''' <summary>Margins in percent of the chart's width or height.</summary>
        Public Property MarginLeft As Double = 3
        Public Property MarginRight As Double = 3
        Public Property MarginTop As Double = 4
        Public Property MarginBottom As Double = 4
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartTitle
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property Font As New ChartFont()
        Public Property TextAlign As GDI.StringAlignment = GDI.StringAlignment.Center
        Public Property AutoSize As Boolean = True
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartLegend
        Friend Owner As Chart
        ''' <summary>
        ''' Starts False, so a new chart's legend is hidden; in TeeChart a new chart shows its
        ''' legend.
        ''' </summary>
        Private shown As Boolean

        ''' <summary>Off until the program shows it (the plots switch it on from a menu); showing or
        ''' hiding it repaints the chart.</summary>
        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                shown = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Kept but never read: PaintLegend always puts the legend at the right, whereas TeeChart
        ''' places it by this setting.
        ''' </summary>
        Public Property Alignment As LegendAlignments = LegendAlignments.Right
        Public Property Transparent As Boolean
        Public Property Transparency As Integer
        Public Property Title As New ChartTitle() With {.Visible = False}
        ''' <summary>Off: Width and Height hold; on: the size is measured from the lines.</summary>
        Public Property AutoSize As Boolean = True
        ''' <summary>On: the plot area gives way to the legend; off: the legend lies over it.</summary>
        Public Property ResizeChart As Boolean = True
        Public Property CustomPosition As Boolean
        Public Property Width As Integer = 120
        Public Property Height As Integer = 150
        ''' <summary>Pixels between the top of the plot area and the legend.</summary>
        Public Property TopLeftPos As Integer
        ''' <summary>The first line shown (the legend scroll bar moves it).</summary>
        Friend FirstValue As Integer
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartWalls
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>3D settings: kept, the chart is drawn flat.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartAspect
        Public Property View3D As Boolean
        Public Property Orthogonal As Boolean = True
        Public Property Chart3DPercent As Integer = 15
    End Class

    Public Class ChartPanning
        Public Property Allow As ScrollModes = ScrollModes.Both
    End Class

    ''' <summary>Mouse zoom (drag right-down to zoom in, left-up to undo) and ZoomPercent.</summary>
    Public Class ChartZoom
        Private ReadOnly owner As Chart
        Public Property Allow As Boolean = True
        Public Property Direction As ZoomDirections = ZoomDirections.Both

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        ''' <summary>Zooms about the middle of the plot: 100 is the unzoomed view, 200 shows half of it.</summary>
        Public Sub ZoomPercent(percent As Integer)
            If percent <= 0 Then Return
            owner.Mouse.SaveUnzoomed()
            For Each a As Axis In owner.Axes.All
                a.ZoomAbout(100.0 / percent)
            Next
            owner.Parent.Draw()
        End Sub
    End Class

    ''' <summary>A plain tooltip over the chart.</summary>
    Public Class ChartToolTip
        Private ReadOnly owner As Chart
        Private tip As System.Windows.Forms.ToolTip
        Public Property ForeColor As GDI.Color = GDI.Color.Black
        Public Property Text As String = ""

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Public Sub Show()
            If tip Is Nothing Then tip = New System.Windows.Forms.ToolTip()
            Dim p As GDI.Point = owner.Parent.PointToClient(System.Windows.Forms.Control.MousePosition)
            tip.Show(Text, owner.Parent, p.X + 12, p.Y + 12, 3000)
        End Sub

        Public Sub Hide()
            If tip IsNot Nothing Then tip.Hide(owner.Parent)
        End Sub
    End Class

End Namespace

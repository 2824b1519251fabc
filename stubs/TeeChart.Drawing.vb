' Stand-in for Steema TeeChart's drawing namespace (Steema.TeeChart.Drawing), the outside chart
' engine the log plot (Section1) and the map (XYGraph1) are built on; it is not to be had here.
' Written from the program's calls only: value points, the pens, fonts and brushes the chart
' parts carry, the text-box shape, the base of the tools, and Graphics3D, a thin painter over
' System.Drawing.Graphics handed to AfterDraw (it really draws and measures).
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports GDI = System.Drawing

Namespace Steema.TeeChart.Drawing

    ''' <summary>How ChartImage lays its picture over the plot area.</summary>
    Public Enum ImageMode
        Normal = 0
        Stretch = 1
    End Enum

    ''' <summary>A point in axis values (DrawLine items keep their ends this way); a value, as the
    ''' code declares it without New and sets its X and Y.</summary>
    Public Structure PointDouble
        Public Property X As Double
        Public Property Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Structure

    ''' <summary>Base of the chart parts that are components (the tools).</summary>
    Public Class TeeBase
        Inherits Component

        Private chartOf As Chart

        ''' <summary>The chart this part belongs to.</summary>
        Public Overridable Property Chart As Chart
            Get
                Return chartOf
            End Get
            Set(value As Chart)
                chartOf = value
            End Set
        End Property

        ''' <summary>Repaints the chart the part belongs to.</summary>
        Public Sub Invalidate()
            If chartOf IsNot Nothing Then chartOf.Invalidate()
        End Sub
    End Class

    ''' <summary>A pen as the chart parts hold it; DrawingPen gives the System.Drawing pen.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartPen
        Public Property Visible As Boolean = True
        Public Property Color As GDI.Color = GDI.Color.Black
        Public Property Width As Integer = 1
        Public Property Style As DashStyle = DashStyle.Solid
        ''' <summary>Tick length in pixels, for the pens that draw ticks.</summary>
        Public Property Length As Integer = 4
        ''' <summary>0 (opaque) to 100 (invisible).</summary>
        Public Property Transparency As Integer

        Public Sub New()
        End Sub
        Public Sub New(color As GDI.Color)
            Me.Color = color
        End Sub
        Public Sub New(color As GDI.Color, visible As Boolean)
            Me.Color = color : Me.Visible = visible
        End Sub

        Public ReadOnly Property DrawingPen As GDI.Pen
            Get
                Dim p As New GDI.Pen(Fade(Color, Transparency), Math.Max(1, Width))
                p.DashStyle = If(Style = DashStyle.Custom, DashStyle.Solid, Style)
                Return p
            End Get
        End Property

        Friend Function Copy() As ChartPen
            Return DirectCast(MemberwiseClone(), ChartPen)
        End Function

        Friend Shared Function Fade(c As GDI.Color, transparency As Integer) As GDI.Color
            If transparency <= 0 Then Return c
            Return GDI.Color.FromArgb(CInt(c.A * (100 - Math.Min(100, transparency)) / 100), c)
        End Function
    End Class

    ''' <summary>A fill as the chart parts hold it.</summary>
    Public Class ChartBrush
        Public Property Visible As Boolean = True
        Public Property ForegroundColor As GDI.Color = GDI.Color.Empty
    End Class

    ''' <summary>A font as the chart parts hold it; DrawingFont gives the System.Drawing font.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartFont
        Public Property Name As String = "Arial"
        Public Property Size As Double = 8
        Public Property Color As GDI.Color = GDI.Color.Black
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Strikeout As Boolean
        Public Property Unit As GDI.GraphicsUnit = GDI.GraphicsUnit.Point

        Private cached As GDI.Font
        Private cachedKey As String

        Public Sub New()
        End Sub
        Public Sub New(name As String, size As Double)
            Me.Name = name : Me.Size = size
        End Sub

        Public ReadOnly Property Style As GDI.FontStyle
            Get
                Dim s As GDI.FontStyle = GDI.FontStyle.Regular
                If Bold Then s = s Or GDI.FontStyle.Bold
                If Italic Then s = s Or GDI.FontStyle.Italic
                If Underline Then s = s Or GDI.FontStyle.Underline
                If Strikeout Then s = s Or GDI.FontStyle.Strikeout
                Return s
            End Get
        End Property

        ''' <summary>The font itself, made again whenever a setting has changed.</summary>
        Public ReadOnly Property DrawingFont As GDI.Font
            Get
                Dim key As String = Name & "|" & Size & "|" & CInt(Style) & "|" & CInt(Unit)
                If cached Is Nothing OrElse key <> cachedKey Then
                    Dim sz As Single = CSng(If(Size > 0, Size, 8))
                    Try
                        cached = New GDI.Font(If(String.IsNullOrEmpty(Name), "Arial", Name), sz, Style, Unit)
                    Catch ex As ArgumentException
                        cached = New GDI.Font(GDI.FontFamily.GenericSansSerif, sz, Style, Unit)
                    End Try
                    cachedKey = key
                End If
                Return cached
            End Get
        End Property
    End Class

    Public Class ChartGradient
        Public Property Visible As Boolean
        Public Property Transparency As Integer
    End Class

    Public Class ChartShadow
        Public Property Visible As Boolean
    End Class

    ''' <summary>The box of a text tool: font, frame, fill and whether Left/Top place it.</summary>
    Public Class TextShape
        Public Property Font As New ChartFont()
        Public Property Pen As New ChartPen()
        Public Property Color As GDI.Color = GDI.Color.White
        Public Property Transparent As Boolean
        ''' <summary>0 (opaque) to 100 (invisible), for the fill.</summary>
        Public Property Transparency As Integer
        Public Property Visible As Boolean = True
        Public Property AutoSize As Boolean = True
        ''' <summary>True when the tool sits at its Left/Top; otherwise at the chart's top left corner.</summary>
        Public Property CustomPosition As Boolean
    End Class

    ''' <summary>
    ''' The painter the chart hands to AfterDraw: a System.Drawing.Graphics with a current font.
    ''' Outside a paint it measures on a private bitmap (and draws nothing).
    ''' </summary>
    Public Class Graphics3D
        Private Shared measureBitmap As New GDI.Bitmap(1, 1)
        Private Shared measureGraphics As GDI.Graphics = GDI.Graphics.FromImage(measureBitmap)

        Private ReadOnly owner As Chart
        Private target As GDI.Graphics

        Public Property Font As New ChartFont()

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Public ReadOnly Property Chart As Chart
            Get
                Return owner
            End Get
        End Property

        ''' <summary>The System.Drawing surface drawn on (a measuring one outside a paint).</summary>
        Friend ReadOnly Property Graphics As GDI.Graphics
            Get
                Return If(target, measureGraphics)
            End Get
        End Property

        Friend Sub Attach(g As GDI.Graphics)
            target = g
        End Sub

        Friend Shared ReadOnly Property Measurer As GDI.Graphics
            Get
                Return measureGraphics
            End Get
        End Property

        Private Shared ReadOnly Property Format As GDI.StringFormat
            Get
                Dim f As GDI.StringFormat = CType(GDI.StringFormat.GenericTypographic.Clone(), GDI.StringFormat)
                f.FormatFlags = f.FormatFlags Or GDI.StringFormatFlags.MeasureTrailingSpaces Or GDI.StringFormatFlags.NoClip
                Return f
            End Get
        End Property

        Public Function TextWidth(text As String) As Integer
            Return TextWidth(Font, text)
        End Function

        Friend Shared Function TextWidth(f As ChartFont, text As String) As Integer
            If String.IsNullOrEmpty(text) Then Return 0
            Return CInt(Math.Ceiling(measureGraphics.MeasureString(text, f.DrawingFont, New GDI.PointF(0, 0), Format).Width))
        End Function

        ''' <summary>Writes text with its top left corner at (x, y) in the current font.</summary>
        Public Sub TextOut(x As Integer, y As Integer, text As String)
            RotateLabel(x, y, text, 0)
        End Sub

        ''' <summary>
        ''' Writes text with its top left corner at (x, y), turned counter-clockwise about that
        ''' corner by angle degrees.
        ''' </summary>
        Public Sub RotateLabel(x As Integer, y As Integer, text As String, angle As Double)
            If target Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
            Dim state As GDI.Drawing2D.GraphicsState = target.Save()
            target.TextRenderingHint = TextRenderingHint.AntiAlias
            target.TranslateTransform(x, y)
            If angle <> 0 Then target.RotateTransform(CSng(-angle))
            Using b As New GDI.SolidBrush(Font.Color)
                target.DrawString(text, Font.DrawingFont, b, 0, 0, Format)
            End Using
            target.Restore(state)
        End Sub

        Public Sub FillRegion(brush As GDI.Brush, region As GDI.Region)
            If target IsNot Nothing Then target.FillRegion(brush, region)
        End Sub

        ''' <summary>Frames the rectangle with a thin black line (no fill, so what is under it stays seen).</summary>
        Public Sub Rectangle(r As GDI.Rectangle)
            If target IsNot Nothing Then target.DrawRectangle(GDI.Pens.Black, r)
        End Sub
    End Class

End Namespace

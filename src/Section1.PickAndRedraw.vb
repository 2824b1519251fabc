' Hit-testing and redrawing of user overlays on the TChart1 log plot: text labels held as
' RectangleTool objects, point markers, drawn lines, boxes and ellipses, and horizontal Y bands.
' Each overlay kind is kept as parallel 1-based arrays of data-space coordinates plus style.
' RedrawLog rebuilds the plot in a fixed order and ends with RedrawLog2, which converts every
' overlay's data coordinates to pixels through Points1, recreates the label tools and shape items,
' and caches those pixel positions. CheckObject1 tests a click pixel against markers, then shapes,
' then labels, storing the first hit's index in ᣰ and raising a per-kind flag. The mouse-move
' handler updates the X/Y readouts and switches shape drawing off inside bands.
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loop bound for the label arrays ([me], gw, the font arrays, ឍᙂ/ណᙂ, ᣑ/ᣒ, gz), which are all
    ''' used from index 1 up to this count.
    ''' </summary>
    Private gu As Integer
    ''' <summary>
    ''' Loop bound for the shape arrays (ᣕ to ᣬ, ᣘ to ᣏ, ᣲ), used from index 1 up to this count.
    ''' </summary>
    Private gv As Integer
    Private gw() As String
    ''' <summary>
    ''' Pixel X of each shape's start point, refreshed by RedrawLog2; ᣍ holds the end X, ᣎ the start
    ''' Y and ᣏ the end Y.
    ''' </summary>
    Private ᣘ() As Integer
    Private ᣍ() As Integer
    Private ᣎ() As Integer
    Private ᣏ() As Integer
    ''' <summary>
    ''' Cached pixel left and top of each label (ᣑ, ᣒ), recomputed from ឍᙂ/ណᙂ on every RedrawLog2.
    ''' </summary>
    Private ᣑ() As Single
    Private ᣒ() As Single
    Private ᣔ() As Single
    ''' <summary>
    ''' Shape start X and end X in data units (ᣕ, ᣖ), with ᣗ and ᣀ as start Y and end Y; the two
    ''' points may come in any order, which is why CheckObject1 tests four orientations.
    ''' </summary>
    Private ᣕ() As Double
    Private ᣖ() As Double
    Private ᣗ() As Double
    Private ᣀ() As Double
    Private ᣚ() As Color
    ''' <summary>
    ''' Band Y bounds in data units; the mouse test needs CalcYPosValue(ᣤ(m)) to be the smaller
    ''' pixel value of the pair.
    ''' </summary>
    Private ᣤ() As Double
    Private ᣥ() As Double
    Private ᣫ() As DashStyle
    ''' <summary>
    ''' Shape kind per index, matched by RedrawLog2 against "Line", "Box", "Ellipse",
    ''' "FilledEllipse" and "FilledBox"; any other value draws nothing.
    ''' </summary>
    Private ᣬ() As String
    ''' <summary>
    ''' Index of the item last hit by CheckObject1; which array it refers to depends on which of ᣭ,
    ''' ᣮ or ᣯ was set.
    ''' </summary>
    Private ᣰ As Integer
    Private ᣱ() As Boolean
    Private ᣲ() As Boolean
    Private gz() As Boolean
    Private ᤕ() As String
    Private ᤖ() As Single
    Private ᤗ() As Boolean
    Private ᤀ() As Boolean
    Private ᤚ() As Color
    ''' <summary>
    ''' Half-size in pixels of the pick square around each marker, used for both X and Y.
    ''' </summary>
    Private ᤞ() As Single
    ''' <summary>
    ''' Marker pixel positions cached by RedrawLog2; CheckObject1 measures the pick size from these
    ''' when sizing the selection rectangle.
    ''' </summary>
    Private ᙀᙂ() As Single
    Private ᙳᙂ() As Single
    ''' <summary>
    ''' Marker count; ᠮᙂ, ᠯᙂ, ᙀᙂ, ᙳᙂ, ᤞ and ᣱ run 1 To this value.
    ''' </summary>
    Private ᙚᙂ As Integer
    Private ឋᙂ As Integer
    ''' <summary>
    ''' Label anchor positions in data units, converted to the tool's pixel Left/Top on redraw.
    ''' </summary>
    Private ឍᙂ() As Single
    Private ណᙂ() As Single
    Private kf As Boolean
    Private [me] As Tools.RectangleTool()
    ''' <summary>
    ''' Marker positions in data units.
    ''' </summary>
    Private ᠮᙂ() As Single
    Private ᠯᙂ() As Single
    ''' <summary>
    ''' Band count; ᣤ, ᣥ and nb run 1 To this value.
    ''' </summary>
    Private ᡄᙂ As Integer
    Private ᡍᙂ As Short
    Private ᣮᙂ As String
    Private nb() As Boolean

    ''' <summary>
    ''' Hit-tests a pixel against markers, shapes and labels in that priority; the first hit exits,
    ''' so a marker under a label always wins. Any runtime error jumps to Handler and leaves state
    ''' as far as it had been set.
    ''' </summary>
    Public Sub CheckObject1(ByVal XPix As Object, ByVal YPix As Object)
        On Error GoTo Handler
        ' Resets every visibility flag to True before the tests, so each gz, ᣱ and ᣲ check below
        ' passes for indices SetVisible1 covered.
        SetVisible1()
        Dim i As Single
        Dim o As Single
        Dim w As Single
        Dim P As Single
        Dim s As Single
        Dim x As Single
        Dim lineItems() As DrawLineItem

        ' Clears any label highlight from a previous pick before testing.
        For m As Integer = 1 To gu
            [me](m).Shape.Pen.Visible = True
            [me](m).Shape.Pen.Color = System.Drawing.Color.Black
            [me](m).Shape.Pen.Visible = False
            [me](m).Shape.Transparent = True
            ᣯ = False
        Next
        For m As Integer = 1 To ᙚᙂ
            If ᣱ(m) = True Then
                o = ᤞ(m)
                i = ᤞ(m)
                ' Hit when the pixel lies within ±ᤞ(m) of the marker's current pixel position, for
                ' example ᤞ=5 and marker at (100,200) accepts X 95–105 and Y 195–205.
                If XPix >= Points1.CalcXPosValue(ᠮᙂ(m)) - o And XPix <= Points1.CalcXPosValue(ᠮᙂ(m)) + o And YPix >= Points1.CalcYPosValue(ᠯᙂ(m)) - i And YPix <= Points1.CalcYPosValue(ᠯᙂ(m)) + i Then
                    ᣭ = True
                    DrawLine7.EnableDraw = False
                    DrawLine7.Pen.Color = ih
                    DrawLine7.Pen.Width = 1
                    DrawLine7.EnableSelect = False
                    DrawLine7.Active = True
                    DrawLine7.Lines.Clear()
                    DrawLine7.Pen.Style = DashStyle.Solid
                    ' Only element 0 is filled in.
                    ReDim Preserve lineItems(1)
                    w = ᙀᙂ(m) + o
                    w = ᠮᙂ(m) - (Points1.XScreenToValue(w) - Points1.XScreenToValue(ᙀᙂ(m)))
                    P = ᙳᙂ(m) + i
                    ' On screen Y grows downward, so the difference is usually negative and P
                    ' lands above the marker value while s lands below; the rectangle is the same
                    ' either way.
                    P = ᠯᙂ(m) - (Points1.YScreenToValue(P) - Points1.YScreenToValue(ᙳᙂ(m)))
                    x = ᙀᙂ(m) + o
                    x = ᠮᙂ(m) + (Points1.XScreenToValue(x) - Points1.XScreenToValue(ᙀᙂ(m)))
                    s = ᙳᙂ(m) + i
                    s = ᠯᙂ(m) + (Points1.YScreenToValue(s) - Points1.YScreenToValue(ᙳᙂ(m)))
                    lineItems(0) = New DrawLineItem(DrawLine7)
                    lineItems(0).Style = DrawLineStyle.Rectangle
                    lineItems(0).StartPos = New Steema.TeeChart.Drawing.PointDouble(w, P)
                    lineItems(0).EndPos = New Steema.TeeChart.Drawing.PointDouble(x, s)
                    ᣰ = m
                    ' Shows the selection handles for the marker.
                    lineItems(0).DrawHandles()
                    Exit Sub
                End If
            End If
            ' Runs after each marker that misses, so DrawLine7 stays inactive unless a hit exits
            ' earlier.
            DrawLine7.Active = False
        Next
        For m As Integer = 1 To gv

            If ᣲ(m) = True Then
                ' The four branches accept the pixel inside the bounding box of the shape's two
                ' end points whichever corner is the start, so a line drawn right-to-left or
                ' bottom-to-top is still picked.
                If XPix >= Points1.CalcXPosValue(ᣕ(m)) And XPix <= Points1.CalcXPosValue(ᣖ(m)) And YPix >= Points1.CalcYPosValue(ᣗ(m)) And YPix <= Points1.CalcYPosValue(ᣀ(m)) Then
                    ᣮ = True
                    ᣰ = m
                    Exit Sub
                ElseIf XPix <= Points1.CalcXPosValue(ᣕ(m)) And XPix >= Points1.CalcXPosValue(ᣖ(m)) And YPix >= Points1.CalcYPosValue(ᣗ(m)) And YPix <= Points1.CalcYPosValue(ᣀ(m)) Then
                    ᣮ = True
                    ᣰ = m
                    Exit Sub
                ElseIf XPix <= Points1.CalcXPosValue(ᣕ(m)) And XPix >= Points1.CalcXPosValue(ᣖ(m)) And YPix <= Points1.CalcYPosValue(ᣗ(m)) And YPix >= Points1.CalcYPosValue(ᣀ(m)) Then
                    ᣰ = m
                    ᣮ = True
                    Exit Sub
                ElseIf XPix >= Points1.CalcXPosValue(ᣕ(m)) And XPix <= Points1.CalcXPosValue(ᣖ(m)) And YPix <= Points1.CalcYPosValue(ᣗ(m)) And YPix >= Points1.CalcYPosValue(ᣀ(m)) Then
                    ᣰ = m
                    ᣮ = True
                    Exit Sub
                End If
            End If
            ᣮ = False
        Next
        For m As Integer = 1 To gu
            ' Uses the tool's current pixel size, so a hit box follows AutoSize and any user
            ' resize.
            o = [me](m).Width
            i = [me](m).Height
            If gz(m) = True Then
                ' Label hit box runs from the anchor pixel rightward by Width and downward by
                ' Height.
                If XPix >= Points1.CalcXPosValue(ឍᙂ(m)) And XPix <= Points1.CalcXPosValue(ឍᙂ(m)) + o And YPix >= Points1.CalcYPosValue(ណᙂ(m)) And YPix <= Points1.CalcYPosValue(ណᙂ(m)) + i Then
                    ᣰ = m
                    ᣯ = True
                    ᣰ = m
                    ' Highlights the picked label with a black border and opaque fill; the first
                    ' loop undoes this on the next call.
                    [me](m).Shape.Pen.Visible = True
                    [me](m).Shape.Pen.Color = System.Drawing.Color.Black
                    [me](m).Shape.Pen.Visible = True
                    [me](m).Shape.Transparent = False
                    Exit Sub
                End If
            End If
            ᣯ = False
            DrawLine7.Active = False
        Next
        Exit Sub

Handler:

    End Sub

    ''' <summary>
    ''' Full redraw in a fixed order: axes and series first, then header, templates and title, and
    ''' RedrawLog2 last because it turns stored data positions into pixels through Points1. Errors
    ''' end the sequence silently at the failing step.
    ''' </summary>
    Sub RedrawLog()
        On Error GoTo Handler
        ឋᙂ = 0
        Call InitXY()
        GraphType = "Logplot"
        Me.XToolStripLabel1.Text = "X:"
        Me.YToolStripLabel1.Text = "Y:"
        Call PlotNewLog()
        Call PlotXY()
        Call SetVisible1()
        ' Header text comes from ᣮᙂ before PlotHeader draws it.
        GlobHead1 = ᣮᙂ
        Call PlotHeader()
        Call PlotTemplates()
        Call PlotTitle()
        Call RedrawLog2()
        Exit Sub
Handler:

    End Sub
    ''' <summary>
    ''' Grows each flag array to its count and sets every entry True; ReDim Preserve inside the loop
    ''' leaves the upper bound equal to the count, with index 0 unused, and a zero count leaves the
    ''' array as it was.
    ''' </summary>
    Public Sub SetVisible1()
        On Error GoTo Handler
        For m As Integer = 1 To ᡄᙂ
            ReDim Preserve nb(m)
            nb(m) = True
        Next
        For m As Integer = 1 To gu
            ReDim Preserve gz(m)
            gz(m) = True
        Next
        For m As Integer = 1 To ᙚᙂ
            ReDim Preserve ᣱ(m)
            ᣱ(m) = True
        Next
        For m As Integer = 1 To gv
            ReDim Preserve ᣲ(m)
            ᣲ(m) = True
        Next
        Exit Sub
Handler:

    End Sub
    ''' <summary>
    ''' Rebuilds the overlays from data coordinates and refreshes the pixel caches that CheckObject1
    ''' relies on.
    ''' </summary>
    Sub RedrawLog2()

        On Error GoTo Handler


        For m As Integer = 1 To gu
            ReDim Preserve ᣑ(m)
            ReDim Preserve ᣒ(m)
            ReDim Preserve [me](m)
            ' A new RectangleTool is created for every label on each call, replacing the array
            ' entry.
            [me](m) = New Tools.RectangleTool(TChart1.Chart)
            [me](m).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            [me](m).AllowResize = True
            [me](m).AllowEdit = True
            [me](m).AllowDrag = True
            [me](m).AutoSize = True
            [me](m).Shape.Transparent = True
            [me](m).Shape.Font.Color = ᤚ(m)
            [me](m).Shape.Font.Name = ᤕ(m)
            [me](m).Shape.Font.Size = ᤖ(m)
            [me](m).Shape.Font.Bold = ᤗ(m)
            [me](m).Shape.Font.Italic = ᤀ(m)
            [me](m).Shape.CustomPosition = True
            [me](m).Text = gw(m)
            ' Text is set before Left/Top so that AutoSize works from the final text.
            [me](m).EndEdit()
            [me](m).Left = Points1.CalcXPosValue(ឍᙂ(m))
            [me](m).Top = Points1.CalcYPosValue(ណᙂ(m))
            ᣑ(m) = Points1.CalcXPosValue(ឍᙂ(m))
            ᣒ(m) = Points1.CalcYPosValue(ណᙂ(m))
            [me](m).Shape.Visible = True
            [me](m).Active = True
            [me](m).Shape.Visible = True
        Next
        For m As Integer = 1 To ᙚᙂ
            ' Pixel positions are cached here for CheckObject1's rectangle sizing, while its hit
            ' test recomputes them.
            ReDim Preserve ᙀᙂ(m)
            ReDim Preserve ᙳᙂ(m)
            ᙀᙂ(m) = Points1.CalcXPosValue(ᠮᙂ(m))
            ᙳᙂ(m) = Points1.CalcYPosValue(ᠯᙂ(m))
        Next
        For m As Integer = 1 To gv
            ReDim Preserve ᣘ(m)
            ReDim Preserve ᣎ(m)
            ReDim Preserve ᣍ(m)
            ReDim Preserve ᣏ(m)

            ' DrawLine1's single pen takes this shape's colour, width and dash before the item is
            ' added.
            DrawLine1.Pen.Color = ᣚ(m)
            DrawLine1.Pen.Width = ᣔ(m)
            DrawLine1.Active = True
            DrawLine1.EnableSelect = False
            DrawLine1.EnableDraw = True
            DrawLine1.Pen.Style = ᣫ(m)

            Dim i As Steema.TeeChart.Drawing.PointDouble
            Dim o As Steema.TeeChart.Drawing.PointDouble

            i.X = ᣕ(m)
            i.Y = ᣗ(m)
            o.X = ᣖ(m)
            o.Y = ᣀ(m)

            ᣘ(m) = Points1.CalcXPosValue(ᣕ(m))
            ᣎ(m) = Points1.CalcYPosValue(ᣗ(m))
            ᣍ(m) = Points1.CalcXPosValue(ᣖ(m))
            ᣏ(m) = Points1.CalcYPosValue(ᣀ(m))
            Dim w, P As Integer
            w = Math.Abs(i.X - o.X)
            P = Math.Abs(i.Y - o.Y)
            Dim r As New Rectangle
            If i.X < o.X And i.Y < o.Y Then
                r.X = i.X + 4
                r.Y = i.Y + 4
            ElseIf i.X > o.X And i.Y < o.Y Then
                r.X = o.X + 4
                r.Y = i.Y + 4
            ElseIf i.X < o.X And i.Y > o.Y Then
                r.X = i.X + 4
                r.Y = o.Y + 4
            ElseIf i.X > o.X And i.Y > o.Y Then
                r.X = o.X + 4
                r.Y = o.Y + 4
            End If
            Dim RectF1 As New System.Drawing.Drawing2D.GraphicsPath
            Select Case (ᣬ(m))
                Case "Line"
                    Dim lineItem As New DrawLineItem(DrawLine1)
                    lineItem.Style = DrawLineStyle.Line
                    lineItem.StartPos = i
                    lineItem.EndPos = o
                Case "Box"
                    Dim lineItem As New DrawLineItem(DrawLine1)
                    lineItem.Style = DrawLineStyle.Rectangle
                    lineItem.StartPos = i
                    lineItem.EndPos = o
                Case "Ellipse"
                    Dim lineItem As New DrawLineItem(DrawLine1)
                    lineItem.Style = DrawLineStyle.Ellipse
                    lineItem.StartPos = i
                    lineItem.EndPos = o
                ' The filled kinds use the same line styles as their outline counterparts.
                Case "FilledEllipse"
                    Dim lineItem As New DrawLineItem(DrawLine1)
                    lineItem.Style = DrawLineStyle.Ellipse
                    lineItem.StartPos = i
                    lineItem.EndPos = o
                Case "FilledBox"
                    Dim lineItem As New DrawLineItem(DrawLine1)
                    lineItem.Style = DrawLineStyle.Rectangle
                    lineItem.StartPos = i
                    lineItem.EndPos = o
            End Select
            RectF1.Dispose()
        Next
        ' Drawing mode is switched off after the rebuild; the mouse-move handler may turn it back
        ' on outside bands.
        UndoDrawToolStripMenuItem.Enabled = False

        DrawLine1.EnableDraw = False

        TChart1.Refresh()
        Exit Sub
Handler:

    End Sub

    ''' <summary>
    ''' Updates the X/Y toolbar readouts from the mouse pixel and, unless ᢋᙂ is set, re-evaluates
    ''' whether shape drawing is allowed at this position.
    ''' </summary>
    Private Sub TrackMouseOnChart(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        On Error GoTo Handler
        Dim X As Single
        Dim y As Boolean = True
        Dim Text4 As Single

        If ᢋᙂ = False Then
            For m As Integer = 1 To ᡄᙂ
                ' Inside the fixed X range 24.04 to 31.455 and within band m, ផᙂ is set and
                ' drawing is turned off; elsewhere an armed shape tool draws again. The first
                ' matching band wins.
                If e.X > Points1.CalcXPosValue(24.04) And e.X < Points1.CalcXPosValue(31.455) And (e.Y > Points1.CalcYPosValue(ᣤ(m)) And e.Y < Points1.CalcYPosValue(ᣥ(m))) Then
                    ផᙂ = True
                    DrawLine1.EnableDraw = False
                    Exit For
                Else
                    ផᙂ = False
                    DrawLine1.EnableDraw = gs Or បᙂ Or ᢨ Or jb Or នᙂ
                End If
            Next
        End If

        ᡍᙂ = 1
        X = Points1.XScreenToValue(e.X)
        ' Both branches give the same conversion, so kf does not change the Y readout.
        Select Case (kf)

            Case False
                Text4 = Points1.YScreenToValue(e.Y)
            Case y
                Text4 = Points1.YScreenToValue(e.Y)
        End Select
        ' Rounds to one decimal via text, e.g. 12.34 becomes "12.3" and 0.56 becomes ".6", which
        ' the Single turns into 0.6 for display.
        X = Format(X, "#######.0")
        Me.XToolStripTextBox1.Text = X
        Text4 = Format(Text4, "#######.0")
        Me.YToolStripTextBox1.Text = Text4
        Exit Sub
Handler:

    End Sub

    Sub DrawSelection(ByVal Part As ChartClickedPart)


    End Sub


End Class

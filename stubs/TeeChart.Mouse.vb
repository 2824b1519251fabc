' Stand-in for Steema TeeChart's mouse handling on the chart (part of Steema.TeeChart), not to be
' had here. Written from the program's handlers: a press goes to the tools first (the last added
' on top: text boxes, DrawLine selecting and drawing; one tool takes it), then to the series under
' the mouse (Series.Click, CustomPoint.ClickPointer, TChart.ClickSeries, all before the control's
' Click; also when a DrawLine starts drawing there), then to axis scrolling (AxisScroll), zoom
' (left drag right-down; left drag up-left undoes it) and panning (right drag).
Imports System.Drawing.Drawing2D
Imports GDI = System.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Namespace Steema.TeeChart

    Friend Class ChartMouse
        Private ReadOnly c As Chart
        Private mode As Integer ' 0 none, 1 a tool holds the press, 2 zoom band, 3 panning, 4 axis scroll
        Private holder As Tool
        Private scrolled As Axis
        Private down, last As GDI.Point
        Private unzoomed As List(Of Double())

        Friend Sub New(chart As Chart)
            c = chart
        End Sub

        Friend Sub PressDown(e As MouseEventArgs)
            down = e.Location : last = e.Location : mode = 0
            c.EnsureLayout()
            For i As Integer = c.Tools.Count - 1 To 0 Step -1
                Dim t As Tool = c.Tools(i)
                If t.Active AndAlso t.MouseDown(e) Then
                    holder = t : mode = 1
                    If Not TypeOf t Is DrawLine OrElse Not DirectCast(t, DrawLine).IsDrawing Then Return
                    Exit For
                End If
            Next
            For i As Integer = c.Series.Count - 1 To 0 Step -1
                Dim s As Series = c.Series(i)
                If Not s.Active Then Continue For
                Dim index As Integer = s.Clicked(e.X, e.Y)
                If index < 0 Then Continue For
                s.RaiseClick(e)
                Dim cp As CustomPoint = TryCast(s, CustomPoint)
                If cp IsNot Nothing AndAlso cp.Pointer.Visible Then cp.RaiseClickPointer(index, e.X, e.Y)
                c.Parent.RaiseClickSeries(s, index, e)
                Return
            Next
            If mode = 1 Then Return
            If e.Button = MouseButtons.Left AndAlso c.Tools.OfType(Of AxisScroll)().Any(Function(t) t.Active) Then
                For Each a As Axis In c.Axes.All
                    Dim across As Integer = If(a.Horizontal, e.Y, e.X), along As Integer = If(a.Horizontal, e.X, e.Y)
                    Dim outward As Integer = If(a.OtherSide Xor a.Horizontal, across - a.iPos, a.iPos - across)
                    If a.Visible AndAlso outward >= 0 AndAlso outward <= 30 AndAlso
                       along >= Math.Min(a.iStart, a.iEnd) AndAlso along <= Math.Max(a.iStart, a.iEnd) Then
                        scrolled = a : mode = 4 : Return
                    End If
                Next
            End If
            If e.Button = MouseButtons.Left AndAlso c.Zoom.Allow Then
                mode = 2
            ElseIf e.Button = MouseButtons.Right AndAlso c.Panning.Allow <> ScrollModes.None Then
                mode = 3
            End If
        End Sub

        Friend Sub Moved(e As MouseEventArgs)
            Dim dx As Integer = e.X - last.X, dy As Integer = e.Y - last.Y
            last = e.Location
            Select Case mode
                Case 1 : holder.MouseMove(e)
                Case 2 : c.Invalidate()
                Case 3
                    SaveUnzoomed()
                    ' Every axis moves here, whatever Panning.Allow names. In TeeChart,
                    ' ScrollModes.Horizontal or ScrollModes.Vertical keeps panning to that one
                    ' direction.
                    For Each a As Axis In c.Axes.All
                        a.Scroll(If(a.Horizontal, dx, dy))
                    Next
                    c.Invalidate()
                Case 4
                    SaveUnzoomed()
                    scrolled.Scroll(If(scrolled.Horizontal, dx, dy))
                    c.Invalidate()
            End Select
        End Sub

        Friend Sub Released(e As MouseEventArgs)
            Dim was As Integer = mode
            mode = 0
            If was = 1 Then
                holder.MouseUp(e)
                holder = Nothing
            ElseIf was = 2 AndAlso (Math.Abs(e.X - down.X) > 3 OrElse Math.Abs(e.Y - down.Y) > 3) Then
                If e.X > down.X AndAlso e.Y > down.Y Then
                    SaveUnzoomed()
                    For Each a As Axis In c.Axes.All
                        If a.Horizontal Then a.SetRange(a.CalcPosPoint(down.X), a.CalcPosPoint(e.X)) Else a.SetRange(a.CalcPosPoint(down.Y), a.CalcPosPoint(e.Y))
                    Next
                Else
                    RestoreUnzoomed()
                End If
                c.Parent.Draw()
            ElseIf was = 2 Then
                c.Invalidate()
            End If
        End Sub

        Friend Sub DoubleClicked(e As MouseEventArgs)
            For i As Integer = c.Tools.Count - 1 To 0 Step -1
                If c.Tools(i).Active AndAlso c.Tools(i).DoubleClick(e) Then Return
            Next
            For i As Integer = c.Series.Count - 1 To 0 Step -1
                If c.Series(i).Active AndAlso c.Series(i).Clicked(e.X, e.Y) >= 0 Then
                    c.Series(i).RaiseDblClick(e)
                    Return
                End If
            Next
        End Sub

        ''' <summary>With an active LegendScrollBar, the wheel moves the legend's first line.</summary>
        Friend Sub Wheel(e As MouseEventArgs)
            If c.Legend.Visible AndAlso c.Tools.OfType(Of LegendScrollBar)().Any(Function(t) t.Active) Then
                c.Legend.FirstValue = Math.Max(0, c.Legend.FirstValue - Math.Sign(e.Delta))
                c.Invalidate()
            End If
        End Sub

        ''' <summary>Keeps the axes as they were before the first zoom or scroll.</summary>
        Friend Sub SaveUnzoomed()
            If unzoomed IsNot Nothing Then Return
            unzoomed = c.Axes.All.Select(Function(a) New Double() {a.Minimum, a.Maximum, If(a.AutomaticMinimum, 1, 0), If(a.AutomaticMaximum, 1, 0)}).ToList()
        End Sub

        Friend Sub RestoreUnzoomed()
            If unzoomed Is Nothing Then Return
            Dim all As Axis() = c.Axes.All
            For i As Integer = 0 To all.Length - 1
                all(i).Restore(unzoomed(i)(0), unzoomed(i)(1), unzoomed(i)(2) = 1, unzoomed(i)(3) = 1)
            Next
            unzoomed = Nothing
        End Sub

        Friend Sub PaintBand(g As GDI.Graphics)
            If mode <> 2 OrElse last.X <= down.X OrElse last.Y <= down.Y Then Return
            Using p As New GDI.Pen(GDI.Color.Black) With {.DashStyle = DashStyle.Dot}
                g.DrawRectangle(p, GDI.Rectangle.FromLTRB(down.X, down.Y, last.X, last.Y))
            End Using
        End Sub
    End Class

End Namespace

' Resets the form's drawing flags, maps per-point color choices onto palette entries, and prepares
' a TeeChart point series and two line tools for an XY plot. PlotXY gives all four axes a linear
' scale and fixed ranges taken from four stored bounds, then seeds the series with two transparent
' corner points. PlotXYLine joins consecutive coordinate pairs on DrawLine3, and PlotTemplate
' copies stored segments onto DrawLine5 when ᢚ is "XY Plot". Both line routines clear their tool's
' lines first, so each call replaces the earlier drawing, and both use ih as the pen color. Errors
' in GetColors, PlotXY and PlotXYLine end the routine silently, while PlotTemplate reports them in
' a message box.
Option Strict Off
Option Explicit On
Partial Public Class Section1
	Inherits System.Windows.Forms.Form
	Dim ᢕ() As Integer
	Dim ᢚ As String
	Dim ᢛ As Integer
	Dim ᢨ As Boolean
	Dim gs As Boolean
	Dim ᢪ As Boolean
	Dim ᣭ As Boolean
	Dim ᣮ As Boolean
	Dim ᣯ As Boolean
	Dim ᤃ As Boolean
	Dim ᤄ As Boolean
	Dim ᤅ As Boolean
	Dim ᤈ As Boolean
	Dim ha() As Double
	Dim ᤑ() As Double
	Dim ih As System.Drawing.Color = System.Drawing.Color.Black
	Dim ᥑ() As Single
	Dim ᥒ() As Single
	Dim ᥓ() As Single
	Dim ᥔ() As Single
	Dim im As Integer
	Dim ᙂᙂ As Boolean
	Dim ᙃᙂ As Boolean
	Dim ᙔᙂ As Boolean
	Dim ᙛᙂ As Boolean
	Dim ᙙᙂ As Boolean
	Dim ᝃᙂ As Single
	Dim ᝄᙂ As Single
	Dim ᝅᙂ As Single
	Dim ᝆᙂ As Single
	Dim ᝋᙂ As Boolean
	Dim jb As Boolean
	Dim ᝀᙂ As Boolean
	Dim ᝤᙂ As Boolean
	Dim ᝥᙂ As Boolean
	Dim នᙂ As Boolean
	Dim បᙂ As Boolean
	Dim ផᙂ As Boolean
	Dim ln As Integer
	Dim ᡮᙂ As Boolean
	Dim ᡰᙂ As Boolean
	Dim ᢋᙂ As Boolean
	Dim ᢏᙂ As Single

	''' <summary>
	''' Sets each listed flag, including DrawStrikeSymb, to False, disables drawing on DrawLine1 and
	''' deactivates DrawLine7 and DrawLine8.
	''' </summary>
	Public Sub UnDoStatus()
		
		ផᙂ = False
		ᣭ = False
		ᣮ = False
		ᣯ = False
		ᤈ = False
		ᝀᙂ = False
		jb = False
		ᝋᙂ = False
		ᙙᙂ = False
		ᙛᙂ = False
		DrawStrikeSymb = False
		នᙂ = False
		បᙂ = False
		ᝋᙂ = False
		ᝤᙂ = False
		ᝥᙂ = False
		ᢨ = False
		ᤃ = False
		ᝥᙂ = False
		ᤄ = False
		ᤅ = False
		gs = False
		ᤄ = False
		ᢪ = False
		ᙃᙂ = False
		ᙂᙂ = False
		ᡮᙂ = False
		ᢋᙂ = False
		ᡰᙂ = False
		DrawLine1.EnableDraw = False
		DrawLine7.Active = False
		DrawLine8.Active = False
		
	End Sub
	Public Sub GetColors()
		' On any error control jumps to PComp, which exits with no message and leaves ᢕ filled
		' only up to the failing index.
		On Error GoTo PComp
		Dim i As Integer
		For i = 1 To ᢛ
			
			' Grows ᢕ by one slot per pass and keeps earlier entries, so afterwards it spans
			' indexes 0 to ᢛ, with slot 0 not written here; if ᢛ is below 1 the loop does not run
			' and ᢕ is left unchanged.
			ReDim Preserve ᢕ(i)
			
			' Out-of-range choices are written back as 5, so GlobColor2 itself is corrected; for
			' example, a value of 20 at index 3 becomes 5 and ᢕ(3) receives ColSet1(5).
			If GlobColor2(i) < 1 Or GlobColor2(i) > 14 Then
				
				GlobColor2(i) = 5
				
			End If
			
			' Each branch copies the ColSet1 entry whose index equals the choice, so a choice n
			' from 1 to 14 yields ColSet1(n).
			If GlobColor2(i) = 1 Then
				
				ᢕ(i) = ColSet1(1)
				
			End If
			
			If GlobColor2(i) = 2 Then
				
				ᢕ(i) = ColSet1(2)
				
			End If
			
			If GlobColor2(i) = 3 Then
				
				ᢕ(i) = ColSet1(3)
				
			End If
			
			If GlobColor2(i) = 4 Then
				
				ᢕ(i) = ColSet1(4)
				
			End If
			
			If GlobColor2(i) = 5 Then
				
				ᢕ(i) = ColSet1(5)
				
			End If
			
			If GlobColor2(i) = 6 Then
				
				ᢕ(i) = ColSet1(6)
				
			End If
			
			If GlobColor2(i) = 7 Then
				
				ᢕ(i) = ColSet1(7)
				
			End If
			
			If GlobColor2(i) = 8 Then
				
				ᢕ(i) = ColSet1(8)
				
			End If
			
			If GlobColor2(i) = 9 Then
				
				ᢕ(i) = ColSet1(9)
				
			End If
			
			If GlobColor2(i) = 10 Then
				
				ᢕ(i) = ColSet1(10)
				
			End If
			
			If GlobColor2(i) = 11 Then
				
				ᢕ(i) = ColSet1(11)
				
			End If
			
			If GlobColor2(i) = 12 Then
				
				ᢕ(i) = ColSet1(12)
				
			End If
			
			If GlobColor2(i) = 13 Then
				
				ᢕ(i) = ColSet1(13)
				
			End If
			
			If GlobColor2(i) = 14 Then
				
				ᢕ(i) = ColSet1(14)
				
			End If
			
			' Values above 14 were already reset to 5 above, so this test does not match.
			If GlobColor2(i) = 15 Then
				
				ᢕ(i) = ColSet1(15)
				
			End If
			
		Next 
		
		Exit Sub
		
PComp: 
	End Sub
	
	Private Sub Section1_MaximumSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged
		
	End Sub
	
	
	Private Sub Section1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
		
	End Sub
	''' <summary>
	''' Rebuilds DrawLine5 as im solid one-pixel segments, reading segment k from (ᥑ(k), ᥓ(k)) to
	''' (ᥒ(k), ᥔ(k)) for k from 1 to im; unless ᢚ equals "XY Plot" no segment is added, although the
	''' tool is still activated and emptied.
	''' </summary>
	Public Sub PlotTemplate()
		
		On Error GoTo PComp
		Dim templateLines() As Steema.TeeChart.Tools.DrawLineItem
		DrawLine5.Pen.Color = ih
		
		DrawLine5.Pen.Width = 1
		
		DrawLine5.Active = True
		
		DrawLine5.EnableSelect = False
		
		' Clearing first keeps segments from a previous call from piling up.
		DrawLine5.Lines.Clear()
		DrawLine5.Pen.Style = Drawing2D.DashStyle.Solid
		Dim startX As Single
		Dim startY As Single
		Dim endX As Single
		Dim endY As Single
		
		If ᢚ = "XY Plot" Then
			
			Dim lineIndex As Integer
			
			For lineIndex = 1 To im
				
				ReDim Preserve templateLines(lineIndex)
				
				startX = ᥑ(lineIndex)
				
				startY = ᥓ(lineIndex)
				
				endX = ᥒ(lineIndex)
				
				endY = ᥔ(lineIndex)
				
				Dim x1 As Single
				Dim y1 As Single
				Dim x2 As Single
				Dim y2 As Single
				
				x1 = startX
				
				y1 = startY
				
				x2 = endX
				
				y2 = endY
				
				
				templateLines(lineIndex) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine5)
				templateLines(lineIndex).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, y1)
				templateLines(lineIndex).EndPos = New Steema.TeeChart.Drawing.PointDouble(x2, y2)
				
				' Turning EnableDraw off keeps the user from adding lines to this tool with the
				' mouse.
				DrawLine5.EnableDraw = False
				
			Next 
			
		End If
		
		Exit Sub
		
PComp: 
		' Failures here are shown to the user with the error text under the title "Template
		' Error".
		MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Template Error")
		Exit Sub
		
	End Sub
	Public Sub PlotXY()
		
		Dim autoScaleOn As Boolean
		autoScaleOn = True
		
		On Error GoTo PComp
		Points1.Chart.Axes.Bottom.Logarithmic = False
		Points1.Chart.Axes.Right.Logarithmic = False
		Points1.Chart.Axes.Left.Logarithmic = False
		Points1.Chart.Axes.Top.Logarithmic = False
		
		' Minor ticks on all four axes follow the check state of ToolStripMenuItem27.
		Points1.Chart.Axes.Bottom.MinorTicks.Visible = ToolStripMenuItem27.Checked
		Points1.Chart.Axes.Left.MinorTicks.Visible = ToolStripMenuItem27.Checked
		Points1.Chart.Axes.Right.MinorTicks.Visible = ToolStripMenuItem27.Checked
		Points1.Chart.Axes.Top.MinorTicks.Visible = ToolStripMenuItem27.Checked
		
		' The horizontal axes get 9 minor ticks between labels and the vertical ones get 100.
		Points1.Chart.Axes.Bottom.MinorTickCount = 9
		Points1.Chart.Axes.Left.MinorTickCount = 100
		Points1.Chart.Axes.Right.MinorTickCount = 100
		Points1.Chart.Axes.Top.MinorTickCount = 9
		
		Points1.Chart.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
		Points1.Chart.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
		Points1.Chart.Axes.Right.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
		Points1.Chart.Axes.Top.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
		
		ᙔᙂ = False
		
		' ᙔᙂ is set to False just before, so the False branch runs and the autoScaleOn branch,
		' whose value is True, is not reached.
		Select Case ᙔᙂ
			
			Case False
				
				Points1.Chart.Axes.Right.AutomaticMaximum = False
				Points1.Chart.Axes.Bottom.AutomaticMaximum = False
				Points1.Chart.Axes.Left.AutomaticMaximum = False
				Points1.Chart.Axes.Top.AutomaticMaximum = False
				
				Points1.Chart.Axes.Right.AutomaticMinimum = False
				Points1.Chart.Axes.Bottom.AutomaticMinimum = False
				Points1.Chart.Axes.Left.AutomaticMinimum = False
				Points1.VertAxis = Steema.TeeChart.Styles.VerticalAxis.Left
				Points1.Chart.Axes.Top.AutomaticMinimum = False
				' The bottom and top axes share the range ᝃᙂ to ᝄᙂ, and only the left axis gets
				' explicit limits, ᝅᙂ to ᝆᙂ.
				Points1.Chart.Axes.Bottom.Maximum = ᝄᙂ
				Points1.Chart.Axes.Bottom.Minimum = ᝃᙂ
				Points1.Chart.Axes.Top.Maximum = ᝄᙂ
				Points1.Chart.Axes.Top.Minimum = ᝃᙂ
				' The label step splits the span from ᝅᙂ up to ᢏᙂ into ln parts; for example, ᝅᙂ =
				' 0, ᢏᙂ = 10 and ln = 5 give a step of 2.
				Points1.Chart.Axes.Left.Increment = (ᢏᙂ - ᝅᙂ) / ln
				Points1.Chart.Axes.Right.Increment = (ᢏᙂ - ᝅᙂ) / ln
				Points1.Chart.Axes.Left.SetMinMax(ᝅᙂ, ᝆᙂ)
				
			Case autoScaleOn
				
				Points1.Chart.Axes.Bottom.AutomaticMaximum = True
				Points1.Chart.Axes.Right.AutomaticMaximum = True
				Points1.Chart.Axes.Left.AutomaticMaximum = True
				Points1.Chart.Axes.Top.AutomaticMaximum = True
				
				Points1.Chart.Axes.Right.AutomaticMinimum = True
				Points1.Chart.Axes.Bottom.AutomaticMinimum = True
				Points1.Chart.Axes.Left.AutomaticMinimum = True
				Points1.Chart.Axes.Top.AutomaticMinimum = True
				
		End Select
		
		Points1.Chart.Axes.Bottom.Labels.RoundFirstLabel = False
		
		Points1.Chart.Axes.Right.Labels.RoundFirstLabel = True
		
		Points1.Chart.Axes.Left.Labels.RoundFirstLabel = True
		
		Points1.Chart.Axes.Top.Labels.RoundFirstLabel = False
		
		Points1.Chart.Axes.Bottom.MaximumOffset = 0
		
		Points1.Chart.Axes.Bottom.MinimumOffset = 0
		
		Points1.Chart.Axes.Top.MaximumOffset = 0
		
		Points1.Chart.Axes.Top.MinimumOffset = 0
		
		Points1.Chart.Axes.Left.MaximumOffset = 0
		
		Points1.Chart.Axes.Left.MinimumOffset = 0
		
		Points1.Chart.Axes.Right.MaximumOffset = 0
		
		Points1.Chart.Axes.Right.MinimumOffset = 0
		
		' Clearing removes earlier data, so repeated calls leave only the two points below, and
		' with Order set to None the points stay in insertion order instead of being sorted.
		Points1.Clear()
		Points1.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.None
		Points1.YValues.Order = Steema.TeeChart.Styles.ValueListOrder.None
		
		' These transparent points sit at opposite corners, (ᝄᙂ, ᝆᙂ) and (ᝃᙂ, ᝅᙂ), so the series
		' covers the whole range without visible markers.
		Points1.Add(ᝄᙂ, ᝆᙂ, "", System.Drawing.Color.Transparent)
		Points1.Add(ᝃᙂ, ᝅᙂ, "", System.Drawing.Color.Transparent)
		
		Select Case ᙔᙂ
			
			Case False
				
			Case autoScaleOn
				
		End Select
		
		Exit Sub
		
' Errors end the routine silently and leave any axis settings already made in place.
PComp: 
		
	End Sub
	
	''' <summary>
	''' Joins the ᢛ points stored 0-based in ha and ᤑ into ᢛ - 1 segments on DrawLine3, with segment
	''' k running from point k-1 to point k; for ᢛ = 4, points 0 to 3 give segments 1 to 3, and with
	''' fewer than two points the tool is only emptied.
	''' </summary>
	Public Sub PlotXYLine()
			
		On Error GoTo PComp
		Dim startX As Single
		Dim startY As Single
		Dim endX As Single
		Dim endY As Single
		Dim pointIndex As Integer
		Dim lines() As Steema.TeeChart.Tools.DrawLineItem
		Dim lineIndex As Integer = 0
		DrawLine3.Pen.Color = ih
		DrawLine3.Pen.Width = 1
		DrawLine3.Active = True
		DrawLine3.EnableSelect = False
		DrawLine3.Lines.Clear()
		
		For pointIndex = 0 To ᢛ - 2
			
			lineIndex += 1
			
			' lines is filled from index 1 while the point arrays start at 0, which is why a
			' separate counter is kept.
			ReDim Preserve lines(lineIndex)
			
			startX = ha(pointIndex)
			
			startY = ᤑ(pointIndex)
			
			endX = ha(pointIndex + 1)
			
			endY = ᤑ(pointIndex + 1)
			
			lines(lineIndex) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine3)
			
			lines(lineIndex).StartPos = New Steema.TeeChart.Drawing.PointDouble(startX, startY)
			
			lines(lineIndex).EndPos = New Steema.TeeChart.Drawing.PointDouble(endX, endY)
			
			DrawLine3.EnableDraw = False
			
		Next 
		
		Exit Sub
		
' Errors stop the routine without a message and leave any segments already added.
PComp: 
	End Sub
End Class

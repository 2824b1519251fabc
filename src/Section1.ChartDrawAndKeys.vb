' Paints overlays on a TeeChart after each redraw and handles the chart's clicks and keys.
' TChart1_AfterDraw first copies its working arrays from the ᡄᙂ, ᣤ, ᙚᙂ, gv and related fields. It
' then paints three things: hatched rectangles between pairs of vertical-axis values, single
' rotated characters placed at data coordinates, and hatched ellipses or boxes inside the
' rectangles spanned by DrawLine1's lines. Clicking a series point shows Annotation1 with that
' point's values while jump is set; a plain click hides it unless a series click has just set lat.
' Pressing Delete removes the object flagged by ᣭ, ᣮ or ᣯ, then calls CompactObjects and
' decrements objcount.
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports System.Math


Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Legend text and annotation sample names, indexed by series point index.
    ''' </summary>
    Private Catagory() As String
    Private TubingBoxes As Integer
    Private HatchStyle() As System.Drawing.Drawing2D.HatchStyle
    Dim PointerBrushColor() As Color
    ''' <summary>
    ''' Vertical-axis values bounding each hatched rectangle, 1-based up to CatNumber; AfterDraw
    ''' clamps them in place, so the clamping persists between redraws.
    ''' </summary>
    Dim RectLeft() As Double
    Dim RectRight() As Double
    Dim HatchStyle2() As System.Drawing.Drawing2D.HatchStyle
    Dim PointerBrushColor2() As Color
    Dim BoxShape() As String
    Private Undraw1 As Boolean
    Private Undraw2 As Boolean
    Private Undraw3 As Boolean
    Private TheStartRect() As Boolean
    Private TheStartRect2() As Boolean
    Private TheStartRect4() As Boolean
    Dim FNam() As String
    Dim FSiz() As Single
    Dim BoldStyle() As Boolean
    Dim ItalicStyle() As Boolean
    Dim FontColor() As Color
    Dim FontRotate() As Single
    Dim LabelsASCII() As Single
    Dim Labels As Integer
    ''' <summary>
    ''' Lower and upper bounds that RectLeft and RectRight are clamped to before they are converted
    ''' to pixels.
    ''' </summary>
    Dim ZTSPlelYAxis2Min2 As Single
    Dim ZTSPlelYAxis2Max2 As Single
    Dim objcount As Integer
    Private jump As Boolean
    ''' <summary>
    ''' Screen positions computed for each character label on the last draw, grown with ReDim
    ''' Preserve as labels are placed.
    ''' </summary>
    Dim LabelX() As Single
    Dim LabelY() As Single

    ''' <summary>
    ''' Set by a series click so that the Click event that follows does not hide the annotation just
    ''' shown.
    ''' </summary>
    Dim lat As Boolean

    Private RectTools() As Steema.TeeChart.Tools.RectangleTool
    Dim XValue() As Single
    Dim YValue() As Single
    Private CatNumber As Integer

    ''' <summary>
    ''' Hides any open annotation, flips both the menu check mark and the chart's 3D view together,
    ''' then forces a redraw so the overlays are painted again for the new view.
    ''' </summary>
    Private Sub DChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DChartToolStripMenuItem.Click

        Annotation1.Active = False

        If DChartToolStripMenuItem.Checked Then
            DChartToolStripMenuItem.Checked = False

            Points1.Chart.Aspect.View3D = False
        Else
            DChartToolStripMenuItem.Checked = True

            Points1.Chart.Aspect.View3D = True
        End If

        TChart1.Draw()
    End Sub

    Private Sub Section1_StyleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.StyleChanged


    End Sub

    Private Sub TChart1_AfterDraw(ByVal sender As System.Object, ByVal e As Steema.TeeChart.Drawing.Graphics3D) Handles TChart1.AfterDraw
' Any runtime error, such as an index past the end of an array, jumps to expG and silently skips
' the rest of this draw pass.
On Error GoTo expG
        ' The drawn objects' records under the names painted from below.
        CatNumber = ᡄᙂ : RectLeft = ᣤ : RectRight = ᣥ : HatchStyle2 = ᣨ : PointerBrushColor2 = ᣩ
        Labels = ᙚᙂ : FNam = ᤝ : FSiz = ᤞ : ItalicStyle = hd : BoldStyle = hc : FontColor = hf : LabelsASCII = ᙖᙂ : FontRotate = hj : XValue = ᠮᙂ : YValue = ᠯᙂ
        TubingBoxes = gv : BoxShape = ᣬ : HatchStyle = ᣳ : PointerBrushColor = ᣚ

        Dim VBar As Point
        Dim VBarNeg As Point
        Dim J As Integer

        e.Font.Unit = GraphicsUnit.Pixel

        ' Arrays are 1-based: the loop runs from 1 to CatNumber, and a count of zero draws no
        ' rectangles.
        For J = 1 To CatNumber
            ' Clamping follows whichever of the two values is lower. Example with bounds 0 and 15:
            ' Left 5, Right 20 gives Right 15; Left 20, Right 5 gives Left 15.
            If (RectLeft(J) <= RectRight(J)) Then
                If (RectLeft(J) <= ZTSPlelYAxis2Min2) Then RectLeft(J) = ZTSPlelYAxis2Min2
                If (RectRight(J) >= ZTSPlelYAxis2Max2) Then RectRight(J) = ZTSPlelYAxis2Max2
            Else
                If (RectRight(J) <= ZTSPlelYAxis2Min2) Then RectRight(J) = ZTSPlelYAxis2Min2
                If (RectLeft(J) >= ZTSPlelYAxis2Max2) Then RectLeft(J) = ZTSPlelYAxis2Max2
            End If

            ' Horizontal pixel edges are fixed at 81 and 134, so each rectangle is 53 pixels wide;
            ' only the vertical edges come from the data values.
            VBar.X = 81
            VBar.Y = Points1.CalcYPosValue(RectLeft(J))
            VBarNeg.X = 134
            VBarNeg.Y = Points1.CalcYPosValue(RectRight(J))
            Dim width2 As Integer
            Dim height2 As Integer
            width2 = (Math.Abs(VBarNeg.X - VBar.X))
            height2 = (Math.Abs(VBarNeg.Y - VBar.Y))

            Dim NBarRect As New Rectangle

            ' Picks the top-left corner from the two points. If both Y pixels are equal, no branch
            ' matches, so the rectangle keeps location 0,0 and has zero height.
            If (VBar.X < VBarNeg.X And VBar.Y < VBarNeg.Y) Then
                NBarRect.X = VBar.X
                NBarRect.Y = VBar.Y
            ElseIf (VBar.X > VBarNeg.X And VBar.Y < VBarNeg.Y) Then
                NBarRect.X = VBarNeg.X
                NBarRect.Y = VBar.Y
            ElseIf (VBar.X < VBarNeg.X And VBar.Y > VBarNeg.Y) Then
                NBarRect.X = VBar.X
                NBarRect.Y = VBarNeg.Y
            ElseIf (VBar.X > VBarNeg.X And VBar.Y > VBarNeg.Y) Then
                NBarRect.X = VBarNeg.X
                NBarRect.Y = VBarNeg.Y
            End If

            Dim NBarPath As New System.Drawing.Drawing2D.GraphicsPath
            NBarRect.Height = height2
            NBarRect.Width = width2

            e.Rectangle(NBarRect)

            ' The hatch is drawn with a transparent background, so only the hatch lines in
            ' PointerBrushColor2 cover the chart beneath.
            Dim hBrush1 As New System.Drawing.Drawing2D.HatchBrush(HatchStyle2(J), PointerBrushColor2(J), System.Drawing.Color.Transparent)
            NBarPath.AddRectangle(NBarRect)
            Dim myRegion3 As New System.Drawing.Region(NBarPath)
            e.FillRegion(hBrush1, myRegion3)
            myRegion3.Dispose()
            hBrush1.Dispose()
            NBarPath.Dispose()
        Next

        ' Each label is one character, Chr(LabelsASCII(J)), drawn in its own font, size, style,
        ' colour and rotation.
        For J = 1 To Labels
            e.Font.Name = FNam(J)
            e.Font.Size = FSiz(J)
            e.Font.Italic = ItalicStyle(J)
            e.Font.Bold = BoldStyle(J)
            e.Font.Underline = False
            e.Font.Color = FontColor(J)

            Dim fontlinespace As Integer
            Dim fontdescent As Integer
            Dim fontascent As Integer
            Dim fontheight As Single
            Dim fontascent2 As Single
            Dim fontwidth As Single

            Dim Font As System.Drawing.Font

            Dim drawstring As System.Drawing.PointF
            Const PI As Double = 3.1415926

            Dim myFamily As New FontFamily(FNam(J))
            Font = New System.Drawing.Font(myFamily, FSiz(J), FontStyle.Regular, GraphicsUnit.Pixel)
            drawstring = New PointF(10.0F, 10.0F)

            fontlinespace = myFamily.GetLineSpacing(e.Font.Style) * e.Font.Size / myFamily.GetEmHeight(e.Font.Style)
            fontdescent = myFamily.GetCellDescent(e.Font.Style) * e.Font.Size / myFamily.GetEmHeight(e.Font.Style)
            fontascent = myFamily.GetCellAscent(e.Font.Style) * e.Font.Size / myFamily.GetEmHeight(e.Font.Style)
            fontdescent = fontlinespace - fontascent
            Font.Dispose()
            myFamily.Dispose()

            ' fontheight and fontascent2 both take the font's full height, so height2 equals
            ' height and width2 equals width, and the corrections applied later come to zero.
            fontheight = e.Font.DrawingFont.Height
            fontascent2 = e.Font.DrawingFont.Height

            fontwidth = e.TextWidth(Chr(LabelsASCII(J)))

            Dim direction As Double
            direction = FontRotate(J)

            Dim fRotateInRadians As Single
            Dim fComplement As Single
            Dim width, height As Single
            Dim width2, height2 As Single
            ' The angle is negated to turn the stored rotation into a y-up angle; the rotated
            ' extents below are the text's horizontal (height) and vertical (width) projections.
            fRotateInRadians = CSng(-direction * PI / 180)  ' Used for x and y - up system
            fComplement = CSng(PI / 2 - fRotateInRadians)
            ' Example at rotation 0: fComplement is pi/2, so height becomes fontwidth and width
            ' becomes fontascent2.
            height = CSng(fontascent2 * Cos(fComplement) + fontwidth * Cos(fRotateInRadians))
            width = CSng(fontascent2 * Sin(fComplement) + fontwidth * Sin(fRotateInRadians))
            height2 = CSng(fontheight * Cos(fComplement) + fontwidth * Cos(fRotateInRadians))
            width2 = CSng(fontheight * Sin(fComplement) + fontwidth * Sin(fRotateInRadians))

            Dim x2 As Single
            Dim y2 As Single
            x2 = Points1.CalcXPosValue(XValue(J))
            y2 = Points1.CalcYPosValue(YValue(J))


            ' Continuing the 0-degree case: x moves left by half the character width, and y moves
            ' down by half the ascent and then up by a full ascent, a net shift up of half the
            ' font height, so the glyph centres on the data point.
            x2 = CSng(x2 - (height / 2)) 'center horizontally
            y2 = CSng(y2 + (width / 2)) 'now center vertically
            y2 = CSng(y2 - fontascent2 * Cos(fRotateInRadians))

            x2 = CSng(x2 - (height2 - height) / 2)
            y2 = CSng(y2 - (width2 - width) / 2)

            ReDim Preserve LabelX(J)
            ReDim Preserve LabelY(J)

            LabelX(J) = x2
            LabelY(J) = y2

            ' Rotation is passed negated to RotateLabel, matching the sign flip used in the
            ' placement math.
            e.RotateLabel(Convert.ToInt32(x2), Convert.ToInt32(y2), Chr(LabelsASCII(J)), -FontRotate(J))
        Next

        ' DrawLine1.Lines is zero-based while BoxShape, HatchStyle and PointerBrushColor are
        ' 1-based, hence Lines(J - 1). If fewer lines exist than TubingBoxes, the index error ends
        ' the draw via expG.
        If DrawLine1.Lines.Count > 0 Then
            For J = 1 To TubingBoxes
                Dim StartBar As System.Drawing.Point
                Dim EndBar As System.Drawing.Point

                StartBar.X = DrawLine1.Lines(J - 1).StartHandle.X
                StartBar.Y = DrawLine1.Lines(J - 1).StartHandle.Y
                EndBar.X = DrawLine1.Lines(J - 1).EndHandle.X
                EndBar.Y = DrawLine1.Lines(J - 1).EndHandle.Y
                Dim width2 As Integer
                Dim height2 As Integer
                width2 = (Math.Abs(DrawLine1.Lines(J - 1).EndHandle.X - DrawLine1.Lines(J - 1).StartHandle.X))
                height2 = (Math.Abs(DrawLine1.Lines(J - 1).EndHandle.Y - DrawLine1.Lines(J - 1).StartHandle.Y))

                Dim NBarRect As New Rectangle

                ' Uses the same corner choice as the rectangles above, offset 4 pixels right and
                ' down from the line's upper-left end.
                If (StartBar.X < EndBar.X And StartBar.Y < EndBar.Y) Then
                    NBarRect.X = (StartBar.X + 4)
                    NBarRect.Y = (StartBar.Y + 4)
                ElseIf (StartBar.X > EndBar.X And StartBar.Y < EndBar.Y) Then
                    NBarRect.X = (EndBar.X + 4)
                    NBarRect.Y = (StartBar.Y + 4)
                ElseIf (StartBar.X < EndBar.X And StartBar.Y > EndBar.Y) Then
                    NBarRect.X = (StartBar.X + 4)
                    NBarRect.Y = (EndBar.Y + 4)
                ElseIf (StartBar.X > EndBar.X And StartBar.Y > EndBar.Y) Then
                    NBarRect.X = (EndBar.X + 4)
                    NBarRect.Y = (EndBar.Y + 4)
                End If

                Dim NBarPath As New System.Drawing.Drawing2D.GraphicsPath

                ' Only "FilledEllipse" and "FilledBox" paint anything; any other shape name leaves
                ' that box undrawn.
                Select Case BoxShape(J)
                    Case "FilledEllipse"
                        NBarRect.Height = height2
                        NBarRect.Width = width2

                       Dim hBrush1 As New System.Drawing.Drawing2D.HatchBrush(HatchStyle(J), PointerBrushColor(J), System.Drawing.Color.Transparent)
                       NBarPath.AddEllipse(NBarRect)
                       Dim myRegion3 As New System.Drawing.Region(NBarPath)
                       e.FillRegion(hBrush1, myRegion3)
                    Case "FilledBox"
                        NBarRect.Height = height2
                        NBarRect.Width = width2

                       Dim hBrush1 As New System.Drawing.Drawing2D.HatchBrush(HatchStyle(J), PointerBrushColor(J), System.Drawing.Color.Transparent)
                       NBarPath.AddRectangle(NBarRect)
                       Dim myRegion3 As New System.Drawing.Region(NBarPath)
                       e.FillRegion(hBrush1, myRegion3)

                    Case Else
                End Select
            Next
        End If

        ' Redraws DrawLine7's handles on top of the overlays while that tool is active.
        If DrawLine7.Active Then
            DrawLine7.Lines(0).DrawHandles()

         End If

        Exit Sub
expG:

    End Sub

    ''' <summary>
    ''' Hides the annotation on a plain click. When lat was set by TChart1_ClickSeries, the
    ''' annotation stays and lat is cleared for the next click.
    ''' </summary>
    Private Sub TChart1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TChart1.Click
        If lat = False Then
            Annotation1.Active = False
        End If

        lat = False

    End Sub

    Private Sub TChart1_ClickSeries(ByVal sender As System.Object, ByVal e As Steema.TeeChart.Styles.Series, ByVal valueIndex As Integer, ByVal mouse As System.Windows.Forms.MouseEventArgs) Handles TChart1.ClickSeries
        lat = True
        AnnoDisplay(valueIndex, mouse.X, mouse.Y)
    End Sub

    Private Sub TChart1_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TChart1.DockChanged

    End Sub

    Private Sub TChart1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TChart1.DragDrop

    End Sub

    ''' <summary>
    ''' An index outside Catagory raises an error, and the handler then exits, leaving TeeChart's
    ''' own legend text.
    ''' </summary>
    Private Sub TChart1_GetLegendText(ByVal sender As System.Object, ByVal e As Steema.TeeChart.GetLegendTextEventArgs) Handles TChart1.GetLegendText
On error goto exit4
        e.Text = Catagory(e.Index)
       Exit Sub
exit4:
    End Sub

   Private Sub TChart1_ImeModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TChart1.ImeModeChanged

   End Sub

   ''' <summary>
   ''' Shows or hides Annotation1 depending on jump. X and Y are the mouse pixels where the callout
   ''' points.
   ''' </summary>
   Private Sub AnnoDisplay(ByVal PointIndex As Integer, ByVal X As Integer, ByVal Y As Integer)
       On error goto exit4

       Dim Test1, Test3 As String
       Dim LftEtTest2 As String
       If jump = True Then
           Test1 = Points1.XValues(PointIndex)
           Test3 = Points1.YValues(PointIndex)

           ' Example: a value of 3.14159 formats as "3.142"; at least one integer digit is always
           ' shown.
           Test1 = Format(Val(Test1), "##0.000")
           Test3 = Format(Val(Test3), "##0.000")

           LftEtTest2 = Catagory(PointIndex)
           ' Placeholder {4} is the line break, and the point number is shown 1-based, so index 0
           ' appears as "Point: 1".
           Annotation1.Text = String.Format("Point: {0} {4}" & "Value: {1} {2} {4}Sample #: {3}", (CDbl(PointIndex.ToString()) + 1), Test1, Test3, LftEtTest2, vbCrLf)

           Annotation1.Shape.AutoSize = True
           Annotation1.TextAlign = System.Drawing.StringAlignment.Near
           Annotation1.Shape.Color = System.Drawing.Color.White
           Annotation1.Shape.Transparency = 0
           Annotation1.Callout.ArrowHead = ArrowHeadStyles.Line

           Annotation1.Active = True
           With Annotation1.Callout
               .Visible = True
               .XPosition = X
               .YPosition = Y
               .ZPosition = 0
           End With
       Else
           Annotation1.Active = False
           With Annotation1.Callout
               .Visible = False
               .XPosition = 0
               .YPosition = 0
               .ZPosition = 0
           End With
       End If
       Exit Sub
exit4:
   End Sub
   Private Sub TChart1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TChart1.KeyDown
On error goto exit4
       ' Copies the pending-delete flags, UndoCount, the start flags and the rectangle tools into
       ' fields, then clears ᣭ, ᣮ and ᣯ so each flag is acted on by one key press at most.
       Undraw1 = ᣭ : Undraw2 = ᣮ : Undraw3 = ᣯ : UndoCount = ᣰ : TheStartRect = ᣱ : TheStartRect2 = ᣲ : TheStartRect4 = gz : RectTools = [me] : ᣭ = False : ᣮ = False : ᣯ = False
       ' Selecting line ᣰ - 1 first makes DeleteSelected below remove that particular drawn line.
       If Undraw2 And e.KeyCode = Keys.Delete Then DrawLine1.Selected = DrawLine1.Lines(ᣰ - 1)
       If e.KeyCode = Keys.Delete Then
           ' Each Delete branch disables undo, clears the start flag at UndoCount in its own
           ' array, compacts the object records and lowers objcount by one.
           If Undraw1 Then
               UndoDrawToolStripMenuItem.Enabled = False
               TheStartRect(UndoCount) = False
               CompactObjects()
               Undraw1 = False
               objcount = objcount - 1
               DrawLine7.Active = False
           End If
           If Undraw2 Then
               DrawLine1.DeleteSelected()
               UndoDrawToolStripMenuItem.Enabled = False
               TheStartRect2(UndoCount) = False
               CompactObjects()
               objcount = objcount - 1
               Undraw2 = False
           End If
           If Undraw3 Then
               UndoDrawToolStripMenuItem.Enabled = False
               TheStartRect4(UndoCount) = False
               CompactObjects()
               objcount = objcount - 1
               Undraw3 = False
           End If
           If Undraw3 Then
               UndoDrawToolStripMenuItem.Enabled = False
               RectTools(UndoCount).Shape.Pen.Visible = True
               RectTools(UndoCount).Shape.Pen.Color = System.Drawing.Color.Black
               RectTools(UndoCount).Shape.Pen.Visible = False
               RectTools(UndoCount).Shape.Transparent = True

               Undraw3 = False

               TheStartRect4(UndoCount) = False
               CompactObjects()
               Undraw3 = False
           End If
       End If

        Exit Sub
exit4:
    End Sub

   Private Sub TChart1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseDoubleClick


   End Sub


End Class

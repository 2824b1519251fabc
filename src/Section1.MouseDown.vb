' Handles a mouse press on TChart1 by recording a new annotation at the pressed point for each
' drawing-mode flag that is set, and the flags are tested one after another. Each branch grows its
' parallel arrays by one with ReDim Preserve. It then fills the new slot with the pixel position,
' the axis value that Points1 converts from that pixel, and the font, pen or fill values gathered
' at the top. Every branch also bumps ឋᙂ, appends a tag string to ដᙂ in press order and enables
' the undo menu item. Only the text branch creates a chart object, a RectangleTool; the other
' branches store data and set the pen on DrawLine1 or DrawLine8.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private Sub TChart1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseDown

        ' Any runtime error jumps to lb_error at the end, so the remaining branches are skipped
        ' with no message. Arrays already resized keep their new length.
        On Error GoTo lb_error
        ' The tools' settings under the names the records below are made from.
        hk = NewTextFont : hl = NewTextSize : hm = NewTextBold : hn = NewTextItalic : ho = NewTextUnderline : ᥘ = FontPickerColor : ᙗᙂ = SelectChar1 : hp = GlobalStrike
        ᣓ = LineWidth1 : ᣪ = LineStyle1 : ᥳ = ColorChoice : hv = FillPat1 : ᣆ = e.X : ᣇ = e.Y : ToolStripMenuItem11.Enabled = False
        ' With DrawStrikeSymb set, these values come from the strike-symbol settings, so any
        ' record below copies them in place of the text tool's character, size, font and color.
        If DrawStrikeSymb Then ᙗᙂ = pPatCol : hp = pHoriVal : hl = StrikeSymbSize : hk = FormNam1 : ᥘ = PatLineCol

        ' If ផᙂ is set while ᢋᙂ is not, the press only clears ផᙂ and records nothing. The next
        ' press then proceeds normally, and with ᢋᙂ set this exit never happens.
        If ផᙂ = True And ᢋᙂ = False Then
            ផᙂ = False
            Exit Sub
        End If
        ' The Select does not leave the method, so a right-click still reaches the recording
        ' branches below.
        Select Case e.Button
            Case MouseButtons.Right

                ' The tooltip's fore color works as a one-shot switch. The first right-click finds
                ' black, turns it blue and opens EditTextBox1, and a later right-click finds blue
                ' and skips this block.
                If TChart1.Chart.ToolTip.ForeColor = System.Drawing.Color.Black Then
                    TChart1.Chart.ToolTip.ForeColor = System.Drawing.Color.Blue
                    TChart1.Chart.ToolTip.Hide()
                    EditTextBox1()
                End If

        End Select


        ᣆ = e.X
        ᣇ = e.Y

        ' CheckObject1 gets the press point before any new record is added in this call.
        If ᤈ = True Then
            CheckObject1(e.X, e.Y)
        End If

        ' Text placement. A RectangleTool is made at the pixel point, and its style values go into
        ' arrays indexed by gu. Since ᢪ is cleared after the symbol branch, each set of ᢪ yields
        ' one box.
        If ᢪ = True Then
            ឋᙂ = ឋᙂ + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoText"

            gu = gu + 1
            ReDim Preserve [me](gu)
            ' The tool is attached to TChart1.Chart with pixel units and a custom position, so
            ' Left and Top can take e.X and e.Y directly.
            [me](gu) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
            [me](gu).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            [me](gu).AllowResize = False
            [me](gu).AllowEdit = True
            [me](gu).AllowDrag = True
            [me](gu).AutoSize = True
            [me](gu).TextAlign = StringAlignment.Near
            [me](gu).ClipText = True
            [me](gu).Shape.Transparent = True

            [me](gu).Shape.Font.Color = ᥘ
            [me](gu).Shape.Font.Name = hk
            [me](gu).Shape.Font.Size = hl
            [me](gu).Shape.Font.Bold = hm
            [me](gu).Shape.Font.Italic = hn
            [me](gu).Shape.Font.Underline = ho
            [me](gu).Shape.CustomPosition = True
            [me](gu).EndEdit()
            [me](gu).Left = e.X
            [me](gu).Top = e.Y
            [me](gu).Shape.Visible = True
            ' Every array read at index gu must be resized here too, or a later read of that index
            ' throws.
            ReDim Preserve ᤚ(gu)
            ReDim Preserve ᤕ(gu)
            ReDim Preserve ᤖ(gu)
            ReDim Preserve ᤗ(gu)
            ReDim Preserve ᤀ(gu)
            ReDim Preserve hb(gu)
            ReDim Preserve gw(gu)

            ReDim Preserve ᣑ(gu)
            ReDim Preserve ᣒ(gu)

            ReDim Preserve ឍᙂ(gu)
            ReDim Preserve ណᙂ(gu)
            ReDim Preserve ណᙂ(gu)

            ReDim Preserve gz(gu)

            gz(gu) = True

            ᤚ(gu) = ᥘ
            ᤕ(gu) = hk
            ᤖ(gu) = hl
            ᤗ(gu) = hm
            ᤀ(gu) = hn
            hb(gu) = ho

            ᣑ(gu) = [me](gu).Left
            ᣒ(gu) = [me](gu).Top

            ឍᙂ(gu) = Points1.XScreenToValue(ᣑ(gu))
            ណᙂ(gu) = Points1.YScreenToValue(ᣒ(gu))

            ' The label is taken from Module2.GlobTextLabel at the moment of the press.
            ' Reassigning that global later does not change the text stored in gw.
            gw(gu) = Module2.GlobTextLabel

            [me](gu).Text = gw(gu)
            [me](gu).Active = True
            [me](gu).Shape.Visible = True
            UndoDrawToolStripMenuItem.Enabled = True
            [me](gu).AutoSize = True
        End If

        ' Symbol placement. ᙙᙂ is raised, and the point, both coordinates, ᙗᙂ, the font values and
        ' hp are stored at index ᙚᙂ across thirteen arrays resized together.
        If ᙛᙂ = True Then
            ᙙᙂ = True

            ឋᙂ = ឋᙂ + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoSymbol"

            ᙚᙂ = ᙚᙂ + 1
            ReDim Preserve ᙀᙂ(ᙚᙂ)
            ReDim Preserve ᙳᙂ(ᙚᙂ)
            ReDim Preserve ᠮᙂ(ᙚᙂ)
            ReDim Preserve ᠯᙂ(ᙚᙂ)
            ReDim Preserve ᙖᙂ(ᙚᙂ)
            ReDim Preserve ᤞ(ᙚᙂ)
            ReDim Preserve hf(ᙚᙂ)
            ReDim Preserve ᤝ(ᙚᙂ)
            ReDim Preserve he(ᙚᙂ)
            ReDim Preserve hd(ᙚᙂ)
            ReDim Preserve hc(ᙚᙂ)
            ReDim Preserve ᣱ(ᙚᙂ)
            ReDim Preserve hj(ᙚᙂ)

            ᙀᙂ(ᙚᙂ) = e.X
            ᙳᙂ(ᙚᙂ) = e.Y
            ᠮᙂ(ᙚᙂ) = Points1.XScreenToValue(ᙀᙂ(ᙚᙂ))
            ᠯᙂ(ᙚᙂ) = Points1.YScreenToValue(ᙳᙂ(ᙚᙂ))
            ᙖᙂ(ᙚᙂ) = ᙗᙂ
            ᤝ(ᙚᙂ) = hk
            ᤞ(ᙚᙂ) = hl
            hc(ᙚᙂ) = hm
            hd(ᙚᙂ) = hn
            he(ᙚᙂ) = ho
            hf(ᙚᙂ) = ᥘ
            ᣱ(ᙚᙂ) = True
            hj(ᙚᙂ) = hp
            UndoDrawToolStripMenuItem.Enabled = True

            ' Repaints the chart right away once the symbol record is complete.
            TChart1.Draw()
        End If
        ᢪ = False

        ' Lines, boxes, filled boxes, ellipses and filled ellipses share one record list indexed
        ' by gv, told apart only by the name in ᣬ. Each record keeps the press in pixels (ᣘ, ᣎ)
        ' and in axis values (ᣕ, ᣗ).
        If gs = True Then

            ឋᙂ = ឋᙂ + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoLine"
            gv = gv + 1
            UndoDrawToolStripMenuItem.Enabled = True

            DrawLine1.Pen.Color = ᥳ
            DrawLine1.Pen.Width = ᣓ
            DrawLine1.Pen.Style = ᣪ
            ReDim Preserve ᣫ(gv)
            ' Selection on DrawLine1 is turned off only in the line branch.
            DrawLine1.EnableSelect = False

            ReDim Preserve ᣬ(gv)
            ᣬ(gv) = "Line"

            ReDim Preserve ᣳ(gv)
            ᣳ(gv) = hv
            ReDim Preserve ᣚ(gv)
            ᣚ(gv) = ᥳ
            ReDim Preserve ᣔ(gv)
            ᣔ(gv) = ᣓ

            ReDim Preserve ᣫ(gv)
            ᣫ(gv) = ᣪ

            ReDim Preserve ᣘ(gv)
            ᣘ(gv) = e.X
            ReDim Preserve ᣎ(gv)
            ᣎ(gv) = e.Y
            ReDim Preserve ᣕ(gv)
            ᣕ(gv) = Points1.XScreenToValue(e.X)
            ReDim Preserve ᣗ(gv)
            ᣗ(gv) = Points1.YScreenToValue(e.Y)
            ReDim Preserve ᣲ(gv)
            ᣲ(gv) = True
        End If

        ' Same gv record layout as a line, named "FilledBox" and tagged "UndoLine" like the other
        ' gv shapes.
        If បᙂ = True Then
            DrawLine1.Pen.Color = ᥳ
            DrawLine1.Pen.Width = ᣓ
            DrawLine1.Pen.Style = ᣪ
            UndoDrawToolStripMenuItem.Enabled = True
            ឋᙂ = ឋᙂ + 1
            gv = gv + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoLine"
            ReDim Preserve ᣬ(gv)
            ᣬ(gv) = "FilledBox"
            ReDim Preserve ᣳ(gv)
            ᣳ(gv) = hv
            ReDim Preserve ᣚ(gv)
            ᣚ(gv) = ᥳ
            ReDim Preserve ᣔ(gv)
            ᣔ(gv) = ᣓ
            ReDim Preserve ᣫ(gv)
            ᣫ(gv) = ᣪ
            ReDim Preserve ᣘ(gv)
            ᣘ(gv) = e.X
            ReDim Preserve ᣎ(gv)
            ᣎ(gv) = e.Y
            ReDim Preserve ᣕ(gv)
            ᣕ(gv) = Points1.XScreenToValue(e.X)
            ReDim Preserve ᣗ(gv)
            ᣗ(gv) = Points1.YScreenToValue(e.Y)
            ReDim Preserve ᣲ(gv)
            ᣲ(gv) = True
        End If

        ' Pattern boxes use their own list indexed by ᡄᙂ, DrawLine8's pen and the tag
        ' "UndoPattern". The x pixel is fixed at 81 and the x value is converted from pixel 80
        ' instead of e.X, so only the vertical position of the press varies between records.
        If ᢋᙂ = True Then
            DrawLine8.Pen.Color = ᥳ
            DrawLine8.Pen.Width = ᣓ
            DrawLine8.Pen.Style = ᣪ
            UndoDrawToolStripMenuItem.Enabled = True
            ឋᙂ = ឋᙂ + 1
            ᡄᙂ = ᡄᙂ + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoPattern"

            ReDim Preserve ᣧ(ᡄᙂ)
            ᣧ(ᡄᙂ) = "PatBox"

            ReDim Preserve ᣨ(ᡄᙂ)
            ᣨ(ᡄᙂ) = hv
            ReDim Preserve ᣩ(ᡄᙂ)
            ᣩ(ᡄᙂ) = ᥳ
            ReDim Preserve ᣡ(ᡄᙂ)
            ᣡ(ᡄᙂ) = ᣓ
            ReDim Preserve ᣦ(ᡄᙂ)
            ᣦ(ᡄᙂ) = ᣪ
            ReDim Preserve ᣛ(ᡄᙂ)
            ᣛ(ᡄᙂ) = 81
            ReDim Preserve ᣢ(ᡄᙂ)
            ᣢ(ᡄᙂ) = Points1.XScreenToValue(80)
            ReDim Preserve ᣝ(ᡄᙂ)
            ᣝ(ᡄᙂ) = e.Y
            ReDim Preserve ᣤ(ᡄᙂ)
            ᣤ(ᡄᙂ) = Points1.YScreenToValue(e.Y)
            ' With GlobUsePatDepths set, the press's y is replaced. The value becomes
            ' GlobTopPatDepth and the pixel is CalcYPosValue of that depth, so every such box
            ' starts at the same depth wherever the click lands vertically.
            If Module2.GlobUsePatDepths = True Then

                ᣝ(ᡄᙂ) = Points1.CalcYPosValue(Module2.GlobTopPatDepth)
                ᣤ(ᡄᙂ) = Module2.GlobTopPatDepth
            End If
            ReDim Preserve nb(ᡄᙂ)
            nb(ᡄᙂ) = True
        End If

        ''''''''''''''''''''''' BOX '''''''''''''''''''''''''''''
        If ᢨ = True Then
            ' Box record, the same gv layout named "Box".
            DrawLine1.Pen.Width = ᣓ
            DrawLine1.Pen.Style = ᣪ
            DrawLine1.Pen.Color = ᥳ

            UndoDrawToolStripMenuItem.Enabled = True
            ឋᙂ = ឋᙂ + 1
            gv = gv + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoLine"
            ReDim Preserve ᣬ(gv)
            ᣬ(gv) = "Box"
            ReDim Preserve ᣳ(gv)
            ᣳ(gv) = hv
            ReDim Preserve ᣚ(gv)
            ᣚ(gv) = ᥳ
            ReDim Preserve ᣔ(gv)
            ᣔ(gv) = ᣓ
            ReDim Preserve ᣫ(gv)
            ᣫ(gv) = ᣪ
            ReDim Preserve ᣘ(gv)
            ᣘ(gv) = e.X
            ReDim Preserve ᣎ(gv)
            ᣎ(gv) = e.Y
            ReDim Preserve ᣕ(gv)
            ᣕ(gv) = Points1.XScreenToValue(e.X)
            ReDim Preserve ᣗ(gv)
            ᣗ(gv) = Points1.YScreenToValue(e.Y)
            ReDim Preserve ᣲ(gv)
            ᣲ(gv) = True
        End If

        ' Ellipse record, the same gv layout named "Ellipse".
        If jb = True Then
            DrawLine1.Pen.Width = ᣓ
            DrawLine1.Pen.Style = ᣪ
            DrawLine1.Pen.Color = ᥳ

            UndoDrawToolStripMenuItem.Enabled = True
            ឋᙂ = ឋᙂ + 1
            gv = gv + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoLine"
            ReDim Preserve ᣬ(gv)
            ᣬ(gv) = "Ellipse"
            ReDim Preserve ᣳ(gv)
            ᣳ(gv) = hv
            ReDim Preserve ᣚ(gv)
            ᣚ(gv) = ᥳ
            ReDim Preserve ᣔ(gv)
            ᣔ(gv) = ᣓ
            ReDim Preserve ᣫ(gv)
            ᣫ(gv) = ᣪ
            ReDim Preserve ᣘ(gv)
            ᣘ(gv) = e.X
            ReDim Preserve ᣎ(gv)
            ᣎ(gv) = e.Y
            ReDim Preserve ᣕ(gv)
            ᣕ(gv) = Points1.XScreenToValue(e.X)
            ReDim Preserve ᣗ(gv)
            ᣗ(gv) = Points1.YScreenToValue(e.Y)
            ReDim Preserve ᣲ(gv)
            ᣲ(gv) = True
        End If

        ' Filled-ellipse record, the same gv layout named "FilledEllipse". This branch runs even
        ' if an earlier gv branch already added a record on this press, giving two records.
        If នᙂ = True Then
            DrawLine1.Pen.Width = ᣓ
            DrawLine1.Pen.Style = ᣪ
            DrawLine1.Pen.Color = ᥳ

            UndoDrawToolStripMenuItem.Enabled = True
            ឋᙂ = ឋᙂ + 1
            gv = gv + 1
            ReDim Preserve ដᙂ(ឋᙂ)
            ដᙂ(ឋᙂ) = "UndoLine"
            ReDim Preserve ᣬ(gv)
            ᣬ(gv) = "FilledEllipse"
            ReDim Preserve ᣳ(gv)
            ᣳ(gv) = hv
            ReDim Preserve ᣚ(gv)
            ᣚ(gv) = ᥳ
            ReDim Preserve ᣔ(gv)
            ᣔ(gv) = ᣓ
            ReDim Preserve ᣫ(gv)
            ᣫ(gv) = ᣪ
            ReDim Preserve ᣘ(gv)
            ᣘ(gv) = e.X
            ReDim Preserve ᣎ(gv)
            ᣎ(gv) = e.Y
            ReDim Preserve ᣕ(gv)
            ᣕ(gv) = Points1.XScreenToValue(e.X)
            ReDim Preserve ᣗ(gv)
            ᣗ(gv) = Points1.YScreenToValue(e.Y)
            ReDim Preserve ᣲ(gv)
            ᣲ(gv) = True
        End If
' Reached both by normal flow and by any error, and nothing runs after it.
lb_error:


    End Sub

End Class

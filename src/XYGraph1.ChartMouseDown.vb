' Handles a mouse press on TChart1 by adding a new drawing item at the click point for each mode
' flag that is set. It first copies the current tool settings into working variables and, when ᣟ
' is set, passes the click to CheckObject1. Each active branch then appends an entry to the undo
' list wy (counter ᝮᙂ) and to its own group of parallel arrays, grown with ReDim Preserve. The
' item is a RectangleTool text box, a symbol record, or a shape record tagged "Line", "FilledBox",
' "Box", "Ellipse" or "FilledEllipse". Every record keeps both the pixel position and the axis
' values that Points1 converts from it.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Drawing
Imports LogicNP.CryptoLicensing.LicensingShieldLibrary

Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    Private Sub aat(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseDown

        ' Any runtime error jumps to endofthis, which simply ends the handler. Records already
        ' appended before the error stay in place, and the remaining branches are skipped.
        On Error GoTo endofthis
        ' The tools' settings under the names the records below are made from: the pen the tool
        ' set on DrawLine1, the text font, the symbol (or strike symbol) and its font.
        vv = DrawLine1.Pen.Color : ᣔ = LineWidth : ᣙ = LineStyle : uw = FillPattern
        If um Then ᤗ = FontName1 : ᤀ = FontSize1 : us = FontBold : ᤚ = FontItalic : ᤛ = FontULine : vi = ColorTranslator.FromOle(FontColor1)
        If ᙋᙂ Then ᤗ = NewSymbolFontName : ᤀ = NewSymbolFontSize : us = NewSymbolFontBold : ᤚ = NewSymbolFontItalic : ᤛ = NewSymbolFontUnderline : vi = SelectedColor : ᙇᙂ = SelSymbol1 : ᤙ = GlobStrike1
        ' This runs after the previous line, so when symbolv is also set it overrides that line's
        ' font name, size, symbol, strike value and colour. For example, ᤗ ends as
        ' ChangeStrikeTool rather than NewSymbolFontName. When neither flag is set, the working
        ' font variables keep whatever values they held from an earlier click.
        If ᙋᙂ And symbolv Then ᤗ = ChangeStrikeTool : ᤀ = ChangeSymbSize5 : ᙇᙂ = CreatedSym5 : ᤙ = SymbValue5 : vi = drawcoltemp

        ᣉ = e.X
        ᣊ = e.Y

        If ᣟ Then
            ' CheckObject1 runs before any record is added, so it sees the arrays as they were
            ' before this click.
            CheckObject1(e.X, e.Y)
        End If

        If um Then
            ᝮᙂ = ᝮᙂ + 1
            ' Each counter is incremented before its array is resized to that upper bound, so the
            ' new entry always lands in the last slot. For example, ᝮᙂ going from 3 to 4 makes wy
            ' hold indices 0 to 4, and the entry is written at 4.
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoText"
            uo = uo + 1
            ReDim Preserve zd(uo)
            ' The new tool is attached to TChart1's chart and kept in zd at index uo. The arrays
            ' resized below share that same index, so one uo value ties the tool to its saved
            ' font, text and position.
            zd(uo) = New Steema.TeeChart.Tools.RectangleTool(Me.TChart1.Chart)
            With zd(uo)
                .PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                .AllowResize = True
                .AllowEdit = True
                .AllowDrag = True
                .AutoSize = True
                .Shape.Transparent = True
                .Shape.Font.Color = vi
                .Shape.Font.Name = ᤗ
                .Shape.Font.Size = ᤀ
                .Shape.Font.Bold = us
                .Shape.Font.Italic = ᤚ
                .Shape.Font.Underline = ᤛ
                .Shape.CustomPosition = True
                .Text = "Enter Text"
                .EndEdit()

                ' The Graphics3D font is set to match the text tool's font first, so that
                ' TextWidth below measures "Enter Text" with the same face and size. Setting the
                ' unit to pixels matches the tool's pixel PositionUnits.
                Points1.Chart.Graphics3D.Font.Name = ᤗ
                Points1.Chart.Graphics3D.Font.Size = ᤀ
                Points1.Chart.Graphics3D.Font.Italic = ᤚ
                Points1.Chart.Graphics3D.Font.Bold = us
                Points1.Chart.Graphics3D.Font.Underline = ᤛ
                Points1.Chart.Graphics3D.Font.Color = vi
                Points1.Chart.Graphics3D.Font.Unit = GraphicsUnit.Pixel
                .Height = .Shape.Font.DrawingFont.Height
                .Width = Points1.Chart.Graphics3D.TextWidth("Enter Text")

                .Left = e.X
                ' This centres the box vertically on the click. For example, e.Y = 200 with a
                ' bounds height of 20 gives Top = 190.
                .Top = e.Y - .Bounds.Height / 2
                .Shape.Visible = True

                ReDim Preserve ᤊ(uo)
                ReDim Preserve ᤅ(uo)
                ReDim Preserve ᤆ(uo)
                ReDim Preserve ᤇ(uo)
                ReDim Preserve ᤈ(uo)
                ReDim Preserve ᤉ(uo)
                ReDim Preserve ᢱ(uo)
                ReDim Preserve ᣒ(uo)
                ReDim Preserve ᣓ(uo)
                ReDim Preserve ᝰᙂ(uo)
                ReDim Preserve wz(uo)
                ReDim Preserve ᣥ(uo)

                ᣥ(uo) = True
                ᢱ(uo) = "Enter Text"
                ᤊ(uo) = vi
                ᤅ(uo) = ᤗ
                ᤆ(uo) = ᤀ
                ᤇ(uo) = us
                ᤈ(uo) = ᤚ
                ᤉ(uo) = ᤛ
                ᣒ(uo) = zd(uo).Left
                ᣓ(uo) = zd(uo).Top
                ᝰᙂ(uo) = Points1.XScreenToValue(ᣒ(uo))
                ' The X value comes from the stored Left, which equals e.X, while the Y value
                ' comes from e.Y rather than Top. The saved Y therefore refers to the click point,
                ' not the box's upper edge.
                wz(uo) = Points1.YScreenToValue(e.Y)
                .Active = True
                .Shape.Visible = True
            End With
            UndoDrawToolStripMenuItem.Enabled = True
            UndoDrawToolStripMenuItem.Enabled = True
        End If

        If ᙋᙂ Then
            ᙘᙂ = True

            ᝮᙂ = ᝮᙂ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoSymbol"
            ᙊᙂ = ᙊᙂ + 1
            ' The symbol arrays all share the index ᙊᙂ. Each holds one property of the same placed
            ' symbol: pixel X and Y, the axis values, the symbol, its font settings, colour, a
            ' flag and the strike value.
            ReDim Preserve ᙈᙂ(ᙊᙂ)
            ReDim Preserve ᙉᙂ(ᙊᙂ)
            ReDim Preserve zz(ᙊᙂ)
            ReDim Preserve aaa(ᙊᙂ)
            ReDim Preserve ᙆᙂ(ᙊᙂ)
            ReDim Preserve ᤎ(ᙊᙂ)
            ReDim Preserve ᤒ(ᙊᙂ)
            ReDim Preserve ᤍ(ᙊᙂ)
            ReDim Preserve ᤑ(ᙊᙂ)
            ReDim Preserve ur(ᙊᙂ)
            ReDim Preserve ᤏ(ᙊᙂ)
            ReDim Preserve ᣣ(ᙊᙂ)
            ReDim Preserve ᤖ(ᙊᙂ)

            ᙈᙂ(ᙊᙂ) = e.X
            ᙉᙂ(ᙊᙂ) = e.Y
            zz(ᙊᙂ) = Points1.XScreenToValue(ᙈᙂ(ᙊᙂ))
            aaa(ᙊᙂ) = Points1.YScreenToValue(ᙉᙂ(ᙊᙂ))
            ᙆᙂ(ᙊᙂ) = ᙇᙂ
            ᤍ(ᙊᙂ) = ᤗ
            ᤎ(ᙊᙂ) = ᤀ
            ᤏ(ᙊᙂ) = us
            ur(ᙊᙂ) = ᤚ
            ᤑ(ᙊᙂ) = ᤛ
            ᤒ(ᙊᙂ) = vi
            ᣣ(ᙊᙂ) = True
            ᤖ(ᙊᙂ) = ᤙ
            UndoDrawToolStripMenuItem.Enabled = True
        End If
        ' Only um is cleared here, so one text box is placed per activation of that mode. The
        ' other mode flags stay set, and each later click adds another record.
        um = False

        ' All five shape branches below share the counter ᢰ and the same arrays. They write the
        ' same undo tag "UndoLine" to wy, and the shape kind is recorded only in ᣞ.
        If ul Then

            ᝮᙂ = ᝮᙂ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoLine"
            ᢰ = ᢰ + 1
            UndoDrawToolStripMenuItem.Enabled = True

            ' The pen is reapplied from the values captured at the top: the colour read from
            ' DrawLine1 itself, and the width and style taken from LineWidth and LineStyle.
            DrawLine1.Pen.Color = vv
            DrawLine1.Pen.Width = ᣔ
            DrawLine1.Pen.Style = ᣙ

            ReDim Preserve ᣝ(ᢰ)
            ' Selection is turned off on DrawLine1 only in this branch; the other shape branches
            ' leave it unchanged.
            DrawLine1.EnableSelect = False
            ReDim Preserve ᣞ(ᢰ)
            ᣞ(ᢰ) = "Line"
            ReDim Preserve ᣚ(ᢰ)
            ᣚ(ᢰ) = uw

            ReDim Preserve ᣛ(ᢰ)
            ᣛ(ᢰ) = vv
            ReDim Preserve ᣕ(ᢰ)
            ᣕ(ᢰ) = ᣔ

            ReDim Preserve ᣝ(ᢰ)
            ᣝ(ᢰ) = ᣙ
            ReDim Preserve ᣍ(ᢰ)
            ᣍ(ᢰ) = e.X

            ReDim Preserve ᣏ(ᢰ)
            ᣏ(ᢰ) = e.Y

            ReDim Preserve ᣖ(ᢰ)
            ᣖ(ᢰ) = Points1.XScreenToValue(e.X)

            ReDim Preserve ᣀ(ᢰ)
            ᣀ(ᢰ) = Points1.YScreenToValue(e.Y)

            ReDim Preserve ᣤ(ᢰ)
            ᣤ(ᢰ) = True
        End If

        ' This branch keeps the same record layout as the line branch and differs only in the kind
        ' string stored in ᣞ.
        If ចᙂ Then
            DrawLine1.Pen.Color = vv
            DrawLine1.Pen.Width = ᣔ
            DrawLine1.Pen.Style = ᣙ
            UndoDrawToolStripMenuItem.Enabled = True
            ᝮᙂ = ᝮᙂ + 1
            ᢰ = ᢰ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoLine"

            ReDim Preserve ᣞ(ᢰ)
            ᣞ(ᢰ) = "FilledBox"
            ReDim Preserve ᣚ(ᢰ)
            ᣚ(ᢰ) = uw

            ReDim Preserve ᣛ(ᢰ)
            ᣛ(ᢰ) = vv
            ReDim Preserve ᣕ(ᢰ)
            ᣕ(ᢰ) = ᣔ

            ReDim Preserve ᣝ(ᢰ)
            ᣝ(ᢰ) = ᣙ
            ReDim Preserve ᣍ(ᢰ)
            ᣍ(ᢰ) = e.X

            ReDim Preserve ᣏ(ᢰ)
            ᣏ(ᢰ) = e.Y

            ReDim Preserve ᣖ(ᢰ)
            ᣖ(ᢰ) = Points1.XScreenToValue(e.X)

            ReDim Preserve ᣀ(ᢰ)
            ᣀ(ᢰ) = Points1.YScreenToValue(e.Y)

            ReDim Preserve ᣤ(ᢰ)
            ᣤ(ᢰ) = True
        End If

        ' This branch stores the same fields as the previous shape branches, with the kind set to
        ' "Box".
        If uk Then
            DrawLine1.Pen.Width = ᣔ
            DrawLine1.Pen.Style = ᣙ
            DrawLine1.Pen.Color = vv
            UndoDrawToolStripMenuItem.Enabled = True
            ᝮᙂ = ᝮᙂ + 1
            ᢰ = ᢰ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoLine"

            ReDim Preserve ᣞ(ᢰ)
            ᣞ(ᢰ) = "Box"
            ReDim Preserve ᣚ(ᢰ)
            ᣚ(ᢰ) = uw

            ReDim Preserve ᣛ(ᢰ)
            ᣛ(ᢰ) = vv
            ReDim Preserve ᣕ(ᢰ)
            ᣕ(ᢰ) = ᣔ

            ReDim Preserve ᣝ(ᢰ)
            ᣝ(ᢰ) = ᣙ
            ReDim Preserve ᣍ(ᢰ)
            ᣍ(ᢰ) = e.X

            ReDim Preserve ᣏ(ᢰ)
            ᣏ(ᢰ) = e.Y

            ReDim Preserve ᣖ(ᢰ)
            ᣖ(ᢰ) = Points1.XScreenToValue(e.X)

            ReDim Preserve ᣀ(ᢰ)
            ᣀ(ᢰ) = Points1.YScreenToValue(e.Y)

            ReDim Preserve ᣤ(ᢰ)
            ᣤ(ᢰ) = True
        End If

        ' This branch stores the same fields, with the kind set to "Ellipse".
        If ᝈᙂ Then
            DrawLine1.Pen.Width = ᣔ
            DrawLine1.Pen.Style = ᣙ
            DrawLine1.Pen.Color = vv
            UndoDrawToolStripMenuItem.Enabled = True
            ᝮᙂ = ᝮᙂ + 1
            ᢰ = ᢰ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoLine"

            ReDim Preserve ᣞ(ᢰ)
            ᣞ(ᢰ) = "Ellipse"
            ReDim Preserve ᣚ(ᢰ)
            ᣚ(ᢰ) = uw

            ReDim Preserve ᣛ(ᢰ)
            ᣛ(ᢰ) = vv
            ReDim Preserve ᣕ(ᢰ)
            ᣕ(ᢰ) = ᣔ

            ReDim Preserve ᣝ(ᢰ)
            ᣝ(ᢰ) = ᣙ
            ReDim Preserve ᣍ(ᢰ)
            ᣍ(ᢰ) = e.X

            ReDim Preserve ᣏ(ᢰ)
            ᣏ(ᢰ) = e.Y

            ReDim Preserve ᣖ(ᢰ)
            ᣖ(ᢰ) = Points1.XScreenToValue(e.X)

            ReDim Preserve ᣀ(ᢰ)
            ᣀ(ᢰ) = Points1.YScreenToValue(e.Y)

            ReDim Preserve ᣤ(ᢰ)
            ᣤ(ᢰ) = True
        End If

        ' This branch stores the same fields, with the kind set to "FilledEllipse".
        If ងᙂ Then
            DrawLine1.Pen.Width = ᣔ
            DrawLine1.Pen.Style = ᣙ
            DrawLine1.Pen.Color = vv

            UndoDrawToolStripMenuItem.Enabled = True
            ᝮᙂ = ᝮᙂ + 1
            ᢰ = ᢰ + 1
            ReDim Preserve wy(ᝮᙂ)
            wy(ᝮᙂ) = "UndoLine"

            ReDim Preserve ᣞ(ᢰ)
            ᣞ(ᢰ) = "FilledEllipse"
            ReDim Preserve ᣚ(ᢰ)
            ᣚ(ᢰ) = uw

            ReDim Preserve ᣛ(ᢰ)
            ᣛ(ᢰ) = vv
            ReDim Preserve ᣕ(ᢰ)
            ᣕ(ᢰ) = ᣔ


            ReDim Preserve ᣝ(ᢰ)
            ᣝ(ᢰ) = ᣙ
            ReDim Preserve ᣍ(ᢰ)
            ᣍ(ᢰ) = e.X

            ReDim Preserve ᣏ(ᢰ)
            ᣏ(ᢰ) = e.Y

            ReDim Preserve ᣖ(ᢰ)
            ᣖ(ᢰ) = Points1.XScreenToValue(e.X)

            ReDim Preserve ᣀ(ᢰ)
            ᣀ(ᢰ) = Points1.YScreenToValue(e.Y)

            ReDim Preserve ᣤ(ᢰ)
            ᣤ(ᢰ) = True
        End If

        ' Exit Sub keeps the normal path from reaching the error label. That label has no code
        ' after it, so both paths end the same way.
        Exit Sub


endofthis:

    End Sub

End Class

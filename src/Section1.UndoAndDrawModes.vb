' Undo and drawing-mode commands for the chart form. Each drawn item leaves a tag in the Undo
' array, with Undopoin at the newest tag. Undo1 pops one tag, removes the matching pattern, line,
' text annotation or symbol, and shrinks that kind's parallel arrays to the new count. The mode
' subs call UnDoStatus, set flags and arm the DrawLine1 tool with a pen and style for user drawing
' on TChart1. The delete-all subs tear down annotations and the lines of DrawLine1, DrawLine5 and
' DrawLine6, then zero the item counters. Several dialog subs copy font and colour choices into
' shared fields, and treat CancelSelect or Cancel1 at -1 as a one-shot cancel flag that is reset
' to 0 when read.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports LogicNP.CryptoLicensing
Imports LogicNP
Imports Microsoft.VisualBasic
Imports Steema
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Printing

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes at most one item per call, chosen by the tag at Undo(Undopoin). Stale tags are
    ''' discarded first, then one of four branches pops the item and exits. Whenever the pointer
    ''' reaches 0 it is clamped there and the Undo menu item is disabled.
    ''' </summary>
    Sub Undo1()
        ' Any runtime error jumps to the empty label at the end, so the sub returns silently with
        ' whatever counters it had already changed.
        On Error GoTo line220
        ToUndoNames()


        ' With nothing on the undo stack the menu item is switched off and the pointer is forced
        ' back to 0 before anything is indexed.
        If Undopoin <= 0 Then
            UndoDrawToolStripMenuItem.Enabled = False
            Undopoin = 0
            Exit Sub

        End If
119:    If Undo(Undopoin) = "UndoPattern" AndAlso PatDown(numRun) = False Then
            ' Reached when the newest tag is a pattern whose PatDown flag is already False. The
            ' tag is dropped and the check repeats through the GoTo, so an item that is already
            ' gone never uses up an undo.
            Undopoin = Undopoin - 1
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            GoTo 119
        End If
133:    If Undo(Undopoin) = "UndoText" AndAlso CType(Me.TypeTextArray(numtext), Steema.TeeChart.Tools.Tool).Active = False Then
            ' Same skipping for text, where an annotation counts as gone when its tool is no
            ' longer Active rather than through a flag array.
            Undopoin = Undopoin - 1
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            GoTo 133
        End If
149:    If Undo(Undopoin) = "UndoLine" AndAlso LineDown(numline1) = False Then
            Undopoin = Undopoin - 1
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            GoTo 149
        End If
163:    If Undo(Undopoin) = "UndoSymbol" AndAlso SymbolDown(numsymbol1) = False Then
            Undopoin = Undopoin - 1
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            GoTo 163
        End If
        ' Example: numRun 3, Undopoin 5, Undo(5) "UndoPattern". PatDown(3) becomes False, numRun
        ' becomes 2 and Undopoin becomes 4, and every pattern array is cut to upper bound 2.
        If Undo(Undopoin) = "UndoPattern" And numRun > 0 Then
            PatDown(numRun) = False
            numRun = numRun - 1
            Undopoin = Undopoin - 1
            UndoStatus1 = "PatternBox"
            ' Each pattern property lives in its own array indexed by pattern number. Shrinking
            ' all of them together keeps their upper bound equal to numRun, so the next pattern
            ' added reuses the freed slot.
            ReDim Preserve PatStatus(numRun)
            ReDim Preserve FB(numRun)
            ReDim Preserve FillColor(numRun)
            ReDim Preserve LTh(numRun)
            ReDim Preserve LDash(numRun)
            ReDim Preserve PtX1(numRun)
            ReDim Preserve ValX1(numRun)
            ReDim Preserve PtY1(numRun)
            ReDim Preserve ValY1(numRun)
            ReDim Preserve PtX2(numRun)
            ReDim Preserve ValX2(numRun)
            ReDim Preserve PtY2(numRun)
            ReDim Preserve ValY2(numRun)
            ReDim Preserve PatDown(numRun)
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            ' The pattern is not a chart object, so the repaint is what makes it vanish from
            ' TChart1. Exit Sub keeps this to one undo per call.
            Me.TChart1.Refresh()
            Exit Sub
        End If
        If Undo(Undopoin) = "UndoLine" And Me.DrawLine1.Lines.Count > 0 Then
            ' The counter is resynced with the tool's real list. Example: Lines.Count 4 and
            ' numline1 3 give numline1 = 4, so Lines(3), the last line, is deleted and numline1
            ' ends at 3.
            If numline1 <> Me.DrawLine1.Lines.Count Then
                numline1 = Me.DrawLine1.Lines.Count
            End If
            ' DrawLine1 removes lines through its selection, so the last line is selected first
            ' and then deleted.
            Me.DrawLine1.Selected = Me.DrawLine1.Lines(numline1 - 1)
            Me.DrawLine1.DeleteSelected()
            LineDown(numline1) = False
            numline1 = numline1 - 1
            Undopoin = Undopoin - 1
            UndoStatus1 = "UndoLine"
            ReDim Preserve AxesDash(numline1)
            ReDim Preserve AxesLineStatus(numline1)
            ReDim Preserve AxesPat(numline1)
            ReDim Preserve AxesColor(numline1)
            ReDim Preserve AxesWidth(numline1)
            ReDim Preserve AxesDash(numline1)
            ReDim Preserve LType(numline1)
            ReDim Preserve LSlope(numline1)
            ReDim Preserve PtX31(numline1)
            ReDim Preserve PtY31(numline1)
            ReDim Preserve LineDown(numline1)
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            Me.TChart1.Refresh()
            Exit Sub
        End If
        ' Both conditions must hold: a positive text counter and a non-empty TypeTextArray.
        If Undo(Undopoin) = "UndoText" And numtext > 0 Then
            If Undo(Undopoin) = "UndoText" And Me.TypeTextArray.Length > 0 Then
                Fb1(numtext) = False
                ' The counter is lowered first, so numtext + 1 below names the annotation being
                ' removed.
                numtext = numtext - 1
                Undopoin = Undopoin - 1
                ' Editing is ended before the tool is deactivated and disposed, and only then are
                ' the text arrays cut to the new count.
                CType(Me.TypeTextArray(numtext + 1), Steema.TeeChart.Tools.Annotation).EndEdit()
                CType(Me.TypeTextArray(numtext + 1), Steema.TeeChart.Tools.Tool).Active = False
                CType(Me.TypeTextArray(numtext + 1), System.ComponentModel.Component).Dispose()
                UndoStatus1 = "UndoText"


                ReDim Preserve TextColor(numtext)
                ReDim Preserve TxtStr(numtext)
                ReDim Preserve TextRot(numtext)
                ReDim Preserve TextItalic(numtext)
                ReDim Preserve TextBold(numtext)
                ReDim Preserve TextUnderline(numtext)
                ReDim Preserve TxtFontName(numtext)
                ReDim Preserve TxtPosX1(numtext)
                ReDim Preserve TxtPosY1(numtext)
                ReDim Preserve PosX2(numtext)
                ReDim Preserve PosY2(numtext)
                ReDim Preserve PosY2(numtext)
                ReDim Preserve Fb1(numtext)
                If Undopoin <= 0 Then
                    Me.UndoDrawToolStripMenuItem.Enabled = False
                    Undopoin = 0
                End If
                Me.TChart1.Refresh()
                Exit Sub
            End If
        End If
        ' Symbols have no tool object here; undoing one only clears its SymbolDown flag, shrinks
        ' its arrays and repaints.
        If Undo(Undopoin) = "UndoSymbol" And numsymbol1 > 0 Then
            UndoStatus1 = "UndoSymbol"
            SymbolDown(numsymbol1) = False
            numsymbol1 = numsymbol1 - 1
            Undopoin = Undopoin - 1
            ReDim Preserve SymbolWidth(numsymbol1)
            ReDim Preserve SymbolHeight(numsymbol1)
            ReDim Preserve PtX2XY(numsymbol1)
            ReDim Preserve PtY2XY(numsymbol1)
            ReDim Preserve SPosX(numsymbol1)
            ReDim Preserve SPosY(numsymbol1)
            ReDim Preserve SymbolColor(numsymbol1)
            ReDim Preserve SymbolName(numsymbol1)
            ReDim Preserve SymbolHor(numsymbol1)
            ReDim Preserve SymbolVer(numsymbol1)
            ReDim Preserve SymbolRot(numsymbol1)
            ReDim Preserve SymbolDown(numsymbol1)
            ReDim Preserve SelSymSize(numsymbol1)
            If Undopoin <= 0 Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
                Undopoin = 0
            End If
            Me.TChart1.Refresh()

        End If
850:    Exit Sub
line220:

    End Sub
    ''' <summary>
    ''' Asks for confirmation, then removes every text annotation and every line of the three
    ''' DrawLine tools, and resets the mode flags and counters. Cancel1 records the answer: 0 for
    ''' Yes, -1 for No.
    ''' </summary>
    Private Sub DeleteAll1_Click()
        On Error GoTo 300
        Sect1 = "This will delete all. Do you want to delete all drawings and text?"

        Dim Title As String, Answer As DialogResult

        Title = "Delete All?"    ' Define title.

        Answer = MessageBox.Show(Sect1, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)  ' Get user's action.

        If Answer = DialogResult.Yes Then    ' User chose Yes.

            Cancel1 = 0
        End If
        If Answer = DialogResult.No Then    ' User chose No.

            Cancel1 = -1
            Exit Sub
        End If
        ' Annotations are indexed from 1 to numtext. Each one ends its edit, is deactivated and
        ' disposed before the next.
        For i1 As Integer = 1 To numtext Step 1


            CType(Me.TypeTextArray(i1), Steema.TeeChart.Tools.Annotation).EndEdit()
            CType(Me.TypeTextArray(i1), Steema.TeeChart.Tools.Tool).Active = False

            CType(Me.TypeTextArray(i1), System.ComponentModel.Component).Dispose()
            CType(Me.TypeTextArray(i1), Steema.TeeChart.Drawing.TeeBase).Invalidate()

        Next i1
        Dim y As Integer = Me.DrawLine1.Lines.Count - 1
        ' Deleting from the last index down keeps the lower indices valid while the list shrinks.
        For i1 As Integer = y To 0 Step -1
            Me.DrawLine1.Selected = Me.DrawLine1.Lines(i1)
            Me.DrawLine1.DeleteSelected()

        Next
        Me.DrawLine1.Lines.Clear()

        Dim y3 As Integer = Me.DrawLine5.Lines.Count - 1
        ' RemoveAt stops at index 1; the Clear that follows removes whatever remains.
        For i1 As Integer = y3 To 1 Step -1
            Me.DrawLine5.Lines.RemoveAt(i1)

        Next
        Me.DrawLine5.Lines.Clear()

        Dim y4 As Integer = Me.DrawLine6.Lines.Count - 1
        For i1 As Integer = y4 To 1 Step -1
            Me.DrawLine6.Lines.RemoveAt(i1)

        Next
        Me.DrawLine6.Lines.Clear()

        ' After UnDoStatus, every drawing mode is turned off and every item counter is set to 0,
        ' so the next item drawn starts again at index 1.
        UnDoStatus()
        BoxDraw = False
        RectDraw = False
        CrossStatus = False
        CrossStatus2 = False
        TextDraw = False
        SymbolDraw = False
        DrawAvibility = False
        StartTextEdit = False
        PaintOn = False
        StartSymbolEdit = False
        TextFill = False
        numline = 0
        SelectPat = 0
        numsymbol1 = 0
        numRect = 0
        numtext = 0
        PixPCm1 = 0
        numline1 = 0
        numEdraw = 0
        numRun = 0
        CurrentYear = 0
        FilledEllipseDraw = False
        FilledBoxDraw = False
        AxesSelect = False
        CleanSelect = 0
        Me.DrawLine1.EnableDraw = False

        BitLib = False
        BitMul = False
        BitDiv = False
        ReadPoint = False
        Me.DrawLine7.Active = False
        numCircle = 0

        ' Draw repaints the chart immediately, without the removed items.
        Me.TChart1.Draw()
660:    Exit Sub

300:
    End Sub
    ''' <summary>
    ''' Same teardown as DeleteAll1_Click but with no prompt, so Cancel1 is left untouched.
    ''' </summary>
    Sub DeleteAll2()

        On Error GoTo 300


        For i1 As Integer = 1 To numtext Step 1


            CType(Me.TypeTextArray(i1), Steema.TeeChart.Tools.Annotation).EndEdit()
            CType(Me.TypeTextArray(i1), Steema.TeeChart.Tools.Tool).Active = False
            CType(Me.TypeTextArray(i1), System.ComponentModel.Component).Dispose()
            CType(Me.TypeTextArray(i1), Steema.TeeChart.Drawing.TeeBase).Invalidate()

        Next i1
        Dim y As Integer = Me.DrawLine1.Lines.Count - 1
        ' Unlike the prompted version, this loop stops at index 1 and leaves index 0 to the Clear
        ' that follows.
        For i1 As Integer = y To 1 Step -1
            Me.DrawLine1.Selected = Me.DrawLine1.Lines(i1)
            Me.DrawLine1.DeleteSelected()
        Next

        Me.DrawLine1.Lines.Clear()
        Dim y3 As Integer = Me.DrawLine5.Lines.Count - 1
        For i1 As Integer = y3 To 1 Step -1
            Me.DrawLine5.Lines.RemoveAt(i1)

        Next
        Me.DrawLine5.Lines.Clear()
        Dim y4 As Integer = Me.DrawLine6.Lines.Count - 1
        For i1 As Integer = y4 To 1 Step -1
            Me.DrawLine6.Lines.RemoveAt(i1)

        Next
        Me.DrawLine6.Lines.Clear()

        UnDoStatus()
        BoxDraw = False
        RectDraw = False
        CrossStatus = False
        CrossStatus2 = False
        TextDraw = False
        SymbolDraw = False
        DrawAvibility = False
        StartTextEdit = False
        PaintOn = False
        StartSymbolEdit = False
        TextFill = False
        numline = 0
        SelectPat = 0
        numsymbol1 = 0
        numRect = 0
        numtext = 0
        PixPCm1 = 0
        numline1 = 0
        numEdraw = 0
        numRun = 0
        CurrentYear = 0
        FilledEllipseDraw = False
        FilledBoxDraw = False
        AxesSelect = False
        CleanSelect = 0
        Me.DrawLine1.EnableDraw = False

        BitLib = False
        BitMul = False
        BitDiv = False
        ReadPoint = False
        Me.DrawLine7.Active = False
        numCircle = 0

        Me.TChart1.Draw()
660:    Exit Sub

300:
    End Sub

    ''' <summary>
    ''' Sets the ellipse flags and arms DrawLine1 in Ellipse style with a 1-pixel pen in UndoColor.
    ''' EnableDraw lets the user draw the shape with DrawLine1.
    ''' </summary>
    Sub Ellipse1()

        UnDoStatus()
        EllipseDraw = True
        CircleDraw = True
        jb = True
        Me.DrawLine1.Active = True
        Me.DrawLine1.Pen.Color = UndoColor

        Me.DrawLine1.Pen.Width = 1
        Me.DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
        Me.DrawLine1.EnableDraw = True
55:
    End Sub
    ''' <summary>
    ''' The chosen font and colour are copied into the NewText fields and FontPickerColor. A dialog
    ''' cancel or a pending CancelSelect of -1 leaves them unchanged.
    ''' </summary>
    Sub ChangeFonts()
        On Error GoTo 1000

        Me.FontDialog1.ShowColor = True

        If Me.FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' CancelSelect is consumed here: a -1 set elsewhere aborts once and is reset to 0.
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If

        NewTextFont = Me.FontDialog1.Font.Name
        NewTextSize = Me.FontDialog1.Font.Size
        NewTextBold = Me.FontDialog1.Font.Bold
        NewTextItalic = Me.FontDialog1.Font.Italic
        NewTextUnderline = Me.FontDialog1.Font.Underline
        FontPickerColor = Me.FontDialog1.Color

190:    Exit Sub

1000:


    End Sub

    ''' <summary>
    ''' Font2 reports a cancel through Cancel1 = -1, which is reset here. Otherwise the symbol font
    ''' from NewSymbolFont and NewSymbolColor becomes the current text font and symbol editing
    ''' starts.
    ''' </summary>
    Sub SymbolText()
        On Error GoTo 1000


        Font2.ShowDialog()

        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        UnDoStatus()
        TextFill = True
        StartSymbolEdit = True
        ᙛᙂ = True
        NewTextFont = NewSymbolFont.Name

        NewTextSize = NewSymbolFont.Size
        NewTextBold = NewSymbolFont.Bold
        NewTextItalic = NewSymbolFont.Italic
        NewTextUnderline = NewSymbolFont.Underline
        FontPickerColor = NewSymbolColor
        ' With no symbol selected the font is still taken over, but SelectChar1 and GlobalStrike
        ' keep their previous values.
        If SelSymbol <= 0 Then Exit Sub
        SelectChar1 = SelSymbol
        GlobalStrike = GlobStrike
88:

        Exit Sub
1000:


    End Sub

    ''' <summary>
    ''' Only calls UnDoStatus; no drawing tool is armed here.
    ''' </summary>
    Sub PenDraw1()

        UnDoStatus()

190:

    End Sub


    ''' <summary>
    ''' The picked colour goes into both ColorChoice and FontPickerColor; a cancelled dialog changes
    ''' neither.
    ''' </summary>
    Sub Color1()

        On Error GoTo 1000

        If Me.ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If

        ColorChoice = Me.ColorDialog1.Color
        FontPickerColor = ColorChoice
1000:
    End Sub

    ''' <summary>
    ''' Rectangle counterpart of Ellipse1: sets the box flags and arms DrawLine1 in Rectangle style
    ''' with the same pen.
    ''' </summary>
    Sub BoxDraw1()


        UnDoStatus()
        BoxDraw = True
        RectDraw = True
        ᢨ = True
        Me.DrawLine1.Active = True
        Me.DrawLine1.Pen.Color = UndoColor

        Me.DrawLine1.Pen.Width = 1
        Me.DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
        Me.DrawLine1.EnableDraw = True

    End Sub

    ''' <summary>
    ''' Copies FillPat1 into HatchStylePat1 before UnDoStatus runs, then arms DrawLine1 for a
    ''' rectangle in filled-box mode.
    ''' </summary>
    Sub FilledBoxDraw1()

        HatchStylePat1 = FillPat1

        UnDoStatus()
        FilledBoxDraw = True
        RectDraw = True
        បᙂ = True
        Me.DrawLine1.Active = True
        Me.DrawLine1.Pen.Color = UndoColor

        Me.DrawLine1.Pen.Width = 1
        Me.DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
        Me.DrawLine1.EnableDraw = True


    End Sub

    ''' <summary>
    ''' Filled variant of Ellipse1, taking its hatch pattern from FillPat1 just as FilledBoxDraw1
    ''' does.
    ''' </summary>
    Sub FilledEllipseDraw1()

        HatchStylePat1 = FillPat1

        UnDoStatus()
        FilledEllipseDraw = True
        CircleDraw = True
        នᙂ = True
        Me.DrawLine1.Active = True
        Me.DrawLine1.Pen.Color = UndoColor

        Me.DrawLine1.Pen.Width = 1
        Me.DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
        Me.DrawLine1.EnableDraw = True

    End Sub

    Sub DisplayGrid()

        Exit Sub

    End Sub


    ''' <summary>
    ''' Font settings come from the Glob fields left by the TypeTextBox1 dialog. Text placement is
    ''' armed only when that dialog did not set CancelSelect to -1.
    ''' </summary>
    Sub InsertTextBox1()
        TypeTextBox1.ShowDialog()
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        NewTextFont = GlobNewTextFont

        NewTextSize = GlobNewTextSize
        NewTextBold = GlobNewTextBold
        NewTextItalic = GlobNewTextItalic
        NewTextUnderline = GlobNewTextUnderline
        FontPickerColor = GlobFontColor
        UnDoStatus()
        TextDraw = True
        StartTextEdit = True
        ᢪ = True
    End Sub

    ''' <summary>
    ''' ToUndoNames runs at the start of Undo1 and FromUndoNames after it, so one menu click
    ''' performs at most one undo between them.
    ''' </summary>
    Private Sub UndoDrawToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoDrawToolStripMenuItem.Click
        Undo1()
        FromUndoNames()
    End Sub
    ''' <summary>
    ''' Sets the axes title font; the colour comes from UndoColor, not from the dialog.
    ''' </summary>
    Private Sub AxesFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AxesFontToolStripMenuItem.Click
        On Error GoTo 1000

        ' Colour selection is hidden in the dialog, because the colour used below is UndoColor.
        Me.FontDialog1.ShowColor = False
        If Me.FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If

        ' AxesTextTool is switched off before the new font values are stored, and InitXY is called
        ' last.
        Me.AxesTextTool.Active = False

        AxesTColor1 = ColorTranslator.ToOle(UndoColor)

        AxesTFont1 = Me.FontDialog1.Font.Name
        AxesTFontSize1 = Me.FontDialog1.Font.Size
        AxesTFontItalic1 = Me.FontDialog1.Font.Italic
        AxesTFontBold1 = Me.FontDialog1.Font.Bold
        AxesTFontUnderline1 = Me.FontDialog1.Font.Underline
        AxesTFontStrikeOut1 = Me.FontDialog1.Font.Strikeout
        ' AxesTColor1 holds the colour in the OLE integer form (ColorTranslator.ToOle above), as
        ' AxesTFontColor1 does.
        AxesTFontColor1 = AxesTColor1
        InitXY()

100:    Exit Sub

1000:

    End Sub

    ''' <summary>
    ''' This handler does not check CancelSelect; only the dialog's own OK or Cancel decides whether
    ''' the label font changes.
    ''' </summary>
    Private Sub AxesLabelFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AxesLabelFontToolStripMenuItem.Click
        On Error GoTo 1000

        ' The label colour is chosen here with the font; InitXY reads it in the OLE form.
        Me.FontDialog1.ShowColor = True
        If Me.FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        AxesFont1 = Me.FontDialog1.Font.Name
        AxesFontSize1 = Me.FontDialog1.Font.Size
        AxesFontItalic1 = Me.FontDialog1.Font.Italic
        AxesFontBold1 = Me.FontDialog1.Font.Bold
        AxesFontUnderline1 = Me.FontDialog1.Font.Underline
        AxesFontStrikeOut1 = Me.FontDialog1.Font.Strikeout
        AxesFontColor1 = ColorTranslator.ToOle(Me.FontDialog1.Color)
        InitXY()
        ' InitXY applies the stored label settings; Draw then repaints the chart right away.
        TChart1.Draw()

1000:
    End Sub
End Class

Option Strict Off
Option Explicit On
Imports FlexCell
Imports LogicNP.CryptoLicensing
Imports System.Math
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrinterSettings

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

#Region "Variable Definitions"
    ''Set up global variables
    Dim ᢊ() As Single 'Symbol number
    ''' <summary>
    ''' ConvertSymbol writes the range-checked value back here, so an out-of-range code is replaced
    ''' by 5.
    ''' </summary>
    Dim ᢡ() As Single 'Symbol number (original scale)
    ''' <summary>
    ''' ᣊ is the end y and ᣋ the start y of every line PlotTemplates draws.
    ''' </summary>
    Dim ᣊ As Single
    Dim ᣋ As Single
    ''' <summary>
    ''' Set by PlotTemplates from the template number. ᡩᙂ to ᡬᙂ turn on one per template segment
    ''' drawn.
    ''' </summary>
    Dim ᡩᙂ As Boolean
    Dim ᡪᙂ As Boolean
    Dim ᡫᙂ As Boolean
    Dim ᡬᙂ As Boolean
    Dim ᡭᙂ As Boolean
    ''' <summary>
    ''' True unless the template is 0, and decides whether the tracking-scale line is drawn.
    ''' </summary>
    Dim ᢡᙂ As Boolean
    ''' <summary>
    ''' Template number held as text, which PlotTemplates compares numerically with Cases 0 to 6.
    ''' </summary>
    Dim ᣭᙂ As String
#End Region

#Region "Plot Templates"
    Public Sub PlotTemplates()
        On Error GoTo ErrHandler 'Set up error handling routine

        'Delete any previous line
        Dim i As Integer
        ' The template the menu chose (GraphB), its segments running the log's depth range.
        ᣭᙂ = GraphB : ᣋ = YMin : ᣊ = YMax
        ' Removing from the highest index down keeps the remaining indices valid while the list
        ' shrinks. Clear then also drops index 0.
        For i = DrawLine9.Lines.Count - 1 To 1 Step -1
            DrawLine9.Lines.RemoveAt(i)
        Next i
        DrawLine9.Lines.Clear()

        'Plot the template
        Dim TemplateNo As String
        ᢡᙂ = True
        TemplateNo = ᣭᙂ
        ' With Option Strict Off the string ᣭᙂ is converted to a number for each Case, so "3"
        ' selects Case 3. Text that cannot be converted raises an error, and ErrHandler ends the
        ' call after the old lines were already cleared.
        Select Case TemplateNo
            ' Case 0 is the only branch that clears ᢡᙂ, so it is the only template that draws no
            ' line at all.
            Case 0
                ᢡᙂ = False
                ᡩᙂ = False
                ᡪᙂ = False
                ᡫᙂ = False
                ᡬᙂ = False
                ᡭᙂ = False

            ' Case 1 keeps ᢡᙂ True, so only the tracking-scale line is drawn.
            Case 1
                ᡩᙂ = False
                ᡪᙂ = False
                ᡫᙂ = False
                ᡬᙂ = False
                ᡭᙂ = False


            Case 2 'fluid production	
                ᡩᙂ = True
                ᡪᙂ = False
                ᡫᙂ = False
                ᡬᙂ = False
                ᡭᙂ = False

                Dim StartX As Single 'Screen position of line start along x-axis
                Dim Starty As Single 'Screen position of line start along y-axis
                Dim EndX As Single 'Screen position of line end along x-axis
                Dim Endy As Single 'Screen position of line end along y-axis
                ''NOTE: lines have to be redefined each time new one is added.

                'STEP 1: draw black line
                Dim Line() As Steema.TeeChart.Tools.DrawLineItem
                Dim j As Integer
                ' j is reread from Lines.Count before each segment, so the slot in the local Line
                ' array follows the number of items already on DrawLine9. ReDim Preserve keeps the
                ' earlier slots.
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                ' Selection is turned off so a click cannot pick up a template segment. EnableDraw
                ' is turned off once the segments are placed.
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                DrawLine9.Lines.Clear()
                j = j + 1
                ReDim Preserve Line(j)
                ' X ends are fixed pixel columns turned into axis values using the scale current
                ' at this call. PlotTemplates must run again after the x axis changes, or the
                ' segments no longer sit at these columns.
                StartX = Points1.XScreenToValue(150)
                ' Every segment runs from ᣋ to ᣊ in y, and these are used as they stand with no
                ' screen conversion.
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(205)
                Endy = ᣊ
                ' The item is built on DrawLine9, the same tool that the clearing at the top of
                ' PlotTemplates empties on the next call.
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'finish drawing line
                DrawLine9.EnableDraw = False

            Case 3
                ᡩᙂ = True
                ᡪᙂ = True
                ᡫᙂ = False
                ᡬᙂ = False
                ᡭᙂ = False

                Dim StartX As Single 'Screen position of line start along x-axis
                Dim Starty As Single 'Screen position of line start along y-axis
                Dim EndX As Single 'Screen position of line end along x-axis
                Dim Endy As Single 'Screen position of line end along y-axis
                ''NOTE: lines have to be redefined each time new one is added.

                'STEP 1: draw black lines
                'STEP 1A: left line
                Dim Line() As Steema.TeeChart.Tools.DrawLineItem
                Dim j As Integer
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(150)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(205)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1B: right line
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(220)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(275)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'finish drawing line
                DrawLine9.EnableDraw = False

            ' Each template from 2 to 5 sets one more flag True and draws one more segment, so
            ' flags and segments stay in step. Case 4 sets ᡩᙂ, ᡪᙂ and ᡫᙂ and draws three.
            Case 4
                ᡩᙂ = True
                ᡪᙂ = True
                ᡫᙂ = True
                ᡬᙂ = False
                ᡭᙂ = False

                DrawLine9.Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)

                Dim StartX As Single 'Screen position of line start along x-axis
                Dim Starty As Single 'Screen position of line start along y-axis
                Dim EndX As Single 'Screen position of line end along x-axis
                Dim Endy As Single 'Screen position of line end along y-axis
                ''NOTE: lines have to be redefined each time new one is added.

                'STEP 1: draw black lines
                'STEP 1A: left line
                Dim Line() As Steema.TeeChart.Tools.DrawLineItem
                Dim j As Integer
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(150)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(205)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1B: line2
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(220)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(275)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1C: line3
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                ' Segments are 55 pixels wide with a 15 pixel gap: 150–205, 220–275, 290–345,
                ' 360–415. A further one would start at 430.
                StartX = Points1.XScreenToValue(290)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(345)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'finish drawing line
                DrawLine9.EnableDraw = False

            Case 5
                ᡩᙂ = True
                ᡪᙂ = True
                ᡫᙂ = True
                ᡬᙂ = True
                ᡭᙂ = False

                DrawLine9.Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)

                Dim StartX As Single 'Screen position of line start along x-axis
                Dim Starty As Single 'Screen position of line start along y-axis
                Dim EndX As Single 'Screen position of line end along x-axis
                Dim Endy As Single 'Screen position of line end along y-axis
                ''NOTE: lines have to be redefined each time new one is added.

                'STEP 1: draw black lines
                'STEP 1A: left line
                Dim Line() As Steema.TeeChart.Tools.DrawLineItem
                Dim j As Integer
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(150)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(205)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1B: line2
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(220)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(275)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1C: line3
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(290)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(345)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'STEP 1C: line4
                j = DrawLine9.Lines.Count
                DrawLine9.Pen.Color = ih
                DrawLine9.Pen.Width = 1
                DrawLine9.Active = True
                DrawLine9.EnableSelect = False

                ''NOTE: lines have to be redefined each time new one is added.

                j = j + 1
                ReDim Preserve Line(j)
                StartX = Points1.XScreenToValue(360)
                Starty = ᣋ
                ''NOTE: y pen............
                EndX = Points1.XScreenToValue(415)
                Endy = ᣊ
                Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
                Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
                Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
                Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

                'finish drawing line
                DrawLine9.EnableDraw = False


            ' Case 6 draws no segments but leaves ᢡᙂ True, so only the tracking-scale line
            ' appears. A value that no Case matches also leaves ᢡᙂ True, and the five flags keep
            ' whatever a previous call set.
            Case 6
                ᡩᙂ = False
                ᡪᙂ = False
                ᡫᙂ = False
                ᡬᙂ = False
                ᡭᙂ = True

        End Select

        'draw the dotted line on the tracking scale
        If ᢡᙂ = True Then
            ' ᢡᙂ stays True for every template except 0. This segment at pixels 80–135 ends 15
            ' pixels left of the first template segment at 150.
            Dim StartX As Single 'Screen position of line start along x-axis
            Dim Starty As Single 'Screen position of line start along y-axis
            Dim EndX As Single 'Screen position of line end along x-axis
            Dim Endy As Single 'Screen position of line end along y-axis

            Dim Line() As Steema.TeeChart.Tools.DrawLineItem
            Dim j As Integer
            j = DrawLine9.Lines.Count
            DrawLine9.Pen.Color = ih
            ' Width is 2 here and 1 for the template segments. Both are set on the tool's Pen
            ' before the item is made.
            DrawLine9.Pen.Width = 2
            DrawLine9.Active = True
            DrawLine9.EnableSelect = False

            ''NOTE: lines have to be redefined each time new one is added.

            j = j + 1
            ReDim Preserve Line(j)
            StartX = Points1.XScreenToValue(80)
            Starty = ᣋ
            ''NOTE: y pen............
            EndX = Points1.XScreenToValue(135)
            Endy = ᣊ
            Line(j) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine9)
            Line(j).Style = CType(3, Steema.TeeChart.Tools.DrawLineStyle)
            Line(j).StartPos = New Steema.TeeChart.Drawing.PointDouble(StartX, Starty)
            Line(j).EndPos = New Steema.TeeChart.Drawing.PointDouble(EndX, Endy)

            'finish drawing line
            DrawLine9.EnableDraw = False
        End If
        ' Exit Sub keeps normal completion from running into ErrHandler.
        Exit Sub

' Any error ends the call here with no message, and segments added before it stay on DrawLine9.
ErrHandler:
    End Sub
#End Region

#Region "Convert Symbols"
    'Convert SymbolsS to new symbol numbers
    Public Sub ConvertSymbol(ByRef i As Integer)
        'First convert numbers greater than 14 (invalid numbers)
        If ᢡ(i) < 1 Or ᢡ(i) > 14 Then ᢡ(i) = 5 'outside io range

        'Now convert each line.
        If ᢡ(i) = 1 Then ᢊ(i) = 33
        ' Each valid code n maps to n + 32, so 1 gives 33 and 14 gives 46. A code outside 1–14 was
        ' already replaced by 5 in ᢡ itself and gives 37. With no error handler, an index missing
        ' from ᢡ or ᢊ raises to the caller.
        If ᢡ(i) = 2 Then ᢊ(i) = 34
        ' ᢡ holds Singles, so a fractional code such as 2.5 passes the range check, matches no
        ' test and leaves ᢊ(i) unchanged.
        If ᢡ(i) = 3 Then ᢊ(i) = 35
        If ᢡ(i) = 4 Then ᢊ(i) = 36
        If ᢡ(i) = 5 Then ᢊ(i) = 37
        If ᢡ(i) = 6 Then ᢊ(i) = 38
        If ᢡ(i) = 7 Then ᢊ(i) = 39
        If ᢡ(i) = 8 Then ᢊ(i) = 40
        If ᢡ(i) = 9 Then ᢊ(i) = 41
        If ᢡ(i) = 10 Then ᢊ(i) = 42
        If ᢡ(i) = 11 Then ᢊ(i) = 43
        If ᢡ(i) = 12 Then ᢊ(i) = 44
        If ᢡ(i) = 13 Then ᢊ(i) = 45
        If ᢡ(i) = 14 Then ᢊ(i) = 46
        If ᢡ(i) = 15 Then ᢊ(i) = 47
        If ᢡ(i) = 16 Then ᢊ(i) = 48
        If ᢡ(i) = 17 Then ᢊ(i) = 49
        If ᢡ(i) = 18 Then ᢊ(i) = 50
        If ᢡ(i) = 19 Then ᢊ(i) = 51
        If ᢡ(i) = 20 Then ᢊ(i) = 52
        If ᢡ(i) = 21 Then ᢊ(i) = 53
        If ᢡ(i) = 22 Then ᢊ(i) = 54
        If ᢡ(i) = 23 Then ᢊ(i) = 55

    End Sub
#End Region

#Region "Convert Color Sets"
    'Convert Color set to Coloret set numbers (at beginning when file loaded)
    Public Sub ConvertColors(ByRef I As Integer)
        On Error GoTo ErHandler
        ReDim Preserve ᢕ(I)

        'First set values less than 1 or greater than 14 (invalid numbers)
        'to 5 (black)
        If Color(I) < 1 Or Color(I) > 14 Then Color(I) = 5
        'Now convert each line.

        If Color(I) = 1 Then ᢕ(I) = ColSet1(1)
        ' Color(I) is replaced in place by 5 when outside 1–14, and ᢕ(I) takes ColSet1 at the same
        ' index. For example, 20 becomes 5 and gives ColSet1(5).
        If Color(I) = 2 Then ᢕ(I) = ColSet1(2)
        If Color(I) = 3 Then ᢕ(I) = ColSet1(3)
        If Color(I) = 4 Then ᢕ(I) = ColSet1(4)
        If Color(I) = 5 Then ᢕ(I) = ColSet1(5)
        If Color(I) = 6 Then ᢕ(I) = ColSet1(6)
        If Color(I) = 7 Then ᢕ(I) = ColSet1(7)
        If Color(I) = 8 Then ᢕ(I) = ColSet1(8)
        If Color(I) = 9 Then ᢕ(I) = ColSet1(9)
        If Color(I) = 10 Then ᢕ(I) = ColSet1(10)
        If Color(I) = 11 Then ᢕ(I) = ColSet1(11)
        If Color(I) = 12 Then ᢕ(I) = ColSet1(12)
        If Color(I) = 13 Then ᢕ(I) = ColSet1(13)
        If Color(I) = 14 Then ᢕ(I) = ColSet1(14)
        If Color(I) = 15 Then ᢕ(I) = ColSet1(15)
        Exit Sub
ErHandler:
    End Sub
#End Region

    Private Sub XToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles XToolStripTextBox1.Click

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ᙀ()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Undo1()
        FromUndoNames()
    End Sub

    'Call PenDraw subroutine
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click, SymbolPenToolStripMenuItem.Click
        PenDraw1()
    End Sub

End Class

' Sets up and draws the XY plot window. On load it sizes and places the chart, works out the plot
' type and caption, and stores the bottom and left axis limits in VMax/VMin and HMax/HMin. PlotXY
' rebuilds the point series from the shared XArray1, YArray1 and symbol arrays. It either fixes
' the four axes to stored limits or lets the chart autoscale and reads the limits back. PlotXYLine
' and PlotTemplate add straight segments to drawing tools, while ConvertSymbol, ConvertColors and
' GetColors map stored codes to symbol and palette values, resetting codes out of range. Toolbar
' handlers show option dialogs, then switch the chart into a drawing or text mode.
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports FlexCell
Imports Steema.TeeChart.Drawing

Imports System.Math
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Steema.TeeChart
Imports Steema.TeeChart.Themes
Imports System.Runtime.InteropServices

Imports System.Security.Permissions


Partial Public Class XYGraph1
    Inherits Form


    Private Sub XYGraph1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler at err1 is empty, so an error at any step silently skips every step after
        ' it, including the axis read-back and the final Draw.
        On Error GoTo err1

        GraphTitle = Title11   ' set title
        InitVariables()     ' init variables
        ' JustLoaded is set before any sizing happens, so resize code that runs during load can
        ' tell that this form is brand new.
        JustLoaded = True   ' Flag that new XY has just been created for code that checks resize

        Me.AutoSize = False    ' force resize of axis

        ' The pointer-style and mark events are hooked up here, before any points are added. Each
        ' point drawn later then goes through these handlers.
        AddHandler Points1.GetPointerStyle, New CustomPoint.GetPointerStyleEventHandler(AddressOf Points1_GetPointerStyle)
        AddHandler Points1.GetSeriesMark, New Series.GetSeriesMarkEventHandler(AddressOf Points1_GetSeriesMark)

        RectangleTool1.Active = False   ' Turn off default rectangle tool of Teechart

        ' With no value in Num, the form opens in view mode. View decides the pick-point count
        ' shown below and whether the caption carries a name.
        If Num = 0 Then View = True

        GraphTypeXY = GraphType
        GetGraphCoords()   ' get log coords
        GetGraphCoords2()  ' get linear coords
        ' Only "Ternary1" is renamed, to "Ternary". Each of the other four listed types is copied
        ' unchanged, and any other value keeps the GraphType copy made above.
        If GraphType = "Ternary1" Then GraphTypeXY = "Ternary"
        If GraphType = "XY Plot" Then GraphTypeXY = "XY Plot"
        If GraphType = "LogLog" Then GraphTypeXY = "LogLog"
        If GraphType = "LogLinear" Then GraphTypeXY = "LogLinear"
        If GraphType = "Diamond" Then GraphTypeXY = "Diamond"
        DTables = 0 ' reset on new form

        If GraphTypeXY = "Ternary" Or GraphTypeXY = "XY Plot" Or GraphTypeXY = "Diamond" Or GraphTypeXY = "LogLog" Or GraphTypeXY = "LogLinear" _
    Or GraphTypeXY = "Log Linear" Then
        Else
        End If

        ' The symbol-count box and its label only make sense when there are points, so they are
        ' hidden when NumOfSym is zero.
        If NumOfSym = 0 Then ' no symbol
            ToolStripTextBox2.Visible = False
            ToolStripLabel3.Visible = False
        Else
            ToolStripTextBox2.Visible = True
            ToolStripLabel3.Visible = True
        End If

        TChart1.Dock = DockStyle.None
        ' The chart fills the client height that is left under the toolstrip and menu strip, and
        ' it takes the form's full width.
        TChart1.Height = Me.ClientSize.Height - ToolStrip1.Height - (MenuStrip1.Height)
        TChart1.Width = Me.Width

        Dim P As Point
        ' TChart1.Width was just set to Me.Width, so both halves are equal and X works out to 0.
        ' For example, with a width of 800 the result is 400 - 400 = 0.
        P.X = (Me.Width / 2) - (TChart1.Width / 2)
        ' The chart's top edge sits just below the stacked toolstrip and menu strip, so neither
        ' bar covers it.
        P.Y = ToolStrip1.Height + (MenuStrip1.Height)

        TChart1.Location = P

        ' Add total pick points to toolbar
        If View = False Then PointsToolStripLabel3.Text = NumOfSym Else PointsToolStripLabel3.Text = 0

        ' Scans the first nine characters of the active MDI child's caption for "-" and keeps up
        ' to 100 characters after it. For example, "Data-Sample" becomes "Sample". If no dash
        ' appears in positions 1 to 9, the whole caption is kept.
        Thisname = MDIForm1.ActiveMdiChild.Text
        Dim Pos As Integer
        Pos = 1
        Do While Pos <= 9
            If Mid(Thisname, Pos, 1) = "-" Then
                Thisname = Mid(Thisname, Pos + 1, 100)
                Exit Do
            End If
            Pos = Pos + 1
        Loop
        ' In edit mode the caption shows ArrayCount3 and the trimmed name. In view mode it shows
        ' only the count.
        If View = False Then
            Me.Text = "XYPlot " & "(" & ArrayCount3 & ")" & "-" & Thisname
        Else
            Me.Text = "XYPlot " & "(" & ArrayCount3 & ")"
        End If

        GetPlotType()   ' Work out if axis are log or linear

        ' The V pair records the Bottom axis range and the H pair the Left axis range. PlotXY uses
        ' the same pairing when it sets the axes from these values.
        VMax = TChart1.Chart.Axes.Bottom.Maximum
        VMin = TChart1.Chart.Axes.Bottom.Minimum
        HMax = TChart1.Chart.Axes.Left.Maximum
        HMin = TChart1.Chart.Axes.Left.Minimum

        TChart1.Draw()

        Exit Sub
err1:

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click

        ' These items act as a radio group: the clicked item is the only one left checked. Its
        ' border size of 3 goes into BordSize1 before InitXY rebuilds the plot.
        ToolStripMenuItem5.Checked = False
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = True
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False
        BordSize1 = 3

        InitXY()


        GetGraphType()

    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' Same radio-group pattern as ToolStripMenuItem7, but with a border size of 1.
        ToolStripMenuItem5.Checked = True
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = False
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False
        BordSize1 = 1

        InitXY()


        GetGraphType()

    End Sub

    ''' <summary>
    ''' Clears every pending-undo and drawing-in-progress flag and turns off mouse drawing on
    ''' DrawLine1 and DrawLine8. Starting a new drawing mode therefore never inherits a
    ''' half-finished one. LineDraw1 calls it before setting its own flags.
    ''' </summary>
    Sub UnDoStatus()
        UnDoAddLine = False
        UnDoAddPoly = False
        UnDoAddCurve = False
        UnDoDeleteLine = False
        UnDoDeletePoly = False
        UnDoColorPoly = False
        UnDoCheckLine = False
        UnDoCheckPoly = False
        UnDoCheckCurve = False
        UnDoMovePoly = False
        UnDoColorPoly = False
        UnDoChangeLinePoly = False
        UnDoAddBox = False
        UnDoDrawBox = False
        UnDoColorBox = False
        UnDoAddBox = False
        UnDoDrawLine = False
        UnDoChangeLine = False
        FinishDrawLine = False
        UnDoDrawLine = False
        UnDoPasted = False
        UnDoCheckBox = False
        UnDoDeleteBox = False
        UnDoAddLine = False
        UnDoAddPoly = False
        DrawLine1.EnableDraw = False
        DrawLine8.Active = False
        ᣟ = False : um = False : ᙋᙂ = False : ul = False : ចᙂ = False : uk = False : ᝈᙂ = False : ងᙂ = False : symbolv = False

    End Sub

    ''' <summary>
    ''' Builds the Colors palette for points 1 through NumOfSym, using the stored Color codes as
    ''' 1-based indices into ColSet1.
    ''' </summary>
    Sub GetColors()
        On Error GoTo err1

        Dim i As Integer
        For i = 1 To NumOfSym

            ' check that we dont have a wrong value
            ReDim Preserve Colors(i) 'redim the array
            ' An out-of-range code is written back into Color(i) as 5, so the shared array is
            ' corrected as well. For example, a code of 0 becomes 5 and takes ColSet1(5).
            If Color(i) < 1 Or Color(i) > 14 Then Color(i) = 5 ' Default is '5'

            If Color(i) = 1 Then
                Colors(i) = ColSet1(1)
            End If
            If Color(i) = 2 Then
                Colors(i) = ColSet1(2)
            End If
            If Color(i) = 3 Then
                Colors(i) = ColSet1(3)
            End If
            If Color(i) = 4 Then
                Colors(i) = ColSet1(4)
            End If
            If Color(i) = 5 Then
                Colors(i) = ColSet1(5)
            End If
            If Color(i) = 6 Then
                Colors(i) = ColSet1(6)
            End If
            If Color(i) = 7 Then
                Colors(i) = ColSet1(7)
            End If
            If Color(i) = 8 Then
                Colors(i) = ColSet1(8)
            End If
            If Color(i) = 9 Then
                Colors(i) = ColSet1(9)
            End If
            If Color(i) = 10 Then
                Colors(i) = ColSet1(10)
            End If
            If Color(i) = 11 Then
                Colors(i) = ColSet1(11)
            End If
            If Color(i) = 12 Then
                Colors(i) = ColSet1(12)
            End If
            If Color(i) = 13 Then
                Colors(i) = ColSet1(13)
            End If
            If Color(i) = 14 Then
                Colors(i) = ColSet1(14)
            End If
            If Color(i) = 15 Then
                Colors(i) = ColSet1(15)
            End If
        Next i

        Exit Sub
err1:
    End Sub
    Private Sub XYGraph1_MaximumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged
    End Sub
    Private Sub XYGraph1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    ''' <summary>
    ''' Redraws the template overlay as plain solid 1-pixel lines in drawcoltemp on DrawLine5. Lines
    ''' already on that tool are cleared first, so repeated calls don't stack copies.
    ''' </summary>
    Sub PlotTemplate()
        On Error GoTo err1
        Dim SingleLine2() As Tools.DrawLineItem

        DrawLine5.Pen.Color = drawcoltemp
        DrawLine5.Pen.Width = 1
        DrawLine5.Active = True
        ' Select and mouse drawing are both turned off on DrawLine5, so the template lines stay
        ' fixed and the user cannot edit or extend them.
        DrawLine5.EnableSelect = False
        DrawLine5.Lines.Clear()

        DrawLine5.Pen.Style = DashStyle.Solid

        Dim j As Integer, X1, Y1, X2, Y2 As Single

        ' Template lines are only added for "XY Plot". For any other type the tool is left active
        ' with no lines.
        If GraphTypeXY = "XY Plot" Then
            ' The template arrays are read from index 1 through TempOverCount. When TempOverCount
            ' is 0, nothing is added.
            For j = 1 To TempOverCount  'top line co-ordinates
                ReDim Preserve SingleLine2(j)
                X1 = tempX1(j)
                Y1 = tempY1(j)
                X2 = tempX2(j)
                Y2 = tempY2(j)
                ' Each item is built against DrawLine5, which attaches it to that tool.
                ' SingleLine2 is local and dropped on exit, so the lines persist only through
                ' DrawLine5.
                SingleLine2(j) = New Tools.DrawLineItem(DrawLine5)

                SingleLine2(j).StartPos = New PointDouble(X1, Y1)
                SingleLine2(j).EndPos = New PointDouble(X2, Y2)
                DrawLine5.EnableDraw = False

            Next j
        End If
        Exit Sub
err1:
        ' Unlike the other methods in this class, a failure here is reported to the user in a
        ' message box rather than swallowed.
        Dim cc As String
        cc = Err.Description
        MsgBox(cc, vbExclamation, "Template Error")
    End Sub
    ''' <summary>
    ''' When AxesAutoScale is False, all four axes are fixed to the stored limits with ten steps each.
    ''' When it is True, TeeChart autoscales and the chosen limits are read back after the points
    ''' are added.
    ''' </summary>
    Sub PlotXY()
        ' k indexes the point arrays from 0, unlike the 1-based Colors and template arrays.
        Dim k As Integer
        ' Polarity is always True, so "Case Polarity" is the AxesAutoScale = True branch, and False
        ' takes the other branch.
        Dim Polarity As Boolean = True

        On Error GoTo Err1

        ' The stored log-range values are copied into the V/H pairs only when the axes are fixed.
        ' Under autoscale, the pairs are filled after the points are added.
        Select Case AxesAutoScale
            Case False

                ' Through VMax/VMin the XLog limits go to Bottom and Top, and through HMax/HMin
                ' the YLog limits to Left and Right, the pairing Load uses when it reads them back.
                HMax = YLogMaxV
                HMin = YLogMinV
                VMax = XLogMaxV
                VMin = XLogMinV

            Case Polarity
        End Select

        ' All axes are set linear here whatever AxesAutoScale holds.
        Points1.Chart.Axes.Bottom.Logarithmic = False
        Points1.Chart.Axes.Right.Logarithmic = False
        Points1.Chart.Axes.Left.Logarithmic = False
        Points1.Chart.Axes.Top.Logarithmic = False

        ' Nine minor ticks divide each major step into ten parts.
        Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
        Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Points1.Chart.Axes.Top.MinorTicks.Visible = True

        Points1.Chart.Axes.Bottom.MinorTickCount = 9
        Points1.Chart.Axes.Left.MinorTickCount = 9
        Points1.Chart.Axes.Right.MinorTickCount = 9
        Points1.Chart.Axes.Top.MinorTickCount = 9
        Points1.Chart.Axes.Bottom.Labels.Style = AxisLabelStyle.Auto
        Points1.Chart.Axes.Left.Labels.Style = AxisLabelStyle.Auto
        Points1.Chart.Axes.Right.Labels.Style = AxisLabelStyle.Auto
        Points1.Chart.Axes.Top.Labels.Style = AxisLabelStyle.Auto

        Select Case AxesAutoScale
            Case False
                Points1.Chart.Axes.Right.AutomaticMaximum = False
                Points1.Chart.Axes.Bottom.AutomaticMaximum = False
                Points1.Chart.Axes.Left.AutomaticMaximum = False
                Points1.Chart.Axes.Top.AutomaticMaximum = False
                Points1.Chart.Axes.Right.AutomaticMinimum = False
                Points1.Chart.Axes.Bottom.AutomaticMinimum = False
                Points1.Chart.Axes.Left.AutomaticMinimum = False
                Points1.Chart.Axes.Top.AutomaticMinimum = False
                Points1.Chart.Axes.Bottom.Maximum = VMax
                Points1.Chart.Axes.Bottom.Minimum = VMin
                Points1.Chart.Axes.Top.Maximum = VMax
                Points1.Chart.Axes.Top.Minimum = VMin
                Points1.Chart.Axes.Left.Maximum = HMax
                Points1.Chart.Axes.Left.Minimum = HMin
                Points1.Chart.Axes.Right.Maximum = HMax
                Points1.Chart.Axes.Right.Minimum = HMin
                ' Ten major steps span each fixed range. For example, VMax 100 and VMin 0 give an
                ' increment of 10.
                Points1.Chart.Axes.Bottom.Increment = (VMax - VMin) / 10
                Points1.Chart.Axes.Left.Increment = (HMax - HMin) / 10
                Points1.Chart.Axes.Right.Increment = (HMax - HMin) / 10
                Points1.Chart.Axes.Top.Increment = (VMax - VMin) / 10
            Case Polarity
                Points1.Chart.Axes.Bottom.AutomaticMaximum = True
                Points1.Chart.Axes.Right.AutomaticMaximum = True
                Points1.Chart.Axes.Left.AutomaticMaximum = True
                Points1.Chart.Axes.Top.AutomaticMaximum = True
                Points1.Chart.Axes.Right.AutomaticMinimum = True
                Points1.Chart.Axes.Bottom.AutomaticMinimum = True
                Points1.Chart.Axes.Left.AutomaticMinimum = True
                Points1.Chart.Axes.Top.AutomaticMinimum = True
        End Select

        Points1.Chart.Axes.Bottom.Labels.RoundFirstLabel = True
        Points1.Chart.Axes.Right.Labels.RoundFirstLabel = True
        Points1.Chart.Axes.Left.Labels.RoundFirstLabel = True
        Points1.Chart.Axes.Top.Labels.RoundFirstLabel = True

        ' Zero offsets make each axis end exactly at its limit, with no padding past the data or
        ' the fixed range.
        Points1.Chart.Axes.Bottom.MaximumOffset = 0
        Points1.Chart.Axes.Bottom.MinimumOffset = 0
        Points1.Chart.Axes.Top.MaximumOffset = 0
        Points1.Chart.Axes.Top.MinimumOffset = 0

        Points1.Chart.Axes.Left.MaximumOffset = 0
        Points1.Chart.Axes.Left.MinimumOffset = 0
        Points1.Chart.Axes.Right.MaximumOffset = 0
        Points1.Chart.Axes.Right.MinimumOffset = 0


        ' When labels are on, each point shows its label text in small transparent marks joined to
        ' the point by black arrows.
        If NoLabels = False Then
            Points1.Marks.AutoSize = False
            Points1.Marks.Font.Name = "Arial"
            Points1.Marks.Font.Size = 6
            Points1.Marks.Visible = True
            Points1.Marks.AutoSize = False
            Points1.Marks.Style = MarksStyles.Label
            Points1.Marks.Style = MarksStyles.Label
            Points1.Marks.Transparent = True
            Points1.Marks.Arrow.Visible = True
            Points1.Marks.Arrow.Color = System.Drawing.Color.Black
        Else
            Points1.Marks.Visible = False
        End If
        ' The series is emptied before it is refilled, so calling PlotXY again replaces the points
        ' instead of adding to them.
        Points1.Clear()

        ' Turning off ordering keeps the points in insertion order, so series index k matches
        ' array index k.
        Points1.XValues.Order = ValueListOrder.None
        Points1.YValues.Order = ValueListOrder.None


        For k = 0 To NumOfSym - 1
            ' ConvertSymbol fills ArraySymb(k) for this point before it is added, so the symbol
            ' code is ready when the point is drawn.
            ConvertSymbol(k)
            Points1.Add(XArray1(k), YArray1(k), "", CachedColors(k))
        Next k
        ' With no stored points, one transparent point is added so the series is never empty and
        ' the axes still have a value to scale to.
        If NumOfSym = 0 Then Points1.Add(33, 33, "", System.Drawing.Color.Transparent)

        Select Case AxesAutoScale
            Case False
            Case Polarity
                ' After autoscale has placed the points, the limits the chart chose are stored, so
                ' later fixed-axis code and Load read the same V/H values.
                VMax = TChart1.Chart.Axes.Bottom.Maximum
                VMin = TChart1.Chart.Axes.Bottom.Minimum
                HMax = TChart1.Chart.Axes.Left.Maximum
                HMin = TChart1.Chart.Axes.Left.Minimum
                ' Top, Bottom and Left steps are ten parts of the axis's data extent. The Right
                ' step uses the Left limits that were just read back.
                Points1.Chart.Axes.Top.Increment = (Points1.Chart.Axes.Bottom.MaxXValue - Points1.Chart.Axes.Bottom.MinXValue) / 10
                Points1.Chart.Axes.Bottom.Increment = (Points1.Chart.Axes.Bottom.MaxXValue - Points1.Chart.Axes.Bottom.MinXValue) / 10
                Points1.Chart.Axes.Left.Increment = (Points1.Chart.Axes.Left.MaxYValue - Points1.Chart.Axes.Left.MinYValue) / 10
                Points1.Chart.Axes.Right.Increment = (HMax - HMin) / 10
        End Select
        TChart1.Draw()
        Exit Sub
Err1:

    End Sub

    ''' <summary>
    ''' Joins each stored point to the next with a straight segment on DrawLine3, in array order.
    ''' For example, 4 points give 3 segments: 0-1, 1-2 and 2-3.
    ''' </summary>
    Sub PlotXYLine()
        On Error GoTo Err1
        Dim j As Integer, X1, Y1, X2, Y2 As Single
        Dim SingleLine2() As Tools.DrawLineItem

        Dim LineCounter As Integer = 0

        DrawLine3.Pen.Color = drawcoltemp
        DrawLine3.Pen.Width = 1
        DrawLine3.Active = True
        DrawLine3.EnableSelect = False
        ' Old segments are cleared first. With zero or one point the loop never runs, so the tool
        ' ends up with no lines.
        DrawLine3.Lines.Clear()

        For j = 0 To NumOfSym - 2   ' Loop through the number of points -1


            LineCounter = LineCounter + 1
            ' LineCounter starts at 1, so slot 0 of SingleLine2 is never filled.
            ReDim Preserve SingleLine2(LineCounter)
            X1 = XArray1(j)
            Y1 = YArray1(j)
            X2 = XArray1(j + 1)
            Y2 = YArray1(j + 1)


            ' As in PlotTemplate, the item lives on through DrawLine3 after the local array is
            ' dropped.
            SingleLine2(LineCounter) = New Tools.DrawLineItem(DrawLine3)

            SingleLine2(LineCounter).StartPos = New PointDouble(X1, Y1)
            SingleLine2(LineCounter).EndPos = New PointDouble(X2, Y2)
            DrawLine3.EnableDraw = False

        Next j

        Exit Sub
Err1:

    End Sub


    Sub GetGraphType()

    End Sub

    ''' <summary>
    ''' Any code outside 1 to 25 is replaced in SymbolArray with 20. Each valid code maps to itself
    ''' plus 32 in ArraySymb. For example, 7 gives 39, and an invalid 0 becomes 20 and then 52.
    ''' </summary>
    Sub ConvertSymbol(ByRef i As Integer)
        If SymbolArray(i) < 1 Or SymbolArray(i) > 25 Then SymbolArray(i) = 20 ' Default is 20 Single if number is wrong

        If SymbolArray(i) = 1 Then ArraySymb(i) = 33
        If SymbolArray(i) = 2 Then ArraySymb(i) = 34
        If SymbolArray(i) = 3 Then ArraySymb(i) = 35
        If SymbolArray(i) = 4 Then ArraySymb(i) = 36
        If SymbolArray(i) = 5 Then ArraySymb(i) = 37
        If SymbolArray(i) = 6 Then ArraySymb(i) = 38
        If SymbolArray(i) = 7 Then ArraySymb(i) = 39
        If SymbolArray(i) = 8 Then ArraySymb(i) = 40
        If SymbolArray(i) = 9 Then ArraySymb(i) = 41
        If SymbolArray(i) = 10 Then ArraySymb(i) = 42
        If SymbolArray(i) = 11 Then ArraySymb(i) = 43
        If SymbolArray(i) = 12 Then ArraySymb(i) = 44
        If SymbolArray(i) = 13 Then ArraySymb(i) = 45
        If SymbolArray(i) = 14 Then ArraySymb(i) = 46
        If SymbolArray(i) = 15 Then ArraySymb(i) = 47
        If SymbolArray(i) = 16 Then ArraySymb(i) = 48
        If SymbolArray(i) = 17 Then ArraySymb(i) = 49
        If SymbolArray(i) = 18 Then ArraySymb(i) = 50
        If SymbolArray(i) = 19 Then ArraySymb(i) = 51
        If SymbolArray(i) = 20 Then ArraySymb(i) = 52
        If SymbolArray(i) = 21 Then ArraySymb(i) = 53
        If SymbolArray(i) = 22 Then ArraySymb(i) = 54
        If SymbolArray(i) = 23 Then ArraySymb(i) = 55
        If SymbolArray(i) = 24 Then ArraySymb(i) = 56
        If SymbolArray(i) = 25 Then ArraySymb(i) = 57
    End Sub
    Sub ConvertColors(ByRef I As Integer)
        On Error GoTo err1
        ReDim Preserve Colors(I) 'redim the array
        If Color(I) < 1 Or Color(I) > 14 Then Color(I) = 5 ' Default is '5'

        If Color(I) = 1 Then
            Colors(I) = ColSet1(1)
        End If
        If Color(I) = 2 Then
            Colors(I) = ColSet1(2)
        End If
        If Color(I) = 3 Then
            Colors(I) = ColSet1(3)
        End If
        If Color(I) = 4 Then
            Colors(I) = ColSet1(4)
        End If
        If Color(I) = 5 Then
            Colors(I) = ColSet1(5)
        End If
        If Color(I) = 6 Then
            Colors(I) = ColSet1(6)
        End If
        If Color(I) = 7 Then
            Colors(I) = ColSet1(7)
        End If
        If Color(I) = 8 Then
            Colors(I) = ColSet1(8)
        End If
        If Color(I) = 9 Then
            Colors(I) = ColSet1(9)
        End If
        If Color(I) = 10 Then
            Colors(I) = ColSet1(10)
        End If
        If Color(I) = 11 Then
            Colors(I) = ColSet1(11)
        End If
        If Color(I) = 12 Then
            Colors(I) = ColSet1(12)
        End If
        If Color(I) = 13 Then
            Colors(I) = ColSet1(13)
        End If
        If Color(I) = 14 Then
            Colors(I) = ColSet1(14)
        End If
        If Color(I) = 15 Then
            Colors(I) = ColSet1(15)
        End If
        Exit Sub
err1:
    End Sub

    Private Sub XToolStripTextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles XToolStripTextBox1.Click
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        PopupPoints()
    End Sub



    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Undo1 reverts the last change first, and then FromUndoNames runs on the state it leaves
        ' behind.
        Undo1()
        FromUndoNames()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click, SymbolPenToolStripMenuItem.Click
        PenDraw1()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click, BoxDraToolStripMenuItem.Click
        ' The current width is copied into LineWidth1 so the dialog opens showing it. The dialog
        ' writes its choices back through LineWidth1 and LineStyle1.
        LineWidth1 = LineWidth
        boxoptions1.ShowDialog()
        ' The dialog signals cancel with Cancel1 = -1. It is reset to 0 so the next opening isn't
        ' read as cancelled, and the style and width are left unchanged.
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineStyle = LineStyle1 ' set to line style in options
            LineWidth = LineWidth1 ' line width
            BoxDraw1()
        End If
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click, LineDrawToolStripMenuItem.Click
        ' Same dialog handshake as the box button, except that a confirmed choice starts line
        ' drawing.
        LineWidth1 = LineWidth
        boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineStyle = LineStyle1 ' set to line style in options
            LineWidth = LineWidth1 ' line width
            LineDraw1()
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, InsertTextToolStripMenuItem.Click
        On Error GoTo err1
        FontDialog1.ShowColor = True
        ' A cancelled font dialog is turned into CancelSelect = -1 and then reset at once, so
        ' nothing is inserted and the flag is clean for the next use.
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then CancelSelect = -1
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If

        FontName1 = FontDialog1.Font.Name
        FontSize1 = FontDialog1.Font.Size
        FontBold = FontDialog1.Font.Bold
        FontItalic = FontDialog1.Font.Italic
        FontULine = FontDialog1.Font.Underline
        ' The chosen colour is stored as an OLE colour integer through ColorTranslator.ToOle, not
        ' as a Color value.
        FontColor1 = ColorTranslator.ToOle(FontDialog1.Color)
        InsertText1()

        Exit Sub
err1:

    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, FontsToolStripMenuItem.Click
        ChangeFonts()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click, SymbolToolStripMenuItem.Click
        SymbolText()
    End Sub

    ''' <summary>
    ''' Puts the chart into straight-line drawing mode. All undo flags are cleared first, and then
    ''' only the line-drawing ones are set, so an undo after this targets the drawn line.
    ''' </summary>
    Public Sub LineDraw1()
        UnDoStatus()
        UnDoDrawLine = True
        FinishDrawLine = True
        ul = True
        ' DrawLine1 is made active with the current drawing colour and the straight-line style.
        ' Mouse drawing is then enabled, which UnDoStatus switches off again the next time any
        ' mode starts.
        DrawLine1.Active = True
        DrawLine1.Pen.Color = drawcoltemp
        DrawLine1.Style = DrawLineStyle.Line
        DrawLine1.EnableDraw = True
    End Sub

End Class

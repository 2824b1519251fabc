' Saves and loads the form's plan as a text file with one value per line: line items, text items,
' symbols, axis and title fonts, and chart width options. The plan lives in the parallel, 1-based
' arrays and counters declared below. SavePlan writes them in a fixed section order, and OpenFile
' reads them back in exactly that order, so a field added to one must be added at the same place
' in the other. OpenFile ends by calling RedrawPlan, which discards and recreates the
' NWIAnnotation tools before handing off to the plot routines. Option Strict Off lets the loader
' assign strings straight to Boolean and enum fields.
Option Strict Off
Option Explicit On
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

#Region "Main Plan Symbols Variables"
    ''' <summary>
    ''' PointNumber counts line items and UsedPoints counts text items; their arrays are used from
    ''' index 1 up to the count, and index 0 is never written to the file.
    ''' </summary>
    Dim PointNumber, UsedPoints As Integer

    Dim PointNames() As String

    ''' <summary>
    ''' Line item arrays, kept parallel so that one index names one line across all nine of them,
    ''' both in memory and in each record of the [Lines] section.
    ''' </summary>
    Dim PointSize() As Single
    Dim PointPosX() As Double
    Dim PointPosY() As Double
    Dim PointPosZ() As Double
    Dim PointPosT() As Double
    Private PointColor() As Color
    Private PointDash() As System.Drawing.Drawing2D.DashStyle
    Private PointWindowStyle() As String

    Private PointFillStyle() As System.Drawing.Drawing2D.HatchStyle

    Private PTitle As String

    ''' <summary>
    ''' Text item arrays, parallel by index with NWAnnotation, whose Text SavePlan copies into
    ''' PointNames for each item.
    ''' </summary>
    Dim WindowName() As String
    Dim WindowSize() As Single
    Dim WindowPosX() As Single
    Dim WindowPosY() As Single
    Dim WindowColor() As Color
    Dim WindowOutline() As Boolean
    Dim WindowFillSolid() As Boolean

    ''' <summary>
    ''' Symbol arrays, counted by PlanSymbolCount and written as nine-line records in the [Symbols]
    ''' section.
    ''' </summary>
    Dim NoteWindowCaption() As String
    Dim NoteWindowSize() As Single
    Dim NoteWindowPosX() As Single
    Dim NoteWindowPosY() As Single
    Dim NoteWindowPosCorner() As Single
    Dim NoteWindowBorder() As Boolean
    Dim NoteWindowBorderSize() As Single
    Dim NoteWindowBorderColor() As Color
    Dim NoteWindowBackColor() As Boolean

    Private AxesTForeColor As Color
    Private TForeColor As Color

    Dim VerticalChartWidth, XYGraphChartWidth As Single
    Dim LTextAdjust As Single
    Dim RTextAdjust As Single

    ''' <summary>
    ''' Holds the message text shown when the chosen file type cannot be saved; OpenFile declares
    ''' its own local of the same name.
    ''' </summary>
    Dim PlanDefined As String
    Dim PlanSymbolCount As Integer
    Dim NumNoteWindows As Integer

    Private NWAnnotation() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Rebuilt from scratch on every RedrawPlan call, sized from NumNoteWindows.
    ''' </summary>
    Private NWIAnnotation() As Steema.TeeChart.Tools.RectangleTool

    ''' <summary>
    ''' Reset to 0 at the end of each successful RedrawPlan.
    ''' </summary>
    Dim TempPoint As Integer

    Private LastMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region

#Region "Plan File Handling"

    Private Sub SavePlan(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        On Error GoTo File_CantSave

        Dim t_sFileName As String
        Dim ColorC As ColorConverter

        'Display a Save Dialog
        SaveFileDialog1.Filter = "Plan File(*.pln)|*.pln|All Files (*.*)|*.*"

        If SaveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        SaveFileDialog1.FileName = SaveFileDialog1.FileName
        ' FilterIndex is 1-based, so 1 is the Plan File entry and 2 is All Files; only index 2 is
        ' refused.
        Filter1 = SaveFileDialog1.FilterIndex

        t_sFileName = SaveFileDialog1.FileName

        Cursor.Current = Cursors.WaitCursor

        Select Case Filter1
            Case 1 'Plan File
            Case 2 'Cannot Save AutoCad files

                PlanDefined = "Cannot Save This File Type"
                MsgBox(PlanDefined, MsgBoxStyle.Exclamation, Title:="Save File Error")
                Exit Sub

        End Select

        ' The counts and arrays written below are read only after these three calls have run, so
        ' whatever they change is what reaches the file.
        GetPositions()

        CompactObjects()
        ToPlanNames()

        FileOpen(1, t_sFileName, OpenMode.Output)

        Cursor.Current = Cursors.WaitCursor

        ColorC = New ColorConverter()

        ' The first two lines are a fixed banner and the save time; OpenFile reads both and
        ' discards them.
        PrintLine(1, "Logplotms MS Plan File")
        PrintLine(1, My.Computer.Clock.LocalTime)
        PrintLine(1, "[Lines]")
        ' Each line record is nine lines, so a count of 2 is followed by 18 value lines before the
        ' [Text] header.
        PrintLine(1, PointNumber)
        For I0 As Integer = 1 To PointNumber
            PrintLine(1, PointPosT(I0))
            PrintLine(1, PointPosX(I0))
            PrintLine(1, PointPosY(I0))
            PrintLine(1, PointPosZ(I0))
            PrintLine(1, PointSize(I0))
            ' Colors go through ColorConverter as strings so that OpenFile can turn them back with
            ' ConvertFromString.
            PrintLine(1, ColorC.ConvertToString(PointColor(I0)))
            PrintLine(1, PointDash(I0))
            PrintLine(1, PointWindowStyle(I0))
            PrintLine(1, PointFillStyle(I0))
        Next

        PrintLine(1, "[Text]")
        PrintLine(1, UsedPoints)
        For I0 As Integer = 1 To UsedPoints
            ' Runs on every pass with the same bound, so PointNames ends up with upper bound
            ' UsedPoints and keeps its earlier entries.
            ReDim Preserve PointNames(UsedPoints)
            ' The saved caption comes from the live annotation's Text, not from whatever
            ' PointNames held before.
            PointNames(I0) = NWAnnotation(I0).Text
            PrintLine(1, WindowPosX(I0))
            PrintLine(1, WindowPosY(I0))
            PrintLine(1, PointNames(I0))
            PrintLine(1, ColorC.ConvertToString(WindowColor(I0)))
            PrintLine(1, WindowName(I0))
            PrintLine(1, WindowOutline(I0))
            PrintLine(1, WindowSize(I0))
            PrintLine(1, WindowFillSolid(I0))
        Next

        PrintLine(1, "[Symbols]")
        PrintLine(1, PlanSymbolCount)
        For I0 As Integer = 1 To PlanSymbolCount
            PrintLine(1, NoteWindowPosX(I0))
            PrintLine(1, NoteWindowPosY(I0))
            PrintLine(1, NoteWindowPosCorner(I0))
            PrintLine(1, ColorC.ConvertToString(NoteWindowBorderColor(I0)))
            PrintLine(1, NoteWindowCaption(I0))
            PrintLine(1, NoteWindowBorder(I0))
            PrintLine(1, NoteWindowBorderSize(I0))
            PrintLine(1, NoteWindowBackColor(I0))
            PrintLine(1, NoteWindowSize(I0))
        Next

        PrintLine(1, "[Axes Font]")
        PrintLine(1, AxesTFont1)
        PrintLine(1, AxesTFontSize1)
        PrintLine(1, AxesTFontBold1)
        PrintLine(1, AxesTFontItalic1)
        PrintLine(1, ColorC.ConvertToString(AxesTForeColor))
        PrintLine(1, "[Title]")
        PrintLine(1, PTitle)
        PrintLine(1, TitleFont1)
        PrintLine(1, TitleFontSize1)
        PrintLine(1, TitleFontBold1)
        PrintLine(1, TitleFontItalic1)
        PrintLine(1, ColorC.ConvertToString(TForeColor))
        PrintLine(1, "[Options]")
        PrintLine(1, VerticalChartWidth)
        PrintLine(1, XYGraphChartWidth)
        PrintLine(1, RTextAdjust)
        PrintLine(1, LTextAdjust)
        ' Closing marker; OpenFile reads it as the last line of a plan, after which EOF ends its
        ' loop.
        PrintLine(1, "[Extensions V2]")


        FileClose(1)
        Cursor.Current = Cursors.Default
        Exit Sub

' Any error from the dialog onward jumps here; the file is closed and nothing is retried, so a
' partly written file can remain on disk.
File_CantSave:
        FileClose(1)

        Cursor.Current = Cursors.Default
        MsgBox("File Did Not Save!", MsgBoxStyle.OkOnly, Title:="Save Error")


    End Sub

    Private Sub OpenFile(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        On Error GoTo File_CantOpen


        Dim t_sFileName As String
        Dim temp_line As String
        Dim temp_col As Integer
        Dim ColorC As ColorConverter
        Dim PlanDefined As String


        OpenFileDialog1.Filter = "Plan file (*.pln)|*.pln|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        OpenFileDialog1.FileName = OpenFileDialog1.FileName
        Filter1 = OpenFileDialog1.FilterIndex

        ' Same FilterIndex rule as saving: the All Files entry, index 2, is refused before any
        ' file is opened.
        If Filter1 <> 2 Then
            'Open Pln File
        Else
            'Incompatible File Type
            PlanDefined = "Unable to Open this File Format"
            MsgBox(PlanDefined, MsgBoxStyle.Exclamation, Title:="Open File Error")
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        t_sFileName = OpenFileDialog1.FileName
        temp_col = 0
        FileOpen(1, t_sFileName, OpenMode.Input)
        Cursor.Current = Cursors.WaitCursor

        ColorC = New ColorConverter()
        ' These resets run before any line of the file is read, so a later read error leaves the
        ' display cleared.
        UnDoStatus()

        Call Clearplotdisplay()

        Points1.Clear()

        ' One pass through the loop reads a whole plan, from the banner to the [Extensions V2]
        ' marker, so a well-formed file is consumed in a single iteration.
        Do While (EOF(1) <> True)
            ' Discards the banner line and then the save time.
            temp_line = LineInput(1)

            temp_line = LineInput(1)

            'Line Data
            temp_line = LineInput(1) 'Skip header
            temp_line = LineInput(1)
            ' Val gives 0 for a blank or non-numeric line, and a count of 0 skips the item loop.
            ' Positions and sizes are read with CDbl/CSng, which take the locale's decimal
            ' separator that PrintLine wrote them with.
            PointNumber = Val(temp_line)
            For i As Integer = 1 To PointNumber
                ' Each ReDim Preserve sets the upper bound to i, so the arrays end at exactly
                ' PointNumber; a larger array left from an earlier plan shrinks on the first pass,
                ' but with a count of 0 it keeps its old contents.
                ReDim Preserve PointPosT(i)
                ReDim Preserve PointPosX(i)
                ReDim Preserve PointPosY(i)
                ReDim Preserve PointPosZ(i)
                ReDim Preserve PointSize(i)
                ReDim Preserve PointColor(i)
                ReDim Preserve PointDash(i)
                ReDim Preserve PointWindowStyle(i)
                ReDim Preserve PointFillStyle(i)
                temp_line = LineInput(1)
                PointPosT(i) = CDbl(temp_line)
                temp_line = LineInput(1)
                PointPosX(i) = CDbl(temp_line)
                temp_line = LineInput(1)
                PointPosY(i) = CDbl(temp_line)
                temp_line = LineInput(1)
                PointPosZ(i) = CDbl(temp_line)
                temp_line = LineInput(1)
                PointSize(i) = CSng(temp_line)
                temp_line = LineInput(1)
                PointColor(i) = ColorC.ConvertFromString(temp_line)
                temp_line = LineInput(1)
                ' Read with Val, so a blank or non-numeric line gives 0 rather than an error.
                PointDash(i) = Val(temp_line)
                temp_line = LineInput(1)
                PointWindowStyle(i) = temp_line
                temp_line = LineInput(1)
                PointFillStyle(i) = temp_line
            Next
            ' Discards the [Text] header before reading the text item count.
            temp_line = LineInput(1)
            temp_line = LineInput(1)
            UsedPoints = Val(temp_line)
            For i As Integer = 1 To UsedPoints
                ReDim Preserve WindowPosX(i)
                ReDim Preserve WindowPosY(i)
                ReDim Preserve PointNames(i)
                ReDim Preserve WindowName(i)
                ReDim Preserve WindowColor(i)
                ReDim Preserve WindowOutline(i)
                ReDim Preserve WindowSize(i)
                ReDim Preserve WindowFillSolid(i)
                temp_line = LineInput(1)
                ' CType is culture-aware, as are the CDbl and CSng calls used for sizes here.
                WindowPosX(i) = CType(temp_line, Single)
                temp_line = LineInput(1)
                WindowPosY(i) = CType(temp_line, Single)
                temp_line = LineInput(1)
                PointNames(i) = temp_line
                temp_line = LineInput(1)
                WindowColor(i) = ColorC.ConvertFromString(temp_line)
                temp_line = LineInput(1)
                WindowName(i) = temp_line
                temp_line = LineInput(1)
                WindowOutline(i) = CType(temp_line, Boolean)
                temp_line = LineInput(1)
                WindowSize(i) = CSng(temp_line)
                temp_line = LineInput(1)
                ' The "True"/"False" text is converted to Boolean implicitly under Option Strict
                ' Off.
                WindowFillSolid(i) = temp_line
            Next

            ' Discards the [Symbols] header before reading the symbol count.
            temp_line = LineInput(1)
            temp_line = LineInput(1)
            PlanSymbolCount = Val(temp_line)
            For i As Integer = 1 To PlanSymbolCount
                ReDim Preserve NoteWindowPosX(i)
                ReDim Preserve NoteWindowPosY(i)
                ReDim Preserve NoteWindowPosCorner(i)
                ReDim Preserve NoteWindowCaption(i)
                ReDim Preserve NoteWindowBorderColor(i)
                ReDim Preserve NoteWindowBorder(i)
                ReDim Preserve NoteWindowBorderSize(i)
                ReDim Preserve NoteWindowBackColor(i)
                ReDim Preserve NoteWindowSize(i)
                temp_line = LineInput(1)
                NoteWindowPosX(i) = CSng(temp_line)
                temp_line = LineInput(1)
                NoteWindowPosY(i) = CSng(temp_line)
                temp_line = LineInput(1)
                ' Read with Val like PointDash, so malformed text gives 0 instead of jumping to
                ' the error handler.
                NoteWindowPosCorner(i) = Val(temp_line)
                temp_line = LineInput(1)
                NoteWindowBorderColor(i) = ColorC.ConvertFromString(temp_line)
                temp_line = LineInput(1)
                NoteWindowCaption(i) = temp_line
                temp_line = LineInput(1)
                NoteWindowBorder(i) = CType(temp_line, Boolean)
                temp_line = LineInput(1)
                NoteWindowBorderSize(i) = CSng(temp_line)
                temp_line = LineInput(1)
                NoteWindowBackColor(i) = temp_line
                temp_line = LineInput(1)
                NoteWindowSize(i) = CSng(temp_line)
            Next

            'Font Data
            temp_line = LineInput(1)
            temp_line = LineInput(1)
            AxesTFont1 = temp_line
            temp_line = LineInput(1)
            AxesTFontSize1 = CSng(temp_line)
            temp_line = LineInput(1)
            AxesTFontBold1 = CType(temp_line, Boolean)
            temp_line = LineInput(1)
            AxesTFontItalic1 = CType(temp_line, Boolean)
            temp_line = LineInput(1)
            AxesTForeColor = ColorC.ConvertFromString(temp_line)

            'Title Data
            temp_line = LineInput(1)
            temp_line = LineInput(1)
            PTitle = temp_line
            temp_line = LineInput(1)
            TitleFont1 = temp_line
            temp_line = LineInput(1)
            TitleFontSize1 = CSng(temp_line)
            temp_line = LineInput(1)
            TitleFontBold1 = CType(temp_line, Boolean)
            temp_line = LineInput(1)
            TitleFontItalic1 = CType(temp_line, Boolean)
            temp_line = LineInput(1)
            TForeColor = ColorC.ConvertFromString(temp_line)

            'Other Options
            temp_line = LineInput(1)
            temp_line = LineInput(1)
            VerticalChartWidth = CSng(temp_line)
            temp_line = LineInput(1)
            XYGraphChartWidth = CSng(temp_line)
            temp_line = LineInput(1)
            RTextAdjust = CSng(temp_line)
            temp_line = LineInput(1)
            LTextAdjust = CSng(temp_line)

            ' Consumes the [Extensions V2] marker.
            temp_line = LineInput(1)


        Loop

        FileClose(1)
        Cursor.Current = Cursors.Default

        ' RedrawPlan runs between these two calls; NumNoteWindows, which sizes its tools, is not
        ' set by this loader.
        ToRedrawNames()
        Call RedrawPlan()
        FromRedrawNames()
        Exit Sub

' Any read or conversion failure lands here and is reported. Arrays filled before the failure keep
' their new values, and RedrawPlan is not called.
File_CantOpen:
        FileClose(1)
        Cursor.Current = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, Title:="Open File Error")

    End Sub

    Public Sub RedrawPlan()
        On Error GoTo ReDrawError

        Dim counter As Integer

        ' If NWIAnnotation has never been allocated, UBound raises an error and control jumps
        ' straight to ReDrawError, skipping the rebuild and the plot calls.
        counter = UBound(NWIAnnotation)
        ' Tears down the existing tools from index 1 upward before the array is replaced.
        For i As Integer = 1 To counter
            NWIAnnotation(i).EndEdit()
            NWIAnnotation(i).Active = False
            NWIAnnotation(i).Dispose()
            NWIAnnotation(i).Invalidate()
        Next
        ' ReDim without Preserve drops the old references and gives NumNoteWindows + 1 empty
        ' slots, from 0 to NumNoteWindows.
        ReDim NWIAnnotation(NumNoteWindows)

        For i As Integer = 0 To NumNoteWindows
            ' Each slot gets a new inactive RectangleTool attached to TChart1's chart, so index 0
            ' exists as well as 1 to NumNoteWindows.
            NWIAnnotation(i) = New Steema.TeeChart.Tools.RectangleTool(Me.TChart1.Chart)
            NWIAnnotation(i).Active = False
        Next

        ' These plot routines run only after the tool array is rebuilt, in this order.
        SetVisible1()
        GetPlotType()

        RedrawPlan2()

        TempPoint = 0

        Exit Sub

' Errors are absorbed here without a message, so the caller gets no sign that the redraw stopped.
ReDrawError:

    End Sub

#End Region

End Class

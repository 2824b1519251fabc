' Builds a well-log page header from a template file plus user-entered fields, and imports curve
' data from LAS or delimited text files. The header lives in parallel form-level arrays indexed
' from 1: frame records (top, base, depth, curve index, start) and text entries (position, color,
' text, font, image flag, size, bold). Each header handler shows an edit dialog and stops if the
' shared CancelSelect flag is -1. Otherwise it appends its fields after the CurveNum template
' entries and plots the header. The import handlers set shared filter and delimiter state from the
' chosen file type, show a plot settings dialog, and call PlotCurve1 unless Cancel1 comes back as
' -1.
Imports System.IO

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by the text import, from YMax and YMin, so the top depth holds the larger value and
    ''' the base depth the smaller.
    ''' </summary>
    Private GlobTopDepth, GlobBaseDepth As Single
    Private FileName1, Message1 As String
    Private SubPlot1 As Boolean
    ''' <summary>
    ''' CurveNum is the count of text entries read from the template, and HeaderNum the count of
    ''' frame records; appended fields are placed after CurveNum.
    ''' </summary>
    Private CurveNum, HeaderNum As Integer
    ''' <summary>
    ''' The frame arrays hold one slot per frame record, 1 to HeaderNum, filled five lines per
    ''' record from the template; slot 0 is not used.
    ''' </summary>
    Private HeaderTopDepth() As Single
    Private HeaderBaseDepth() As Single
    Private HeaderDepth() As Single
    Private CurveIndex1() As Single
    Private CurveStart() As Long
    ''' <summary>
    ''' Holds the font name of each text entry, read from the template or set to "Arial" for
    ''' appended fields.
    ''' </summary>
    Private GlobHeader() As String
    ''' <summary>
    ''' Holds the font size of each text entry, for example 14 for the borehole field and 12 for the
    ''' others.
    ''' </summary>
    Private ImageYear() As Single
    ''' <summary>
    ''' Taken from the template's bmp line, where any nonzero value becomes True.
    ''' </summary>
    Private BMP1() As Boolean
    ''' <summary>
    ''' Holds the bold flag of each text entry, taken from the template's bold line by the same zero
    ''' or nonzero rule.
    ''' </summary>
    Private ImageRev() As Boolean
    ''' <summary>
    ''' Holds the text of each entry: slots 1 to CurveNum come from the template and the filled-in
    ''' fields follow. The Oil handler writes up to CurveNum + 11, so every entry array needs at
    ''' least that many slots.
    ''' </summary>
    Private Comment1() As String
    Private CommentY() As Single
    Private CommentX() As Single
    ''' <summary>
    ''' Holds an OLE color integer per entry, stored as Double.
    ''' </summary>
    Private CommentColor() As Double
    ''' <summary>
    ''' Number of fields appended after the template entries: 5 for Logo, 6 for Core, 9 for Enviro
    ''' and 11 for Oil.
    ''' </summary>
    Private Drill1 As Short
    ''' <summary>
    ''' Names the template type last loaded, which decides which Comment1 slots the fields are read
    ''' back from.
    ''' </summary>
    Private PrintHead1 As String

    Private Sub LogoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LogoToolStripMenuItem.Click
        ' Any runtime error in this handler ends it at ErrHand, which closes the template file and shows the error.
        On Error GoTo ErrHand
        ' Copies the current header's field values out of Comment1 into the shared Glob fields
        ' before the dialog opens. The slots depend on the template type: with "Logo" the borehole
        ' is in Comment1(6) and the date in Comment1(8). Any other value leaves the Glob fields
        ' unchanged.
        Select Case PrintHead1
            Case "Core"
                GlobBoreHole1 = Comment1(7)
                GlobEquip1 = Comment1(8)
                GlobLoc1 = Comment1(9)
                GlobGroundLev1 = Comment1(10)
                GlobClient1 = Comment1(11)
                GlobDate1 = Comment1(12)
            Case "Enviro"
                GlobBoreHole1 = Comment1(17)
                GlobEquip1 = Comment1(16)
                GlobLoc1 = Comment1(13)
                GlobGroundLev1 = Comment1(15)
                GlobClient1 = Comment1(12)
                GlobDate1 = Comment1(14)
                GlobProject1 = Comment1(10)
                GlobTitle1 = Comment1(11)
                GlobLogged1 = Comment1(18)
            Case "Oil"
                GlobBoreHole1 = Comment1(11)
                GlobLong1 = Comment1(18)
                GlobLoc1 = Comment1(16)
                GlobLat1 = Comment1(17)
                GlobDate1 = Comment1(20)
                GlobProject1 = Comment1(12)
                GlobField1 = Comment1(13)
                GlobLogged1 = Comment1(19)
                GlobMud1 = Comment1(14)
                GlobRw1 = Comment1(15)
            Case "Logo"
                GlobBoreHole1 = Comment1(6)
                GlobLoc1 = Comment1(7)
                GlobGroundLev1 = Comment1(9)
                GlobDate1 = Comment1(8)
                GlobLogged1 = Comment1(10)
        End Select
        ' The dialog signals cancel by leaving CancelSelect at -1. It is reset to 0 here so the
        ' next handler does not see a stale cancel.
        LogoEdit.ShowDialog()
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' Runs before the new template is read into the same arrays.
        RemoveHeader()
        ' Marks the header as Logo, so the next run of this handler reads its fields back from
        ' slots 6 to 10.
        PrintHead1 = "Logo" : TemplateType = PrintHead1
        SubPlot1 = True
        SubChartTool1.Active = True
        FileName1 = My.Application.Info.DirectoryPath & "\Templates\Logo1.hdr"
        ' Filter1 is fixed at 2, so only the comma branch runs, setting Delimiter1 to "," and
        ' Skip1 to 0.
        Filter1 = 2
        Select Case Filter1
            Case 1
                Delimiter1 = vbTab
                Skip1 = 0
            Case 2
                Delimiter1 = ","
                Skip1 = 0
            Case 3
        End Select
        ' The template is Templates\Logo1.hdr under the application folder. If the file is
        ' missing, the open raises an error and control jumps to ErrHand.
        Dim FileOpen2 As New FileStream(FileName1, FileMode.Open, FileAccess.Read)

        Dim StrmRead As New StreamReader(FileOpen2)
        ' Each value sits on its own line and is converted implicitly, so a non-numeric line
        ' raises a conversion error. The count comes first, followed by that many five-line frame
        ' records.
        HeaderNum = StrmRead.ReadLine()
        For i = 1 To HeaderNum
            HeaderTopDepth(i) = StrmRead.ReadLine()
            HeaderBaseDepth(i) = StrmRead.ReadLine()
            HeaderDepth(i) = StrmRead.ReadLine()
            CurveIndex1(i) = StrmRead.ReadLine()
            CurveStart(i) = StrmRead.ReadLine()
        Next
        ' The text-entry section has its count first, followed by eight lines per entry in the
        ' order read below.
        CurveNum = StrmRead.ReadLine()
        For i = 1 To CurveNum
            Dim Conv3, Conv4 As Short
            CommentY(i) = StrmRead.ReadLine() 'Y - position
            CommentX(i) = StrmRead.ReadLine() 'X - Position
            CommentColor(i) = StrmRead.ReadLine() 'color
            Comment1(i) = StrmRead.ReadLine() 'comment
            GlobHeader(i) = StrmRead.ReadLine() 'font
            Conv3 = StrmRead.ReadLine() 'bmp
            ImageYear(i) = StrmRead.ReadLine() 'fontsize
            Conv4 = StrmRead.ReadLine() 'fontbold
            ' Both flags treat 0 as False and any other number, such as 1 or -1, as True.
            If Conv3 = 0 Then
                BMP1(i) = False
            Else
                BMP1(i) = True
            End If
            If Conv4 = 0 Then
                ImageRev(i) = False
            Else
                ImageRev(i) = True
            End If
        Next
        StrmRead.Close()
        FileOpen2.Close()
        '***************** Date header *******************

        Drill1 = 5
        ' The five fields fill slots CurveNum + 1 to CurveNum + 5. With 20 template entries they
        ' take slots 21 to 25, and Drill1 = 5 makes the count passed to HeaderTexts 25.
        CommentY(CurveNum + 1) = 69 'y-pos
        CommentX(CurveNum + 1) = -45  'x-pos
        ' ToOle turns the color into an OLE integer, which is 0 for black.
        CommentColor(CurveNum + 1) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 1) = GlobBoreHole1
        GlobHeader(CurveNum + 1) = "Arial"
        BMP1(CurveNum + 1) = False
        ImageYear(CurveNum + 1) = 14
        ImageRev(CurveNum + 1) = False
        CommentY(CurveNum + 2) = 57.5 'y-pos
        CommentX(CurveNum + 2) = -36  'x-pos
        CommentColor(CurveNum + 2) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 2) = GlobLoc1
        GlobHeader(CurveNum + 2) = "Arial"
        BMP1(CurveNum + 2) = False
        ImageYear(CurveNum + 2) = 12
        ImageRev(CurveNum + 2) = False
        ' The literal 06 is simply 6.
        CommentY(CurveNum + 3) = 06 'y-pos
        CommentX(CurveNum + 3) = -16  'x-pos
        CommentColor(CurveNum + 3) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 3) = GlobDate1
        GlobHeader(CurveNum + 3) = "Arial"
        BMP1(CurveNum + 3) = False
        ImageYear(CurveNum + 3) = 12
        ImageRev(CurveNum + 3) = False
        CommentY(CurveNum + 4) = 30 'y-pos
        CommentX(CurveNum + 4) = -16  'x-pos
        CommentColor(CurveNum + 4) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 4) = GlobGroundLev1
        GlobHeader(CurveNum + 4) = "Arial"
        BMP1(CurveNum + 4) = False
        ImageYear(CurveNum + 4) = 12
        ImageRev(CurveNum + 4) = False
        CommentY(CurveNum + 5) = 108 'y-pos
        CommentX(CurveNum + 5) = -16  'x-pos
        CommentColor(CurveNum + 5) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 5) = GlobLogged1
        GlobHeader(CurveNum + 5) = "Arial"
        BMP1(CurveNum + 5) = False
        ImageYear(CurveNum + 5) = 12
        ImageRev(CurveNum + 5) = False
        ' Draws the header from the parallel arrays, covering both the template entries and the
        ' five filled-in fields. CommentY holds the across position and CommentX the down one.
        HeaderFrames(HeaderNum, HeaderTopDepth, HeaderBaseDepth, HeaderDepth, CurveIndex1, CurveStart)
        ' The count CurveNum + Drill1 covers the template entries plus the five appended fields.
        HeaderTexts(CurveNum + Drill1, CommentY, CommentX, CommentColor, Comment1, GlobHeader, ImageYear, ImageRev)
        PlotHeader()
Exit Sub
ErrHand:
        ' ErrHand can run before the reader or the stream exists, for example when the open fails,
        ' so each is checked for Nothing before it is closed.
        If StrmRead IsNot Nothing Then StrmRead.Close()
        If FileOpen2 IsNot Nothing Then FileOpen2.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Template Error")
    End Sub

    Private Sub ToolStripMenuItem20_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem20.Click

    End Sub

    Private Sub ToolStripMenuItem21_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Appends six fields after the CurveNum entries: borehole at size 14, then equipment,
    ''' location, ground level, client and date at size 12. Every one of them is placed at position
    ''' (1, 2).
    ''' </summary>
    Private Sub CoreLogToolStripMenuItem_Click1(sender As System.Object, e As System.EventArgs)
        On Error GoTo ErrHand
        CoreEdit.ShowDialog()

        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' Reached only when the dialog was not cancelled, so a cancel leaves the header arrays as
        ' they were.
        GetHeader(2)
        Drill1 = 6
        CommentY(CurveNum + 1) = 1 'y-pos
        CommentX(CurveNum + 1) = 02  'x-pos
        CommentColor(CurveNum + 1) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 1) = GlobBoreHole1
        GlobHeader(CurveNum + 1) = "Arial"
        BMP1(CurveNum + 1) = False
        ImageYear(CurveNum + 1) = 14
        ImageRev(CurveNum + 1) = False
        CommentY(CurveNum + 2) = 1 'y-pos
        CommentX(CurveNum + 2) = 02  'x-pos
        CommentColor(CurveNum + 2) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 2) = GlobEquip1
        GlobHeader(CurveNum + 2) = "Arial"
        BMP1(CurveNum + 2) = False
        ImageYear(CurveNum + 2) = 12
        ImageRev(CurveNum + 2) = False
        CommentY(CurveNum + 3) = 1 'y-pos
        CommentX(CurveNum + 3) = 2  'x-pos
        CommentColor(CurveNum + 3) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 3) = GlobLoc1
        GlobHeader(CurveNum + 3) = "Arial"
        BMP1(CurveNum + 3) = False
        ImageYear(CurveNum + 3) = 12
        ImageRev(CurveNum + 3) = False
        CommentY(CurveNum + 4) = 1 'y-pos
        CommentX(CurveNum + 4) = 02  'x-pos
        CommentColor(CurveNum + 4) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 4) = GlobGroundLev1
        GlobHeader(CurveNum + 4) = "Arial"
        BMP1(CurveNum + 4) = False
        ImageYear(CurveNum + 4) = 12
        ImageRev(CurveNum + 4) = False
        CommentY(CurveNum + 5) = 1 'y-pos
        CommentX(CurveNum + 5) = 02  'x-pos
        CommentColor(CurveNum + 5) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 5) = GlobClient1
        GlobHeader(CurveNum + 5) = "Arial"
        BMP1(CurveNum + 5) = False
        ImageYear(CurveNum + 5) = 12
        ImageRev(CurveNum + 5) = False
        CommentY(CurveNum + 6) = 1 'y-pos
        CommentX(CurveNum + 6) = 02  'x-pos
        CommentColor(CurveNum + 6) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 6) = GlobDate1
        GlobHeader(CurveNum + 6) = "Arial"
        BMP1(CurveNum + 6) = False
        ImageYear(CurveNum + 6) = 12
        ImageRev(CurveNum + 6) = False
        PlotHeader()
Exit Sub
' Any error ends this handler with no message.
ErrHand:
    End Sub

    ''' <summary>
    ''' Appends nine fields: the same six as the Core handler, followed by project, title and
    ''' logged-by, with only the borehole at size 14.
    ''' </summary>
    Private Sub EnviroLogToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        On Error GoTo ErrHand
        EnvironEdit.ShowDialog()

        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' Called after the cancel check; the fields that follow are indexed from whatever CurveNum
        ' holds once it returns.
        GetHeader(3)
        Drill1 = 9
        CommentY(CurveNum + 1) = 1 'y-pos
        CommentX(CurveNum + 1) = 02  'x-pos
        CommentColor(CurveNum + 1) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 1) = GlobBoreHole1
        GlobHeader(CurveNum + 1) = "Arial"
        BMP1(CurveNum + 1) = False
        ImageYear(CurveNum + 1) = 14
        ImageRev(CurveNum + 1) = False
        CommentY(CurveNum + 2) = 1 'y-pos
        CommentX(CurveNum + 2) = 02  'x-pos
        CommentColor(CurveNum + 2) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 2) = GlobEquip1
        GlobHeader(CurveNum + 2) = "Arial"
        BMP1(CurveNum + 2) = False
        ImageYear(CurveNum + 2) = 12
        ImageRev(CurveNum + 2) = False
        CommentY(CurveNum + 3) = 1 'y-pos
        CommentX(CurveNum + 3) = 2  'x-pos
        CommentColor(CurveNum + 3) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 3) = GlobLoc1
        GlobHeader(CurveNum + 3) = "Arial"
        BMP1(CurveNum + 3) = False
        ImageYear(CurveNum + 3) = 12
        ImageRev(CurveNum + 3) = False
        CommentY(CurveNum + 4) = 1 'y-pos
        CommentX(CurveNum + 4) = 02  'x-pos
        CommentColor(CurveNum + 4) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 4) = GlobGroundLev1
        GlobHeader(CurveNum + 4) = "Arial"
        BMP1(CurveNum + 4) = False
        ImageYear(CurveNum + 4) = 12
        ImageRev(CurveNum + 4) = False
        CommentY(CurveNum + 5) = 1 'y-pos
        CommentX(CurveNum + 5) = 02  'x-pos
        CommentColor(CurveNum + 5) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 5) = GlobClient1
        GlobHeader(CurveNum + 5) = "Arial"
        BMP1(CurveNum + 5) = False
        ImageYear(CurveNum + 5) = 12
        ImageRev(CurveNum + 5) = False
        CommentY(CurveNum + 6) = 1 'y-pos
        CommentX(CurveNum + 6) = 02  'x-pos
        CommentColor(CurveNum + 6) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 6) = GlobDate1
        GlobHeader(CurveNum + 6) = "Arial"
        BMP1(CurveNum + 6) = False
        ImageYear(CurveNum + 6) = 12
        ImageRev(CurveNum + 6) = False
        CommentY(CurveNum + 7) = 1 'y-pos
        CommentX(CurveNum + 7) = 02  'x-pos
        CommentColor(CurveNum + 7) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 7) = GlobProject1
        GlobHeader(CurveNum + 7) = "Arial"
        BMP1(CurveNum + 7) = False
        ImageYear(CurveNum + 7) = 12
        ImageRev(CurveNum + 7) = False
        CommentY(CurveNum + 8) = 1 'y-pos
        CommentX(CurveNum + 8) = 02  'x-pos
        CommentColor(CurveNum + 8) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 8) = GlobTitle1
        GlobHeader(CurveNum + 8) = "Arial"
        BMP1(CurveNum + 8) = False
        ImageYear(CurveNum + 8) = 12
        ImageRev(CurveNum + 8) = False
        CommentY(CurveNum + 9) = 1 'y-pos
        CommentX(CurveNum + 9) = 02  'x-pos
        CommentColor(CurveNum + 9) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 9) = GlobLogged1
        GlobHeader(CurveNum + 9) = "Arial"
        BMP1(CurveNum + 9) = False
        ImageYear(CurveNum + 9) = 12
        ImageRev(CurveNum + 9) = False
        PlotHeader()
Exit Sub
ErrHand:
    End Sub

    ''' <summary>
    ''' Appends eleven fields: the nine from the Enviro handler plus mud and Rw. It writes up to
    ''' slot CurveNum + 11, the highest slot written in this file.
    ''' </summary>
    Private Sub OilLogToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        On Error GoTo ErrHand
        OilEdit.ShowDialog()

        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' Called only when the dialog was not cancelled, before the eleven fields are appended.
        GetHeader(4)
        Drill1 = 11
        CommentY(CurveNum + 1) = 1 'y-pos
        CommentX(CurveNum + 1) = 02  'x-pos
        CommentColor(CurveNum + 1) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 1) = GlobBoreHole1
        GlobHeader(CurveNum + 1) = "Arial"
        BMP1(CurveNum + 1) = False
        ImageYear(CurveNum + 1) = 14
        ImageRev(CurveNum + 1) = False
        CommentY(CurveNum + 2) = 1 'y-pos
        CommentX(CurveNum + 2) = 02  'x-pos
        CommentColor(CurveNum + 2) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 2) = GlobEquip1
        GlobHeader(CurveNum + 2) = "Arial"
        BMP1(CurveNum + 2) = False
        ImageYear(CurveNum + 2) = 12
        ImageRev(CurveNum + 2) = False
        CommentY(CurveNum + 3) = 1 'y-pos
        CommentX(CurveNum + 3) = 2  'x-pos
        CommentColor(CurveNum + 3) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 3) = GlobLoc1
        GlobHeader(CurveNum + 3) = "Arial"
        BMP1(CurveNum + 3) = False
        ImageYear(CurveNum + 3) = 12
        ImageRev(CurveNum + 3) = False
        CommentY(CurveNum + 4) = 1 'y-pos
        CommentX(CurveNum + 4) = 02  'x-pos
        CommentColor(CurveNum + 4) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 4) = GlobGroundLev1
        GlobHeader(CurveNum + 4) = "Arial"
        BMP1(CurveNum + 4) = False
        ImageYear(CurveNum + 4) = 12
        ImageRev(CurveNum + 4) = False
        CommentY(CurveNum + 5) = 1 'y-pos
        CommentX(CurveNum + 5) = 02  'x-pos
        CommentColor(CurveNum + 5) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 5) = GlobClient1
        GlobHeader(CurveNum + 5) = "Arial"
        BMP1(CurveNum + 5) = False
        ImageYear(CurveNum + 5) = 12
        ImageRev(CurveNum + 5) = False
        CommentY(CurveNum + 6) = 1 'y-pos
        CommentX(CurveNum + 6) = 02  'x-pos
        CommentColor(CurveNum + 6) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 6) = GlobDate1
        GlobHeader(CurveNum + 6) = "Arial"
        BMP1(CurveNum + 6) = False
        ImageYear(CurveNum + 6) = 12
        ImageRev(CurveNum + 6) = False
        CommentY(CurveNum + 7) = 1 'y-pos
        CommentX(CurveNum + 7) = 02  'x-pos
        CommentColor(CurveNum + 7) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 7) = GlobProject1
        GlobHeader(CurveNum + 7) = "Arial"
        BMP1(CurveNum + 7) = False
        ImageYear(CurveNum + 7) = 12
        ImageRev(CurveNum + 7) = False
        CommentY(CurveNum + 8) = 1 'y-pos
        CommentX(CurveNum + 8) = 02  'x-pos
        CommentColor(CurveNum + 8) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 8) = GlobTitle1
        GlobHeader(CurveNum + 8) = "Arial"
        BMP1(CurveNum + 8) = False
        ImageYear(CurveNum + 8) = 12
        ImageRev(CurveNum + 8) = False
        CommentY(CurveNum + 9) = 1 'y-pos
        CommentX(CurveNum + 9) = 02  'x-pos
        CommentColor(CurveNum + 9) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 9) = GlobLogged1
        GlobHeader(CurveNum + 9) = "Arial"
        BMP1(CurveNum + 9) = False
        ImageYear(CurveNum + 9) = 12
        ImageRev(CurveNum + 9) = False
        CommentY(CurveNum + 10) = 1 'y-pos
        CommentX(CurveNum + 10) = 02  'x-pos
        CommentColor(CurveNum + 10) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 10) = GlobMud1
        GlobHeader(CurveNum + 10) = "Arial"
        BMP1(CurveNum + 10) = False
        ImageYear(CurveNum + 10) = 12
        ImageRev(CurveNum + 10) = False
        CommentY(CurveNum + 11) = 1 'y-pos
        CommentX(CurveNum + 11) = 02  'x-pos
        CommentColor(CurveNum + 11) = ColorTranslator.ToOle(System.Drawing.Color.Black)
        Comment1(CurveNum + 11) = GlobRw1
        GlobHeader(CurveNum + 11) = "Arial"
        BMP1(CurveNum + 11) = False
        ImageYear(CurveNum + 11) = 12
        ImageRev(CurveNum + 11) = False
        PlotHeader()
Exit Sub
ErrHand:
    End Sub


    ''' <summary>
    ''' Filter indices 1 and 2 are both LAS and need no extra setup. Index 3 (All Files) is rejected
    ''' before any dialog opens.
    ''' </summary>
    Private Sub ImportLASToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportLASToolStripMenuItem.Click

        On Error GoTo ErrHand
        OpenFileDialog1.Filter = "Log Ascii file V1.2 (*.las)|*.las|Log Ascii file V2 (*.las)|*.las|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then

            CurveFile = OpenFileDialog1.FileName

            ' FilterIndex counts from 1, so 3 is the last entry in the filter string.
            Filter1 = OpenFileDialog1.FilterIndex
            Select Case Filter1
                Case 1
                Case 2
                Case 3
                    Message1 = "Unable to Open this File Format"
                    MsgBox("Cannot Open File", MsgBoxStyle.Exclamation, Title:="Open File Error")
                    Exit Sub
                Case Else
            End Select
            ' Curveplot1 signals cancel by leaving Cancel1 at -1. It is reset to 0 so later
            ' imports do not see a stale cancel.
            Curveplot1.ShowDialog()

            If Cancel1 = -1 Then
                Cancel1 = 0
                Exit Sub
            End If

            ' Reached only when the chosen file type was accepted and the dialog was not
            ' cancelled.
            PlotCurve1()
        End If
Exit Sub
' Any error ends the import with no message.
ErrHand:

    End Sub

    ''' <summary>
    ''' Imports a delimited text file; the filter index chosen in the file dialog decides the
    ''' delimiter.
    ''' </summary>
    Private Sub ImportTextDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportTextDataToolStripMenuItem.Click
        On Error GoTo ErrHand
        OpenFileDialog1.Filter = "Tab Delim file (*.txt;*.dat)|*.txt;*.dat|CSV file (*.csv;*.txt;*.dat)|*.csv;*.txt;*.dat|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then

            CurveFile = OpenFileDialog1.FileName

            ' Index 1 sets a tab delimiter and index 2 a comma. Index 3 exits after CurveFile and
            ' Filter1 have already been changed.
            Filter1 = OpenFileDialog1.FilterIndex
            Select Case Filter1
                Case 1
                    Delimiter1 = vbTab
                Case 2
                    Delimiter1 = ","
                Case 3
                    Message1 = "Unable to Open this File Format"
                    MsgBox("Cannot Open File", MsgBoxStyle.Exclamation, Title:="Open File Error")
                    Exit Sub
                Case Else
            End Select
            ' The base takes YMin and the top YMax, so with YMin 0 and YMax 500 the base is 0 and
            ' the top is 500. Both values are copied to GlobYMin and GlobYMax before Curveplot2
            ' opens.
            GlobBaseDepth = YMin : GlobTopDepth = YMax
            GlobYMin = GlobBaseDepth
            GlobYMax = GlobTopDepth
            Curveplot2.ShowDialog()

            If Cancel1 = -1 Then
                Cancel1 = 0
                Exit Sub
            End If

            ' Runs only when the dialog was not cancelled, using the CurveFile and Delimiter1 set
            ' above.
            PlotCurve1()
        End If
        Exit Sub
ErrHand:
    End Sub

End Class

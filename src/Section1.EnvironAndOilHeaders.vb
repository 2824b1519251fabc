' Holds form-level state for drawing the chart header and patch boxes, plus three menu handlers
' that act on it. The Environmental and Oil handlers follow the same sequence. Each copies field
' values out of GlobText1 at positions set by the current header kind in GlobHeader1, then shows
' an edit dialog. Unless that dialog is cancelled, it removes the current header, reads a .hdr
' template into parallel frame and text arrays, and appends fixed-style entries for the edited
' fields after the template's own lines. It then passes the arrays to HeaderFrames, HeaderTexts
' and PlotHeader in that order. The patch box handler passes the Y range to its options dialog,
' empties DrawLine8 and redraws through PatBoxDraw1. Every handler uses On Error GoTo to a label
' at its end, so any runtime error ends it without a message.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Line width and dash style copied from LineWidth1 and LineStyle1 after the patch box options
    ''' dialog closes, just before PatBoxDraw1 runs.
    ''' </summary>
    Dim GlobLineWidth1 As Single
    Dim GlobLineStyle1 As System.Drawing.Drawing2D.DashStyle

    Dim GlobFileName1 As String
    Dim GlobPatBoxCount1 As Integer
    ''' <summary>
    ''' Set to False when the patch box options dialog is cancelled.
    ''' </summary>
    Dim GlobPatBoxDefined1 As Boolean
    Dim GlobLYMin1 As Single
    Dim GlobLYMax1 As Single
    ''' <summary>
    ''' Set to True once a template header has been read and plotted by either header handler.
    ''' </summary>
    Dim GlobHeaderInserted1 As Boolean
    Dim GlobRecordCount1 As Integer
    Dim GlobLineCount1 As Integer
    ''' <summary>
    ''' Frame record arrays, filled from index 1 up to GlobRecordCount1. Each record takes five
    ''' consecutive template lines: x, y, depth, value and colour.
    ''' </summary>
    Dim GlobX1() As Single
    Dim GlobY1() As Single
    Dim GlobDepth1() As Single
    Dim GlobValue1() As Single
    Dim GlobPointColor1() As Long
    ''' <summary>
    ''' Text arrays filled from index 1. Slots 1 to GlobLineCount1 come from the template, and slots
    ''' GlobLineCount1 + 1 to GlobLineCount1 + GlobTextCount hold the appended field entries, so
    ''' they must be sized for both.
    ''' </summary>
    Dim GlobText1() As String
    Dim GlobTextSize1() As Single
    Dim GlobTextRotation1() As Single
    Dim GlobTextColor1() As Double
    Dim GlobTextFont1() As String
    Dim GlobTextHatch1() As Single
    Dim GlobTextBold1() As Boolean
    Dim GlobTextUnderline1() As Boolean
    ''' <summary>
    ''' Number of field entries appended after the template lines: 9 for Enviro and 10 for Oil.
    ''' </summary>
    Dim GlobTextCount As Short

    ''' <summary>
    ''' Kind of header now shown ("Core", "Enviro", "Oil" or "Logo"). The header handlers use it to
    ''' know which GlobText1 slots hold which field before they rebuild the arrays.
    ''' </summary>
    Dim GlobHeader1 As String

    Private Sub ToolStripMenuItem19_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem19.Click
        'Patch Box Options.
        On Error GoTo bye
        GlobNumPatBoxes = NumPatBoxes
        ' The current Y range is stored both here and in GlobLYMin/GlobLYMax before the dialog
        ' opens, so the dialog sees the chart's present range.
        GlobLYMin1 = YMin : GlobLYMax1 = YMax
        GlobLYMin = GlobLYMin1
        GlobLYMax = GlobLYMax1
        patboxoptions1.ShowDialog()
        ' Cancel1 = -1 marks a cancelled dialog. It is reset to 0 so the next opening is not
        ' treated as cancelled, and nothing is redrawn.
        If Cancel1 = -1 Then
            Cancel1 = 0
            GlobPatBoxDefined1 = False
            Exit Sub
        End If
        Dim k As Integer
        ' Removes lines from the last index down to 0, so each RemoveAt leaves the indexes still
        ' to be visited unchanged. Clear then empties anything that remains.
        For k = Me.DrawLine8.Lines.Count - 1 To 0 Step -1
            DrawLine8.Lines.RemoveAt(k)
        Next
        Me.DrawLine8.Lines.Clear()
        ' Style values are taken only after a confirmed dialog, and before PatBoxDraw1 draws the
        ' boxes.
        GlobLineWidth1 = LineWidth1
        GlobLineStyle1 = LineStyle1
        PatBoxDraw1()
        Exit Sub
bye:

    End Sub

    Private Sub EnvironmentalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnvironmentalToolStripMenuItem.Click
        'enviro.
        On Error GoTo bye
        ' Pulls each field from the slot it occupies in the header kind now shown. For Enviro
        ' these are slots 10 to 18, which are exactly the slots this handler fills below when
        ' GlobLineCount1 is 9: project at 9 + 1 = 10 through logged-by at 9 + 9 = 18. Fields that
        ' a case does not read keep their earlier values and go into the new header unchanged.
        Select Case Me.GlobHeader1
            Case "Core"
                GlobBoreHole1 = GlobText1(7)
                GlobEquip1 = GlobText1(8)
                GlobLoc1 = GlobText1(9)
                GlobGroundLev1 = GlobText1(10)
                GlobClient1 = GlobText1(11)
                GlobDate1 = GlobText1(12)
            Case "Enviro"
                GlobBoreHole1 = GlobText1(17)
                GlobEquip1 = GlobText1(16)
                GlobLoc1 = GlobText1(13)
                GlobGroundLev1 = GlobText1(15)
                GlobClient1 = GlobText1(12)
                GlobDate1 = GlobText1(14)
                GlobProject1 = GlobText1(10)
                GlobTitle1 = GlobText1(11)
                GlobLogged1 = GlobText1(18)
            Case "Oil"
                GlobBoreHole1 = GlobText1(11)
                GlobLong1 = GlobText1(18)
                GlobLoc1 = GlobText1(16)
                GlobLat1 = GlobText1(17)
                GlobDate1 = GlobText1(20)
                GlobProject1 = GlobText1(12)
                GlobField1 = GlobText1(13)
                GlobLogged1 = GlobText1(19)
                GlobMud1 = GlobText1(14)
                GlobRw1 = GlobText1(15)
            Case "Logo"
                GlobBoreHole1 = GlobText1(6)
                GlobLoc1 = GlobText1(7)
                GlobGroundLev1 = GlobText1(9)
                GlobDate1 = GlobText1(8)
                GlobLogged1 = GlobText1(10)
        End Select

        ' The dialog edits the Glob field values loaded above. CancelSelect = -1 means it was
        ' cancelled; the flag is reset and the sub returns before RemoveHeader, so the existing
        ' header stays.
        EnvironEdit.ShowDialog()
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' The old header is removed before the arrays it was built from are overwritten. If the
        ' template read below then fails, the error jump ends the sub with the old header already
        ' gone.
        RemoveHeader()
        Dim i As Integer
        ' TemplateType is kept equal to GlobHeader1, so the next header switch reads fields from
        ' the Enviro slots.
        GlobHeader1 = "Enviro" : TemplateType = GlobHeader1
        GlobHeaderInserted1 = True
        Me.SubChartTool1.Active = True
        GlobFileName1 = My.Application.Info.DirectoryPath & "\Templates\Enviro1.hdr"
        ' Filter1 is fixed at 2, so the Select always takes the comma branch with Skip1 = 0.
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

        Dim fs1 As IO.FileStream
        Dim sr1 As IO.StreamReader

        ' The template is read one value per line. First comes the frame record count and five
        ' lines per record, then the text line count and eight lines per text entry. A missing
        ' file or a non-numeric line raises an error and ends the sub through the handler.
        fs1 = New IO.FileStream(GlobFileName1, IO.FileMode.Open, IO.FileAccess.Read)
        sr1 = New IO.StreamReader(fs1)

        'Read Header File into array variables.
        GlobRecordCount1 = CInt(sr1.ReadLine())
        ' A count of 0 skips the loop, and no frame records are read.
        For i = 1 To GlobRecordCount1
            GlobX1(i) = CSng(sr1.ReadLine())
            GlobY1(i) = CSng(sr1.ReadLine())
            GlobDepth1(i) = CSng(sr1.ReadLine())
            GlobValue1(i) = CSng(sr1.ReadLine())
            GlobPointColor1(i) = CLng(sr1.ReadLine())

        Next
        GlobLineCount1 = CInt(sr1.ReadLine())

        Dim k As Integer
        Dim i1 As Short
        Dim i2 As Short
        For k = 1 To GlobLineCount1
            GlobTextSize1(k) = CSng(sr1.ReadLine())
            GlobTextRotation1(k) = CSng(sr1.ReadLine())
            GlobTextColor1(k) = CDbl(sr1.ReadLine())
            GlobText1(k) = sr1.ReadLine()
            GlobTextFont1(k) = sr1.ReadLine()
            ' Per-entry line order is size, rotation, colour, text, font, bold flag, hatch,
            ' underline flag. Each flag is an integer line where 0 means False and any other value
            ' means True.
            i1 = CShort(sr1.ReadLine())
            GlobTextHatch1(k) = CSng(sr1.ReadLine())
            i2 = CShort(sr1.ReadLine())
            If i1 = 0 Then
                GlobTextBold1(k) = False
            Else
                GlobTextBold1(k) = True
            End If
            If i2 = 0 Then
                GlobTextUnderline1(k) = False
            Else
                GlobTextUnderline1(k) = True
            End If
        Next
        sr1.Close()
        fs1.Close()

        ' All nine entries below are black Arial, not bold and not underlined, and they differ
        ' only in size, rotation, hatch and text. Colour is stored as an OLE colour number from
        ' ColorTranslator.ToOle.
        GlobTextCount = 9
        ' Entry 1 holds the project. Entries 2 to 9 hold title, client, location, date, ground
        ' level, equipment, borehole and logged-by, matching the Enviro slots read back at the top
        ' of this handler.
        GlobTextSize1(GlobLineCount1 + 1) = 14.0!
        GlobTextRotation1(GlobLineCount1 + 1) = -45.0!
        GlobTextColor1(GlobLineCount1 + 1) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 1) = GlobProject1
        GlobTextFont1(GlobLineCount1 + 1) = "Arial"
        GlobTextBold1(GlobLineCount1 + 1) = False
        GlobTextHatch1(GlobLineCount1 + 1) = 14.0!
        GlobTextUnderline1(GlobLineCount1 + 1) = False

        GlobTextSize1(GlobLineCount1 + 2) = 13.0!
        GlobTextRotation1(GlobLineCount1 + 2) = -35.0!
        GlobTextColor1(GlobLineCount1 + 2) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 2) = GlobTitle1
        GlobTextFont1(GlobLineCount1 + 2) = "Arial"
        GlobTextBold1(GlobLineCount1 + 2) = False
        GlobTextHatch1(GlobLineCount1 + 2) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 2) = False

        GlobTextSize1(GlobLineCount1 + 3) = 13.0!
        GlobTextRotation1(GlobLineCount1 + 3) = -29.0!
        GlobTextColor1(GlobLineCount1 + 3) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 3) = GlobClient1
        GlobTextFont1(GlobLineCount1 + 3) = "Arial"
        GlobTextBold1(GlobLineCount1 + 3) = False
        GlobTextHatch1(GlobLineCount1 + 3) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 3) = False

        GlobTextSize1(GlobLineCount1 + 4) = 10.0!
        GlobTextRotation1(GlobLineCount1 + 4) = -20.2!
        GlobTextColor1(GlobLineCount1 + 4) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 4) = GlobLoc1
        GlobTextFont1(GlobLineCount1 + 4) = "Arial"
        GlobTextBold1(GlobLineCount1 + 4) = False
        GlobTextHatch1(GlobLineCount1 + 4) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 4) = False

        GlobTextSize1(GlobLineCount1 + 5) = 10.0!
        GlobTextRotation1(GlobLineCount1 + 5) = -13.5!
        GlobTextColor1(GlobLineCount1 + 5) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 5) = GlobDate1
        GlobTextFont1(GlobLineCount1 + 5) = "Arial"
        GlobTextBold1(GlobLineCount1 + 5) = False
        GlobTextHatch1(GlobLineCount1 + 5) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 5) = False

        GlobTextSize1(GlobLineCount1 + 6) = 52.0!
        GlobTextRotation1(GlobLineCount1 + 6) = -43.5!
        GlobTextColor1(GlobLineCount1 + 6) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 6) = GlobGroundLev1
        GlobTextFont1(GlobLineCount1 + 6) = "Arial"
        GlobTextBold1(GlobLineCount1 + 6) = False
        GlobTextHatch1(GlobLineCount1 + 6) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 6) = False

        GlobTextSize1(GlobLineCount1 + 7) = 52.0!
        GlobTextRotation1(GlobLineCount1 + 7) = -20.2!
        GlobTextColor1(GlobLineCount1 + 7) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 7) = GlobEquip1
        GlobTextFont1(GlobLineCount1 + 7) = "Arial"
        GlobTextBold1(GlobLineCount1 + 7) = False
        GlobTextHatch1(GlobLineCount1 + 7) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 7) = False

        GlobTextSize1(GlobLineCount1 + 8) = 98.0!
        GlobTextRotation1(GlobLineCount1 + 8) = -43.0!
        GlobTextColor1(GlobLineCount1 + 8) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 8) = GlobBoreHole1
        GlobTextFont1(GlobLineCount1 + 8) = "Arial"
        GlobTextBold1(GlobLineCount1 + 8) = False
        GlobTextHatch1(GlobLineCount1 + 8) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 8) = False

        GlobTextSize1(GlobLineCount1 + 9) = 98.0!
        GlobTextRotation1(GlobLineCount1 + 9) = -20.2!
        GlobTextColor1(GlobLineCount1 + 9) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 9) = GlobLogged1
        GlobTextFont1(GlobLineCount1 + 9) = "Arial"
        GlobTextBold1(GlobLineCount1 + 9) = False
        GlobTextHatch1(GlobLineCount1 + 9) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 9) = False


        ' HeaderFrames receives the frame records and HeaderTexts receives template plus appended
        ' entries, e.g. 9 + 9 = 18 when the template has 9 lines. GlobTextUnderline1 is not passed
        ' to HeaderTexts. PlotHeader runs only after both have been given their data.
        HeaderFrames(GlobRecordCount1, GlobX1, GlobY1, GlobDepth1, GlobValue1, GlobPointColor1)
        HeaderTexts(GlobLineCount1 + GlobTextCount, GlobTextSize1, GlobTextRotation1, GlobTextColor1, GlobText1, GlobTextFont1, GlobTextHatch1, GlobTextBold1)
        PlotHeader()
        Exit Sub
bye:
    End Sub

    Private Sub OilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OilToolStripMenuItem.Click
        'oil.
        On Error GoTo bye
        ' Same slot mapping as the Environmental handler. For Oil, slots 11 to 20 are the ones
        ' this handler fills when GlobLineCount1 is 10: borehole at 10 + 1 = 11 through date at 10
        ' + 10 = 20.
        Select Case Me.GlobHeader1
            Case "Core"
                GlobBoreHole1 = GlobText1(7)
                GlobEquip1 = GlobText1(8)
                GlobLoc1 = GlobText1(9)
                GlobGroundLev1 = GlobText1(10)
                GlobClient1 = GlobText1(11)
                GlobDate1 = GlobText1(12)
            Case "Enviro"
                GlobBoreHole1 = GlobText1(17)
                GlobEquip1 = GlobText1(16)
                GlobLoc1 = GlobText1(13)
                GlobGroundLev1 = GlobText1(15)
                GlobClient1 = GlobText1(12)
                GlobDate1 = GlobText1(14)
                GlobProject1 = GlobText1(10)
                GlobTitle1 = GlobText1(11)
                GlobLogged1 = GlobText1(18)
            Case "Oil"
                GlobBoreHole1 = GlobText1(11)
                GlobLong1 = GlobText1(18)
                GlobLoc1 = GlobText1(16)
                GlobLat1 = GlobText1(17)
                GlobDate1 = GlobText1(20)
                GlobProject1 = GlobText1(12)
                GlobField1 = GlobText1(13)
                GlobLogged1 = GlobText1(19)
                GlobMud1 = GlobText1(14)
                GlobRw1 = GlobText1(15)
            Case "Logo"
                GlobBoreHole1 = GlobText1(6)
                GlobLoc1 = GlobText1(7)
                GlobGroundLev1 = GlobText1(9)
                GlobDate1 = GlobText1(8)
                GlobLogged1 = GlobText1(10)
        End Select

        ' Cancelling OilEdit leaves the current header and arrays untouched. CancelSelect is reset
        ' so the next dialog is not seen as cancelled.
        OilEdit.ShowDialog()
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        RemoveHeader()
        Dim i As Integer
        ' Recording "Oil" makes the next header switch read fields from the Oil slots 11 to 20.
        GlobHeader1 = "Oil" : TemplateType = GlobHeader1
        GlobHeaderInserted1 = True
        Me.SubChartTool1.Active = True
        ' Same line layout as the Enviro template, but from OilLog1.hdr. Its frame and text counts
        ' set where the appended entries start.
        GlobFileName1 = My.Application.Info.DirectoryPath & "\Templates\OilLog1.hdr"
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

        Dim fs1 As IO.FileStream
        Dim sr1 As IO.StreamReader

        fs1 = New IO.FileStream(GlobFileName1, IO.FileMode.Open, IO.FileAccess.Read)
        sr1 = New IO.StreamReader(fs1)

        'Read Header File into array variables.
        GlobRecordCount1 = CInt(sr1.ReadLine())
        For i = 1 To GlobRecordCount1
            GlobX1(i) = CSng(sr1.ReadLine())
            GlobY1(i) = CSng(sr1.ReadLine())
            GlobDepth1(i) = CSng(sr1.ReadLine())
            GlobValue1(i) = CSng(sr1.ReadLine())
            GlobPointColor1(i) = CLng(sr1.ReadLine())

        Next
        GlobLineCount1 = CInt(sr1.ReadLine())

        Dim k As Integer
        Dim i1 As Short
        Dim i2 As Short
        For k = 1 To GlobLineCount1
            GlobTextSize1(k) = CSng(sr1.ReadLine())
            GlobTextRotation1(k) = CSng(sr1.ReadLine())
            GlobTextColor1(k) = CDbl(sr1.ReadLine())
            GlobText1(k) = sr1.ReadLine()
            GlobTextFont1(k) = sr1.ReadLine()
            i1 = CShort(sr1.ReadLine())
            GlobTextHatch1(k) = CSng(sr1.ReadLine())
            i2 = CShort(sr1.ReadLine())
            If i1 = 0 Then
                GlobTextBold1(k) = False
            Else
                GlobTextBold1(k) = True
            End If
            If i2 = 0 Then
                GlobTextUnderline1(k) = False
            Else
                GlobTextUnderline1(k) = True
            End If
        Next
        sr1.Close()
        fs1.Close()

        ' Ten entries are appended in the order borehole, project, field, mud, Rw, location,
        ' latitude, longitude, logged-by and date. All are black, non-bold Arial, with size,
        ' rotation and hatch chosen per entry.
        GlobTextCount = 10
        GlobTextSize1(GlobLineCount1 + 1) = 16.0!
        GlobTextRotation1(GlobLineCount1 + 1) = -45.0!
        GlobTextColor1(GlobLineCount1 + 1) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 1) = GlobBoreHole1
        GlobTextFont1(GlobLineCount1 + 1) = "Arial"
        GlobTextBold1(GlobLineCount1 + 1) = False
        GlobTextHatch1(GlobLineCount1 + 1) = 14.0!
        GlobTextUnderline1(GlobLineCount1 + 1) = False

        GlobTextSize1(GlobLineCount1 + 2) = 16.0!
        GlobTextRotation1(GlobLineCount1 + 2) = -35.5!
        GlobTextColor1(GlobLineCount1 + 2) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 2) = GlobProject1
        GlobTextFont1(GlobLineCount1 + 2) = "Arial"
        GlobTextBold1(GlobLineCount1 + 2) = False
        GlobTextHatch1(GlobLineCount1 + 2) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 2) = False

        GlobTextSize1(GlobLineCount1 + 3) = 14.0!
        GlobTextRotation1(GlobLineCount1 + 3) = -29.5!
        GlobTextColor1(GlobLineCount1 + 3) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 3) = GlobField1
        GlobTextFont1(GlobLineCount1 + 3) = "Arial"
        GlobTextBold1(GlobLineCount1 + 3) = False
        GlobTextHatch1(GlobLineCount1 + 3) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 3) = False

        GlobTextSize1(GlobLineCount1 + 4) = 17.0!
        GlobTextRotation1(GlobLineCount1 + 4) = -18.0!
        GlobTextColor1(GlobLineCount1 + 4) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 4) = GlobMud1
        GlobTextFont1(GlobLineCount1 + 4) = "Arial"
        GlobTextBold1(GlobLineCount1 + 4) = False
        GlobTextHatch1(GlobLineCount1 + 4) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 4) = False

        GlobTextSize1(GlobLineCount1 + 5) = 12.0!
        GlobTextRotation1(GlobLineCount1 + 5) = -13.0!
        GlobTextColor1(GlobLineCount1 + 5) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 5) = GlobRw1
        GlobTextFont1(GlobLineCount1 + 5) = "Arial"
        GlobTextBold1(GlobLineCount1 + 5) = False
        GlobTextHatch1(GlobLineCount1 + 5) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 5) = False

        ' Entries 6 to 10 use larger size values (63 or 100.5) than entries 1 to 5 (12 to 17).
        ' Entries 9 and 10 share rotation -14.5 and differ only in size.
        GlobTextSize1(GlobLineCount1 + 6) = 63.0!
        GlobTextRotation1(GlobLineCount1 + 6) = -31.5!
        GlobTextColor1(GlobLineCount1 + 6) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 6) = GlobLoc1
        GlobTextFont1(GlobLineCount1 + 6) = "Arial"
        GlobTextBold1(GlobLineCount1 + 6) = False
        GlobTextHatch1(GlobLineCount1 + 6) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 6) = False

        GlobTextSize1(GlobLineCount1 + 7) = 100.5!
        GlobTextRotation1(GlobLineCount1 + 7) = -31.5!
        GlobTextColor1(GlobLineCount1 + 7) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 7) = GlobLat1
        GlobTextFont1(GlobLineCount1 + 7) = "Arial"
        GlobTextBold1(GlobLineCount1 + 7) = False
        GlobTextHatch1(GlobLineCount1 + 7) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 7) = False

        GlobTextSize1(GlobLineCount1 + 8) = 100.5!
        GlobTextRotation1(GlobLineCount1 + 8) = -23.5!
        GlobTextColor1(GlobLineCount1 + 8) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 8) = GlobLong1
        GlobTextFont1(GlobLineCount1 + 8) = "Arial"
        GlobTextBold1(GlobLineCount1 + 8) = False
        GlobTextHatch1(GlobLineCount1 + 8) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 8) = False

        GlobTextSize1(GlobLineCount1 + 9) = 63.0!
        GlobTextRotation1(GlobLineCount1 + 9) = -14.5!
        GlobTextColor1(GlobLineCount1 + 9) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 9) = GlobLogged1
        GlobTextFont1(GlobLineCount1 + 9) = "Arial"
        GlobTextBold1(GlobLineCount1 + 9) = False
        GlobTextHatch1(GlobLineCount1 + 9) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 9) = False

        GlobTextSize1(GlobLineCount1 + 10) = 100.5!
        GlobTextRotation1(GlobLineCount1 + 10) = -14.5!
        GlobTextColor1(GlobLineCount1 + 10) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        GlobText1(GlobLineCount1 + 10) = GlobDate1
        GlobTextFont1(GlobLineCount1 + 10) = "Arial"
        GlobTextBold1(GlobLineCount1 + 10) = False
        GlobTextHatch1(GlobLineCount1 + 10) = 12.0!
        GlobTextUnderline1(GlobLineCount1 + 10) = False

        ' Same hand-off as the Environmental handler. HeaderTexts gets GlobLineCount1 + 10
        ' entries, e.g. 20 when the template has 10 lines, and PlotHeader draws the result.
        HeaderFrames(GlobRecordCount1, GlobX1, GlobY1, GlobDepth1, GlobValue1, GlobPointColor1)
        HeaderTexts(GlobLineCount1 + GlobTextCount, GlobTextSize1, GlobTextRotation1, GlobTextColor1, GlobText1, GlobTextFont1, GlobTextHatch1, GlobTextBold1)
        PlotHeader()
        Exit Sub
bye:
    End Sub

End Class

' Writes the current plot to a drill log text file the user picks. After the save dialog it calls
' GetPositions and CompactObjects. When rsd is set, it points the curve arrays at the five track
' slots. It then prints every section in a fixed order. The file is positional: each section has a
' marker line, a count and one line per field for each item, so the order and number of PrintLine
' calls in each block define the format. Any runtime error closes file number 1 and reports that
' the save failed.
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Partial Public Class Section1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Hatch style per line, written as the last field of each [Lines] record and indexed from 1
    ''' like the other per-item arrays here.
    ''' </summary>
    Dim ᣳ() As Drawing2D.HatchStyle
    ''' <summary>
    ''' ᣛ, ᣝ, ᣙ and ᣞ are written in that order, not declaration order, as the first four values of
    ''' each [Pattern Boxes] record.
    ''' </summary>
    Dim ᣛ() As Integer
    Dim ᣙ() As Integer
    Dim ᣝ() As Integer
    Dim ᣞ() As Integer
    ''' <summary>
    ''' ᣢ and ᣣ are the fifth and seventh pattern box values, with ᣤ and ᣥ written after each of
    ''' them.
    ''' </summary>
    Dim ᣢ() As Double
    Dim ᣣ() As Double
    ''' <summary>
    ''' Eleventh pattern box value; ᣧ below is the twelfth and last.
    ''' </summary>
    Dim ᣦ() As Drawing2D.DashStyle
    Dim ᣧ() As String
    ''' <summary>
    ''' ᣨ and ᣩ are the ninth and tenth pattern box values, and the colour is written as
    ''' ColorConverter text.
    ''' </summary>
    Dim ᣨ() As Drawing2D.HatchStyle
    Dim ᣩ() As Color
    Dim ᤏ As String
    Dim ᤔ As Boolean
    ''' <summary>
    ''' Fifth value of each [Symbols] record.
    ''' </summary>
    Dim ᤝ() As String
    ''' <summary>
    ''' hc and hd are the sixth and eighth symbol values, hf the fourth (as colour text) and hj the
    ''' ninth.
    ''' </summary>
    Dim hc() As Boolean
    Dim hd() As Boolean
    Dim hf() As Color
    Dim hj() As Single
    ''' <summary>
    ''' hu and ia are filled just before writing, hu from the OLE-format axes font colour, and both
    ''' go out as colour text in [Axes Font] and [Title].
    ''' </summary>
    Dim hu As Color
    Dim ia As Color
    ''' <summary>
    ''' ᥠ to ᥣ are the last four values in [Options], just before the closing marker.
    ''' </summary>
    Dim ᥠ As Single
    Dim ᥡ As Single
    Dim ᥢ As Single
    Dim ᥣ As Single
    ''' <summary>
    ''' Third value of each [Symbols] record.
    ''' </summary>
    Dim ᙖᙂ() As Single
    ''' <summary>
    ''' A single flag written once after all legend records, not per legend.
    ''' </summary>
    Dim kg As Boolean
    ''' <summary>
    ''' Highest legend index: the legend loop starts at 0, so the file holds ki + 1 records while
    ''' its count line says ki.
    ''' </summary>
    Dim ki As Integer

    Dim lo As String
    Dim ᢎᙂ As Single
    ''' <summary>
    ''' Number of curve records; it is set to 5 when rsd is present and otherwise keeps its current
    ''' value.
    ''' </summary>
    Dim ᢒᙂ As Integer
    Dim ᣇᙂ As Boolean
    ''' <summary>
    ''' ᣈᙂ and ᣳᙂ are written as two separate counts, but the header loop writes their sum in
    ''' records, e.g. 3 and 2 give 5 records.
    ''' </summary>
    Dim ᣈᙂ As Integer
    Dim ᣉᙂ As Integer
    Dim ᣳᙂ As Short
    ''' <summary>
    ''' ᣚᙂ, ᣛᙂ, ᣙᙂ and ᣝᙂ make up the [Logo] section in that order.
    ''' </summary>
    Dim ᣚᙂ As Boolean
    Dim ᣛᙂ As String
    Dim ᣙᙂ As Single
    Dim ᣝᙂ As Single
    Dim ᣟᙂ As Boolean
    Dim ᤈᙂ As Single
    ''' <summary>
    ''' The ten label strings are written in the order ᤉ, ᤊ, ᤋ, ᤘ, ᤍ, ᤎ, ᤏ, mz, ᤑ, ᤒ.
    ''' </summary>
    Dim ᤉᙂ As String
    Dim ᤊᙂ As String
    Dim ᤋᙂ As String
    Dim ᤘᙂ As String
    Dim ᤍᙂ As String
    Dim ᤎᙂ As String
    Dim ᤏᙂ As String
    Dim mz As String
    Dim ᤑᙂ As String
    Dim ᤒᙂ As String
    ''' <summary>
    ''' ᤚᙂ is the second [Options] value; ok is the ninth [Scale] value.
    ''' </summary>
    Dim ᤚᙂ As Single
    Dim ok As Single
    Private Sub SaveLogFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        ' Any error from here on jumps to the handler at the end, including errors raised inside
        ' GetPositions or CompactObjects.
        On Error GoTo ErrorHandler

        Dim FileName As String
        Dim LineIndex As Integer
        Dim PointIndex As Single
        Dim SegmentIndex As Integer
        Dim VertexIndex As Single
        Dim HeaderIndex As Integer
        Dim rb As ColorConverter

        ' Index 1 is the drill log type and index 2 is all files; FilterIndex is read after the
        ' dialog so the second can be refused.
        SaveFileDialog1.Filter = "Drill Log File(*.drl)|*.drl|All Files (*.*)|*.*"
        If (SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel) Then Exit Sub
        SaveFileDialog1.FileName = SaveFileDialog1.FileName
        Filter1 = SaveFileDialog1.FilterIndex
        FileName = SaveFileDialog1.FileName
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Only index 2 is refused; any other index falls through and saves, whatever extension the
        ' name has.
        Select Case Filter1
            Case 2
                lo = "Cannot Save This File Type"
                MsgBox(lo, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Save File Error")
                Exit Sub
        End Select

        ' Both calls run before the file is opened, so an error in either reaches the handler with
        ' nothing written.
        Call GetPositions()
        Call CompactObjects()
        ' The curve slots PlotCurve1 filled (tracks 1 to 5) are the [Curves V3] records.
        If rsd IsNot Nothing Then ᢒᙂ = 5 : ᢙᙂ = rse : ᢞᙂ = Lud2 : ᢟᙂ = Lud1 : ᢤᙂ = par2 : ᣲᙂ = Par1 : ᢗᙂ = Filur : ᢀᙂ = rsf : nd = rsd : ᣫᙂ = rsc : ᢑᙂ = lud : ᢾᙂ = par
        ' The header kind is the one the header menus set (TemplateType), else the plot option's.
        ᤏ = Title1 : ᣮᙂ = If(TemplateType, GlobHead1) : hu = ColorTranslator.FromOle(AxesTFontColor1) : ia = TTitleFont8
        ' Output mode creates or truncates the file; the fixed number 1 lets the handler close it
        ' without a stored handle.
        FileOpen(1, FileName, OpenMode.Output) 'open the file as ASCII/Text
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        rb = New ColorConverter
        ' The signature line and timestamp come before the first section marker.
        PrintLine(1, "Logplotms Log File")
        PrintLine(1, My.Computer.Clock.LocalTime)
        PrintLine(1, "[Lines]")
        ' Each section writes its count first and the loop then writes exactly that many records;
        ' a count of 0 leaves just the marker and the count.
        PrintLine(1, gv)
        For LineIndex = 1 To gv
            PrintLine(1, ᣕ(LineIndex))
            PrintLine(1, ᣗ(LineIndex))
            PrintLine(1, ᣖ(LineIndex))
            PrintLine(1, ᣀ(LineIndex))
            PrintLine(1, ᣔ(LineIndex))
            ' Colours are stored as ColorConverter text rather than as numbers.
            PrintLine(1, rb.ConvertToString(ᣚ(LineIndex)))
            PrintLine(1, ᣫ(LineIndex))
            PrintLine(1, ᣬ(LineIndex))
            PrintLine(1, ᣳ(LineIndex))
        Next
        PrintLine(1, "[Pattern Boxes]")
        PrintLine(1, ᡄᙂ)
        For LineIndex = 1 To ᡄᙂ
            PrintLine(1, ᣛ(LineIndex))
            PrintLine(1, ᣝ(LineIndex))
            PrintLine(1, ᣙ(LineIndex))
            PrintLine(1, ᣞ(LineIndex))
            PrintLine(1, ᣢ(LineIndex))
            PrintLine(1, ᣤ(LineIndex))
            PrintLine(1, ᣣ(LineIndex))
            PrintLine(1, ᣥ(LineIndex))
            PrintLine(1, ᣨ(LineIndex))
            PrintLine(1, rb.ConvertToString(ᣩ(LineIndex)))
            PrintLine(1, ᣦ(LineIndex))
            PrintLine(1, ᣧ(LineIndex))
        Next
        PrintLine(1, "[Text]")
        PrintLine(1, gu)
        For LineIndex = 1 To gu
            ' gw is resized to gu with Preserve on each pass, then slot LineIndex takes the
            ' current Text of [me](LineIndex) before being written.
            ReDim Preserve gw(gu)
            gw(LineIndex) = [me](LineIndex).Text
            PrintLine(1, ឍᙂ(LineIndex))
            PrintLine(1, ណᙂ(LineIndex))
            PrintLine(1, gw(LineIndex))
            PrintLine(1, rb.ConvertToString(ᤚ(LineIndex)))
            PrintLine(1, ᤕ(LineIndex))
            PrintLine(1, ᤗ(LineIndex))
            PrintLine(1, ᤖ(LineIndex))
            PrintLine(1, ᤀ(LineIndex))
        Next
        PrintLine(1, "[Symbols]")
        PrintLine(1, ᙚᙂ)
        For LineIndex = 1 To ᙚᙂ
            PrintLine(1, ᠮᙂ(LineIndex))
            PrintLine(1, ᠯᙂ(LineIndex))
            PrintLine(1, ᙖᙂ(LineIndex))
            PrintLine(1, rb.ConvertToString(hf(LineIndex)))
            PrintLine(1, ᤝ(LineIndex))
            PrintLine(1, hc(LineIndex))
            PrintLine(1, ᤞ(LineIndex))
            PrintLine(1, hd(LineIndex))
            PrintLine(1, hj(LineIndex))
        Next
        PrintLine(1, "[Axes Font]")
        PrintLine(1, AxesTFont1)
        PrintLine(1, AxesTFontSize1)
        PrintLine(1, AxesTFontBold1)
        PrintLine(1, AxesTFontItalic1)
        PrintLine(1, rb.ConvertToString(hu))
        PrintLine(1, "[Title]")
        PrintLine(1, ᤏ)
        PrintLine(1, TitleFont1)
        PrintLine(1, TitleFontSize1)
        PrintLine(1, TitleFontBold1)
        PrintLine(1, TitleFontItalic1)
        PrintLine(1, rb.ConvertToString(ia))
        PrintLine(1, "[Curves V3]")
        PrintLine(1, ᢒᙂ)
        ' Each curve record has 20 single-line fields, then its points, then its segments, all
        ' nested in this loop.
        For LineIndex = 1 To ᢒᙂ
            PrintLine(1, ᢙᙂ(LineIndex))
            PrintLine(1, ᢞᙂ(LineIndex))
            PrintLine(1, ᢝᙂ(LineIndex))
            PrintLine(1, ᢟᙂ(LineIndex))
            PrintLine(1, ᢠᙂ(LineIndex))
            PrintLine(1, ᢢᙂ(LineIndex))
            PrintLine(1, ᢣᙂ(LineIndex))
            PrintLine(1, ᢤᙂ(LineIndex))
            PrintLine(1, ᢥᙂ(LineIndex))
            PrintLine(1, ᣲᙂ(LineIndex))
            PrintLine(1, ᢗᙂ(LineIndex))
            PrintLine(1, ᢀᙂ(LineIndex))
            PrintLine(1, ᢦᙂ(LineIndex))
            PrintLine(1, ᢳᙂ(LineIndex))
            PrintLine(1, ᢧᙂ(LineIndex))
            PrintLine(1, ᢨᙂ(LineIndex))
            PrintLine(1, ᣨᙂ(LineIndex))
            PrintLine(1, nd(LineIndex))
            PrintLine(1, ᣪᙂ(LineIndex))
            PrintLine(1, ᣫᙂ(LineIndex))
            ' ᢗᙂ(LineIndex) sets how many points follow; each point is a single line holding its
            ' ᢑᙂ and ᢾᙂ values together.
            For PointIndex = 1 To ᢗᙂ(LineIndex)
                PrintLine(1, ᢑᙂ(LineIndex, PointIndex), ᢾᙂ(LineIndex, PointIndex))
            Next  ' save the points
            ' Segment count comes first, then for each segment its vertex count, one line per
            ' vertex value and five trailing fields; e.g. 2 segments of 3 vertices give 1 + 2×(1 +
            ' 6 + 5) = 25 lines.
            PrintLine(1, mv(LineIndex))
            For SegmentIndex = 1 To mv(LineIndex)
                PrintLine(1, ᣂᙂ(LineIndex, SegmentIndex))
                For VertexIndex = 1 To ᣂᙂ(LineIndex, SegmentIndex)
                    PrintLine(1, mt(LineIndex, SegmentIndex, VertexIndex))
                    PrintLine(1, ms(LineIndex, SegmentIndex, VertexIndex))
                Next
                PrintLine(1, ᢰᙂ(LineIndex, SegmentIndex))
                PrintLine(1, ᣃᙂ(LineIndex, SegmentIndex))
                PrintLine(1, ᣄᙂ(LineIndex, SegmentIndex))
                PrintLine(1, ᣅᙂ(LineIndex, SegmentIndex))
                PrintLine(1, ᣆᙂ(LineIndex, SegmentIndex))
            Next
        Next
        PrintLine(1, "[Legends]")
        PrintLine(1, ki)
        ' Starts at 0, unlike every other section loop.
        For LineIndex = 0 To ki
            PrintLine(1, ko(LineIndex))
            PrintLine(1, kp(LineIndex))
            PrintLine(1, km(LineIndex))
            PrintLine(1, kl(LineIndex))
            PrintLine(1, rb.ConvertToString(kq(LineIndex)))
        Next
        PrintLine(1, kg)
        PrintLine(1, "[Borders]")
        PrintLine(1, lu)
        PrintLine(1, "[Scale]")
        PrintLine(1, ᝅᙂ)
        PrintLine(1, ᣋ)
        PrintLine(1, ᝆᙂ)
        PrintLine(1, ᣊ)
        PrintLine(1, ManualX)
        PrintLine(1, ᙔᙂ)
        PrintLine(1, ᢎᙂ)
        PrintLine(1, ᢏᙂ)
        PrintLine(1, ok)
        PrintLine(1, ᤈᙂ)
        PrintLine(1, "[Logo]")
        PrintLine(1, ᣚᙂ)
        PrintLine(1, ᣛᙂ)
        PrintLine(1, ᣙᙂ)
        PrintLine(1, ᣝᙂ)
        PrintLine(1, "[Labels]")
        PrintLine(1, ᤉᙂ)
        PrintLine(1, ᤊᙂ)
        PrintLine(1, ᤋᙂ)
        PrintLine(1, ᤘᙂ)
        PrintLine(1, ᤍᙂ)
        PrintLine(1, ᤎᙂ)
        PrintLine(1, ᤏᙂ)
        PrintLine(1, mz)
        PrintLine(1, ᤑᙂ)
        PrintLine(1, ᤒᙂ)
        PrintLine(1, "[Header Text]")
        PrintLine(1, ᣮᙂ)
        PrintLine(1, ᣉᙂ)
        PrintLine(1, ᣈᙂ)
        PrintLine(1, ᣳᙂ)
        ' One block of 12 lines for each of the ᣈᙂ + ᣳᙂ headers.
        For HeaderIndex = 1 To ᣈᙂ + ᣳᙂ
            PrintLine(1, ᣊᙂ(HeaderIndex))
            PrintLine(1, ᣘᙂ(HeaderIndex))
            PrintLine(1, ᣋᙂ(HeaderIndex))
            PrintLine(1, ᣍᙂ(HeaderIndex))
            PrintLine(1, ᣕᙂ(HeaderIndex))
            PrintLine(1, ᣖᙂ(HeaderIndex))
            PrintLine(1, ᣑᙂ(HeaderIndex))
            PrintLine(1, ᣗᙂ(HeaderIndex))
            PrintLine(1, ᣏᙂ(HeaderIndex))
            PrintLine(1, ᣒᙂ(HeaderIndex))
            PrintLine(1, mx(HeaderIndex))
            PrintLine(1, ᣔᙂ(HeaderIndex))
        Next
        PrintLine(1, "[Template]")
        PrintLine(1, ᡩᙂ)
        PrintLine(1, ᡪᙂ)
        PrintLine(1, ᡫᙂ)
        PrintLine(1, ᡬᙂ)
        PrintLine(1, ᡭᙂ)
        PrintLine(1, "[Options]")
        PrintLine(1, ᣟᙂ)
        PrintLine(1, ᤚᙂ)
        PrintLine(1, ᣇᙂ)
        PrintLine(1, ᣭᙂ)
        PrintLine(1, ᣮᙂ)
        ' mr always contributes exactly six lines and has no count line of its own.
        For LineIndex = 1 To 6
            PrintLine(1, mr(LineIndex))
        Next

        PrintLine(1, ᤔ)
        PrintLine(1, ᥠ)
        PrintLine(1, ᥡ)
        PrintLine(1, ᥢ)
        PrintLine(1, ᥣ)
        ' Closing marker, written after the last value.
        PrintLine(1, "Extensions V2")

        FileClose(1)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
' Reached on any error; the file is closed here, so whatever was written before the error stays on
' disk.
ErrorHandler:
        FileClose(1)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox("File Did Not Save!", MsgBoxStyle.OkOnly, "Save Error")
    End Sub
End Class

Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The sheet's files, printing, editing and Options commands, through the main window's menu
' handlers and Module1's routines on the forms' default instances.
Public Class SheetTests
    Implements IDisposable

    Private Shared ReadOnly Samples As String()() = {
        New String() {"ID #", "Name", "Symbol", "Color", "Easting", "Northing", "Data"},
        New String() {"S1", "granite", "3", "2", "120.5", "340", "1"},
        New String() {"S2", "basalt", "5", "4", "80.1", "310", "3"},
        New String() {"S3", "andesite", "2", "1", "150", "290", "8"}}

    Private Shared ReadOnly Property Main As MDIForm1
        Get
            Return MyProject.Forms.MDIForm1
        End Get
    End Property

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "sheet-tests")
    Private sheetsBefore As Form()

    Public Sub New()
        Directory.CreateDirectory(dir)
        UiThread.Run(Sub()
                         Main.Show()
                         sheetsBefore = Main.MdiChildren
                     End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub()
                         For Each sheet In Main.MdiChildren.Except(sheetsBefore)
                             FState(Val(sheet.Tag)).Edit1 = False
                             sheet.Close()
                         Next
                         Main.Activate()
                     End Sub)
    End Sub

    Private Shared Function ActiveGrid() As Grid
        Return DirectCast(Main.ActiveMdiChild.ActiveControl, Grid)
    End Function

    ''' <summary>A new sheet holding the rows from grid row 1 (call on the UI thread).</summary>
    Private Shared Function NewSheet(Optional rows As String()() = Nothing) As Grid
        Module1.GenNew()
        Dim g = ActiveGrid()
        rows = If(rows, Samples)
        For r = 0 To rows.Length - 1
            For c = 0 To rows(r).Length - 1
                g.Cell(r + 1, c + 1).Text = rows(r)(c)
            Next
        Next
        g.Cell(1, 1).SetFocus()
        Return g
    End Function

    Private Shared Function Cells(g As Grid, rows As Integer, cols As Integer) As String()()
        Return Enumerable.Range(1, rows).Select(Function(r) Enumerable.Range(1, cols).Select(Function(c) g.Cell(r, c).Text).ToArray()).ToArray()
    End Function

    ''' <summary>Answers each message box with the given button (or closes it); gives back each
    ''' box's "title: text". Call on the UI thread, and stop the timer it returns.</summary>
    Private Shared Function AnswerBoxes(shown As List(Of String), Optional answer As DialogResult = DialogResult.None) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                       shown.Add(f.Text & ": " & CStr(text))
                                       If answer = DialogResult.None Then f.Close() Else f.DialogResult = answer
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Answering(stepToRun As Action, Optional answer As DialogResult = DialogResult.None) As List(Of String)
        Dim shown As New List(Of String)
        UiThread.Run(Sub()
                         Using t = AnswerBoxes(shown, answer)
                             stepToRun()
                         End Using
                     End Sub)
        Return shown
    End Function

    ''' <summary>In the file dialog that is open, chooses file type n (from 1), types the path and
    ''' presses Return, as a user does.</summary>
    Private Shared Sub AnswerFileDialog(file As String, Optional n As Integer = 0)
        UiThread.Pump()
        If n > 0 Then
            UiThread.Run(Sub()
                             Dim all As New List(Of Control)(Application.OpenForms.Cast(Of Form)())
                             For i = 0 To Integer.MaxValue
                                 If i >= all.Count Then Exit For
                                 all.AddRange(all(i).Controls.Cast(Of Control)())
                             Next
                             all.OfType(Of ComboBox)().First(Function(c) c.Items.Count > 0 AndAlso c.Items(0).ToString().Contains("(*.")).SelectedIndex = n - 1
                         End Sub)
        End If
        UiThread.Xdotool("type --delay 20 " & file)
        UiThread.Xdotool("key Return")
        UiThread.Pump()
    End Sub

    ' A .plt written by SaveAs1 opens again through Open1 with the same cells; both titles name
    ' the file, the sheet counts as saved, and the file heads the recent files, whose menu item
    ' reopens it.
    <Fact>
    Public Sub PltSavedAndOpenedKeepsTheCellsAndHeadsTheRecentFiles()
        Dim file = Path.Combine(dir, "holes.plt")
        UiThread.Run(Sub()
                         NewSheet()
                         FState(Val(Main.ActiveMdiChild.Tag)).Edit1 = True
                         Module1.SaveAs1(file, 2)
                         Assert.EndsWith("-" & file, Main.ActiveMdiChild.Text)
                         Assert.False(FState(Val(Main.ActiveMdiChild.Tag)).Edit1)
                         Assert.Equal(file, Main.ToolStripMenuItem7.Text)
                         Module1.Open1(file, vbTab, 0, 2)
                         Assert.Equal(Samples, Cells(ActiveGrid(), 4, 7))
                         Assert.EndsWith("-" & file, Main.ActiveMdiChild.Text)
                         Main.ToolStripMenuItem7.PerformClick()
                         Assert.Equal(Samples, Cells(ActiveGrid(), 4, 7))
                         Assert.Equal("", ActiveGrid().Cell(5, 1).Text)
                     End Sub)
    End Sub

    ' The grid's own file, CSV, Excel (read back through the Excel stand-in) and XML each open
    ' again with the same cells.
    <Fact>
    Public Sub FlxCsvXlsAndXmlOpenAgainWithTheSameCells()
        UiThread.Run(Sub()
                         For Each kind In {New With {.Filter = 1, .Ext = "flx"}, New With {.Filter = 4, .Ext = "csv"},
                                             New With {.Filter = 5, .Ext = "xls"}, New With {.Filter = 6, .Ext = "xml"}}
                             Dim file = Path.Combine(dir, "holes." & kind.Ext)
                             IO.File.Delete(file)
                             NewSheet().Cell(3, 2).FontBold = True
                             Module1.SaveAs1(file, kind.Filter)
                             Module1.Open1(file, ",", 0, kind.Filter)
                             Assert.Equal(Samples, Cells(ActiveGrid(), 4, 7))
                             Assert.Equal(kind.Filter = 1 OrElse kind.Filter = 6, ActiveGrid().Cell(3, 2).FontBold)
                         Next
                     End Sub)
        Assert.Equal({&HD0, &HCF, &H11, &HE0}, IO.File.ReadAllBytes(Path.Combine(dir, "holes.xls")).Take(4).Select(Function(b) CInt(b)))
    End Sub

    ' PDF and HTML are written as files a viewer opens, holding the cells.
    <Fact>
    Public Sub PdfAndHtmlHoldTheCells()
        Dim pdf = Path.Combine(dir, "holes.pdf"), html = Path.Combine(dir, "holes.html")
        UiThread.Run(Sub()
                         NewSheet()
                         Module1.SaveAs1(pdf, 7)
                         Module1.SaveAs1(html, 8)
                     End Sub)
        Dim text = IO.File.ReadAllText(pdf)
        Assert.StartsWith("%PDF-1.4", text)
        Assert.Contains("(andesite) Tj", text)
        Assert.EndsWith("%%EOF" & vbLf, text)
        Assert.Contains("<tr><td>S3</td><td>andesite</td><td>2</td>", IO.File.ReadAllText(html))
    End Sub

    ' Open refuses "All Files" with its message; a file that is not there gives the open error and
    ' a blank sheet.
    <Fact>
    Public Sub OpenRefusesAllFilesAndReportsAMissingFile()
        Dim shown As New List(Of String)
        Dim timer As Timer = Nothing
        IO.File.WriteAllText(Path.Combine(dir, "any.plt"), "Depth" & vbLf)
        UiThread.Run(Sub()
                         timer = AnswerBoxes(shown)
                         Main.BeginInvoke(Sub() Main.OpenToolStripMenuItem.PerformClick())
                     End Sub)
        AnswerFileDialog(Path.Combine(dir, "any.plt"), 7)
        UiThread.Run(Sub() timer.Dispose())
        Assert.Equal({"Cannot Open: Cannot Open this Filetype"}, shown)
        shown = Answering(Sub() Module1.Open1(Path.Combine(dir, "none.plt"), vbTab, 0, 2))
        Assert.Single(shown)
        Assert.StartsWith("Open Error: ", shown(0))
        UiThread.Run(Sub() Assert.Equal("", ActiveGrid().Cell(1, 1).Text))
    End Sub

    ' Save writes a sheet opened from a .plt back to it with no dialog; Save As (the toolbar's
    ' Save) asks for the file and writes the chosen format.
    <Fact>
    Public Sub SaveRewritesThePltAndSaveAsAsks()
        Dim file = Path.Combine(dir, "saved.plt"), flx = Path.Combine(dir, "saved.flx")
        IO.File.Delete(flx)
        UiThread.Run(Sub()
                         NewSheet()
                         Module1.SaveAs1(file, 2)
                         Module1.Open1(file, vbTab, 0, 2)
                         ActiveGrid().Cell(2, 2).Text = "diorite"
                         FState(Val(Main.ActiveMdiChild.Tag)).Edit1 = True
                         Assert.True(Main.mnuSave.Available AndAlso Main.mnuSave.Enabled)
                         Main.mnuSave.PerformClick()
                         Assert.False(FState(Val(Main.ActiveMdiChild.Tag)).Edit1)
                         Main.BeginInvoke(Sub() Main.butSave.PerformClick())
                     End Sub)
        Assert.StartsWith("S1" & vbTab & "diorite" & vbTab & "3" & vbTab, IO.File.ReadAllLines(file)(1))
        AnswerFileDialog(flx)
        UiThread.Run(Sub()
                         Assert.EndsWith("-" & flx, Main.ActiveMdiChild.Text)
                         Module1.Open1(flx, vbTab, 0, 1)
                         Assert.Equal("diorite", ActiveGrid().Cell(2, 2).Text)
                     End Sub)
    End Sub

    ' Closing an edited sheet asks to save; Yes and the dialog's second entry write a .plt.
    <Fact>
    Public Sub ClosingAnEditedSheetSavesInTheChosenFormat()
        Dim file = Path.Combine(dir, "closed.plt")
        IO.File.Delete(file)
        Dim shown As New List(Of String)
        Dim timer As Timer = Nothing
        Dim sheet As Form = Nothing
        UiThread.Run(Sub()
                         NewSheet()
                         sheet = Main.ActiveMdiChild
                         FState(Val(sheet.Tag)).Edit1 = True
                         timer = AnswerBoxes(shown, DialogResult.Yes)
                         Main.BeginInvoke(Sub() sheet.Close())
                     End Sub)
        AnswerFileDialog(file, 2)
        UiThread.Run(Sub() timer.Dispose())
        Assert.Single(shown)
        Assert.StartsWith("Save File: Save changes to Sheet", shown(0))
        Assert.True(sheet.IsDisposed)
        Assert.Equal(String.Join(vbTab, Samples(0)) & New String(ControlChars.Tab, 93), IO.File.ReadAllLines(file)(0))
    End Sub

    ' Exit saves the settings, under the keys the next start reads them from.
    <Fact>
    Public Sub ExitSavesTheSettingsTheNextStartReads()
        Dim sections = {"Files", "Options", "Paths", "Fonts", "Colors"}
        Dim before = sections.ToDictionary(Function(s) s, Function(s) GetAllSettings("LogplotMS", s))
        Dim kept = {BearCol, InclCol}
        Dim keptSolid = SymbolSolid, keptXrd = dbasePathxrd, keptFile = Filen(1)
        Try
            UiThread.Run(Sub()
                             BearCol = 21 : InclCol = 22 : SymbolSolid = False : dbasePathxrd = "/opt/xrd" : Filen(1) = "/data/a.plt"
                             Dim call1 = Sub(name As String, e As EventArgs) GetType(MDIForm1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Main, e})
                             call1("MDIForm1_Closing", New FormClosingEventArgs(CloseReason.UserClosing, False))
                             BearCol = 0 : InclCol = 0 : SymbolSolid = True : dbasePathxrd = "" : Filen(1) = ""
                             call1("MDIForm1_Load", EventArgs.Empty)
                             Assert.Equal({21, 22}, {BearCol, InclCol})
                             Assert.False(SymbolSolid)
                             Assert.Equal("/opt/xrd", dbasePathxrd)
                             Assert.Equal("/data/a.plt", Main.ToolStripMenuItem7.Text)
                         End Sub)
        Finally
            BearCol = kept(0) : InclCol = kept(1) : SymbolSolid = keptSolid : dbasePathxrd = keptXrd : Filen(1) = keptFile
            UiThread.Run(Sub() Main.ToolStripMenuItem7.Text = keptFile)
            Try
                DeleteSetting("LogplotMS")
            Catch ex As ArgumentException
            End Try
            For Each s In sections.Where(Function(x) before(x) IsNot Nothing)
                For i = 0 To before(s).GetUpperBound(0)
                    SaveSetting("LogplotMS", s, before(s)(i, 0), before(s)(i, 1))
                Next
            Next
        End Try
    End Sub

    ' Print Preview of a report sheet sets the report's page and shows the pages; Page Setup
    ' keeps what is chosen; Print goes to the machine's printer (here none is installed).
    <Fact>
    Public Sub PreviewShowsThePagesAndPrintGoesToThePrinter()
        Dim g As Grid = Nothing
        Dim preview As Form = Nothing
        UiThread.Run(Sub()
                         g = NewSheet()
                         FState(Val(Main.ActiveMdiChild.Tag)).GraphType = "Report-Igneous"
                         Main.BeginInvoke(Sub() Main.mnuPrintPreview.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         preview = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Print Preview")
                         Dim pages = preview.Controls(0).Controls.OfType(Of PictureBox)().ToList()
                         Assert.Single(pages)
                         Assert.True(pages(0).Image.Width > pages(0).Image.Height)
                         Assert.Equal({85, 1}, {g.PageSetup.Zoom, If(g.PageSetup.Landscape, 1, 0)})
                         preview.Close()
                         Main.BeginInvoke(Sub() Main.PrintSetupToolStripMenuItem.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Dim setup = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Page Setup")
                         setup.Controls.OfType(Of CheckBox)().Single().Checked = False
                         setup.Controls.OfType(Of NumericUpDown)().Last().Value = 50
                         setup.AcceptButton.PerformClick()
                     End Sub)
        UiThread.Pump()
        Dim shown As New List(Of String)
        Dim timer As Timer = Nothing
        UiThread.Run(Sub()
                         Assert.Equal({50, 0}, {g.PageSetup.Zoom, If(g.PageSetup.Landscape, 1, 0)})
                         timer = AnswerBoxes(shown)
                         Main.BeginInvoke(Sub() Main.butPrint.PerformClick())
                     End Sub)
        UiThread.Xdotool("key Return")
        UiThread.Pump()
        UiThread.Run(Sub() timer.Dispose())
        Assert.Equal({"Logplotms: No printers are installed."}, shown)
    End Sub

    ' Help > Demo Data (Log Plot) opens the example log shipped beside the program.
    <Fact>
    Public Sub DemoDataOpensTheExampleLog()
        UiThread.Run(Sub()
                         Main.ToolStripMenuItem11.PerformClick()
                         Dim g = ActiveGrid()
                         Assert.Equal({"Depth", "Pattern", "Color", "Text"}, Cells(g, 1, 4)(0))
                         Assert.Equal("Topsoil", g.Cell(2, 4).Text)
                         Assert.EndsWith("logplot1.plt", Main.ActiveMdiChild.Text)
                     End Sub)
    End Sub

End Class

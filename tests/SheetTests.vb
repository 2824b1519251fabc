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
        Dim g = Sheets.NewSheet(If(rows, Samples))
        g.Cell(1, 1).SetFocus()
        Return g
    End Function

    Private Shared Function Cells(g As Grid, rows As Integer, cols As Integer) As String()()
        Return Enumerable.Range(1, rows).Select(Function(r) Enumerable.Range(1, cols).Select(Function(c) g.Cell(r, c).Text).ToArray()).ToArray()
    End Function

    ''' <summary>Runs a step that is to show no message box: one shown fails the test (it is closed,
    ''' so the step does not wait for an answer).</summary>
    Private Shared Sub Quietly(stepToRun As Action)
        Assert.Empty(Answering(stepToRun))
    End Sub

    ''' <summary>Waits (up to 10 s) until a modal dialog is open, for the keys that answer it.</summary>
    Private Shared Sub WaitForDialog()
        For i = 1 To 50
            Dim open = False
            UiThread.Run(Sub() open = Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal AndAlso f.Visible AndAlso f.GetType().Name <> "MessageBoxForm"))
            UiThread.Pump()
            If open Then Exit For
        Next
    End Sub

    ''' <summary>In the file dialog that is open, chooses file type n (from 1), types the path and
    ''' presses Return, as a user does.</summary>
    Private Shared Sub AnswerFileDialog(file As String, Optional n As Integer = 0)
        WaitForDialog()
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
        Quietly(Sub()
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
        Quietly(Sub()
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
        Quietly(Sub()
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
    ' Save) asks for the file and writes the chosen format. A Save that fails (its folder gone)
    ' shows the error and leaves the sheet edited.
    <Fact>
    Public Sub SaveRewritesThePltAndSaveAsAsks()
        Dim file = Path.Combine(dir, "saved.plt"), flx = Path.Combine(dir, "saved.flx"), gone = Path.Combine(dir, "gone")
        IO.File.Delete(flx)
        Directory.CreateDirectory(gone)
        Dim shown = Answering(Sub()
                                  NewSheet()
                                  Module1.SaveAs1(Path.Combine(gone, "s.plt"), 2)
                                  Directory.Delete(gone, True)
                                  FState(Val(Main.ActiveMdiChild.Tag)).Edit1 = True
                                  Main.mnuSave.PerformClick()
                                  Assert.True(FState(Val(Main.ActiveMdiChild.Tag)).Edit1)
                              End Sub)
        Assert.StartsWith("Open Error: ", Assert.Single(shown))
        Quietly(Sub()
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

    ' Closing an edited sheet asks to save; Yes and the dialog's second entry write a .plt. A save
    ' that fails (no such folder) shows the error and keeps the sheet open.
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
        AnswerFileDialog(Path.Combine(dir, "nofolder", "closed.plt"), 2)
        UiThread.Run(Sub()
                         Assert.False(sheet.IsDisposed)
                         Main.BeginInvoke(Sub() sheet.Close())
                     End Sub)
        AnswerFileDialog(file, 2)
        UiThread.Run(Sub() timer.Dispose())
        Assert.Equal(3, shown.Count)
        Assert.StartsWith("Save File: Save changes to Sheet", shown(0))
        Assert.StartsWith("Open Error: ", shown(1))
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
                             ' The start numbers the sheets anew and opens one: the open sheets keep theirs.
                             Dim states = DirectCast(FState.Clone(), FormState()), counts = {ArrayCount, NewFile}
                             call1("MDIForm1_Load", EventArgs.Empty)
                             Assert.Equal({21, 22}, {BearCol, InclCol})
                             Assert.False(SymbolSolid)
                             Assert.Equal("/opt/xrd", dbasePathxrd)
                             Assert.Equal("/data/a.plt", Main.ToolStripMenuItem7.Text)
                             Main.ActiveMdiChild.Close()
                             FState = states : ArrayCount = counts(0) : NewFile = counts(1)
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
    ' keeps what is chosen; Print goes to the machine's printer, the PDF queue (.ci/run).
    <Fact>
    Public Sub PreviewShowsThePagesAndPrintGoesToThePrinter()
        Dim g As Grid = Nothing
        Dim preview As Form = Nothing
        UiThread.Run(Sub()
                         g = NewSheet()
                         FState(Val(Main.ActiveMdiChild.Tag)).GraphType = "Report-Igneous"
                         Main.BeginInvoke(Sub() Main.mnuPrintPreview.PerformClick())
                     End Sub)
        WaitForDialog()
        UiThread.Run(Sub()
                         preview = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Print Preview")
                         Dim pages = preview.Controls(0).Controls.OfType(Of PictureBox)().ToList()
                         Assert.Single(pages)
                         Assert.True(pages(0).Image.Width > pages(0).Image.Height)
                         Assert.Equal({85, 1}, {g.PageSetup.Zoom, If(g.PageSetup.Landscape, 1, 0)})
                         preview.Close()
                         Main.BeginInvoke(Sub() Main.PrintSetupToolStripMenuItem.PerformClick())
                     End Sub)
        WaitForDialog()
        UiThread.Run(Sub()
                         Dim setup = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "Page Setup")
                         setup.Controls.OfType(Of CheckBox)().Single().Checked = False
                         setup.Controls.OfType(Of NumericUpDown)().Last().Value = 50
                         setup.AcceptButton.PerformClick()
                     End Sub)
        UiThread.Pump()
        Dim shown As New List(Of String)
        Dim timer As Timer = Nothing
        Dim before = Pdfs()
        UiThread.Run(Sub()
                         Assert.Equal({50, 0}, {g.PageSetup.Zoom, If(g.PageSetup.Landscape, 1, 0)})
                         timer = AnswerBoxes(shown)
                         Main.BeginInvoke(Sub() Main.butPrint.PerformClick())
                     End Sub)
        WaitForDialog()
        UiThread.Xdotool("key Return")
        UiThread.Pump()
        UiThread.Run(Sub() timer.Dispose())
        Assert.NotEmpty(NewPdfs(before))
        Assert.Empty(shown)
    End Sub

    ' Help > Demo Data (Log Plot) opens the example log shipped beside the program.
    <Fact>
    Public Sub DemoDataOpensTheExampleLog()
        Quietly(Sub()
                         Main.ToolStripMenuItem11.PerformClick()
                         Dim g = ActiveGrid()
                         Assert.Equal({"Depth", "Pattern", "Color", "Text"}, Cells(g, 1, 4)(0))
                         Assert.Equal("Topsoil, dark brown, organic", g.Cell(2, 4).Text)
                         Assert.EndsWith("logplot1.plt", Main.ActiveMdiChild.Text)
                     End Sub)
    End Sub

    Private Shared Function View(g As Grid) As DataGridView
        Return DirectCast(g.Controls(0), DataGridView)
    End Function

    ''' <summary>Selects the block of grid cells from (r1, c1) to (r2, c2).</summary>
    Private Shared Sub SelectBlock(g As Grid, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
        g.Cell(r1, c1).SetFocus()
        For r = r1 To r2
            For c = c1 To c2
                View(g)(c - 1, r - 1).Selected = True
            Next
        Next
    End Sub

    ' A cell typed over comes back with Undo, which Main1 makes reachable on the first key.
    <Fact>
    Public Sub UndoBringsBackTheCellTypedOver()
        Dim g As Grid = Nothing
        UiThread.Run(Sub() g = NewSheet())
        UiThread.Pump()
        UiThread.Click(View(g), View(g).GetCellDisplayRectangle(1, 1, False))
        UiThread.Xdotool("type xyz")
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal("xyz", g.Cell(2, 2).Text)
                         Assert.True(Main.UndoToolStripMenuItem.Available AndAlso Main.UndoToolStripMenuItem.Enabled)
                         Main.UndoToolStripMenuItem.PerformClick()
                         Assert.Equal("granite", g.Cell(2, 2).Text)
                         Assert.False(Main.UndoToolStripMenuItem.Enabled)
                     End Sub)
    End Sub

    ' Copy puts the selected block on the clipboard as tab-separated lines, Paste writes it from
    ' the active cell, and Cut empties the block.
    <Fact>
    Public Sub CutCopyAndPasteGoThroughTheClipboard()
        UiThread.Run(Sub()
                         Dim g = NewSheet()
                         SelectBlock(g, 2, 1, 3, 2)
                         Main.CopyToolStripMenuItem.PerformClick()
                         Assert.Equal("S1" & vbTab & "granite" & vbCrLf & "S2" & vbTab & "basalt", Clipboard.GetText())
                         g.Cell(6, 3).SetFocus()
                         Main.PasteToolStripMenuItem.PerformClick()
                         Assert.Equal({New String() {"S1", "granite"}, New String() {"S2", "basalt"}}, {New String() {g.Cell(6, 3).Text, g.Cell(6, 4).Text}, New String() {g.Cell(7, 3).Text, g.Cell(7, 4).Text}})
                         SelectBlock(g, 3, 5, 4, 6)
                         Main.CutToolStripMenuItem.PerformClick()
                         Assert.Equal("80.1" & vbTab & "310" & vbCrLf & "150" & vbTab & "290", Clipboard.GetText())
                         Assert.Equal({"", "", "", ""}, {g.Cell(3, 5).Text, g.Cell(3, 6).Text, g.Cell(4, 5).Text, g.Cell(4, 6).Text})
                         Assert.Equal("120.5", g.Cell(2, 5).Text)
                     End Sub)
    End Sub

    ' Delete Row(s) drops the selected rows and moves the rest up; Insert Row(s) puts as many
    ' blank rows above the selection.
    <Fact>
    Public Sub DeleteAndInsertRowsMoveTheRowsBelow()
        UiThread.Run(Sub()
                         Dim g = NewSheet()
                         SelectBlock(g, 2, 1, 3, 1)
                         Main.DeleteRowToolStripMenuItem.PerformClick()
                         Assert.Equal({"ID #", "S3", ""}, {g.Cell(1, 1).Text, g.Cell(2, 1).Text, g.Cell(3, 1).Text})
                         Assert.Equal(99, g.Rows)
                         SelectBlock(g, 2, 2, 2, 3)
                         Main.InsertRowToolStripMenuItem.PerformClick()
                         Assert.Equal({"ID #", "", "S3"}, {g.Cell(1, 1).Text, g.Cell(2, 1).Text, g.Cell(3, 1).Text})
                         Assert.Equal("andesite", g.Cell(3, 2).Text)
                         Assert.Equal(100, g.Rows)
                     End Sub)
    End Sub

    ' Set Number of Rows takes the number typed (one more row for the fixed row); a text that
    ' is no number and a cancel leave the sheet as it was.
    <Fact>
    Public Sub SetNumberOfRowsTakesANumberOnly()
        Dim g As Grid = Nothing
        For Each answer In {"50", "abc", ""}
            UiThread.Run(Sub()
                             If g Is Nothing Then g = NewSheet()
                             Main.BeginInvoke(Sub() Main.SetNumberOfRowsToolStripMenuItem.PerformClick())
                         End Sub)
            WaitForDialog()
            UiThread.Xdotool("key ctrl+a BackSpace")
            If answer = "" Then
                UiThread.Run(Sub() Application.OpenForms.Cast(Of Form)().Last().Controls.OfType(Of Button)().Single(Function(b) b.Text.Contains("Cancel")).PerformClick())
            Else
                UiThread.Xdotool("type " & answer)
                UiThread.Xdotool("key Return")
            End If
            UiThread.Run(Sub() Assert.Equal(51, g.Rows))
        Next
        UiThread.Run(Sub() Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal)))
        UiThread.Run(Sub() Assert.Equal("andesite", g.Cell(4, 2).Text))
    End Sub

    ' Move Right and Move Down set where Enter goes after an edit.
    <Fact>
    Public Sub EnterMovesRightOrDownAsChosen()
        Dim g As Grid = Nothing
        UiThread.Run(Sub()
                         g = NewSheet()
                         Main.MoveRightToolStripMenuItem.PerformClick()
                         Assert.Equal(MoveToEnum.NextCol, g.EnterKeyMoveTo)
                     End Sub)
        UiThread.Pump()
        UiThread.Click(View(g), View(g).GetCellDisplayRectangle(0, 5, False))
        UiThread.Xdotool("type a")
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub()
                         Assert.Equal({6, 2}, {g.ActiveCell.Row, g.ActiveCell.Col})
                         Main.MoveDownToolStripMenuItem.PerformClick()
                         Assert.Equal(MoveToEnum.NextRow, g.EnterKeyMoveTo)
                         Assert.True(Main.MoveDownToolStripMenuItem.Checked And Not Main.MoveRightToolStripMenuItem.Checked)
                     End Sub)
        UiThread.Xdotool("type b")
        UiThread.Xdotool("key Return")
        UiThread.Run(Sub() Assert.Equal({"a", "b", 7, 2}, {g.Cell(6, 1).Text, g.Cell(6, 2).Text, g.ActiveCell.Row, g.ActiveCell.Col}))
    End Sub

    ' Column Headers > Letters heads the columns A, B, ... and Numbers 1, 2, ...
    <Fact>
    Public Sub ColumnHeadersTakeLettersOrNumbers()
        Dim kept = ColHead1
        Try
            UiThread.Run(Sub()
                             Dim g = NewSheet()
                             Main.LettersToolStripMenuItem.PerformClick()
                             Assert.Equal({"A", "Z", "AB", "CV"}, {g.Cell(0, 1).Text, g.Cell(0, 26).Text, g.Cell(0, 28).Text, g.Cell(0, 100).Text})
                             Assert.Equal("AB", View(g).Columns(27).HeaderText)
                             Main.NumbersToolStripMenuItem.PerformClick()
                             Assert.Equal({"1", "28"}, {g.Cell(0, 1).Text, g.Cell(0, 28).Text})
                             Assert.True(Main.NumbersToolStripMenuItem.Checked And Not Main.LettersToolStripMenuItem.Checked)
                         End Sub)
        Finally
            ColHead1 = kept
            UiThread.Run(Sub()
                             Main.LettersToolStripMenuItem.Checked = True
                             Main.NumbersToolStripMenuItem.Checked = False
                         End Sub)
        End Try
    End Sub

    ' The heading commands write row 1 and set the sheet's graph type, shown in the status bar.
    <Fact>
    Public Sub HeadingsFillRowOneAndSetTheGraphType()
        UiThread.Run(Sub()
                         Dim g = NewSheet()
                         Main.ToolStripMenuItem4.PerformClick()
                         Assert.Equal({"Depth", "Pattern", "Color", "Text", ""}, Cells(g, 1, 5)(0))
                         Assert.Equal({"Log Plot", "Log Plot"}, {Main.ToolStripStatusLabel1.Text, FState(Val(Main.ActiveMdiChild.Tag)).GraphType})
                         Main.InsertDiamindHeadingsToolStripMenuItem.PerformClick()
                         Assert.Equal({"ID #", "Name", "Symbol", "Color", "Easting", "Northing", "Data"}, Cells(g, 1, 7)(0))
                         Assert.Equal("XY Plot", Main.ToolStripStatusLabel1.Text)
                         Main.InsertXYHeadingsToolStripMenuItem.PerformClick()
                         Assert.Equal({"X", "Y", "Z"}, {g.Cell(1, 5).Text, g.Cell(1, 6).Text, g.Cell(1, 7).Text})
                         Assert.Equal("XY Plot", FState(Val(Main.ActiveMdiChild.Tag)).GraphType)
                         ' With the sheet's log window in front they change nothing.
                         g = Sheets.NewSheet({New String() {"Depth", "Pattern"}, New String() {"0", "10"}, New String() {"5", ""}})
                         MyProject.Forms.Logplotopt.Show()
                         MyProject.Forms.Logplotopt.Button1.PerformClick()
                         Dim plot = Main.ActiveMdiChild
                         Try
                             Main.ToolStripMenuItem4.PerformClick()
                             Main.InsertDiamindHeadingsToolStripMenuItem.PerformClick()
                             Main.InsertXYHeadingsToolStripMenuItem.PerformClick()
                             Assert.Equal({"Depth", "Pattern", ""}, Cells(g, 1, 3)(0))
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

    ' Assign Colors numbers the rows' colours 1, 2, 3 ... and Assign Symbols their symbols, each
    ' for one pass; Auto Colors and Auto Symbols switch the flags with their check marks.
    <Fact>
    Public Sub AssignColorsAndSymbolsNumberTheRows()
        Quietly(Sub()
                         Dim g = NewSheet()
                         Main.AssignColorsToolStripMenuItem.PerformClick()
                         Assert.Equal({"1", "1", "1"}, {g.Cell(2, 3).Text, g.Cell(3, 3).Text, g.Cell(4, 3).Text})
                         Assert.Equal({"1", "2", "3"}, {g.Cell(2, 4).Text, g.Cell(3, 4).Text, g.Cell(4, 4).Text})
                         Assert.Equal({"basalt", "5"}, {g.Cell(3, 2).Text, CStr(g.Rows)})
                         Main.AssignSymbolsToolStripMenuItem.PerformClick()
                         Assert.Equal({"1", "2", "3"}, {g.Cell(2, 3).Text, g.Cell(3, 3).Text, g.Cell(4, 3).Text})
                         Assert.Equal({"1", "1", "1"}, {g.Cell(2, 4).Text, g.Cell(3, 4).Text, g.Cell(4, 4).Text})
                         Assert.False(AutoColor Or AutoSymbol)
                         Main.AutoColorsToolStripMenuItem.PerformClick()
                         Assert.True(AutoColor And Main.AutoColorsToolStripMenuItem.Checked)
                         Main.AutoColorsToolStripMenuItem.PerformClick()
                         Main.AutoSymbolsToolStripMenuItem.PerformClick()
                         Assert.True(AutoSymbol And Main.AutoSymbolsToolStripMenuItem.Checked)
                         Main.AutoSymbolsToolStripMenuItem.PerformClick()
                         Assert.False(AutoSymbol Or Main.AutoColorsToolStripMenuItem.Checked)
                         AutoColor = False
                     End Sub)
    End Sub

    ' Restore All Settings resets the settings after OK only.
    <Fact>
    Public Sub RestoreAllSettingsResetsAfterOkOnly()
        Dim kept = Filen(1)
        UiThread.Run(Sub() BearCol = 30)
        Assert.Single(Answering(Sub() Main.RestoreAllSettingsToolStripMenuItem.PerformClick(), DialogResult.Cancel))
        UiThread.Run(Sub() Assert.Equal(30, BearCol))
        Assert.Equal({"Restore Settings?: Restore Settings"}, Answering(Sub() Main.RestoreAllSettingsToolStripMenuItem.PerformClick(), DialogResult.OK))
        UiThread.Run(Sub()
                         Assert.Equal({11, 12, 3}, {BearCol, InclCol, Prec1})
                         Assert.Equal("", Main.ToolStripMenuItem7.Text)
                         Filen(1) = kept
                         Main.ToolStripMenuItem7.Text = kept
                     End Sub)
    End Sub

    ' The status bar shows the active cell's row and column, and the active sheet's graph type.
    <Fact>
    Public Sub StatusBarFollowsTheActiveCellAndSheet()
        UiThread.Run(Sub()
                         NewSheet()
                         Dim first = Main.ActiveMdiChild
                         Main.ToolStripMenuItem4.PerformClick()
                         ActiveGrid().Cell(4, 3).SetFocus()
                         Assert.Equal({"4", "3"}, {Main.ToolStripStatusLabel3.Text, Main.ToolStripStatusLabel5.Text})
                         NewSheet()
                         Assert.Equal("Not Defined", Main.ToolStripStatusLabel1.Text)
                         first.Activate()
                         Assert.Equal("Log Plot", Main.ToolStripStatusLabel1.Text)
                     End Sub)
    End Sub

End Class

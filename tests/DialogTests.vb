Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The sheet's dialogs, each shown from its menu item on the main window's default instance and
' driven through its controls into the Module1 routine it joins.
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' A header row and four samples. NewSheet puts the header in grid row 1, so the samples sit in
    ''' rows 2 to 5. Columns 1 to 7 hold ID, name, symbol, colour, easting, northing and data.
    ''' </summary>
    Private Shared ReadOnly Samples As String()() = {
        New String() {"ID #", "Name", "Symbol", "Color", "Easting", "Northing", "Data"},
        New String() {"S1", "granite", "3", "2", "120.5", "340", "1"},
        New String() {"S2", "basalt", "5", "4", "80.1", "310", "3"},
        New String() {"S3", "andesite", "2", "1", "150", "290", "8"},
        New String() {"S4", "granite", "4", "3", "95.4", "365", "4"}}

    ''' <summary>
    ''' The main window's MDI children when the test began; Dispose closes every sheet that is not
    ''' in this array.
    ''' </summary>
    Private sheetsBefore As Form()

    ' Each test closes the sheets it opened, so the main window keeps the sheet it started with,
    ' and activates the main window again, which a closed dialog leaves without the input focus.
    Public Sub New()
        ' Show makes sure the main window is up before its current sheets are recorded.
        UiThread.Run(Sub()
                         Main.Show()
                         sheetsBefore = Main.MdiChildren
                     End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub()
                         For Each sheet In Main.MdiChildren.Except(sheetsBefore)
                             ' The sheet's Tag, read with Val, indexes FState, and that entry's
                             ' Edit1 flag is cleared before the sheet is closed.
                             FState(Val(sheet.Tag)).Edit1 = False
                             sheet.Close()
                         Next
                         Main.Activate()
                     End Sub)
    End Sub

    Private Shared Function ActiveGrid() As Grid
        ' DirectCast throws if the focused control of the active sheet is not a Grid, so the sheet
        ' needs a focused cell, as NewSheet gives it.
        Return DirectCast(Main.ActiveMdiChild.ActiveControl, Grid)
    End Function

    ''' <summary>A new sheet holding the given rows from grid row 1 (call on the UI thread).</summary>
    Private Shared Function NewSheet(rows As String()()) As Grid
        Dim g = Sheets.NewSheet(rows)
        ' Focusing cell (1,1) makes this grid the focused control that ActiveGrid reads. The
        ' search test's first find, at (2,2), starts from here.
        g.Cell(1, 1).SetFocus()
        Return g
    End Function

    Private Shared Function Column(g As Grid, col As Integer, count As Integer) As String()
        ' Range(2, count) yields rows 2 to count+1, skipping the header row; with count 4 it reads
        ' rows 2, 3, 4 and 5.
        Return Enumerable.Range(2, count).Select(Function(r) g.Cell(r, col).Text).ToArray()
    End Function

    <Fact>
    Public Sub SortPlacesTheRowsInOrderInANewSheet()
        Dim source As Grid = Nothing
        UiThread.Run(Sub()
                         source = NewSheet(Samples)
                         Main.ToolStripMenuItem18.PerformClick()
                         MyProject.Forms.Sort1.ComboBox1.SelectedIndex = 1
                         MyProject.Forms.Sort1.Button1.PerformClick()
                         ' The sort writes its result to a new sheet and leaves the source rows as
                         ' they were, so row 3 of the source still holds basalt.
                         Assert.NotSame(source, ActiveGrid())
                         ' Index 1 picks the name column; the two granite rows keep their order,
                         ' S1 then S4.
                         Assert.Equal({"andesite", "basalt", "granite", "granite"}, Column(ActiveGrid(), 2, 4))
                         Assert.Equal({"S3", "S2", "S1", "S4"}, Column(ActiveGrid(), 1, 4))
                         Assert.Equal("basalt", source.Cell(3, 2).Text)
                         ' A numeric column sorts by value, where text order would put 120.5 first.
                         Main.ToolStripMenuItem18.PerformClick()
                         ' Index 4 picks column 5, the eastings.
                         MyProject.Forms.Sort1.ComboBox1.SelectedIndex = 4
                         MyProject.Forms.Sort1.Button1.PerformClick()
                         Assert.Equal({"80.1", "95.4", "120.5", "150"}, Column(ActiveGrid(), 5, 4))
                     End Sub)
        ' Text below a number in a numeric column stops the sort with its message.
        Dim shown = Answering(Sub()
                                  ' The asserts read Answering's result as the list of message
                                  ' texts shown while this runs. Row 4 is sample S3, whose easting
                                  ' is overwritten.
                                  NewSheet(Samples).Cell(4, 5).Text = "n/a"
                                  Main.ToolStripMenuItem18.PerformClick()
                                  MyProject.Forms.Sort1.ComboBox1.SelectedIndex = 4
                                  MyProject.Forms.Sort1.Button1.PerformClick()
                              End Sub)
        Assert.Equal({"Sort Error: Sorting Error, Check Data"}, shown)
    End Sub

    <Fact>
    Public Sub SearchFindsAndReplacesWholeCells()
        Dim g As Grid = Nothing
        UiThread.Run(Sub()
                         g = NewSheet(Samples)
                         Main.ToolStripMenuItem17.PerformClick()
                         Dim dialog = MyProject.Forms.SearchFor
                         ' TextBox1 holds the text to find; each press of Button1 moves to the
                         ' next cell equal to it, first (2,2) for S1, then (5,2) for S4.
                         dialog.TextBox1.Text = "granite"
                         dialog.Button1.PerformClick()
                         Assert.Equal({2, 2}, {g.ActiveCell.Row, g.ActiveCell.Col})
                         dialog.Button1.PerformClick()
                         Assert.Equal({5, 2}, {g.ActiveCell.Row, g.ActiveCell.Col})
                         ' Button2 replaces only at the active cell (5,2), so S1's granite in row
                         ' 2 is still there afterwards.
                         dialog.TextBox2.Text = "diorite"
                         dialog.Button2.PerformClick()
                         Assert.Equal({"granite", "basalt", "andesite", "diorite"}, Column(g, 2, 4))
                         g.Cell(1, 1).SetFocus()
                     End Sub)
        ' Button3 replaces every remaining match, here only row 2, and shows a single message.
        Dim shown = Answering(Sub() MyProject.Forms.SearchFor.Button3.PerformClick())
        Assert.Single(shown)
        Assert.EndsWith(": Search/Replace Completed", shown(0))
        Assert.Equal({"diorite", "basalt", "andesite", "diorite"}, Column(g, 2, 4))
        ' A text no cell holds ends the search with its message, the active cell left in place.
        shown = Answering(Sub()
                              MyProject.Forms.SearchFor.TextBox1.Text = "gabbro"
                              MyProject.Forms.SearchFor.Button1.PerformClick()
                          End Sub)
        Assert.Single(shown)
        Assert.Contains("Search Completed", shown(0))
        UiThread.Run(Sub()
                         ' (2,2) is where the replace-all left the active cell, the only cell it
                         ' changed.
                         Assert.Equal({2, 2}, {g.ActiveCell.Row, g.ActiveCell.Col})
                         MyProject.Forms.SearchFor.Button4.PerformClick()
                     End Sub)
    End Sub

    <Fact>
    Public Sub FormatRoundsTheDataColumnsToThePrecision()
        UiThread.Run(Sub()
                         Dim g = NewSheet(Samples)
                         Main.FormatToolStripMenuItem.PerformClick()
                         ' Index 2 sets two decimals. The easting and data columns are rewritten
                         ' with two places (120.5 as 120.50, 1 as 1.00), while the symbol numbers
                         ' in column 3 stay whole.
                         MyProject.Forms.Format1.ComboBox1.SelectedIndex = 2
                         MyProject.Forms.Format1.Button1.PerformClick()
                         Assert.Equal(2, Module1.Prec1)
                         Assert.Equal({"120.50", "80.10", "150.00", "95.40"}, Column(g, 5, 4))
                         Assert.Equal({"1.00", "3.00", "8.00", "4.00"}, Column(g, 7, 4))
                         Assert.Equal({"3", "5", "2", "4"}, Column(g, 3, 4))
                         ' Prec1 is shared module state, so it is set to 3 for the tests that
                         ' follow.
                         Module1.Prec1 = 3
                     End Sub)
    End Sub

    <Fact>
    Public Sub StatisticsOfTheChosenColumn()
        UiThread.Run(Sub()
                         NewSheet(Samples)
                         Main.StatisticsToolStripMenuItem.PerformClick()
                         Dim dialog = MyProject.Forms.Stats1
                         ' Index 6 picks column 7, whose values are 1, 3, 8 and 4.
                         dialog.ComboBox1.SelectedIndex = 6
                         dialog.Button1.PerformClick()
                         ' The expected values are maximum 8, minimum 1, mean 16/4 = 4 and median
                         ' (3+4)/2 = 3.5.
                         Assert.Equal({"8", "1", "4", "3.5"}, {dialog.TextBox1.Text, dialog.TextBox2.Text, dialog.TextBox3.Text, dialog.TextBox4.Text})
                         ' The deviations from the mean 4 are -3, -1, 4 and 0, and their squares
                         ' sum to 26. Dividing by n-1 = 3 gives the sample standard deviation
                         ' sqrt(26/3) ≈ 2.944, compared to four decimals.
                         Assert.Equal(Math.Sqrt(26 / 3), CDbl(dialog.TextBox5.Text), 4)
                         dialog.Button2.PerformClick()
                     End Sub)
    End Sub

    <Fact>
    Public Sub ImportOpensATextFileWithItsDelimiterFromTheStartLine()
        Dim file = Path.GetTempFileName()
        ' The first line is a note to skip; the remaining lines are split at semicolons.
        IO.File.WriteAllLines(file, {"exported by a logger", "ID;Name;Depth", "H1;granite;12.5", "H2;basalt;20"})
        Try
            UiThread.Run(Sub()
                             Main.Show()
                             Main.mnuImport.PerformClick()
                             Dim dialog = MyProject.Forms.Import1
                             dialog.TextBox1.Text = file
                             ' RadioButton3 and a start line of 2 make the import skip the note
                             ' and split at semicolons, as the asserts below show.
                             dialog.RadioButton3.Checked = True
                             dialog.NumericUpDown1.Value = 2
                             dialog.Button1.PerformClick()
                             Dim g = ActiveGrid()
                             Assert.EndsWith(file, Main.ActiveMdiChild.Text)
                             ' Row 1 of the grid stays empty. The start line ID;Name;Depth lands
                             ' in row 2 and the data from row 3, with Depth in column 3.
                             Assert.Equal({"", "ID", "H1", "H2"}, Enumerable.Range(1, 4).Select(Function(r) g.Cell(r, 1).Text))
                             Assert.Equal({"", "Depth", "12.5", "20"}, Enumerable.Range(1, 4).Select(Function(r) g.Cell(r, 3).Text))
                         End Sub)
        Finally
            ' The file is deleted here, so the import below asks for a path that no longer exists.
            IO.File.Delete(file)
        End Try
        ' A file that is not there is reported by Open1.
        Dim shown = Answering(Sub()
                                  Main.mnuImport.PerformClick()
                                  MyProject.Forms.Import1.TextBox1.Text = file
                                  MyProject.Forms.Import1.Button1.PerformClick()
                              End Sub)
        Assert.Single(shown)
        Assert.StartsWith("Open Error", shown(0))
    End Sub

    <Fact>
    Public Sub CoreReportsOpenTheirTemplatesWithHeadingsWhereTheLayoutBolds()
        ' Each tuple holds a menu item's property name, the row count its template sheet should
        ' have, and the status text it should set.
        Dim reports = {("NewToolStripMenuItem1", 44, "Report-Igneous"), ("ToolStripMenuItem22", 26, "Report-Pyro/Epi"),
                       ("ToolStripMenuItem25", 44, "Report-Metamorphic"), ("ToolStripMenuItem28", 44, "Report-Sedimentary"),
                       ("ToolStripMenuItem31", 41, "Report-Limestones"), ("ToolStripMenuItem34", 44, "Report-Ore")}
        UiThread.Run(Sub()
                         Main.Show()
                         For Each report In reports
                             ' The menu items are fetched by name through reflection, as
                             ' non-public instance properties of MDIForm1.
                             DirectCast(GetType(MDIForm1).GetProperty(report.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), ToolStripMenuItem).PerformClick()
                             Dim g = ActiveGrid()
                             Assert.EndsWith(".wrr", Main.ActiveMdiChild.Text)
                             Assert.Equal(report.Item2, g.Rows)
                             Assert.Equal(report.Item3, Main.ToolStripStatusLabel1.Text)
                             ' Over rows 1 to Rows-1 and columns 1 to 12, a cell must be bold
                             ' exactly when it holds text.
                             For r = 1 To g.Rows - 1
                                 For c = 1 To 12
                                     Assert.True(g.Cell(r, c).FontBold = (g.Cell(r, c).Text <> ""), report.Item3 & " cell " & r & "," & c)
                                 Next
                             Next
                         Next
                         ' Format lays the Igneous report out again on the active sheet.
                         Dim plain = NewSheet(Samples)
                         Main.FormatToolStripMenuItem1.PerformClick()
                         Assert.Same(plain, ActiveGrid())
                         Assert.True(plain.Cell(36, 7).FontBold)
                         Assert.Equal("Report-Igneous", Main.ToolStripStatusLabel1.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ColorSymbolAndPatternDialogsSetTheirSettings()
        ' ColSet1(3) is saved here and put back at the end, because the dialogs change shared
        ' settings.
        Dim savedColor = Module1.ColSet1(3)
        UiThread.Run(Sub()
                         Main.Show()
                         Main.ColorsToolStripMenuItem1.PerformClick()
                         ' Pressing Button15 stores Button3's back colour in ColSet1(3). Red
                         ' (255,0,0) packs to 255, as VB's RGB does, with red in the low byte.
                         MyProject.Forms.Colors1.Button3.BackColor = System.Drawing.Color.FromArgb(255, 0, 0)
                         MyProject.Forms.Colors1.Button15.PerformClick()
                         Assert.Equal(255, Module1.ColSet1(3))
                         Main.SymbolsToolStripMenuItem1.PerformClick()
                         ' Size 24 and an unchecked CheckBox1 are expected to give SymbSize1 24
                         ' and SymbolSolid False.
                         MyProject.Forms.Symbols2.NumericUpDown1.Value = 24
                         MyProject.Forms.Symbols2.CheckBox1.Checked = False
                         MyProject.Forms.Symbols2.Button1.PerformClick()
                         Assert.Equal(24.0F, Module1.SymbSize1)
                         Assert.False(Module1.SymbolSolid)
                         Main.ToolStripMenuItem6.PerformClick()
                         MyProject.Forms.patboxoptions2.ComboBox1.Text = "Arial"
                         MyProject.Forms.patboxoptions2.NumericUpDown1.Value = 20
                         MyProject.Forms.patboxoptions2.NumericUpDown2.Value = 110
                         MyProject.Forms.patboxoptions2.Button1.PerformClick()
                         Assert.Equal({"Arial", "20", "110"}, {Module1.GlobPatFont, CStr(Module1.GlobPatSize), CStr(Module1.GlobPatType)})
                         ' The shared settings are set back so that later tests start from the
                         ' same values.
                         Module1.SymbSize1 = 16
                         Module1.SymbolSolid = True
                         Module1.ColSet1(3) = savedColor
                     End Sub)
    End Sub

    <Fact>
    Public Sub DefinedColumnsAreWhatTheSheetIsReadByAndOutlastARestart()
        ' The columns are 1 note, 2 hole ID, 3 symbol, 4 colour, 5 east, 6 north, 7 depth and 8
        ' inclination. The second hole's 120 is over 90.
        Dim holes As String()() = {
            New String() {"Note", "Hole", "Sym", "Col", "East", "North", "Depth", "Incl"},
            New String() {"", "H1", "1", "1", "10", "20", "30", "45"},
            New String() {"", "H2", "2", "2", "15", "25", "35", "120"}}
        ' These are the column settings the test changes; the Finally block puts them back.
        Dim saved = {Module1.SampleCol, Module1.ZCol, Module1.DatumCol, Module2.InclCol, Module2.BearCol, Module1.XCol}
        Try
            Dim shown = Answering(Sub()
                                      NewSheet(holes)
                                      Main.DefineColumnsToolStripMenuItem.PerformClick()
                                      Dim dialog = MyProject.Forms.DefCols
                                      ' Column 2 holds the IDs and 0 leaves a setting out. As the
                                      ' later asserts show, 6 and 8 become BearCol and InclCol.
                                      dialog.NumericUpDown1.Value = 2
                                      dialog.NumericUpDown5.Value = 0
                                      dialog.NumericUpDown7.Value = 7
                                      dialog.NumericUpDown11.Value = 0
                                      dialog.NumericUpDown12.Value = 6
                                      dialog.NumericUpDown13.Value = 8
                                      dialog.Button1.PerformClick()
                                      ' Min1(1) is seeded with 99 so the test can see ReadGrid
                                      ' write 0 into it from a left-out column.
                                      Module1.Min1 = {0, 99}
                                      Module1.ReadGrid()
                                  End Sub)
            ' The IDs are read from column 2; the second hole's inclination is out of range. Left-out
            ' columns read as 0.
            Assert.Equal({"Error Reading Data: Enter a positive inclination value <= 90 degrees, Check Data"}, shown)
            ' Index 1 is the first data row: Min3(1) is 30, the first hole's value in column 7.
            Assert.Equal({0.0F, 30.0F}, {Module1.Min1(1), Module1.Min3(1)})
            UiThread.Run(Sub()
                             Main.ToolStripMenuItem5.PerformClick()
                             ' DepthCol 5 reads the easts 10 and 15 as depths. 0 leaves the
                             ' pattern column out, so the seeded 9 in GlobPattern(1) becomes 0.
                             MyProject.Forms.DefColsLog.NumericUpDown1.Value = 5
                             MyProject.Forms.DefColsLog.NumericUpDown2.Value = 0
                             MyProject.Forms.DefColsLog.Button1.PerformClick()
                             Module2.GlobPattern = {0, 9}
                             Module1.ReadGridLog()
                             Assert.Equal({10.0F, 15.0F}, {Module2.GlobDepth(1), Module2.GlobDepth(2)})
                             Assert.Equal(0S, Module2.GlobPattern(1))
                             ' The close below saves SymbolSolid as False, and it must still be
                             ' False after the load.
                             Module1.SymbolSolid = False
                             ' Exit saves the settings and the next start reads them back.
                             Dim closing = GetType(MDIForm1).GetMethod("MDIForm1_Closing", BindingFlags.NonPublic Or BindingFlags.Instance)
                             Dim load = GetType(MDIForm1).GetMethod("MDIForm1_Load", BindingFlags.NonPublic Or BindingFlags.Instance)
                             ' The private handlers are called directly through reflection, so the
                             ' settings are saved and read back while the main window stays open.
                             closing.Invoke(Main, {Main, New FormClosingEventArgs(CloseReason.UserClosing, False)})
                             ' These are cleared so that only the load can bring back 8, 6 and 5
                             ' from the saved settings.
                             Module2.InclCol = 0 : Module2.BearCol = 0 : Module2.DepthCol = 0
                             ' The start counts the sheets afresh; the count and the sheets' state
                             ' are put back after it, with the sheet it opens closed.
                             Dim keep = (FState, Module1.Main, ArrayCount, NewFile)
                             load.Invoke(Main, {Main, EventArgs.Empty})
                             Dim started = Main.ActiveMdiChild
                             Assert.Equal({2, 8, 6, 5}, {Module1.SampleCol, Module2.InclCol, Module2.BearCol, CInt(Module2.DepthCol)})
                             Assert.False(Module1.SymbolSolid)
                             started.Close()
                             FState = keep.Item1 : Module1.Main = keep.Item2 : ArrayCount = keep.Item3 : NewFile = keep.Item4
                         End Sub)
        Finally
            UiThread.Run(Sub()
                             Module1.SampleCol = saved(0) : Module1.ZCol = saved(1) : Module1.DatumCol = saved(2)
                             Module2.InclCol = saved(3) : Module2.BearCol = saved(4) : Module1.XCol = saved(5)
                             ' These fixed values are set before the close handler saves again, so
                             ' the next start reads them rather than the test's columns.
                             Module2.DepthCol = 1 : Module2.PatternCol = 2 : Module1.SymbolSolid = True
                             GetType(MDIForm1).GetMethod("MDIForm1_Closing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Main, New FormClosingEventArgs(CloseReason.UserClosing, False)})
                         End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub CalculatorsGiveTheApparentDipAndTheTrueVerticalDepth()
        UiThread.Run(Sub()
                         Main.Show()
                         Main.ToolStripMenuItem1.PerformClick()
                         Dim dip = MyProject.Forms.AppDipCalc1
                         dip.TextBox1.Text = "45"
                         dip.TextBox2.Text = "30"
                         dip.Button1.PerformClick()
                         ' The result matches atan(tan 45° × sin 30°) = atan(0.5) ≈ 26.57°, shown
                         ' to one decimal.
                         Assert.Equal("26.6", dip.TextBox3.Text)
                         dip.TextBox2.Text = "90"
                         dip.Button1.PerformClick()
                         ' At 90° the sine is 1, so the apparent dip equals the true dip, 45.0.
                         Assert.Equal("45.0", dip.TextBox3.Text)
                         dip.Button2.PerformClick()
                         Main.ToolStripMenuItem2.PerformClick()
                         Dim tvd = MyProject.Forms.TrueDepth1
                         tvd.TextBox1.Text = "100"
                         tvd.TextBox2.Text = "60"
                         tvd.Button1.PerformClick()
                         ' 86.60 is 100 × sin 60° ≈ 86.603, shown to two decimals.
                         Assert.Equal("86.60", tvd.TextBox3.Text)
                         tvd.Button2.PerformClick()
                     End Sub)
    End Sub

End Class

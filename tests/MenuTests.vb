Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The Tables, Databases, Help and Windows menus, each item clicked on the main window's default
' instance.
Public Class MenuTests
    Implements IDisposable

    ''' <summary>
    ''' Sheets open when the test began; Dispose closes only the sheets not in this array, so sheets
    ''' opened before this test stay open.
    ''' </summary>
    Private sheetsBefore As Form()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test: it shows the main
    ''' window on the UI thread and records its sheets for Dispose.
    ''' </summary>
    Public Sub New()
        UiThread.Run(Sub()
                         Main.Show()
                         sheetsBefore = Main.MdiChildren
                     End Sub)
    End Sub

    ' Closes the sheets and windows a test opened; leaves the main window with a sheet.
    Public Sub Dispose() Implements IDisposable.Dispose
        UiThread.Run(Sub()
                         For Each sheet In Main.MdiChildren.Except(sheetsBefore)
                             ' Edit1 is cleared on the sheet's state before it closes, indexed by
                             ' the number Val reads from the sheet's Tag; a Tag with no leading
                             ' number gives index 0.
                             FState(Val(sheet.Tag)).Edit1 = False
                             sheet.Close()
                         Next
                         ' ToList copies the matching forms first, because closing a form removes
                         ' it from Application.OpenForms while the loop would still be enumerating
                         ' it.
                         For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is ShowPicture1 OrElse TypeOf x Is dbases).ToList()
                             f.Close()
                         Next
                         ' A test such as CloseAllClosesTheSheets can leave no sheet at all, so a
                         ' fresh one is made for the next test.
                         If Main.MdiChildren.Length = 0 Then Module1.GenNew()
                         Main.Activate()
                     End Sub)
    End Sub

    ''' <summary>Ids of the processes whose command line holds the given path.</summary>
    Private Shared Function Started(path As String) As List(Of Integer)
        Dim ids As New List(Of Integer)
        ' On Linux, each /proc entry named only by digits is a process id, and its cmdline file
        ' holds that process's arguments.
        For Each d In Directory.GetDirectories("/proc").Where(Function(x) IsNumeric(IO.Path.GetFileName(x)))
            Try
                ' A process can exit between the listing and this read, and then the read fails;
                ' the empty Catch skips such entries. Contains is a substring test, so the path
                ' also matches inside a longer argument.
                If File.ReadAllText(d & "/cmdline").Contains(path) Then ids.Add(CInt(IO.Path.GetFileName(d)))
            Catch ex As Exception
            End Try
        Next
        Return ids
    End Function

    <Fact>
    Public Sub TablePictureLoadsItsPlaceholderIntoShowPicture()
        UiThread.Run(Sub()
                         Main.PeriodicTableToolStripMenuItem.PerformClick()
                         Dim box = MyProject.Forms.ShowPicture1.PictureBox1
                         Assert.True(MyProject.Forms.ShowPicture1.Visible)
                         ' The placeholder is 320 by 240, and the picture box must take exactly
                         ' the image's size.
                         Assert.Equal(New Size(320, 240), box.Image.Size)
                         Assert.Equal(box.Image.Size, box.Size)
                     End Sub)
    End Sub

    ' Pattern n of the log plot is HatchStyle n - 1: box 1 is Horizontal, black lines on white.
    <Fact>
    Public Sub LogPatternsDrawsTheFiftyThreeHatchStyles()
        UiThread.Run(Sub()
                         Main.ToolStripMenuItem21.PerformClick()
                         Dim bmp = DirectCast(MyProject.Forms.ShowPicture1.PictureBox1.Image, Bitmap)
                         Assert.Equal(New Size(640, 490), bmp.Size)
                         ' Range(23, 38) gives the 38 rows 23 to 60 down column 40; the horizontal
                         ' hatch crosses that column, so the red values must include both 0 and
                         ' 255.
                         Dim column = Enumerable.Range(23, 38).Select(Function(y) bmp.GetPixel(40, y).R).ToList()
                         Assert.Contains(CByte(0), column)
                         Assert.Contains(CByte(255), column)
                     End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseOptionsSetsThePathTheMenuItemStarts()
        Dim standIn = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "geolbases", "database.exe")
        ' The original path is put back further down, once any started processes have been killed.
        Dim before = dbasePathmin
        UiThread.Run(Sub()
                         Main.DatabaseOptionsToolStripMenuItem.PerformClick()
                         Dim options = Application.OpenForms.OfType(Of dbases).Single()
                         Assert.Equal(before, options.TextBox3.Text)
                         options.TextBox3.Text = standIn
                         options.Button1.PerformClick()
                         Assert.Equal(standIn, dbasePathmin)
                         ' With a working path, the item starts the program and the options form
                         ' does not come back, unlike in DatabaseThatDoesNotStartShowsTheOptions.
                         Main.MineralsAllToolStripMenuItem.PerformClick()
                         Assert.Empty(Application.OpenForms.OfType(Of dbases)())
                     End Sub)
        Dim ids As List(Of Integer) = Nothing
        ' The program starts on its own process, so this polls up to 50 times, 100 ms apart (about
        ' 5 s); if nothing is found, ids ends up empty.
        For i = 1 To 50
            ids = Started(standIn)
            If ids.Count > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The processes are killed before the assertion, so none is left running even when the
        ' check fails.
        ids.ForEach(Sub(id) Process.GetProcessById(id).Kill())
        dbasePathmin = before
        Assert.NotEmpty(ids)
    End Sub

    ' A program that does not start brings up the options to set its path.
    <Fact>
    Public Sub DatabaseThatDoesNotStartShowsTheOptions()
        Dim before = dbasePathxrd
        UiThread.Run(Sub()
                         dbasePathxrd = "/nowhere/XRDdb.exe"
                         Main.XRDMineralsToolStripMenuItem.PerformClick()
                         ' The path is put back right after the click, before the assertion can
                         ' throw.
                         dbasePathxrd = before
                         Assert.True(Application.OpenForms.OfType(Of dbases).Single().Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub DrillHoleDemoOpensItsFileIntoASheet()
        UiThread.Run(Sub()
                         Main.ToolStripMenuItem13.PerformClick()
                         Dim g = DirectCast(Main.ActiveMdiChild.ActiveControl, Grid)
                         Assert.Equal({"ID #", "Name", "Symbol", "Color", "Easting", "Northing", "Data"}, Enumerable.Range(1, 7).Select(Function(c) g.Cell(1, c).Text).ToArray())
                         Assert.Equal("DH-1", g.Cell(2, 1).Text)
                         ' The column globals must match the order of the header row checked
                         ' above: 1 to 7.
                         Assert.Equal({1, 2, 3, 4, 5, 6, 7}, {SampleCol, NameCol, SymbolCol, ColorCol, XCol, YCol, DataCol})
                         Assert.EndsWith("drillhole1.plt", Main.ActiveMdiChild.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub WindowListActivatesTheChosenSheet()
        Dim target As Form = Nothing
        UiThread.Run(Sub()
                         Module1.GenNew()
                         ' GenNew makes its new sheet active, so the first child is a different
                         ' sheet; the assertion confirms this.
                         target = Main.MdiChildren(0)
                         Assert.NotSame(target, Main.ActiveMdiChild)
                         ' The click is queued with BeginInvoke, so this Run returns before the
                         ' handler runs; the next Run finds the list by its title, Windows.
                         Main.BeginInvoke(Sub() Main.ListToolStripMenuItem.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Dim list = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = "Windows")
                         ' Entry 0 must stand for MdiChildren(0), since the last assertion expects
                         ' that sheet to become active.
                         DirectCast(list.Controls(0), ListBox).SelectedIndex = 0
                         DirectCast(list.AcceptButton, Button).PerformClick()
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub() Assert.Same(target, Main.ActiveMdiChild))
    End Sub

    <Fact>
    Public Sub CloseAllClosesTheSheets()
        UiThread.Run(Sub()
                         ' Two new sheets make Close All close more than one sheet; each has Edit1
                         ' cleared first, as in Dispose.
                         Module1.GenNew()
                         Module1.GenNew()
                         For Each sheet In Main.MdiChildren
                             FState(Val(sheet.Tag)).Edit1 = False
                         Next
                         Main.CloseAllToolStripMenuItem.PerformClick()
                         Assert.Empty(Main.MdiChildren)
                     End Sub)
    End Sub

End Class

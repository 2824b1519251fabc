' Menu handlers for the main MDI window. They load rock-description report templates into grid
' windows and style them. They also open helper forms, run automatic colour and symbol assignment,
' reset the global settings, and show reference diagrams. A template load assigns the shared
' import globals Filter1, Delimiter1 and Skip1, passes them to OpenTextFile, then styles whichever
' Grid has focus in the active MDI child. It records the report type in FState, indexed by that
' child's Tag. Each report type has a paired layout handler that repeats the styling without
' loading a file or resizing the grid. Most state used here is module-level and shared with the
' rest of the program.
Imports FlexCell

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the igneous template as a tab-delimited file, skipping no lines, with filter value 2,
    ''' then formats the grid it produces. This is the only template loader that also clears
    ''' Filter2.
    ''' </summary>
    Private Sub IgneousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem1.Click 'Igneous
        Filter1 = 2
        Filter2 = False
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1171Ig.wrr", Delimiter1, Skip1, Filter1)
        ' If there is no main window after the load, the handler ends before any grid is read or
        ' changed.
        If Main Is Nothing Then Exit Sub
        ' Styling targets the focused control of the active MDI child, not a reference returned by
        ' OpenTextFile. If no control is active, the handler stops here.
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        ' Val turns the child's Tag string into the FState index, and a non-numeric Tag gives
        ' index 0. The same GraphType string is echoed in the status bar.
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Igneous"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        ' All cells fall back to 8-point Arial. The bold cells below are the title at row 1 and
        ' heading cells on rows 2, 4, 9 and 36, in columns 1, 3, 5, 7 and 9.
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(36, 1).FontBold = True
        Gr.Cell(36, 3).FontBold = True
        Gr.Cell(36, 5).FontBold = True
        Gr.Cell(36, 7).FontBold = True
        ' Rows and Cols are set last, fixing the grid at 44 by 101. The deepest bolded cell is on
        ' row 36, inside that size, so the resize keeps every heading.
        Gr.Rows = 44
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Reapplies the igneous styling and report type to the active grid without reading a file and
    ''' without touching Rows or Cols. This lets a grid loaded or edited some other way take the
    ''' same layout. Its cell list must match the loader's for the two to give the same result.
    ''' </summary>
    Private Sub FormatToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FormatToolStripMenuItem1.Click 'change layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Igneous"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(36, 1).FontBold = True
        Gr.Cell(36, 3).FontBold = True
        Gr.Cell(36, 5).FontBold = True
        Gr.Cell(36, 7).FontBold = True
    End Sub

    ''' <summary>
    ''' The Pyro/Epi loader uses the same tab, zero-skip, filter-2 settings as the igneous loader
    ''' but leaves Filter2 as it was. Its lower heading row is 20 instead of 36.
    ''' </summary>
    Private Sub PyroEpiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click 'Pyro/Epi
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1175pyro.wrr", Delimiter1, Skip1, Filter1)
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Pyro/Epi"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(20, 1).FontBold = True
        Gr.Cell(20, 3).FontBold = True
        Gr.Cell(20, 5).FontBold = True
        Gr.Cell(20, 7).FontBold = True
        ' 26 rows keeps the row-20 headings with six rows after them. For example, lowering this
        ' below 20 would drop those headings.
        Gr.Rows = 26
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Layout-only counterpart of the Pyro/Epi loader. It bolds the same cells and sets the same
    ''' report type, but neither loads nor resizes.
    ''' </summary>
    Private Sub FormatPyroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click 'change Pyro/epi layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Pyro/Epi"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(20, 1).FontBold = True
        Gr.Cell(20, 3).FontBold = True
        Gr.Cell(20, 5).FontBold = True
        Gr.Cell(20, 7).FontBold = True
    End Sub

    ''' <summary>
    ''' The metamorphic loader follows the same steps. Its lower headings sit on row 34, and the
    ''' grid is cut to 44 rows.
    ''' </summary>
    Private Sub MetamorphicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click 'Metamorphic
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1172met.wrr", Delimiter1, Skip1, Filter1)
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Metamorphic"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(34, 1).FontBold = True
        Gr.Cell(34, 3).FontBold = True
        Gr.Cell(34, 5).FontBold = True
        Gr.Cell(34, 7).FontBold = True
        Gr.Rows = 44
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Layout-only counterpart of the metamorphic loader, with the same row-34 headings and no
    ''' resize.
    ''' </summary>
    Private Sub FormatMetamorphicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click 'change Metamorphic layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Metamorphic"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(34, 1).FontBold = True
        Gr.Cell(34, 3).FontBold = True
        Gr.Cell(34, 5).FontBold = True
        Gr.Cell(34, 7).FontBold = True
    End Sub

    ''' <summary>
    ''' The sedimentary template has two lower heading rows, 26 and 33, each bolded in columns 1, 3,
    ''' 5 and 7.
    ''' </summary>
    Private Sub SedimentaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click 'Sedimentary 
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1173sed.wrr", Delimiter1, Skip1, Filter1)
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Sedimentary"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(26, 1).FontBold = True
        Gr.Cell(26, 3).FontBold = True
        Gr.Cell(26, 5).FontBold = True
        Gr.Cell(26, 7).FontBold = True
        Gr.Cell(33, 1).FontBold = True
        Gr.Cell(33, 3).FontBold = True
        Gr.Cell(33, 5).FontBold = True
        Gr.Cell(33, 7).FontBold = True
        ' 44 rows leave eleven rows below the row-33 headings.
        Gr.Rows = 44
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Layout-only counterpart of the sedimentary loader. Both heading rows, 26 and 33, must stay
    ''' in step with the loader.
    ''' </summary>
    Private Sub FormatSedimentaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click 'change layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Sedimentary"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(26, 1).FontBold = True
        Gr.Cell(26, 3).FontBold = True
        Gr.Cell(26, 5).FontBold = True
        Gr.Cell(26, 7).FontBold = True
        Gr.Cell(33, 1).FontBold = True
        Gr.Cell(33, 3).FontBold = True
        Gr.Cell(33, 5).FontBold = True
        Gr.Cell(33, 7).FontBold = True
    End Sub

    ''' <summary>
    ''' The limestone layout differs from the others. Its section heading is on row 10 rather than
    ''' 9. Row 28 is bold only in columns 1, 3 and 5, while row 35 uses four columns. The report
    ''' type is the plural "Report-Limestones".
    ''' </summary>
    Private Sub LimestoneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem31.Click 'Limestone
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1174lime.wrr", Delimiter1, Skip1, Filter1)
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Limestones"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(10, 1).FontBold = True
        Gr.Cell(28, 1).FontBold = True
        Gr.Cell(28, 3).FontBold = True
        Gr.Cell(28, 5).FontBold = True
        Gr.Cell(35, 1).FontBold = True
        Gr.Cell(35, 3).FontBold = True
        Gr.Cell(35, 5).FontBold = True
        Gr.Cell(35, 7).FontBold = True
        ' 41 rows is the smallest template size here, still six rows past the row-35 headings.
        Gr.Rows = 41
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Layout-only counterpart of the limestone loader, with the same uneven heading set on rows
    ''' 10, 28 and 35.
    ''' </summary>
    Private Sub FormatLimestoneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem32.Click 'change layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Limestones"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(10, 1).FontBold = True
        Gr.Cell(28, 1).FontBold = True
        Gr.Cell(28, 3).FontBold = True
        Gr.Cell(28, 5).FontBold = True
        Gr.Cell(35, 1).FontBold = True
        Gr.Cell(35, 3).FontBold = True
        Gr.Cell(35, 5).FontBold = True
        Gr.Cell(35, 7).FontBold = True
    End Sub

    ''' <summary>
    ''' The ore template adds a fifth heading cell at column 9 on row 34, so that row is bolded in
    ''' columns 1, 3, 5, 7 and 9.
    ''' </summary>
    Private Sub OreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem34.Click 'Ore
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(AppPath + "\templates\1176ore.wrr", Delimiter1, Skip1, Filter1)
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Ore"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(34, 1).FontBold = True
        Gr.Cell(34, 3).FontBold = True
        Gr.Cell(34, 5).FontBold = True
        Gr.Cell(34, 7).FontBold = True
        Gr.Cell(34, 9).FontBold = True
        Gr.Rows = 44
        Gr.Cols = 101
    End Sub

    ''' <summary>
    ''' Layout-only counterpart of the ore loader, including the extra column-9 heading.
    ''' </summary>
    Private Sub FormatOreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem35.Click 'change layout
        If Main Is Nothing Then Exit Sub
        Dim Gr As Grid = ActiveMdiChild.ActiveControl
        If Gr Is Nothing Then Exit Sub
        FState(Val(ActiveMdiChild.Tag)).GraphType = "Report-Ore"
        ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
        Gr.DefaultFont = New Font("Arial", 8, FontStyle.Regular) 'change formatting
        Gr.Cell(1, 1).FontBold = True  'set title to bold
        Gr.Cell(2, 1).FontBold = True
        Gr.Cell(2, 3).FontBold = True
        Gr.Cell(2, 5).FontBold = True
        Gr.Cell(2, 9).FontBold = True
        Gr.Cell(4, 1).FontBold = True
        Gr.Cell(4, 3).FontBold = True
        Gr.Cell(4, 5).FontBold = True
        Gr.Cell(9, 1).FontBold = True
        Gr.Cell(34, 1).FontBold = True
        Gr.Cell(34, 3).FontBold = True
        Gr.Cell(34, 5).FontBold = True
        Gr.Cell(34, 7).FontBold = True
        Gr.Cell(34, 9).FontBold = True
    End Sub

    Private Sub ScaleAndDatumToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub DefineColumnsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefineColumnsToolStripMenuItem.Click
        ' Show opens the helper form modelessly, so the main window stays usable while it is open.
        ' The handlers below that call Show on other forms behave the same way.
        DefCols.Show()
    End Sub

    Private Sub FormatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatToolStripMenuItem.Click
        Format1.Show()
    End Sub

    Private Sub StatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatisticsToolStripMenuItem.Click
        Stats1.Show()
    End Sub

    Private Sub ColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColorsToolStripMenuItem.Click
    End Sub

    Private Sub ColorsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ColorsToolStripMenuItem1.Click
        Colors1.Show()
    End Sub

    ''' <summary>
    ''' Runs the grid read and text placement with only AutoColor set, so that single pass assigns
    ''' colours and not symbols.
    ''' </summary>
    Private Sub AssignColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssignColorsToolStripMenuItem.Click
        AutoColor = True
        AutoSymbol = False
        ReadGrid()
        PlaceText()
        ' Both flags are cleared afterwards, so any later ReadGrid or PlaceText call sees them
        ' off. This also overrides whatever the AutoSymbols menu toggle had set.
        AutoColor = False
        AutoSymbol = False
    End Sub

    Private Sub SymbolsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SymbolsToolStripMenuItem1.Click
        Symbols2.Show()
    End Sub

    ''' <summary>
    ''' Same sequence as colour assignment, but with only AutoSymbol set during the pass.
    ''' </summary>
    Private Sub AssignSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssignSymbolsToolStripMenuItem.Click
        AutoColor = False
        AutoSymbol = True
        ReadGrid()
        PlaceText()
        AutoColor = False
        AutoSymbol = False
    End Sub


    ''' <summary>
    ''' Flips the menu check and AutoSymbol together. Both branches set AutoColor to True, so the
    ''' toggle only decides whether symbols are assigned as well as colours. The Assign handlers
    ''' reset both flags to False afterwards, even if this item stays checked.
    ''' </summary>
    Private Sub AutoSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoSymbolsToolStripMenuItem.Click
        If AutoSymbolsToolStripMenuItem.Checked = True Then
            AutoSymbolsToolStripMenuItem.Checked = False
            AutoSymbol = False
            AutoColor = True
        Else
            AutoSymbolsToolStripMenuItem.Checked = True
            AutoSymbol = True
            AutoColor = True
        End If
    End Sub

    Private Sub ImportTextFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuImport.Click
        Import1.Show()
    End Sub
    ''' <summary>
    ''' Reads the grid, converts coordinates with ConvertXYZ, then writes the converted text back.
    ''' The order matters because each step works on what the previous one produced.
    ''' </summary>
    Private Sub SubmitToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' The wait cursor holds for the length of the three synchronous calls and is put back once
        ' they return.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ReadGrid()
        ConvertXYZ()
        PlaceConvertText()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then resets drawing, layout, font, file-list and colour-table globals
    ''' to fixed defaults.
    ''' </summary>
    Private Sub RestoreAllSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreAllSettingsToolStripMenuItem.Click
        Const Title = "Restore Settings?"
        Dim Response As DialogResult, Msg As String
        Msg = "Restore Settings"
        ' With OKCancel buttons, closing the box also returns Cancel, so only OK goes on to the
        ' reset.
        Response = MessageBox.Show(Msg, Title, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Response = DialogResult.Cancel Then Exit Sub
        ' Border and symbol sizes go back to 1 and 12, and symbols are drawn solid.
        BordSize1 = 1.0
        SymbSize1 = 12.0
        SymbolSolid = True
        ' Two column layouts are reset. DepthCol to TextCol use columns 1 to 4, and SampleCol to
        ' DataCol use columns 1 to 12; Data is column 7, as the drillhole headings put it.
        DepthCol = 1
        PatternCol = 2
        Color2Col = 3
        TextCol = 4
        SampleCol = 1
        NameCol = 2
        SymbolCol = 3
        ColorCol = 4
        XCol = 5
        YCol = 6
        ZCol = 8
        TopCol = 7
        BottCol = 8
        LengthCol = 9
        DatumCol = 10
        BearCol = 11 'bc
        InclCol = 12 'ic
        DataCol = 7 'dc
        LineWidth1 = 1.0
        ' The fill hatch and line dash use the System.Drawing.Drawing2D enumerations, reset to
        ' horizontal hatch and solid line.
        FillPat1 = Drawing2D.HatchStyle.Horizontal
        LineStyle1 = Drawing2D.DashStyle.Solid
        GlobStrikeSize = 30
        ' The three axis titles are indexed 0 to 2 for X, Y and Z.
        AxesTitle(0) = "X"
        AxesTitle(1) = "Y"
        AxesTitle(2) = "Z"
        Prec1 = 3
        MRight = False
        DTables = -1
        ' QBColor(0) is black in the classic 16-colour palette, used here for the default, font,
        ' axis and title colours.
        DefaultColor = QBColor(0)
        FontColor1 = QBColor(0)
        View = False
        Fieldlines1 = -1
        NamedFile = False
        NewFile = False
        NoLabels = True
        Tickmarks1 = True
        DisplayLabels1 = True
        GraphSize1 = "Medium"
        ' Axis labels, axis titles, graph titles and spreadsheet text each keep their own font
        ' name, size, bold, italic and colour globals. Each group is reset separately.
        AxesFont1 = "Microsoft Sans Serif"
        AxesFontSize1 = 6
        AxesFontBold1 = False
        AxesFontItalic1 = False
        AxesFontColor1 = QBColor(0)
        AxesTFontColor1 = QBColor(0)
        AxesTFont1 = "Arial"
        AxesTFontSize1 = 10
        AxesTFontBold1 = True
        AxesTFontItalic1 = False
        TitleFont1 = "Arial"
        TitleFontSize1 = 8
        TitleFontBold1 = True
        TitleFontItalic1 = False
        TitleColor1 = QBColor(0)
        SpreadFont1 = "Arial"
        SpreadFontSize = 6.0
        SpreadFontBold = True
        SpreadFontItalic = False
        ' Clears the four recent-file names.
        Filen(1) = "" : Filen(2) = "" : Filen(3) = "" : Filen(4) = ""

        ' The four recent-file menu items take the cleared names and are left visible.
        Me.ToolStripMenuItem7.Text = Filen(1)
        Me.ToolStripMenuItem7.Visible = True
        Me.ToolStripMenuItem8.Text = Filen(2)
        Me.ToolStripMenuItem8.Visible = True
        Me.ToolStripMenuItem9.Text = Filen(3)
        Me.ToolStripMenuItem9.Visible = True
        Me.ToolStripMenuItem10.Text = Filen(4)
        Me.ToolStripMenuItem10.Visible = True
        ' ColSet1 entries 1 to 14 are set out of index order, and entry 0 is not touched here. The
        ' literal values use the same packed integer form that RGB returns, with red in the low
        ' byte. For example, RGB(0, 0, 128) for entry 8 gives 128 shifted into the blue byte.
        ColSet1(1) = 0  'black
        ColSet1(8) = RGB(0, 0, 128)
        ColSet1(3) = 16711680   'blue
        ColSet1(6) = 16777088   'cyan
        ColSet1(5) = 8421376    'green
        ColSet1(2) = 4227072    'aqua
        ColSet1(4) = 8388736    'pink
        ColSet1(9) = 65535   'yellow
        ColSet1(10) = 12632256 'grey
        ColSet1(11) = 16711935 'fuscia
        ColSet1(12) = 65280     'lime
        ColSet1(13) = 128       'maroon
        ColSet1(14) = RGB(128, 128, 128)
        ColSet1(7) = 4227200
    End Sub
    ''' <summary>
    ''' Opens the picture form and loads the first grain-size diagram from the diagrams folder under
    ''' AppPath. Grainsize1 is set before the form is shown.
    ''' </summary>
    Private Sub GrainSizeMetamorphicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrainSizeIgneousAndMetamorphicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Grainsize1.jpg"
        ' Backslashes are swapped for the platform's directory separator before loading. New
        ' Bitmap throws if the file is missing or is not a readable image.
        Dim tempBitmap As Bitmap = New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ' The previous image is disposed before it is replaced, which releases its GDI handle and
        ' the lock a file-loaded Bitmap holds on its file. The null-conditional call skips this
        ' when no image is loaded yet.
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = tempBitmap
        ' AutoSize makes the PictureBox take the image's own pixel size rather than scaling it.
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Same steps as the previous handler, loading the second grain-size diagram.
    ''' </summary>
    Private Sub GrainSizeSedimentaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrainSizeSedimentaryToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Grainsize2.jpg"
        Dim tempBitmap As Bitmap = New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = tempBitmap
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    ''' <summary>
    ''' Same load, dispose and auto-size steps, for the roundness diagram.
    ''' </summary>
    Private Sub RoundnessSphericityTexturalMaturityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RoundnessToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Roundness.jpg"
        Dim tempBitmap As Bitmap = New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = tempBitmap
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    ''' <summary>
    ''' Same steps, for the volume diagram.
    ''' </summary>
    Private Sub VolumeFractionTextureSummaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VolumeToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Volume.jpg"
        Dim tempBitmap As Bitmap = New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = tempBitmap
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    ''' <summary>
    ''' Same steps, for the birefringence diagram. All five diagram handlers share the Grainsize1
    ''' flag and the single ShowPicture1 form, so each new diagram replaces the one shown.
    ''' </summary>
    Private Sub BirefringenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BirefringenceToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Birefringence.jpg"
        Dim tempBitmap As Bitmap = New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = tempBitmap
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

End Class

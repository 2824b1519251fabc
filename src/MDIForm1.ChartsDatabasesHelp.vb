' Handles the main window's menu and toolbar commands for charts, saving, print preview, help,
' databases, licensing and the example files. The chart entries load a JPEG from the diagrams
' folder under AppPath into the shared ShowPicture1 viewer, disposing the image it showed before;
' the log-pattern entry draws its picture in memory instead. The save commands reduce the active
' window to a file name and a 1-based filter index in Filename1 and Filter1, then call SaveAs1;
' the example entries set the column globals plus Filename1, Filter1, Delimiter1 and Skip1 before
' calling Open1. Help, web and database entries hand a path to the shell, and on failure an On
' Error handler resets the cursor and, for databases, opens dbases. The heading commands rewrite
' row 1 of the active grid and its FState GraphType, which print preview later reads to choose a
' page setup.
Option Explicit On
Imports FlexCell
Imports System.Drawing.Printing
Imports System
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.IO

Imports LogicNP.CryptoLicensing

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the periodic table in ShowPicture1; the other chart entries below repeat these same
    ''' steps with a different file.
    ''' </summary>
    Private Sub PeriodicTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeriodicTableToolStripMenuItem.Click
        ' Grainsize1 is set before the viewer is shown, so the viewer already sees the new value
        ' when it opens.
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\PeriodicTable.jpg"
        ' The path is written with backslashes and then switched to the platform separator; on
        ' Windows the Replace changes nothing.
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ' The new Bitmap is built before the old image is disposed, so if the file cannot be
        ' loaded the constructor raises while the previous image is still displayed. Disposing
        ' releases the old bitmap's memory and GDI handle instead of leaving it to the garbage
        ' collector.
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ' AutoSize makes the PictureBox take the bitmap's own pixel size, so a large chart is
        ' shown at full size rather than stretched or clipped to the box.
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Rock colour chart, loaded the same way as the periodic table.
    ''' </summary>
    Private Sub RockColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RockColorToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Colorchart.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Geological age symbols chart, loaded the same way.
    ''' </summary>
    Private Sub AgeSymbolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgeSymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Geoage.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' First map symbol sheet, loaded the same way.
    ''' </summary>
    Private Sub MapSymbols1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapSymbols1ToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Mapsymbols1.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Second map symbol sheet, loaded the same way.
    ''' </summary>
    Private Sub MapSymbols2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapSymbols2ToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Mapsymbols2.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Paleontology map symbols, loaded the same way.
    ''' </summary>
    Private Sub PaleontologyMapSymbolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaleontologyMapSymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Paleosymbols.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Sedimentary symbols, loaded the same way.
    ''' </summary>
    Private Sub SedimentarySymbolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SedimentarySymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Sedsymbol.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' The four time-scale entries load Timescale1 to Timescale4, in order Cenozoic, Mesozoic,
    ''' Paleozoic and Precambrian.
    ''' </summary>
    Private Sub CenozoicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Timescale1.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Second time-scale sheet (Mesozoic).
    ''' </summary>
    Private Sub MesozoicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MesozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Timescale2.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Third time-scale sheet (Paleozoic).
    ''' </summary>
    Private Sub PaleozoicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaleozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Timescale3.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Fourth time-scale sheet (Precambrian).
    ''' </summary>
    Private Sub PrecambrianToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecambrianToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Timescale4.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' From here the rock-type charts do not set SizeMode, so the PictureBox keeps whatever mode
    ''' was last set on it.
    ''' </summary>
    Private Sub ConglomeratesToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConglomeratesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Conglomerates.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Dynamometamorphic rock chart; it does not set SizeMode either.
    ''' </summary>
    Private Sub DynamometamorphicToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DynamometamorphicToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Dyno.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Lamprophyre chart; it does not set SizeMode.
    ''' </summary>
    Private Sub LamprophyresToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LamprophyresToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Lamprophyres.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Limestone chart; it does not set SizeMode.
    ''' </summary>
    Private Sub LimestonesToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimestonesToolStripMenuItem3.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Limestones.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Meteorite chart; it does not set SizeMode.
    ''' </summary>
    Private Sub MeteoritesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeteoritesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Meteorites.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Mudstone chart; it does not set SizeMode.
    ''' </summary>
    Private Sub MudstonesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MudstonesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Mudstones.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Phosphorite chart; it does not set SizeMode.
    ''' </summary>
    Private Sub PhosphoritesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhosphoritesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Phosphorites.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Pyroclastic chart; it loads Pyro2.jpg and does not set SizeMode.
    ''' </summary>
    Private Sub PyroclasticsToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PyroclasticsToolStripMenuItem2.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Pyro2.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Subdivisions chart; it does not set SizeMode.
    ''' </summary>
    Private Sub SubdivisionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubdivisionsToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Subdivisions.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' Volcaniclastic chart; it does not set SizeMode.
    ''' </summary>
    Private Sub VolcaniclasticsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcaniclasticsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Volcaniclastics.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
    End Sub
    ''' <summary>
    ''' The element list is loaded like the other charts but leaves Grainsize1 as it was.
    ''' </summary>
    Private Sub ListOfElementsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        ShowPicture1.Show()
        GraphicsFile1 = AppPath & "\diagrams\Elements.jpg"
        Dim bmp2 As New Bitmap(GraphicsFile1.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub LogPatternsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        ' The log plot fills an interval with the hatch style of its Pattern column: pattern n is
        ' HatchStyle n - 1, n = 1 to 53 (Section1 GetFillPattern). The table draws each of them.
        Dim bmp2 As New Bitmap(8 * 80, 7 * 70)
        ' The bitmap is 640 by 490 pixels, a grid of 8 columns by 7 rows, or 56 cells of 80 by 70
        ' pixels, enough for the 53 patterns. The last cell used, n = 53, has its swatch at x =
        ' 330, y = 442 and its bottom edge at 482, inside the height of 490.
        Dim g As Graphics = Graphics.FromImage(bmp2)
        g.Clear(System.Drawing.Color.White)
        For n As Integer = 1 To 53
            ' Column = (n - 1) Mod 8 and row = (n - 1) \ 8. For example, n = 10 gives column 1 and
            ' row 1, so x = 90 and y = 92, with the label drawn at y - 18 = 74 above a 60 by 40
            ' swatch.
            Dim x As Integer = ((n - 1) Mod 8) * 80 + 10
            Dim y As Integer = ((n - 1) \ 8) * 70 + 22
            g.DrawString(n, Me.Font, Brushes.Black, x, y - 18)
            ' HatchStyle values run from 0 to 52, so n - 1 over 1 to 53 covers every hatch style
            ' once, drawn black on white.
            g.FillRectangle(New HatchBrush(CType(n - 1, HatchStyle), System.Drawing.Color.Black, System.Drawing.Color.White), x, y, 60, 40)
            g.DrawRectangle(Pens.Black, x, y, 60, 40)
        Next
        ' The Graphics object is released before the bitmap is handed to the viewer; the viewer
        ' then owns the bitmap and disposes it the next time an image replaces it.
        g.Dispose()
        ShowPicture1.Show()
        ShowPicture1.PictureBox1.Image?.Dispose()
        ShowPicture1.PictureBox1.Image = bmp2
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub ContourAreaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Logplotopt.Show()
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Logplotopt.Show()
    End Sub
    ''' <summary>
    ''' Saves the active child window. A LogplotMS (.plt) file is written straight back to the name
    ''' found in the window title; any other file goes through a Save dialog first.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Dim retval As Short
        Dim pathlength As Short
        Dim z As Short
        ' With no child window open there is nothing to save, and the handler returns before
        ' touching Filename1.
        If ActiveMDIChild Is Nothing Then Exit Sub
        ' The window title is taken as holding the file name after the first "-" in its first 20
        ' characters; if no dash is found there, the whole title is used.
        Filename1 = ActiveMDIChild.Text
        For z = 1 To 20
            If Mid(Filename1, z, 1) = "-" Then
                pathlength = Len(Filename1)
                ' Keeps everything after the dash. For example, "Log1-C:\d\a.plt" has 15
                ' characters and its dash at z = 5, so the rightmost 15 - 5 = 10 characters,
                ' "C:\d\a.plt", are kept.
                retval = pathlength - z
                Filename1 = Strings.Right(Filename1, retval)
                Exit For
            End If
        Next z
        Dim qw As String
        ' The test uses only the last three characters, uppercased, so ".plt" and ".PLT" both
        ' match.
        qw = Strings.Right(Filename1, 3)
        qw = UCase(qw)
        If qw = "PLT" Then
            ' Filter index 2 is the LogplotMS entry in the filter lists below, so this branch
            ' saves exactly as if that entry had been chosen in the dialog.
            Filter1 = 2
            Call SaveAs1(Filename1, Filter1)
        Else
            Dim SF1 As New SaveFileDialog
            ' FilterIndex is 1-based in this list's order: 1 flx, 2 plt, 3 txt/dat, 4 csv, 5 xls,
            ' 6 xml, 7 pdf, 8 html, 9 all files. SaveAs1 receives that number, so the order has to
            ' stay in step with butSave's list.
            SF1.Filter = "Flexcell Files (*.flx)|*.flx|LogplotMS File (*.plt)|*.plt|Tab Delimited File  (*.txt,*.dat)|*.txt;*.dat|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"
            If (SF1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
                Filename1 = SF1.FileName
                ' Filter1 follows the type chosen in the dialog, not the extension typed in the
                ' file name.
                Filter1 = SF1.FilterIndex
                Call SaveAs1(Filename1, Filter1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike mnuSave, the toolbar button always asks for a name and a type, even for a file that
    ''' already has one.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        ' Any error in the dialog or in SaveAs1 jumps to the handler, which shows it.
        On Error GoTo ErrorHandler
        Dim SF As New SaveFileDialog
        ' Same order as the mnuSave list, so each index means the same format in both paths; only
        ' entry 3 differs, listing *.txt alone.
        SF.Filter = "Flexcell Files (*.flx)|*.flx|LogplotMS File (*.plt)|*.plt|Tab Delimited File (*.txt)|*.txt|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"
        If (SF.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Filename1 = SF.FileName
            Filter1 = SF.FilterIndex
            Call SaveAs1(Filename1, Filter1)
        End If
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' Opens FlexCell's print preview for the grid that has focus in the active child window. The
    ''' six report types get a fixed landscape layout first; any other type keeps the page setup the
    ''' grid already has.
    ''' </summary>
    Private Sub PrintingPreview1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrintPreview.Click
        Try
            If Not Main Is Nothing Then
                ' With Option Strict off this assignment casts at run time, so a focused control
                ' that is not a FlexCell grid, or no active child at all, raises an exception that
                ' the Catch shows.
                Dim g1 As FlexCell.Grid = ActiveMDIChild.ActiveControl
                If Not g1 Is Nothing Then
                    Dim Gtypex As String
                    ' The child's Tag holds its index into FState as text; Val turns it into a
                    ' number, and text that does not start with a number gives 0.
                    Gtypex = FState(Val(ActiveMDIChild.Tag)).GraphType
                    Select Case Gtypex
                        Case "Report-Igneous"
                            ' Each report case applies the same settings: half-unit margins on all
                            ' sides, grid lines printed, the page centred both ways, landscape,
                            ' and zoom at 100.
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                        Case "Report-Pyro/Epi"
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                        Case "Report-Metamorphic"
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                        Case "Report-Sedimentary"
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                        Case "Report-Limestones"
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                        Case "Report-Ore"
                            g1.PageSetup.BottomMargin = 0.5
                            g1.PageSetup.TopMargin = 0.5
                            g1.PageSetup.LeftMargin = 0.5
                            g1.PageSetup.RightMargin = 0.5
                            g1.PageSetup.PrintGridLines = True
                            g1.PageSetup.CenterHorizontally = True
                            g1.PageSetup.CenterVertically = True
                            g1.PageSetup.Landscape = True
                            g1.PageSetup.Zoom = 100
                    End Select
                    ' The preview is shown even when no case matched, using the grid's existing
                    ' page setup.
                    g1.PrintPreview()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub HorRow1_HideClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Opens the PDF manual in AppPath through the shell's default handler for .pdf files.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        On Error GoTo errhand
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = AppPath & "\LogplotMSManual.pdf"
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
' If the shell cannot open the file, the only action is a cursor reset; the user gets no message.
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
    End Sub
    Private Sub RockClassificationWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        On Error GoTo errhand
        Dim c As Integer
        ' Shell starts the wizard as a separate process with its window focused and returns its
        ' process ID, which is kept in c and not used after. The path here is joined with a
        ' forward slash.
        c = Shell(AppPath & "/windows/wrwizard.exe", AppWinStyle.NormalFocus)
        Exit Sub

errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
    End Sub
    ''' <summary>
    ''' Opens a web page in the default browser through shell execution; failures are handled by the
    ''' same silent cursor reset.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        On Error GoTo errhand
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = "https://www.vendor-site.example"
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
    End Sub
    ''' <summary>
    ''' The letters choice and the numbers choice below keep ColHead1 and the two check marks
    ''' mutually exclusive.
    ''' </summary>
    Private Sub LettersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LettersToolStripMenuItem.Click
        ColHead1 = "Letters"
        LettersToolStripMenuItem.Checked = True
        NumbersToolStripMenuItem.Checked = False
        ' Only an active child of type Main1 is relabelled at once; SetColHeads(True) gives letter
        ' headings and False gives number headings.
        If TypeOf ActiveMdiChild Is Main1 Then CType(ActiveMdiChild, Main1).SetColHeads(True)
    End Sub
    Private Sub NumbersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumbersToolStripMenuItem.Click
        ColHead1 = "Numbers"
        LettersToolStripMenuItem.Checked = False
        NumbersToolStripMenuItem.Checked = True
        If TypeOf ActiveMdiChild Is Main1 Then CType(ActiveMdiChild, Main1).SetColHeads(False)
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub
    Private Sub SortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Sort1.Show()
    End Sub
    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        SearchFor.Show()
    End Sub
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Webconn.Show()
    End Sub
    ''' <summary>
    ''' The dbases form is the one the database entries below fall back to when their stored path
    ''' cannot be opened.
    ''' </summary>
    Private Sub DatabaseOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseOptionsToolStripMenuItem.Click
        dbases.Show()
    End Sub
    Private Sub EconomicMinerasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EconomicMinerasToolStripMenuItem.Click
        On Error GoTo errhand
        ' The stored path is opened through the shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' dbasePathemin is read when the click happens, so a path changed in dbases takes effect
        ' on the next click.
        Soffice = dbasePathemin
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
' An unset path or a file the shell cannot open lands here; the cursor is reset and dbases is
' opened so the path can be corrected.
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()
    End Sub
    Private Sub GeochemicalDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeochemicalDatabaseToolStripMenuItem.Click
        On Error GoTo errhand
        ' Same pattern as the economic minerals database: the stored path is opened through
        ' the shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' The path comes from dbasePathgchem.
        Soffice = dbasePathgchem
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()
    End Sub
    Private Sub MineralsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MineralsAllToolStripMenuItem.Click
        On Error GoTo errhand
        ' Same pattern as the other database entries: the stored path is opened through the
        ' shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' The path comes from dbasePathmin.
        Soffice = dbasePathmin
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()
    End Sub
    Private Sub MineralsRockFormingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MineralsRockFormingToolStripMenuItem.Click
        On Error GoTo errhand
        ' Same pattern as the other database entries: the stored path is opened through the
        ' shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' The path comes from dbasePathrfmin.
        Soffice = dbasePathrfmin
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()

    End Sub
    Private Sub RocksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RocksToolStripMenuItem.Click
        On Error GoTo errhand
        ' Same pattern as the other database entries: the stored path is opened through the
        ' shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' The path comes from dbasePathpet.
        Soffice = dbasePathpet
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()
    End Sub
    Private Sub XRDMineralsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XRDMineralsToolStripMenuItem.Click
        On Error GoTo errhand
        ' Same pattern as the other database entries: the stored path is opened through the
        ' shell.
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        ' The path comes from dbasePathxrd.
        Soffice = dbasePathxrd
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor
        dbases.Show()
    End Sub
    ''' <summary>
    ''' Unlike the Contents entry, the manual's name has no AppPath prefix, so the shell resolves it
    ''' against the process's current directory.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        On Error GoTo errhand
        Dim Soffice As String
        Dim PDFfileinfo1 As ProcessStartInfo
        Dim PDFfileproc1 As Process
        Soffice = "LogplotMSManual.pdf"
        PDFfileinfo1 = New ProcessStartInfo
        PDFfileproc1 = New Process
        PDFfileinfo1.UseShellExecute = True
        PDFfileinfo1.FileName = Soffice
        PDFfileproc1.StartInfo = PDFfileinfo1
        PDFfileproc1.Start()
        Exit Sub
errhand:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default       'Normal Cursor


    End Sub

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click

    End Sub

    Private Sub ToolStripMenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem27.Click

    End Sub

    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem30.Click

    End Sub

    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem33.Click

    End Sub

    Private Sub AutoColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoColorsToolStripMenuItem.Click
        Dim bret1 As Boolean
        bret1 = True
        ' The check mark and the global AutoColor flag are flipped together, so the flag always
        ' matches what the menu shows.
        Select Case AutoColorsToolStripMenuItem.Checked
            Case True
                AutoColorsToolStripMenuItem.Checked = False
                AutoColor = False
            Case False
                'turn on for selected holes 
                AutoColorsToolStripMenuItem.Checked = True
                AutoColor = True
        End Select
    End Sub
    Private Sub GeologicalTimeScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuCore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCore.Click

    End Sub


    Private Sub ClassificationPlotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassificationPlotToolStripMenuItem.Click
        XYOpt.Show()
    End Sub
    ''' <summary>
    ''' Rewrites the header row of the active grid for drill hole data and marks the child window as
    ''' an XY Plot.
    ''' </summary>
    Private Sub InsertDiamindHeadingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertDiamindHeadingsToolStripMenuItem.Click
        Dim newx As Short

        If Not Main Is Nothing Then
            ' TryCast with ?. turns a missing child or a focused control that is not a FlexCell
            ' grid into Nothing, so the command then does nothing.
            Dim g2 As FlexCell.Grid = TryCast(ActiveMDIChild?.ActiveControl, FlexCell.Grid)
            If Not g2 Is Nothing Then
                ' Columns 1 to 100 of row 1 are cleared first so no heading from an earlier layout
                ' is left beyond column 7.
                For newx = 1 To 100
                    g2.Cell(1, newx).Text = ""
                Next newx
                'change heading
                FState(Val(ActiveMDIChild.Tag)).GraphType = "XY Plot"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMDIChild.Tag)).GraphType

                ' These seven headings match the column numbers OpenDrillholeExample assigns, from
                ' SampleCol = 1 to DataCol = 7.
                g2.Cell(1, 1).Text = "ID #"
                g2.Cell(1, 2).Text = "Name"
                g2.Cell(1, 3).Text = "Symbol"
                g2.Cell(1, 4).Text = "Color"
                g2.Cell(1, 5).Text = "Easting"
                g2.Cell(1, 6).Text = "Northing"
                g2.Cell(1, 7).Text = "Data"
            End If
        End If

    End Sub
    Private Sub PlotLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogplotmsToolStripMenuItem.Click
        ' This entry only sets PlotFile1 to True.
        PlotFile1 = True
    End Sub

    Private Sub AppDipsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        AppDipCalc1.Show()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TrueDepth1.Show()
    End Sub

    Private Sub MDIForm1_MenuStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MenuStart

    End Sub

    Private Sub MenuProductKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        GetLIcenseInfo()
    End Sub
    Private Sub DeactivateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        ' Removes the licence stored on this machine (storage mode 2, as GetLIcenseInfo keeps it),
        ' so that its key can be registered on another machine.
        Dim myLicense As New CryptoLicense
        myLicense.StorageMode = CType(2, LicenseStorageMode)
        ' Load returns False when no licence is stored in this storage mode; only then is the user
        ' told that there is nothing to remove.
        If myLicense.Load = False Then
            MsgBox("No licence is registered on this machine.", MsgBoxStyle.Information, "Deactivate")
        ElseIf MsgBox("Deactivate the licence on this machine?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Deactivate") = MsgBoxResult.Yes Then
            myLicense.Remove()
        End If
        ' The licence object is disposed on every path, whether a licence was found, removed or
        ' kept.
        myLicense.Dispose()
    End Sub
    Private Sub GraphicsOptions1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogPlotToolStripMenuItem.Click
        Logplotopt.Show()
    End Sub
    ''' <summary>
    ''' The log plot counterpart of the drill hole headings: it clears row 1 and writes the four log
    ''' columns.
    ''' </summary>
    Private Sub InsertLogplotHeadings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim newx As Short

        If Not Main Is Nothing Then
            Dim g1 As FlexCell.Grid = TryCast(ActiveMDIChild?.ActiveControl, FlexCell.Grid)
            If Not g1 Is Nothing Then
                For newx = 1 To 100
                    g1.Cell(1, newx).Text = ""
                Next newx
                'change heading

                FState(Val(ActiveMDIChild.Tag)).GraphType = "Log Plot"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMDIChild.Tag)).GraphType
                ' The headings follow the column numbers OpenLogplotExample assigns: Depth 1,
                ' Pattern 2, Color 3, Text 4.
                g1.Cell(1, 1).Text = "Depth"
                g1.Cell(1, 2).Text = "Pattern"
                g1.Cell(1, 3).Text = "Color"
                g1.Cell(1, 4).Text = "Text"
            End If
        End If
    End Sub
    Private Sub PatternOptions1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        patboxoptions2.Show()
    End Sub
    Private Sub PredefinedColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        DefColsLog.Show()
    End Sub
    Private Sub OpenLogplotExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        ' Any failure while opening the example ends the handler with its message.
        On Error GoTo errhand
        'load column definitions
        DepthCol = 1
        ' These column globals have to be set before Open1 runs, because they tell the loaded file
        ' which columns hold the pattern, the colour and the text.
        PatternCol = 2
        Color2Col = 3
        TextCol = 4
        ' The example path comes from the application directory through My.Application, not from
        ' AppPath.
        Filename1 = My.Application.Info.DirectoryPath + "\data\logplot1.plt"
        ' Filter 2 is the LogplotMS .plt format, matching the save filter lists. The file is read
        ' tab-delimited with no rows skipped.
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call Open1(Filename1, Delimiter1, Skip1, Filter1)
        Exit Sub
errhand:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    Private Sub OpenDrillholeExample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        ' The twin of the log plot example: the drill hole columns as Insert Drillhole Headings
        ' writes them (ID #, Name, Symbol, Color, Easting, Northing, Data).
        On Error GoTo errhand
        SampleCol = 1
        NameCol = 2
        SymbolCol = 3
        ColorCol = 4
        XCol = 5
        YCol = 6
        DataCol = 7
        ' As with the log plot example, the columns are set first and then the bundled .plt file
        ' is opened tab-delimited with no rows skipped.
        Filename1 = My.Application.Info.DirectoryPath + "\data\drillhole1.plt"
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call Open1(Filename1, Delimiter1, Skip1, Filter1)
        Exit Sub
errhand:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub


End Class

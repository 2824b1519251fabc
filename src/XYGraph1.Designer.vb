Partial Class XYGraph1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents XToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents YToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PointsToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents XToolStripTextBox1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents YToolStripTextBox1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ZToolStripTextBox1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents OpenTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDiagramAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDiagramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoDrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyDiagramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxesFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxesLabelFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DiagramColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetTitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BoxDraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineDrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolPenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BordersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>Builds the view: the menu and the tool bar, the chart with
    ''' Points1 and its tools (Rotate1 is Tools(5)), the scroll bars and the dialogs.</summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New MenuStrip() : Me.ToolStrip1 = New ToolStrip()
        Me.FileToolStripMenuItem = New ToolStripMenuItem("&File") : Me.EditToolStripMenuItem = New ToolStripMenuItem("&Edit")
        Me.ToolStripMenuItem3 = New ToolStripMenuItem("&Draw") : Me.OptionsToolStripMenuItem = New ToolStripMenuItem("&Options")
        Me.HelpToolStripMenuItem = New ToolStripMenuItem("&Help")
        Me.OpenTemplateToolStripMenuItem = New ToolStripMenuItem("Open &Template...")
        Me.ToolStripMenuItem14 = New ToolStripMenuItem("&Open Plan...") : Me.ToolStripMenuItem12 = New ToolStripMenuItem("&Save Plan...")
        Me.SaveDiagramAsToolStripMenuItem = New ToolStripMenuItem("Save Diagram &As...")
        Me.ToolStripMenuItem1 = New ToolStripMenuItem("Page Set&up...") : Me.ToolStripMenuItem2 = New ToolStripMenuItem("Print Pre&view...")
        Me.PrintDiagramToolStripMenuItem = New ToolStripMenuItem("&Print Diagram...") : Me.CloseToolStripMenuItem = New ToolStripMenuItem("&Close")
        Me.ToolStripSeparator7 = New ToolStripSeparator() : Me.ToolStripSeparator8 = New ToolStripSeparator()
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.OpenTemplateToolStripMenuItem, Me.ToolStripMenuItem14, Me.ToolStripMenuItem12, Me.ToolStripSeparator7, Me.SaveDiagramAsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.PrintDiagramToolStripMenuItem, Me.ToolStripSeparator8, Me.CloseToolStripMenuItem})
        Me.UndoDrawToolStripMenuItem = New ToolStripMenuItem("&Undo Draw") : Me.ToolStripMenuItem11 = New ToolStripMenuItem("&Redo")
        Me.DeleteAllToolStripMenuItem = New ToolStripMenuItem("&Delete All") : Me.ToolStripSeparator10 = New ToolStripSeparator()
        Me.CopyDiagramToolStripMenuItem = New ToolStripMenuItem("&Copy Diagram") : Me.ChartEditorToolStripMenuItem = New ToolStripMenuItem("Chart &Editor...")
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.UndoDrawToolStripMenuItem, Me.ToolStripMenuItem11, Me.DeleteAllToolStripMenuItem, Me.ToolStripSeparator10, Me.CopyDiagramToolStripMenuItem, Me.ChartEditorToolStripMenuItem})
        Me.LineDrawToolStripMenuItem = New ToolStripMenuItem("&Line") : Me.BoxDraToolStripMenuItem = New ToolStripMenuItem("&Box")
        Me.ToolStripMenuItem18 = New ToolStripMenuItem("&Filled Box") : Me.ToolStripMenuItem19 = New ToolStripMenuItem("Filled &Ellipse")
        Me.InsertTextToolStripMenuItem = New ToolStripMenuItem("Insert &Text") : Me.SymbolToolStripMenuItem = New ToolStripMenuItem("&Symbol")
        Me.SymbolPenToolStripMenuItem = New ToolStripMenuItem("Symbol P&en") : Me.ToolStripMenuItem20 = New ToolStripMenuItem("St&rike/Dip Symbol")
        Me.ToolStripSeparator19 = New ToolStripSeparator() : Me.PatternsSymbolsToolStripMenuItem = New ToolStripMenuItem("&Patterns/Symbols...")
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New ToolStripItem() {Me.LineDrawToolStripMenuItem, Me.BoxDraToolStripMenuItem, Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.InsertTextToolStripMenuItem, Me.SymbolToolStripMenuItem, Me.SymbolPenToolStripMenuItem, Me.ToolStripMenuItem20, Me.ToolStripSeparator19, Me.PatternsSymbolsToolStripMenuItem})
        Me.AxesFontToolStripMenuItem = New ToolStripMenuItem("Axes &Title Font...") : Me.AxesLabelFontToolStripMenuItem = New ToolStripMenuItem("Axes &Label Font...")
        Me.FontsToolStripMenuItem = New ToolStripMenuItem("&Fonts...") : Me.ToolStripSeparator12 = New ToolStripSeparator()
        Me.DiagramColorToolStripMenuItem = New ToolStripMenuItem("Diagram &Colour...") : Me.DrawColorToolStripMenuItem = New ToolStripMenuItem("D&raw Colour...")
        Me.ToolStripSeparator13 = New ToolStripSeparator() : Me.SetTitleToolStripMenuItem = New ToolStripMenuItem("Set T&itle...")
        Me.SymbolDescriprtionsToolStripMenuItem = New ToolStripMenuItem("Symbol &Descriptions...") : Me.ToolStripSeparator14 = New ToolStripSeparator()
        Me.BorderSizeToolStripMenuItem = New ToolStripMenuItem("&Border Size") : Me.BordersToolStripMenuItem = New ToolStripMenuItem("Bor&ders") With {.Checked = True}
        Me.ToolStripMenuItem5 = New ToolStripMenuItem("1") : Me.ToolStripMenuItem6 = New ToolStripMenuItem("2") : Me.ToolStripMenuItem7 = New ToolStripMenuItem("3")
        Me.ToolStripMenuItem8 = New ToolStripMenuItem("4") : Me.ToolStripMenuItem9 = New ToolStripMenuItem("5")
        Me.BorderSizeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.ShowGridToolStripMenuItem = New ToolStripMenuItem("Show &Grid") : Me.TickMarksToolStripMenuItem = New ToolStripMenuItem("Tic&k Marks")
        Me.ToolStripMenuItem25 = New ToolStripMenuItem("&Set Ticks...")
        Me.ToolStripMenuItem27 = New ToolStripMenuItem("&Minor Ticks") : Me.TrueToolStripMenuItem2 = New ToolStripMenuItem("On") : Me.FalseToolStripMenuItem2 = New ToolStripMenuItem("Off")
        Me.ToolStripMenuItem27.DropDownItems.AddRange(New ToolStripItem() {Me.TrueToolStripMenuItem2, Me.FalseToolStripMenuItem2})
        Me.ToolStripMenuItem16 = New ToolStripMenuItem("Label F&ormat") : Me.ToolStripMenuItem21 = New ToolStripMenuItem("0")
        Me.ToolStripMenuItem22 = New ToolStripMenuItem("0.0") : Me.ToolStripMenuItem23 = New ToolStripMenuItem("#,##0.00") : Me.E0ToolStripMenuItem = New ToolStripMenuItem("#.0E+0")
        Me.ToolStripMenuItem16.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem21, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.E0ToolStripMenuItem})
        Me.ToolStripMenuItem4 = New ToolStripMenuItem("Point L&abels") : Me.SampleToolStripMenuItem = New ToolStripMenuItem("&Sample")
        Me.RocknameToolStripMenuItem = New ToolStripMenuItem("&Rockname") : Me.StandardToolStripMenuItem = New ToolStripMenuItem("S&tandard")
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New ToolStripItem() {Me.SampleToolStripMenuItem, Me.RocknameToolStripMenuItem, Me.StandardToolStripMenuItem})
        Me.ChartLegendToolStripMenuItem = New ToolStripMenuItem("Chart L&egend") : Me.ToolStripMenuItem13 = New ToolStripMenuItem("&Callout")
        Me.DChartToolStripMenuItem = New ToolStripMenuItem("&3D Chart") : Me.ToolStripSeparator16 = New ToolStripSeparator()
        Me.ToolStripMenuItem15 = New ToolStripMenuItem("&Zoom") : Me.TrueToolStripMenuItem = New ToolStripMenuItem("On") : Me.FalseToolStripMenuItem = New ToolStripMenuItem("Off")
        Me.ToolStripMenuItem15.DropDownItems.AddRange(New ToolStripItem() {Me.TrueToolStripMenuItem, Me.FalseToolStripMenuItem})
        Me.ToolStripMenuItem26 = New ToolStripMenuItem("A&xis Scroll") : Me.TrueToolStripMenuItem1 = New ToolStripMenuItem("On") : Me.FalseToolStripMenuItem1 = New ToolStripMenuItem("Off")
        Me.ToolStripMenuItem26.DropDownItems.AddRange(New ToolStripItem() {Me.TrueToolStripMenuItem1, Me.FalseToolStripMenuItem1})
        Me.ToolStripMenuItem24 = New ToolStripMenuItem("&Paper Size...") : Me.ToolStripMenuItem10 = New ToolStripMenuItem("Resi&ze Plot...")
        Me.ToolStripMenuItem17 = New ToolStripMenuItem("Re&plot") : Me.ToolStripSeparator17 = New ToolStripSeparator()
        Me.ToolStripMenuItem28 = New ToolStripMenuItem("Background &Image") : Me.ChangeToolStripMenuItem = New ToolStripMenuItem("&Open...")
        Me.RemoveToolStripMenuItem = New ToolStripMenuItem("&Remove")
        Me.ToolStripMenuItem28.DropDownItems.AddRange(New ToolStripItem() {Me.ChangeToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.AxesFontToolStripMenuItem, Me.AxesLabelFontToolStripMenuItem, Me.FontsToolStripMenuItem, Me.ToolStripSeparator12, Me.DiagramColorToolStripMenuItem, Me.DrawColorToolStripMenuItem, Me.ToolStripSeparator13, Me.SetTitleToolStripMenuItem, Me.SymbolDescriprtionsToolStripMenuItem, Me.ToolStripSeparator14, Me.BordersToolStripMenuItem, Me.BorderSizeToolStripMenuItem, Me.ShowGridToolStripMenuItem, Me.TickMarksToolStripMenuItem, Me.ToolStripMenuItem25, Me.ToolStripMenuItem27, Me.ToolStripMenuItem16, Me.ToolStripMenuItem4, Me.ChartLegendToolStripMenuItem, Me.ToolStripMenuItem13, Me.DChartToolStripMenuItem, Me.ToolStripSeparator16, Me.ToolStripMenuItem15, Me.ToolStripMenuItem26, Me.ToolStripMenuItem24, Me.ToolStripMenuItem10, Me.ToolStripMenuItem17, Me.ToolStripSeparator17, Me.ToolStripMenuItem28})
        Me.ContentsToolStripMenuItem = New ToolStripMenuItem("&Contents") : Me.ToolStripSeparator22 = New ToolStripSeparator()
        Me.RockClassificationWizardToolStripMenuItem = New ToolStripMenuItem("Rock Classification &Wizard") : Me.ToolStripSeparator23 = New ToolStripSeparator()
        Me.AboutContourMSToolStripMenuItem = New ToolStripMenuItem("&About")
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator22, Me.RockClassificationWizardToolStripMenuItem, Me.ToolStripSeparator23, Me.AboutContourMSToolStripMenuItem})
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolStripMenuItem3, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        ' The tool bar: the read-out, the point finder, the zoom percent and the drawing tools.
        Me.ToolStripButton2 = New ToolStripButton("Undo") : Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ToolStripButton3 = New ToolStripButton("Pen") : Me.ToolStripButton4 = New ToolStripButton("Box") : Me.ToolStripButton5 = New ToolStripButton("Line")
        Me.ToolStripButton12 = New ToolStripButton("Filled Box") : Me.ToolStripButton13 = New ToolStripButton("Filled Ellipse")
        Me.ToolStripButton7 = New ToolStripButton("Text") : Me.ToolStripButton6 = New ToolStripButton("Symbol") : Me.ToolStripButton8 = New ToolStripButton("Font")
        Me.ToolStripButton14 = New ToolStripButton("Strike") : Me.ToolStripButton9 = New ToolStripButton("Select") : Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.ToolStripButton1 = New ToolStripButton("Points") : Me.ToolStripLabel3 = New ToolStripLabel("Go to:")
        Me.ToolStripTextBox2 = New ToolStripTextBox() With {.Text = "1", .Width = 40}
        Me.ToolStripLabel2 = New ToolStripLabel("Points:") : Me.PointsToolStripLabel3 = New ToolStripLabel("0") : Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.XToolStripLabel1 = New ToolStripLabel("X:") : Me.XToolStripTextBox1 = New ToolStripLabel("") : Me.YToolStripLabel1 = New ToolStripLabel("Y:")
        Me.YToolStripTextBox1 = New ToolStripLabel("") : Me.ToolStripLabel1 = New ToolStripLabel("Z:") : Me.ZToolStripTextBox1 = New ToolStripLabel("")
        Me.ToolStripSeparator5 = New ToolStripSeparator() : Me.ToolStripLabel4 = New ToolStripLabel("Zoom %:")
        Me.ToolStripTextBox1 = New ToolStripTextBox() With {.Text = "100", .Width = 40}
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.XToolStripLabel1, Me.XToolStripTextBox1, Me.YToolStripLabel1, Me.YToolStripTextBox1, Me.ToolStripLabel1, Me.ZToolStripTextBox1, Me.ToolStripSeparator4, Me.ToolStripLabel2, Me.PointsToolStripLabel3, Me.ToolStripButton1, Me.ToolStripLabel3, Me.ToolStripTextBox2, Me.ToolStripLabel4, Me.ToolStripTextBox1, Me.ToolStripSeparator5, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripButton7, Me.ToolStripButton6, Me.ToolStripButton8, Me.ToolStripButton14, Me.ToolStripButton9})
        Me.HScrollBar1 = New HScrollBar() With {.Visible = False} : Me.VScrollBar1 = New VScrollBar() With {.Visible = False}
        ' The chart: Points1 and the tools, in the order the code indexes them.
        Me.TChart1 = New Steema.TeeChart.TChart()
        Me.Points1 = New Steema.TeeChart.Styles.Points()
        Me.TChart1.Series.Add(Me.Points1)
        Me.DrawLine1 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart) : Me.DrawLine2 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine3 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart) : Me.Annotation1 = New Steema.TeeChart.Tools.Annotation(Me.TChart1.Chart)
        Me.RectangleTool1 = New Steema.TeeChart.Tools.RectangleTool(Me.TChart1.Chart) : Me.Rotate1 = New Steema.TeeChart.Tools.Rotate(Me.TChart1.Chart)
        Me.DrawLine4 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart) : Me.DrawLine5 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine6 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart) : Me.LegendScrollBar1 = New Steema.TeeChart.Tools.LegendScrollBar(Me.TChart1.Chart)
        Me.DrawLine7 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart) : Me.DrawLine8 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.AxisScroll1 = New Steema.TeeChart.Tools.AxisScroll(Me.TChart1.Chart) : Me.ChartImage1 = New Steema.TeeChart.Tools.ChartImage(Me.TChart1.Chart)
        ' A drawing tool draws only once a drawing mode arms it.
        For Each t As Steema.TeeChart.Tools.DrawLine In New Steema.TeeChart.Tools.DrawLine() {DrawLine1, DrawLine2, DrawLine3, DrawLine4, DrawLine5, DrawLine6, DrawLine7, DrawLine8}
            t.EnableDraw = False
        Next
        Me.Rotate1.Active = False : Me.LegendScrollBar1.Active = False
        Me.TChart1.Location = New Point(0, 49) : Me.TChart1.Size = New Size(780, 500)
        Me.FontDialog1 = New FontDialog() : Me.ColorDialog1 = New ColorDialog()
        Me.OpenFileDialog1 = New OpenFileDialog() : Me.SaveFileDialog1 = New SaveFileDialog()
        ' Printing, and the tool bar's Colour and Delete All in its overflow.
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument() : Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.ToolStripButton10 = New ToolStripButton("Colour") With {.Overflow = ToolStripItemOverflow.Always} : Me.ToolStripButton11 = New ToolStripButton("Delete All") With {.Overflow = ToolStripItemOverflow.Always}
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton10, Me.ToolStripButton11})
        Me.ClientSize = New Size(800, 600)
        Me.Controls.Add(Me.HScrollBar1) : Me.Controls.Add(Me.VScrollBar1) : Me.Controls.Add(Me.TChart1)
        Me.Controls.Add(Me.ToolStrip1) : Me.Controls.Add(Me.MenuStrip1)
        ' The map keeps its own menu rather than merging it into the main window's.
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MenuStrip1.AllowMerge = False
        Me.Text = "XYPlot"
    End Sub
End Class

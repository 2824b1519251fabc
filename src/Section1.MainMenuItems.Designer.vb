Partial Class Section1
    Inherits System.Windows.Forms.Form

    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents YToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents XToolStripTextBox1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents YToolStripTextBox1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents OpenTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDiagramAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDiagramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoDrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyDiagramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxesFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxesLabelFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagramColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoxDraToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineDrawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolPenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RockClassificationWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutContourMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

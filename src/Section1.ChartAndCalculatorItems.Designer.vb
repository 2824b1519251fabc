Partial Class Section1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChartEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents DipCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrueVerticalDepthCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

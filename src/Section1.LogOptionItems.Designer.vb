Partial Class Section1
    Inherits System.Windows.Forms.Form

    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlankToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoreLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnvironmentalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Graph1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Graph2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Graph3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Graph4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InchesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MetersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KilometersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportLASToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportTextDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogPatternsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

' Declares menu items and separators for the MDIForm1 form as WithEvents fields, so any Sub in the
' class with a matching Handles clause is bound to that item's events while the field holds an
' instance. Option Explicit On makes every variable in this file need a declaration. Because the
' class is partial, its Inherits Form must agree with any other part that names a base class.
Option Explicit On
Imports System.Data.OleDb

Partial Public Class MDIForm1
    Inherits Form

    ''' <summary>
    ''' Assigning a new item to a WithEvents field detaches the Handles-bound handlers from the old
    ''' item and attaches them to the new one; while a field is Nothing, those handlers receive no
    ''' events.
    ''' </summary>
    Friend WithEvents PaleozoicToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrecambrianToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DatabaseOptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EconomicMinerasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GeochemicalDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MineralsAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MineralsRockFormingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RocksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents XRDMineralsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClassificationPlotToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator draws a divider line between the neighbouring items of its menu rather
    ''' than acting as a command.
    ''' </summary>
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem14 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem17 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As ToolStripSeparator
    Friend WithEvents ColumnHeadersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LettersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NumbersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents AutoColorsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IgneousRocksToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Friend access lets any code in the same assembly, not only this form, read these items or
    ''' replace them, and a replacement takes the Handles bindings with it.
    ''' </summary>
    Friend WithEvents NewToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents FormatToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem29 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As ToolStripMenuItem
    ''' <summary>
    ''' All of these fields start as Nothing, so code that touches an item before it is assigned
    ''' gets a NullReferenceException.
    ''' </summary>
    Friend WithEvents LogplotmsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents LogPlotToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem

End Class

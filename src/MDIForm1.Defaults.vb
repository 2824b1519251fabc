Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports FlexCell
Imports System.Drawing.Drawing2D

Partial Public Class MDIForm1
	Inherits System.Windows.Forms.Form

	Private components As System.ComponentModel.IContainer


#Region " Windows Form Designer generated code "

	Public Sub New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then components.Dispose()
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents HiddenMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region
	
	Dim MySave As Integer = 0
	
	Public Sub Init1()
       
        ' Any runtime error jumps to L0 and leaves silently, so every default after the failing
        ' line stays unset and the cursor is not reset.
        On Error GoTo L0

        SmallFonts = "MS Sans Serif"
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
        ' The top column here refers to the top column of Planmod
        TopCol = 7
        BottCol = 8
        LengthCol = 9
        DatumCol = 10
        BearCol = 11
        InclCol = 12
        DataCol = 7
        AxesTitle(0) = "Easting"
        AxesTitle(1) = "Northing"
        AxesTitle(2) = ""
        Tickmarks1 = True
        Prec1 = 3
        LineWidth1 = 1
		DefaultColor = QBColor(1)
        FontColor1 = QBColor(0)
        FillPat1 = System.Drawing.Drawing2D.HatchStyle.Horizontal
        LineStyle1 = Drawing2D.DashStyle.Solid
        View = False
        NamedFile = False
        NoLabels = True
        MainName = "UNNAMED 1"
        ArrayCount = 0
        ' A single space rather than an empty string gives each recent-file menu item a blank but
        ' present caption, since all four are made visible below.
        Filen(1) = " "
        Filen(2) = " "
        Filen(3) = " "
        Filen(4) = " "
        ' Size of the bordering lines around areas to be hatched.
        BordSize1 = 1
        SymbSize1 = 16
        ' Fill the symbol.
        SymbolSolid = True
		' These replace the Easting and Northing titles set above, so the axes start titled A, B
		' and C.
		AxesTitle(0) = "A"
		AxesTitle(1) = "B"
		AxesTitle(2) = "C"
        ' Don't alter limits by default for Rockworks export.
        MRight = False
        ' Default to display data tables at bottom of hard copies.
        DTables = True
		' This replaces QBColor(1) set above, so the default colour starts as black, QBColor(0).
		DefaultColor = QBColor(0)
        FontColor1 = QBColor(0)
        View = False
        FieldLines1 = True
        NamedFile = False
        NewFile = False
        NoLabels = True
        Tickmarks1 = True
        DisplayLabels1 = True
        GraphSize1 = "Medium"
		AxesFont1 = "Microsoft Sans Serif"
		AxesFontSize1 = 6
        AxesFontBold1 = False
        AxesFontItalic1 = False
        AxesColor1 = QBColor(0)
		AxesTFont1 = "Arial"
        AxesTFontSize1 = 10
		AxesTFontBold1 = True
        AxesTFontItalic1 = False
        AxesTColor1 = QBColor(0)
		TitleFont1 = "Arial"
        TitleFontSize1 = 8
		TitleFontBold1 = True
        TitleFontItalic1 = False
		TitleColor1 = QBColor(0)
        ' Menu entries for most recently used Input Settings Files.
		ToolStripMenuItem7.Text = Filen(1)
		ToolStripMenuItem7.Visible = True
		ToolStripMenuItem8.Text = Filen(2)
		ToolStripMenuItem8.Visible = True
		ToolStripMenuItem9.Text = Filen(3)
		ToolStripMenuItem9.Visible = True
		ToolStripMenuItem10.Text = Filen(4)
        ToolStripMenuItem10.Visible = True

		' Default set of 14 colors for accessing from menu
        ColSet1(1) = 0
        ' Navy
		ColSet1(8) = RGB(0, 0, 128)
        ' Blue (colour values are blue*65536 + green*256 + red)
		ColSet1(3) = &HFF0000
        ' Light cyan
		ColSet1(6) = &HFFFF80
        ' Teal
		ColSet1(5) = &H808000
        ' Green
		ColSet1(2) = &H408000
        ' Purple
		ColSet1(4) = &H800080
        ' Yellow
		ColSet1(9) = &HFFFF
        ' Silver
		ColSet1(10) = &HC0C0C0
        ' Fuchsia
		ColSet1(11) = &HFF00FF
        ' Lime
		ColSet1(12) = &HFF00
        ' Maroon
		ColSet1(13) = &H80
        ' Gray
		ColSet1(14) = RGB(128, 128, 128)
        ' Olive
		ColSet1(7) = &H408080
		BordSize1 = 1
		
		' Reached only when every step above succeeds; the error path skips this reset.
		Cursor.Current = Cursors.Default
        Exit Sub
L0:
    End Sub
End Class

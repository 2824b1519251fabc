Imports System.Windows.Forms
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports FlexCell
Imports Steema.TeeChart
Imports Steema.TeeChart.Export
Imports System.Drawing.Drawing2D

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the current options to the registry in five sections: Files, Options, Paths, Fonts
    ''' and Colors. Each call overwrites every key it names and deletes none, so any key no longer
    ''' written keeps its old value.
    ''' </summary>
    Public Sub SaveSettings1()
        ' Save Settings to registry
        On Error GoTo ErrSettings
        ' SaveSetting stores each value as a string under HKEY_CURRENT_USER\Software\VB and VBA
        ' Program Settings\LogplotMS\<section>. Filen is read from index 1 to 4, so a shorter
        ' array stops the save before any other setting is written.
        SaveSetting("LogplotMS", "Files", "File1", Filen(1))
        SaveSetting("LogplotMS", "Files", "File2", Filen(2))
        SaveSetting("LogplotMS", "Files", "File3", Filen(3))
        SaveSetting("LogplotMS", "Files", "File4", Filen(4))

        ' SaveSetting stores only the string form of each value, so code that reads these keys
        ' back must convert them to their numeric or Boolean types again.
        SaveSetting("LogplotMS", "Options", "Precision", Prec1)
        SaveSetting("LogplotMS", "Options", "Size", GraphSize1)
        SaveSetting("LogplotMS", "Options", "DisplayLabels", DisplayLabels1)
        SaveSetting("LogplotMS", "Options", "SampleCol", SampleCol)
        SaveSetting("LogplotMS", "Options", "NameCol", NameCol)
        SaveSetting("LogplotMS", "Options", "DataCol", DataCol)
        SaveSetting("LogplotMS", "Options", "SymbolCol", SymbolCol)
        SaveSetting("LogplotMS", "Options", "ColorCol", ColorCol)
        SaveSetting("LogplotMS", "Options", "SymbolSize", SymbSize1)
        SaveSetting("LogplotMS", "Options", "XCol", XCol)
        SaveSetting("LogplotMS", "Options", "YCol", YCol)
        SaveSetting("LogplotMS", "Options", "TopCol", TopCol)
        SaveSetting("LogplotMS", "Options", "BottCol", BottCol)
        SaveSetting("LogplotMS", "Options", "ZCol", ZCol)
        SaveSetting("LogplotMS", "Options", "DatumCol", DatumCol)
        ' Several keys differ from their variable names (BearCol, InclCol, ColHead1, MRight,
        ' DTables). The key name is what gets stored, so keep it unchanged if the variable is
        ' renamed.
        SaveSetting("LogplotMS", "Options", "BearingCol", BearCol)
        SaveSetting("LogplotMS", "Options", "InclinationCol", InclCol)
        SaveSetting("LogplotMS", "Options", "LengthCol", LengthCol)
        SaveSetting("LogplotMS", "Options", "DefaultColor", DefaultColor)


        SaveSetting("LogplotMS", "Options", "Headers", ColHead1)
        SaveSetting("LogplotMS", "Options", "Grid", MRight)
        SaveSetting("LogplotMS", "Options", "Tables", DTables)

        ' Some key names here contain spaces, such as "Economic Minerals". Any GetSetting call
        ' that reads them must use the same section and key strings exactly.
        SaveSetting("LogplotMS", "Paths", "Minerals", dbasePathmin)
        SaveSetting("LogplotMS", "Paths", "Economic Minerals", dbasePathemin)
        SaveSetting("LogplotMS", "Paths", "Petrographic", dbasePathpet)
        SaveSetting("LogplotMS", "Paths", "Geochemical", dbasePathgchem)
        SaveSetting("LogplotMS", "Paths", "RFMinerals", dbasePathrfmin)

        SaveSetting("LogplotMS", "Options", "Symbol Solid", SymbolSolid)
        SaveSetting("LogplotMS", "Options", "Tickmarks", Tickmarks1)
        SaveSetting("LogplotMS", "Options", "FieldLines", Fieldlines1)
        ' Each of the three font groups is stored as name, bold, size, italic and colour keys.
        ' Every key takes the same name as its variable.
        SaveSetting("LogplotMS", "Fonts", "AxesTFont1", AxesTFont1)
        SaveSetting("LogplotMS", "Fonts", "AxesTFontBold1", AxesTFontBold1)
        SaveSetting("LogplotMS", "Fonts", "AxesTFontSize1", AxesTFontSize1)
        SaveSetting("LogplotMS", "Fonts", "AxesTFontItalic1", AxesTFontItalic1)
        SaveSetting("LogplotMS", "Fonts", "AxesTFontColor1", AxesTFontColor1)
        SaveSetting("LogplotMS", "Fonts", "AxesTFontSize1", AxesTFontSize1)
        SaveSetting("LogplotMS", "Fonts", "AxesFont1", AxesFont1)
        SaveSetting("LogplotMS", "Fonts", "AxesFontBold1", AxesFontBold1)
        SaveSetting("LogplotMS", "Fonts", "AxesFontSize1", AxesFontSize1)
        SaveSetting("LogplotMS", "Fonts", "AxesFontItalic1", AxesFontItalic1)
        SaveSetting("LogplotMS", "Fonts", "AxesFontColor1", AxesFontColor1)
        SaveSetting("LogplotMS", "Fonts", "AxesFontSize1", AxesFontSize1)
        SaveSetting("LogplotMS", "Fonts", "TitleFont1", TitleFont1)
        SaveSetting("LogplotMS", "Fonts", "TitleFontBold1", TitleFontBold1)
        SaveSetting("LogplotMS", "Fonts", "TitleFontSize1", TitleFontSize1)
        SaveSetting("LogplotMS", "Fonts", "TitleFontItalic1", TitleFontItalic1)
        SaveSetting("LogplotMS", "Fonts", "TitleFontColor1", TitleFontColor1)

        ' ColSet1 is read from 1 to 14, and index 0 is never saved. A shorter array ends the save
        ' partway through the colours.
        SaveSetting("LogplotMS", "Colors", "Color1", ColSet1(1))
        SaveSetting("LogplotMS", "Colors", "Color2", ColSet1(2))
        SaveSetting("LogplotMS", "Colors", "Color3", ColSet1(3))
        SaveSetting("LogplotMS", "Colors", "Color4", ColSet1(4))
        SaveSetting("LogplotMS", "Colors", "Color5", ColSet1(5))
        SaveSetting("LogplotMS", "Colors", "Color6", ColSet1(6))
        SaveSetting("LogplotMS", "Colors", "Color7", ColSet1(7))
        SaveSetting("LogplotMS", "Colors", "Color8", ColSet1(8))
        SaveSetting("LogplotMS", "Colors", "Color9", ColSet1(9))
        SaveSetting("LogplotMS", "Colors", "Color10", ColSet1(10))
        SaveSetting("LogplotMS", "Colors", "Color11", ColSet1(11))
        SaveSetting("LogplotMS", "Colors", "Color12", ColSet1(12))
        SaveSetting("LogplotMS", "Colors", "Color13", ColSet1(13))
        SaveSetting("LogplotMS", "Colors", "Color14", ColSet1(14))

        ' Keeps the normal path from running into the error label.
        Exit Sub
' The handler is empty, so a failed write makes the sub return normally. Keys written before the
' failure hold new values and later ones keep their old values, and the caller is not told.
ErrSettings:
    End Sub
End Class

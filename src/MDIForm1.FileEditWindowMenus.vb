' Handles the main MDI window's File, Edit and Window commands, and saves the program's settings
' when that window closes. The Open and Save As handlers only pick a file through a dialog. They
' record the choice in the shared Filename1, Filter1, Delimiter1 and Skip1 values and then pass it
' to Open1 or SaveAs1, which do the reading and writing. Cut, Copy and Paste act on the FlexCell
' grid that has focus in the active child window. The window commands arrange, close or list the
' child windows. On closing, the shared option, path, font and color values are written to the
' per-user settings store under the LogplotMS application name.
Option Explicit On
Imports System
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports Steema.TeeChart
Imports Steema.TeeChart.Editors
Imports FlexCell
Imports Logplotms.Module2

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The toolbar button and the File menu item both run the same GenNew routine.
    ''' </summary>
    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click
        GenNew()
    End Sub

    ''' <summary>
    ''' The filter entry chosen in the dialog, counted from 1 in the order of the filter string,
    ''' decides how the file is parsed and which format index Open1 receives.
    ''' </summary>
    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click

        Dim Filen As String
        Dim Filt As Integer
        ' Any runtime error, in the dialog or inside Open1, jumps to Dang, which shows it.
        On Error GoTo Dang
        Dim dlg As New OpenFileDialog
        ' Each description|pattern pair is one entry, so the seven entries get FilterIndex 1 to 7;
        ' reordering them changes the meaning of every Case below.
        dlg.Filter = "Flexcell Files (*.flx)|*.flx" & "|" & "LogplotMS Files (*.plt)|*.plt" & "|" &
        "Tab Delimited File  (*.txt,*.dat)|*.txt;*.dat" & "|" &
        "Comma Delimited (*.csv)|*.csv" & "|" & "Excel File (*.xls)|*.xls" & "|" & "XML File (*.xml)|*.xml" & "|" &
           "All Files (*.*)|*.*"


        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' Filename1 and Filter1 are set before any check, so they already hold the picked file
            ' and index even when All Files is refused below.
            Filename1 = dlg.FileName
            Filt = dlg.FilterIndex
            Filter1 = Filt
            Select Case (Filt)
                ' The Flexcell, Excel and XML entries (1, 5 and 6) set no delimiter, so Delimiter1
                ' and Skip1 keep whatever an earlier open left in them.
                Case 1

                ' Entries 2 (.plt) and 3 (tab text) are both read as tab separated with nothing
                ' skipped; for example, picking data.dat under entry 3 calls Open1(path, vbTab, 0,
                ' 3).
                Case 2, 3
                    Delimiter1 = vbTab
                    Skip1 = 0
                Case 4
                    Delimiter1 = ","
                    Skip1 = 0
                Case 5

                Case 6

                ' All Files gives no format to parse by, so it is refused with a warning and Open1
                ' is never called.
                Case 7
                    Dim Text As String
                    Dim Title As String
                    Title = "Cannot Open"
                    Text = "Cannot Open this Filetype"

                    MessageBox.Show(Text, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub

            End Select

            ' Open1 receives the parse settings as arguments, and Filter1 tells it which of the
            ' listed formats was chosen.
            Open1(Filename1, Delimiter1, Skip1, Filter1)

        End If

        ' Keeps the normal path from falling into the error label.
        Exit Sub

Dang:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    Private Sub SaveAsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click

        Dim Filen As String

        ' Any error, including one raised inside SaveAs1, ends the handler with its message.
        On Error GoTo Dang

        Dim dlg As New SaveFileDialog
        ' There are nine entries, so FilterIndex runs from 1 to 9, with All Files at 9. Unlike
        ' Open, this list adds PDF and HTML and refuses no entry, so SaveAs1 gets whatever index
        ' was picked.
        dlg.Filter = "Flexcell Files (*.flx)|*.flx" & "|" & "LogplotMS File (*.plt)|*.plt" & "|" & "Tab Delimited File (*.txt)|*.txt" & "|" & "Comma Delimited File (*.csv)|*.csv" & "|" & "Excel File (*.xls)|*.xls" &
        "|" & "XML File (*.xml)|*.xml" & "|" & "Adobe PDF File (*.pdf)|*.pdf" & "|" &
         "HTML File (*.html)|*.html" & "|" & "All Files (*.*)|*.*"

        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            Filename1 = dlg.FileName
            Filter1 = dlg.FilterIndex
            ' No delimiter is set here, so SaveAs1 works only from the file name and the index.
            SaveAs1(Filename1, Filter1)

        End If

        Exit Sub

Dang:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these items, as the Window list handler below does
    ''' for ListToolStripMenuItem.
    ''' </summary>
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem13 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents MoreWindowsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListToolStripMenuItem As ToolStripMenuItem

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        ' Closing the main window closes the sheets (each asks to save its changes), then
        ' MDIForm1_Closing saves the settings, and the program ends with its main window.
        Me.Close()

    End Sub
    ''' <summary>
    ''' Cutting changes the grid, so Undo is switched off first, even when no grid turns out to be
    ''' focused.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        UndoToolStripMenuItem.Enabled = False
        ' This reads as (Main Is Nothing) = False, so the body runs only once Main exists.
        If Main Is Nothing = False Then
            ' Only a FlexCell Grid holding focus in the active child takes the command; for any
            ' other control, TryCast gives Nothing and nothing happens.
            Dim Grid = TryCast(ActiveMdiChild.ActiveControl, Grid)
            If Grid Is Nothing Then
            Else

                Grid.Selection.CutData()

            End If

        End If
    End Sub
    ''' <summary>
    ''' Copying leaves the grid unchanged, so the Undo item keeps its state here.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        If Main Is Nothing = False Then
            Dim Grid = TryCast(ActiveMdiChild.ActiveControl, Grid)
            If Grid Is Nothing Then
            Else

                Grid.Selection.CopyData()

            End If

        End If

    End Sub
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' Pasting overwrites cells, so Undo is switched off, as it is for Cut.
        UndoToolStripMenuItem.Enabled = False

        If Main Is Nothing = False Then

            Dim Grid = TryCast(ActiveMdiChild.ActiveControl, Grid)
            If Grid Is Nothing Then
            Else

                Grid.Selection.PasteData()

            End If

        End If

    End Sub

    ''' <summary>
    ''' The LayoutMdi calls move and size only the child windows; their contents stay as they are.
    ''' </summary>
    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)

    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click

        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click

        Me.LayoutMdi(MdiLayout.ArrangeIcons)

    End Sub

    ''' <summary>
    ''' Each child runs its own closing handling, so a child that cancels its close stays open and
    ''' the loop moves on to the next.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim ChildForm As Form
        ' Loop through all of the child forms.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next

    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        ' Lists the open windows by title; the chosen one is activated.
        Dim Children As Form() = Me.MdiChildren
        ' The dialog is built in code on every use and disposed at the end, so no state carries
        ' over between uses.
        Dim Dlg As New Form
        Dim List1 As New ListBox
        Dim OK1 As New Button
        Dlg.Text = "Windows"
        Dlg.ClientSize = New Size(400, 250)
        Dlg.StartPosition = FormStartPosition.CenterParent
        List1.Dock = DockStyle.Fill
        ' List positions match the Children array taken before the dialog opens, so the selected
        ' index picks the form directly.
        List1.Items.AddRange(Children.Select(Function(f) f.Text).ToArray())
        ' IndexOf gives -1 when no child is active, which leaves nothing selected.
        List1.SelectedIndex = Array.IndexOf(Children, Me.ActiveMdiChild)
        OK1.Text = "OK"
        OK1.Dock = DockStyle.Bottom
        OK1.DialogResult = DialogResult.OK
        Dlg.AcceptButton = OK1
        ' A double-click closes the dialog as OK, just like the button.
        AddHandler List1.DoubleClick, Sub() Dlg.DialogResult = DialogResult.OK
        Dlg.Controls.AddRange(New Control() {List1, OK1})
        ' With nothing selected, OK does nothing. With three children and the second one chosen,
        ' Children(1) is activated.
        If Dlg.ShowDialog(Me) = DialogResult.OK And List1.SelectedIndex >= 0 Then
            Children(List1.SelectedIndex).Activate()
        End If
        Dlg.Dispose()
    End Sub


    ''' <summary>
    ''' The status label click takes no action.
    ''' </summary>
    Private Sub ToolStripStatusLabel1_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub

    ''' <summary>
    ''' Runs each time the main window closes, so the values changed during the session are read
    ''' back on the next start.
    ''' </summary>
    Private Sub MDIForm1_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' If any SaveSetting fails, the remaining ones are skipped and the error is dropped at
        ' Terminator, so the window still closes.
        On Error GoTo Terminator
        ' Section and key names must match those used when the settings are read back, and each
        ' value is stored as text.
        SaveSetting("LogplotMS", "Files", "File1", Filen(1))
        SaveSetting("LogplotMS", "Files", "File2", Filen(2))
        SaveSetting("LogplotMS", "Files", "File3", Filen(3))
        SaveSetting("LogplotMS", "Files", "File4", Filen(4))
        SaveSetting("LogplotMS", "Options", "Precision", Prec1)
        SaveSetting("LogplotMS", "Options", "Size", GraphSize1)
        SaveSetting("LogplotMS", "Options", "DisplayLabels", DisplayLabels1)
        SaveSetting("LogplotMS", "Options", "DepthCol", DepthCol)
        SaveSetting("LogplotMS", "Options", "PatternCol", PatternCol)
        SaveSetting("LogplotMS", "Options", "Color2Col", Color2Col)
        SaveSetting("LogplotMS", "Options", "TextCol", TextCol)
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
        SaveSetting("LogplotMS", "Options", "BearingCol", BearCol)
        SaveSetting("LogplotMS", "Options", "InclinationCol", InclCol)
        SaveSetting("LogplotMS", "Options", "LengthCol", LengthCol)
        SaveSetting("LogplotMS", "Options", "DefaultColor", DefaultColor)
        SaveSetting("LogplotMS", "Options", "Headers", ColHead1)
        SaveSetting("LogplotMS", "Options", "Grid", MRight)
        SaveSetting("LogplotMS", "Options", "Tables", DTables)
        ' The Paths section holds the six database locations, one key each.
        SaveSetting("LogplotMS", "Paths", "Minerals", dbasePathmin)
        SaveSetting("LogplotMS", "Paths", "Economic Minerals", dbasePathemin)
        SaveSetting("LogplotMS", "Paths", "Petrographic", dbasePathpet)
        SaveSetting("LogplotMS", "Paths", "Geochemical", dbasePathgchem)
        SaveSetting("LogplotMS", "Paths", "RFMinerals", dbasePathrfmin)
        SaveSetting("LogplotMS", "Paths", "XRD", dbasePathxrd)
        SaveSetting("LogplotMS", "Options", "Symbol Solid", SymbolSolid)
        SaveSetting("LogplotMS", "Options", "Tickmarks", Tickmarks1)
        SaveSetting("LogplotMS", "Options", "FieldLines", Fieldlines1)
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
        ' Colors are stored one per key, so Color1 to Color14 hold ColSet1(1) to ColSet1(14).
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

        Exit Sub
' Terminator does nothing, so the close goes ahead without reporting the error.
Terminator:


    End Sub

    ''' <summary>
    ''' The form's Leave event takes no action.
    ''' </summary>
    Private Sub MDIForm1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub
End Class

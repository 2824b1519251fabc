' Starts the MDI main window and handles its file, edit and print menu commands. On load it reads
' saved user settings into shared variables: recent files, external database executable paths,
' grid column positions, fonts and colours. It then fills the four recent-file menu items, sets
' the Enter-key direction checkmarks and calls GenNew. Most edit handlers act on the FlexCell Grid
' that is the active control of the active MDI child, and only while Main is not Nothing. The
' recent-file handlers each open a tab-delimited text file through OpenTextFile, and Undo writes
' back the single cell held in UndoRow1, UndoCol1 and UndoText1.
Imports FlexCell
Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    Private c As System.Windows.Forms.ToolStripMenuItem
    Private f As System.Windows.Forms.ToolStripMenuItem
    Private t As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Any runtime error jumps to ErrHand, which calls Init1 a second time and returns. Settings
    ''' after the failing line are then not read, the recent-file menus are not filled and GenNew is
    ''' not called.
    ''' </summary>
    Private Sub MDIForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Serves only as the True case label in the Select on MRight further down.
        Dim MRight1 As Boolean = True
        On Error GoTo ErrHand

        Cursor.Current = Cursors.WaitCursor
        Me.WindowState = FormWindowState.Normal

        AppPath = AppDomain.CurrentDomain.BaseDirectory

        Me.Text = "LogplotMS V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ' Init1 runs before any setting is read, so values read below take precedence over
        ' anything it assigns to the same variables.
        Call Init1()
        ' Recent-file slots 1 to 4 are read from the Files section, and each becomes the caption
        ' of one recent-file menu item below.
        Filen(1) = GetSetting("LogplotMS", "Files", "File1", "")
        Filen(2) = GetSetting("LogplotMS", "Files", "File2", "")
        Filen(3) = GetSetting("LogplotMS", "Files", "File3", "")
        Filen(4) = GetSetting("LogplotMS", "Files", "File4", "")

        ' These are the executable paths of the external databases. The hard-coded default is used
        ' only when no value has been saved for that key.
        dbasePathmin = GetSetting("LogplotMS", "Paths", "Minerals", "c:\program files\geolbases\mindata32.exe")
        dbasePathemin = GetSetting("LogplotMS", "Paths", "Economic Minerals", "c:\program files\geolbases\econmin32.exe")
        dbasePathpet = GetSetting("LogplotMS", "Paths", "Petrographic", "c:\program files\geolbases\wrdb32.exe")
        dbasePathgchem = GetSetting("LogplotMS", "Paths", "Geochemical", "c:\program files\geolbases\msgchem32.exe")
        dbasePathrfmin = GetSetting("LogplotMS", "Paths", "RFMinerals", "c:\program files\geolbases\RFMin32.exe")
        dbasePathxrd = GetSetting("LogplotMS", "Paths", "XRD", "c:\program files\geolbases\XRDdb.exe")
        ' GetSetting returns a string that is converted implicitly on assignment. A stored value
        ' that cannot convert to the target variable raises an error and ends loading through
        ' ErrHand.
        Prec1 = GetSetting("LogplotMS", "Options", "Precision", 3)
        GraphSize1 = GetSetting("LogplotMS", "Options", "Size", "Medium")
        DisplayLabels1 = GetSetting("LogplotMS", "Options", "DisplayLabels", 0)

        ' These settings hold grid column numbers for each data layout. The defaults overlap in
        ' places, for example BottCol and ZCol both default to 8 and DataCol and TopCol both to 7.
        DepthCol = GetSetting("LogplotMS", "Options", "DepthCol", 1)
        PatternCol = GetSetting("LogplotMS", "Options", "PatternCol", 2)
        Color2Col = GetSetting("LogplotMS", "Options", "Color2Col", 3)
        TextCol = GetSetting("LogplotMS", "Options", "TextCol", 4)

        SampleCol = GetSetting("LogplotMS", "Options", "SampleCol", 1)
        NameCol = GetSetting("LogplotMS", "Options", "NameCol", 2)
        DataCol = GetSetting("LogplotMS", "Options", "DataCol", 7)
        SymbolCol = GetSetting("LogplotMS", "Options", "SymbolCol", 3)
        ColorCol = GetSetting("LogplotMS", "Options", "ColorCol", 4)
        SymbSize1 = GetSetting("LogplotMS", "Options", "SymbolSize", 16)

        XCol = GetSetting("LogplotMS", "Options", "XCol", 5)
        YCol = GetSetting("LogplotMS", "Options", "YCol", 6)
        TopCol = GetSetting("LogplotMS", "Options", "TopCol", 7)
        BottCol = GetSetting("LogplotMS", "Options", "BottCol", 8)
        ZCol = GetSetting("LogplotMS", "Options", "ZCol", 8)
        DatumCol = GetSetting("LogplotMS", "Options", "DatumCol", 10)

        BearCol = GetSetting("LogplotMS", "Options", "BearingCol", 11)
        InclCol = GetSetting("LogplotMS", "Options", "InclinationCol", 12)
        LengthCol = GetSetting("LogplotMS", "Options", "LengthCol", 9)

        DefaultColor = GetSetting("LogplotMS", "Options", "DefaultColor", 0)
        ' The Enter-key direction is stored under the Grid key. The default of 0 selects move-down
        ' in the Select below.
        MRight = GetSetting("LogplotMS", "Options", "Grid", 0)
        ColHead1 = GetSetting("LogplotMS", "Options", "Headers", "LETTERS")

        DefaultColor = GetSetting("LogplotMS", "Options", "DefaultColor", 0)

        ' Axis ranges are not persisted, so every start resets them. A range of 1 to 100 spans two
        ' powers of ten, which matches Cycles1 = 2.
        MinXTLog1 = 1
        MinYTLog1 = 1
        MaxXTLog1 = 100
        MaxYTLog1 = 100
        MinXT1 = 1
        MaxXT1 = 100
        Cycles1 = 2
        ' A default of -1 is the Visual Basic value of True when converted to Boolean.
        DTables = GetSetting("LogplotMS", "Options", "Tables", -1)
        SymbolSolid = GetSetting("LogplotMS", "Options", "Symbol Solid", True)
        Tickmarks1 = GetSetting("LogplotMS", "Options", "Tickmarks", -1)
        Fieldlines1 = GetSetting("LogplotMS", "Options", "FieldLines", -1)

        AxesTFont1 = GetSetting("LogplotMS", "Fonts", "AxesTFont1", "Arial")
        AxesTFontBold1 = GetSetting("LogplotMS", "Fonts", "AxesTFontBold1", False)
        AxesTFontSize1 = GetSetting("LogplotMS", "Fonts", "AxesTFontSize1", 10)
        AxesTFontItalic1 = GetSetting("LogplotMS", "Fonts", "AxesTFontItalic1", False)
        AxesTFontColor1 = GetSetting("LogplotMS", "Fonts", "AxesTFontColor1", 0)

        AxesFont1 = GetSetting("LogplotMS", "Fonts", "AxesFont1", "Arial")
        AxesFontBold1 = GetSetting("LogplotMS", "Fonts", "AxesFontBold1", False)
        AxesFontSize1 = GetSetting("LogplotMS", "Fonts", "AxesFontSize1", 10)
        AxesFontItalic1 = GetSetting("LogplotMS", "Fonts", "AxesFontItalic1", False)
        AxesFontColor1 = GetSetting("LogplotMS", "Fonts", "AxesFontColor1", 0)

        TitleFont1 = GetSetting("LogplotMS", "Fonts", "TitleFont1", "Arial")
        TitleFontBold1 = GetSetting("LogplotMS", "Fonts", "TitleFontBold1", True)
        TitleFontSize1 = GetSetting("LogplotMS", "Fonts", "TitleFontSize1", 8)
        TitleFontItalic1 = GetSetting("LogplotMS", "Fonts", "TitleFontItalic1", False)
        TitleFontColor1 = GetSetting("LogplotMS", "Fonts", "TitleFontColor1", 0)

        ' There are fourteen palette entries at indices 1 to 14, and each can be overridden by its
        ' own stored key.
        ColSet1(1) = GetSetting("LogplotMS", "Colors", "Color1", 0)
        ColSet1(2) = GetSetting("LogplotMS", "Colors", "Color2", 16711680)
        ColSet1(3) = GetSetting("LogplotMS", "Colors", "Color3", 12632064)
        ColSet1(4) = GetSetting("LogplotMS", "Colors", "Color4", 16777088)
        ColSet1(5) = GetSetting("LogplotMS", "Colors", "Color5", 4227072)
        ColSet1(6) = GetSetting("LogplotMS", "Colors", "Color6", 8388736)
        ColSet1(7) = GetSetting("LogplotMS", "Colors", "Color7", 65535)
        ColSet1(8) = GetSetting("LogplotMS", "Colors", "Color8", 8388608)
        ColSet1(9) = GetSetting("LogplotMS", "Colors", "Color9", 12632256)
        ColSet1(10) = GetSetting("LogplotMS", "Colors", "Color10", 16711935)
        ColSet1(11) = GetSetting("LogplotMS", "Colors", "Color11", 65280)
        ColSet1(12) = GetSetting("LogplotMS", "Colors", "Color12", 8421376)
        ColSet1(13) = GetSetting("LogplotMS", "Colors", "Color13", 128)
        ColSet1(14) = GetSetting("LogplotMS", "Colors", "Color14", 33023)

        ' The spreadsheet font is fixed here rather than read from settings.
        SpreadFont1 = "Arial"
        SpreadFontSize = 6
        SpreadFontItalic = False
        SpreadFontBold = True

        ' The status label shows the active graph type and keeps this text until a graph type
        ' handler sets one.
        ToolStripStatusLabel1.Text = "Not Defined"
        ' Each recent-file item is made visible even when its stored caption is empty.
        ToolStripMenuItem7.Text = Filen(1)
        ToolStripMenuItem7.Visible = True
        ToolStripMenuItem8.Text = Filen(2)
        ToolStripMenuItem8.Visible = True
        ToolStripMenuItem9.Text = Filen(3)
        ToolStripMenuItem9.Visible = True
        ToolStripMenuItem10.Text = Filen(4)
        ToolStripMenuItem10.Visible = True

        ' A stored 0 matches Case False and checks Move Down. A stored -1 matches Case MRight1 and
        ' checks Move Right, so the menu mirrors the saved direction.
        Select Case MRight
            Case False
                MRight = False
                MoveRightToolStripMenuItem.Checked = False
                MoveDownToolStripMenuItem.Checked = True
            Case MRight1
                MRight = True
                MoveRightToolStripMenuItem.Checked = True
                MoveDownToolStripMenuItem.Checked = False
        End Select

        ' GenNew is reached only on the success path, after every setting and menu caption has
        ' been set.
        Call GenNew()
        Cursor.Current = Cursors.Default
        Exit Sub
ErrHand:
        Call Init1()
        Cursor.Current = Cursors.Default
        Exit Sub
    End Sub

    ''' <summary>
    ''' The file name, filter, delimiter and skip count are stored in shared variables as well as
    ''' passed to OpenTextFile, so they stay set after the call.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Filename1 = ToolStripMenuItem7.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)
    End Sub
    ''' <summary>
    ''' Clears columns 1 to 100 of row 1, then writes the seven QAP header names there. The graph
    ''' type is recorded in the FState entry indexed by Val of the child's Tag; a non-numeric Tag
    ''' gives index 0.
    ''' </summary>
    Private Sub QAPPlutonicToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Main IsNot Nothing Then
            ' The assignment needs the active control to be a Grid; any other control type makes
            ' the conversion raise an error.
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                Dim Ran As Short
                For Ran = 1 To 100
                    ix.Cell(1, Ran).Text = ""
                Next Ran
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QAP-Plutonic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                ix.Cell(1, 1).Text = "Sample #"
                ix.Cell(1, 2).Text = "Rockname"
                ix.Cell(1, 3).Text = "Symbol"
                ix.Cell(1, 4).Text = "Color"
                ix.Cell(1, 5).Text = "Q"
                ix.Cell(1, 6).Text = "A"
                ix.Cell(1, 7).Text = "P"
            End If
        End If
    End Sub
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click

    End Sub

    ''' <summary>
    ''' The shared MRight flag and the checkmarks change for later use, but the new Enter behaviour
    ''' is pushed only to the active grid, so other open grids keep their current setting.
    ''' </summary>
    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        MRight = False
        MoveRightToolStripMenuItem.Checked = False
        MoveDownToolStripMenuItem.Checked = True
        If Main IsNot Nothing Then
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                ix.EnterKeyMoveTo = MoveToEnum.NextRow
            End If
        End If
    End Sub
    Private Sub MoveRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveRightToolStripMenuItem.Click
        MRight = True
        MoveRightToolStripMenuItem.Checked = True
        MoveDownToolStripMenuItem.Checked = False
        If Main IsNot Nothing Then
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                ix.EnterKeyMoveTo = MoveToEnum.NextCol
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only one edit can be undone. The menu item is disabled after a successful restore and stays
    ''' disabled until another edit is recorded.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        On Error GoTo ErrHand
        If Main IsNot Nothing Then
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                ix.Cell(UndoRow1, UndoCol1).Text = UndoText1
            End If
        End If
        UndoToolStripMenuItem.Enabled = False
        Exit Sub
' On error the message is shown and the Undo item keeps its current enabled state.
ErrHand:
        MsgBox("UnDo Error", MsgBoxStyle.Exclamation, "Undo Error")
    End Sub
    ''' <summary>
    ''' Removes the whole rows covered by the current selection in the active grid.
    ''' </summary>
    Private Sub DeleteRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowToolStripMenuItem.Click
        If Main IsNot Nothing Then
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                ix.Selection.DeleteByRow()
            End If
        End If
    End Sub

    Private Sub InsertRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowToolStripMenuItem.Click
        If Main IsNot Nothing Then
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                ix.Selection.InsertRows()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The prompt offers the current Rows value as its default, and Cancel or an empty reply
    ''' returns an empty string that ends the handler.
    ''' </summary>
    Private Sub SetNumberOfRowsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetNumberOfRowsToolStripMenuItem.Click
        If Main IsNot Nothing Then
            Dim x As String
            Dim y As Integer
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                x = InputBox("Warning! This operation may affect your data. Please input the number of rows, ranging from 1 to 10,000,000:", , ix.Rows)
                If x = "" Then
                    Exit Sub
                End If
                ' Val reads the leading number, so "250abc" gives 250, and any fraction is rounded
                ' when stored in the Integer.
                y = Val(x)
                ' Input equal to Rows, below 1 or above 10,000,000 leaves the grid unchanged.
                ' Otherwise Rows becomes y + 1, because Rows also counts row 0, which the
                ' header-writing code here never uses. For example, 500 gives 501 rows.
                If y = ix.Rows Or y < 1 Or y > 10000000 Then
                Else
                    ix.Rows = y + 1
                End If
            End If
        End If
    End Sub

    Private Sub SortToolStripMenuItem_Click_1(sender As Object, e As EventArgs)
        If Main IsNot Nothing Then
            Dim col As Short
            Dim ix As Grid = ActiveMdiChild.ActiveControl
            If ix IsNot Nothing Then
                col = InputBox("Please input the column to sort, ranging from 1 to 100:", , "1")
                col = col + 1
            End If
        End If
    End Sub

    Private Sub SearchToolStripMenuItem_Click_1(sender As Object, e As EventArgs)
        Call GenSearch1(0)
    End Sub

    ''' <summary>
    ''' Same as the first recent-file item, for slot 2.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Filename1 = ToolStripMenuItem8.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)

    End Sub
    ''' <summary>
    ''' Same as the first recent-file item, for slot 3.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click
        Filename1 = ToolStripMenuItem9.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)
    End Sub
    ''' <summary>
    ''' Same as the first recent-file item, for slot 4.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        Filename1 = ToolStripMenuItem10.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        Call OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)
    End Sub

    ''' <summary>
    ''' Printing happens only when the page setup dialog returns OK. Any exception from the dialog
    ''' or from printing is shown in a critical message box instead of propagating.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        Try
            If Main IsNot Nothing Then
                Dim ix As Grid = ActiveMdiChild.ActiveControl
                If ix IsNot Nothing Then
                    If ix.ShowPageSetupDialog = Windows.Forms.DialogResult.OK Then
                        ix.Print()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class

' Hosts one spreadsheet sheet as an MDI child form, holding a 100 by 100 FlexCell grid whose
' per-sheet state lives in the shared FState array at the index stored in Me.Tag. Load claims slot
' ArrayCount and tags the form with it; later handlers read that slot back through Val(Tag), and
' FormClosed releases it. Key and double-click handlers set the slot's Edit1 flag, which
' FormClosing checks to offer a save through SaveAs1. KeyDown, LeaveCell and CellChanging share
' the Undo globals: the cell's original text is captured once per visit, and the undo range is
' narrowed to the changed cell.
Option Strict Off
Option Explicit On
Partial Public Class Main1
    Inherits System.Windows.Forms.Form

    Private Sub Main1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Errors jump to the empty label and end the handler silently, for example when
        ' ActiveMdiChild is Nothing.
        On Error GoTo MainError1
        ' Any ColHead1 value other than "Numbers" or "Letters" leaves the current heads as they
        ' are.
        Select Case ColHead1
            Case "Numbers"
                SetColHeads(False)
            Case "Letters"
                SetColHeads(True)
        End Select

        ' Shows the graph type of whichever MDI child is active, read from its own FState slot.
        MDIForm1.ToolStripStatusLabel1.Text = FState(Val(MDIForm1.ActiveMdiChild.Tag)).GraphType

        Exit Sub
MainError1:
    End Sub

    ''' <summary>Heads columns 1 to 100 with letters (A to CV) or with numbers.</summary>
    Friend Sub SetColHeads(ByVal letters As Boolean)
        For i = 1 To 100
            ' Letters are built base 26 from i - 1: for i = 28, (27 \ 26) = 1 gives "A" and 27 Mod
            ' 26 = 1 gives "B", so "AB". Columns 1 to 26 get no prefix, and 100 gives "CV".
            Grid1.Cell(0, i).Text = If(letters, If(i > 26, Chr(64 + (i - 1) \ 26), "") & Chr(65 + (i - 1) Mod 26), CStr(i))
        Next
    End Sub

    Private Sub Main1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FState(Val(Me.Tag)).Edit1 = False
        ' This sheet is marked unloaded before the scan below, so it does not count itself.
        FState(Val(Me.Tag)).Loaded = False
        LoadedForm = False
        Dim FormIndex As Integer
        For FormIndex = 0 To UBound(FState)
            If FState(FormIndex).Loaded Then LoadedForm = True
        Next
        ' Disable1 runs only when the scan found no sheet still loaded.
        If Not LoadedForm Then Call Disable1()
    End Sub

    'If you won't use save changes on close file, disable the code below by putting a ' mark in front of all statements.
    '
    Private Sub Main1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Answer As DialogResult, Message, Title, Title1 As String

        Title1 = Me.Text

        ' The prompt appears only for sheets flagged as edited; an unedited sheet closes without
        ' asking.
        If FState(Val(Me.Tag)).Edit1 Then
            ' An empty window title is shown as "unnamed file".
            If Not Title1 = "" Then
                Message = "Save changes to " & Title1 & " now?"
            Else
                Message = "Save changes to unnamed file now?"
            End If
            Title = "Save File"

            Answer = MessageBox.Show(Message, Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If Answer = DialogResult.Yes Then
                Dim SaveFileDialog As New SaveFileDialog()
                SaveFileDialog.Filter = "Flexcell Files (*.flx)|*.flx|LogplotMS File (*.plt)|*.plt|Tab Delimited File (*.txt)|*.txt|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"

                If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then
                    ' Filename1 and Filter1 are shared values that SaveAs1 is given here.
                    Filename1 = SaveFileDialog.FileName
                    ' FilterIndex is 1-based and follows the order of the Filter list: 1 is .flx,
                    ' 2 is .plt, 5 is .xls and 9 is All Files, as SaveAs1 maps them.
                    Filter1 = SaveFileDialog.FilterIndex
                    Call SaveAs1(Filename1, Filter1)
                    ' A save that failed leaves the sheet edited, and the sheet stays open.
                    eventArgs.Cancel = FState(Val(Me.Tag)).Edit1
                Else
                    ' Dismissing the file dialog keeps the sheet open rather than discarding the
                    ' edits.
                    eventArgs.Cancel = True
                End If
            End If

            If Answer = DialogResult.No Then
                ' No closes the sheet and drops its changes.
                eventArgs.Cancel = False
            End If

            If Answer = DialogResult.Cancel Then
                eventArgs.Cancel = True
            End If

        End If
    End Sub

    Private Sub Main1_InputLanguageChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
    End Sub

    Private Sub Main1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Dim Index As Short

        Try

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' NewFile counts sheets opened in this session, so each title gets a new number, e.g.
            ' the third sheet opened is "Sheet3-" followed by Filename1.
            NewFile = NewFile + 1
            MDIForm1.UndoToolStripMenuItem.Enabled = False
            Me.Text = "Sheet" & NewFile & "-" & Filename1
            ' ArrayCount must already point at a free FState slot; the same index is written to
            ' Tag below.
            FState(ArrayCount).Loaded = True

            With Grid1
                .DefaultFont = New System.Drawing.Font("MS Sans Serif", 12, FontStyle.Regular)
                ' Row 0 and column 0 are heading cells, so 101 gives 100 usable rows and columns,
                ' matching NumRows.
                .Cols = 101
                .Rows = 101
                NumRows = 100
                For Index = 1 To 100
                    .Column(Index).Width = 120
                    With .Cell(0, Index)
                        ' Columns start with numeric heads; SetColHeads can later switch them to
                        ' letters.
                        .Text = Index
                    End With
                Next Index
                .Top = 0
                .Left = 0
                .Size = Me.ClientSize
                Me.Top = 0
                Me.Left = 0
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Me.Tag = ArrayCount
                MDIForm1.ToolStripStatusLabel1.Text = "Not Defined"
                FState(Val(Me.Tag)).GraphType = "Not Defined"
                ' Labels 3 and 5 show the active row and column, reset here to cell 1,1.
                MDIForm1.ToolStripStatusLabel3.Text = "1"
                MDIForm1.ToolStripStatusLabel5.Text = "1"
                Me.Width = 650
                Me.Height = 350


                ' Enter-key direction follows the shared menu check, and MRight copies it for
                ' PreviewKeyDown.
                If MDIForm1.MoveRightToolStripMenuItem.Checked Then
                    ' Both menu items are set each way so exactly one of the pair is checked.
                    MDIForm1.MoveRightToolStripMenuItem.Checked = True
                    MDIForm1.MoveDownToolStripMenuItem.Checked = False
                    MRight = True
                    .EnterKeyMoveTo = FlexCell.MoveToEnum.Right
                Else
                    MDIForm1.MoveRightToolStripMenuItem.Checked = False
                    MDIForm1.MoveDownToolStripMenuItem.Checked = True
                    .EnterKeyMoveTo = FlexCell.MoveToEnum.Down
                    MRight = False
                End If
            End With

            Call Enable1()

        Catch
            ' A failure at any step stops the rest of the setup, and the message gives the reason.
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Error Loading New Grid")

        End Try
    End Sub

    Private Sub Main1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' The grid is kept filling the form's client area after every resize.
        Grid1.Top = 3
        Grid1.Left = 0
        Grid1.Size = Me.ClientSize
    End Sub

    Private Sub Grid1_CellChange(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
    End Sub

    Private Sub Grid1_CellChanging(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.CellChangingEventArgs) Handles Grid1.CellChanging
        ' The undo range is narrowed to the single cell being changed, start and end alike.
        UndoCol1 = eventArgs.Col
        UndoRow1 = eventArgs.Row
        UndoCol2 = eventArgs.Col
        UndoRow2 = eventArgs.Row
    End Sub

    Private Sub Grid1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Grid1.Enter

    End Sub

    Private Sub Grid1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Marks the active MDI child's slot as edited, so its FormClosing will prompt to save.
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Edit1 = True

    End Sub

    Private Sub Grid1_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.LeaveCellEventArgs) Handles Grid1.LeaveCell
        ' Clearing the flag lets the next KeyDown in another cell capture that cell's original
        ' text.
        EnteredCell1 = False
    End Sub

    Private Sub Grid1_LeaveRow(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.LeaveRowEventArgs) Handles Grid1.LeaveRow

    End Sub

    Private Sub Grid1_PreviewKeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Grid1.PreviewKeyDown
        ' The Enter direction is reapplied from MRight before the grid handles the key, so a
        ' changed MRight takes effect on the next Enter.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            If MRight = True Then
                Grid1.EnterKeyMoveTo = FlexCell.MoveToEnum.Right
            Else : Grid1.EnterKeyMoveTo = FlexCell.MoveToEnum.Down
            End If
        End If
    End Sub

    Private Sub Grid1_RowColChange(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        ' Row and column of the active cell go to the same labels that Load reset to 1.
        MDIForm1.ToolStripStatusLabel3.Text = Grid1.ActiveCell.Row
        MDIForm1.ToolStripStatusLabel5.Text = Grid1.ActiveCell.Col
    End Sub

    Private Sub Grid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.Scroll

    End Sub

    Private Sub Grid1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Grid1.Validating

    End Sub

    Private Sub Grid1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.Load
    End Sub

    Private Sub Grid1_EditRow(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.EditRowEventArgs) Handles Grid1.EditRow

    End Sub

    Private Sub Grid1_GetCellText(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.GetCellTextEventArgs) Handles Grid1.GetCellText

    End Sub

    Private Sub Grid1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseDown
    End Sub

    Private Sub Grid1_EnterRow(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.EnterRowEventArgs) Handles Grid1.EnterRow

    End Sub

    Private Sub Grid1_ChangeUICues(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.UICuesEventArgs) Handles Grid1.ChangeUICues

    End Sub

    Private Sub Grid1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown
        'On key down, save oringinal for UNDO and set flag
        'Need to test for fact that first KeyDown only (using held key down event) should save orignal value
        If EnteredCell1 Then Exit Sub
        ' The text is taken before the keystroke alters the cell, so Undo can restore it.
        UndoText1 = Grid1.ActiveCell.Text
        EnteredCell1 = True
        ' Undo becomes available from the first key press; Load disables it for each new sheet.
        MDIForm1.UndoToolStripMenuItem.Enabled = True
    End Sub

    Private Sub Grid1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.Click

    End Sub

    Private Sub Grid1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.DoubleClick
        ' A double-click, which can open a cell for editing, also counts as an edit for the save
        ' prompt.
        FState(Val(MDIForm1.ActiveMdiChild.Tag)).Edit1 = True
    End Sub

End Class

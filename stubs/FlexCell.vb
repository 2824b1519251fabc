' Stand-in for FlexCell (the outside spreadsheet grid control, not to be had here).
' A small working grid: a UserControl that keeps the focus (the menu commands convert
' ActiveMdiChild.ActiveControl to Grid) and lets a DataGridView in virtual mode do the cell work
' over a sparse text store. Row 0 and column 0 are the fixed header row and column.
Imports System.ComponentModel

Namespace FlexCell

    Public Enum MoveToEnum
        NextCol = 0
        NextRow = 1
        Right = NextCol
        Down = NextRow
    End Enum

    Public Enum FixedRowColStyleEnum
        Flat = 0
        Light3D = 1
    End Enum

    Public Class Grid
        Inherits UserControl

        Public Class CellChangeEventArgs
            Inherits EventArgs
            Public ReadOnly Row, Col As Integer
            Public Sub New(r As Integer, c As Integer)
                Row = r : Col = c
            End Sub
        End Class

        Public Class CellChangingEventArgs
            Inherits CancelEventArgs
            Public ReadOnly Row, Col As Integer
            Public Sub New(r As Integer, c As Integer)
                Row = r : Col = c
            End Sub
        End Class

        Public Class LeaveCellEventArgs
            Inherits EventArgs
            Public ReadOnly Row, Col As Integer
            Public Sub New(r As Integer, c As Integer)
                Row = r : Col = c
            End Sub
        End Class

        Public Class RowColChangeEventArgs
            Inherits EventArgs
            Public ReadOnly Row, Col As Integer
            Public Sub New(r As Integer, c As Integer)
                Row = r : Col = c
            End Sub
        End Class

        Public Class LeaveRowEventArgs
            Inherits EventArgs
            Public ReadOnly Row As Integer
            Public Sub New(r As Integer)
                Row = r
            End Sub
        End Class

        Public Class EnterRowEventArgs
            Inherits EventArgs
            Public ReadOnly Row As Integer
            Public Sub New(r As Integer)
                Row = r
            End Sub
        End Class

        Public Class EditRowEventArgs
            Inherits EventArgs
            Public ReadOnly Row As Integer
            Public Sub New(r As Integer)
                Row = r
            End Sub
        End Class

        Public Class GetCellTextEventArgs
            Inherits EventArgs
            Public ReadOnly Row, Col As Integer
            Public Text As String
            Public Sub New(r As Integer, c As Integer, t As String)
                Row = r : Col = c : Text = t
            End Sub
        End Class

        Public Event CellChange As EventHandler(Of CellChangeEventArgs)
        Public Event CellChanging As EventHandler(Of CellChangingEventArgs)
        Public Event LeaveCell As EventHandler(Of LeaveCellEventArgs)
        Public Event LeaveRow As EventHandler(Of LeaveRowEventArgs)
        Public Event EnterRow As EventHandler(Of EnterRowEventArgs)
        Public Event EditRow As EventHandler(Of EditRowEventArgs)
        Public Event GetCellText As EventHandler(Of GetCellTextEventArgs)
        Public Event RowColChange As EventHandler(Of RowColChangeEventArgs)

        Private ReadOnly store As New Dictionary(Of Long, String)
        Private ReadOnly bold As New HashSet(Of Long)
        Private ReadOnly view As New DataGridView
        Private nRows As Integer = 1
        Private nCols As Integer = 1
        Private redraw As Boolean = True

        Public Property EnterKeyMoveTo As MoveToEnum = MoveToEnum.NextRow
        Public Property DisplayRowNumber As Boolean = True
        Public Property FixedRowColStyle As FixedRowColStyleEnum
        Public Property CheckedImage As Bitmap
        Public Property UncheckedImage As Bitmap
        Public Property FrozenCols As Integer
        Public Property FrozenRows As Integer

        Public Sub New()
            view.Dock = DockStyle.Fill
            view.VirtualMode = True
            view.AllowUserToAddRows = False
            view.AllowUserToDeleteRows = False
            view.AllowUserToResizeRows = False
            view.RowHeadersWidth = 60
            view.SelectionMode = DataGridViewSelectionMode.CellSelect
            view.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            view.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Controls.Add(view)
            AddHandler view.CellValueNeeded, AddressOf ViewValueNeeded
            AddHandler view.CellValuePushed, AddressOf ViewValuePushed
            AddHandler view.CellBeginEdit, AddressOf ViewBeginEdit
            AddHandler view.CellLeave, AddressOf ViewCellLeave
            AddHandler view.CurrentCellChanged, AddressOf ViewCurrentCellChanged
            AddHandler view.RowEnter, Sub(s, e) RaiseEvent EnterRow(Me, New EnterRowEventArgs(e.RowIndex + 1))
            AddHandler view.RowLeave, Sub(s, e) RaiseEvent LeaveRow(Me, New LeaveRowEventArgs(e.RowIndex + 1))
            AddHandler view.RowPostPaint, AddressOf ViewRowPostPaint
            AddHandler view.CellFormatting, AddressOf ViewCellFormatting
            AddHandler view.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler view.KeyPress, AddressOf ViewKeyPress
            AddHandler view.PreviewKeyDown, Sub(s, e) OnPreviewKeyDown(e)
            AddHandler view.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler view.Click, Sub(s, e) OnClick(e)
            AddHandler view.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler view.Scroll, Sub(s, e) OnScroll(New ScrollEventArgs(e.Type, e.NewValue))
            AddHandler view.EditingControlShowing, AddressOf ViewEditingControlShowing
        End Sub

        Private Shared Function Key(row As Integer, col As Integer) As Long
            Return CLng(row) * 1048576L + col
        End Function

        Friend Function GetText(row As Integer, col As Integer) As String
            Dim t As String = Nothing
            If store.TryGetValue(Key(row, col), t) Then Return t
            Return ""
        End Function

        Friend Sub SetText(row As Integer, col As Integer, value As String)
            If value Is Nothing OrElse value = "" Then
                store.Remove(Key(row, col))
            Else
                store(Key(row, col)) = value
            End If
            If row = 0 AndAlso col >= 1 AndAlso col <= view.ColumnCount Then
                view.Columns(col - 1).HeaderText = value
            ElseIf redraw AndAlso row >= 1 AndAlso col >= 1 AndAlso row <= view.RowCount AndAlso col <= view.ColumnCount Then
                view.InvalidateCell(col - 1, row - 1)
            End If
        End Sub

        Friend Function GetBold(row As Integer, col As Integer) As Boolean
            Return bold.Contains(Key(row, col))
        End Function

        Friend Sub SetBold(row As Integer, col As Integer, value As Boolean)
            If value Then bold.Add(Key(row, col)) Else bold.Remove(Key(row, col))
            If redraw AndAlso row >= 1 AndAlso col >= 1 AndAlso row <= view.RowCount AndAlso col <= view.ColumnCount Then view.InvalidateCell(col - 1, row - 1)
        End Sub

        Public ReadOnly Property Cell(row As Integer, col As Integer) As Cell
            Get
                Return New Cell(Me, row, col)
            End Get
        End Property

        Public ReadOnly Property Column(col As Integer) As Column
            Get
                Return New Column(Me, col)
            End Get
        End Property

        Friend ReadOnly Property InnerView As DataGridView
            Get
                Return view
            End Get
        End Property

        ''' <summary>Rows counts the fixed header row 0 too; rows past the new count are dropped.</summary>
        Public Property Rows As Integer
            Get
                Return nRows
            End Get
            Set(value As Integer)
                If value < 1 Then value = 1
                If value < nRows Then DropKeys(Function(r, c) r >= value)
                nRows = value
                view.RowCount = nRows - 1
            End Set
        End Property

        ''' <summary>Cols counts the fixed column 0 too; columns past the new count are dropped.</summary>
        Public Property Cols As Integer
            Get
                Return nCols
            End Get
            Set(value As Integer)
                If value < 1 Then value = 1
                If value < nCols Then DropKeys(Function(r, c) c >= value)
                nCols = value
                While view.ColumnCount > nCols - 1
                    view.Columns.RemoveAt(view.ColumnCount - 1)
                End While
                While view.ColumnCount < nCols - 1
                    Dim col As New DataGridViewTextBoxColumn
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    col.HeaderText = GetText(0, view.ColumnCount + 1)
                    view.Columns.Add(col)
                End While
                view.RowCount = nRows - 1
            End Set
        End Property

        Private Sub DropKeys(drop As Func(Of Integer, Integer, Boolean))
            For Each k In store.Keys.ToList()
                If drop(CInt(k \ 1048576L), CInt(k Mod 1048576L)) Then store.Remove(k)
            Next
            bold.RemoveWhere(Function(k) drop(CInt(k \ 1048576L), CInt(k Mod 1048576L)))
        End Sub

        Public ReadOnly Property ActiveCell As Cell
            Get
                Dim c = view.CurrentCellAddress
                If c.X < 0 OrElse c.Y < 0 Then Return New Cell(Me, 1, 1)
                Return New Cell(Me, c.Y + 1, c.X + 1)
            End Get
        End Property

        Public Property AutoRedraw As Boolean
            Get
                Return redraw
            End Get
            Set(value As Boolean)
                redraw = value
                If value Then view.Invalidate()
            End Set
        End Property

        Public Shadows Property DefaultFont As Font
            Get
                Return view.DefaultCellStyle.Font
            End Get
            Set(value As Font)
                view.DefaultCellStyle.Font = value
                ' Rows must be tall enough for the font, or the cell text is clipped away.
                view.RowTemplate.Height = value.Height + 6
                For Each row As DataGridViewRow In view.Rows
                    row.Height = view.RowTemplate.Height
                Next
            End Set
        End Property

        Public Property LeftCol As Integer
            Get
                Return view.FirstDisplayedScrollingColumnIndex + 1
            End Get
            Set(value As Integer)
                If value >= 1 AndAlso value <= view.ColumnCount Then view.FirstDisplayedScrollingColumnIndex = value - 1
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                Return view.FirstDisplayedScrollingRowIndex + 1
            End Get
            Set(value As Integer)
                If value >= 1 AndAlso value <= view.RowCount Then view.FirstDisplayedScrollingRowIndex = value - 1
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return New Selection(Me)
            End Get
        End Property

        Public ReadOnly Property PageSetup As New PageSetup

        Public Sub SaveFile(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub OpenFile(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub ExportToCSV(path As String, withFixedRow As Boolean, withFixedCol As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub ExportToExcel(path As String, withFixedRow As Boolean, withFixedCol As Boolean)
            Throw New NotImplementedException()
        End Sub

        Public Sub ExportToXML(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub LoadFromXML(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub ExportToPDF(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub ExportToHTML(path As String)
            Throw New NotImplementedException()
        End Sub

        Public Function ShowPageSetupDialog() As DialogResult
            Throw New NotImplementedException()
        End Function

        Public Sub Print()
            Throw New NotImplementedException()
        End Sub

        Public Sub PrintPreview()
            Throw New NotImplementedException()
        End Sub

        Friend Sub SelectCell(row As Integer, col As Integer)
            If row >= 1 AndAlso col >= 1 AndAlso row <= view.RowCount AndAlso col <= view.ColumnCount Then
                view.CurrentCell = view(col - 1, row - 1)
            End If
            Focus()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            view.Focus()
        End Sub

        Private Sub ViewValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            e.Value = GetText(e.RowIndex + 1, e.ColumnIndex + 1)
        End Sub

        Private Sub ViewValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
            SetText(e.RowIndex + 1, e.ColumnIndex + 1, If(e.Value Is Nothing, "", e.Value.ToString()))
            RaiseEvent CellChange(Me, New CellChangeEventArgs(e.RowIndex + 1, e.ColumnIndex + 1))
        End Sub

        Private Sub ViewBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim a As New CellChangingEventArgs(e.RowIndex + 1, e.ColumnIndex + 1)
            RaiseEvent CellChanging(Me, a)
            e.Cancel = a.Cancel
            If Not a.Cancel Then RaiseEvent EditRow(Me, New EditRowEventArgs(e.RowIndex + 1))
        End Sub

        Private Sub ViewCellLeave(sender As Object, e As DataGridViewCellEventArgs)
            RaiseEvent LeaveCell(Me, New LeaveCellEventArgs(e.RowIndex + 1, e.ColumnIndex + 1))
        End Sub

        Private Sub ViewCurrentCellChanged(sender As Object, e As EventArgs)
            Dim c = view.CurrentCellAddress
            If c.X >= 0 AndAlso c.Y >= 0 Then RaiseEvent RowColChange(Me, New RowColChangeEventArgs(c.Y + 1, c.X + 1))
        End Sub

        Private Sub ViewCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso GetBold(e.RowIndex + 1, e.ColumnIndex + 1) Then
                Dim f As Font = If(view.DefaultCellStyle.Font, Font)
                e.CellStyle.Font = New Font(f, FontStyle.Bold)
            End If
        End Sub

        Private Sub ViewRowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)
            Dim t As String = GetText(e.RowIndex + 1, 0)
            If t = "" AndAlso DisplayRowNumber Then t = CStr(e.RowIndex + 1)
            Dim r As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, view.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, t, view.RowHeadersDefaultCellStyle.Font, r, view.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
        End Sub

        ' A character typed on a cell that is not being edited starts the edit with that character.
        Private Sub ViewKeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
            If e.Handled OrElse view.IsCurrentCellInEditMode OrElse Char.IsControl(e.KeyChar) Then Return
            If view.BeginEdit(True) Then
                Dim box = TryCast(view.EditingControl, TextBox)
                If box IsNot Nothing Then
                    box.Text = e.KeyChar
                    box.SelectionStart = 1
                End If
                e.Handled = True
            End If
        End Sub

        ' Keys typed into the cell editor are raised on the Grid too, as the sheet's handlers expect.
        Private Sub ViewEditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
            RemoveHandler e.Control.KeyDown, AddressOf EditorKeyDown
            RemoveHandler e.Control.KeyPress, AddressOf EditorKeyPress
            AddHandler e.Control.KeyDown, AddressOf EditorKeyDown
            AddHandler e.Control.KeyPress, AddressOf EditorKeyPress
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Private Sub EditorKeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub

        ' Enter commits and moves to the next row or column, as EnterKeyMoveTo says.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                Dim c = view.CurrentCellAddress
                If view.IsCurrentCellInEditMode Then view.EndEdit()
                If c.X >= 0 AndAlso c.Y >= 0 Then
                    If EnterKeyMoveTo = MoveToEnum.NextCol Then
                        If c.X + 1 < view.ColumnCount Then view.CurrentCell = view(c.X + 1, c.Y)
                    ElseIf c.Y + 1 < view.RowCount Then
                        view.CurrentCell = view(c.X, c.Y + 1)
                    End If
                End If
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function
    End Class

    Public Class Cell
        Private ReadOnly owner As Grid
        Private ReadOnly r, c As Integer

        Friend Sub New(grid As Grid, row As Integer, col As Integer)
            owner = grid : r = row : c = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return r
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return c
            End Get
        End Property

        Public Property Text As String
            Get
                Return owner.GetText(r, c)
            End Get
            Set(value As String)
                owner.SetText(r, c, value)
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return owner.GetBold(r, c)
            End Get
            Set(value As Boolean)
                owner.SetBold(r, c, value)
            End Set
        End Property

        Public Sub SetFocus()
            owner.SelectCell(r, c)
        End Sub
    End Class

    Public Class Column
        Private ReadOnly owner As Grid
        Private ReadOnly c As Integer

        Friend Sub New(grid As Grid, col As Integer)
            owner = grid : c = col
        End Sub

        Public Property Width As Integer
            Get
                If c = 0 Then Return owner.InnerView.RowHeadersWidth
                Return owner.InnerView.Columns(c - 1).Width
            End Get
            Set(value As Integer)
                If c = 0 Then owner.InnerView.RowHeadersWidth = Math.Max(4, value) Else owner.InnerView.Columns(c - 1).Width = Math.Max(2, value)
            End Set
        End Property
    End Class

    Public Class Selection
        Private ReadOnly owner As Grid

        Friend Sub New(grid As Grid)
            owner = grid
        End Sub

        Public Sub CutData()
            Throw New NotImplementedException()
        End Sub

        Public Sub CopyData()
            Throw New NotImplementedException()
        End Sub

        Public Sub PasteData()
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteByRow()
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertRows()
            Throw New NotImplementedException()
        End Sub
    End Class

    Public Class PageSetup
        Public Property TopMargin As Single = 1
        Public Property BottomMargin As Single = 1
        Public Property LeftMargin As Single = 1
        Public Property RightMargin As Single = 1
        Public Property PrintGridLines As Boolean = True
        Public Property CenterHorizontally As Boolean
        Public Property CenterVertically As Boolean
        Public Property Landscape As Boolean
        Public Property Zoom As Integer = 100
    End Class

End Namespace

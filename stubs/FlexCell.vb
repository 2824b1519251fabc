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
        Private ReadOnly view As New GridView With {.Owner = Me}
        Private nRows As Integer = 1
        Private nCols As Integer = 1
        Private redraw As Boolean = True

        Public Property EnterKeyMoveTo As MoveToEnum = MoveToEnum.NextRow
        Public Property DisplayRowNumber As Boolean = True
        Public Property FixedRowColStyle As FixedRowColStyleEnum
        Public Property CheckedImage As Bitmap
        Public Property UncheckedImage As Bitmap
        ''' <summary>
        ''' FrozenCols and FrozenRows are only stored in this stub, and nothing reads them, so
        ''' scrolling moves every row and column; in FlexCell they keep that many leading columns
        ''' and rows in place.
        ''' </summary>
        Public Property FrozenCols As Integer
        Public Property FrozenRows As Integer

        Public Sub New()
            view.Dock = DockStyle.Fill
            view.VirtualMode = True
            view.AllowUserToAddRows = False
            view.AllowUserToDeleteRows = False
            view.AllowUserToResizeRows = False
            view.RowHeadersWidth = 60
            view.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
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

        ' Files. The grid's own file (.flx) and its XML are one layout, read back by OpenFile and
        ' LoadFromXML: the row and column counts, then each cell with text or bold type.
        Public Sub SaveFile(path As String)
            ExportToXML(path)
        End Sub

        Public Sub OpenFile(path As String)
            LoadFromXML(path)
        End Sub

        Public Sub ExportToXML(path As String)
            Using w = Xml.XmlWriter.Create(path, New Xml.XmlWriterSettings With {.Indent = True})
                w.WriteStartElement("Grid")
                w.WriteAttributeString("Rows", CStr(nRows))
                w.WriteAttributeString("Cols", CStr(nCols))
                For Each k In store.Keys.Union(bold).OrderBy(Function(x) x)
                    w.WriteStartElement("Cell")
                    w.WriteAttributeString("Row", CStr(k \ 1048576L))
                    w.WriteAttributeString("Col", CStr(k Mod 1048576L))
                    If bold.Contains(k) Then w.WriteAttributeString("Bold", "1")
                    w.WriteString(GetText(CInt(k \ 1048576L), CInt(k Mod 1048576L)))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub

        Public Sub LoadFromXML(path As String)
            Dim doc As New Xml.XmlDocument With {.PreserveWhitespace = True}
            doc.Load(path)
            Dim root = doc.DocumentElement
            store.Clear()
            bold.Clear()
            Cols = CInt(root.GetAttribute("Cols"))
            Rows = CInt(root.GetAttribute("Rows"))
            For Each e As Xml.XmlElement In root.SelectNodes("Cell")
                Dim r = CInt(e.GetAttribute("Row")), c = CInt(e.GetAttribute("Col"))
                store(Key(r, c)) = e.InnerText
                If e.GetAttribute("Bold") = "1" Then bold.Add(Key(r, c))
            Next
            For Each col As DataGridViewColumn In view.Columns
                col.HeaderText = GetText(0, col.Index + 1)
            Next
            view.Invalidate()
        End Sub

        ''' <summary>The texts of rows 1 (0 with the fixed row) to the last row with text, and of
        ''' columns 1 (0 with the fixed column) to the last column with text.</summary>
        Private Function TextRows(withFixedRow As Boolean, withFixedCol As Boolean) As List(Of String())
            Dim lastRow = 0, lastCol = 0
            For Each k In store.Keys
                If k \ 1048576L < nRows AndAlso k Mod 1048576L < nCols AndAlso k \ 1048576L > 0 Then
                    lastRow = Math.Max(lastRow, CInt(k \ 1048576L))
                    lastCol = Math.Max(lastCol, CInt(k Mod 1048576L))
                End If
            Next
            Dim c0 = If(withFixedCol, 0, 1)
            Return Enumerable.Range(If(withFixedRow, 0, 1), lastRow + If(withFixedRow, 1, 0)).Select(
                Function(r) Enumerable.Range(c0, lastCol + 1 - c0).Select(Function(c) GetText(r, c)).ToArray()).ToList()
        End Function

        Public Sub ExportToCSV(path As String, withFixedRow As Boolean, withFixedCol As Boolean)
            File.WriteAllLines(path, TextRows(withFixedRow, withFixedCol).Select(Function(r) String.Join(",", r.Select(
                Function(t) If(t.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0, t, """" & t.Replace("""", """""") & """")))))
        End Sub

        ' A real .xls workbook (BIFF8, through NPOI): sheet row 1 holds grid row 1.
        Public Sub ExportToExcel(path As String, withFixedRow As Boolean, withFixedCol As Boolean)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook
            Dim sheet = book.CreateSheet("Sheet1")
            Dim rows = TextRows(withFixedRow, withFixedCol)
            For r = 0 To rows.Count - 1
                Dim row = sheet.CreateRow(r)
                For c = 0 To rows(r).Length - 1
                    If rows(r)(c) <> "" Then row.CreateCell(c).SetCellValue(rows(r)(c))
                Next
            Next
            Using f = File.Create(path)
                book.Write(f)
            End Using
        End Sub

        Public Sub ExportToHTML(path As String)
            Dim html As New System.Text.StringBuilder("<html><head><meta charset=""utf-8""></head><body><table border=""1"" cellspacing=""0"">" & vbLf)
            For Each r In TextRows(False, False)
                html.Append("<tr>").Append(String.Concat(r.Select(Function(t) "<td>" & Net.WebUtility.HtmlEncode(t) & "</td>"))).Append("</tr>" & vbLf)
            Next
            File.WriteAllText(path, html.Append("</table></body></html>" & vbLf).ToString())
        End Sub

        ' A plain PDF: Letter pages of ruled cells in Helvetica 9 pt, 50 rows and 7 columns a page.
        Public Sub ExportToPDF(path As String)
            Dim rows = TextRows(False, False)
            Dim enc = System.Text.Encoding.GetEncoding(28591)
            Dim pages As New List(Of String)
            For c0 = 0 To Math.Max(0, rows.Select(Function(r) r.Length).DefaultIfEmpty(0).Max() - 1) Step 7
                For r0 = 0 To Math.Max(0, rows.Count - 1) Step 50
                    Dim page As New System.Text.StringBuilder("0.5 w /F1 9 Tf" & vbLf)
                    For r = r0 To Math.Min(rows.Count, r0 + 50) - 1
                        For c = c0 To Math.Min(rows(r).Length, c0 + 7) - 1
                            Dim x = 36 + (c - c0) * 77, y = 744 - (r - r0) * 14
                            Dim t = Strings.Left(rows(r)(c), 15).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
                            page.AppendFormat("{0} {1} 77 14 re S BT {2} {3} Td ({4}) Tj ET" & vbLf, x, y, x + 2, y + 4, t)
                        Next
                    Next
                    pages.Add(page.ToString())
                Next
            Next
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Count " & pages.Count & " /Kids [" & String.Join(" ", pages.Select(Function(p, i) (4 + 2 * i) & " 0 R")) & "] >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            For i = 0 To pages.Count - 1
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * i) & " 0 R >>")
                objs.Add("<< /Length " & enc.GetByteCount(pages(i)) & " >>" & vbLf & "stream" & vbLf & pages(i) & "endstream")
            Next
            Dim pdf As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i = 0 To objs.Count - 1
                offsets.Add(enc.GetByteCount(pdf.ToString()))
                pdf.Append(i + 1).Append(" 0 obj" & vbLf).Append(objs(i)).Append(vbLf & "endobj" & vbLf)
            Next
            Dim xref = enc.GetByteCount(pdf.ToString())
            pdf.Append("xref" & vbLf & "0 " & objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer << /Size " & objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            File.WriteAllBytes(path, enc.GetBytes(pdf.ToString()))
        End Sub

        ' Printing: the page setup's margins (inches), orientation, zoom, centring and grid lines
        ' lay the used cells out on pages, down and then across, with the fixed row and column.
        ' The page setup is a small dialog of its own: Mono's asks for an installed printer first.
        Public Function ShowPageSetupDialog() As DialogResult
            Using dlg As New Form With {.Text = "Page Setup", .FormBorderStyle = FormBorderStyle.FixedDialog, .ClientSize = New Size(270, 220),
                                        .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False}
                Dim names = {"Left margin (in)", "Right margin (in)", "Top margin (in)", "Bottom margin (in)", "Zoom (%)"}
                Dim values = {PageSetup.LeftMargin, PageSetup.RightMargin, PageSetup.TopMargin, PageSetup.BottomMargin, PageSetup.Zoom}
                Dim boxes = names.Select(Function(n, i) New NumericUpDown With {.DecimalPlaces = If(i < 4, 2, 0), .Increment = If(i < 4, 0.1D, 5D),
                    .Minimum = If(i < 4, 0, 10), .Maximum = If(i < 4, 5, 400), .Value = CDec(values(i)), .Location = New Point(150, 8 + 28 * i), .Width = 100}).ToArray()
                For i = 0 To names.Length - 1
                    dlg.Controls.Add(New Label With {.Text = names(i), .Location = New Point(10, 10 + 28 * i), .AutoSize = True})
                    dlg.Controls.Add(boxes(i))
                Next
                Dim landscape As New CheckBox With {.Text = "Landscape", .Checked = PageSetup.Landscape, .Location = New Point(10, 148), .AutoSize = True}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(100, 185)}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(185, 185)}
                dlg.Controls.AddRange({landscape, ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                Dim result = dlg.ShowDialog()
                If result = DialogResult.OK Then
                    PageSetup.LeftMargin = boxes(0).Value
                    PageSetup.RightMargin = boxes(1).Value
                    PageSetup.TopMargin = boxes(2).Value
                    PageSetup.BottomMargin = boxes(3).Value
                    PageSetup.Zoom = CInt(boxes(4).Value)
                    PageSetup.Landscape = landscape.Checked
                End If
                Return result
            End Using
        End Function

        Private Function PageSettings() As Printing.PageSettings
            Return New Printing.PageSettings With {.Landscape = PageSetup.Landscape, .Margins = New Printing.Margins(
                CInt(PageSetup.LeftMargin * 100), CInt(PageSetup.RightMargin * 100), CInt(PageSetup.TopMargin * 100), CInt(PageSetup.BottomMargin * 100))}
        End Function

        ''' <summary>Draws the next page in the margins (hundredths of an inch); True while more
        ''' pages follow.</summary>
        Private Function Pager() As Func(Of Graphics, Rectangle, Boolean)
            Dim rows = TextRows(True, True)
            Dim pageRow = 1, pageCol = 1
            Return Function(g, area)
                       Dim zoom = PageSetup.Zoom / 100.0F
                       Dim h = view.RowTemplate.Height * zoom
                       Dim w = Function(c As Integer) If(c = 0, view.RowHeadersWidth, view.Columns(c - 1).Width) * zoom
                       Dim lastRow = pageRow, lastCol = pageCol, width = w(0), height = h
                       While lastCol < rows(0).Length AndAlso (lastCol = pageCol OrElse width + w(lastCol) <= area.Width)
                           width += w(lastCol) : lastCol += 1
                       End While
                       While lastRow < rows.Count AndAlso (lastRow = pageRow OrElse height + h <= area.Height)
                           height += h : lastRow += 1
                       End While
                       Dim x0 = area.Left + If(PageSetup.CenterHorizontally, (area.Width - width) / 2, 0)
                       Dim y = area.Top + If(PageSetup.CenterVertically, (area.Height - height) / 2, 0)
                       Dim font = If(view.DefaultCellStyle.Font, Me.Font)
                       Using small As New Font(font.FontFamily, font.SizeInPoints * zoom, font.Style), heavy As New Font(small, FontStyle.Bold)
                           For Each r In {0}.Concat(Enumerable.Range(pageRow, lastRow - pageRow))
                               Dim x = x0
                               For Each c In {0}.Concat(Enumerable.Range(pageCol, lastCol - pageCol))
                                   Dim cell As New RectangleF(CSng(x), CSng(y), w(c), h)
                                   If PageSetup.PrintGridLines OrElse r = 0 OrElse c = 0 Then g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                                   Dim t = rows(r)(c)
                                   If t = "" AndAlso r = 0 AndAlso c > 0 Then t = CStr(c)
                                   If t = "" AndAlso c = 0 AndAlso r > 0 AndAlso DisplayRowNumber Then t = CStr(r)
                                   g.DrawString(t, If(GetBold(r, c), heavy, small), Brushes.Black, cell, New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center})
                                   x += w(c)
                               Next
                               y += h
                           Next
                       End Using
                       If lastRow < rows.Count Then
                           pageRow = lastRow
                       Else
                           pageRow = 1 : pageCol = lastCol
                       End If
                       If pageCol < rows(0).Length Then Return True
                       pageCol = 1
                       Return False
                   End Function
        End Function

        ''' <summary>Prints on the machine's default printer.</summary>
        Public Sub Print()
            Dim doc As New Printing.PrintDocument With {.DefaultPageSettings = PageSettings(), .DocumentName = If(Parent Is Nothing, Name, Parent.Text)}
            Dim draw = Pager()
            AddHandler doc.PrintPage, Sub(sender, e) e.HasMorePages = draw(e.Graphics, e.MarginBounds)
            doc.Print()
        End Sub

        ' The preview draws the pages on images of Letter size at 100 dpi itself: Mono's own preview
        ' asks for an installed printer first.
        Public Sub PrintPreview()
            Dim draw = Pager(), more = True
            Dim page = If(PageSetup.Landscape, New Size(1100, 850), New Size(850, 1100))
            Using dlg As New Form With {.Text = "Print Preview", .Width = 900, .Height = 700, .StartPosition = FormStartPosition.CenterParent}
                Dim pages As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Gray}
                While more AndAlso pages.Controls.Count < 100
                    Dim image As New Bitmap(page.Width, page.Height)
                    image.SetResolution(100, 100)
                    Using g = Graphics.FromImage(image)
                        g.Clear(Color.White)
                        more = draw(g, Rectangle.FromLTRB(CInt(PageSetup.LeftMargin * 100), CInt(PageSetup.TopMargin * 100),
                                                          page.Width - CInt(PageSetup.RightMargin * 100), page.Height - CInt(PageSetup.BottomMargin * 100)))
                    End Using
                    pages.Controls.Add(New PictureBox With {.Image = image, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(page.Width * 3 \ 5, page.Height * 3 \ 5)})
                End While
                dlg.Controls.Add(pages)
                dlg.ShowDialog()
            End Using
        End Sub

        ''' <summary>Moves the rows from fromRow on by count rows, down for an insert or up over the
        ''' rows above for a delete (those are dropped), and changes Rows by count.</summary>
        Friend Sub MoveRows(fromRow As Integer, count As Integer)
            Dim keep = Function(k As Long) k \ 1048576L < fromRow + Math.Min(count, 0) OrElse k \ 1048576L >= fromRow
            Dim map = Function(k As Long) If(k \ 1048576L >= fromRow, k + count * 1048576L, k)
            Dim texts = store.Where(Function(p) keep(p.Key)).ToList()
            Dim heavy = bold.Where(keep).Select(map).ToList()
            store.Clear()
            bold.Clear()
            For Each p In texts
                store(map(p.Key)) = p.Value
            Next
            bold.UnionWith(heavy)
            Rows = nRows + count
            view.Invalidate()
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

        ' Enter commits and moves to the next row or column, as EnterKeyMoveTo says; the inner view
        ' hands Enter here, from the cell editor too.
        Private Function MoveOnEnter() As Boolean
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
        End Function

        Private Class GridView
            Inherits DataGridView
            Friend Owner As Grid

            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If keyData = Keys.Enter Then Return Owner.MoveOnEnter()
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
                If e.KeyData = Keys.Enter Then Return Owner.MoveOnEnter()
                Return MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class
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

    ''' <summary>The selected block of cells (the active cell when nothing else is selected).</summary>
    Public Class Selection
        Private ReadOnly owner As Grid
        Private ReadOnly first, last As Point

        Friend Sub New(grid As Grid)
            owner = grid
            Dim cells = grid.InnerView.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(c) New Point(c.ColumnIndex + 1, c.RowIndex + 1)).ToList()
            If cells.Count = 0 Then cells.Add(New Point(grid.ActiveCell.Col, grid.ActiveCell.Row))
            first = New Point(cells.Min(Function(p) p.X), cells.Min(Function(p) p.Y))
            last = New Point(cells.Max(Function(p) p.X), cells.Max(Function(p) p.Y))
        End Sub

        ' The clipboard holds the block as tab-separated lines.
        Public Sub CopyData()
            Clipboard.SetText(String.Join(vbCrLf, Enumerable.Range(first.Y, last.Y - first.Y + 1).Select(
                Function(r) String.Join(vbTab, Enumerable.Range(first.X, last.X - first.X + 1).Select(Function(c) owner.GetText(r, c))))))
        End Sub

        Public Sub CutData()
            CopyData()
            For r = first.Y To last.Y
                For c = first.X To last.X
                    owner.SetText(r, c, "")
                Next
            Next
        End Sub

        ' Pastes from the block's first cell; what falls outside the grid is left out.
        Public Sub PasteData()
            Dim lines = Clipboard.GetText().Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf)
            For i = 0 To lines.Length - 1
                Dim fields = lines(i).Split(ControlChars.Tab)
                For j = 0 To fields.Length - 1
                    If first.Y + i < owner.Rows AndAlso first.X + j < owner.Cols Then owner.SetText(first.Y + i, first.X + j, fields(j))
                Next
            Next
        End Sub

        Public Sub DeleteByRow()
            owner.MoveRows(last.Y + 1, first.Y - last.Y - 1)
        End Sub

        ''' <summary>Inserts as many blank rows as the block has, above it.</summary>
        Public Sub InsertRows()
            owner.MoveRows(first.Y, last.Y - first.Y + 1)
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

' Stand-in for Excel's automation object, CreateObject("Excel.Application"), not to be had here.
' Only what Module1.Open1 calls: Workbooks.Open, Visible, Worksheets(1), Cells(r, c).Value, Close
' and Quit. It really reads the workbook file (.xls or .xlsx) through NPOI.
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

Namespace Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(path As String) As Workbook
            Return New Workbook(path)
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly book As IWorkbook

        Friend Sub New(path As String)
            Using f = File.OpenRead(path)
                book = WorkbookFactory.Create(f)
            End Using
        End Sub

        ''' <summary>Sheets count from 1, as in Excel.</summary>
        Public ReadOnly Property Worksheets(index As Integer) As Worksheet
            Get
                Return New Worksheet(book.GetSheetAt(index - 1))
            End Get
        End Property

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            book.Close()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As ISheet

        Friend Sub New(s As ISheet)
            sheet = s
        End Sub

        ''' <summary>Rows and columns count from 1, as in Excel.</summary>
        Public ReadOnly Property Cells(row As Integer, col As Integer) As Range
            Get
                Dim r = sheet.GetRow(row - 1)
                Return New Range(If(r Is Nothing, Nothing, r.GetCell(col - 1)))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly cell As ICell

        Friend Sub New(c As ICell)
            cell = c
        End Sub

        ''' <summary>Text, a number, a Boolean, or Nothing for an empty cell.</summary>
        Public ReadOnly Property Value As Object
            Get
                If cell Is Nothing Then Return Nothing
                Dim type = If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
                Select Case type
                    Case CellType.Numeric : Return cell.NumericCellValue
                    Case CellType.Boolean : Return cell.BooleanCellValue
                    Case CellType.String : Return cell.StringCellValue
                    Case Else : Return Nothing
                End Select
            End Get
        End Property
    End Class

End Namespace

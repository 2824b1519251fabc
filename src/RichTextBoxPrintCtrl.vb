Imports System.Drawing.Printing

Namespace RichTextBoxPrintCtrl

    ''' <summary>
    ''' A RichTextBox that prints its text page by page through its own PrintDocument.
    ''' </summary>
    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        Private WithEvents m_PrintDocument As New PrintDocument
        Private printFrom As Integer

        Public ReadOnly Property PrintDocument As PrintDocument
            Get
                Return m_PrintDocument
            End Get
        End Property

        ''' <summary>Prints the text on the printer that PrintDocument.PrinterSettings name.</summary>
        Public Sub SelPrint()
            m_PrintDocument.Print()
        End Sub

        Private Sub m_PrintDocument_BeginPrint(sender As Object, e As PrintEventArgs) Handles m_PrintDocument.BeginPrint
            printFrom = 0
        End Sub

        ' Each page takes as many whole lines as fit inside the margins; the rest goes on the next.
        Private Sub m_PrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs) Handles m_PrintDocument.PrintPage
            Dim rest As String = Me.Text.Substring(printFrom)
            Dim chars, lines As Integer
            Using format As New StringFormat(StringFormatFlags.LineLimit)
                e.Graphics.MeasureString(rest, Me.Font, New SizeF(e.MarginBounds.Width, e.MarginBounds.Height), format, chars, lines)
                e.Graphics.DrawString(rest.Substring(0, chars), Me.Font, Brushes.Black, e.MarginBounds, format)
            End Using
            printFrom += chars
            e.HasMorePages = chars > 0 AndAlso printFrom < Me.Text.Length
        End Sub

    End Class

End Namespace

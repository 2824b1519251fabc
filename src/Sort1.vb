Imports FlexCell

''' <summary>
''' Edit > Sort: picks the column SortCol of the active sheet, then GenSort1 places the sorted rows
''' in a new sheet.
''' </summary>
Public Class Sort1

    Private Sub Sort1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        ColumnTitles(ComboBox1)
        If SortCol >= 1 And SortCol <= ComboBox1.Items.Count Then
            ComboBox1.SelectedIndex = SortCol - 1
        ElseIf ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the active sheet's column titles from row 1, up to the first blank one, as ReadGrid
    ''' counts its columns. Item k - 1 is column k.
    ''' </summary>
    Friend Shared Sub ColumnTitles(ByVal List1 As ComboBox)
        Dim col As Integer
        On Error GoTo line1
        If Main Is Nothing Then Exit Sub
        Dim myGrid As Grid = MDIForm1.ActiveMdiChild.ActiveControl
        If myGrid Is Nothing Then Exit Sub
        For col = 1 To 100
            If myGrid.Cell(1, col).Text = "" Then Exit For
            List1.Items.Add(col & " - " & myGrid.Cell(1, col).Text)
        Next
        Exit Sub
line1:
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        SortCol = ComboBox1.SelectedIndex + 1
        Me.Close()
        GenSort1()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

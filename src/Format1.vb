''' <summary>
''' Options > Format: sets the precision Prec1 and rewrites the active sheet through ReadGrid,
''' FormatData and PlaceText.
''' </summary>
Public Class Format1

    Private Sub Format1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        ComboBox1.Items.Clear()
        For i = 0 To 6
            ComboBox1.Items.Add(i)
        Next
        If Prec1 >= 0 And Prec1 <= 6 Then ComboBox1.SelectedIndex = Prec1 Else ComboBox1.SelectedIndex = 3
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Prec1 = ComboBox1.SelectedIndex
        Me.Close()
        ReadGrid()
        ' A sheet ReadGrid refuses gives Num = 0; it is left as it is.
        If Num < 1 Then Exit Sub
        FormatData()
        PlaceText()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

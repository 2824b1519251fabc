''' <summary>
''' Options > Statistics: CalcStats1 over one column of the active sheet, read through ReadGrid.
''' </summary>
Public Class Stats1

    Private Sub Stats1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        Sort1.ColumnTitles(ComboBox1)
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'Calculate
        Dim col, row As Integer
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = "" : TextBox5.Text = ""
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        col = ComboBox1.SelectedIndex + 1
        ReadGrid()
        If Num < 1 Then Exit Sub
        ' CalcStats1 works on Min1(1 .. Num), which ReadGrid fills from XCol.
        For row = 1 To Num
            Min1(row) = Val(DataB(col, row))
        Next
        CalcStats1()
        TextBox1.Text = MaxVal1
        TextBox2.Text = MinVal1
        TextBox3.Text = Mean1
        TextBox4.Text = Median1
        TextBox5.Text = StdDev1
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

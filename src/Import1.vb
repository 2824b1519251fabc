''' <summary>
''' File > Import Text File: a delimited text file into a new sheet through Open1, with the chosen
''' Delimiter1 and Skip1 (lines before line Skip1 are left out).
''' </summary>
Public Class Import1

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click 'Browse
        OpenFileDialog1.Filter = "Text Files (*.txt)|*.txt|Data Files (*.dat)|*.dat|CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then TextBox1.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RadioButton1.Checked Then Delimiter1 = vbTab
        If RadioButton2.Checked Then Delimiter1 = ","
        If RadioButton3.Checked Then Delimiter1 = ";"
        If RadioButton4.Checked Then Delimiter1 = " "
        If RadioButton5.Checked Then Delimiter1 = TextBox2.Text
        Skip1 = NumericUpDown1.Value
        Filename1 = TextBox1.Text
        Filter1 = 3
        Me.Close()
        Open1(Filename1, Delimiter1, Skip1, Filter1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

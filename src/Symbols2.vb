''' <summary>
''' Options > Symbols > Symbols...: the plot symbols' size SymbSize1 and fill SymbolSolid.
''' </summary>
Public Class Symbols2

    Private Sub Symbols2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If SymbSize1 >= NumericUpDown1.Minimum And SymbSize1 <= NumericUpDown1.Maximum Then NumericUpDown1.Value = SymbSize1
        CheckBox1.Checked = SymbolSolid
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SymbSize1 = NumericUpDown1.Value
        SymbolSolid = CheckBox1.Checked
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

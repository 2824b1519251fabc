''' <summary>
''' Options > Define Columns for Log Plot: the column numbers ReadGridLog reads a log sheet by.
''' </summary>
Public Class DefColsLog

    Private Sub DefColsLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        NumericUpDown1.Value = DepthCol
        NumericUpDown2.Value = PatternCol
        NumericUpDown3.Value = Color2Col
        NumericUpDown4.Value = TextCol
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DepthCol = NumericUpDown1.Value
        PatternCol = NumericUpDown2.Value
        Color2Col = NumericUpDown3.Value
        TextCol = NumericUpDown4.Value
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

Imports System.Drawing.Drawing2D

''' <summary>
''' The pen and fill of the plots' drawing tools: line width (LineWidth1), line style (LineStyle1)
''' and fill pattern (FillPat1); Cancel sets Cancel1 to -1.
''' </summary>
Public Class boxoptions1

    Private Sub boxoptions1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange([Enum].GetNames(GetType(DashStyle)).Where(Function(n) n <> "Custom").ToArray())
        ComboBox2.Items.Clear()
        ComboBox2.Items.AddRange([Enum].GetNames(GetType(HatchStyle)).Distinct().ToArray())
        If LineWidth1 >= 1 And LineWidth1 <= 20 Then NumericUpDown1.Value = LineWidth1
        ComboBox1.SelectedItem = LineStyle1.ToString()
        ComboBox2.SelectedItem = FillPat1.ToString()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LineWidth1 = NumericUpDown1.Value
        If ComboBox1.SelectedItem IsNot Nothing Then LineStyle1 = [Enum].Parse(GetType(DashStyle), ComboBox1.SelectedItem)
        If ComboBox2.SelectedItem IsNot Nothing Then FillPat1 = [Enum].Parse(GetType(HatchStyle), ComboBox2.SelectedItem)
        Cancel1 = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cancel1 = -1
        Me.Close()
    End Sub
End Class

''' <summary>
''' File > Import Text Data on the log plot: how the curve in the delimited file CurveFile is drawn
''' (depth in field PlotColDepth1, value in field CurveCol1, NumHead1 header lines). OK sets the
''' curve globals PlotCurve1 reads, Cancel sets Cancel1 to -1.
''' </summary>
Public Class Curveplot2

    Private Sub Curveplot2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = CurveTitle1
        TextBox2.Text = Unit1c
        TextBox3.Text = Math.Max(PlotColDepth1, 1)
        TextBox4.Text = Math.Max(CurveCol1, 2)
        TextBox5.Text = NumHead1
        TextBox6.Text = GlobYMin
        TextBox7.Text = GlobYMax
        TextBox8.Text = StepDepth1
        TextBox9.Text = NullDepth1
        ComboBox1.SelectedIndex = Math.Max(PlotCol1, 1) - 1
        ComboBox2.SelectedIndex = Math.Max(ComboBox2.Items.IndexOf(CurveChartType1 & ""), 0)
        CheckBox1.Checked = CurveGrid1
        CheckBox2.Checked = PlotTitle1
        CheckBox3.Checked = PlotUnits1
        CheckBox4.Checked = PlotOverlay1
        CheckBox5.Checked = PlotScale1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CurveTitle1 = TextBox1.Text
        Unit1c = TextBox2.Text
        PlotColDepth1 = Val(TextBox3.Text)
        CurveCol1 = Val(TextBox4.Text)
        NumHead1 = Val(TextBox5.Text)
        TopDepth1 = Val(TextBox6.Text)
        BotDepth1 = Val(TextBox7.Text)
        StepDepth1 = Val(TextBox8.Text)
        NullDepth1 = Val(TextBox9.Text)
        PlotCol1 = ComboBox1.SelectedIndex + 1
        CurveChartType1 = ComboBox2.Text
        CurveGrid1 = CheckBox1.Checked
        PlotTitle1 = CheckBox2.Checked
        PlotUnits1 = CheckBox3.Checked
        PlotOverlay1 = CheckBox4.Checked
        PlotScale1 = CheckBox5.Checked
        ' PlotCurve1 reads delimited text as file type 6 (1 and 2 are LAS).
        Filter1 = 6
        Cancel1 = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cancel1 = -1
        Me.Close()
    End Sub

    ' The curve file as plain text, to find the depth and curve columns and the header lines.
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FileViewer1.ShowDialog(Me)
        FileViewer1.Dispose()
    End Sub

End Class

''' <summary>
''' File > Import LAS on the log plot: how the curve in CurveFile is drawn. The curve is the
''' CurveCol1-th value after the depth on each line of the ~A section; OK sets the curve globals
''' PlotCurve1 reads, Cancel sets Cancel1 to -1.
''' </summary>
Public Class Curveplot1

    Private Sub Curveplot1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = CurveTitle1
        TextBox2.Text = Unit1c
        TextBox3.Text = Math.Max(CurveCol1, 1)
        ' The depth range starts as the log's; -999.25 is the null value LAS files use.
        TextBox4.Text = GlobYMin
        TextBox5.Text = GlobYMax
        TextBox6.Text = StepDepth1
        TextBox7.Text = "-999.25"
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
        CurveCol1 = Val(TextBox3.Text)
        TopDepth1 = Val(TextBox4.Text)
        BotDepth1 = Val(TextBox5.Text)
        StepDepth1 = Val(TextBox6.Text)
        NullDepth1 = Val(TextBox7.Text)
        PlotCol1 = ComboBox1.SelectedIndex + 1
        CurveChartType1 = ComboBox2.Text
        CurveGrid1 = CheckBox1.Checked
        PlotTitle1 = CheckBox2.Checked
        PlotUnits1 = CheckBox3.Checked
        PlotOverlay1 = CheckBox4.Checked
        PlotScale1 = CheckBox5.Checked
        Cancel1 = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cancel1 = -1
        Me.Close()
    End Sub

    ' The curve file as plain text, to find the curve's column.
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        FileViewer1.ShowDialog(Me)
        FileViewer1.Dispose()
    End Sub

End Class

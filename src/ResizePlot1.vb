''' <summary>
''' Options > Resize on the plots: the plot size in centimetres (XplotSize across, YPlotSize down)
''' and whether the map sizes itself to the window (Autosizemap1). Cancel sets Cancel1 to -1.
''' </summary>
Public Class ResizePlot1

    Private Sub ResizePlot1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = XplotSize
        TextBox2.Text = YPlotSize
        CheckBox1.Checked = Autosizemap1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        XplotSize = Val(TextBox1.Text)
        YPlotSize = Val(TextBox2.Text)
        Autosizemap1 = CheckBox1.Checked
        Cancel1 = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cancel1 = -1
        Me.Close()
    End Sub

End Class

''' <summary>
''' Resize Plot and Paper Size of the plots: the plot's size in cm (XplotSize, YPlotSize), or
''' fitting the window (Autosizemap1); Cancel sets Cancel1 to -1.
''' </summary>
Public Class ResizePlot1

    Private Sub ResizePlot1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        NumericUpDown1.Value = If(XplotSize >= 1 And XplotSize <= 500, XplotSize, 20)
        NumericUpDown2.Value = If(YPlotSize >= 1 And YPlotSize <= 500, YPlotSize, 15)
        CheckBox1.Checked = Autosizemap1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        XplotSize = NumericUpDown1.Value
        YPlotSize = NumericUpDown2.Value
        Autosizemap1 = CheckBox1.Checked
        Cancel1 = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cancel1 = -1
        Me.Close()
    End Sub
End Class

''' <summary>
''' Plot > Drill Hole/Sample Map: the map's title, axis titles, point labels, symbol size and axis
''' limits. OK reads the active sheet (ReadGrid) and opens the map as a new MDI child,
''' XYPlot(ArrayCount3), as GenNew opens sheets.
''' </summary>
Public Class XYOpt

    Private Sub XYOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = Title11
        TextBox2.Text = AxesTitle(0)
        TextBox3.Text = AxesTitle(1)
        CheckBox1.Checked = Not CBool(NoLabels)
        RadioButton1.Checked = IDLabel1
        RadioButton2.Checked = Not IDLabel1
        If SymbSize1 >= NumericUpDown1.Minimum And SymbSize1 <= NumericUpDown1.Maximum Then NumericUpDown1.Value = SymbSize1
        ' The axis titles start as the sheet's easting and northing headings, the fixed limits at
        ' the extent of its samples.
        ReadGrid()
        If Num > 0 Then
            TextBox2.Text = ColTitle(XCol) : TextBox3.Text = ColTitle(YCol)
            TextBox4.Text = GlobXMin : TextBox5.Text = GlobXMax
            TextBox6.Text = GlobYMin : TextBox7.Text = GlobYMax
        End If
        CheckBox_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged
        RadioButton1.Enabled = CheckBox1.Checked : RadioButton2.Enabled = CheckBox1.Checked
        TextBox4.Enabled = Not CheckBox2.Checked : TextBox5.Enabled = TextBox4.Enabled
        TextBox6.Enabled = TextBox4.Enabled : TextBox7.Enabled = TextBox4.Enabled
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Title11 = TextBox1.Text
        AxesTitle(0) = TextBox2.Text
        AxesTitle(1) = TextBox3.Text
        NoLabels = Not CheckBox1.Checked
        IDLabel1 = RadioButton1.Checked
        SymbSize1 = NumericUpDown1.Value
        AutoPlotScale = CheckBox2.Checked
        MinXT1 = Val(TextBox4.Text) : MaxXT1 = Val(TextBox5.Text)
        MinYT1 = Val(TextBox6.Text) : MaxYT1 = Val(TextBox7.Text)
        GraphType = "XY Plot"
        ' ReadGrid has told the user what is wrong with the sheet when it sets CancelSelect.
        CancelSelect = False
        ReadGrid()
        If CancelSelect Then Exit Sub
        ArrayCount3 = ArrayCount3 + 1
        ReDim Preserve XYPlot(ArrayCount3)
        XYPlot(ArrayCount3) = New XYGraph1
        XYPlot(ArrayCount3).MdiParent = MDIForm1
        ' The map's Load names it after the active child, the sheet or (once shown) the map itself:
        ' it starts with the sheet's caption, so both give the sheet's name.
        XYPlot(ArrayCount3).Text = MDIForm1.ActiveMdiChild.Text
        XYPlot(ArrayCount3).Show()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

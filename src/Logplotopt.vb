''' <summary>
''' Plot > Log Plot: the log plot options. OK sets the log plot globals Section1 reads, reads the
''' active sheet with ReadGridLog and opens a new Section1 window on it.
''' </summary>
Public Class Logplotopt

    Private Sub Logplotopt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The depth range starts as the sheet's first and last depth.
        ReadGridLog()
        TextBox1.Text = Title11
        If Num > 0 Then
            TextBox2.Text = GlobDepth(1)
            TextBox3.Text = GlobDepth(Num)
        End If
        ComboBox1.SelectedItem = If(GlobUnit1 = "", "m", GlobUnit1)
        ComboBox2.SelectedItem = If(GlobTemplate = "Two", "Two", "Single")
        ComboBox3.SelectedItem = If(GlobHead1 = "", "None", GlobHead1)
        NumericUpDown1.Value = Math.Max(1, GlobPages)
        CheckBox1.Checked = GlobContinuousLog
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Title11 = TextBox1.Text
        GlobYMin = Val(TextBox2.Text)
        GlobYMax = Val(TextBox3.Text)
        GlobUnit1 = ComboBox1.Text
        GlobUnit2 = ComboBox1.Text
        GlobTemplate = ComboBox2.Text
        GlobHead1 = ComboBox3.Text
        GlobPages = NumericUpDown1.Value
        GlobContinuousLog = CheckBox1.Checked
        Plotfromspread = True
        ' ReadGridLog has told the user what is wrong with the sheet when it sets CancelSelect.
        CancelSelect = False
        ReadGridLog()
        If CancelSelect Or Num = 0 Then Exit Sub
        Close()
        ' As GenNew does for sheets: the new window is the next of Section1Form.
        ArrayCount2 = ArrayCount2 + 1
        ReDim Preserve Section1Form(ArrayCount2)
        Section1Form(ArrayCount2) = New Section1
        Section1Form(ArrayCount2).MdiParent = MDIForm1
        ' Section1's Load names it after the active child, which is by then the new window.
        Section1Form(ArrayCount2).Text = MDIForm1.ActiveMdiChild.Text
        Section1Form(ArrayCount2).Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

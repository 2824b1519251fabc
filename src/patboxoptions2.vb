''' <summary>
''' Options > Log Pattern: the log plot's pattern symbol, a character GlobPatType of the font
''' GlobPatFont at size GlobPatSize.
''' </summary>
Public Class patboxoptions2

    ''' <summary>
    ''' Lists every installed font family, replaces a stored font, size or character that is empty
    ''' or out of the spinners' ranges, and only then loads the controls and draws the preview.
    ''' </summary>
    Private Sub patboxoptions2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        For Each family As FontFamily In FontFamily.Families
            ComboBox1.Items.Add(family.Name)
        Next
        ' The log plot starts with WingDings, size 12, character 108.
        If GlobPatFont = "" Then GlobPatFont = "WingDings"
        ' Setting a NumericUpDown's Value outside its Minimum to Maximum range throws, so these
        ' checks run before the assignments below; the repair writes the shared value itself, so
        ' it stays even if the window is then closed with Button2.
        If GlobPatSize < NumericUpDown1.Minimum Or GlobPatSize > NumericUpDown1.Maximum Then GlobPatSize = 12
        If GlobPatType < NumericUpDown2.Minimum Or GlobPatType > NumericUpDown2.Maximum Then GlobPatType = 108
        ComboBox1.Text = GlobPatFont
        NumericUpDown1.Value = GlobPatSize
        NumericUpDown2.Value = GlobPatType
        ShowPattern()
    End Sub

    Private Sub ShowPattern()
        Label4.Font = New Font(ComboBox1.Text, NumericUpDown1.Value, FontStyle.Regular, GraphicsUnit.Pixel)
        Label4.Text = Chr(NumericUpDown2.Value)
    End Sub

    Private Sub Pattern_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged, NumericUpDown1.ValueChanged, NumericUpDown2.ValueChanged
        ' Skips redrawing while Load is still filling the controls, before the form is shown.
        If Me.Visible Then ShowPattern()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GlobPatFont = ComboBox1.Text
        GlobPatSize = NumericUpDown1.Value
        GlobPatType = NumericUpDown2.Value
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

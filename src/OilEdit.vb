''' <summary>
''' Options > Header > Oil: the header fields the log plot writes into its header strip. OK keeps
''' them in the Glob header fields, Cancel sets CancelSelect to -1.
''' </summary>
Public Class OilEdit

    Private Sub OilEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = GlobBoreHole1
        TextBox2.Text = GlobProject1
        TextBox3.Text = GlobField1
        TextBox4.Text = GlobMud1
        TextBox5.Text = GlobRw1
        TextBox6.Text = GlobLoc1
        TextBox7.Text = GlobLat1
        TextBox8.Text = GlobLong1
        TextBox9.Text = GlobLogged1
        TextBox10.Text = GlobDate1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GlobBoreHole1 = TextBox1.Text
        GlobProject1 = TextBox2.Text
        GlobField1 = TextBox3.Text
        GlobMud1 = TextBox4.Text
        GlobRw1 = TextBox5.Text
        GlobLoc1 = TextBox6.Text
        GlobLat1 = TextBox7.Text
        GlobLong1 = TextBox8.Text
        GlobLogged1 = TextBox9.Text
        GlobDate1 = TextBox10.Text
        CancelSelect = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CancelSelect = -1
        Me.Close()
    End Sub

End Class

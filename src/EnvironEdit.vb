''' <summary>
''' Options > Header > Environmental: the header fields the log plot writes into its header strip. OK keeps
''' them in the Glob header fields, Cancel sets CancelSelect to -1.
''' </summary>
Public Class EnvironEdit

    Private Sub EnvironEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = GlobBoreHole1
        TextBox2.Text = GlobEquip1
        TextBox3.Text = GlobLoc1
        TextBox4.Text = GlobGroundLev1
        TextBox5.Text = GlobClient1
        TextBox6.Text = GlobDate1
        TextBox7.Text = GlobProject1
        TextBox8.Text = GlobTitle1
        TextBox9.Text = GlobLogged1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GlobBoreHole1 = TextBox1.Text
        GlobEquip1 = TextBox2.Text
        GlobLoc1 = TextBox3.Text
        GlobGroundLev1 = TextBox4.Text
        GlobClient1 = TextBox5.Text
        GlobDate1 = TextBox6.Text
        GlobProject1 = TextBox7.Text
        GlobTitle1 = TextBox8.Text
        GlobLogged1 = TextBox9.Text
        CancelSelect = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CancelSelect = -1
        Me.Close()
    End Sub

End Class

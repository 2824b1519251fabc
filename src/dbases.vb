''' <summary>
''' Databases > Database Options: the paths of the six database programs the Databases menu
''' starts (in the menu's order). A database item whose program does not start shows this window.
''' The paths are saved with the other settings on exit.
''' </summary>
Public Class dbases

    Private Sub dbases_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = dbasePathemin
        TextBox2.Text = dbasePathgchem
        TextBox3.Text = dbasePathmin
        TextBox4.Text = dbasePathrfmin
        TextBox5.Text = dbasePathpet
        TextBox6.Text = dbasePathxrd
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dbasePathemin = TextBox1.Text
        dbasePathgchem = TextBox2.Text
        dbasePathmin = TextBox3.Text
        dbasePathrfmin = TextBox4.Text
        dbasePathpet = TextBox5.Text
        dbasePathxrd = TextBox6.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' Help > Update: the installed version, and the way to the home page, where newer versions are
''' offered (opened through the shell, as Help > Internet Home Page does).
''' </summary>
Public Class Webconn

    Private Sub Webconn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Text = "Installed version: " & My.Application.Info.Version.ToString
        Label2.Text = "Newer versions are offered on the program's home page."
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MDIForm1.ToolStripMenuItem15.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

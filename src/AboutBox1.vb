''' <summary>
''' Help > About: the program's name, version, copyright and company, as the
''' assembly gives them through My.Application.Info.
''' </summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "About " & My.Application.Info.Title
        Label1.Text = My.Application.Info.ProductName
        Label2.Text = "Version " & My.Application.Info.Version.ToString
        Label3.Text = My.Application.Info.Copyright
        Label4.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class

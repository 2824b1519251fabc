''' <summary>
''' Edit > Search: finds and replaces whole cell texts in the active sheet through Module1's
''' GenSearch1, ReplaceT and ReplaceAllT, which read Search1 and Replace1.
''' </summary>
Public Class SearchFor

    Private Sub SearchFor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = Search1
        TextBox2.Text = Replace1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'Find Next
        Search1 = TextBox1.Text
        CancelSearch = False
        GenSearch1(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click 'Replace
        Search1 = TextBox1.Text
        Replace1 = TextBox2.Text
        ReplaceT()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click 'Replace All
        Search1 = TextBox1.Text
        Replace1 = TextBox2.Text
        CancelSearch = False
        ReplaceAllT()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        CancelSearch = True
        Me.Close()
    End Sub

End Class

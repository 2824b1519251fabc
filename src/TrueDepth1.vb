Imports System.Math

''' <summary>
''' True vertical depth calculator: the vertical depth reached by a hole of the drilled length at
''' an inclination below the horizontal (90 is straight down), depth = length * sin(inclination).
''' </summary>
Public Class TrueDepth1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'Calculate
        Dim Length1, Incl1 As Double
        Length1 = Val(TextBox1.Text)
        Incl1 = Val(TextBox2.Text) * PI / 180
        TextBox3.Text = Format(Length1 * Abs(Sin(Incl1)), "0.00")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

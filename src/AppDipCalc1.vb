Imports System.Math

''' <summary>
''' Apparent dip calculator: the dip seen in a section from the true dip and the angle between
''' the strike and the section line, tan(apparent) = tan(true) * sin(angle).
''' </summary>
Public Class AppDipCalc1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'Calculate
        Dim TrueDip, Angle1 As Double
        TrueDip = Val(TextBox1.Text) * PI / 180
        Angle1 = Val(TextBox2.Text) * PI / 180
        TextBox3.Text = Format(Atan(Tan(TrueDip) * Abs(Sin(Angle1))) * 180 / PI, "0.0")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XYOpt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Label() With {.Text = "Title:", .Location = New Point(12, 15), .AutoSize = True}
        Me.TextBox1 = New TextBox() With {.Location = New Point(110, 12), .Width = 250}
        Me.Label2 = New Label() With {.Text = "X axis title:", .Location = New Point(12, 45), .AutoSize = True}
        Me.TextBox2 = New TextBox() With {.Location = New Point(110, 42), .Width = 250}
        Me.Label3 = New Label() With {.Text = "Y axis title:", .Location = New Point(12, 75), .AutoSize = True}
        Me.TextBox3 = New TextBox() With {.Location = New Point(110, 72), .Width = 250}
        Me.CheckBox1 = New CheckBox() With {.Text = "Point labels:", .Location = New Point(12, 102), .AutoSize = True}
        Me.RadioButton1 = New RadioButton() With {.Text = "ID", .Location = New Point(130, 100), .Size = New Size(60, 22)}
        Me.RadioButton2 = New RadioButton() With {.Text = "Name", .Location = New Point(200, 100), .Size = New Size(80, 22)}
        Me.Label4 = New Label() With {.Text = "Symbol size:", .Location = New Point(12, 135), .AutoSize = True}
        Me.NumericUpDown1 = New NumericUpDown() With {.Location = New Point(110, 132), .Width = 60, .Minimum = 4, .Maximum = 72, .Value = 16}
        Me.CheckBox2 = New CheckBox() With {.Text = "Autoscale axes", .Location = New Point(12, 165), .AutoSize = True, .Checked = True}
        Me.Label5 = New Label() With {.Text = "X min:", .Location = New Point(12, 198), .AutoSize = True}
        Me.TextBox4 = New TextBox() With {.Location = New Point(60, 195), .Width = 110}
        Me.Label6 = New Label() With {.Text = "X max:", .Location = New Point(190, 198), .AutoSize = True}
        Me.TextBox5 = New TextBox() With {.Location = New Point(240, 195), .Width = 110}
        Me.Label7 = New Label() With {.Text = "Y min:", .Location = New Point(12, 228), .AutoSize = True}
        Me.TextBox6 = New TextBox() With {.Location = New Point(60, 225), .Width = 110}
        Me.Label8 = New Label() With {.Text = "Y max:", .Location = New Point(190, 228), .AutoSize = True}
        Me.TextBox7 = New TextBox() With {.Location = New Point(240, 225), .Width = 110}
        Me.Button1 = New Button() With {.Text = "OK", .Location = New Point(190, 265), .Size = New Size(80, 26)}
        Me.Button2 = New Button() With {.Text = "Cancel", .Location = New Point(280, 265), .Size = New Size(80, 26)}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New Size(375, 305)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.CheckBox1, Me.RadioButton1, Me.RadioButton2, Me.Label4, Me.NumericUpDown1, Me.CheckBox2, Me.Label5, Me.TextBox4, Me.Label6, Me.TextBox5, Me.Label7, Me.TextBox6, Me.Label8, Me.TextBox7, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Drill Hole/Sample Map"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1, Label2, Label3, Label4, Label5, Label6, Label7, Label8 As Label
    Friend WithEvents TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7 As TextBox
    Friend WithEvents CheckBox1, CheckBox2 As CheckBox
    Friend WithEvents RadioButton1, RadioButton2 As RadioButton
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Button1, Button2 As Button
End Class

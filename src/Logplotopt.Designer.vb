<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Logplotopt
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Label() With {.Text = "Title", .Location = New Point(12, 15), .AutoSize = True}
        Me.TextBox1 = New TextBox() With {.Location = New Point(130, 12), .Size = New Size(220, 20)}
        Me.Label2 = New Label() With {.Text = "Top depth", .Location = New Point(12, 45), .AutoSize = True}
        Me.TextBox2 = New TextBox() With {.Location = New Point(130, 42), .Size = New Size(80, 20)}
        Me.Label3 = New Label() With {.Text = "Bottom depth", .Location = New Point(12, 75), .AutoSize = True}
        Me.TextBox3 = New TextBox() With {.Location = New Point(130, 72), .Size = New Size(80, 20)}
        Me.Label4 = New Label() With {.Text = "Depth unit", .Location = New Point(12, 105), .AutoSize = True}
        Me.ComboBox1 = New ComboBox() With {.Location = New Point(130, 102), .Size = New Size(80, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.ComboBox1.Items.AddRange(New Object() {"mm", "cm", "inch", "ft", "m", "mile", "km"})
        Me.Label5 = New Label() With {.Text = "Template", .Location = New Point(12, 135), .AutoSize = True}
        Me.ComboBox2 = New ComboBox() With {.Location = New Point(130, 132), .Size = New Size(80, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.ComboBox2.Items.AddRange(New Object() {"Single", "Two"})
        Me.Label6 = New Label() With {.Text = "Header", .Location = New Point(12, 165), .AutoSize = True}
        Me.ComboBox3 = New ComboBox() With {.Location = New Point(130, 162), .Size = New Size(80, 21), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.ComboBox3.Items.AddRange(New Object() {"None", "Blank", "Core", "Enviro", "Oil", "Logo"})
        Me.Label7 = New Label() With {.Text = "Pages", .Location = New Point(12, 195), .AutoSize = True}
        Me.NumericUpDown1 = New NumericUpDown() With {.Location = New Point(130, 192), .Size = New Size(80, 20), .Minimum = 1, .Maximum = 100}
        Me.CheckBox1 = New CheckBox() With {.Text = "Continuous log", .Location = New Point(130, 222), .AutoSize = True}
        Me.Button1 = New Button() With {.Text = "OK", .Location = New Point(130, 255), .Size = New Size(75, 23)}
        Me.Button2 = New Button() With {.Text = "Cancel", .Location = New Point(215, 255), .Size = New Size(75, 23), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New Size(370, 292)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Label4, Me.ComboBox1, Me.Label5, Me.ComboBox2, Me.Label6, Me.ComboBox3, Me.Label7, Me.NumericUpDown1, Me.CheckBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Log Plot Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1, Label2, Label3, Label4, Label5, Label6, Label7 As Label
    Friend WithEvents TextBox1, TextBox2, TextBox3 As TextBox
    Friend WithEvents ComboBox1, ComboBox2, ComboBox3 As ComboBox
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button1, Button2 As Button
End Class

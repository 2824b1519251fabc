<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class boxoptions1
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
        Me.Label1 = New Label() With {.Text = "Line width:", .Location = New Point(12, 16), .AutoSize = True}
        Me.NumericUpDown1 = New NumericUpDown() With {.Location = New Point(110, 13), .Width = 60, .Minimum = 1, .Maximum = 20, .Value = 1}
        Me.Label2 = New Label() With {.Text = "Line style:", .Location = New Point(12, 46), .AutoSize = True}
        Me.ComboBox1 = New ComboBox() With {.Location = New Point(110, 43), .Width = 150, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Label3 = New Label() With {.Text = "Fill pattern:", .Location = New Point(12, 76), .AutoSize = True}
        Me.ComboBox2 = New ComboBox() With {.Location = New Point(110, 73), .Width = 150, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Button1 = New Button() With {.Text = "OK", .Location = New Point(95, 110), .Size = New Size(75, 26)}
        Me.Button2 = New Button() With {.Text = "Cancel", .Location = New Point(185, 110), .Size = New Size(75, 26)}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New Size(275, 150)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.NumericUpDown1, Me.Label2, Me.ComboBox1, Me.Label3, Me.ComboBox2, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Line and Fill"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1, Label2, Label3 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents ComboBox1, ComboBox2 As ComboBox
    Friend WithEvents Button1, Button2 As Button
End Class

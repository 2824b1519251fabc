<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetTicks1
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
        Me.Label1 = New Label() With {.Text = "Number of ticks per axis:", .Location = New Point(12, 16), .AutoSize = True}
        Me.NumericUpDown1 = New NumericUpDown() With {.Location = New Point(170, 13), .Width = 60, .Minimum = 1, .Maximum = 100, .Value = 10}
        Me.Button1 = New Button() With {.Text = "OK", .Location = New Point(70, 50), .Size = New Size(75, 26)}
        Me.Button2 = New Button() With {.Text = "Cancel", .Location = New Point(155, 50), .Size = New Size(75, 26)}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New Size(245, 88)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.NumericUpDown1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Set Ticks"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Button1, Button2 As Button
End Class

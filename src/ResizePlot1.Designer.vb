<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResizePlot1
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
        Me.Label1 = New Label() With {.Text = "Width (cm):", .Location = New Point(12, 16), .AutoSize = True}
        Me.NumericUpDown1 = New NumericUpDown() With {.Location = New Point(110, 13), .Width = 70, .Minimum = 1, .Maximum = 500, .DecimalPlaces = 1}
        Me.Label2 = New Label() With {.Text = "Height (cm):", .Location = New Point(12, 46), .AutoSize = True}
        Me.NumericUpDown2 = New NumericUpDown() With {.Location = New Point(110, 43), .Width = 70, .Minimum = 1, .Maximum = 500, .DecimalPlaces = 1}
        Me.CheckBox1 = New CheckBox() With {.Text = "Fit the window", .Location = New Point(12, 74), .AutoSize = True}
        Me.Button1 = New Button() With {.Text = "OK", .Location = New Point(40, 106), .Size = New Size(75, 26)}
        Me.Button2 = New Button() With {.Text = "Cancel", .Location = New Point(125, 106), .Size = New Size(75, 26)}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New Size(215, 145)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.NumericUpDown1, Me.Label2, Me.NumericUpDown2, Me.CheckBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Resize Plot"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1, Label2 As Label
    Friend WithEvents NumericUpDown1, NumericUpDown2 As NumericUpDown
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button1, Button2 As Button
End Class

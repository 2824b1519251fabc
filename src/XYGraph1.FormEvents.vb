' Handles this form's lifecycle events. Each time the window becomes active, UpdateZOrder is
' called. Before the window closes, the user is asked whether to delete everything, and a No
' answer keeps the form open. After the close completes, the chart is disposed and then the form
' itself. The WithEvents fields let Handles clauses attach event handlers to those controls.
Partial Class XYGraph1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuItem As ToolStripMenuItem
    Friend WithEvents Line1 As Steema.TeeChart.Styles.Line
    Friend WithEvents ToolStripButton12 As ToolStripButton
    Friend WithEvents ToolStripButton13 As ToolStripButton
    Friend WithEvents Timer2 As Timer
    Friend WithEvents ToolStripMenuItem18 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As ToolStripMenuItem
    Friend WithEvents ToolStripButton14 As ToolStripButton
    Friend WithEvents ToolStripMenuItem20 As ToolStripMenuItem
    Friend WithEvents PatternsSymbolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents TrueToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FalseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As ToolStripMenuItem
    Friend WithEvents E0ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As ToolStripMenuItem
    Friend WithEvents TrueToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents FalseToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As ToolStripMenuItem
    Friend WithEvents TrueToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents FalseToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As ToolStripMenuItem
    Friend WithEvents ChangeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' This form-level field holds the close prompt. FormClosing sets it each time just before
    ''' showing the dialog.
    ''' </summary>
    Private MessageText As String

    Private Sub XYGraph1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires on the first show and again each time the user returns from another
        ' window, so this call repeats often.
        Me.UpdateZOrder()
    End Sub

    Private Sub XYGraph1_Click(sender As Object, e As EventArgs) Handles Me.Click
    End Sub

    Private Sub XYGraph1_ControlRemoved(sender As Object, e As ControlEventArgs) Handles Me.ControlRemoved
    End Sub

    ''' <summary>
    ''' The prompt appears for every close reason because e.CloseReason is never checked. That
    ''' includes an application exit triggered from code.
    ''' </summary>
    Private Sub XYGraph1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MessageText = "Exiting will delete all. Do you want to close the map and delete all?"
        Dim title As String = "Close Map?"
        Dim result As DialogResult = MessageBox.Show(MessageText, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' YesNo can only return Yes or No, so one of the two branches always runs. A Yes
        ' explicitly clears e.Cancel, so the close goes ahead even if Cancel was already set on
        ' entry.
        If result = DialogResult.Yes Then e.Cancel = False
        ' Answering No cancels the close, so the window and its chart stay open and usable. The
        ' chart is released only once the user has agreed to delete everything and the close has
        ' finished (FormClosed).
        If result = DialogResult.No Then
            e.Cancel = True
        End If
    End Sub

    Private Sub XYGraph1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The chart is disposed first, before the form, while the form is still intact.
        TChart1.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub XYGraph1_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
    End Sub
End Class

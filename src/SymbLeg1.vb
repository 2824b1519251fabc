' A form that hosts a rich text print control and lets the user open an RTF file into it, save its
' contents, copy them to the clipboard as RTF, print them, and close the form. The Load and Resize
' handlers apply the same layout, so the control follows the client area's size. The menu handlers
' share only the control's contents, so whatever was loaded or typed is what save, copy and print
' act on. Most other event handlers have empty bodies.
Option Strict Off
Option Explicit On



Friend Class SymbLeg1
	Inherits System.Windows.Forms.Form

	Private Sub SymbLeg1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

	End Sub

	Private Sub SymbLeg1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

	End Sub

	''' <summary>
	''' Lays the control out at startup. Resize repeats these exact steps, so a change here should
	''' be made there too.
	''' </summary>
	Private Sub SymbLeg1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        RichTextBoxPrintCtrl1.Width = Me.ClientRectangle.Width
        RichTextBoxPrintCtrl1.Height = Me.ClientRectangle.Height
        RichTextBoxPrintCtrl1.Top = 20
        RichTextBoxPrintCtrl1.Left = 0
        ' Caps the text the user can enter at 15,000,000 characters.
        RichTextBoxPrintCtrl1.MaxLength = 15000000
        ' Setting the right margin to the control's width makes lines wrap at the visible edge.
        RichTextBoxPrintCtrl1.RightMargin = RichTextBoxPrintCtrl1.Width
        
	End Sub

	Private Sub SymbLeg1_MouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick

	End Sub

	''' <summary>
	''' Re-runs the Load layout on every size change, so the width and the wrap margin follow the
	''' new client width.
	''' </summary>
	Private Sub SymbLeg1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		RichTextBoxPrintCtrl1.Width = Me.ClientRectangle.Width
		RichTextBoxPrintCtrl1.Height = Me.ClientRectangle.Height
		RichTextBoxPrintCtrl1.Top = 20
		RichTextBoxPrintCtrl1.Left = 0
		RichTextBoxPrintCtrl1.MaxLength = 15000000
		RichTextBoxPrintCtrl1.RightMargin = RichTextBoxPrintCtrl1.Width
	End Sub

    Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Click
        ' Any error from the dialog or the load jumps to ErrHandler, which only restores the
        ' default cursor, so no message is shown.
        On Error GoTo ErrHandler
        CommonDialog1Open.Filter = "Rich text file (*.rtf)|*.rtf|All files (*.*)|*.*"
        If CommonDialog1Open.ShowDialog() = DialogResult.OK Then RichTextBoxPrintCtrl1.LoadFile(CommonDialog1Open.FileName)
        Dim fname As Boolean = True

Exit Sub

ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click

        On Error GoTo ErrHandler

        ' Attaching PrintDocument1 lets the dialog show and edit that document's printer settings.
        ' The chosen settings are then copied onto the control's own print document before
        ' SelPrint runs.
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            'The printed text will use the printer settings from the print dialog opiton.
            RichTextBoxPrintCtrl1.PrintDocument.PrinterSettings = PrintDialog1.PrinterSettings

            'Print the document.
            RichTextBoxPrintCtrl1.SelPrint()

        End If

        Exit Sub

ErrHandler:

    End Sub

    Private Sub MainMenu1_ItemClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    End Sub

    Private Sub _mnuExit_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnuExit_2.Click
        ' Close raises FormClosing, whose handler is empty, so nothing here can cancel the close.
        Me.Close()
    End Sub

    Private Sub _mnuFile1_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnuFile1_1.Click
        On Error GoTo ErrHandler

        Dim FileName As String
        ' The wait cursor covers the dialog and the save. It is reset both after a normal finish
        ' and in ErrHandler.
        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        CommonDialog1Save.Filter = "Rich text file (*.rtf)|*.rtf|All Files (*.*)|*.*"
        If CommonDialog1Save.ShowDialog() = DialogResult.OK Then RichTextBoxPrintCtrl1.SaveFile(CommonDialog1Save.FileName)
        Cursor.Current = Windows.Forms.Cursors.Default

        Exit Sub

ErrHandler:
        Cursor.Current = Windows.Forms.Cursors.Default
        'User pressed Cancel button
        If Err.Number = 32755 Then
            CancelSelect = True
            Exit Sub
        Else
            ' FileName is reused to hold the error's message text from ErrorToString, which is
            ' then shown to the user.
            FileName = ErrorToString(Err.Number)
            MsgBox(FileName, MsgBoxStyle.Exclamation, "Save Failed Error")
        End If
    End Sub

    Private Sub _mnuFile1_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnuFile1_2.Click
        ' ----------------------------------------
        ' COPY
        '
        ' ----------------------------------------
        Dim tmpTxt As String = RichTextBoxPrintCtrl1.Rtf

        ' Clearing first drops any other formats already on the clipboard, so only this RTF text
        ' remains there.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(tmpTxt, TextDataFormat.Rtf)


    End Sub


    Private Sub mnuFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFile.Click



    End Sub

    Private Sub SymbLeg1_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

    End Sub

    Private Sub SymbLeg1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Validated

    End Sub

    Private Sub SymbLeg1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating


    End Sub

    Private Sub RichTextBoxPrintCtrl1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RichTextBoxPrintCtrl1.Click

    End Sub
End Class

''' <summary>
''' Shows a plain-text file in a rich text print control that fills the form, with menu commands to
''' open another file, save the text, copy it as RTF, print it and close. Load lays the control out
''' and reads CurveFile into it. Resize repeats the same layout, so the control keeps tracking the
''' client area. The save, copy and print commands all act on the same control's contents, so
''' whatever text was loaded or opened is what they use. Open, Save As and Print use On Error
''' handlers, so a failing dialog or file call jumps to a label instead of raising.
''' </summary>
Friend Class FileViewer1
    Inherits System.Windows.Forms.Form

    Private Sub FileViewer_Click(eventSender As Object, e As EventArgs) Handles MyBase.Click

    End Sub


    Private Sub FileViewer_OnClose(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub FileViewer_Load(eventSender As Object, e As EventArgs) Handles MyBase.Load


        ' Width is set before RightMargin further down, because RightMargin is copied from Width
        ' and would otherwise take the old size.
        Me.RichTextBoxPrintCtrl1.Width = Me.ClientRectangle.Width
        Me.RichTextBoxPrintCtrl1.Height = Me.ClientRectangle.Height
        Me.RichTextBoxPrintCtrl1.Top = 20
        Me.RichTextBoxPrintCtrl1.Left = 0

        ' Caps the control at 15,000,000 characters of text.
        Me.RichTextBoxPrintCtrl1.MaxLength = 15000000
        ' Setting RightMargin to the control's width makes lines wrap at its edge. Resize
        ' recomputes it, so wrapping follows the new width.
        Me.RichTextBoxPrintCtrl1.RightMargin = RichTextBoxPrintCtrl1.Width
        ' The file is read as plain text, so its contents appear literally rather than being
        ' interpreted as RTF.
        Me.RichTextBoxPrintCtrl1.LoadFile(CurveFile, RichTextBoxStreamType.PlainText)


    End Sub

    Private Sub FileViewer_MouseClick(eventSender As Object, e As MouseEventArgs) Handles MyBase.MouseClick

    End Sub

    Private Sub FileViewer_Resize(eventSender As Object, e As EventArgs) Handles MyBase.Resize
        ' Runs the same layout steps as Load each time the form's size changes, so the control
        ' keeps matching the client area.
        Me.RichTextBoxPrintCtrl1.Width = Me.ClientRectangle.Width
        Me.RichTextBoxPrintCtrl1.Height = Me.ClientRectangle.Height
        Me.RichTextBoxPrintCtrl1.Top = 20
        Me.RichTextBoxPrintCtrl1.Left = 0

        Me.RichTextBoxPrintCtrl1.MaxLength = 15000000
        Me.RichTextBoxPrintCtrl1.RightMargin = RichTextBoxPrintCtrl1.Width

    End Sub

    Public Sub mnuOpen_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuOpen.Click
        On Error GoTo diaerr1
        ' The first filter entry is the default, so .txt, .dat and .csv files are listed, with all
        ' files as a second choice.
        CommonDialog1Open.Filter = "Plain text file (*.txt,*.dat,*.csv)|*.txt;*.dat;*.csv|All files (*.*)|*.*"

        ' On OK the chosen file replaces the control's whole content; cancelling leaves the
        ' current text untouched. A load error jumps to diaerr1, which only restores the default
        ' cursor.
        If CommonDialog1Open.ShowDialog() = DialogResult.OK Then Me.RichTextBoxPrintCtrl1.LoadFile(CommonDialog1Open.FileName, RichTextBoxStreamType.PlainText)
        Exit Sub
diaerr1:
        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Public Sub mnuPrint_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuPrint.Click
        On Error GoTo diaerr1

        '***** To allow choosing printer/printerproperties
        PrintDialog1.Document = PrintDocument1 ' this sets the printer to be used.
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Copies the printer chosen in the dialog onto the control's own print document,
            ' because the dialog was bound to PrintDocument1 rather than to the control.
            RichTextBoxPrintCtrl1.PrintDocument.PrinterSettings = PrintDialog1.PrinterSettings
            RichTextBoxPrintCtrl1.SelPrint()

        End If

        Exit Sub

diaerr1:

        'Printer selection errors are ignored silently
        'instead of showing a blocking error message.


    End Sub


    Private Sub MainMenu1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub


    Private Sub PrintDocument1_EndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    End Sub

    Private Sub mnuExit_Click(eventSender As Object, eventArgs As EventArgs) Handles _mnuExit_2.Click
        Me.Close()
    End Sub

    Private Sub mnuSaveAs_Click(eventSender As Object, eventArgs As EventArgs) Handles _mnuFile1_1.Click
        Dim ValidFileName As String
        On Error GoTo diaerr1
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        CommonDialog1Save.Filter = "Plain text file (*.txt,*.dat,*.csv)|*.txt;*.dat;*.csv|All files (*.*)|*.*"

        ' Writes the control's text as plain text, dropping any formatting; SaveFile overwrites an
        ' existing file of the same name.
        If CommonDialog1Save.ShowDialog() = DialogResult.OK Then Me.RichTextBoxPrintCtrl1.SaveFile(CommonDialog1Save.FileName, RichTextBoxStreamType.PlainText)

        Exit Sub
diaerr1:
        System.Windows.Forms.Cursor.Current = Cursors.Default

        If Err.Number = 32755 Then
            'User chose Cancel
            CancelSelect = True
            Exit Sub
        End If
        Dim tmp As String
        ' Any other error number is turned into its message text and shown in a warning box, after
        ' which the handler returns.
        tmp = ErrorToString(Err.Number)
        MsgBox(tmp, MsgBoxStyle.Exclamation, "Save Failed Error")

    End Sub
    Private Sub mnuCopy_Click(eventSender As Object, eventArgs As EventArgs) Handles _mnuFile1_2.Click
        Dim rtf As String
        ' Takes the RTF markup of the whole control, not just the selection. Clearing the
        ' clipboard first removes any other formats, so only this RTF is offered.
        rtf = Me.RichTextBoxPrintCtrl1.Rtf
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(rtf, TextDataFormat.Rtf)
    End Sub
    Private Sub mnuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile.Click

    End Sub


    Private Sub FileViewer1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub

    Private Sub FileViewer1_Validated(sender As Object, e As EventArgs) Handles MyBase.Validated

    End Sub

    Private Sub FileViewer1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating

    End Sub

    Private Sub RichTextBoxPrintCtrl1_Click(sender As Object, e As EventArgs) Handles RichTextBoxPrintCtrl1.Click

    End Sub


End Class

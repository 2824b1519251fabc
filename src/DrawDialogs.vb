Imports System.Drawing.Drawing2D

' The plot windows' drawing dialogs (Section1 and XYGraph1 both show them). They exchange their
' values through the Module1/Module2 globals their callers read; Cancel1 (CancelSelect for text)
' is -1 after Cancel or close, 0 after OK. Each reads its globals again whenever it is shown.

''' <summary>Line width, line style and fill pattern: in LineWidth1, FillPat1; out LineWidth1,
''' LineStyle1, FillPat1.</summary>
Public Class boxoptions1
    Inherits Form
    ''' <summary>
    ''' Width runs from 1 to 20, the same range OnVisibleChanged clamps LineWidth1 into, so loading
    ''' it never throws.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As New NumericUpDown With {.Location = New Point(110, 12), .Minimum = 1, .Maximum = 20, .Width = 60}
    ''' <summary>
    ''' Holds the first five DashStyle names in enum order, so the index stored in LineStyle1 is the
    ''' DashStyle value: 0 is Solid, up to 4 for DashDotDot.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.Location = New Point(110, 42), .Width = 160, .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' Lists every HatchStyle name; FillPat1 is shown and saved by name, through ToString and
    ''' Enum.Parse.
    ''' </summary>
    Friend WithEvents ComboBox2 As New ComboBox With {.Location = New Point(110, 72), .Width = 160, .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' With DialogResult set, a click runs the Click handler and then closes a dialog shown with
    ''' ShowDialog, so no handler here calls Close.
    ''' </summary>
    Friend WithEvents Button1 As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents Button2 As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Line and Fill Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ComboBox1.Items.AddRange([Enum].GetNames(GetType(DashStyle)).Take(5).ToArray())
        ComboBox2.Items.AddRange([Enum].GetNames(GetType(HatchStyle)).Distinct().ToArray())
        Controls.AddRange({New Label With {.Text = "Line width", .Location = New Point(12, 15)}, NumericUpDown1,
                           New Label With {.Text = "Line style", .Location = New Point(12, 45)}, ComboBox1,
                           New Label With {.Text = "Fill pattern", .Location = New Point(12, 75)}, ComboBox2})
        Place(110)
    End Sub

    ''' <summary>Puts OK and Cancel at y and sizes the form to them.</summary>
    Protected Sub Place(y As Integer)
        ' patboxoptions1 calls Place again with a larger y after adding its own rows, which moves
        ' the buttons down and regrows the form.
        Button1.Location = New Point(110, y) : Button2.Location = New Point(195, y)
        Controls.AddRange({Button1, Button2})
        AcceptButton = Button1 : CancelButton = Button2
        ClientSize = New Size(290, y + 40)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Values are reloaded each time the dialog becomes visible, so one instance shown again
        ' picks up changed globals; hiding does nothing.
        If Not Visible Then Exit Sub
        ' Cancel1 is -1 from the moment the dialog shows, so closing by Esc or the title bar reads
        ' as cancel; only OK sets 0.
        Cancel1 = -1
        ' Out-of-range globals are clamped: a width of 0 shows as 1, 35 as 20, and a LineStyle1 of
        ' 7 as 4.
        NumericUpDown1.Value = Math.Max(1, Math.Min(20, CInt(LineWidth1)))
        ComboBox1.SelectedIndex = Math.Max(0, Math.Min(4, CInt(LineStyle1)))
        ComboBox2.SelectedItem = FillPat1.ToString()
    End Sub

    ''' <summary>
    ''' The Handles clause stays here; because the method is Overridable, the click reaches the
    ''' patboxoptions1 override, which calls MyBase to keep these assignments.
    ''' </summary>
    Protected Overridable Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LineWidth1 = NumericUpDown1.Value
        LineStyle1 = ComboBox1.SelectedIndex
        FillPat1 = [Enum].Parse(GetType(HatchStyle), ComboBox2.SelectedItem)
        Cancel1 = 0
    End Sub
End Class

''' <summary>The log's pattern box: the line and fill options, the line colour, and the box's top
''' and bottom depths when typed in; in also GlobNumPatBoxes, GlobLYMin/Max.</summary>
Public Class patboxoptions1
    Inherits boxoptions1
    ''' <summary>
    ''' The extra rows sit at y 105 to 225, below the base rows, which is why this constructor
    ''' places the buttons at 255.
    ''' </summary>
    Friend WithEvents CheckBox1 As New CheckBox With {.Text = "Use these depths", .Location = New Point(12, 105), .Width = 200}
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(110, 132), .Width = 80}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(110, 162), .Width = 80}
    Friend WithEvents Button3 As New Button With {.Text = "Line colour...", .Location = New Point(12, 192), .Width = 100}
    Friend Label1 As New Label With {.Location = New Point(12, 225), .Width = 270}

    ''' <summary>
    ''' The base constructor has already built the line rows and called Place(110); Place(255) then
    ''' puts OK and Cancel under the depth rows.
    ''' </summary>
    Public Sub New()
        Text = "Pattern Box"
        Controls.AddRange({CheckBox1, New Label With {.Text = "Top depth", .Location = New Point(12, 135)}, TextBox1,
                           New Label With {.Text = "Bottom depth", .Location = New Point(12, 165)}, TextBox2, Button3, Label1})
        Place(255)
    End Sub

    ''' <summary>
    ''' The base part runs first, setting Cancel1 and the line and fill rows; then the depth fields
    ''' are filled.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        CheckBox1.Checked = GlobUsePatDepths
        TextBox1.Text = GlobTopPatDepth : TextBox2.Text = GlobBotPatDepth
        ' Label1 only shows the box count and the log depth range; none of these globals is
        ' written back.
        Label1.Text = "Boxes: " & GlobNumPatBoxes & "   Depths " & GlobLYMin & " to " & GlobLYMax
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' BoxLinePatCol changes as soon as the colour dialog returns OK, so cancelling the pattern
        ' box afterwards keeps the new colour.
        Using d As New ColorDialog With {.Color = BoxLinePatCol}
            If d.ShowDialog(Me) = DialogResult.OK Then BoxLinePatCol = d.Color
        End Using
    End Sub

    ''' <summary>
    ''' There is no Handles clause: the base handler dispatches here. MyBase runs first, so Cancel1
    ''' becomes 0 and the line and fill values are saved before the depths.
    ''' </summary>
    Protected Overrides Sub Button1_Click(sender As Object, e As EventArgs)
        MyBase.Button1_Click(sender, e)
        GlobUsePatDepths = CheckBox1.Checked
        GlobTopPatDepth = Val(TextBox1.Text) : GlobBotPatDepth = Val(TextBox2.Text)
    End Sub
End Class

''' <summary>A text to place or edit: in and out GlobTextLabel; out GlobNewText{Font,Size,Bold,
''' Italic,Underline} and GlobFontColor; CancelSelect -1 on cancel.</summary>
Public Class TypeTextBox1
    Inherits Form
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(12, 12), .Size = New Size(300, 80), .Multiline = True}
    Friend WithEvents Button3 As New Button With {.Text = "Font...", .Location = New Point(12, 102)}
    Friend WithEvents Button1 As New Button With {.Text = "OK", .Location = New Point(156, 102), .DialogResult = DialogResult.OK}
    Friend WithEvents Button2 As New Button With {.Text = "Cancel", .Location = New Point(237, 102), .DialogResult = DialogResult.Cancel}
    Friend FontDialog1 As New FontDialog With {.ShowColor = True}

    Public Sub New()
        Text = "Text"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({TextBox1, Button3, Button1, Button2})
        CancelButton = Button2
        ClientSize = New Size(324, 137)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        ' This dialog signals cancel through CancelSelect, not Cancel1; it stays -1 until OK.
        CancelSelect = -1
        TextBox1.Text = GlobTextLabel
        ' In a single-line If every statement after Then is conditional, so Arial 10 in black is
        ' set only when no font name is stored yet.
        If GlobNewTextFont = "" Then GlobNewTextFont = "Arial" : GlobNewTextSize = 10 : GlobFontColor = System.Drawing.Color.Black
        ' The flags are ORed: bold and italic give Bold Or Italic, value 3.
        Dim style As FontStyle = If(GlobNewTextBold, FontStyle.Bold, 0) Or If(GlobNewTextItalic, FontStyle.Italic, 0) Or If(GlobNewTextUnderline, FontStyle.Underline, 0)
        ' Size is kept at least 1 because a Font cannot be made with a size of zero or less.
        FontDialog1.Font = New Font(GlobNewTextFont, Math.Max(1, GlobNewTextSize), style)
        FontDialog1.Color = GlobFontColor
        TextBox1.Font = FontDialog1.Font
        TextBox1.ForeColor = FontDialog1.Color
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If FontDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        TextBox1.Font = FontDialog1.Font
        TextBox1.ForeColor = FontDialog1.Color
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GlobTextLabel = TextBox1.Text
        With FontDialog1.Font
            GlobNewTextFont = .Name : GlobNewTextSize = .Size
            GlobNewTextBold = .Bold : GlobNewTextItalic = .Italic : GlobNewTextUnderline = .Underline
        End With
        GlobFontColor = FontDialog1.Color
        CancelSelect = 0
    End Sub
End Class

''' <summary>A symbol: one character of a symbol font, its colour and its rotation in degrees;
''' out NewSymbolFont, NewSymbolColor, SelSymbol (character code), GlobStrike (rotation).</summary>
Public Class Font2
    Inherits Form
    Friend WithEvents NumericUpDown1 As New NumericUpDown With {.Location = New Point(110, 12), .Minimum = 33, .Maximum = 255, .Value = 33, .Width = 60}
    Friend WithEvents NumericUpDown2 As New NumericUpDown With {.Location = New Point(110, 42), .Minimum = 0, .Maximum = 359, .Width = 60}
    Friend WithEvents Button3 As New Button With {.Text = "Font...", .Location = New Point(12, 72)}
    Friend Label1 As New Label With {.Location = New Point(190, 8), .Size = New Size(90, 80), .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle}
    Friend WithEvents Button1 As New Button With {.Text = "OK", .Location = New Point(110, 105), .DialogResult = DialogResult.OK}
    Friend WithEvents Button2 As New Button With {.Text = "Cancel", .Location = New Point(195, 105), .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' The symbol font starts as Wingdings 20 and is replaced by NewSymbolFont once a symbol has
    ''' been chosen.
    ''' </summary>
    Friend FontDialog1 As New FontDialog With {.ShowColor = True, .Font = New Font("Wingdings", 20)}

    Public Sub New()
        Text = "Symbol"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange({New Label With {.Text = "Character", .Location = New Point(12, 15)}, NumericUpDown1,
                           New Label With {.Text = "Rotation", .Location = New Point(12, 45)}, NumericUpDown2, Button3, Label1, Button1, Button2})
        AcceptButton = Button1 : CancelButton = Button2
        ClientSize = New Size(290, 140)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Not Visible Then Exit Sub
        Cancel1 = -1
        ' Both assignments after Then belong to the If, so the colour also stays as the dialog's
        ' own while NewSymbolFont is Nothing.
        If NewSymbolFont IsNot Nothing Then FontDialog1.Font = NewSymbolFont : FontDialog1.Color = NewSymbolColor
        If SelSymbol >= 33 And SelSymbol <= 255 Then NumericUpDown1.Value = SelSymbol
        ' GlobStrike is clamped to 0 to 359, so 400 shows as 359 and -10 as 0; it is not taken
        ' modulo 360.
        NumericUpDown2.Value = Math.Max(0, Math.Min(359, CInt(GlobStrike)))
        ShowSymbol()
    End Sub

    ''' <summary>
    ''' Runs on show, on a new character and after a font pick, so the preview follows the current
    ''' font, colour and code.
    ''' </summary>
    Private Sub ShowSymbol() Handles NumericUpDown1.ValueChanged
        Label1.Font = FontDialog1.Font
        Label1.ForeColor = FontDialog1.Color
        Label1.Text = Chr(NumericUpDown1.Value)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If FontDialog1.ShowDialog(Me) = DialogResult.OK Then ShowSymbol()
    End Sub

    ''' <summary>
    ''' SelSymbol receives the character code, not the character, and GlobStrike receives the
    ''' rotation in degrees.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        NewSymbolFont = FontDialog1.Font
        NewSymbolColor = FontDialog1.Color
        SelSymbol = NumericUpDown1.Value
        GlobStrike = NumericUpDown2.Value
        Cancel1 = 0
    End Sub
End Class

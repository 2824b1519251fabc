''' <summary>
''' Options > Colors > Colors...: the palette ColSet1(1 .. 14) of OLE colour values that Assign
''' Colors numbers the rows with and the plots read.
''' </summary>
Public Class Colors1

    ''' <summary>
    ''' Swatch(i) is the button for ColSet1(i); index 0 is Nothing so both arrays share the 1 to 14
    ''' numbering.
    ''' </summary>
    Private Swatch() As Button

    Private Sub Colors1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        ' The array is filled at Load, when the designer buttons exist; swapping two buttons here
        ' would swap which palette entry each one shows and saves.
        Swatch = New Button() {Nothing, Button1, Button2, Button3, Button4, Button5, Button6, Button7, Button8, Button9, Button10, Button11, Button12, Button13, Button14}
        For i = 1 To 14
            Swatch(i).BackColor = ColorTranslator.FromOle(ColSet1(i))
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all 14 swatches; a pick only recolours the clicked button, so ColSet1
    ''' stays unchanged until OK.
    ''' </summary>
    Private Sub Swatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click, Button13.Click, Button14.Click
        ColorDialog1.Color = sender.BackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then sender.BackColor = ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' OK writes every swatch back as an OLE colour; Cancel (Button16) closes without copying, so
    ''' all picks are dropped.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim i As Integer
        For i = 1 To 14
            ColSet1(i) = ColorTranslator.ToOle(Swatch(i).BackColor)
        Next
        Me.Close()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Me.Close()
    End Sub

End Class

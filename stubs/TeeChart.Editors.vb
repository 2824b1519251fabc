' Stand-in for Steema TeeChart's editors (Steema.TeeChart.Editors and .Editors.Export), not to be
' had here; the real editors are not rebuilt. ChartEditor (TChart.ShowEditor) is a plain window
' with a property grid on the chart; ExportEditor is a plain window that saves the chart as a
' picture file (PNG, JPEG, BMP or GIF).
Imports System.Drawing.Imaging
Imports GDI = System.Drawing

Namespace Steema.TeeChart.Editors

    Public Class ChartEditor
        Inherits Form

        Public Sub New(chart As Chart)
            Text = "Chart Editor"
            ClientSize = New GDI.Size(420, 520)
            StartPosition = FormStartPosition.CenterParent
            Dim grid As New PropertyGrid() With {.Dock = DockStyle.Fill, .SelectedObject = chart}
            AddHandler grid.PropertyValueChanged, Sub() chart.Parent.Draw()
            Dim close As New Button() With {.Text = "Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            Controls.Add(grid)
            Controls.Add(close)
            AcceptButton = close
            CancelButton = close
        End Sub
    End Class

End Namespace

Namespace Steema.TeeChart.Editors.Export

    Public Class ExportEditor
        Inherits Form

        Private ReadOnly chartOf As Chart
        Private ReadOnly format As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 90, .Top = 14, .Width = 150}
        Private Shared ReadOnly Formats As String() = {"PNG", "JPEG", "BMP", "GIF"}
        Private Shared ReadOnly Kinds As ImageFormat() = {ImageFormat.Png, ImageFormat.Jpeg, ImageFormat.Bmp, ImageFormat.Gif}

        Public Sub New(chart As Chart)
            chartOf = chart
            Text = "Export"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False : MinimizeBox = False
            ClientSize = New GDI.Size(260, 90)
            StartPosition = FormStartPosition.CenterParent
            format.Items.AddRange(Formats)
            format.SelectedIndex = 0
            Dim save As New Button() With {.Text = "Save...", .Left = 90, .Top = 52, .Width = 75}
            Dim close As New Button() With {.Text = "Close", .Left = 170, .Top = 52, .Width = 75, .DialogResult = DialogResult.Cancel}
            AddHandler save.Click, AddressOf SaveClick
            AddHandler close.Click, Sub() Me.Close()
            Controls.AddRange(New Control() {New Label() With {.Text = "Format:", .Left = 12, .Top = 17, .AutoSize = True}, format, save, close})
            CancelButton = close
        End Sub

        Private Sub SaveClick(sender As Object, e As EventArgs)
            Dim i As Integer = Math.Max(0, format.SelectedIndex)
            Using dlg As New SaveFileDialog()
                dlg.Filter = Formats(i) & " picture|*." & If(i = 1, "jpg", Formats(i).ToLowerInvariant())
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                SaveImage(dlg.FileName, Kinds(i))
            End Using
        End Sub

        ''' <summary>Draws the chart at its present size and saves it in the given format.</summary>
        Private Sub SaveImage(fileName As String, kind As ImageFormat)
            Using bmp As GDI.Bitmap = chartOf.Parent.Bitmap()
                bmp.Save(fileName, kind)
            End Using
        End Sub
    End Class

End Namespace

Imports System.Reflection
Imports FlexCell
Imports Logplotms
Imports Logplotms.My

' The log plot's headers, graph templates, curve tracks, axes and layout, each through its menu
' item on a log window opened from a sheet.
Public Class SectionLayoutTests

    Private Shared Function Field(plot As Section1, name As String) As Object
        Return GetType(Section1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(plot)
    End Function

    ''' <summary>A log window on a small sheet, opened with Logplotopt's OK (call on the UI thread).</summary>
    Private Shared Function NewPlot() As Section1
        Dim main = MyProject.Forms.MDIForm1
        main.Show()
        Module1.GenNew()
        Dim g = DirectCast(main.ActiveMdiChild.ActiveControl, Grid)
        Dim rows = {"Depth|Pattern|Color|Text", "0|10|2|Topsoil", "4|21|3|Clay", "10|||"}
        For r = 0 To rows.Length - 1
            Dim cells = rows(r).Split("|"c)
            For c = 0 To cells.Length - 1
                g.Cell(r + 1, c + 1).Text = cells(c)
            Next
        Next
        Dim sheet = main.ActiveMdiChild
        MyProject.Forms.Logplotopt.Show()
        MyProject.Forms.Logplotopt.Button1.PerformClick()
        FState(Val(sheet.Tag)).Edit1 = False
        sheet.Close()
        Return DirectCast(main.ActiveMdiChild, Section1)
    End Function

    ''' <summary>Texts the plot shows in its text boxes.</summary>
    Private Shared Function Texts(plot As Section1) As List(Of String)
        Return plot.TChart1.Chart.Tools.OfType(Of Steema.TeeChart.Tools.RectangleTool)().Where(Function(t) t.Active).Select(Function(t) t.Text).ToList()
    End Function

    ' Core Log: CoreEdit's fields, then Corelog1.hdr's labels and frames in the header strip.
    <Fact>
    Public Sub CoreHeaderShowsTheEnteredBorehole()
        Dim plot As Section1 = Nothing
        UiThread.Run(Sub()
                         plot = NewPlot()
                         plot.BeginInvoke(Sub() plot.CoreLogToolStripMenuItem.PerformClick())
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         MyProject.Forms.CoreEdit.TextBox1.Text = "BH-7"
                         MyProject.Forms.CoreEdit.Button1.PerformClick()
                     End Sub)
        UiThread.Pump()
        UiThread.Run(Sub()
                         Try
                             Dim shown = Texts(plot)
                             Assert.Contains("BH-7", shown)
                             Assert.Contains("Borehole:", shown)
                             Assert.True(plot.SubChartTool1.Active)
                         Finally
                             plot.Dispose()
                         End Try
                     End Sub)
    End Sub

End Class

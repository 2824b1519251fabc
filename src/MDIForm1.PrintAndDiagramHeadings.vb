Imports FlexCell
Imports Steema.TeeChart

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies fixed page settings for the report sheet types, then shows the preview. A sheet
    ''' whose GraphType matches none of the cases is previewed with whatever page setup the grid
    ''' already holds. Any exception raised here is shown in a message box instead of leaving the
    ''' handler.
    ''' </summary>
    Private Sub mnuPrintPreview_Click_1(sender As Object, e As EventArgs) Handles mnuPrintPreview.Click
        ' The Try also covers finding the active child. With no active MDI child, or a focused
        ' control that is not a Grid, the exception goes to the message box below instead of
        ' escaping the click handler.
        Try
            ' Main is only tested for Nothing. When it is Nothing, the handler applies no page
            ' settings and shows no preview.
            If Not Main Is Nothing Then
                Dim grdMain As Grid
                ' The focused control of the active child is expected to be its Grid. When there
                ' is no focused control, the handler does nothing.
                grdMain = ActiveMdiChild.ActiveControl
                If Not grdMain Is Nothing Then
                    ' Each child's Tag holds its index into FState, and Val turns the tag text
                    ' into that index. The case labels must match the stored GraphType text
                    ' exactly.
                    Select Case FState(Val(ActiveMdiChild.Tag)).GraphType
                        ' Every report type gets 0.5 margins on all sides, printed grid lines,
                        ' centring on both axes and landscape. Only Zoom differs between them.
                        Case Is = "Report-Igneous"
                            ' The same nine assignments are repeated in each of the six cases.
                            ' Changing a shared setting such as a margin means editing every case,
                            ' or the report types will start to print differently.
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 85
                            End With
                        ' Pyro/Epi and Limestones print at Zoom 90, and the other report types at
                        ' 85.
                        Case Is = "Report-Pyro/Epi"
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 90
                            End With
                        ' Metamorphic uses the same Zoom 85 as Igneous, so its block matches the
                        ' Igneous one line for line.
                        Case Is = "Report-Metamorphic"
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 85
                            End With
                        ' Sedimentary is the third case at Zoom 85, identical to Igneous and
                        ' Metamorphic.
                        Case Is = "Report-Sedimentary"
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 85
                            End With
                        ' Limestones is the second case at Zoom 90. Its block is otherwise
                        ' identical to the Sedimentary one above.
                        Case Is = "Report-Limestones"
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 90
                            End With
                        ' Ore is the last recognised type. A GraphType written by the heading
                        ' handlers below, such as QAPF-Plutonic or XY Plot, matches no case, so
                        ' such a sheet goes straight to the preview with its existing page setup.
                        Case Is = "Report-Ore"
                            With grdMain
                                .PageSetup.BottomMargin = 0.5
                                .PageSetup.TopMargin = 0.5
                                .PageSetup.LeftMargin = 0.5
                                .PageSetup.RightMargin = 0.5
                                .PageSetup.PrintGridLines = True
                                .PageSetup.CenterHorizontally = True
                                .PageSetup.CenterVertically = True
                                .PageSetup.Landscape = True
                                .PageSetup.Zoom = 85
                            End With
                    End Select
                    ' The preview runs after the settings so they appear in it. The settings stay
                    ' on the grid, so a later print from this sheet uses them too.
                    grdMain.PrintPreview()
                End If
            End If
        Catch ex As Exception
            ' Only the exception's message is shown, and the handler then returns. A failure while
            ' applying the page settings therefore means PrintPreview is never called.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Only opens the page setup dialog and prints nothing. For report sheets, the next preview
    ''' overwrites the margins, centring, orientation and zoom chosen here.
    ''' </summary>
    Private Sub PrintSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintSetupToolStripMenuItem.Click

        ' It uses the same guards as the preview handler: Main, then a focused control, then the
        ' dialog. All of it sits inside Try, so a missing child is reported instead of thrown.
        Try
            If Not Main Is Nothing Then
                Dim grdMain As Grid
                ' Assigning the focused control to a Grid variable converts it. A focused control
                ' of another type raises an exception that the Catch below reports.
                grdMain = ActiveMdiChild.ActiveControl
                If Not grdMain Is Nothing Then
                    ' The dialog's result is ignored, so OK and Cancel both end the handler
                    ' without printing. Whatever the dialog applies is left on this grid for a
                    ' later preview or print.
                    grdMain.ShowPageSetupDialog()
                End If
            End If
        Catch ex As Exception
            ' As in the other print handlers, the user sees only the message text, and nothing is
            ' retried.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Printing happens only when the page setup dialog closes with OK, so Cancel prints nothing.
    ''' The report page settings are not applied here. A print uses whatever the grid holds from the
    ''' last preview or setup.
    ''' </summary>
    Private Sub butPrint_Click_1(sender As Object, e As EventArgs) Handles butPrint.Click
        ' The Try also wraps the Print call, so a printing failure is reported in the message box.
        Try
            If Not Main Is Nothing Then
                Dim grdMain As Grid
                grdMain = ActiveMdiChild.ActiveControl
                If Not grdMain Is Nothing Then
                    ' Print runs only after the dialog returns OK, so it uses the page setup the
                    ' dialog leaves behind. For a Report-Limestones sheet previewed earlier, that
                    ' starts from the Zoom 90 the preview stored unless the user changes it.
                    If grdMain.ShowPageSetupDialog() = DialogResult.OK Then grdMain.Print()
                End If
            End If
        Catch ex As Exception
            ' The message box is the only report of a failure, and nothing is printed afterwards.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Turns row 1 of the active sheet into the heading row for the Charnockites diagram and
    ''' records that diagram as the sheet's GraphType. Columns 1 to 4 hold sample details, and
    ''' columns 5 onward hold the components. The focused control of the active child is expected to
    ''' be its Grid.
    ''' </summary>
    Private Sub CharnockitesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        ' When Main is Nothing, the sheet is left untouched and the status bar keeps its previous
        ' text.
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            ' This assignment is not inside a Try, unlike in the print handlers. With no active
            ' child, or a focused control that is not a Grid, the exception leaves the handler.
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                ' Clearing columns 1 to 100 first removes headings left by an earlier diagram with
                ' more columns. An example is F in column 8 after a QAPF diagram.
                For I = 1 To 100
                    ' Only row 1 is cleared. Sample data in rows 2 and below stays in place, so
                    ' switching diagram keeps the data and only renames the columns above it.
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' GraphType is stored before the label is set, so the status bar shows the value
                ' actually recorded for this sheet.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "Charnockites"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                ' Every handler here except the XY one writes these same four headings to columns
                ' 1 to 4. Code that reads sample details can rely on those positions whichever
                ' diagram was chosen.
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                ' Q, A and P go in columns 5 to 7, as in the QAP-Volcanic handler. Column 8 stays
                ' empty after the clearing loop, which is how a Charnockites sheet's layout
                ' differs from a QAPF one.
                grdMain.Cell(1, 5).Text = "Q"
                grdMain.Cell(1, 6).Text = "A"
                grdMain.Cell(1, 7).Text = "P"
            End If
        End If

    End Sub
    ''' <summary>
    ''' Prepares row 1 for the plutonic melilite diagram. It clears the heading row, records
    ''' Melilite-Plutonic as the sheet's GraphType, shows that in the status bar, and writes the
    ''' four sample columns followed by Mel, Ol and CPx in columns 5 to 7.
    ''' </summary>
    Private Sub MeliliteOlPxCPX_PlutonicToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                ' Clearing runs before the new headings are written. In the reverse order, the
                ' loop would wipe them out again.
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' The entry is chosen by the child's Tag, so a Tag of "2" gives Val 2 and writes
                ' FState(2).GraphType. Any earlier diagram choice stored for this sheet is
                ' overwritten.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "Melilite-Plutonic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Mel"
                grdMain.Cell(1, 6).Text = "Ol"
                grdMain.Cell(1, 7).Text = "CPx"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Headings match Melilite-Plutonic, and only the stored GraphType tells the two apart.
    ''' </summary>
    Private Sub MeliliteOlPxCPX_VolcanicToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' This string is the only difference from the plutonic handler. A change to the
                ' melilite headings has to be made in both handlers to keep them matching.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "Melilite-Volcanic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Mel"
                grdMain.Cell(1, 6).Text = "Ol"
                grdMain.Cell(1, 7).Text = "CPx"
            End If
        End If
    End Sub
    ''' <summary>
    ''' QAPF needs four components, so the headings run to column 8 instead of 7.
    ''' </summary>
    Private Sub QAPFPlutonicsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QAPF-Plutonic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Q"
                grdMain.Cell(1, 6).Text = "A"
                grdMain.Cell(1, 7).Text = "P"
                ' F in column 8 is written last. Apart from QAPF-Volcanic, every other handler
                ' leaves column 8 blank after clearing, so a column 8 heading marks a QAPF layout.
                grdMain.Cell(1, 8).Text = "F"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares row 1 for the plutonic FAP diagram. After the usual clearing and GraphType update,
    ''' it writes F, A and P in columns 5 to 7, the same letters as QAP except that F stands where Q
    ''' does.
    ''' </summary>
    Private Sub FAP_PlutonicToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "FAP-Plutonic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                ' F takes column 5 here, where the QAP and QAPF handlers put Q. The first
                ' component column therefore holds a different component depending on the diagram
                ' chosen.
                grdMain.Cell(1, 5).Text = "F"
                grdMain.Cell(1, 6).Text = "A"
                grdMain.Cell(1, 7).Text = "P"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares row 1 for the Plag-Px-Ol gabbroic diagram. It records PlagPxOl-Gabbroic and writes
    ''' Plag, Px and Ol in columns 5 to 7.
    ''' </summary>
    Private Sub PlagPxOlGabbroicRocksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' The GraphType names the components before the hyphen and has Gabbroic or UMafic
                ' after it. The other gabbroic and UMafic handlers below use the same form.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "PlagPxOl-Gabbroic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Plag"
                grdMain.Cell(1, 6).Text = "Px"
                grdMain.Cell(1, 7).Text = "Ol"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as the PlagPxOl-Gabbroic handler, except that column 7 is headed Hbl and the stored
    ''' GraphType is PlagPxHbl-Gabbroic.
    ''' </summary>
    Private Sub PlagPxHblGabbroicRocksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "PlagPxHbl-Gabbroic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Plag"
                grdMain.Cell(1, 6).Text = "Px"
                ' Hbl replaces Ol, so a sheet switched from the Ol diagram to this one keeps its
                ' column 7 values under the new heading.
                grdMain.Cell(1, 7).Text = "Hbl"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares row 1 for PlagOPxCPx-Gabbroic. It puts Plag in column 5, then OPx and CPx in
    ''' columns 6 and 7, where the other gabbroic handlers have a single Px column.
    ''' </summary>
    Private Sub PlagOPxCPxRocksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "PlagOPxCPx-Gabbroic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Plag"
                grdMain.Cell(1, 6).Text = "OPx"
                grdMain.Cell(1, 7).Text = "CPx"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the OlOPxCPx-UMafic headings. Columns 6 and 7 match PlagOPxCPx-Gabbroic, and only
    ''' column 5 (Ol instead of Plag) and the GraphType differ.
    ''' </summary>
    Private Sub OlOPxCPxRocksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "OlOPxCPx-UMafic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Ol"
                grdMain.Cell(1, 6).Text = "OPx"
                grdMain.Cell(1, 7).Text = "CPx"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the OlPxHbl-UMafic headings, Ol, Px and Hbl, in columns 5 to 7. Compared with
    ''' PlagPxHbl-Gabbroic, only column 5 changes, with Ol in place of Plag.
    ''' </summary>
    Private Sub OlPxHblRocksToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "OlPxHbl-UMafic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Ol"
                grdMain.Cell(1, 6).Text = "Px"
                grdMain.Cell(1, 7).Text = "Hbl"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same headings as the plutonic QAPF diagram, and only the stored GraphType differs.
    ''' </summary>
    Private Sub QAPFolcanicsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' Switching a sheet between the plutonic and volcanic QAPF entries rewrites
                ' identical headings, so the grid looks the same. The status bar text is the only
                ' visible sign of the switch.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QAPF-Volcanic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Q"
                grdMain.Cell(1, 6).Text = "A"
                grdMain.Cell(1, 7).Text = "P"
                grdMain.Cell(1, 8).Text = "F"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same headings as Charnockites, but the stored GraphType is QAP-Volcanic.
    ''' </summary>
    Private Sub QAP_VolcanicsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QAP-Volcanic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Q"
                grdMain.Cell(1, 6).Text = "A"
                ' Column 8 is left empty by the clearing loop. Changing a sheet from QAPF-Volcanic
                ' to this entry removes the F heading but leaves any values below it in column 8.
                grdMain.Cell(1, 7).Text = "P"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same headings as FAP-Plutonic, and only the stored GraphType differs.
    ''' </summary>
    Private Sub FAPVolcanicsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' As with the other plutonic and volcanic pairs, any change to these headings must
                ' also be made in the FAP-Plutonic handler to keep the two matching.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "FAP-Volcanic"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "F"
                grdMain.Cell(1, 6).Text = "A"
                grdMain.Cell(1, 7).Text = "P"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Component headings here are full mineral names rather than the abbreviations used for the
    ''' igneous diagrams.
    ''' </summary>
    Private Sub QuartzClayFeldspathicSandstonesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' The stored string abbreviates the components, while the headings written below
                ' spell out Quartz, Clay and Feldspar.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QtzClayFelds-Sandstones"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                ' Feldspar is in column 7 here, but in column 6 for the three sandstone handlers
                ' that follow. The same values therefore sit under different headings when a sheet
                ' is switched between them.
                grdMain.Cell(1, 5).Text = "Quartz"
                grdMain.Cell(1, 6).Text = "Clay"
                grdMain.Cell(1, 7).Text = "Feldspar"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Column 7 is headed Lithic Fragments here, while the arenite and wacke diagrams head it RF.
    ''' </summary>
    Private Sub QuartzFeldspathicLithicSandstones2ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QtzFeldsLithic-Sandstones2"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Quartz"
                grdMain.Cell(1, 6).Text = "Feldspar"
                grdMain.Cell(1, 7).Text = "Lithic Fragments"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares row 1 for QtzFeldsRF-Arenites. As in the previous handler, Quartz and Feldspar go
    ''' in columns 5 and 6, and column 7 is headed RF.
    ''' </summary>
    Private Sub QuartzfFeldspathicLithicArenitesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                FState(Val(ActiveMdiChild.Tag)).GraphType = "QtzFeldsRF-Arenites"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Quartz"
                grdMain.Cell(1, 6).Text = "Feldspar"
                grdMain.Cell(1, 7).Text = "RF"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same headings as QtzFeldsRF-Arenites, so only the stored GraphType tells a wacke sheet from
    ''' an arenite sheet.
    ''' </summary>
    Private Sub WackesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim I As Short
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            grdMain = ActiveMdiChild.ActiveControl
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' Wackes has no component prefix. The other sandstone GraphType strings name their
                ' components before the hyphen.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "Wackes"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                grdMain.Cell(1, 1).Text = "Sample #"
                grdMain.Cell(1, 2).Text = "Rockname"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                grdMain.Cell(1, 5).Text = "Quartz"
                grdMain.Cell(1, 6).Text = "Feldspar"
                grdMain.Cell(1, 7).Text = "RF"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the Insert XY Headings item. It uses ID # and Name in place of Sample # and
    ''' Rockname, with X, Y and Z as the data columns. It clears the same 100 heading columns as the
    ''' diagram handlers, so leftover component headings do not sit beside the XY columns.
    ''' </summary>
    Private Sub CartesianToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertXYHeadingsToolStripMenuItem.Click
        ' Int16 is the same type as the Short counters in the other handlers, so the loop behaves
        ' the same way.
        Dim I As Int16
        If Not Main Is Nothing Then
            Dim grdMain As Grid
            ' TryCast with the null-conditional operator gives Nothing both when there is no
            ' active child and when the focused control is not a Grid. The check below then skips
            ' the handler in either case instead of raising an exception.
            grdMain = TryCast(ActiveMdiChild?.ActiveControl, Grid)
            If Not grdMain Is Nothing Then
                For I = 1 To 100
                    grdMain.Cell(1, I).Text = ""
                Next I
                ' XY Plot contains a space, unlike every other GraphType set in this file, so any
                ' comparison with it must include that space. It also matches none of the Report
                ' cases in the preview handler.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "XY Plot"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                ' ID # and Name sit in the columns that the diagram handlers head Sample # and
                ' Rockname. Data in columns 1 and 2 keeps its position when a sheet is switched to
                ' or from XY headings.
                grdMain.Cell(1, 1).Text = "ID #"
                grdMain.Cell(1, 2).Text = "Name"
                grdMain.Cell(1, 3).Text = "Symbol"
                grdMain.Cell(1, 4).Text = "Color"
                ' X, Y and Z fill columns 5 to 7, the positions the three-component diagram
                ' handlers use for their components. Column 8 stays blank after the clearing loop.
                grdMain.Cell(1, 5).Text = "X"
                grdMain.Cell(1, 6).Text = "Y"
                grdMain.Cell(1, 7).Text = "Z"
            End If
        End If
    End Sub

    Private Sub IgneousRocksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IgneousRocksToolStripMenuItem.Click

    End Sub

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click

    End Sub
End Class

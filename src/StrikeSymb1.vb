''' <summary>
''' Lets the user pick a geology map symbol, its rotation angle and its size, and previews the
''' choice live. The choice is held in the shared globals GlobStrikePat, GlobStrikeVal and
''' GlobStrikeSize. Load fills both combo boxes and clamps the incoming angle and size. Each change
''' handler writes its global and calls PictureBox1.Refresh, whose Paint handler runs DrawStrike to
''' draw that character of the DrillSymbol font rotated about the box centre. Button1 re-reads the
''' inputs and closes, and Button2 sets Cancel1 and closes, leaving the globals and Cancel1 as the
''' form's result. DrawStrikeOnChart draws the same symbol on a TeeChart Graphics3D through
''' RotateLabel.
''' </summary>
Public Class StrikeSymb1

    'used to draw in TeeChart
    Private Sub DrawStrikeOnChart(ByVal sender As Object, ByVal e As Steema.TeeChart.Drawing.Graphics3D)

        ' The TeeChart canvas font is switched to the symbol font so that TextWidth below measures
        ' the chosen glyph at GlobStrikeSize, and RotateLabel draws it at that size.
        e.Font.Name = "DrillSymbol"
        e.Font.Size = GlobStrikeSize
        e.Font.Italic = False
        e.Font.Bold = False
        e.Font.Underline = False
        e.Font.Color = System.Drawing.Color.Black


        Dim teTopMg, teBotMg, teLeftMg, teRightMg As Single
        Dim wdMg, wdMgt, wdMga As Single
        Dim B3, B4 As Single

        Dim fontFath As New FontFamily("DrillSymbol")
        Dim fontFat As New Font(fontFath, 20, FontStyle.Regular, GraphicsUnit.Pixel)

        Dim pfb As New PointF(50, 50)
        Dim fontListSpaceb, fontListCelDesc, fontListCelAsc As Int32


        ' Font metrics come back in design units. Multiplying by the size and dividing by the em
        ' height converts them, and the Int32 assignment rounds the result. The descent is then
        ' recomputed as line spacing minus ascent.
        fontListSpaceb = fontFath.GetLineSpacing(e.Font.Style) * e.Font.Size / fontFath.GetEmHeight(e.Font.Style)
        fontListCelDesc = fontFath.GetCellDescent(e.Font.Style) * e.Font.Size / fontFath.GetEmHeight(e.Font.Style)
        fontListCelAsc = fontFath.GetCellAscent(e.Font.Style) * e.Font.Size / fontFath.GetEmHeight(e.Font.Style)
        fontListCelDesc = fontListSpaceb - fontListCelAsc

        ' All three margins take the glyph's width, so the projections below treat the symbol's
        ' box as a square of that side.
        teTopMg = e.TextWidth(Chr(GlobStrikePat))
        teLeftMg = e.TextWidth(Chr(GlobStrikePat))
        teRightMg = e.TextWidth(Chr(GlobStrikePat))

        Dim Alpha As Double
        Alpha = GlobStrikeVal

        ' B3 is the negated angle in radians and B4 is its complement. Example: GlobStrikeVal 30
        ' gives B3 ≈ -0.524 and B4 ≈ 2.094 (120°). For glyph width w, teBotMg = w(cos120° +
        ' cos(-30°)) ≈ 0.366w and wdMg = w(sin120° + sin(-30°)) ≈ 0.366w.
        B3 = -Alpha * 3.1415926 / 180
        B4 = 1.5707963 - B3
        teBotMg = teLeftMg * Math.Cos(B4) + teRightMg * Math.Cos(B3)
        wdMg = teLeftMg * Math.Sin(B4) + teRightMg * Math.Sin(B3)
        wdMga = teTopMg * Math.Cos(B4) + teRightMg * Math.Cos(B3)
        wdMgt = teTopMg * Math.Sin(B4) + teRightMg * Math.Sin(B3)

        ' Starts from the anchor (50, 50) and shifts it by halves of the rotated extents computed
        ' above.
        Dim teTopMgR As Single = 50
        Dim wdMgR As Single = 50

        teTopMgR = teTopMgR - teBotMg / 2 'coord left
        wdMgR = wdMgR + wdMg / 2 'coord bottom
        wdMgR = wdMgR - teRightMg * Math.Cos(B3) 'coord bottom

        teTopMgR = teTopMgR - (wdMga - teBotMg) / 2  'coord left
        wdMgR = wdMgR - (wdMgt - wdMg) / 2   'coord bottom


        ' RotateLabel gets the negated angle, the same sign flip used for B3.
        e.RotateLabel(teTopMgR, wdMgR, Chr(GlobStrikePat), -GlobStrikeVal)

    End Sub


    Private Sub StrikeSymb1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim J As Integer
        ' Resets the cancel flag each time the form opens, so an earlier Cancel does not carry
        ' over.
        Cancel1 = 0
        'Dip direction
        ComboBox1.Items.Add("Bedding-Dip and Strike")
        ComboBox1.Items.Add("Bedding-Approx. Dip and Strike")
        ComboBox1.Items.Add("Bedding-Folded")
        ComboBox1.Items.Add("Bedding-Horizontal")
        ComboBox1.Items.Add("Bedding-Vertical")
        ComboBox1.Items.Add("Bedding-Overturned")
        ComboBox1.Items.Add("Boudinage")
        ComboBox1.Items.Add("Cleavage-Crenulation")
        ComboBox1.Items.Add("Cleavage-Horizontal")
        ComboBox1.Items.Add("Cleavage-Inclined")
        ComboBox1.Items.Add("Cleavage-Vertical")
        ComboBox1.Items.Add("Dyke-Element")
        ComboBox1.Items.Add("Dyke-Dip and Strike")
        ComboBox1.Items.Add("Dyke-Horizontal")
        ComboBox1.Items.Add("Dyke-Vertical")
        ComboBox1.Items.Add("Fault-Dip and Strike")
        ComboBox1.Items.Add("Fault-Thrust")
        ComboBox1.Items.Add("Fault-Shear Zone")
        ComboBox1.Items.Add("Fault-Crushed Rock")
        ComboBox1.Items.Add("Fault-Strike/Slip")
        ComboBox1.Items.Add("Fault-Strike/Slip 2")
        ComboBox1.Items.Add("Fold-Anticline")
        ComboBox1.Items.Add("Fold-Syncline")
        ComboBox1.Items.Add("Fold-Complex, Showing Plunge")
        ComboBox1.Items.Add("Fold-Minor, Showing Plunge")
        ComboBox1.Items.Add("Fold-Horizontal Fold Axis")
        ComboBox1.Items.Add("Fold-Dome")
        ComboBox1.Items.Add("Foliation, Inclined")
        ComboBox1.Items.Add("Foliation, Horizontal")
        ComboBox1.Items.Add("Foliation, Vertical")
        ComboBox1.Items.Add("Foliation, Crenulated")
        ComboBox1.Items.Add("Inferred ?")
        ComboBox1.Items.Add("Joint, Inclined")
        ComboBox1.Items.Add("Joint, Vertical")
        ComboBox1.Items.Add("Lineation, Inclined")
        ComboBox1.Items.Add("Lineation, Horizontal")
        ComboBox1.Items.Add("Lineation, Pitch")
        ComboBox1.Items.Add("Unconformity")
        ComboBox1.Items.Add("Viens, Vienlets")


        ' Setting code 63 here keeps the preview matched to index 0, even if assigning Text does
        ' not raise SelectedIndexChanged.
        ComboBox1.Text = ComboBox1.Items(0)
        GlobStrikePat = 63

        ' Offers the even sizes 2 to 72, which is 36 items.
        For J = 2 To 72 Step 2
            ComboBox2.Items.Add(J)
        Next

        ' An angle outside 0 to 360 becomes 0. Assigning TextBox1.Text raises TextChanged, which
        ' writes GlobStrikeVal back from the parsed text.
        If GlobStrikeVal <= 360 And GlobStrikeVal >= 0 Then
            TextBox1.Text = GlobStrikeVal
        Else
            TextBox1.Text = "0"
            GlobStrikeVal = 0
        End If

        ' Sizes outside 8 to 72 fall back to 34, which is one of the listed values.
        If GlobStrikeSize >= 8 And GlobStrikeSize <= 72 Then
            ComboBox2.Text = GlobStrikeSize
        Else
            ComboBox2.Text = "34"
            GlobStrikeSize = 34
        End If
        PictureBox1.Refresh()
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' Val reads the leading number and gives 0 for empty or non-numeric text; for example,
        ' "45x" gives 45. The preview follows each keystroke, and out-of-range angles are only
        ' adjusted when DrawStrike paints.
        GlobStrikeVal = Val(TextBox1.Text)
        PictureBox1.Refresh()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Each list index selects a character code in the DrillSymbol font. Some entries share a
        ' code: indices 0 and 15 give 63, 7 and 30 give 80, and 25 and 35 give 92. An index with
        ' no branch, such as -1, leaves GlobStrikePat unchanged.
        If ComboBox1.SelectedIndex = 0 Then
            GlobStrikePat = 63
        End If
        If ComboBox1.SelectedIndex = 1 Then
            GlobStrikePat = 75
        End If
        If ComboBox1.SelectedIndex = 2 Then
            GlobStrikePat = 89
        End If
        If ComboBox1.SelectedIndex = 3 Then
            GlobStrikePat = 86
        End If
        If ComboBox1.SelectedIndex = 4 Then
            GlobStrikePat = 85
        End If
        If ComboBox1.SelectedIndex = 5 Then
            GlobStrikePat = 91
        End If
        If ComboBox1.SelectedIndex = 6 Then
            GlobStrikePat = 98
        End If
        If ComboBox1.SelectedIndex = 7 Then
            GlobStrikePat = 80
        End If
        If ComboBox1.SelectedIndex = 8 Then
            GlobStrikePat = 100
        End If
        If ComboBox1.SelectedIndex = 9 Then
            GlobStrikePat = 72
        End If
        If ComboBox1.SelectedIndex = 10 Then
            GlobStrikePat = 95
        End If
        If ComboBox1.SelectedIndex = 11 Then
            GlobStrikePat = 84
        End If
        If ComboBox1.SelectedIndex = 12 Then
            GlobStrikePat = 102
        End If
        If ComboBox1.SelectedIndex = 13 Then
            GlobStrikePat = 101
        End If
        If ComboBox1.SelectedIndex = 14 Then
            GlobStrikePat = 103
        End If
        If ComboBox1.SelectedIndex = 15 Then
            GlobStrikePat = 63
        End If
        If ComboBox1.SelectedIndex = 16 Then
            GlobStrikePat = 76
        End If
        If ComboBox1.SelectedIndex = 17 Then
            GlobStrikePat = 71
        End If
        If ComboBox1.SelectedIndex = 18 Then
            GlobStrikePat = 77
        End If
        If ComboBox1.SelectedIndex = 19 Then
            GlobStrikePat = 88
        End If
        If ComboBox1.SelectedIndex = 20 Then
            GlobStrikePat = 87
        End If
        If ComboBox1.SelectedIndex = 21 Then
            GlobStrikePat = 68
        End If
        If ComboBox1.SelectedIndex = 22 Then
            GlobStrikePat = 67
        End If
        If ComboBox1.SelectedIndex = 23 Then
            GlobStrikePat = 97
        End If
        If ComboBox1.SelectedIndex = 24 Then
            GlobStrikePat = 96
        End If
        If ComboBox1.SelectedIndex = 25 Then
            GlobStrikePat = 92
        End If
        If ComboBox1.SelectedIndex = 26 Then
            GlobStrikePat = 94
        End If
        If ComboBox1.SelectedIndex = 27 Then
            GlobStrikePat = 65
        End If
        If ComboBox1.SelectedIndex = 28 Then
            GlobStrikePat = 66
        End If
        If ComboBox1.SelectedIndex = 29 Then
            GlobStrikePat = 93
        End If
        If ComboBox1.SelectedIndex = 30 Then
            GlobStrikePat = 80
        End If
        If ComboBox1.SelectedIndex = 31 Then
            GlobStrikePat = 83
        End If
        If ComboBox1.SelectedIndex = 32 Then
            GlobStrikePat = 74
        End If
        If ComboBox1.SelectedIndex = 33 Then
            GlobStrikePat = 90
        End If
        If ComboBox1.SelectedIndex = 34 Then
            GlobStrikePat = 81
        End If
        If ComboBox1.SelectedIndex = 35 Then
            GlobStrikePat = 92
        End If
        If ComboBox1.SelectedIndex = 36 Then
            GlobStrikePat = 70
        End If
        If ComboBox1.SelectedIndex = 37 Then
            GlobStrikePat = 99
        End If
        If ComboBox1.SelectedIndex = 38 Then
            GlobStrikePat = 73
        End If
        PictureBox1.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OK re-reads both controls instead of relying on the values the change handlers already
        ' wrote. Val turns unparsable text into 0, and no range check is done here.
        GlobStrikeVal = Val(TextBox1.Text)
        GlobStrikeSize = Val(ComboBox2.Text)
        Me.Close()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        GlobStrikeSize = Val(ComboBox2.Text)

        PictureBox1.Refresh()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel leaves the globals as they are, but the change handlers may already have written
        ' them while the user edited.
        Cancel1 = True
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ' draws strikes symbols on screen
    Sub DrawStrike(ByVal gr As Graphics)

        Dim P1, P2, P3, P4, p6, B1, B2, B5, B6 As Single

        ' If the DrillSymbol family can't be created or any later call throws, control jumps to
        ' Err0 and the sub returns without drawing.
        On Error GoTo Err0
        Dim fontFacebrush As New SolidBrush(System.Drawing.Color.Black)
        Dim fontFace As New FontFamily("DrillSymbol")
        ' GraphicsUnit.Pixel makes GlobStrikeSize an em size in pixels, so the preview size
        ' follows the combo value directly.
        Dim fontFat As New Font(fontFace, GlobStrikeSize, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim pfb As New PointF(35, 35)
        Dim fontListSpaceb, fontListCelDesc, fontListCelAsc As Int32


        fontListSpaceb = fontFace.GetLineSpacing(fontFat.Style) * fontFat.Size / fontFace.GetEmHeight(fontFat.Style)
        fontListCelDesc = fontFace.GetCellDescent(fontFat.Style) * fontFat.Size / fontFace.GetEmHeight(fontFat.Style)
        fontListCelAsc = fontFace.GetCellAscent(fontFat.Style) * fontFat.Size / fontFace.GetEmHeight(fontFat.Style)
        fontListCelDesc = fontListSpaceb - fontListCelAsc

        ' The measured glyph height and width feed the same rotated-extent projections as in
        ' DrawStrikeOnChart.
        Dim stringSizeMg As SizeF = gr.MeasureString(Chr(GlobStrikePat), fontFat)

        B1 = stringSizeMg.Height
        P2 = stringSizeMg.Height


        B2 = stringSizeMg.Width

        Dim Alpha As Double
        Alpha = GlobStrikeVal

        B5 = -Alpha * 3.1415926 / 180
        B6 = 1.5707963 - B5
        P1 = P2 * Math.Cos(B6) + B2 * Math.Cos(B5)
        P3 = P2 * Math.Sin(B6) + B2 * Math.Sin(B5)
        P4 = B1 * Math.Cos(B6) + B2 * Math.Cos(B5)
        p6 = B1 * Math.Sin(B6) + B2 * Math.Sin(B5)

        ' XR and YR are offset from (35, 35) by halves of the rotated extents, as
        ' DrawStrikeOnChart does from (50, 50).
        Dim XR As Single = 35
        Dim YR As Single = 35
        XR = XR - P1 / 2
        YR = YR + P3 / 2
        YR = YR - B2 * Math.Cos(B5)
        XR = XR - (P4 - P1) / 2
        YR = YR - (p6 - P3) / 2

        ' Centring both ways puts the glyph's centre on the drawing origin, so the rotation below
        ' turns it about its own centre.
        Dim sf As New StringFormat()
        sf.Alignment = System.Drawing.StringAlignment.Center
        sf.LineAlignment = System.Drawing.StringAlignment.Center

        ' Angles of 0 or less, or above 360, are replaced by 0.1 and written back to the global.
        ' This also turns the Load default of 0 into 0.1.
        If GlobStrikeVal <= 0 Or GlobStrikeVal > 360 Then
            GlobStrikeVal = 0.1
        End If

        ' The order matters: the rotation is set first and the translation is appended after it.
        ' The glyph is therefore rotated about the origin and then moved to the centre of
        ' PictureBox1. Example: angle 90 in a 100 by 100 box gives a quarter turn clockwise,
        ' centred at (50, 50).
        gr.RotateTransform(GlobStrikeVal)
        gr.TranslateTransform((PictureBox1.ClientSize.Width / 2), (PictureBox1.ClientSize.Height / 2), Drawing2D.MatrixOrder.Append)
        gr.DrawString(Chr(GlobStrikePat), fontFat, Brushes.Black, 0, 0, sf)
        sf.Dispose()
        fontFat.Dispose()
        fontFace.Dispose()
        fontFacebrush.Dispose()

        Exit Sub
Err0:
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Each Refresh from the handlers above ends here, so the preview is redrawn from the
        ' current globals.
        DrawStrike(e.Graphics)
    End Sub
End Class

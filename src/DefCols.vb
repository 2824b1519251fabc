''' <summary>
''' Options > Define Columns for Drill Hole Map: the column numbers ReadGrid reads a drill hole or
''' sample sheet by. 0 leaves a column out.
''' </summary>
Public Class DefCols

    ''' <summary>
    ''' Each column global goes into its own NumericUpDown; a value outside a control's Minimum to
    ''' Maximum range makes the assignment throw, so the globals must stay within the ranges set on
    ''' the form.
    ''' </summary>
    Private Sub DefCols_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        NumericUpDown1.Value = SampleCol
        NumericUpDown2.Value = NameCol
        NumericUpDown3.Value = SymbolCol
        NumericUpDown4.Value = ColorCol
        NumericUpDown5.Value = XCol
        NumericUpDown6.Value = YCol
        NumericUpDown7.Value = ZCol
        NumericUpDown8.Value = TopCol
        NumericUpDown9.Value = BottCol
        NumericUpDown10.Value = LengthCol
        NumericUpDown11.Value = DatumCol
        NumericUpDown12.Value = BearCol
        NumericUpDown13.Value = InclCol
        NumericUpDown14.Value = DataCol
    End Sub

    ''' <summary>
    ''' OK copies the fourteen values back in the same order as Load; a change to one list has to be
    ''' made in the other.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SampleCol = NumericUpDown1.Value
        NameCol = NumericUpDown2.Value
        SymbolCol = NumericUpDown3.Value
        ColorCol = NumericUpDown4.Value
        XCol = NumericUpDown5.Value
        YCol = NumericUpDown6.Value
        ZCol = NumericUpDown7.Value
        TopCol = NumericUpDown8.Value
        BottCol = NumericUpDown9.Value
        LengthCol = NumericUpDown10.Value
        DatumCol = NumericUpDown11.Value
        BearCol = NumericUpDown12.Value
        InclCol = NumericUpDown13.Value
        DataCol = NumericUpDown14.Value
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without touching the globals, so ReadGrid keeps the previous columns.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

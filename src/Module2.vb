' Holds program-wide state as public module fields, grouped for hole sections, boxplots, log
' plots, patterns and curve data, so that forms can share arrays and settings without passing
' them. It also supplies two helpers that change tick marks on a TeeChart plot. SetTicks passes
' the current tick count to the SetTicks1 dialog through the shared NumTicks1 field, so that field
' must be set before the dialog opens and read after it closes. ShowMinorTicks switches minor
' ticks on every axis and redraws.
Imports Logplotms
Imports System
Imports System.IO.IsolatedStorage
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports System.Diagnostics.Debug
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Module Module2
    ''' <summary>
    ''' Arrays declared without bounds start as Nothing and must be sized with ReDim before any
    ''' element is used.
    ''' </summary>
    Public GlobSectX(), GlobSectY(), GlobSEctZ(), Min1g(), Min2g(), Min3g(), Min4g() As Single
    Public SampleG() As String
    Public ColorG() As Color
    Public GlobHoleID() As String
    Public GlobDatum(), GlobBear(), GlobIncl(), GlobLength() As Single
    Public Numg, GlobNumHoles, GlobSelHoles, LengthCol, DataCol, InclCol, BearCol As Integer
    Public GlobName() As String
    Public Graph2Symbolg(), Symbol2G(), GlobColor() As Integer


    'Boxplot Global Variables
    Public GlobContinuousLog As Boolean
    Public GlobHead1, GlobHead2, GlobUnit2 As String
    Public GlobYMax2, GlobYMin2 As Single
    'End of Boxplot Module Variables

    'Logplot Global Variables
    Public GlobNewTextFont As String
    Public GlobNewTextSize As Single
    Public GlobNewTextBold, GlobNewTextItalic, GlobNewTextUnderline As Boolean
    Public GlobFontColor As Color
    Public GlobTextLabel As String
    Public GlobTopPatDepth, GlobBotPatDepth, GlobLYMax, GlobLYMin As Single
    Public GlobUsePatDepths As Boolean
    Public GlobBoxPatY1(), GlobBoxPatY2() As Single
    Public GlobNumPatBoxes As Integer
    ''' <summary>
    ''' This is the only field here with an initializer, so it is black until something reassigns
    ''' it.
    ''' </summary>
    Public BoxLinePatCol As Color = System.Drawing.Color.Black
    Public GlobPages As Single
    Public GlobBoreHole1, GlobEquip1, GlobLoc1, GlobGroundLev1, GlobClient1, GlobDate1 As String
    Public GlobProject1, GlobTitle1, GlobField1, GlobLat1, GlobLong1, GlobMud1, GlobRw1, GlobLogged1 As String
    Public Plotfromspread As Boolean
    Public GlobTemplate As String
    'End of Logplot Module Variables

    Public DepthCol, PatternCol, Color2Col, TextCol As Short
    Public GlobDepth(), GlobFontSizeDepthScale As Single
    Public GlobPattern(), GlobColor2() As Short
    Public GlobText() As String
    Public GlobPatternNum As Integer
    Public GlobImageWidth As Decimal
    Public GlobImageHeight As Decimal

    'Logplot Curve Data Module Variables
    Public CurveFile, CurveFileLas, CurveFileText, CurveTitle, CurveTitle1, Unit1c, CurveChartType1 As String
    Public NullDepth1 As Single
    Public CurveCol1, CurveCol2, NumHead1, NumSubCharts As Integer
    Public BotDepth1, TopDepth1, StepDepth1 As Single
    Public CurveGrid1, PlotTitle1, PlotUnits1, PlotOverlay1, PlotScale1 As Boolean
    Public PlotCol1, ColtoClear1 As Short
    Public PlotColDepth1, NumTicks1 As Integer

    ''' <summary>Options > Set Ticks on a plot (the map or the log): SetTicks1 opens on the plot's
    ''' count of major ticks (NumTicks); on OK each axis steps through its range in that count.</summary>
    Public Sub SetTicks(ByVal Points1 As Steema.TeeChart.Styles.Points, ByVal TChart1 As Steema.TeeChart.TChart, ByRef NumTicks As Integer)
        ' Seeds the dialog's shared field so it opens on the caller's count; ShowDialog is modal,
        ' so the lines below run only after the dialog closes.
        NumTicks1 = NumTicks
        SetTicks1.ShowDialog()
        ' A CancelSelect of -1 is treated as cancel: the flag is reset to 0 for the next dialog,
        ' and both NumTicks and the axes stay unchanged.
        If CancelSelect = -1 Then
            CancelSelect = 0
        Else
            ' ByRef hands the chosen count back to the caller, which passes it in again next time
            ' so the dialog reopens on it.
            NumTicks = NumTicks1
            Dim ylenm As Single
            Dim xlenm As Single
            ylenm = Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum
            xlenm = Points1.Chart.Axes.Bottom.Maximum - Points1.Chart.Axes.Bottom.Minimum
            ' Each increment is an axis range divided by the count. For example, a left axis from
            ' 0 to 100 with 5 ticks steps by 20. The right axis takes the left axis range and the
            ' top takes the bottom axis range, so paired axes tick alike.
            Points1.Chart.Axes.Left.Increment = (Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum) / NumTicks
            Points1.Chart.Axes.Bottom.Increment = xlenm / NumTicks
            Points1.Chart.Axes.Right.Increment = (Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum) / NumTicks
            Points1.Chart.Axes.Top.Increment = (Points1.Chart.Axes.Bottom.Maximum - Points1.Chart.Axes.Bottom.Minimum) / NumTicks
            ' Redraws so the new increments appear at once.
            TChart1.Refresh()
        End If


    End Sub

    ''' <summary>Options > Minor Ticks on a plot: shown or hidden on all four axes.</summary>
    Public Sub ShowMinorTicks(ByVal Points1 As Steema.TeeChart.Styles.Points, ByVal TChart1 As Steema.TeeChart.TChart, ByVal Visible As Boolean)
        Points1.Chart.Axes.Left.MinorTicks.Visible = Visible
        Points1.Chart.Axes.Bottom.MinorTicks.Visible = Visible
        Points1.Chart.Axes.Right.MinorTicks.Visible = Visible
        Points1.Chart.Axes.Top.MinorTicks.Visible = Visible
        TChart1.Refresh()
    End Sub

End Module

Namespace Global.RustemSoft.Skater
''' <summary>
''' Can be applied to classes or assemblies; it carries one public string field and has no behavior
''' of its own.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Assembly)>
Public Class Skater_NET_Obfuscator_3302020112556 : Inherits Attribute
	Public aaz As String
End Class
End Namespace

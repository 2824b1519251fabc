Option Explicit On
Imports System.ComponentModel
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' A VB bound is the top index, so (20) gives 21 slots, 0 through 20.
    ''' </summary>
    Dim trackPositions(20) As Single
    Dim trackFlags(25) As Integer
    Dim trackNames(19), columnNames(21) As String
    Dim minValues(19), maxValues(19) As Single
    Dim labelTexts(4) As String
    ''' <summary>
    ''' Each buffer is 1001 x 5001 Singles, about 20 MB, so these four take about 80 MB per window
    ''' once it is created.
    ''' </summary>
    Dim gridX(1000, 5000), gridY(1000, 5000) As Single
    Dim plotX(1000, 5000), plotY(1000, 5000) As Single
    Dim scaleMinX(20), scaleMaxX(20), scaleMinY(20), scaleMaxY(20), lineWidths(20) As Single
    Dim seriesNames(20), seriesUnits(20), seriesTitles(20) As String
    Dim seriesColors(20) As Color

    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing if the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

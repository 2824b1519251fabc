<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Section1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TChart1 As Steema.TeeChart.TChart
    Friend WithEvents DrawLine1 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents DrawLine2 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents Annotation1 As Steema.TeeChart.Tools.Annotation
    Friend WithEvents RectangleTool1 As Steema.TeeChart.Tools.RectangleTool
    Friend WithEvents Rotate1 As Steema.TeeChart.Tools.Rotate
    Friend WithEvents DrawLine3 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents DrawLine4 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents DrawLine5 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents LegendScrollBar1 As Steema.TeeChart.Tools.LegendScrollBar
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Points1 As Steema.TeeChart.Styles.Points
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawLine6 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawLine7 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem63 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem64 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawLine8 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents AxisScroll1 As Steema.TeeChart.Tools.AxisScroll
    Friend WithEvents DrawLine9 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents ToolStripMenuItem65 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem66 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem67 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem68 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem69 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem71 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubChartTool1 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents DrawLine10 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents PageNumber1 As Steema.TeeChart.Tools.PageNumber
    Friend WithEvents ToolStripMenuItem72 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem73 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem74 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem76 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubChartTool2 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents SubChartTool3 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents SubChartTool4 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents SubChartTool5 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents SubChartTool6 As Steema.TeeChart.Tools.SubChartTool
    Friend WithEvents ToolStripMenuItem77 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem78 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem79 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem80 As System.Windows.Forms.ToolStripMenuItem

    Private intValue1 As Integer
    Private intValue2 As Integer
    Private flag1 As Boolean
    Private intValue3 As Integer
    Private floatArray1 As Single()
    Private floatArray2 As Single()
    Private floatArray3 As Single()
    Private floatArray4 As Single()
    Private intArray1 As Integer()
    Private intArray2 As Integer()
    Private intValue4 As Integer
    Private intArray3 As Integer()
    Private intArray4 As Integer()
    Private intArray5 As Integer()
    Private intArray6 As Integer()
    Private intArray7 As Integer()
    Private colorArray1 As System.Drawing.Color()
    Private floatValue1 As Single
    Private floatValue2 As Single
    Private intValue5 As Integer
    Private text1 As String
    Private intValue6 As Integer
    Private floatValue3 As Single
    Private flag2 As Boolean
    Private text2 As String
    Private textArray1 As String()
    Private textArray2 As String()
    Private floatArray5 As Single()
    Private floatArray6 As Single()
    Private floatArray7 As Single()
    Private floatArray8 As Single()
    Private textArray3 As String()
    Private intValue7 As Integer
    Private textArray4 As String()
    Private flag3 As Boolean
    Private flag4 As Boolean
    Private flag5 As Boolean
    Private intValue8 As Integer
    Private intValue9 As Integer
    Private intValue10 As Integer
    Private textArray5 As String()
    Private floatValue4 As Single
    Private floatValue5 As Single
    Private floatValue6 As Single
    Private floatValue7 As Single
    Private floatArray9 As Single()
    Private floatArray10 As Single()
    Private floatArray11 As Single()
    Private floatArray12 As Single()
    Private colorArray2 As System.Drawing.Color()
    Private intValue11 As Integer
    Private intValue12 As Integer
    Private floatValue8 As Single
    Private floatValue9 As Single
    Private floatValue10 As Single
    Private floatValue11 As Single
    Private intArray8 As Integer()
    Private intArray9 As Integer()
    Private intArray10 As Integer()
    Private intArray11 As Integer()
    Private colorArray3 As System.Drawing.Color()
    Private floatArray13 As Single()
    Private floatArray14 As Single()
    Private floatValue12 As Single
    Private floatArray15 As Single()
    Private doubleArray1 As Double()
    Private doubleArray2 As Double()
    Private doubleArray3 As Double()
    Private doubleArray4 As Double()
    Private hatchStyleArray1 As System.Drawing.Drawing2D.HatchStyle()
    Private colorArray4 As System.Drawing.Color()
    Private intArray12 As Integer()
    Private intArray13 As Integer()
    Private intArray14 As Integer()
    Private intArray15 As Integer()
    Private colorArray5 As System.Drawing.Color()
    Private floatValue13 As Single
    Private floatArray16 As Single()
    Private doubleArray5 As Double()
    Private doubleArray6 As Double()
    Private doubleArray7 As Double()
    Private doubleArray8 As Double()
    Private dashStyleArray1 As System.Drawing.Drawing2D.DashStyle()
    Private textArray6 As String()
    Private hatchStyleArray2 As System.Drawing.Drawing2D.HatchStyle()
    Private colorArray6 As System.Drawing.Color()
    Private dashStyle1 As System.Drawing.Drawing2D.DashStyle
    Private dashStyleArray2 As System.Drawing.Drawing2D.DashStyle()
    Private textArray7 As String()
    Private flag6 As Boolean
    Private flag7 As Boolean
    Private flag8 As Boolean
    Private intValue13 As Integer
    Private flagArray1 As Boolean()
    Private flagArray2 As Boolean()
    Private flagArray3 As Boolean()
    Private flag9 As Boolean
    Private flag10 As Boolean
    Private flag11 As Boolean
    Private flag12 As Boolean
    Private floatArray17 As Single()
    Private colorArray7 As System.Drawing.Color()
    Private flag13 As Boolean
    Private text3 As String
    Private text4 As String
    Private flag14 As Boolean
    Private floatArray18 As Single()
    Private floatArray19 As Single()
    Private doubleArray9 As Double()
    Private text5 As String
    Private doubleArray10 As Double()
    Private doubleArray11 As Double()
    Private doubleArray12 As Double()
    Private doubleArray13 As Double()
    Private flag15 As Boolean
    Private textArray8 As String()
    Private floatArray20 As Single()
    Private flagArray4 As Boolean()
    Private flagArray5 As Boolean()
    Private flagArray6 As Boolean()
    Private colorArray8 As System.Drawing.Color()
    Private floatArray21 As Single()
    Private floatArray22 As Single()
    Private textArray9 As String()
    Private floatArray23 As Single()
    Private flagArray7 As Boolean()
    Private flagArray8 As Boolean()
    Private flagArray9 As Boolean()
    Private colorArray9 As System.Drawing.Color()
    Private floatArray24 As Single()
    Private floatArray25 As Single()
    Private floatValue14 As Single
    Private floatArray26 As Single()
    Private text6 As String
    Private floatValue15 As Single
    Private flag16 As Boolean
    Private flag17 As Boolean
    Private flag18 As Boolean
    Private floatValue16 As Single
    Private font1 As System.Drawing.Font
    Private floatValue17 As Single
    Private color2 As System.Drawing.Color
    Private hatchStyle1 As System.Drawing.Drawing2D.HatchStyle
    Private text7 As String
    Private flag19 As Boolean
    Private floatValue18 As Single
    Private flag20 As Boolean
    Private color3 As System.Drawing.Color
    Private flag21 As Boolean
    Private flag22 As Boolean
    Private floatValue19 As Single
    Private floatValue20 As Single
    Private textArray10 As String()
    Private color4 As System.Drawing.Color
    Private color5 As System.Drawing.Color
    Private flag23 As Boolean
    Private text8 As String
    Private flag24 As Boolean
    Private flag25 As Boolean
    Private floatArray27 As Single()
    Private floatArray28 As Single()
    Private floatArray29 As Single()
    Private floatArray30 As Single()
    Private floatArray31 As Single()
    Private floatArray32 As Single()
    Private floatArray33 As Single()
    Private intValue14 As Integer
    Private color6 As System.Drawing.Color
    Private intValue15 As Integer
    Private flag26 As Boolean
    Private flag27 As Boolean
    Private intValue16 As Integer
    Private flag28 As Boolean
    Private floatValue21 As Single
    Private floatValue22 As Single
    Private floatValue23 As Single
    Private floatValue24 As Single
    Private floatValue25 As Single
    Private flag29 As Boolean
    Private flag30 As Boolean
    Private floatValue26 As Single
    Private floatValue27 As Single
    Private floatValue28 As Single
    Private floatValue29 As Single
    Private floatValue30 As Single
    Private floatValue31 As Single
    Private floatArray34 As Single()
    Private floatArray35 As Single()
    Private floatArray36 As Single()
    Private floatArray37 As Single()
    Private intValue17 As Integer
    Private floatArray38 As Single()
    Private floatArray39 As Single()
    Private intValue18 As Integer
    Private flag31 As Boolean
    Private flag32 As Boolean
    Private floatValue32 As Single
    Private floatValue33 As Single
    Private floatValue34 As Single
    Private floatValue35 As Single
    Private floatValue36 As Single
    Private floatValue37 As Single
    Private floatValue38 As Single
    Private floatValue39 As Single
    Private floatValue40 As Single
    Private text9 As String
    Private flag33 As Boolean
    Private flag34 As Boolean
    Private floatValue41 As Single
    Private floatValue42 As Single
    Private floatValue43 As Single
    Private floatValue44 As Single
    Private flag35 As Boolean
    Private floatValue45 As Single
    Private floatArray40 As Single()
    Private floatValue46 As Single
    Private floatArray41 As Single()
    Private floatArray42 As Single()
    Private intValue19 As Integer
    Private flag36 As Boolean
    Private flag37 As Boolean
    Private font3 As System.Drawing.Font
    Private floatValue47 As Single
    Private floatValue48 As Single
    Private floatValue49 As Single
    Private floatValue50 As Single
    Private floatValue51 As Single
    Private floatValue52 As Single
    Private floatValue53 As Single
    Private floatValue54 As Single
    Private floatValue55 As Single
    Private floatValue56 As Single
    Private floatValue57 As Single
    Private floatValue58 As Single
    Private floatValue59 As Single
    Private floatValue60 As Single
    Private intValue20 As Integer
    Private intValue21 As Integer
    Private intValue22 As Integer
    Private intValue23 As Integer
    Private floatValue61 As Single
    Private floatValue62 As Single
    Private floatValue63 As Single
    Private floatValue64 As Single
    Private floatValue65 As Single
    Private floatValue66 As Single
    Private floatValue67 As Single
    Private floatValue68 As Single
    Private floatValue69 As Single
    Private floatValue70 As Single
    Private floatValue71 As Single
    Private floatValue72 As Single
    Private floatValue73 As Single
    Private flag38 As Boolean
    Private intValue24 As Integer
    Private flag39 As Boolean
    Private floatValue74 As Single
    Private floatValue75 As Single
    Private font4 As System.Drawing.Font
    Private floatArray43 As Single()
    Private floatArray44 As Single()
    Private floatArray45 As Single()
    Private textArray11 As String()
    Private fontArray1 As System.Drawing.Font()
    Private floatValue76 As Single
    Private flag40 As Boolean
    Private flag41 As Boolean
    Private flagArray10 As Boolean()
    Private intValue25 As Integer
    Private floatArray46 As Single()
    Private floatArray47 As Single()
    Private floatArray48 As Single()
    Private floatArray49 As Single()
    Private colorArray10 As System.Drawing.Color()
    Private floatArray50 As Single()
    Private floatArray51 As Single()
    Private floatArray52 As Single()
    Private floatArray53 As Single()
    Private flag42 As Boolean
    Private flag43 As Boolean
    Private intArray16 As Integer()
    Private colorArray11 As System.Drawing.Color()
    Private intValue26 As Integer
    Private floatArray54 As Single()
    Private floatArray55 As Single()
    Private floatArray56 As Single()
    Private floatArray57 As Single()
    Private floatGrid1 As Single(,)
    Private floatGrid2 As Single(,)
    Private floatGrid3 As Single(,)
    Private floatGrid4 As Single(,)
    Private floatArray58 As Single()
    Private font5 As System.Drawing.Font
    Private flag44 As Boolean
    Private intValue27 As Integer
    Private floatArray59 As Single()
    Private floatArray60 As Single()
    Private intValue28 As Integer
    Private floatArray61 As Single()
    Private floatArray62 As Single()
    Private flag45 As Boolean
    Private flag46 As Boolean
    Private textArray12 As String()
    Private intValue29 As Integer
    Private text10 As String
    Private floatArray63 As Single()
    Private floatArray64 As Single()
    Private shortValue1 As Short
    Private flag47 As Boolean
    Private floatArray65 As Single()
    Private floatArray66 As Single()
    Private flag48 As Boolean
    Private flag49 As Boolean
    Private flag50 As Boolean
    Private floatArray67 As Single()
    Private floatArray68 As Single()
    Private floatArray69 As Single()
    Private floatArray70 As Single()
    Private floatArray71 As Single()
    Private floatValue77 As Single
    Private floatValue78 As Single
    Private floatValue79 As Single
    Private floatArray72 As Single()
    Private floatArray73 As Single()
    Private textArray13 As String()
    Private floatArray74 As Single()
    Private floatValue80 As Single
    Private text11 As String
    Private floatArray75 As Single()
    Private floatArray76 As Single()
    Private floatArray77 As Single()
    Private floatArray78 As Single()
    Private floatArray79 As Single()
    Private floatArray80 As Single()
    Private floatArray81 As Single()
    Private floatValue81 As Single
    Private floatValue82 As Single
    Private floatValue83 As Single
    Private floatValue84 As Single
    Private floatValue85 As Single
    Private floatValue86 As Single
    Private floatArray82 As Single()
    Private floatArray83 As Single()
    Private floatArray84 As Single()
    Private textArray14 As String()
    Private floatArray85 As Single()
    Private floatArray86 As Single()
    Private longArray1 As Long()
    Private intArray17 As Integer()
    Private textArray15 As String()
    Private floatArray87 As Single()
    Private floatArray88 As Single()
    Private floatArray89 As Single()
    Private flag51 As Boolean
    Private textArray16 As String()
    Private textArray17 As String()
    Private textArray18 As String()
    Private text12 As String
    Private floatValue87 As Single
    Private flag52 As Boolean
    Private flag53 As Boolean
    Private flag54 As Boolean
    Private flag55 As Boolean
    Private intValue30 As Integer
    Private intValue31 As Integer
    Private floatValue88 As Single
    Private floatValue89 As Single
    Private floatArray90 As Single()
    Private textArray19 As String()
    Private flag56 As Boolean
    Private textArray20 As String()
    Private textArray21 As String()
    Private colorArray12 As System.Drawing.Color()
    Private floatArray91 As Single()
    Private floatValue90 As Single
    Private floatValue91 As Single
    Private floatValue92 As Single
    Private intValue32 As Integer
    Private flag57 As Boolean
    Private flag58 As Boolean
    Private flag59 As Boolean
    Private flag60 As Boolean
    Private floatValue93 As Single
    Private floatValue94 As Single
    Private longValue1 As Long
    Private text13 As String
    Private floatValue95 As Single
    Private floatValue96 As Single
    Private floatValue97 As Single
    Private floatValue98 As Single
    Private floatValue99 As Single
    Private floatValue100 As Single
    Private flag61 As Boolean
    Private flag62 As Boolean
    Private flag63 As Boolean
    Private flag64 As Boolean
    Private intValue33 As Integer
    Private text14 As String
    Private flag65 As Boolean
    Private floatValue101 As Single
    Private floatValue102 As Single
    Private floatValue103 As Single
    Private shortValue2 As Short
    Private flag66 As Boolean
    Private intValue34 As Integer
    Private floatValue104 As Single
    Private floatValue105 As Single
    Private intValue35 As Integer
    Private flag67 As Boolean
    Private flag68 As Boolean
    Private flag69 As Boolean
    Private flag70 As Boolean
    Private drawLineArray1 As Steema.TeeChart.Tools.DrawLine()
    Private rectangleToolArray1 As Steema.TeeChart.Tools.RectangleTool()
    Private rectangleToolArray2 As Steema.TeeChart.Tools.RectangleTool()
    Private rectangleToolArray3 As Steema.TeeChart.Tools.RectangleTool()
    Private annotationTool1 As Steema.TeeChart.Tools.Annotation
    Private rectangleToolArray4 As Steema.TeeChart.Tools.RectangleTool()
    Private annotationCallout1 As Steema.TeeChart.Tools.AnnotationCallout
    Private doubleArray14 As Double()
    Private doubleArray15 As Double()
    Private doubleGrid1 As Double(,)
    Private floatValue106 As Single
    Private doubleValue1 As Double
    Private doubleValue2 As Double
    Private floatArray92 As Single()
    Private floatArray93 As Single()
    Private floatArray94 As Single()
    Private floatArray95 As Single()
    Private floatArray96 As Single()
    Private floatArray97 As Single()
    Private textArray22 As String()
    Private intValue36 As Integer
    Private textArray23 As String()
    Private textArray24 As String()
    Private flag71 As Boolean
    Private floatValue107 As Single
    Private intValue37 As Integer
    Private floatArray98 As Single()
    Private floatArray99 As Single()
    Private flag72 As Boolean
    Private flag73 As Boolean
    Private flag74 As Boolean
    Private flag75 As Boolean
    Private text15 As String
    Private intValue38 As Integer
    Private intValue39 As Integer
    Private text16 As String
    Private floatValue108 As Single
    Private floatValue109 As Single
    Private floatValue110 As Single
    Private floatValue111 As Single
    Private floatArray100 As Single()
    Private floatArray101 As Single()
    Private shortValue3 As Short
    Private shortValue4 As Short
    Private text17 As String
    Private doubleArray16 As Double()
    Private floatArray102 As Single()
    Private floatArray103 As Single()
    Private doubleValue3 As Double
    Private intValue40 As Integer
    Private longValue2 As Long
    Private flag76 As Boolean
    Private floatValue112 As Single
    Private flag77 As Boolean
    Private longValue3 As Long
    Private longValue4 As Long
    Private textArray25 As String()
    Private flagArray11 As Boolean()
    Private floatArray104 As Single()
    Private flagArray12 As Boolean()
    Private longArray2 As Long()
    Private textArray26 As String()
    Private flag78 As Boolean
    Private floatArray105 As Single()
    Private floatArray106 As Single()
    Private intValue41 As Integer
    Private flag79 As Boolean
    Private longArray3 As Long()
    Private longArray4 As Long()
    Private intArray18 As Integer()
    Private text18 As String
    Private flag80 As Boolean
    Private flag81 As Boolean
    Private flag82 As Boolean
    Private flag83 As Boolean
    Private flag84 As Boolean
    Private flag85 As Boolean
    Private longArray5 As Long()
    Private flag86 As Boolean
    Private floatArray107 As Single()
    Private floatArray108 As Single()
    Private floatArray109 As Single()
    Private floatArray110 As Single()
    Private flag87 As Boolean
    Private longArray6 As Long()
    Private flag88 As Boolean
    Private floatArray111 As Single()
    Private floatArray112 As Single()
    Private floatArray113 As Single()
    Private floatArray114 As Single()
    Private longArray7 As Long()
    Private flag89 As Boolean
    Private textArray27 As String()
    Private text19 As String
    Private floatValue113 As Single
    Private floatValue114 As Single
    Private floatGrid5 As Single(,)
    Private floatGrid6 As Single(,)
    Private intValue42 As Integer
    Private floatValue115 As Single
    Private floatValue116 As Single
    Private floatValue117 As Single
    Private floatValue118 As Single
    Private floatArray115 As Single()
    Private textArray28 As String()
    Private intArray19 As Integer()
    Private flag90 As Boolean
    Private flag91 As Boolean
    Private floatArray116 As Single()
    Private floatArray117 As Single()
    Private floatArray118 As Single()
    Private floatArray119 As Single()
    Private doubleArray17 As Double()
    Private flag92 As Boolean
    Private floatArray120 As Single()
    Private floatArray121 As Single()
    Private floatArray122 As Single()
    Private floatArray123 As Single()
    Private floatArray124 As Single()
    Private flagArray13 As Boolean()
    Private flagArray14 As Boolean()
    Private flagArray15 As Boolean()
    Private flagArray16 As Boolean()
    Private floatCube1 As Single(,,)
    Private floatCube2 As Single(,,)
    Private intValue43 As Integer
    Private intArray20 As Integer()
    Private intValue44 As Integer
    Private floatGrid7 As Single(,)
    Private flagArray17 As Boolean()
    Private intArray21 As Integer()
    Private textArray29 As String()
    Private floatGrid8 As Single(,)
    Private floatGrid9 As Single(,)
    Private floatGrid10 As Single(,)
    Private floatGrid11 As Single(,)
    Private floatGrid12 As Single(,)
    Private flag93 As Boolean
    Private intValue45 As Integer
    Private intValue46 As Integer
    Private floatArray125 As Single()
    Private floatArray126 As Single()
    Private floatArray127 As Single()
    Private floatArray128 As Single()
    Private longArray8 As Long()
    Private textArray30 As String()
    Private floatArray129 As Single()
    Private flagArray18 As Boolean()
    Private flagArray19 As Boolean()
    Private longArray9 As Long()
    Private textArray31 As String()
    Private floatArray130 As Single()
    Private floatArray131 As Single()
    Private doubleArray18 As Double()
    Private flagArray20 As Boolean()
    Private shortValue5 As Short
    Private flag94 As Boolean
    Private text20 As String
    Private floatValue119 As Single
    Private floatValue120 As Single
    Private intValue47 As Integer
    Private flag95 As Boolean
    Private text21 As String
    Private text22 As String
    Private flag96 As Boolean
    Private text23 As String
    Private flag97 As Boolean
    Private floatValue121 As Single
    Private flag98 As Boolean
    Private shortValue6 As Short
    Private textArray32 As String()
    Private textArray33 As String()
    Private flagArray21 As Boolean()
    Private textArray34 As String()
    Private flag99 As Boolean
    Private text24 As String
    Private text25 As String
    Private floatValue122 As Single
    Private floatValue123 As Single
    Private floatValue124 As Single
    Private floatArray132 As Single()
    Private floatArray133 As Single()
    Private intValue48 As Integer
    Private floatValue125 As Single
    Private flag100 As Boolean
    Private flag101 As Boolean
    Private flag102 As Boolean
    Private floatValue126 As Single
    Private floatValue127 As Single
    Private text26 As String
    Private text27 As String
    Private text28 As String
    Private text29 As String
    Private text30 As String
    Private text31 As String
    Private text32 As String
    Private text33 As String
    Private text34 As String
    Private text35 As String
    Private text36 As String
    Private text37 As String
    Private intArray22 As Integer()
    Private flag103 As Boolean
    Private longValue5 As Long
    Private longValue6 As Long
    Private floatValue128 As Single
    Private floatValue129 As Single
    Private text38 As String
    Private flagArray22 As Boolean()
    Private flagArray23 As Boolean()
    Private flagArray24 As Boolean()
    Private flagArray25 As Boolean()
    Private flagArray26 As Boolean()
    Private flagArray27 As Boolean()
    Private flagArray28 As Boolean()
    Private floatValue130 As Single
    Private text39 As String
    Private floatValue131 As Single
    Private intValue49 As Integer
    Private intArray23 As Integer()
    Private textArray35 As String()
    Private floatArray134 As Single()
    Private flagArray29 As Boolean()
    Private flagArray30 As Boolean()
    Private longArray10 As Long()
    Private textArray36 As String()
    Private text40 As String
    Private flag104 As Boolean
    Private flag105 As Boolean
    Private text41 As String
    Private floatValue132 As Single
    Private flag106 As Boolean
    Private flag107 As Boolean
    Private flag108 As Boolean
    Private floatArray135 As Single()
    Private floatArray136 As Single()
    Private intValue50 As Integer
    Private flag109 As Boolean
    Private flagArray31 As Boolean()
    Private intValue51 As Integer
    Private intValue52 As Integer
    Private intValue53 As Integer
    Private intValue54 As Integer
    Private intArray24 As Integer()
    Private intArray25 As Integer()
    Private intArray26 As Integer()
    Private intValue55 As Integer
    Private intValue56 As Integer
    Private intValue57 As Integer
    Private intArray27 As Integer()
    Private intArray28 As Integer()
    Private intArray29 As Integer()
    Private flag110 As Boolean
    Private flag111 As Boolean
    Private floatValue133 As Single
    Private floatArray137 As Single()
    Private floatArray138 As Single()

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem56 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem57 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem58 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem59 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem60 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem61 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem62 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem63 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem64 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem65 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem66 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem67 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem68 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem69 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem70 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem71 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.ToolStripMenuItem72 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem73 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem74 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem75 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem76 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem77 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem78 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem79 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem80 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.YToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.XToolStripTextBox1 = New System.Windows.Forms.ToolStripLabel()
        Me.YToolStripTextBox1 = New System.Windows.Forms.ToolStripLabel()
        Me.OpenTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDiagramAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDiagramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoDrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyDiagramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxesFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxesLabelFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagramColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetTitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoxDraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineDrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolPenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorderSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.RockClassificationWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutContourMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.DipCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrueVerticalDepthCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoreLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnvironmentalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Graph1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Graph2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Graph3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Graph4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MetersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KilometersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportLASToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTextDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogPatternsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TChart1 = New Steema.TeeChart.TChart()
        Me.Points1 = New Steema.TeeChart.Styles.Points()
        Me.SuspendLayout()
        Me.FileToolStripMenuItem.Text = "&File"
        Me.ToolStripMenuItem22.Text = "&Open Log..."
        Me.ToolStripMenuItem21.Text = "&Save Log..."
        Me.OpenTemplateToolStripMenuItem.Text = "Open &Template..."
        Me.ToolStripMenuItem20.Text = "Import"
        Me.ImportLASToolStripMenuItem.Text = "Import &LAS..."
        Me.ImportTextDataToolStripMenuItem.Text = "Import Te&xt Data..."
        Me.LogPatternsToolStripMenuItem.Text = "Log &Patterns..."
        Me.ToolStripMenuItem20.DropDownItems.AddRange(New ToolStripItem() {Me.ImportLASToolStripMenuItem, Me.ImportTextDataToolStripMenuItem, Me.LogPatternsToolStripMenuItem})
        Me.SaveDiagramAsToolStripMenuItem.Text = "Save Diagram &As..."
        Me.ToolStripMenuItem1.Text = "Page Set&up..."
        Me.ToolStripMenuItem2.Text = "Print Pre&view..."
        Me.PrintDiagramToolStripMenuItem.Text = "&Print Diagram..."
        Me.CloseToolStripMenuItem.Text = "&Close"
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem22, Me.ToolStripMenuItem21, Me.ToolStripSeparator1, Me.OpenTemplateToolStripMenuItem, Me.ToolStripMenuItem20, Me.ToolStripSeparator2, Me.SaveDiagramAsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.PrintDiagramToolStripMenuItem, Me.ToolStripSeparator3, Me.CloseToolStripMenuItem})
        Me.EditToolStripMenuItem.Text = "&Edit"
        Me.UndoDrawToolStripMenuItem.Text = "&Undo Draw"
        Me.ToolStripMenuItem11.Text = "&Redo"
        Me.DeleteAllToolStripMenuItem.Text = "&Delete All"
        Me.CopyDiagramToolStripMenuItem.Text = "&Copy Diagram"
        Me.ChartEditorToolStripMenuItem.Text = "Chart &Editor..."
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.UndoDrawToolStripMenuItem, Me.ToolStripMenuItem11, Me.DeleteAllToolStripMenuItem, Me.ToolStripSeparator4, Me.CopyDiagramToolStripMenuItem, Me.ChartEditorToolStripMenuItem})
        Me.ToolStripMenuItem3.Text = "&Draw"
        Me.LineDrawToolStripMenuItem.Text = "&Line"
        Me.BoxDraToolStripMenuItem.Text = "&Box"
        Me.ToolStripMenuItem16.Text = "&Filled Box"
        Me.ToolStripMenuItem15.Text = "Filled &Ellipse"
        Me.ToolStripMenuItem19.Text = "&Pattern Box"
        Me.InsertTextToolStripMenuItem.Text = "Insert &Text"
        Me.SymbolToolStripMenuItem.Text = "&Symbol"
        Me.SymbolPenToolStripMenuItem.Text = "Symbol P&en"
        Me.ToolStripMenuItem23.Text = "St&rike Symbol"
        Me.ToolStripMenuItem4.Text = "Symbol &Legend"
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New ToolStripItem() {Me.LineDrawToolStripMenuItem, Me.BoxDraToolStripMenuItem, Me.ToolStripMenuItem16, Me.ToolStripMenuItem15, Me.ToolStripMenuItem19, Me.ToolStripSeparator5, Me.InsertTextToolStripMenuItem, Me.SymbolToolStripMenuItem, Me.SymbolPenToolStripMenuItem, Me.ToolStripMenuItem23, Me.ToolStripMenuItem4})
        Me.OptionsToolStripMenuItem.Text = "&Options"
        Me.ToolStripMenuItem29.Text = "&Header"
        Me.NoneToolStripMenuItem.Text = "&None"
        Me.BlankToolStripMenuItem.Text = "&Blank"
        Me.CoreLogToolStripMenuItem.Text = "&Core Log"
        Me.EnvironmentalToolStripMenuItem.Text = "&Environmental"
        Me.OilToolStripMenuItem.Text = "&Oil"
        Me.LogoToolStripMenuItem.Text = "&Logo"
        Me.ToolStripMenuItem18.Text = "Show Lo&go"
        Me.ToolStripMenuItem29.DropDownItems.AddRange(New ToolStripItem() {Me.NoneToolStripMenuItem, Me.BlankToolStripMenuItem, Me.CoreLogToolStripMenuItem, Me.EnvironmentalToolStripMenuItem, Me.OilToolStripMenuItem, Me.LogoToolStripMenuItem, Me.ToolStripSeparator6, Me.ToolStripMenuItem18})
        Me.ToolStripMenuItem30.Text = "Graph &Template"
        Me.NoneToolStripMenuItem1.Text = "&None"
        Me.StandardToolStripMenuItem.Text = "&Standard"
        Me.Graph1ToolStripMenuItem.Text = "Graph &1"
        Me.Graph2ToolStripMenuItem.Text = "Graph &2"
        Me.Graph3ToolStripMenuItem.Text = "Graph &3"
        Me.Graph4ToolStripMenuItem.Text = "Graph &4"
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New ToolStripItem() {Me.NoneToolStripMenuItem1, Me.StandardToolStripMenuItem, Me.Graph1ToolStripMenuItem, Me.Graph2ToolStripMenuItem, Me.Graph3ToolStripMenuItem, Me.Graph4ToolStripMenuItem})
        Me.ToolStripMenuItem31.Text = "Depth &Units"
        Me.MmToolStripMenuItem.Text = "mm"
        Me.CmToolStripMenuItem.Text = "cm"
        Me.InchesToolStripMenuItem.Text = "Inches"
        Me.FeetToolStripMenuItem.Text = "Feet"
        Me.MetersToolStripMenuItem.Text = "Meters"
        Me.MilesToolStripMenuItem.Text = "Miles"
        Me.KilometersToolStripMenuItem.Text = "Kilometers"
        Me.ToolStripMenuItem31.DropDownItems.AddRange(New ToolStripItem() {Me.MmToolStripMenuItem, Me.CmToolStripMenuItem, Me.InchesToolStripMenuItem, Me.FeetToolStripMenuItem, Me.MetersToolStripMenuItem, Me.MilesToolStripMenuItem, Me.KilometersToolStripMenuItem})
        Me.ToolStripMenuItem17.Text = "Show &Depth Title"
        Me.AxesFontToolStripMenuItem.Text = "Axes &Title Font..."
        Me.AxesLabelFontToolStripMenuItem.Text = "Axes &Label Font..."
        Me.FontsToolStripMenuItem.Text = "&Fonts..."
        Me.DiagramColorToolStripMenuItem.Text = "Diagram &Colour..."
        Me.DrawColorToolStripMenuItem.Text = "D&raw Colour..."
        Me.SetTitleToolStripMenuItem.Text = "Set T&itle..."
        Me.BorderSizeToolStripMenuItem.Text = "&Border Size"
        Me.ToolStripMenuItem5.Text = "1"
        Me.ToolStripMenuItem6.Text = "2"
        Me.ToolStripMenuItem7.Text = "3"
        Me.ToolStripMenuItem8.Text = "4"
        Me.ToolStripMenuItem9.Text = "5"
        Me.BorderSizeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.ShowGridToolStripMenuItem.Text = "Show &Grid"
        Me.DChartToolStripMenuItem.Text = "&3D"
        Me.ToolStripMenuItem25.Text = "&Set Ticks..."
        Me.ToolStripMenuItem27.Text = "&Minor Ticks"
        Me.ToolStripMenuItem27.CheckOnClick = True
        Me.ToolStripMenuItem27.Checked = True
        Me.ToolStripMenuItem26.Text = "A&xis Scroll"
        Me.ToolStripMenuItem26.CheckOnClick = True
        Me.ToolStripMenuItem24.Text = "&Paper Size..."
        Me.ToolStripMenuItem10.Text = "Re&size..."
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem29, Me.ToolStripMenuItem30, Me.ToolStripMenuItem31, Me.ToolStripMenuItem17, Me.ToolStripSeparator7, Me.AxesFontToolStripMenuItem, Me.AxesLabelFontToolStripMenuItem, Me.FontsToolStripMenuItem, Me.DiagramColorToolStripMenuItem, Me.DrawColorToolStripMenuItem, Me.SetTitleToolStripMenuItem, Me.BorderSizeToolStripMenuItem, Me.ShowGridToolStripMenuItem, Me.ToolStripMenuItem25, Me.ToolStripMenuItem27, Me.DChartToolStripMenuItem, Me.ToolStripMenuItem26, Me.ToolStripMenuItem24, Me.ToolStripMenuItem10})
        Me.ToolStripMenuItem32.Text = "&Tools"
        Me.DipCalculatorToolStripMenuItem.Text = "&Dip Calculator..."
        Me.TrueVerticalDepthCalculatorToolStripMenuItem.Text = "&True Vertical Depth Calculator..."
        Me.ToolStripMenuItem32.DropDownItems.AddRange(New ToolStripItem() {Me.DipCalculatorToolStripMenuItem, Me.TrueVerticalDepthCalculatorToolStripMenuItem})
        Me.HelpToolStripMenuItem.Text = "&Help"
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        Me.RockClassificationWizardToolStripMenuItem.Text = "&Rock Classification Wizard"
        Me.AboutContourMSToolStripMenuItem.Text = "&About"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator22, Me.RockClassificationWizardToolStripMenuItem, Me.ToolStripSeparator23, Me.AboutContourMSToolStripMenuItem})
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolStripMenuItem3, Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem32, Me.HelpToolStripMenuItem})
        Me.ToolStripButton1.Text = "Select"
        Me.ToolStripButton2.Text = "Undo"
        Me.ToolStripButton3.Text = "Pen"
        Me.ToolStripButton4.Text = "Box"
        Me.ToolStripButton5.Text = "Line"
        Me.ToolStripButton6.Text = "Symbol"
        Me.ToolStripButton7.Text = "Text"
        Me.ToolStripButton8.Text = "Fonts"
        Me.ToolStripButton12.Text = "Fill Box"
        Me.ToolStripButton13.Text = "Fill Ellipse"
        Me.ToolStripButton14.Text = "Strike"
        Me.ToolStripButton15.Text = "Pattern"
        Me.ToolStripButton9.Text = "Ellipse"
        Me.ToolStripButton10.Text = "Colour"
        Me.ToolStripButton11.Text = "Delete All"
        Me.XToolStripLabel1.Text = "X:"
        Me.YToolStripLabel1.Text = "Y:"
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator9, Me.ToolStripButton3, Me.ToolStripButton5, Me.ToolStripButton4, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripButton15, Me.ToolStripSeparator10, Me.ToolStripButton7, Me.ToolStripButton6, Me.ToolStripButton8, Me.ToolStripButton14, Me.ToolStripSeparator11, Me.XToolStripLabel1, Me.XToolStripTextBox1, Me.YToolStripLabel1, Me.YToolStripTextBox1})
        ' Ellipse, Colour and Delete All wait in the tool bar's overflow, so the X/Y readout keeps its place.
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripButton11})
        Me.ToolStripButton9.Overflow = ToolStripItemOverflow.Always : Me.ToolStripButton10.Overflow = ToolStripItemOverflow.Always : Me.ToolStripButton11.Overflow = ToolStripItemOverflow.Always
        ' The chart's tools in the order the code indexes them: Tools(5) is Rotate1.
        Me.DrawLine1 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine2 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.Annotation1 = New Steema.TeeChart.Tools.Annotation(Me.TChart1.Chart)
        Me.RectangleTool1 = New Steema.TeeChart.Tools.RectangleTool(Me.TChart1.Chart)
        Me.AxesTextTool = New Steema.TeeChart.Tools.Annotation(Me.TChart1.Chart)
        Me.Rotate1 = New Steema.TeeChart.Tools.Rotate(Me.TChart1.Chart)
        Me.DrawLine3 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine4 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine5 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine6 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine7 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine8 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine9 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.DrawLine10 = New Steema.TeeChart.Tools.DrawLine(Me.TChart1.Chart)
        Me.LegendScrollBar1 = New Steema.TeeChart.Tools.LegendScrollBar(Me.TChart1.Chart)
        Me.AxisScroll1 = New Steema.TeeChart.Tools.AxisScroll(Me.TChart1.Chart)
        Me.PageNumber1 = New Steema.TeeChart.Tools.PageNumber(Me.TChart1.Chart)
        Me.SubChartTool1 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.SubChartTool2 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.SubChartTool3 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.SubChartTool4 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.SubChartTool5 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.SubChartTool6 = New Steema.TeeChart.Tools.SubChartTool(Me.TChart1.Chart)
        Me.TChart1.Series.Add(Me.Points1)
        Me.TChart1.Location = New Point(0, 50)
        Me.TChart1.Size = New Size(600, 700)
        Me.VScrollBar1.Dock = DockStyle.Right
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        Me.ClientSize = New Size(900, 760)
        Me.Controls.Add(Me.TChart1)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MenuStrip1.AllowMerge = False
        Me.Text = "Log Plot"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class

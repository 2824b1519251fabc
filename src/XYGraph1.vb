<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class XYGraph1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until something assigns a container to it. Calling Dispose on an IContainer
    ''' disposes every component that was added to it, so any component placed in this container is
    ''' released together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets any method with a Handles clause naming this field receive the control's
    ''' events. Assigning a different object to the field moves those handlers from the old object
    ''' to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents newimage As ToolStripButton
    ''' <summary>
    ''' Friend makes this field, and the control fields declared like it, reachable from any code in
    ''' the same assembly, not only from this form. Renaming or retyping one of them therefore
    ''' affects every place in the assembly that uses it.
    ''' </summary>
    Friend WithEvents LoadAsciiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAsciiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewToolStripButton As ToolStripButton
    Friend WithEvents ExitToolStripButton As ToolStripButton
    Friend WithEvents OpenToolStripButton As ToolStripButton
    Friend WithEvents SaveToolStripButton As ToolStripButton
    Friend WithEvents PropsToolStripButton As ToolStripButton
    Friend WithEvents AppendToolStripButton As ToolStripButton
    Friend WithEvents OpennewToolStripButton As ToolStripButton
    ''' <summary>
    ''' A ToolStripLabel takes no keyboard input, but its Text can be changed at run time to show a
    ''' value.
    ''' </summary>
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents ToolStripLabel5 As ToolStripLabel
    Friend WithEvents ToolStripLabel6 As ToolStripLabel
    Friend WithEvents ToolStripLabel7 As ToolStripLabel
    Friend WithEvents ToolStripLabel9 As ToolStripLabel
    Friend WithEvents ToolStripLabel8 As ToolStripLabel
    ''' <summary>
    ''' Text is always a String. CSng or CInt on text that is not a number throws
    ''' InvalidCastException, while Single.TryParse returns False and sets its result to 0. Input
    ''' typed here therefore needs one of those checks before it is used as a number.
    ''' </summary>
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents OpenYAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateYAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EraseYAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NextYAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents YCopyShiftLeftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents YCopyShiftRightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindValueYToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UndoLastToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MovetoGrossToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SmoothToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LeftShiftToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A separator only draws a dividing line between neighbouring items and carries no value of
    ''' its own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents RightShiftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InvertToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CalibrationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RestoreToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoglogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PiperToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StifToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WindowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents TileVerticalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ShowLogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WindowsMenu As ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripMenuItem raises Click when chosen. Setting Checked only shows a tick and changes
    ''' nothing by itself, and a click toggles that tick only when CheckOnClick is True.
    ''' </summary>
    Friend WithEvents FilterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExclusionToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Inside this class the name Scale means this menu item, so it hides the Scale methods
    ''' inherited from Control. Those methods can be reached here only through MyBase.
    ''' </summary>
    Friend WithEvents Scale As ToolStripMenuItem
    Friend WithEvents PlotSymbol As ToolStripMenuItem
    Friend WithEvents ColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents XLineToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripButton whose Enabled is False raises no Click. Disabling it therefore blocks its
    ''' toolbar action without any extra test in the handler.
    ''' </summary>
    Friend WithEvents SaveAs As ToolStripButton
    Friend WithEvents FileSave As ToolStripButton
    Friend WithEvents ShowLinearFitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FilePrint As ToolStripButton
    Friend WithEvents RemoveLinearFitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents YUnitsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitGraphToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GammaRayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowOnlyMinmaxToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    ''' <summary>
    ''' Despite its name this field holds a Line series, not a smoothing function. A series appears
    ''' only after it is added to a chart's Series collection. It shows its own points unless a
    ''' Function is attached to it.
    ''' </summary>
    Friend WithEvents Smoothing1 As Steema.TeeChart.Styles.Line
    ''' <summary>
    ''' A TeeChart Smoothing function computes nothing by itself. It yields points only after it is
    ''' set as the Function of a series that has a DataSource.
    ''' </summary>
    Friend WithEvents Smoothing2 As Steema.TeeChart.Functions.Smoothing
    ''' <summary>
    ''' ChartZoomIN and ChartZoomOUT are plain toolbar buttons, so any zooming comes only from code
    ''' that handles their Click events.
    ''' </summary>
    Friend WithEvents ChartZoomIN As ToolStripButton
    Friend WithEvents ChartZoomOUT As ToolStripButton
    Friend WithEvents Timer1 As Timer
    ''' <summary>
    ''' A DrawLine tool lets the user draw straight lines on the chart with the mouse. It keeps each
    ''' drawn line in its Lines collection, so lines persist until they are removed from that
    ''' collection.
    ''' </summary>
    Friend WithEvents DrawLine7 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents ShowGridsOnYAxisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HideGridsOnYAxisToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a choice. Read FileName only
    ''' after checking that result, because on Cancel it still holds whatever it held before.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    ''' <summary>
    ''' With OverwritePrompt True, which is its default, the dialog asks before an existing file is
    ''' chosen for replacement. It never creates or writes the file itself.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents SelectAllBoundaryButton As ToolStripButton
    Friend WithEvents ReplotToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Declared as a ToolStripMenuItem despite its name, so it opens nothing by itself and acts
    ''' only through its Click handler.
    ''' </summary>
    Friend WithEvents OpenLINFITFile As ToolStripMenuItem
    Friend WithEvents DrawLine8 As Steema.TeeChart.Tools.DrawLine
    Friend WithEvents ParametersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StifPlotFormatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StifPlotColorsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents StifStateSymbolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FileReadToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A value reached by dragging or clicking stops at Maximum minus LargeChange plus 1, not at
    ''' Maximum. With Minimum 0, Maximum 100 and LargeChange 10, the highest Value the user can
    ''' reach is 91. Setting Value in code outside Minimum to Maximum throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents HScrollBar1 As HScrollBar
    ''' <summary>
    ''' The same reachable-maximum rule holds for this vertical bar, where Value grows downward:
    ''' Minimum is at the top.
    ''' </summary>
    Friend WithEvents VScrollBar1 As VScrollBar
    Friend WithEvents ResetScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetScaleByLogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel10 As ToolStripLabel
    Friend WithEvents ToolStripTextBox3 As ToolStripTextBox
    Friend WithEvents AllLogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SingleLogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReBuildToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' An AxisScroll tool lets the user shift the axis it is bound to by dragging it with the
    ''' mouse. Dragging changes that axis's Minimum and Maximum, so code that reads the axis range
    ''' sees the dragged values.
    ''' </summary>
    Friend WithEvents AxisScroll1 As Steema.TeeChart.Tools.AxisScroll
    Friend WithEvents ExportLogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SingleValuesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContinuousToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FullDepthExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    ''' <summary>
    ''' A ChartImage tool paints a picture inside the chart. Nothing is drawn until an image is
    ''' assigned to it and the tool is in the chart's Tools collection.
    ''' </summary>
    Friend WithEvents ChartImage1 As Steema.TeeChart.Tools.ChartImage
    Friend WithEvents FilterRankCommandItem As ToolStripMenuItem
    Friend WithEvents FilterApplyCommandItem As ToolStripMenuItem
    Private iiii As Integer
    ''' <summary>
    ''' Integer fields such as this start at 0. Visual Basic checks integer overflow by default, so
    ''' adding 1 at 2,147,483,647 throws OverflowException instead of wrapping to a negative number.
    ''' </summary>
    Private ClickCount As Integer
    ''' <summary>
    ''' Boolean fields start as False, so until something sets this flag every test of it sees
    ''' False.
    ''' </summary>
    Private First_click As Boolean
    Private Axis_StorePoint As Integer
    ''' <summary>
    ''' Every dynamic array field from here down starts as Nothing, not as an empty array. Indexing
    ''' it or reading Length before the first ReDim throws, and ReDim without Preserve throws away
    ''' the values already held. ReDim a(9) gives ten elements, indices 0 to 9.
    ''' </summary>
    Private YorN_YValues() As Single
    ''' <summary>
    ''' Assigning one array to another copies only the reference. Both names then share one array,
    ''' and a change made through either shows in both. Array.Copy into a new array, or Clone, gives
    ''' an independent copy.
    ''' </summary>
    Private XorN_XValues() As Single
    Private XNValues() As Single
    Private MainFile_XNValues() As Single
    ''' <summary>
    ''' After ReDim every element of an Integer array is 0. A 0 here can therefore mean either an
    ''' assigned zero or an entry never set.
    ''' </summary>
    Private startingcurve() As Integer
    Private stoppingcurve() As Integer
    ''' <summary>
    ''' When a count such as this is 0, ReDim a(count - 1) becomes ReDim a(-1). That is legal and
    ''' gives an empty array with Length 0, not Nothing, so loops over it run zero times instead of
    ''' throwing.
    ''' </summary>
    Private nos_points As Integer
    Private ContGroucurve() As Integer
    Private patch_flag() As Integer
    Private MainXlogStatus() As Integer
    Private PipeOrStraight() As Integer
    Private StoreNoMinMaxCurves_Temp() As Integer
    ''' <summary>
    ''' An array element that was never assigned holds Color.Empty. Color.Empty compares unequal to
    ''' Color.Black, so test unset entries with IsEmpty, not with a colour comparison.
    ''' </summary>
    Private tempcolor() As Color
    ''' <summary>
    ''' Single division by zero does not throw: 5 / 0 gives positive Infinity and 0 / 0 gives NaN. A
    ''' rate computed from a zero elapsed time therefore passes on silently.
    ''' </summary>
    Private elapsed As Single
    ''' <summary>
    ''' Declared Single despite the dbl prefix, so it keeps only about seven significant digits. For
    ''' example, 16,777,217 cannot be stored exactly and becomes 16,777,216.
    ''' </summary>
    Private dblCheckpoint As Single
    ''' <summary>
    ''' An Integer despite the lng prefix, so it overflows at 2,147,483,647 rather than at the much
    ''' larger Long limit.
    ''' </summary>
    Private lngElapsedTimeCounter As Integer
    ''' <summary>
    ''' String fields start as Nothing. Calling Trim or reading Length before assignment throws
    ''' NullReferenceException, while joining the field with &amp; works and adds no characters.
    ''' </summary>
    Private Clangunit As String
    Private return_value As Integer
    Private ReturnDirection As Single
    Private fab As Boolean
    Private stringLoaded As String
    ''' <summary>
    ''' After ReDim every element of a String array is Nothing. Calling a method on an element
    ''' throws until that element has been assigned.
    ''' </summary>
    Private Units_YNames() As String
    Private secondarynames() As String
    Private ActiveNum() As Single
    Private ActiveChoice() As Single
    Private topen_temp() As String
    Private secvariables As Integer
    Private Yfiletitle() As String
    Private flag_filter As Boolean
    Private flag_rate As Boolean
    Private flag_default As Boolean
    Private temp_stroke As Integer
    Private Ascii_yCol1 As Integer
    Private Ascii_xCol1 As Integer
    Private paramcaptures_temp() As String
    ''' <summary>
    ''' Single keeps about seven significant digits, so a depth of 12345.67 is stored as
    ''' 12345.669921875. Compare such values with a tolerance rather than with =.
    ''' </summary>
    Private plotValue1 As Single
    Private plotValue2 As Single
    Private plotValue3 As Single
    Private plotValue4 As Single
    ''' <summary>
    ''' ReDim Preserve allocates a new array and copies the kept elements into it each time. Growing
    ''' an array by one element inside a loop over n points therefore copies about n squared over
    ''' two values in all.
    ''' </summary>
    Private temparr1() As Single
    Private tempgamarray() As Single
    Private tempshiftarray() As Single
    Private TCurveYValues() As Single
    ''' <summary>
    ''' Color equality with = compares the ARGB value and also whether the colour was created from a
    ''' name. So Color.Red and Color.FromArgb(255, 255, 0, 0) compare unequal; compare ToArgb()
    ''' results when only the colour matters.
    ''' </summary>
    Private Ycolour() As Color
    Private Ascii_xCol2 As Integer
    Private AsciiFormatValue As Integer
    Private plotValue5 As Single
    Private plotValue6 As Single
    Private YWellstarray() As Integer
    Private indexList1() As Integer
    Private indexList2() As Integer
    Private indexList3() As Integer
    Private plotColors1() As Color
    Private Set_TCurveYValues() As Single
    Private YRatearray() As Single
    Private plotValue7 As Single
    Private YGammaarray() As Single
    ''' <summary>
    ''' Double keeps about 15 to 16 significant digits. Storing one of these values in a Single
    ''' rounds it, so 1/3 becomes 0.333333343267441 after CSng and conversion back.
    ''' </summary>
    Private dataValues1() As Double
    Private dataValues2() As Double
    Private dataValues3() As Double
    Private dataValues4() As Double
    ''' <summary>
    ''' Unassigned elements hold the enum value 0, which is HatchStyle.Horizontal. That is a visible
    ''' pattern, not "no pattern".
    ''' </summary>
    Private fillPatterns1() As Drawing2D.HatchStyle
    Private plotColors2() As Color
    ''' <summary>
    ''' Until it is assigned this holds 0, which is DashStyle.Solid.
    ''' </summary>
    Private lineStyles1() As Drawing2D.DashStyle
    Private Rank() As String
    Private DoubleClickedCall As Boolean
    Private flagrank As Boolean
    Private MaxMinFlag As Boolean
    Private help As Integer
    ''' <summary>
    ''' Every element of a Boolean array is False after ReDim, so an unset entry reads the same as
    ''' one set to False.
    ''' </summary>
    Private LinfitArray_temp() As Boolean
    Private optionFlags1() As Boolean
    Private optionFlags2() As Boolean
    Private flag_addanotherfile As Boolean
    Private ALlogs_Check_PlotMode As Boolean
    Private optionFlag1 As Boolean
    Private optionFlag2 As Boolean
    Private YTempshiftarray() As Single
    Private plotColors3() As Color
    ''' <summary>
    ''' IO.Path.Combine throws ArgumentNullException when any part passed to it is Nothing. A folder
    ''' String that has never been assigned cannot be combined with a file name.
    ''' </summary>
    Private FolderName As String
    Private textValue1 As String
    Private optionFlag3 As Boolean
    Private YRCurveValues() As Single
    Private YSetCurveValues() As Single
    Private dataValues5() As Double
    Private textValue2 As String
    Private dataValues6() As Double
    Private dataValues7() As Double
    Private dataValues8() As Double
    Private dataValues9() As Double
    ''' <summary>
    ''' DataFormats.FileDrop data, as returned by GetData, is a String array of full paths, the same
    ''' element type as this field.
    ''' </summary>
    Private DroppedFileNames() As String
    Private Slope_Array_temp() As Single
    Private optionFlags3() As Boolean
    Private optionFlags4() As Boolean
    Private optionFlags5() As Boolean
    Private plotColors4() As Color
    Private Intercept_temp() As Single
    Private MainFile_YorNY() As Single
    Private textValues1() As String
    Private MainFile_XorNX() As Single
    Private optionFlags6() As Boolean
    Private optionFlags7() As Boolean
    Private optionFlags8() As Boolean
    Private plotColors5() As Color
    Private X_XNValues() As Single
    Private plotValues1() As Single
    Private plotValue8 As Single
    Private plotValues2() As Single
    Private textValue3 As String
    Private plotValue9 As Single
    Private optionFlag4 As Boolean
    Private optionFlag5 As Boolean
    Private optionFlag6 As Boolean
    Private plotValue10 As Single
    ''' <summary>
    ''' Each Font holds a GDI handle. Replacing one of these fields without calling Dispose on the
    ''' old Font keeps that handle until finalization.
    ''' </summary>
    Private plotFont1 As Font
    Private plotValue11 As Single
    Private plotFont2 As Font
    Private plotColor1 As Color
    Private plotColor2 As Color
    Private fillPattern1 As Drawing2D.HatchStyle
    Private textValue4 As String
    Private optionFlag7 As Boolean
    Private plotValue12 As Single
    Private optionFlag8 As Boolean
    Private plotColor3 As Color
    Private optionFlag9 As Boolean
    Private optionFlag10 As Boolean
    Private plotValue13 As Single
    Private plotValue14 As Single
    Private textValues2() As String
    Private plotColor4 As Color
    Private plotColor5 As Color
    Private optionFlag11 As Boolean
    Private textValue5 As String
    Private optionFlag12 As Boolean
    Private optionFlag13 As Boolean
    Private plotValues3() As Single
    Private plotValues4() As Single
    Private plotValues5() As Single
    Private plotValues6() As Single
    Private plotValues7() As Single
    Private plotValues8() As Single
    Private plotValues9() As Single
    Private stateNumber1 As Integer
    Private plotColor6 As Color
    Private stateNumber2 As Integer
    Private optionFlag14 As Boolean
    Private optionFlag15 As Boolean
    Private Dropyvars As Integer
    Private optionFlag16 As Boolean
    Private plotValue15 As Single
    Private plotValue16 As Single
    Private plotValue17 As Single
    Private plotValue18 As Single
    Private plotValue19 As Single
    Private optionFlag17 As Boolean
    Private optionFlag18 As Boolean
    ''' <summary>
    ''' The literal 0.1 is a Double, and comparing a Single with it widens the Single first. After
    ''' plotValue20 = 0.1 is assigned, the test plotValue20 = 0.1 is therefore False, because the
    ''' stored value widens to 0.100000001490116.
    ''' </summary>
    Private plotValue20 As Single
    Private plotValue21 As Single
    Private plotValue22 As Single
    Private plotValue23 As Single
    Private plotValue24 As Single
    Private plotValue25 As Single
    Private plotValues10() As Single
    Private plotValues11() As Single
    Private plotValues12() As Single
    Private plotValues13() As Single
    Private itemnumberrank As Integer
    Private plotValues14() As Single
    Private plotValues15() As Single
    Private Xlinelength_topen As Integer
    Private optionFlag19 As Boolean
    Private optionFlag20 As Boolean
    Private plotValue26 As Single
    Private plotValue27 As Single
    Private plotValue28 As Single
    Private plotValue29 As Single
    Private plotValue30 As Single
    Private plotValue31 As Single
    Private plotValue32 As Single
    Private plotValue33 As Single
    Private plotValue34 As Single
    Private textValue6 As String
    Private optionFlag21 As Boolean
    Private optionFlag22 As Boolean
    Private plotValue35 As Single
    Private plotValue36 As Single
    Private plotValue37 As Single
    Private plotValue38 As Single
    Private optionFlag23 As Boolean
    Private plotValue39 As Single
    Private plotValues16() As Single
    Private plotValue40 As Single
    Private plotValues17() As Single
    Private plotValues18() As Single
    Private topen_countererror As Integer
    Private optionFlag24 As Boolean
    Private optionFlag25 As Boolean
    ''' <summary>
    ''' A Font cannot be changed once made: a different size or style means creating a new Font,
    ''' which is one more object to dispose.
    ''' </summary>
    Private plotFont3 As Font
    Private plotValue41 As Single
    Private plotValue42 As Single
    Private plotValue43 As Single
    Private plotValue44 As Single
    Private plotValue45 As Single
    Private plotValue46 As Single
    Private plotValue47 As Single
    Private plotValue48 As Single
    Private plotValue49 As Single
    Private plotValue50 As Single
    Private plotValue51 As Single
    Private plotValue52 As Single
    Private plotValue53 As Single
    Private plotValue54 As Single
    Private stateNumber3 As Integer
    Private stateNumber4 As Integer
    Private stateNumber5 As Integer
    Private stateNumber6 As Integer
    Private plotValue55 As Single
    Private plotValue56 As Single
    Private plotValue57 As Single
    Private plotValue58 As Single
    Private plotValue59 As Single
    Private plotValue60 As Single
    Private plotValue61 As Single
    Private plotValue62 As Single
    Private plotValue63 As Single
    Private plotValue64 As Single
    Private plotValue65 As Single
    Private plotValue66 As Single
    Private plotValue67 As Single
    Private optionFlag26 As Boolean
    Private stateNumber7 As Integer
    Private optionFlag27 As Boolean
    Private plotValue68 As Single
    Private plotValue69 As Single
    Private plotFont4 As Font
    Private plotValues19() As Single
    Private plotValues20() As Single
    Private plotValues21() As Single
    Private textValues3() As String
    ''' <summary>
    ''' Clearing or ReDimming this array does not dispose the Fonts it held, so their handles stay
    ''' until finalization unless each one is disposed first.
    ''' </summary>
    Private plotFonts1() As Font
    Private plotValue70 As Single
    Private plotColors6() As Color
    Private optionFlag28 As Boolean
    Private optionFlag29 As Boolean
    Private optionFlags9() As Boolean
    Private stateNumber8 As Integer
    Private plotValues22() As Single
    Private plotValues23() As Single
    Private plotValues24() As Single
    Private plotValues25() As Single
    Private plotColors7() As Color
    Private plotValues26() As Single
    Private plotValues27() As Single
    Private plotValues28() As Single
    Private plotValues29() As Single
    Private optionFlag30 As Boolean
    Private optionFlag31 As Boolean
    Private indexList4() As Integer
    Private plotColors8() As Color
    Private stateNumber9 As Integer
    Private plotValues30() As Single
    Private plotValues31() As Single
    Private plotValues32() As Single
    Private plotValues33() As Single
    ''' <summary>
    ''' ReDim Preserve can change only the last dimension of this and the other two-dimensional
    ''' tables below. To add rows while keeping the values, create a new array and copy into it.
    ''' </summary>
    Private BoundaryMinMaxValues(,) As Single
    ''' <summary>
    ''' GetLength(0) and GetLength(1) give the sizes of the two dimensions. After ReDim
    ''' plotTable1(3, 9), GetLength(0) is 4, GetLength(1) is 10 and UBound(plotTable1, 2) is 9.
    ''' </summary>
    Private plotTable1(,) As Single
    Private plotTable2(,) As Single
    Private plotTable3(,) As Single
    Private plotValues34() As Single
    Private plotFont5 As Font
    Private optionFlag32 As Boolean
    Private stateNumber10 As Integer
    Private plotValues35() As Single
    Private plotValues36() As Single
    Private stateNumber11 As Integer
    Private plotValues37() As Single
    Private plotValues38() As Single
    Private optionFlag33 As Boolean
    Private optionFlag34 As Boolean
    Private textValues4() As String
    Private stateNumber12 As Integer
    Private textValue7 As String
    Private plotValues39() As Single
    Private plotValues40() As Single
    ''' <summary>
    ''' Short covers only -32,768 to 32,767, so a count or index past that overflows.
    ''' </summary>
    Private shortValue1 As Short
    Private optionFlag35 As Boolean
    Private plotValues41() As Single
    Private plotValues42() As Single
    Private optionFlag36 As Boolean
    Private optionFlag37 As Boolean
    Private plotValues43() As Single
    Private plotValues44() As Single
    Private plotValues45() As Single
    Private plotValues46() As Single
    Private plotValues47() As Single
    Private plotValue71 As Single
    Private plotValue72 As Single
    Private plotValue73 As Single
    Private plotValues48() As Single
    Private plotValues49() As Single
    Private textValues5() As String
    Private plotValues50() As Single
    Private plotValue74 As Single
    Private textValue8 As String
    Private plotValues51() As Single
    Private plotValues52() As Single
    Private plotValues53() As Single
    Private plotValues54() As Single
    Private plotValues55() As Single
    Private plotValues56() As Single
    Private plotValues57() As Single
    Private plotValue75 As Single
    Private plotValue76 As Single
    Private plotValue77 As Single
    Private plotValue78 As Single
    Private plotValue79 As Single
    Private plotValue80 As Single
    Private plotValues58() As Single
    Private plotValues59() As Single
    Private plotValues60() As Single
    Private textValues6() As String
    Private plotValues61() As Single
    Private plotValues62() As Single
    ''' <summary>
    ''' These counts are 64-bit. Converting one into an Integer such as nos_points throws
    ''' OverflowException above 2,147,483,647, for example CInt(3000000000).
    ''' </summary>
    Private Ytotalpts() As Long
    Private indexList5() As Integer
    Private textValues7() As String
    Private plotValues63() As Single
    Private plotValues64() As Single
    Private plotValues65() As Single
    Private optionFlag38 As Boolean
    Private textValues8() As String
    Private textValues9() As String
    Private textValues10() As String
    Private textValue9 As String
    Private plotValue81 As Single
    Private optionFlag39 As Boolean
    Private optionFlag40 As Boolean
    Private optionFlag41 As Boolean
    Private optionFlag42 As Boolean
    Private stateNumber13 As Integer
    Private stateNumber14 As Integer
    Private plotValues66() As Single
    Private textValues11() As String
    Private optionFlag43 As Boolean
    Private textValues12() As String
    Private textValues13() As String
    Private plotColors9() As Color
    Private plotValues67() As Single
    Private plotValue82 As Single
    Private plotValue83 As Single
    Private plotValue84 As Single
    Private stateNumber15 As Integer
    Private optionFlag44 As Boolean
    Private optionFlag45 As Boolean
    Private optionFlag46 As Boolean
    Private optionFlag47 As Boolean
    Private plotValue85 As Single
    Private plotValue86 As Single
    ''' <summary>
    ''' Long holds values up to 9,223,372,036,854,775,807. Assigning one to a Single keeps only
    ''' about seven significant digits, so 123,456,789 becomes 123,456,792.
    ''' </summary>
    Private longValue1 As Long
    Private textValue10 As String
    Private plotValue87 As Single
    Private plotValue88 As Single
    Private plotValue89 As Single
    Private plotValue90 As Single
    Private plotValue91 As Single
    Private plotValue92 As Single
    Private optionFlag48 As Boolean
    Private optionFlag49 As Boolean
    Private optionFlag50 As Boolean
    Private plotValue93 As Single
    Private plotValue94 As Single
    Private optionFlag51 As Boolean
    Private stateNumber16 As Integer
    Private optionFlag52 As Boolean
    Private textValue11 As String
    Private optionFlag53 As Boolean
    Private plotValue95 As Single
    Private plotValue96 As Single
    Private plotValue97 As Single
    ''' <summary>
    ''' In Visual Basic a Short plus an Integer yields an Integer. Storing such a sum back here
    ''' needs a narrowing conversion such as CShort.
    ''' </summary>
    Private shortValue2 As Short
    Private optionFlag54 As Boolean
    Private stateNumber17 As Integer
    Private plotValue98 As Single
    Private plotValue99 As Single
    Private stateNumber18 As Integer
    Private optionFlag55 As Boolean
    Private optionFlag56 As Boolean
    Private optionFlag57 As Boolean
    Private optionFlag58 As Boolean
    ''' <summary>
    ''' Each RectangleTool in these arrays is drawn only after it is added to TChart1.Tools.
    ''' Dropping an element from the array does not take the tool off the chart.
    ''' </summary>
    Private rectangleTools1() As Steema.TeeChart.Tools.RectangleTool
    Private rectangleTools2() As Steema.TeeChart.Tools.RectangleTool
    Private rectangleTools3() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Holds Nothing until an Annotation is created for it. An Annotation shows its Text in a box
    ''' on the chart only once it has been added to TChart1.Tools.
    ''' </summary>
    Private extraAnnotation As Steema.TeeChart.Tools.Annotation
    ''' <summary>
    ''' AnnotationCallout is the type of an Annotation's Callout, the pointer drawn from the
    ''' annotation box toward a point. This field holds Nothing until assigned.
    ''' </summary>
    Private annotationCallout As Steema.TeeChart.Tools.AnnotationCallout
    Private dataValues10() As Double
    Private dataValues11() As Double
    Private dataTable1(,) As Double
    Private plotValue100 As Single
    Private dataValue1 As Double
    ''' <summary>
    ''' Despite the singular name this is an array of Double, unlike dataValue1 above, so it must be
    ''' ReDimmed before any element is set.
    ''' </summary>
    Private dataValue2() As Double
    Private plotValues68() As Single
    Private plotValues69() As Single
    Private plotValues70() As Single
    Private plotValues71() As Single
    Private plotValues72() As Single
    Private plotValues73() As Single
    Private textValues14() As String
    Private stateNumber19 As Integer
    Private textValues15() As String
    Private textValues16() As String
    Private optionFlag59 As Boolean
    Private plotValue101 As Single
    Private stateNumber20 As Integer
    ''' <summary>
    ''' A For Each over one of these arrays while it is still Nothing throws NullReferenceException.
    ''' A loop written For i = 0 To UBound(a) also throws, because UBound rejects an array that is
    ''' Nothing.
    ''' </summary>
    Private plotValues74() As Single
    Private plotValues75() As Single

End Class

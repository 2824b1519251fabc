' Manages drawn annotations on a TeeChart chart: entering drawing modes for rectangles, ellipses,
' filled shapes, text and symbols, undoing the newest drawn object, deleting all drawings, and
' grouping data rows into the arrays used for plotting. The drawing-mode methods follow one
' pattern: call UnDoStatus first, set the form-level mode flags, then give DrawLine1 a pen and a
' style and enable drawing. Undo1 works from the entry at index Undo in UndoObjType, removes one
' line, text or symbol, and shrinks that kind's per-object arrays with ReDim Preserve to the new
' count. The Undo menu handler brackets it: ToUndoNames runs inside Undo1 before the undo, and
' FromUndoNames runs after it. Methods that open with On Error GoTo have an empty handler, so a
' runtime error ends them silently.
Option Strict Off
Option Explicit On
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Functions
Imports System
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Windows.Forms.Clipboard
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class XYGraph1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each of the three skip loops steps Undo down while the top entry has its type and the newest
	''' object of that type is flagged inactive. Once Undo reaches zero, the loop clamps it at 0 and
	''' disables the menu item.
	''' </summary>
	Sub Undo1()
		On Error GoTo ErrHandler
		
		
		' These run before UndoObjType is read, so the entries examined are the ones these calls
		' leave behind.
		Call CompactObjects()
		ToUndoNames()
		
		If Undo > 0 Then
L10: 
			If UndoObjType(Undo) = "UndoText" AndAlso Not TextCollection(TextNumber).Active Then
				Undo = Undo - 1
				If Undo <= 0 Then
L7: 
					UndoDrawToolStripMenuItem.Enabled = False
					Undo = 0
				End If
				GoTo L10
			End If
L12: 
			If UndoObjType(Undo) = "UndoLine" AndAlso Not LineActive(LineNumber) Then
				Undo = Undo - 1
				If Undo <= 0 Then
L8: 
					UndoDrawToolStripMenuItem.Enabled = False
					Undo = 0
				End If
				GoTo L12
			End If
L14: 
			If UndoObjType(Undo) = "UndoSymbol" AndAlso Not SymbolActive(SymbolNum) Then
				Undo = Undo - 1
				If Undo <= 0 Then
L9: 
					UndoDrawToolStripMenuItem.Enabled = False
					Undo = 0
				End If
				GoTo L14
			End If
			
			' Line case: LineNumber is forced to DrawLine1.Lines.Count, so the last line on the
			' tool is the one deleted. With three lines, Lines(2) is selected and deleted,
			' LineNumber becomes 2, and every per-line array is cut to upper bound 2, which drops
			' slot 3.
			If UndoObjType(Undo) = "UndoLine" And DrawLine1.Lines.Count > 0 Then
				If LineNumber <> DrawLine1.Lines.Count Then
					LineNumber = DrawLine1.Lines.Count
				End If
				DrawLine1.Selected = DrawLine1.Lines(LineNumber - 1)
				DrawLine1.DeleteSelected()
				LineActive(LineNumber) = False
				LineNumber = LineNumber - 1
				Undo = Undo - 1
				
				UndoType = "UndoLine"
				' ReDim Preserve keeps elements 0 through LineNumber, so the per-line arrays stay
				' indexed 1 to LineNumber and match the new count.
				ReDim Preserve lineDashStyle(LineNumber)
				ReDim Preserve TextLine(LineNumber)
				ReDim Preserve BrushHatch(LineNumber)
				ReDim Preserve BrushBackColor(LineNumber)
				ReDim Preserve BrushLineWidth(LineNumber)
				ReDim Preserve lineDashStyle(LineNumber)
				ReDim Preserve BrushColor(LineNumber)
				ReDim Preserve UndoObj1(LineNumber)
				ReDim Preserve XPositionUndoLine(LineNumber)
				ReDim Preserve YPositionUndoLine(LineNumber)
				ReDim Preserve LineActive(LineNumber)
				If Undo <= 0 Then
L15: 
					UndoDrawToolStripMenuItem.Enabled = False
					Undo = 0
				End If
				TChart1.Refresh()
				Exit Sub
			ElseIf UndoObjType(Undo) = "UndoText" And TextNumber > 0 Then 
				If UndoObjType(Undo) = "UndoText" And TextCollection.Length > 0 Then
					UndoTextActive(TextNumber) = False
					TextNumber = TextNumber - 1
					Undo = Undo - 1
					TextCollection(TextNumber + 1).EndEdit()
					TextCollection(TextNumber + 1).Active = False
					TextCollection(TextNumber + 1).Dispose()
					UndoType = "UndoText"
					ReDim Preserve TextColor(TextNumber)
					ReDim Preserve TextString(TextNumber)
					ReDim Preserve TextActive(TextNumber)
					ReDim Preserve OutVisibleText(TextNumber)
					ReDim Preserve ItalicText(TextNumber)
					ReDim Preserve BoldText(TextNumber)
					ReDim Preserve TextFontFace(TextNumber)
					ReDim Preserve UnderlineText(TextNumber)
					ReDim Preserve TextFontSize(TextNumber)
					ReDim Preserve Xposition(TextNumber)
					ReDim Preserve Yposition(TextNumber)
					ReDim Preserve Yposition(TextNumber)
					ReDim Preserve UndoTextActive(TextNumber)
					If Undo <= 0 Then
L16: 
						UndoDrawToolStripMenuItem.Enabled = False
						Undo = 0
					End If
					TChart1.Refresh()
					Exit Sub
				End If
			ElseIf UndoObjType(Undo) = "UndoSymbol" And SymbolNum > 0 Then 
				UndoType = "UndoSymbol"
				SymbolActive(SymbolNum) = False
				SymbolNum = SymbolNum - 1
				Undo = Undo - 1
				ReDim Preserve SymbolSize(SymbolNum)
				ReDim Preserve SymbolStyle(SymbolNum)
				ReDim Preserve XPositionUndo(SymbolNum)
				ReDim Preserve YPositionUndo(SymbolNum)
				ReDim Preserve SymbolStyle1(SymbolNum)
				ReDim Preserve SymbolFontSize(SymbolNum)
				ReDim Preserve SymbolColor(SymbolNum)
				ReDim Preserve SymbolString(SymbolNum)
				ReDim Preserve SymbolAnnotate(SymbolNum)
				ReDim Preserve VisibleSymbol(SymbolNum)
				ReDim Preserve SymbolBold(SymbolNum)
				ReDim Preserve SymbolActive(SymbolNum)
				ReDim Preserve SymbolWidth(SymbolNum)
				If Undo <= 0 Then
L17: 
					UndoDrawToolStripMenuItem.Enabled = False
					Undo = 0
				End If
				TChart1.Refresh()
			End If
		Else
			' Empty stack: Undo is held at 0 and the menu item stays disabled.
			UndoDrawToolStripMenuItem.Enabled = False
			Undo = 0
			Exit Sub
		End If
		
		TChart1.Refresh()
		Exit Sub
		
ErrHandler: 
	End Sub
	
	''' <summary>
	''' The dialog offers only Yes and No. No exits; Yes falls through to dispose text annotations 1
	''' to TextNumber, remove the lines of DrawLine1, DrawLine5 and DrawLine6, and reset every mode
	''' flag and counter.
	''' </summary>
	Private Sub DeleteAllDrawings()
		On Error GoTo ErrHandler
		TempString = "This will delete all. Do you want to delete all drawings and text?"
		Dim title As String = "Delete All?"
		Dim style As MessageBoxButtons = MessageBoxButtons.YesNo
		Dim icon As MessageBoxIcon = MessageBoxIcon.Question
		Dim response As DialogResult = MessageBox.Show(TempString, title, style, icon)
		If response = System.Windows.Forms.DialogResult.Yes Then
			GoTo L1
		End If
		
		If response = System.Windows.Forms.DialogResult.No Then
			Exit Sub
		End If
L1: 
		
		Dim I As Integer
		For I = 1 To TextNumber
			TextCollection(I).EndEdit()
			TextCollection(I).Active = False
			TextCollection(I).Dispose()
			TextCollection(I).Invalidate()
		Next I
		' Deleting from the last index down keeps every index that has not been visited yet valid
		' while the collection shrinks.
		For I = DrawLine1.Lines.Count - 1 To 0 Step -1
			
			DrawLine1.Selected = DrawLine1.Lines.Item(I)
			DrawLine1.DeleteSelected()
		Next 
		DrawLine1.Lines.Clear()
		' The loop stops at index 1; the Clear that follows removes index 0 and anything left.
		For I = DrawLine5.Lines.Count - 1 To 1 Step -1
			
			DrawLine5.Lines.RemoveAt(I)
		Next 
		DrawLine5.Lines.Clear()
		For I = DrawLine6.Lines.Count - 1 To 1 Step -1
			
			DrawLine6.Lines.RemoveAt(I)
		Next 
		DrawLine6.Lines.Clear()
		
		' Flags and counters return to their idle values and DrawLine1 stops accepting new
		' drawings. The per-object arrays keep their current size.
		BoxDraw = False
		BoxHold = False
		LineHold = False
		PolyLineHold = False
		TextHold = False
		TextActive1 = False
		LineAnno = False
		TextAnno = False
		LineActive1 = False
		SymbolHold = False
		SymbolActive1 = False
		UndoText = 0
		LineNum2 = 0
		SymbolNum = 0
		XYAxesText1 = 0
		TextNumber = 0
		EllArea = 0.0
		LineNumber = 0
		Polyline = 0
		PolyPoints = 0
		FilledEllipse = False
		BoxHoldFilled = False
		LineLabelNum = 0
		BoxHold1 = False
		BoxDrawn = False
		BoxHold2 = False
		DrawLine1.EnableDraw = False
		DrawLine7.Active = False
		DrawLine8.Active = False
		nl = 0
		Exit Sub
		
ErrHandler: 
	End Sub
	
	
	''' <summary>
	''' UnDoStatus runs before the flags change, and DrawLine1 then gets a 1-pixel pen in
	''' AxisFontColor with the Ellipse style, so the next shape drawn with the tool is an ellipse
	''' outline.
	''' </summary>
	Sub Ellipse1()
		UnDoStatus()
		EllipseDraw = True
		HoldFilledEllipse = True
		ᝈᙂ = True
		DrawLine1.Active = True
		DrawLine1.Pen.Color = AxisFontColor
		DrawLine1.Pen.Width = 1
		DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
		DrawLine1.EnableDraw = True
	End Sub
	
	Sub ChangeFonts()
		On Error GoTo ErrHandler
		FontDialog1.ShowColor = True
		If FontDialog1.ShowDialog() = DialogResult.Cancel Then CancelSelect = True
		' Cancellation is read from CancelSelect, set from the dialog result. The flag is reset so
		' the next dialog starts clear.
		If CancelSelect = True Then
			CancelSelect = False
			Exit Sub
		End If
		' The chosen font's parts and colour go into the same shared fields that SymbolText fills
		' from NewSymbolFont.
		NewSymbolFontName = FontDialog1.Font.Name
		NewSymbolFontSize = FontDialog1.Font.Size
		NewSymbolFontBold = FontDialog1.Font.Bold
		NewSymbolFontItalic = FontDialog1.Font.Italic
		NewSymbolFontUnderline = FontDialog1.Font.Underline
		SelectedColor = FontDialog1.Color
		Exit Sub
		
ErrHandler: 
	End Sub
	
	''' <summary>
	''' Font2 reports cancellation through Cancel1, which is cleared before exiting. If SelSymbol is
	''' 0 or less, the method exits before SelSymbol1 and GlobStrike1 are copied, so those keep
	''' their earlier values.
	''' </summary>
	Sub SymbolText()
		On Error GoTo ErrHandler
		Font2.ShowDialog()
		If Cancel1 = True Then
			Cancel1 = False
			Exit Sub
		End If
		UnDoStatus()
		SymbolActive1 = True
		SymbolHold = True
		ᙋᙂ = True
		NewSymbolFontName = NewSymbolFont.Name
		NewSymbolFontSize = NewSymbolFont.Size
		NewSymbolFontBold = NewSymbolFont.Bold
		NewSymbolFontItalic = NewSymbolFont.Italic
		NewSymbolFontUnderline = NewSymbolFont.Underline
		SelectedColor = NewSymbolColor
		If SelSymbol <= 0 Then
			Exit Sub
		End If
		SelSymbol1 = SelSymbol
		GlobStrike1 = GlobStrike
		Exit Sub
		
ErrHandler: 
	End Sub
	
	
	Sub PenDraw1()
		UnDoStatus()
	End Sub
	
	''' <summary>
	''' Builds one entry per group of consecutive rows that share a value in the sample column. Each
	''' group's Min1 to Min4 values, symbol, colour, sample and name are collected into parallel
	''' arrays, and GroupCount is set to the number of groups.
	''' </summary>
	Sub GetGraphCoords()
		On Error GoTo ErrHandler
		'add dimension for XVal array
		ReDim Preserve XVal(Num)
		Dim XYCoord As Short = 0
		Dim J As Integer
		Dim Group As Integer = 0
		'The XVal() array contains only unique values.  So when plotting in Symbol, Size, or Color Mode we 
		'extract all the values into the min1, min2, min3, and min4 arrays -- but the XVals are only measured against the primary
		'unique min1 array
		For J = 1 To Num
			' A group starts at row J only when its sample differs from row J-1, so row 0 never
			' starts a group. For samples A,A,B,C in rows 0 to 3 with Num 3, groups begin at rows
			' 2 and 3.
			If DataB(SampleCol, J - 1) = DataB(SampleCol, J) Then
			Else
				'increment the group variable by 1 whenever DataB(sample) <> DataB(sample-1)
				Group = Group + 1
				ReDim Preserve Min1Hold(J)
				ReDim Preserve Min1Comp1(Group)
				ReDim Preserve Min2Comp1(Group)
				ReDim Preserve Min3Comp1(Group)
				ReDim Preserve Min4Comp1(Group)
				ReDim Preserve SymbolColors(Group)
				ReDim Preserve SortSymbols(Group)
				ReDim Preserve SortSamples(Group)
				ReDim Preserve SortNames(Group)
				ReDim Preserve SortSymbols1(Group)
				ReDim Preserve SymbolSizes(Group)
				Min1Comp1(Group) = Min1(J)
				Min2Comp1(Group) = Min2(J)
				Min3Comp1(Group) = Min3(J)
				Min4Comp1(Group) = Min4(J)
				SymbolSizes(Group) = SymbSize1
				Min1Hold(Group) = XVal(J)
				Call ConvertColors(J)
				'*****************************************
				'CHANGE MADE 10/26/2011
				If SampleCol = 0 Then
					' Blanking DataB(0, J) means row J+1 is compared against an empty string, so
					' it starts a new group unless its own sample is empty too.
					DataB(0, J) = ""
				End If
				SortSamples(Group) = DataB(SampleCol, J)
				'correst a problem where symbol could equal zero or -1
				If Symbol(J) < 1 Or Symbol(J) > 24 Then
					Symbol(J) = 5
				End If
				SortSymbols(Group) = Symbol(J)
				SortSymbols1(Group) = Symbol(J)
				SortNames(Group) = DataB(NameCol, J)
				SymbolColors(Group) = ColorTranslator.FromOle(Colors(J))
				'used to compensate for shift to ensure labels start where ascending data starts
				SortSymbols1(Group - 1) = SortSymbols1(Group)
				Min1Comp1(Group - 1) = Min1Comp1(Group)
				Min2Comp1(Group - 1) = Min2Comp1(Group)
				Min3Comp1(Group - 1) = Min3Comp1(Group)
				Min4Comp1(Group - 1) = Min4Comp1(Group)
				SymbolColors(Group - 1) = SymbolColors(Group)
				SortSamples(Group - 1) = SortSamples(Group)
				Min1Hold(Group - 1) = Min1Hold(Group)
				SortNames(Group - 1) = SortNames(Group)
				'end correction
				GroupCount = Group
				' When PlotSample is False, only groups with Min1 inside TypMin to TypMax and Min2
				' inside SampleMin to SampleMax are packed from index 0 upward. GroupCount then
				' counts only those groups. Min3Comp1 and Min4Comp1 are not packed.
				If PlotSample = False Then
					SampleMaxx = SampleMax
					SampleMinn = SampleMin
					TypMaxx = TypMax
					TypMinn = TypMin
					If Min1Comp1(Group) >= TypMinn And Min1Comp1(Group) <= TypMaxx And Min2Comp1(Group) >= SampleMinn And Min2Comp1(Group) <= SampleMaxx Then
						Min1Comp1(XYCoord) = Min1Comp1(Group)
						Min2Comp1(XYCoord) = Min2Comp1(Group)
						SortSamples(XYCoord) = SortSamples(Group)
						SortSymbols1(XYCoord) = SortSymbols1(Group)
						SymbolColors(XYCoord) = SymbolColors(Group)
						SortNames(XYCoord) = SortNames(Group)
						XYCoord = XYCoord + 1
					End If
					GroupCount = XYCoord
				End If
			End If
		Next J
		'Now that all the min arrays are populated and the symbol, color, and size arrays 
		'are also populated, we can use min1, min2, min3 and 4 arrays for calculations and comparisons.
		' PlotXY, AfterDraw, the point styles, marks and legend read the groups under these names.
		NumOfSym = GroupCount : NumberOfPoints = GroupCount : TotalRowNumber = GroupCount : ReDim ArraySymb(GroupCount)
		XArray1 = Min1Comp1 : YArray1 = Min2Comp1 : xx1 = Min1Comp1 : yy1 = Min2Comp1 : SymbolArray = SortSymbols1 : SymbolCode = ArraySymb
		' Point labels come from the sample IDs when IDLabel is true, and from the names
		' otherwise.
		CachedColors = SymbolColors : SymbolColor = SymbolColors : CodeNumber = If(IDLabel, SortSamples, SortNames) : ShowYT = True
		GlobNum2 = GroupCount
		Exit Sub
		'***************************************
ErrHandler: 
		
		Exit Sub
		
	End Sub
	
	
	
	''' <summary>
	''' The dialog result is not read here. Cancellation comes only from CancelSelect, which this
	''' method clears but never sets.
	''' </summary>
	Sub Color1()
		On Error GoTo ErrHandler
		ColorDialog1.ShowDialog()
		If CancelSelect = True Then
			CancelSelect = False
			Exit Sub
		End If
		NewColor = ColorDialog1.Color
		SelectedColor = NewColor
		Exit Sub
		
ErrHandler: 
	End Sub
	
	''' <summary>
	''' Same steps as Ellipse1, but with the Rectangle style.
	''' </summary>
	Sub BoxDraw1()
		UnDoStatus()
		BoxDraw = True
		BoxHold = True
		uk = True
		DrawLine1.Active = True
		DrawLine1.Pen.Color = AxisFontColor
		DrawLine1.Pen.Width = 1
		DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
		DrawLine1.EnableDraw = True
	End Sub
	
	''' <summary>
	''' FillPattern is restored from FillPat1 before UnDoStatus runs. After that, this follows the
	''' rectangle set-up used by BoxDraw1.
	''' </summary>
	Sub FilledBoxDraw1()
		FillPattern = FillPat1 'Sets the Filled Box style to the last used fill pattern.
		UnDoStatus()
		BoxHoldFilled = True
		BoxHold = True
		ចᙂ = True
		DrawLine1.Active = True
		DrawLine1.Pen.Color = AxisFontColor
		DrawLine1.Pen.Width = 1
		DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
		DrawLine1.EnableDraw = True
	End Sub
	
	''' <summary>
	''' Restores the last fill pattern, then sets up DrawLine1 for ellipses as Ellipse1 does.
	''' </summary>
	Sub FilledEllipseDraw1()
		FillPattern = FillPat1 ' Sets the Filled Ellipse to the last used fill pattern.
		UnDoStatus()
		FilledEllipse = True
		HoldFilledEllipse = True
		ងᙂ = True
		DrawLine1.Active = True
		DrawLine1.Pen.Color = AxisFontColor
		DrawLine1.Pen.Width = 1
		DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
		DrawLine1.EnableDraw = True
	End Sub
	
	Sub DisplayGrid()
	End Sub
	
	''' <summary>
	''' Only mode flags are set here. DrawLine1 is left as it is, so text placement depends on
	''' wherever TextHold and TextAnno are read.
	''' </summary>
	Sub InsertText1()
		UnDoStatus()
		TextHold = True
		TextAnno = True
		um = True
	End Sub
	
	''' <summary>
	''' Turns on Active and clears every symbol, box, line, polyline and text flag, so annotation is
	''' the only mode left on.
	''' </summary>
	Private Sub AnnotatePointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		If Not Active Then
			Active = True
		End If
		SymbolHold = False
		SymbolActive1 = False
		BoxHold = False
		LineHold = False
		PolyLineHold = False
		TextHold = False
		TextActive1 = False
		LineAnno = False
		TextAnno = False
		LineActive1 = False
		
	End Sub
	
	
	''' <summary>
	''' Pairs with the ToUndoNames call inside Undo1: FromUndoNames runs after the undo has
	''' finished.
	''' </summary>
	Private Sub UndoDrawToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoDrawToolStripMenuItem.Click
		Call Undo1()
		FromUndoNames()
	End Sub
	
	''' <summary>
	''' One-step undo of the object type at the top of the stack. It sets Undo to 0 and disables
	''' both undo controls afterwards. It does not resize the per-object arrays. Its symbol branch
	''' clears SymbolActive but leaves SymbolNum unchanged.
	''' </summary>
	Private Sub ToolMenuItemUndo_Click()
		On Error GoTo ErrHandler
		
		If UndoObjType(Undo) = "UndoLine" And DrawLine1.Lines.Count > 0 Then
			If LineNumber > DrawLine1.Lines.Count Then
				LineNumber = DrawLine1.Lines.Count
			End If
			DrawLine1.Lines.Remove(DrawLine1.Lines.Item(LineNumber - 1))
			LineNumber = LineNumber - 1
			UndoType = "UndoLine"
			ToolStripButton2.Enabled = False
			UndoDrawToolStripMenuItem.Enabled = False
			Undo = 0
			TChart1.Refresh()
			Exit Sub
		ElseIf UndoObjType(Undo) = "UndoText" And TextNumber > 0 Then 
			TextCollection(TextNumber).EndEdit()
			TextCollection(TextNumber).Active = False
			TextCollection(TextNumber).Dispose()
			TextNumber = TextNumber - 1
			UndoType = "UndoText"
			ToolStripButton2.Enabled = False
			UndoDrawToolStripMenuItem.Enabled = False
			Undo = 0
			TChart1.Refresh()
			Exit Sub
		ElseIf UndoObjType(Undo) = "UndoSymbol" And SymbolNum > 0 Then 
			SymbolActive(SymbolNum) = False
			UndoType = "UndoSymbol"
			ToolStripButton2.Enabled = False
			UndoDrawToolStripMenuItem.Enabled = False
			Undo = 0
			TChart1.Refresh()
			Exit Sub
		End If
		' Reached only when the top entry matched no branch. The controls are disabled only if no
		' text, lines or symbols remain.
		If TextNumber = 0 And LineNumber = 0 And SymbolNum = 0 Then
			ToolStripButton2.Enabled = False
			UndoDrawToolStripMenuItem.Enabled = False
		End If
		Exit Sub
		
ErrHandler: 
	End Sub
	
	''' <summary>
	''' ShowColor is off, so the axis colour comes from AxisFontColor rather than the dialog. Any
	''' result other than OK counts as a cancel. The new font is stored in the AxesTFont fields,
	''' with the colour as an OLE value, before InitXY and GetGraphType are called.
	''' </summary>
	Private Sub AxesFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxesFontToolStripMenuItem.Click
		'Font changes are reflected on the graph immediately.
		On Error GoTo ErrHandler
		FontDialog1.ShowColor = False
		If FontDialog1.ShowDialog() <> DialogResult.OK Then CancelSelect = True
		If CancelSelect = True Then
			CancelSelect = False
			Exit Sub
		End If
		ZMenu1.Active = False
		AxesFontColor = AxisFontColor
		AxesTFont1 = FontDialog1.Font.Name
		AxesTFontSize1 = FontDialog1.Font.Size
		AxesTFontItalic1 = FontDialog1.Font.Italic
		AxesTFontBold1 = FontDialog1.Font.Bold
		AxesTFontUnderline1 = FontDialog1.Font.Underline
		AxesTFontStrikeOut1 = FontDialog1.Font.Strikeout
		AxesTFontColor1 = ColorTranslator.ToOle(AxesFontColor)
		Call InitXY()
		Call GetGraphType()
		Exit Sub
		
ErrHandler: 
	End Sub
	
End Class

' Sizes and positions the section chart inside the form, sets up the form's drawing state, and
' rebuilds the plotted points. InitVariables must run first: it sets the zoom factors, the saved
' form size, the working axis limits, the fonts, and UndoNumTotal. Size_ChangedBU relies on those
' values and on the bu and bPV flags. It places the chart, its scroll bars and the text
' rectangles, then hands off to the section plotting and text placement routines. GetPlotType and
' LogPlot both end by redrawing the title. LogPlot reloads Points1 from Xarray3/YArray3, and
' Points1_GetPointerStyle styles only indices up to the same UndoNumTotal.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports FlexCell
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Tools
Imports TChart = Steema.TeeChart.TChart
Imports Axis = Steema.TeeChart.Axis
Imports Steema.TeeChart.Functions
Partial Public Class Section1
	Inherits System.Windows.Forms.Form
	Public Sub Size_ChangedBU()
		' This routine is used when the window is resized or maximized in order
		' to set the new coordinates of the editing rectangles
		Dim i, j As Integer
		Dim y, X As Integer ' These are screen coordinates
		Dim YVal, XVal As Single

		' Any runtime error jumps to the empty handler and ends the routine silently, so the later
		' plotting steps are skipped.
		On Error GoTo handlersize
		' When bu is False, bPV is forced True, so the normal-state branch sizes the chart to fill
		' the form instead of using the saved PlotWidth1/PlotHeight1.
		If bu = False Then
			bPV = True
		End If
		' Scroll bars appear only when the chart is wider than the form or taller than the client
		' area below both strips. For example, with a client height of 600, a toolstrip of 25 and
		' a menu of 24, 551 pixels remain, so a chart 560 high turns them on.
		If TChart1.Width > Me.Width Or TChart1.Height > ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height Then
			HScrollBar1.Height = 20
			VScrollBar1.Width = 20
			HScrollBar1.Width = ClientSize.Width
			HScrollBar1.Left = 0
			HScrollBar1.Top = ClientSize.Height - 20
			HScrollBar1.Enabled = True
			HScrollBar1.Visible = True
			VScrollBar1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height - HScrollBar1.Height - 1
			VScrollBar1.Left = ClientSize.Width - 20
			VScrollBar1.Top = 1 + ToolStrip1.Height + MenuStrip1.Height()
			VScrollBar1.Enabled = True
			VScrollBar1.Visible = True
		Else
			HScrollBar1.Height = 20
			VScrollBar1.Width = 20
			HScrollBar1.Width = Me.Width
			HScrollBar1.Left = 0
			HScrollBar1.Top = ClientSize.Height - 20 - ToolStrip1.Height - MenuStrip1.Height
			HScrollBar1.Enabled = False
			HScrollBar1.Visible = False
			VScrollBar1.Height = ClientSize.Height - ToolStrip1.Height - 20 - MenuStrip1.Height
			VScrollBar1.Left = Me.Width - 20
			VScrollBar1.Top = 0 + ToolStrip1.Height + MenuStrip1.Height()
			VScrollBar1.Enabled = False
			VScrollBar1.Visible = False
		End If
		' Both zoom factors go back to 1 when the X zoom is at or below 0.1 or the Y zoom is at or
		' above 2.
		If ZoomXFact <= 0.1 Or ZoomYFact >= 2 Then
			ZoomXFact = 1
			ZoomYFact = 1
		End If
		If Me.WindowState = FormWindowState.Normal Then
			If bPV = True Then
				Call GetWidth1()

				TChart1.Dock = DockStyle.None
				TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
				TChart1.Width = Me.Width
			Else
				TChart1.Height = PlotHeight1
				TChart1.Width = PlotWidth1

			End If
			' In the normal window state the chart is pinned to the left edge, directly under the
			' menu and tool strips.
			Dim TypeOfPtr As Point
			TypeOfPtr.X = 0
			TypeOfPtr.Y = ToolStrip1.Height + MenuStrip1.Height
			TChart1.Location = TypeOfPtr
			If bu = True Then
				' Change the editable rectangles to new positions
				For j = 1 To ArrayCount
					' The chart is redrawn on every pass, before its tool is switched to pixel
					' units and its data coordinates are converted to screen pixels.
					TChart1.Draw()
					Annotation(j).PositionUnits = PositionUnits.Pixels
					Annotation(j).EndEdit()  ' Needed this to get the position to change as return to screen

					YVal = YtextArr(j)
					XVal = XtextArr(j)
					' The stored data coordinates of each text go through the pixel conversion
					' routines, and the pixel results are read back from X and y.
					ConvXtoPix2(XVal, YVal, X)
					Annotation(j).Left = X
					ConvYtoPix2(XVal, YVal, y)
					' The rectangle is centred vertically on its point. For example, y = 300 with
					' a rectangle 20 high gives Top = 290.
					Annotation(j).Top = y - Annotation(j).Bounds.Height / 2
				Next
				For j = 1 To ArrayCount4
					TChart1.Draw()
					Annotation2(j).PositionUnits = PositionUnits.Pixels
					XVal = XTextArr4(j)
					ConvXtoPix2(XVal, YVal, X)
					' The second set of texts is shifted left by a quarter of its width and down
					' by a quarter of its height from the converted point.
					Annotation2(j).Left = X - Annotation2(j).Bounds.Width / 4
					YVal = YtextArr4(j)
					ConvYtoPix2(XVal, YVal, y)
					Annotation2(j).Top = y + Annotation2(j).Height / 4

				Next
			End If
		End If
		If Me.WindowState = FormWindowState.Maximized Then
			TChart1.Dock = DockStyle.None
			If bPV = True Then
				TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
				TChart1.Width = Me.Width
				TChart1.Height = TChart1.Height
				TChart1.Width = TChart1.Width
			Else
				TChart1.Height = PlotHeight1
				TChart1.Width = PlotWidth1
			End If
			Dim Location As Point
			' The chart is centred horizontally in the maximized form. For example, a form width
			' of 1200 and a chart width of 800 give X = 600 - 400 = 200.
			Location.X = Me.Width / 2 - TChart1.Width / 2
			Location.Y = ToolStrip1.Height + MenuStrip1.Height()
			TChart1.Location = Location
			If bu = True Then

				' Change the editable rectangles to new positions
				CenterAnnotation(1).PositionUnits = PositionUnits.Pixels
				Dim NewX0, NewY0 As Single
				' This is the position of the font annotation
				NewX0 = (Points1.Chart.Axes.Top.MaxXValue - Points1.Chart.Axes.Top.MinXValue) / 2 + Points1.Chart.Axes.Top.MinXValue
				NewY0 = Points1.Chart.Axes.Left.Maximum
				ConvXtoPix2(NewX0, NewY0, NewXV0)
				ConvYtoPix2(NewX0, NewY0, NewYH0)
				' The centre rectangle is centred on that pixel and placed fully above it. For
				' example, NewXV0 = 400 with a width of 80 gives Left = 360.
				CenterAnnotation(1).Left = NewXV0 - CenterAnnotation(1).Bounds.Width / 2
				CenterAnnotation(1).Top = NewYH0 - CenterAnnotation(1).Bounds.Height

				For i = 1 To ArrayCount
					TChart1.Draw()
					Annotation(i).PositionUnits = PositionUnits.Pixels
					Annotation(i).EndEdit()  ' Needed this to get the position to change as return to screen

					NewY0 = YtextArr(i)
					NewX0 = XtextArr(i)
					ConvXtoPix2(NewX0, NewY0, X)
					Annotation(i).Left = X
					ConvYtoPix2(NewX0, NewY0, y)
					Annotation(i).Top = y - Annotation(i).Height / 2
				Next
				For i = 1 To ArrayCount4
					TChart1.Draw()
					Annotation2(i).PositionUnits = PositionUnits.Pixels
					NewX0 = XTextArr4(i)
					ConvXtoPix2(NewX0, NewY0, X)
					Annotation2(i).Left = X - Annotation2(i).Bounds.Width / 4
					NewY0 = YtextArr4(i)
					ConvYtoPix2(NewX0, NewY0, y)
					Annotation2(i).Top = y + Annotation2(i).Height / 4

				Next
			End If
		End If
		' With autosizing off, the fixed plot size overrides whatever the window-state branches
		' set, before KeepPlotSize runs.
		If Not AutosizeMap Then
			TChart1.Width = XplotSizeB
			TChart1.Height = YplotSizeB
		End If
		KeepPlotSize()
		If ReducOFlag Then
			' The reduction factors scale the size produced so far. For example, a width of 800
			' with ReducX = 0.5 becomes 400.
			TChart1.Width = TChart1.Width * ReducX
			TChart1.Height = TChart1.Height * ReducY
		End If
		' In true-coordinate mode the vertical scale is reset to "/1", and the section data and
		' plot type are reloaded before plotting.
		If TrueCoordRead And VertScale1 <> "/1" Then
			VertScale1 = "/1"
			GetSectData()
			GetPlotType()
		End If
		' bUncert selects the elevation variant of the section plot. Texts are placed afterwards,
		' and the title is redrawn only when bu is True.
		If bUncert Then
			PlotSectionElev()
		Else
			PlotSection()
		End If
		PlaceTexts()
		If bu = True Then
			PlotTitle()
		End If
		Exit Sub


handlersize:

	End Sub
	Public Sub InitVariables()
		' This routine initializes the variables used

		On Error GoTo ErrorHandler
		' Index 0 holds an inactive rectangle tool, so the annotation array exists before any text
		' is added from index 1 on.
		ReDim Annotation(0)
		Annotation(0) = New RectangleTool(TChart1.Chart)
		DirectCast(Annotation(0), RectangleTool).Active = False
		Annotation1.Active = False

		' Index 1 is the centre text rectangle that Size_ChangedBU repositions when the form is
		' maximized.
		ReDim CenterAnnotation(1)	' These are the center text and annotations
		CenterAnnotation(1) = New RectangleTool(TChart1.Chart)
		DirectCast(CenterAnnotation(1), RectangleTool).Active = False

		AnotCallout = False
		InitAnnotCallout()	' Initialize this annotation variable

		DChartToolStripMenuItem.Checked = False  ' Don't need 3D chart on screen as set by just the print option
		Points1.Marks.Visible = False

		TChart1.Chart.Header.Text = "" ' Don't show a title
		' Each array gets indices 0 and 1, and only index 1 is cleared here.
		redoX1 = New Boolean(1) {}
		redoY1 = New Boolean(1) {}
		redotext1 = New Boolean(1) {}
		redoX1(1) = False
		redoY1(1) = False
		redotext1(1) = False
		DrawLine1.Active = False	' Dont want the draw line tool active
		DrawLine2.Active = False
		DrawLine3.Active = False
		DrawLine4.Active = False
		DrawLine5.Active = False
		DrawLine6.Active = False
		DrawLine7.Active = False
		NumBendSec = ArrayCount3
		' SectionLabels.Checked are not needed as on forms
		bSectionLabels = DisplayLabels1 <> 0
		bclose = False
		bFieldLines = Fieldlines1 <> 0
		sc = ColorTranslator.FromOle(DefaultColor)
		TickMarkColor = ColorTranslator.FromOle(AxesColor1)
		' Because Tickmarks1 is set to -1 here, bTickmarks is True, and the tick mark menu item
		' ends up checked.
		Tickmarks1 = -1	'The X tick marks appear
		bTickmarks = Tickmarks1 <> 0

		axeschanged = True	' Initialize for plotting symbols
		iHatchStyle = HatchStyle.Horizontal
		DefaultLineStyle = DashStyle.Solid
		SymbolSize = 1
		ZoomXFact = 1
		ZoomYFact = 1
		bSetLeg = True	' Set the marks visibility
		myFontColor = ColorTranslator.FromOle(Module1.FontColor1)
		BackColorPat = System.Drawing.Color.Black
		bEln = False
		SymbSizeold = SymbSize1
		SymbolSetting = SymbolSolid
		isReversed = LinePlot
		iLine = 1	' Initialize the line style to solid
		bChangeLim = False
		' This saved form size is what Size_ChangedBU uses for the chart whenever bPV is False.
		PlotWidth1 = Me.Width	' Save these values
		PlotHeight1 = Me.Height
		HScrollBar1.Value = 50
		VScrollBar1.Value = 50
		bPV = True
		' The working limits start as copies of the stored limits. LogPlot uses them as the fixed
		' axis range.
		MinXT = MinXT1
		MaxXT = MaxXT1
		MinYT = MinYT1
		MaxYT = MaxYT1

		CalloutFont = New Font("MinPlotting2", 12, FontStyle.Regular, GraphicsUnit.Pixel)
		AnnotSize = 2

		' Set the ticks and axes label font and color
		Dim laFontStyle As FontStyle
		' Each stored flag is combined with Or. For example, bold plus italic gives Bold Or
		' Italic, and no flags leaves Regular.
		laFontStyle = FontStyle.Regular
		If AxesTFontBold1 Then
			laFontStyle = laFontStyle Or FontStyle.Bold
		End If
		If AxesTFontItalic1 Then
			laFontStyle = laFontStyle Or FontStyle.Italic
		End If
		If AxesTFontUnderline1 Then
			laFontStyle = laFontStyle Or FontStyle.Underline
		End If
		If AxesTFontStrikeOut1 Then
			laFontStyle = laFontStyle Or FontStyle.Strikeout
		End If
		' Font sizes are given in pixels, so text size does not follow the screen DPI.
		AxTFont = New Font(AxesTFont1, AxesTFontSize1, laFontStyle, GraphicsUnit.Pixel)
		AxTFontcolor = ColorTranslator.FromOle(AxesTFontColor1)

		Dim AxlaFontStyle As FontStyle
		AxlaFontStyle = FontStyle.Regular
		If AxesFontBold1 Then
			AxlaFontStyle = AxlaFontStyle Or FontStyle.Bold
		End If
		If AxesFontItalic1 Then
			AxlaFontStyle = AxlaFontStyle Or FontStyle.Italic
		End If
		If AxesFontUnderline1 Then
			AxlaFontStyle = AxlaFontStyle Or FontStyle.Underline
		End If
		If AxesFontStrikeOut1 Then
			AxlaFontStyle = AxlaFontStyle Or FontStyle.Strikeout
		End If
		AxlFont = New Font(AxesFont1, AxesFontSize1, AxlaFontStyle, GraphicsUnit.Pixel)
		AxlFontcolor = ColorTranslator.FromOle(AxesFontColor1)

		' Get the current title font for the graph window
		TitleFont = TitleFont1
		TitleFontSize = TitleFontSize1
		Dim TitleTaFontStyle As FontStyle
		TitleTaFontStyle = FontStyle.Regular
		If TitleFontBold1 Then
			TitleTaFontStyle = TitleTaFontStyle Or FontStyle.Bold
		End If
		If TitleFontItalic1 Then
			TitleTaFontStyle = TitleTaFontStyle Or FontStyle.Italic
		End If
		If TitleFontUnderline1 Then
			TitleTaFontStyle = TitleTaFontStyle Or FontStyle.Underline
		End If
		If TitleFontStrikeOut1 Then
			TitleTaFontStyle = TitleTaFontStyle Or FontStyle.Strikeout
		End If
		' The title style computed above is applied here only to the Greek symbol font.
		TitleTaFontcolor = ColorTranslator.FromOle(TitleFontColor1)
		GreekFont = New Font("Symbol", 8, TitleTaFontStyle, GraphicsUnit.Pixel)

		Dim dlaFontStyle As FontStyle
		dlaFontStyle = FontStyle.Regular
		NewSymbolFont = New Font("Arial", 12, dlaFontStyle, GraphicsUnit.Pixel)	' Initial the optional Greek word symbol with an Arial 12
		NewSymbolColor = ColorTranslator.FromOle(0)	' Black
		Dim laFontStyle1 As FontStyle
		laFontStyle1 = FontStyle.Regular
		TextOpFont = New Font("Small Fonts", 6, dlaFontStyle, GraphicsUnit.Pixel)
		FontType = "Arial"
		FontSize = 10
		bSaveFontBold = False
		bSaveFontItalic = False
		arrayAxisTitle(1) = AxesTitle(1)
		arrayAxisTitle(2) = AxesTitle(2)
		arrayAxisTitle(3) = AxesTitle(3)
		arrayAxisTitle(4) = AxesTitle(4)
		OldTitle = Title11
		UndoDrawToolStripMenuItem.Enabled = False
		GlobPatSize = 12
		GlobPatType = 108

		GlobPatFont = "WingDings"
		' Default symbol and line size
		SelSymbol = CSng("33")
		' View is True only when there are no points.
		If Num = 0 Then
			View = True
		Else
			View = False
		End If
		UndoCount = 0
		Undo = False
		UndoArrayCount = 1
		' UndoNumTotal bounds both the point loop in LogPlot and the index check in
		' Points1_GetPointerStyle.
		UndoNumTotal = Num

		If Not bTickmarks Then
			TickMarksToolStripMenuItem.Checked = False
		Else
			TickMarksToolStripMenuItem.Checked = True
			bTickmarks = True
		End If
		' A border size outside 1 to 5 falls back to 3. For example, 0 or 7 becomes 3. Exactly one
		' of the five menu items is then checked.
		If BordSize1 < 1 Or BordSize1 > 5 Then
			BordSize1 = 3
		End If
		ToolStripMenuItem5.Checked = False
		ToolStripMenuItem6.Checked = False
		ToolStripMenuItem7.Checked = False
		ToolStripMenuItem8.Checked = False
		ToolStripMenuItem9.Checked = False
		If BordSize1 = 1 Then
			ToolStripMenuItem5.Checked = True
		End If
		If BordSize1 = 2 Then
			ToolStripMenuItem6.Checked = True
		End If
		If BordSize1 = 3 Then
			ToolStripMenuItem7.Checked = True
		End If
		If BordSize1 = 4 Then
			ToolStripMenuItem8.Checked = True
		End If
		If BordSize1 = 5 Then
			ToolStripMenuItem9.Checked = True
		End If

		Exit Sub
ErrorHandler:
	End Sub
	Public Sub GetPlotType()
		On Error GoTo ErrorHandler
		' The XY arrays are initialized before the bUncert choice between the elevation XY plot
		' and the plain XY plot.
		InitXY()	' Initialize the array values
		GraphType = "XY Plot"

		XToolStripLabel1.Text = "X:"
		YToolStripLabel1.Text = "Y:"
		If bUncert = True Then
			PlotXYElev()
		Else
			PlotXY()
		End If

		' Redo the title as it can be destroyed when a fill type is applied
		PlotTitle()
		Exit Sub
ErrorHandler:
	End Sub
	Public Sub GetXCoord(ByRef Xcoord As Single, ByVal RightVal As Single, ByVal TopVal As Single)
		' Adds half the magnitude of TopVal to RightVal. For example, RightVal = 10 and TopVal =
		' -4 give Xcoord = 12.
		Xcoord = RightVal + System.Math.Abs(TopVal / 2)
	End Sub
	Public Sub LogPlot()
		' This routine allows plotting with a log Y or LogLog scale
		Dim bPlot As Boolean
		Dim YMin, YMax, XMin, XMax As Single
		Dim Count As Integer
		bPlot = True
		YMin = MinYT	' Initialize
		YMax = MaxYT
		XMin = MinXT
		XMax = MaxXT

		Select Case PlotGraphType

			Case "LogLog"
				' A minimum of exactly 0.1 is replaced by 0 in the local copy only, and MinXT
				' itself is left unchanged.
				If MinXT = 0.1F Then
					XMin = 0	' Don't want the minimum to be 0.1
				End If

				' Now log plot on all four axis
				If MinYT = 0.1F Then
					YMin = 0
				End If
				' LogLog makes all four axes base 10 and restores the saved title. The other
				' branch makes only the left and right axes logarithmic and sets the bottom and
				' top axes back to linear.
				Points1.Chart.Axes.Bottom.Logarithmic = True
				Points1.Chart.Axes.Right.Logarithmic = True
				Points1.Chart.Axes.Left.Logarithmic = True
				Points1.Chart.Axes.Top.Logarithmic = True
				Points1.Chart.Axes.Bottom.LogarithmicBase = 10
				Points1.Chart.Axes.Left.LogarithmicBase = 10
				Points1.Chart.Axes.Right.LogarithmicBase = 10
				Points1.Chart.Axes.Top.LogarithmicBase = 10
				TChart1.Chart.Header.Text = OldTitle

			Case Else
				If MinYT = 0.1F Then
					YMin = 0
				End If
				Points1.Chart.Axes.Bottom.Logarithmic = False
				Points1.Chart.Axes.Right.Logarithmic = True
				Points1.Chart.Axes.Left.Logarithmic = True
				Points1.Chart.Axes.Top.Logarithmic = False
				Points1.Chart.Axes.Left.LogarithmicBase = 10
				Points1.Chart.Axes.Right.LogarithmicBase = 10

		End Select

		Points1.Chart.Axes.Bottom.Labels.OnAxis = True
		Points1.Chart.Axes.Left.Labels.OnAxis = True
		Points1.Chart.Axes.Right.Labels.OnAxis = True
		Points1.Chart.Axes.Top.Labels.OnAxis = True

		Points1.Chart.Axes.Bottom.Increment = 0  'Autotick
		Points1.Chart.Axes.Left.Increment = 0  'Autotick
		Points1.Chart.Axes.Right.Increment = 0  'Autotick
		Points1.Chart.Axes.Top.Increment = 0  'Autotick
		Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
		Points1.Chart.Axes.Left.MinorTicks.Visible = True
		Points1.Chart.Axes.Right.MinorTicks.Visible = True
		Points1.Chart.Axes.Top.MinorTicks.Visible = True
		Points1.Chart.Axes.Bottom.MinorTickCount = 8
		Points1.Chart.Axes.Left.MinorTickCount = 8
		Points1.Chart.Axes.Right.MinorTickCount = 8
		Points1.Chart.Axes.Top.MinorTickCount = 8
		Points1.Chart.Axes.Bottom.Labels.Style = AxisLabelStyle.Auto
		Points1.Chart.Axes.Left.Labels.Style = AxisLabelStyle.Auto
		Points1.Chart.Axes.Right.Labels.Style = AxisLabelStyle.Auto
		Points1.Chart.Axes.Top.Labels.Style = AxisLabelStyle.Auto
		' bPlot is always True, so this Select applies fixed working limits when bChangeLim is
		' False and switches to automatic limits when it is True.
		Select Case bChangeLim
			Case False
				Points1.Chart.Axes.Right.AutomaticMaximum = False
				Points1.Chart.Axes.Bottom.AutomaticMaximum = False
				Points1.Chart.Axes.Left.AutomaticMaximum = False
				Points1.Chart.Axes.Top.AutomaticMaximum = False
				Points1.Chart.Axes.Right.AutomaticMinimum = False
				Points1.Chart.Axes.Bottom.AutomaticMinimum = False
				Points1.Chart.Axes.Left.AutomaticMinimum = False
				Points1.Chart.Axes.Top.AutomaticMinimum = False
				' Reset the limits
				Points1.Chart.Axes.Bottom.Maximum = XMax
				Points1.Chart.Axes.Bottom.Minimum = XMin
				Points1.Chart.Axes.Left.Maximum = YMax
				Points1.Chart.Axes.Left.Minimum = YMin
				Points1.Chart.Axes.Right.Maximum = YMax
				Points1.Chart.Axes.Right.Minimum = YMin

			Case bPlot
				Points1.Chart.Axes.Right.AutomaticMaximum = True
				Points1.Chart.Axes.Bottom.AutomaticMaximum = True
				Points1.Chart.Axes.Left.AutomaticMaximum = True
				Points1.Chart.Axes.Top.AutomaticMaximum = True
				Points1.Chart.Axes.Right.AutomaticMinimum = True
				Points1.Chart.Axes.Bottom.AutomaticMinimum = True
				Points1.Chart.Axes.Left.AutomaticMinimum = True
				Points1.Chart.Axes.Top.AutomaticMinimum = True
		End Select
		' Zero offsets make each axis end exactly at its limits, with no padding.
		Points1.Chart.Axes.Bottom.MaximumOffset = 0
		Points1.Chart.Axes.Bottom.MinimumOffset = 0
		Points1.Chart.Axes.Top.MaximumOffset = 0
		Points1.Chart.Axes.Top.MinimumOffset = 0
		Points1.Chart.Axes.Left.MaximumOffset = 0
		Points1.Chart.Axes.Left.MinimumOffset = 0
		Points1.Chart.Axes.Right.MaximumOffset = 0
		Points1.Chart.Axes.Right.MinimumOffset = 0
		Points1.Clear()
		' Unordered value lists keep the points in the order they are added instead of sorting
		' them by X or Y.
		Points1.XValues.Order = ValueListOrder.None
		Points1.YValues.Order = ValueListOrder.None
		' The arrays are 1-based. ConvertSymbol is called for each index before that point is
		' added with its own colour.
		For Count = 1 To UndoNumTotal	' Get  the array count for that line - don't want the flag 33,33
			ConvertSymbol(Count)
			Points1.Add(Xarray3(Count), YArray3(Count), "", LinePointColor(Count))	' Plot the line
		Next Count
		Count = Points1.Count
		' With no points, one transparent point at (33, 33) is added so the series is not left
		' empty.
		If UndoNumTotal = 0 Then
			Points1.Add(33, 33, "", System.Drawing.Color.Transparent)
		End If
		PlotTitle()
	End Sub
	Public Sub ConvPix(ByVal XCoord As Single, ByVal XPix As Single)
		' An XCoord has been entered on the graphics form but no XPix has yet
		' been assigned so return the XPix with this routine 

	End Sub
	Public Sub Points1_GetPointerStyle(ByVal series As System.Object, ByVal e As GetPointerStyleEventArgs)
		' Add this point pointer style to prevent a lot of memory leakage and crashing
		On Error GoTo ErrorHandler
		' Indices outside 0 to UndoNumTotal leave the style unchanged. Every other point is drawn
		' as a circle.
		If e.ValueIndex < 0 Or e.ValueIndex > UndoNumTotal Then
			Exit Sub
		End If

		e.Style = PointerStyles.Circle
		Exit Sub
ErrorHandler:

	End Sub
End Class

' Section1 fields of the display, the plot routines, undo, the symbol legend and the drawing tools.
Partial Public Class Section1
    ' Display and annotation state (Size_ChangedBU, InitVariables, GetPlotType, LogPlot)
    Private Annotation(), Annotation2(), CenterAnnotation() As Steema.TeeChart.Tools.RectangleTool
    Private bPV, AnotCallout, axeschanged, bclose, bEln, bFieldLines, bSectionLabels, bSetLeg, bSaveFontBold, bSaveFontItalic, bTickmarks, bChangeLim, isReversed, SymbolSetting, Undo As Boolean
    Private ZoomXFact, ZoomYFact, NewXV0, NewYH0, FontSize, TitleFontSize, SymbolSize, MinXT, MaxXT, MinYT, MaxYT As Single
    Private PlotWidth1, PlotHeight1, AnnotSize, SymbSizeold, iLine, NumBendSec, UndoArrayCount, UndoCount, UndoNumTotal As Integer
    ''' <summary>
    ''' Declared with bound 4, the array has five slots, indices 0 through 4, each Nothing until
    ''' assigned.
    ''' </summary>
    Private arrayAxisTitle(4) As String
    ''' <summary>
    ''' Font is a reference type, so these stay Nothing until a font is assigned, and reading a
    ''' property of one before then throws.
    ''' </summary>
    Private AxTFont, AxlFont, GreekFont, TextOpFont, CalloutFont As Font
    ''' <summary>
    ''' Color is a structure, so these start as Color.Empty rather than Nothing.
    ''' </summary>
    Private AxTFontcolor, AxlFontcolor, TitleTaFontcolor, myFontColor, BackColorPat, sc As System.Drawing.Color
    ''' <summary>
    ''' An unset enum field holds its zero member: DashStyle.Solid here and HatchStyle.Horizontal on
    ''' the next line.
    ''' </summary>
    Private DefaultLineStyle As Drawing2D.DashStyle
    Private iHatchStyle As Drawing2D.HatchStyle
    Private FontType, TitleFont, OldTitle, GraphType, Thisname As String
    ''' <summary>
    ''' Arrays declared with empty parentheses are Nothing until a ReDim sizes them, and the same
    ''' holds for every other array field here declared that way.
    ''' </summary>
    Private redoX1(), redoY1(), redotext1() As Boolean

    ' Screen and paper (GetWidth1, GetPapSize1)
    Private DpiX, DpiY, ScrWidth, ScrHeight, aspratio1, aspratio2, wi1, he1, MScale, scaleratio0 As Single
    Private ChartSize As String
    ''' <summary>
    ''' Npts starts at 0, and the Boolean fields in this class start False, until some routine sets
    ''' them.
    ''' </summary>
    Private Npts As Integer

    ' Ground line and apparent dip (PlotSurface1/PlotSurfaceElev, GetApparDip1, GetColors)
    Private isurf, explo, ir86 As Boolean
    Private cnv2, kacnt As Integer
    Private x3, x4, y5, spd As Single
    Private ex1(), ey0(), ey1(), ey(), az1(), dp1(), dp2() As Single
    Private ptName() As String
    Private tpcol, c26 As System.Drawing.Color
    Private ColArr() As System.Drawing.Color

    ' PlotSection inputs and outputs
    Private nh As Integer
    Private Suppress, SuppHolTic, ShowHoleLabels, procstop As Boolean
    Private KS() As String
    Private cKS() As System.Drawing.Color
    Private ho(), hdist(), HeSubs(), Ldist(), bh(), junkiecover(), covx(), covy(), HoleX(), HoleY(), Yadj() As Single
    Private HolWidth, xcen, YTop, kie, junkiecover1, ticlen, tictophole As Single
    ''' <summary>
    ''' These RectangleTool arrays hold no tools until they are sized and each slot is filled with a
    ''' new tool.
    ''' </summary>
    Private HoleLabel(), ClassLabel() As Steema.TeeChart.Tools.RectangleTool

    ' PlotSectionElev inputs and outputs
    Private ProfileCount As Integer
    Private UseBearing, UseApparDip, ShowEndVertLines, ShowClassLines As Boolean
    Private CrossSecID() As String
    Private EastingOrig(), EastingEnd(), NorthingBeg(), NorthingEnd(), GroundElev(), AppDip(), LineY(), LabPtx(), LabPty(), LabPts(), LabPtv() As Single
    Private SecColor() As System.Drawing.Color
    Private VMax, VMin, ChartMax, YValueAllow, ExtentAllow, ProfileScale, OSHeight As Single
    ''' <summary>
    ''' These DrawLineItem arrays are Nothing until sized, and each slot stays Nothing until an item
    ''' is assigned to it.
    ''' </summary>
    Private ALine1(), ALine2(), ALine3(), ALine4(), ALine5(), ALine6() As Steema.TeeChart.Tools.DrawLineItem

    ' UnDoStatus flags
    Private DrawTextOn, DrawLineOn, DrawArrowOn, MoveTextOn, MoveLineOn, DelTextOn, DelLineOn, EditTextOn, EditLineOn, ZoomOn, PanOn, MeasureOn, PickOn, SelectOn, ResizeOn, RotateOn, CopyOn, PasteOn, MarkOn, LabelOn As Boolean

    ' Symbol legend
    Private NumSymbol2 As Integer
    ''' <summary>
    ''' NumSymbol2 above starts at 0, and these legend arrays stay Nothing until sized.
    ''' </summary>
    Private SymbolLabel2() As Integer
    Private SymbolFont2() As String
    Private SymbolColor2() As System.Drawing.Color

    ' Mouse drawing (TChart1_MouseDown)
    Private symbolPlaced As Boolean

    ' Open Template's colours; the section file's ManualX
    Private TemplateColors() As System.Drawing.Color
    Private ManualX As Boolean
End Class

' Implements a drawing form's template loading, level and hole sorting, chart sizing and legend
' placement, scroll-bar display, shape and line option dialogs, and menu commands that rescale
' depth or change section spacing. A template file is read into the Template* arrays and turned
' into one horizontal line per level. PlotTemplate then draws them, and THorLevel is set to -1 so
' that a second template is refused. Resizing runs the ResizePlot1 dialog, then GetResizeFactors
' and ResizePlots1, then a replot. The option dialogs report a cancel by leaving Cancel1 at -1,
' and each handler resets it to 0 before returning.
Imports System.IO
Imports System.Drawing.Printing
Imports FlexCell
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.DirectX
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Dim LevelBot() As Single
    Dim SecLevelPlot1 As Boolean
    Dim LevelColor() As System.Drawing.Color
    ''' <summary>
    ''' Count of entries in the Level* parallel arrays that SortLevelTops orders; the used indices
    ''' run from 0 to TLevelLine-1.
    ''' </summary>
    Dim TLevelLine As Integer
    Dim LevelZ() As Single
    Dim LevelTitle1() As String
    Dim LevelTitles_Org() As String
    Dim TLevel1 As Int32
    Dim SectLineStyle1 As System.Drawing.Drawing2D.DashStyle
    Dim SectHatchStyle1 As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' Sort key for SortLevelTops. LevelBot, LevelTitle1, LevelColor, LevelZ, LevelEast and
    ''' LevelTitles_Org move with it, so all of them must have at least TLevelLine elements and stay
    ''' index-aligned.
    ''' </summary>
    Dim LevelTop() As Double
    Dim LevelEast() As Double
    ''' <summary>
    ''' Filled from index 1 by the template loader, one element per file line; element 0 is left at
    ''' its default.
    ''' </summary>
    Dim TemplateTitle() As String
    Dim TemplateTop() As Single
    Dim TemplateBot() As Single
    Dim TotalLevels1 As Integer
    ''' <summary>
    ''' Set to -1 once a template has loaded; the open-template handler refuses to run while it
    ''' holds -1.
    ''' </summary>
    Dim THorLevel As Integer
    ''' <summary>
    ''' Multiplied into the chart width (X) and height (Y) in ResizePlots1 after the base size has
    ''' been worked out; a value of 1 leaves the size unchanged.
    ''' </summary>
    Dim ResizeXFactor As Single
    Dim ResizeYFactor As Single
    Dim THoleLabels As Integer
    Dim HoleEast() As Single
    Dim HoleNorth() As Single
    ''' <summary>
    ''' When True, ResizePlots1 also moves the legend and hole-label rectangles to match the new
    ''' chart size.
    ''' </summary>
    Dim LegendCreated As Boolean
    ''' <summary>
    ''' Chart-coordinate anchor of each LevelRectangle, indexed 1 to TLevel1, which ResizePlots1
    ''' converts to pixels.
    ''' </summary>
    Dim LegendLevelX() As Single
    Dim LegendLevelY() As Single
    ''' <summary>
    ''' Percent scaling of the maximized chart: YPercent scales the width and ZPercent the height,
    ''' so ZPercent 80 on an 800 px square gives 640 px.
    ''' </summary>
    Dim YPercent As Single
    Dim ZPercent As Single
    Dim TrueCoordRead As Boolean
    Dim ChangeDepthFlag As Boolean
    Dim SectHoleStick() As Single
    Dim SectionSkip1 As Single
    ''' <summary>
    ''' Text code such as "/50" or "x2", set by the depth menu handlers together with
    ''' ChangeDepthFlag just before CalcCoords is called.
    ''' </summary>
    Dim ChangeDepth As String
    Dim LineWidth As Single
    ''' <summary>
    ''' Number of hole rows; SortY orders indices 1 to THoleVals1 of every hole array.
    ''' </summary>
    Dim THoleVals1 As Integer
    Dim HoleINSects() As Single
    Dim HoleDCorr() As Single
    Dim HoleElev() As Single
    Dim HoleXPos() As Single
    Dim HoleYPos() As Single
    Dim HoleNDrill() As Single
    Dim THoleNames() As String
    Dim HoleTitles_Org() As String
    ''' <summary>
    ''' Running along-section distance shared by CalcNewEasting and CalcNewNorthing; each call adds
    ''' to it and nothing here resets it.
    ''' </summary>
    Dim Eastings As String
    Dim SectPtCoord() As Single
    Dim SectPtCoord1() As Single
    ''' <summary>
    ''' Divisor that turns the client height into the chart width when the window is in the normal
    ''' state.
    ''' </summary>
    Dim AspectRatio As Single
    Dim ErrMessage As String
    ''' <summary>
    ''' Legend rectangle tools, 1-based, which ResizePlots1 repositions in pixel units.
    ''' </summary>
    Dim LevelRectangle() As Tools.RectangleTool
    Dim HoleRecLabel() As Tools.RectangleTool
    Dim TAnno1() As Tools.RectangleTool

    ''' <summary>
    ''' Each line of the chosen file holds a title, a bottom value, a top value and an HTML colour,
    ''' separated by commas. For example, "Sand,10,20,#FF0000" gives TemplateTitle(1)="Sand",
    ''' TemplateBot(1)=10, TemplateTop(1)=20, red, and a line at y=20 across the whole bottom axis.
    ''' </summary>
    Private Sub OpenTemplateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTemplateToolStripMenuItem.Click
        Dim fsSource As FileStream
        Dim srSource As StreamReader
        Dim z As Int32
        Dim Line As String
        Dim HLine As Object
        Dim TFS2 As String
        ' A missing file, a line with fewer than four fields, non-numeric values or an unknown
        ' colour jumps to Err1. Err1 closes the file and reports the error, and THorLevel keeps
        ' its old value, so another load can be tried.
        On Error GoTo Err1
        If THorLevel = -1 Then
            MsgBox("A template is already opened", MsgBoxStyle.Exclamation, "Cannot Load Template")
            Exit Sub
        End If
        Dim openfiledialog1 As New OpenFileDialog
        openfiledialog1.Filter = "Template Files (*.dht)|*.dht|All Files (*.*)|*.*"
        If openfiledialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TFS2 = openfiledialog1.FileName
            ' Filter1 is fixed at 2 here, so the comma delimiter with no skipped lines is used
            ' whichever filter the dialog showed.
            Filter1 = 2
            Select Case Filter1
                Case 1
                    Delimiter1 = vbTab
                    Skip1 = 0
                Case 2
                    Delimiter1 = ","
                    Skip1 = 0
                Case 3
            End Select
        Else
            Exit Sub
        End If
        ' z counts the lines read and is also the 1-based array index. Each ReDim Preserve grows
        ' the four arrays by one element and keeps the earlier rows.
        z = 0
        fsSource = New FileStream(TFS2, FileMode.Open)
        srSource = New StreamReader(fsSource)
        Do Until srSource.EndOfStream
            z = z + 1
            ReDim Preserve TemplateTitle(z)
            ReDim Preserve TemplateTop(z)
            ReDim Preserve TemplateBot(z)
            ReDim Preserve TemplateColors(z)
            Line = srSource.ReadLine
            ' Split returns a string array held as Object, and the assignments below convert each
            ' field late-bound to Single or Color.
            HLine = Split(Line, Delimiter1)
            TemplateTitle(z) = HLine(0)
            TemplateBot(z) = HLine(1)
            TemplateTop(z) = HLine(2)
            ' FromHtml accepts "#RRGGBB" values and known colour names; anything else raises an
            ' error and jumps to Err1.
            TemplateColors(z) = ColorTranslator.FromHtml(HLine(3))
        Loop
        TotalLevels1 = z
        TemplateNumLines = z
        ' ReDim without Preserve clears the endpoint arrays, so endpoints from any earlier load
        ' are discarded.
        ReDim TemplateX1(z), TemplateY1(z), TemplateX2(z), TemplateY2(z)
        For z = 1 To TemplateNumLines
            ' The endpoints copy the bottom axis range as it stands at load time, so the chart
            ' should already be scaled to its data.
            TemplateX1(z) = Points1.Chart.Axes.Bottom.Minimum
            TemplateX2(z) = Points1.Chart.Axes.Bottom.Maximum
            ' Both ends use the top value, which makes each template line horizontal; the bottom
            ' value is stored but not used for the line.
            TemplateY1(z) = TemplateTop(z)
            TemplateY2(z) = TemplateTop(z)
        Next
        srSource.Close()
        fsSource.Close()
        ' PlotTemplate runs before THorLevel is set, so an error while plotting goes to Err1 and
        ' leaves loading allowed.
        PlotTemplate()
        THorLevel = -1
        Exit Sub
Err1:
        ErrMessage = Err.Description
        If fsSource IsNot Nothing Then fsSource.Close()
        MsgBox(ErrMessage, MsgBoxStyle.Exclamation, "Open File Error")
    End Sub

    ''' <summary>
    ''' Bubble sort into ascending order over indices 0 to TLevelLine-1. Each pass carries the
    ''' smallest remaining top down to index i-1. For example, tops 30,10,20 become 10,30,20 after
    ''' the first pass and 10,20,30 after the second. With TLevelLine of 1 or less the outer loop
    ''' does not run.
    ''' </summary>
    Private Sub SortLevelTops()
        'sorts the levels based on top elevations
        Dim i, j As Int32
        Dim Temp As Double
        Dim ATemp As String
        Dim ColorTemp As System.Drawing.Color
        ' Records whether the current pass swapped anything; it is cleared after a pass that did
        ' swap.
        Dim TorB As Boolean
        For i = 1 To TLevelLine - 1
            For j = TLevelLine - 1 To i Step -1
                If LevelTop(j - 1) > LevelTop(j) Then
                    Temp = LevelTop(j - 1)
                    LevelTop(j - 1) = LevelTop(j)
                    LevelTop(j) = Temp
                    Temp = LevelBot(j - 1)
                    LevelBot(j - 1) = LevelBot(j)
                    LevelBot(j) = Temp
                    ATemp = LevelTitle1(j - 1)
                    LevelTitle1(j - 1) = LevelTitle1(j)
                    LevelTitle1(j) = ATemp
                    ColorTemp = LevelColor(j - 1)
                    LevelColor(j - 1) = LevelColor(j)
                    LevelColor(j) = ColorTemp
                    Temp = LevelZ(j - 1)
                    LevelZ(j - 1) = LevelZ(j)
                    LevelZ(j) = Temp
                    Temp = LevelEast(j - 1)
                    LevelEast(j - 1) = LevelEast(j)
                    LevelEast(j) = Temp
                    ATemp = LevelTitles_Org(j - 1)
                    LevelTitles_Org(j - 1) = LevelTitles_Org(j)
                    LevelTitles_Org(j) = ATemp
                    TorB = True
                End If
            Next j
            ' A pass with no swaps means the arrays are sorted. Setting i to TLevelLine makes Next
            ' step past the limit and end the sort early.
            If TorB = False Then
                i = TLevelLine
            Else
                TorB = False
            End If
        Next i
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub DrawLine1_FinishedSelecting(ByVal sender As Steema.TeeChart.Tools.DrawLine)

    End Sub

    Private Sub DrawLine1_GetFocus(ByVal sender As Steema.TeeChart.Tools.DrawLine)
    End Sub

    Private Sub TChart1_Paint(sender As Object, e As PaintEventArgs) Handles TChart1.Paint
    End Sub

    ''' <summary>
    ''' Cancel1 = -1 means the resize dialog was cancelled; it is reset to 0 before leaving. On OK
    ''' the factors are fetched, the chart is resized, and either the elevation section or the plain
    ''' section is redrawn according to SecLevelPlot1. Any error ends the handler silently.
    ''' </summary>
    Private Sub ResizePlotsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        On Error GoTo Err
        ResizePlot1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        GetResizeFactors()
        ResizePlots1()
        If SecLevelPlot1 = True Then
            PlotSectionElev()
        Else
            PlotSection()
        End If
        Exit Sub
Err:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sizes and centres TChart1 for the normal or the maximized window. If a legend exists, each
    ''' legend and hole-label rectangle is switched to pixel units and moved to the pixel position
    ''' of its stored chart coordinates. The minimized state skips both branches but still reaches
    ''' PlotTitle, and any error ends the sub silently.
    ''' </summary>
    Public Sub ResizePlots1()
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim YR1 As Single
        Dim XR1 As Single
        Dim PT1 As System.Drawing.Point
        Dim PT2 As System.Drawing.Point
        Dim T1 As Integer
        On Error GoTo Err
        If WindowState = FormWindowState.Normal Then
            TChart1.Dock = DockStyle.None
            ' The height is 90% of the client area below the tool strip and menu. For example, a
            ' 700 px client with strips of 25 and 24 gives (700-49)*0.9 = 585.9, stored as 586.
            ' The width uses the full client height, so an AspectRatio of 1.25 gives 560.
            TChart1.Height = (ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height) * 0.9
            TChart1.Width = ClientSize.Height / AspectRatio
            ' The chart is centred at the width it has after the ResizeXFactor scaling applied
            ' below.
            PT2.X = Me.Width / 2 - TChart1.Width * ResizeXFactor / 2
            PT2.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = PT2
            TChart1.Height = TChart1.Height * ResizeYFactor
            TChart1.Width = TChart1.Width * ResizeXFactor
            If LegendCreated = True Then
                TAnno1(1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels

                For T1 = 1 To TLevel1
                    ' The chart is redrawn at its new size before each conversion, so the
                    ' coordinate-to-pixel mapping uses the current layout.
                    TChart1.Draw()
                    LevelRectangle(T1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    YR1 = LegendLevelY(T1)
                    XR1 = LegendLevelX(T1)
                    ConvXtoPix2(XR1, YR1, X1)
                    LevelRectangle(T1).Left = X1
                    ConvYtoPix2(XR1, YR1, Y1)
                    ' Subtracting half the rectangle height centres the legend box vertically on
                    ' its level.
                    LevelRectangle(T1).Top = Y1 - LevelRectangle(T1).Height / 2
                Next T1
                'get where hole labels need to be at.
                For T1 = 1 To THoleVals1
                    ' Consecutive rows with the same hole name share one label, so only the first
                    ' row of each run is placed; at T1=1 this compares against element 0.
                    If THoleNames(T1 - 1) = THoleNames(T1) Then
                    Else
                        TChart1.Draw()
                        HoleRecLabel(T1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                        XR1 = HoleEast(T1)
                        ConvXtoPix2(XR1, YR1, X1)
                        ' The label is shifted left by a quarter of its width, and the next
                        ' placement puts it a quarter of its height below the point.
                        HoleRecLabel(T1).Left = X1 - HoleRecLabel(T1).Bounds.Width / 4
                        YR1 = HoleNorth(T1)
                        ConvYtoPix2(XR1, YR1, Y1)
                        HoleRecLabel(T1).Top = Y1 + HoleRecLabel(T1).Height / 4
                    End If
                Next T1
            End If
        End If
        'now for when it is maximized...
        If WindowState = FormWindowState.Maximized Then
            TChart1.Dock = DockStyle.None
            ' The maximized chart starts as a square as tall as the space under the strips. It is
            ' then scaled by ZPercent and YPercent, then by the resize factors, and finally
            ' centred. For example, 800 px with ZPercent 90 and YPercent 75 gives 720 by 600
            ' before the factors are applied.
            TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
            TChart1.Width = TChart1.Height
            TChart1.Height = TChart1.Height * (ZPercent / 100)
            TChart1.Width = TChart1.Width * (YPercent / 100)
            'move pic to center of form
            TChart1.Height = TChart1.Height * ResizeYFactor
            TChart1.Width = TChart1.Width * ResizeXFactor
            ' Centring here uses the final, fully scaled width.
            PT1.X = Me.Width / 2 - TChart1.Width / 2
            PT1.Y = ToolStrip1.Height + MenuStrip1.Height
            TChart1.Location = PT1
            If LegendCreated = True Then
                TAnno1(1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                For T1 = 1 To TLevel1
                    TChart1.Draw()
                    LevelRectangle(T1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    YR1 = LegendLevelY(T1)
                    XR1 = LegendLevelX(T1)
                    ConvXtoPix2(XR1, YR1, X1)
                    LevelRectangle(T1).Left = X1
                    ConvYtoPix2(XR1, YR1, Y1)
                    LevelRectangle(T1).Top = Y1 - LevelRectangle(T1).Height / 2
                Next T1
                'get where hole labels need to be at.
                For T1 = 1 To THoleLabels
                    HoleRecLabel(T1).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                    XR1 = HoleEast(T1)
                    ConvXtoPix2(XR1, YR1, X1)
                    HoleRecLabel(T1).Left = X1 - HoleRecLabel(T1).Bounds.Width / 4
                    YR1 = HoleNorth(T1)
                    ConvYtoPix2(XR1, YR1, Y1)
                    HoleRecLabel(T1).Top = Y1 + HoleRecLabel(T1).Height / 4
                Next T1
            End If
        End If
        'resize the title, big.
        PlotTitle()
        Exit Sub
Err:
    End Sub

    Private Sub Annotation1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Annotation1.KeyDown
    End Sub

    Private Sub TChart1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.Resize
    End Sub

    ''' <summary>
    ''' If the chart is wider than the form or taller than the space below the strips, both 20 px
    ''' scroll bars are shown along the bottom and right edges. Otherwise both are hidden and
    ''' disabled. They are always toggled together, never one alone.
    ''' </summary>
    Private Sub TChart1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TChart1.SizeChanged
        'if form is to small, create scroll bars.
        If TChart1.Width > Me.Width Or TChart1.Height > Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height Then
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = Me.ClientSize.Width
            HScrollBar1.Left = 0
            HScrollBar1.Top = Me.ClientSize.Height - 20
            HScrollBar1.Enabled = True
            HScrollBar1.Visible = True
            ' The vertical bar stops above the horizontal bar, with one extra pixel so the two do
            ' not overlap, and starts one pixel below the strips.
            VScrollBar1.Height = Me.ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height - HScrollBar1.Height - 1
            VScrollBar1.Left = Me.ClientSize.Width - 20
            VScrollBar1.Top = 1 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = True
            VScrollBar1.Visible = True
        Else
            HScrollBar1.Height = 20
            VScrollBar1.Width = 20
            HScrollBar1.Width = Me.Width
            HScrollBar1.Left = 0
            HScrollBar1.Top = Me.ClientSize.Height - 20 - ToolStrip1.Height - MenuStrip1.Height
            HScrollBar1.Enabled = False
            HScrollBar1.Visible = False
            VScrollBar1.Height = Me.ClientSize.Height - ToolStrip1.Height - 20 - MenuStrip1.Height
            VScrollBar1.Left = Me.Width - 20
            VScrollBar1.Top = 0 + ToolStrip1.Height + MenuStrip1.Height
            VScrollBar1.Enabled = False
            VScrollBar1.Visible = False
        End If
    End Sub

    Private Sub Section1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub DrawLine1_LineItemAdded(ByVal sender As Steema.TeeChart.Tools.DrawLine, ByVal e As Steema.TeeChart.Tools.DrawLineItem, ByRef Allow As Boolean)
    End Sub

    ''' <summary>
    ''' The shared dialog globals FillPat1 and LineWidth1 are seeded from this form's current style
    ''' before Boxoptions1 opens. On OK the chosen width and line style are copied back and a filled
    ''' box is drawn; on cancel nothing changes except that Cancel1 is reset.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        FillPat1 = SectHatchStyle1
        LineWidth1 = LineWidth
        Boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineWidth = LineWidth1
            SectLineStyle1 = LineStyle1
            FilledBoxDraw1()
        End If
    End Sub

    ''' <summary>
    ''' Same option exchange as the box button, but ends by drawing a filled ellipse.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        FillPat1 = SectHatchStyle1
        LineWidth1 = LineWidth
        Boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineWidth = LineWidth1
            SectLineStyle1 = LineStyle1
            FilledEllipseDraw1()
        End If
    End Sub
    ''' <summary>
    ''' Adds the straight-line distance between the two points to Eastings only when this row's
    ''' ActualHoleID differs from the previous row's, so rows of one hole share a value. For
    ''' example, (0,0) to (3,4) adds 5, and if Eastings was 10 then NewElevX3(HoleNum) becomes 15.
    ''' HoleNum-1 is read, so HoleNum must be at least 1; an index error skips the store silently.
    ''' </summary>
    Public Sub CalcNewEasting(ByVal SectHoleX1 As Single, ByVal SectHoleY1 As Single, ByVal SectHoleX2 As Single, ByVal SectHoleY2 As Single, ByVal HoleNum As Integer)
        On Error GoTo Err
        Dim XValue As Single
        XValue = 0
        If ActualHoleID(HoleNum) = ActualHoleID(HoleNum - 1) Then
        Else
            XValue = Math.Sqrt((SectHoleX2 - SectHoleX1) * (SectHoleX2 - SectHoleX1) _
                             + (SectHoleY2 - SectHoleY1) * (SectHoleY2 - SectHoleY1))
            Eastings = Eastings + XValue
        End If
        NewElevX3(HoleNum) = Eastings
        Exit Sub
Err:
    End Sub
    ''' <summary>
    ''' Same accumulation as CalcNewEasting, using the same Eastings running total, but stores the
    ''' result in NewElevY3. Calls to the two subs therefore add into one shared sum.
    ''' </summary>
    Public Sub CalcNewNorthing(ByVal SectHoleX1 As Single, ByVal SectHoleY1 As Single, ByVal SectHoleX2 As Single, ByVal SectHoleY2 As Single, ByVal HoleNum As Integer)
        On Error GoTo Err
        Dim XValue As Single
        XValue = 0
        If ActualHoleID(HoleNum) = ActualHoleID(HoleNum - 1) Then
        Else
            XValue = Math.Sqrt((SectHoleX2 - SectHoleX1) * (SectHoleX2 - SectHoleX1) _
                             + (SectHoleY2 - SectHoleY1) * (SectHoleY2 - SectHoleY1))
            Eastings = Eastings + XValue
        End If
        NewElevY3(HoleNum) = Eastings
        Exit Sub
Err:
    End Sub
    ''' <summary>
    ''' Bubble sort into ascending HoleYPos order over indices 1 to THoleVals1. Every hole parallel
    ''' array and Module1.Color move with it, so all of them must have THoleVals1+1 elements. The
    ''' strict comparison never swaps equal values, so rows with the same Y keep their order.
    ''' </summary>
    Public Sub SortY()
        'This sub just checks and switches hole numbers, x, y, and depth values.
        Dim HTemp As String
        Dim LCtr1 As Integer
        Dim LCtr2 As Integer
        Dim BSwitch1 As Int16
        'switch values in ascending order
        For LCtr1 = 2 To THoleVals1
            For LCtr2 = THoleVals1 To LCtr1 Step -1
                If HoleYPos(LCtr2 - 1) > HoleYPos(LCtr2) Then
                    HTemp = HoleXPos(LCtr2 - 1)
                    HoleXPos(LCtr2 - 1) = HoleXPos(LCtr2)
                    HoleXPos(LCtr2) = HTemp
                    HTemp = HoleYPos(LCtr2 - 1)
                    HoleYPos(LCtr2 - 1) = HoleYPos(LCtr2)
                    HoleYPos(LCtr2) = HTemp
                    HTemp = HoleNDrill(LCtr2 - 1)
                    HoleNDrill(LCtr2 - 1) = HoleNDrill(LCtr2)
                    HoleNDrill(LCtr2) = HTemp
                    HTemp = SectHoleStick(LCtr2 - 1)
                    SectHoleStick(LCtr2 - 1) = SectHoleStick(LCtr2)
                    SectHoleStick(LCtr2) = HTemp
                    HTemp = HoleINSects(LCtr2 - 1)
                    HoleINSects(LCtr2 - 1) = HoleINSects(LCtr2)
                    HoleINSects(LCtr2) = HTemp
                    HTemp = HoleDCorr(LCtr2 - 1)
                    HoleDCorr(LCtr2 - 1) = HoleDCorr(LCtr2)
                    HoleDCorr(LCtr2) = HTemp
                    HTemp = HoleElev(LCtr2 - 1)
                    HoleElev(LCtr2 - 1) = HoleElev(LCtr2)
                    HoleElev(LCtr2) = HTemp
                    HTemp = HoleTitles_Org(LCtr2 - 1)
                    HoleTitles_Org(LCtr2 - 1) = HoleTitles_Org(LCtr2)
                    HoleTitles_Org(LCtr2) = HTemp
                    HTemp = THoleNames(LCtr2 - 1)
                    THoleNames(LCtr2 - 1) = THoleNames(LCtr2)
                    THoleNames(LCtr2) = HTemp
                    HTemp = Module1.Color(LCtr2 - 1)
                    Module1.Color(LCtr2 - 1) = Module1.Color(LCtr2)
                    Module1.Color(LCtr2) = HTemp
                    BSwitch1 = 1
                End If
            Next LCtr2
            ' A pass with no swaps ends the sort early by moving the loop counter to its limit.
            If BSwitch1 = 0 Then
                LCtr1 = THoleVals1
            Else
                BSwitch1 = 0
            End If
        Next LCtr1
    End Sub

    Private Sub DipCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DipCalculatorToolStripMenuItem.Click
        ' Show opens the calculator without blocking, so this form stays usable.
        AppDipCalc1.Show()
    End Sub

    Private Sub TrueVerticalDepthCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueVerticalDepthCalculatorToolStripMenuItem.Click
        TrueDepth1.Show()
    End Sub

    ''' <summary>
    ''' Turns true coordinates on and rebuilds the XY data and layout without calling CalcCoords,
    ''' unlike the off handler below.
    ''' </summary>
    Private Sub TrueCoordinatesOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem.Click
        TrueCoordRead = True
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub TrueCoordinatesOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalzseToolStripMenuItem.Click
        TrueCoordRead = False
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' Each depth menu handler stores its scale code and raises ChangeDepthFlag, then runs
    ''' CalcCoords, InitXY and Size_ChangedBU in that order. The order lets the coordinates be
    ''' recomputed before the XY data and sizing are rebuilt.
    ''' </summary>
    Private Sub DivideBy50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        ChangeDepth = "/50"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub MultiplyBy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X2ToolStripMenuItem.Click
        ChangeDepth = "x2"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub LevelSurfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LevelSurfaceToolStripMenuItem.Click
        ' This menu item uses the "/10000" code through the same sequence as the other depth
        ' scales.
        ChangeDepth = "/10000"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub DivideBy10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        ChangeDepth = "/10"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub DivideBy5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        ChangeDepth = "/5"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub DivideBy2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        ChangeDepth = "/2"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub DivideBy1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X1ToolStripMenuItem.Click
        ChangeDepth = "/1"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub MultiplyBy5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X5ToolStripMenuItem.Click
        ChangeDepth = "x5"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub MultiplyBy10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X10ToolStripMenuItem.Click
        ChangeDepth = "x10"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub MultiplyBy50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X50ToolStripMenuItem.Click
        ChangeDepth = "x50"
        ChangeDepthFlag = True
        CalcCoords()
        InitXY()
        Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' Each spacing handler sets SectionSkip1 to its value, 1 to 10, then rebuilds with InitXY and
    ''' Size_ChangedBU; CalcCoords is not called.
    ''' </summary>
    Private Sub _1ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 1
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _2ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 2
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 3
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _4ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 4
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 5
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _6ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 6
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _7ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 7
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _8ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 8
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _9ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 9
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub _10ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SectionSkip1 = 10
        InitXY()
        Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' Boxoptions1 opens without seeding FillPat1 or LineWidth1 here. On OK the width chosen in the
    ''' dialog becomes SectionSkip1 and the section is rebuilt.
    ''' </summary>
    Private Sub FilledShapeWidthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            SectionSkip1 = LineWidth1
            InitXY()
            Size_ChangedBU()
        End If
    End Sub

    ''' <summary>
    ''' Same box-drawing option exchange as ToolStripButton12, reached from a menu item.
    ''' </summary>
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        FillPat1 = SectHatchStyle1
        LineWidth1 = LineWidth
        Boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineWidth = LineWidth1
            SectLineStyle1 = LineStyle1
            FilledBoxDraw1()
        End If
    End Sub

    ''' <summary>
    ''' Same ellipse-drawing option exchange as ToolStripButton13, reached from a menu item.
    ''' </summary>
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        FillPat1 = SectHatchStyle1
        LineWidth1 = LineWidth
        Boxoptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            LineWidth = LineWidth1
            SectLineStyle1 = LineStyle1
            FilledEllipseDraw1()
        End If
    End Sub

    Private Sub DrawLine1_FinishedDrawing(sender As Tools.DrawLine) Handles DrawLine1.NewLine
    End Sub

    ''' <summary>
    ''' Marks the selection for deletion and finds the selected line's 1-based position by reference
    ''' comparison. If no line matches, SelectedObjectNumber keeps its previous value; if the same
    ''' object appears more than once, the last position wins.
    ''' </summary>
    Private Sub DrawLine1_ItemSelected(sender As Tools.DrawLine) Handles DrawLine1.Select
        DeleteLine = True
        For i As Integer = 1 To DrawLine1.Lines.Count
            If DrawLine1.Lines(i - 1) Is DrawLine1.Selected Then SelectedObjectNumber = i
        Next
    End Sub

    Private Sub DrawLine1_ItemSelecting(sender As Tools.DrawLine, e As Tools.DrawLineItem, ByRef Cancel As Boolean) Handles DrawLine1.Selecting
    End Sub
End Class

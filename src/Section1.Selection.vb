Imports Steema
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private ProfileWindow As Boolean   'Flag indicating this is a "Profile" Window
    'The following for the Edit DYKE function
    Private EditDykeMode As Boolean    'Flag indicating EditDyke mode
    Private LabelCount As Integer    'Counter for number of labels
    Private DykeCount As Integer    'Counter for number of dykes added by user

    Private LabelTexts() As String     'Array storing Label points (i.e.TextOut Points)
    Private MouseDownX As Integer    'Mouse cursor Down 'X' Screen position 
    Private MouseDownY As Integer   'Mouse cursor Down 'Y' Screen position 
    ''' <summary>
    ''' These pixel caches are recomputed from the world-unit arrays in RedrawSection2 and go stale
    ''' when the view changes until that runs.
    ''' </summary>
    Private DykeStartXPix() As Integer   'Array storing CoordOf1sPoint in current viewport 
    Private DykeEndXPix() As Integer   'Array storing CoordOf2ndPoint in current viewport 
    Private DykeStartYPix() As Integer   'Array storing CoordOf1sPoint in current viewport 
    Private DykeEndYPix() As Integer   'Array storing CoordOf2ndPoint in current viewport 
    Private LabelXPix() As Integer  'Array storing X position of labels in current viewport 
    Private LabelYPix() As Integer   'Array storing Y position of labels in current viewport 

    Private DykePenWidths() As Single    'PenSize of Dyke
    Private DykeStartX() As Double   'Array storing CoordOf1sPoint in worldunits 
    Private DykeEndX() As Double   'Array storing CoordOf2ndPoint in worldunits 
    Private DykeStartY() As Double   'Array storing CoordOf1sPoint in worldunits 
    Private DykeEndY() As Double   'Array storing CoordOf2ndPoint in worldunits 

    Private DykeDashStyles() As System.Drawing.Drawing2D.DashStyle 'PenStyle of Dyke
    Private DykeTypes() As String  'LineString (Style) of Dyke
    Private DykeSelected As Boolean  'Flag used during selection of dyke is being done
    Private LabelSelected As Boolean ' Flag used during selection of Label is being done
    Private DykeHatchStyles() As System.Drawing.Drawing2D.HatchStyle  'BrushStyle of Dyke
    Private DykeColors() As Color   'Color of Dyke
    Private LineSelectMode As Boolean    'Flag indicating line Select mode

    Private DrawMode As Boolean    'Flag indicating Draw mode
    Private PointVisible() As Boolean    'Flag used to test visibility of text points during selection
    Private DykeVisible() As Boolean    'Flag used to test visibility of a dyke during selection
    Private LabelVisible() As Boolean  'Flag used to test visibility of a label during selection

    'arrays used for finding the seriespoints at which the line nearest to the click 
    'occured  

    Private LabelFontNames() As String
    Private LabelFontSizes() As Single
    Private LabelFontBold() As Boolean
    Private LabelFontItalic() As Boolean
    Private LabelFontColors() As Color
    Private PointHitSizes() As Single
    Private FoundIndex As Integer   'Index of the item found during selection
    Private ColorBeforeSelection As Color  'saves color selected prior to selection
    Private PointXPix() As Single 'array to store X position of points in screen coordinates
    Private PointYPix() As Single 'array to store Y position of points in screen coordinates 
    Private PointCount As Integer  'variable to hold number of series points 
    Private ReadoutXOffset As Single
    Private ReadoutXScale As Single = 1
    Private SavedYMin As Single
    Private SavedYMax As Single
    Private TextSelectMode As Boolean   'Flag indicating selection of Text mode
    Private LabelX() As Single   'Array storing X position of labels in worldunits 
    Private LabelY() As Single   'Array storing Y position of labels in worldunits 
    Private RoundMaxY As Boolean  'Flag to check wether to round the MaxY value to the nearest higher 10's range 
    Private MaxYRounded As Boolean  ' Flag to check wether the Series Maxval has been bet to nextbigger 10 multiple

 
    Private RectangleButtonCount As Integer  'Counter for number of rectanglebuttons visible 
    Private DataMinY As Single  'Minimum Y value of the section for data
    Private ProfileElementValue As Single  'Specified element value in profile
    Private ProfileXValue As Single = 1 'x value set by user in profile
    Private ProfileYValue As Single  'y value set by user profile
    Private ElevationFactor As Single  'Factor used in SetSectionElevation
    Private LabelTools() As RectangleTool 'Rectangletoolobject required for label 
    Private RectangleButtons(0) As RectangleTool
    Private PointX() As Single   'Array storing X position of points in worldunits 
    Private PointY() As Single   'Array storing Y position of points in worldunits 

    ''' <summary>
    ''' Hit-tests in a fixed order: series points, then dykes, then labels. The first hit sets FoundIndex to
    ''' its 1-based index and returns, so a point wins over a dyke or label under the same pixel.
    ''' Any runtime error jumps to L0 and ends the test with no selection change.
    ''' </summary>
    Public Sub CheckObject1(ByVal XPix As Single, ByVal YPix As Single)
        Dim Items() As DrawLineItem
        On Error GoTo L0
        SetVisible1()
        Dim SizeY, SizeX, StartX, StartY, EndX, EndY As Single
        ' All label borders are hidden and made transparent first, so after the test only the
        ' label that was hit shows a border.
        For n As Integer = 1 To LabelCount
            LabelTools(n).Shape.Pen.Visible = True
            LabelTools(n).Shape.Pen.Color = System.Drawing.Color.Black
            LabelTools(n).Shape.Pen.Visible = False
            LabelTools(n).Shape.Transparent = True
            LabelSelected = False
        Next
        For p As Integer = 1 To PointCount
            If PointVisible(p) Then
                SizeX = PointHitSizes(p)
                SizeY = PointHitSizes(p)
                ' The hit area is a square reaching PointHitSizes(p) pixels each side of the point's current
                ' screen position.
                If XPix >= Points1.CalcXPosValue(PointX(p)) - SizeX And XPix <= Points1.CalcXPosValue(PointX(p)) + SizeX And YPix >= Points1.CalcYPosValue(PointY(p)) - SizeY And YPix <= Points1.CalcYPosValue(PointY(p)) + SizeY Then
                    DrawLine7.EnableDraw = False
                    DrawLine7.Pen.Color = ColorBeforeSelection
                    DrawLine7.Pen.Width = 1
                    DrawLine7.EnableSelect = False
                    DrawLine7.Active = True
                    DrawLine7.Lines.Clear()
                    DrawLine7.Pen.Style = System.Drawing.Drawing2D.DashStyle.Solid
                    ReDim Preserve Items(1)
                    ' Converts the pixel half-size into world units by taking the difference of
                    ' two screen-to-value conversions. If 5 px spans 0.5 world units and the point
                    ' is at X=100, the box runs from 99.5 to 100.5, so it is centred on the point
                    ' either way.
                    StartX = PointXPix(p) + SizeX
                    StartX = CSng(PointX(p) - (Points1.XScreenToValue(CInt(StartX)) - Points1.XScreenToValue(CInt(PointXPix(p)))))
                    StartY = PointYPix(p) + SizeY
                    StartY = CSng(PointY(p) - (Points1.YScreenToValue(CInt(StartY)) - Points1.YScreenToValue(CInt(PointYPix(p)))))
                    EndX = PointXPix(p) + SizeX
                    EndX = CSng(PointX(p) + (Points1.XScreenToValue(CInt(EndX)) - Points1.XScreenToValue(CInt(PointXPix(p)))))
                    EndY = PointYPix(p) + SizeY
                    EndY = CSng(PointY(p) + (Points1.YScreenToValue(CInt(EndY)) - Points1.YScreenToValue(CInt(PointYPix(p)))))
                    Items(0) = New DrawLineItem(DrawLine7)
                    Items(0).Style = DrawLineStyle.Rectangle
                    Items(0).StartPos = New PointDouble(StartX, StartY)
                    Items(0).EndPos = New PointDouble(EndX, EndY)
                    FoundIndex = p
                    Items(0).DrawHandles()
                    Exit Sub
                End If
            End If
            ' Reached only when point p was not hit, so the highlight tool is left active only
            ' after a successful point hit. With no series points it keeps its previous state.
            DrawLine7.Active = False
        Next
        For d As Integer = 1 To DykeCount
            If DykeVisible(d) Then
                ' The four tests cover the four corner orders of start and end, so a dyke is hit
                ' whatever direction it was dragged in. Bounds are inclusive.
                If XPix >= Points1.CalcXPosValue(DykeStartX(d)) And XPix <= Points1.CalcXPosValue(DykeEndX(d)) And YPix >= Points1.CalcYPosValue(DykeStartY(d)) And YPix <= Points1.CalcYPosValue(DykeEndY(d)) Then
                    DykeSelected = True
                    FoundIndex = d
                    Exit Sub
                End If
                If XPix <= Points1.CalcXPosValue(DykeStartX(d)) And XPix >= Points1.CalcXPosValue(DykeEndX(d)) And YPix >= Points1.CalcYPosValue(DykeStartY(d)) And YPix <= Points1.CalcYPosValue(DykeEndY(d)) Then
                    DykeSelected = True
                    FoundIndex = d
                    Exit Sub
                End If
                If XPix <= Points1.CalcXPosValue(DykeStartX(d)) And XPix >= Points1.CalcXPosValue(DykeEndX(d)) And YPix <= Points1.CalcYPosValue(DykeStartY(d)) And YPix >= Points1.CalcYPosValue(DykeEndY(d)) Then
                    FoundIndex = d
                    DykeSelected = True
                    Exit Sub
                End If
                If XPix >= Points1.CalcXPosValue(DykeStartX(d)) And XPix <= Points1.CalcXPosValue(DykeEndX(d)) And YPix <= Points1.CalcYPosValue(DykeStartY(d)) And YPix >= Points1.CalcYPosValue(DykeEndY(d)) Then
                    FoundIndex = d
                    DykeSelected = True
                    Exit Sub
                End If
            End If
            DykeSelected = False
        Next
        For t As Integer = 1 To LabelCount
            SizeX = LabelTools(t).Width
            SizeY = LabelTools(t).Height
            If LabelVisible(t) Then
                ' The label hit area reaches right from the label's anchor by the tool's current
                ' width, and half its height up and down, as the label is drawn centred on it.
                If XPix >= Points1.CalcXPosValue(LabelX(t)) And XPix <= Points1.CalcXPosValue(LabelX(t)) + SizeX And YPix >= Points1.CalcYPosValue(LabelY(t)) - SizeY / 2 And YPix <= Points1.CalcYPosValue(LabelY(t)) + SizeY / 2 Then
                    FoundIndex = t
                    LabelSelected = True
                    FoundIndex = t
                    LabelTools(t).Shape.Pen.Visible = True
                    LabelTools(t).Shape.Pen.Color = System.Drawing.Color.Black
                    LabelTools(t).Shape.Pen.Visible = True
                    LabelTools(t).Shape.Transparent = False
                    Exit Sub
                End If
            End If
            LabelSelected = False
        Next
        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Order matters: visibility flags and coordinates are prepared, the section is plotted, and
    ''' only then RedrawSection2 places the user items. Their screen positions depend on the axis
    ''' scale set by the plot.
    ''' </summary>
    Public Sub RedrawSection()
        On Error GoTo L0
        If RectangleButtons(0) IsNot Nothing Then RectangleButtons(0).Dispose()
        For n As Integer = 1 To UBound(RectangleButtons, 1)
            RectangleButtons(n).EndEdit()
            RectangleButtons(n).Active = False
            RectangleButtons(n).Dispose()
            RectangleButtons(n).Invalidate()
        Next
        ' Rebuilt with indices 0 to RectangleButtonCount, every tool inactive.
        ReDim RectangleButtons(RectangleButtonCount)
        For k As Integer = 0 To RectangleButtonCount
            RectangleButtons(k) = New RectangleTool(TChart1.Chart)
            RectangleButtons(k).Active = False
        Next
        ' When MaxYRounded is set, the global Y range is reset from the stored values before replotting.
        If MaxYRounded Then
            Module1.GlobYMinSect = SavedYMin
            Module1.GlobYMaxSect = SavedYMax
            Module1.GlobYMinSect = DataMinY
        End If
        SetVisible1()
        GetWidth1()
        CalcCoords()
        GetPlotType()
        ' ProfileWindow selects the elevation plot used by the profile window.
        If ProfileWindow Then
            PlotSectionElev()
        Else
            PlotSection()
        End If
        RedrawSection2()
        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Grows each visibility array to its counter and marks every entry visible. Indexing is
    ''' 1-based, so element 0 is never set. ReDim Preserve keeps entries already present. A counter
    ''' of zero leaves its array untouched.
    ''' </summary>
    Public Sub SetVisible1()
        On Error GoTo L0
        For d As Integer = 1 To DykeCount
            ReDim Preserve DykeVisible(d)
            DykeVisible(d) = True
        Next
        For t As Integer = 1 To LabelCount
            ReDim Preserve LabelVisible(t)
            LabelVisible(t) = True
        Next
        For p As Integer = 1 To PointCount
            ReDim Preserve PointVisible(p)
            PointVisible(p) = True
        Next
        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Rebuilds labels and drawn items from their world-unit coordinates. It also refreshes the
    ''' screen-pixel caches, so hit tests after a zoom or scroll use current positions.
    ''' </summary>
    Public Sub RedrawSection2()
        Dim StartPt, EndPt As PointDouble
        Points1.Repaint()
        Dim DiffX, DiffY As Integer
        Dim Rect As System.Drawing.Rectangle
        Dim Path As System.Drawing.Drawing2D.GraphicsPath
        Dim LineItem, BoxItem, EllipseItem, FilledEllipseItem, FilledBoxItem As DrawLineItem
        For t As Integer = 1 To LabelCount
            ReDim Preserve LabelXPix(t)
            ReDim Preserve LabelYPix(t)
            ReDim Preserve LabelTools(t)
            ' The label tool of the last redraw is taken off the chart before its new one is made.
            If LabelTools(t) IsNot Nothing Then LabelTools(t).Dispose()
            LabelTools(t) = New RectangleTool(TChart1.Chart)
            LabelTools(t).PositionUnits = PositionUnits.Pixels
            LabelTools(t).AllowResize = True
            LabelTools(t).AllowEdit = True
            LabelTools(t).AllowDrag = True
            LabelTools(t).AutoSize = True
            LabelTools(t).Shape.Transparent = True
            LabelTools(t).Shape.Font.Color = LabelFontColors(t)
            LabelTools(t).Shape.Font.Name = LabelFontNames(t)
            LabelTools(t).Shape.Font.Size = CInt(LabelFontSizes(t))
            LabelTools(t).Shape.Font.Bold = LabelFontBold(t)
            LabelTools(t).Shape.Font.Italic = LabelFontItalic(t)
            LabelTools(t).Shape.CustomPosition = True
            LabelTools(t).Text = LabelTexts(t)
            LabelTools(t).EndEdit()
            LabelTools(t).Left = Points1.CalcXPosValue(LabelX(t))
            ' Centres the label vertically on its anchor. For an anchor at 200 px and a box 20 px
            ' high, Top is 190.
            LabelTools(t).Top = CInt(Points1.CalcYPosValue(LabelY(t)) - LabelTools(t).Bounds.Height / 2)
            LabelXPix(t) = Points1.CalcXPosValue(LabelX(t))
            LabelYPix(t) = Points1.CalcYPosValue(LabelY(t))
            LabelTools(t).Shape.Visible = True
            LabelTools(t).Active = True
            LabelTools(t).Shape.Visible = True
        Next
        For p As Integer = 1 To PointCount
            ReDim Preserve PointXPix(p)
            ReDim Preserve PointYPix(p)
            PointXPix(p) = Points1.CalcXPosValue(PointX(p))
            PointYPix(p) = Points1.CalcYPosValue(PointY(p))
        Next
        For d As Integer = 1 To DykeCount
            ReDim Preserve DykeStartXPix(d)
            ReDim Preserve DykeStartYPix(d)
            ReDim Preserve DykeEndXPix(d)
            ReDim Preserve DykeEndYPix(d)
            DrawLine1.Pen.Color = DykeColors(d)
            DrawLine1.Pen.Width = CInt(DykePenWidths(d))
            DrawLine1.Active = True
            DrawLine1.EnableSelect = False
            DrawLine1.EnableDraw = True
            DrawLine1.Pen.Style = DykeDashStyles(d)
            StartPt.X = DykeStartX(d)
            StartPt.Y = DykeStartY(d)
            EndPt.X = DykeEndX(d)
            EndPt.Y = DykeEndY(d)
            DykeStartXPix(d) = Points1.CalcXPosValue(DykeStartX(d))
            DykeStartYPix(d) = Points1.CalcYPosValue(DykeStartY(d))
            DykeEndXPix(d) = Points1.CalcXPosValue(DykeEndX(d))
            DykeEndYPix(d) = Points1.CalcYPosValue(DykeEndY(d))
            DiffX = CInt(Math.Abs(StartPt.X - EndPt.X))
            DiffY = CInt(Math.Abs(StartPt.Y - EndPt.Y))
            Rect = New System.Drawing.Rectangle()
            If StartPt.X < EndPt.X And StartPt.Y < EndPt.Y Then
                Rect.X = CInt(StartPt.X + 4)
                Rect.Y = CInt(StartPt.Y + 4)
            ElseIf StartPt.X > EndPt.X And StartPt.Y < EndPt.Y Then
                Rect.X = CInt(EndPt.X + 4)
                Rect.Y = CInt(StartPt.Y + 4)
            ElseIf StartPt.X < EndPt.X And StartPt.Y > EndPt.Y Then
                Rect.X = CInt(StartPt.X + 4)
                Rect.Y = CInt(EndPt.Y + 4)
            ElseIf StartPt.X > EndPt.X And StartPt.Y > EndPt.Y Then
                Rect.X = CInt(EndPt.X + 4)
                Rect.Y = CInt(EndPt.Y + 4)
            End If
            Path = New System.Drawing.Drawing2D.GraphicsPath()
            ' A style string other than these five adds no item for that dyke.
            Select Case DykeTypes(d)
                Case "Line"
                    LineItem = New DrawLineItem(DrawLine1)
                    LineItem.Style = DrawLineStyle.Line
                    LineItem.StartPos = StartPt
                    LineItem.EndPos = EndPt
                Case "Box"
                    BoxItem = New DrawLineItem(DrawLine1)
                    BoxItem.Style = DrawLineStyle.Rectangle
                    BoxItem.StartPos = StartPt
                    BoxItem.EndPos = EndPt
                Case "Ellipse"
                    EllipseItem = New DrawLineItem(DrawLine1)
                    EllipseItem.Style = DrawLineStyle.Ellipse
                    EllipseItem.StartPos = StartPt
                    EllipseItem.EndPos = EndPt
                Case "FilledEllipse"
                    FilledEllipseItem = New DrawLineItem(DrawLine1)
                    FilledEllipseItem.Style = DrawLineStyle.Ellipse
                    FilledEllipseItem.StartPos = StartPt
                    FilledEllipseItem.EndPos = EndPt
                Case "FilledBox"
                    FilledBoxItem = New DrawLineItem(DrawLine1)
                    FilledBoxItem.Style = DrawLineStyle.Rectangle
                    FilledBoxItem.StartPos = StartPt
                    FilledBoxItem.EndPos = EndPt
            End Select
        Next
        UndoDrawToolStripMenuItem.Enabled = False
        PointsToolStripLabel3.Text = CStr(ProfileElementValue)
        ' Drawing is switched off again after the rebuild, so mouse drags do not add new lines
        ' until a mode enables it.
        DrawLine1.EnableDraw = False
        TChart1.Draw()
    End Sub

    Private Sub TChart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        Dim YValue As Single
        ' Any error leaves the previous readout in place.
        On Error GoTo L0
        ElevationFactor = 1
        ' Maps the chart X value to the displayed X. For a value of 50, with ReadoutXScale=100,
        ' ReadoutXOffset=0, ProfileXValue=10 and ProfileYValue=0, the readout is 0.5*10+0 = 5.
        Dim XValue As Single = CSng((Points1.XScreenToValue(e.X) / ReadoutXScale - ReadoutXOffset) * (ProfileXValue - ProfileYValue) + ProfileYValue)
        Select Case RoundMaxY
            Case False
                YValue = CSng(Points1.YScreenToValue(e.Y))
            Case True
                YValue = CSng(Points1.YScreenToValue(e.Y))
        End Select
        ' Rounds to one decimal through a format round-trip, so 123.456 shows as 123.5. Both the
        ' format and the parse use the current culture's decimal separator.
        XValue = CSng(Format(XValue, "#######.0"))
        XToolStripTextBox1.Text = CStr(XValue)
        YValue = CSng(Format(YValue, "#######.0"))
        YToolStripTextBox1.Text = CStr(YValue)
        Exit Sub
L0:
    End Sub

    Public Sub DrawSelection(ByVal Part As ChartClickedPart)
    End Sub

    Private Sub TChart1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseUp
        On Error GoTo L0
        ' A release at the same pixel as the press is a click, not a drag. In any draw or select
        ' mode it discards the item begun at mouse down by dropping the counter and shrinking the
        ' arrays.
        If MouseDownX = e.X And MouseDownY = e.Y Then
            If RectangleMode Or EllipseMode Or LineMode Or TextSelectMode Or LineSelectMode Then
                LineCount = LineCount - 1
                UndoIndex = UndoIndex - 1
                ReDim Preserve UndoList(UndoIndex)
                ReDim Preserve LineTypes(LineCount)
                ReDim Preserve LineHatchStyles(LineCount)
                ReDim Preserve LineColors(LineCount)
                ReDim Preserve LineWidths(LineCount)
                ReDim Preserve LineDashStyles(LineCount)
                ReDim Preserve LineStartXPix(LineCount)
                ReDim Preserve LineStartYPix(LineCount)
                ReDim Preserve LineStartX(LineCount)
                ReDim Preserve LineStartY(LineCount)
                ReDim Preserve LineActive(LineCount)
                TChart1.Draw()
                Exit Sub
            End If
            TChart1.Draw()
        End If
        ' After a drag, stores the end point in pixels and in world units at index LineCount. The world
        ' values are what later redraws use.
        If RectangleMode Or EllipseMode Or LineMode Or TextSelectMode Or LineSelectMode Then
            ReDim Preserve LineEndXPix(LineCount)
            LineEndXPix(LineCount) = e.X
            ReDim Preserve LineEndYPix(LineCount)
            LineEndYPix(LineCount) = e.Y
            ReDim Preserve LineEndX(LineCount)
            LineEndX(LineCount) = Points1.XScreenToValue(LineEndXPix(LineCount))
            ReDim Preserve LineEndY(LineCount)
            LineEndY(LineCount) = Points1.YScreenToValue(LineEndYPix(LineCount))
        End If
L0:
    End Sub

    ''' <summary>
    ''' Returns a 6x6 pixel square around the point as Object, so callers must cast it. For (10,10)
    ''' the square runs from 7,7 to 13,13.
    ''' </summary>
    Public Function RectFormPoint1(ByVal X As Integer, ByVal Y As Integer) As Object
        Dim Offset As Integer = 3
        Return Steema.TeeChart.Utils.FromLTRB(X - Offset, Y - Offset, X + Offset, Y + Offset)
    End Function

    Private Sub DrawLine2_Select(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine2.Select
    End Sub
End Class

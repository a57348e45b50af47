Imports Steema
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private gb As Boolean   'Flag indicating this is a "Profile" Window
    'The following for the Edit DYKE function
    Private ᣕ As Boolean    'Flag indicating EditDyke mode
    Private ᣖ As Boolean    'Flag indicating EditDyke mode
    Private ᣳ As Integer    'Counter for number of labels
    Private ᣚ As Integer    'Counter for number of dykes added by user

    Private ᣛ() As String     'Array storing Label points (i.e.TextOut Points)
    Private ᣥ As Integer    'Mouse cursor Down 'X' Screen position 
    Private ᣦ As Integer   'Mouse cursor Down 'Y' Screen position 
    ''' <summary>
    ''' These pixel caches are recomputed from the world-unit arrays in RedrawSection2 and go stale
    ''' when the view changes until that runs.
    ''' </summary>
    Private ᣩ() As Integer   'Array storing CoordOf1sPoint in current viewport 
    Private ᣪ() As Integer   'Array storing CoordOf2ndPoint in current viewport 
    Private ᣫ() As Integer   'Array storing CoordOf1sPoint in current viewport 
    Private ᣬ() As Integer   'Array storing CoordOf2ndPoint in current viewport 
    Private ᣮ() As Integer  'Array storing X position of labels in current viewport 
    Private ᣯ() As Integer   'Array storing Y position of labels in current viewport 

    Private ᣰ() As Single    'PenSize of Dyke
    Private ᣱ() As Double   'Array storing CoordOf1sPoint in worldunits 
    Private ᣲ() As Double   'Array storing CoordOf2ndPoint in worldunits 
    Private gg() As Double   'Array storing CoordOf1sPoint in worldunits 
    Private ᤂ() As Double   'Array storing CoordOf2ndPoint in worldunits 

    Private ᤄ() As System.Drawing.Drawing2D.DashStyle 'PenStyle of Dyke
    Private ᤅ() As String  'LineString (Style) of Dyke
    Private ᤇ As Boolean  'Flag used during selection of dyke is being done
    Private ᤈ As Boolean ' Flag used during selection of Label is being done
    Private ᤉ() As System.Drawing.Drawing2D.HatchStyle  'BrushStyle of Dyke
    Private ᤊ() As Color   'Color of Dyke
    Private ᤋ As Boolean    'Flag indicating line Select mode

    Private ᤘ As Boolean    'Flag indicating Draw mode
    Private ᤎ() As Boolean    'Flag used to test visibility of text points during selection
    Private ᤏ() As Boolean    'Flag used to test visibility of a dyke during selection
    Private gh() As Boolean  'Flag used to test visibility of a label during selection

    'arrays used for finding the seriespoints at which the line nearest to the click 
    'occured  

    Private gm() As String
    Private gn() As Single
    Private go() As Boolean
    Private gp() As Boolean
    Private gs() As Color
    Private gw() As Single
    Private hf As Integer   'Index of the item found during selection
    Private ᥗ As Color  'saves color selected prior to selection
    Private ᙤᙂ() As Single 'array to store X position of points in screen coordinates
    Private ᙥᙂ() As Single 'array to store Y position of points in screen coordinates 
    Private ᙦᙂ As Integer  'variable to hold number of series points 
    Private ᝂᙂ As Single
    Private ᝃᙂ As Single = 1
    Private ᝄᙂ As Single
    Private ᝅᙂ As Single
    Private ih As Boolean   'Flag indicating selection of Text mode
    Private ដᙂ() As String
    Private ឋᙂ As Integer
    Private ឍᙂ() As Single   'Array storing X position of labels in worldunits 
    Private ណᙂ() As Single   'Array storing Y position of labels in worldunits 
    Private ហᙂ As Boolean  'Flag to check wether to round the MaxY value to the nearest higher 10's range 
    Private ឰᙂ As Boolean  ' Flag to check wether the Series Maxval has been bet to nextbigger 10 multiple

 
    Private iw As Integer  'Counter for number of rectanglebuttons visible 
    Private jb As Single  'Minimum Y value of the section for data
    Private jq As Single  'Specified element value in profile
    Private kb As Single = 1 'x value set by user in profile
    Private kd As Single  'y value set by user profile
    Private lb As Single  'Factor used in SetSectionElevation
    Private lv() As RectangleTool 'Rectangletoolobject required for label 
    Private ᠠᙂ(0) As RectangleTool
    Private ᡅᙂ() As Single   'Array storing X position of points in worldunits 
    Private ᡆᙂ() As Single   'Array storing Y position of points in worldunits 

    ''' <summary>
    ''' Hit-tests in a fixed order: series points, then dykes, then labels. The first hit sets hf to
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
        For n As Integer = 1 To ᣳ
            lv(n).Shape.Pen.Visible = True
            lv(n).Shape.Pen.Color = System.Drawing.Color.Black
            lv(n).Shape.Pen.Visible = False
            lv(n).Shape.Transparent = True
            ᤈ = False
        Next
        For p As Integer = 1 To ᙦᙂ
            If ᤎ(p) Then
                SizeX = gw(p)
                SizeY = gw(p)
                ' The hit area is a square reaching gw(p) pixels each side of the point's current
                ' screen position.
                If XPix >= Points1.CalcXPosValue(ᡅᙂ(p)) - SizeX And XPix <= Points1.CalcXPosValue(ᡅᙂ(p)) + SizeX And YPix >= Points1.CalcYPosValue(ᡆᙂ(p)) - SizeY And YPix <= Points1.CalcYPosValue(ᡆᙂ(p)) + SizeY Then
                    DrawLine7.EnableDraw = False
                    DrawLine7.Pen.Color = ᥗ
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
                    StartX = ᙤᙂ(p) + SizeX
                    StartX = CSng(ᡅᙂ(p) - (Points1.XScreenToValue(CInt(StartX)) - Points1.XScreenToValue(CInt(ᙤᙂ(p)))))
                    StartY = ᙥᙂ(p) + SizeY
                    StartY = CSng(ᡆᙂ(p) - (Points1.YScreenToValue(CInt(StartY)) - Points1.YScreenToValue(CInt(ᙥᙂ(p)))))
                    EndX = ᙤᙂ(p) + SizeX
                    EndX = CSng(ᡅᙂ(p) + (Points1.XScreenToValue(CInt(EndX)) - Points1.XScreenToValue(CInt(ᙤᙂ(p)))))
                    EndY = ᙥᙂ(p) + SizeY
                    EndY = CSng(ᡆᙂ(p) + (Points1.YScreenToValue(CInt(EndY)) - Points1.YScreenToValue(CInt(ᙥᙂ(p)))))
                    Items(0) = New DrawLineItem(DrawLine7)
                    Items(0).Style = DrawLineStyle.Rectangle
                    Items(0).StartPos = New PointDouble(StartX, StartY)
                    Items(0).EndPos = New PointDouble(EndX, EndY)
                    hf = p
                    Items(0).DrawHandles()
                    Exit Sub
                End If
            End If
            ' Reached only when point p was not hit, so the highlight tool is left active only
            ' after a successful point hit. With no series points it keeps its previous state.
            DrawLine7.Active = False
        Next
        For d As Integer = 1 To ᣚ
            If ᤏ(d) Then
                ' The four tests cover the four corner orders of start and end, so a dyke is hit
                ' whatever direction it was dragged in. Bounds are inclusive.
                If XPix >= Points1.CalcXPosValue(ᣱ(d)) And XPix <= Points1.CalcXPosValue(ᣲ(d)) And YPix >= Points1.CalcYPosValue(gg(d)) And YPix <= Points1.CalcYPosValue(ᤂ(d)) Then
                    ᤇ = True
                    hf = d
                    Exit Sub
                End If
                If XPix <= Points1.CalcXPosValue(ᣱ(d)) And XPix >= Points1.CalcXPosValue(ᣲ(d)) And YPix >= Points1.CalcYPosValue(gg(d)) And YPix <= Points1.CalcYPosValue(ᤂ(d)) Then
                    ᤇ = True
                    hf = d
                    Exit Sub
                End If
                If XPix <= Points1.CalcXPosValue(ᣱ(d)) And XPix >= Points1.CalcXPosValue(ᣲ(d)) And YPix <= Points1.CalcYPosValue(gg(d)) And YPix >= Points1.CalcYPosValue(ᤂ(d)) Then
                    hf = d
                    ᤇ = True
                    Exit Sub
                End If
                If XPix >= Points1.CalcXPosValue(ᣱ(d)) And XPix <= Points1.CalcXPosValue(ᣲ(d)) And YPix <= Points1.CalcYPosValue(gg(d)) And YPix >= Points1.CalcYPosValue(ᤂ(d)) Then
                    hf = d
                    ᤇ = True
                    Exit Sub
                End If
            End If
            ᤇ = False
        Next
        For t As Integer = 1 To ᣳ
            SizeX = lv(t).Width
            SizeY = lv(t).Height
            If gh(t) Then
                ' The label hit area reaches right from the label's anchor by the tool's current
                ' width, and half its height up and down, as the label is drawn centred on it.
                If XPix >= Points1.CalcXPosValue(ឍᙂ(t)) And XPix <= Points1.CalcXPosValue(ឍᙂ(t)) + SizeX And YPix >= Points1.CalcYPosValue(ណᙂ(t)) - SizeY / 2 And YPix <= Points1.CalcYPosValue(ណᙂ(t)) + SizeY / 2 Then
                    hf = t
                    ᤈ = True
                    hf = t
                    lv(t).Shape.Pen.Visible = True
                    lv(t).Shape.Pen.Color = System.Drawing.Color.Black
                    lv(t).Shape.Pen.Visible = True
                    lv(t).Shape.Transparent = False
                    Exit Sub
                End If
            End If
            ᤈ = False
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
        If ᠠᙂ(0) IsNot Nothing Then ᠠᙂ(0).Dispose()
        For n As Integer = 1 To UBound(ᠠᙂ, 1)
            ᠠᙂ(n).EndEdit()
            ᠠᙂ(n).Active = False
            ᠠᙂ(n).Dispose()
            ᠠᙂ(n).Invalidate()
        Next
        ' Rebuilt with indices 0 to iw, every tool inactive.
        ReDim ᠠᙂ(iw)
        For k As Integer = 0 To iw
            ᠠᙂ(k) = New RectangleTool(TChart1.Chart)
            ᠠᙂ(k).Active = False
        Next
        ' When ឰᙂ is set, the global Y range is reset from the stored values before replotting.
        If ឰᙂ Then
            Module1.GlobYMinSect = ᝄᙂ
            Module1.GlobYMaxSect = ᝅᙂ
            Module1.GlobYMinSect = jb
        End If
        SetVisible1()
        GetWidth1()
        CalcCoords()
        GetPlotType()
        ' gb selects the elevation plot used by the profile window.
        If gb Then
            PlotSectionElev()
        Else
            PlotSection()
        End If
        RedrawSection2()
        ឋᙂ = 0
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
        For d As Integer = 1 To ᣚ
            ReDim Preserve ᤏ(d)
            ᤏ(d) = True
        Next
        For t As Integer = 1 To ᣳ
            ReDim Preserve gh(t)
            gh(t) = True
        Next
        For p As Integer = 1 To ᙦᙂ
            ReDim Preserve ᤎ(p)
            ᤎ(p) = True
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
        For t As Integer = 1 To ᣳ
            ReDim Preserve ᣮ(t)
            ReDim Preserve ᣯ(t)
            ReDim Preserve lv(t)
            ' The label tool of the last redraw is taken off the chart before its new one is made.
            If lv(t) IsNot Nothing Then lv(t).Dispose()
            lv(t) = New RectangleTool(TChart1.Chart)
            lv(t).PositionUnits = PositionUnits.Pixels
            lv(t).AllowResize = True
            lv(t).AllowEdit = True
            lv(t).AllowDrag = True
            lv(t).AutoSize = True
            lv(t).Shape.Transparent = True
            lv(t).Shape.Font.Color = gs(t)
            lv(t).Shape.Font.Name = gm(t)
            lv(t).Shape.Font.Size = CInt(gn(t))
            lv(t).Shape.Font.Bold = go(t)
            lv(t).Shape.Font.Italic = gp(t)
            lv(t).Shape.CustomPosition = True
            lv(t).Text = ᣛ(t)
            lv(t).EndEdit()
            lv(t).Left = Points1.CalcXPosValue(ឍᙂ(t))
            ' Centres the label vertically on its anchor. For an anchor at 200 px and a box 20 px
            ' high, Top is 190.
            lv(t).Top = CInt(Points1.CalcYPosValue(ណᙂ(t)) - lv(t).Bounds.Height / 2)
            ᣮ(t) = Points1.CalcXPosValue(ឍᙂ(t))
            ᣯ(t) = Points1.CalcYPosValue(ណᙂ(t))
            lv(t).Shape.Visible = True
            lv(t).Active = True
            lv(t).Shape.Visible = True
        Next
        For p As Integer = 1 To ᙦᙂ
            ReDim Preserve ᙤᙂ(p)
            ReDim Preserve ᙥᙂ(p)
            ᙤᙂ(p) = Points1.CalcXPosValue(ᡅᙂ(p))
            ᙥᙂ(p) = Points1.CalcYPosValue(ᡆᙂ(p))
        Next
        For d As Integer = 1 To ᣚ
            ReDim Preserve ᣩ(d)
            ReDim Preserve ᣫ(d)
            ReDim Preserve ᣪ(d)
            ReDim Preserve ᣬ(d)
            DrawLine1.Pen.Color = ᤊ(d)
            DrawLine1.Pen.Width = CInt(ᣰ(d))
            DrawLine1.Active = True
            DrawLine1.EnableSelect = False
            DrawLine1.EnableDraw = True
            DrawLine1.Pen.Style = ᤄ(d)
            StartPt.X = ᣱ(d)
            StartPt.Y = gg(d)
            EndPt.X = ᣲ(d)
            EndPt.Y = ᤂ(d)
            ᣩ(d) = Points1.CalcXPosValue(ᣱ(d))
            ᣫ(d) = Points1.CalcYPosValue(gg(d))
            ᣪ(d) = Points1.CalcXPosValue(ᣲ(d))
            ᣬ(d) = Points1.CalcYPosValue(ᤂ(d))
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
            Select Case ᤅ(d)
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
        PointsToolStripLabel3.Text = CStr(jq)
        ' Drawing is switched off again after the rebuild, so mouse drags do not add new lines
        ' until a mode enables it.
        DrawLine1.EnableDraw = False
        TChart1.Draw()
    End Sub

    Private Sub TChart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseMove
        Dim YValue As Single
        Dim RoundUp As Boolean = True
        ' Any error leaves the previous readout in place.
        On Error GoTo L0
        lb = 1
        ' Maps the chart X value to the displayed X. For a value of 50, with ᝃᙂ=100, ᝂᙂ=0, kb=10
        ' and kd=0, the readout is 0.5*10+0 = 5.
        Dim XValue As Single = CSng((Points1.XScreenToValue(e.X) / ᝃᙂ - ᝂᙂ) * (kb - kd) + kd)
        Select Case ហᙂ
            Case False
                YValue = CSng(Points1.YScreenToValue(e.Y))
            Case RoundUp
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
        If ᣥ = e.X And ᣦ = e.Y Then
            If RectangleMode Or EllipseMode Or LineMode Or ih Or ᤋ Then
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
        If RectangleMode Or EllipseMode Or LineMode Or ih Or ᤋ Then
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

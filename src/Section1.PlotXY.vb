' Partial form code that fills the TeeChart series Points1 with one point per selected row and
' sets up its four axes. It also draws template segments and a polyline as line items on the
' DrawLine5 and DrawLine3 tools, and maps symbol and colour codes through lookup helpers. PlotXY
' draws a depth-style chart with the vertical axes inverted; PlotXYElev draws an elevation-style
' chart with them upright. Both rely on the extents (MinLeft, MaxRight, MaxTop, MinBot), the row
' count LastRowSelected and the coordinate arrays already being filled before they are called.
' Each drawing method clears its own series or tool first, so calling it again replaces what it
' drew rather than adding to it.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Partial Public Class Section1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by ConvertSymbol, using the same index as SymbNo; it holds the codes 33 to 46 once
    ''' the input has been clamped.
    ''' </summary>
    Private Symb() As Single
    ''' <summary>
    ''' Grown by ConvertColors to exactly the index it is given, so elements above that index are
    ''' dropped when it is called with a smaller index than before.
    ''' </summary>
    Private ColNum() As Integer
    Private PlotType As String
    ''' <summary>
    ''' Number of rows to plot; the point loops run from 1 to this value, so the arrays they read
    ''' use 1-based rows, and a value of 0 triggers a placeholder point.
    ''' </summary>
    Private LastRowSelected As Integer
    ''' <summary>
    ''' Upper end of the vertical axes in PlotXYElev, which span from CLow - MinBot up to CLow.
    ''' </summary>
    Private CLow As Single
    Private SymbNo() As Single
    ''' <summary>
    ''' Read zero-based by PlotXYLine: indices 0 to LastRowSelected-1 must be filled, unlike the
    ''' 1-based arrays used for points.
    ''' </summary>
    Private LineStationX() As Double
    Private LineZ() As Double
    ''' <summary>
    ''' Starting pen colour for DrawLine5 and DrawLine3; PlotTemplate then replaces it per segment
    ''' from TemplateColors.
    ''' </summary>
    Private TemplateColor As System.Drawing.Color
    ''' <summary>
    ''' Template segment endpoints, indexed 1 to TemplateNumLines; segment i runs from
    ''' (TemplateX1(i), TemplateY1(i)) to (TemplateX2(i), TemplateY2(i)).
    ''' </summary>
    Private TemplateX1() As Single
    Private TemplateX2() As Single
    Private TemplateY1() As Single
    Private TemplateY2() As Single
    Private TemplateNumLines As Integer
    ''' <summary>
    ''' When False the axes are pinned to the stored extents; when True the range is left to the
    ''' chart's automatic scaling.
    ''' </summary>
    Private UseXSectAxis As Boolean
    ''' <summary>
    ''' Chart extents in data units: MinLeft and MaxRight bound the horizontal axes, and MaxTop and
    ''' MinBot bound the vertical axes.
    ''' </summary>
    Private MinLeft As Single
    Private MaxRight As Single
    Private MaxTop As Single
    Private MinBot As Single
    Private EastingX() As Single
    Private StationX() As Single
    Private ZZ() As Single

    ''' <summary>
    ''' Rebuilds the template overlay on DrawLine5, one line item per template segment, and only
    ''' when GraphType is "XY Plot".
    ''' </summary>
    Sub PlotTemplate()

        On Error GoTo Oops

        DrawLine5.Pen.Color = TemplateColor
        DrawLine5.Pen.Width = 1
        DrawLine5.Active = True
        DrawLine5.EnableSelect = False
        ' Removes the segments from the previous call so that repeated calls do not pile up copies
        ' of the template.
        DrawLine5.Lines.Clear()
        DrawLine5.Pen.Style = Drawing2D.DashStyle.Solid
        Dim gDrawItem() As Steema.TeeChart.Tools.DrawLineItem

        Dim DlineX1, DlineX2, dLineY1, dLineY2 As Single
        Dim i As Integer
        ' For any other graph type the tool is left active but empty, because its lines were
        ' cleared above.
        If GraphType = "XY Plot" Then
            For i = 1 To TemplateNumLines
                ' Grows the array by one slot on each pass; slot 0 is never used.
                ReDim Preserve gDrawItem(i)
                DlineX1 = TemplateX1(i)
                dLineY1 = TemplateY1(i)
                DlineX2 = TemplateX2(i)
                dLineY2 = TemplateY2(i)

                ' The pen colour is switched to this segment's template colour before the item for
                ' segment i is created.
                DrawLine5.Pen.Color = TemplateColors(i)
                gDrawItem(i) = New Steema.TeeChart.Tools.DrawLineItem(Me.DrawLine5)
                gDrawItem(i).StartPos = New Steema.TeeChart.Drawing.PointDouble(DlineX1, dLineY1)
                gDrawItem(i).EndPos = New Steema.TeeChart.Drawing.PointDouble(DlineX2, dLineY2)
                ' Keeps the tool from letting the user draw new lines with the mouse; the template
                ' is meant to be display-only.
                Me.DrawLine5.EnableDraw = False
            Next i
        End If
        Exit Sub
' Any runtime error, such as a template index past the end of an array, ends the loop early and
' reports the message in a box titled "Template Error".
Oops:
        Dim qq As String = Err.Description
        MsgBox(qq, MsgBoxStyle.Exclamation, "Template Error")
    End Sub

    ''' <summary>
    ''' Depth-style scatter plot: the left and right axes are inverted, so larger ZZ values appear
    ''' lower on the chart.
    ''' </summary>
    Sub PlotXY()
        Dim GoNoGo As Boolean
        GoNoGo = True
        On Error GoTo Oops

        ' Turn off tic marks, set log bit to false, set label style to just values.
        Me.Points1.Chart.Axes.Bottom.Logarithmic = False
        Me.Points1.Chart.Axes.Right.Logarithmic = False
        Me.Points1.Chart.Axes.Left.Logarithmic = False
        Me.Points1.Chart.Axes.Top.Logarithmic = False
        Me.Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Top.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Bottom.MinorTickCount = 9
        Me.Points1.Chart.Axes.Left.MinorTickCount = 9
        Me.Points1.Chart.Axes.Right.MinorTickCount = 9
        Me.Points1.Chart.Axes.Top.MinorTickCount = 9

        Me.Points1.Chart.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Right.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Top.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values

        ' Forcing False here means the fixed-extent branch below is the one taken.
        UseXSectAxis = False
relo:
        Select Case UseXSectAxis
            Case False
                Me.Points1.Chart.Axes.Right.Inverted = True
                Me.Points1.Chart.Axes.Left.Inverted = True

                Me.Points1.Chart.Axes.Right.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Bottom.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Left.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Top.AutomaticMaximum = False

                Me.Points1.Chart.Axes.Right.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Bottom.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Left.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Top.AutomaticMinimum = False

                Me.Points1.Chart.Axes.Bottom.Maximum = MaxRight
                Me.Points1.Chart.Axes.Bottom.Minimum = MinLeft
                Me.Points1.Chart.Axes.Top.Maximum = MaxRight
                Me.Points1.Chart.Axes.Top.Minimum = MinLeft
                ' The vertical range runs from MaxTop minus 8% of MinBot down to MinBot; for
                ' example, MaxTop 0 and MinBot 100 give an axis from -8 to 100, leaving headroom
                ' above the shallowest point.
                Me.Points1.Chart.Axes.Left.Maximum = MinBot
                Me.Points1.Chart.Axes.Left.Minimum = MaxTop - (MinBot * 0.08)
                Me.Points1.Chart.Axes.Right.Maximum = MinBot
                Me.Points1.Chart.Axes.Right.Minimum = MaxTop - (MinBot * 0.08)

                ' Each axis gets ten major steps across its span; for example, MinLeft 0 and
                ' MaxRight 500 give an increment of 50.
                Me.Points1.Chart.Axes.Bottom.Increment = (MaxRight - MinLeft) / 10
                Me.Points1.Chart.Axes.Left.Increment = (MinBot - MaxTop) / 10
                Me.Points1.Chart.Axes.Right.Increment = (MinBot - MaxTop) / 10
                Me.Points1.Chart.Axes.Top.Increment = (MaxRight - MinLeft) / 10

            Case True
                Me.Points1.Chart.Axes.Right.Inverted = True
                Me.Points1.Chart.Axes.Left.Inverted = True
                Me.Points1.Chart.Axes.Bottom.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Right.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Left.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Top.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Right.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Bottom.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Left.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Top.AutomaticMinimum = True

        End Select


        Me.Points1.Chart.Axes.Bottom.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Right.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Left.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Top.Labels.RoundFirstLabel = True

        ' Zero offsets make the drawn range match the set minimum and maximum exactly.
        Me.Points1.Chart.Axes.Bottom.MaximumOffset = 0
        Me.Points1.Chart.Axes.Bottom.MinimumOffset = 0
        Me.Points1.Chart.Axes.Top.MaximumOffset = 0
        Me.Points1.Chart.Axes.Top.MinimumOffset = 0
        Me.Points1.Chart.Axes.Left.MaximumOffset = 0
        Me.Points1.Chart.Axes.Left.MinimumOffset = 0
        Me.Points1.Chart.Axes.Right.MaximumOffset = 0
        Me.Points1.Chart.Axes.Right.MinimumOffset = 0

        Me.Points1.Marks.Visible = False
        ' Clearing first means each call replaces the plotted points; the None order keeps points
        ' in insertion order instead of sorting them by X.
        Me.Points1.Clear()
        Me.Points1.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.None
        Me.Points1.YValues.Order = Steema.TeeChart.Styles.ValueListOrder.None

        Dim RowSelected As Integer
        For RowSelected = 1 To LastRowSelected
            ' UseEasting chooses whether the horizontal coordinate comes from EastingX or
            ' StationX; the vertical value always comes from ZZ.
            Select Case UseEasting

                Case True
                    Points1.Add(EastingX(RowSelected), ZZ(RowSelected), "", System.Drawing.Color.Transparent)
                Case False
                    Points1.Add(StationX(RowSelected), ZZ(RowSelected), "", System.Drawing.Color.Transparent)

            End Select
        Next RowSelected

        ' With no rows selected, one transparent point at (33, 33) is added so the series is not
        ' left empty.
        If LastRowSelected = 0 Then Points1.Add(33, 33, "", System.Drawing.Color.Transparent)

        ' Both cases end the method here.
        Select Case UseXSectAxis
            Case False
                Exit Sub
            Case True

        End Select

' Errors jump here and the method ends without any message, leaving whatever axis settings and
' points were already applied.
Oops:

    End Sub

    ''' <summary>
    ''' Same flow as PlotXY, but for elevations: the vertical axes are upright and anchored at CLow.
    ''' </summary>
    Sub PlotXYElev()
        Dim GoNoGo As Boolean
        GoNoGo = True
        On Error GoTo Oops


        ' Turn off tic marks, set log bit to false, set label style to just values.
        Me.Points1.Chart.Axes.Bottom.Logarithmic = False
        Me.Points1.Chart.Axes.Right.Logarithmic = False
        Me.Points1.Chart.Axes.Left.Logarithmic = False
        Me.Points1.Chart.Axes.Top.Logarithmic = False
        Me.Points1.Chart.Axes.Bottom.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Top.MinorTicks.Visible = True
        Me.Points1.Chart.Axes.Bottom.MinorTickCount = 9
        Me.Points1.Chart.Axes.Left.MinorTickCount = 9
        Me.Points1.Chart.Axes.Right.MinorTickCount = 9
        Me.Points1.Chart.Axes.Top.MinorTickCount = 9

        Me.Points1.Chart.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Right.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values
        Me.Points1.Chart.Axes.Top.Labels.Style = Steema.TeeChart.AxisLabelStyle.Values

        UseXSectAxis = False

relo:
        Select Case UseXSectAxis
            Case False
                Me.Points1.Chart.Axes.Left.Inverted = False
                Me.Points1.Chart.Axes.Right.Inverted = False

                Me.Points1.Chart.Axes.Right.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Bottom.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Left.AutomaticMaximum = False
                Me.Points1.Chart.Axes.Top.AutomaticMaximum = False

                Me.Points1.Chart.Axes.Right.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Bottom.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Left.AutomaticMinimum = False
                Me.Points1.Chart.Axes.Top.AutomaticMinimum = False

                Me.Points1.Chart.Axes.Bottom.Maximum = MaxRight
                Me.Points1.Chart.Axes.Bottom.Minimum = MinLeft
                Me.Points1.Chart.Axes.Top.Maximum = MaxRight
                Me.Points1.Chart.Axes.Top.Minimum = MinLeft
                ' For example, CLow 250 and MinBot 100 give a vertical range of 150 to 250.
                Me.Points1.Chart.Axes.Left.Minimum = CLow - MinBot
                Me.Points1.Chart.Axes.Left.Maximum = CLow
                Me.Points1.Chart.Axes.Right.Minimum = CLow - MinBot
                Me.Points1.Chart.Axes.Right.Maximum = CLow

                Me.Points1.Chart.Axes.Bottom.Increment = (MaxRight - MinLeft) / 10
                ' The vertical increment is still based on MinBot - MaxTop rather than on the
                ' CLow-based range; MinBot 100 and MaxTop 0 give a step of 10.
                Me.Points1.Chart.Axes.Left.Increment = (MinBot - MaxTop) / 10
                Me.Points1.Chart.Axes.Right.Increment = (MinBot - MaxTop) / 10
                Me.Points1.Chart.Axes.Top.Increment = (MaxRight - MinLeft) / 10

            Case True
                Me.Points1.Chart.Axes.Left.Inverted = False
                Me.Points1.Chart.Axes.Right.Inverted = False
                Me.Points1.Chart.Axes.Bottom.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Right.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Left.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Top.AutomaticMaximum = True
                Me.Points1.Chart.Axes.Right.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Bottom.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Left.AutomaticMinimum = True
                Me.Points1.Chart.Axes.Top.AutomaticMinimum = True

        End Select


        Me.Points1.Chart.Axes.Bottom.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Right.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Left.Labels.RoundFirstLabel = True
        Me.Points1.Chart.Axes.Top.Labels.RoundFirstLabel = True

        Me.Points1.Chart.Axes.Bottom.MaximumOffset = 0
        Me.Points1.Chart.Axes.Bottom.MinimumOffset = 0
        Me.Points1.Chart.Axes.Top.MaximumOffset = 0
        Me.Points1.Chart.Axes.Top.MinimumOffset = 0
        ' Unlike PlotXY, the vertical axes are padded by 50 at each end, so points at the extreme
        ' elevations are not drawn on the chart edge.
        Me.Points1.Chart.Axes.Left.MaximumOffset = 50
        Me.Points1.Chart.Axes.Left.MinimumOffset = 50
        Me.Points1.Chart.Axes.Right.MaximumOffset = 50
        Me.Points1.Chart.Axes.Right.MinimumOffset = 50

        Me.Points1.Marks.Visible = False
        Me.Points1.Clear()
        Me.Points1.XValues.Order = Steema.TeeChart.Styles.ValueListOrder.None
        Me.Points1.YValues.Order = Steema.TeeChart.Styles.ValueListOrder.None


        Dim RowSelected As Integer
        For RowSelected = 1 To LastRowSelected
            Select Case UseEasting

                Case True
                    Points1.Add(EastingX(RowSelected), ZZ(RowSelected), "", System.Drawing.Color.Transparent)
                Case False
                    Points1.Add(StationX(RowSelected), ZZ(RowSelected), "", System.Drawing.Color.Transparent)

            End Select
        Next RowSelected

        If LastRowSelected = 0 Then Points1.Add(33, 33, "", System.Drawing.Color.Transparent)

        Select Case UseXSectAxis
            Case False
                Exit Sub
            Case True

        End Select

Oops:

    End Sub
    ''' <summary>
    ''' Joins consecutive line vertices with straight segments on DrawLine3, drawing segment k from
    ''' vertex k to vertex k+1.
    ''' </summary>
    Sub PlotXYLine()
        On Error GoTo Oops
        Dim x1, x2, Z1, Z2 As Single


        '   Plot Line
        Dim localcounter As Integer
        Dim LnCounter As Integer
        Dim ld() As Steema.TeeChart.Tools.DrawLineItem

        localcounter = 0
        DrawLine3.Pen.Color = TemplateColor
        DrawLine3.Pen.Width = 1
        DrawLine3.Active = True
        DrawLine3.EnableSelect = False
        ' Clears the previous polyline so the new segments replace it.
        DrawLine3.Lines.Clear()
        ' The loop runs from 0 to LastRowSelected-2, so N vertices give N-1 segments; for example,
        ' N = 4 draws the segments 0-1, 1-2 and 2-3. With fewer than two vertices no segments are
        ' drawn and the tool is left cleared.
        For LnCounter = 0 To LastRowSelected - 2 Step 1
            localcounter += 1
            ReDim Preserve ld(localcounter)
            ' The Double coordinates are narrowed to Single before they are passed to PointDouble.
            x1 = CType(LineStationX(LnCounter), Single)
            Z1 = CType(LineZ(LnCounter), Single)
            x2 = CType(LineStationX(LnCounter + 1), Single)
            Z2 = CType(LineZ(LnCounter + 1), Single)

            ld(localcounter) = New Steema.TeeChart.Tools.DrawLineItem(DrawLine3)
            ld(localcounter).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, Z1)
            ld(localcounter).EndPos = New Steema.TeeChart.Drawing.PointDouble(x2, Z2)
            DrawLine3.EnableDraw = False

        Next LnCounter
' Any error stops segment creation silently, keeping the segments already added.
Oops:

    End Sub
    ''' <summary>
    ''' Converts the symbol code at index i into Symb(i) as code + 32. Any code below 1 or above 14
    ''' is first rewritten to 5 in SymbNo itself, so it becomes 37. A fractional code inside that
    ''' range, such as 2.5, matches none of the tests and leaves Symb(i) unchanged.
    ''' </summary>
    Sub ConvertSymbol(ByRef i As Integer)
        If SymbNo(i) < 1 Or SymbNo(i) > 14 Then SymbNo(i) = 5
        If SymbNo(i) = 1 Then Symb(i) = 33
        If SymbNo(i) = 2 Then Symb(i) = 34
        If SymbNo(i) = 3 Then Symb(i) = 35
        If SymbNo(i) = 4 Then Symb(i) = 36
        If SymbNo(i) = 5 Then Symb(i) = 37
        If SymbNo(i) = 6 Then Symb(i) = 38
        If SymbNo(i) = 7 Then Symb(i) = 39
        If SymbNo(i) = 8 Then Symb(i) = 40
        If SymbNo(i) = 9 Then Symb(i) = 41
        If SymbNo(i) = 10 Then Symb(i) = 42
        If SymbNo(i) = 11 Then Symb(i) = 43
        If SymbNo(i) = 12 Then Symb(i) = 44
        If SymbNo(i) = 13 Then Symb(i) = 45
        If SymbNo(i) = 14 Then Symb(i) = 46
        If SymbNo(i) = 15 Then Symb(i) = 47
        If SymbNo(i) = 16 Then Symb(i) = 48
        If SymbNo(i) = 17 Then Symb(i) = 49
        If SymbNo(i) = 18 Then Symb(i) = 50
        If SymbNo(i) = 19 Then Symb(i) = 51
        If SymbNo(i) = 20 Then Symb(i) = 52
        If SymbNo(i) = 21 Then Symb(i) = 53
        If SymbNo(i) = 22 Then Symb(i) = 54
        If SymbNo(i) = 23 Then Symb(i) = 55
    End Sub

    ''' <summary>
    ''' Looks up Color(I) in ColSet1 and stores the result in ColNum(I). A code outside 1 to 14 is
    ''' overwritten with 5 in Color itself, so ColNum(I) receives ColSet1(5).
    ''' </summary>
    Sub ConvertColors(ByRef I As Integer)
        On Error GoTo Oops



        ' ReDim Preserve sets the upper bound of ColNum to exactly I, keeping the values below it.
        ReDim Preserve ColNum(I)

        If Color(I) < 1 Or Color(I) > 14 Then Color(I) = 5
        If Color(I) = 1 Then ColNum(I) = ColSet1(1)
        If Color(I) = 2 Then ColNum(I) = ColSet1(2)
        If Color(I) = 3 Then ColNum(I) = ColSet1(3)
        If Color(I) = 4 Then ColNum(I) = ColSet1(4)
        If Color(I) = 5 Then ColNum(I) = ColSet1(5)
        If Color(I) = 6 Then ColNum(I) = ColSet1(6)
        If Color(I) = 7 Then ColNum(I) = ColSet1(7)
        If Color(I) = 8 Then ColNum(I) = ColSet1(8)
        If Color(I) = 9 Then ColNum(I) = ColSet1(9)
        If Color(I) = 10 Then ColNum(I) = ColSet1(10)

        If Color(I) = 11 Then ColNum(I) = ColSet1(11)
        If Color(I) = 12 Then ColNum(I) = ColSet1(12)
        If Color(I) = 13 Then ColNum(I) = ColSet1(13)
        If Color(I) = 14 Then ColNum(I) = ColSet1(14)
        If Color(I) = 15 Then ColNum(I) = ColSet1(15)
' Errors, such as a ColSet1 index out of range, end the method silently, and ColNum(I) keeps
' whatever value it had.
Oops:
    End Sub

    Private Sub XToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles XToolStripTextBox1.Click

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        PlusChart()
    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Undo1()
    End Sub
    ''' <summary>
    ''' The toolbar button and the SymbolPenToolStripMenuItem menu item share this handler, so both
    ''' start PenDraw1.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click, SymbolPenToolStripMenuItem.Click
        PenDraw1()
    End Sub


End Class

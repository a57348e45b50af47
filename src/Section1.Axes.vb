' Configures the axes, labels, ticks, grid and 3D view of the Points1 chart series from form
' fields and menu check states, and converts user coordinates to pixel positions. InitXY is the
' entry point: it applies the 3D state, fonts, tick marks, TickLabels1, PointStyle and ShowG in a
' fixed order, and a later block can override visibility that an earlier one set. It calls
' ShowGrid1 only when ShowG is True. ConvXtoPix and ConvYtoPix scale linearly using the margin
' fields, ConvXtoPix2 and ConvYtoPix2 ask the series for positions, and ConvertX and ConvertY
' rescale a value in place.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Axis title strings. InitXY reads index 2 for the bottom axis and index 1 for the left axis,
    ''' so the array needs an upper bound of at least 2 before InitXY runs.
    ''' </summary>
    Private TextTitle() As String
    ''' <summary>
    ''' One colour that InitXY applies to the label fonts, title fonts, axis pens, major ticks and
    ''' minor ticks of all four axes.
    ''' </summary>
    Private TickMarkColor As System.Drawing.Color
    ''' <summary>
    ''' When True, InitXY forces the bottom axis, its labels and its ticks visible and turns the
    ''' grid on through ShowGrid1. When False, InitXY hides the grid on all four axes.
    ''' </summary>
    Private ShowG As Boolean
    ''' <summary>
    ''' Offset that ConvXtoPix subtracts from the user X value before scaling.
    ''' </summary>
    Private CPMargin As Single
    ''' <summary>
    ''' Divisor in ConvXtoPix: one unit of user X maps to TChart1.Height / CPMargin2 pixels. Under
    ''' floating-point rules, a zero value gives an infinite or NaN result rather than an error.
    ''' </summary>
    Private CPMargin2 As Single
    ''' <summary>
    ''' Offset that ConvYtoPix subtracts from the user Y value before scaling.
    ''' </summary>
    Private CYPMargin As Single
    ''' <summary>
    ''' Divisor in ConvYtoPix: one unit of user Y maps to TChart1.Height / CYPMargin2 pixels. Under
    ''' floating-point rules, a zero value gives an infinite or NaN result rather than an error.
    ''' </summary>
    Private CYPMargin2 As Single
    ''' <summary>
    ''' Chooses whether point markers are drawn filled. When False, InitXY hides the brush and also
    ''' sets its foreground colour to black.
    ''' </summary>
    Private PointSw As Boolean
    ''' <summary>
    ''' Shows minor ticks on the left and right axes, but only when the tick-marks menu item is
    ''' checked.
    ''' </summary>
    Private PointSw2 As Boolean
    ''' <summary>
    ''' Selects which axes InitXY shows: 1 shows left only, 2 left and bottom, 3 left, bottom and
    ''' right, and 4 none. Any other value leaves axis visibility as it was.
    ''' </summary>
    Dim PointStyle As Short

    ''' <summary>
    ''' Applies the full axis styling in sequence. The ErrHand label simply exits, so a failure at
    ''' any step stops everything after it while earlier settings stay in effect. Such a failure
    ''' could be fewer than six chart tools at Item(5), or a TextTitle array that is too short.
    ''' </summary>
    Sub InitXY()
        On Error GoTo ErrHand
        DrawLine1.EnableDraw = False
        DrawLine2.Lines.Clear()
        DrawLine4.Lines.Clear()
        ' 3D mode shows the walls, uses perspective rather than orthogonal projection, uses full
        ' 3D depth and zoom 60, and activates Rotate1. The 2D branch instead switches off the tool
        ' at index 5 of the chart's tool collection.
        If DChartToolStripMenuItem.Checked = True Then
            Points1.Chart.Aspect.View3D = True
            Points1.Chart.Walls.Visible = True
            Points1.Chart.Aspect.Orthogonal = False
            Points1.Chart.Aspect.Chart3DPercent = 100
            Points1.Chart.Aspect.View3D = True
            Rotate1.Active = True
            DChartToolStripMenuItem.Checked = True
            Points1.Chart.Aspect.Zoom = 60
        Else
            Points1.Chart.Aspect.View3D = False
            Points1.Chart.Walls.Visible = False
            Points1.Chart.Tools.Item(5).Active = False
            DChartToolStripMenuItem.Checked = False
        End If
        ' Label fonts on all four axes copy the AxesFont1 group, while the titles below copy the
        ' separate AxesTFont1 group. Both take their colour from TickMarkColor rather than from a
        ' font field.
        Points1.Chart.Axes.Bottom.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Right.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Left.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Top.Labels.Font.Name = AxesFont1
        Points1.Chart.Axes.Bottom.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Right.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Left.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Top.Labels.Font.Size = AxesFontSize1
        Points1.Chart.Axes.Bottom.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Right.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Left.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Top.Labels.Font.Bold = AxesFontBold1
        Points1.Chart.Axes.Bottom.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Right.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Left.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Top.Labels.Font.Italic = AxesFontItalic1
        Points1.Chart.Axes.Bottom.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Right.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Left.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Top.Labels.Font.Underline = AxesFontUnderline1
        Points1.Chart.Axes.Bottom.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Right.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Left.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Top.Labels.Font.Strikeout = AxesFontStrikeOut1
        Points1.Chart.Axes.Bottom.Labels.Font.Color = TickMarkColor
        Points1.Chart.Axes.Right.Labels.Font.Color = TickMarkColor
        Points1.Chart.Axes.Left.Labels.Font.Color = TickMarkColor
        Points1.Chart.Axes.Top.Labels.Font.Color = TickMarkColor
        Points1.Chart.Axes.Bottom.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Right.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Left.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Top.Title.Font.Name = AxesTFont1
        Points1.Chart.Axes.Bottom.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Right.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Left.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Top.Title.Font.Size = AxesTFontSize1
        Points1.Chart.Axes.Bottom.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Right.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Left.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Top.Title.Font.Bold = AxesTFontBold1
        Points1.Chart.Axes.Bottom.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Right.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Left.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Top.Title.Font.Italic = AxesTFontItalic1
        Points1.Chart.Axes.Bottom.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Right.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Left.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Top.Title.Font.Underline = AxesTFontUnderline1
        Points1.Chart.Axes.Bottom.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Right.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Left.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Top.Title.Font.Strikeout = AxesTFontStrikeOut1
        Points1.Chart.Axes.Bottom.Title.Font.Color = TickMarkColor
        Points1.Chart.Axes.Right.Title.Font.Color = TickMarkColor
        Points1.Chart.Axes.Left.Title.Font.Color = TickMarkColor
        Points1.Chart.Axes.Top.Title.Font.Color = TickMarkColor
        Points1.Chart.Axes.Bottom.Title.AutoSize = True
        Points1.Chart.Axes.Right.Title.AutoSize = True
        Points1.Chart.Axes.Left.Title.AutoSize = True
        Points1.Chart.Axes.Top.Title.AutoSize = True
        ' Point markers are fixed at 1 by 1 regardless of any other setting.
        Dim i As Integer
        i = 1
        Points1.Pointer.HorizSize = i
        Points1.Pointer.VertSize = i
        Points1.Pointer.Visible = True
        If PointSw = True Then
            Points1.Pointer.Brush.Visible = True
        Else
            Points1.Pointer.Brush.Visible = False
            Points1.Pointer.Brush.ForegroundColor = Drawing.Color.Black
        End If
        Points1.Chart.Axes.Bottom.AxisPen.Color = TickMarkColor
        Points1.Chart.Axes.Left.AxisPen.Color = TickMarkColor
        Points1.Chart.Axes.Right.AxisPen.Color = TickMarkColor
        Points1.Chart.Axes.Top.AxisPen.Color = TickMarkColor
        Points1.Chart.Axes.Left.Ticks.Length = 7
        Points1.Chart.Axes.Right.Ticks.Length = 7
        Points1.Chart.Axes.Bottom.Ticks.Length = 7
        Points1.Chart.Axes.Top.Ticks.Length = 7
        Points1.Chart.Axes.Left.Ticks.Width = 1
        Points1.Chart.Axes.Right.Ticks.Width = 1
        Points1.Chart.Axes.Bottom.Ticks.Width = 1
        Points1.Chart.Axes.Top.Ticks.Width = 1
        Points1.Chart.Axes.Bottom.Ticks.Color = TickMarkColor
        Points1.Chart.Axes.Left.Ticks.Color = TickMarkColor
        Points1.Chart.Axes.Right.Ticks.Color = TickMarkColor
        Points1.Chart.Axes.Top.Ticks.Color = TickMarkColor
        Points1.Chart.Axes.Bottom.MinorTicks.Color = TickMarkColor
        Points1.Chart.Axes.Left.MinorTicks.Color = TickMarkColor
        Points1.Chart.Axes.Right.MinorTicks.Color = TickMarkColor
        Points1.Chart.Axes.Top.MinorTicks.Color = TickMarkColor

        ' With tick marks on, only the left and right axes get labels and major ticks. Bottom and
        ' top stay bare unless ShowG later re-enables the bottom axis.
        Select Case TickMarksToolStripMenuItem.Checked
            Case False
                Points1.Chart.Axes.Right.Labels.Visible = False
                Points1.Chart.Axes.Bottom.Labels.Visible = False
                Points1.Chart.Axes.Left.Labels.Visible = False
                Points1.Chart.Axes.Top.Labels.Visible = False
                Points1.Chart.Axes.Left.Ticks.Visible = False
                Points1.Chart.Axes.Right.Ticks.Visible = False
                Points1.Chart.Axes.Bottom.Ticks.Visible = False
                Points1.Chart.Axes.Top.Ticks.Visible = False
                Points1.Chart.Axes.Bottom.MinorTicks.Visible = False
                Points1.Chart.Axes.Left.MinorTicks.Visible = False
                Points1.Chart.Axes.Right.MinorTicks.Visible = False
                Points1.Chart.Axes.Top.MinorTicks.Visible = False
            Case True
                Points1.Chart.Axes.Right.Labels.Visible = True
                Points1.Chart.Axes.Bottom.Labels.Visible = False
                Points1.Chart.Axes.Left.Labels.Visible = True
                Points1.Chart.Axes.Top.Labels.Visible = False
                Points1.Chart.Axes.Left.Ticks.Visible = True
                Points1.Chart.Axes.Right.Ticks.Visible = True
                Points1.Chart.Axes.Bottom.Ticks.Visible = False
                Points1.Chart.Axes.Top.Ticks.Visible = False
                Points1.Chart.Axes.Bottom.MinorTicks.Visible = False
                Points1.Chart.Axes.Left.MinorTicks.Visible = PointSw2
                Points1.Chart.Axes.Right.MinorTicks.Visible = PointSw2
                Points1.Chart.Axes.Top.MinorTicks.Visible = False
        End Select
        ' Runs after the tick-mark block so it can override it: with TickLabels1 False, the side
        ' labels stay hidden even when tick marks are checked.
        If Not TickLabels1 Then
            Points1.Chart.Axes.Left.Labels.Visible = False
            Points1.Chart.Axes.Right.Labels.Visible = False
        End If

        Points1.Chart.Axes.Bottom.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Right.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Left.AxisPen.Width = BordSize1
        Points1.Chart.Axes.Top.AxisPen.Width = BordSize1

        ' Example: PointStyle 2 with tick marks on and ShowG False shows the bottom axis line, but
        ' the block above leaves it without labels or ticks.
        Select Case PointStyle
            Case 1
                Points1.Chart.Axes.Right.Visible = False
                Points1.Chart.Axes.Bottom.Visible = False
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 2
                Points1.Chart.Axes.Right.Visible = False
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 3
                Points1.Chart.Axes.Right.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                Points1.Chart.Axes.Left.Visible = True
                Points1.Chart.Axes.Top.Visible = False
            Case 4
                Points1.Chart.Axes.Right.Visible = False
                Points1.Chart.Axes.Bottom.Visible = False
                Points1.Chart.Axes.Left.Visible = False
                Points1.Chart.Axes.Top.Visible = False
        End Select
        ' Comes after PointStyle so that grid mode always shows the bottom axis, even for
        ' PointStyle 1 or 4, which have just hidden it.
        Select Case ShowG
            Case False
                Points1.Chart.Axes.Bottom.Grid.Visible = False
                Points1.Chart.Axes.Left.Grid.Visible = False
                Points1.Chart.Axes.Right.Grid.Visible = False
                Points1.Chart.Axes.Top.Grid.Visible = False
            Case True
                Points1.Chart.Axes.Bottom.Labels.Visible = True
                Points1.Chart.Axes.Bottom.Ticks.Visible = True
                Points1.Chart.Axes.Bottom.Visible = True
                ShowGrid1()
        End Select
        Points1.Visible = True
        Points1.Chart.Axes.Bottom.Title.TextAlign = StringAlignment.Center
        Points1.Chart.Axes.Left.Title.TextAlign = StringAlignment.Center
        ' Index 2 of TextTitle goes to the bottom title and index 1 to the left title. Index 0 is
        ' not read here.
        Points1.Chart.Axes.Bottom.Title.Text = TextTitle(2)
        Points1.Chart.Axes.Left.Title.Text = TextTitle(1)
' Reached both by normal fall-through and by any runtime error above, and either way the sub ends
' without raising.
ErrHand:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sets every grid pen to width 1 and shows the bottom, left and top grids. The right grid's
    ''' visibility is not touched, so it keeps its earlier state. InitXY hides that grid only when
    ''' ShowG is False, and it calls this routine only when ShowG is True.
    ''' </summary>
    Sub ShowGrid1()
        On Error GoTo ErrHand
        Dim v As String
        Dim CurCh As Boolean
        Dim Sr As Steema.TeeChart.Styles.Series
        Points1.Chart.Axes.Bottom.Grid.DrawingPen.Width = 1
        Points1.Chart.Axes.Left.Grid.DrawingPen.Width = 1
        Points1.Chart.Axes.Right.Grid.DrawingPen.Width = 1
        Points1.Chart.Axes.Top.Grid.DrawingPen.Width = 1
        Points1.Chart.Axes.Bottom.Grid.Visible = True
        Points1.Chart.Axes.Left.Grid.Visible = True
        Points1.Chart.Axes.Top.Grid.Visible = True
        Exit Sub
ErrHand:
        Exit Sub
    End Sub


    ''' <summary>
    ''' Linear mapping from user X to pixels: (XUser1 - CPMargin) * TChart1.Height / CPMargin2,
    ''' written back through XPix1. Example: CPMargin 10, CPMargin2 50, height 500 and XUser1 20
    ''' give (20 - 10) * 10 = 100.
    ''' </summary>
    Sub ConvXtoPix(ByRef XUser1 As Single, ByRef XPix1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        Dim Max As Single
        Dim Min As Single
        Length = TChart1.Height
        LMax = CPMargin2
        XPix1 = (((XUser1 - CPMargin)) * (Length / LMax))
        Exit Sub
    End Sub
    ''' <summary>
    ''' Delegates to the series, which computes the pixel position from the current axis scale.
    ''' Math.Abs then turns any negative result positive, so the sign of the position is lost.
    ''' </summary>
    Sub ConvXtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef XPix1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        XPix1 = Points1.CalcXPosValue(XUser1)
        XPix1 = Math.Abs(XPix1)
    End Sub
    ''' <summary>
    ''' Y counterpart of ConvXtoPix: (YUser1 - CYPMargin) * TChart1.Height / CYPMargin2. Example:
    ''' CYPMargin 0, CYPMargin2 100, height 400 and YUser1 25 give 25 * 4 = 100.
    ''' </summary>
    Sub ConvYtoPix(ByRef YUser1 As Single, ByRef YPix1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        Dim Max As Single
        Dim Min As Single
        Length = TChart1.Height
        LMax = CYPMargin2
        YPix1 = (((YUser1 - CYPMargin)) * (Length / LMax))
    End Sub
    ''' <summary>
    ''' Y counterpart of ConvXtoPix2: the series maps YUser1 to a pixel position, and YPix1 receives
    ''' the absolute value.
    ''' </summary>
    Sub ConvYtoPix2(ByRef XUser1 As Single, ByRef YUser1 As Single, ByRef YPix1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        Dim Max As Single
        Dim Min As Single
        YPix1 = Points1.CalcYPosValue(YUser1)
        YPix1 = Math.Abs(YPix1)
        Dim i As Integer
        i = 2
        Exit Sub
ErrHand:
    End Sub
    ''' <summary>
    ''' Rescales XCoord1 in place by TChart1.Width / 535 and rounds with CInt, which sends halves to
    ''' the nearest even integer. Example: width 1070 and XCoord1 107 give 107 / 535 * 1070 = 214.
    ''' </summary>
    Sub ConvertX(ByRef XCoord1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        LMax = Width
        Temp1 = TChart1.Width
        Temp2 = 0
        Length = TChart1.Height
        LRButt = XCoord1 / 535 * Temp1
        XCoord1 = CInt(LRButt)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rescales YCoord1 in place by TChart1.Bounds.Height / 535, rounded with CInt. Example: a
    ''' height of 535 leaves the value unchanged, and a height of 1070 turns 50 into 100.
    ''' </summary>
    Sub ConvertY(ByRef YCoord1 As Single)
        Dim Length As Single
        Dim LMax As Single
        Dim Width As Single
        Dim Temp1 As Single
        Dim Temp2 As Single
        Dim LRButt As Single
        Dim TRButt As Single
        Dim NewY As Single
        LMax = Width
        Temp1 = TChart1.Width
        Temp2 = 0
        Length = TChart1.Bounds.Height
        LRButt = YCoord1 / 96
        TRButt = Length / 96
        NewY = YCoord1 * (Length / 535)
        YCoord1 = CInt(NewY)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Shared handler for the menu item and the toolbar button, so both controls run the same Redo1
    ''' call.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem11.Click, ToolStripButton10.Click
        Redo1()
    End Sub
End Class

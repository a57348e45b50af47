
' The section window's Options items: view, vertical scale, borders, axes, plot size, legend, editor.
Public Class SectionViewTests
    ' Three vertical holes: symbols 1, 2, 1 in colour codes 3, 13, 3. Each test plots them along easting, in depth,
    ' on the topographic scale.
    Private ReadOnly Holes() As String = {"ID #,Name,Symbol,Color,Easting,Northing,Top,Bottom,Length,Datum,Bearing,Incl",
        "DH1,Granite,1,3,1000,5000,0,100,100,350,0,90", "DH2,Basalt,2,13,1100,5020,0,80,80,340,0,90",
        "DH3,Granite,1,3,1200,4990,0,120,120,360,0,90"}

    ' Answers the next dialog of type T: Act fills it in, then OK, or the window is closed.
    Private Sub Reply(Of T As Form)(Act As Action(Of T), OK As Boolean)
        ' The handler receives the dialog as a Form and casts it to T, so a dialog of another type
        ' throws. With OK it clicks the first button whose text is exactly "OK", and First throws
        ' if there is none. Otherwise the window is closed without OK, which the tests treat as a
        ' cancel.
        UI.Answer(Sub(x)
                      Act(CType(x, T))
                      If OK Then x.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick() Else x.Close()
                  End Sub)
    End Sub

    ' The lowest point of the hole traces.
    Private Function Deepest(F As Section1) As Double
        ' Starts at 0, so the result is never below 0. It takes the larger Y of both ends of every
        ' DrawLine2 line; the vertical-scale test compares this value before and after each
        ' rescale.
        Dim D = 0.0
        For i = 0 To F.DrawLine2.Lines.Count - 1
            D = Math.Max(D, Math.Max(F.DrawLine2.Lines(i).StartPos.Y, F.DrawLine2.Lines(i).EndPos.Y))
        Next
        Return D
    End Function

    ' The chart as drawn, as PNG bytes: equal bytes are equal pictures.
    Private Function Picture(C As Control, Optional ByRef B As Bitmap = Nothing) As Byte()
        ' B is ByRef, so a caller can also read pixels from this same rendering. The bitmap has
        ' the control's size, and DrawToBitmap paints all of it.
        B = New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
        Dim M As New IO.MemoryStream
        B.Save(M, Imaging.ImageFormat.Png)
        Return M.ToArray()
    End Function

    <Fact>
    Public Sub ZoomReduceAndThreeD()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim C = F.TChart1
                   Dim B As Bitmap = Nothing
                   ' The picture before any change, compared byte for byte after the reset below.
                   Dim First = Picture(C)
                   ' Zoom 50 must pull the axis end halfway toward the centre. For example, with a
                   ' width of 800 (Cx 400) and the end at 760, the expected position is 400 + 180
                   ' = 580, within one pixel.
                   Dim Cx = C.Width / 2
                   Dim Right = F.Points1.CalcXPosValue(C.Axes.Bottom.Maximum)
                   F.ToolStripMenuItem26.PerformClick()
                   Assert.Equal(50, C.Aspect.Zoom)
                   Assert.Equal(Cx + (Right - Cx) / 2, F.Points1.CalcXPosValue(C.Axes.Bottom.Maximum), 1.0)
                   ' The first hole's trace is drawn where the conversions put its middle.
                   Dim L = F.DrawLine2.Lines(0)
                   ' X is the trace's pixel column and Y the pixel row halfway down it. A pixel
                   ' darker than brightness 0.9 at X - 1, X or X + 1 shows the zoomed line is
                   ' painted where the conversions place it.
                   Dim X = F.Points1.CalcXPosValue(L.StartPos.X)
                   Dim Y = F.Points1.CalcYPosValue((L.StartPos.Y + L.EndPos.Y) / 2)
                   Picture(C, B)
                   Assert.Contains(Enumerable.Range(-1, 3), Function(d) B.GetPixel(X + d, Y).GetBrightness() < 0.9)
                   ' ToolStripMenuItem28 must undo the zoom completely, leaving PNG bytes equal to
                   ' those taken before it.
                   F.ToolStripMenuItem28.PerformClick()
                   Assert.Equal(First, Picture(C))
                   ' After ToolStripMenuItem34 the chart is exactly as wide as the window. W and H
                   ' are the base for the half-size check.
                   F.ToolStripMenuItem34.PerformClick()
                   Dim W = C.Width
                   Dim H = C.Height
                   Assert.Equal(F.Width, W)
                   ' Both sides are compared after CInt, which rounds halves to even, so a width
                   ' of 801 gives 400. FalseToolStripMenuItem must bring back the exact W and H.
                   F.TrueToolStripMenuItem1.PerformClick()
                   Assert.Equal({CInt(W * 0.5), CInt(H * 0.5)}, {C.Width, C.Height})
                   F.FalseToolStripMenuItem.PerformClick()
                   Assert.Equal({W, H}, {C.Width, C.Height})
                   ' The first click turns on View3D, the walls and the item's own check mark
                   ' together; the second click turns view and walls off.
                   F.DChartToolStripMenuItem.PerformClick()
                   Assert.True(C.Aspect.View3D And C.Walls.Visible And F.DChartToolStripMenuItem.Checked)
                   F.DChartToolStripMenuItem.PerformClick()
                   Assert.False(C.Aspect.View3D Or C.Walls.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlusScrollAndInitialize()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim C = F.TChart1
                   Dim W = C.Width
                   Assert.False(F.HScrollBar1.Visible)
                   ' The plus button widens the chart by a quarter (1000 becomes 1250) and shows
                   ' both scroll bars. GetChildAtPoint finds each bar 40 pixels along its length,
                   ' so the bars lie on top of the chart.
                   F.ToolStripButton1.PerformClick()
                   Assert.Equal(CInt(W * 1.25), C.Width)
                   Assert.True(F.HScrollBar1.Visible And F.VScrollBar1.Visible)
                   Assert.Same(F.HScrollBar1, F.GetChildAtPoint(New Point(F.HScrollBar1.Left + 40, F.HScrollBar1.Top + 10)))
                   Assert.Same(F.VScrollBar1, F.GetChildAtPoint(New Point(F.VScrollBar1.Left + 10, F.VScrollBar1.Top + 40)))
                   ' Setting Value does not raise Scroll, so OnScroll is raised by hand. At 80 the
                   ' chart's left edge is half the window width minus 80% of the chart width: for
                   ' example 500 - 1000 = -500 for a 1000-wide window and a 1250-wide chart.
                   F.HScrollBar1.Value = 80
                   UI.Raise(F.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 80))
                   Assert.Equal(F.Width \ 2 - CInt(C.Width * 0.8), C.Left, 1)
                   ' Scroll Axes: a drag below the plot moves the bottom axis by the distance dragged.
                   F.TrueToolStripMenuItem5.PerformClick()
                   Dim A = C.Axes.Bottom
                   Dim Lo = A.Minimum
                   ' D is the axis value spanned by 100 pixels. Below is five pixels past the
                   ' pixel of the left axis Maximum, outside the plotted area.
                   Dim D = F.Points1.XScreenToValue(400) - F.Points1.XScreenToValue(300)
                   Dim Below = F.Points1.CalcYPosValue(C.Axes.Left.Maximum) + 5
                   ' Dragging right by 100 pixels must lower the bottom axis Minimum by D, so the
                   ' data follows the mouse.
                   UI.Drag(C, 300, Below, 400, Below)
                   Assert.Equal(Lo - D, A.Minimum, 3)
                   ' After FalseToolStripMenuItem4 the same drag must leave Minimum where the
                   ' first drag put it.
                   F.FalseToolStripMenuItem4.PerformClick()
                   UI.Drag(C, 300, Below, 400, Below)
                   Assert.Equal(Lo - D, A.Minimum, 3)
                   ' ToolStripMenuItem39 returns the chart to the window width and hides the
                   ' scroll bar the plus button showed.
                   F.ToolStripMenuItem39.PerformClick()
                   Assert.Equal(F.Width, C.Width)
                   Assert.False(F.HScrollBar1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub VerticalScaleAndTrueCoordinatesReplotTheHoles()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim D = Deepest(F)
                   Dim L = F.TChart1.Axes.Left
                   ' X2 doubles every depth, and the left axis must grow to keep the deepest point
                   ' within its range.
                   F.X2ToolStripMenuItem.PerformClick()
                   Assert.Equal(2 * D, Deepest(F), 3)
                   Assert.InRange(Deepest(F), L.Minimum, L.Maximum)
                   ' The result is half of the original D, not of 2D, so each scale item sets an
                   ' absolute factor rather than multiplying the current one.
                   F.ToolStripMenuItem20.PerformClick()
                   Assert.Equal(D / 2, Deepest(F), 3)
                   ' TrueToolStripMenuItem gives the unscaled depths back. FalzseToolStripMenuItem
                   ' returns to the half scale chosen before it, so that choice is remembered.
                   F.TrueToolStripMenuItem.PerformClick()
                   Assert.Equal(D, Deepest(F), 3)
                   F.FalzseToolStripMenuItem.PerformClick()
                   Assert.Equal(D / 2, Deepest(F), 3)
                   F.LevelSurfaceToolStripMenuItem.PerformClick()
                   ' The values are this small, so the comparison uses five decimal places.
                   Assert.Equal(D / 10000, Deepest(F), 5)
               End Sub)
    End Sub

    <Fact>
    Public Sub BorderSizes()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim Items = {F.ToolStripMenuItem5, F.ToolStripMenuItem6, F.ToolStripMenuItem7, F.ToolStripMenuItem8, F.ToolStripMenuItem9}
                   ' Item n, from 1 to 5, must set the left axis pen width to n and be the only
                   ' checked item, with n as its text.
                   For n = 1 To 5
                       Items(n - 1).PerformClick()
                       Assert.Equal(n, F.TChart1.Axes.Left.AxisPen.Width)
                       Assert.Equal(CStr(n), Items.Where(Function(x) x.Checked).Single.Text)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AxesTicksGridFontsAndTitle()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim L = F.TChart1.Axes.Left
                   F.FalseToolStripMenuItem1.PerformClick()
                   Assert.False(L.Labels.Visible)
                   F.TrueToolStripMenuItem2.PerformClick()
                   Assert.True(L.Labels.Visible)
                   F.FalseToolStripMenuItem2.PerformClick()
                   Assert.False(L.Labels.Visible Or F.TChart1.Axes.Right.Labels.Visible)
                   F.TrueToolStripMenuItem3.PerformClick()
                   Assert.True(L.Labels.Visible)
                   ' Four ticks give an increment of a quarter of the left axis range, for example
                   ' 30 for a range of 120. Entering 9 but closing the dialog leaves that
                   ' increment in place.
                   Reply(Of SetTicks1)(Sub(x) x.Box.Value = 4, True)
                   F.ToolStripMenuItem42.PerformClick()
                   Assert.Equal((L.Maximum - L.Minimum) / 4, L.Increment, 3)
                   Reply(Of SetTicks1)(Sub(x) x.Box.Value = 9, False)
                   F.ToolStripMenuItem42.PerformClick()
                   Assert.Equal((L.Maximum - L.Minimum) / 4, L.Increment, 3)
                   F.TrueToolStripMenuItem4.PerformClick()
                   Assert.True(L.MinorTicks.Visible)
                   F.FalseToolStripMenuItem3.PerformClick()
                   Assert.False(L.MinorTicks.Visible)
                   ' The tick-marks item toggles ticks and labels together: off on the first
                   ' click, on again on the second.
                   F.TickMarksToolStripMenuItem.PerformClick()
                   Assert.False(L.Ticks.Visible Or L.Labels.Visible)
                   F.TickMarksToolStripMenuItem.PerformClick()
                   Assert.True(L.Ticks.Visible And L.Labels.Visible)
                   F.ShowGridToolStripMenuItem.PerformClick()
                   Assert.True(L.Grid.Visible And F.TChart1.Axes.Bottom.Grid.Visible)
                   F.ShowGridToolStripMenuItem.PerformClick()
                   Assert.False(L.Grid.Visible)
                   ' The answer sets FontDialog1's font and returns OK, so the axis titles take
                   ' Serif 14 bold. The next answer returns Cancel with a 9-point font, and the
                   ' titles must stay at 14.
                   UI.Answer(Sub(x)
                                 F.FontDialog1.Font = New Font("Serif", 14, FontStyle.Bold)
                                 x.DialogResult = DialogResult.OK
                             End Sub)
                   F.AxesFontToolStripMenuItem.PerformClick()
                   Assert.True(L.Title.Font.Size = 14 And L.Title.Font.Bold)
                   UI.Answer(Sub(x)
                                 F.FontDialog1.Font = New Font("Serif", 9)
                                 x.DialogResult = DialogResult.Cancel
                             End Sub)
                   F.AxesFontToolStripMenuItem.PerformClick()
                   Assert.Equal(14, L.Title.Font.Size)
                   UI.Answer(Sub(x)
                                 F.FontDialog1.Font = New Font("Serif", 12, FontStyle.Italic)
                                 x.DialogResult = DialogResult.OK
                             End Sub)
                   ' The label font must reach the bottom axis as well as the left one.
                   F.AxesLabelFontToolStripMenuItem.PerformClick()
                   Assert.True(L.Labels.Font.Size = 12 And L.Labels.Font.Italic And F.TChart1.Axes.Bottom.Labels.Font.Italic)
                   ' The title dialog is filled through its first text box and confirmed with its
                   ' first button. A Cancel afterwards leaves the header as it was.
                   UI.Answer(Sub(x)
                                 x.Controls.OfType(Of TextBox).First.Text = "Line 7"
                                 x.Controls.OfType(Of Button).First.PerformClick()
                             End Sub)
                   F.SetTitleToolStripMenuItem.PerformClick()
                   Assert.Equal("Line 7", F.TChart1.Header.Text)
                   UI.Answer(DialogResult.Cancel)
                   F.SetTitleToolStripMenuItem.PerformClick()
                   Assert.Equal("Line 7", F.TChart1.Header.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ResizePlotTakesTheSizeInCentimetres()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   Dim C = F.TChart1
                   Dim W = C.Width
                   Dim H = C.Height
                   ' Pixels per centimetre: at 96 dpi this is 37.8, so 10 cm becomes CInt(377.95)
                   ' = 378 pixels and 5 cm becomes 189.
                   Dim Px = F.CreateGraphics().DpiX / 2.54
                   Dim Shown() As String = Nothing
                   ' It opens at the chart's size; a width that is not a number keeps it.
                   Reply(Of ResizePlot1)(Sub(x)
                                             Shown = {x.Box(0).Text, x.Box(1).Text}
                                             x.Box(0).Text = "abc"
                                         End Sub, True)
                   F.ToolStripMenuItem40.PerformClick()
                   ' The boxes showed the chart's size converted to centimetres and formatted
                   ' "0.##". OK with "abc" as the width changed neither side.
                   Assert.Equal({Format(W / Px, "0.##"), Format(H / Px, "0.##")}, Shown)
                   Assert.Equal({W, H}, {C.Width, C.Height})
                   Reply(Of ResizePlot1)(Sub(x)
                                             x.Box(0).Text = "10"
                                             x.Box(1).Text = "5"
                                         End Sub, True)
                   F.ToolStripMenuItem40.PerformClick()
                   Assert.Equal({CInt(10 * Px), CInt(5 * Px)}, {C.Width, C.Height})
                   ' ToolStripMenuItem10 opens the same dialog. Closing it keeps the 10 cm width.
                   ' OK with 8 then changes only the width, and the height stays 5 cm from the
                   ' earlier answer.
                   Reply(Of ResizePlot1)(Sub(x) x.Box(0).Text = "3", False)
                   F.ToolStripMenuItem10.PerformClick()
                   Assert.Equal(CInt(10 * Px), C.Width)
                   Reply(Of ResizePlot1)(Sub(x) x.Box(0).Text = "8", True)
                   F.ToolStripMenuItem10.PerformClick()
                   Assert.Equal({CInt(8 * Px), CInt(5 * Px)}, {C.Width, C.Height})
                   ' Checking the dialog's third control, a check box, makes the chart as wide as
                   ' the window again.
                   Reply(Of ResizePlot1)(Sub(x) CType(x.Box(2), CheckBox).Checked = True, True)
                   F.ToolStripMenuItem40.PerformClick()
                   Assert.Equal(F.Width, C.Width)
               End Sub)
    End Sub

    <Fact>
    Public Sub SymbolLegendHasOneLinePerSymbolInItsColour()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   F.ToolStripMenuItem4.PerformClick()
                   Dim R = UI.Forms.SymbLeg1.RichTextBoxPrintCtrl1
                   ' With blank lines dropped, what remains is the heading and one line per
                   ' distinct symbol: three holes with symbols 1, 2 and 1 give two lines.
                   Dim Lines = R.Lines.Where(Function(x) x <> "").ToArray
                   Assert.Equal({"Symbol/Pattern Legend", """", "!"}, Lines)
                   ' "!" is selected so its colour and font can be read. The colour must be colour
                   ' code 3 mapped through ColSet1 as an OLE colour, and the font must be
                   ' GlobPatFont.
                   R.Select(R.Text.IndexOf("!"), 1)
                   Assert.Equal(ColorTranslator.FromOle(ColSet1(3)).ToArgb, R.SelectionColor.ToArgb)
                   Assert.Equal(New Font(GlobPatFont, 9).Name, R.SelectionFont.Name)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChartEditorAndCalculators()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   F.ChartEditorToolStripMenuItem.PerformClick()
                   ' Single requires exactly one open form titled "Chart Editor", and its only
                   ' PropertyGrid must be editing this window's chart.
                   Dim E = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Text = "Chart Editor")
                   Assert.Same(F.TChart1, E.Controls.OfType(Of PropertyGrid).Single.SelectedObject)
                   E.Close()
                   ' After both items are clicked, both calculator windows must be visible at the
                   ' same time.
                   F.DipCalculatorToolStripMenuItem.PerformClick()
                   F.TrueVerticalDepthCalculatorToolStripMenuItem.PerformClick()
                   Assert.True(UI.Forms.AppDipCalc1.Visible And UI.Forms.TrueDepth1.Visible)
               End Sub)
    End Sub
End Class

' The section window's drawing tools, driven through the chart's own mouse and key handling.
Public Class DrawingToolsTests
    ' Runs Body on a section window over two holes, along easting in depth, and closes it after.
    Private Shared Sub Section(Body As Action(Of Section1))
        ' The Try/Finally sits inside the delegate given to UI.Run, so CloseSections runs even
        ' when an assertion in Body throws, and a failed test leaves no section window open for
        ' the next one.
        UI.Run(Sub()
                   Try
                       ' The first string is the header and each later string is one hole, with a
                       ' value for each of the twelve header columns; DH-1 and DH-2 are the
                       ' section's two holes.
                       Body(UI.Section(True, {}, "ID,Name,Symbol,Color,X,Y,Top,Bottom,Length,Datum,Bearing,Incl",
                                       "DH-1,Basalt,1,2,1020,4810,385,281,120,0,45,60", "DH-2,Gabbro,2,5,1480,4930,401,213,200,0,90,70"))
                   Finally
                       UI.CloseSections()
                   End Try
               End Sub)
    End Sub

    ' Answers BoxOptions1 with a line width, typed into its box, and a fill pattern.
    Private Shared Sub BoxOK(W As Integer, Fill As Integer)
        ' The dialog is only answered when it opens, so each test calls this before the click that
        ' shows BoxOptions1.
        UI.Answer(Sub(F)
                      Dim B = CType(F, BoxOptions1)
                      B.Box(0).Focus()
                      ' Selecting the box's text first makes the typed digits replace its value;
                      ' with a 1 already there, typing 3 without a selection could leave 13.
                      B.Box(0).Controls.OfType(Of TextBox).Single().SelectAll()
                      UI.Type(CStr(W), B.Box(0))
                      ' Box(2) is taken as a ComboBox, and Fill is an index into its list, so Fill
                      ' must be below the list's item count.
                      CType(B.Box(2), ComboBox).SelectedIndex = Fill
                      B.cmdOK.PerformClick()
                  End Sub)
    End Sub

    ' Answers the window's next colour or font dialog with OK once Act has set it.
    Private Shared Sub DialogOK(Act As Action)
        UI.Answer(Sub(F)
                      ' Act runs before the result is set, so the dialog already holds the chosen
                      ' colour or font when it closes with OK.
                      Act()
                      F.DialogResult = DialogResult.OK
                  End Sub)
    End Sub

    ' How many pixels of the chart in R pass Test.
    Private Shared Function Pixels(S As Section1, R As Rectangle, Test As Func(Of Color, Boolean)) As Integer
        ' The bitmap is the chart's full size, and the chart is drawn into it from the top-left
        ' corner, so R is in chart pixels and must lie inside the chart, or GetPixel throws.
        Dim B As New Bitmap(S.TChart1.Width, S.TChart1.Height)
        Dim N = 0
        S.TChart1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
        ' Both loops run to Right and Bottom inclusive, one past the rectangle's edge:
        ' Rectangle(310, 120, 50, 60) tests x 310 to 360 and y 120 to 180, which is 51 × 61 = 3111
        ' pixels.
        For X = R.Left To R.Right
            For Y = R.Top To R.Bottom
                If Test(B.GetPixel(X, Y)) Then N += 1
            Next
        Next
        Return N
    End Function

    <Fact>
    Public Sub EachShapeIsDrawnFromItsButtonOrMenuItemUntilThePointer()
        Section(Sub(S)
                   ' At the opening size every button of the toolbar is on the bar itself.
                   Assert.All(S.ToolStrip1.Items.OfType(Of ToolStripButton), Sub(x) Assert.Equal(ToolStripItemPlacement.Main, x.Placement))
                   ' The items are clicked in this order, so shape i comes from Items(i) and is
                   ' drawn with line width i + 1.
                   Dim Items() As ToolStripItem = {S.ToolStripButton5, S.BoxDraToolStripMenuItem, S.ToolStripButton12, S.ToolStripMenuItem15, S.ToolStripButton9}
                   Dim Dark As Func(Of Color, Boolean) = Function(C) C.GetBrightness() < 0.5
                   ' Both counts are taken before anything is drawn, as baselines for the same
                   ' regions afterwards.
                   Dim Filled = Pixels(S, New Rectangle(310, 120, 50, 60), Dark)
                   Dim Hollow = Pixels(S, New Rectangle(190, 120, 50, 60), Dark)
                   For i = 0 To 4
                       BoxOK(i + 1, 3)
                       Items(i).PerformClick()
                       ' Each shape is dragged 120 px further right: i = 1 covers x 180 to 270 and
                       ' i = 2 covers x 300 to 390, both at y 100 to 200, so the hollow region
                       ' lies inside the Box and the filled region inside the FilledBox.
                       UI.Drag(S.TChart1, 60 + 120 * i, 100, 150 + 120 * i, 200)
                   Next
                   Assert.Equal(5, Field(S, "LineCount"))
                   Assert.Equal(5, S.DrawLine1.Lines.Count)
                   ' LineTypes is checked from index 1, so its slot 0 takes no part, and the names
                   ' follow the order of Items.
                   Assert.Equal({"Line", "Box", "FilledBox", "FilledEllipse", "Ellipse"}, CType(Field(S, "LineTypes"), String()).Skip(1))
                   Assert.Equal(DrawLineStyle.Ellipse, S.DrawLine1.Lines(4).Style)
                   ' Lines(3) is the fourth shape, drawn after BoxOK(4, 3), hence its pen width of
                   ' 4.
                   Assert.Equal(4, S.DrawLine1.Lines(3).Pen.Width)
                   ' LineEndX(1) is the first shape's end, where the drag for i = 0 let go at x =
                   ' 150; the two values must agree to six decimal places.
                   Assert.Equal(S.Points1.XScreenToValue(150), CType(Field(S, "LineEndX"), Double())(1), 6)
                   ' The filled box must darken more than 100 extra pixels of its region, while
                   ' the hollow box leaves its region unchanged, since its outline at x 180 and
                   ' 270 and y 100 and 200 falls outside x 190 to 240, y 120 to 180.
                   Assert.True(Pixels(S, New Rectangle(310, 120, 50, 60), Dark) > Filled + 100)
                   Assert.Equal(Hollow, Pixels(S, New Rectangle(190, 120, 50, 60), Dark))
                   ' With the pen chosen, a drag adds no shape, so both counts stay at five.
                   S.ToolStripButton3.PerformClick()
                   UI.Drag(S.TChart1, 100, 300, 200, 400)
                   Assert.Equal(5, S.DrawLine1.Lines.Count)
                   Assert.Equal(5, Field(S, "LineCount"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelledBoxOptionsDrawsNothing()
        Section(Sub(S)
                   ' Cancel answers the box options dialog, so the drag after the button click
                   ' must add no line.
                   UI.Answer(DialogResult.Cancel)
                   S.ToolStripButton4.PerformClick()
                   UI.Drag(S.TChart1, 100, 100, 200, 200)
                   Assert.Equal(0, Cancel1)
                   Assert.Equal(0, S.DrawLine1.Lines.Count)
                   Assert.Equal(0, Field(S, "LineCount"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TextGoesWhereClickedInTheChosenFontAndTakesTypedText()
        Section(Sub(S)
                   DialogOK(Sub()
                                S.FontDialog1.Font = New Font(FontFamily.GenericSerif, 16, FontStyle.Bold)
                                S.FontDialog1.Color = Drawing.Color.Blue
                            End Sub)
                   S.InsertTextToolStripMenuItem.PerformClick()
                   ' Each click is a drag of no length; only the first one places a text, as
                   ' TextCount shows after the second.
                   UI.Drag(S.TChart1, 200, 150, 200, 150)
                   UI.Drag(S.TChart1, 400, 300, 400, 300)
                   Assert.Equal(1, Field(S, "TextCount"))
                   ' TextTools is read from index 1, the first text placed, and its Left is the
                   ' clicked x of 200.
                   Dim T = CType(Field(S, "TextTools"), RectangleTool())(1)
                   Assert.Equal(200, T.Left)
                   Assert.Equal(16, T.Shape.Font.Size)
                   ' With the pen the text is dragged 200 px right and 100 px down; Reduce Plot, "+" and Initialize
                   ' re-plot the section: the text stays on the chart point it was dropped on.
                   S.ToolStripButton3.PerformClick()
                   ' The drag starts 5 px right of the text's left edge, so it grabs the text, and
                   ' it moves 200 px right, taking Left from 200 to 400.
                   UI.Drag(S.TChart1, 205, 152, 405, 252)
                   Dim X = S.Points1.XScreenToValue(400)
                   ' Y is the chart value at the text's vertical centre, so the check below holds
                   ' whatever the text's height is.
                   Dim Y = S.Points1.YScreenToValue(T.Top + T.Height / 2)
                   For Each Item In {S.TrueToolStripMenuItem1, S.ToolStripButton1, S.ToolStripMenuItem39}
                       Item.PerformClick()
                       Assert.Equal(S.Points1.CalcXPosValue(X), T.Left)
                       ' Top + Height / 2 ends in .5 for an odd height, so the vertical place is
                       ' compared within one pixel, while Left must match exactly.
                       Assert.Equal(S.Points1.CalcYPosValue(Y), T.Top + T.Height / 2, 1.0)
                   Next
                   Assert.Equal(Drawing.Color.Blue.ToArgb(), T.Shape.Font.Color.ToArgb())
                   ' The double-click lands 5 px inside the text's corner and opens its edit box,
                   ' which the next line finds as the only TextBox on the chart.
                   UI.Raise(S.TChart1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, T.Left + 5, T.Top + 5, 0))
                   S.TChart1.Controls.OfType(Of TextBox).Single().Text = "Granite contact"
                   ' EndEdit copies the box's text into the tool's Text, so the text can be read
                   ' without a key press or a loss of focus.
                   T.EndEdit()
                   Assert.Equal("Granite contact", T.Text)
                   ' Cancelling the font dialog must leave FontSize1 at the 16 chosen earlier.
                   UI.Answer(DialogResult.Cancel)
                   S.FontsToolStripMenuItem.PerformClick()
                   Assert.Equal(16.0F, Field(S, "FontSize1"))
                   Assert.Equal(0, CancelSelect)
               End Sub)
    End Sub

    <Fact>
    Public Sub SymbolAndStrikeSymbolArePlacedByAClick()
        Section(Sub(S)
                   UI.Answer(Sub(F)
                                 Dim D = CType(F, Font2)
                                 D.Code = 65
                                 D.Clr = Drawing.Color.Red
                                 CType(D.Box(1), NumericUpDown).Value = 30
                                 D.cmdOK.PerformClick()
                             End Sub)
                   S.SymbolToolStripMenuItem.PerformClick()
                   UI.Drag(S.TChart1, 300, 200, 300, 200)
                   UI.Answer(Sub(F)
                                 Dim D = CType(F, StrikeSymb1)
                                 CType(D.Box(0), NumericUpDown).Value = 45
                                 CType(D.Box(1), ComboBox).SelectedIndex = 1
                                 D.cmdOK.PerformClick()
                             End Sub)
                   S.ToolStripMenuItem23.PerformClick()
                   UI.Drag(S.TChart1, 500, 200, 500, 200)
                   ' Both arrays are read from index 1: the plain symbol keeps code 65 with no
                   ' strike, and the strike symbol has code 43 with the 45 set in its Box(0).
                   Assert.Equal(2, Field(S, "SymbolCount"))
                   Assert.Equal({65.0F, 43.0F}, CType(Field(S, "SymbolCodes"), Single()).Skip(1))
                   Assert.Equal({0.0F, 45.0F}, CType(Field(S, "SymbolStrikes"), Single()).Skip(1))
                   Dim Red As Func(Of Color, Boolean) = Function(C) C.R > 200 AndAlso C.G < 80
                   ' Each region is 31 × 31 pixels centred on a click point; the first symbol must
                   ' show more than 20 red pixels and the second more than 5.
                   Assert.True(Pixels(S, New Rectangle(285, 185, 30, 30), Red) > 20 AndAlso Pixels(S, New Rectangle(485, 185, 30, 30), Red) > 5)
               End Sub)
    End Sub

    <Fact>
    Public Sub DrawColourColoursNewShapesAndDiagramColourTheBackground()
        Section(Sub(S)
                   ' Green is accepted; the second colour dialog sets yellow but is cancelled, so
                   ' the new line must still take green.
                   DialogOK(Sub() S.ColorDialog1.Color = Drawing.Color.Green)
                   S.DrawColorToolStripMenuItem.PerformClick()
                   UI.Answer(Sub(F)
                                 S.ColorDialog1.Color = Drawing.Color.Yellow
                                 F.DialogResult = DialogResult.Cancel
                             End Sub)
                   S.DrawColorToolStripMenuItem.PerformClick()
                   BoxOK(2, 0)
                   S.ToolStripButton5.PerformClick()
                   UI.Drag(S.TChart1, 100, 100, 200, 200)
                   ' Colours are compared by ToArgb because Color equality also compares names, so
                   ' Color.Green and an equal colour built from its ARGB value count as different.
                   Assert.Equal(Drawing.Color.Green.ToArgb(), CType(Field(S, "LineColors"), Color())(1).ToArgb())
                   DialogOK(Sub() S.ColorDialog1.Color = Drawing.Color.Beige)
                   S.DiagramColorToolStripMenuItem.PerformClick()
                   UI.Answer(DialogResult.Cancel)
                   S.DiagramColorToolStripMenuItem.PerformClick()
                   ' The cancelled second diagram colour dialog must leave the beige background in
                   ' place.
                   Assert.Equal(Drawing.Color.Beige.ToArgb(), S.TChart1.BackColor.ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub TheReadoutFollowsTheMouse()
        Section(Sub(S)
                   ' A move with no button pressed must update the readout boxes for the point
                   ' (250, 120).
                   UI.Raise(S.TChart1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 250, 120, 0))
                   ' The expected text rounds the value to one decimal and passes it back through
                   ' Single: 1234.56 gives "1234.6", while 1234.04 gives "1234.0", which comes
                   ' back as "1234".
                   Assert.Equal(CStr(CSng(Format(S.Points1.XScreenToValue(250), "#######.0"))), S.XToolStripTextBox1.Text)
                   Assert.Equal(CStr(CSng(Format(S.Points1.YScreenToValue(120), "#######.0"))), S.YToolStripTextBox1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub UndoTakesBackOneStepEachTimeAndRedoPutsTheLastBack()
        Section(Sub(S)
                   BoxOK(1, 0)
                   S.LineDrawToolStripMenuItem.PerformClick()
                   UI.Drag(S.TChart1, 100, 100, 200, 200)
                   DialogOK(Sub() S.FontDialog1.Font = New Font(FontFamily.GenericSansSerif, 12))
                   ' The text goes in after the line, so it is the latest step.
                   S.ToolStripButton7.PerformClick()
                   UI.Drag(S.TChart1, 300, 100, 300, 100)
                   ' This click takes back only the text, the latest step, and leaves the line.
                   S.ToolStripButton2.PerformClick()
                   Assert.Equal(0, Field(S, "TextCount"))
                   Assert.Equal(1, Field(S, "LineCount"))
                   S.UndoDrawToolStripMenuItem.PerformClick()
                   Assert.Equal(0, Field(S, "LineCount"))
                   Assert.Equal(0, S.DrawLine1.Lines.Count)
                   ' With nothing left to undo, the undo item is disabled.
                   Assert.False(S.UndoDrawToolStripMenuItem.Enabled)
                   ' This item puts back only the line, the step taken back last; the text removed
                   ' before it stays out.
                   S.ToolStripMenuItem11.PerformClick()
                   Assert.Equal(1, Field(S, "LineCount"))
                   Assert.Equal(1, S.DrawLine1.Lines.Count)
                   Assert.Equal(0, Field(S, "TextCount"))
                   Assert.Equal("Line", CType(Field(S, "LineTypes"), String())(1))
                   Assert.True(S.UndoDrawToolStripMenuItem.Enabled)
                   Assert.False(S.ToolStripMenuItem11.Enabled)
                   ' The same button removes the line again, so it takes back a step that was put
                   ' back as well as a new one.
                   S.ToolStripButton2.PerformClick()
                   Assert.Equal(0, S.DrawLine1.Lines.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheDeleteKeyRemovesTheLineOrTextPickedWithThePointer()
        Section(Sub(S)
                   BoxOK(1, 0)
                   S.ToolStripButton4.PerformClick()
                   ' Two shapes come from the same button: the first spans (100, 100) to (200,
                   ' 200) and the second (300, 100) to (400, 200).
                   UI.Drag(S.TChart1, 100, 100, 200, 200)
                   UI.Drag(S.TChart1, 300, 100, 400, 200)
                   DialogOK(Sub() S.FontDialog1.Font = New Font(FontFamily.GenericSansSerif, 12))
                   S.ToolStripButton7.PerformClick()
                   UI.Drag(S.TChart1, 500, 300, 500, 300)
                   S.SymbolPenToolStripMenuItem.PerformClick()
                   ' (150, 150) is the midpoint of the first drag's diagonal and lies inside its
                   ' box, so the pick lands on the first shape whatever style the button draws.
                   UI.Drag(S.TChart1, 150, 150, 150, 150)
                   UI.Raise(S.TChart1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                   Assert.Equal(1, Field(S, "LineCount"))
                   Assert.Equal(1, S.DrawLine1.Lines.Count)
                   ' The one shape left ends at x = 400, so Delete removed the first shape and
                   ' kept the second.
                   Assert.Equal(S.Points1.XScreenToValue(400), CType(Field(S, "LineEndX"), Double())(1), 6)
                   ' A click 5 px right of where the text was placed picks the text, and Delete
                   ' then removes only the text.
                   UI.Drag(S.TChart1, 505, 300, 505, 300)
                   UI.Raise(S.TChart1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                   Assert.Equal(0, Field(S, "TextCount"))
                   Assert.Equal(1, Field(S, "LineCount"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAllAsksThenRemovesTheDrawingsButNotTheHoles()
        Section(Sub(S)
                   ' The holes' count is read before drawing, so the end can check that removing
                   ' the drawings leaves it unchanged.
                   Dim Holes = S.DrawLine2.Lines.Count
                   BoxOK(1, 0)
                   S.ToolStripButton5.PerformClick()
                   UI.Drag(S.TChart1, 100, 100, 200, 200)
                   ' The symbol dialog is accepted with its values as they stand.
                   UI.Answer(Sub(F) CType(F, Font2).cmdOK.PerformClick())
                   S.ToolStripButton6.PerformClick()
                   UI.Drag(S.TChart1, 300, 200, 300, 200)
                   ' Answering No must keep both the line and the symbol; the Yes for
                   ' ToolStripButton11 then removes both.
                   UI.Answer(DialogResult.No)
                   S.DeleteAllToolStripMenuItem.PerformClick()
                   Assert.Equal(1, Field(S, "LineCount"))
                   Assert.Equal(1, Field(S, "SymbolCount"))
                   UI.Answer(DialogResult.Yes)
                   S.ToolStripButton11.PerformClick()
                   Assert.Equal(0, Field(S, "LineCount"))
                   Assert.Equal(0, Field(S, "SymbolCount"))
                   Assert.Equal(0, S.DrawLine1.Lines.Count)
                   Assert.Equal(Holes, S.DrawLine2.Lines.Count)
                   ' After the removal, the undo item is disabled.
                   Assert.False(S.UndoDrawToolStripMenuItem.Enabled)
               End Sub)
    End Sub
End Class

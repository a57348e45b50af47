' Handles a mouse press on the chart by starting whichever annotation the active drawing mode
' calls for. The press point is saved first, edit mode gets a hit test, and then each mode flag is
' checked on its own, so more than one branch can run for a single press. Every branch grows its
' parallel arrays by one with ReDim Preserve, fills the new last index from the current pen and
' font settings, and pushes a tag onto UndoList so an undo can tell what kind of item was added
' last. Positions are kept both as pixels and as axis values converted through Points1. Text and
' symbols are complete on the press, while lines, boxes and ellipses record only their start point
' here.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Imaging
Imports LogicNP.CryptoLicensing
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Functions
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Exception


Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private Sub TChart1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TChart1.MouseDown
        ' Any runtime error jumps to the empty label at the end, so the rest of this press is
        ' skipped with no message.
        On Error GoTo er

        ' Saved before any mode branch, so these hold the press point whichever mode is active.
        MouseDownX = e.X
        MouseDownY = e.Y

        ' The press point goes to CheckObject1 only in edit mode, and the branches below still run
        ' for any drawing flag that is also set.
        If EditMode = True Then CheckObject1(e.X, e.Y)

        If TextMode = True Then


            ' The undo tag is pushed before the item is built, so UndoList grows in press order.
            ' For example, UndoIndex 3 becomes 4, UndoList gets upper bound 4, and "UndoText"
            ' lands in slot 4.
            UndoIndex = UndoIndex + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoText"

            textCount = textCount + 1
            ' The new text item's index is the new textCount, and every text array below is
            ' resized to that same bound.
            ReDim Preserve textTools(textCount)

            ' A new RectangleTool is attached to the chart for each text item and is placed in
            ' pixel units. Users can drag, resize and edit it.
            textTools(textCount) = New RectangleTool(TChart1.Chart)
            textTools(textCount).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            textTools(textCount).AllowResize = True
            textTools(textCount).AllowEdit = True
            textTools(textCount).AllowDrag = True
            textTools(textCount).AutoSize = True
            textTools(textCount).Shape.Transparent = True
            textTools(textCount).Shape.Font.Color = FontColor1
            textTools(textCount).Shape.Font.Name = FontName1
            textTools(textCount).Shape.Font.Size = FontSize1
            textTools(textCount).Shape.Font.Bold = FontBold1
            textTools(textCount).Shape.Font.Italic = FontItalic1
            textTools(textCount).Shape.Font.Underline = FontUnderline1
            ' CustomPosition lets the Left and Top values set below place the tool instead of
            ' automatic placement.
            textTools(textCount).Shape.CustomPosition = True
            textTools(textCount).Text = "Enter Text"
            textTools(textCount).EndEdit()
            textTools(textCount).Left = e.X
            ' Centres the box vertically on the click, using the height the tool reports after its
            ' text is set. A click at Y 200 with a height of 20 gives a top of 190.
            textTools(textCount).Top = e.Y - (textTools(textCount).Bounds.Height / 2)
            textTools(textCount).Shape.Visible = True

            ' These arrays keep a copy of each text item's content, style and position alongside
            ' the tool, all under the same index.
            ReDim Preserve textColors(textCount)
            ReDim Preserve TextFonts(textCount)
            ReDim Preserve TextSizes(textCount)
            ReDim Preserve TextBold(textCount)
            ReDim Preserve TextItalic(textCount)
            ReDim Preserve TextUnderline(textCount)
            ReDim Preserve textStrings(textCount)
            ReDim Preserve TextLeft(textCount)
            ReDim Preserve TextTop(textCount)
            ReDim Preserve TextX(textCount)
            ReDim Preserve TextY(textCount)
            ReDim Preserve textActive(textCount)

            textActive(textCount) = True
            textStrings(textCount) = "Enter Text"
            textColors(textCount) = FontColor1
            TextFonts(textCount) = FontName1
            TextSizes(textCount) = FontSize1
            TextBold(textCount) = FontBold1
            TextItalic(textCount) = FontItalic1
            TextUnderline(textCount) = FontUnderline1
            TextLeft(textCount) = textTools(textCount).Left
            TextTop(textCount) = textTools(textCount).Top
            ' TextX is converted from the box's left edge, but TextY comes from the click's Y,
            ' which is the vertical centre and not the stored top.
            TextX(textCount) = Points1.XScreenToValue(TextLeft(textCount))
            TextY(textCount) = Points1.YScreenToValue(e.Y)

            textTools(textCount).Active = True
            textTools(textCount).Shape.Visible = True

            ' Enables undo once anything has been added.
            UndoDrawToolStripMenuItem.Enabled = True
            UndoDrawToolStripMenuItem.Enabled = True
        End If


        ' A symbol creates no chart tool here. It is only recorded in the symbol arrays at the new
        ' symbolCount index, with its glyph taken from SelectedSymbol.
        If SymbolTextMode = True Then


            ' Marks that at least one symbol has been placed since this flag was last cleared
            ' elsewhere.
            symbolPlaced = True
            UndoIndex = UndoIndex + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoSymbol"

            symbolCount = symbolCount + 1
            ReDim Preserve SymbolXPix(symbolCount)
            ReDim Preserve SymbolYPix(symbolCount)
            ReDim Preserve SymbolX(symbolCount)
            ReDim Preserve SymbolY(symbolCount)
            ReDim Preserve symbolCodes(symbolCount)
            ReDim Preserve SymbolSizes(symbolCount)
            ReDim Preserve symbolColors(symbolCount)
            ReDim Preserve SymbolFonts(symbolCount)
            ReDim Preserve SymbolUnderline(symbolCount)
            ReDim Preserve SymbolItalic(symbolCount)
            ReDim Preserve SymbolBold(symbolCount)
            ReDim Preserve symbolActive(symbolCount)
            ReDim Preserve SymbolStrikes(symbolCount)
            ' The raw click pixels are stored, then converted to axis values, so a symbol has both
            ' forms under one index.
            SymbolXPix(symbolCount) = e.X
            SymbolYPix(symbolCount) = e.Y
            SymbolX(symbolCount) = Points1.XScreenToValue(SymbolXPix(symbolCount))
            SymbolY(symbolCount) = Points1.YScreenToValue(SymbolYPix(symbolCount))
            symbolCodes(symbolCount) = SelectedSymbol
            SymbolFonts(symbolCount) = FontName1
            SymbolSizes(symbolCount) = FontSize1
            SymbolBold(symbolCount) = FontBold1
            SymbolItalic(symbolCount) = FontItalic1
            SymbolUnderline(symbolCount) = FontUnderline1
            symbolColors(symbolCount) = FontColor1
            symbolActive(symbolCount) = True
            ' Symbols also record strike-out, which the text arrays above do not.
            SymbolStrikes(symbolCount) = FontStrike1
            UndoDrawToolStripMenuItem.Enabled = True

        End If

        ' Text mode ends after one press, so each text placement needs text mode switched on
        ' again. SymbolTextMode is not cleared here, so later presses keep placing symbols.
        TextMode = False

        ' A plain line records only its start point and style here. Its end point is not set in
        ' this handler.
        If LineMode = True Then


            UndoIndex = UndoIndex + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoLine"

            ' Lines, boxes and ellipses share the shape arrays. LineTypes tells them apart, and
            ' only the start point is recorded on mouse down.
            LineCount = LineCount + 1

            UndoDrawToolStripMenuItem.Enabled = True

            ' The shared DrawLine1 pen takes the current colour, width and style before the line
            ' is recorded.
            DrawLine1.Pen.Color = PenColor
            DrawLine1.Pen.Width = LineWidth1
            DrawLine1.Pen.Style = LineStyle1

            ReDim Preserve LineDashStyles(LineCount)
            ' Selection on DrawLine1 is turned off while a shape is being started.
            DrawLine1.EnableSelect = False
            ReDim Preserve LineTypes(LineCount)
            LineTypes(LineCount) = "Line"
            ReDim Preserve LineHatchStyles(LineCount)
            ' A hatch style is stored even for plain lines, so every shape index has a value in
            ' every shape array.
            LineHatchStyles(LineCount) = FillPat
            ReDim Preserve LineColors(LineCount)
            LineColors(LineCount) = PenColor
            ReDim Preserve LineWidths(LineCount)
            LineWidths(LineCount) = LineWidth1
            ReDim Preserve LineDashStyles(LineCount)
            LineDashStyles(LineCount) = LineStyle1
            ReDim Preserve LineStartXPix(LineCount)
            LineStartXPix(LineCount) = e.X
            ReDim Preserve LineStartYPix(LineCount)
            LineStartYPix(LineCount) = e.Y
            ReDim Preserve LineStartX(LineCount)
            LineStartX(LineCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve LineStartY(LineCount)
            LineStartY(LineCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve LineActive(LineCount)
            LineActive(LineCount) = True
        End If


        ' A filled box uses the same shape arrays as a line. Only the "FilledBox" value in
        ' LineTypes tells them apart.
        If FilledBoxDraw = True Then


            DrawLine1.Pen.Color = PenColor
            DrawLine1.Pen.Width = LineWidth1
            DrawLine1.Pen.Style = LineStyle1

            UndoDrawToolStripMenuItem.Enabled = True

            ' Boxes and ellipses record the same undo tag as lines. Their kind is known only from
            ' LineTypes at the same shape index.
            UndoIndex = UndoIndex + 1
            ' LineCount is raised before the arrays are resized, so each ReDim Preserve below
            ' extends the array exactly to the new shape's index.
            LineCount = LineCount + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoLine"
            ReDim Preserve LineTypes(LineCount)
            LineTypes(LineCount) = "FilledBox"
            ReDim Preserve LineHatchStyles(LineCount)
            LineHatchStyles(LineCount) = FillPat
            ReDim Preserve LineColors(LineCount)
            LineColors(LineCount) = PenColor
            ReDim Preserve LineWidths(LineCount)
            LineWidths(LineCount) = LineWidth1
            ReDim Preserve LineDashStyles(LineCount)
            LineDashStyles(LineCount) = LineStyle1
            ReDim Preserve LineStartXPix(LineCount)
            LineStartXPix(LineCount) = e.X
            ReDim Preserve LineStartYPix(LineCount)
            LineStartYPix(LineCount) = e.Y
            ReDim Preserve LineStartX(LineCount)
            LineStartX(LineCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve LineStartY(LineCount)
            LineStartY(LineCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve LineActive(LineCount)
            LineActive(LineCount) = True
        End If

        ' An outline box is recorded like a filled box, differing only by the "Box" type.
        If BoxDraw = True Then


            DrawLine1.Pen.Width = LineWidth1
            DrawLine1.Pen.Style = LineStyle1
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            ' Because each flag is checked on its own, a press with both BoxDraw and EllipseDraw
            ' set adds two shape entries and pushes two "UndoLine" tags.
            UndoIndex = UndoIndex + 1
            LineCount = LineCount + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoLine"
            ReDim Preserve LineTypes(LineCount)
            LineTypes(LineCount) = "Box"
            ReDim Preserve LineHatchStyles(LineCount)
            LineHatchStyles(LineCount) = FillPat
            ReDim Preserve LineColors(LineCount)
            LineColors(LineCount) = PenColor
            ReDim Preserve LineWidths(LineCount)
            LineWidths(LineCount) = LineWidth1
            ReDim Preserve LineDashStyles(LineCount)
            LineDashStyles(LineCount) = LineStyle1
            ReDim Preserve LineStartXPix(LineCount)
            LineStartXPix(LineCount) = e.X
            ReDim Preserve LineStartYPix(LineCount)
            LineStartYPix(LineCount) = e.Y
            ReDim Preserve LineStartX(LineCount)
            LineStartX(LineCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve LineStartY(LineCount)
            LineStartY(LineCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve LineActive(LineCount)
            LineActive(LineCount) = True

        End If

        ' An outline ellipse stores the same start-point data as the other shapes, tagged
        ' "Ellipse" in LineTypes.
        If EllipseDraw = True Then


            DrawLine1.Pen.Width = LineWidth1
            DrawLine1.Pen.Style = LineStyle1
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            UndoIndex = UndoIndex + 1
            LineCount = LineCount + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoLine"
            ReDim Preserve LineTypes(LineCount)
            LineTypes(LineCount) = "Ellipse"
            ReDim Preserve LineHatchStyles(LineCount)
            LineHatchStyles(LineCount) = FillPat
            ReDim Preserve LineColors(LineCount)
            LineColors(LineCount) = PenColor
            ReDim Preserve LineWidths(LineCount)
            LineWidths(LineCount) = LineWidth1
            ReDim Preserve LineDashStyles(LineCount)
            LineDashStyles(LineCount) = LineStyle1
            ReDim Preserve LineStartXPix(LineCount)
            LineStartXPix(LineCount) = e.X
            ReDim Preserve LineStartYPix(LineCount)
            LineStartYPix(LineCount) = e.Y
            ReDim Preserve LineStartX(LineCount)
            LineStartX(LineCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve LineStartY(LineCount)
            LineStartY(LineCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve LineActive(LineCount)
            LineActive(LineCount) = True

        End If

        ' A filled ellipse uses the same pattern again, tagged "FilledEllipse". Its fill comes
        ' from the FillPat value stored in LineHatchStyles.
        If FilledEllipseDraw = True Then

            DrawLine1.Pen.Width = LineWidth1
            DrawLine1.Pen.Style = LineStyle1
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            ' The undo index and shape count advance together here, keeping one undo tag per shape
            ' added on this press.
            UndoIndex = UndoIndex + 1
            LineCount = LineCount + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoLine"
            ReDim Preserve LineTypes(LineCount)
            LineTypes(LineCount) = "FilledEllipse"
            ReDim Preserve LineHatchStyles(LineCount)
            LineHatchStyles(LineCount) = FillPat
            ReDim Preserve LineColors(LineCount)
            LineColors(LineCount) = PenColor
            ReDim Preserve LineWidths(LineCount)
            LineWidths(LineCount) = LineWidth1
            ReDim Preserve LineDashStyles(LineCount)
            LineDashStyles(LineCount) = LineStyle1
            ReDim Preserve LineStartXPix(LineCount)
            LineStartXPix(LineCount) = e.X
            ReDim Preserve LineStartYPix(LineCount)
            LineStartYPix(LineCount) = e.Y
            ReDim Preserve LineStartX(LineCount)
            LineStartX(LineCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve LineStartY(LineCount)
            LineStartY(LineCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve LineActive(LineCount)
            LineActive(LineCount) = True

        End If
        ' Leaves before the error label, so the normal path ends here and only a runtime error
        ' reaches the empty label.
        Exit Sub
er:
    End Sub
End Class

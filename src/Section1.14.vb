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
        ' Any runtime error jumps to er, which leaves the handler without a message; steps that
        ' already ran stay done.
        On Error GoTo er

        mouseDownX = e.X
        mouseDownY = e.Y

        ' Selection is checked first, but the drawing modes below are still tested on the same
        ' click.
        If selectObjectMode = True Then CheckObject1(e.X, e.Y)

        ' Each mode is tested on its own, so one click adds one item for every mode that is set.
        If addTextMode = True Then


            ' Every counter is raised before its ReDim Preserve, so items start at index 1 and
            ' index 0 is never filled. Each parallel array is resized to the same count, so one
            ' index refers to one item across all of them.
            undoCount = undoCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoText"

            textCount = textCount + 1
            ReDim Preserve textTools(textCount)

            textTools(textCount) = New RectangleTool(TChart1.Chart)
            ' Pixel units let Left and Top take the mouse coordinates directly.
            textTools(textCount).PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            textTools(textCount).AllowResize = True
            textTools(textCount).AllowEdit = True
            textTools(textCount).AllowDrag = True
            textTools(textCount).AutoSize = True
            textTools(textCount).Shape.Transparent = True
            textTools(textCount).Shape.Font.Color = FontColor1
            textTools(textCount).Shape.Font.Name = fontName
            textTools(textCount).Shape.Font.Size = fontSize
            textTools(textCount).Shape.Font.Bold = fontBold
            textTools(textCount).Shape.Font.Italic = fontItalic
            textTools(textCount).Shape.Font.Underline = fontUnderline
            textTools(textCount).Shape.CustomPosition = True
            ' The text, font and AutoSize are set before Bounds is read below, so the height used
            ' is the one Bounds reports for this label.
            textTools(textCount).Text = "Enter Text"
            textTools(textCount).EndEdit()
            textTools(textCount).Left = e.X
            ' This centres the label vertically on the click. For example, a height of 20 at e.Y =
            ' 100 gives Top = 90.
            textTools(textCount).Top = e.Y - (textTools(textCount).Bounds.Height / 2)
            textTools(textCount).Shape.Visible = True

            ReDim Preserve textColors(textCount)
            ReDim Preserve textFontNames(textCount)
            ReDim Preserve textFontSizes(textCount)
            ReDim Preserve textBolds(textCount)
            ReDim Preserve textItalics(textCount)
            ReDim Preserve textUnderlines(textCount)
            ReDim Preserve textStrings(textCount)
            ReDim Preserve textLefts(textCount)
            ReDim Preserve textTops(textCount)
            ReDim Preserve textValuesX(textCount)
            ReDim Preserve textValuesY(textCount)
            ReDim Preserve textActive(textCount)

            textActive(textCount) = True
            textStrings(textCount) = "Enter Text"
            textColors(textCount) = FontColor1
            textFontNames(textCount) = fontName
            textFontSizes(textCount) = fontSize
            textBolds(textCount) = fontBold
            textItalics(textCount) = fontItalic
            textUnderlines(textCount) = fontUnderline
            ' Screen positions are read back from the tool, after it has been placed.
            textLefts(textCount) = textTools(textCount).Left
            textTops(textCount) = textTools(textCount).Top
            ' X comes from the left edge, which equals e.X. Y comes from the click point rather
            ' than Top, so it is the label's vertical centre. Both depend on Points1's axis scale
            ' at the moment of the click.
            textValuesX(textCount) = Points1.XScreenToValue(textLefts(textCount))
            textValuesY(textCount) = Points1.YScreenToValue(e.Y)

            textTools(textCount).Active = True
            textTools(textCount).Shape.Visible = True

            UndoDrawToolStripMenuItem.Enabled = True
            UndoDrawToolStripMenuItem.Enabled = True
        End If


        If addSymbolMode = True Then


            ' Symbol mode is not cleared here, so each further click places another symbol.
            symbolPlaced = True
            undoCount = undoCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoSymbol"

            ' The symbol's style is a snapshot of the current font settings, so later changes to
            ' those settings do not alter symbols already placed.
            symbolCount = symbolCount + 1
            ReDim Preserve symbolScreenX(symbolCount)
            ReDim Preserve symbolScreenY(symbolCount)
            ReDim Preserve symbolValuesX(symbolCount)
            ReDim Preserve symbolValuesY(symbolCount)
            ReDim Preserve symbolCodes(symbolCount)
            ReDim Preserve symbolFontSizes(symbolCount)
            ReDim Preserve symbolColors(symbolCount)
            ReDim Preserve symbolFontNames(symbolCount)
            ReDim Preserve symbolUnderlines(symbolCount)
            ReDim Preserve symbolItalics(symbolCount)
            ReDim Preserve symbolBolds(symbolCount)
            ReDim Preserve symbolActive(symbolCount)
            ReDim Preserve symbolSizes(symbolCount)
            symbolScreenX(symbolCount) = e.X
            symbolScreenY(symbolCount) = e.Y
            symbolValuesX(symbolCount) = Points1.XScreenToValue(symbolScreenX(symbolCount))
            symbolValuesY(symbolCount) = Points1.YScreenToValue(symbolScreenY(symbolCount))
            symbolCodes(symbolCount) = currentSymbolCode
            symbolFontNames(symbolCount) = fontName
            symbolFontSizes(symbolCount) = fontSize
            symbolBolds(symbolCount) = fontBold
            symbolItalics(symbolCount) = fontItalic
            symbolUnderlines(symbolCount) = fontUnderline
            symbolColors(symbolCount) = FontColor1
            symbolActive(symbolCount) = True
            symbolSizes(symbolCount) = currentSymbolSize
            UndoDrawToolStripMenuItem.Enabled = True

        End If

        ' Text placement is one-shot. Later clicks add no more labels until the mode is set again.
        addTextMode = False

        If drawLineMode = True Then


            undoCount = undoCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoLine"

            ' Lines, boxes and ellipses share the shape arrays. shapeKinds tells them apart, and
            ' only the start point is recorded on mouse down.
            shapeCount = shapeCount + 1

            UndoDrawToolStripMenuItem.Enabled = True

            ' DrawLine1's pen takes the current style before the user drags, so the shape on
            ' screen matches what is stored.
            DrawLine1.Pen.Color = PenColor
            DrawLine1.Pen.Width = lineWidth
            DrawLine1.Pen.Style = lineDashStyle

            ReDim Preserve shapeDashStyles(shapeCount)
            ' Selection of existing drawn lines is turned off while a new one is being placed.
            DrawLine1.EnableSelect = False
            ReDim Preserve shapeKinds(shapeCount)
            shapeKinds(shapeCount) = "Line"
            ReDim Preserve shapeHatchStyles(shapeCount)
            ' A hatch style is stored even for lines, so every shape kind has an entry in every
            ' shape array.
            shapeHatchStyles(shapeCount) = hatchStyle
            ReDim Preserve shapeColors(shapeCount)
            shapeColors(shapeCount) = PenColor
            ReDim Preserve shapeWidths(shapeCount)
            shapeWidths(shapeCount) = lineWidth
            ReDim Preserve shapeDashStyles(shapeCount)
            shapeDashStyles(shapeCount) = lineDashStyle
            ReDim Preserve shapeStartX(shapeCount)
            shapeStartX(shapeCount) = e.X
            ReDim Preserve shapeStartY(shapeCount)
            shapeStartY(shapeCount) = e.Y
            ReDim Preserve shapeValuesX(shapeCount)
            shapeValuesX(shapeCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve shapeValuesY(shapeCount)
            shapeValuesY(shapeCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve shapeActive(shapeCount)
            shapeActive(shapeCount) = True
        End If


        If drawFilledBoxMode = True Then


            DrawLine1.Pen.Color = PenColor
            DrawLine1.Pen.Width = lineWidth
            DrawLine1.Pen.Style = lineDashStyle

            UndoDrawToolStripMenuItem.Enabled = True

            ' Boxes and ellipses record the same undo tag as lines. Their kind is known only from
            ' shapeKinds at the same shape index.
            undoCount = undoCount + 1
            shapeCount = shapeCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoLine"
            ReDim Preserve shapeKinds(shapeCount)
            shapeKinds(shapeCount) = "FilledBox"
            ReDim Preserve shapeHatchStyles(shapeCount)
            shapeHatchStyles(shapeCount) = hatchStyle
            ReDim Preserve shapeColors(shapeCount)
            shapeColors(shapeCount) = PenColor
            ReDim Preserve shapeWidths(shapeCount)
            shapeWidths(shapeCount) = lineWidth
            ReDim Preserve shapeDashStyles(shapeCount)
            shapeDashStyles(shapeCount) = lineDashStyle
            ReDim Preserve shapeStartX(shapeCount)
            shapeStartX(shapeCount) = e.X
            ReDim Preserve shapeStartY(shapeCount)
            shapeStartY(shapeCount) = e.Y
            ReDim Preserve shapeValuesX(shapeCount)
            shapeValuesX(shapeCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve shapeValuesY(shapeCount)
            shapeValuesY(shapeCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve shapeActive(shapeCount)
            shapeActive(shapeCount) = True
        End If

        ' This block follows the same steps as the filled box, with the kind "Box".
        If drawBoxMode = True Then


            DrawLine1.Pen.Width = lineWidth
            DrawLine1.Pen.Style = lineDashStyle
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            undoCount = undoCount + 1
            shapeCount = shapeCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoLine"
            ReDim Preserve shapeKinds(shapeCount)
            shapeKinds(shapeCount) = "Box"
            ReDim Preserve shapeHatchStyles(shapeCount)
            shapeHatchStyles(shapeCount) = hatchStyle
            ReDim Preserve shapeColors(shapeCount)
            shapeColors(shapeCount) = PenColor
            ReDim Preserve shapeWidths(shapeCount)
            shapeWidths(shapeCount) = lineWidth
            ReDim Preserve shapeDashStyles(shapeCount)
            shapeDashStyles(shapeCount) = lineDashStyle
            ReDim Preserve shapeStartX(shapeCount)
            shapeStartX(shapeCount) = e.X
            ReDim Preserve shapeStartY(shapeCount)
            shapeStartY(shapeCount) = e.Y
            ReDim Preserve shapeValuesX(shapeCount)
            shapeValuesX(shapeCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve shapeValuesY(shapeCount)
            shapeValuesY(shapeCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve shapeActive(shapeCount)
            shapeActive(shapeCount) = True

        End If

        ' This block follows the same steps as the box, with the kind "Ellipse".
        If drawEllipseMode = True Then


            DrawLine1.Pen.Width = lineWidth
            DrawLine1.Pen.Style = lineDashStyle
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            undoCount = undoCount + 1
            shapeCount = shapeCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoLine"
            ReDim Preserve shapeKinds(shapeCount)
            shapeKinds(shapeCount) = "Ellipse"
            ReDim Preserve shapeHatchStyles(shapeCount)
            shapeHatchStyles(shapeCount) = hatchStyle
            ReDim Preserve shapeColors(shapeCount)
            shapeColors(shapeCount) = PenColor
            ReDim Preserve shapeWidths(shapeCount)
            shapeWidths(shapeCount) = lineWidth
            ReDim Preserve shapeDashStyles(shapeCount)
            shapeDashStyles(shapeCount) = lineDashStyle
            ReDim Preserve shapeStartX(shapeCount)
            shapeStartX(shapeCount) = e.X
            ReDim Preserve shapeStartY(shapeCount)
            shapeStartY(shapeCount) = e.Y
            ReDim Preserve shapeValuesX(shapeCount)
            shapeValuesX(shapeCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve shapeValuesY(shapeCount)
            shapeValuesY(shapeCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve shapeActive(shapeCount)
            shapeActive(shapeCount) = True

        End If

        ' This block follows the same steps as the ellipse, with the kind "FilledEllipse".
        If drawFilledEllipseMode = True Then

            DrawLine1.Pen.Width = lineWidth
            DrawLine1.Pen.Style = lineDashStyle
            DrawLine1.Pen.Color = PenColor

            UndoDrawToolStripMenuItem.Enabled = True

            undoCount = undoCount + 1
            shapeCount = shapeCount + 1
            ReDim Preserve undoActions(undoCount)
            undoActions(undoCount) = "UndoLine"
            ReDim Preserve shapeKinds(shapeCount)
            shapeKinds(shapeCount) = "FilledEllipse"
            ReDim Preserve shapeHatchStyles(shapeCount)
            shapeHatchStyles(shapeCount) = hatchStyle
            ReDim Preserve shapeColors(shapeCount)
            shapeColors(shapeCount) = PenColor
            ReDim Preserve shapeWidths(shapeCount)
            shapeWidths(shapeCount) = lineWidth
            ReDim Preserve shapeDashStyles(shapeCount)
            shapeDashStyles(shapeCount) = lineDashStyle
            ReDim Preserve shapeStartX(shapeCount)
            shapeStartX(shapeCount) = e.X
            ReDim Preserve shapeStartY(shapeCount)
            shapeStartY(shapeCount) = e.Y
            ReDim Preserve shapeValuesX(shapeCount)
            shapeValuesX(shapeCount) = Points1.XScreenToValue(e.X)
            ReDim Preserve shapeValuesY(shapeCount)
            shapeValuesY(shapeCount) = Points1.YScreenToValue(e.Y)
            ReDim Preserve shapeActive(shapeCount)
            shapeActive(shapeCount) = True

        End If
        Exit Sub
er:
    End Sub
End Class

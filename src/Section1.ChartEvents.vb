Imports System.Drawing.Drawing2D
Imports System.Math

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private sSelSeriesName() As String
    Private LabelNumber As Integer
    Private Numberofgraphs As Integer
    Private sSelSeriesLineStyle() As String
    Private Resize1 As Boolean
    Private DeleteLine As Boolean
    Private DeleteText As Boolean

    Private LineFillStyle() As HatchStyle
    Private LineFillColor() As Color
    Private PointWithLabel() As Boolean
    Private PointWithSymbol() As Boolean

    Private lLabelDeleted() As Boolean   'for OLE Movement
    Private lLabelFontName() As String   'for OLE Movement
    Private llLabelFontSize() As Single  'for OLE Movement
    Private lLabelFontBold() As Boolean   'for OLE Movement
    Private lLabelFontItalic() As Boolean   'for OLE Movement
    Private LLabelFontColor() As Color
    Private lLabelOrientation() As Single  'Added for variable topographic text Label Orientation
    Private SelectedObjectNumber As Integer

    Dim ULabelNewSeq() As Single  'for superimposition as text was superimposed the ordering sequence was not same as from the unsuperimposed
    Private NumberTotalLabel As Integer 'total number of recorded labels
    Private Undotext() As String
    Private NumberofUndoLabels As Integer
    Private LabelType As String  'Added for all text labeling on chart
    Private ULabelLeftPosition() As Single
    Private ULabelTopPosition() As Single
    Private LabelDeleted1 As Boolean

    Private lChart2D As Boolean
    Private lAnnotClicked As Boolean
    Private TextLabels() As Steema.TeeChart.Tools.RectangleTool
    Private AnnotCallout As Steema.TeeChart.Tools.Annotation

    Private lLabelLeftPosition() As Single  'To store text label start chart values
    Private lLabelTopPosition() As Single  'To store text label start chart values

    Public Sub Redo1()   'Added Redo
        PutBack()
        ' PutBack has put the undone line back at the end of Lines. Redo raises the count to take
        ' it in and shows it.
        If LastUndo = "UndoLine" Then
            UndoIndex = UndoIndex + 1 'for making it last label number
            LineCount = LineCount + 1
            DrawLine1.Lines(LineCount - 1).Pen.Visible = True

            ' The entry records the kind of the newest action so a later undo reverses the right
            ' one.
            ReDim Preserve UndoList(UndoIndex)

            UndoList(UndoIndex) = "UndoLine" 'For undoing the same kind of undo
        End If

        If LastUndo = "UndoText" Then
            TextCount = TextCount + 1
            UndoIndex = UndoIndex + 1 'for making,it last label number
            TextTools(TextCount).Active = True

            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoText" 'For Replacing the same kind of undo
        End If

        ' The redo item is disabled after one use.
        ToolStripMenuItem11.Enabled = False
        LastUndo = ""
        Exit Sub
    End Sub

    Public Sub ConvClassLabel(LabelXCoord As Single, LabelYCoord As Single, NumberLabel As Integer)  'For old work compatibility

    End Sub

    Public Sub InitAnnotCallout()
        AnnotCallout = New Steema.TeeChart.Tools.Annotation(TChart1.Chart)
        ' Pixel units make Left and Top screen pixels rather than axis values.
        AnnotCallout.PositionUnits = Steema.TeeChart.PositionUnits.Pixels 'Screen Pixels
        AnnotCallout.AllowEdit = False
        AnnotCallout.AutoSize = True
        AnnotCallout.Shape.Color = Drawing.Color.White
        AnnotCallout.Shape.Pen.Color = Drawing.Color.Black
        AnnotCallout.Shape.Transparent = False   'Text background color should be white.
        AnnotCallout.Shape.Font.Color = Drawing.Color.Black
        AnnotCallout.Shape.Font.Name = "MS SansSerif"
        AnnotCallout.Shape.Font.Size = 8
        AnnotCallout.Shape.Font.Bold = False
        AnnotCallout.Shape.Font.Italic = False
        AnnotCallout.Shape.Font.Underline = False

        AnnotCallout.Shape.CustomPosition = True   'Keyword Custom Location for <Shape> IS KEY
        AnnotCallout.Callout.Visible = True   'Enable Annotation's Callout's properties:
        AnnotCallout.Callout.Arrow.Visible = True   'Enable the Callout's Arrow:
        AnnotCallout.Callout.Arrow.Color = Drawing.Color.Black   'Set the Callout's Arrow's color:
        ' The arrow is set up first but stays hidden, and the annotation stays inactive until it
        ' is shown.
        AnnotCallout.Callout.Visible = False
        AnnotCallout.Active = False
        AnnotCallout.Left = TChart1.Left
        AnnotCallout.Top = TChart1.Top
    End Sub

    Private Sub TChart1_MouseEnter(sender As Object, e As EventArgs)

    End Sub

    Private Sub TChart1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub DChartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DChartToolStripMenuItem.Click
        ' The callout is hidden because its pixel position does not follow the change of view.
        AnnotCallout.Active = False
        ' lChart2D is always set to the opposite of the new check state.
        If DChartToolStripMenuItem.Checked = True Then
            DChartToolStripMenuItem.Checked = False
            lChart2D = True
        Else
            DChartToolStripMenuItem.Checked = True
            lChart2D = False

        End If

        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    Private Sub Section1_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged

    End Sub

    ''' <summary>
    ''' Any runtime error in this drawing pass jumps to the end label, so the remaining labels and
    ''' fills are skipped for that repaint without notice.
    ''' </summary>
    Private Sub TChart1_AfterDraw(sender As Object, e As Steema.TeeChart.Drawing.Graphics3D) Handles TChart1.AfterDraw
        Dim LinePoint As Point
        Dim EndPoint As Point
        On Error GoTo error_TChart1_AfterDraw
        Dim B As Integer 'madewidth
        Dim H As Integer 'madeheight
        Dim i As Integer
        ' Pixel units make label sizes, DrawingFont.Height and TextWidth all pixel counts,
        ' matching the CalcXPosValue and CalcYPosValue results.
        e.Font.Unit = GraphicsUnit.Pixel 'for Fontheight and width
        ' Label arrays are read from index 1 up to SymbolCount, so each one needs at least
        ' SymbolCount + 1 elements.
        For i = 1 To SymbolCount Step 1
            If SymbolActive(i) Then
                e.Font.Name = SymbolFonts(i)
                e.Font.Size = SymbolSizes(i)
                e.Font.Italic = SymbolItalic(i)
                e.Font.Bold = SymbolBold(i)
                e.Font.Underline = False
                e.Font.Color = SymbolColors(i)
                Dim ln3 As Single
                Dim ln4 As Single
                Dim ln3rotation As Single
                Dim ln4rotation As Single

                'Added for variable topographic text Label Orientation
                Dim font1 As Font
                Dim F1 As FontFamily
                Dim LabelOrientation As Single
                F1 = New FontFamily(SymbolFonts(i))

                font1 = New Font(F1, SymbolSizes(i), FontStyle.Regular, GraphicsUnit.Pixel)
                Dim xx As PointF = New PointF(10.0F, 10.0F)
                ' Design units are scaled to pixels, e.g. line spacing 2355, em height 2048 and
                ' size 12 give 2355 * 12 / 2048 = 13.8, rounded to 14.
                Dim fontheight As Integer = CInt((F1.GetLineSpacing(e.Font.Style) * e.Font.Size) / F1.GetEmHeight(e.Font.Style))
                Dim xdescent As Integer = CInt((F1.GetCellDescent(e.Font.Style) * e.Font.Size) / F1.GetEmHeight(e.Font.Style))
                Dim xascent As Integer = CInt((F1.GetCellAscent(e.Font.Style) * e.Font.Size) / F1.GetEmHeight(e.Font.Style))
                xdescent = (fontheight - xascent)
                ' The font and its family are only measured, so they are released here.
                font1.Dispose()
                F1.Dispose()
                Dim CharWidth As Single
                Dim DefaultHeight As Single
                DefaultHeight = e.Font.DrawingFont.Height
                Dim FontHeight1 As Single
                FontHeight1 = e.Font.DrawingFont.Height
                ' SymbolCodes holds a character code, so each label draws exactly one character.
                CharWidth = e.TextWidth(Chr(SymbolCodes(i))) 'Added for variable topographic text Label Orientation
                LabelOrientation = SymbolStrikes(i)    'Modified after V 3.1/4 for uniform text dimenstion 
                Dim Pi As Single
                ' Orientation in degrees becomes negated radians, e.g. 90 gives -1.5708. PPi is a
                ' quarter turn minus that angle.
                Pi = (-LabelOrientation * 3.1415926 / 180)
                Dim PPi As Single
                PPi = (1.5707963 - Pi)
                ' At orientation 0, ln3 is the character width and ln4 the font height, so the
                ' offsets below centre an unrotated character on its anchor point.
                ln3 = (FontHeight1 * Cos(PPi)) + (CharWidth * Cos(Pi))   'height of vertical component of height
                ln4 = (FontHeight1 * Sin(PPi)) + (CharWidth * Sin(Pi))
                ln3rotation = (DefaultHeight * Cos(PPi)) + (CharWidth * Cos(Pi))  'height of horizontal component of maximum height
                ln4rotation = (DefaultHeight * Sin(PPi)) + (CharWidth * Sin(Pi)) 'height of horizontal component of barely minimum height
                Dim LabelTopX As Single
                Dim LabelTopY As Single
                ' Positions are stored as axis values and converted to pixels on every paint, so
                ' labels follow zoom and resize.
                LabelTopX = Points1.CalcXPosValue(SymbolX(i))
                LabelTopY = Points1.CalcYPosValue(SymbolY(i))
                LabelTopX = LabelTopX - (ln3 / 2)
                LabelTopY = LabelTopY + (ln4 / 2)
                ' At orientation 0, the steps above and this one give a net upward shift of half
                ' the font height.
                LabelTopY = LabelTopY - (FontHeight1 * Cos(Pi))  'For text alignment for non 180 180 orientation

                ' Both heights come from DrawingFont.Height, so this correction is zero unless one
                ' of them is changed.
                LabelTopX = LabelTopX - (ln3rotation - ln3) / 2
                LabelTopY = LabelTopY - (ln4rotation - ln4) / 2


                'Added for text topographic label alignment
                'shifting of textlabels based on the orientation
                ReDim Preserve ULabelLeftPosition(i)
                ReDim Preserve ULabelTopPosition(i)

                ' These hold the final pixel corner of each label from the last paint and grow to
                ' the highest drawn index.
                ULabelLeftPosition(i) = LabelTopX
                ULabelTopPosition(i) = LabelTopY


                ' The angle is negated to match the sign flip used in the offsets above.
                e.RotateLabel(Convert.ToInt32(LabelTopX), Convert.ToInt32(LabelTopY), Chr(SymbolCodes(i)), -SymbolStrikes(i))

            End If
        Next i

        If DrawLine1.Lines.Count > 0 Then
            ' Lines is 0-based while the style arrays are 1-based, so Lines(i - 1) pairs with
            ' entry i. LineCount must not exceed Lines.Count.
            For i = 1 To LineCount Step 1
                LinePoint.X = DrawLine1.Lines(i - 1).StartHandle.X
                LinePoint.Y = DrawLine1.Lines(i - 1).StartHandle.Y
                EndPoint.X = DrawLine1.Lines(i - 1).EndHandle.X
                EndPoint.Y = DrawLine1.Lines(i - 1).EndHandle.Y
                B = Math.Abs(DrawLine1.Lines(i - 1).EndHandle.X - DrawLine1.Lines(i - 1).StartHandle.X)
                H = Math.Abs(DrawLine1.Lines(i - 1).EndHandle.Y - DrawLine1.Lines(i - 1).StartHandle.Y)
                Dim madeRectangle As Rectangle
                madeRectangle = Nothing
                ' The fill starts 4 pixels inside the top-left handle. For example, start (10,50)
                ' and end (60,20) give origin (14,24) and size 50 by 30. If the handles share an X
                ' or Y value, no branch matches and the origin stays at 0,0.
                If LinePoint.X < EndPoint.X And LinePoint.Y < EndPoint.Y Then
                    madeRectangle.X = LinePoint.X + 4
                    madeRectangle.Y = LinePoint.Y + 4
                ElseIf (LinePoint.X > EndPoint.X And LinePoint.Y < EndPoint.Y) Then  'from 2nd quadrant to 4th quadrant
                    madeRectangle.X = EndPoint.X + 4
                    madeRectangle.Y = LinePoint.Y + 4
                ElseIf LinePoint.X < EndPoint.X And LinePoint.Y > EndPoint.Y Then   'from 1st quadrant to 3rd quadrant
                    madeRectangle.X = LinePoint.X + 4
                    madeRectangle.Y = EndPoint.Y + 4
                ElseIf LinePoint.X > EndPoint.X And LinePoint.Y > EndPoint.Y Then
                    madeRectangle.X = EndPoint.X + 4
                    madeRectangle.Y = EndPoint.Y + 4
                End If
                Dim mypath As New System.Drawing.Drawing2D.GraphicsPath
                ' Line styles other than these two get no fill here.
                Select Case (LineTypes(i))
                    Case "FilledEllipse"
                        madeRectangle.Height = H
                        madeRectangle.Width = B
                        ' The transparent background lets only the hatch strokes cover the chart
                        ' underneath.
                        Dim hatchBrush8 As New HatchBrush(LineHatchStyles(i), LineColors(i), Drawing.Color.Transparent)

                        mypath.AddEllipse(madeRectangle)
                        Dim madeRegion As Region = New Region(mypath)
                        e.FillRegion(hatchBrush8, madeRegion)
                        madeRegion.Dispose()
                        hatchBrush8.Dispose()
                    Case "FilledBox"
                        madeRectangle.Height = H
                        madeRectangle.Width = B
                        Dim hatchBrush8 As New HatchBrush(LineHatchStyles(i), LineColors(i), Drawing.Color.Transparent)
                        mypath.AddRectangle(madeRectangle)
                        Dim madeRegion As Region = New Region(mypath)
                        e.FillRegion(hatchBrush8, madeRegion)
                        madeRegion.Dispose()
                        hatchBrush8.Dispose()
                End Select
                mypath.Dispose()
            Next i
        End If

        ' Handles are drawn after the fills so they stay on top.
        If DrawLine7.Active = True Then
            DrawLine7.Lines(0).DrawHandles()
        End If

        Exit Sub
error_TChart1_AfterDraw:
    End Sub

    Private Sub TChart1_Click(sender As Object, e As EventArgs) Handles TChart1.Click
        ' A click that comes right after an annotation click keeps the callout. The flag is
        ' cleared either way, so the next plain click hides it.
        If lAnnotClicked = False Then
            AnnotCallout.Active = False
        End If
        lAnnotClicked = False
    End Sub

    Public Sub Delete1()
        On Error GoTo error_Delete1
        ' The constant selector always takes the Symbol branch, recording the type as e.g.
        ' "Symbol-3".
        Select Case "Symbol"
            Case "Symbol"
                PointWithLabel(SelectedObjectNumber) = False
                LabelType = "Symbol-" & SelectedObjectNumber
        End Select
        Resize1 = True
        LabelDeleted1 = True
        Exit Sub
error_Delete1:
    End Sub

    Private Sub TChart1_ClickSeries(sender As Object, s As Steema.TeeChart.Styles.Series, valueIndex As Integer, e As System.Windows.Forms.MouseEventArgs) Handles TChart1.ClickSeries

    End Sub

    Private Sub TChart1_DockChanged(sender As Object, e As EventArgs) Handles TChart1.DockChanged

    End Sub

    Private Sub TChart1_DragDrop(sender As Object, e As DragEventArgs) Handles TChart1.DragDrop

    End Sub

    Private Sub TChart1_GetLegendText(sender As Object, e As Steema.TeeChart.GetLegendTextEventArgs) Handles TChart1.GetLegendText
        On Error GoTo error_GetLegendText
        ' If e.Index is outside the array, the error is swallowed and the default legend text
        ' stays.
        e.Text = sSelSeriesName(e.Index)
        Exit Sub
error_GetLegendText:
    End Sub

    Private Sub TChart1_ImeModeChanged(sender As Object, e As EventArgs) Handles TChart1.ImeModeChanged

    End Sub

    Private Sub TChart1_KeyDown(sender As Object, e As KeyEventArgs) Handles TChart1.KeyDown
        On Error GoTo error_TChart1_KeyDown
        'Shortcut key
        'Delete object
        Select Case e.KeyCode
            Case Keys.Delete
                'Deleting curvelines
                If DeleteLine = True Then
                    DrawLine1.DeleteSelected()
                    UndoDrawToolStripMenuItem.Enabled = False
                    LineActive(SelectedObjectNumber) = False
                    Call CompactObjects()
                    UndoIndex = UndoIndex - 1 'After Deleting the object Numberoflabels reduce by one
                    DeleteLine = False
                End If
                If DeleteText = True Then
                    UndoDrawToolStripMenuItem.Enabled = False
                    ' The text label is taken off the chart, with its pen hidden and its background
                    ' transparent.
                    TextTools(SelectedObjectNumber).Shape.Pen.Visible = True
                    TextTools(SelectedObjectNumber).Shape.Pen.Color = Drawing.Color.Black
                    TextTools(SelectedObjectNumber).Shape.Pen.Visible = False
                    TextTools(SelectedObjectNumber).Shape.Transparent = True  'This transparent is for removing the white background on which text is drawn.
                    DeleteText = False
                    TextTools(SelectedObjectNumber).Dispose()
                    TextActive(SelectedObjectNumber) = False  'For the text label it is done for its repective number
                    Call CompactObjects()
                    UndoIndex = UndoIndex - 1 'After Deleting the object Numberoflabels reduce by one
                    DeleteText = False 'Shape deletion needed no more.
                End If
                If DrawLine7.Active = True Then
                    DrawLine7.Active = False
                    UndoDrawToolStripMenuItem.Enabled = False
                    PointWithLabel(SelectedObjectNumber) = False

                    Call CompactObjects()
                    UndoIndex = UndoIndex - 1 'After Deleting the object Numberoflabels reduce by one
                    Exit Sub
                End If
        End Select
        Exit Sub
error_TChart1_KeyDown:
    End Sub
End Class

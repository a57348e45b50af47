' Section window drawing tools: draw and diagram colours, Delete All, the pointer's choice of text for the
' Delete key, the chart point of a dragged text, dropping deleted drawings from the lists, and what Redo puts
' back after Undo1.
Partial Public Class Section1
    Private RedoLine As Steema.TeeChart.Tools.DrawLineItem, RedoKind As String, RedoFill As Drawing2D.HatchStyle

    Private Sub DrawColorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DrawColorToolStripMenuItem.Click
        Color1()
    End Sub

    Private Sub DiagramColorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DiagramColorToolStripMenuItem.Click
        ColorDialog1.Color = TChart1.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then TChart1.BackColor = ColorDialog1.Color
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteAllToolStripMenuItem.Click, ToolStripButton11.Click
        DeleteAll()
    End Sub

    ' In pointer mode a click picks the text under it for the Delete key (a line picks itself through DrawLine1).
    Private Sub PickText(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TChart1.MouseDown
        If Not EditMode Then Exit Sub
        DeleteText = False
        DeleteLine = False
        DrawLine1.Selected = Nothing
        For i As Integer = 1 To TextCount
            Dim Hit As Boolean = Not DeleteText AndAlso TextTools(i).Active AndAlso TextTools(i).Bounds.Contains(e.Location)
            TextTools(i).Shape.Transparent = Not Hit
            TextTools(i).Shape.Pen.Visible = Hit
            If Hit Then
                DeleteText = True
                SelectedObjectNumber = i
            End If
        Next
    End Sub

    ' A text dragged with the mouse keeps the chart point it is dropped on (TextX at its left edge, TextY at its middle).
    Private Sub DropText(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TChart1.MouseUp
        If MouseDownX = e.X And MouseDownY = e.Y Then Exit Sub
        For i As Integer = 1 To TextCount
            If TextTools(i).Bounds.Contains(e.Location) Then
                TextX(i) = Points1.XScreenToValue(TextTools(i).Left)
                TextY(i) = Points1.YScreenToValue(TextTools(i).Top + TextTools(i).Height / 2)
            End If
        Next
    End Sub

    ' Drops the lines and texts marked inactive (Delete key) from every list, keeping the rest in order.
    Sub CompactDrawn()
        Dim i, n As Integer
        For i = 1 To LineCount
            If LineActive(i) Then
                n = n + 1
                For Each A As Array In New Array() {LineTypes, LineColors, LineWidths, LineDashStyles, LineHatchStyles, LineStartX, LineStartY, LineEndX, LineEndY, LineStartXPix, LineStartYPix, LineEndXPix, LineEndYPix, LineActive}
                    If A IsNot Nothing AndAlso i < A.Length Then A.SetValue(A.GetValue(i), n)
                Next
            End If
        Next
        LineCount = n
        n = 0
        For i = 1 To TextCount
            If TextActive(i) Then
                n = n + 1
                For Each A As Array In New Array() {TextTools, TextStrings, TextColors, TextFonts, TextSizes, TextBold, TextItalic, TextUnderline, TextLeft, TextTop, TextX, TextY, TextActive}
                    If A IsNot Nothing AndAlso i < A.Length Then A.SetValue(A.GetValue(i), n)
                Next
            End If
        Next
        TextCount = n
    End Sub

    ' Redo1 shows the last undone line or text again: it goes back on the chart and into the lists Undo1 trimmed.
    Sub PutBack()
        Dim n As Integer
        If LastUndo = "UndoLine" Then
            n = LineCount + 1
            Dim L As New Steema.TeeChart.Tools.DrawLineItem(DrawLine1)
            L.Style = RedoLine.Style
            L.StartPos = RedoLine.StartPos
            L.EndPos = RedoLine.EndPos
            L.Pen.Color = RedoLine.Pen.Color
            L.Pen.Width = RedoLine.Pen.Width
            L.Pen.Style = RedoLine.Pen.Style
            ReDim Preserve LineTypes(n), LineHatchStyles(n), LineColors(n), LineWidths(n), LineDashStyles(n), LineActive(n)
            LineTypes(n) = RedoKind
            LineHatchStyles(n) = RedoFill
            LineColors(n) = L.Pen.Color
            LineWidths(n) = L.Pen.Width
            LineDashStyles(n) = L.Pen.Style
            LineActive(n) = True
        ElseIf LastUndo = "UndoText" Then
            n = TextCount + 1
            TChart1.Tools.Add(TextTools(n))
            ReDim Preserve TextStrings(n), TextColors(n), TextFonts(n), TextSizes(n), TextBold(n), TextItalic(n), TextUnderline(n), TextLeft(n), TextTop(n), TextX(n), TextY(n), TextActive(n)
            With TextTools(n).Shape.Font
                TextStrings(n) = TextTools(n).Text
                TextColors(n) = .Color
                TextFonts(n) = .Name
                TextSizes(n) = .Size
                TextBold(n) = .Bold
                TextItalic(n) = .Italic
                TextUnderline(n) = .Underline
                TextActive(n) = True
            End With
            TextLeft(n) = TextTools(n).Left
            TextTop(n) = TextTools(n).Top
            TextX(n) = Points1.XScreenToValue(TextLeft(n))
            TextY(n) = Points1.YScreenToValue(TextTop(n) + TextTools(n).Height / 2)
        Else
            Exit Sub
        End If
        UndoDrawToolStripMenuItem.Enabled = True
    End Sub
End Class

' Section window drawing tools: the items with no routine of their own, the Delete key's choice of text,
' and what Redo puts back after Undo1.
Partial Public Class Section1
    Private RedoLine As Steema.TeeChart.Tools.DrawLineItem, RedoKind As String, RedoFill As Drawing2D.HatchStyle, RedoSymbol() As Object

    ' Toolbar Ellipse (Ellipse1 had no caller): options first, as the other shape buttons.
    Private Sub ToolStripButton9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton9.Click
        LineWidth1 = BoxLineWidth1
        BoxOptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        BoxLineWidth1 = LineWidth1
        BoxOther12 = LineStyle1
        Ellipse1()
    End Sub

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

    ' The Undo and Redo buttons follow their menu items, which Undo1 and Redo1 enable and disable.
    Private Sub UndoRedo_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UndoDrawToolStripMenuItem.EnabledChanged, ToolStripMenuItem11.EnabledChanged
        ToolStripButton2.Enabled = UndoDrawToolStripMenuItem.Enabled : ToolStripButton10.Enabled = ToolStripMenuItem11.Enabled
    End Sub

    ' In pointer mode a click picks the text under it for the Delete key (a line picks itself through DrawLine1).
    Private Sub PickText(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TChart1.MouseDown
        If Not EditMode Then Exit Sub
        DeleteText = False : DeleteLine = False : DrawLine1.Selected = Nothing
        For i As Integer = 1 To TextCount
            Dim Hit As Boolean = Not DeleteText AndAlso TextTools(i).Active AndAlso TextTools(i).Bounds.Contains(e.Location)
            TextTools(i).Shape.Transparent = Not Hit : TextTools(i).Shape.Pen.Visible = Hit
            If Hit Then DeleteText = True : SelectedObjectNumber = i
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

    ' The symbol lists in the order Undo1 trims them.
    Function SymbolLists() As Array()
        Return New Array() {SymbolXPix, SymbolYPix, SymbolX, SymbolY, SymbolCodes, SymbolSizes, SymbolColors, SymbolFonts, SymbolUnderline, SymbolItalic, SymbolBold, SymbolActive, SymbolStrikes}
    End Function

    ' Redo1 shows the last undone line or text again: it goes back on the chart and into the lists Undo1 trimmed
    ' (a symbol, which Redo1 has no branch for, is put back here whole).
    Sub PutBack()
        Dim n As Integer
        If LastUndo = "UndoLine" Then
            n = LineCount + 1
            Dim L As New Steema.TeeChart.Tools.DrawLineItem(DrawLine1)
            L.Style = RedoLine.Style : L.StartPos = RedoLine.StartPos : L.EndPos = RedoLine.EndPos
            L.Pen.Color = RedoLine.Pen.Color : L.Pen.Width = RedoLine.Pen.Width : L.Pen.Style = RedoLine.Pen.Style
            ReDim Preserve LineTypes(n), LineHatchStyles(n), LineColors(n), LineWidths(n), LineDashStyles(n), LineActive(n)
            LineTypes(n) = RedoKind : LineHatchStyles(n) = RedoFill : LineColors(n) = L.Pen.Color
            LineWidths(n) = L.Pen.Width : LineDashStyles(n) = L.Pen.Style : LineActive(n) = True
        ElseIf LastUndo = "UndoText" Then
            n = TextCount + 1
            TChart1.Tools.Add(TextTools(n))
            ReDim Preserve TextStrings(n), TextColors(n), TextFonts(n), TextSizes(n), TextBold(n), TextItalic(n), TextUnderline(n), TextLeft(n), TextTop(n), TextX(n), TextY(n), TextActive(n)
            With TextTools(n).Shape.Font
                TextStrings(n) = TextTools(n).Text : TextColors(n) = .Color : TextFonts(n) = .Name : TextSizes(n) = .Size
                TextBold(n) = .Bold : TextItalic(n) = .Italic : TextUnderline(n) = .Underline : TextActive(n) = True
            End With
            TextLeft(n) = TextTools(n).Left : TextTop(n) = TextTools(n).Top
            TextX(n) = Points1.XScreenToValue(TextLeft(n)) : TextY(n) = Points1.YScreenToValue(TextTop(n))
        ElseIf LastUndo = "UndoSymbol" Then
            n = SymbolCount + 1
            ReDim Preserve SymbolXPix(n), SymbolYPix(n), SymbolX(n), SymbolY(n), SymbolCodes(n), SymbolSizes(n), SymbolColors(n), SymbolFonts(n), SymbolUnderline(n), SymbolItalic(n), SymbolBold(n), SymbolActive(n), SymbolStrikes(n)
            For k As Integer = 0 To 12
                SymbolLists()(k).SetValue(RedoSymbol(k), n)
            Next
            SymbolActive(n) = True : SymbolCount = n : UndoIndex = UndoIndex + 1
            ReDim Preserve UndoList(UndoIndex)
            UndoList(UndoIndex) = "UndoSymbol"
            TChart1.Refresh()
        Else
            Exit Sub
        End If
        UndoDrawToolStripMenuItem.Enabled = True
    End Sub
End Class

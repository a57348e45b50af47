' Holds the drawing overlay for a TeeChart chart: lines, texts and symbols are stored in parallel
' 1-based arrays kept in step with counts, and a set of Boolean mode flags is set by the toolbar
' and menu handlers. The mode-entry methods set flags and configure the DrawLine1 tool, and the
' dialog methods set the pen, font and colour that later drawing uses. GetPositions copies the
' live positions from the chart tools into the arrays, both as axis values and as pixels. Undo1
' steps back through UndoList, removes the newest matching object and shrinks its arrays, while
' DeleteAll removes every object and resets all counters and flags. Most methods jump to an error
' label at their end, so a runtime error ends them silently with whatever state they had reached.
Option Explicit On

Partial Class Section1
    Inherits System.Windows.Forms.Form

    Dim DrawCount As Integer
    Dim BoxDraw As Boolean
    Dim LineSelect As Boolean
    Dim InsertText As Boolean
    Dim CurrentText As Integer
    Dim TextCount As Integer
    Dim LineCount As Integer
    ''' <summary>
    ''' The text arrays run from 1 to TextCount with slot 0 unused, and Undo1 trims them with ReDim
    ''' Preserve so that their upper bound follows TextCount.
    ''' </summary>
    Dim TextStrings() As String
    ''' <summary>
    ''' Line pixel coordinates that GetPositions derives from the value coordinates through Points1;
    ''' element i belongs to DrawLine1.Lines item i-1.
    ''' </summary>
    Dim LineStartXPix() As Integer
    Dim LineEndXPix() As Integer
    Dim LineStartYPix() As Integer
    Dim LineEndYPix() As Integer
    Dim TextLeft() As Integer
    Dim TextTop() As Integer
    Dim LineWidths() As Single
    ''' <summary>
    ''' Line endpoints in axis value units, read from DrawLine1, with the same 1-based indexing as
    ''' the pixel arrays.
    ''' </summary>
    Dim LineStartX() As Double
    Dim LineEndX() As Double
    Dim LineStartY() As Double
    Dim LineEndY() As Double
    Dim LineDashStyles() As System.Drawing.Drawing2D.DashStyle
    Dim LineTypes() As String
    Dim LineDraw As Boolean
    Dim ArrowDraw As Boolean
    Dim FreeDraw As Boolean
    Dim LineHatchStyles() As System.Drawing.Drawing2D.HatchStyle
    Dim LineColors() As Color
    Dim FilledEllipseDraw As Boolean
    Dim FilledBoxDraw As Boolean
    Dim FillPat As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' Undo1 clears the newest symbol's flag and then trims the array, which drops that slot;
    ''' Undo1BU only clears the flag.
    ''' </summary>
    Dim SymbolActive() As Boolean
    Dim LineActive() As Boolean
    Dim TextActive() As Boolean
    Dim LineMode As Boolean
    Dim RectangleMode As Boolean
    Dim ArrowMode As Boolean
    Dim TextMode As Boolean
    Dim TextFonts() As String
    Dim TextSizes() As Single
    Dim TextBold() As Boolean
    Dim TextItalic() As Boolean
    Dim TextUnderline() As Boolean
    Dim TextColors() As Color
    Dim SymbolFonts() As String
    Dim SymbolSizes() As Single
    Dim SymbolBold() As Boolean
    Dim SymbolItalic() As Boolean
    Dim SymbolUnderline() As Boolean
    Dim SymbolColors() As Color
    Dim SymbolStrikes() As Single
    Dim FontName1 As String = "Arial"
    Dim FontSize1 As Single = 10
    Dim FontBold1 As Boolean
    Dim FontItalic1 As Boolean
    Dim FontUnderline1 As Boolean
    Dim FontStrike1 As Single
    Dim AxesColor As Color
    Dim PenColor As Color = Drawing.Color.Black
    ''' <summary>
    ''' Module1.FontColor1 holds an OLE colour integer, so it is converted here; the axes font
    ''' handler uses ToOle for the opposite direction.
    ''' </summary>
    Dim FontColor1 As Color = ColorTranslator.FromOle(Module1.FontColor1)
    Dim FillIndex As Integer
    Dim SelectedColor As Color = Drawing.Color.Black
    Dim LastAction As Integer
    Dim SymbolIndex As Integer
    Dim EditMode As Boolean
    Dim DragMode As Boolean
    Dim SymbolCodes() As Single
    Dim SelectedSymbol As Single
    Dim SymbolXPix() As Single
    Dim SymbolYPix() As Single
    Dim SymbolCount As Integer
    Dim SymbolDraw As Boolean
    Dim SymbolTextMode As Boolean
    Dim TextOffset As Single
    Dim EllipseDraw As Boolean
    Dim EllipseMode As Boolean
    Dim ClickCount As Integer
    Dim EditIndex As Integer
    ''' <summary>
    ''' Undo1 compares entries against "UndoLine", "UndoText" and "UndoSymbol". UndoIndex points at
    ''' the newest entry, and a value of 0 or less means there is nothing left to undo.
    ''' </summary>
    Dim UndoList() As String
    Dim UndoIndex As Integer
    Dim LastUndo As String
    Dim TextX() As Single
    Dim TextY() As Single
    Dim Message1 As String
    Dim TextTools() As Steema.TeeChart.Tools.RectangleTool
    Dim SelectedAnnotation As Steema.TeeChart.Tools.Annotation
    Dim SymbolX() As Single
    Dim SymbolY() As Single

    ''' <summary>
    ''' Multi-step undo: it skips entries whose newest object is already inactive, then removes the
    ''' newest line, text or symbol that matches the top entry and lowers UndoIndex. Each call
    ''' handles at most one object, and the undo menu item is disabled once the index reaches 0.
    ''' </summary>
    Public Sub Undo1()
        On Error GoTo UndoTrap
        CompactObjects()
        ToolStripMenuItem11.Enabled = True
        If UndoIndex <= 0 Then
            UndoDrawToolStripMenuItem.Enabled = False
            UndoIndex = 0
            Exit Sub
        End If
        ' These loops step UndoIndex back past entries whose newest object is already inactive, so
        ' the undo applies to an object that is still live.
        While UndoList(UndoIndex) = "UndoText" AndAlso TextTools(TextCount).Active = False
            UndoIndex = UndoIndex - 1
            If UndoIndex <= 0 Then
                UndoDrawToolStripMenuItem.Enabled = False
                UndoIndex = 0
            End If
        End While
        While UndoList(UndoIndex) = "UndoLine" AndAlso LineActive(LineCount) = False
            UndoIndex = UndoIndex - 1
            If UndoIndex <= 0 Then
                UndoDrawToolStripMenuItem.Enabled = False
                UndoIndex = 0
            End If
        End While
        While UndoList(UndoIndex) = "UndoSymbol" AndAlso SymbolActive(SymbolCount) = False
            UndoIndex = UndoIndex - 1
            If UndoIndex <= 0 Then
                UndoDrawToolStripMenuItem.Enabled = False
                UndoIndex = 0
            End If
        End While
        ' Example: with three lines, LineCount is 3, Lines item 2 is selected, RedoKind reads
        ' LineTypes(3), and afterwards LineCount and every array upper bound are 2.
        If UndoList(UndoIndex) = "UndoLine" And DrawLine1.Lines.Count > 0 Then
            If LineCount <> DrawLine1.Lines.Count Then
                LineCount = DrawLine1.Lines.Count
            End If
            ' The Lines collection is zero-based and the arrays are 1-based, which is why the
            ' collection is indexed with LineCount - 1.
            DrawLine1.Selected = DrawLine1.Lines.Item(LineCount - 1)
            ' The line, its kind and its fill are stored in RedoLine, RedoKind and RedoFill before
            ' deletion, because the arrays lose that slot a few steps later.
            RedoLine = DrawLine1.Selected
            RedoKind = LineTypes(LineCount)
            RedoFill = LineHatchStyles(LineCount)
            DrawLine1.DeleteSelected()


            LineCount = LineCount - 1
            UndoIndex = UndoIndex - 1
            LastUndo = "UndoLine"
            ' ReDim Preserve to the new count drops the top slot of each per-line array and keeps
            ' the lower entries unchanged.
            ReDim Preserve LineDashStyles(LineCount)
            ReDim Preserve LineTypes(LineCount)
            ReDim Preserve LineHatchStyles(LineCount)
            ReDim Preserve LineColors(LineCount)
            ReDim Preserve LineWidths(LineCount)
            ReDim Preserve LineStartX(LineCount)
            ReDim Preserve LineStartY(LineCount)
            ReDim Preserve LineStartXPix(LineCount)
            ReDim Preserve LineStartYPix(LineCount)
            ReDim Preserve LineEndX(LineCount)
            ReDim Preserve LineEndY(LineCount)
            ReDim Preserve LineEndXPix(LineCount)
            ReDim Preserve LineEndYPix(LineCount)
            ReDim Preserve LineActive(LineCount)
            If UndoIndex <= 0 Then
                UndoDrawToolStripMenuItem.Enabled = False
                UndoIndex = 0
            End If
            TChart1.Refresh()
            Exit Sub
        End If

        '-----------------------------------------------------------------------------------------------------------------------------
        ' Only the latest text is undone
        If UndoList(UndoIndex) = "UndoText" And TextCount > 0 Then
            If UndoList(UndoIndex) = "UndoText" And TextTools.Length > 0 Then
                ' The count is lowered first, so TextCount + 1 addresses the tool being removed.
                ' TextTools itself is not resized, so the disposed tool stays in that slot.
                TextCount = TextCount - 1
                UndoIndex = UndoIndex - 1
                TextTools(TextCount + 1).EndEdit()
                TextTools(TextCount + 1).Active = False
                    TextTools(TextCount + 1).Dispose()
                    LastUndo = "UndoText"
                    ReDim Preserve TextColors(TextCount)
                    ReDim Preserve TextFonts(TextCount)
                    ReDim Preserve TextSizes(TextCount)
                    ReDim Preserve TextBold(TextCount)
                    ReDim Preserve TextItalic(TextCount)
                    ReDim Preserve TextUnderline(TextCount)
                    ReDim Preserve TextStrings(TextCount)
                    ReDim Preserve TextLeft(TextCount)
                    ReDim Preserve TextTop(TextCount)
                    ReDim Preserve TextX(TextCount)
                    ReDim Preserve TextY(TextCount)
                    ReDim Preserve TextY(TextCount)
                    ReDim Preserve TextActive(TextCount)
                    If UndoIndex <= 0 Then
                        UndoDrawToolStripMenuItem.Enabled = False
                        UndoIndex = 0
                    End If
                    TChart1.Refresh()
                    Exit Sub
            End If
        End If

        If UndoList(UndoIndex) = "UndoSymbol" And SymbolCount > 0 Then
            LastUndo = "UndoSymbol"
            ' The active flag is cleared first and then dropped along with the other per-symbol
            ' slots by the ReDim Preserve calls below.
            SymbolActive(SymbolCount) = False
            SymbolCount = SymbolCount - 1
            UndoIndex = UndoIndex - 1
            ReDim Preserve SymbolXPix(SymbolCount)
            ReDim Preserve SymbolYPix(SymbolCount)
            ReDim Preserve SymbolX(SymbolCount)
            ReDim Preserve SymbolY(SymbolCount)
            ReDim Preserve SymbolCodes(SymbolCount)
            ReDim Preserve SymbolSizes(SymbolCount)
            ReDim Preserve SymbolColors(SymbolCount)
            ReDim Preserve SymbolFonts(SymbolCount)
            ReDim Preserve SymbolUnderline(SymbolCount)
            ReDim Preserve SymbolItalic(SymbolCount)
            ReDim Preserve SymbolBold(SymbolCount)
            ReDim Preserve SymbolActive(SymbolCount)
            ReDim Preserve SymbolStrikes(SymbolCount)
            If UndoIndex <= 0 Then
                UndoDrawToolStripMenuItem.Enabled = False
                UndoIndex = 0
            End If
            TChart1.Refresh()
            Exit Sub
        End If
        Exit Sub
' Any runtime error, such as an index out of range, lands here and ends the sub without rolling
' back changes already made.
UndoTrap:
    End Sub

    ''' <summary>
    ''' Single-step undo: it removes the newest object that matches UndoList(UndoIndex), then sets
    ''' UndoIndex to 0 and disables both undo controls, so only one step can be undone.
    ''' </summary>
    Public Sub Undo1BU()
        On Error GoTo UndoTrap

        ' Only the latest line is undone
        If UndoList(UndoIndex) = "UndoLine" And DrawLine1.Lines.Count > 0 Then
            If LineCount > DrawLine1.Lines.Count Then
                LineCount = DrawLine1.Lines.Count
            End If
            ' The line is removed from the collection directly, and the per-line arrays are not
            ' trimmed here.
            DrawLine1.Lines.Remove(DrawLine1.Lines.Item(LineCount - 1))
            LineCount = LineCount - 1
            LastUndo = "UndoLine"
            ToolStripButton2.Enabled = False
            UndoDrawToolStripMenuItem.Enabled = False
            UndoIndex = 0
            TChart1.Draw()
            Exit Sub
        End If
        ' Only the latest text is undone
        If UndoList(UndoIndex) = "UndoText" And TextCount > 0 Then
            ' In this path TextCount still points at the tool being removed, and the count is
            ' lowered only afterwards.
            TextTools(TextCount).EndEdit()
            TextTools(TextCount).Active = False
            TextTools(TextCount).Dispose()
            TextCount = TextCount - 1
            LastUndo = "UndoText"
            ToolStripButton2.Enabled = False
            UndoDrawToolStripMenuItem.Enabled = False
            UndoIndex = 0

            TChart1.Refresh()
            Exit Sub
        End If
        If UndoList(UndoIndex) = "UndoSymbol" And SymbolCount > 0 Then
            ' The symbol is only flagged inactive. SymbolCount and the arrays stay unchanged, and
            ' the repaint of Points1 redraws the chart without it.
            SymbolActive(SymbolCount) = False
            LastUndo = "UndoSymbol"
            ToolStripButton2.Enabled = False
            UndoDrawToolStripMenuItem.Enabled = False
            UndoIndex = 0
            Points1.Repaint()
            Exit Sub
        End If

        ' This is reached only when no branch above matched, and it disables undo once no objects
        ' remain.
        If TextCount = 0 And LineCount = 0 And SymbolCount = 0 Then
            ToolStripButton2.Enabled = False
            UndoDrawToolStripMenuItem.Enabled = False
        End If
        Exit Sub
UndoTrap:
    End Sub

    ''' <summary>
    ''' Copies the current text and line positions from the chart tools into the arrays, both in
    ''' axis value units and in pixels. The arrays must already reach TextCount and the line count,
    ''' otherwise the error trap ends the loop partway through.
    ''' </summary>
    Public Sub GetPositions()
        On Error GoTo GetTrap
        Dim i As Integer
        For i = 1 To TextCount
            TextLeft(i) = TextTools(i).Left
            ' The stored top is the text box's vertical middle. Example: Top 100 and Height 15
            ' give 107.5, which becomes 108 when assigned to the Integer array.
            TextTop(i) = TextTools(i).Top + TextTools(i).Height / 2
            TextX(i) = Points1.XScreenToValue(TextLeft(i))
            TextY(i) = Points1.YScreenToValue(TextTop(i))
        Next i
        ' Loop through the Lines and add their Positions
        LineCount = DrawLine1.Lines.Count
        ' LineCount has just been resynced to the chart, so array slot i takes Lines item i-1.
        For i = 1 To LineCount
            LineStartX(i) = DrawLine1.Lines.Item(i - 1).StartPos.X
            LineStartY(i) = DrawLine1.Lines.Item(i - 1).StartPos.Y
            LineStartXPix(i) = Points1.CalcXPosValue(LineStartX(i))
            LineStartYPix(i) = Points1.CalcYPosValue(LineStartY(i))
            LineEndX(i) = DrawLine1.Lines.Item(i - 1).EndPos.X
            LineEndY(i) = DrawLine1.Lines.Item(i - 1).EndPos.Y
            LineEndXPix(i) = Points1.CalcXPosValue(LineEndX(i))
            LineEndYPix(i) = Points1.CalcYPosValue(LineEndY(i))
        Next i
        Exit Sub
GetTrap:
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes every text tool and every line in DrawLine1, DrawLine5
    ''' and DrawLine6, and resets all mode flags and counters.
    ''' </summary>
    Private Sub DeleteAll()
        On Error GoTo DeleteTrap
        Dim Index, LastIndex As Integer
        Dim Title As String
        Dim Answer As DialogResult

        On Error GoTo DeleteTrap
        Message1 = "This will delete all. Do you want to delete all drawings and text?"
        Title = "Delete All?"
        Answer = MessageBox.Show(Message1, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Cancel1 records the answer, 0 for Yes and -1 for No, and No returns before anything is
        ' deleted.
        If Answer = System.Windows.Forms.DialogResult.Yes Then
            Cancel1 = 0
        End If
        If Answer = System.Windows.Forms.DialogResult.No Then
            Cancel1 = -1
            Exit Sub
        End If
        ' Delete all Annotation and Lines
        For Index = 1 To TextCount
            ' Each text tool has editing ended and is deactivated before it is disposed.
            TextTools(Index).EndEdit()
            TextTools(Index).Active = False
            TextTools(Index).Dispose()
            TextTools(Index).Invalidate()
        Next Index


        ' Delete all Line1 lines
        LastIndex = DrawLine1.Lines.Count - 1
        ' Deleting from the last index down keeps the lower indices valid while items are being
        ' removed.
        For Index = LastIndex To 0 Step -1
            DrawLine1.Selected = DrawLine1.Lines.Item(Index)
            DrawLine1.DeleteSelected()
        Next Index
        DrawLine1.Lines.Clear()

        ' Delete all Line1 Symbols
        LastIndex = DrawLine5.Lines.Count - 1
        ' These loops stop at index 1, and the following Clear removes item 0 together with
        ' anything left over.
        For Index = LastIndex To 1 Step -1
            DrawLine5.Lines.RemoveAt(Index)
        Next Index
        DrawLine5.Lines.Clear()

        ' Delete all Line3 Symbols
        LastIndex = DrawLine6.Lines.Count - 1
        For Index = LastIndex To 1 Step -1
            DrawLine6.Lines.RemoveAt(Index)
        Next Index
        DrawLine6.Lines.Clear()

        UnDoStatus()

        ' The arrays keep their contents, but with the counters at 0 new objects are written again
        ' from slot 1.
        BoxDraw = False
        RectangleMode = False
        LineMode = False
        ArrowMode = False
        TextMode = False
        DragMode = False
        LineSelect = False
        InsertText = False
        EditMode = False
        SymbolTextMode = False
        SymbolDraw = False
        ClickCount = 0
        EditIndex = 0
        SymbolCount = 0 ' Reset the Symbol Variable
        CurrentText = 0
        TextCount = 0 'Reset the Text Variables
        TextOffset = 0
        LineCount = 0     'Reset the Line1 Variable
        SymbolIndex = 0
        FillIndex = 0
        FilledEllipseDraw = False
        FilledBoxDraw = False
        LastAction = 0
        DrawLine1.EnableDraw = False
        LineDraw = False
        ArrowDraw = False
        FreeDraw = False
        DrawLine7.Active = False
        DrawCount = 0
        UndoIndex = 0
        UndoDrawToolStripMenuItem.Enabled = False
        Exit Sub
DeleteTrap:
    End Sub

    ''' <summary>
    ''' Enters ellipse mode: it sets the flags and switches DrawLine1 to a 1-pixel ellipse in the
    ''' current PenColor, with drawing enabled.
    ''' </summary>
    Public Sub Ellipse1()
        UnDoStatus()
        EllipseDraw = True
        EllipseMode = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = PenColor
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
        DrawLine1.EnableDraw = True
    End Sub

    ''' <summary>
    ''' Copies the chosen font and colour into the current font fields, which later text and symbol
    ''' drawing reads.
    ''' </summary>
    Public Sub ChangeFonts()
        On Error GoTo ChangeTrapU
        FontDialog1.ShowColor = True
        If FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then CancelSelect = -1

        ' A dialog closed without OK sets CancelSelect, and the flag is reset to 0 so the next dialog
        ' starts clear.
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        ' Any cancel has already returned, so these fields change only on OK.
        FontName1 = FontDialog1.Font.Name
        FontSize1 = FontDialog1.Font.Size
        FontBold1 = FontDialog1.Font.Bold
        FontItalic1 = FontDialog1.Font.Italic
        FontUnderline1 = FontDialog1.Font.Underline
        FontColor1 = FontDialog1.Color
        Exit Sub
ChangeTrapU:
    End Sub

    ''' <summary>
    ''' Opens the Font2 form and takes the symbol font, colour, code and strike values it leaves in
    ''' shared fields.
    ''' </summary>
    Public Sub SymbolText()
        On Error GoTo SymbolTrapU
        Font2.ShowDialog()

        ' A Cancel1 of -1 aborts, and it is reset to 0 so the next call starts clear.
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        UnDoStatus()
        SymbolDraw = True
        SymbolTextMode = True
        FontName1 = NewSymbolFont.Name
        FontSize1 = NewSymbolFont.Size
        FontBold1 = NewSymbolFont.Bold
        FontItalic1 = NewSymbolFont.Italic
        FontUnderline1 = NewSymbolFont.Underline
        FontColor1 = NewSymbolColor
        ' A SelSymbol of 0 or less returns after the mode and font are set, so SelectedSymbol and
        ' FontStrike1 keep their earlier values.
        If SelSymbol <= 0 Then
            Exit Sub
        End If
        SelectedSymbol = SelSymbol
        FontStrike1 = GlobStrike
        Exit Sub
SymbolTrapU:
    End Sub

    ''' <summary>
    ''' Enters edit mode, in which DrawLine1 lets existing lines be selected.
    ''' </summary>
    Public Sub PenDraw1()
        UnDoStatus()
        EditMode = True
        DrawLine1.EnableSelect = True
    End Sub

    ''' <summary>
    ''' One dialog colour is applied to both the pen and the font, so it affects lines and text
    ''' drawn after it.
    ''' </summary>
    Public Sub Color1()
        On Error GoTo ColorTrapU
        If ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then CancelSelect = -1

        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        SelectedColor = ColorDialog1.Color
        PenColor = SelectedColor
        FontColor1 = SelectedColor
        Exit Sub
ColorTrapU:
    End Sub

    Public Sub BoxDraw1()
        UnDoStatus()
        BoxDraw = True
        RectangleMode = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = PenColor
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
        DrawLine1.EnableDraw = True
    End Sub

    ''' <summary>
    ''' The hatch pattern is copied from FillPat1 before the mode is set, so this box uses the
    ''' pattern current at that moment.
    ''' </summary>
    Public Sub FilledBoxDraw1()
        FillPat = FillPat1
        UnDoStatus()
        FilledBoxDraw = True
        RectangleMode = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = PenColor
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Rectangle
        DrawLine1.EnableDraw = True
    End Sub

    ''' <summary>
    ''' This is the same as FilledBoxDraw1 except that the DrawLine1 style is Ellipse and
    ''' EllipseMode is set.
    ''' </summary>
    Public Sub FilledEllipseDraw1()
        FillPat = FillPat1
        UnDoStatus()
        FilledEllipseDraw = True
        EllipseMode = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = PenColor
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Ellipse
        DrawLine1.EnableDraw = True
    End Sub

    ''' <summary>
    ''' ShowG is flipped before InitXY and Size_ChangedBU run, so both see the new setting, and the
    ''' menu check mark follows it.
    ''' </summary>
    Public Sub DisplayGrid()
        ShowG = Not ShowG
        ShowGridToolStripMenuItem.Checked = ShowG
        InitXY()
        Size_ChangedBU()
    End Sub

    Public Sub InsertText1()
        UnDoStatus()
        TextMode = True
        InsertText = True
    End Sub

    Private Sub UndoDrawToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoDrawToolStripMenuItem.Click
        Undo1()
    End Sub

    ''' <summary>
    ''' Sets the axes font. Because the dialog hides its colour choice, the axes colour is taken
    ''' from PenColor instead.
    ''' </summary>
    Private Sub AxesFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxesFontToolStripMenuItem.Click
        On Error GoTo AxesTrap
        FontDialog1.ShowColor = False
        ' Unlike the other dialogs, only Cancel counts as cancelling here.
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then CancelSelect = -1

        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        AnnotCallout.Active = False
        AxesColor = PenColor
        TakeFont(AxesTFont1, AxesTFontSize1, AxesTFontItalic1, AxesTFontBold1, AxesTFontUnderline1, AxesTFontStrikeOut1)
        ' The axes colour is stored as an OLE integer, the same form in which Module1.FontColor1
        ' is read at startup.
        AxesTFontColor1 = ColorTranslator.ToOle(AxesColor)
        InitXY()
        Size_ChangedBU()
        Exit Sub
AxesTrap:
    End Sub
End Class

' Keeps three kinds of drawn chart objects: text labels held in RectangleTool objects, point
' symbols, and boxes or lines. Each kind is stored as a set of parallel arrays indexed 1 to its
' count (TextNum, PointNum, BoxNum). Toolbar and menu handlers show the shared BoxOptions1 dialog,
' copy its width and dash style into form fields, and then start a drawing mode. Undo works in two
' steps: UndoDraw1 first calls CompactObjects to remove everything already flagged, then flags the
' newest object of the kind named by UndoName1(UndoNum1) and lowers that count. The flag arrays
' BoxOther17, BoxOther18 and BoxOther19 link the two methods.
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Styles
Imports System.Drawing.Drawing2D
Partial Public Class Section1
    Inherits Form

    Private BoxDraw20 As Boolean
    ''' <summary>
    ''' Number of live text labels, and the highest index used in scl and the Text arrays.
    ''' </summary>
    Private TextNum As Integer
    Private BoxNum As Integer
    ''' <summary>
    ''' Label text for each scl entry, indexed by TextNum, refreshed from scl(I+1).Text when labels
    ''' shift down.
    ''' </summary>
    Private BoxOther1() As String
    Private BoxOther2() As Integer
    Private BoxOther3() As Integer
    Private BoxOther4() As Integer
    Private BoxOther5() As Integer
    Private TextX1() As Integer
    Private TextY1() As Integer
    Private BoxOther7() As Single
    Private BoxOther9() As Double
    Private BoxOther10() As Double
    Private BoxOther11() As Double
    Private BoxOther8() As Double
    ''' <summary>
    ''' Dash style last accepted in the options dialog, taken from LineStyle1.
    ''' </summary>
    Private BoxOther12 As DashStyle
    Private BoxOther13() As DashStyle
    Private BoxOther14() As String
    Private BoxOther15() As HatchStyle
    Private BoxOther16() As Color
    ''' <summary>
    ''' Per-object live flags for symbols, boxes/lines and text, where False means the object is
    ''' marked for deletion by the next CompactObjects.
    ''' </summary>
    Private BoxOther19() As Boolean
    Private BoxOther17() As Boolean
    Private BoxOther18() As Boolean
    Private DoneErasing As Boolean
    Private TextOther2() As String
    Private TextOther3() As Single
    Private TextOther4() As Boolean
    Private TextOther5() As Boolean
    Private TextOther6() As Boolean
    Private TextOther7() As Color
    Private PointOther1() As String
    Private PointOther2() As Single
    Private PointOther3() As Boolean
    Private PointOther4() As Boolean
    Private PointOther5() As Boolean
    Private PointOther6() As Color
    Private PointOther7() As Single
    Private LineColor1 As Color
    Private SymbolStamp() As Single
    Private ListY() As Single
    Private ListX() As Single
    Private PointNum As Integer
    Private UndoName1() As String
    Private UndoNum1 As Integer
    Private UndoName2 As String
    ''' <summary>
    ''' Label position in chart values, turned into pixel Left and Top through Points1.CalcXPosValue
    ''' and CalcYPosValue.
    ''' </summary>
    Private TextOther8() As Single
    Private TextOther9() As Single
    ''' <summary>
    ''' Line width kept between dialog openings and used to seed LineWidth1 before the dialog shows.
    ''' </summary>
    Private BoxLineWidth1 As Single
    Private scl() As Steema.TeeChart.Tools.RectangleTool
    Private PointX1() As Single
    Private PointY1() As Single

    ''' <summary>
    ''' For each kind, items flagged False are removed by shifting every later entry down one slot,
    ''' the count is lowered, and all arrays are cut to the new count. For example, with TextNum = 3
    ''' and label 2 flagged, entry 3 moves into slot 2, TextNum becomes 2, and scl(3) is disposed.
    ''' </summary>
    Sub CompactObjects() ' this deletes all the objects that are marked for delete

        ' Any runtime error jumps to Out1 and ends the sub quietly, which can leave a compaction
        ' half done.
        On Error GoTo Out1
        CompactDrawn()
        Dim I As Integer
        Dim ObjectNum1 As Integer
        Dim ObjectNum2 As Integer
        Dim DeleteNum As Integer
        ' The old count is kept so the trailing RectangleTools beyond the new count can be shut
        ' down afterwards.
        ObjectNum1 = TextNum
        DeleteNum = 0
        ' Walking from the top down means a deletion only shifts entries that were already
        ' checked, so no flagged entry is skipped.
        For ObjectNum2 = TextNum To 1 Step -1
            scl(ObjectNum2).EndEdit()
            If BoxOther18(ObjectNum2) = False Then
                DeleteNum = DeleteNum + 1
                For I = ObjectNum2 To TextNum - 1
                    TextOther7(I) = TextOther7(I + 1)
                    TextOther3(I) = TextOther3(I + 1)
                    TextOther2(I) = TextOther2(I + 1)
                    TextOther4(I) = TextOther4(I + 1)
                    TextOther5(I) = TextOther5(I + 1)
                    TextOther6(I) = TextOther6(I + 1)
                    ' The scl tools themselves stay in place; the text, font and position of
                    ' scl(I+1) are copied onto scl(I) instead.
                    BoxOther1(I) = scl(I + 1).Text.ToString()
                    BoxOther18(I) = BoxOther18(I + 1)
                    TextX1(I) = TextX1(I + 1)
                    TextY1(I) = TextY1(I + 1)
                    TextOther8(I) = TextOther8(I + 1)
                    TextOther9(I) = TextOther9(I + 1)
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Color = TextOther7(I)
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Name = TextOther2(I)
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Size = CInt(TextOther3(I))
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Bold = TextOther4(I)
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Italic = TextOther5(I)
                    CType(scl(I).Shape, Steema.TeeChart.Drawing.TextShape).Font.Underline = TextOther6(I)
                    scl(I).Shape.CustomPosition = True
                    scl(I).Text = BoxOther1(I)
                    scl(I).EndEdit()

                    ' Positions are recomputed from the stored chart values, so labels stay
                    ' anchored to data coordinates rather than to old pixels.
                    scl(I).Left = Points1.CalcXPosValue(TextOther8(I))
                    scl(I).Top = Points1.CalcYPosValue(TextOther9(I))
                Next I
            End If
        Next ObjectNum2
        TextNum = TextNum - DeleteNum
        For ObjectNum2 = 1 To TextNum
            scl(ObjectNum2).Active = True
        Next
        ' Tools past the new count now hold duplicates of shifted labels, so they are deactivated
        ' and disposed.
        If ObjectNum1 > TextNum Then
            For ObjectNum2 = TextNum + 1 To ObjectNum1
                scl(ObjectNum2).EndEdit()
                scl(ObjectNum2).Active = False
                scl(ObjectNum2).Dispose()
            Next
        End If

        ObjectNum1 = PointNum
        DeleteNum = 0
        For ObjectNum2 = PointNum To 1 Step -1
            If BoxOther19(ObjectNum2) = False Then
                DeleteNum = DeleteNum + 1
                For I = ObjectNum2 To PointNum - 1
                    PointOther6(I) = PointOther6(I + 1)
                    PointOther2(I) = PointOther2(I + 1)
                    PointOther1(I) = PointOther1(I + 1)
                    PointOther3(I) = PointOther3(I + 1)
                    PointOther4(I) = PointOther4(I + 1)
                    PointOther5(I) = PointOther5(I + 1)
                    SymbolStamp(I) = SymbolStamp(I + 1)
                    ListY(I) = ListY(I + 1)
                    ListX(I) = ListX(I + 1)
                    PointX1(I) = PointX1(I + 1)
                    PointY1(I) = PointY1(I + 1)
                    PointOther7(I) = PointOther7(I + 1)
                    BoxOther19(I) = BoxOther19(I + 1)
                Next I
            End If
        Next ObjectNum2
        PointNum = PointNum - DeleteNum
        ' Survivors are flagged live again and the slots freed at the top are flagged False before
        ' the ReDim below trims them.
        For ObjectNum2 = 1 To PointNum
            BoxOther19(ObjectNum2) = True
        Next
        For ObjectNum2 = PointNum + 1 To ObjectNum1
            BoxOther19(ObjectNum2) = False
        Next

        ObjectNum1 = BoxNum
        DeleteNum = 0
        For ObjectNum2 = BoxNum To 1 Step -1
            If BoxOther17(ObjectNum2) = False Then
                DeleteNum = DeleteNum + 1
                For I = ObjectNum2 To BoxNum - 1
                    BoxOther16(I) = BoxOther16(I + 1)
                    BoxOther14(I) = BoxOther14(I + 1)
                    BoxOther13(I) = BoxOther13(I + 1)
                    BoxOther7(I) = BoxOther7(I + 1)
                    BoxOther15(I) = BoxOther15(I + 1)
                    BoxOther2(I) = BoxOther2(I + 1)
                    BoxOther3(I) = BoxOther3(I + 1)
                    BoxOther4(I) = BoxOther4(I + 1)
                    BoxOther5(I) = BoxOther5(I + 1)
                    BoxOther9(I) = BoxOther9(I + 1)
                    BoxOther10(I) = BoxOther10(I + 1)
                    BoxOther11(I) = BoxOther11(I + 1)
                    BoxOther8(I) = BoxOther8(I + 1)
                    BoxOther17(I) = BoxOther17(I + 1)
                Next I
            End If
        Next ObjectNum2
        BoxNum = BoxNum - DeleteNum
        For ObjectNum2 = 1 To BoxNum
            BoxOther17(ObjectNum2) = True
        Next
        If ObjectNum1 > BoxNum Then
            For ObjectNum2 = BoxNum + 1 To ObjectNum1
                BoxOther17(ObjectNum2) = False
            Next
        End If
        ' Each ReDim Preserve sets the upper bound to the count, so index 0 plus indices 1 to
        ' count remain.
        ReDim Preserve BoxOther13(BoxNum) 'this resizes some arrays that need it
        ReDim Preserve BoxOther14(BoxNum)
        ReDim Preserve BoxOther15(BoxNum)
        ReDim Preserve BoxOther16(BoxNum)
        ReDim Preserve BoxOther7(BoxNum)
        ReDim Preserve BoxOther13(BoxNum)
        ReDim Preserve BoxOther2(BoxNum)
        ReDim Preserve BoxOther4(BoxNum)
        ReDim Preserve BoxOther10(BoxNum)
        ReDim Preserve BoxOther8(BoxNum)
        ReDim Preserve BoxOther17(BoxNum)
        ReDim Preserve TextOther7(TextNum)
        ReDim Preserve TextOther2(TextNum)
        ReDim Preserve TextOther3(TextNum)
        ReDim Preserve TextOther4(TextNum)
        ReDim Preserve TextOther5(TextNum)
        ReDim Preserve TextOther6(TextNum)
        ReDim Preserve BoxOther1(TextNum)
        ReDim Preserve TextX1(TextNum)
        ReDim Preserve TextY1(TextNum)
        ReDim Preserve TextOther8(TextNum)
        ReDim Preserve TextOther9(TextNum)
        ReDim Preserve TextOther9(TextNum)
        ReDim Preserve BoxOther18(TextNum)
        ReDim Preserve ListY(PointNum)
        ReDim Preserve ListX(PointNum)
        ReDim Preserve PointX1(PointNum)
        ReDim Preserve PointY1(PointNum)
        ReDim Preserve SymbolStamp(PointNum)
        ReDim Preserve PointOther2(PointNum)
        ReDim Preserve PointOther6(PointNum)
        ReDim Preserve PointOther1(PointNum)
        ReDim Preserve PointOther5(PointNum)
        ReDim Preserve PointOther4(PointNum)
        ReDim Preserve PointOther3(PointNum)
        ReDim Preserve BoxOther19(PointNum)
        ReDim Preserve PointOther7(PointNum)
        ' Redraw so the removed objects disappear and the moved labels show at their new
        ' positions.
        TChart1.Draw()
        Exit Sub
Out1:
    End Sub
    Private Sub ToolStripButton4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click, BoxDraToolStripMenuItem.Click
        ' The dialog is seeded with the last accepted width and writes its result back through
        ' LineWidth1 and LineStyle1.
        LineWidth1 = BoxLineWidth1
        BoxOptions1.ShowDialog()
        ' Cancel1 = -1 signals that the dialog was cancelled; it is reset to 0 so the next opening
        ' starts clean.
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        BoxLineWidth1 = LineWidth1
        BoxOther12 = LineStyle1
        BoxDraw1()
    End Sub
    ''' <summary>
    ''' This is the same options dialog as the box button, but on accept it starts line drawing, or
    ''' ellipse drawing for the Ellipse button.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click, LineDrawToolStripMenuItem.Click, ToolStripButton9.Click
        LineWidth1 = BoxLineWidth1
        BoxOptions1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If
        BoxLineWidth1 = LineWidth1
        BoxOther12 = LineStyle1
        ' One handler serves three controls, and the sender picks ellipse drawing only for
        ' ToolStripButton9.
        If sender Is ToolStripButton9 Then
            Ellipse1()
        Else
            LineDraw1()
        End If
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click, InsertTextToolStripMenuItem.Click
        ChangeFonts()
        InsertText1()
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, FontsToolStripMenuItem.Click
        ChangeFonts()
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click, SymbolToolStripMenuItem.Click
        SymbolText()
    End Sub
    ''' <summary>
    ''' Switches the chart into freehand line mode by turning on the DrawLine1 tool with LineColor1
    ''' and a 1-pixel solid style.
    ''' </summary>
    Public Sub LineDraw1()


        UnDoStatus()
        ' These flags are only set here; other code reads them to know which drawing mode is
        ' active.
        DoneErasing = True
        BoxDraw20 = True
        LineMode = True
        DrawLine1.Active = True
        DrawLine1.Pen.Color = LineColor1
        DrawLine1.Pen.Width = 1
        DrawLine1.Style = Steema.TeeChart.Tools.DrawLineStyle.Line
        ' EnableDraw lets mouse drags on the chart create new lines through DrawLine1.
        DrawLine1.EnableDraw = True
    End Sub

    ''' <summary>
    ''' Undoes the most recent object of the kind recorded in UndoName1(UndoNum1). UndoNum1 itself
    ''' is not lowered here, so repeated calls keep undoing that same kind.
    ''' </summary>
    Private Sub UndoDraw1()

        On Error GoTo Out1

        ' Compacting first clears any earlier flagged objects, so the last index of each kind
        ' points at a live object.
        CompactObjects()

        If UndoNum1 = 0 Then
            Me.UndoDrawToolStripMenuItem.Enabled = False
            Exit Sub
        End If
        ' If the top entry is already flagged, the count is stepped past it before the next object
        ' is flagged.
        If UndoName1(UndoNum1) = "UndoLine" And BoxNum > 0 Then
            If BoxOther17(BoxNum) = False Then
                BoxNum = BoxNum - 1
            End If
            UndoName2 = "Line"
            BoxOther17(BoxNum) = False 'this marks the object to be erased at the next draw
            BoxNum = BoxNum - 1
            ' When BoxNum reaches 0 the check reads index 0, which exists because the arrays are
            ' sized 0 to count.
            If BoxNum = 0 Or BoxOther17(BoxNum) = False Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
            End If
        End If
        If UndoName1(UndoNum1) = "UndoText" And TextNum > 0 Then
            If BoxOther18(TextNum) = False Then
                TextNum = TextNum - 1
            End If
            UndoName2 = "UndoText"
            BoxOther18(TextNum) = False 'this marks the object to be erased the next draw
            ' Text is removed from the chart at once by disposing its tool, while lines and
            ' symbols vanish only at the next compaction.
            scl(TextNum).EndEdit()
            scl(TextNum).Active = False
            scl(TextNum).Dispose()
            TextNum = TextNum - 1
            If TextNum = 0 Or BoxOther18(TextNum) = False Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
            End If
        End If
        If UndoName1(UndoNum1) = "UndoSymbol" And PointNum > 0 Then
            If BoxOther19(PointNum) = False Then
                PointNum = PointNum - 1
            End If
            UndoName2 = "UndoSymbol"
            BoxOther19(PointNum) = False
            PointNum = PointNum - 1
            If PointNum = 0 Or BoxOther19(PointNum) = False Then
                Me.UndoDrawToolStripMenuItem.Enabled = False
            End If
        End If
        ' When nothing of any kind is left, the undo history is reset and the menu item is
        ' disabled.
        If TextNum = 0 And PointNum = 0 And BoxNum = 0 Then
            Me.UndoDrawToolStripMenuItem.Enabled = False
            UndoNum1 = 0
        End If
        Exit Sub
Out1:

    End Sub

End Class

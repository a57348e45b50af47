' Stand-in for the FlexCell grid control (outside library that can't be had here)
Partial Public Class Grid
    Inherits UserControl

    Public Class RowColChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Sub New(r As Integer, c As Integer)
            Row = r
            Col = c
        End Sub
    End Class

    Private Class VBar
        Inherits VScrollBar
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    Private Class HBar
        Inherits HScrollBar
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    Friend Class CellData
        Public Text As String = ""
        Public Bold As Boolean
    End Class

    Public Event RowColChange(sender As Object, e As RowColChangeEventArgs)

    Private cells As New Dictionary(Of Long, CellData)
    Private widths As New Dictionary(Of Integer, Integer)
    Private mRows As Integer = 50
    Private mCols As Integer = 11
    Private curR As Integer = 1
    Private curC As Integer = 1
    Private endR As Integer = 1
    Private endC As Integer = 1
    Private topRow As Integer = 1
    Private leftCol As Integer = 1
    ' What a left-button drag selects: -1 nothing, 0 cells, 1 whole rows, 2 whole columns, 3 the whole sheet.
    Private dragMode As Integer = -1
    Private mFont As Font = Control.DefaultFont
    Private boldFont As Font = New Font(Control.DefaultFont, FontStyle.Bold)
    Private mDisplayRowNumber As Boolean = True, editing As Boolean, syncing As Boolean
    Private WithEvents rowScrollBar As New VBar
    Private WithEvents colScrollBar As New HBar
    Private edText As String
    Private ReadOnly sfLeft As New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center}
    Private ReadOnly sfMid As New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}

    Public Property MultiSelect As Boolean = True
    Public Property CheckedImage As Bitmap
    Public Property UncheckedImage As Bitmap
    Public Property EnterKeyMoveTo As EnterKeyMoveToEnum = EnterKeyMoveToEnum.NextRow
    Public ReadOnly Property PageSetup As New PageSetup

    Public Sub New()
        SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        rowScrollBar.Dock = DockStyle.Right
        colScrollBar.Dock = DockStyle.Bottom
        rowScrollBar.TabStop = False
        colScrollBar.TabStop = False
        Controls.AddRange({rowScrollBar, colScrollBar})
        BackColor = SystemColors.Window
        SyncScroll()
    End Sub

    Public Property Rows As Integer
        Get
            Return mRows
        End Get
        Set(value As Integer)
            mRows = Math.Max(1, value)
            Trim()
        End Set
    End Property

    Public Property Cols As Integer
        Get
            Return mCols
        End Get
        Set(value As Integer)
            mCols = Math.Max(1, value)
            Trim()
        End Set
    End Property

    Public Property Row As Integer
        Get
            Return curR
        End Get
        Set(value As Integer)
            MoveTo(value, curC, False)
        End Set
    End Property

    Public Property Col As Integer
        Get
            Return curC
        End Get
        Set(value As Integer)
            MoveTo(curR, value, False)
        End Set
    End Property

    Public Shadows Property DefaultFont As Font
        Get
            Return mFont
        End Get
        Set(value As Font)
            mFont = value
            boldFont = New Font(value, FontStyle.Bold)
            SyncScroll()
            Invalidate()
        End Set
    End Property

    Public Property DisplayRowNumber As Boolean
        Get
            Return mDisplayRowNumber
        End Get
        Set(value As Boolean)
            mDisplayRowNumber = value
            Invalidate()
        End Set
    End Property

    Public Function Cell(row As Integer, col As Integer) As Cell
        Return New Cell(Me, row, col)
    End Function

    Public Function Column(col As Integer) As Column
        Return New Column(Me, col)
    End Function

    Public ReadOnly Property Selection As Range
        Get
            Return New Range(Me)
        End Get
    End Property

    ' A cell's key: the row in the upper bits, the column in the lower 16.
    Private Shared Function Key(r As Integer, c As Integer) As Long
        Return (CLng(r) << 16) Or c
    End Function

    Private Shared Function KeyRow(k As Long) As Integer
        Return CInt(k >> 16)
    End Function

    Private Shared Function KeyCol(k As Long) As Integer
        Return CInt(k And &HFFFF)
    End Function

    Friend Function Item(r As Integer, c As Integer) As CellData
        Dim d As CellData = Nothing
        cells.TryGetValue(Key(r, c), d)
        Return d
    End Function

    Private Function GetText(r As Integer, c As Integer) As String
        Dim d = Item(r, c)
        Return If(d Is Nothing, "", d.Text)
    End Function

    Friend Sub Store(r As Integer, c As Integer, t As String, b As Boolean?)
        If r < 0 OrElse c < 0 OrElse r >= mRows OrElse c >= mCols Then Return
        Dim k = Key(r, c)
        Dim d As CellData = Nothing
        If Not cells.TryGetValue(k, d) Then
            d = New CellData
            cells(k) = d
        End If
        If t IsNot Nothing Then d.Text = t
        If b.HasValue Then d.Bold = b.Value
        If d.Text = "" AndAlso Not d.Bold Then cells.Remove(k)
        Invalidate()
    End Sub

    Private Sub Trim()
        EndEdit(True)
        For Each k In New List(Of Long)(cells.Keys)
            If KeyRow(k) >= mRows OrElse KeyCol(k) >= mCols Then cells.Remove(k)
        Next
        curR = Math.Min(curR, Math.Max(1, mRows - 1))
        curC = Math.Min(curC, Math.Max(1, mCols - 1))
        endR = curR
        endC = curC
        SyncScroll()
        Invalidate()
    End Sub

    Private Sub ShiftRows(from As Integer, n As Integer)
        Dim nd As New Dictionary(Of Long, CellData)
        For Each kv In cells
            Dim r = KeyRow(kv.Key)
            If r >= from Then
                If n < 0 AndAlso r < from - n Then Continue For
                r += n
            End If
            nd(Key(r, KeyCol(kv.Key))) = kv.Value
        Next
        cells = nd
    End Sub

    Private Sub LastUsed(ByRef lr As Integer, ByRef lc As Integer)
        lr = 0
        lc = 0
        For Each kv In cells
            If kv.Value.Text <> "" Then
                lr = Math.Max(lr, KeyRow(kv.Key))
                lc = Math.Max(lc, KeyCol(kv.Key))
            End If
        Next
    End Sub

    Private Function SelectionBounds() As Integer()
        Return {Math.Min(curR, endR), Math.Min(curC, endC), Math.Max(curR, endR), Math.Max(curC, endC)}
    End Function

    Friend Function ColW(c As Integer) As Integer
        Dim w As Integer
        If Not widths.TryGetValue(c, w) Then w = If(c = 0, 30, 80)
        If c = 0 AndAlso mDisplayRowNumber Then w = Math.Max(w, TextRenderer.MeasureText(Math.Max(1, mRows - 1).ToString(), mFont).Width + 12)
        Return w
    End Function

    Friend Sub SetColW(c As Integer, w As Integer)
        widths(c) = Math.Max(0, w)
        SyncScroll()
        Invalidate()
    End Sub

    Friend Sub AutoFitCol(c As Integer)
        Dim w = TextRenderer.MeasureText(If(c = 0, Math.Max(1, mRows - 1).ToString(), HeaderText(c)), mFont).Width
        For Each kv In cells
            If KeyCol(kv.Key) = c Then w = Math.Max(w, TextRenderer.MeasureText(kv.Value.Text, If(kv.Value.Bold, boldFont, mFont)).Width)
        Next
        SetColW(c, w + 12)
    End Sub

    Private Function RowH() As Integer
        Return mFont.Height + 6
    End Function

    Private Function AreaW() As Integer
        Return ClientSize.Width - rowScrollBar.Width
    End Function

    Private Function AreaH() As Integer
        Return ClientSize.Height - colScrollBar.Height
    End Function

    Private Function VisRows() As Integer
        Return Math.Max(1, (AreaH() - RowH()) \ RowH())
    End Function

    Private Function ColX(c As Integer) As Integer
        Dim x = ColW(0)
        For i = leftCol To c - 1
            x += ColW(i)
        Next
        Return x
    End Function

    Private Function HeaderText(c As Integer) As String
        Dim s = GetText(0, c)
        If s <> "" Then Return s
        Do While c > 0
            c -= 1
            s = ChrW(65 + c Mod 26) & s
            c \= 26
        Loop
        Return s
    End Function

    Private Sub SyncScroll()
        syncing = True
        Dim vr = VisRows()
        Dim vc = 0
        Dim x = ColW(0)
        topRow = Math.Max(1, Math.Min(topRow, mRows - vr))
        leftCol = Math.Max(1, Math.Min(leftCol, mCols - 1))
        For c = leftCol To mCols - 1
            x += ColW(c)
            If x > AreaW() Then Exit For
            vc += 1
        Next
        rowScrollBar.Minimum = 1
        rowScrollBar.Maximum = Math.Max(1, mRows - 1)
        rowScrollBar.LargeChange = vr
        rowScrollBar.Value = Math.Min(topRow, rowScrollBar.Maximum)
        colScrollBar.Minimum = 1
        colScrollBar.Maximum = Math.Max(1, mCols - 1)
        colScrollBar.LargeChange = Math.Max(1, vc)
        colScrollBar.Value = Math.Min(leftCol, colScrollBar.Maximum)
        syncing = False
    End Sub

    Private Sub ShowCell(r As Integer, c As Integer)
        Dim vr = VisRows()
        If r < topRow Then
            topRow = r
        ElseIf r >= topRow + vr Then
            topRow = r - vr + 1
        End If
        If c < leftCol Then
            leftCol = c
        Else
            Do While leftCol < c AndAlso ColX(c) + ColW(c) > AreaW()
                leftCol += 1
            Loop
        End If
        SyncScroll()
    End Sub

    Private Sub MoveTo(r As Integer, c As Integer, extend As Boolean, Optional show As Boolean = True)
        r = Math.Max(1, Math.Min(r, mRows - 1))
        c = Math.Max(1, Math.Min(c, mCols - 1))
        EndEdit(True)
        Dim changed = False
        If extend AndAlso MultiSelect Then
            endR = r
            endC = c
        Else
            changed = r <> curR OrElse c <> curC
            curR = r
            curC = c
            endR = r
            endC = c
        End If
        If show Then ShowCell(r, c)
        Invalidate()
        If changed Then RaiseEvent RowColChange(Me, New RowColChangeEventArgs(curR, curC))
    End Sub

    Private Sub SetEnd(r As Integer, c As Integer)
        If Not MultiSelect Then Return
        endR = Math.Max(1, Math.Min(r, mRows - 1))
        endC = Math.Max(1, Math.Min(c, mCols - 1))
        Invalidate()
    End Sub

    Private Sub Scrolled(sender As Object, e As EventArgs) Handles rowScrollBar.ValueChanged, colScrollBar.ValueChanged
        If syncing Then Return
        EndEdit(True)
        topRow = rowScrollBar.Value
        leftCol = colScrollBar.Value
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        EndEdit(True)
        SyncScroll()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g = e.Graphics
        Dim rh = RowH()
        Dim aw = AreaW()
        Dim ah = AreaH()
        Dim s = SelectionBounds()
        g.SetClip(New Rectangle(0, 0, aw, ah))
        Dim y = 0
        Dim r = 0
        Do While y < ah AndAlso r < mRows
            Dim x = 0
            Dim c = 0
            Do While x < aw AndAlso c < mCols
                Dim rc As New Rectangle(x, y, ColW(c), rh)
                If r = 0 OrElse c = 0 Then
                    g.FillRectangle(SystemBrushes.Control, rc)
                    g.DrawRectangle(SystemPens.ControlDark, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                    Dim t = If(r = 0, If(c = 0, GetText(0, 0), HeaderText(c)), If(mDisplayRowNumber, r.ToString(), GetText(r, 0)))
                    g.DrawString(t, mFont, SystemBrushes.ControlText, rc, sfMid)
                Else
                    If r >= s(0) AndAlso r <= s(2) AndAlso c >= s(1) AndAlso c <= s(3) AndAlso Not (r = curR AndAlso c = curC) Then
                        g.FillRectangle(Brushes.LightSteelBlue, rc)
                    End If
                    g.DrawLine(Pens.LightGray, rc.Right - 1, rc.Y, rc.Right - 1, rc.Bottom - 1)
                    g.DrawLine(Pens.LightGray, rc.X, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    Dim d = Item(r, c)
                    If editing AndAlso r = curR AndAlso c = curC Then
                        g.FillRectangle(Brushes.White, rc)
                        g.DrawString(edText & "|", mFont, Brushes.Black, New RectangleF(rc.X + 3, rc.Y, rc.Width - 4, rc.Height), sfLeft)
                    ElseIf d IsNot Nothing Then
                        g.DrawString(d.Text, If(d.Bold, boldFont, mFont), Brushes.Black, New RectangleF(rc.X + 3, rc.Y, rc.Width - 4, rc.Height), sfLeft)
                    End If
                    If r = curR AndAlso c = curC Then
                        Using p As New Pen(Color.Black, 2)
                            g.DrawRectangle(p, rc.X + 1, rc.Y + 1, rc.Width - 3, rc.Height - 3)
                        End Using
                    End If
                End If
                x += rc.Width
                c = If(c = 0, leftCol, c + 1)
            Loop
            y += rh
            r = If(r = 0, topRow, r + 1)
        Loop
    End Sub

    Private Sub HitTest(x As Integer, y As Integer, ByRef r As Integer, ByRef c As Integer)
        r = If(y < RowH(), 0, Math.Min(mRows - 1, topRow + (y - RowH()) \ RowH()))
        c = 0
        Dim cx = ColW(0)
        If x >= cx Then
            c = leftCol
            Do While c < mCols - 1 AndAlso cx + ColW(c) <= x
                cx += ColW(c)
                c += 1
            Loop
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        EndEdit(True)
        If Not Focused Then Focus()
        If e.Button = MouseButtons.Left AndAlso e.X < AreaW() AndAlso e.Y < AreaH() Then
            Dim r, c As Integer
            HitTest(e.X, e.Y, r, c)
            dragMode = If(r = 0, If(c = 0, 3, 2), If(c = 0, 1, 0))
            Select Case dragMode
                Case 0
                    MoveTo(r, c, (ModifierKeys And Keys.Shift) <> 0)
                Case 1
                    MoveTo(r, 1, False, False)
                    SetEnd(r, mCols - 1)
                Case 2
                    MoveTo(1, c, False, False)
                    SetEnd(mRows - 1, c)
                Case 3
                    MoveTo(1, 1, False, False)
                    SetEnd(mRows - 1, mCols - 1)
            End Select
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        If dragMode >= 0 AndAlso e.Button = MouseButtons.Left Then
            Dim r, c As Integer
            HitTest(Math.Max(0, e.X), Math.Max(0, e.Y), r, c)
            Select Case dragMode
                Case 0
                    SetEnd(r, c)
                    ShowCell(endR, endC)
                Case 1
                    SetEnd(r, mCols - 1)
                Case 2
                    SetEnd(mRows - 1, c)
            End Select
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        dragMode = -1
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        Dim p = PointToClient(MousePosition), r, c As Integer
        HitTest(p.X, p.Y, r, c)
        If r > 0 AndAlso c > 0 AndAlso p.X < AreaW() AndAlso p.Y < AreaH() Then BeginEdit(Nothing)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        EndEdit(True)
        topRow -= e.Delta \ 40
        SyncScroll()
        Invalidate()
        MyBase.OnMouseWheel(e)
    End Sub

    Private Sub BeginEdit(seed As String)
        If curR >= mRows OrElse curC >= mCols Then Return
        ShowCell(curR, curC)
        edText = If(seed, GetText(curR, curC))
        editing = True
        Invalidate()
    End Sub

    Private Sub EndEdit(commit As Boolean)
        If Not editing Then Return
        editing = False
        If commit AndAlso edText <> GetText(curR, curC) Then Store(curR, curC, edText, Nothing)
        Invalidate()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Dim k = keyData And Keys.KeyCode
        Dim sh = (keyData And Keys.Shift) <> 0
        Dim ctl = (keyData And Keys.Control) <> 0
        If (keyData And Keys.Alt) <> 0 OrElse (ctl AndAlso k <> Keys.Home AndAlso k <> Keys.End) Then Return MyBase.ProcessCmdKey(msg, keyData)
        If editing Then
            Select Case k
                Case Keys.Escape
                    EndEdit(False)
                    Return True
                Case Keys.Enter, Keys.Tab, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    EndEdit(True)
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        End If
        Dim r = If(sh, endR, curR)
        Dim c = If(sh, endC, curC)
        Dim vr = VisRows()
        Dim lr, lc As Integer
        Select Case k
            Case Keys.Enter
                If EnterKeyMoveTo = EnterKeyMoveToEnum.NextCol Then MoveTo(curR, curC + 1, False) Else MoveTo(curR + 1, curC, False)
            Case Keys.Tab
                MoveTo(curR, curC + If(sh, -1, 1), False)
            Case Keys.Up
                MoveTo(r - 1, c, sh)
            Case Keys.Down
                MoveTo(r + 1, c, sh)
            Case Keys.Left
                MoveTo(r, c - 1, sh)
            Case Keys.Right
                MoveTo(r, c + 1, sh)
            Case Keys.PageUp
                topRow -= vr
                MoveTo(r - vr, c, sh)
            Case Keys.PageDown
                topRow += vr
                MoveTo(r + vr, c, sh)
            Case Keys.Home
                MoveTo(If(ctl, 1, r), 1, sh)
            Case Keys.End
                LastUsed(lr, lc)
                MoveTo(If(ctl, lr, r), lc, sh)
            Case Keys.F2
                BeginEdit(Nothing)
            Case Keys.Delete
                Dim s = SelectionBounds()
                ClearRange(s)
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return True
    End Function

    Protected Overrides Function IsInputChar(charCode As Char) As Boolean
        Return True
    End Function

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If editing AndAlso e.KeyChar = ChrW(8) Then
            If edText <> "" Then edText = edText.Substring(0, edText.Length - 1)
        ElseIf Char.IsControl(e.KeyChar) Then
            Return
        ElseIf editing Then
            edText &= e.KeyChar
        Else
            BeginEdit(e.KeyChar.ToString())
        End If
        e.Handled = True
        Invalidate()
    End Sub
End Class

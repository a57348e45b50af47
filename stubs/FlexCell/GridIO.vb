' Stand-in for the FlexCell grid control's clipboard, row, file and print work (outside library that can't be had here)
Partial Public Class Grid
    Private pageNo As Integer

    Private Sub ClearRange(s As Integer())
        For Each k In New List(Of Long)(cells.Keys)
            Dim r = KeyRow(k)
            Dim c = KeyCol(k)
            If r >= s(0) AndAlso r <= s(2) AndAlso c >= s(1) AndAlso c <= s(3) Then Store(r, c, "", Nothing)
        Next
    End Sub

    Friend Sub CopySel(cut As Boolean)
        Dim s = SelectionBounds()
        Dim lr, lc As Integer
        Dim sb As New System.Text.StringBuilder
        LastUsed(lr, lc)
        For r = s(0) To Math.Min(s(2), Math.Max(lr, s(0)))
            For c = s(1) To Math.Min(s(3), Math.Max(lc, s(1)))
                sb.Append(If(c > s(1), vbTab, "")).Append(GetText(r, c))
            Next
            sb.Append(vbCrLf)
        Next
        Clipboard.SetText(sb.ToString())
        If cut Then ClearRange(s)
    End Sub

    Friend Sub PasteSel()
        If Not Clipboard.ContainsText() Then Return
        Dim t = Clipboard.GetText().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        Dim s = SelectionBounds()
        Dim w = 1
        If t.EndsWith(vbLf) Then t = t.Substring(0, t.Length - 1)
        Dim lines = t.Split(CChar(vbLf))
        For i = 0 To lines.Length - 1
            Dim f = lines(i).Split(CChar(vbTab))
            w = Math.Max(w, f.Length)
            For j = 0 To f.Length - 1
                Store(s(0) + i, s(1) + j, f(j), Nothing)
            Next
        Next
        MoveTo(s(0), s(1), False)
        SetEnd(s(0) + lines.Length - 1, s(1) + w - 1)
    End Sub

    Friend Sub DeleteSelRows()
        Dim s = SelectionBounds()
        Dim r1 = Math.Max(1, s(0))
        Dim n = s(2) - r1 + 1
        If n < 1 Then Return
        EndEdit(True)
        ShiftRows(r1, -n)
        Rows = mRows - n
    End Sub

    Friend Sub InsertSelRows()
        Dim s = SelectionBounds()
        Dim r1 = Math.Max(1, s(0))
        Dim n = s(2) - r1 + 1
        If n < 1 Then Return
        EndEdit(True)
        ShiftRows(r1, n)
        Rows = mRows + n
    End Sub

    Private Shared Function Esc(t As String) As String
        Return t.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    Private Shared Function Unesc(t As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim i = 0
        Do While i < t.Length
            If t(i) = "\"c AndAlso i + 1 < t.Length Then
                i += 1
                sb.Append(If(t(i) = "t"c, vbTab, If(t(i) = "r"c, vbCr, If(t(i) = "n"c, vbLf, t(i).ToString()))))
            Else
                sb.Append(t(i))
            End If
            i += 1
        Loop
        Return sb.ToString()
    End Function

    Public Sub SaveFile(fileName As String)
        EndEdit(True)
        Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
            w.WriteLine(mRows & vbTab & mCols)
            For Each kv In widths
                w.Write(kv.Key & ":" & kv.Value & vbTab)
            Next
            w.WriteLine()
            For Each kv In cells
                w.WriteLine(KeyRow(kv.Key) & vbTab & KeyCol(kv.Key) & vbTab & If(kv.Value.Bold, 1, 0) & vbTab & Esc(kv.Value.Text))
            Next
        End Using
    End Sub

    Public Sub OpenFile(fileName As String)
        EndEdit(True)
        Dim lines = IO.File.ReadAllLines(fileName, System.Text.Encoding.UTF8)
        Dim f = lines(0).Split(CChar(vbTab))
        cells.Clear()
        widths.Clear()
        mRows = CInt(f(0))
        mCols = CInt(f(1))
        For Each p In lines(1).Split(New Char() {CChar(vbTab)}, StringSplitOptions.RemoveEmptyEntries)
            widths(CInt(p.Split(":"c)(0))) = CInt(p.Split(":"c)(1))
        Next
        For i = 2 To lines.Length - 1
            f = lines(i).Split(New Char() {CChar(vbTab)}, 4)
            If f.Length = 4 Then Store(CInt(f(0)), CInt(f(1)), Unesc(f(3)), f(2) = "1")
        Next
        topRow = 1
        leftCol = 1
        curR = 1
        curC = 1
        Trim()
        RaiseEvent RowColChange(Me, New RowColChangeEventArgs(curR, curC))
    End Sub

    Private Function MakeDoc() As Drawing.Printing.PrintDocument
        Dim d As New Drawing.Printing.PrintDocument
        Dim ps = PageSetup
        d.DefaultPageSettings.Landscape = ps.Landscape
        d.DefaultPageSettings.Margins = New Drawing.Printing.Margins(CInt(ps.LeftMargin * 100), CInt(ps.RightMargin * 100), CInt(ps.TopMargin * 100), CInt(ps.BottomMargin * 100))
        AddHandler d.BeginPrint, Sub() pageNo = 0
        AddHandler d.PrintPage, AddressOf PrintPage
        Return d
    End Function

    Public Function ShowPageSetupDialog() As DialogResult
        Dim d = MakeDoc()
        Using dlg As New PageSetupDialog With {.Document = d}
            Dim res = dlg.ShowDialog()
            If res = DialogResult.OK Then
                Dim m = d.DefaultPageSettings.Margins
                PageSetup.Landscape = d.DefaultPageSettings.Landscape
                PageSetup.LeftMargin = m.Left / 100.0F
                PageSetup.RightMargin = m.Right / 100.0F
                PageSetup.TopMargin = m.Top / 100.0F
                PageSetup.BottomMargin = m.Bottom / 100.0F
            End If
            Return res
        End Using
    End Function

    Public Sub PrintPreview()
        Dim ps = PageSetup
        Dim pageWidth = If(ps.Landscape, 1100, 850)
        Dim pageHeight = 1950 - pageWidth
        Dim page = 0
        Dim marginBounds As New Rectangle(CInt(ps.LeftMargin * 100), CInt(ps.TopMargin * 100), pageWidth - CInt((ps.LeftMargin + ps.RightMargin) * 100), pageHeight - CInt((ps.TopMargin + ps.BottomMargin) * 100))
        Dim preview As New Form With {.Text = "Print Preview", .Size = New Size(700, 850), .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
        Dim pageBox As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Gray}
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Dim prevButton As New Button With {.Text = "< Prev"}
        Dim nextButton As New Button With {.Text = "Next >"}
        Dim printButton As New Button With {.Text = "Print"}
        Dim closeButton As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel}
        Dim showPage = Sub(steps As Integer)
                           page += steps
                           Dim bmp As New Bitmap(pageWidth, pageHeight), e As Drawing.Printing.PrintPageEventArgs
                           bmp.SetResolution(100, 100)
                           Using g = Graphics.FromImage(bmp)
                               g.Clear(Color.White)
                               e = New Drawing.Printing.PrintPageEventArgs(g, marginBounds, New Rectangle(0, 0, pageWidth, pageHeight), Nothing)
                               pageNo = page
                               PrintPage(Nothing, e)
                           End Using
                           If pageBox.Image IsNot Nothing Then pageBox.Image.Dispose()
                           pageBox.Image = bmp
                           nextButton.Enabled = e.HasMorePages
                           prevButton.Enabled = page > 0
                           preview.Text = "Print Preview - page " & (page + 1)
                       End Sub
        AddHandler prevButton.Click, Sub() showPage(-1)
        AddHandler nextButton.Click, Sub() showPage(1)
        AddHandler printButton.Click, Sub()
                                          Try
                                              Print()
                                          Catch ex As Exception
                                              MessageBox.Show(ex.Message, "Print")
                                          End Try
                                      End Sub
        bar.Controls.AddRange({prevButton, nextButton, printButton, closeButton})
        preview.Controls.AddRange({pageBox, bar})
        preview.CancelButton = closeButton
        showPage(0)
        preview.ShowDialog(Me)
        preview.Dispose()
    End Sub

    Public Sub Print()
        MakeDoc().Print()
    End Sub

    Private Sub PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
        Dim ps = PageSetup
        Dim zoom = ps.Zoom / 100.0F
        Dim printScale = 100.0F / 96.0F
        Dim marginBounds = e.MarginBounds
        Dim lr, lc As Integer
        LastUsed(lr, lc)
        Dim startRow = 1
        Dim startCol = 1
        Dim rh = RowH() * printScale
        Dim rowsPerPage = Math.Max(1, CInt(Math.Floor(marginBounds.Height / (rh * zoom))))
        For c = 0 To lc
            If GetText(0, c) <> "" Then startRow = 0
        Next
        For r = 0 To lr
            If GetText(r, 0) <> "" Then startCol = 0
        Next
        Dim blocks As New List(Of Integer())
        Dim x = 0.0F
        Dim blockStart = startCol
        For c = startCol To lc
            If x > 0 AndAlso x + ColW(c) * printScale * zoom > marginBounds.Width Then
                blocks.Add({blockStart, c - 1})
                blockStart = c
                x = 0
            End If
            x += ColW(c) * printScale * zoom
        Next
        blocks.Add({blockStart, Math.Max(blockStart, lc)})
        Dim rowPages = Math.Max(1, CInt(Math.Ceiling((lr - startRow + 1) / rowsPerPage)))
        Dim block = blocks(pageNo \ rowPages)
        Dim firstRow = startRow + (pageNo Mod rowPages) * rowsPerPage
        Dim lastRow = Math.Min(lr, firstRow + rowsPerPage - 1)
        Dim blockWidth = 0.0F
        For c = block(0) To block(1)
            blockWidth += ColW(c) * printScale
        Next
        Dim g = e.Graphics
        Dim ox = marginBounds.Left + If(ps.CenterHorizontally, (marginBounds.Width - blockWidth * zoom) / 2, 0)
        Dim oy = marginBounds.Top + If(ps.CenterVertically, (marginBounds.Height - (lastRow - firstRow + 1) * rh * zoom) / 2, 0)
        g.TranslateTransform(ox, oy)
        g.ScaleTransform(zoom, zoom)
        Dim y = 0.0F
        For r = firstRow To lastRow
            x = 0
            For c = block(0) To block(1)
                Dim rc As New RectangleF(x, y, ColW(c) * printScale, rh)
                Dim d = Item(r, c)
                If ps.PrintGridLines Then g.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                If d IsNot Nothing Then g.DrawString(d.Text, If(d.Bold, boldFont, mFont), Brushes.Black, New RectangleF(rc.X + 3, rc.Y, rc.Width - 4, rc.Height), sfLeft)
                x += rc.Width
            Next
            y += rh
        Next
        g.ResetTransform()
        pageNo += 1
        e.HasMorePages = pageNo < rowPages * blocks.Count
    End Sub
End Class

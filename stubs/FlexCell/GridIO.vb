' Stand-in for the FlexCell grid control's clipboard, row, file and print work (outside library that can't be had here)
Partial Public Class Grid
    Private pages As New List(Of Integer()), pageNo As Integer

    Private Sub ClearRange(s As Integer())
        For Each k In New List(Of Long)(Data.Keys)
            Dim r = CInt(k >> 16)
            Dim c = CInt(k And &HFFFF)
            If r >= s(0) AndAlso r <= s(2) AndAlso c >= s(1) AndAlso c <= s(3) Then Store(r, c, "", Nothing)
        Next
    End Sub

    Friend Sub CopySel(cut As Boolean)
        Dim s = Sel()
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
        Dim s = Sel()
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
        Dim s = Sel()
        Dim r1 = Math.Max(1, s(0))
        Dim n = s(2) - r1 + 1
        If n < 1 Then Return
        EndEdit(True)
        ShiftRows(r1, -n)
        Rows = mRows - n
    End Sub

    Friend Sub InsertSelRows()
        Dim s = Sel()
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
            For Each kv In Data
                w.WriteLine((kv.Key >> 16) & vbTab & (kv.Key And &HFFFF) & vbTab & If(kv.Value.Bold, 1, 0) & vbTab & Esc(kv.Value.Text))
            Next
        End Using
    End Sub

    Public Sub OpenFile(fileName As String)
        EndEdit(True)
        Dim lines = IO.File.ReadAllLines(fileName, System.Text.Encoding.UTF8)
        Dim f = lines(0).Split(CChar(vbTab))
        Data.Clear()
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
        Dim w = If(ps.Landscape, 1100, 850)
        Dim h = 1950 - w
        Dim n = 0
        Dim mb As New Rectangle(CInt(ps.LeftMargin * 100), CInt(ps.TopMargin * 100), w - CInt((ps.LeftMargin + ps.RightMargin) * 100), h - CInt((ps.TopMargin + ps.BottomMargin) * 100))
        Dim f As New Form With {.Text = "Print Preview", .Size = New Size(700, 850), .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
        Dim pb As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Gray}
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Dim pv As New Button With {.Text = "< Prev"}
        Dim nx As New Button With {.Text = "Next >"}
        Dim pr As New Button With {.Text = "Print"}
        Dim cl As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel}
        Dim show = Sub(d As Integer)
                       n += d
                       Dim bmp As New Bitmap(w, h), e As Drawing.Printing.PrintPageEventArgs
                       bmp.SetResolution(100, 100)
                       Using g = Graphics.FromImage(bmp)
                           g.Clear(Color.White)
                           e = New Drawing.Printing.PrintPageEventArgs(g, mb, New Rectangle(0, 0, w, h), Nothing)
                           pageNo = n
                           PrintPage(Nothing, e)
                       End Using
                       If pb.Image IsNot Nothing Then pb.Image.Dispose()
                       pb.Image = bmp
                       nx.Enabled = e.HasMorePages
                       pv.Enabled = n > 0
                       f.Text = "Print Preview - page " & (n + 1)
                   End Sub
        AddHandler pv.Click, Sub() show(-1)
        AddHandler nx.Click, Sub() show(1)
        AddHandler pr.Click, Sub()
                                 Try
                                     Print()
                                 Catch ex As Exception
                                     MessageBox.Show(ex.Message, "Print")
                                 End Try
                             End Sub
        bar.Controls.AddRange({pv, nx, pr, cl})
        f.Controls.AddRange({pb, bar})
        f.CancelButton = cl
        show(0)
        f.ShowDialog(Me)
        f.Dispose()
    End Sub

    Public Sub Print()
        MakeDoc().Print()
    End Sub

    Private Sub PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
        Dim ps = PageSetup
        Dim z = ps.Zoom / 100.0F
        Dim k = 100.0F / 96.0F
        Dim mb = e.MarginBounds
        Dim lr, lc As Integer
        LastUsed(lr, lc)
        Dim r0 = 1
        Dim c0 = 1
        Dim rh = RowH() * k
        Dim n = Math.Max(1, CInt(Math.Floor(mb.Height / (rh * z))))
        For c = 0 To lc
            If GetText(0, c) <> "" Then r0 = 0
        Next
        For r = 0 To lr
            If GetText(r, 0) <> "" Then c0 = 0
        Next
        Dim blocks As New List(Of Integer())
        Dim x = 0.0F
        Dim b0 = c0
        For c = c0 To lc
            If x > 0 AndAlso x + ColW(c) * k * z > mb.Width Then
                blocks.Add({b0, c - 1})
                b0 = c
                x = 0
            End If
            x += ColW(c) * k * z
        Next
        blocks.Add({b0, Math.Max(b0, lc)})
        Dim rowPages = Math.Max(1, CInt(Math.Ceiling((lr - r0 + 1) / n)))
        Dim blk = blocks(pageNo \ rowPages)
        Dim ra = r0 + (pageNo Mod rowPages) * n
        Dim rb = Math.Min(lr, ra + n - 1)
        Dim bw = 0.0F
        For c = blk(0) To blk(1)
            bw += ColW(c) * k
        Next
        Dim g = e.Graphics
        Dim ox = mb.Left + If(ps.CenterHorizontally, (mb.Width - bw * z) / 2, 0)
        Dim oy = mb.Top + If(ps.CenterVertically, (mb.Height - (rb - ra + 1) * rh * z) / 2, 0)
        g.TranslateTransform(ox, oy)
        g.ScaleTransform(z, z)
        Dim y = 0.0F
        For r = ra To rb
            x = 0
            For c = blk(0) To blk(1)
                Dim rc As New RectangleF(x, y, ColW(c) * k, rh)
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

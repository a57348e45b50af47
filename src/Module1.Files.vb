Partial Module Module1
    ' Opens a file of the open dialog's type (1 flx, 2 plt, 3 txt, 4 csv, 5 xls, 6 xml) into a new spreadsheet window.
    Public Sub Open1(FileName As String, Delimiter As String, Skip As Short, Filter As Short)
        Dim Lines As New List(Of String()), r, c As Integer
        Select Case Filter
            Case 1
                NewSheet("Plot-" & FileName).OpenFile(FileName)
            Case 5
                Using fs As IO.Stream = IO.File.OpenRead(FileName)
                    Dim Sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(fs).GetSheetAt(0)
                    For r = 0 To Sheet.LastRowNum
                        Lines.Add(New String() {})
                        If Sheet.GetRow(r) IsNot Nothing Then
                            Lines(r) = New String(Math.Max(0, Sheet.GetRow(r).LastCellNum - 1)) {}
                            For c = 0 To UBound(Lines(r))
                                Lines(r)(c) = If(Sheet.GetRow(r).GetCell(c) Is Nothing, "", Sheet.GetRow(r).GetCell(c).ToString())
                            Next
                        End If
                    Next
                End Using
                FillSheet(FileName, Lines)
            Case 6
                Dim Ds As New DataSet
                Ds.ReadXml(FileName)
                For Each Row As DataRow In Ds.Tables(0).Rows
                    Lines.Add(Row.ItemArray.Select(Function(v) v.ToString()).ToArray())
                Next
                FillSheet(FileName, Lines)
            Case Else
                OpenTextFile(FileName, Delimiter, Skip, Filter)
        End Select
        ' The recent-file items reopen a file as tab-delimited text, so only plt and txt files join their list.
        If Filter = 2 Or Filter = 3 Then AddRecent(FileName)
    End Sub

    ' Reads a delimited text file, leaving out its first Skip lines, into a new spreadsheet window.
    Public Sub OpenTextFile(FileName As String, Delimiter As String, Skip As Short, Filter As Short)
        If Not IO.File.Exists(FileName) Then
            MsgBox("Cannot find " & FileName, MsgBoxStyle.Exclamation, "Cannot Open")
            Exit Sub
        End If
        FillSheet(FileName, IO.File.ReadAllLines(FileName).Skip(Skip).Select(Function(L) Split(L, Delimiter)).ToList())
    End Sub

    ' Puts rows of cell texts into a new spreadsheet window captioned "Plot-" and the file's path.
    Sub FillSheet(FileName As String, Lines As List(Of String()))
        Dim Grid1 = NewSheet("Plot-" & FileName), r, c As Integer
        Grid1.Rows = Math.Max(Grid1.Rows, Lines.Count + 1)
        Grid1.Cols = Math.Max(Grid1.Cols, Lines.Select(Function(L) L.Length + 1).DefaultIfEmpty(0).Max())
        For r = 0 To Lines.Count - 1
            For c = 0 To UBound(Lines(r))
                Grid1.Cell(r + 1, c + 1).Text = Lines(r)(c)
            Next
        Next
    End Sub

    ' Saves the active spreadsheet in the save dialog's type (1 flx, 2 plt, 3 txt, 4 csv, 5 xls, 6 xml, 7 pdf, 8 html,
    ' 9 the type its extension names, plt if none), then retitles it and, as a tab-delimited plt or txt file that the
    ' recent-file items reopen, puts it on the recent-file list. PDF and HTML are exports that can't be opened again:
    ' the window keeps its title.
    Public Sub SaveAs1(FileName As String, Filter As Short)
        Dim Sheet As Spread1 = Main
        Dim Grid1 = Sheet.Grid1
        Dim L = SheetRows(Grid1)
        Dim r, c As Integer
        If Filter = 9 Then Filter = Math.Max(2, Array.IndexOf({".flx", ".plt", ".txt", ".csv", ".xls", ".xml", ".pdf", ".html"}, LCase(IO.Path.GetExtension(FileName))) + 1)
        Select Case Filter
            Case 1
                Grid1.SaveFile(FileName)
            Case 2, 3, 4
                IO.File.WriteAllLines(FileName, L.Select(Function(Cells) Join(Cells, If(Filter = 4, ",", vbTab))))
            Case 5
                Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook
                Dim XSheet = Book.CreateSheet("Sheet1")
                For r = 0 To L.Count - 1
                    Dim XRow = XSheet.CreateRow(r)
                    For c = 0 To UBound(L(r))
                        If L(r)(c) <> "" And CStr(Val(L(r)(c))) = L(r)(c) Then XRow.CreateCell(c).SetCellValue(Val(L(r)(c))) Else XRow.CreateCell(c).SetCellValue(L(r)(c))
                    Next
                Next
                Using fs As IO.Stream = IO.File.Create(FileName)
                    Book.Write(fs)
                End Using
            Case 6
                Dim Ds As New DataSet("Sheet")
                Dim T = Ds.Tables.Add("Row")
                For c = 1 To If(L.Count > 0, L(0).Length, 0)
                    T.Columns.Add("C" & c)
                Next
                For Each Cells In L
                    T.Rows.Add(Cells)
                Next
                Ds.WriteXml(FileName)
            Case 7
                If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver
                Dim Doc As New PdfSharp.Pdf.PdfDocument
                Dim Fnt As New PdfSharp.Drawing.XFont("Arial", 8)
                Dim G As PdfSharp.Drawing.XGraphics = Nothing
                Dim x As Double
                ' Pages are 50 rows each and at least A4 wide, wider when the columns need it.
                Dim W = 60 + Enumerable.Range(1, If(L.Count > 0, L(0).Length, 0)).Sum(Function(k) Grid1.Column(k).Width * 0.75)
                For r = 0 To Math.Max(L.Count, 1) - 1
                    If r Mod 50 = 0 Then
                        If G IsNot Nothing Then G.Dispose()
                        Dim Page = Doc.AddPage()
                        Page.Width = PdfSharp.Drawing.XUnit.FromPoint(Math.Max(Page.Width.Point, W))
                        G = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)
                    End If
                    x = 30
                    For c = 0 To If(r < L.Count, UBound(L(r)), -1)
                        G.DrawString(L(r)(c), Fnt, PdfSharp.Drawing.XBrushes.Black, x, 40 + (r Mod 50) * 15)
                        x += Grid1.Column(c + 1).Width * 0.75
                    Next
                Next
                G.Dispose()
                Doc.Save(FileName)
                Exit Sub
            Case 8
                IO.File.WriteAllText(FileName, "<html><body><table border=""1"">" & vbCrLf & String.Join(vbCrLf, L.Select(Function(Cells) "<tr>" & String.Concat(Cells.Select(Function(t) "<td>" & Net.WebUtility.HtmlEncode(t) & "</td>")) & "</tr>")) & vbCrLf & "</table></body></html>")
                Exit Sub
        End Select
        Sheet.Text = "Plot-" & FileName
        If Filter = 2 Or Filter = 3 Then AddRecent(FileName)
    End Sub

    ' The used block of a sheet (rows and columns from 1 to the last that holds text) as rows of cell texts.
    Function SheetRows(Grid1 As FlexCell.Grid) As List(Of String())
        Dim L As New List(Of String()), r, c, lr, lc As Integer
        For r = 1 To Grid1.Rows - 1
            For c = 1 To Grid1.Cols - 1
                If Grid1.Cell(r, c).Text <> "" Then
                    lr = r
                    lc = Math.Max(lc, c)
                End If
            Next
        Next
        For r = 1 To lr
            L.Add(New String(lc - 1) {})
            For c = 1 To lc
                L(r - 1)(c - 1) = Grid1.Cell(r, c).Text
            Next
        Next
        Return L
    End Function

    ' Puts a file at the top of the recent-file list: Filen(1..4) and the File menu items under Exit.
    Sub AddRecent(FileName As String)
        Dim i, j As Short
        j = 4
        For i = 1 To 4
            If Filen(i) = FileName Then j = i
        Next
        For i = j To 2 Step -1
            Filen(i) = Filen(i - 1)
        Next
        Filen(1) = FileName
        MDIForm1.RecentFile1ToolStripMenuItem.Text = Filen(1)
        MDIForm1.RecentFile2ToolStripMenuItem.Text = Filen(2)
        MDIForm1.RecentFile3ToolStripMenuItem.Text = Filen(3)
        MDIForm1.RecentFile4ToolStripMenuItem.Text = Filen(4)
    End Sub
End Module

Partial Module Module1
    ' Finds the text of the Search form in the active sheet, from the cell after the current one,
    ' row by row, starting again at the top; Mode 0 matches part of a cell, Mode 1 the whole cell.
    Public Sub GenSearch1(ByVal Mode As Short)
        Dim Grid1 As FlexCell.Grid
        Dim T, S As String
        Dim nc, n, k, i As Integer
        If Main Is Nothing Then Exit Sub
        Grid1 = MDIForm1.ActiveMdiChild.ActiveControl
        T = SearchFor.Text1.Text
        If Grid1 Is Nothing Or T = "" Then Exit Sub
        nc = Grid1.Cols - 1
        n = (Grid1.Rows - 1) * nc
        k = (Grid1.Row - 1) * nc + Grid1.Col - 1
        For i = 1 To n
            k = (k + 1) Mod n
            S = Grid1.Cell(k \ nc + 1, k Mod nc + 1).Text
            If IIf(Mode = 1, StrComp(S, T, CompareMethod.Text) = 0, InStr(1, S, T, CompareMethod.Text) > 0) Then
                Grid1.Row = k \ nc + 1
                Grid1.Col = k Mod nc + 1
                Exit Sub
            End If
        Next
        MsgBox("""" & T & """ not found.", vbInformation, "Search")
    End Sub
End Module

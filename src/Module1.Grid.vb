Partial Module Module1
    ' Hole ends worked out by ConvertXYZ for PlaceConvertText (1-based, as the data rows).
    Private EndX(), EndY(), EndZ() As Double

    ' The column map in DefCols order.
    Function MapCols() As Short()
        Return {SampleCol, NameCol, SymbolCol, ColorCol, XCol, YCol, ZCol, TopCol, BottCol, LengthCol, DatumCol, BearCol, InclCol, DataCol}
    End Function

    ' Reads the active sheet: row 0 of DataB holds the headings (grid row 1), data rows 1..Num are grid
    ' rows 2.. up to the first row with no sample ID. With AutoColor / AutoSymbol each rock name (NameCol)
    ' gets the next code 1..14 in order of first appearance, kept in DataB(ColorCol / SymbolCol, row).
    Public Sub ReadGrid()
        Dim G As FlexCell.Grid, i, j, k, MaxCol As Integer
        Dim Names As New List(Of String)
        Num = 0
        If Main Is Nothing Then Exit Sub
        G = CType(Main, Spread1).Grid1
        Do While Num + 2 < G.Rows AndAlso G.Cell(Num + 2, SampleCol).Text <> ""
            Num = Num + 1
        Loop
        MaxCol = Math.Max(G.Cols - 1, MapCols().Max())
        ReDim DataB(MaxCol, Num), Min1(Num), Min2(Num), Min3(Num), Color(Num)
        For j = 0 To Num
            For i = 1 To MaxCol
                DataB(i, j) = G.Cell(j + 1, i).Text
            Next
            If j > 0 Then
                If AutoColor Or AutoSymbol Then
                    k = Names.IndexOf(DataB(NameCol, j))
                    If k < 0 Then
                        Names.Add(DataB(NameCol, j))
                        k = Names.Count - 1
                    End If
                    If AutoColor Then DataB(ColorCol, j) = k Mod 14 + 1
                    If AutoSymbol Then DataB(SymbolCol, j) = k Mod 14 + 1
                End If
                Min1(j) = Val(DataB(XCol, j))
                Min2(j) = Val(DataB(YCol, j))
                Min3(j) = Val(DataB(ZCol, j))
                Color(j) = Val(DataB(ColorCol, j))
            End If
        Next
    End Sub

    ' Writes the automatic colour / symbol codes of the last ReadGrid into the sheet.
    Public Sub PlaceText()
        Dim j As Integer
        If Main Is Nothing Then Exit Sub
        With CType(Main, Spread1).Grid1
            For j = 1 To Num
                If AutoColor Then .Cell(j + 1, ColorCol).Text = DataB(ColorCol, j)
                If AutoSymbol Then .Cell(j + 1, SymbolCol).Text = DataB(SymbolCol, j)
            Next
        End With
    End Sub

    ' End of each hole from its collar (X, Y, Z), bearing (clockwise from north), inclination (down from
    ' horizontal; empty or 0 is vertical, as Section1.GetCoords reads it) and length.
    Public Sub ConvertXYZ()
        Dim j As Integer, B, D, L As Double
        ReDim EndX(Num), EndY(Num), EndZ(Num)
        For j = 1 To Num
            B = Val(DataB(BearCol, j))
            If B > 360 Or B < 0 Then B = 0
            D = Val(DataB(InclCol, j))
            If D >= 90 Or D = 0 Then
                D = 90
            ElseIf D <= -90 Then
                D = -90
            End If
            L = Val(DataB(LengthCol, j))
            B = B * Math.PI / 180
            D = D * Math.PI / 180
            EndX(j) = Min1(j) + L * Math.Cos(D) * Math.Sin(B)
            EndY(j) = Min2(j) + L * Math.Cos(D) * Math.Cos(B)
            EndZ(j) = Min3(j) - L * Math.Sin(D)
        Next
    End Sub

    ' Writes the hole ends into the columns "End X", "End Y", "End Z" after the column map (the same
    ' columns again on a later run), rounded to Prec1 decimals.
    Public Sub PlaceConvertText()
        Dim c, j As Integer
        If Main Is Nothing Then Exit Sub
        With CType(Main, Spread1).Grid1
            c = MapCols().Max() + 1
            Do While .Cell(1, c).Text <> "" And .Cell(1, c).Text <> "End X"
                c = c + 1
            Loop
            If c + 3 > .Cols Then .Cols = c + 3
            .Cell(1, c).Text = "End X"
            .Cell(1, c + 1).Text = "End Y"
            .Cell(1, c + 2).Text = "End Z"
            For j = 1 To Num
                .Cell(j + 1, c).Text = Math.Round(EndX(j), Prec1)
                .Cell(j + 1, c + 1).Text = Math.Round(EndY(j), Prec1)
                .Cell(j + 1, c + 2).Text = Math.Round(EndZ(j), Prec1)
            Next
        End With
    End Sub
End Module

''' <summary>
''' Tests the Edit, Search, Sort, Print Preview, headings and Window menus by clicking menu items,
''' then reading back grid cells, the system clipboard and shared module state. Each test runs
''' inside UI.Run and starts from UI.Fresh. When a click opens a dialog, its handler is queued with
''' UI.Answer first, because the dialog blocks until it is answered. Reply, Column and Heading are
''' helpers: Reply answers an input box, and Column and Heading flatten cells into one string so a
''' whole column or row 1 fits in one assertion.
''' </summary>
Public Class EditingTests
    ' Types T into the next InputBox and presses OK.
    Private Sub Reply(T As String)
        ' The handler fills the dialog's first TextBox and clicks its first Button, so it relies
        ' on OK being the first button in the dialog's Controls collection.
        UI.Answer(Sub(D)
                      D.Controls.OfType(Of TextBox).First.Text = T
                      D.Controls.OfType(Of Button).First.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Joins column C from row R1 to R2 inclusive with commas. For R1 = 2 and R2 = 4 the range
    ''' holds 4 - 2 + 1 = 3 rows, and empty cells become empty fields, as in ",a,b".
    ''' </summary>
    Private Function Column(G As FlexCell.Grid, C As Integer, R1 As Integer, R2 As Integer) As String
        Return String.Join(",", Enumerable.Range(R1, R2 - R1 + 1).Select(Function(r) G.Cell(r, C).Text))
    End Function

    Private Function Heading(G As FlexCell.Grid) As String
        ' Reads columns 1 to 20 of row 1 joined with "|". TrimEnd drops only the empty columns at
        ' the right, so empty columns in the middle stay visible, like the "||" before "Data" in
        ' the cross-section headings.
        Return String.Join("|", Enumerable.Range(1, 20).Select(Function(c) G.Cell(1, c).Text)).TrimEnd("|"c)
    End Function

    <Fact>
    Public Sub CutCopyPasteGoThroughTheSystemClipboard()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' As the assertions show, the first string lands in row 1 and each later one in
                   ' the next row, split on commas into columns, so "a" is at (2,1) and "b" at
                   ' (2,2).
                   Dim G = UI.Fill("", "a,b")
                   G.Row = 2
                   G.Col = 1
                   M.CopyToolStripMenuItem.PerformClick()
                   ' Trim allows for a line ending that the copied text may carry after the cell
                   ' value.
                   Assert.Equal("a", Clipboard.GetText().Trim())
                   G.Col = 2
                   M.CutToolStripMenuItem.PerformClick()
                   Assert.Equal("b", Clipboard.GetText().Trim())
                   ' Unlike Copy, Cut also empties the source cell.
                   Assert.Equal("", G.Cell(2, 2).Text)
                   ' Tabs split columns and CrLf splits rows, so pasting at (5,1) puts x and y
                   ' across row 5 and z at (6,1).
                   Clipboard.SetText("x" & vbTab & "y" & vbCrLf & "z" & vbCrLf)
                   G.Row = 5
                   G.Col = 1
                   M.PasteToolStripMenuItem.PerformClick()
                   Assert.Equal("x,y,z", G.Cell(5, 1).Text & "," & G.Cell(5, 2).Text & "," & G.Cell(6, 1).Text)
                   ' With a section window in front there is no grid to act on, and the clipboard stays as it was.
                   UI.Section(True, {})
                   M = UI.MainWindow()
                   ' A known value, so a change by any of the three commands would fail the
                   ' assertion below.
                   Clipboard.SetText("kept")
                   For Each Item In {M.CutToolStripMenuItem, M.CopyToolStripMenuItem, M.PasteToolStripMenuItem}
                       Item.PerformClick()
                   Next
                   Assert.Equal("kept", Clipboard.GetText())
                   UI.CloseSections()
               End Sub)
    End Sub

    <Fact>
    Public Sub InsertAndDeleteRowsMoveTheRowsBelow()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.Fill("", "a", "b")
                   G.Row = 2
                   ' Inserting at row 2 pushes a and b down to rows 3 and 4 and leaves row 2
                   ' empty. The fresh sheet's 101 rows become 102.
                   M.InsertRowToolStripMenuItem.PerformClick()
                   Assert.Equal(",a,b", Column(G, 1, 2, 4))
                   Assert.Equal(102, G.Rows)
                   ' G.Row is still 2, so this deletes the empty inserted row, lifts a and b back,
                   ' and returns the count to 101.
                   M.DeleteRowToolStripMenuItem.PerformClick()
                   Assert.Equal("a,b", Column(G, 1, 2, 3))
                   Assert.Equal(101, G.Rows)
               End Sub)
    End Sub

    <Fact>
    Public Sub SetNumberOfRowsTakesOnlyANewCountInRange()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.ActiveGrid()
                   ' Typing 50 yields G.Rows = 51, one more than the typed count.
                   Reply("50")
                   M.SetNumberOfRowsToolStripMenuItem.PerformClick()
                   Assert.Equal(51, G.Rows)
                   ' None of these changes the count: abc is not a number, 0 and 10000001 are
                   ' outside the accepted range, and 51 is the value G.Rows already reports.
                   For Each T In {"abc", "0", "10000001", "51"}
                       Reply(T)
                       M.SetNumberOfRowsToolStripMenuItem.PerformClick()
                       Assert.Equal(51, G.Rows)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub EditCommandsWithNoSpreadsheetDoNothing()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' After Close All no sheet is open, so every following command runs with no
                   ' active grid.
                   M.CloseAllToolStripMenuItem.PerformClick()
                   ' None of them fails for want of a spreadsheet.
                   For Each Item In {M.CutToolStripMenuItem, M.CopyToolStripMenuItem, M.PasteToolStripMenuItem, M.DeleteRowToolStripMenuItem,
                                     M.InsertRowToolStripMenuItem, M.SetNumberOfRowsToolStripMenuItem, M.InsertCrossSectionHeadingsToolStripMenuItem, M.mnuPrintPreview}
                       Item.PerformClick()
                   Next
                   ' Search and Sort open their own dialogs, so they are driven through those
                   ' dialogs' buttons rather than only clicked.
                   M.SearchToolStripMenuItem.PerformClick()
                   Forms.SearchFor.Text1.Text = "a"
                   Forms.SearchFor.cmdFind.PerformClick()
                   Forms.SearchFor.Close()
                   M.SortToolStripMenuItem.PerformClick()
                   Forms.Sort1.cmdOK.PerformClick()
                   ' Nor does any of them open a window.
                   Assert.Empty(M.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchSelectsTheNextMatchingCell()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.ActiveGrid()
                   ' "granite" has to find "Granite" and "granite dyke", so matching here ignores
                   ' case and accepts a part of a cell.
                   G.Cell(2, 2).Text = "Granite"
                   G.Cell(4, 3).Text = "granite dyke"
                   M.SearchToolStripMenuItem.PerformClick()
                   Dim S = Forms.SearchFor
                   S.Text1.Text = "granite"
                   S.cmdFind.PerformClick()
                   Assert.Equal({2, 2}, {G.Row, G.Col})
                   ' A second Find carries on past (2,2) to the next match, (4,3).
                   S.cmdFind.PerformClick()
                   Assert.Equal({4, 3}, {G.Row, G.Col})
                   G.Row = 3
                   S.Check1.Checked = True
                   ' With Check1 ticked, Find from row 3 lands on (2,2) instead of (4,3).
                   S.cmdFind.PerformClick()
                   Assert.Equal({2, 2}, {G.Row, G.Col})
                   ' GenNew adds a new, empty sheet. Find then ends in a dialog titled Search,
                   ' which the queued handler records and closes.
                   Module1.GenNew()
                   Dim Title = ""
                   UI.Answer(Sub(D)
                                 Title = D.Text
                                 D.Close()
                             End Sub)
                   S.cmdFind.PerformClick()
                   Assert.Equal("Search", Title)
                   S.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SortOrdersTheDataRowsNumbersAsNumbers()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Values in column 2 are 10, 9, blank, x, 100 and blank. Cell (7,3) holds "e"
                   ' for row E so it can be checked whether the whole row moves with its key.
                   Dim G = UI.Fill("ID,Value", "A,10", "B,9", ",", "C,x", "D,100", "E,")
                   G.Cell(7, 3).Text = "e"
                   M.SortToolStripMenuItem.PerformClick()
                   ' Combo1 lists the columns with their row-1 headings, so index 1 is column 2,
                   ' "Value".
                   Assert.Equal("Column 2   Value", Forms.Sort1.Combo1.Items(1))
                   Forms.Sort1.Combo1.SelectedIndex = 1
                   Forms.Sort1.cmdOK.PerformClick()
                   ' Ascending gives B 9, A 10, D 100: numbers compare as numbers, since as text
                   ' "100" would sort before "9". Text C x follows, then E with a blank value, and
                   ' the fully empty row goes last. Row 1 stays in place.
                   Assert.Equal("ID,B,A,D,C,E,", Column(G, 1, 1, 7))
                   M.SortToolStripMenuItem.PerformClick()
                   Forms.Sort1.Combo1.SelectedIndex = 1
                   ' Option2 reverses the order, giving C, D, A, B. E and the empty row still stay
                   ' at the bottom.
                   Forms.Sort1.Option2.Checked = True
                   Forms.Sort1.cmdOK.PerformClick()
                   Assert.Equal("ID,C,D,A,B,E,", Column(G, 1, 1, 7))
                   ' E moved from row 7 to row 6, and its "e" in column 3 moved with it.
                   Assert.Equal("e", G.Cell(6, 3).Text)
                   ' Sorting a sheet with no data leaves rows 1 to 3 empty and raises nothing.
                   G = Module1.NewSheet("Plot-Empty")
                   M.SortToolStripMenuItem.PerformClick()
                   Forms.Sort1.cmdOK.PerformClick()
                   Assert.Equal(",,", Column(G, 1, 1, 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsReportPagesWithTheReportSetup()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.ActiveGrid()
                   For r = 1 To 80
                       G.Cell(r, 1).Text = "R" & r
                   Next
                   ' FState is indexed by the numeric value of the active child's Tag. Setting
                   ' GraphType to a Report type makes preview use the report page setup.
                   Module1.FState(Val(M.ActiveMdiChild.Tag)).GraphType = "Report-Limestones"
                   Dim Seen = ""
                   ' The handler records the window title and whether the page image is wider than
                   ' tall, which is what True means in the expected string.
                   UI.Answer(Sub(D)
                                 Dim Page = D.Controls.OfType(Of PictureBox).First.Image
                                 Seen = D.Text & " " & (Page.Width > Page.Height)
                                 D.Close()
                             End Sub)
                   M.mnuPrintPreview.PerformClick()
                   Assert.Equal("Print Preview - page 1 True", Seen)
                   Dim P = G.PageSetup
                   ' These margins, the zoom of 90 and the four flags are what the report preview
                   ' leaves in the grid's PageSetup.
                   Assert.Equal({0.5F, 0.5F, 90}, {P.LeftMargin, P.TopMargin, P.Zoom})
                   Assert.True(P.Landscape And P.CenterHorizontally And P.CenterVertically And P.PrintGridLines)
                   UI.Answer(Sub(D) D.Close())
                   ' The toolbar preview button leaves Zoom at 100 rather than the report's 90.
                   M.butPrintPreview.PerformClick()
                   Assert.Equal(100, P.Zoom)
               End Sub)
    End Sub

    <Fact>
    Public Sub HeadingsGoIntoRowOneAndCrossSectionUsesTheColumnMap()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.ActiveGrid()
                   M.InsertDrillholeHeadingsToolStripMenuItem.PerformClick()
                   Assert.Equal("ID #|Name|Symbol|Color|Easting|Northing|Data", Heading(G))
                   ' XY headings replace only columns 5 to 7 and set the status label to XY Plot.
                   M.InsertXYHeadingsToolStripMenuItem.PerformClick()
                   Assert.Equal("ID #|Name|Symbol|Color|X|Y|Z", Heading(G))
                   Assert.Equal("XY Plot", M.ToolStripStatusLabel1.Text)
                   ' DataCol = 15 places "Data" in column 15 and leaves columns 13 and 14 empty,
                   ' seen as "||" in the heading string. These headings also set the sheet's
                   ' GraphType.
                   Module2.DataCol = 15
                   M.InsertCrossSectionHeadingsToolStripMenuItem.PerformClick()
                   Assert.Equal("Sample #|Name|Symbol|Color|X|Y|Top|Bottom|Length|Datum|Bearing|Inclination|||Data", Heading(G))
                   Assert.Equal("Cross Section", Module1.FState(Val(M.ActiveMdiChild.Tag)).GraphType)
               End Sub)
    End Sub

    <Fact>
    Public Sub WindowMenuArrangesListsAndClosesAll()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Module1.GenNew()
                   Module1.GenNew()
                   Dim C = M.MdiChildren
                   M.TileVerticalToolStripMenuItem.PerformClick()
                   ' With three windows, tiling vertically gives three distinct Left values, and
                   ' tiling horizontally gives three distinct Top values.
                   Assert.Equal(3, C.Select(Function(x) x.Left).Distinct().Count())
                   M.TileHorizontalToolStripMenuItem.PerformClick()
                   Assert.Equal(3, C.Select(Function(x) x.Top).Distinct().Count())
                   Dim N = 0
                   ' The handler records how many windows the list shows, selects the first and
                   ' confirms.
                   UI.Answer(Sub(D)
                                 Dim L = CType(D, WindowList1)
                                 N = L.List1.Items.Count
                                 L.List1.SelectedIndex = 0
                                 L.cmdOK.PerformClick()
                             End Sub)
                   M.ListToolStripMenuItem.PerformClick()
                   Assert.Equal(3, N)
                   ' Choosing entry 0 activates C(0) and also makes it Module1.Main.
                   Assert.Same(C(0), M.ActiveMdiChild)
                   Assert.Same(C(0), Module1.Main)
                   ' Edit > Copy acts on the grid of the sheet chosen in the list.
                   Dim G = CType(C(0), Spread1).Grid1
                   G.Cell(2, 1).Text = "chosen"
                   G.Row = 2
                   G.Col = 1
                   M.CopyToolStripMenuItem.PerformClick()
                   Assert.Equal("chosen", Clipboard.GetText().Trim())
                   ' Close All empties MdiChildren and sets Module1.Main back to Nothing.
                   M.CloseAllToolStripMenuItem.PerformClick()
                   Assert.Empty(M.MdiChildren)
                   Assert.Null(Module1.Main)
               End Sub)
    End Sub
End Class

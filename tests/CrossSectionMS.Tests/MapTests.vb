''' <summary>
''' Tests the drill hole map. Holes are typed into a fresh sheet, then Plot &gt; Drill Hole/Sample
''' Map and XYOpt's OK open XYGraph1 alongside the DataTable1 hole table. The tests then read the
''' chart series, the shared hole arrays and the table. Sheet, OpenMap and FourHoles build on each
''' other. Picks made with DoubleClick feed the section button and the pick line, and they are
''' cleared when the map closes.
''' </summary>
Public Class MapTests
    ' Holes typed into a fresh sheet: ID, Name, Symbol, Color, Easting, Northing (rows 2 on, Enter moving right).
    Private Function Sheet(ParamArray Holes() As String) As MDIForm1
        Dim M = UI.Fresh()
        Dim G = UI.ActiveGrid()
        ' Move Right comes first, so each ~ in a hole string steps to the next column of the same
        ' row.
        M.MoveRightToolStripMenuItem.PerformClick()
        For r = 0 To Holes.Length - 1
            ' Row 1 is left for headings, so hole r goes to row r + 2.
            G.Row = r + 2
            G.Col = 1
            UI.Type(Holes(r))
        Next
        Return M
    End Function

    ' Plot > Drill Hole/Sample Map, then XYOpt's OK.
    Private Function OpenMap(M As MDIForm1) As XYGraph1
        M.DrillHoleSampleMapToolStripMenuItem.PerformClick()
        UI.Pump()
        Forms.XYOpt.OKButton.PerformClick()
        UI.Pump(300)
        Return Forms.XYGraph1
    End Function

    Private Function FourHoles() As XYGraph1
        ' The fourth hole's colour code is 99, while the others use 2, 3 and 13.
        Return OpenMap(Sheet("DH1~Granite~1~2~100~200~", "DH2~Granite~2~3~300~250~", "DH3~Schist~3~13~200~400~", "DH4~Schist~4~99~400~100~"))
    End Function

    <Fact>
    Public Sub MapShowsOnePointPerHoleAtItsPlaceInItsColour()
        UI.Run(Sub()
                   Dim Map = FourHoles()
                   Dim X() = {100, 300, 200, 400}
                   Dim Y() = {200, 250, 400, 100}
                   ' Palette slots expected for each hole: the typed code, except the fourth
                   ' hole's 99, which is expected as slot 5.
                   Dim C() = {2, 3, 13, 5}
                   Assert.True(Map.Visible)
                   Assert.Same(Forms.MDIForm1, Map.MdiParent)
                   Assert.True(Forms.DataTable1.Visible)
                   ' The hole table fills the window inside its borders.
                   Forms.DataTable1.Size = New Size(300, 400)
                   Assert.Equal(Forms.DataTable1.ClientSize, Forms.DataTable1.Grid1.Size)
                   Assert.Equal(4, Map.Points1.Count)
                   Assert.Equal(4, Numg)
                   Assert.Equal(4, GlobNumHoles)
                   Assert.Equal("DH3", GlobHoleID(3))
                   ' Minimum 100 is the smallest easting and maximum 400 the largest northing, so
                   ' the axes fit the data extents.
                   Assert.Equal(100.0, Map.TChart1.Axes.Bottom.Minimum)
                   Assert.Equal(400.0, Map.TChart1.Axes.Left.Maximum)
                   ' Each point's chart position is read back as a pixel from the rendered bitmap,
                   ' so the check covers the painted colour and not only the series data.
                   Dim B As New Bitmap(Map.TChart1.Width, Map.TChart1.Height)
                   Map.TChart1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
                   For i = 0 To 3
                       ' ColSet1 holds OLE colours, so they are converted and compared by ARGB
                       ' value.
                       Assert.Equal(ColorTranslator.FromOle(ColSet1(C(i))).ToArgb(), Map.Points1.Colors(i).ToArgb())
                       Assert.Equal(ColorG(i), Map.Points1.Colors(i))
                       Assert.Equal("DH" & i + 1, SampleG(i))
                       Assert.Equal(Map.Points1.Colors(i).ToArgb(), B.GetPixel(Map.Points1.CalcXPosValue(X(i)), Map.Points1.CalcYPosValue(Y(i))).ToArgb())
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectingARowMarksThatHoleRedAndRestoresThePrevious()
        UI.Run(Sub()
                   Dim Map = FourHoles()
                   Dim G = Forms.DataTable1.Grid1
                   G.Row = 3
                   ' Table row 3 is DH3, point index 2. Selecting it paints that point red. Moving
                   ' to row 2 gives DH3 back its ColorG colour and reds DH2 at index 1.
                   Assert.Equal(Drawing.Color.Red, Map.Points1.Colors(2))
                   G.Row = 2
                   Assert.Equal(ColorG(2), Map.Points1.Colors(2))
                   Assert.Equal(Drawing.Color.Red, Map.Points1.Colors(1))
               End Sub)
    End Sub

    Private Sub DoubleClick(Row As Integer)
        Dim G = Forms.DataTable1.Grid1
        G.Row = Row
        ' UI.Raise calls the grid's OnDoubleClick directly, acting on whatever row was just
        ' selected.
        UI.Raise(G, "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DoubleClicksPickHolesAndDrawThePickLineOnceEach()
        UI.Run(Sub()
                   Dim Map = FourHoles()
                   DoubleClick(2)
                   DoubleClick(4)
                   DoubleClick(4)
                   ' Rows 2, 4 and 4 pick DH2 and DH4. The repeated row 4 adds nothing, so the
                   ' count is 2 and the pick IDs start at index 1.
                   Assert.Equal(2, GlobSelHoles)
                   Assert.Equal("DH2", GlobSelHoleID(1))
                   Assert.Equal("DH4", GlobSelHoleID(2))
                   ' Two picks draw exactly one line. It starts at DH4's easting 400 and ends at
                   ' DH2's northing 250.
                   Assert.Equal(1, Map.DrawLine7.Lines.Count)
                   Assert.Equal(400.0, Map.DrawLine7.Lines(0).StartPos.X)
                   Assert.Equal(250.0, Map.DrawLine7.Lines(0).EndPos.Y)
               End Sub)
    End Sub

    <Fact>
    Public Sub SectionOfPickedHolesNeedsTwoPicksThenGoesToSectionOptions()
        UI.Run(Sub()
                   Dim Map = FourHoles()
                   Dim Said = False
                   DoubleClick(3)
                   ' Set beforehand so the test can show that a single pick leaves it alone and
                   ' the two-pick path clears it.
                   PlotFile1 = True
                   UI.Answer(Sub(D)
                                 Said = True
                                 D.DialogResult = DialogResult.OK
                             End Sub)
                   Map.SectionButton.PerformClick()
                   Assert.True(Said)
                   Assert.True(PlotFile1)
                   DoubleClick(5)
                   ' With a second pick, the button clears PlotFile1 and opens SectOpt1 instead of
                   ' showing a message.
                   Map.SectionButton.PerformClick()
                   UI.Pump()
                   Assert.False(PlotFile1)
                   Assert.True(Forms.SectOpt1.Visible)
                   Forms.SectOpt1.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheMapClosesTheTableAndClearsThePicks()
        UI.Run(Sub()
                   Dim Map = FourHoles()
                   Dim T = Forms.DataTable1
                   DoubleClick(2)
                   Assert.Equal(1, GlobSelHoles)
                   ' Closing the map also disposes the table and resets the pick count to 0.
                   Map.Close()
                   UI.Pump()
                   Assert.True(T.IsDisposed)
                   Assert.Equal(0, GlobSelHoles)
               End Sub)
    End Sub

    <Fact>
    Public Sub NoSheetOrNoRowsOpensNoMap()
        UI.Run(Sub()
                   Dim Said = 0
                   ' The first pass uses a sheet with no hole rows. The second runs after the
                   ' sheet is closed and Module1.Main is Nothing. Each pass shows exactly one
                   ' message, answered OK, and opens no map.
                   Dim M = Sheet()
                   For i = 1 To 2
                       UI.Answer(Sub(D)
                                     Said += 1
                                     D.DialogResult = DialogResult.OK
                                 End Sub)
                       Assert.False(OpenMap(M).Visible)
                       Assert.Equal(i, Said)
                       If i = 1 Then
                           M.ActiveMdiChild.Close()
                           UI.Pump()
                           Assert.Null(Module1.Main)
                       End If
                   Next
                   Forms.XYOpt.Close()
               End Sub)
    End Sub
End Class

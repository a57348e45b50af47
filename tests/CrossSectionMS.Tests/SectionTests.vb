
Public Class SectionTests
    Implements IDisposable

    ' Section windows left open would ask "Close Cross Section?" when the next test restarts the program.
    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Run(AddressOf UI.CloseSections)
    End Sub

    ' Four holes, DH4 in two intervals: ID, name, symbol, colour code, X, Y, top, bottom, length, datum, bearing, inclination.
    Private ReadOnly Holes() As String = {"ID #,Name,Symbol,Color,Easting,Northing,Top,Bottom,Length,Datum,Bearing,Incl",
        "DH1,Granite,1,3,1000,5000,0,100,100,350,0,90", "DH2,Basalt,1,13,1100,5020,0,80,80,340,90,60",
        "DH3,Granite,1,3,1200,4990,0,120,120,360,270,45", "DH4,Basalt,1,13,1300,5010,0,50,50,330,0,90",
        "DH4,Basalt,1,13,1300,5010,50,100,50,330,0,90"}

    ' The hole labels shown on the chart.
    Private Function Labels(F As Section1) As String
        Dim L As New List(Of String)
        Try
            For i = 0 To 999
                Dim T = TryCast(F.TChart1.Tools(i), RectangleTool)
                If T IsNot Nothing AndAlso T.Active AndAlso T.Text <> "" Then L.Add(T.Text)
            Next
        Catch ex As ArgumentOutOfRangeException
        End Try
        Return String.Join(",", L)
    End Function

    Private Sub Line(F As Section1, i As Integer, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        Dim L = F.DrawLine2.Lines(i)
        Assert.Equal({x1, y1, x2, y2}, {L.StartPos.X, L.StartPos.Y, L.EndPos.X, L.EndPos.Y}, New CloseEnough)
    End Sub

    ' Values within 0.01 of each other count as equal.
    Private Class CloseEnough
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(a As Double, b As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            Return Math.Abs(a - b) < 0.01
        End Function
        Public Overloads Function GetHashCode(a As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            Return 0
        End Function
    End Class

    <Fact>
    Public Sub EastingDepthSectionDrawsEachHoleFromItsCollar()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {}, Holes)
                   Assert.Equal("Section-UNNAMED 1", F.Text)
                   Assert.Equal("DH1,DH2,DH3,DH4", Labels(F))
                   ' ends x 1000, 1140, 1284.85, 1300: section start 1000 - 30; no topography, so collars at depth 0
                   Line(F, 1, 130, 0, 170, 69.28)
                   Line(F, 2, 230, 0, 314.85, 84.85)
                   ' 5 traces, 4 collar ticks a hole, ground line in 5 pieces
                   Assert.Equal(26, F.DrawLine2.Lines.Count)
                   Assert.True(F.TChart1.Axes.Left.Inverted)
                   Assert.Equal(0, F.TChart1.Axes.Bottom.Minimum)
                   Assert.Equal(360, F.TChart1.Axes.Bottom.Maximum, 2)
                   Assert.Equal("Depth (m)", F.TChart1.Axes.Left.Title.Text)
                   Assert.Equal("Distance along Easting (m)", F.TChart1.Axes.Bottom.Title.Text)
                   F.Width = F.Width + 100
                   UI.Pump()
                   Assert.Equal(F.Width, F.TChart1.Width)
                   ' On the topographic scale a hole drilled upwards from the lowest collar, 30 below the highest,
                   ' ends 5.36 above the highest.
                   F = UI.Section(True, {False, True}, Holes.Concat({"DH5,Basalt,1,13,1200,5000,0,50,50,330,0,-45"}).ToArray())
                   Line(F, 5, 230, 30, 265.36, -5.36)
               End Sub)
    End Sub

    <Fact>
    Public Sub NorthingElevationSectionProjectsTheBearing()
        UI.Run(Sub()
                   Dim F = UI.Section(False, {True, True, True}, Holes)
                   Assert.Equal("DH1,DH2,DH3,DH4", Labels(F))
                   ' collars along northing from 4990 - 3; DH2 dips east, so it drops straight down in this section
                   Line(F, 0, 13, 350, 13, 250)
                   Line(F, 1, 33, 340, 33, 270.72)
                   Assert.False(F.TChart1.Axes.Left.Inverted)
                   Assert.Equal("Elevation (m)", F.TChart1.Axes.Left.Title.Text)
                   ' With true dip as well, it still drops straight down.
                   F = UI.Section(False, {True, True, True, True}, Holes)
                   Line(F, 1, 33, 340, 33, 270.72)
                   ' Without bearing, every hole leans along the section: DH2 by 40 (80 at 60 degrees), DH3 by 84.85,
                   ' so the section starts 8.49 before DH3's collar and DH2's collar is at 5020 - 4981.51.
                   F = UI.Section(False, {True, True, False}, Holes)
                   Line(F, 1, 38.49, 340, 78.49, 270.72)
                   ' DH4's second interval goes on down from the first.
                   Line(F, 4, 28.49, 280, 28.49, 230)
               End Sub)
    End Sub

    <Fact>
    Public Sub HolesPickedOnTheMapPlotTheSameWay()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   GlobNumHoles = 3
                   GlobSelHoles = 2
                   GlobHoleID = {"", "A", "B", "C"}
                   GlobSelHoleID = {"", "C", "A"}
                   GlobSectX = {0, 10, 20, 40}
                   GlobSectY = {0, 0, 0, 0}
                   GlobSEctZ = {0, 0, 0, 0}
                   GlobBear = {0, 0, 0, 0}
                   GlobIncl = {0, 90, 90, 90}
                   GlobLength = {0, 30, 30, 60}
                   GlobDatum = {0, 0, 0, 0}
                   GlobColor = {0, 1, 2, 3}
                   GlobName = {"", "", "", ""}
                   Module1.Color = New Integer(3) {}
                   PlotFile1 = False
                   Dim F = UI.PlotSection(M, True, True)
                   Assert.Equal("C,A", Labels(F))
                   Line(F, 0, 33, 0, 33, 60)
                   Line(F, 1, 3, 0, 3, 30)
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsSayWhenThereIsNothingToPlot()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   UI.Answer(DialogResult.OK)
                   Assert.Null(UI.PlotSection(M, True, False))
                   Assert.Equal(0, Num)
                   M.ActiveMdiChild.Close()
                   UI.Pump()
                   UI.Answer(DialogResult.OK)
                   UI.PlotSection(M, True, False)
                   Assert.Empty(M.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseAsksFirst()
        UI.Run(Sub()
                   Dim F = UI.Section(True, {False, True}, Holes)
                   UI.Answer(DialogResult.No)
                   F.CloseToolStripMenuItem.PerformClick()
                   UI.Pump()
                   Assert.False(F.IsDisposed)
                   UI.Answer(DialogResult.Yes)
                   F.CloseToolStripMenuItem.PerformClick()
                   UI.Pump()
                   Assert.True(F.IsDisposed)
               End Sub)
    End Sub
End Class

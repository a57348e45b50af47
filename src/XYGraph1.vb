' The drill hole/sample map: one point per sheet row at its X and Y, with the hole table (DataTable1) beside it.
Public Class XYGraph1
    Inherits Form
    Friend WithEvents TChart1 As Steema.TeeChart.TChart
    Friend WithEvents Points1 As Steema.TeeChart.Styles.Points
    Friend DrawLine7, DrawLine2 As Steema.TeeChart.Tools.DrawLine
    Friend ToolStrip1 As New ToolStrip
    Friend WithEvents SectionButton As New ToolStripButton("Cross Section of Picked Holes")
    Private WithEvents Table1 As DataTable1
    ''' <summary>
    ''' Holds the pointer style of each map point, 0-based and parallel to Points1's values, and is
    ''' read by Points1_GetPointerStyle.
    ''' </summary>
    Dim Symb() As Integer

    Public Sub New()
        TChart1 = New Steema.TeeChart.TChart()
        Points1 = New Steema.TeeChart.Styles.Points()
        TChart1.Series.Add(Points1)
        DrawLine7 = New Steema.TeeChart.Tools.DrawLine()
        DrawLine2 = New Steema.TeeChart.Tools.DrawLine()
        TChart1.Tools.Add(DrawLine7)
        TChart1.Tools.Add(DrawLine2)
        DrawLine7.EnableDraw = False
        DrawLine2.EnableDraw = False
        TChart1.Legend.Visible = False
        TChart1.Dock = DockStyle.Fill
        ToolStrip1.Items.Add(SectionButton)
        Controls.Add(TChart1)
        Controls.Add(ToolStrip1)
        Size = New Size(640, 560)
    End Sub

    ' Fills the map points (0-based, for DataTable1) and the hole list (1-based, for Section1) from ReadGrid's rows.
    Private Sub XYGraph1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim J, K As Integer
        ' Takes the sheet caption's text after its first "-". With no "-", InStr gives 0 and Mid
        ' starts at 1, so the whole caption is used.
        Text = "Map-" & Mid(Main.Text, InStr(Main.Text, "-") + 1)
        Numg = Num
        GlobNumHoles = Num
        ' These arrays are 0-based with Num entries, as DataTable1 reads them. Num must be at
        ' least 1, which XYOpt checks before opening the map.
        ReDim SampleG(Num - 1), Min1g(Num - 1), Min2g(Num - 1), Min3g(Num - 1), ColorG(Num - 1), Symb(Num - 1)
        ' These arrays are 1-based for Section1, and index 0 is left unused.
        ReDim GlobHoleID(Num), GlobName(Num), GlobSectX(Num), GlobSectY(Num), GlobSEctZ(Num), GlobBear(Num), GlobIncl(Num), GlobLength(Num), GlobDatum(Num), GlobColor(Num)
        For J = 1 To Num
            SampleG(J - 1) = DataB(SampleCol, J)
            Min1g(J - 1) = Min1(J)
            Min2g(J - 1) = Min2(J)
            Min3g(J - 1) = Min3(J)
            ' Codes outside 1 to 14 become 5, as in Section1's GetColors and ConvertSymbol.
            K = Color(J)
            If K < 1 Or K > 14 Then K = 5
            ' The sheet's colour code selects an OLE colour from ColSet1, which is converted for
            ' the chart.
            ColorG(J - 1) = ColorTranslator.FromOle(ColSet1(K))
            K = Val(DataB(SymbolCol, J))
            If K < 1 Or K > 14 Then K = 5
            ' Codes 1 to 8 give pointer styles 0 to 7, and codes 9 to 14 wrap around. For example,
            ' code 10 gives 9 Mod 8 = 1, the same style as code 2.
            Symb(J - 1) = (K - 1) Mod 8
            GlobHoleID(J) = Trim(SampleG(J - 1))
            GlobName(J) = DataB(DataCol, J)
            GlobSectX(J) = Min1(J)
            GlobSectY(J) = Min2(J)
            GlobSEctZ(J) = Min3(J)
            GlobBear(J) = Val(DataB(BearCol, J))
            GlobIncl(J) = Val(DataB(InclCol, J))
            GlobLength(J) = Val(DataB(LengthCol, J))
            GlobDatum(J) = Val(DataB(DatumCol, J))
            GlobColor(J) = Color(J)
            ' Each point is placed at its X and Y, labelled with its sample ID (shown when Marks
            ' are visible), and drawn in its colour.
            Points1.Add(Min1(J), Min2(J), SampleG(J - 1), ColorG(J - 1))
        Next
        TChart1.Header.Text = Title11
        TChart1.Axes.Bottom.Title.Text = AxesTitle(0)
        TChart1.Axes.Left.Title.Text = AxesTitle(1)
        TChart1.Axes.Top.Visible = False
        TChart1.Axes.Right.Visible = False
        For Each A As Steema.TeeChart.Axis In {TChart1.Axes.Bottom, TChart1.Axes.Left}
            ' Both axes are padded at each end so edge points are not drawn on the axis lines.
            A.MinimumOffset = 24
            A.MaximumOffset = 24
        Next
        Points1.Marks.Visible = DisplayLabels1
        Points1.Pointer.HorizSize = SymbSize1 / 2
        Points1.Pointer.VertSize = SymbSize1 / 2
        ' The table takes the map's height and sits against its right edge.
        Table1 = DataTable1
        Table1.MdiParent = MDIForm1
        Table1.Show()
        Table1.SetBounds(Right, Top, 560, Height)
    End Sub

    Private Sub Points1_GetPointerStyle(sender As Object, e As Steema.TeeChart.Styles.GetPointerStyleEventArgs) Handles Points1.GetPointerStyle
        ' e.ValueIndex is the point's 0-based index, matching Symb.
        e.Style = Symb(e.ValueIndex)
    End Sub

    ' The section of the holes picked in DataTable1 goes through Plot > Cross Section's path with the picks as its data.
    Private Sub SectionButton_Click(sender As Object, e As EventArgs) Handles SectionButton.Click
        ' GlobSelHoles counts the holes picked in the table and is reset to 0 when either window
        ' closes.
        If GlobSelHoles < 2 Then
            MsgBox("Double-click at least two holes in the Data Table first.", MsgBoxStyle.Exclamation, "Cross Section")
            Exit Sub
        End If
        ' With PlotFile1 False, Section1.GetSymbData does not read symbol codes from the sheet.
        PlotFile1 = False
        SectOpt1.Show()
    End Sub

    ' Closing the map or its table closes the other and clears the picks.
    Private Sub XYGraph1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed, Table1.FormClosed
        Dim T As Form = Table1
        ' Table1 is cleared before either window is closed, which detaches its event. The second
        ' window's closing then neither calls this handler again nor closes anything twice.
        Table1 = Nothing
        GlobSelHoles = 0
        If sender Is T Then
            Close()
        ElseIf T IsNot Nothing Then
            T.Close()
        End If
    End Sub
End Class

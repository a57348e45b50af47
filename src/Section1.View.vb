' Section window, Options menu: border size, tick marks, grid, axes fonts, title and chart editor, and
' the inputs of the symbol legend and of Resize Plot(s).
Partial Public Class Section1
    ' Border sizes 2, 4 and 5, like items 5 and 7: the clicked item is ticked and its place is the size.
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click, ToolStripMenuItem8.Click, ToolStripMenuItem9.Click
        Dim Items() As ToolStripMenuItem = {ToolStripMenuItem5, ToolStripMenuItem6, ToolStripMenuItem7, ToolStripMenuItem8, ToolStripMenuItem9}
        For Each Item In Items
            Item.Checked = Item Is sender
        Next
        Module1.BordSize1 = Array.IndexOf(Items, sender) + 1
        InitXY()
        Size_ChangedBU()
    End Sub

    ' InitXY shows the ticks and tick labels of the vertical axes by this item's check mark.
    Private Sub TickMarksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TickMarksToolStripMenuItem.Click
        TickMarksToolStripMenuItem.Checked = Not TickMarksToolStripMenuItem.Checked
        InitXY()
        Size_ChangedBU()
    End Sub

    Private Sub ShowGridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowGridToolStripMenuItem.Click
        DisplayGrid()
    End Sub

    ' The font of the axes' numbers (AxesFont*, which InitXY applies); Axes Font sets the titles' font.
    Private Sub AxesLabelFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AxesLabelFontToolStripMenuItem.Click
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        TakeFont(AxesFont1, AxesFontSize1, AxesFontItalic1, AxesFontBold1, AxesFontUnderline1, AxesFontStrikeOut1)
        InitXY()
        Size_ChangedBU()
    End Sub

    ' The font chosen in FontDialog1 into one set of axes font settings (the titles' or the numbers').
    Sub TakeFont(ByRef Name As String, ByRef Size As Single, ByRef Italic As Boolean, ByRef Bold As Boolean, ByRef Underline As Boolean, ByRef StrikeOut As Boolean)
        Name = FontDialog1.Font.Name
        Size = FontDialog1.Font.Size
        Italic = FontDialog1.Font.Italic
        Bold = FontDialog1.Font.Bold
        Underline = FontDialog1.Font.Underline
        StrikeOut = FontDialog1.Font.Strikeout
    End Sub

    Private Sub SetTitleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetTitleToolStripMenuItem.Click
        Dim T As String = InputBox("Title of the section:", "Set Title", SectTitle)
        If T = "" Then Exit Sub
        SectTitle = T
        PlotTitle()
    End Sub

    Private Sub ChartEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChartEditorToolStripMenuItem.Click
        Dim F As New Form With {.Text = "Chart Editor", .ClientSize = New Size(320, 480)}
        F.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = TChart1})
        F.Show()
    End Sub

    ' The legend's inputs from the plotted points, from index 0 as GetNumSymbols2 reads them: the
    ' character of the sheet's symbol code (ConvertSymbol) in the symbol font, and the point's colour.
    Sub GetSymbData()
        numpts = NumSets
        ReDim SymbNo(numpts), Symb(numpts), Symbcn2(numpts), SymbName(numpts), Symbclr(numpts)
        For i As Integer = 1 To numpts
            If PlotFile1 Then SymbNo(i) = Val(DataB(SymbolCol, i))
            ConvertSymbol(i)
            Symbcn2(i - 1) = Symb(i)
            SymbName(i - 1) = GlobPatFont
            Symbclr(i - 1) = ColArr(i)
        Next
    End Sub

    ' The chart's present size is the plot size Resize Plot starts from: XplotSizeB x YplotSizeB pixels,
    ' XplotSize x YplotSize cm.
    Sub KeepPlotSize()
        GetPapsize5()
        XplotSizeB = TChart1.Width
        YplotSizeB = TChart1.Height
        XplotSize = XplotSizeB / PixelsPerInchX * 2.54
        YplotSize = YplotSizeB / PixelsPerInchY * 2.54
    End Sub

    ' The factors ResizePlots1 sizes the chart by, set so that it takes the size given in ResizePlot1
    ' (XplotSize x YplotSize cm) in a normal and in a maximized window.
    Sub GetResizeFactors()
        Dim H As Single = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
        GetPapsize5()
        AspectRatio = ClientSize.Height / XplotSizeB
        ResizeXFactor = 1
        YPercent = XplotSizeB / H * 100
        ResizeYFactor = YplotSizeB / H / 0.9
        ZPercent = 90
    End Sub
End Class

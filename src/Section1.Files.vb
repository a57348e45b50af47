' Section1: the drawn objects to and from the arrays of the section file, the diagram's picture, printing and Help.
Partial Public Class Section1

    ' Save Section: what is drawn (DrawLine1's lines, the text tools, the symbols) into the arrays SaveSection writes.
    Sub FillSection()
        ' Copies what the chart shows into the 1-based arrays SaveSection writes, leaving slot 0
        ' of each unused, so a chart with three lines fills slots 1 to 3 of arrays sized 4.
        Dim i As Integer
        Nolines = DrawLine1.Lines.Count
        NoText = TextCount
        Nosymb = SymbolCount
        ' Plain ReDim clears these arrays, while ReDim Preserve keeps LineWidths, LineTypes and
        ' LineHatchStyles, and LineTypes is read below for the Filled prefix; shrinking drops
        ' entries past Nolines.
        ReDim Xlinea(Nolines), Ylinea(Nolines), Xlineb(Nolines), Ylineb(Nolines), Linecolor(Nolines), LinePatt(Nolines), LineType(Nolines)
        ReDim Preserve LineWidths(Nolines), LineTypes(Nolines), LineHatchStyles(Nolines)
        For i = 1 To Nolines
            ' DrawLine1.Lines is zero-based, hence i - 1.
            With DrawLine1.Lines(i - 1)
                Xlinea(i) = .StartPos.X
                Ylinea(i) = .StartPos.Y
                Xlineb(i) = .EndPos.X
                Ylineb(i) = .EndPos.Y
                LineWidths(i) = .Pen.Width
                Linecolor(i) = .Pen.Color
                LinePatt(i) = .Pen.Style
                ' Choose's 1-based index turns style 0, 1 and 2 into Line, Ellipse and Box. A
                ' LineTypes entry starting with Filled adds that prefix, so a filled box saves as
                ' FilledBox, which BuildSection maps back to style 2.
                LineType(i) = If(LineTypes(i) Like "Filled*", "Filled", "") & Choose(.Style + 1, "Line", "Ellipse", "Box")
            End With
        Next
        LineBrush = LineHatchStyles
        AnnotationBuilder()
        ReDim TextColor(NoText), TextFont(NoText), TextFontSize(NoText)
        ReDim Preserve TextX(NoText), TextY(NoText), TextBold(NoText), TextItalic(NoText)
        For i = 1 To NoText
            With TextTools(i)
                ' Text positions are stored as axis values, not pixels: the left edge for X, and
                ' the vertical middle for Y, so a box with Top 100 and Height 20 is converted at
                ' pixel 110.
                TextX(i) = Points1.XScreenToValue(.Left)
                TextY(i) = Points1.YScreenToValue(.Top + .Height / 2)
                TextColor(i) = .Shape.Font.Color
                TextFont(i) = .Shape.Font.Name
                TextFontSize(i) = .Shape.Font.Size
                TextBold(i) = .Shape.Font.Bold
                TextItalic(i) = .Shape.Font.Italic
            End With
        Next
        ReDim Preserve SymbolX(Nosymb), SymbolY(Nosymb), SymbolSizes(Nosymb), SymbolColors(Nosymb), SymbolFonts(Nosymb), SymbolActive(Nosymb), SymbolCodes(Nosymb), SymbolStrikes(Nosymb), SymbVisible_Dim(Nosymb)
        ' Arrays are reference types, so these assignments make the save arrays and the symbol
        ' arrays the same arrays rather than copies.
        TX = SymbolX
        TY = SymbolY
        SymbSize = SymbolSizes
        SymbColor = SymbolColors
        SymbStyle = SymbolFonts
        SymbVisible = SymbolActive
        SymbDim = SymbolCodes
        SymbAngle = SymbolStrikes
        ' ColorTranslator.FromOle turns the stored OLE colour integers into Color values.
        AxesFontColor = ColorTranslator.FromOle(AxesTFontColor1)
        TitleFontColor = ColorTranslator.FromOle(TitleFontColor1)
        TitleText = TChart1.Header.Text
        ' Preserve keeps the legend entries while fitting every legend array to NoLegend.
        ReDim Preserve LegendString(NoLegend), LegendText(NoLegend), LegendDNAstring(NoLegend), LegendFatDNA(NoLegend), LegendDNAcolor(NoLegend)
    End Sub

    ' Open Section: the lines, texts and symbols the file was read into, drawn again in place of the ones on the chart.
    Sub BuildSection()
        ' Rebuilds the chart from the arrays Open Section filled, the reverse of FillSection: the
        ' title first, then lines, texts and symbols, then a redraw.
        Dim i As Integer, L As Steema.TeeChart.Tools.DrawLineItem
        SectTitle = TitleText
        PlotTitle()
        DrawLine1.Lines.Clear()
        For i = 1 To TextCount
            ' This must run before TextCount is overwritten below, since the old count is what
            ' says how many existing text tools there are to dispose.
            TextTools(i).Dispose()
        Next
        LineCount = Nolines
        TextCount = NoText
        SymbolCount = Nosymb
        UndoIndex = 0
        ReDim LineTypes(Nolines), LineColors(Nolines), LineDashStyles(Nolines), LineActive(Nolines), TextTools(NoText), TextActive(NoText), TextUnderline(NoText), TextLeft(NoText), TextTop(NoText)
        ReDim LineStartX(Nolines), LineStartY(Nolines), LineEndX(Nolines), LineEndY(Nolines), LineStartXPix(Nolines), LineStartYPix(Nolines), LineEndXPix(Nolines), LineEndYPix(Nolines)
        LineHatchStyles = LineBrush
        For i = 1 To Nolines
            ' The tool's pen and style are set for each line just before that line's item is
            ' created with DrawLine1 as its owner.
            DrawLine1.Pen.Color = Linecolor(i)
            DrawLine1.Pen.Width = LineWidths(i)
            DrawLine1.Pen.Style = LinePatt(i)
            ' Reverses FillSection's naming: a name containing Box gives style 2, one containing
            ' Ellipse gives 1, and anything else gives 0, so FilledBox and Box both come back as
            ' boxes.
            DrawLine1.Style = IIf(InStr(LineType(i), "Box"), 2, IIf(InStr(LineType(i), "Ellipse"), 1, 0))
            L = New Steema.TeeChart.Tools.DrawLineItem(DrawLine1)
            L.StartPos = New Steema.TeeChart.Drawing.PointDouble(Xlinea(i), Ylinea(i))
            L.EndPos = New Steema.TeeChart.Drawing.PointDouble(Xlineb(i), Ylineb(i))
            LineTypes(i) = LineType(i)
            LineColors(i) = Linecolor(i)
            LineDashStyles(i) = LinePatt(i)
            LineActive(i) = True
        Next
        DrawLine1.Active = True
        TextStrings = TextString
        TextColors = TextColor
        TextFonts = TextFont
        TextSizes = TextFontSize
        For i = 1 To NoText
            ' Each text becomes a new RectangleTool on the chart that can be moved, resized and
            ' edited, drawn transparent, with pixel units and a custom position.
            TextTools(i) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
            With TextTools(i)
                .PositionUnits = Steema.TeeChart.PositionUnits.Pixels
                .AllowResize = True
                .AllowEdit = True
                .AllowDrag = True
                .Shape.Transparent = True
                .Shape.CustomPosition = True
                .Shape.Font.Color = TextColor(i)
                .Shape.Font.Name = TextFont(i)
                .Shape.Font.Size = TextFontSize(i)
                .Shape.Font.Bold = TextBold(i)
                .Shape.Font.Italic = TextItalic(i)
                .Text = TextString(i)
            End With
            TextActive(i) = True
        Next
        PlaceTexts()
        SymbolX = TX
        SymbolY = TY
        SymbolSizes = SymbSize
        SymbolColors = SymbColor
        SymbolFonts = SymbStyle
        SymbolActive = SymbVisible
        SymbolCodes = SymbDim
        SymbolStrikes = SymbAngle
        ' Preserve keeps the existing style flags and pixel positions while fitting them to
        ' Nosymb.
        ReDim Preserve SymbolBold(Nosymb), SymbolItalic(Nosymb), SymbolUnderline(Nosymb), SymbolXPix(Nosymb), SymbolYPix(Nosymb)
        GetPositions()
        TChart1.Draw()
    End Sub

    ' The chart as a picture (Mono's Form.DrawToBitmap leaves the chart out, so the chart draws itself).
    Function DiagramPicture() As Bitmap
        ' The bitmap matches the control's current size, and each call makes a new one.
        DiagramPicture = New Bitmap(TChart1.Width, TChart1.Height)
        TChart1.DrawToBitmap(DiagramPicture, New Rectangle(0, 0, TChart1.Width, TChart1.Height))
    End Function

    Private Sub SaveDiagramAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveDiagramAsToolStripMenuItem.Click
        Dim Fmt As Imaging.ImageFormat = Imaging.ImageFormat.Png
        ' Any runtime error from here on, including one from the dialog or the save, jumps to L0
        ' and shows one message.
        On Error GoTo L0
        SaveFileDialog1.Filter = "PNG Picture (*.png)|*.png|JPEG Picture (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp|GIF Picture (*.gif)|*.gif"
        If SaveFileDialog1.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The format comes from the chosen file's extension, case-folded, and not from the
        ' selected filter, so plot.JPG saves as JPEG and any unlisted extension falls back to PNG.
        Select Case LCase(IO.Path.GetExtension(SaveFileDialog1.FileName))
            Case ".jpg", ".jpeg"
                Fmt = Imaging.ImageFormat.Jpeg
            Case ".bmp"
                Fmt = Imaging.ImageFormat.Bmp
            Case ".gif"
                Fmt = Imaging.ImageFormat.Gif
        End Select
        DiagramPicture().Save(SaveFileDialog1.FileName, Fmt)
        Exit Sub
L0:
        MsgBox("File Did Not Save!", , "Save Error")
    End Sub

    Private Sub CopyDiagramToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyDiagramToolStripMenuItem.Click
        Clipboard.SetImage(DiagramPicture())
    End Sub

    ' Each printed page: the chart's picture fitted into the margins.
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' HasMorePages is never set, so each job prints one page.
        Dim Pic As Bitmap = DiagramPicture()
        Dim M As Rectangle = e.MarginBounds
        ' The smaller ratio fits the picture inside both margins without distortion: an 800 by 600
        ' picture in 650 by 900 margins gives k = 0.8125 and prints at 650 by 487.5 from the
        ' margins' top-left corner.
        Dim k As Single = Math.Min(M.Width / Pic.Width, M.Height / Pic.Height)
        e.Graphics.DrawImage(Pic, M.X, M.Y, Pic.Width * k, Pic.Height * k)
    End Sub

    Private Sub PrintDiagramToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintDiagramToolStripMenuItem.Click
        On Error GoTo L0
        PrintDialog1.Document = PrintDocument1
        ' Printing happens only when the dialog returns OK, and errors raised while printing show
        ' their own description.
        If PrintDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then PrintDocument1.Print()
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Print Error")
    End Sub

    ' Page Setup.
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.ShowDialog(Me)
    End Sub

    ' Print Preview.
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog(Me)
    End Sub

    ' Help: Contents and the Rock Classification Wizard as the main window's Help does them.
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContentsToolStripMenuItem.Click
        ' PerformClick runs the main window's own handler, so both menus share one behaviour.
        MDIForm1.ContentsToolStripMenuItem.PerformClick()
    End Sub

    Private Sub RockClassificationWizardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RockClassificationWizardToolStripMenuItem.Click
        MDIForm1.RockClassificationWizardToolStripMenuItem.PerformClick()
    End Sub

    Private Sub AboutContourMSToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutContourMSToolStripMenuItem.Click
        ' Show opens the About box modelessly, so this window stays usable.
        AboutBox1.Show()
    End Sub

    ' Help > Register (ToolStripMenuItem3), as the main window's Register.
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click
        GetLIcenseInfo()
    End Sub
End Class

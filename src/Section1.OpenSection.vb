' Loads a section file chosen in the open-file dialog into the form's shared drawing state, then
' redraws and rebuilds the section from that state. The file is read with the numbered-file
' functions as a strict sequence of lines. Each block starts with a label line that is skipped.
' Counted blocks give a count line, then a fixed number of lines per record, and the remaining
' blocks are single option values. Numbers go through Val, flags through CBool and colours through
' a ColorConverter, and the results land in form-level arrays and fields that the redraw and build
' routines use afterwards.
Partial Public Class Section1
    Inherits Form


#Region "Menu Items and Tool Bars"

    ''' <summary>
    ''' Returns with nothing changed if the dialog is cancelled or the All Files filter is chosen,
    ''' and redraws only after the whole file has been read without error.
    ''' </summary>
    Private Sub OpenSectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        'Open Section File
        On Error GoTo LError2
        OpenFileDialog1.Filter = "Section file (*.sec)|*.sec|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            OpenFileDialog1.FileName = OpenFileDialog1.FileName
            ' FilterIndex is 1-based, so 2 is All Files; a file picked under that filter is
            ' refused even if it has the .sec extension.
            Filter1 = OpenFileDialog1.FilterIndex
            If Filter1 = 2 Then
                Dim Msg As String
                Msg = "Unable to Open this File Format"
                MsgBox(Msg, MsgBoxStyle.Exclamation, "Open File Error")
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            Dim filename As String = OpenFileDialog1.FileName
            Dim Line As Integer = 0
            ' File number 1 is fixed and every read and close below uses it, so FileOpen raises an
            ' error if that number is already open.
            FileOpen(1, filename, OpenMode.Input)
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim line1 As String
            Dim oColorConverter As New ColorConverter()
            UnDoStatus()
            AnnotationBuilder()
            ' If Cancel1 is -1 after the two calls above, the file that was just opened is closed
            ' and the load is abandoned; the flag is reset to 0 so the next attempt starts clear.
            If Cancel1 = -1 Then
                Cancel1 = 0
                FileClose(1)
                Exit Sub
            End If
            '---------------------Open a section template file
            Points1.Clear()
            ' Each pass reads one complete block in fixed order; if the file holds more than one
            ' block, later values overwrite the single-value fields, so the last block wins.
            While Not EOF(1)
                'Series Title
                line1 = LineInput(1)
                ' The label line and the title value are both read and discarded; only their
                ' position in the file matters.
                line1 = LineInput(1)
                'Line Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                ' Val yields 0 for text that does not start with a number, so a bad count skips
                ' the loop silently; a count of 3 consumes three records of nine lines, 27 lines
                ' in all.
                Nolines = Val(line1)
                Dim I As Integer
                For I = 1 To Nolines
                    ' ReDim Preserve grows the arrays one slot per record and keeps earlier
                    ' entries; index 0 stays unused and the final upper bound equals the count,
                    ' while a count of 0 leaves the arrays as they were.
                    ReDim Preserve Xlinea(I), Ylinea(I), Xlineb(I), Ylineb(I), LineWidths(I), Linecolor(I), LinePatt(I), LineType(I), LineBrush(I)
                    Line1 = Microsoft.VisualBasic.FileSystem.LineInput(1)
                    Xlinea(I) = Val(Line1)
                    Line1 = Microsoft.VisualBasic.FileSystem.LineInput(1)
                    Ylinea(I) = Val(Line1)
                    line1 = LineInput(1)
                    Xlineb(I) = Val(line1)
                    line1 = LineInput(1)
                    Ylineb(I) = Val(line1)
                    line1 = LineInput(1)
                    LineWidths(I) = Val(line1)
                    line1 = LineInput(1)
                    ' ConvertFromString accepts the text form ColorConverter produces, such as a
                    ' colour name or comma-separated components; other text raises an error that
                    ' ends the load.
                    Linecolor(I) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    LinePatt(I) = Val(line1)
                    line1 = LineInput(1)
                    LineType(I) = line1
                    line1 = LineInput(1)
                    LineBrush(I) = line1
                Next I
                '---------------------Area Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                NoText = Val(line1)
                Dim J As Integer
                For J = 1 To NoText
                    ReDim Preserve TextX(J), TextY(J), TextString(J), TextFont(J), TextColor(J), TextBold(J), TextFontSize(J), TextItalic(J)
                    line1 = LineInput(1)
                    TextX(J) = Val(line1)
                    line1 = LineInput(1)
                    TextY(J) = Val(line1)
                    line1 = LineInput(1)
                    TextString(J) = line1
                    line1 = LineInput(1)
                    TextColor(J) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    TextFont(J) = line1
                    line1 = LineInput(1)
                    ' CBool accepts True or False text and numeric text, where 0 gives False;
                    ' anything else raises an error.
                    TextBold(J) = CBool(line1)
                    line1 = LineInput(1)
                    TextFontSize(J) = Val(line1)
                    line1 = LineInput(1)
                    TextItalic(J) = CBool(line1)
                Next J
                '---------------------Scatter Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                Nosymb = Val(line1)
                Dim K As Integer
                For K = 1 To Nosymb
                    ReDim Preserve TX(K), TY(K), SymbSize(K), SymbStyle(K), SymbColor(K), SymbVisible(K), SymbDim(K), SymbVisible_Dim(K), SymbAngle(K)
                    line1 = LineInput(1)
                    TX(K) = Val(line1)
                    line1 = LineInput(1)
                    TY(K) = Val(line1)
                    line1 = LineInput(1)
                    SymbSize(K) = Val(line1)
                    line1 = LineInput(1)
                    SymbColor(K) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    SymbStyle(K) = line1
                    line1 = LineInput(1)
                    SymbVisible(K) = CBool(line1)
                    line1 = LineInput(1)
                    SymbDim(K) = Val(line1)
                    line1 = LineInput(1)
                    SymbVisible_Dim(K) = CBool(line1)
                    line1 = LineInput(1)
                    SymbAngle(K) = Val(line1)
                Next K
                'Axes Fonts and Titles
                line1 = LineInput(1)
                line1 = LineInput(1)
                AxesTFont1 = line1
                line1 = LineInput(1)
                AxesTFontSize1 = Val(line1)
                line1 = LineInput(1)
                AxesTFontBold1 = CBool(line1)
                line1 = LineInput(1)
                AxesTFontItalic1 = CBool(line1)
                line1 = LineInput(1)
                ' The colour is stored as an OLE integer rather than a Color; for example Red
                ' becomes 255, because OLE packs the components as blue, green, red.
                AxesTFontColor1 = ColorTranslator.ToOle(DirectCast(oColorConverter.ConvertFromString(line1), Color))
                'Title Fonts
                line1 = LineInput(1)
                line1 = LineInput(1)
                TitleText = line1
                line1 = LineInput(1)
                TitleFont1 = line1
                line1 = LineInput(1)
                TitleFontSize1 = Val(line1)
                line1 = LineInput(1)
                TitleFontBold1 = CBool(line1)
                line1 = LineInput(1)
                TitleFontItalic1 = CBool(line1)
                line1 = LineInput(1)
                TitleFontColor1 = ColorTranslator.ToOle(DirectCast(oColorConverter.ConvertFromString(line1), Color))
                'Text Styles
                line1 = LineInput(1)
                line1 = LineInput(1)
                Chart10No = Val(line1)
                Dim L As Integer
                For L = 1 To Chart10No
                    ' These parallel arrays share index L and are resized together so each
                    ' section's values stay aligned; the lines are read in a different order from
                    ' this list, for example DNAinfo comes before ColorSection.
                    ReDim Preserve SectionString(L), X1info(L), Y1info(L), Z1info(L), ColorSection(L), FileData(L), DNAinfo(L), Col1section(L), Col2section(L), Col3section(L), StartPoint(L), EndPoint(L), OriginOfEndPoint(L), SectionOrientation(L), CoordinateLabels(L), Operation(L)
                    line1 = LineInput(1)
                    SectionString(L) = line1
                    line1 = LineInput(1)
                    X1info(L) = Val(line1)
                    line1 = LineInput(1)
                    Y1info(L) = Val(line1)
                    line1 = LineInput(1)
                    Z1info(L) = Val(line1)
                    line1 = LineInput(1)
                    DNAinfo(L) = Val(line1)
                    line1 = LineInput(1)
                    ColorSection(L) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    FileData(L) = line1
                    line1 = LineInput(1)
                    Col1section(L) = Val(line1)
                    line1 = LineInput(1)
                    Col2section(L) = Val(line1)
                    line1 = LineInput(1)
                    Col3section(L) = Val(line1)
                    line1 = LineInput(1)
                    StartPoint(L) = Val(line1)
                    line1 = LineInput(1)
                    EndPoint(L) = Val(line1)
                    line1 = LineInput(1)
                    OriginOfEndPoint(L) = Val(line1)
                    line1 = LineInput(1)
                    SectionOrientation(L) = Val(line1)
                    line1 = LineInput(1)
                    CoordinateLabels(L) = line1
                    line1 = LineInput(1)
                    Operation(L) = line1
                Next L
                'Interpolation
                line1 = LineInput(1)
                line1 = LineInput(1)
                SymbolNo = Val(line1)
                Dim O As Single
                ' Each symbol record is four lines: X, Y, Z and the symbol text.
                For O = 1 To SymbolNo
                    ReDim Preserve X1symbol(O), Y1symbol(O), Z1symbol(O), SSymbolS(O)
                    line1 = LineInput(1)
                    X1symbol(O) = Val(line1)
                    line1 = LineInput(1)
                    Y1symbol(O) = Val(line1)
                    line1 = LineInput(1)
                    Z1symbol(O) = CType(Val(line1), Single)
                    line1 = LineInput(1)
                    SSymbolS(O) = line1
                Next O
                ' erase labels options
                line1 = LineInput(1)
                line1 = LineInput(1)
                NoLegend = Val(line1)
                Dim Q As Integer
                ' The range is inclusive from 0, so a count of 2 reads 3 records.
                For Q = 0 To NoLegend
                    ' Unlike the other arrays, the legend arrays fill index 0, so they end with
                    ' one more entry than NoLegend.
                    ReDim Preserve LegendString(Q), LegendText(Q), LegendDNAstring(Q), LegendFatDNA(Q), LegendDNAcolor(Q)
                    line1 = LineInput(1)
                    LegendString(Q) = line1
                    line1 = LineInput(1)
                    LegendText(Q) = line1
                    line1 = LineInput(1)
                    LegendDNAstring(Q) = line1
                    line1 = LineInput(1)
                    LegendFatDNA(Q) = CType(Val(line1), Single)
                    line1 = LineInput(1)
                    LegendDNAcolor(Q) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                Next Q
                'erase options
                line1 = LineInput(1)
                ' This flag follows the legend records directly, with no label line before it.
                LegendExist = CBool(line1)
                'general options
                line1 = LineInput(1)
                line1 = LineInput(1)
                LNCheckBox = CType(Val(line1), Short)
                ' The line after LNCheckBox is read and dropped, and the scale values follow
                ' directly.
                line1 = LineInput(1)
                line1 = LineInput(1)
                ScaleX = CType(Val(line1), Single)
                line1 = LineInput(1)
                ScaleY = CType(Val(line1), Single)
                line1 = LineInput(1)
                GridsScale1 = CType(Val(line1), Single)
                line1 = LineInput(1)
                ManualX = CBool(line1)
                line1 = LineInput(1)
                Checkbox1check = CBool(line1)
                line1 = LineInput(1)
                OriginCheck = CBool(line1)
                ' Another line read only to keep step with the file layout.
                line1 = LineInput(1)
                line1 = LineInput(1)
                ShowSymbolString1 = CBool(line1)
                line1 = LineInput(1)
                CheckBox3check = CBool(line1)
                line1 = LineInput(1)
                GridWidth = CType(Val(line1), Single)
                line1 = LineInput(1)
                GridsCheck = CBool(line1)
                line1 = LineInput(1)
                CheckBox2check = CBool(line1)
                line1 = LineInput(1)
                LogarithmicScale = CBool(line1)
                line1 = LineInput(1)
                ' Unlike the other numeric fields, ograde goes through CType instead of Val, so
                ' non-numeric text raises an error instead of becoming 0.
                ograde = CType(line1, Single)
                ' The trailing line of the block is read and dropped, so the EOF test is made at
                ' the start of the next block.
                line1 = LineInput(1)
            End While

            FileClose(1)
            Cursor.Current = Cursors.Default
            ' Runs only after the file has been read to its end; the redraw and build work from
            ' the arrays and fields just filled, and the window title then shows the file path.
            RedrawSection()
            BuildSection()
            Me.Text = "Section-" & filename
            ' Leaves before the handler label, which would otherwise also run and show an error
            ' message after a successful load.
            Exit Sub
        End If
' The file is closed, the cursor restored and the error reported.
LError2:
        FileClose(1)
        Cursor.Current = Cursors.Default
        ' No redraw happens on this path, so the display stays as it was while the fields may hold
        ' a mix of old and new values.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Open File Error")
    End Sub

#End Region


End Class

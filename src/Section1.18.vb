Partial Public Class Section1
    Inherits Form


#Region "Menu Items and Tool Bars"

    Private Sub OpenSectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        'Open Section File
        On Error GoTo LError2
        OpenFileDialog1.Filter = "Section file (*.sec)|*.sec|All Files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            OpenFileDialog1.FileName = OpenFileDialog1.FileName
            Filter1 = OpenFileDialog1.FilterIndex
            ' FilterIndex is 1-based, so 2 is the "All Files" entry. The load is refused whenever
            ' that filter is chosen, even if the file has a .sec extension.
            If Filter1 = 2 Then
                Dim Msg As String
                Msg = "Unable to Open this File Format"
                MsgBox(Msg, MsgBoxStyle.Exclamation, "Open File Error")
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
            Dim filename As String = OpenFileDialog1.FileName
            Dim Line As Integer = 0
            ' File number 1 is hard-coded. The cancel path and LError2 both close number 1, so any
            ' change here must be made there too.
            FileOpen(1, filename, OpenMode.Input)
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim line1 As String
            Dim oColorConverter As New ColorConverter()
            UnDoStatus()
            AnnotationBuilder()
            ' If Cancel1 is -1 after the calls above, the load stops before any line is read.
            ' Cancel1 is set back to 0 first.
            If Cancel1 = -1 Then
                Cancel1 = 0
                FileClose(1)
                Exit Sub
            End If
            '---------------------Open a section template file
            Points1.Clear()
            ' The format is positional: one value per line, in a fixed order. If lines remain
            ' after one full block, the loop reads another block over the same variables, so the
            ' last block wins.
            While Not EOF(1)
                'Series Title
                line1 = LineInput(1)
                ' The first line of each section is a header and is discarded; the second holds
                ' the title, which is also discarded.
                line1 = LineInput(1)
                'Line Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                ' Val returns 0 for text that is not numeric. A count of 0 skips the loop, and the
                ' style arrays keep whatever size and contents they already had.
                NumberOfLineStyles = Val(line1)
                Dim I As Integer
                For I = 1 To NumberOfLineStyles
                    ' The arrays grow one element per record and index 0 is unused. For example, 3
                    ' line styles give an upper bound of 3 with data in elements 1 to 3.
                    ReDim Preserve XLine(I), YLine(I), XUnitLine(I), YUnitLine(I), LineWidthStyles(I), LineColorStyles(I), LineDash(I), LineAnnotation(I), LineHatchIndex(I)
                    Line1 = Microsoft.VisualBasic.FileSystem.LineInput(1)
                    XLine(I) = Val(Line1)
                    Line1 = Microsoft.VisualBasic.FileSystem.LineInput(1)
                    YLine(I) = Val(Line1)
                    line1 = LineInput(1)
                    XUnitLine(I) = Val(line1)
                    line1 = LineInput(1)
                    YUnitLine(I) = Val(line1)
                    line1 = LineInput(1)
                    LineWidthStyles(I) = Val(line1)
                    line1 = LineInput(1)
                    ' ColorConverter needs a colour name or a numeric colour string here. Any
                    ' other text throws and ends the load.
                    LineColorStyles(I) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    LineDash(I) = Val(line1)
                    line1 = LineInput(1)
                    LineAnnotation(I) = line1
                    line1 = LineInput(1)
                    LineHatchIndex(I) = line1
                Next I
                '---------------------Area Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                NumberOfAreaStyles = Val(line1)
                Dim J As Integer
                For J = 1 To NumberOfAreaStyles
                    ReDim Preserve AreaXStyles(J), AreaYStyles(J), AreaAnnotation(J), AreaFillTextureStyles(J), AreaFillColorStyles(J), AreaStyleSelected(J), AreaPenWidthStyles(J), AreaHatchStyle(J)
                    line1 = LineInput(1)
                    AreaXStyles(J) = Val(line1)
                    line1 = LineInput(1)
                    AreaYStyles(J) = Val(line1)
                    line1 = LineInput(1)
                    AreaAnnotation(J) = line1
                    line1 = LineInput(1)
                    AreaFillColorStyles(J) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    AreaFillTextureStyles(J) = line1
                    line1 = LineInput(1)
                    ' CBool accepts "True", "False" or a number. Any other text throws.
                    AreaStyleSelected(J) = CBool(line1)
                    line1 = LineInput(1)
                    AreaPenWidthStyles(J) = Val(line1)
                    line1 = LineInput(1)
                    AreaHatchStyle(J) = CBool(line1)
                Next J
                '---------------------Scatter Style
                line1 = LineInput(1)
                line1 = LineInput(1)
                NumberOfScatters = Val(line1)
                Dim K As Integer
                For K = 1 To NumberOfScatters
                    ReDim Preserve ScatterXStyles(K), ScatterYStyles(K), ScatterZStyles(K), ScatterAnnotation(K), SymbolFillColorStyles(K), SymbolSelected(K), SymbolPenWidthStyles(K), SymbolHatchStyle(K), SymbolSizeStyles(K)
                    line1 = LineInput(1)
                    ScatterXStyles(K) = Val(line1)
                    line1 = LineInput(1)
                    ScatterYStyles(K) = Val(line1)
                    line1 = LineInput(1)
                    ScatterZStyles(K) = Val(line1)
                    line1 = LineInput(1)
                    SymbolFillColorStyles(K) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    ScatterAnnotation(K) = line1
                    line1 = LineInput(1)
                    SymbolSelected(K) = CBool(line1)
                    line1 = LineInput(1)
                    SymbolPenWidthStyles(K) = Val(line1)
                    line1 = LineInput(1)
                    SymbolHatchStyle(K) = CBool(line1)
                    line1 = LineInput(1)
                    SymbolSizeStyles(K) = Val(line1)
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
                AxesTFontColor1 = ColorTranslator.ToOle(DirectCast(oColorConverter.ConvertFromString(line1), Color))
                'Title Fonts
                line1 = LineInput(1)
                line1 = LineInput(1)
                TitlesTitle1 = line1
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
                NumberOfTextStyles = Val(line1)
                Dim L As Integer
                For L = 1 To NumberOfTextStyles
                    ReDim Preserve TextAnnotation(L), TextXStyles(L), TextYStyles(L), TextSizeStyles(L), TextColorStyles(L), TextShape1Styles(L), TextAngleStyles(L), TextXScreenLabelStyles(L), TextYScreenLabelStyles(L), TextShadowWidthStyles(L), TextXOffsetStyles(L), TextYOffsetStyles(L), TextBorderStyles(L), TextTransparencyStyles(L), TextFontStyles(L), TextTagStyles(L)
                    line1 = LineInput(1)
                    TextAnnotation(L) = line1
                    line1 = LineInput(1)
                    TextXStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextYStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextSizeStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextAngleStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextColorStyles(L) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                    line1 = LineInput(1)
                    TextShape1Styles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextXScreenLabelStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextYScreenLabelStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextShadowWidthStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextXOffsetStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextYOffsetStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextBorderStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextTransparencyStyles(L) = Val(line1)
                    line1 = LineInput(1)
                    TextFontStyles(L) = line1
                    line1 = LineInput(1)
                    TextTagStyles(L) = line1
                Next L
                'Interpolation
                line1 = LineInput(1)
                line1 = LineInput(1)
                NumberOfInterPts = Val(line1)
                Dim O As Single
                For O = 1 To NumberOfInterPts
                    ReDim Preserve InterpolationX(O), InterpolationY(O), InterpolationShape1(O), InterpolationLabel1(O)
                    line1 = LineInput(1)
                    InterpolationX(O) = Val(line1)
                    line1 = LineInput(1)
                    InterpolationY(O) = Val(line1)
                    line1 = LineInput(1)
                    InterpolationShape1(O) = CType(Val(line1), Single)
                    line1 = LineInput(1)
                    InterpolationLabel1(O) = line1
                Next O
                ' erase labels options
                line1 = LineInput(1)
                line1 = LineInput(1)
                NumberLabelTypes = Val(line1)
                Dim Q As Integer
                ' The range is inclusive from 0, so a count of 2 reads 3 records. These arrays are
                ' not resized, so they must already be long enough, or the read fails into
                ' LError2.
                For Q = 0 To NumberLabelTypes
                    line1 = LineInput(1)
                    FirstLabelStyle(Q) = line1
                    line1 = LineInput(1)
                    SecondLabelStyle(Q) = line1
                    line1 = LineInput(1)
                    ThirdLabelStyle(Q) = line1
                    line1 = LineInput(1)
                    LabelFontStyle(Q) = CType(Val(line1), Single)
                    line1 = LineInput(1)
                    FontColorStyle(Q) = DirectCast(oColorConverter.ConvertFromString(line1), Color)
                Next Q
                'erase options
                line1 = LineInput(1)
                EraseOpt1 = CBool(line1)
                'general options
                line1 = LineInput(1)
                line1 = LineInput(1)
                ExplanationFontSize = CType(Val(line1), Short)
                ' This line is read and discarded to keep the position in step.
                line1 = LineInput(1)
                line1 = LineInput(1)
                ExplanationForeColorX = CType(Val(line1), Single)
                line1 = LineInput(1)
                ExplanationForeColorY = CType(Val(line1), Single)
                line1 = LineInput(1)
                ZoomPointSize = CType(Val(line1), Single)
                line1 = LineInput(1)
                ManualX = CBool(line1)
                line1 = LineInput(1)
                ManualY = CBool(line1)
                line1 = LineInput(1)
                ManualZ = CBool(line1)
                ' This line is read and discarded to keep the position in step.
                line1 = LineInput(1)
                line1 = LineInput(1)
                FormulaIn = CBool(line1)
                line1 = LineInput(1)
                VerticalX = CBool(line1)
                line1 = LineInput(1)
                VerticalXDistance = CType(Val(line1), Single)
                line1 = LineInput(1)
                VerticalY = CBool(line1)
                line1 = LineInput(1)
                VerticalText = CBool(line1)
                line1 = LineInput(1)
                DrawBackground = CBool(line1)
                line1 = LineInput(1)
                ' Unlike Val, CType parses with the current culture's decimal separator and throws
                ' on text that is not numeric.
                BackgroundIntensity = CType(line1, Single)
                ' A trailing line closes each block and is read before EOF is tested again.
                line1 = LineInput(1)
            End While

            ' The file is closed before redrawing, and the window title changes only after a
            ' complete read.
            FileClose(1)
            Cursor.Current = Cursors.Default
            RedrawSection()
            Me.Text = "Section-" & filename
            Exit Sub
        End If
' Errors are not reported to the user; only the file and the cursor are restored.
LError2:
        FileClose(1)
        Cursor.Current = Cursors.Default
    End Sub

#End Region


End Class

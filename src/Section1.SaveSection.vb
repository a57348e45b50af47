' Writes the form's current cross-section drawing to a plain-text .sec file when the save menu
' item is clicked. The fields are parallel arrays, one per property, that share an index: lines,
' texts, symbols, data rows and structural points are read from index 1 up to their count, while
' legends are read from index 0. The handler first calls GetPositions, CompactObjects and
' FillSection, and only then opens the file. It writes a fixed sequence of bracketed section
' headers. Under each header come a record count and then one value per line, so any reader must
' follow exactly this order. Colors are stored as ColorConverter strings.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

#Region " Code Generat par le Concepteur Windows Form "

#End Region

    Private LogarithmicScale As Boolean
    ''' <summary>
    ''' One color per data row, written for indices 1 to Chart10No in the [Data] section.
    ''' </summary>
    Private ColorSection() As Color
    Private NoText As Integer
    Private Nolines As Integer
    Private TextString() As String
    ''' <summary>
    ''' Each line record is written in the order Xlinea, Ylinea, Xlineb, Ylineb for indices 1 to
    ''' Nolines, so index 0 of these arrays never reaches the file.
    ''' </summary>
    Private Xlinea() As Double
    Private Xlineb() As Double
    Private Ylinea() As Double
    Private Ylineb() As Double
    Private LinePatt() As System.Drawing.Drawing2D.DashStyle
    Private LineType() As String
    Private LineBrush() As System.Drawing.Drawing2D.HatchStyle
    Private Linecolor() As Color
    Private TitleText As String
    Private TextFont() As String
    Private TextFontSize() As Single
    Private TextColor() As Color
    Private SymbStyle() As String
    Private SymbDim() As Single
    Private SymbVisible() As Boolean
    Private SymbVisible_Dim() As Boolean
    Private SymbColor() As Color
    Private SymbAngle() As Single
    Private AxesFontColor As Color
    Private TitleFontColor As Color
    Private ograde As Single
    Private Checkbox1check As Boolean
    Private SymbSize() As Single
    Private Nosymb As Integer
    Private ScaleX As Single
    Private ScaleY As Single
    Private LegendFatDNA() As Single
    Private LegendDNAstring() As String
    Private NoLegend As Integer
    Private LegendExist As Boolean
    Private LegendString() As String
    Private LegendText() As String
    Private LegendDNAcolor() As Color
    Private CheckBox3check As Boolean
    Private ShowSymbolString1 As Boolean
    Private DNAinfo() As Single
    Private CheckBox2check As Boolean
    Private GridWidth As Single
    Private GridsCheck As Boolean
    Private OriginCheck As Boolean
    Private Chart10No As Integer
    Private GridsScale1 As Single
    Private Y1symbol() As Single
    Private Z1symbol() As Single
    Private SSymbolS() As String
    Private X1symbol() As Single
    ''' <summary>
    ''' Declared as Single but used as a loop bound, so each value is passed through CInt before it
    ''' indexes the structural arrays.
    ''' </summary>
    Private SymbolNo As Single
    Private Col1section() As Single
    Private Col2section() As Single
    Private Col3section() As Single
    Private Operation() As String
    Private StartPoint() As Single
    Private EndPoint() As Single
    Private OriginOfEndPoint() As Long
    Private SectionOrientation() As Integer
    Private CoordinateLabels() As String
    Private X1info() As Single
    Private Y1info() As Single
    Private Z1info() As Single
    Private SectionString() As String
    Private FileData() As String
    Private Caption As String
    Private LNCheckBox As Short
    ''' <summary>
    ''' For each index from 1 to NoText, the text that gets saved is read from this tool's entry at
    ''' save time.
    ''' </summary>
    Private AnnotationS() As Steema.TeeChart.Tools.RectangleTool
    ''' <summary>
    ''' Symbol positions, written as the first two lines of each [Symbols] record.
    ''' </summary>
    Private TX() As Single
    Private TY() As Single

    '03-03-2016
    Private Sub SaveSection(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        ' Any runtime error from this point jumps to L0, which closes file number 1, restores the
        ' cursor and tells the user the save failed.
        On Error GoTo L0
        SaveFileDialog1.Filter = "Section File(*.sec)|*.sec|All Files (*.*)|*.*"
        ' Cancelling returns before anything is computed or written.
        If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        SaveFileDialog1.FileName = SaveFileDialog1.FileName
        ' FilterIndex is 1-based: 1 means the *.sec filter and 2 means All Files.
        Filter1 = SaveFileDialog1.FilterIndex
        Dim fileName As String
        fileName = SaveFileDialog1.FileName
        'Nous vérifions si nous avons choisi un filtre et l'extension rajoutée n'est pas bonne
        '**************************************************************************************************
        Cursor.Current = Cursors.WaitCursor
        Dim converter As ColorConverter
        ' Only index 2 is refused. Index 1 and any other value carry on to the save.
        Select Case Filter1
            Case 1
            Case 2
                Caption = "Cannot Save This File Type"
                MsgBox(Caption, MsgBoxStyle.Exclamation, "Save File Error")
                Exit Sub
        End Select

        ' These run before the file is opened, so the arrays are ready before the first line is
        ' written.
        GetPositions()
        CompactObjects()
        FillSection()
        ' Output mode creates or truncates the file, so an existing file with this name is
        ' overwritten. File number 1 is used for every write below.
        FileOpen(1, fileName, OpenMode.Output)
        Cursor.Current = Cursors.WaitCursor

        ' ConvertToString produces a color name or component text, which is the form each color
        ' takes in the file.
        converter = New ColorConverter
        PrintLine(1, "CrossSection MS Section File")
        PrintLine(1, My.Computer.Clock.LocalTime)
        'Lignes
        '*****************************************************************************************
        PrintLine(1, "[Lines]")
        ' The count comes before the records so a reader knows how many follow. For example,
        ' Nolines = 2 gives the header, the count and 2 × 9 = 18 value lines.
        PrintLine(1, Nolines)
        For i As Integer = 1 To Nolines
            PrintLine(1, Xlinea(i))
            PrintLine(1, Ylinea(i))
            PrintLine(1, Xlineb(i))
            PrintLine(1, Ylineb(i))
            PrintLine(1, LineWidths(i))
            PrintLine(1, converter.ConvertToString(Linecolor(i)))
            PrintLine(1, LinePatt(i))
            PrintLine(1, LineType(i))
            PrintLine(1, LineBrush(i))
        Next i
        'Textes
        '*****************************************************************************************
        PrintLine(1, "[Text]")
        PrintLine(1, NoText)
        For i As Integer = 1 To NoText
            ' Sets the upper bound to NoText while keeping existing entries. After the first pass
            ' this leaves the size unchanged.
            ReDim Preserve TextString(NoText)
            ' The saved text comes from the chart annotation rather than the stored array, and the
            ' array is refreshed along the way.
            TextString(i) = CType(AnnotationS(i), Steema.TeeChart.Tools.Annotation).Text
            PrintLine(1, TextX(i))
            PrintLine(1, TextY(i))
            PrintLine(1, TextString(i))
            PrintLine(1, converter.ConvertToString(TextColor(i)))
            PrintLine(1, TextFont(i))
            PrintLine(1, TextBold(i))
            PrintLine(1, TextFontSize(i))
            PrintLine(1, Textitalic(i))
        Next i
        'Symboles
        '*****************************************************************************************
        PrintLine(1, "[Symbols]")
        PrintLine(1, Nosymb)
        ' Each symbol takes nine lines, from the position through the angle.
        For i As Integer = 1 To Nosymb
            PrintLine(1, TX(i))
            PrintLine(1, TY(i))
            PrintLine(1, SymbSize(i))
            PrintLine(1, converter.ConvertToString(SymbColor(i)))
            PrintLine(1, SymbStyle(i))
            PrintLine(1, SymbVisible(i))
            PrintLine(1, SymbDim(i))
            PrintLine(1, SymbVisible_Dim(i))
            PrintLine(1, SymbAngle(i))
        Next i
        'Axes tfont
        '*****************************************************************************************
        PrintLine(1, "[Axes Font]")
        PrintLine(1, AxesTFont1)
        PrintLine(1, AxesTFontSize1)
        PrintLine(1, AxesTFontBold1)
        PrintLine(1, AxesTFontItalic1)
        PrintLine(1, converter.ConvertToString(AxesFontColor))
        'Titre
        '*****************************************************************************************
        PrintLine(1, "[Title]")
        PrintLine(1, TitleText)
        PrintLine(1, TitleFont1)
        PrintLine(1, TitleFontSize1)
        PrintLine(1, TitleFontBold1)
        PrintLine(1, TitleFontItalic1)
        PrintLine(1, converter.ConvertToString(TitleFontColor))
        'DONNEES
        '**********************************************************************************************
        PrintLine(1, "[Data]")
        PrintLine(1, Chart10No)
        ' Each data row takes sixteen lines, from the section string to the operation.
        For i As Integer = 1 To Chart10No
            PrintLine(1, SectionString(i))
            PrintLine(1, X1info(i))
            PrintLine(1, Y1info(i))
            PrintLine(1, Z1info(i))
            PrintLine(1, DNAinfo(i))
            PrintLine(1, converter.ConvertToString(ColorSection(i)))
            PrintLine(1, FileData(i))
            PrintLine(1, Col1section(i))
            PrintLine(1, Col2section(i))
            PrintLine(1, Col3section(i))
            PrintLine(1, StartPoint(i))
            PrintLine(1, EndPoint(i))
            PrintLine(1, OriginOfEndPoint(i))
            PrintLine(1, SectionOrientation(i))
            PrintLine(1, CoordinateLabels(i))
            PrintLine(1, Operation(i))
        Next i
        'Structural data information
        '*********************************************************************************************
        PrintLine(1, "[Structural Data]")
        PrintLine(1, SymbolNo)
        ' The Single counter steps 1, 2, 3 … so CInt(k) gives whole indices 1 to SymbolNo. Each
        ' point takes four lines.
        For k As Single = 1 To SymbolNo
            PrintLine(1, X1symbol(CInt(k)))
            PrintLine(1, Y1symbol(CInt(k)))
            PrintLine(1, Z1symbol(CInt(k)))
            PrintLine(1, SSymbolS(CInt(k)))
        Next k
        'Légende
        '**********************************************************************************
        PrintLine(1, "[Legends]")
        PrintLine(1, NoLegend)
        ' The loop starts at 0, so NoLegend + 1 records follow the count. For example, NoLegend =
        ' 3 writes 4 records of 5 lines each.
        For i As Integer = 0 To NoLegend
            PrintLine(1, LegendString(i))
            PrintLine(1, LegendText(i))
            PrintLine(1, LegendDNAstring(i))
            PrintLine(1, LegendFatDNA(i))
            PrintLine(1, converter.ConvertToString(LegendDNAcolor(i)))
        Next i
        ' The single flag comes after the last legend record and still belongs to the [Legends]
        ' block.
        PrintLine(1, LegendExist)
        'Bordures
        '**************************************************************************
        PrintLine(1, "[Borders]")
        PrintLine(1, LNCheckBox)
        'I had to add the Ln checkbox in the value of check/uncheck instead of yes/no because
        'of a compatibilitate problem in version2 of cross section.
        'Echelle
        '**************************************************************************
        PrintLine(1, "[Scale]")
        ' Scale values and flags, written in this order under [Scale].
        PrintLine(1, ScaleX)
        PrintLine(1, ScaleY)
        PrintLine(1, GridsScale1)
        PrintLine(1, ManualX)
        PrintLine(1, Checkbox1check)
        PrintLine(1, OriginCheck)
        'OPTIONS
        '************************************************************************************
        PrintLine(1, "[Options]")
        ' Option flags and values. Their order is all that tells them apart in the file.
        PrintLine(1, ShowSymbolString1)
        PrintLine(1, CheckBox3check)
        PrintLine(1, GridWidth)
        PrintLine(1, GridsCheck)
        PrintLine(1, CheckBox2check)
        PrintLine(1, LogarithmicScale)
        PrintLine(1, ograde)
        'Extensions serials V2.0
        '**************************************************************************
        PrintLine(1, "[Extensions V2]")

        ' Success path: close the file and restore the cursor, then Exit Sub so the error block is
        ' skipped.
        FileClose(1)
        Cursor.Current = Cursors.Default
        Exit Sub
' Reached only through On Error. The message does not say which step failed.
L0:
        FileClose(1)
        Cursor.Current = Cursors.Default
        MsgBox("File Did Not Save!", , "Save Error")
    End Sub
End Class

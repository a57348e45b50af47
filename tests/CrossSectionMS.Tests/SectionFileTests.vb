''' <summary>
''' Drives the section window's file menu items end to end, with every dialog answered before the
''' click that opens it. Sec builds a section file as an array of lines. Drawn flattens what a
''' window shows into one string, so a drawing can be compared before a save and after a reopen. The
''' round-trip test writes Sec to disk, opens it, saves it, compares the written lines and reopens
''' the saved copy in a fresh window. The other tests cover a refused file type, a truncated file,
''' drawing templates, and exporting and copying the chart image.
''' </summary>
Public Class SectionFileTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test writes into a folder of
    ''' its own.
    ''' </summary>
    Private ReadOnly Tmp As String = UI.NewTempFolder()

    ' After each test its section windows close (Yes to "Close Cross Section?").
    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Run(AddressOf UI.CloseSections)
    End Sub

    ' What a window shows drawn: each line's kind, ends, pen, type and fill; the text; the symbol.
    Private Shared Function Drawn(S As Section1) As String
        Dim R As New List(Of String)
        Dim T = Field(S, "TextTools")(1)
        Dim F = T.Shape.Font
        For i = 0 To S.DrawLine1.Lines.Count - 1
            With S.DrawLine1.Lines(i)
                R.Add(String.Join(" ", .Style, .StartPos.X, .StartPos.Y, .EndPos.X, .EndPos.Y, .Pen.Color.Name, .Pen.Width, .Pen.Style, Field(S, "LineTypes")(i + 1), Field(S, "LineHatchStyles")(i + 1)))
            End With
        Next
        R.Add(String.Join(" ", T.Text, F.Name, F.Size, F.Bold, F.Color.Name, T.Left, T.Top, Field(S, "TextCount")))
        R.Add(String.Join(" ", Field(S, "SymbolCount"), Field(S, "SymbolX")(1), Field(S, "SymbolCodes")(1), Field(S, "SymbolFonts")(1), Field(S, "SymbolColors")(1).Name, Field(S, "SymbolStrikes")(1)))
        Return String.Join("|", R)
    End Function

    ' A section file as SaveSection writes it: a line, box, ellipse, filled box and filled ellipse, a text, a symbol.
    Private Shared Function Sec() As String()
        ' Four header entries come first (the title line, the save time, the [Lines] heading and
        ' the count 5), so the line records begin at index 4.
        Dim L As New List(Of String) From {"CrossSection MS Section File", "01/01/2020 10:00:00", "[Lines]", " 5 "}
        Dim C = {"Red", "Blue", "Green", "Maroon", "Olive"}
        For i = 0 To 4
            ' Each line record has nine values: start X, start Y, end X, end Y, pen width, colour,
            ' pen style code (i Mod 2), type and hatch code. For i = 3 that is 13, 20, 63, 80, 4,
            ' Maroon, 1, FilledBox, 3, which Drawn reports as a Dash pen with BackwardDiagonal
            ' hatch.
            L.AddRange({" " & 10 + i & " ", " 20 ", " " & 60 + i & " ", " 80 ", " " & i + 1 & " ", C(i), " " & i Mod 2 & " ", {"Line", "Box", "Ellipse", "FilledBox", "FilledEllipse"}(i), " " & i & " "})
        Next
        ' Splitting on '|' makes each segment one file line, so each run of '|' with nothing
        ' between gives empty lines.
        Return L.Concat(("[Text]| 1 | 30 | 40 |Granite contact|Purple|Courier New|True| 12 |False|[Symbols]| 1 | 50 | 60 | 14 |Teal|Wingdings|True| 108 |False| 45 " &
            "|[Axes Font]|Courier New| 11 |True|False|Black|[Title]|Section A-A'|Times New Roman| 16 |True|True|Black|[Data]| 0 |[Structural Data]| 0 |[Legends]| 0 ||||" &
            " 0 ||False|[Borders]| 1 |[Scale]| 1 | 1 | 10 |False|False|False|[Options]|True|False| 1 |False|False|False| 0 |[Extensions V2]").Split("|"c)).ToArray()
    End Function

    <Fact>
    Public Sub SavedSectionReopensWithTheSameDrawingsFontsAndTitle()
        UI.Run(Sub()
                   Dim P = IO.Path.Combine(Tmp, "in.sec")
                   Dim Q = IO.Path.Combine(Tmp, "out.sec")
                   ' Lines are joined with CRLF and a final CRLF is added, so the last heading
                   ' ends its line like the others.
                   IO.File.WriteAllText(P, String.Join(vbCrLf, Sec()) & vbCrLf)
                   Dim A = UI.Section(True, {})
                   AnswerFile(P, 1)
                   A.ToolStripMenuItem22.PerformClick()
                   Assert.Equal("Section-" & P, A.Text)
                   Dim Was = Drawn(A)
                   Assert.StartsWith("Line 10 20 60 80 Red 1 Solid Line Horizontal|Rectangle 11 20 61 80 Blue 2 Dash Box Vertical|Ellipse ", Was)
                   Assert.Contains("|Rectangle 13 20 63 80 Maroon 4 Dash FilledBox BackwardDiagonal|Ellipse 14 20 64 80 Olive 5 Solid FilledEllipse ", Was)
                   Assert.Contains("|Granite contact Courier New 12 True Purple ", Was)
                   Assert.EndsWith(" 1|1 50 108 Wingdings Teal 45", Was)
                   AnswerFile(Q, 1)
                   A.ToolStripMenuItem21.PerformClick()
                   ' The same layout and values, but for the save time and the text's position (from its pixels)
                   Dim Keep As Func(Of String, Integer, Boolean) = Function(X, i) Not {1, 51, 52}.Contains(i)
                   Assert.Equal(Sec().Where(Keep), IO.File.ReadAllLines(Q).Where(Keep))
                   ' These globals are moved away from the values checked below before the reopen,
                   ' so the check proves the load sets them.
                   AxesTFont1 = "Arial"
                   TitleFont1 = "Arial"
                   TitleFontItalic1 = False
                   UI.CloseSections()
                   Dim B = UI.PlotSection(UI.MainWindow(), True, False)
                   AnswerFile(Q, 1)
                   B.ToolStripMenuItem22.PerformClick()
                   Assert.Equal(Was, Drawn(B))
                   Assert.Equal({"Courier New", "Times New Roman", "True", "Section A-A'"}, {B.Points1.Chart.Axes.Left.Title.Font.Name, TitleFont1, CStr(TitleFontItalic1), B.TChart1.Header.Text})
                   ' B already holds the drawings, so getting the same string again shows that a
                   ' load replaces drawings rather than adding to them.
                   AnswerFile(P, 1)
                   B.ToolStripMenuItem22.PerformClick()
                   Assert.Equal(Was, Drawn(B))
               End Sub)
    End Sub

    <Fact>
    Public Sub AllFilesIsRefusedBySaveAndOpenSection()
        UI.Run(Sub()
                   Dim S = UI.Section(True, {})
                   Dim Q = IO.Path.Combine(Tmp, "x.sec")
                   Said = ""
                   ' Said is cleared and Note is passed with the answer, so the error the click
                   ' reports lands in Said. The second file type is the one that must be refused.
                   AnswerFile(Q, 2, AddressOf Note)
                   S.ToolStripMenuItem21.PerformClick()
                   Assert.Equal("Save File Error", Said)
                   Assert.False(IO.File.Exists(Q))
                   ' An existing empty file means the refusal cannot come from a missing path.
                   IO.File.WriteAllText(Q, "")
                   Said = ""
                   AnswerFile(Q, 2, AddressOf Note)
                   S.ToolStripMenuItem22.PerformClick()
                   Assert.Equal("Open File Error", Said)
                   ' A section file that ends part way through is reported too.
                   IO.File.WriteAllLines(Q, Sec().Take(10))
                   Said = ""
                   AnswerFile(Q, 1, AddressOf Note)
                   S.ToolStripMenuItem22.PerformClick()
                   Assert.Equal("Open File Error", Said)
               End Sub)
    End Sub

    <Fact>
    Public Sub TemplateLevelsAreDrawnOnceAsLinesInTheirColours()
        UI.Run(Sub()
                   Dim S = UI.Section(True, {})
                   Dim T = IO.Path.Combine(Tmp, "t.dht")
                   IO.File.WriteAllLines(T, {"Overburden,0,12.5,Yellow", "Oxide zone,12.5,40,#FF8000", "Fresh rock,40,250,Gray"})
                   AnswerFile(T, 1)
                   S.OpenTemplateToolStripMenuItem.PerformClick()
                   Dim L = Enumerable.Range(0, S.DrawLine5.Lines.Count).Select(Function(i) S.DrawLine5.Lines(i))
                   ' Each level becomes one horizontal line at its bottom value, so 12.5, 40 and
                   ' 250 each appear as both start and end Y.
                   Assert.Equal({12.5, 12.5, 40, 40, 250, 250}, L.SelectMany(Function(x) {x.StartPos.Y, x.EndPos.Y}))
                   Assert.Equal({&HFFFFFF00, &HFFFF8000, &HFF808080}, L.Select(Function(x) x.Pen.Color.ToArgb()))
                   Dim Ax = S.Points1.Chart.Axes.Bottom
                   Assert.True(L.All(Function(x) x.StartPos.X = Ax.Minimum And x.EndPos.X = Ax.Maximum))
                   Said = ""
                   ' This time the dialog gets only Note and no file. A count still at 3 shows the
                   ' failed load neither clears nor repeats the levels already drawn.
                   UI.Answer(AddressOf Note)
                   S.OpenTemplateToolStripMenuItem.PerformClick()
                   Assert.Equal("Cannot Load Template", Said)
                   Assert.Equal(3, S.DrawLine5.Lines.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub DiagramIsSavedInTheFormatOfItsExtensionAndCopied()
        UI.Run(Sub()
                   Dim S = UI.Section(True, {})
                   Dim Fmt = {Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Gif}
                   ' The file-type number i + 1 follows the extension order. Each saved file must
                   ' decode to the matching ImageFormat and the chart's pixel size.
                   For i = 0 To 3
                       Dim P = IO.Path.Combine(Tmp, "d" & {".png", ".jpg", ".bmp", ".gif"}(i))
                       AnswerFile(P, i + 1)
                       S.SaveDiagramAsToolStripMenuItem.PerformClick()
                       ' Using disposes the image, releasing the file that Image.FromFile holds
                       ' open.
                       Using Img = Image.FromFile(P)
                           Assert.Equal(Fmt(i).Guid, Img.RawFormat.Guid)
                           Assert.Equal(S.TChart1.Size, Img.Size)
                       End Using
                   Next
                   ' Clearing first means ContainsImage can only be true because of the copy.
                   Clipboard.Clear()
                   S.CopyDiagramToolStripMenuItem.PerformClick()
                   Assert.True(Clipboard.ContainsImage())
               End Sub)
    End Sub
End Class

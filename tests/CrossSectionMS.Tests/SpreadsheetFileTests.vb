''' <summary>
''' Exercises the main window's spreadsheet commands: opening and saving each file type, importing
''' delimited text, the recent-file list across a restart, report templates with their Format items,
''' and the demo data. Sample starts a new main window and fills three rows. AssertSample then reads
''' back six cells, which show that a file kept the heading, the hole row and a lone cell in the
''' third column. Refusals are observed through Said, after Note is passed with the dialog answer
''' and Said is cleared.
''' </summary>
Public Class SpreadsheetFileTests
    Private ReadOnly Tmp As String = UI.NewTempFolder()

    ' A new start with a heading row, one hole and a cell further on in its sheet.
    Private Shared Function Sample() As MDIForm1
        Dim M = UI.Fresh()
        ' The third row ",,end" leaves its first two cells empty and puts "end" in column 3, so a
        ' file type must keep those empty cells for AssertSample to pass.
        UI.Fill("Hole,Cu %", "DH-1,0.5", ",,end")
        Return M
    End Function

    Private Shared Sub AssertSample(G As FlexCell.Grid)
        ' Cell(1, 3) must be empty: the heading row has only two values, but the sheet is as wide
        ' as the third row.
        Assert.Equal({"Hole", "Cu %", "", "DH-1", "0.5", "end"}, {G.Cell(1, 1).Text, G.Cell(1, 2).Text, G.Cell(1, 3).Text, G.Cell(2, 1).Text, G.Cell(2, 2).Text, G.Cell(3, 3).Text})
    End Sub

    <Fact>
    Public Sub FileOpenReadsEachFormatIntoANewWindowAndTheRecentList()
        UI.Run(Sub()
                   Dim M = Sample()
                   ' The same number F picks the format for SaveAs1 and the file type in the open
                   ' dialog, following the extension list from .flx to .xml.
                   For F As Integer = 1 To 6
                       Dim P = IO.Path.Combine(Tmp, "s" & F & {".flx", ".plt", ".txt", ".csv", ".xls", ".xml"}(F - 1))
                       Module1.SaveAs1(P, F)
                       AnswerFile(P, F)
                       M.OpenToolStripMenuItem.PerformClick()
                       UI.Pump()
                       ' Each open adds a child window titled "Plot-" plus the path, and that
                       ' window also becomes Module1.Main.
                       Assert.Equal("Plot-" & P, M.ActiveMdiChild.Text)
                       Assert.Same(M.ActiveMdiChild, Module1.Main)
                       AssertSample(UI.ActiveGrid())
                   Next
                   ' Only the tab-delimited files, which the recent items reopen, are on the list.
                   Assert.Equal({"s3.txt", "s2.plt", "", ""}, {M.RecentFile1ToolStripMenuItem.Text, M.RecentFile2ToolStripMenuItem.Text, M.RecentFile3ToolStripMenuItem.Text, M.RecentFile4ToolStripMenuItem.Text}.Select(Function(T) IO.Path.GetFileName(T)))
                   ' Filen(1) must hold the same path as the first recent item. The .txt file
                   ' comes first because it was opened after the .plt file.
                   Assert.Equal(M.RecentFile1ToolStripMenuItem.Text, Filen(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub FileOpenRefusesAllFiles()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Said = ""
                   ' File type 7 is refused even for a demo file that exists, and no window is
                   ' added to the one already open.
                   AnswerFile(IO.Path.Combine(AppPath, "data", "drillhole2.plt"), 7, AddressOf Note)
                   M.OpenToolStripMenuItem.PerformClick()
                   Assert.Equal("Cannot Open", Said)
                   Assert.Equal(1, M.MdiChildren.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsWritesEachFormatAndRetitlesTheWindow()
        UI.Run(Sub()
                   Dim M = Sample()
                   Dim Ext = {".flx", ".plt", ".txt", ".csv", ".xls", ".xml", ".pdf", ".html", ".csv"}
                   ' Types 7 and 8 write .pdf and .html but leave the title at w6.xml, the last
                   ' file saved before them. Type 9 writes a .csv again.
                   For F As Integer = 1 To 9
                       Dim P = IO.Path.Combine(Tmp, "w" & F & Ext(F - 1))
                       AnswerFile(P, F)
                       M.mnuSaveAs.PerformClick()
                       Assert.True(IO.File.Exists(P))
                       Assert.Equal("Plot-" & If(F = 7 Or F = 8, IO.Path.Combine(Tmp, "w6.xml"), P), M.ActiveMdiChild.Text)
                   Next
                   ' The .plt heading line is tab-delimited and ends with a tab for the empty
                   ' third column. The second .csv line likewise ends with a comma.
                   Assert.Equal("Hole" & vbTab & "Cu %" & vbTab, IO.File.ReadAllLines(IO.Path.Combine(Tmp, "w2.plt"))(0))
                   Assert.Equal("DH-1,0.5,", IO.File.ReadAllLines(IO.Path.Combine(Tmp, "w9.csv"))(1))
                   Assert.StartsWith("%PDF", IO.File.ReadAllText(IO.Path.Combine(Tmp, "w7.pdf")))
                   Assert.Contains("<td>Cu %</td>", IO.File.ReadAllText(IO.Path.Combine(Tmp, "w8.html")))
                   ' w3.txt heads the recent list because it is the later of the two tab-delimited
                   ' saves.
                   Assert.Equal(IO.Path.Combine(Tmp, "w3.txt"), Filen(1))
                   ' Save and Save As say so when the file cannot be written, as in /proc.
                   For Each Item In {M.butSave, M.mnuSaveAs}
                       ' Said is reset before each item, so each of the two must report the error
                       ' itself.
                       Said = ""
                       AnswerFile("/proc/w.plt", 2, AddressOf Note)
                       Item.PerformClick()
                       Assert.Equal("Save File Error", Said)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub RecentFileReopensAfterARestartAndAMissingOneIsReported()
        UI.Run(Sub()
                   Sample()
                   Dim P = IO.Path.Combine(Tmp, "r.plt")
                   Said = ""
                   ' Saving with type 2 puts the file on the recent list before the main window is
                   ' closed with a Yes answer.
                   Module1.SaveAs1(P, 2)
                   Dim M = UI.MainWindow()
                   UI.Answer(DialogResult.Yes)
                   M.Close()
                   UI.Pump()
                   M = UI.MainWindow()
                   ' The recent list must survive the restart, and its item must reopen the file
                   ' into a new window.
                   Assert.Equal(P, M.RecentFile1ToolStripMenuItem.Text)
                   M.RecentFile1ToolStripMenuItem.PerformClick()
                   Assert.Equal("Plot-" & P, M.ActiveMdiChild.Text)
                   AssertSample(UI.ActiveGrid())
                   IO.File.Delete(P)
                   UI.Answer(AddressOf Note)
                   ' With the file deleted, the item must report "Cannot Open" and leave the child
                   ' count at two.
                   M.RecentFile1ToolStripMenuItem.PerformClick()
                   Assert.Equal("Cannot Open", Said)
                   Assert.Equal(2, M.MdiChildren.Length)
                   UI.ClearSettings()
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportSkipsLeadingLinesAndSplitsAtTheChosenDelimiter()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim P = IO.Path.Combine(Tmp, "i.txt")
                   IO.File.WriteAllLines(P, {"exported by a logger", "Hole;Cu %", "DH-1;0.5"})
                   M.mnuImport.PerformClick()
                   Dim I = Forms.Import1
                   I.txtFile.Text = P
                   ' The third delimiter entry is the one that splits at ";", as the expected
                   ' cells show. Skipping one line drops the first line of the file.
                   I.cboDelimiter.SelectedIndex = 2
                   I.txtSkip.Value = 1
                   I.butOK.PerformClick()
                   UI.Pump()
                   Assert.Equal("Plot-" & P, M.ActiveMdiChild.Text)
                   Assert.Equal({"Hole", "Cu %", "DH-1", "0.5"}, {UI.ActiveGrid().Cell(1, 1).Text, UI.ActiveGrid().Cell(1, 2).Text, UI.ActiveGrid().Cell(2, 1).Text, UI.ActiveGrid().Cell(2, 2).Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub EachReportOpensItsTemplateAndFormatRestylesTheSheet()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Each tuple holds the report's New item, its Format item, its name, the rows
                   ' and columns after New, and a row whose column 7 must be bold.
                   Dim Reports = {(M.NewToolStripMenuItem1, M.FormatToolStripMenuItem1, "Igneous", 44, 101, 36), (M.ToolStripMenuItem22, M.ToolStripMenuItem23, "Pyro/Epi", 26, 101, 20),
                                  (M.ToolStripMenuItem25, M.ToolStripMenuItem26, "Metamorphic", 44, 101, 34), (M.ToolStripMenuItem28, M.ToolStripMenuItem29, "Sedimentary", 44, 10, 33),
                                  (M.ToolStripMenuItem31, M.ToolStripMenuItem32, "Limestones", 41, 101, 35), (M.ToolStripMenuItem34, M.ToolStripMenuItem35, "Ore", 44, 11, 34)}
                   For Each R In Reports
                       R.Item1.PerformClick()
                       Dim G = UI.ActiveGrid()
                       Dim Bold As New List(Of String)
                       Dim Labels As New List(Of String)
                       ' Both the graph type kept in FState for the window's Tag and the status
                       ' label must name the report.
                       Assert.Equal({"Report-" & R.Item3, "Report-" & R.Item3, R.Item4 & "x" & R.Item5}, {FState(Val(M.ActiveMdiChild.Tag)).GraphType, M.ToolStripStatusLabel1.Text, G.Rows & "x" & G.Cols})
                       For RR = 1 To G.Rows - 1
                           For C = 1 To G.Cols - 1
                               If G.Cell(RR, C).FontBold Then Bold.Add(RR & "," & C)
                               If G.Cell(RR, C).Text <> "" Then Labels.Add(RR & "," & C)
                           Next
                       Next
                       ' Rows and columns are walked in the same order for both lists, so the bold
                       ' cells must be exactly the filled cells.
                       Assert.Equal(Labels, Bold)
                       Assert.Contains(R.Item6 & ",7", Bold)
                       ' A plain new sheet then gets the report's Format item. It must take the
                       ' report's graph type, bold every cell the template had bold, and end with
                       ' 101 rows.
                       M.NewToolStripMenuItem.PerformClick()
                       R.Item2.PerformClick()
                       G = UI.ActiveGrid()
                       Assert.Equal("Report-" & R.Item3, FState(Val(M.ActiveMdiChild.Tag)).GraphType)
                       Assert.True(Bold.All(Function(K) G.Cell(CInt(K.Split(","c)(0)), CInt(K.Split(","c)(1))).FontBold))
                       Assert.Equal(101, G.Rows)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub DemoDataOpensTheDrillHoleFiles()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   For Each D In {(M.DemoCrossSectionToolStripMenuItem, "drillhole2.plt"), (M.DemoDrillHolePlotToolStripMenuItem, "drillhole1.plt")}
                       D.Item1.PerformClick()
                       Dim G = UI.ActiveGrid()
                       Assert.EndsWith(D.Item2, M.ActiveMdiChild.Text)
                       ' Each demo file must have these headings in the columns SampleCol, XCol,
                       ' InclCol and DataCol, and positive values in ZCol and LengthCol on row 7.
                       Assert.Equal({"Hole ID", "Easting", "Incl", "Cu %"}, {G.Cell(1, SampleCol).Text, G.Cell(1, XCol).Text, G.Cell(1, InclCol).Text, G.Cell(1, DataCol).Text})
                       Assert.True(Val(G.Cell(7, ZCol).Text) > 0 And Val(G.Cell(7, LengthCol).Text) > 0)
                   Next
                   ' The demo section in elevation has each collar at its hole's top, 412.5 for DDH-01.
                   Dim L = UI.Section(True, {True, True}).DrawLine2.Lines(0)
                   Assert.Equal(412.5, L.StartPos.Y, 3)
               End Sub)
    End Sub
End Class

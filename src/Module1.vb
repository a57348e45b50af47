Partial Module Module1
    ''' <summary>
    ''' One entry per spreadsheet window, found through the index NewSheet stores in that window's
    ''' Tag. GraphType is the text shown in the status bar when the window is created.
    ''' </summary>
    Public Structure FStateType
        Public GraphType As String
    End Structure

    ' Spreadsheet windows and files
    Public AppPath, Filename1, Delimiter1, MainName, SmallFonts As String
    ''' <summary>
    ''' The sheet window most recently created by NewSheet. SectOpt1 activates it before ReadGrid so
    ''' the section reads that sheet.
    ''' </summary>
    Public Main As Form
    ''' <summary>
    ''' Slot 0 is created on the first NewSheet call and is never given to a window, so the first
    ''' sheet gets index 1, the second index 2, and so on.
    ''' </summary>
    Public FState() As FStateType
    Public Filen(4) As String
    ''' <summary>
    ''' NewFile only counts up, in GenNew, so untitled windows keep distinct numbers even after
    ''' earlier ones close.
    ''' </summary>
    Public Filter1, Skip1, NamedFile, NewFile As Short
    Public Filter2, View, PlotFile1, Grainsize1, DTables, MRight As Boolean
    Public ColHead1 As String
    Public UndoRow1, UndoCol1 As Integer
    Public UndoText1 As String

    ' Column map, options and fonts
    Public SampleCol, NameCol, SymbolCol, ColorCol, XCol, YCol, ZCol, TopCol, BottCol, DatumCol As Short
    Public Prec1, Cycles1 As Short
    Public GraphSize1 As String
    Public DisplayLabels1, Fieldlines1, Tickmarks1, SymbolSolid, AutoColor, AutoSymbol As Boolean
    Public DefaultColor, FontColor1, AxesColor1, AxesTColor1 As Integer
    Public AxesFontColor1, AxesTFontColor1, TitleFontColor1 As Integer
    Public AxesFont1, AxesTFont1, TitleFont1, SpreadFont1 As String
    Public AxesFontSize1, AxesTFontSize1, TitleFontSize1, SpreadFontSize As Single
    Public AxesFontBold1, AxesFontItalic1, AxesTFontBold1, AxesTFontItalic1, TitleFontBold1, TitleFontItalic1, SpreadFontBold, SpreadFontItalic As Boolean
    Public AxesFontStrikeOut1, AxesFontUnderline1, AxesTFontStrikeOut1, AxesTFontUnderline1, TitleFontStrikeOut1, TitleFontUnderline1 As Boolean
    Public dbasePathmin, dbasePathemin, dbasePathpet, dbasePathgchem, dbasePathrfmin, dbasePathxrd As String
    Public ColSet1(15) As Integer
    Public Color() As Integer
    Public AxesTitle(4) As String
    Public ArrayCount, ArrayCount3, ArrayCount4 As Integer
    Public BordSize1, SymbSize1, LineWidth1, GlobStrikeSize As Single
    Public FillPat1 As Drawing2D.HatchStyle
    Public LineStyle1 As Drawing2D.DashStyle
    Public MinXTLog1, MinYTLog1, MaxXTLog1, MaxYTLog1, MinXT1, MaxXT1, MinYT1, MaxYT1 As Single

    ' Rows read from the active sheet (ReadGrid): DataB(col, row), X, Y, Z and colour code per row
    Public Num As Integer
    Public DataB(,) As String
    Public Min1(), Min2(), Min3() As Single

    ' Map points (0-based) and the holes picked on the map
    Public Numg, GlobSelHoles, GlobNumHoles As Integer
    Public SampleG() As String
    Public Min1g(), Min2g(), Min3g() As Single
    Public ColorG() As System.Drawing.Color
    Public GlobSelx(), GlobSElY() As Single
    Public GlobSelHoleID() As String
    Public DrawSection, UndoSection As Boolean
    Public GlobHoleID(), GlobName() As String
    Public GlobSectX(), GlobSectY(), GlobSEctZ(), GlobBear(), GlobIncl(), GlobLength(), GlobDatum() As Single
    Public GlobColor() As Integer
    Public GlobYMinSect, GlobYMaxSect As Single

    ' Section options and dialog exchange
    Public UseEasting, UseElev, UseBear, UseTrueDip, ChangeScale1, CorrIncl1, CalcTrueDistance, TopoScale1 As Boolean
    Public Title11, GlobDatum2, GlobUnit1, GlobPatFont, PlotGraphType As String
    Public GlobStrike, GlobStrikePat, GlobStrikeVal, GlobPatSize As Single
    Public GlobPatType As Integer
    Public Cancel1, CancelSelect, NumTicks1 As Integer
    Public NewSymbolFont As Font
    Public NewSymbolColor As System.Drawing.Color
    Public SelSymbol As Single
    Public XplotSize, YplotSize As Single
    Public AutosizeMap1, LinePlot, bUncert, bu As Boolean
    Public XtextArr(), YtextArr(), XTextArr4(), YtextArr4(), Xarray3(), YArray3() As Single
    Public LinePointColor() As System.Drawing.Color

    ' Opens a new empty spreadsheet window named UNNAMED 1, 2, 3...
    Public Sub GenNew()
        ' The first call opens "Plot-UNNAMED 1", the next "Plot-UNNAMED 2".
        NewFile = NewFile + 1
        MainName = "UNNAMED " & NewFile
        NewSheet("Plot-" & MainName)
    End Sub

    ' Creates a spreadsheet child of the main window with its own FState slot in its Tag.
    Function NewSheet(ByVal Caption As String) As FlexCell.Grid
        Dim F As New Spread1
        Dim i As Integer
        ' With FState at Nothing, UBound would fail, so a one-slot array is made first and UBound
        ' returns 0.
        If FState Is Nothing Then ReDim FState(0)
        ' i is the new top index, e.g. 1 on the first call and 2 on the second, and ReDim Preserve
        ' keeps the earlier windows' entries.
        i = UBound(FState) + 1
        ReDim Preserve FState(i)
        FState(i).GraphType = "Not Defined"
        ' The Tag links this form to its FState slot.
        F.Tag = i
        F.Text = Caption
        F.MdiParent = MDIForm1
        ' MRight True makes Enter move to the next column, otherwise to the next row.
        F.Grid1.EnterKeyMoveTo = IIf(MRight, FlexCell.EnterKeyMoveToEnum.NextCol, FlexCell.EnterKeyMoveToEnum.NextRow)
        ' Unary minus turns a True flag into 1, so Bold contributes 1 and Italic contributes 2.
        ' For example, both True give 1 + 2 = 3, which is Bold Or Italic, and both False give
        ' Regular.
        F.Grid1.DefaultFont = New Font(SpreadFont1, SpreadFontSize, CType(-SpreadFontBold * FontStyle.Bold - SpreadFontItalic * FontStyle.Italic, FontStyle))
        ' Main is set before Show, so it already points at this sheet when the form's own events
        ' run.
        Main = F
        F.Show()
        F.Activate()
        F.ActiveControl = F.Grid1
        ' A new sheet always shows "Not Defined" until a graph type is chosen.
        MDIForm1.ToolStripStatusLabel1.Text = FState(i).GraphType
        ' The grid is returned so the caller can fill the new sheet.
        Return F.Grid1
    End Function
End Module

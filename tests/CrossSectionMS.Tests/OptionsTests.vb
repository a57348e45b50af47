''' <summary>
''' Tests the option dialogs reached from the main window: column map, format, statistics, palette,
''' symbol and colour assignment, symbol list, and restore defaults. Each test types into dialog
''' boxes, clicks OK or Cancel, and reads the shared globals the dialogs write. Buttons that open a
''' font or colour picker get their handler queued with UI.Answer before the click. The restart test
''' saves settings by confirming exit, clears the globals, and expects a new main window to load
''' them back, after which UI.ClearSettings removes them.
''' </summary>
Public Class OptionsTests
    <Fact>
    Public Sub DefineColumnsKeepsTheTypedMapOverARestart()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.DefineColumnsToolStripMenuItem.PerformClick()
                   ' Box(11) shows 11 by default and feeds Module2.BearCol. Box(0) feeds
                   ' SampleCol.
                   Assert.Equal("11", Forms.DefCols.Box(11).Text)
                   Forms.DefCols.Box(0).Text = "2"
                   Forms.DefCols.Box(11).Text = "15"
                   Forms.DefCols.cmdOK.PerformClick()
                   Assert.Equal(2S, SampleCol)
                   Assert.Equal(15S, Module2.BearCol)
                   ' Confirming exit is what saves the column map.
                   UI.Answer(DialogResult.Yes)
                   M.Close()
                   UI.Pump()
                   ' Cleared so only a reload from saved settings can restore 2 and 15.
                   SampleCol = 0
                   Module2.BearCol = 0
                   UI.MainWindow()
                   Assert.Equal(2S, SampleCol)
                   Assert.Equal(15S, Module2.BearCol)
                   UI.ClearSettings()
               End Sub)
    End Sub

    <Fact>
    Public Sub FormatStoresPlotSettingsAndTheChosenFont()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.FormatToolStripMenuItem.PerformClick()
                   Dim D = Forms.Format1
                   ' Box(0) feeds Prec1 and Chk(0) feeds DisplayLabels1.
                   D.Box(0).Text = "5"
                   CType(D.Chk(0), CheckBox).Checked = True
                   ' The font dialog handler picks 20-point italic in blue and closes with OK.
                   UI.Answer(Sub(x)
                                 D.FontDialog1.Font = New Font(D.FontDialog1.Font.FontFamily, 20, FontStyle.Italic)
                                 D.FontDialog1.Color = Drawing.Color.Blue
                                 x.DialogResult = DialogResult.OK
                             End Sub)
                   D.cmdTitle.PerformClick()
                   D.cmdOK.PerformClick()
                   Assert.Equal(5S, Prec1)
                   Assert.True(DisplayLabels1)
                   Assert.Equal(20.0F, TitleFontSize1)
                   Assert.True(TitleFontItalic1)
                   Assert.False(TitleFontBold1)
                   ' Blue is stored in RGB byte order with red in the low byte, so RGB(0, 0, 255)
                   ' gives &HFF0000.
                   Assert.Equal(&HFF0000, TitleFontColor1)
                   ' The title font choice leaves the axes font at Arial.
                   Assert.Equal("Arial", AxesFont1)
               End Sub)
    End Sub

    <Fact>
    Public Sub StatisticsCoverNumericColumnsOnly()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Only column 5 is numeric. Its values are 10, 20, x and 30, and the x is
                   ' skipped.
                   UI.Fill("ID #,Name,Symbol,Color,X", "H1,Granite,,,10", "H2,Basalt,,,20", "H3,Granite,,,x", "H4,,,,30")
                   M.StatisticsToolStripMenuItem.PerformClick()
                   Dim L = Forms.Stats1.List1.Items
                   Assert.Equal(1, L.Count)
                   ' Columns are column number 5, heading X, count 3, minimum 10, maximum 30, mean
                   ' (10+20+30)/3 = 20, and 10, which equals the square root of (100+0+100)/(3-1).
                   Assert.Equal({"5", "X", "3", "10", "30", "20", "10"}, L(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                   Forms.Stats1.cmdClose.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ColorsChangesAPaletteSlot()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.ColorsToolStripMenuItem1.PerformClick()
                   UI.Answer(Sub(x)
                                 Forms.Colors1.ColorDialog1.Color = Drawing.Color.Red
                                 x.DialogResult = DialogResult.OK
                             End Sub)
                   ' Clicking slot 3 opens ColorDialog1. The queued handler picks red, and OK
                   ' stores RGB(255, 0, 0) in ColSet1(3).
                   CType(Forms.Colors1.Slot(3), Button).PerformClick()
                   Forms.Colors1.cmdOK.PerformClick()
                   Assert.Equal(RGB(255, 0, 0), ColSet1(3))
               End Sub)
    End Sub

    <Fact>
    Public Sub AssignSymbolsAndColorsGiveEachNameItsCode()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Row 5 is blank and row 6 holds H5 Shale. Z sits in column 8, with column 7
                   ' left empty.
                   Dim G = UI.Fill("ID #,Name,Symbol,Color,X,Y,,Z", "H1,Granite,,9,1,2,,3", "H2,Basalt,,,4,5,,6", "H3,Granite", "", "H5,Shale")
                   M.AssignSymbolsToolStripMenuItem.PerformClick()
                   ' Only the three rows above the blank row count, so H5 gets no code. Granite
                   ' gets 1, Basalt 2, and the second Granite reuses 1. H1's typed colour 9 is
                   ' read, and H2's X of 4 and Z of 6 show up at index 2.
                   Assert.Equal(3, Num)
                   Assert.Equal("Name", DataB(2, 0))
                   Assert.Equal(9, Module1.Color(1))
                   Assert.Equal(4.0F, Min1(2))
                   Assert.Equal(6.0F, Min3(2))
                   Assert.Equal({"1", "2", "1", "", ""}, Enumerable.Range(2, 5).Select(Function(r) G.Cell(r, 3).Text))
                   M.AssignColorsToolStripMenuItem.PerformClick()
                   ' Assign Colors writes the same codes into column 4 and overwrites H1's colour
                   ' 9 with 1.
                   Assert.Equal({"1", "2", "1", "", ""}, Enumerable.Range(2, 5).Select(Function(r) G.Cell(r, 4).Text))
                   Assert.Equal({1, 2, 1}, Module1.Color.Skip(1))
                   Assert.False(AutoColor)
                   ' Each click toggles both AutoColor and the menu item's check mark.
                   M.AutoColorsToolStripMenuItem.PerformClick()
                   Assert.True(AutoColor And M.AutoColorsToolStripMenuItem.Checked)
                   M.AutoColorsToolStripMenuItem.PerformClick()
                   Assert.False(AutoColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub SymbolsOpensTheListOfSymbolCodes()
        UI.Run(Sub()
                   UI.Fresh().SymbolsToolStripMenuItem1.PerformClick()
                   Assert.True(Forms.Symbols2.Visible)
                   Forms.Symbols2.cmdClose.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub RestoreAllSettingsResetsOnOK()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   SymbSize1 = 30
                   SampleCol = 7
                   ColSet1(3) = 1
                   TitleFontColor1 = &HFF
                   ' OK on the confirmation resets the defaults: symbol size 12, SampleCol 1,
                   ' ColSet1(3) &HFF0000, and title colour 0.
                   UI.Answer(DialogResult.OK)
                   M.RestoreAllSettingsToolStripMenuItem.PerformClick()
                   Assert.Equal(12.0F, SymbSize1)
                   Assert.Equal(1S, SampleCol)
                   Assert.Equal(&HFF0000, ColSet1(3))
                   Assert.Equal(0, TitleFontColor1)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelInEachDialogChangesNothing()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Kept so the palette slot can be compared after the cancelled change.
                   Dim C3 = ColSet1(3)
                   M.DefineColumnsToolStripMenuItem.PerformClick()
                   Forms.DefCols.Box(0).Text = "9"
                   Forms.DefCols.cmdCancel.PerformClick()
                   M.FormatToolStripMenuItem.PerformClick()
                   Forms.Format1.Box(0).Text = "9"
                   Forms.Format1.cmdCancel.PerformClick()
                   M.ColorsToolStripMenuItem1.PerformClick()
                   UI.Answer(Sub(x)
                                 Forms.Colors1.ColorDialog1.Color = Drawing.Color.Red
                                 x.DialogResult = DialogResult.OK
                             End Sub)
                   CType(Forms.Colors1.Slot(3), Button).PerformClick()
                   Forms.Colors1.cmdCancel.PerformClick()
                   ' Set just before a cancelled restore, so keeping 30 shows Cancel skipped the
                   ' reset. Prec1 stays at its default of 3.
                   SymbSize1 = 30
                   UI.Answer(DialogResult.Cancel)
                   M.RestoreAllSettingsToolStripMenuItem.PerformClick()
                   Assert.Equal(1S, SampleCol)
                   Assert.Equal(3S, Prec1)
                   Assert.Equal(C3, ColSet1(3))
                   Assert.Equal(30.0F, SymbSize1)
               End Sub)
    End Sub
End Class

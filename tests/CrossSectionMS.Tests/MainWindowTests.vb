''' <summary>
''' Checks the main window's start state, the Enter-key direction option, and that settings are
''' saved only when exit is confirmed. Menus and typed keys are driven through UI, then grid
''' properties, status labels and shared module variables are read back. The settings test depends
''' on its order: it changes values, refuses and then confirms the close, resets the globals, and
''' expects a new main window to load the saved values again. UI.ClearSettings finally removes them
''' so later tests start clean.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartsWithOneBlankSpreadsheet()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Assert.Equal(1, M.MdiChildren.Length)
                   Assert.Equal("Plot-UNNAMED 1", M.ActiveMdiChild.Text)
                   Assert.NotNull(UI.ActiveGrid())
                   Assert.Same(M.ActiveMdiChild, Module1.Main)
                   Assert.Equal("Not Defined", M.ToolStripStatusLabel1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TypedValueStaysAndEnterFollowsTheGridOption()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim G = UI.ActiveGrid()
                   M.MoveRightToolStripMenuItem.PerformClick()
                   ' Move Right leaves the grid's EnterKeyMoveTo at 0.
                   Assert.Equal(0, CInt(G.EnterKeyMoveTo))
                   G.Focus()
                   G.Row = 1
                   G.Col = 1
                   ' Here ~ acts as Enter: after "12~" the cell holds 12 and the column moves from
                   ' 1 to 2.
                   UI.Type("12~")
                   UI.Pump()
                   Assert.Equal("12", G.Cell(1, 1).Text)
                   Assert.Equal(2, G.Col)
                   M.MoveDownToolStripMenuItem.PerformClick()
                   ' Move Down sets EnterKeyMoveTo to 1 and clears the shared MRight flag, so the
                   ' next Enter goes down a row.
                   Assert.Equal(1, CInt(G.EnterKeyMoveTo))
                   Assert.False(MRight)
                   UI.Type("7~")
                   Assert.Equal("7", G.Cell(1, 2).Text)
                   Assert.Equal(2, G.Row)
                   ' ToolStripStatusLabel3 reads 2, the row that Enter moved to.
                   Assert.Equal("2", M.ToolStripStatusLabel3.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedOnConfirmedExitOnly()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.MoveRightToolStripMenuItem.PerformClick()
                   Module2.BearCol = 21
                   ' Answering No to the exit question cancels the close, so the window stays
                   ' visible.
                   UI.Answer(DialogResult.No)
                   M.Close()
                   UI.Pump()
                   Assert.True(M.Visible)
                   UI.Answer(DialogResult.Yes)
                   M.Close()
                   UI.Pump()
                   Assert.True(M.IsDisposed)
                   ' The globals are cleared so that only a reload from saved settings can bring
                   ' back 21 and MRight.
                   Module2.BearCol = 0
                   MRight = False
                   M = UI.MainWindow()
                   Assert.True(MRight)
                   Assert.True(M.MoveRightToolStripMenuItem.Checked)
                   Assert.Equal(21S, Module2.BearCol)
                   ' The new grid's EnterKeyMoveTo is 0, so the restored Move Right option is
                   ' applied to the grid and not just stored.
                   Assert.Equal(0, CInt(UI.ActiveGrid().EnterKeyMoveTo))
                   UI.ClearSettings()
               End Sub)
    End Sub
End Class

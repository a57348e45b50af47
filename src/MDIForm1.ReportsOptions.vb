' Menu handlers on the main MDI window for report templates, grid formatting, color and symbol
' assignment, resetting settings and showing reference diagrams. Each Open handler sets Module1's
' shared import fields (Filter1, Delimiter1, Skip1) and loads a template through
' Module1.OpenTextFile. Then, if Module1.Main is set, it takes the active child's active control
' as a FlexCell.Grid, records a report GraphType in that child's FState entry, shows it in the
' status bar, bolds fixed heading cells and fixes the grid size. Each Format handler repeats the
' tagging and bolding on the current grid without loading a file or resizing. All state passes
' through Module1 and Module2 fields rather than through parameters, so the order in which flags
' are set around ReadGrid and PlaceText matters.
Partial Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the igneous template into a new grid and styles it. The three import fields are set
    ''' before the call because OpenTextFile is passed these same module fields, and other code may
    ''' read them afterwards as the current import settings.
    ''' </summary>
    Private Sub OpenIgneousTemplate_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem1.Click
        Module1.Filter1 = 2
        ' Only this handler resets Filter2; the other Open handlers leave it at whatever value was
        ' last set.
        Module1.Filter2 = False
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        ' The path is built from AppPath, so the template must sit in a templates folder beside
        ' the application. The steps below act on whichever MDI child is active once this call
        ' returns, so the loaded grid must be that child's active control by then.
        Module1.OpenTextFile(Module1.AppPath & "\templates\1171Ig.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        ' Without Main set, the template is loaded but no report tag, status text, font or bolding
        ' is applied.
        If Module1.Main IsNot Nothing Then
            ' CType accepts only a FlexCell.Grid or Nothing here; the check below covers only the
            ' case where the child has no active control.
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                ' The child's Tag is its index into FState: Val reads the leading number and CInt
                ' rounds it, so a Tag of "3" selects FState(3), and a Tag with no leading digits
                ' gives 0 and selects FState(0).
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Igneous"
                ' The status bar shows the GraphType just stored, so the label and FState stay in
                ' agreement.
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                ' The default font is set before the bold flags so the heading cells keep the same
                ' face and size and differ only in weight.
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                ' The bolded cells mark headings: cells in rows 1, 2, 4 and 9, then four cells in
                ' row 36 where the template's lower section starts. The Format handler bolds the
                ' same list, so change both together.
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(36, 1).FontBold = True
                grid.Cell(36, 3).FontBold = True
                grid.Cell(36, 5).FontBold = True
                grid.Cell(36, 7).FontBold = True
                ' The size is assigned after loading and bolding and does not depend on how many
                ' rows or columns the template filled; it is always 44 by 101 for this report.
                grid.Rows = 44
                grid.Cols = 101
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-applies the igneous tag, font and bolding to the grid already open, for example after its
    ''' contents were edited. It loads nothing and leaves Rows and Cols unchanged, so it works on a
    ''' grid of any size.
    ''' </summary>
    Private Sub FormatIgneousReport_Click(sender As Object, e As EventArgs) Handles FormatToolStripMenuItem1.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Igneous"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(36, 1).FontBold = True
                grid.Cell(36, 3).FontBold = True
                grid.Cell(36, 5).FontBold = True
                grid.Cell(36, 7).FontBold = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the igneous handler with the pyro/epi template. The lower heading row is 20
    ''' instead of 36, and the grid is cut to 26 rows.
    ''' </summary>
    Private Sub OpenPyroTemplate_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem22.Click
        Module1.Filter1 = 2
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        Module1.OpenTextFile(Module1.AppPath & "\templates\1175pyro.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Pyro/Epi"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                ' Row 20 is where this template's lower section begins; Format handlers for this
                ' report bold the same four cells.
                grid.Cell(20, 1).FontBold = True
                grid.Cell(20, 3).FontBold = True
                grid.Cell(20, 5).FontBold = True
                grid.Cell(20, 7).FontBold = True
                ' 26 rows by 101 columns, so the last row that can hold content is well below the
                ' igneous layout's 44.
                grid.Rows = 26
                grid.Cols = 101
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pyro/epi counterpart of the Format handler: tag, font and bolding only, matching the Open
    ''' handler's cell list.
    ''' </summary>
    Private Sub FormatPyroReport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem23.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Pyro/Epi"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(20, 1).FontBold = True
                grid.Cell(20, 3).FontBold = True
                grid.Cell(20, 5).FontBold = True
                grid.Cell(20, 7).FontBold = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Metamorphic template: the same steps as the igneous handler, with the lower heading row at
    ''' 34 and a 44 by 101 grid.
    ''' </summary>
    Private Sub OpenMetamorphicTemplate_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem25.Click
        Module1.Filter1 = 2
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        Module1.OpenTextFile(Module1.AppPath & "\templates\1172met.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Metamorphic"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                ' Row 34 heads the lower section here; the ore report uses the same row but adds a
                ' fifth bold cell in column 9.
                grid.Cell(34, 1).FontBold = True
                grid.Cell(34, 3).FontBold = True
                grid.Cell(34, 5).FontBold = True
                grid.Cell(34, 7).FontBold = True
                grid.Rows = 44
                grid.Cols = 101
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-styles an open metamorphic report with the same cell list as its Open handler, without
    ''' loading or resizing.
    ''' </summary>
    Private Sub FormatMetamorphicReport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Metamorphic"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(34, 1).FontBold = True
                grid.Cell(34, 3).FontBold = True
                grid.Cell(34, 5).FontBold = True
                grid.Cell(34, 7).FontBold = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sedimentary template: two lower heading rows, 26 and 33, each with four bold cells, and a
    ''' narrower grid of 10 columns.
    ''' </summary>
    Private Sub OpenSedimentaryTemplate_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click
        Module1.Filter1 = 2
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        Module1.OpenTextFile(Module1.AppPath & "\templates\1173sed.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Sedimentary"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(26, 1).FontBold = True
                grid.Cell(26, 3).FontBold = True
                grid.Cell(26, 5).FontBold = True
                grid.Cell(26, 7).FontBold = True
                ' Second lower section: row 33, in the same four columns (1, 3, 5, 7) as row 26.
                grid.Cell(33, 1).FontBold = True
                grid.Cell(33, 3).FontBold = True
                grid.Cell(33, 5).FontBold = True
                grid.Cell(33, 7).FontBold = True
                grid.Rows = 44
                ' 10 columns instead of 101; the widest bolded column is 9, in row 2.
                grid.Cols = 10
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-styles an open sedimentary report, bolding both lower heading rows, 26 and 33, as the
    ''' Open handler does.
    ''' </summary>
    Private Sub FormatSedimentaryReport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Sedimentary"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(26, 1).FontBold = True
                grid.Cell(26, 3).FontBold = True
                grid.Cell(26, 5).FontBold = True
                grid.Cell(26, 7).FontBold = True
                grid.Cell(33, 1).FontBold = True
                grid.Cell(33, 3).FontBold = True
                grid.Cell(33, 5).FontBold = True
                grid.Cell(33, 7).FontBold = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Limestone template: the single-cell heading is in row 10 rather than 9, and the grid is cut
    ''' to 41 rows.
    ''' </summary>
    Private Sub OpenLimestoneTemplate_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem31.Click
        Module1.Filter1 = 2
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        Module1.OpenTextFile(Module1.AppPath & "\templates\1174lime.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Limestones"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                ' Row 10 instead of the row 9 used by the other templates.
                grid.Cell(10, 1).FontBold = True
                ' Row 28 gets three bold cells (columns 1, 3, 5), and row 35 gets four, adding
                ' column 7.
                grid.Cell(28, 1).FontBold = True
                grid.Cell(28, 3).FontBold = True
                grid.Cell(28, 5).FontBold = True
                grid.Cell(35, 1).FontBold = True
                grid.Cell(35, 3).FontBold = True
                grid.Cell(35, 5).FontBold = True
                grid.Cell(35, 7).FontBold = True
                ' 41 rows by 101 columns.
                grid.Rows = 41
                grid.Cols = 101
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-styles an open limestone report, keeping the row 10, 28 and 35 pattern used by its Open
    ''' handler.
    ''' </summary>
    Private Sub FormatLimestoneReport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem32.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Limestones"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(10, 1).FontBold = True
                grid.Cell(28, 1).FontBold = True
                grid.Cell(28, 3).FontBold = True
                grid.Cell(28, 5).FontBold = True
                grid.Cell(35, 1).FontBold = True
                grid.Cell(35, 3).FontBold = True
                grid.Cell(35, 5).FontBold = True
                grid.Cell(35, 7).FontBold = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ore template: the lower heading row 34 has five bold cells, up to column 9, and the grid is
    ''' cut to 11 columns.
    ''' </summary>
    Private Sub OpenOreTemplate_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem34.Click
        Module1.Filter1 = 2
        Module1.Delimiter1 = vbTab
        Module1.Skip1 = 0
        Module1.OpenTextFile(Module1.AppPath & "\templates\1176ore.wrr", Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Ore"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(34, 1).FontBold = True
                grid.Cell(34, 3).FontBold = True
                grid.Cell(34, 5).FontBold = True
                grid.Cell(34, 7).FontBold = True
                ' The fifth heading cell, in column 9, appears in this report only.
                grid.Cell(34, 9).FontBold = True
                grid.Rows = 44
                ' 11 columns, so column 9 and the one after it stay inside the grid.
                grid.Cols = 11
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-styles an open ore report, including the extra column-9 heading cell in row 34.
    ''' </summary>
    Private Sub FormatOreReport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem35.Click
        If Module1.Main IsNot Nothing Then
            Dim grid As FlexCell.Grid = CType(ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If grid IsNot Nothing Then
                Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Report-Ore"
                ToolStripStatusLabel1.Text = Module1.FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                grid.DefaultFont = New Font("Arial", 8.0F, FontStyle.Regular)
                grid.Cell(1, 1).FontBold = True
                grid.Cell(2, 1).FontBold = True
                grid.Cell(2, 3).FontBold = True
                grid.Cell(2, 5).FontBold = True
                grid.Cell(2, 9).FontBold = True
                grid.Cell(4, 1).FontBold = True
                grid.Cell(4, 3).FontBold = True
                grid.Cell(4, 5).FontBold = True
                grid.Cell(9, 1).FontBold = True
                grid.Cell(34, 1).FontBold = True
                grid.Cell(34, 3).FontBold = True
                grid.Cell(34, 5).FontBold = True
                grid.Cell(34, 7).FontBold = True
                grid.Cell(34, 9).FontBold = True
            End If
        End If
    End Sub

    Private Sub ReportsMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' My.Forms returns the project's default instance of each form, so repeated clicks show the
    ''' same form rather than opening a new one each time.
    ''' </summary>
    Private Sub DefineColumnsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefineColumnsToolStripMenuItem.Click
        My.Forms.DefCols.Show()
    End Sub

    Private Sub FormatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormatToolStripMenuItem.Click
        My.Forms.Format1.Show()
    End Sub

    Private Sub StatisticsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatisticsToolStripMenuItem.Click
        My.Forms.Stats1.Show()
    End Sub

    Private Sub ColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ColorsToolStripMenuItem.Click
    End Sub

    Private Sub ColorsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ColorsToolStripMenuItem1.Click
        My.Forms.Colors1.Show()
    End Sub

    Private Sub AssignColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssignColorsToolStripMenuItem.Click
        ' Turns on automatic color assignment and turns off symbol assignment for a single
        ' ReadGrid/PlaceText pass. Both flags are cleared afterwards, so later passes run without
        ' automatic assignment unless the flags are set again.
        Module1.AutoColor = True
        Module1.AutoSymbol = False
        ' ReadGrid must run before PlaceText; PlaceText works from module state filled from the
        ' grid rather than from arguments.
        Module1.ReadGrid()
        Module1.PlaceText()
        ' Both flags end False whatever their earlier values, including a state set through the
        ' Auto Symbols toggle.
        Module1.AutoColor = False
        Module1.AutoSymbol = False
    End Sub

    Private Sub SymbolsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SymbolsToolStripMenuItem1.Click
        My.Forms.Symbols2.Show()
    End Sub

    Private Sub AssignSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssignSymbolsToolStripMenuItem.Click
        ' Symbol-only counterpart of Assign Colors: the same read-then-place pass, with only
        ' AutoSymbol on.
        Module1.AutoColor = False
        Module1.AutoSymbol = True
        Module1.ReadGrid()
        Module1.PlaceText()
        Module1.AutoColor = False
        Module1.AutoSymbol = False
    End Sub

    Private Sub AutoSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutoSymbolsToolStripMenuItem.Click
        ' Toggles the menu check and sets AutoSymbol and AutoColor together to the new state, so
        ' one menu item governs both flags.
        If AutoSymbolsToolStripMenuItem.Checked Then
            AutoSymbolsToolStripMenuItem.Checked = False
            Module1.AutoSymbol = False
            Module1.AutoColor = False
        Else
            AutoSymbolsToolStripMenuItem.Checked = True
            Module1.AutoSymbol = True
            Module1.AutoColor = True
        End If
    End Sub

    Private Sub mnuImport_Click(sender As Object, e As EventArgs) Handles mnuImport.Click
        My.Forms.Import1.Show()
    End Sub

    Private Sub ConvertXYZ_Click(sender As Object, e As EventArgs)
        ' The wait cursor covers all three steps, which run in order: read the grid, convert its
        ' data, then write the converted text back.
        Cursor.Current = Cursors.WaitCursor
        Module1.ReadGrid()
        Module1.ConvertXYZ()
        Module1.PlaceConvertText()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RestoreAllSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreAllSettingsToolStripMenuItem.Click
        Dim msgText As String
        Dim msgTitle As String = "Restore Settings?"
        msgText = "Restore Settings"
        ' The dialog offers OK and Cancel. Cancel, or closing the box, returns without changing
        ' anything.
        Dim result As DialogResult = MessageBox.Show(msgText, msgTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If result = DialogResult.Cancel Then Return
        ' The steps below overwrite the module-level settings in place; any code that reads them
        ' afterwards sees these values.
        Module1.BordSize1 = 1.0F
        Module1.SymbSize1 = 12.0F
        Module1.SymbolSolid = True
        ' Default column mapping for the data grid. The Col fields hold column numbers: sample in
        ' 1, name in 2, and so on up to data in 13.
        Module1.SampleCol = 1
        Module1.NameCol = 2
        Module1.SymbolCol = 3
        Module1.ColorCol = 4
        Module1.XCol = 5
        Module1.YCol = 6
        ' ZCol and BottCol are both set to column 8.
        Module1.ZCol = 8
        Module1.TopCol = 7
        Module1.BottCol = 8
        ' LengthCol, BearCol, InclCol and DataCol are fields of Module2, not Module1, but they
        ' continue the same numbering.
        Module2.LengthCol = 9
        Module1.DatumCol = 10
        Module2.BearCol = 11
        Module2.InclCol = 12
        Module2.DataCol = 13
        Module1.LineWidth1 = 1.0F
        Module1.FillPat1 = System.Drawing.Drawing2D.HatchStyle.Horizontal
        Module1.LineStyle1 = System.Drawing.Drawing2D.DashStyle.Solid
        Module1.GlobStrikeSize = 30.0F
        Module1.AxesTitle(0) = "X"
        Module1.AxesTitle(1) = "Y"
        Module1.AxesTitle(2) = "Z"
        Module1.Prec1 = 3
        Module1.MRight = False
        Module1.DTables = True
        ' QBColor(0) is black; the default, font, axes and title colors below all reset to it.
        Module1.DefaultColor = QBColor(0)
        Module1.FontColor1 = QBColor(0)
        Module1.View = False
        Module1.Fieldlines1 = True
        Module1.NamedFile = 0
        Module1.NewFile = 0
        Module1.Tickmarks1 = True
        Module1.DisplayLabels1 = True
        Module1.GraphSize1 = "Medium"
        Module1.AxesFont1 = "Microsoft Sans Serif"
        Module1.AxesFontSize1 = 6.0F
        Module1.AxesFontBold1 = False
        Module1.AxesFontItalic1 = False
        Module1.AxesFontColor1 = QBColor(0)
        Module1.AxesTFontColor1 = QBColor(0)
        Module1.AxesTFont1 = "Arial"
        Module1.AxesTFontSize1 = 10.0F
        Module1.AxesTFontBold1 = True
        Module1.AxesTFontItalic1 = False
        Module1.TitleFont1 = "Arial"
        Module1.TitleFontSize1 = 16.0F
        Module1.TitleFontBold1 = True
        Module1.TitleFontItalic1 = False
        Module1.TitleFontColor1 = QBColor(0)
        Module1.SpreadFont1 = "Arial"
        Module1.SpreadFontSize = 6.0F
        Module1.SpreadFontBold = True
        Module1.SpreadFontItalic = False
        ' Clears all four recent-file entries. The menu items below stay visible but take the
        ' cleared text.
        Module1.Filen(1) = ""
        Module1.Filen(2) = ""
        Module1.Filen(3) = ""
        Module1.Filen(4) = ""
        RecentFile1ToolStripMenuItem.Text = Module1.Filen(1)
        RecentFile1ToolStripMenuItem.Visible = True
        RecentFile2ToolStripMenuItem.Text = Module1.Filen(2)
        RecentFile2ToolStripMenuItem.Visible = True
        RecentFile3ToolStripMenuItem.Text = Module1.Filen(3)
        RecentFile3ToolStripMenuItem.Visible = True
        RecentFile4ToolStripMenuItem.Text = Module1.Filen(4)
        RecentFile4ToolStripMenuItem.Visible = True
        ' Resets every palette slot from 1 to 14, though not in index order. Each value is a
        ' packed integer color as used elsewhere through ColSet1.
        Module1.ColSet1(1) = 0
        Module1.ColSet1(8) = RGB(0, 0, 128)
        Module1.ColSet1(3) = 16711680
        Module1.ColSet1(6) = 16777088
        Module1.ColSet1(5) = 8421376
        Module1.ColSet1(2) = 4227072
        Module1.ColSet1(4) = 8388736
        Module1.ColSet1(9) = 65535
        Module1.ColSet1(10) = 12632256
        Module1.ColSet1(11) = 16711935
        Module1.ColSet1(12) = 65280
        Module1.ColSet1(13) = 128
        Module1.ColSet1(14) = RGB(128, 128, 128)
        Module1.ColSet1(7) = 4227200
    End Sub

    Private Sub GrainSizeIgneousAndMetamorphicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrainSizeIgneousAndMetamorphicToolStripMenuItem.Click
        ' Sets Grainsize1 before showing the picture form, so that form can read the flag. The
        ' image is loaded only after Show, so the form appears first and then receives the image.
        Module1.Grainsize1 = True
        My.Forms.ShowPicture1.Show()
        Module1.GraphicsFile1 = Module1.AppPath & "\diagrams\Grainsize1.jpg"
        ' The file must exist under AppPath\diagrams; otherwise the Bitmap constructor raises an
        ' exception.
        Dim bmp As New Bitmap(Module1.GraphicsFile1)
        My.Forms.ShowPicture1.PictureBox1.Image = bmp
        ' With AutoSize, the picture box takes the image's own pixel size instead of scaling the
        ' image.
        My.Forms.ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    Private Sub GrainSizeSedimentaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrainSizeSedimentaryToolStripMenuItem.Click
        ' Same steps as the igneous and metamorphic grain-size handler, with the sedimentary
        ' grain-size image.
        Module1.Grainsize1 = True
        My.Forms.ShowPicture1.Show()
        Module1.GraphicsFile1 = Module1.AppPath & "\diagrams\Grainsize2.jpg"
        Dim bmp As New Bitmap(Module1.GraphicsFile1)
        My.Forms.ShowPicture1.PictureBox1.Image = bmp
        My.Forms.ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    Private Sub RoundnessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RoundnessToolStripMenuItem.Click
        ' Same show-then-load sequence, with the roundness image.
        Module1.Grainsize1 = True
        My.Forms.ShowPicture1.Show()
        Module1.GraphicsFile1 = Module1.AppPath & "\diagrams\Roundness.jpg"
        Dim bmp As New Bitmap(Module1.GraphicsFile1)
        My.Forms.ShowPicture1.PictureBox1.Image = bmp
        My.Forms.ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    Private Sub VolumeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VolumeToolStripMenuItem.Click
        ' Same show-then-load sequence, with the volume image.
        Module1.Grainsize1 = True
        My.Forms.ShowPicture1.Show()
        Module1.GraphicsFile1 = Module1.AppPath & "\diagrams\Volume.jpg"
        Dim bmp As New Bitmap(Module1.GraphicsFile1)
        My.Forms.ShowPicture1.PictureBox1.Image = bmp
        My.Forms.ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub

    Private Sub BirefringenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BirefringenceToolStripMenuItem.Click
        ' Same show-then-load sequence, with the birefringence image; every diagram handler sets
        ' Grainsize1 to True before showing the form.
        Module1.Grainsize1 = True
        My.Forms.ShowPicture1.Show()
        Module1.GraphicsFile1 = Module1.AppPath & "\diagrams\Birefringence.jpg"
        Dim bmp As New Bitmap(Module1.GraphicsFile1)
        My.Forms.ShowPicture1.PictureBox1.Image = bmp
        My.Forms.ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
End Class

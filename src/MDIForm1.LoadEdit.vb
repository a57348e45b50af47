' Handles startup and the Edit-style menu commands of the main MDI window. On load it reads every
' saved user preference through GetSetting into shared globals, fills the recent-file menu, syncs
' the Enter-key direction checkmarks and then calls GenNew. The menu handlers act on the active
' child window's focused FlexCell grid, and each first returns when Main is Nothing. The four
' recent-file items all load their file through OpenTextFile using the shared Filename1,
' Delimiter1, Skip1 and Filter1 globals. Undo relies on UndoRow1, UndoCol1 and UndoText1 having
' been recorded before it runs.
Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads. Each GetSetting call returns the stored value for the
    ''' CrossSectionMS application, or the given default when no value is saved. So a first run gets
    ''' the built-in column layout, fonts, colours and database paths.
    ''' </summary>
    Private Sub MDIForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any runtime error below jumps to err_1. That path resets the globals through Init1 and
        ' skips the recent-file menu setup and GenNew.
        On Error GoTo err_1
        Cursor.Current = Cursors.WaitCursor
        Me.WindowState = FormWindowState.Normal

        AppPath = AppDomain.CurrentDomain.BaseDirectory

        Me.Text = "CrossSectionMS V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        'Initialize Global Variables
        Init1()

        ' The recent-file slots are 1-based (1 to 4), and an empty string means the slot has never
        ' been used.
        Filen(1) = GetSetting("CrossSectionMS", "Files", "File1", "")
        Filen(2) = GetSetting("CrossSectionMS", "Files", "File2", "")
        Filen(3) = GetSetting("CrossSectionMS", "Files", "File3", "")
        Filen(4) = GetSetting("CrossSectionMS", "Files", "File4", "")

        dbasePathmin = GetSetting("CrossSectionMS", "Paths", "Minerals", "c:\program files\geolbases\mindata32.exe")
        dbasePathemin = GetSetting("CrossSectionMS", "Paths", "Economic Minerals", "c:\program files\geolbases\econmin32.exe")
        dbasePathpet = GetSetting("CrossSectionMS", "Paths", "Petrographic", "c:\program files\geolbases\wrdb32.exe")
        dbasePathgchem = GetSetting("CrossSectionMS", "Paths", "Geochemical", "c:\program files\geolbases\msgchem32.exe")
        dbasePathrfmin = GetSetting("CrossSectionMS", "Paths", "RFMinerals", "c:\program files\geolbases\RFMin32.exe")
        dbasePathxrd = GetSetting("CrossSectionMS", "Paths", "XRD", "c:\program files\geolbases\XRDdb.exe")

        ' The default spreadsheet layout is Sample in column 1, Name in 2, Symbol in 3, Colour in
        ' 4, X and Y in 5 and 6, Top and Bottom in 7 and 8, Length in 9, Datum in 10, Bearing in
        ' 11, Inclination in 12 and data starting at column 13.
        Prec1 = GetSetting("CrossSectionMS", "Options", "Precision", 3)
        GraphSize1 = GetSetting("CrossSectionMS", "Options", "Size", "Medium")
        DisplayLabels1 = GetSetting("CrossSectionMS", "Options", "DisplayLabels", False)
        SampleCol = GetSetting("CrossSectionMS", "Options", "SampleCol", 1)
        NameCol = GetSetting("CrossSectionMS", "Options", "NameCol", 2)
        DataCol = GetSetting("CrossSectionMS", "Options", "DataCol", 13)
        SymbolCol = GetSetting("CrossSectionMS", "Options", "SymbolCol", 3)
        ColorCol = GetSetting("CrossSectionMS", "Options", "ColorCol", 4)
        SymbSize1 = GetSetting("CrossSectionMS", "Options", "SymbolSize", 16)
        XCol = GetSetting("CrossSectionMS", "Options", "XCol", 5)
        YCol = GetSetting("CrossSectionMS", "Options", "YCol", 6)
        TopCol = GetSetting("CrossSectionMS", "Options", "TopCol", 7)
        BottCol = GetSetting("CrossSectionMS", "Options", "BottCol", 8)
        ZCol = GetSetting("CrossSectionMS", "Options", "ZCol", 8)
        DatumCol = GetSetting("CrossSectionMS", "Options", "DatumCol", 10)
        BearCol = GetSetting("CrossSectionMS", "Options", "BearCol", 11)
        InclCol = GetSetting("CrossSectionMS", "Options", "InclCol", 12)
        LengthCol = GetSetting("CrossSectionMS", "Options", "LengthCol", 9)
        DefaultColor = GetSetting("CrossSectionMS", "Options", "DefaultColor", 0)
        MRight = GetSetting("CrossSectionMS", "Options", "Grid", 0)
        ColHead1 = GetSetting("CrossSectionMS", "Options", "Headers", "LETTERS")
        DefaultColor = GetSetting("CrossSectionMS", "Options", "DefaultColor", 0)

        ' The axis ranges are fixed on every start and are not read from saved settings: linear 1
        ' to 100, log 1 to 100, with 2 cycles.
        MinXTLog1 = 1
        MinYTLog1 = 1
        MaxXTLog1 = 100
        MaxYTLog1 = 100
        MinXT1 = 1
        MaxXT1 = 100
        Cycles1 = 2
        DTables = GetSetting("CrossSectionMS", "Options", "Tables", True)

        SymbolSolid = GetSetting("CrossSectionMS", "Options", "SymbolSolid", True)
        Tickmarks1 = GetSetting("CrossSectionMS", "Options", "Tickmarks", True)
        Fieldlines1 = GetSetting("CrossSectionMS", "Options", "FieldLines", True)

        AxesTFont1 = GetSetting("CrossSectionMS", "Fonts", "AxesTFont1", "Arial")
        AxesTFontBold1 = GetSetting("CrossSectionMS", "Fonts", "AxesTFontBold1", False)
        AxesTFontSize1 = GetSetting("CrossSectionMS", "Fonts", "AxesTFontSize1", 10)
        AxesTFontItalic1 = GetSetting("CrossSectionMS", "Fonts", "AxesTFontItalic1", False)
        AxesTFontColor1 = GetSetting("CrossSectionMS", "Fonts", "AxesTFontColor1", 0)
        AxesFont1 = GetSetting("CrossSectionMS", "Fonts", "AxesFont1", "Arial")
        AxesFontBold1 = GetSetting("CrossSectionMS", "Fonts", "AxesFontBold1", False)
        AxesFontSize1 = GetSetting("CrossSectionMS", "Fonts", "AxesFontSize1", 10)
        AxesFontItalic1 = GetSetting("CrossSectionMS", "Fonts", "AxesFontItalic1", False)
        AxesFontColor1 = GetSetting("CrossSectionMS", "Fonts", "AxesFontColor1", 0)

        TitleFont1 = GetSetting("CrossSectionMS", "Fonts", "TitleFont1", "Arial")
        TitleFontBold1 = GetSetting("CrossSectionMS", "Fonts", "TitleFontBold1", True)
        TitleFontSize1 = GetSetting("CrossSectionMS", "Fonts", "TitleFontSize1", 16)
        TitleFontItalic1 = GetSetting("CrossSectionMS", "Fonts", "TitleFontItalic1", False)
        TitleFontColor1 = GetSetting("CrossSectionMS", "Fonts", "TitleFontColor1", 0)

        ' ColSet1 is a 1-based, 14-entry palette. Each entry is a saved integer colour value, with
        ' a built-in default for each.
        ColSet1(1) = GetSetting("CrossSectionMS", "Colors", "Color1", 0)
        ColSet1(2) = GetSetting("CrossSectionMS", "Colors", "Color2", 16711680)
        ColSet1(3) = GetSetting("CrossSectionMS", "Colors", "Color3", 12632064)
        ColSet1(4) = GetSetting("CrossSectionMS", "Colors", "Color4", 16777088)
        ColSet1(5) = GetSetting("CrossSectionMS", "Colors", "Color5", 4227072)
        ColSet1(6) = GetSetting("CrossSectionMS", "Colors", "Color6", 8388736)
        ColSet1(7) = GetSetting("CrossSectionMS", "Colors", "Color7", 65535)
        ColSet1(8) = GetSetting("CrossSectionMS", "Colors", "Color8", 8388608)
        ColSet1(9) = GetSetting("CrossSectionMS", "Colors", "Color9", 12632256)
        ColSet1(10) = GetSetting("CrossSectionMS", "Colors", "Color10", 16711935)
        ColSet1(11) = GetSetting("CrossSectionMS", "Colors", "Color11", 65280)
        ColSet1(12) = GetSetting("CrossSectionMS", "Colors", "Color12", 8421376)
        ColSet1(13) = GetSetting("CrossSectionMS", "Colors", "Color13", 128)
        ColSet1(14) = GetSetting("CrossSectionMS", "Colors", "Color14", 33023)

        ' Spreadsheet font settings are always fixed here and are not restored from saved
        ' settings.
        SpreadFont1 = "Arial"
        SpreadFontSize = 6
        SpreadFontItalic = False
        SpreadFontBold = True

        ToolStripStatusLabel1.Text = "Not Defined"
        ' All four recent-file items are shown even when their slot is empty, in which case the
        ' item's text is blank.
        RecentFile1ToolStripMenuItem.Text = Filen(1)
        RecentFile1ToolStripMenuItem.Visible = True
        RecentFile2ToolStripMenuItem.Text = Filen(2)
        RecentFile2ToolStripMenuItem.Visible = True
        RecentFile3ToolStripMenuItem.Text = Filen(3)
        RecentFile3ToolStripMenuItem.Visible = True
        RecentFile4ToolStripMenuItem.Text = Filen(4)
        RecentFile4ToolStripMenuItem.Visible = True

        ' Sets the checkmarks from the saved Enter-key direction, where True means move right and
        ' False means move down. The matching case writes MRight back as a plain Boolean. A value
        ' that matches neither case leaves both checkmarks unchanged.
        Select Case MRight
            Case False
                MRight = False
                MoveRightToolStripMenuItem.Checked = False
                MoveDownToolStripMenuItem.Checked = True
            Case True
                MRight = True
                MoveRightToolStripMenuItem.Checked = True
                MoveDownToolStripMenuItem.Checked = False
        End Select

        ' GenNew runs only after all settings are loaded, so whatever it creates sees the restored
        ' preferences.
        GenNew()

        Cursor.Current = Cursors.Default
        Exit Sub

err_1:
        Init1()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the first recent file as tab-delimited text with no skipped lines and filter mode 2.
    ''' The shared globals are set first and then passed to OpenTextFile. The other three
    ''' recent-file handlers follow the same pattern.
    ''' </summary>
    Private Sub RecentFile1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecentFile1ToolStripMenuItem.Click
        Filename1 = RecentFile1ToolStripMenuItem.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)

    End Sub

    ''' <summary>
    ''' Prepares the active grid for QAP plutonic data by setting a header row and recording the
    ''' graph type for that window.
    ''' </summary>
    Private Sub QAPIgneousPlutonicToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim Grid1 As FlexCell.Grid
        Dim x As Short

        If Main Is Nothing Then Exit Sub

        ' The active child's focused control is assigned to a FlexCell.Grid, so this handler works
        ' only when a grid has focus.
        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then
            ' Clears header cells 1 to 100 in row 1 before writing new headers, so labels from an
            ' earlier graph type do not remain.
            For x = 1 To 100
                Grid1.Cell(1, x).Text = ""
            Next
            ' FState holds per-window state, indexed by the numeric value of the child window's
            ' Tag. Here it records the graph type, which the status bar then shows.
            FState(Val(ActiveMdiChild.Tag)).GraphType = "QAP-Plutonic"
            ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
            ' Columns 1 to 4 match the default SampleCol, NameCol, SymbolCol and ColorCol layout.
            ' Q, A and P take columns 5 to 7.
            Grid1.Cell(1, 1).Text = "Sample #" : Grid1.Cell(1, 2).Text = "Rockname"
            Grid1.Cell(1, 3).Text = "Symbol" : Grid1.Cell(1, 4).Text = "Color"
            Grid1.Cell(1, 5).Text = "Q" : Grid1.Cell(1, 6).Text = "A"
            Grid1.Cell(1, 7).Text = "P"
        End If
    End Sub

    Private Sub SpellCheckToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click
    End Sub

    ''' <summary>
    ''' The global preference and the checkmarks are updated before the Main check, so the choice is
    ''' kept even when no grid is open. Only the active grid's Enter-key behaviour is changed here.
    ''' MoveRightToolStripMenuItem_Click mirrors this for the other direction.
    ''' </summary>
    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        Dim Grid1 As FlexCell.Grid

        MRight = False
        MoveRightToolStripMenuItem.Checked = False
        MoveDownToolStripMenuItem.Checked = True

        If Main Is Nothing Then Exit Sub

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then Grid1.EnterKeyMoveTo = FlexCell.EnterKeyMoveToEnum.NextRow

    End Sub

    Private Sub MoveRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveRightToolStripMenuItem.Click
        Dim Grid1 As FlexCell.Grid

        MRight = True
        MoveRightToolStripMenuItem.Checked = True
        MoveDownToolStripMenuItem.Checked = False

        If Main Is Nothing Then Exit Sub

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then Grid1.EnterKeyMoveTo = FlexCell.EnterKeyMoveToEnum.NextCol

    End Sub

    ''' <summary>
    ''' Puts back the single saved edit, writing UndoText1 into cell (UndoRow1, UndoCol1) of the
    ''' active grid.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoToolStripMenuItem.Click
        Dim Grid1 As FlexCell.Grid

        On Error GoTo err_undo

        ' With no window open there is nothing to restore, but the menu item is still disabled.
        If Main Is Nothing Then GoTo done_undo

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then Grid1.Cell(UndoRow1, UndoCol1).Text = UndoText1

done_undo:
        ' Disabling the item stops the same saved edit from being applied again from the menu.
        UndoToolStripMenuItem.Enabled = False
        Exit Sub

' On an error the message is shown and the item stays enabled, because this path skips done_undo.
err_undo:
        MsgBox("UnDo Error", MsgBoxStyle.Exclamation, "Undo Error")

    End Sub

    ''' <summary>
    ''' Deletes the rows covered by the active grid's current selection.
    ''' </summary>
    Private Sub DeleteRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteRowToolStripMenuItem.Click
        If Main Is Nothing Then Exit Sub

        Dim Grid1 As FlexCell.Grid

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then Grid1.Selection.DeleteByRow()

    End Sub

    ''' <summary>
    ''' Inserts rows at the active grid's current selection.
    ''' </summary>
    Private Sub InsertRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowToolStripMenuItem.Click
        If Main Is Nothing Then Exit Sub

        Dim Grid1 As FlexCell.Grid

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then Grid1.Selection.InsertRows()

    End Sub

    Private Sub SetNumberOfRowsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetNumberOfRowsToolStripMenuItem.Click
        If Main Is Nothing Then Exit Sub

        Dim Grid1 As FlexCell.Grid
        Dim Answer As String
        Dim NewRows As Integer

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then
            ' The prompt shows the grid's current Rows value as the default answer.
            Answer = InputBox("Warning! This operation may affect your data. Please input the number of rows, ranging from 1 to 10,000,000:", , Grid1.Rows)
            ' Cancel or an empty answer leaves the grid unchanged.
            If Answer = "" Then Exit Sub

            ' Val turns non-numeric text into 0, which the range check below then rejects.
            NewRows = Val(Answer)
            ' Values outside 1 to 10,000,000 are ignored, as is a value equal to the current Rows
            ' count.
            If NewRows = Grid1.Rows Or NewRows < 1 Or NewRows > 10000000 Then
                Exit Sub
            Else
                ' One extra row is added to the requested count. For example, an input of 50 sets
                ' Rows to 51.
                Grid1.Rows = NewRows + 1
            End If
        End If

    End Sub

    Private Sub SortRowsToolStripMenuItem_Click(sender As Object, e As EventArgs)

        If Main Is Nothing Then Exit Sub

        Dim Grid1 As FlexCell.Grid
        Dim Answer As String
        Dim SortCol As Short

        Grid1 = ActiveMdiChild.ActiveControl

        If Not Grid1 Is Nothing Then
            ' The prompt suggests column 1 by default.
            Answer = InputBox("Please input the column to sort, ranging from 1 to 100:", , "1")
            ' CShort throws on an empty or non-numeric answer, and this handler has no error trap.
            SortCol = CShort(Answer)
            ' The user's column number is shifted by one, matching the +1 offset the row-count
            ' handler applies to rows.
            SortCol = SortCol + 1

        End If
    End Sub

    Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Calls the shared search routine with argument 0.
        GenSearch1(0)

    End Sub

    Private Sub RecentFile2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecentFile2ToolStripMenuItem.Click
        Filename1 = RecentFile2ToolStripMenuItem.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)

    End Sub

    Private Sub RecentFile3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecentFile3ToolStripMenuItem.Click
        Filename1 = RecentFile3ToolStripMenuItem.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)

    End Sub

    Private Sub RecentFile4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecentFile4ToolStripMenuItem.Click
        Filename1 = RecentFile4ToolStripMenuItem.Text
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)

    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        ' Prints the Active Grid

        Dim grid1 As FlexCell.Grid

        ' Any exception from page setup or printing is caught and its message shown, so a printing
        ' failure does not end the program.
        Try
            If Main Is Nothing Then Exit Sub
            grid1 = ActiveMdiChild.ActiveControl
            If Not grid1 Is Nothing Then
                ' Printing happens only when the page-setup dialog returns OK. Cancelling prints
                ' nothing.
                If grid1.ShowPageSetupDialog() = DialogResult.OK Then
                    grid1.Print()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class

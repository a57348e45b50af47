' Handles the main window's menu and toolbar commands: new and open, save-as, exit, clipboard
' actions on the grid in the active child window, window layout, and a confirmed shutdown. Open
' and Save As first copy the chosen path and filter index into Module1's fields, then pass those
' same fields to Module1.Open1 or Module1.SaveAs1. Cut, copy and paste act only when Module1.Main
' is set and the active child's focused control is a FlexCell.Grid. Closing asks the user first,
' and only a Yes answer writes the program's options, paths, fonts and colours through SaveSetting
' under the "CrossSectionMS" application name.
Partial Class MDIForm1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListOfElementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoreWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on ListToolStripMenuItem_Click can attach to
    ''' its Click event.
    ''' </summary>
    Friend WithEvents ListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click
        ' The toolbar button and the menu item both route here, and GenNew is called with no
        ' arguments.
        Module1.GenNew()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click
        ' Any runtime error from the dialog or from Open1 jumps to L0, where it is shown in a
        ' message box instead of ending the program.
        On Error GoTo L0
        Dim OpenFileDialog As New OpenFileDialog
        ' FilterIndex is 1-based and follows the order of this string: 1 flx, 2 plt, 3 txt/dat, 4
        ' csv, 5 xls, 6 xml, 7 all files, so reordering the entries changes which Case runs below.
        OpenFileDialog.Filter = "Flexcell Files (*.flx)|*.flx|CrossSectionMS Files (*.plt)|*.plt|Tab Delimited (*.txt,*.dat)|*.txt;*.dat|Comma Delimited (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|All Files (*.*)|*.*"
        If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
            Module1.Filename1 = OpenFileDialog.FileName
            Module1.Filter1 = OpenFileDialog.FilterIndex
            ' The branch depends on the filter the user picked, not on the file's extension. A
            ' .csv file opened under "All Files" gets index 7 and is refused, while under index 4
            ' it gets a comma delimiter and Skip1 = 0. Cases 1, 5 and 6 leave Delimiter1 and Skip1
            ' at whatever values Module1 already held.
            Select Case Module1.Filter1
                Case 1
                Case 2, 3
                    Module1.Delimiter1 = vbTab
                    Module1.Skip1 = 0
                Case 4
                    Module1.Delimiter1 = ","
                    Module1.Skip1 = 0
                Case 5
                Case 6
                Case 7
                    Dim Msg As String
                    Dim Title As String = "Cannot Open"
                    Msg = "Cannot Open this Filetype"
                    MessageBox.Show(Msg, Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
            End Select
            ' Filter1 is passed along so that Open1 is told which of the listed formats the user
            ' chose.
            Module1.Open1(Module1.Filename1, Module1.Delimiter1, Module1.Skip1, Module1.Filter1)
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Open File Error")
    End Sub

    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click
        ' Errors from the dialog or from SaveAs1 are reported at L0 with a message box.
        On Error GoTo L0
        Dim SaveFileDialog As New SaveFileDialog
        ' This list has nine entries, so its indexes differ from the open dialog from 7 on: 7 pdf,
        ' 8 html, 9 all files. Index 9 is passed to SaveAs1 unchanged, with no refusal here.
        SaveFileDialog.Filter = "Flexcell Files (*.flx)|*.flx|CrossSectionMS File (*.plt)|*.plt|Tab Delimited File (*.txt)|*.txt|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"
        If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then
            ' Filename1 and Filter1 are overwritten by the save, so later opens and saves start
            ' from the values chosen here.
            Module1.Filename1 = SaveFileDialog.FileName
            Module1.Filter1 = SaveFileDialog.FilterIndex
            Module1.SaveAs1(Module1.Filename1, Module1.Filter1)
        End If
        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Save File Error")
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close raises FormClosing, which asks for confirmation, so this command can end with the
        ' window still open.
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutToolStripMenuItem.Click
        ' Undo is disabled before the checks, so it stays disabled even when no grid has focus and
        ' nothing is cut.
        UndoToolStripMenuItem.Enabled = False
        ' AndAlso short-circuits, so ActiveMdiChild is not examined when Module1.Main is Nothing.
        If Module1.Main IsNot Nothing AndAlso Me.ActiveMdiChild IsNot Nothing Then
            ' The target is the focused control of the active child window. The Nothing check
            ' skips the cut when that control is not a grid, as in a section or map window.
            Dim Grid1 As FlexCell.Grid = TryCast(Me.ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If Grid1 IsNot Nothing Then Grid1.Selection.CutData()
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' Unlike cut and paste, copy does not change grid contents, so the Undo item is left as it
        ' was.
        If Module1.Main IsNot Nothing AndAlso Me.ActiveMdiChild IsNot Nothing Then
            Dim Grid1 As FlexCell.Grid = TryCast(Me.ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If Grid1 IsNot Nothing Then Grid1.Selection.CopyData()
        End If
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteToolStripMenuItem.Click
        ' Paste changes the grid the same way cut does, so Undo is disabled first, even when no
        ' grid has focus.
        UndoToolStripMenuItem.Enabled = False
        If Module1.Main IsNot Nothing AndAlso Me.ActiveMdiChild IsNot Nothing Then
            Dim Grid1 As FlexCell.Grid = TryCast(Me.ActiveMdiChild.ActiveControl, FlexCell.Grid)
            If Grid1 IsNot Nothing Then Grid1.Selection.PasteData()
        End If
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CascadeToolStripMenuItem.Click
        ' LayoutMdi rearranges every open child window inside this MDI parent.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' MdiChildren returns an array, so closing children during the loop does not disturb the
        ' iteration. Each child's own closing handlers still run and may keep that child open.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListToolStripMenuItem.Click
        ' The window list is shown modally, so the main window waits until it is dismissed.
        WindowList1.ShowDialog()
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel1.Click
    End Sub

    Private Sub MDIForm1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' L0 is empty and e.Cancel is already False by the time settings are written, so an error
        ' in any SaveSetting call silently skips the writes after it, and the form still closes.
        On Error GoTo L0
        Dim Msg As String = "Close Down Now?"
        Dim Title As String = "Exit Now?"
        Dim Response As DialogResult = MessageBox.Show(Msg, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' Any answer other than Yes cancels the close and returns before any setting is written,
        ' so settings are saved only on a confirmed exit.
        If Response = DialogResult.Yes Then
            e.Cancel = False
        Else
            e.Cancel = True
            Exit Sub
        End If
        ' SaveSetting stores each value as a string under the per-user Visual Basic settings area,
        ' keyed by application, section and key. Only Filen entries 1 to 4 are stored.
        SaveSetting("CrossSectionMS", "Files", "File1", Module1.Filen(1))
        SaveSetting("CrossSectionMS", "Files", "File2", Module1.Filen(2))
        SaveSetting("CrossSectionMS", "Files", "File3", Module1.Filen(3))
        SaveSetting("CrossSectionMS", "Files", "File4", Module1.Filen(4))
        ' The Options section mixes values from Module1 and Module2. Each key keeps its name, so
        ' changing a key string here changes where the value is stored.
        SaveSetting("CrossSectionMS", "Options", "Precision", Module1.Prec1)
        SaveSetting("CrossSectionMS", "Options", "Size", Module1.GraphSize1)
        SaveSetting("CrossSectionMS", "Options", "DisplayLabels", Module1.DisplayLabels1)
        SaveSetting("CrossSectionMS", "Options", "SampleCol", Module1.SampleCol)
        SaveSetting("CrossSectionMS", "Options", "NameCol", Module1.NameCol)
        SaveSetting("CrossSectionMS", "Options", "DataCol", Module2.DataCol)
        SaveSetting("CrossSectionMS", "Options", "SymbolCol", Module1.SymbolCol)
        SaveSetting("CrossSectionMS", "Options", "ColorCol", Module1.ColorCol)
        SaveSetting("CrossSectionMS", "Options", "SymbolSize", Module1.SymbSize1)
        SaveSetting("CrossSectionMS", "Options", "XCol", Module1.XCol)
        SaveSetting("CrossSectionMS", "Options", "YCol", Module1.YCol)
        SaveSetting("CrossSectionMS", "Options", "TopCol", Module1.TopCol)
        SaveSetting("CrossSectionMS", "Options", "BottCol", Module1.BottCol)
        SaveSetting("CrossSectionMS", "Options", "ZCol", Module1.ZCol)
        SaveSetting("CrossSectionMS", "Options", "DatumCol", Module1.DatumCol)
        SaveSetting("CrossSectionMS", "Options", "BearCol", Module2.BearCol)
        SaveSetting("CrossSectionMS", "Options", "InclCol", Module2.InclCol)
        SaveSetting("CrossSectionMS", "Options", "LengthCol", Module2.LengthCol)
        SaveSetting("CrossSectionMS", "Options", "DefaultColor", Module1.DefaultColor)
        SaveSetting("CrossSectionMS", "Options", "Headers", Module1.ColHead1)
        SaveSetting("CrossSectionMS", "Options", "Grid", Module1.MRight)
        SaveSetting("CrossSectionMS", "Options", "Tables", Module1.DTables)
        ' The Paths section holds one path for each database kind, under readable key names.
        SaveSetting("CrossSectionMS", "Paths", "Minerals", Module1.dbasePathmin)
        SaveSetting("CrossSectionMS", "Paths", "Economic Minerals", Module1.dbasePathemin)
        SaveSetting("CrossSectionMS", "Paths", "Petrographic", Module1.dbasePathpet)
        SaveSetting("CrossSectionMS", "Paths", "Geochemical", Module1.dbasePathgchem)
        SaveSetting("CrossSectionMS", "Paths", "RFMinerals", Module1.dbasePathrfmin)
        SaveSetting("CrossSectionMS", "Paths", "XRD", Module1.dbasePathxrd)
        SaveSetting("CrossSectionMS", "Options", "SymbolSolid", Module1.SymbolSolid)
        SaveSetting("CrossSectionMS", "Options", "Tickmarks", Module1.Tickmarks1)
        SaveSetting("CrossSectionMS", "Options", "FieldLines", Module1.Fieldlines1)
        ' Font name, bold, size, italic and colour are saved as separate keys for each of the axis
        ' title, axis and title fonts.
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFont1", Module1.AxesTFont1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontBold1", Module1.AxesTFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontSize1", Module1.AxesTFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontItalic1", Module1.AxesTFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontColor1", Module1.AxesTFontColor1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontSize1", Module1.AxesTFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFont1", Module1.AxesFont1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontBold1", Module1.AxesFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontSize1", Module1.AxesFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontItalic1", Module1.AxesFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontColor1", Module1.AxesFontColor1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontSize1", Module1.AxesFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFont1", Module1.TitleFont1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontBold1", Module1.TitleFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontSize1", Module1.TitleFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontItalic1", Module1.TitleFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontColor1", Module1.TitleFontColor1)
        ' Entries 1 to 14 of ColSet1 map one-to-one onto keys Color1 to Color14, and no other
        ' index is stored.
        SaveSetting("CrossSectionMS", "Colors", "Color1", Module1.ColSet1(1))
        SaveSetting("CrossSectionMS", "Colors", "Color2", Module1.ColSet1(2))
        SaveSetting("CrossSectionMS", "Colors", "Color3", Module1.ColSet1(3))
        SaveSetting("CrossSectionMS", "Colors", "Color4", Module1.ColSet1(4))
        SaveSetting("CrossSectionMS", "Colors", "Color5", Module1.ColSet1(5))
        SaveSetting("CrossSectionMS", "Colors", "Color6", Module1.ColSet1(6))
        SaveSetting("CrossSectionMS", "Colors", "Color7", Module1.ColSet1(7))
        SaveSetting("CrossSectionMS", "Colors", "Color8", Module1.ColSet1(8))
        SaveSetting("CrossSectionMS", "Colors", "Color9", Module1.ColSet1(9))
        SaveSetting("CrossSectionMS", "Colors", "Color10", Module1.ColSet1(10))
        SaveSetting("CrossSectionMS", "Colors", "Color11", Module1.ColSet1(11))
        SaveSetting("CrossSectionMS", "Colors", "Color12", Module1.ColSet1(12))
        SaveSetting("CrossSectionMS", "Colors", "Color13", Module1.ColSet1(13))
        SaveSetting("CrossSectionMS", "Colors", "Color14", Module1.ColSet1(14))
        ' Without this exit, a successful run would fall through into the error label.
        Exit Sub
' Errors jump here and the handler ends without a message, leaving the close to proceed.
L0:
    End Sub

    Private Sub MDIForm1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
    End Sub
End Class

Imports FlexCell
Imports Steema
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Functions
Imports Steema.TeeChart.Drawing
Imports System.Math
Imports System.String
Imports System.Windows.Forms
Imports LogicNP.CryptoLicensing
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each chart handler shows the viewer first, then gives it a new Bitmap read from
    ''' AppPath\diagrams. If the file is missing, the Bitmap constructor throws and the exception
    ''' leaves this handler.
    ''' </summary>
    Private Sub PeriodicTableToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PeriodicTableToolStripMenuItem.Click
        Grainsize1 = True
        ' Grainsize1 is set before the viewer is shown, so any code that runs while ShowPicture1
        ' opens already sees True. Every chart handler in this file sets it the same way.
        ShowPicture1.Show()
        ' The diagram name is joined to AppPath with a leading backslash. GraphicsFile1 is
        ' form-level, so the last chart's path stays readable after the handler returns.
        GraphicsFile1 = AppPath + "\diagrams\PeriodicTable.jpg"
        ' GDI+ keeps the source file open for as long as a Bitmap made from a path exists, so the
        ' jpg stays locked while it is shown.
        Dim bm As New Bitmap(GraphicsFile1)
        ' Assigning Image replaces whatever chart the viewer was showing, so opening a second
        ' chart swaps the picture in the same window rather than opening another one.
        ShowPicture1.PictureBox1.Image = bm
        ' AutoSize makes the picture box take the image's own pixel size.
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' Same steps as the periodic table handler, but with the element list image. Only the file
    ''' name changes between these handlers.
    ''' </summary>
    Private Sub ListOfElementsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListOfElementsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' If this jpg cannot be read, the Bitmap constructor throws. There is no error trap here,
        ' so the viewer is already visible but still shows its old image.
        GraphicsFile1 = AppPath + "\diagrams\Elements.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub RockColorToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RockColorToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The rock colour chart follows the same show, load and AutoSize sequence.
        GraphicsFile1 = AppPath + "\diagrams\Colorchart.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub AgeSymbolsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AgeSymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The age symbol chart is loaded and shown at its native pixel size.
        GraphicsFile1 = AppPath + "\diagrams\Geoage.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub MapSymbols1ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapSymbols1ToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The two map symbol charts are numbered 1 and 2 to match their menu items.
        GraphicsFile1 = AppPath + "\diagrams\Mapsymbols1.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub MapSymbols2ToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MapSymbols2ToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Mapsymbols2.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub PaleontologyMapSymbolsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PaleontologyMapSymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The paleontology map symbols sit beside the other symbol charts in the diagrams folder.
        GraphicsFile1 = AppPath + "\diagrams\Paleosymbols.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub SedimentarySymbolsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SedimentarySymbolsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The sedimentary symbols use the same AutoSize display as the other symbol charts.
        GraphicsFile1 = AppPath + "\diagrams\Sedsymbol.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' The four era handlers map in order to Timescale1 through Timescale4: Cenozoic 1, Mesozoic 2,
    ''' Paleozoic 3 and Precambrian 4.
    ''' </summary>
    Private Sub CenozoicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CenozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Timescale1.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub MesozoicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MesozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' Timescale2 is the Mesozoic chart in the era ordering described above.
        GraphicsFile1 = AppPath + "\diagrams\Timescale2.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub PaleozoicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PaleozoicToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' Timescale3 is the Paleozoic chart.
        GraphicsFile1 = AppPath + "\diagrams\Timescale3.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    Private Sub PrecambrianToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrecambrianToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' Timescale4 is the Precambrian chart, the last of the four era images.
        GraphicsFile1 = AppPath + "\diagrams\Timescale4.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
        ShowPicture1.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
    End Sub
    ''' <summary>
    ''' From here on, the rock-class charts load their images the same way but do not touch
    ''' SizeMode.
    ''' </summary>
    Private Sub ConglomeratesToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ConglomeratesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Conglomerates.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ' SizeMode is not set for the rock-class charts, so the box keeps whatever mode the
        ' previous chart left. That is AutoSize if a timescale or symbol chart was opened first.
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    ''' <summary>
    ''' The dynamometamorphic chart reads Dyno.jpg. Its display size depends on the SizeMode left by
    ''' an earlier chart.
    ''' </summary>
    Private Sub DynamometamorphicToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DynamometamorphicToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        GraphicsFile1 = AppPath + "\diagrams\Dyno.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub LamprophyresToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LamprophyresToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The lamprophyre chart uses the same load-and-assign steps.
        GraphicsFile1 = AppPath + "\diagrams\Lamprophyres.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub LimestonesToolStripMenuItem3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LimestonesToolStripMenuItem3.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The limestone chart keeps the picture box's current SizeMode.
        GraphicsFile1 = AppPath + "\diagrams\Limestones.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub MeteoritesToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MeteoritesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The meteorite chart is loaded the same way as the other rock-class images.
        GraphicsFile1 = AppPath + "\diagrams\Meteorites.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub MudstonesToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MudstonesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The mudstone chart uses the same steps with Mudstones.jpg.
        GraphicsFile1 = AppPath + "\diagrams\Mudstones.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub PhosphoritesToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PhosphoritesToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The phosphorite chart uses the same steps with Phosphorites.jpg.
        GraphicsFile1 = AppPath + "\diagrams\Phosphorites.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub PyroclasticsToolStripMenuItem2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PyroclasticsToolStripMenuItem2.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The pyroclastics menu item loads Pyro2.jpg, whose name does not follow the menu text.
        GraphicsFile1 = AppPath + "\diagrams\Pyro2.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub SubdivisionsToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SubdivisionsToolStripMenuItem1.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The subdivisions chart uses the same load steps.
        GraphicsFile1 = AppPath + "\diagrams\Subdivisions.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    Private Sub VolcaniclasticsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VolcaniclasticsToolStripMenuItem.Click
        Grainsize1 = True
        ShowPicture1.Show()
        ' The volcaniclastics chart is the last of the rock-class images.
        GraphicsFile1 = AppPath + "\diagrams\Volcaniclastics.jpg"
        Dim bm As New Bitmap(GraphicsFile1)
        ShowPicture1.PictureBox1.Image = bm
    End Sub
    ''' <summary>
    ''' This handler and the next one both open the same XY options form, as does the drill-hole
    ''' sample map item further down.
    ''' </summary>
    Private Sub OptionToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Show opens XYOpt modeless, so the main window stays usable while it is open.
        XYOpt.Show()
    End Sub
    Private Sub XYPlotToolStripMenuItem1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        XYOpt.Show()
    End Sub
    ''' <summary>
    ''' Saves the active child window. A title ending in plt is written straight back to that name,
    ''' and any other title first goes through a save dialog. Both routes end in SaveAs1 with a
    ''' 1-based file-type number.
    ''' </summary>
    Private Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
        Dim s As String
        ' c only needs to reach 20, so Short is enough. e holds the length of the kept tail.
        Dim c As Short
        Dim e As Short
        ' With no window open there is nothing to save.
        If ActiveMdiChild Is Nothing Then Exit Sub
        ' The child title carries a prefix ending in "-" before the file name. Only the first 20
        ' characters are searched, and everything after the first dash is kept. Example: in
        ' "Plot-C:\a.plt" the dash is at 5, so e = 13 - 5 = 8 and Right keeps "C:\a.plt". A space
        ' after the dash is kept too. If there is no dash in that range, the whole title is used.
        Filename1 = ActiveMdiChild.Text
        ' Mid returns an empty string when c is past the end of the title, so titles shorter than
        ' 20 characters need no separate length check.
        For c = 1 To 20
            If Mid(Filename1, c, 1) = "-" Then
                ' Len is taken from the full title, so the tail length is the number of characters
                ' after the dash.
                e = Len(Filename1)
                e = e - c
                ' Right is also a property of the form, so the module name Strings is needed to
                ' reach the string function.
                Filename1 = Strings.Right(Filename1, e)
                ' Leaving at the first dash keeps any later dashes inside the file name or path.
                Exit For
            End If
        Next
        ' Only a name ending in PLT (any case) is written back without asking. 2 is the position
        ' of the plt entry in the dialog filter, and that number is what SaveAs1 receives as the
        ' file type.
        s = Strings.Right(Filename1, 3)
        ' UCase on the last three characters makes the extension check case-insensitive.
        s = UCase(s)
        If s = "PLT" Then
            Filter1 = 2
            ' No dialog appears on this path, so the file named in the title is overwritten
            ' directly by SaveAs1.
            Call SaveAs1(Filename1, Filter1)
        Else
            ' Every other title, including one with no extension, goes through the dialog.
            Dim Dialog1 As New SaveFileDialog()
            ' FilterIndex is 1-based and goes straight to SaveAs1, so the order of entries here
            ' must match the numbering SaveAs1 expects and the list in butSave_Click.
            Dialog1.Filter = "Flexcell Files (*.flx)|*.flx|CrossSectionMS File (*.plt)|*.plt|Tab Delimited File (*.txt,*.dat)|*.txt;*.dat|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"
            'Active the dialog box
            If Dialog1.ShowDialog(Me) = DialogResult.OK Then
                ' Retrieve the filename
                Filename1 = Dialog1.FileName
                ' Retrieve the filter (file type)
                Filter1 = Dialog1.FilterIndex
                ' Cancelling the dialog skips the save and leaves Filename1 and Filter1 at their
                ' earlier values.
                Call SaveAs1(Filename1, Filter1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Save As from the toolbar: it always asks for a name and type, unlike the menu Save, which
    ''' writes plt titles back without asking.
    ''' </summary>
    Private Sub butSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butSave.Click
        ' Any error from the dialog or from SaveAs1 jumps to the handler, which reports it.
        On Error GoTo ErrHandler
        Dim Dialog1 As New SaveFileDialog()
        ' The tab-delimited entry here lists only *.txt, while the menu Save lists *.txt;*.dat.
        ' Both lists still have nine entries in the same order, so a given FilterIndex means the
        ' same type in both.
        Dialog1.Filter = "Flexcell Files (*.flx)|*.flx|CrossSectionMS File (*.plt)|*.plt|Tab Delimited File (*.txt)|*.txt|Comma Delimited File (*.csv)|*.csv|Excel File (*.xls)|*.xls|XML File (*.xml)|*.xml|Adobe PDF File (*.pdf)|*.pdf|HTML File (*.html)|*.html|All Files (*.*)|*.*"
        'Active the dialog box
        If Dialog1.ShowDialog(Me) = DialogResult.OK Then
            ' Retrieve the filename
            Filename1 = Dialog1.FileName
            ' Retrieve the filter (file type)
            Filter1 = Dialog1.FilterIndex
            ' SaveAs1 gets the dialog's 1-based FilterIndex unchanged. For example, choosing the
            ' CSV entry passes 4.
            Call SaveAs1(Filename1, Filter1)
        End If
        ' Exit Sub stops a successful save from falling through into the error message.
        Exit Sub
ErrHandler:
        ' Err.Description carries the text of whatever failed, whether in the dialog or inside
        ' SaveAs1.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Save File Error")
    End Sub
    ''' <summary>
    ''' The six report types share one page setup: 0.5 on every margin, grid lines, centred both
    ''' ways, landscape at 100% zoom. Any other graph type keeps the grid's current settings.
    ''' </summary>
    Private Sub butPrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butPrintPreview.Click
        Try
            Dim ActiveGrid As Grid
            ' Only Main is checked here. If no child window is open, ActiveMdiChild is Nothing and
            ' reading ActiveControl throws, and that exception is shown by the Catch below.
            If Not Main Is Nothing Then
                ' ActiveControl is converted to Grid implicitly. A control of another type raises
                ' an InvalidCastException, which lands in the Catch and is shown to the user.
                ' Nothing skips the preview.
                ActiveGrid = ActiveMdiChild.ActiveControl
                If Not ActiveGrid Is Nothing Then
                    Dim GraphType1 As String
                    ' The child's Tag holds its index into FState as text, and Val returns 0 for a
                    ' non-numeric Tag.
                    GraphType1 = FState(Val(ActiveMdiChild.Tag)).GraphType
                    ' The match is exact and case-sensitive. A sheet marked "XY Plot" or "Cross
                    ' Section" by the heading handlers below matches no case and keeps its current
                    ' page setup.
                    Select Case GraphType1
                        ' The three igneous-family report types share identical settings.
                        Case "Report-Igneous"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ' A zoom of 100 prints at full size rather than shrinking the sheet to
                            ' fit.
                            ActiveGrid.PageSetup.Zoom = 100
                        Case "Report-Pyro/Epi"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ActiveGrid.PageSetup.Zoom = 100
                        ' The metamorphic report uses the same settings as the igneous one.
                        Case "Report-Metamorphic"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ActiveGrid.PageSetup.Zoom = 100
                        ' The sedimentary report uses the same page setup as well.
                        Case "Report-Sedimentary"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ActiveGrid.PageSetup.Zoom = 100
                        ' The limestone report uses the same page setup.
                        Case "Report-Limestones"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ActiveGrid.PageSetup.Zoom = 100
                        ' The ore report is the last type that gets these fixed settings.
                        Case "Report-Ore"
                            ActiveGrid.PageSetup.BottomMargin = 0.5F
                            ActiveGrid.PageSetup.TopMargin = 0.5F
                            ActiveGrid.PageSetup.LeftMargin = 0.5F
                            ActiveGrid.PageSetup.RightMargin = 0.5F
                            ActiveGrid.PageSetup.PrintGridLines = True
                            ActiveGrid.PageSetup.CenterHorizontally = True
                            ActiveGrid.PageSetup.CenterVertically = True
                            ActiveGrid.PageSetup.Landscape = True
                            ActiveGrid.PageSetup.Zoom = 100
                    End Select
                    ' The preview opens for every graph type, whether or not a case above changed
                    ' its page setup.
                    ActiveGrid.PrintPreview()
                End If
            End If
        Catch exc As Exception
            ' Any failure, from the cast to FState indexing to the preview itself, ends up in this
            ' message box.
            MsgBox(exc.Message, vbCritical)
        End Try
    End Sub
    Private Sub ActiveChild_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Opens the manual from the Help menu. The toolbar Help button below does the same thing.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        ' UseShellExecute lets Windows open the PDF with its associated viewer. On failure only
        ' the cursor is reset and no message appears.
        process1.StartInfo.UseShellExecute = True
        ' Unlike the diagram paths, the manual's file name is joined to AppPath without a
        ' backslash.
        process1.StartInfo.FileName = AppPath + "CrossSectionMSManual.pdf"
        ' Start throws if the file is missing or no program is associated with PDF, and the error
        ' trap then catches it.
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub RockClassificationWizardToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RockClassificationWizardToolStripMenuItem.Click
        On Error GoTo ErrHandler
        ' With Wait set to False, Shell returns as soon as the wizard starts and does not wait for
        ' it to exit.
        Shell(AppPath + "/windows/wrwizard.exe", vbNormalFocus, False, -1)
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the program's home page. On failure only the cursor is reset.
    ''' </summary>
    Private Sub HomePageToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HomePageToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' Shell execute opens the address in the default browser.
        process1.StartInfo.FileName = "https://www.vendor.example"
        ' If no default browser is registered, Start throws and control jumps to the trap.
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub LettersToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LettersToolStripMenuItem.Click
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' AboutBox1 and the tool forms below are shown modeless through their default instances.
        AboutBox1.Show()
    End Sub
    Private Sub SortToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SortToolStripMenuItem.Click
        ' Sort1 is opened without passing it a grid, so it has to find its target on its own.
        Sort1.Show()
    End Sub
    Private Sub SearchToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SearchToolStripMenuItem.Click
        ' SearchFor is shown the same way, with no arguments.
        SearchFor.Show()
    End Sub
    Private Sub UpdateToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        ' Webconn is shown modeless.
        Webconn.Show()
    End Sub
    Private Sub DatabaseOptionsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DatabaseOptionsToolStripMenuItem.Click
        ' The database options form is also shown by the database handlers below whenever their
        ' file fails to open.
        dbases.Show()
    End Sub
    Private Sub EconomicMineralsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EconomicMineralsToolStripMenuItem.Click
        ' If the path is empty or cannot be opened, the database options form is shown
        ' so the path can be set. The five handlers below follow the same pattern.
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' dbasePathemin is read at the moment of the click, so a path just changed in the options
        ' form takes effect on the next click.
        process1.StartInfo.FileName = dbasePathemin
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Showing the options form after a failure lets the path be corrected before the next try.
        dbases.Show()
    End Sub
    Private Sub GeochemicalDatabaseToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GeochemicalDatabaseToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The geochemical database path comes from dbasePathgchem.
        process1.StartInfo.FileName = dbasePathgchem
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        dbases.Show()
    End Sub
    Private Sub MineralsAllToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MineralsAllToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The all-minerals database path comes from dbasePathmin.
        process1.StartInfo.FileName = dbasePathmin
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        dbases.Show()
    End Sub
    Private Sub MineralsRockFormingToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MineralsRockFormingToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The rock-forming minerals database path comes from dbasePathrfmin.
        process1.StartInfo.FileName = dbasePathrfmin
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        dbases.Show()
    End Sub
    Private Sub RocksToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RocksToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The rocks database path comes from dbasePathpet.
        process1.StartInfo.FileName = dbasePathpet
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        dbases.Show()
    End Sub
    Private Sub XRDMineralsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles XRDMineralsToolStripMenuItem.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The XRD minerals database path comes from dbasePathxrd, and a failure opens the same
        ' options form.
        process1.StartInfo.FileName = dbasePathxrd
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        dbases.Show()
    End Sub
    Private Sub HelpToolStripButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpToolStripButton.Click
        On Error GoTo ErrHandler
        Dim process1 As New System.Diagnostics.Process
        process1.StartInfo.UseShellExecute = True
        ' The same manual path as the Contents menu item, so both fail or succeed together.
        process1.StartInfo.FileName = AppPath + "CrossSectionMSManual.pdf"
        process1.Start()
        Exit Sub
ErrHandler:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub ToolStripMenuItem24_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem24.Click
    End Sub
    Private Sub ToolStripMenuItem27_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem27.Click
    End Sub
    Private Sub ToolStripMenuItem30_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem30.Click
    End Sub
    Private Sub ToolStripMenuItem33_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem33.Click
    End Sub
    Private Sub AutoColorsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AutoColorsToolStripMenuItem.Click
        ' The menu tick and AutoColor are flipped together so they always agree.
        Select Case AutoColorsToolStripMenuItem.Checked
            Case False
                AutoColorsToolStripMenuItem.Checked = True
                AutoColor = True
            Case True
                AutoColorsToolStripMenuItem.Checked = False
                AutoColor = False
        End Select
    End Sub
    Private Sub ToolStripMenuItem36_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    Private Sub mnuCore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCore.Click
    End Sub
    Private Sub DrillHoleSampleMapToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DrillHoleSampleMapToolStripMenuItem.Click
        ' The drill-hole sample map opens the same XY options form as the XY plot items.
        XYOpt.Show()
    End Sub
    ''' <summary>
    ''' Writes a seven-column header into row 1 of the active grid and marks the sheet as an XY
    ''' plot. The status bar then shows that type.
    ''' </summary>
    Private Sub InsertDrillholeHeadingsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InsertDrillholeHeadingsToolStripMenuItem.Click
        Dim j As Short
        Dim ActiveGrid As Grid
        ' There is no error trap here, so a failed cast of ActiveControl to Grid, or a missing
        ' child window, raises past this handler.
        If Not Main Is Nothing Then
            ActiveGrid = ActiveMdiChild.ActiveControl
            If Not ActiveGrid Is Nothing Then
                ' The first 100 header cells are cleared first, so labels from a wider layout do
                ' not remain beside the seven new ones.
                For j = 1 To 100
                    ' Row 1 is used as the header row in both heading handlers.
                    ActiveGrid.Cell(1, j).Text = ""
                Next
                ' Marks the sheet as an XY plot and shows that type in the status bar.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "XY Plot"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                ' These headings use fixed columns 1 to 7 rather than the column-map variables
                ' used by the cross-section handler.
                ActiveGrid.Cell(1, 1).Text = "ID #"
                ActiveGrid.Cell(1, 2).Text = "Name"
                ActiveGrid.Cell(1, 3).Text = "Symbol"
                ActiveGrid.Cell(1, 4).Text = "Color"
                ActiveGrid.Cell(1, 5).Text = "Easting"
                ActiveGrid.Cell(1, 6).Text = "Northing"
                ActiveGrid.Cell(1, 7).Text = "Data"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the cross-section headings into row 1 at the positions given by the current
    ''' column-map variables, and marks the sheet as a cross section.
    ''' </summary>
    Private Sub InsertCrossSectionHeadingsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InsertCrossSectionHeadingsToolStripMenuItem.Click
        Dim j As Short
        Dim ActiveGrid As Grid
        If Not Main Is Nothing Then
            ActiveGrid = ActiveMdiChild.ActiveControl
            If Not ActiveGrid Is Nothing Then
                ' The same 100-column clear as in the drill-hole handler, so old labels are
                ' removed first.
                For j = 1 To 100
                    ActiveGrid.Cell(1, j).Text = ""
                Next
                ' The type string set here is what the print preview's Select Case compares
                ' against.
                FState(Val(ActiveMdiChild.Tag)).GraphType = "Cross Section"
                ToolStripStatusLabel1.Text = FState(Val(ActiveMdiChild.Tag)).GraphType
                ' Each label goes where its map variable points. If two variables share a column,
                ' the later label overwrites the earlier one; for example, with TopCol = BottCol =
                ' 7, cell (1,7) ends up as "Bottom". ZCol gets no label of its own.
                ActiveGrid.Cell(1, SampleCol).Text = "Sample #"
                ActiveGrid.Cell(1, NameCol).Text = "Name"
                ActiveGrid.Cell(1, SymbolCol).Text = "Symbol"
                ActiveGrid.Cell(1, ColorCol).Text = "Color"
                ActiveGrid.Cell(1, XCol).Text = "X"
                ActiveGrid.Cell(1, YCol).Text = "Y"
                ActiveGrid.Cell(1, TopCol).Text = "Top"
                ActiveGrid.Cell(1, BottCol).Text = "Bottom"
                ActiveGrid.Cell(1, LengthCol).Text = "Length"
                ActiveGrid.Cell(1, DatumCol).Text = "Datum"
                ActiveGrid.Cell(1, BearCol).Text = "Bearing"
                ActiveGrid.Cell(1, InclCol).Text = "Inclination"
                ActiveGrid.Cell(1, DataCol).Text = "Data"
            End If
        End If
    End Sub
    Private Sub CrossSectionToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CrossSectionToolStripMenuItem.Click
        ' PlotFile1 is set before the section options form opens, so that form sees True when it
        ' runs.
        PlotFile1 = True
        SectOpt1.Show()
    End Sub
    Private Sub DipCalculatorToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DipCalculatorToolStripMenuItem.Click
        ' AppDipCalc1 is shown modeless and gets no data from the grid.
        AppDipCalc1.Show()
    End Sub
    Private Sub TrueVerticalDepthCalculatorToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TrueVerticalDepthCalculatorToolStripMenuItem.Click
        ' TrueDepth1 is shown the same way.
        TrueDepth1.Show()
    End Sub
    Private Sub MDIForm1_MenuStart(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.MenuStart
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Reports license information through the shared helper GetLIcenseInfo.
        GetLIcenseInfo()
    End Sub
    Private Sub ToolStripMenuItem11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem11.Click
        ' Calls DeactivateLicense with no confirmation step in this handler.
        DeactivateLicense()
    End Sub
    Private Sub DemoCrossSectionToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DemoCrossSectionToolStripMenuItem.Click
        ' The cross-section demo loads drillhole2.plt.
        OpenDemo("drillhole2.plt")
    End Sub
    Private Sub DemoDrillHolePlotToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DemoDrillHolePlotToolStripMenuItem.Click
        ' The drill-hole plot demo loads drillhole1.plt.
        OpenDemo("drillhole1.plt")
    End Sub
    ' Help > Demo Data: opens the demo file FileName of the data folder, the cross-section or the drill-hole plot one.
    Private Sub OpenDemo(ByVal FileName As String)
        ' Any error in setting up or in Open1 jumps to the empty trap at the end, so no message is
        ' shown.
        On Error GoTo ErrHandler
        ' The column map must be set before Open1 reads the sample file. TopCol and ZCol both
        ' point at column 7.
        SampleCol = 1
        NameCol = 2
        SymbolCol = 3
        ColorCol = 4
        XCol = 5
        YCol = 6
        TopCol = 7
        ' BottCol follows TopCol at 8, and the remaining columns run on from 9 to 13.
        BottCol = 8
        ZCol = 7
        LengthCol = 9
        DatumCol = 10
        BearCol = 11
        InclCol = 12
        ' DataCol is 13, the last of the thirteen headings the cross-section handler writes.
        DataCol = 13
        ' This uses the executable's folder rather than AppPath. Filter 2 is the plt type, read
        ' tab-delimited with Skip1 set to 0.
        Filename1 = My.Application.Info.DirectoryPath & "\data\" & FileName
        Filter1 = 2
        Delimiter1 = vbTab
        Skip1 = 0
        ' Open1 takes the file name, the delimiter, the skip count and the file-type number in
        ' that order, so the four assignments above must match that order.
        Call Open1(Filename1, Delimiter1, Skip1, Filter1)
        ' Exit Sub keeps a successful load from reaching the trap label.
        Exit Sub
' A failed load ends here silently.
ErrHandler:
    End Sub
End Class

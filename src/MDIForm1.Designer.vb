Partial Class MDIForm1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIForm1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentFile1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentFile2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentFile3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentFile4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetNumberOfRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCore = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IgneousRocksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefineColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.GridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnHeadersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LettersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertCrossSectionHeadingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertDrillholeHeadingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertXYHeadingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.DipCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrueVerticalDepthCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssignColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssignSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.RestoreAllSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatabases = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EconomicMineralsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeochemicalDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MineralsAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MineralsRockFormingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RocksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XRDMineralsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTables = New System.Windows.Forms.ToolStripMenuItem()
        Me.RockTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConglomeratesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DynamometamorphicToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LamprophyresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimestonesToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeteoritesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MudstonesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhosphoritesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PyroclasticsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubdivisionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolcaniclasticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.GrainSizeIgneousAndMetamorphicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrainSizeSedimentaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RoundnessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.BirefringenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodicTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListOfElementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RockColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.AgeSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapSymbols1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapSymbols2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaleontologyMapSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SedimentarySymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimeScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CenozoicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MesozoicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaleozoicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrecambrianToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrillHoleSampleMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.RockClassificationWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.HomePageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.DemoDrillHolePlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoCrossSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.butSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.butPrint = New System.Windows.Forms.ToolStripButton()
        Me.butPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.MoreWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuCore, Me.mnuOptions, Me.mnuDatabases, Me.mnuTables, Me.mnuPlot, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(753, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.mnuImport, Me.ToolStripSeparator10, Me.mnuSave, Me.mnuSaveAs, Me.ToolStripSeparator4, Me.PrintSetupToolStripMenuItem, Me.mnuPrintPreview, Me.PrintToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem, Me.ToolStripSeparator9, Me.RecentFile1ToolStripMenuItem, Me.RecentFile2ToolStripMenuItem, Me.RecentFile3ToolStripMenuItem, Me.RecentFile4ToolStripMenuItem})
        Me.mnuFile.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.OpenToolStripMenuItem.Text = "&Open..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(162, 6)
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(165, 22)
        Me.mnuImport.Text = "Import &Text File..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(162, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Enabled = False
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Size = New System.Drawing.Size(165, 22)
        Me.mnuSave.Text = "&Save"
        Me.mnuSave.Visible = False
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(165, 22)
        Me.mnuSaveAs.Text = "Save &As..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(162, 6)
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Page Set&up..."
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Image = CType(resources.GetObject("mnuPrintPreview.Image"), System.Drawing.Image)
        Me.mnuPrintPreview.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Size = New System.Drawing.Size(165, 22)
        Me.mnuPrintPreview.Text = "Print Pre&view..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.PrintToolStripMenuItem.Text = "&Print..."
        Me.PrintToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(162, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(162, 6)
        '
        'RecentFile1ToolStripMenuItem
        '
        Me.RecentFile1ToolStripMenuItem.Name = "RecentFile1ToolStripMenuItem"
        Me.RecentFile1ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentFile1ToolStripMenuItem.Text = " "
        '
        'RecentFile2ToolStripMenuItem
        '
        Me.RecentFile2ToolStripMenuItem.Name = "RecentFile2ToolStripMenuItem"
        Me.RecentFile2ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentFile2ToolStripMenuItem.Text = " "
        '
        'RecentFile3ToolStripMenuItem
        '
        Me.RecentFile3ToolStripMenuItem.Name = "RecentFile3ToolStripMenuItem"
        Me.RecentFile3ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentFile3ToolStripMenuItem.Text = " "
        '
        'RecentFile4ToolStripMenuItem
        '
        Me.RecentFile4ToolStripMenuItem.Name = "RecentFile4ToolStripMenuItem"
        Me.RecentFile4ToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentFile4ToolStripMenuItem.Text = " "
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator11, Me.DeleteRowToolStripMenuItem, Me.InsertRowToolStripMenuItem, Me.ToolStripSeparator7, Me.SearchToolStripMenuItem, Me.SortToolStripMenuItem, Me.ToolStripSeparator29, Me.SetNumberOfRowsToolStripMenuItem})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        Me.UndoToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(188, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(188, 6)
        '
        'DeleteRowToolStripMenuItem
        '
        Me.DeleteRowToolStripMenuItem.Name = "DeleteRowToolStripMenuItem"
        Me.DeleteRowToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DeleteRowToolStripMenuItem.Text = "&Delete Row(s)"
        '
        'InsertRowToolStripMenuItem
        '
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.InsertRowToolStripMenuItem.Text = "&Insert Row(s)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(188, 6)
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SearchToolStripMenuItem.Text = "Search..."
        '
        'SortToolStripMenuItem
        '
        Me.SortToolStripMenuItem.Name = "SortToolStripMenuItem"
        Me.SortToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SortToolStripMenuItem.Text = "Sort..."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(188, 6)
        '
        'SetNumberOfRowsToolStripMenuItem
        '
        Me.SetNumberOfRowsToolStripMenuItem.Name = "SetNumberOfRowsToolStripMenuItem"
        Me.SetNumberOfRowsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SetNumberOfRowsToolStripMenuItem.Text = "Set &Number of Rows..."
        '
        'mnuCore
        '
        Me.mnuCore.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.ReportsToolStripMenuItem})
        Me.mnuCore.Name = "mnuCore"
        Me.mnuCore.Size = New System.Drawing.Size(87, 20)
        Me.mnuCore.Text = "&Core Reports"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(111, 6)
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IgneousRocksToolStripMenuItem, Me.ToolStripMenuItem12, Me.ToolStripMenuItem24, Me.ToolStripMenuItem27, Me.ToolStripMenuItem30, Me.ToolStripMenuItem33})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.ReportsToolStripMenuItem.Text = "&Reports"
        '
        'IgneousRocksToolStripMenuItem
        '
        Me.IgneousRocksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem1, Me.FormatToolStripMenuItem1})
        Me.IgneousRocksToolStripMenuItem.Name = "IgneousRocksToolStripMenuItem"
        Me.IgneousRocksToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.IgneousRocksToolStripMenuItem.Text = "Igneous Rocks"
        '
        'NewToolStripMenuItem1
        '
        Me.NewToolStripMenuItem1.Name = "NewToolStripMenuItem1"
        Me.NewToolStripMenuItem1.Size = New System.Drawing.Size(112, 22)
        Me.NewToolStripMenuItem1.Text = "&New"
        '
        'FormatToolStripMenuItem1
        '
        Me.FormatToolStripMenuItem1.Name = "FormatToolStripMenuItem1"
        Me.FormatToolStripMenuItem1.Size = New System.Drawing.Size(112, 22)
        Me.FormatToolStripMenuItem1.Text = "&Format"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem22, Me.ToolStripMenuItem23})
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem12.Text = "Pyroclastic/Epiclastic"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem22.Text = "&New"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem23.Text = "&Format"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem25, Me.ToolStripMenuItem26})
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem24.Text = "Metamorphic Rocks"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem25.Text = "&New"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem26.Text = "&Format"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem28, Me.ToolStripMenuItem29})
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem27.Text = "Sedimentary Rocks"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem28.Text = "&New"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem29.Text = "&Format"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem31, Me.ToolStripMenuItem32})
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem30.Text = "Limestones"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem31.Text = "&New"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem32.Text = "&Format"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem34, Me.ToolStripMenuItem35})
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem33.Text = "Ore Minerals"
        '
        'ToolStripMenuItem34
        '
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem34.Text = "&New"
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripMenuItem35.Text = "&Format"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.DefineColumnsToolStripMenuItem, Me.ToolStripSeparator18, Me.GridToolStripMenuItem, Me.ToolStripSeparator19, Me.FormatToolStripMenuItem, Me.StatisticsToolStripMenuItem, Me.ToolStripSeparator20, Me.InsertCrossSectionHeadingsToolStripMenuItem, Me.InsertDrillholeHeadingsToolStripMenuItem, Me.InsertXYHeadingsToolStripMenuItem, Me.ToolStripSeparator21, Me.DipCalculatorToolStripMenuItem, Me.TrueVerticalDepthCalculatorToolStripMenuItem, Me.ToolStripSeparator13, Me.ColorsToolStripMenuItem, Me.SymbolsToolStripMenuItem, Me.ToolStripSeparator22, Me.RestoreAllSettingsToolStripMenuItem})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(238, 6)
        '
        'DefineColumnsToolStripMenuItem
        '
        Me.DefineColumnsToolStripMenuItem.Name = "DefineColumnsToolStripMenuItem"
        Me.DefineColumnsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.DefineColumnsToolStripMenuItem.Text = "De&fine Columns"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(238, 6)
        '
        'GridToolStripMenuItem
        '
        Me.GridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveRightToolStripMenuItem, Me.MoveDownToolStripMenuItem, Me.ColumnHeadersToolStripMenuItem})
        Me.GridToolStripMenuItem.Name = "GridToolStripMenuItem"
        Me.GridToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.GridToolStripMenuItem.Text = "&Grid"
        '
        'MoveRightToolStripMenuItem
        '
        Me.MoveRightToolStripMenuItem.Name = "MoveRightToolStripMenuItem"
        Me.MoveRightToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.MoveRightToolStripMenuItem.Text = "Move &Right"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move &Down"
        '
        'ColumnHeadersToolStripMenuItem
        '
        Me.ColumnHeadersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LettersToolStripMenuItem, Me.NumbersToolStripMenuItem})
        Me.ColumnHeadersToolStripMenuItem.Enabled = False
        Me.ColumnHeadersToolStripMenuItem.Name = "ColumnHeadersToolStripMenuItem"
        Me.ColumnHeadersToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ColumnHeadersToolStripMenuItem.Text = "Column Headers"
        Me.ColumnHeadersToolStripMenuItem.Visible = False
        '
        'LettersToolStripMenuItem
        '
        Me.LettersToolStripMenuItem.Checked = True
        Me.LettersToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LettersToolStripMenuItem.Name = "LettersToolStripMenuItem"
        Me.LettersToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.LettersToolStripMenuItem.Text = "Letters"
        '
        'NumbersToolStripMenuItem
        '
        Me.NumbersToolStripMenuItem.Name = "NumbersToolStripMenuItem"
        Me.NumbersToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.NumbersToolStripMenuItem.Text = "Numbers"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(238, 6)
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.FormatToolStripMenuItem.Text = "&Format..."
        '
        'StatisticsToolStripMenuItem
        '
        Me.StatisticsToolStripMenuItem.Name = "StatisticsToolStripMenuItem"
        Me.StatisticsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.StatisticsToolStripMenuItem.Text = "&Statistics..."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(238, 6)
        '
        'InsertCrossSectionHeadingsToolStripMenuItem
        '
        Me.InsertCrossSectionHeadingsToolStripMenuItem.Name = "InsertCrossSectionHeadingsToolStripMenuItem"
        Me.InsertCrossSectionHeadingsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.InsertCrossSectionHeadingsToolStripMenuItem.Text = "Insert Cross Section Headings"
        '
        'InsertDrillholeHeadingsToolStripMenuItem
        '
        Me.InsertDrillholeHeadingsToolStripMenuItem.Name = "InsertDrillholeHeadingsToolStripMenuItem"
        Me.InsertDrillholeHeadingsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.InsertDrillholeHeadingsToolStripMenuItem.Text = "Insert Drill&hole Headings"
        '
        'InsertXYHeadingsToolStripMenuItem
        '
        Me.InsertXYHeadingsToolStripMenuItem.Name = "InsertXYHeadingsToolStripMenuItem"
        Me.InsertXYHeadingsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.InsertXYHeadingsToolStripMenuItem.Text = "Insert Sample Headings"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(238, 6)
        '
        'DipCalculatorToolStripMenuItem
        '
        Me.DipCalculatorToolStripMenuItem.Name = "DipCalculatorToolStripMenuItem"
        Me.DipCalculatorToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.DipCalculatorToolStripMenuItem.Text = "Dip Calculator..."
        '
        'TrueVerticalDepthCalculatorToolStripMenuItem
        '
        Me.TrueVerticalDepthCalculatorToolStripMenuItem.Name = "TrueVerticalDepthCalculatorToolStripMenuItem"
        Me.TrueVerticalDepthCalculatorToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.TrueVerticalDepthCalculatorToolStripMenuItem.Text = "True Vertical Depth Calculator..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(238, 6)
        '
        'ColorsToolStripMenuItem
        '
        Me.ColorsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssignColorsToolStripMenuItem, Me.ColorsToolStripMenuItem1, Me.AutoColorsToolStripMenuItem})
        Me.ColorsToolStripMenuItem.Name = "ColorsToolStripMenuItem"
        Me.ColorsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ColorsToolStripMenuItem.Text = "Colo&rs"
        '
        'AssignColorsToolStripMenuItem
        '
        Me.AssignColorsToolStripMenuItem.Name = "AssignColorsToolStripMenuItem"
        Me.AssignColorsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.AssignColorsToolStripMenuItem.Text = "&Assign Colors"
        '
        'ColorsToolStripMenuItem1
        '
        Me.ColorsToolStripMenuItem1.Name = "ColorsToolStripMenuItem1"
        Me.ColorsToolStripMenuItem1.Size = New System.Drawing.Size(146, 22)
        Me.ColorsToolStripMenuItem1.Text = "&Colors..."
        '
        'AutoColorsToolStripMenuItem
        '
        Me.AutoColorsToolStripMenuItem.Name = "AutoColorsToolStripMenuItem"
        Me.AutoColorsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.AutoColorsToolStripMenuItem.Text = "Auto Colors"
        Me.AutoColorsToolStripMenuItem.Visible = False
        '
        'SymbolsToolStripMenuItem
        '
        Me.SymbolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssignSymbolsToolStripMenuItem, Me.AutoSymbolsToolStripMenuItem, Me.SymbolsToolStripMenuItem1})
        Me.SymbolsToolStripMenuItem.Name = "SymbolsToolStripMenuItem"
        Me.SymbolsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.SymbolsToolStripMenuItem.Text = "Sym&bols"
        '
        'AssignSymbolsToolStripMenuItem
        '
        Me.AssignSymbolsToolStripMenuItem.Name = "AssignSymbolsToolStripMenuItem"
        Me.AssignSymbolsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.AssignSymbolsToolStripMenuItem.Text = "&Assign Symbols"
        '
        'AutoSymbolsToolStripMenuItem
        '
        Me.AutoSymbolsToolStripMenuItem.Name = "AutoSymbolsToolStripMenuItem"
        Me.AutoSymbolsToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.AutoSymbolsToolStripMenuItem.Text = "A&uto Symbols"
        '
        'SymbolsToolStripMenuItem1
        '
        Me.SymbolsToolStripMenuItem1.Name = "SymbolsToolStripMenuItem1"
        Me.SymbolsToolStripMenuItem1.Size = New System.Drawing.Size(157, 22)
        Me.SymbolsToolStripMenuItem1.Text = "&Symbols..."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(238, 6)
        '
        'RestoreAllSettingsToolStripMenuItem
        '
        Me.RestoreAllSettingsToolStripMenuItem.Name = "RestoreAllSettingsToolStripMenuItem"
        Me.RestoreAllSettingsToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.RestoreAllSettingsToolStripMenuItem.Text = "R&estore All Settings"
        '
        'mnuDatabases
        '
        Me.mnuDatabases.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatabaseOptionsToolStripMenuItem, Me.EconomicMineralsToolStripMenuItem, Me.GeochemicalDatabaseToolStripMenuItem, Me.MineralsAllToolStripMenuItem, Me.MineralsRockFormingToolStripMenuItem, Me.RocksToolStripMenuItem, Me.XRDMineralsToolStripMenuItem})
        Me.mnuDatabases.Name = "mnuDatabases"
        Me.mnuDatabases.Size = New System.Drawing.Size(72, 20)
        Me.mnuDatabases.Text = "&Databases"
        '
        'DatabaseOptionsToolStripMenuItem
        '
        Me.DatabaseOptionsToolStripMenuItem.Name = "DatabaseOptionsToolStripMenuItem"
        Me.DatabaseOptionsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.DatabaseOptionsToolStripMenuItem.Text = "Database Options..."
        '
        'EconomicMineralsToolStripMenuItem
        '
        Me.EconomicMineralsToolStripMenuItem.Name = "EconomicMineralsToolStripMenuItem"
        Me.EconomicMineralsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.EconomicMineralsToolStripMenuItem.Text = "Economic Minerals"
        '
        'GeochemicalDatabaseToolStripMenuItem
        '
        Me.GeochemicalDatabaseToolStripMenuItem.Name = "GeochemicalDatabaseToolStripMenuItem"
        Me.GeochemicalDatabaseToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.GeochemicalDatabaseToolStripMenuItem.Text = "Geochemical Database"
        '
        'MineralsAllToolStripMenuItem
        '
        Me.MineralsAllToolStripMenuItem.Name = "MineralsAllToolStripMenuItem"
        Me.MineralsAllToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MineralsAllToolStripMenuItem.Text = "Minerals (All)"
        '
        'MineralsRockFormingToolStripMenuItem
        '
        Me.MineralsRockFormingToolStripMenuItem.Name = "MineralsRockFormingToolStripMenuItem"
        Me.MineralsRockFormingToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MineralsRockFormingToolStripMenuItem.Text = "Minerals (Rock Forming)"
        '
        'RocksToolStripMenuItem
        '
        Me.RocksToolStripMenuItem.Name = "RocksToolStripMenuItem"
        Me.RocksToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RocksToolStripMenuItem.Text = "Rocks"
        '
        'XRDMineralsToolStripMenuItem
        '
        Me.XRDMineralsToolStripMenuItem.Name = "XRDMineralsToolStripMenuItem"
        Me.XRDMineralsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.XRDMineralsToolStripMenuItem.Text = "XRD Minerals"
        '
        'mnuTables
        '
        Me.mnuTables.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RockTablesToolStripMenuItem, Me.ToolStripSeparator24, Me.GrainSizeIgneousAndMetamorphicToolStripMenuItem, Me.GrainSizeSedimentaryToolStripMenuItem, Me.RoundnessToolStripMenuItem, Me.VolumeToolStripMenuItem, Me.ToolStripSeparator25, Me.BirefringenceToolStripMenuItem, Me.PeriodicTableToolStripMenuItem, Me.ListOfElementsToolStripMenuItem, Me.RockColorToolStripMenuItem, Me.ToolStripSeparator26, Me.AgeSymbolsToolStripMenuItem, Me.MapSymbols1ToolStripMenuItem, Me.MapSymbols2ToolStripMenuItem, Me.PaleontologyMapSymbolsToolStripMenuItem, Me.SedimentarySymbolsToolStripMenuItem, Me.TimeScaleToolStripMenuItem})
        Me.mnuTables.Name = "mnuTables"
        Me.mnuTables.Size = New System.Drawing.Size(53, 20)
        Me.mnuTables.Text = "&Tables"
        '
        'RockTablesToolStripMenuItem
        '
        Me.RockTablesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConglomeratesToolStripMenuItem1, Me.DynamometamorphicToolStripMenuItem1, Me.LamprophyresToolStripMenuItem1, Me.LimestonesToolStripMenuItem3, Me.MeteoritesToolStripMenuItem1, Me.MudstonesToolStripMenuItem1, Me.PhosphoritesToolStripMenuItem1, Me.PyroclasticsToolStripMenuItem2, Me.SubdivisionsToolStripMenuItem1, Me.VolcaniclasticsToolStripMenuItem})
        Me.RockTablesToolStripMenuItem.Name = "RockTablesToolStripMenuItem"
        Me.RockTablesToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.RockTablesToolStripMenuItem.Text = "&Rock Tables"
        '
        'ConglomeratesToolStripMenuItem1
        '
        Me.ConglomeratesToolStripMenuItem1.Name = "ConglomeratesToolStripMenuItem1"
        Me.ConglomeratesToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.ConglomeratesToolStripMenuItem1.Text = "Conglomerates"
        '
        'DynamometamorphicToolStripMenuItem1
        '
        Me.DynamometamorphicToolStripMenuItem1.Name = "DynamometamorphicToolStripMenuItem1"
        Me.DynamometamorphicToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.DynamometamorphicToolStripMenuItem1.Text = "Dynamometamorphic"
        '
        'LamprophyresToolStripMenuItem1
        '
        Me.LamprophyresToolStripMenuItem1.Name = "LamprophyresToolStripMenuItem1"
        Me.LamprophyresToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.LamprophyresToolStripMenuItem1.Text = "Lamprophyres"
        '
        'LimestonesToolStripMenuItem3
        '
        Me.LimestonesToolStripMenuItem3.Name = "LimestonesToolStripMenuItem3"
        Me.LimestonesToolStripMenuItem3.Size = New System.Drawing.Size(191, 22)
        Me.LimestonesToolStripMenuItem3.Text = "Limestones"
        '
        'MeteoritesToolStripMenuItem1
        '
        Me.MeteoritesToolStripMenuItem1.Name = "MeteoritesToolStripMenuItem1"
        Me.MeteoritesToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.MeteoritesToolStripMenuItem1.Text = "Meteorites"
        '
        'MudstonesToolStripMenuItem1
        '
        Me.MudstonesToolStripMenuItem1.Name = "MudstonesToolStripMenuItem1"
        Me.MudstonesToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.MudstonesToolStripMenuItem1.Text = "Mudstones"
        '
        'PhosphoritesToolStripMenuItem1
        '
        Me.PhosphoritesToolStripMenuItem1.Name = "PhosphoritesToolStripMenuItem1"
        Me.PhosphoritesToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.PhosphoritesToolStripMenuItem1.Text = "Phosphorites"
        '
        'PyroclasticsToolStripMenuItem2
        '
        Me.PyroclasticsToolStripMenuItem2.Name = "PyroclasticsToolStripMenuItem2"
        Me.PyroclasticsToolStripMenuItem2.Size = New System.Drawing.Size(191, 22)
        Me.PyroclasticsToolStripMenuItem2.Text = "Pyroclastics"
        '
        'SubdivisionsToolStripMenuItem1
        '
        Me.SubdivisionsToolStripMenuItem1.Name = "SubdivisionsToolStripMenuItem1"
        Me.SubdivisionsToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.SubdivisionsToolStripMenuItem1.Text = "Subdivisions"
        '
        'VolcaniclasticsToolStripMenuItem
        '
        Me.VolcaniclasticsToolStripMenuItem.Name = "VolcaniclasticsToolStripMenuItem"
        Me.VolcaniclasticsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.VolcaniclasticsToolStripMenuItem.Text = "Volcaniclastics"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(273, 6)
        '
        'GrainSizeIgneousAndMetamorphicToolStripMenuItem
        '
        Me.GrainSizeIgneousAndMetamorphicToolStripMenuItem.Name = "GrainSizeIgneousAndMetamorphicToolStripMenuItem"
        Me.GrainSizeIgneousAndMetamorphicToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.GrainSizeIgneousAndMetamorphicToolStripMenuItem.Text = "Grain Size (&Igneous and Metamorphic)"
        '
        'GrainSizeSedimentaryToolStripMenuItem
        '
        Me.GrainSizeSedimentaryToolStripMenuItem.Name = "GrainSizeSedimentaryToolStripMenuItem"
        Me.GrainSizeSedimentaryToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.GrainSizeSedimentaryToolStripMenuItem.Text = "Grain Size (Sedimentary)"
        '
        'RoundnessToolStripMenuItem
        '
        Me.RoundnessToolStripMenuItem.Name = "RoundnessToolStripMenuItem"
        Me.RoundnessToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.RoundnessToolStripMenuItem.Text = "Roundness"
        '
        'VolumeToolStripMenuItem
        '
        Me.VolumeToolStripMenuItem.Name = "VolumeToolStripMenuItem"
        Me.VolumeToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.VolumeToolStripMenuItem.Text = "Volume"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(273, 6)
        '
        'BirefringenceToolStripMenuItem
        '
        Me.BirefringenceToolStripMenuItem.Name = "BirefringenceToolStripMenuItem"
        Me.BirefringenceToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.BirefringenceToolStripMenuItem.Text = "Birefringence"
        '
        'PeriodicTableToolStripMenuItem
        '
        Me.PeriodicTableToolStripMenuItem.Name = "PeriodicTableToolStripMenuItem"
        Me.PeriodicTableToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.PeriodicTableToolStripMenuItem.Text = "Periodic Table"
        '
        'ListOfElementsToolStripMenuItem
        '
        Me.ListOfElementsToolStripMenuItem.Name = "ListOfElementsToolStripMenuItem"
        Me.ListOfElementsToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.ListOfElementsToolStripMenuItem.Text = "List of Elements"
        '
        'RockColorToolStripMenuItem
        '
        Me.RockColorToolStripMenuItem.Name = "RockColorToolStripMenuItem"
        Me.RockColorToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.RockColorToolStripMenuItem.Text = "Rock Color"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(273, 6)
        '
        'AgeSymbolsToolStripMenuItem
        '
        Me.AgeSymbolsToolStripMenuItem.Name = "AgeSymbolsToolStripMenuItem"
        Me.AgeSymbolsToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.AgeSymbolsToolStripMenuItem.Text = "Age symbols"
        '
        'MapSymbols1ToolStripMenuItem
        '
        Me.MapSymbols1ToolStripMenuItem.Name = "MapSymbols1ToolStripMenuItem"
        Me.MapSymbols1ToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.MapSymbols1ToolStripMenuItem.Text = "Map Symbols 1"
        '
        'MapSymbols2ToolStripMenuItem
        '
        Me.MapSymbols2ToolStripMenuItem.Name = "MapSymbols2ToolStripMenuItem"
        Me.MapSymbols2ToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.MapSymbols2ToolStripMenuItem.Text = "Map Symbols 2"
        '
        'PaleontologyMapSymbolsToolStripMenuItem
        '
        Me.PaleontologyMapSymbolsToolStripMenuItem.Name = "PaleontologyMapSymbolsToolStripMenuItem"
        Me.PaleontologyMapSymbolsToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.PaleontologyMapSymbolsToolStripMenuItem.Text = "Paleontology Map Symbols"
        '
        'SedimentarySymbolsToolStripMenuItem
        '
        Me.SedimentarySymbolsToolStripMenuItem.Name = "SedimentarySymbolsToolStripMenuItem"
        Me.SedimentarySymbolsToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.SedimentarySymbolsToolStripMenuItem.Text = "Sedimentary Symbols"
        '
        'TimeScaleToolStripMenuItem
        '
        Me.TimeScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CenozoicToolStripMenuItem, Me.MesozoicToolStripMenuItem, Me.PaleozoicToolStripMenuItem, Me.PrecambrianToolStripMenuItem})
        Me.TimeScaleToolStripMenuItem.Name = "TimeScaleToolStripMenuItem"
        Me.TimeScaleToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.TimeScaleToolStripMenuItem.Text = "Time Scale"
        '
        'CenozoicToolStripMenuItem
        '
        Me.CenozoicToolStripMenuItem.Name = "CenozoicToolStripMenuItem"
        Me.CenozoicToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.CenozoicToolStripMenuItem.Text = "Cenozoic"
        '
        'MesozoicToolStripMenuItem
        '
        Me.MesozoicToolStripMenuItem.Name = "MesozoicToolStripMenuItem"
        Me.MesozoicToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.MesozoicToolStripMenuItem.Text = "Mesozoic"
        '
        'PaleozoicToolStripMenuItem
        '
        Me.PaleozoicToolStripMenuItem.Name = "PaleozoicToolStripMenuItem"
        Me.PaleozoicToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.PaleozoicToolStripMenuItem.Text = "Paleozoic"
        '
        'PrecambrianToolStripMenuItem
        '
        Me.PrecambrianToolStripMenuItem.Name = "PrecambrianToolStripMenuItem"
        Me.PrecambrianToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.PrecambrianToolStripMenuItem.Text = "Precambrian"
        '
        'mnuPlot
        '
        Me.mnuPlot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DrillHoleSampleMapToolStripMenuItem, Me.CrossSectionToolStripMenuItem})
        Me.mnuPlot.Name = "mnuPlot"
        Me.mnuPlot.Size = New System.Drawing.Size(40, 20)
        Me.mnuPlot.Text = "&Plot"
        '
        'DrillHoleSampleMapToolStripMenuItem
        '
        Me.DrillHoleSampleMapToolStripMenuItem.Name = "DrillHoleSampleMapToolStripMenuItem"
        Me.DrillHoleSampleMapToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DrillHoleSampleMapToolStripMenuItem.Text = "Drill Hole/Sample Map"
        '
        'CrossSectionToolStripMenuItem
        '
        Me.CrossSectionToolStripMenuItem.Name = "CrossSectionToolStripMenuItem"
        Me.CrossSectionToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CrossSectionToolStripMenuItem.Text = "Cross Section"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem, Me.MoreWindowsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(63, 20)
        Me.WindowsMenu.Text = "&Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator28, Me.RockClassificationWizardToolStripMenuItem, Me.ToolStripSeparator8, Me.HomePageToolStripMenuItem, Me.UpdateToolStripMenuItem, Me.ToolStripSeparator27, Me.DemoDrillHolePlotToolStripMenuItem, Me.DemoCrossSectionToolStripMenuItem, Me.ToolStripSeparator15, Me.ToolStripMenuItem11, Me.ToolStripMenuItem3, Me.ToolStripSeparator14, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents..."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(218, 6)
        '
        'RockClassificationWizardToolStripMenuItem
        '
        Me.RockClassificationWizardToolStripMenuItem.Name = "RockClassificationWizardToolStripMenuItem"
        Me.RockClassificationWizardToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RockClassificationWizardToolStripMenuItem.Text = "Rock Classification Wizard..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(218, 6)
        '
        'HomePageToolStripMenuItem
        '
        Me.HomePageToolStripMenuItem.Name = "HomePageToolStripMenuItem"
        Me.HomePageToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.HomePageToolStripMenuItem.Text = "Internet Home Page..."
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.UpdateToolStripMenuItem.Text = "Update..."
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(218, 6)
        '
        'DemoDrillHolePlotToolStripMenuItem
        '
        Me.DemoDrillHolePlotToolStripMenuItem.Name = "DemoDrillHolePlotToolStripMenuItem"
        Me.DemoDrillHolePlotToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DemoDrillHolePlotToolStripMenuItem.Text = "Demo Data (Drill Hole Plot)"
        '
        'DemoCrossSectionToolStripMenuItem
        '
        Me.DemoCrossSectionToolStripMenuItem.Name = "DemoCrossSectionToolStripMenuItem"
        Me.DemoCrossSectionToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DemoCrossSectionToolStripMenuItem.Text = "Demo Data (Cross Section)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(218, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem11.Text = "Deactivate..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem3.Text = "Register.."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(218, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.butSave, Me.ToolStripSeparator1, Me.butPrint, Me.butPrintPreview, Me.ToolStripSeparator2, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(753, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "Open"
        '
        'butSave
        '
        Me.butSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butSave.Image = CType(resources.GetObject("butSave.Image"), System.Drawing.Image)
        Me.butSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(23, 22)
        Me.butSave.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'butPrint
        '
        Me.butPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butPrint.Image = CType(resources.GetObject("butPrint.Image"), System.Drawing.Image)
        Me.butPrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.butPrint.Name = "butPrint"
        Me.butPrint.Size = New System.Drawing.Size(23, 22)
        Me.butPrint.Text = "Print"
        '
        'butPrintPreview
        '
        Me.butPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butPrintPreview.Image = CType(resources.GetObject("butPrintPreview.Image"), System.Drawing.Image)
        Me.butPrintPreview.ImageTransparentColor = System.Drawing.Color.Black
        Me.butPrintPreview.Name = "butPrintPreview"
        Me.butPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.butPrintPreview.Text = "Print Preview"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(753, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel.Text = "Status"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(33, 17)
        Me.ToolStripStatusLabel1.Text = "Type"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(33, 17)
        Me.ToolStripStatusLabel2.Text = "Row:"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(57, 17)
        Me.ToolStripStatusLabel3.Text = "RowNum"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(25, 17)
        Me.ToolStripStatusLabel4.Text = "Col"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(52, 17)
        Me.ToolStripStatusLabel5.Text = "ColNum"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'MoreWindowsToolStripMenuItem
        '
        Me.MoreWindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListToolStripMenuItem})
        Me.MoreWindowsToolStripMenuItem.Name = "MoreWindowsToolStripMenuItem"
        Me.MoreWindowsToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.MoreWindowsToolStripMenuItem.Text = "More Windows"
        '
        'ListToolStripMenuItem
        '
        Me.ListToolStripMenuItem.Name = "ListToolStripMenuItem"
        Me.ListToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ListToolStripMenuItem.Text = "List"
        '
        'MDIForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(753, 453)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIForm1"
        Me.Text = "MDIForm1"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

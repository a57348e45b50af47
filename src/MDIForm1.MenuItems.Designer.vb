Partial Public Class MDIForm1
        Inherits System.Windows.Forms.Form
#Region "Control Declaration"
        ''' <summary>
        ''' WithEvents lets any method with a Handles clause on these fields receive their events.
        ''' Assigning a new item to a field moves those handlers to the new item, and setting it to
        ''' Nothing detaches them. Replace items through the field, not beside it.
        ''' </summary>
        Friend WithEvents PaleozoicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents PrecambrianToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents DatabaseOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents EconomicMineralsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents GeochemicalDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents MineralsAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents MineralsRockFormingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents RocksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents XRDMineralsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents DrillHoleSampleMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        ''' <summary>
        ''' Separators are declared WithEvents like the menu items, but they only get handlers if a
        ''' Handles clause names them.
        ''' </summary>
        Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents RockClassificationWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents HomePageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ColumnHeadersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents LettersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents NumbersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents SortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents AutoColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents IgneousRocksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents NewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents FormatToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents CrossSectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents DipCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents TrueVerticalDepthCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents DemoCrossSectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents DemoDrillHolePlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents InsertCrossSectionHeadingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region

    End Class

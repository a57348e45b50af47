' The section window's designer body, InitializeComponent: creates the controls the other Section1 files
' declare; menu texts follow the handler names.
Partial Public Class Section1
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        MenuStrip1 = New MenuStrip
        ToolStrip1 = New ToolStrip
        TChart1 = New Steema.TeeChart.TChart
        Points1 = New Steema.TeeChart.Styles.Points
        DrawLine1 = New Steema.TeeChart.Tools.DrawLine
        DrawLine2 = New Steema.TeeChart.Tools.DrawLine
        DrawLine3 = New Steema.TeeChart.Tools.DrawLine
        DrawLine4 = New Steema.TeeChart.Tools.DrawLine
        DrawLine5 = New Steema.TeeChart.Tools.DrawLine
        DrawLine6 = New Steema.TeeChart.Tools.DrawLine
        DrawLine7 = New Steema.TeeChart.Tools.DrawLine
        RectangleTool1 = New Steema.TeeChart.Tools.RectangleTool
        Annotation1 = New Steema.TeeChart.Tools.Annotation
        Rotate1 = New Steema.TeeChart.Tools.Rotate
        LegendScrollBar1 = New Steema.TeeChart.Tools.LegendScrollBar
        AxisScroll1 = New Steema.TeeChart.Tools.AxisScroll
        HScrollBar1 = New HScrollBar
        VScrollBar1 = New VScrollBar
        FontDialog1 = New FontDialog
        ColorDialog1 = New ColorDialog
        PrintDialog1 = New PrintDialog
        PrintDocument1 = New Printing.PrintDocument
        PrintDocument2 = New Printing.PrintDocument
        PrintPreviewDialog1 = New PrintPreviewDialog
        PageSetupDialog1 = New PageSetupDialog
        SaveFileDialog1 = New SaveFileDialog
        OpenFileDialog1 = New OpenFileDialog
        Timer1 = New Timer(components)
        Timer2 = New Timer(components)
        For Each c As System.ComponentModel.IComponent In New System.ComponentModel.IComponent() {FontDialog1, ColorDialog1, PrintDialog1, PrintDocument1, PrintDocument2, PrintPreviewDialog1, PageSetupDialog1, SaveFileDialog1, OpenFileDialog1}
            components.Add(c)
        Next

        ' Toolbar
        ToolStripButton1 = New ToolStripButton("+")
        ToolStripButton2 = New ToolStripButton("Undo")
        ToolStripButton3 = New ToolStripButton("Pen")
        ToolStripButton4 = New ToolStripButton("Box")
        ToolStripButton5 = New ToolStripButton("Line")
        ToolStripButton6 = New ToolStripButton("Symbol")
        ToolStripButton7 = New ToolStripButton("Text")
        ToolStripButton8 = New ToolStripButton("Font")
        ToolStripButton9 = New ToolStripButton("Ellipse")
        ToolStripButton10 = New ToolStripButton("Redo")
        ToolStripButton11 = New ToolStripButton("Delete All")
        ToolStripButton12 = New ToolStripButton("Filled Box")
        ToolStripButton13 = New ToolStripButton("Filled Ellipse")
        ToolStripButton14 = New ToolStripButton("Strike")
        XToolStripLabel1 = New ToolStripLabel("X:")
        XToolStripTextBox1 = New ToolStripLabel
        YToolStripLabel1 = New ToolStripLabel("Y:")
        YToolStripTextBox1 = New ToolStripLabel
        ToolStripLabel2 = New ToolStripLabel("Holes:")
        PointsToolStripLabel3 = New ToolStripLabel("0")
        ToolStripLabel1 = New ToolStripLabel
        ToolStripLabel3 = New ToolStripLabel
        ToolStripLabel4 = New ToolStripLabel
        ToolStripLabel5 = New ToolStripLabel
        ToolStripLabel6 = New ToolStripLabel
        ToolStripSeparator1 = New ToolStripSeparator
        ToolStripSeparator2 = New ToolStripSeparator
        ToolStripSeparator4 = New ToolStripSeparator
        ToolStripSeparator5 = New ToolStripSeparator
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripButton1, ToolStripButton2, ToolStripSeparator1, ToolStripButton3, ToolStripButton5, ToolStripButton4, ToolStripButton12, ToolStripButton13, ToolStripButton9, ToolStripButton10, ToolStripButton11, ToolStripButton7, ToolStripButton8, ToolStripButton6, ToolStripButton14, ToolStripSeparator2, XToolStripLabel1, XToolStripTextBox1, YToolStripLabel1, YToolStripTextBox1, ToolStripSeparator4, ToolStripLabel2, PointsToolStripLabel3, ToolStripSeparator5, ToolStripLabel1, ToolStripLabel3, ToolStripLabel4, ToolStripLabel5, ToolStripLabel6})

        ' File
        FileToolStripMenuItem = New ToolStripMenuItem("&File")
        OpenTemplateToolStripMenuItem = New ToolStripMenuItem("Open Template...")
        ToolStripMenuItem22 = New ToolStripMenuItem("Open Section...")
        ToolStripMenuItem21 = New ToolStripMenuItem("Save Section...")
        SaveDiagramAsToolStripMenuItem = New ToolStripMenuItem("Save Diagram As...")
        ToolStripMenuItem2 = New ToolStripMenuItem("Page Setup...")
        ToolStripMenuItem1 = New ToolStripMenuItem("Print Preview...")
        PrintDiagramToolStripMenuItem = New ToolStripMenuItem("Print Diagram...")
        CloseToolStripMenuItem = New ToolStripMenuItem("Close")
        ToolStripSeparator7 = New ToolStripSeparator
        ToolStripSeparator8 = New ToolStripSeparator
        ToolStripSeparator3 = New ToolStripSeparator
        FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {OpenTemplateToolStripMenuItem, ToolStripMenuItem22, ToolStripMenuItem21, ToolStripSeparator3, SaveDiagramAsToolStripMenuItem, ToolStripSeparator7, ToolStripMenuItem2, ToolStripMenuItem1, PrintDiagramToolStripMenuItem, ToolStripSeparator8, CloseToolStripMenuItem})

        ' Edit
        EditToolStripMenuItem = New ToolStripMenuItem("&Edit")
        UndoDrawToolStripMenuItem = New ToolStripMenuItem("Undo Draw")
        ToolStripMenuItem11 = New ToolStripMenuItem("Redo")
        DeleteAllToolStripMenuItem = New ToolStripMenuItem("Delete All")
        CopyDiagramToolStripMenuItem = New ToolStripMenuItem("Copy Diagram")
        LineDrawToolStripMenuItem = New ToolStripMenuItem("Line Draw")
        BoxDraToolStripMenuItem = New ToolStripMenuItem("Box Draw")
        ToolStripMenuItem16 = New ToolStripMenuItem("Filled Box")
        ToolStripMenuItem15 = New ToolStripMenuItem("Filled Ellipse")
        ToolStripMenuItem14 = New ToolStripMenuItem("Filled Shape Width...")
        InsertTextToolStripMenuItem = New ToolStripMenuItem("Insert Text")
        SymbolToolStripMenuItem = New ToolStripMenuItem("Symbol")
        SymbolPenToolStripMenuItem = New ToolStripMenuItem("Symbol Pen")
        ToolStripMenuItem23 = New ToolStripMenuItem("Strike Symbol")
        ToolStripSeparator10 = New ToolStripSeparator
        ToolStripSeparator14 = New ToolStripSeparator
        ToolStripSeparator6 = New ToolStripSeparator
        EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {UndoDrawToolStripMenuItem, ToolStripMenuItem11, DeleteAllToolStripMenuItem, ToolStripSeparator10, CopyDiagramToolStripMenuItem, ToolStripSeparator14, LineDrawToolStripMenuItem, BoxDraToolStripMenuItem, ToolStripMenuItem16, ToolStripMenuItem15, ToolStripMenuItem14, ToolStripSeparator6, InsertTextToolStripMenuItem, SymbolToolStripMenuItem, SymbolPenToolStripMenuItem, ToolStripMenuItem23})

        ' Options
        OptionsToolStripMenuItem = New ToolStripMenuItem("&Options")
        AxesFontToolStripMenuItem = New ToolStripMenuItem("Axes Font...")
        AxesLabelFontToolStripMenuItem = New ToolStripMenuItem("Axes Label Font...")
        FontsToolStripMenuItem = New ToolStripMenuItem("Fonts...")
        DiagramColorToolStripMenuItem = New ToolStripMenuItem("Diagram Color...")
        DrawColorToolStripMenuItem = New ToolStripMenuItem("Draw Color...")
        SetTitleToolStripMenuItem = New ToolStripMenuItem("Set Title")
        BordersToolStripMenuItem = New ToolStripMenuItem("Borders")
        BorderSizeToolStripMenuItem = New ToolStripMenuItem("Border Size")
        ToolStripMenuItem5 = New ToolStripMenuItem("1")
        ToolStripMenuItem6 = New ToolStripMenuItem("2")
        ToolStripMenuItem7 = New ToolStripMenuItem("3")
        ToolStripMenuItem8 = New ToolStripMenuItem("4")
        ToolStripMenuItem9 = New ToolStripMenuItem("5")
        BorderSizeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStripMenuItem5, ToolStripMenuItem6, ToolStripMenuItem7, ToolStripMenuItem8, ToolStripMenuItem9})
        BordersToolStripMenuItem.DropDownItems.Add(BorderSizeToolStripMenuItem)
        ShowGridToolStripMenuItem = New ToolStripMenuItem("Show Grid")
        TickMarksToolStripMenuItem = New ToolStripMenuItem("Tick Marks")
        mnuVert = New ToolStripMenuItem("Vertical Scale")
        ToolStripMenuItem17 = New ToolStripMenuItem("/50")
        ToolStripMenuItem18 = New ToolStripMenuItem("/10")
        ToolStripMenuItem19 = New ToolStripMenuItem("/5")
        ToolStripMenuItem20 = New ToolStripMenuItem("/2")
        X1ToolStripMenuItem = New ToolStripMenuItem("/1")
        X2ToolStripMenuItem = New ToolStripMenuItem("x2")
        X5ToolStripMenuItem = New ToolStripMenuItem("x5")
        X10ToolStripMenuItem = New ToolStripMenuItem("x10")
        X50ToolStripMenuItem = New ToolStripMenuItem("x50")
        LevelSurfaceToolStripMenuItem = New ToolStripMenuItem("Level Surface")
        mnuVert.DropDownItems.AddRange(New ToolStripItem() {ToolStripMenuItem17, ToolStripMenuItem18, ToolStripMenuItem19, ToolStripMenuItem20, X1ToolStripMenuItem, X2ToolStripMenuItem, X5ToolStripMenuItem, X10ToolStripMenuItem, X50ToolStripMenuItem, LevelSurfaceToolStripMenuItem})
        ToolStripMenuItem13 = New ToolStripMenuItem("True Coordinates")
        TrueToolStripMenuItem = New ToolStripMenuItem("True")
        FalzseToolStripMenuItem = New ToolStripMenuItem("False")
        ToolStripMenuItem13.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem, FalzseToolStripMenuItem})
        Zoom3DToolStripMenuItem = New ToolStripMenuItem("Zoom")
        ToolStripMenuItem25 = New ToolStripMenuItem("25%")
        ToolStripMenuItem26 = New ToolStripMenuItem("50%")
        ToolStripMenuItem27 = New ToolStripMenuItem("75%")
        ToolStripMenuItem28 = New ToolStripMenuItem("100%")
        ToolStripMenuItem29 = New ToolStripMenuItem("125%")
        ToolStripMenuItem30 = New ToolStripMenuItem("150%")
        Zoom3DToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStripMenuItem25, ToolStripMenuItem26, ToolStripMenuItem27, ToolStripMenuItem28, ToolStripMenuItem29, ToolStripMenuItem30})
        ToolStripMenuItem24 = New ToolStripMenuItem("Reduce Plot")
        TrueToolStripMenuItem1 = New ToolStripMenuItem("True")
        FalseToolStripMenuItem = New ToolStripMenuItem("False")
        ToolStripMenuItem33 = New ToolStripMenuItem("0.25")
        ToolStripMenuItem34 = New ToolStripMenuItem("0.5")
        ToolStripMenuItem35 = New ToolStripMenuItem("0.75")
        ToolStripMenuItem36 = New ToolStripMenuItem("1")
        ToolStripMenuItem32 = New ToolStripMenuItem("1.25")
        ToolStripMenuItem37 = New ToolStripMenuItem("1.5")
        ToolStripSeparator18 = New ToolStripSeparator
        ToolStripMenuItem24.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem1, FalseToolStripMenuItem, ToolStripSeparator18, ToolStripMenuItem33, ToolStripMenuItem34, ToolStripMenuItem35, ToolStripMenuItem36, ToolStripMenuItem32, ToolStripMenuItem37})
        DChartToolStripMenuItem = New ToolStripMenuItem("3D Chart")
        ChartEditorToolStripMenuItem = New ToolStripMenuItem("Chart Editor")
        ToolStripMenuItem10 = New ToolStripMenuItem("Resize Plots...")
        ToolStripMenuItem40 = New ToolStripMenuItem("Resize Plot...")
        ToolStripMenuItem31 = New ToolStripMenuItem("Axis Options")
        ToolStripMenuItem38 = New ToolStripMenuItem("Left Axis Labels")
        TrueToolStripMenuItem2 = New ToolStripMenuItem("True")
        FalseToolStripMenuItem1 = New ToolStripMenuItem("False")
        ToolStripMenuItem38.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem2, FalseToolStripMenuItem1})
        ToolStripMenuItem41 = New ToolStripMenuItem("Tick Labels")
        TrueToolStripMenuItem3 = New ToolStripMenuItem("True")
        FalseToolStripMenuItem2 = New ToolStripMenuItem("False")
        ToolStripMenuItem41.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem3, FalseToolStripMenuItem2})
        ToolStripMenuItem42 = New ToolStripMenuItem("Number of Ticks...")
        ToolStripMenuItem43 = New ToolStripMenuItem("Minor Ticks")
        TrueToolStripMenuItem4 = New ToolStripMenuItem("True")
        FalseToolStripMenuItem3 = New ToolStripMenuItem("False")
        ToolStripMenuItem43.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem4, FalseToolStripMenuItem3})
        ScrollAxesToolStripMenuItem = New ToolStripMenuItem("Scroll Axes")
        TrueToolStripMenuItem5 = New ToolStripMenuItem("True")
        FalseToolStripMenuItem4 = New ToolStripMenuItem("False")
        ScrollAxesToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {TrueToolStripMenuItem5, FalseToolStripMenuItem4})
        ToolStripMenuItem39 = New ToolStripMenuItem("Initialize")
        ToolStripMenuItem4 = New ToolStripMenuItem("Symbol Legend")
        ToolStripMenuItem12 = New ToolStripMenuItem("Calculators")
        DipCalculatorToolStripMenuItem = New ToolStripMenuItem("Dip Calculator...")
        TrueVerticalDepthCalculatorToolStripMenuItem = New ToolStripMenuItem("True Vertical Depth Calculator...")
        ToolStripMenuItem12.DropDownItems.AddRange(New ToolStripItem() {DipCalculatorToolStripMenuItem, TrueVerticalDepthCalculatorToolStripMenuItem})
        ToolStripSeparator12 = New ToolStripSeparator
        ToolStripSeparator13 = New ToolStripSeparator
        ToolStripSeparator9 = New ToolStripSeparator
        ToolStripSeparator11 = New ToolStripSeparator
        ToolStripSeparator15 = New ToolStripSeparator
        ToolStripSeparator16 = New ToolStripSeparator
        ToolStripSeparator17 = New ToolStripSeparator
        ToolStripSeparator19 = New ToolStripSeparator
        ToolStripSeparator21 = New ToolStripSeparator
        OptionsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {AxesFontToolStripMenuItem, AxesLabelFontToolStripMenuItem, FontsToolStripMenuItem, ToolStripSeparator12, DiagramColorToolStripMenuItem, DrawColorToolStripMenuItem, ToolStripSeparator13, SetTitleToolStripMenuItem, BordersToolStripMenuItem, ShowGridToolStripMenuItem, TickMarksToolStripMenuItem, ToolStripSeparator9, mnuVert, ToolStripMenuItem13, Zoom3DToolStripMenuItem, ToolStripMenuItem24, DChartToolStripMenuItem, ToolStripSeparator11, ToolStripMenuItem10, ToolStripMenuItem40, ToolStripSeparator15, ToolStripMenuItem31, ToolStripMenuItem38, ToolStripMenuItem41, ToolStripMenuItem42, ToolStripMenuItem43, ScrollAxesToolStripMenuItem, ToolStripSeparator16, ToolStripMenuItem39, ChartEditorToolStripMenuItem, ToolStripSeparator17, ToolStripMenuItem4, ToolStripSeparator19, ToolStripMenuItem12, ToolStripSeparator21})
        ToolStripSeparator21.Visible = False

        ' Help
        HelpToolStripMenuItem = New ToolStripMenuItem("&Help")
        ContentsToolStripMenuItem = New ToolStripMenuItem("Contents")
        RockClassificationWizardToolStripMenuItem = New ToolStripMenuItem("Rock Classification Wizard")
        ToolStripMenuItem3 = New ToolStripMenuItem("Register...")
        AboutContourMSToolStripMenuItem = New ToolStripMenuItem("About...")
        ToolStripSeparator22 = New ToolStripSeparator
        ToolStripSeparator23 = New ToolStripSeparator
        ToolStripSeparator20 = New ToolStripSeparator
        HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ContentsToolStripMenuItem, ToolStripSeparator22, RockClassificationWizardToolStripMenuItem, ToolStripSeparator20, ToolStripMenuItem3, ToolStripSeparator23, AboutContourMSToolStripMenuItem})
        MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem, EditToolStripMenuItem, OptionsToolStripMenuItem, HelpToolStripMenuItem})

        ' Items no menu shows (the section skip items and the spares)
        ToolStripMenuItem44 = New ToolStripMenuItem
        ToolStripMenuItem45 = New ToolStripMenuItem
        ToolStripMenuItem46 = New ToolStripMenuItem
        ToolStripMenuItem47 = New ToolStripMenuItem
        ToolStripMenuItem48 = New ToolStripMenuItem
        ToolStripMenuItem49 = New ToolStripMenuItem
        ToolStripMenuItem50 = New ToolStripMenuItem
        ToolStripMenuItem51 = New ToolStripMenuItem
        ToolStripMenuItem52 = New ToolStripMenuItem
        ToolStripMenuItem53 = New ToolStripMenuItem
        ToolStripMenuItem54 = New ToolStripMenuItem
        ToolStripMenuItem55 = New ToolStripMenuItem
        ToolStripMenuItem56 = New ToolStripMenuItem
        ToolStripMenuItem57 = New ToolStripMenuItem
        ToolStripMenuItem58 = New ToolStripMenuItem
        ToolStripMenuItem59 = New ToolStripMenuItem
        ToolStripMenuItem60 = New ToolStripMenuItem
        ToolStripMenuItem61 = New ToolStripMenuItem
        ToolStripMenuItem62 = New ToolStripMenuItem
        ToolStripMenuItem63 = New ToolStripMenuItem
        ToolStripMenuItem64 = New ToolStripMenuItem
        ToolStripMenuItem65 = New ToolStripMenuItem
        ToolStripMenuItem66 = New ToolStripMenuItem
        ToolStripMenuItem67 = New ToolStripMenuItem
        ToolStripMenuItem68 = New ToolStripMenuItem
        ToolStripMenuItem69 = New ToolStripMenuItem
        ToolStripMenuItem70 = New ToolStripMenuItem
        ToolStripMenuItem71 = New ToolStripMenuItem
        ToolStripMenuItem72 = New ToolStripMenuItem
        ToolStripMenuItem73 = New ToolStripMenuItem
        ToolStripMenuItem74 = New ToolStripMenuItem
        ToolStripMenuItem75 = New ToolStripMenuItem
        ToolStripMenuItem76 = New ToolStripMenuItem
        ToolStripMenuItem77 = New ToolStripMenuItem
        ToolStripMenuItem78 = New ToolStripMenuItem
        ToolStripMenuItem79 = New ToolStripMenuItem
        ToolStripMenuItem80 = New ToolStripMenuItem
        ToolStripMenuItem81 = New ToolStripMenuItem
        ToolStripMenuItem82 = New ToolStripMenuItem
        ToolStripMenuItem83 = New ToolStripMenuItem
        ToolStripMenuItem84 = New ToolStripMenuItem
        ToolStripMenuItem85 = New ToolStripMenuItem
        ToolStripMenuItem86 = New ToolStripMenuItem
        ToolStripMenuItem87 = New ToolStripMenuItem
        ToolStripMenuItem88 = New ToolStripMenuItem
        ToolStripMenuItem89 = New ToolStripMenuItem
        ToolStripMenuItem90 = New ToolStripMenuItem
        ToolStripMenuItem91 = New ToolStripMenuItem
        ToolStripMenuItem92 = New ToolStripMenuItem
        ToolStripMenuItem93 = New ToolStripMenuItem
        ToolStripMenuItem94 = New ToolStripMenuItem
        ToolStripMenuItem95 = New ToolStripMenuItem
        ToolStripMenuItem96 = New ToolStripMenuItem
        ToolStripMenuItem97 = New ToolStripMenuItem

        ' The chart: Points1 and the tools, Rotate1 at index 5 (InitXY switches Tools(5))
        TChart1.Header.Text = ""
        TChart1.Legend.Visible = False
        TChart1.Walls.Visible = False
        TChart1.Aspect.View3D = False
        TChart1.Series.Add(Points1)
        For Each t As Steema.TeeChart.Tools.Tool In New Steema.TeeChart.Tools.Tool() {DrawLine1, DrawLine2, DrawLine3, RectangleTool1, Annotation1, Rotate1, LegendScrollBar1, AxisScroll1, DrawLine4, DrawLine5, DrawLine6, DrawLine7}
            TChart1.Tools.Add(t)
        Next
        For Each d As Steema.TeeChart.Tools.DrawLine In New Steema.TeeChart.Tools.DrawLine() {DrawLine1, DrawLine2, DrawLine3, DrawLine4, DrawLine5, DrawLine6, DrawLine7}
            d.EnableDraw = False
        Next
        AxisScroll1.Active = False

        ' The form
        ' Wide enough for every toolbar item.
        ClientSize = New Size(960, 440)
        MenuStrip1.Dock = DockStyle.Top
        ToolStrip1.Dock = DockStyle.Top
        HScrollBar1.Visible = False
        VScrollBar1.Visible = False
        ' The scroll bars lie above the chart.
        Controls.Add(HScrollBar1)
        Controls.Add(VScrollBar1)
        Controls.Add(TChart1)
        Controls.Add(ToolStrip1)
        Controls.Add(MenuStrip1)
        TChart1.SetBounds(0, MenuStrip1.Height + ToolStrip1.Height, ClientSize.Width, ClientSize.Height - MenuStrip1.Height - ToolStrip1.Height)
        TChart1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        Text = "Section"
    End Sub
End Class

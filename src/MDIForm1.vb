' Runs the program's main window: the constructor builds the designer controls, Dispose releases
' the designer component container, and Init1 resets the program-wide settings it assigns to their
' starting values. Those settings are data column indices, axis titles, font and color defaults, a
' fourteen-entry color palette and the four recent-file menu entries. Init1 sets the recent-file
' menu items, so it needs InitializeComponent to have run first.
Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, not during finalization;
        ' the base form is disposed in either case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Sub Init1()
        ' Any runtime error jumps to ErrHandler, which just exits, so every assignment after the
        ' failing one is skipped without notice, including the cursor reset.
        On Error GoTo ErrHandler
        SmallFonts = "MS Sans Serif"
        SampleCol = 1
        NameCol = 2
        SymbolCol = 3
        ColorCol = 4
        XCol = 5
        YCol = 6
        ZCol = 8
        TopCol = 7
        BottCol = 8
        LengthCol = 9
        DatumCol = 10
        BearCol = 11
        InclCol = 12
        DataCol = 13
        AxesTitle(0) = "Easting"
        AxesTitle(1) = "Northing"
        AxesTitle(2) = ""
        Tickmarks1 = True
        Prec1 = 3
        LineWidth1 = 1
        DefaultColor = QBColor(1)
        FontColor1 = QBColor(0)
        FillPat1 = Drawing2D.HatchStyle.Horizontal
        LineStyle1 = Drawing2D.DashStyle.Solid
        View = 0
        NamedFile = 0
        MainName = "UNNAMED 1"
        ArrayCount = 0
        Filen(1) = " "
        Filen(2) = " "
        Filen(3) = " "
        Filen(4) = " "
        BordSize1 = 1
        SymbSize1 = 16
        SymbolSolid = True
        ' AxesTitle, DefaultColor, View, NamedFile and Tickmarks1 are each assigned twice; the
        ' later values are the ones left in effect, so AxesTitle(0) ends as "A".
        AxesTitle(0) = "A"
        AxesTitle(1) = "B"
        AxesTitle(2) = "C"
        MRight = 0
        DTables = True
        DefaultColor = QBColor(0)
        FontColor1 = QBColor(0)
        View = 0
        Fieldlines1 = True
        NamedFile = 0
        NewFile = 0
        Tickmarks1 = True
        DisplayLabels1 = True
        GraphSize1 = "Medium"
        AxesFont1 = "Microsoft Sans Serif"
        AxesFontSize1 = 6
        AxesFontBold1 = False
        AxesFontItalic1 = False
        AxesColor1 = QBColor(0)
        AxesTFont1 = "Arial"
        AxesTFontSize1 = 10
        AxesTFontBold1 = True
        AxesTFontItalic1 = False
        AxesTColor1 = QBColor(0)
        TitleFont1 = "Arial"
        TitleFontSize1 = 16
        TitleFontBold1 = True
        TitleFontItalic1 = False
        TitleFontColor1 = QBColor(0)
        ' Each Filen entry holds a single space at this point, so all four recent-file items are
        ' visible but show blank text.
        RecentFile1ToolStripMenuItem.Text = Filen(1)
        RecentFile1ToolStripMenuItem.Visible = True
        RecentFile2ToolStripMenuItem.Text = Filen(2)
        RecentFile2ToolStripMenuItem.Visible = True
        RecentFile3ToolStripMenuItem.Text = Filen(3)
        RecentFile3ToolStripMenuItem.Visible = True
        RecentFile4ToolStripMenuItem.Text = Filen(4)
        RecentFile4ToolStripMenuItem.Visible = True
        ' RGB packs red + green*256 + blue*65536, so RGB(0, 0, 128) gives 8388608; slots 1 to 14
        ' are filled, and slot 0 is not set here.
        ColSet1(1) = RGB(0, 0, 0)
        ColSet1(8) = RGB(0, 0, 128)
        ColSet1(3) = RGB(0, 0, 255)
        ColSet1(6) = RGB(128, 255, 255)
        ColSet1(5) = RGB(0, 128, 128)
        ColSet1(2) = RGB(0, 128, 64)
        ColSet1(4) = RGB(128, 0, 128)
        ColSet1(9) = RGB(255, 255, 0)
        ColSet1(10) = RGB(192, 192, 192)
        ColSet1(11) = RGB(255, 0, 255)
        ColSet1(12) = RGB(0, 255, 0)
        ColSet1(13) = RGB(128, 0, 0)
        ColSet1(14) = RGB(128, 128, 128)
        ColSet1(7) = RGB(128, 128, 64)
        BordSize1 = 1
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Exit Sub
ErrHandler:
    End Sub
End Class

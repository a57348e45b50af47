' Options > Format...: the plot-format settings (precision, graph size, labels, tick marks, field lines,
' symbols, border, default colour and the three plot fonts); OK stores them in the globals.
Public Class Format1
    Inherits Form
    ''' <summary>
    ''' Box holds precision, graph size, symbol size and border size, and Chk holds the four check
    ''' boxes. Load and OK both use this order.
    ''' </summary>
    Friend Box(3), Chk(3) As Control
    Friend WithEvents cmdColor As New Button
    Friend WithEvents cmdAxes As New Button
    Friend WithEvents cmdAxesT As New Button
    Friend WithEvents cmdTitle As New Button
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}
    Friend ColorDialog1 As New ColorDialog
    Friend FontDialog1 As New FontDialog With {.ShowColor = True}
    ''' <summary>
    ''' Fnt holds the three fonts being edited (0 axes, 1 axes title, 2 title). Orig keeps the fonts
    ''' built on Load, so OK can tell which ones were replaced.
    ''' </summary>
    Private Fnt(2), Orig(2) As Font
    ''' <summary>
    ''' The font colours and the default colour are kept as OLE integers, the same form the globals
    ''' hold.
    ''' </summary>
    Private FntCol(2), DefCol As Integer

    Public Sub New()
        ' S is not set to DropDownList, so text typed into it is accepted too, because OK saves
        ' its Text rather than an index.
        Dim S As New ComboBox
        S.Items.AddRange({"Small", "Medium", "Large"})
        Text = "Format"
        Box(0) = OptField(Me, "Precision (decimals)", 0)
        Box(1) = OptField(Me, "Graph size", 1, 0, S)
        Box(2) = OptField(Me, "Symbol size", 2)
        Box(3) = OptField(Me, "Border size (1-5)", 3)
        OptField(Me, "Default color", 4, 0, cmdColor)
        Chk(0) = OptField(Me, "Display labels", 0, 1, New CheckBox)
        Chk(1) = OptField(Me, "Tick marks", 1, 1, New CheckBox)
        Chk(2) = OptField(Me, "Field lines", 2, 1, New CheckBox)
        Chk(3) = OptField(Me, "Solid symbols", 3, 1, New CheckBox)
        OptField(Me, "Axes font", 4, 1, cmdAxes)
        OptField(Me, "Axes title font", 5, 1, cmdAxesT)
        OptField(Me, "Title font", 6, 1, cmdTitle)
        OptButtons(Me, 7, 2, cmdOK, cmdCancel)
    End Sub

    Private Function GetFont(N As String, S As Single, B As Boolean, I As Boolean, U As Boolean, K As Boolean) As Font
        ' In VB a True Boolean converts to -1, so -B * Bold adds Bold only when B is True. For
        ' example, with B and U True, the style is 1 + 4 = 5, which is Bold plus Underline.
        Return New Font(N, S, CType(-B * FontStyle.Bold - I * FontStyle.Italic - U * FontStyle.Underline - K * FontStyle.Strikeout, FontStyle))
    End Function

    Private Sub PutFont(F As Font, ByRef N As String, ByRef S As Single, ByRef B As Boolean, ByRef I As Boolean, ByRef U As Boolean, ByRef K As Boolean)
        N = F.Name
        ' SizeInPoints gives the size in points whatever unit the font was made in, which matches
        ' the point-based constructor that GetFont uses.
        S = F.SizeInPoints
        B = F.Bold
        I = F.Italic
        U = F.Underline
        K = F.Strikeout
    End Sub

    Private Sub ShowSettings()
        Dim B = {cmdAxes, cmdAxesT, cmdTitle}
        For i = 0 To 2
            ' When OriginalFontName is Nothing, If falls back to the font's Name.
            B(i).Text = If(Fnt(i).OriginalFontName, Fnt(i).Name) & " " & Fnt(i).SizeInPoints
            B(i).ForeColor = ColorTranslator.FromOle(FntCol(i))
        Next
        cmdColor.BackColor = ColorTranslator.FromOle(DefCol)
    End Sub

    Private Sub Format1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Box(0).Text = Prec1
        Box(1).Text = GraphSize1
        Box(2).Text = SymbSize1
        Box(3).Text = BordSize1
        CType(Chk(0), CheckBox).Checked = DisplayLabels1
        CType(Chk(1), CheckBox).Checked = Tickmarks1
        CType(Chk(2), CheckBox).Checked = Fieldlines1
        CType(Chk(3), CheckBox).Checked = SymbolSolid
        Fnt(0) = GetFont(AxesFont1, AxesFontSize1, AxesFontBold1, AxesFontItalic1, AxesFontUnderline1, AxesFontStrikeOut1)
        Fnt(1) = GetFont(AxesTFont1, AxesTFontSize1, AxesTFontBold1, AxesTFontItalic1, AxesTFontUnderline1, AxesTFontStrikeOut1)
        Fnt(2) = GetFont(TitleFont1, TitleFontSize1, TitleFontBold1, TitleFontItalic1, TitleFontUnderline1, TitleFontStrikeOut1)
        ' Only the references are copied. In cmdOK, a slot that still holds the same object as
        ' Orig is treated as unchanged.
        Fnt.CopyTo(Orig, 0)
        FntCol(0) = AxesFontColor1
        FntCol(1) = AxesTFontColor1
        FntCol(2) = TitleFontColor1
        DefCol = DefaultColor
        ShowSettings()
    End Sub

    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        ColorDialog1.Color = ColorTranslator.FromOle(DefCol)
        ' Cancelling the dialog leaves DefCol as it was, but the buttons are refreshed either way.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then DefCol = ColorTranslator.ToOle(ColorDialog1.Color)
        ShowSettings()
    End Sub

    Private Sub cmdFont_Click(sender As Object, e As EventArgs) Handles cmdAxes.Click, cmdAxesT.Click, cmdTitle.Click
        ' The sender's position in this list selects the font slot, so one handler serves all
        ' three font buttons.
        Dim i = Array.IndexOf(New Object() {cmdAxes, cmdAxesT, cmdTitle}, sender)
        FontDialog1.Font = Fnt(i)
        FontDialog1.Color = ColorTranslator.FromOle(FntCol(i))
        ' Cancelling leaves both the font and its colour unchanged.
        If FontDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Fnt(i) = FontDialog1.Font
        FntCol(i) = ColorTranslator.ToOle(FontDialog1.Color)
        ShowSettings()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Val turns blank or non-numeric text into 0 for each of the three numeric settings.
        Prec1 = Val(Box(0).Text)
        ' The graph size is stored as the text shown in the box, not as a list index.
        GraphSize1 = Box(1).Text
        SymbSize1 = Val(Box(2).Text)
        BordSize1 = Val(Box(3).Text)
        DisplayLabels1 = CType(Chk(0), CheckBox).Checked
        Tickmarks1 = CType(Chk(1), CheckBox).Checked
        Fieldlines1 = CType(Chk(2), CheckBox).Checked
        SymbolSolid = CType(Chk(3), CheckBox).Checked
        ' Fonts are written only when changed, so an unchanged name is not replaced by the system's substitute.
        If Fnt(0) IsNot Orig(0) Then PutFont(Fnt(0), AxesFont1, AxesFontSize1, AxesFontBold1, AxesFontItalic1, AxesFontUnderline1, AxesFontStrikeOut1)
        If Fnt(1) IsNot Orig(1) Then PutFont(Fnt(1), AxesTFont1, AxesTFontSize1, AxesTFontBold1, AxesTFontItalic1, AxesTFontUnderline1, AxesTFontStrikeOut1)
        If Fnt(2) IsNot Orig(2) Then PutFont(Fnt(2), TitleFont1, TitleFontSize1, TitleFontBold1, TitleFontItalic1, TitleFontUnderline1, TitleFontStrikeOut1)
        ' The colours are written whether or not the font comparison above found a change.
        AxesFontColor1 = FntCol(0)
        AxesTFontColor1 = FntCol(1)
        TitleFontColor1 = FntCol(2)
        DefaultColor = DefCol
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

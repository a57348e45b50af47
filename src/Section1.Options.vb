' Drives the chart form's option menus and toolbar: drill-symbol drawing mode, a legend of
' distinct symbols, zoom and reduction factors, axis labels, ticks and scrolling, and plot
' resizing between centimetres and screen pixels. The legend needs three calls in order:
' GetSymbData, then GetNumSymbols2, which reduces the per-point arrays SymbName, Symbclr and
' Symbcn2 to the 1-based lists SymbolLabel2, SymbolFont2 and SymbolColor2, then DisplaySymbols,
' which writes those lists into SymbLeg1. Most option handlers set a shared field such as ReducX,
' ReducY, ReducOFlag or TickLabels1 and then call Size_ChangedBU, some after InitXY. Modal dialogs
' report a cancel by setting Cancel1 or CancelSelect to -1, which the handler resets to 0 before
' leaving.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only sizes a scratch array in GetNumSymbols2.
    ''' </summary>
    Private numberpolygons As Integer
    ''' <summary>
    ''' SymbName, Symbclr and Symbcn2 are parallel per-point arrays; GetNumSymbols2 reads them from
    ''' index 0 up to numpts, so each needs entries through index numpts.
    ''' </summary>
    Private SymbName() As String
    Private Symbclr() As Color
    Private GlobStrikeVar As String
    Private GlobStrikeFont As Single
    Private SetFontPlan As Boolean
    Private SetFontPlanP As Boolean
    Private SetFontPlanL As Boolean
    Private StrikeVal As Single
    Private GlobStrikeColor As Color
    Private StrikePatClr As Color
    ''' <summary>
    ''' ReducX and ReducY start at 1, meaning full size. The zoom items change only ReducX, while
    ''' the reduction items set both to the same value.
    ''' </summary>
    Private ReducX As Single = 1
    Private ReducY As Single = 1
    Private Symbcn2() As Single
    Private StrikePat As Single
    Private numpts As Integer
    Private drillflag As Boolean
    Private StrikeFlag As Boolean
    ''' <summary>
    ''' Pixel equivalents of XplotSize and YplotSize, which are in centimetres, recomputed by
    ''' GetPapsize5 from the current DPI.
    ''' </summary>
    Private XplotSizeB As Single
    Private YplotSizeB As Single
    ''' <summary>
    ''' Replaced by AutosizeMap1 only when the resize dialog is accepted.
    ''' </summary>
    Private AutosizeMap As Boolean = True
    ''' <summary>
    ''' Divides the left-axis range to give the tick increment. Zero yields an infinite increment,
    ''' because / is floating-point division.
    ''' </summary>
    Private NumTicks As Integer
    Private ReducOFlag As Boolean
    Private TickLabels1 As Boolean = True
    Private TicksFlag As Boolean
    ''' <summary>
    ''' Filled by GetPapsize5 from the form's Graphics DPI.
    ''' </summary>
    Private PixelsPerInchX As Single
    Private PixelsPerInchY As Single

    ''' <summary>
    ''' The toolbar button and the menu item below both route to StrikeDraw1.
    ''' </summary>
    Private Sub StrikeDraw1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        StrikeDraw1()
    End Sub

    ''' <summary>
    ''' Shows the StrikeSymb1 dialog modally; on cancel nothing is changed. Otherwise UnDoStatus is
    ''' called first, and then the dialog's global stroke settings are copied into form fields and
    ''' into the symbol-text font globals. An error jumps to Error1 and ends the method silently,
    ''' possibly with only some fields assigned.
    ''' </summary>
    Public Sub StrikeDraw1()
        On Error GoTo Error1
        StrikeSymb1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
            Exit Sub
        End If

        ' Called before any drawing state changes.
        Call UnDoStatus()

        drillflag = True
        StrikeFlag = True
        StrikeVal = GlobStrikeVal
        StrikePat = GlobStrikePat ' this may be pattern no 
        GlobStrikeVar = "DrillSymbol"
        GlobStrikeFont = GlobStrikeSize
        SetFontPlan = True
        SetFontPlanP = False
        SetFontPlanL = False
        GlobStrikeColor = StrikePatClr
        SymbolTextMode = True
        SelectedSymbol = StrikePat
        FontStrike1 = StrikeVal
        FontSize1 = GlobStrikeFont
        ' Symbol text always uses the generic sans-serif family with bold, italic and underline
        ' cleared, whatever font was active before.
        FontName1 = FontFamily.GenericSansSerif.Name
        FontBold1 = False
        FontItalic1 = False
        FontUnderline1 = False
Error1:
    End Sub

    Private Sub StrikeDraw2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        StrikeDraw1()
    End Sub

    ''' <summary>
    ''' Runs the legend pipeline in its required order.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Call GetSymbData()
        Call GetNumSymbols2()
        Call DisplaySymbols()
    End Sub

    ''' <summary>
    ''' Each SelectedText assignment inserts at the caret and leaves the caret after the new text,
    ''' so successive assignments append. SelectionFont and SelectionColor set just before an insert
    ''' apply to that insert. When NumSymbol2 is 0, only the heading is written.
    ''' </summary>
    Public Sub DisplaySymbols()
        Dim i As Integer
        On Error GoTo Error1

        SymbLeg1.Show()

        i = 0
        SymbLeg1.RichTextBoxPrintCtrl1.Rtf = ""
        ' Kept hidden while the text is built and made visible again at the end.
        SymbLeg1.RichTextBoxPrintCtrl1.Visible = False

        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCr
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCr
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionColor = Drawing.Color.Black
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)

        SymbLeg1.RichTextBoxPrintCtrl1.SelectionAlignment = HorizontalAlignment.Left
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionIndent = 50


        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = ("Symbol/Pattern Legend")

        Dim record1 As Integer = 0

        Dim txt1 As Integer

        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCr
        SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCr

        SymbLeg1.RichTextBoxPrintCtrl1.SelectionAlignment = HorizontalAlignment.Left

        ' The lists are 1-based, so the loop runs from 1 to NumSymbol2, and index 0 is never
        ' shown.
        For txt1 = 1 To NumSymbol2

            SymbLeg1.RichTextBoxPrintCtrl1.SelectionIndent = 50

            SymbLeg1.RichTextBoxPrintCtrl1.SelectionFont = New Font(SymbolFont2(txt1), 20, FontStyle.Bold, GraphicsUnit.Pixel)
            SymbLeg1.RichTextBoxPrintCtrl1.SelectionColor = SymbolColor2(txt1)

            ' Each symbol is its character code rendered in its own font at 20 pixels. For
            ' example, code 65 shows that font's glyph for "A", in the symbol's colour.
            SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = (Chr(SymbolLabel2(txt1)))
            SymbLeg1.RichTextBoxPrintCtrl1.SelectedText = vbCr
        Next txt1

        ' Moves the caret back near the start of the text after filling.
        SymbLeg1.RichTextBoxPrintCtrl1.SelectionStart = 1

        SymbLeg1.RichTextBoxPrintCtrl1.Visible = True


Error1:

    End Sub

    ''' <summary>
    ''' For each point j, the inner loop compares j with every later index up to numpts. If any
    ''' later entry has the same code and font name, j is skipped, so each distinct (code, font)
    ''' pair is kept only at its last occurrence, with that occurrence's colour. For example, codes
    ''' 65, 66, 65 in one font at j = 0, 1, 2 give j = 0 skipped and then 66 and 65 added, so
    ''' NumSymbol2 is 2. An error ends the scan through Error1 with the count reached so far.
    ''' </summary>
    Public Sub GetNumSymbols2()
        Dim i() As Single
        Dim j As Short
        Dim k As Short
        Dim ThereB As Boolean

        On Error GoTo Error1

        ReDim i(numberpolygons)

        NumSymbol2 = 0
        '1st order data

        For j = 0 To numpts - 1    'forloop1
            For k = j + 1 To numpts
                If Symbcn2(k) = Symbcn2(j) And SymbName(k) = SymbName(j) Then
                    ' ThereB is set on every comparison, so after the loop it holds either the
                    ' match that caused Exit For or the result of the final comparison.
                    ThereB = True
                    Exit For
                Else : ThereB = False
                End If
            Next k
            If Not ThereB Then
                NumSymbol2 += 1
                ' All three lists grow by one together and keep their earlier entries.
                ReDim Preserve SymbolLabel2(NumSymbol2), SymbolFont2(NumSymbol2), SymbolColor2(NumSymbol2)
                ' CInt rounds the Single code to the nearest whole number, taking ties to even.
                SymbolLabel2(NumSymbol2) = CInt(Symbcn2(j))
                SymbolFont2(NumSymbol2) = SymbName(j)
                SymbolColor2(NumSymbol2) = Symbclr(j)
            End If

        Next j       ' end of j loop

        k = 0
Error1:
    End Sub

    Private Sub DrawLine7_Select(ByVal sender As Steema.TeeChart.Tools.DrawLine) Handles DrawLine7.Select

    End Sub

    Private Sub DrawLine7_Selecting(ByVal sender As Steema.TeeChart.Tools.DrawLine, ByVal e As Steema.TeeChart.Tools.DrawLineItem, ByRef allow As Boolean) Handles DrawLine7.Selecting

    End Sub

    Private Sub Zoom25ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        ' Each zoom item sets the chart zoom percentage and ReducX to that percentage divided by
        ' 100. It leaves ReducY unchanged and does not call Size_ChangedBU.
        TChart1.Aspect.Zoom = 25
        ReducX = 0.25
    End Sub

    Private Sub ToolStripMenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem28.Click
        TChart1.Aspect.Zoom = 100
        ReducX = 1.0
    End Sub

    Private Sub ToolStripMenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem27.Click
        TChart1.Aspect.Zoom = 75
        ReducX = 0.75
    End Sub

    Private Sub ToolStripMenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem26.Click
        TChart1.Aspect.Zoom = 50
        ReducX = 0.5
    End Sub

    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem29.Click
        TChart1.Aspect.Zoom = 125
        ReducX = 1.25
    End Sub

    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem30.Click
        TChart1.Aspect.Zoom = 150
        ReducX = 1.5
    End Sub

    Private Sub TrueToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem1.Click
        ReducOFlag = True
        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    Private Sub FalseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem.Click
        ReducOFlag = False
        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' The reduction items scale both axes equally, then call Size_ChangedBU.
    ''' </summary>
    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem33.Click
        ReducY = 0.25
        ReducX = 0.25
        Call Size_ChangedBU()
    End Sub

    Private Sub ToolStripMenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem34.Click
        ReducY = 0.5
        ReducX = 0.5

        Call Size_ChangedBU()
    End Sub

    Private Sub ToolStripMenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem35.Click
        ReducY = 0.75
        ReducX = 0.75
        Call Size_ChangedBU()

    End Sub

    Private Sub ToolStripMenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem36.Click
        ReducY = 1.0
        ReducX = 1.0
        Call Size_ChangedBU()
    End Sub

    Private Sub ToolStripMenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem37.Click
        ReducY = 1.5
        ReducX = 1.5
        Call Size_ChangedBU()
    End Sub

    Private Sub ToolStripMenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem32.Click
        ReducY = 1.25
        ReducX = 1.25
        Call Size_ChangedBU()
    End Sub

    Private Sub TrueToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem2.Click
        Points1.Chart.Axes.Left.Labels.Visible = True
        Call Size_ChangedBU()
    End Sub

    Private Sub FalseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem1.Click
        Points1.Chart.Axes.Left.Labels.Visible = False
        Call Size_ChangedBU()
    End Sub

    Private Sub InitializeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem39.Click
        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' The scroll value is read as a percentage of the chart height. For example, a form height
        ' of 600, bar heights of 25 and 24, a chart height of 400 and a value of 50 give 300 + 50
        ' - 200 = 150. The bars are then brought to the front so the moved chart cannot cover
        ' them.
        TChart1.Top = (Me.Height / 2) + (1 + ToolStrip1.Height + MenuStrip1.Height) - (TChart1.Height * (VScrollBar1.Value / 100))
        MenuStrip1.BringToFront()
        ToolStrip1.BringToFront()

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The chart is centred by percentage in the same way. For example, a width of 800, a chart
        ' width of 1000 and a value of 50 give 400 - 500 = -100.
        TChart1.Left = (Me.Width / 2) - (TChart1.Width * (HScrollBar1.Value / 100))
    End Sub

    Private Sub ResizePlotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem40.Click
        ' Refreshes the DPI and pixel size first, then converts the pixels back to centimetres for
        ' the dialog. For example, 960 pixels at 96 DPI gives 960 / 96 × 2.54 = 25.4 cm.
        Call GetPapsize5()
        XplotSize = XplotSizeB / PixelsPerInchX * 2.54
        YplotSize = YplotSizeB / PixelsPerInchY * 2.54
        ResizePlot1.ShowDialog()
        If Cancel1 = -1 Then
            Cancel1 = 0
        Else
            AutosizeMap = AutosizeMap1
            ' Recomputes the pixel size from the centimetre values the dialog left in XplotSize
            ' and YplotSize.
            Call GetPapsize5()
            Call Size_ChangedBU()
        End If
    End Sub

    Public Sub GetPapsize5()
        ' The Graphics is created only to read the DPI and is disposed straight after.
        Dim myGraphics As Graphics = Me.CreateGraphics()
        ' Both PixelsPerInchX and PixelsPerInchY variables are DPI
        PixelsPerInchY = myGraphics.DpiY
        PixelsPerInchX = myGraphics.DpiX

        myGraphics.Dispose()

        ' Converts from predefined size of paper to pixels
        XplotSizeB = CSng(XplotSize / 2.54 * PixelsPerInchX)
        YplotSizeB = CSng(YplotSize / 2.54 * PixelsPerInchY)

    End Sub

    Private Sub Section1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Validated

    End Sub

    Private Sub AxisOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem31.Click

    End Sub

    Private Sub TrueToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem3.Click
        TickLabels1 = True
        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    Private Sub FalseToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem2.Click
        TickLabels1 = False
        Call InitXY()
        Call Size_ChangedBU()
    End Sub

    Private Sub NumberOfTicksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem42.Click
        ' Seeds the dialog with the current count; a CancelSelect of -1 leaves the ticks
        ' unchanged.
        NumTicks1 = NumTicks
        SetTicks1.ShowDialog()
        If CancelSelect = -1 Then
            CancelSelect = 0
            Exit Sub
        End If
        NumTicks = NumTicks1
        Dim AbsMinMaxYb As Single = Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum
        Dim AbsMinMaxXX As Single = Points1.Chart.Axes.Bottom.Maximum - Points1.Chart.Axes.Bottom.Minimum
        ' Both vertical axes take the left axis's range divided by NumTicks. For example, a range
        ' of 0 to 100 with 5 ticks gives an increment of 20.
        Points1.Chart.Axes.Left.Increment = (Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum) / NumTicks
        Points1.Chart.Axes.Right.Increment = (Points1.Chart.Axes.Left.Maximum - Points1.Chart.Axes.Left.Minimum) / NumTicks
        TChart1.Refresh()

    End Sub

    Private Sub enableMinorTicksToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem4.Click
        TicksFlag = True
        ' Minor ticks are turned on only for the left and right axes; the bottom and top axes stay
        ' off.
        Points1.Chart.Axes.Left.MinorTicks.Visible = True
        Points1.Chart.Axes.Bottom.MinorTicks.Visible = False
        Points1.Chart.Axes.Right.MinorTicks.Visible = True
        Points1.Chart.Axes.Top.MinorTicks.Visible = False
        TChart1.Refresh()
    End Sub

    Private Sub FalseToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem3.Click
        TicksFlag = False
        Points1.Chart.Axes.Left.MinorTicks.Visible = False
        Points1.Chart.Axes.Bottom.MinorTicks.Visible = False
        Points1.Chart.Axes.Right.MinorTicks.Visible = False
        Points1.Chart.Axes.Top.MinorTicks.Visible = False
        TChart1.Refresh()
    End Sub

    Private Sub TrueToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueToolStripMenuItem5.Click
        ' Turns the chart's axis-scroll tool on or off.
        AxisScroll1.Active = True
    End Sub

    Private Sub FalseToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FalseToolStripMenuItem4.Click
        AxisScroll1.Active = False
    End Sub

End Class

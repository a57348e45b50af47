Option Strict Off
Option Explicit On

Imports FlexCell

Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a print preview of the focused grid in the active child window. For the six report
    ''' graph types it first overwrites the grid's page setup. For any other GraphType, such as "XY
    ''' Plot" or "QAP-Volcanic", no Case matches, and the preview uses whatever PageSetup already
    ''' holds, including changes made earlier in Print Setup.
    ''' </summary>
    Private Sub mnuPrintPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintPreview.Click
        ' The Try encloses the Main check, the grid conversion, the FState lookup and the preview
        ' itself, so an error from any of these ends in the same message box.
        Try
            ' When Main is Nothing the handler returns silently, with no message and no preview.
            If Not (Main Is Nothing) Then
                ' Under Option Strict Off this assignment converts the active control to Grid. It
                ' throws if the focused control is not a Grid or if no MDI child is open, and the
                ' Catch below turns that into a message box.
                Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
                ' A child whose focus rests on no control gives Nothing here, and the handler then
                ' does nothing at all.
                If (Grid1 IsNot Nothing) Then
                    ' The sheet's state is found by parsing the child window's Tag with Val and
                    ' CInt, so Tag "3" selects FState(3). Tag text that Val cannot read as a
                    ' number gives 0 and so selects FState(0). The Case strings must match
                    ' GraphType exactly, since Select Case compares case-sensitively under the
                    ' default Option Compare Binary.
                    Select Case FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                        ' The Igneous block sets nine PageSetup properties, and every other report
                        ' block repeats the same nine. A new report Case needs all nine lines; any
                        ' it leaves out keep the values from an earlier preview or from Print
                        ' Setup, because PageSetup stays on the grid between calls.
                        Case "Report-Igneous"
                            ' The report layouts share margins, grid lines, centring and landscape
                            ' orientation and differ only in Zoom: 90 for Pyro/Epi and Limestones,
                            ' 85 for the rest. These values overwrite any choice made in Print
                            ' Setup each time a report is previewed.
                            Grid1.PageSetup.BottomMargin = 0.5
                            ' The top, left and right margins match the bottom one at 0.5, so the
                            ' border is even on all four sides.
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            ' Grid lines are printed along with the cell text.
                            Grid1.PageSetup.PrintGridLines = True
                            ' Centring in both directions places the table in the middle of the
                            ' landscape page instead of against the top-left margins.
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            ' Zoom 85 scales the output to 85 percent of full size. For example,
                            ' content that would span 100 units across prints at about 85.
                            Grid1.PageSetup.Zoom = 85
                        ' The label contains a slash, so the stored GraphType must read
                        ' "Report-Pyro/Epi" exactly, with no spaces around the slash.
                        Case "Report-Pyro/Epi"
                            Grid1.PageSetup.BottomMargin = 0.5
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            Grid1.PageSetup.PrintGridLines = True
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            ' Zoom 90 prints slightly larger than the 85 used by four of the other
                            ' reports, so less of the sheet fits on each page.
                            Grid1.PageSetup.Zoom = 90
                        ' Apart from the Case label, this block is line for line the same as the
                        ' Igneous block.
                        Case "Report-Metamorphic"
                            Grid1.PageSetup.BottomMargin = 0.5
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            Grid1.PageSetup.PrintGridLines = True
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            Grid1.PageSetup.Zoom = 85
                        ' The Sedimentary report uses the same settings as the Igneous and
                        ' Metamorphic reports.
                        Case "Report-Sedimentary"
                            Grid1.PageSetup.BottomMargin = 0.5
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            Grid1.PageSetup.PrintGridLines = True
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            Grid1.PageSetup.Zoom = 85
                        ' Limestones shares Zoom 90 with Pyro/Epi and matches the other reports in
                        ' every other setting.
                        Case "Report-Limestones"
                            Grid1.PageSetup.BottomMargin = 0.5
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            Grid1.PageSetup.PrintGridLines = True
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            Grid1.PageSetup.Zoom = 90
                        ' Ore is the last report Case. A GraphType that matches none of the six
                        ' leaves PageSetup untouched.
                        Case "Report-Ore"
                            Grid1.PageSetup.BottomMargin = 0.5
                            Grid1.PageSetup.TopMargin = 0.5
                            Grid1.PageSetup.LeftMargin = 0.5
                            Grid1.PageSetup.RightMargin = 0.5
                            Grid1.PageSetup.PrintGridLines = True
                            Grid1.PageSetup.CenterHorizontally = True
                            Grid1.PageSetup.CenterVertically = True
                            Grid1.PageSetup.Landscape = True
                            Grid1.PageSetup.Zoom = 85
                    End Select
                    ' This call runs after the Select, so any report settings are already on
                    ' PageSetup when the preview is drawn. Moving it above the Select would
                    ' preview with the previous settings.
                    Grid1.PrintPreview()
                End If
            End If
        Catch ex As Exception
            ' The exception is reported and swallowed, so the menu command simply ends after the
            ' message.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the focused grid's page setup dialog on its own, without printing or previewing
    ''' afterwards.
    ''' </summary>
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        Try
            ' As in the preview handler, a Nothing Main makes the command do nothing.
            If Not (Main Is Nothing) Then
                ' No sheet-specific setup happens here; the dialog edits the focused grid's own
                ' page settings.
                Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
                ' The focus must be on the grid itself, because the dialog belongs to the control
                ' found in ActiveControl.
                If (Grid1 IsNot Nothing) Then
                    ' Changes made in this dialog stay on Grid1.PageSetup and are used by later
                    ' previews and prints. For report graph types, the preview handler replaces
                    ' them with its own fixed settings.
                    Grid1.ShowPageSetupDialog()
                End If
            End If
        Catch ex As Exception
            ' The message shows the exception text with a Critical icon, and the command then
            ' ends.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as PrintToolStripMenuItem_Click: page setup dialog, then Print on OK.
    ''' The two handlers behave alike only as long as both are changed together.
    ''' </summary>
    Private Sub butPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles butPrint.Click
        ' The Try spans the whole body, so a missing child window, a non-grid focus or a printing
        ' error each end in the same message box.
        Try
            ' This requires the same Main and Grid conditions as preview; anything that fails
            ' before or during printing is reported by the Catch.
            If Not (Main Is Nothing) Then
                ' The conversion runs inside the Try. A focused control that is not a Grid is
                ' therefore reported instead of escaping the handler.
                Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
                ' When no control has focus, the converted value is Nothing and the handler ends
                ' without showing a dialog.
                If (Grid1 IsNot Nothing) Then
                    ' Printing happens only when the user confirms the dialog, so Cancel prints
                    ' nothing. This path prints with whatever PageSetup holds and does not apply
                    ' the report settings used by the preview.
                    If Grid1.ShowPageSetupDialog() = System.Windows.Forms.DialogResult.OK Then
                        ' The grid is printed with the page settings just confirmed in the dialog.
                        Grid1.Print()
                    End If
                End If
            End If
        Catch ex As Exception
            ' The message box is the only sign of failure. Nothing is printed, and this handler
            ' changes no other state.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    '''''CHARNOCKITES
    Private Sub CharnockitesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Writes the Charnockites header row into the focused grid and records the type for the
        ' active child. Every heading handler below follows the same steps in the same order:
        ' clear row 1, store GraphType, show it in the status bar, then write the headings.
        If Not (Main Is Nothing) Then
            ' Only the grid that holds focus in the active child gets the new headings. Other open
            ' children keep their own header rows and FState entries.
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                ' A Short counter covers the fixed range 1 to 100, and CInt widens it for the Cell
                ' call.
                Dim i As Short
                ' Row 1 is cleared across columns 1 to 100 before the new headings are written.
                ' Otherwise a heading from a wider layout, such as "F" in column 8 of the QAPF
                ' layouts, would stay next to a narrower one.
                For i = 1 To 100
                    ' Only the text in row 1 changes. Data in row 2 and below is left as it was.
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' GraphType is set before the status label reads it back, so the label always
                ' shows the type just chosen. Charnockites uses the same Q, A, P headings as
                ' "QAP-Volcanic" and is told apart only by this stored type.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Charnockites"
                ' The Tag is parsed again here. Nothing between the two lines changes it, so both
                ' lines address the same FState entry.
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                ' Columns 1 to 4 hold the same four headings in every rock diagram layout here,
                ' and the component values start at column 5.
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                ' Columns 1 and 2 carry the same labels as the QAP-Plutonic layout set up in
                ' QAPIgneousPlutonicToolStripMenuItem_Click.
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                ' Q, A and P sit in columns 5 to 7, the same positions the QAP-Plutonic handler
                ' uses.
                Grid1.Cell(CInt(1), CInt(5)).Text = "Q"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "Melilite-Plutonic" graph type: the four common columns, then
    ''' three component columns.
    ''' </summary>
    Private Sub MeliliteIgneousPlutonicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                ' The same clearing loop runs before any headings are written, so leftovers from a
                ' four-component layout are removed.
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The plutonic and volcanic melilite layouts write identical headings, Mel, Ol and
                ' CPx in columns 5 to 7. Only the stored GraphType tells them apart.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Melilite-Plutonic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                ' The component headings are short forms written exactly as shown. Changing their
                ' spelling changes the visible header row only, not the stored GraphType.
                Grid1.Cell(CInt(1), CInt(5)).Text = "Mel"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Ol"
                Grid1.Cell(CInt(1), CInt(7)).Text = "CPx"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "Melilite-Volcanic" graph type. Selecting it after the
    ''' plutonic layout changes only FState and the status label, since the headings come out the
    ''' same.
    ''' </summary>
    Private Sub MeliliteIgneousVolcanicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Melilite-Volcanic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Mel"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Ol"
                Grid1.Cell(CInt(1), CInt(7)).Text = "CPx"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "QAPF-Plutonic" graph type, with four component columns after
    ''' the common four.
    ''' </summary>
    Private Sub QAPFIgneousPlutonicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' QAPF layouts use four component columns, Q, A, P and F in columns 5 to 8, one
                ' more than the three-component layouts.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QAPF-Plutonic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Q"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
                ' Among the heading handlers here, only the two QAPF ones write column 8.
                Grid1.Cell(CInt(1), CInt(8)).Text = "F"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same letters as the QAP layouts but puts F in column 5 in place of Q. Switching
    ''' between QAP and FAP therefore leaves the A and P headings in columns 6 and 7.
    ''' </summary>
    Private Sub FAPIgneousPlutonicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The stored type is "FAP-Plutonic", with three components F, A and P in columns 5
                ' to 7.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "FAP-Plutonic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "F"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "PlagPxOl-Gabbroic" graph type.
    ''' </summary>
    Private Sub PlagPxOlGabbroicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "PlagPxOl-Gabbroic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                ' The gabbroic layouts all put Plag in column 5 and vary only the two mafic
                ' columns, 6 and 7.
                Grid1.Cell(CInt(1), CInt(5)).Text = "Plag"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Px"
                Grid1.Cell(CInt(1), CInt(7)).Text = "Ol"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Differs from the PlagPxOl layout only in column 7, which reads Hbl instead of Ol.
    ''' </summary>
    Private Sub PlagPxHblGabbroicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "PlagPxHbl-Gabbroic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Plag"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Px"
                Grid1.Cell(CInt(1), CInt(7)).Text = "Hbl"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits pyroxene into two columns, OPx in column 6 and CPx in column 7, where the other
    ''' gabbroic layouts use a single Px column.
    ''' </summary>
    Private Sub PlagOPxCPxGabbroicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "PlagOPxCPx-Gabbroic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Plag"
                Grid1.Cell(CInt(1), CInt(6)).Text = "OPx"
                Grid1.Cell(CInt(1), CInt(7)).Text = "CPx"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same OPx and CPx columns as the PlagOPxCPx gabbroic layout, with Ol in column 5 in
    ''' place of Plag.
    ''' </summary>
    Private Sub OlOPxCPxUmaficToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "OlOPxCPx-UMafic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                ' The ultramafic layouts put Ol in column 5, followed by OPx and CPx or by Px and
                ' Hbl.
                Grid1.Cell(CInt(1), CInt(5)).Text = "Ol"
                Grid1.Cell(CInt(1), CInt(6)).Text = "OPx"
                Grid1.Cell(CInt(1), CInt(7)).Text = "CPx"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shares Px and Hbl in columns 6 and 7 with the PlagPxHbl gabbroic layout, with Ol in column 5
    ''' in place of Plag.
    ''' </summary>
    Private Sub OlPxHblUMaficToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "OlPxHbl-UMafic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Ol"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Px"
                Grid1.Cell(CInt(1), CInt(7)).Text = "Hbl"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the same four headings as the QAPF-Plutonic handler and stores "QAPF-Volcanic" as the
    ''' type.
    ''' </summary>
    Private Sub QAPFIgneousVolcanicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QAPF-Volcanic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Q"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
                Grid1.Cell(CInt(1), CInt(8)).Text = "F"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "QAP-Volcanic" graph type. The headings match the
    ''' Charnockites and QAP-Plutonic layouts.
    ''' </summary>
    Private Sub QAPIgneousVolcanicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QAP-Volcanic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Q"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "FAP-Volcanic" graph type, with F, A and P in the same
    ''' columns as the plutonic FAP layout.
    ''' </summary>
    Private Sub FAPIgneousVolcanicToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "FAP-Volcanic"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "F"
                Grid1.Cell(CInt(1), CInt(6)).Text = "A"
                Grid1.Cell(CInt(1), CInt(7)).Text = "P"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts Clay in column 6 and Feldspar in column 7. The other sandstone layouts put Feldspar in
    ''' column 6, so data moved between these layouts ends up under a different heading.
    ''' </summary>
    Private Sub QtzClayFeldsSandstonesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The stored type is "QtzClayFelds-Sandstones", with quartz, clay and feldspar in
                ' columns 5 to 7.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QtzClayFelds-Sandstones"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Quartz"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Clay"
                Grid1.Cell(CInt(1), CInt(7)).Text = "Feldspar"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Headings here are full words, so column 7 reads "Lithic Fragments", while the arenite and
    ''' wacke layouts use the short form "RF".
    ''' </summary>
    Private Sub QtzFeldsDott_sandstonesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The stored type is "QtzFeldsLithic-Sandstones2", with lithic fragments in column
                ' 7.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QtzFeldsLithic-Sandstones2"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Quartz"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Feldspar"
                Grid1.Cell(CInt(1), CInt(7)).Text = "Lithic Fragments"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "QtzFeldsRF-Arenites" graph type, with Quartz, Feldspar and
    ''' RF in columns 5 to 7.
    ''' </summary>
    Private Sub RockFragment_ArenitesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The arenite and wacke layouts write the same headings, Quartz, Feldspar and RF.
                ' Only the stored GraphType, "QtzFeldsRF-Arenites" or "Wackes", distinguishes
                ' them.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "QtzFeldsRF-Arenites"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Quartz"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Feldspar"
                Grid1.Cell(CInt(1), CInt(7)).Text = "RF"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the header row for the "Wackes" graph type. Choosing it after the arenite layout
    ''' changes only FState and the status label.
    ''' </summary>
    Private Sub WackesToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The stored type is "Wackes", with the same column order as the arenite layout.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "Wackes"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "Sample #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Rockname"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "Quartz"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Feldspar"
                Grid1.Cell(CInt(1), CInt(7)).Text = "RF"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the sheet to the "XY Plot" type. It is the only layout here that relabels columns 1
    ''' and 2.
    ''' </summary>
    Private Sub InsertXYHeadingsToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InsertXYHeadingsToolStripMenuItem.Click
        If Not (Main Is Nothing) Then
            Dim Grid1 As FlexCell.Grid = ActiveMdiChild.ActiveControl
            If (Grid1 IsNot Nothing) Then
                Dim i As Short
                For i = 1 To 100
                    Grid1.Cell(CInt(1), CInt(i)).Text = ""
                Next i
                ' The XY layout keeps the symbol and colour columns at 3 and 4 but labels columns
                ' 1 and 2 "ID #" and "Name". X, Y and Z go in columns 5 to 7.
                FState(CInt(Val(ActiveMdiChild.Tag))).GraphType = "XY Plot"
                ToolStripStatusLabel1.Text = FState(CInt(Val(ActiveMdiChild.Tag))).GraphType
                Grid1.Cell(CInt(1), CInt(1)).Text = "ID #"
                Grid1.Cell(CInt(1), CInt(2)).Text = "Name"
                Grid1.Cell(CInt(1), CInt(3)).Text = "Symbol"
                Grid1.Cell(CInt(1), CInt(4)).Text = "Color"
                Grid1.Cell(CInt(1), CInt(5)).Text = "X"
                Grid1.Cell(CInt(1), CInt(6)).Text = "Y"
                ' Z takes column 7, where the rock layouts put their third component.
                Grid1.Cell(CInt(1), CInt(7)).Text = "Z"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The body is empty, so clicking this item changes no grid, FState entry or status text.
    ''' </summary>
    Private Sub IgneousRocksToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles IgneousRocksToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' The body is empty, so a click on this item has no effect in this handler.
    ''' </summary>
    Private Sub ToolStripMenuItem12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItem12.Click
    End Sub

End Class

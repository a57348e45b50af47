''' <summary>
''' Shows the shared hole list (ID and X, Y, Z) in a grid that fills the form, and ties row
''' selection to the XYGraph1 point series. Moving to a row colors that hole's point red and
''' restores the previous point to its ColorG color. Double-clicking appends the selected hole's X,
''' Y and ID to the global selection arrays, skipping an immediate repeat of the same ID. Once more
''' than one hole is picked, it draws a red line from the previously picked hole to this one.
''' SelectedHole is set only by the row-change handler and read by the double-click handler, so a
''' row must be entered before a double-click picks it.
''' </summary>
Public Class DataTable1
    Dim SelectedHole As Integer
    Dim HoleID As String
    Dim RowMaintainer As Integer
    Dim ClickCount As Boolean
    ''' <summary>
    ''' Array index of the hole taken by the last accepted double-click, used as the far end of the
    ''' next drawn line.
    ''' </summary>
    Dim LastPickedHole As Integer
    Dim PreviousHole As Integer
    Private Sub DataTable1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick

    End Sub

    Private Sub DataTable1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UndoSection = False
        DrawSection = False
        LastPickedHole = 0
        RowMaintainer = 1
        ClickCount = False
        Grid1.DefaultFont = New System.Drawing.Font("MS Sans Serif", 12, FontStyle.Regular)
        Grid1.Cols = 5
        ' Row 0 is the header, so grid row J shows array index J - 1; Numg holes need Numg + 1
        ' rows.
        Grid1.Rows = Numg + 1
        Dim J As Integer
        For J = 1 To 4
            Grid1.Column(J).Width = 120
        Next J
        With Grid1.Cell(0, 1)
            .Text = "ID#"
        End With
        With Grid1.Cell(0, 2)
            .Text = "X"
        End With
        With Grid1.Cell(0, 3)
            .Text = "Y"
        End With
        With Grid1.Cell(0, 4)
            .Text = "Z"
        End With
        For J = 1 To Numg
            With Grid1.Cell(J, 1)
                .Text = SampleG(J - 1)
            End With
        Next J

        For J = 1 To Numg
            With Grid1.Cell(J, 2)
                .Text = Min1g(J - 1)
            End With
        Next J


        For J = 1 To Numg
            With Grid1.Cell(J, 3)
                .Text = Min2g(J - 1)
            End With
        Next J
        For J = 1 To Numg
            With Grid1.Cell(J, 4)
                .Text = Min3g(J - 1)
            End With
        Next J
        Grid1.Column(0).AutoFit()
        Grid1.Top = 0
        Grid1.Left = 0
        Grid1.Size = Me.ClientSize
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        On Error GoTo err_handler
        If SelectedHole <= Numg Then
            GlobSelHoles = GlobSelHoles + 1
            ' ReDim Preserve grows each array by one slot and keeps earlier picks, so the entry at
            ' GlobSelHoles - 1 can be compared next.
            ReDim Preserve GlobSelx(GlobSelHoles)
            ReDim Preserve GlobSElY(GlobSelHoles)
            ReDim Preserve GlobSelHoleID(GlobSelHoles)
            GlobSelx(GlobSelHoles) = Min1g(SelectedHole)
            GlobSElY(GlobSelHoles) = Min2g(SelectedHole)
            GlobSelHoleID(GlobSelHoles) = Trim(SampleG(SelectedHole))
            ' On a repeated ID the count is rolled back, so the next pick reuses that slot. For
            ' example, picking the same hole twice moves the count from 2 to 3 and back to 2, and
            ' the handler exits without drawing.
            If GlobSelHoleID(GlobSelHoles) = GlobSelHoleID(GlobSelHoles - 1) Then
                GlobSelHoles = GlobSelHoles - 1
                Exit Sub
            End If
            UndoSection = True
            DrawSection = True


            If LastPickedHole >= 0 Then
                Dim startpt As Point
                Dim endpt As Point

                ' A segment needs two picks. It joins this hole's X/Y to the last picked hole's
                ' X/Y in chart coordinates.
                If GlobSelHoles > 1 Then
                    startpt.X = Min1g(SelectedHole)
                    startpt.Y = Min2g(SelectedHole)
                    endpt.X = Min1g(LastPickedHole)
                    endpt.Y = Min2g(LastPickedHole)

                    XYGraph1.DrawLine7.Pen.Color = Drawing.Color.Red
                    XYGraph1.DrawLine7.Pen.Width = 1
                    XYGraph1.DrawLine7.Active = True
                    XYGraph1.DrawLine7.EnableSelect = False

                    Dim drawLine1 As New Steema.TeeChart.Tools.DrawLineItem(XYGraph1.DrawLine7)
                    drawLine1.StartPos = New Steema.TeeChart.Drawing.PointDouble(startpt.X, startpt.Y)
                    drawLine1.EndPos = New Steema.TeeChart.Drawing.PointDouble(endpt.X, endpt.Y)
                    XYGraph1.DrawLine2.EnableDraw = False
                End If

            End If
        End If
        ' This is reached only when no error occurred and the pick was not a repeat.
        LastPickedHole = SelectedHole
        XYGraph1.Points1.Repaint()
        Exit Sub
err_handler:

    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load
    End Sub
    Private Sub Grid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseClick
    End Sub

    Private Sub Grid1_RowColChange(ByVal sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        On Error GoTo err_handler
        PreviousHole = SelectedHole
        ' Grid row 1 maps to array index 0.
        SelectedHole = e.Row - 1

        ' The old point is restored before the new one is highlighted. Any error here jumps to the
        ' handler and ends the event without action.
        XYGraph1.Points1.Colors(PreviousHole) = ColorG(PreviousHole)
        XYGraph1.Points1.Colors(SelectedHole) = Drawing.Color.Red
        XYGraph1.Points1.Repaint()
        Exit Sub
err_handler:

    End Sub
    ''' <summary>
    ''' Keeps the grid filling the client area as the form is resized.
    ''' </summary>
    Private Sub DataTable1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Grid1.Width = Me.ClientSize.Width
        Grid1.Height = Me.ClientSize.Height
    End Sub
End Class

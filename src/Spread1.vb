' The spreadsheet window: one FlexCell grid that fills the MDI child.
Public Class Spread1
    Inherits Form
    Friend WithEvents Grid1 As New FlexCell.Grid

    Public Sub New()
        Grid1.Dock = DockStyle.Fill
        Grid1.Rows = 101
        Grid1.Cols = 27
        Controls.Add(Grid1)
        Size = New Size(640, 420)
    End Sub

    ' The sheet in front is the one the Edit commands act on, through its active grid.
    Private Sub Spread1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Main = Me
        ActiveControl = Grid1
        MDIForm1.ToolStripStatusLabel1.Text = FState(Val(Tag)).GraphType
    End Sub

    Private Sub Spread1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Main = Nothing
        For Each F As Form In MDIForm1.MdiChildren
            If TypeOf F Is Spread1 And F IsNot Me Then Main = F
        Next
    End Sub

    Private Sub Grid1_RowColChange(sender As Object, e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        MDIForm1.ToolStripStatusLabel3.Text = e.Row
        MDIForm1.ToolStripStatusLabel5.Text = e.Col
    End Sub
End Class

' Options > Statistics...: count, minimum, maximum, mean and standard deviation (n - 1) of every column
' of the active sheet's data rows (as ReadGrid reads them) that holds numbers, rounded to Prec1 decimals.
Public Class Stats1
    Inherits Form
    Friend List1 As New ListView With {.View = System.Windows.Forms.View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}
    Friend WithEvents cmdClose As New Button With {.Text = "Close", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Statistics"
        For Each H In {"Column", "Heading", "Count", "Minimum", "Maximum", "Mean", "Std Dev"}
            List1.Columns.Add(H, 80)
        Next
        Controls.Add(List1)
        Controls.Add(cmdClose)
        Size = New Size(600, 320)
    End Sub

    Private Sub Stats1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim c, j As Integer, M, SD As Double
        ReadGrid()
        If Num = 0 Then Exit Sub
        For c = 1 To UBound(DataB, 1)
            Dim V As New List(Of Double)
            For j = 1 To Num
                If IsNumeric(DataB(c, j)) Then V.Add(CDbl(DataB(c, j)))
            Next
            If V.Count > 0 Then
                M = V.Average
                SD = IIf(V.Count > 1, Math.Sqrt(V.Sum(Function(x) (x - M) ^ 2) / (V.Count - 1)), 0)
                List1.Items.Add(New ListViewItem(New String() {c, DataB(c, 0), V.Count, Math.Round(V.Min, Prec1), Math.Round(V.Max, Prec1), Math.Round(M, Prec1), Math.Round(SD, Prec1)}))
            End If
        Next
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class

' Number of Ticks in the section window: the steps the vertical axes are divided into (NumTicks1).
' Cancel, or closing the window, leaves CancelSelect = -1.
Public Class SetTicks1
    Inherits Form
    Friend Box As New NumericUpDown With {.Minimum = 1, .Maximum = 100}
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        Text = "Number of Ticks"
        OptField(Me, "Number of ticks", 0, 0, Box)
        OptButtons(Me, 1, 1, cmdOK, cmdCancel)
    End Sub

    Private Sub SetTicks1_Load(sender As Object, e As EventArgs) Handles Me.Load
        CancelSelect = -1
        Box.Value = Math.Min(Math.Max(NumTicks1, 1), 100)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        NumTicks1 = BoxValue(Box)
        CancelSelect = 0
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

' Symbol Legend of the section window: Section1.DisplaySymbols writes one line per symbol into the box.
Public Class SymbLeg1
    Inherits Form
    Friend RichTextBoxPrintCtrl1 As New RichTextBoxPrintCtrl With {.Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = Drawing.Color.White}
    Friend WithEvents cmdPrint As New Button With {.Text = "Print...", .Dock = DockStyle.Bottom}
    Friend WithEvents PrintDocument1 As New Printing.PrintDocument

    Public Sub New()
        Text = "Symbol Legend"
        ClientSize = New Size(320, 400)
        Controls.Add(RichTextBoxPrintCtrl1)
        Controls.Add(cmdPrint)
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Dim D As New PrintPreviewDialog With {.Document = PrintDocument1}
        D.ShowDialog(Me)
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        RichTextBoxPrintCtrl1.Print(e)
    End Sub
End Class

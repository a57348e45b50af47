' Help > Update: the installed version and a button to the home page, where updates are published.
Public Class Webconn
    Inherits Form
    Friend Label1 As New Label With {.Location = New Point(8, 12), .AutoSize = True}
    Friend WithEvents cmdWeb As New Button With {.Text = "Updates on the Home Page", .Location = New Point(8, 44), .Width = 200}

    Public Sub New()
        Text = "Update"
        ClientSize = New Size(300, 80)
        Label1.Text = "Installed version: " & My.Application.Info.Version.ToString
        Controls.AddRange({Label1, cmdWeb})
    End Sub

    Private Sub cmdWeb_Click(sender As Object, e As EventArgs) Handles cmdWeb.Click
        MDIForm1.HomePageToolStripMenuItem.PerformClick()
    End Sub
End Class

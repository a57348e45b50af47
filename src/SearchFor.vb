' Edit > Search...: finds text in the active sheet (Module1.GenSearch1).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class SearchFor
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As Label, Text1 As TextBox, Check1 As CheckBox, cmdFind As Button, cmdClose As Button

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "Find what:", .Location = New Point(10, 13), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 10), .Size = New Size(200, 20)}
        Check1 = New CheckBox With {.Text = "Whole cell only", .Location = New Point(80, 38), .AutoSize = True}
        cmdFind = New Button With {.Text = "&Find Next"}
        cmdClose = New Button With {.Text = "Close"}
        Controls.AddRange({Label1, Text1, Check1})
        OptButtons(Me, 2, 2, cmdFind, cmdClose)
        Text = "Search"
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFind.Click
        ' Passes 1 for whole-cell matching and 0 otherwise. The dialog stays open, so Find Next
        ' can be pressed again.
        GenSearch1(IIf(Check1.Checked, 1, 0))
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class

' Edit > Search...: finds text in the active sheet (Module1.GenSearch1).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class SearchFor
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As Label, Text1 As TextBox, Check1 As CheckBox, cmdFind As Button, cmdClose As Button

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "Find what:", .Location = New Point(10, 13), .AutoSize = True}
        Text1 = New TextBox With {.Location = New Point(80, 10), .Size = New Size(200, 20)}
        Check1 = New CheckBox With {.Text = "Whole cell only", .Location = New Point(80, 38), .AutoSize = True}
        cmdFind = New Button With {.Text = "&Find Next", .Location = New Point(292, 8), .Size = New Size(80, 24)}
        cmdClose = New Button With {.Text = "Close", .Location = New Point(292, 38), .Size = New Size(80, 24)}
        Controls.AddRange({Label1, Text1, Check1, cmdFind, cmdClose})
        AcceptButton = cmdFind
        CancelButton = cmdClose
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(384, 72)
        Text = "Search"
    End Sub

    Private Sub cmdFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFind.Click
        GenSearch1(IIf(Check1.Checked, 1, 0))
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class

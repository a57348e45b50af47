' Help > About: program name, version and copyright from the assembly's information.
Public Class AboutBox1
    Inherits Form
    Friend Label1 As New Label With {.Location = New Point(12, 12), .Size = New Size(300, 60)}
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(237, 76)}

    Public Sub New()
        Text = "About " & My.Application.Info.Title
        ClientSize = New Size(324, 110)
        With My.Application.Info
            ' Each value is read from the assembly's attributes through My.Application.Info. An
            ' attribute that is not set leaves its line of the label empty.
            Label1.Text = .ProductName & vbCrLf & "Version " & .Version.ToString & vbCrLf & .Copyright
        End With
        Controls.AddRange({Label1, cmdOK})
        ' With AcceptButton set, pressing Enter closes the box the same way clicking OK does.
        AcceptButton = cmdOK
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Close()
    End Sub
End Class

' Databases > Database Options: the paths of the six database programs the Databases menu starts; OK keeps them.
Public Class dbases
    Inherits Form
    ''' <summary>
    ''' Text boxes 0 to 5 follow one order in Names, in the paths read at load and in the paths
    ''' written on OK; any change must be made in all three.
    ''' </summary>
    Friend Text1(5) As TextBox
    Friend WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(420, 190)}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel", .Location = New Point(500, 190)}

    Public Sub New()
        Dim Names() As String = {"Economic Minerals", "Geochemical Database", "Minerals (All)", "Minerals (Rock Forming)", "Rocks", "XRD Minerals"}
        Text = "Database Options"
        ClientSize = New Size(584, 224)
        For i = 0 To 5
            Text1(i) = FormRow(Me, Names(i), i, 300)
            ' Tag holds the row number so that the shared Browse_Click handler finds its text box.
            ' The button's height matches its row, 30 pixels apart.
            Dim B As New Button With {.Text = "...", .Tag = i, .Location = New Point(536, 7 + i * 30), .Width = 40}
            AddHandler B.Click, AddressOf Browse_Click
            Controls.Add(B)
        Next
        Controls.AddRange({cmdOK, cmdCancel})
    End Sub

    Private Sub dbases_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The kept paths are reloaded each time the form loads, so edits left by Cancel are
        ' discarded.
        Dim P() As String = {dbasePathemin, dbasePathgchem, dbasePathmin, dbasePathrfmin, dbasePathpet, dbasePathxrd}
        For i = 0 To 5
            Text1(i).Text = P(i)
        Next
    End Sub

    Private Sub Browse_Click(sender As Object, e As EventArgs)
        Dim D As New OpenFileDialog With {.Filter = "Programs (*.exe)|*.exe|All Files (*.*)|*.*"}
        ' A cancelled file dialog leaves the box unchanged. The Tag is read late-bound from
        ' sender.
        If D.ShowDialog() = DialogResult.OK Then Text1(sender.Tag).Text = D.FileName
    End Sub

    ''' <summary>
    ''' All six paths are written together on OK; Cancel writes none.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        dbasePathemin = Text1(0).Text
        dbasePathgchem = Text1(1).Text
        dbasePathmin = Text1(2).Text
        dbasePathrfmin = Text1(3).Text
        dbasePathpet = Text1(4).Text
        dbasePathxrd = Text1(5).Text
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

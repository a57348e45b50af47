' File > Import Text File: the user picks a delimited text file, its delimiter and how many leading lines to skip.
Public Class Import1
    Inherits Form
    Friend txtFile As New TextBox With {.Location = New Point(80, 12), .Width = 250}
    Friend WithEvents butBrowse As New Button With {.Text = "Browse...", .Location = New Point(340, 10)}
    Friend cboDelimiter As New ComboBox With {.Location = New Point(80, 44), .Width = 120}
    ''' <summary>
    ''' The Maximum is raised from the NumericUpDown default of 100, so more than 100 leading lines
    ''' can be skipped.
    ''' </summary>
    Friend txtSkip As New NumericUpDown With {.Location = New Point(80, 76), .Width = 60, .Maximum = 1000000}
    Friend WithEvents butOK As New Button With {.Text = "OK", .Location = New Point(250, 110)}
    Friend WithEvents butCancel As New Button With {.Text = "Cancel", .Location = New Point(340, 110)}

    Public Sub New()
        Text = "Import Text File"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        ClientSize = New Size(430, 145)
        ' A delimiter typed into the box is used as it is.
        cboDelimiter.Items.AddRange({"Tab", "Comma", "Semicolon", "Space"})
        ' Tab is preselected, so a dialog left untouched reads the file as tab-delimited.
        cboDelimiter.SelectedIndex = 0
        Controls.AddRange({New Label With {.Text = "File:", .Location = New Point(10, 15), .AutoSize = True}, txtFile, butBrowse,
                           New Label With {.Text = "Delimiter:", .Location = New Point(10, 47), .AutoSize = True}, cboDelimiter,
                           New Label With {.Text = "Skip lines:", .Location = New Point(10, 79), .AutoSize = True}, txtSkip, butOK, butCancel})
        AcceptButton = butOK
        CancelButton = butCancel
    End Sub

    Private Sub butBrowse_Click(sender As Object, e As EventArgs) Handles butBrowse.Click
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.Filter = "Text Files (*.txt,*.dat,*.csv,*.plt)|*.txt;*.dat;*.csv;*.plt|All Files (*.*)|*.*"
        ' Only the chosen name is copied, and the box can also be typed into, so the path is not
        ' checked here.
        If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = OpenFileDialog.FileName
    End Sub

    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        Filename1 = txtFile.Text
        ' Choose is 1-based, so SelectedIndex + 1 maps 0 to tab, 1 to comma, 2 to semicolon and 3
        ' to space. For typed text the index is -1, Choose gets 0 and returns Nothing, and the
        ' next line replaces it.
        Delimiter1 = Choose(cboDelimiter.SelectedIndex + 1, vbTab, ",", ";", " ")
        If cboDelimiter.SelectedIndex < 0 Then Delimiter1 = cboDelimiter.Text
        Skip1 = txtSkip.Value
        ' The value 3 matches the tab-delimited text entry of the main window's Open filter.
        Filter1 = 3
        ' The dialog is closed before OpenTextFile runs, so the import proceeds with this window
        ' already gone.
        Close()
        OpenTextFile(Filename1, Delimiter1, Skip1, Filter1)
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Close()
    End Sub
End Class

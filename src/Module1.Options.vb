Partial Module Module1
    ' Layout of the option dialogs: a caption with a box at line Row of column Col.
    Function OptField(F As Form, Caption As String, Row As Integer, Optional Col As Integer = 0, Optional Box As Control = Nothing) As Control
        If Box Is Nothing Then Box = New TextBox
        F.Controls.Add(New Label With {.Text = Caption, .Location = New Point(10 + Col * 250, 14 + Row * 28), .AutoSize = True})
        Box.SetBounds(130 + Col * 250, 10 + Row * 28, 110, 24)
        F.Controls.Add(Box)
        Return Box
    End Function

    ' The number a number box shows, as typed or set, within the box's range.
    Function BoxValue(Box As Control) As Decimal
        Dim N As NumericUpDown = Box
        N.Value = Math.Max(N.Minimum, Math.Min(N.Maximum, CDec(Val(N.Text))))
        Return N.Value
    End Function

    ' OK and Cancel (or Close alone) below line Row; the dialog is Cols columns wide.
    Sub OptButtons(F As Form, Row As Integer, Cols As Integer, cmdOK As Button, cmdCancel As Button)
        F.ClientSize = New Size(Cols * 250, Row * 28 + 50)
        F.FormBorderStyle = FormBorderStyle.FixedDialog
        F.MaximizeBox = False
        F.MinimizeBox = False
        F.StartPosition = FormStartPosition.CenterScreen
        cmdCancel.SetBounds(F.ClientSize.Width - 90, Row * 28 + 14, 80, 26)
        F.Controls.Add(cmdCancel)
        F.CancelButton = cmdCancel
        If cmdOK Is Nothing Then Exit Sub
        cmdOK.SetBounds(F.ClientSize.Width - 180, Row * 28 + 14, 80, 26)
        F.Controls.Add(cmdOK)
        F.AcceptButton = cmdOK
    End Sub
End Module

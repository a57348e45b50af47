' Options > Symbols > Symbols...: the codes to type in the Symbol column and the marker each draws.
' Section1.ConvertSymbol turns code n (1-14) into character 32 + n of the symbol font (WingDings, the
' font Section1.InitVariables sets, symbol 33 by default); any other code is drawn as code 5.
Public Class Symbols2
    Inherits Form
    Friend Mark(14) As Control
    Friend WithEvents cmdClose As New Button With {.Text = "Close"}

    Public Sub New()
        Text = "Symbols"
        For i = 1 To 14
            Mark(i) = OptField(Me, "Code " & i & "  (chr " & 32 + i & ")", (i - 1) Mod 7, (i - 1) \ 7, New Label With {.Text = Chr(32 + i), .Font = New Font("WingDings", 14)})
        Next
        Controls.Add(New Label With {.Text = "Any other code is drawn as code 5.", .Location = New Point(10, 7 * 28 + 18), .AutoSize = True})
        OptButtons(Me, 7, 2, Nothing, cmdClose)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class

' Section window > Strike Symbol: strike value, pattern (a character of the sans-serif font) and size of the
' next strike symbols (GlobStrikeVal, GlobStrikePat, GlobStrikeSize); OK sets Cancel1 = 0, else it stays -1.
Public Class StrikeSymb1
    Inherits Form
    Friend Box(2) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}
    ''' <summary>
    ''' These codes follow the order of the Pattern list items; the selected index picks
    ''' GlobStrikePat from here.
    ''' </summary>
    Private ReadOnly Codes() As Integer = {84, 43, 216}

    Public Sub New()
        Text = "Strike Symbol"
        Box(0) = OptField(Me, "Strike (degrees)", 0, 0, New NumericUpDown With {.Maximum = 360})
        Box(1) = OptField(Me, "Pattern", 1, 0, New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        Box(2) = OptField(Me, "Size", 2, 0, New NumericUpDown With {.Minimum = 4, .Maximum = 200})
        CType(Box(1), ComboBox).Items.AddRange({"T  inclined", "+  vertical", "Ø  horizontal"})
        OptButtons(Me, 3, 1, cmdOK, cmdCancel)
    End Sub

    ''' <summary>
    ''' This runs each time the form is shown, and does nothing when it is hidden.
    ''' </summary>
    Private Sub StrikeSymb1_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' Cancel1 is reset on every showing, so closing by Cancel or the window's box leaves it at
        ' -1.
        Cancel1 = -1
        CType(Box(0), NumericUpDown).Value = Math.Max(0, Math.Min(360, CInt(GlobStrikeVal)))
        ' A GlobStrikePat that is not in Codes gives an index of -1, which is raised to 0, the
        ' first pattern.
        CType(Box(1), ComboBox).SelectedIndex = Math.Max(0, Array.IndexOf(Codes, CInt(GlobStrikePat)))
        ' A size below 4, including an unset 0, shows as 24; sizes above 200 are cut to 200.
        CType(Box(2), NumericUpDown).Value = If(GlobStrikeSize < 4, 24, Math.Min(200, CInt(GlobStrikeSize)))
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' All three values are written only on OK.
        GlobStrikeVal = BoxValue(Box(0))
        GlobStrikePat = Codes(CType(Box(1), ComboBox).SelectedIndex)
        GlobStrikeSize = BoxValue(Box(2))
        Cancel1 = 0
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

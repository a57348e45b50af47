' Section window > Symbol: a font, one of its characters (codes 32-255), a colour and an angle for the next
' symbols (NewSymbolFont, SelSymbol, NewSymbolColor, GlobStrike); OK sets Cancel1 = 0, else it stays -1.
Public Class Font2
    Inherits Form
    ''' <summary>
    ''' The editors are 0 for font name, 1 for size and 2 for angle, and the handlers cast them by
    ''' these indexes.
    ''' </summary>
    Friend Box(2) As Control
    Friend WithEvents Chars As New Panel With {.BackColor = Drawing.Color.White, .BorderStyle = BorderStyle.FixedSingle}
    Friend WithEvents cmdColor As New Button With {.Text = "Color..."}
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}
    ''' <summary>
    ''' Code holds the chosen character code and Clr the chosen colour. Both are kept here and reach
    ''' the globals only on OK.
    ''' </summary>
    Friend Code As Integer, Clr As Color

    Public Sub New()
        Text = "Symbol"
        Box(0) = OptField(Me, "Font", 0, 0, New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        Box(1) = OptField(Me, "Size", 1, 0, New NumericUpDown With {.Minimum = 4, .Maximum = 200})
        Box(2) = OptField(Me, "Angle", 2, 0, New NumericUpDown With {.Minimum = -360, .Maximum = 360})
        For Each F As FontFamily In FontFamily.Families
            CType(Box(0), ComboBox).Items.Add(F.Name)
        Next
        ' The grid is repainted when the font changes, so it shows the characters of the newly
        ' chosen font.
        AddHandler CType(Box(0), ComboBox).SelectedIndexChanged, Sub() Chars.Invalidate()
        cmdColor.SetBounds(260, 10, 90, 24)
        ' Sixteen 24-pixel cells across and fourteen down hold the 224 characters 32 to 255, and
        ' the extra 2 pixels allow for the border.
        Chars.SetBounds(10, 94, 16 * 24 + 2, 14 * 24 + 2)
        Controls.AddRange({cmdColor, Chars})
        OptButtons(Me, 16, 2, cmdOK, cmdCancel)
    End Sub

    Private Sub Font2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Cancel1 = -1
        Dim C = CType(Box(0), ComboBox)
        C.SelectedItem = NewSymbolFont.Name
        ' When the stored font name is not in the list, SelectedIndex stays -1, and the generic
        ' sans-serif family is chosen instead.
        If C.SelectedIndex < 0 Then C.SelectedItem = FontFamily.GenericSansSerif.Name
        CType(Box(1), NumericUpDown).Value = Math.Max(4, Math.Min(200, CInt(NewSymbolFont.Size)))
        CType(Box(2), NumericUpDown).Value = Math.Max(-360, Math.Min(360, CInt(GlobStrike)))
        ' The code is clamped to 32..255, the range the grid can show, so a stored 10 becomes 32.
        Code = Math.Max(32, Math.Min(255, CInt(SelSymbol)))
        Clr = NewSymbolColor
    End Sub

    ' The characters 32-255 of the chosen font, 16 to a row, the chosen one shaded.
    Private Sub Chars_Paint(sender As Object, e As PaintEventArgs) Handles Chars.Paint
        ' The grid is always drawn at 14 pixels, whatever size is chosen, so its layout stays the
        ' same for every font size.
        Using F As New Font(CStr(CType(Box(0), ComboBox).SelectedItem), 14, FontStyle.Regular, GraphicsUnit.Pixel), B As New SolidBrush(Clr)
            For k As Integer = 0 To 223
                ' Cell k holds character k + 32 at column k mod 16 and row k \ 16. For example,
                ' code 65 is k = 33, which is row 2, column 1.
                If k + 32 = Code Then e.Graphics.FillRectangle(Brushes.LightSkyBlue, (k Mod 16) * 24, (k \ 16) * 24, 24, 24)
                e.Graphics.DrawString(Chr(k + 32), F, B, (k Mod 16) * 24 + 3, (k \ 16) * 24 + 3)
            Next
        End Using
    End Sub

    Private Sub Chars_MouseClick(sender As Object, e As MouseEventArgs) Handles Chars.MouseClick
        ' This reverses the paint layout. A click at (50, 30) gives 32 + (30 \ 24) * 16 + 50 \ 24
        ' = 32 + 16 + 2 = 50. Min caps a click below the last row at 255.
        Code = Math.Min(255, 32 + (e.Y \ 24) * 16 + e.X \ 24)
        Chars.Invalidate()
    End Sub

    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        Using D As New ColorDialog With {.Color = Clr}
            If D.ShowDialog() = DialogResult.OK Then
                Clr = D.Color
                Chars.Invalidate()
            End If
        End Using
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' The font is rebuilt in pixel units, as the grid uses, with its size taken from the Size
        ' box.
        NewSymbolFont = New Font(CStr(CType(Box(0), ComboBox).SelectedItem), BoxValue(Box(1)), FontStyle.Regular, GraphicsUnit.Pixel)
        SelSymbol = Code
        NewSymbolColor = Clr
        GlobStrike = BoxValue(Box(2))
        Cancel1 = 0
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

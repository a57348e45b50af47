' Section window > Line, Box, Ellipse and the filled shapes: width, style and fill pattern of the next shapes
' (LineWidth1, LineStyle1, FillPat1); OK sets Cancel1 = 0, any other close leaves it -1.
Public Class BoxOptions1
    Inherits Form
    ''' <summary>
    ''' The editors are 0 for line width, 1 for line style and 2 for fill pattern. Every handler
    ''' casts them by these indexes, so the order matters.
    ''' </summary>
    Friend Box(2) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        Text = "Line and Fill"
        Box(0) = OptField(Me, "Line width", 0, 0, New NumericUpDown With {.Minimum = 1, .Maximum = 20})
        Box(1) = OptField(Me, "Line style", 1, 0, New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        Box(2) = OptField(Me, "Fill pattern", 2, 0, New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        CType(Box(1), ComboBox).Items.AddRange({"Solid", "Dash", "Dot", "DashDot", "DashDotDot"})
        ' The list omits Min, Max and LargeGrid. FillPat1 stores the list position, not the
        ' HatchStyle value, so index k is the k-th remaining name.
        CType(Box(2), ComboBox).Items.AddRange([Enum].GetNames(GetType(Drawing2D.HatchStyle)).Except({"Min", "Max", "LargeGrid"}).ToArray())
        OptButtons(Me, 3, 1, cmdOK, cmdCancel)
    End Sub

    ''' <summary>
    ''' This runs on every show rather than once on Load, so a reused form reloads the globals each
    ''' time. Resetting Cancel1 to -1 means only OK reports acceptance.
    ''' </summary>
    Private Sub BoxOptions1_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Cancel1 = -1
        ' NumericUpDown throws when Value is outside Minimum..Maximum, so the width is clamped: 0
        ' shows as 1 and 35 shows as 20.
        CType(Box(0), NumericUpDown).Value = Math.Max(1, Math.Min(20, CInt(LineWidth1)))
        CType(Box(1), ComboBox).SelectedIndex = LineStyle1
        CType(Box(2), ComboBox).SelectedIndex = FillPat1
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        LineWidth1 = BoxValue(Box(0))
        LineStyle1 = CType(Box(1), ComboBox).SelectedIndex
        FillPat1 = CType(Box(2), ComboBox).SelectedIndex
        ' This is the only place that sets Cancel1 to 0, so the caller can tell OK apart from
        ' Cancel or the close box.
        Cancel1 = 0
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

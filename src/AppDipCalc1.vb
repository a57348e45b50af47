' Options > Dip Calculator: apparent dip in a section, tan(apparent dip) = tan(true dip) * sin(angle strike to section).
Public Class AppDipCalc1
    Inherits Form
    Friend Text1, Text2, Text3 As TextBox
    Friend WithEvents cmdCalc As New Button With {.Text = "Calculate", .Location = New Point(230, 66)}

    Public Sub New()
        Text = "Dip Calculator"
        ClientSize = New Size(350, 130)
        Text1 = FormRow(Me, "True dip (degrees)", 0)
        Text2 = FormRow(Me, "Angle strike to section (degrees)", 1)
        Text3 = FormRow(Me, "Apparent dip (degrees)", 3)
        Text3.ReadOnly = True
        Controls.Add(cmdCalc)
    End Sub

    Private Sub cmdCalc_Click(sender As Object, e As EventArgs) Handles cmdCalc.Click
        ' This is degrees per radian (180 / pi). Math.Tan and Math.Sin take radians, so both
        ' inputs are divided by it, and the Atan result is multiplied back into degrees.
        Const rd2d = 57.29577951307855
        ' Val gives 0 for blank or non-numeric text. Example: true dip 30 and angle 90 give
        ' atan(0.577 * 1) = 30.00, while angle 30 gives atan(0.577 * 0.5) = 16.10.
        Text3.Text = Format(rd2d * Math.Atan(Math.Tan(Val(Text1.Text) / rd2d) * Math.Sin(Val(Text2.Text) / rd2d)), "0.00")
    End Sub
End Class

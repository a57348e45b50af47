' Options > True Vertical Depth Calculator: vertical depth of a point down a straight hole, length * sin(inclination
' from horizontal), and its elevation below the collar.
Public Class TrueDepth1
    Inherits Form
    Friend Text1, Text2, Text3, Text4, Text5 As TextBox
    Friend WithEvents cmdCalc As New Button With {.Text = "Calculate", .Location = New Point(230, 96)}

    Public Sub New()
        Text = "True Vertical Depth Calculator"
        ClientSize = New Size(350, 190)
        Text1 = FormRow(Me, "Length along the hole", 0)
        Text2 = FormRow(Me, "Inclination (degrees, 90 = vertical)", 1)
        Text3 = FormRow(Me, "Collar elevation", 2)
        Text4 = FormRow(Me, "Vertical depth", 4)
        Text5 = FormRow(Me, "Elevation", 5)
        Text4.ReadOnly = True
        Text5.ReadOnly = True
        Controls.Add(cmdCalc)
    End Sub

    Private Sub cmdCalc_Click(sender As Object, e As EventArgs) Handles cmdCalc.Click
        Dim Depth As Double = Val(Text1.Text) * Math.Abs(Math.Sin(Val(Text2.Text) / 57.29577951307855))
        Text4.Text = Format(Depth, "0.00")
        Text5.Text = Format(Val(Text3.Text) - Depth, "0.00")
    End Sub
End Class

' Resize Plot(s) in the section window: the plot's width and height in cm, or a plot that follows the
' window (AutosizeMap1). Cancel, or closing the window, leaves Cancel1 = -1.
Public Class ResizePlot1
    Inherits Form
    Friend Box(2) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        Text = "Resize Plot"
        Box(0) = OptField(Me, "Width (cm)", 0)
        Box(1) = OptField(Me, "Height (cm)", 1)
        Box(2) = OptField(Me, "Fit the window", 2, 0, New CheckBox)
        OptButtons(Me, 3, 1, cmdOK, cmdCancel)
    End Sub

    Private Sub ResizePlot1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cancel1 = -1
        Box(0).Text = Format(XplotSize, "0.##")
        Box(1).Text = Format(YplotSize, "0.##")
        CType(Box(2), CheckBox).Checked = AutosizeMap1
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' A size that is not a number above 0 keeps the old one.
        If Val(Box(0).Text) > 0 Then XplotSize = Val(Box(0).Text)
        If Val(Box(1).Text) > 0 Then YplotSize = Val(Box(1).Text)
        AutosizeMap1 = CType(Box(2), CheckBox).Checked
        Cancel1 = 0
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

' Options of the drill hole/sample map; OK reads the active sheet and opens the map (XYGraph1).
Public Class XYOpt
    Inherits Form
    Friend TitleBox As New TextBox
    Friend XTitleBox As New TextBox
    Friend YTitleBox As New TextBox
    Friend SizeBox As New TextBox
    Friend LabelsCheck As New CheckBox With {.Text = "Label points with the hole ID", .AutoSize = True, .Location = New Point(12, 134)}
    Friend WithEvents OKButton As New Button With {.Text = "OK", .Location = New Point(150, 170)}
    Friend WithEvents CancelButton1 As New Button With {.Text = "Cancel", .Location = New Point(235, 170)}

    Public Sub New()
        Dim Names() As String = {"Title", "X (Easting) axis title", "Y (Northing) axis title", "Symbol size"}
        Dim Boxes() As Control = {TitleBox, XTitleBox, YTitleBox, SizeBox}
        Dim i As Integer
        For i = 0 To 3
            Controls.Add(New Label With {.Text = Names(i), .Location = New Point(12, 15 + 30 * i), .AutoSize = True})
            Boxes(i).SetBounds(140, 12 + 30 * i, 170, 22)
            Controls.Add(Boxes(i))
        Next
        Controls.AddRange({LabelsCheck, OKButton, CancelButton1})
        AcceptButton = OKButton
        CancelButton = CancelButton1
        Text = "Drill Hole/Sample Map"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(325, 205)
    End Sub

    Private Sub XYOpt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Owning the dialog keeps it above the main window.
        Owner = MDIForm1
        TitleBox.Text = Title11
        XTitleBox.Text = AxesTitle(0)
        YTitleBox.Text = AxesTitle(1)
        SizeBox.Text = SymbSize1
        LabelsCheck.Checked = DisplayLabels1
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' The options are kept even when no map can be drawn.
        Title11 = TitleBox.Text
        AxesTitle(0) = XTitleBox.Text
        AxesTitle(1) = YTitleBox.Text
        ' Text that is not a number gives a symbol size of 0.
        SymbSize1 = Val(SizeBox.Text)
        DisplayLabels1 = LabelsCheck.Checked
        ' ReadGrid refills Num and DataB from the active sheet; XYGraph1_Load builds the map from
        ' them.
        If Not Main Is Nothing Then Module1.ReadGrid()
        ' This covers both a missing sheet and a sheet with no data rows.
        If Main Is Nothing Or Num < 1 Then
            MsgBox("Open a spreadsheet with drill hole/sample rows first.", MsgBoxStyle.Exclamation, Text)
            Exit Sub
        End If
        ' The options dialog is closed before the map opens.
        Close()
        ' A map already open is closed (clearing its picks) so the new one is built afresh.
        XYGraph1.Close()
        ' The map becomes an MDI child before it is shown, so it opens inside the main window
        ' beside its table.
        XYGraph1.MdiParent = MDIForm1
        XYGraph1.Show()
    End Sub

    ''' <summary>
    ''' Cancel changes no setting.
    ''' </summary>
    Private Sub CancelButton1_Click(sender As Object, e As EventArgs) Handles CancelButton1.Click
        Close()
    End Sub
End Class

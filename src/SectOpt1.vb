' Plot > Cross Section: the section's options; OK reads the active sheet (PlotFile1) and opens the section window.
Public Class SectOpt1
    Inherits Form
    ''' <summary>
    ''' Box(0) to Box(4) hold the title, direction, scale, datum and units. Chk(0) to Chk(6) follow
    ''' the order of Names.
    ''' </summary>
    Friend Box(4), Chk(7) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        Dim Along As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Dim Vert As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        ' This order must match the V array in Load and the C assignments in OK, because all three
        ' are paired only by index.
        Dim Names() As String = {"Elevation plot", "Topographic scale", "Use bearing", "True dip", "True distance", "Change scale", "Correct inclination"}
        Along.Items.AddRange({"Easting", "Northing"})
        Vert.Items.AddRange({"/50", "/10", "/5", "/2", "/1", "x2", "x5", "x10", "x50"})
        Text = "Cross Section Options"
        Box(0) = OptField(Me, "Title", 0)
        Box(1) = OptField(Me, "Section along", 1, 0, Along)
        Box(2) = OptField(Me, "Vertical scale", 2, 0, Vert)
        Box(3) = OptField(Me, "Datum", 3)
        Box(4) = OptField(Me, "Units", 4)
        For i = 0 To 6
            Chk(i) = OptField(Me, Names(i), i, 1, New CheckBox)
        Next
        OptButtons(Me, 7, 2, cmdOK, cmdCancel)
    End Sub

    Private Sub SectOpt1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Box(0).Text = Title11
        Box(3).Text = GlobDatum2
        ' A blank unit is shown as "m".
        Box(4).Text = IIf(GlobUnit1 = "", "m", GlobUnit1)
        ' Index 0 is Easting, so any other index means Northing.
        CType(Box(1), ComboBox).SelectedIndex = IIf(UseEasting, 0, 1)
        Box(2).Text = VertScale1
        ' Each flag's position here matches its check box in Chk.
        Dim V() As Boolean = {UseElev, TopoScale1, UseBear, UseTrueDip, CalcTrueDistance, ChangeScale1, CorrIncl1}
        For i = 0 To 6
            CType(Chk(i), CheckBox).Checked = V(i)
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim C(6) As Boolean
        For i = 0 To 6
            C(i) = CType(Chk(i), CheckBox).Checked
        Next
        ' The options are stored before the sheet checks below, so they are kept even when one of
        ' those checks stops the section from opening.
        Title11 = Box(0).Text
        UseEasting = CType(Box(1), ComboBox).SelectedIndex = 0
        VertScale1 = Box(2).Text
        GlobDatum2 = Box(3).Text
        GlobUnit1 = Box(4).Text
        UseElev = C(0)
        ' bUncert is tied to the Elevation plot box and has no box of its own.
        bUncert = C(0)
        TopoScale1 = C(1)
        UseBear = C(2)
        UseTrueDip = C(3)
        CalcTrueDistance = C(4)
        ChangeScale1 = C(5)
        CorrIncl1 = C(6)
        ' When PlotFile1 is False, no sheet is read and the section uses the data already held in
        ' the shared arrays.
        If PlotFile1 Then
            If Main Is Nothing Then
                MsgBox("Open a spreadsheet with the holes first.", MsgBoxStyle.Exclamation, "Cross Section")
                Exit Sub
            End If
            ' ReadGrid reads the active sheet, so Main must be activated first. Otherwise another
            ' child window could be read.
            Main.Activate()
            ReadGrid()
            ' With no rows the dialog stays open so the user can fix the sheet or cancel.
            If Num = 0 Then
                MsgBox("The spreadsheet has no data rows.", MsgBoxStyle.Exclamation, "Cross Section")
                Exit Sub
            End If
        End If
        ' The dialog closes before the section window is made, so the existing checks see no
        ' options form among the children.
        Close()
        Dim F As New Section1
        ' Section1_Load titles the window from the active child's caption, which may already be this window
        F.Text = If(MDIForm1.ActiveMdiChild, F).Text
        F.MdiParent = MDIForm1
        F.Show()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

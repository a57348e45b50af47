' Window > More Windows > List: the open windows; the chosen one is activated.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class WindowList1
    Inherits System.Windows.Forms.Form
    Friend WithEvents List1 As ListBox, cmdOK As Button, cmdCancel As Button

    Private Sub InitializeComponent()
        List1 = New ListBox With {.Location = New Point(10, 10), .Size = New Size(260, 160), .IntegralHeight = False}
        cmdOK = New Button With {.Text = "OK"}
        cmdCancel = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Controls.Add(List1)
        OptButtons(Me, 6, 2, cmdOK, cmdCancel)
        Text = "Windows"
    End Sub

    Private Sub WindowList1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' The list is rebuilt on every showing, in the order of MdiChildren.
        List1.Items.Clear()
        For Each F As Form In MDIForm1.MdiChildren
            List1.Items.Add(F.Text)
        Next
        ' The active child's position selects its line. With no active child the index is -1,
        ' which leaves no selection.
        List1.SelectedIndex = Array.IndexOf(MDIForm1.MdiChildren, MDIForm1.ActiveMdiChild)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click, List1.DoubleClick
        ' A list index maps straight back to MdiChildren, so this relies on the window order being
        ' unchanged since the list was filled.
        If List1.SelectedIndex >= 0 Then MDIForm1.MdiChildren(List1.SelectedIndex).Activate()
        Me.Close()
    End Sub
End Class

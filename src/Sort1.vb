' Edit > Sort...: sorts the data rows (below the heading row 1) of the active sheet by one column.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class Sort1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Combo1 lists the sheet's columns in order, so a list index plus one is a grid column number;
    ''' both Sort1_Load and cmdOK_Click depend on this.
    ''' </summary>
    Friend WithEvents Label1 As Label, Combo1 As ComboBox, Option1 As RadioButton, Option2 As RadioButton, cmdOK As Button, cmdCancel As Button

    Private Sub InitializeComponent()
        Label1 = New Label With {.Text = "Sort by:", .Location = New Point(10, 13), .AutoSize = True}
        Combo1 = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(70, 10), .Size = New Size(200, 21)}
        Option1 = New RadioButton With {.Text = "Ascending", .Location = New Point(70, 40), .AutoSize = True, .Checked = True}
        Option2 = New RadioButton With {.Text = "Descending", .Location = New Point(170, 40), .AutoSize = True}
        cmdOK = New Button With {.Text = "OK"}
        cmdCancel = New Button With {.Text = "Cancel"}
        Controls.AddRange({Label1, Combo1, Option1, Option2})
        OptButtons(Me, 2, 2, cmdOK, cmdCancel)
        Text = "Sort"
    End Sub

    ' Lists the columns by number and heading; the current column is chosen.
    Private Sub Sort1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim Grid1 As FlexCell.Grid
        Dim j As Integer
        If Main Is Nothing Then Exit Sub
        ' The active sheet's grid is its ActiveControl, which Spread1 sets to Grid1 each time the
        ' sheet is activated.
        Grid1 = MDIForm1.ActiveMdiChild.ActiveControl
        For j = 1 To Grid1.Cols - 1
            Combo1.Items.Add("Column " & j & "   " & Grid1.Cell(1, j).Text)
        Next
        ' The current grid column becomes the chosen list entry; for example, column 3 becomes
        ' index 2.
        Combo1.SelectedIndex = Grid1.Col - 1
    End Sub

    ' Numbers compare as numbers and come before text; text compares without case.
    Private Function CompareKeys(ByVal a As String, ByVal b As String) As Integer
        ' The two keys are compared as numbers only when both are numeric, so "10" sorts after
        ' "9".
        If IsNumeric(a) And IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
        ' When exactly one key is numeric, the numeric key ranks first.
        If IsNumeric(a) Or IsNumeric(b) Then Return IIf(IsNumeric(a), -1, 1)
        Return String.Compare(a, b, True)
    End Function

    ' Empty rows go out, rows with an empty key go last, then the rows are written back from row 2.
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim Grid1 As FlexCell.Grid
        Dim R As New List(Of String())
        Dim i, j, n, C, Last As Integer
        If Main IsNot Nothing And Combo1.SelectedIndex >= 0 Then
            Grid1 = MDIForm1.ActiveMdiChild.ActiveControl
            C = Combo1.SelectedIndex + 1
            n = Grid1.Cols - 1
            ' Row 1 holds the headings, so reading starts at row 2. Last ends as the lowest row
            ' with any text.
            For i = 2 To Grid1.Rows - 1
                Dim A(n) As String
                For j = 1 To n
                    A(j) = Grid1.Cell(i, j).Text
                Next
                If Join(A, "") <> "" Then
                    R.Add(A)
                    Last = i
                End If
            Next
            ' Descending multiplies every comparison by -1, which also puts text before numbers.
            Dim Cmp = Comparer(Of String).Create(Function(a, b) IIf(Option2.Checked, -1, 1) * CompareKeys(a, b))
            ' Rows with an empty key are appended unsorted after the sorted rows, in either order.
            Dim S = R.Where(Function(A) A(C) <> "").OrderBy(Function(A) A(C), Cmp).Concat(R.Where(Function(A) A(C) = "")).ToList()
            For i = 2 To Last
                For j = 1 To n
                    ' Rows 2 to Last are rewritten, and rows beyond the kept rows are blanked. For
                    ' example, rows 2 to 6 with row 4 empty give four kept rows: rows 2 to 5 are
                    ' filled and row 6 is cleared.
                    Grid1.Cell(i, j).Text = If(i - 2 < S.Count, S(i - 2)(j), "")
                Next
            Next
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

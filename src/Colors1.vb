' Options > Colors > Colors...: the palette ColSet1(1..14) (RGB integers), each slot changed through a
' ColorDialog; OK keeps the changes.
Public Class Colors1
    Inherits Form
    ''' <summary>
    ''' Index 0 is never filled, so slots 1 to 14 line up with ColSet1's numbering.
    ''' </summary>
    Friend Slot(14) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}
    Friend ColorDialog1 As New ColorDialog
    ''' <summary>
    ''' Cols is a working copy of the palette, so edits reach ColSet1 only when OK is clicked.
    ''' </summary>
    Private Cols(14) As Integer

    Public Sub New()
        Text = "Colors"
        For i = 1 To 14
            ' There are seven rows per column: slots 1 to 7 go in column 0 and slots 8 to 14 in
            ' column 1. For example, slot 9 goes to row (8 mod 7) = 1, column (8 \ 7) = 1.
            Slot(i) = OptField(Me, "Color " & i, (i - 1) Mod 7, (i - 1) \ 7, New Button)
            AddHandler Slot(i).Click, AddressOf Slot_Click
        Next
        OptButtons(Me, 7, 2, cmdOK, cmdCancel)
    End Sub

    Private Sub Colors1_Load(sender As Object, e As EventArgs) Handles Me.Load
        For i = 1 To 14
            Cols(i) = ColSet1(i)
            Slot(i).BackColor = ColorTranslator.FromOle(Cols(i))
        Next
    End Sub

    Private Sub Slot_Click(sender As Object, e As EventArgs)
        ' The clicked button's own position in Slot gives the colour slot, so one handler serves
        ' all fourteen buttons.
        Dim i = Array.IndexOf(Slot, sender)
        ColorDialog1.Color = ColorTranslator.FromOle(Cols(i))
        If ColorDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The colour is stored as an OLE integer, the form that ColorTranslator.FromOle reads back
        ' on Load and in this handler.
        Cols(i) = ColorTranslator.ToOle(ColorDialog1.Color)
        Slot(i).BackColor = ColorDialog1.Color
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        For i = 1 To 14
            ColSet1(i) = Cols(i)
        Next
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

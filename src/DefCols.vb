' Options > Define Columns: the column map, one typed column number per entry; OK keeps it.
Public Class DefCols
    Inherits Form
    ''' <summary>
    ''' There is one editor per column field, in the order of Names. cmdOK relies on that order when
    ''' copying Box(i) into each global.
    ''' </summary>
    Friend Box(13) As Control
    Friend WithEvents cmdOK As New Button With {.Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Text = "Cancel"}

    Public Sub New()
        Dim Names() As String = {"Sample (ID #)", "Name", "Symbol", "Color", "X (Easting)", "Y (Northing)", "Z (Elevation)", "Top", "Bottom", "Length", "Datum", "Bearing", "Inclination", "Data"}
        Text = "Define Columns"
        For i = 0 To 13
            ' The entries form two columns of seven: 0 to 6 on the left and 7 to 13 on the right.
            ' For example, Bearing (11) lands in row 11 mod 7 = 4, column 11 \ 7 = 1.
            Box(i) = OptField(Me, Names(i), i Mod 7, i \ 7)
        Next
        OptButtons(Me, 7, 2, cmdOK, cmdCancel)
    End Sub

    Private Sub DefCols_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' C is read by index 0 to 13, and each entry fills the box with the same index.
        Dim C = MapCols()
        For i = 0 To 13
            Box(i).Text = C(i)
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Val stores 0 for blank or non-numeric text and reads only a leading number, so "12abc"
        ' becomes column 12.
        SampleCol = Val(Box(0).Text)
        NameCol = Val(Box(1).Text)
        SymbolCol = Val(Box(2).Text)
        ColorCol = Val(Box(3).Text)
        XCol = Val(Box(4).Text)
        YCol = Val(Box(5).Text)
        ZCol = Val(Box(6).Text)
        TopCol = Val(Box(7).Text)
        BottCol = Val(Box(8).Text)
        LengthCol = Val(Box(9).Text)
        DatumCol = Val(Box(10).Text)
        BearCol = Val(Box(11).Text)
        InclCol = Val(Box(12).Text)
        DataCol = Val(Box(13).Text)
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub
End Class

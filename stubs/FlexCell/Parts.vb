' Stand-in for the FlexCell grid control's cell, column, range and page-setup objects (outside library that can't be had here)
Public Enum EnterKeyMoveToEnum
    NextCol = 0
    NextRow = 1
End Enum

Public Class Cell
    Private ReadOnly g As Grid, r As Integer, c As Integer
    Friend Sub New(grid As Grid, row As Integer, col As Integer)
        g = grid
        r = row
        c = col
    End Sub
    Public Property Text As String
        Get
            Dim d = g.Item(r, c)
            Return If(d Is Nothing, "", d.Text)
        End Get
        Set(value As String)
            g.Store(r, c, If(value, ""), Nothing)
        End Set
    End Property
    Public Property FontBold As Boolean
        Get
            Dim d = g.Item(r, c)
            Return d IsNot Nothing AndAlso d.Bold
        End Get
        Set(value As Boolean)
            g.Store(r, c, Nothing, value)
        End Set
    End Property
End Class

Public Class Column
    Private ReadOnly g As Grid, c As Integer
    Friend Sub New(grid As Grid, col As Integer)
        g = grid
        c = col
    End Sub
    Public Property Width As Integer
        Get
            Return g.ColW(c)
        End Get
        Set(value As Integer)
            g.SetColW(c, value)
        End Set
    End Property
    Public Sub AutoFit()
        g.AutoFitCol(c)
    End Sub
End Class

Public Class Range
    Private ReadOnly g As Grid
    Friend Sub New(grid As Grid)
        g = grid
    End Sub
    Public Sub CopyData()
        g.CopySel(False)
    End Sub
    Public Sub CutData()
        g.CopySel(True)
    End Sub
    Public Sub PasteData()
        g.PasteSel()
    End Sub
    Public Sub DeleteByRow()
        g.DeleteSelRows()
    End Sub
    Public Sub InsertRows()
        g.InsertSelRows()
    End Sub
End Class

Public Class PageSetup
    Public Property TopMargin As Single = 0.75
    Public Property BottomMargin As Single = 0.75
    Public Property LeftMargin As Single = 0.75
    Public Property RightMargin As Single = 0.75
    Public Property PrintGridLines As Boolean = True
    Public Property CenterHorizontally As Boolean
    Public Property CenterVertically As Boolean
    Public Property Landscape As Boolean
    Public Property Zoom As Integer = 100
End Class

' Stand-in for the FlexCell grid control's cell, column, range and page-setup objects (outside library that can't be had here)
Public Enum EnterKeyMoveToEnum
    NextCol = 0
    NextRow = 1
End Enum

Public Class Cell
    Private ReadOnly mGrid As Grid, mRow As Integer, mCol As Integer
    Friend Sub New(grid As Grid, row As Integer, col As Integer)
        mGrid = grid
        mRow = row
        mCol = col
    End Sub
    Public Property Text As String
        Get
            Dim d = mGrid.Item(mRow, mCol)
            Return If(d Is Nothing, "", d.Text)
        End Get
        Set(value As String)
            mGrid.Store(mRow, mCol, If(value, ""), Nothing)
        End Set
    End Property
    Public Property FontBold As Boolean
        Get
            Dim d = mGrid.Item(mRow, mCol)
            Return d IsNot Nothing AndAlso d.Bold
        End Get
        Set(value As Boolean)
            mGrid.Store(mRow, mCol, Nothing, value)
        End Set
    End Property
End Class

Public Class Column
    Private ReadOnly mGrid As Grid, mCol As Integer
    Friend Sub New(grid As Grid, col As Integer)
        mGrid = grid
        mCol = col
    End Sub
    Public Property Width As Integer
        Get
            Return mGrid.ColW(mCol)
        End Get
        Set(value As Integer)
            mGrid.SetColW(mCol, value)
        End Set
    End Property
    Public Sub AutoFit()
        mGrid.AutoFitCol(mCol)
    End Sub
End Class

Public Class Range
    Private ReadOnly mGrid As Grid
    Friend Sub New(grid As Grid)
        mGrid = grid
    End Sub
    Public Sub CopyData()
        mGrid.CopySel(False)
    End Sub
    Public Sub CutData()
        mGrid.CopySel(True)
    End Sub
    Public Sub PasteData()
        mGrid.PasteSel()
    End Sub
    Public Sub DeleteByRow()
        mGrid.DeleteSelRows()
    End Sub
    Public Sub InsertRows()
        mGrid.InsertSelRows()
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

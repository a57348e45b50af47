' Stand-in for the Steema TeeChart charting library (outside library that can't be had here): the point series.
Namespace Steema.TeeChart.Styles

    Public Enum ValueListOrder
        None
    End Enum

    Public Enum PointerStyles
        Rectangle
        Circle
        Triangle
        DownTriangle
        Cross
        DiagCross
        Star
        Diamond
        SmallDot
    End Enum

    Public Class ValueList
        ''' <summary>
        ''' Order is never read in this stub: points stay in the order they were added, and Add
        ''' returns Count - 1. TeeChart keeps XValues ascending by default and returns the index
        ''' where the point was placed.
        ''' </summary>
        Public Property Order As ValueListOrder
        Friend ReadOnly Items As New List(Of Double)
    End Class

    Public Class ColorList
        Friend ReadOnly Items As New List(Of Color)

        Default Public Property Item(index As Integer) As Color
            Get
                Return Items(index)
            End Get
            Set(value As Color)
                Items(index) = value
            End Set
        End Property
    End Class

    Public Class SeriesMarks
        Public Property Visible As Boolean
    End Class

    Public Class SeriesPointer
        Public ReadOnly Property Brush As New Drawing.ChartBrush
        Public ReadOnly Property Pen As New Drawing.ChartPen
        Public Property HorizSize As Integer = 4
        Public Property VertSize As Integer = 4
        Public Property Style As PointerStyles
        Public Property Visible As Boolean = True
    End Class

    Public Class GetPointerStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property ValueIndex As Integer
        Public Property Style As PointerStyles

        Friend Sub New(index As Integer, style As PointerStyles)
            ValueIndex = index
            Me.Style = style
        End Sub
    End Class

    Public Class Series
        Friend mChart As Chart
        Public ReadOnly Property XValues As New ValueList
        Public ReadOnly Property YValues As New ValueList
        Public ReadOnly Property Colors As New ColorList
        Public ReadOnly Property Marks As New SeriesMarks
        Public Property Visible As Boolean = True
        Private ReadOnly Labels As New List(Of String)
        Private xlo, xhi, xMinPositive, ylo, yhi, yMinPositive As Double

        Public Sub New()
            Clear()
        End Sub

        Public ReadOnly Property Chart As Chart
            Get
                Return mChart
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return XValues.Items.Count
            End Get
        End Property

        Public Function Add(x As Double, y As Double, text As String, color As Color) As Integer
            XValues.Items.Add(x)
            YValues.Items.Add(y)
            Labels.Add(text)
            Colors.Items.Add(color)
            xlo = Math.Min(xlo, x)
            xhi = Math.Max(xhi, x)
            ylo = Math.Min(ylo, y)
            yhi = Math.Max(yhi, y)
            If x > 0 Then xMinPositive = Math.Min(xMinPositive, x)
            If y > 0 Then yMinPositive = Math.Min(yMinPositive, y)
            Repaint()
            Return Count - 1
        End Function

        Public Sub Clear()
            XValues.Items.Clear()
            YValues.Items.Clear()
            Labels.Clear()
            Colors.Items.Clear()
            xlo = Double.MaxValue
            ylo = Double.MaxValue
            xMinPositive = Double.MaxValue
            yMinPositive = Double.MaxValue
            xhi = Double.MinValue
            yhi = Double.MinValue
            Repaint()
        End Sub

        Public Sub Repaint()
            If mChart IsNot Nothing Then mChart.Invalidate()
        End Sub

        ''' <summary>
        ''' This always maps through the chart's Bottom axis, and CalcYPosValue always maps through
        ''' the Left axis. The stub series has no horizontal or vertical axis setting of its own,
        ''' unlike TeeChart series, which convert through their assigned axes.
        ''' </summary>
        Public Function CalcXPosValue(value As Double) As Integer
            Return CInt(Math.Round(mChart.Axes.Bottom.CalcPos(value)))
        End Function

        Public Function CalcYPosValue(value As Double) As Integer
            Return CInt(Math.Round(mChart.Axes.Left.CalcPos(value)))
        End Function

        Public Function XScreenToValue(screen As Integer) As Double
            Return mChart.Axes.Bottom.CalcValue(screen)
        End Function

        Public Function YScreenToValue(screen As Integer) As Double
            Return mChart.Axes.Left.CalcValue(screen)
        End Function

        Friend Sub Extent(horizontal As Boolean, ByRef lo As Double, ByRef hi As Double, ByRef minPositive As Double)
            lo = Math.Min(lo, If(horizontal, xlo, ylo))
            hi = Math.Max(hi, If(horizontal, xhi, yhi))
            minPositive = Math.Min(minPositive, If(horizontal, xMinPositive, yMinPositive))
        End Sub

        Friend Function LabelOf(i As Integer) As String
            Return If(Labels(i) <> "", Labels(i), YValues.Items(i).ToString("#,##0.###"))
        End Function

        Friend Function Position(i As Integer, ByRef p As Point) As Boolean
            Dim x As Double = mChart.Axes.Bottom.CalcPos(XValues.Items(i))
            Dim y As Double = mChart.Axes.Left.CalcPos(YValues.Items(i))
            p = New Point(CInt(If(Drawable(x), Math.Round(x), 0)), CInt(If(Drawable(y), Math.Round(y), 0)))
            Return Colors.Items(i).A > 0 AndAlso Drawable(x) AndAlso Drawable(y)
        End Function

        Friend Overridable Sub Paint(g As Graphics)
        End Sub

        Friend Overridable Function Clicked(m As Point) As Integer
            Return -1
        End Function
    End Class

    Public Class Points
        Inherits Series
        Public ReadOnly Property Pointer As New SeriesPointer
        Public Event GetPointerStyle(sender As Object, e As GetPointerStyleEventArgs)
        Private ReadOnly MarkFont As New Drawing.ChartFont

        Friend Overrides Sub Paint(g As Graphics)
            Dim p As Point
            For i As Integer = 0 To Count - 1
                If Not Position(i, p) Then Continue For
                If Pointer.Visible Then
                    Dim e As New GetPointerStyleEventArgs(i, Pointer.Style)
                    RaiseEvent GetPointerStyle(Me, e)
                    DrawPointer(g, e.Style, p.X, p.Y, Colors.Items(i))
                End If
                If Marks.Visible Then MarkFont.Draw(g, LabelOf(i), p.X, p.Y - Pointer.VertSize - 2, 0.5F, 1)
            Next
        End Sub

        Private Sub DrawPointer(g As Graphics, st As PointerStyles, x As Integer, y As Integer, c As Color)
            Dim h As Integer = Pointer.HorizSize
            Dim v As Integer = Pointer.VertSize
            If st = PointerStyles.Cross OrElse st = PointerStyles.DiagCross OrElse st = PointerStyles.Star Then
                Using pen As New Pen(c, Math.Max(1, Pointer.Pen.Width))
                    If st <> PointerStyles.DiagCross Then
                        g.DrawLine(pen, x - h, y, x + h, y)
                        g.DrawLine(pen, x, y - v, x, y + v)
                    End If
                    If st <> PointerStyles.Cross Then
                        g.DrawLine(pen, x - h, y - v, x + h, y + v)
                        g.DrawLine(pen, x - h, y + v, x + h, y - v)
                    End If
                End Using
                Return
            End If
            Using path As New GraphicsPath
                Select Case st
                    Case PointerStyles.Circle
                        path.AddEllipse(x - h, y - v, 2 * h, 2 * v)
                    Case PointerStyles.Triangle
                        path.AddPolygon({New Point(x, y - v), New Point(x + h, y + v), New Point(x - h, y + v)})
                    Case PointerStyles.DownTriangle
                        path.AddPolygon({New Point(x - h, y - v), New Point(x + h, y - v), New Point(x, y + v)})
                    Case PointerStyles.Diamond
                        path.AddPolygon({New Point(x, y - v), New Point(x + h, y), New Point(x, y + v), New Point(x - h, y)})
                    Case PointerStyles.SmallDot
                        path.AddRectangle(New Rectangle(x, y, 1, 1))
                    Case Else
                        path.AddRectangle(New Rectangle(x - h, y - v, 2 * h, 2 * v))
                End Select
                If Pointer.Brush.Visible Then
                    Using b As New SolidBrush(c)
                        g.FillPath(b, path)
                    End Using
                End If
                If Pointer.Pen.Visible Then g.DrawPath(Pointer.Pen.DrawingPen, path)
            End Using
        End Sub

        Friend Overrides Function Clicked(m As Point) As Integer
            Dim p As Point
            For i As Integer = Count - 1 To 0 Step -1
                If Position(i, p) AndAlso Math.Abs(m.X - p.X) <= Math.Max(Pointer.HorizSize, 2) AndAlso Math.Abs(m.Y - p.Y) <= Math.Max(Pointer.VertSize, 2) Then Return i
            Next
            Return -1
        End Function
    End Class

End Namespace

' Stand-in for the Steema TeeChart charting library (outside library that can't be had here): chart tools (drawn lines, text boxes, switches).
Namespace Steema.TeeChart.Tools

    Public Enum DrawLineStyle
        Line
        Ellipse
        Rectangle
    End Enum

    Public MustInherit Class Tool
        Private mActive As Boolean = True
        Friend Chart As Chart

        Public Property Active As Boolean
            Get
                Return mActive
            End Get
            Set(value As Boolean)
                mActive = value
                Invalidate()
            End Set
        End Property

        Public Sub Invalidate()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub

        Friend Overridable Sub Paint(g As Graphics)
        End Sub

        Friend Overridable Function MouseDown(e As MouseEventArgs) As Boolean
            Return False
        End Function

        Friend Overridable Sub MouseMove(e As MouseEventArgs)
        End Sub

        Friend Overridable Sub MouseUp(e As MouseEventArgs)
        End Sub

        Friend Overridable Function DoubleClick(e As MouseEventArgs) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>
    ''' Rotate has an empty body in this stub, so it never reacts to the mouse, unlike TeeChart,
    ''' where dragging with this tool turns a 3D chart.
    ''' </summary>
    Public Class Rotate
        Inherits Tool
    End Class

    Public Class AxisScroll
        Inherits Tool
        Private mAxis As Axis, mFrom As Point

        ' A press below the plot takes the bottom axis, one left of it the left axis.
        Friend Overrides Function MouseDown(e As MouseEventArgs) As Boolean
            Dim r As Rectangle = Chart.Plot
            mAxis = Nothing
            If e.Y > r.Bottom AndAlso e.X >= r.Left AndAlso e.X <= r.Right Then mAxis = Chart.Axes.Bottom
            If e.X < r.Left AndAlso e.Y >= r.Top AndAlso e.Y <= r.Bottom Then mAxis = Chart.Axes.Left
            mFrom = e.Location
            Return mAxis IsNot Nothing
        End Function

        ' Dragging moves the axis's Minimum and Maximum by the distance dragged, in axis units, so the plot
        ' and the text boxes on it follow the mouse.
        Friend Overrides Sub MouseMove(e As MouseEventArgs)
            Dim d As Double
            If mAxis.Horizontal Then
                d = mAxis.CalcValue(mFrom.X) - mAxis.CalcValue(e.X)
                Chart.MoveTexts(e.X - mFrom.X, 0)
            Else
                d = mAxis.CalcValue(mFrom.Y) - mAxis.CalcValue(e.Y)
                Chart.MoveTexts(0, e.Y - mFrom.Y)
            End If
            Dim lo As Double = mAxis.Minimum
            Dim hi As Double = mAxis.Maximum
            mAxis.AutomaticMinimum = False
            mAxis.AutomaticMaximum = False
            mAxis.Minimum = lo + d
            mAxis.Maximum = hi + d
            mFrom = e.Location
            Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' LegendScrollBar has an empty body in this stub and draws nothing, unlike TeeChart, where it
    ''' adds a scroll bar to the legend for scrolling through its items.
    ''' </summary>
    Public Class LegendScrollBar
        Inherits Tool
    End Class

    Public Class DrawLine
        Inherits Tool
        Public ReadOnly Property Lines As DrawLineItemCollection
        Public ReadOnly Property Pen As New Drawing.ChartPen
        Public Property Style As DrawLineStyle
        Public Property EnableDraw As Boolean = True
        Public Property EnableSelect As Boolean = True
        Public Property Selected As DrawLineItem
        Public Event NewLine(sender As DrawLine)
        Public Event [Select](sender As DrawLine)
        Public Event Selecting(sender As DrawLine, e As DrawLineItem, ByRef Cancel As Boolean)
        Private mDrawing As Boolean, mFrom As Point, mTo As Point

        Public Sub New()
            Lines = New DrawLineItemCollection(Me)
        End Sub

        Public Sub DeleteSelected()
            If Selected IsNot Nothing Then Lines.Remove(Selected)
            Selected = Nothing
        End Sub

        Friend Function ToPixel(p As Drawing.PointDouble) As Point
            Dim x As Double = Chart.Axes.Bottom.CalcPos(p.X)
            Dim y As Double = Chart.Axes.Left.CalcPos(p.Y)
            Return New Point(CInt(If(Drawable(x), Math.Round(x), -99999)), CInt(If(Drawable(y), Math.Round(y), -99999)))
        End Function

        Friend Shared Sub Shape(g As Graphics, pen As Drawing.ChartPen, st As DrawLineStyle, a As Point, b As Point)
            If Not pen.Visible Then Return
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
            Select Case st
                Case DrawLineStyle.Rectangle
                    g.DrawRectangle(pen.DrawingPen, r)
                Case DrawLineStyle.Ellipse
                    g.DrawEllipse(pen.DrawingPen, r)
                Case Else
                    g.DrawLine(pen.DrawingPen, a, b)
            End Select
        End Sub

        Friend Overrides Sub Paint(g As Graphics)
            Dim st As GraphicsState = g.Save()
            Dim r As Rectangle = Chart.Plot
            g.SetClip(New Rectangle(r.X, r.Y, r.Width + 1, r.Height + 1))
            For i As Integer = 0 To Lines.Count - 1
                Shape(g, Lines(i).Pen, Lines(i).Style, ToPixel(Lines(i).StartPos), ToPixel(Lines(i).EndPos))
            Next
            If Selected IsNot Nothing AndAlso Lines.Items.Contains(Selected) Then Selected.DrawHandles()
            If mDrawing Then Shape(g, Pen, Style, mFrom, mTo)
            g.Restore(st)
        End Sub

        ''' <summary>
        ''' A press on a line here only selects it, unlike TeeChart's DrawLine, where a selected
        ''' line can also be dragged by its body or its end handles.
        ''' </summary>
        Friend Overrides Function MouseDown(e As MouseEventArgs) As Boolean
            If e.Button <> MouseButtons.Left Then Return False
            If EnableSelect Then
                For i As Integer = Lines.Count - 1 To 0 Step -1
                    If Lines(i).Hit(e.Location) Then
                        Dim cancel As Boolean = False
                        RaiseEvent Selecting(Me, Lines(i), cancel)
                        If cancel Then Return False
                        Selected = Lines(i)
                        RaiseEvent [Select](Me)
                        Invalidate()
                        Return True
                    End If
                Next
            End If
            If Not EnableDraw Then Return False
            mDrawing = True
            mFrom = e.Location
            mTo = e.Location
            Return True
        End Function

        Friend Overrides Sub MouseMove(e As MouseEventArgs)
            If Not mDrawing Then Return
            mTo = e.Location
            Invalidate()
        End Sub

        Friend Overrides Sub MouseUp(e As MouseEventArgs)
            If Not mDrawing Then Return
            mDrawing = False
            Invalidate()
            If e.Location = mFrom Then Return
            Dim item As New DrawLineItem(Me)
            item.StartPos = New Drawing.PointDouble(Chart.Axes.Bottom.CalcValue(mFrom.X), Chart.Axes.Left.CalcValue(mFrom.Y))
            item.EndPos = New Drawing.PointDouble(Chart.Axes.Bottom.CalcValue(e.X), Chart.Axes.Left.CalcValue(e.Y))
            RaiseEvent NewLine(Me)
        End Sub
    End Class

    Public Class DrawLineItem
        Private ReadOnly Tool As DrawLine
        Public ReadOnly Property Pen As New Drawing.ChartPen
        Public Property Style As DrawLineStyle
        Public Property StartPos As Drawing.PointDouble
        Public Property EndPos As Drawing.PointDouble

        Public Sub New(tool As DrawLine)
            Me.Tool = tool
            Pen.CopyFrom(tool.Pen)
            Style = tool.Style
            tool.Lines.Items.Add(Me)
            tool.Invalidate()
        End Sub

        Public ReadOnly Property StartHandle As Rectangle
            Get
                Dim p As Point = Tool.ToPixel(StartPos)
                Return New Rectangle(p.X - 4, p.Y - 4, 8, 8)
            End Get
        End Property

        Public ReadOnly Property EndHandle As Rectangle
            Get
                Dim p As Point = Tool.ToPixel(EndPos)
                Return New Rectangle(p.X - 4, p.Y - 4, 8, 8)
            End Get
        End Property

        Public Sub DrawHandles()
            Dim g As Graphics = If(Tool.Chart Is Nothing, Nothing, Tool.Chart.PaintGraphics)
            If g Is Nothing Then
                Tool.Invalidate()
                Return
            End If
            g.DrawRectangle(Pens.Black, StartHandle)
            g.DrawRectangle(Pens.Black, EndHandle)
        End Sub

        Friend Function Hit(m As Point) As Boolean
            Dim a As Point = Tool.ToPixel(StartPos)
            Dim b As Point = Tool.ToPixel(EndPos)
            If Style <> DrawLineStyle.Line Then Return Rectangle.FromLTRB(Math.Min(a.X, b.X) - 4, Math.Min(a.Y, b.Y) - 4, Math.Max(a.X, b.X) + 4, Math.Max(a.Y, b.Y) + 4).Contains(m)
            Dim dx As Double = b.X - a.X
            Dim dy As Double = b.Y - a.Y
            Dim t As Double = If(dx = 0 AndAlso dy = 0, 0, Math.Max(0, Math.Min(1, ((m.X - a.X) * dx + (m.Y - a.Y) * dy) / (dx * dx + dy * dy))))
            Return Math.Sqrt((m.X - a.X - t * dx) ^ 2 + (m.Y - a.Y - t * dy) ^ 2) <= 4
        End Function
    End Class

    Public Class DrawLineItemCollection
        Private ReadOnly Tool As DrawLine
        Friend ReadOnly Items As New List(Of DrawLineItem)

        Friend Sub New(tool As DrawLine)
            Me.Tool = tool
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As DrawLineItem
            Get
                Return Items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Clear()
            Items.Clear()
            Tool.Invalidate()
        End Sub

        Public Sub Remove(item As DrawLineItem)
            Items.Remove(item)
            Tool.Invalidate()
        End Sub

        Public Sub RemoveAt(index As Integer)
            Items.RemoveAt(index)
            Tool.Invalidate()
        End Sub
    End Class

    Public Class AnnotationCallout
        Public ReadOnly Property Arrow As New Drawing.ChartPen
        Public Property Visible As Boolean
    End Class

    Public Class Annotation
        Inherits Tool
        Public Property AllowDrag As Boolean
        Public Property AllowEdit As Boolean
        Public Property AllowResize As Boolean
        Public Property AutoSize As Boolean = True
        Public ReadOnly Property Callout As New AnnotationCallout
        Public Property PositionUnits As PositionUnits
        Public ReadOnly Property Shape As New Drawing.TextShape
        Public Property Text As String = ""
        Public Event KeyDown(sender As Object, e As KeyEventArgs)
        Private mWidth As Integer, mHeight As Integer, mGrab As Point, mResize As Boolean, mEdit As TextBox
        Private mLeft As Double = 10
        Private mTop As Double = 10

        Public Sub New()
        End Sub

        Public Sub New(chart As Chart)
            chart.Tools.Add(Me)
        End Sub

        ' Left and Top are pixels of the chart as shown; they are kept as at a zoom of 100%, so that a zoomed
        ' plot keeps its text boxes in place.
        Public Property Left As Integer
            Get
                Return CInt(Shown(mLeft, True, 1))
            End Get
            Set(value As Integer)
                mLeft = Shown(value, True, -1)
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return CInt(Shown(mTop, False, 1))
            End Get
            Set(value As Integer)
                mTop = Shown(value, False, -1)
            End Set
        End Property

        ' A place kept at 100% as shown at the chart's zoom (power 1), or a place shown turned back to 100% (power -1).
        Private Function Shown(p As Double, horizontal As Boolean, power As Integer) As Double
            If Chart Is Nothing Then Return p
            Return Chart.Zoomed(p, If(horizontal, Chart.Owner.ClientSize.Width, Chart.Owner.ClientSize.Height), (Chart.Aspect.Zoom / 100) ^ power)
        End Function

        Public ReadOnly Property Width As Integer
            Get
                Return If(AutoSize OrElse mWidth <= 0, Measure().Width, mWidth)
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return If(AutoSize OrElse mHeight <= 0, Measure().Height, mHeight)
            End Get
        End Property

        Public ReadOnly Property Bounds As Rectangle
            Get
                Return New Rectangle(Left, Top, Width, Height)
            End Get
        End Property

        Private Function Measure() As Size
            Dim s As SizeF = MeasureGraphics.MeasureString(Text, Shape.Font.DrawingFont)
            Return New Size(CInt(Math.Ceiling(s.Width)) + 6, CInt(Math.Ceiling(s.Height)) + 4)
        End Function

        Public Sub Dispose()
            EndEdit()
            If Chart IsNot Nothing Then Chart.Tools.Remove(Me)
        End Sub

        Public Sub EndEdit()
            If mEdit Is Nothing Then Return
            Dim t As TextBox = mEdit
            mEdit = Nothing
            Text = t.Text
            t.Dispose()
            Invalidate()
        End Sub

        Friend Overrides Sub Paint(g As Graphics)
            If Not Shape.Visible OrElse mEdit IsNot Nothing Then Return
            Dim b As Rectangle = Bounds
            If Not Shape.Transparent Then
                Using br As New SolidBrush(Shape.Color)
                    g.FillRectangle(br, b)
                End Using
                If Shape.Pen.Visible Then g.DrawRectangle(Shape.Pen.DrawingPen, b)
            End If
            Shape.Font.Draw(g, Text, Left + 3, Top + 2)
        End Sub

        Friend Overrides Function MouseDown(e As MouseEventArgs) As Boolean
            Dim b As Rectangle = Bounds
            If e.Button <> MouseButtons.Left OrElse Not Shape.Visible OrElse Not b.Contains(e.Location) OrElse Not (AllowDrag OrElse AllowResize) Then Return False
            mResize = AllowResize AndAlso e.X >= b.Right - 6 AndAlso e.Y >= b.Bottom - 6
            mGrab = New Point(e.X - Left, e.Y - Top)
            Return True
        End Function

        Friend Overrides Sub MouseMove(e As MouseEventArgs)
            If mResize Then
                mWidth = Math.Max(8, e.X - Left)
                mHeight = Math.Max(8, e.Y - Top)
                AutoSize = False
            ElseIf AllowDrag Then
                Left = e.X - mGrab.X
                Top = e.Y - mGrab.Y
            End If
            Invalidate()
        End Sub

        Friend Overrides Function DoubleClick(e As MouseEventArgs) As Boolean
            If Not AllowEdit OrElse Not Shape.Visible OrElse Not Bounds.Contains(e.Location) OrElse Chart Is Nothing Then Return False
            mEdit = New TextBox With {.Text = Text, .Font = Shape.Font.DrawingFont, .Location = Bounds.Location, .Width = Math.Max(60, Width + 20)}
            AddHandler mEdit.KeyDown, AddressOf EditKey
            AddHandler mEdit.LostFocus, AddressOf EditDone
            Chart.Owner.Controls.Add(mEdit)
            mEdit.Focus()
            Invalidate()
            Return True
        End Function

        Private Sub EditKey(sender As Object, e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If e.KeyCode = Keys.Enter Then EndEdit()
        End Sub

        Private Sub EditDone(sender As Object, e As EventArgs)
            EndEdit()
        End Sub
    End Class

    Public Class RectangleTool
        Inherits Annotation

        Public Sub New()
        End Sub

        Public Sub New(chart As Chart)
            MyBase.New(chart)
        End Sub
    End Class

End Namespace

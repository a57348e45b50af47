' Stand-in for the Steema TeeChart charting library (outside library that can't be had here): the chart control, its layout and painting.
Namespace Steema.TeeChart

    Public Class TChart
        Inherits Control

        Public ReadOnly Property Chart As Chart
        Public Event AfterDraw(sender As Object, g As Drawing.Graphics3D)
        Public Event ClickSeries(sender As Object, s As Styles.Series, valueIndex As Integer, e As MouseEventArgs)
        Public Event GetLegendText(sender As Object, e As GetLegendTextEventArgs)
        Private ReadOnly mCapture As New List(Of Tool)

        Public Sub New()
            Chart = New Chart(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property Aspect As Aspect
            Get
                Return Chart.Aspect
            End Get
        End Property
        Public ReadOnly Property Axes As Axes
            Get
                Return Chart.Axes
            End Get
        End Property
        Public ReadOnly Property Header As Title
            Get
                Return Chart.Header
            End Get
        End Property
        Public ReadOnly Property Legend As Legend
            Get
                Return Chart.Legend
            End Get
        End Property
        Public ReadOnly Property Walls As Walls
            Get
                Return Chart.Walls
            End Get
        End Property
        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return Chart.Tools
            End Get
        End Property
        Public ReadOnly Property Series As SeriesCollection
            Get
                Return Chart.Series
            End Get
        End Property

        Public Sub Draw()
            Chart.DoLayout()
            Refresh()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Chart.Paint(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            mCapture.Clear()
            MyBase.OnMouseDown(e)
            For Each s As Styles.Series In Chart.Series.Items
                Dim i As Integer = s.Clicked(e.Location)
                If i >= 0 Then
                    RaiseEvent ClickSeries(Me, s, i, e)
                    Exit For
                End If
            Next
            For i As Integer = Chart.Tools.Items.Count - 1 To 0 Step -1
                Dim t As Tool = Chart.Tools.Items(i)
                If t.Active AndAlso t.MouseDown(e) Then
                    mCapture.Add(t)
                    If TypeOf t Is Annotation Then Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            For Each t As Tool In mCapture
                t.MouseMove(e)
            Next
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim ts As Tool() = mCapture.ToArray()
            mCapture.Clear()
            For Each t As Tool In ts
                t.MouseUp(e)
            Next
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            For i As Integer = Chart.Tools.Items.Count - 1 To 0 Step -1
                Dim t As Tool = Chart.Tools.Items(i)
                If t.Active AndAlso t.DoubleClick(e) Then Exit For
            Next
        End Sub

        Friend Sub RaiseAfterDraw(g As Drawing.Graphics3D)
            RaiseEvent AfterDraw(Me, g)
        End Sub

        Friend Function LegendText(index As Integer, text As String) As String
            Dim e As New GetLegendTextEventArgs(index, text)
            RaiseEvent GetLegendText(Me, e)
            Return e.Text
        End Function
    End Class

    Public Class Chart
        Friend ReadOnly Owner As TChart
        Public ReadOnly Property Aspect As Aspect
        Public ReadOnly Property Axes As Axes
        Public ReadOnly Property Header As New Title
        Public ReadOnly Property Legend As New Legend
        Public ReadOnly Property Walls As New Walls
        Public ReadOnly Property Tools As ToolsCollection
        Public ReadOnly Property Series As SeriesCollection
        Friend PaintGraphics As Graphics
        Private mPlot As Rectangle
        Private mLayoutKey As Long = -1
        Private mLegendW As Integer
        Private mLegend As New List(Of String)
        Private ReadOnly HeaderFont As New Font("Arial", 12, FontStyle.Bold)
        Private ReadOnly LegendFont As New Font("Arial", 8)

        Friend Sub New(owner As TChart)
            Me.Owner = owner
            Aspect = New Aspect(Me)
            Axes = New Axes(Me)
            Tools = New ToolsCollection(Me)
            Series = New SeriesCollection(Me)
        End Sub

        Friend Sub Invalidate()
            Owner.Invalidate()
        End Sub

        Friend ReadOnly Property Plot As Rectangle
            Get
                If PaintGraphics Is Nothing AndAlso LayoutKey() <> mLayoutKey Then DoLayout()
                Return mPlot
            End Get
        End Property

        Private Function LayoutKey() As Long
            Dim n As Integer = 0
            For Each s As Styles.Series In Series.Items
                n += s.Count
            Next
            Return Hash(Owner.ClientSize, Header.Text, Legend.Visible, n, Aspect.Zoom, Axes.Left.Key(), Axes.Right.Key(), Axes.Top.Key(), Axes.Bottom.Key())
        End Function

        Friend Sub Extent(horizontal As Boolean, ByRef lo As Double, ByRef hi As Double, ByRef minPositive As Double)
            lo = Double.MaxValue
            hi = Double.MinValue
            minPositive = Double.MaxValue
            For Each s As Styles.Series In Series.Items
                s.Extent(horizontal, lo, hi, minPositive)
            Next
        End Sub

        Private Function LegendSeries() As Styles.Series
            If Legend.Visible Then
                For Each s As Styles.Series In Series.Items
                    If s.Visible Then Return s
                Next
            End If
            Return Nothing
        End Function

        Friend Sub DoLayout()
            mLayoutKey = LayoutKey()
            Dim sz As Size = Owner.ClientSize
            Dim t As Integer = 8
            Dim b As Integer = 8
            Dim l As Integer = 8
            Dim r As Integer = 8
            If Header.Text <> "" Then t += HeaderFont.Height + 4
            mLegend.Clear()
            mLegendW = 0
            Dim s As Styles.Series = LegendSeries()
            If s IsNot Nothing Then
                ' The legend always lists the points of the first visible series, even when the
                ' chart holds several series. TeeChart's default legend style lists the series
                ' titles instead in that case.
                For i As Integer = 0 To Math.Min(s.Count, (sz.Height - t - 16) \ (LegendFont.Height + 2)) - 1
                    mLegend.Add(Owner.LegendText(i, s.LabelOf(i)))
                    mLegendW = Math.Max(mLegendW, CInt(MeasureGraphics.MeasureString(mLegend(i), LegendFont).Width) + 26)
                Next
                r += mLegendW + 8
            End If
            t += Axes.Top.Extent(0)
            b += Axes.Bottom.Extent(0)
            l += Axes.Left.Extent(sz.Height - t - b)
            r += Axes.Right.Extent(sz.Height - t - b)
            mPlot = Rectangle.FromLTRB(l, t, Math.Max(l + 1, sz.Width - r), Math.Max(t + 1, sz.Height - b))
            ' Aspect.Zoom scales the plot, and with it everything placed on the axes, about the centre of the panel.
            Dim z As Double = Aspect.Zoom / 100
            mPlot = Rectangle.FromLTRB(CInt(Zoomed(mPlot.Left, sz.Width, z)), CInt(Zoomed(mPlot.Top, sz.Height, z)), CInt(Zoomed(mPlot.Right, sz.Width, z)), CInt(Zoomed(mPlot.Bottom, sz.Height, z)))
        End Sub

        ' The text boxes move with the plot when an axis is scrolled by dx, dy pixels.
        Friend Sub MoveTexts(dx As Integer, dy As Integer)
            For Each t As Tool In Tools.Items
                Dim a As Annotation = TryCast(t, Annotation)
                If a Is Nothing Then Continue For
                a.Left += dx
                a.Top += dy
            Next
        End Sub

        ' A pixel p of a panel side of the given size, moved towards or away from its centre by the factor z.
        Friend Shared Function Zoomed(p As Double, size As Integer, z As Double) As Double
            Return size / 2 + (p - size / 2) * z
        End Function

        Friend Sub Paint(g As Graphics)
            g.Clear(Owner.BackColor)
            DoLayout()
            PaintGraphics = g
            Try
                Dim R As Rectangle = mPlot
                If Header.Text <> "" Then g.DrawString(Header.Text, HeaderFont, Brushes.Black, (Owner.ClientSize.Width - g.MeasureString(Header.Text, HeaderFont).Width) / 2, 6)
                If Walls.Visible Then
                    g.FillRectangle(Brushes.WhiteSmoke, R)
                    g.DrawRectangle(Pens.Gray, R)
                End If
                For Each a As Axis In Axes.All
                    a.PaintGrid(g)
                Next
                For Each a As Axis In Axes.All
                    a.PaintAxis(g)
                Next
                For Each s As Styles.Series In Series.Items
                    If s.Visible Then s.Paint(g)
                Next
                If mLegend.Count > 0 Then
                    Dim s As Styles.Series = LegendSeries()
                    Dim lh As Integer = LegendFont.Height + 2
                    Dim box As New Rectangle(Owner.ClientSize.Width - 8 - mLegendW, R.Top, mLegendW, mLegend.Count * lh + 6)
                    g.FillRectangle(Brushes.White, box)
                    g.DrawRectangle(Pens.Black, box)
                    For i As Integer = 0 To mLegend.Count - 1
                        Using br As New SolidBrush(s.Colors(i))
                            g.FillRectangle(br, box.Left + 4, box.Top + 5 + i * lh, 14, lh - 4)
                        End Using
                        g.DrawString(mLegend(i), LegendFont, Brushes.Black, box.Left + 22, box.Top + 3 + i * lh)
                    Next
                End If
                For Each t As Tool In Tools.Items.ToArray()
                    If t.Active Then t.Paint(g)
                Next
                Owner.RaiseAfterDraw(New Drawing.Graphics3D(g))
            Finally
                PaintGraphics = Nothing
            End Try
        End Sub
    End Class

    Friend Module Calc
        ' A surface to measure text on outside painting.
        Friend ReadOnly MeasureGraphics As Graphics = Graphics.FromImage(New Bitmap(1, 1))

        ' One number from all the values given: it changes when any of them does.
        Friend Function Hash(ParamArray v() As Object) As Long
            Dim r As Long = 17
            For Each o As Object In v
                r = (r * 31 + If(o Is Nothing, 0, o.GetHashCode())) Mod 1000000007L
            Next
            Return r
        End Function

        ' Whether a pixel position lies near enough to the chart to draw.
        Friend Function Drawable(p As Double) As Boolean
            Return Math.Abs(p) < 100000
        End Function
    End Module

    Public Class ToolsCollection
        Private ReadOnly Chart As Chart
        Friend ReadOnly Items As New List(Of Tool)

        Friend Sub New(c As Chart)
            Chart = c
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Tool
            Get
                Return Items(index)
            End Get
        End Property

        Public Sub Add(tool As Tool)
            tool.Chart = Chart
            Items.Add(tool)
            Chart.Invalidate()
        End Sub

        Friend Sub Remove(tool As Tool)
            Items.Remove(tool)
            Chart.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Private ReadOnly Chart As Chart
        Friend ReadOnly Items As New List(Of Styles.Series)

        Friend Sub New(c As Chart)
            Chart = c
        End Sub

        Public Sub Add(s As Styles.Series)
            s.mChart = Chart
            Items.Add(s)
            Chart.Invalidate()
        End Sub
    End Class

    Public Class Aspect
        Private ReadOnly Chart As Chart
        Private mZoom As Integer = 100
        ''' <summary>
        ''' View3D, Orthogonal and Chart3DPercent are stored but never read, so this stub always
        ''' paints flat. In TeeChart, View3D starts as True and gives the chart depth.
        ''' </summary>
        Public Property View3D As Boolean
        Public Property Orthogonal As Boolean = True
        Public Property Chart3DPercent As Integer = 15

        Friend Sub New(c As Chart)
            Chart = c
        End Sub

        Public Property Zoom As Integer
            Get
                Return mZoom
            End Get
            Set(value As Integer)
                mZoom = value
                Chart.Invalidate()
            End Set
        End Property
    End Class

    Public Class Title
        Public Property Text As String = ""
    End Class

    Public Class Legend
        Public Property Visible As Boolean = True
    End Class

    Public Class Walls
        Public Property Visible As Boolean = True
    End Class

    Public Class GetLegendTextEventArgs
        Inherits EventArgs
        Public ReadOnly Property Index As Integer
        Public Property Text As String

        Friend Sub New(index As Integer, text As String)
            Me.Index = index
            Me.Text = text
        End Sub
    End Class

    Public Enum PositionUnits
        Pixels
    End Enum

    Public Enum ChartClickedPart
        None
    End Enum

    Public NotInheritable Class Utils
        Public Shared Function FromLTRB(left As Integer, top As Integer, right As Integer, bottom As Integer) As Rectangle
            Return Rectangle.FromLTRB(left, top, right, bottom)
        End Function
    End Class

End Namespace

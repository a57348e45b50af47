' Stand-in for the Steema TeeChart charting library (outside library that can't be had here): the four axes, their scales, ticks and labels.
Namespace Steema.TeeChart

    Public Enum AxisLabelStyle
        Auto
        Values
    End Enum

    Public Class TicksPen
        Inherits Drawing.ChartPen
        Public Property Length As Integer
    End Class

    Public Class AxisLabels
        Public ReadOnly Property Font As New Drawing.ChartFont
        Public Property OnAxis As Boolean = True
        ''' <summary>
        ''' RoundFirstLabel and OnAxis are kept but never read in this stub, so setting either to
        ''' False changes nothing. The first label is always the first multiple of the step at or
        ''' above the minimum, whereas TeeChart starts the labels at the exact minimum when
        ''' RoundFirstLabel is False.
        ''' </summary>
        Public Property RoundFirstLabel As Boolean = True
        Public Property Style As AxisLabelStyle
        Public Property Visible As Boolean = True
    End Class

    Public Class AxisTitle
        Public Property AutoSize As Boolean = True
        Public ReadOnly Property Font As New Drawing.ChartFont
        Public Property Text As String = ""
        Public Property TextAlign As StringAlignment = StringAlignment.Center
    End Class

    Public Class Axes
        Public ReadOnly Property Left As Axis
        Public ReadOnly Property Right As Axis
        Public ReadOnly Property Top As Axis
        Public ReadOnly Property Bottom As Axis
        Friend ReadOnly All As Axis()

        Friend Sub New(c As Chart)
            Left = New Axis(c, False, False)
            Right = New Axis(c, False, True)
            Top = New Axis(c, True, True)
            Bottom = New Axis(c, True, False)
            All = {Left, Right, Top, Bottom}
        End Sub
    End Class

    Public Class Axis
        Private ReadOnly Chart As Chart
        Friend ReadOnly Horizontal As Boolean
        Private ReadOnly OtherSide As Boolean
        Private mMin As Double, mMax As Double, mDecimals As Integer
        Public Property AutomaticMaximum As Boolean = True
        Public Property AutomaticMinimum As Boolean = True
        Public ReadOnly Property AxisPen As New Drawing.ChartPen
        Public ReadOnly Property Grid As New Drawing.ChartPen With {.Color = Color.Silver, .Style = DashStyle.Dot}
        Public Property Increment As Double
        Public Property Inverted As Boolean
        Public ReadOnly Property Labels As New AxisLabels
        Public Property Logarithmic As Boolean
        Public Property LogarithmicBase As Double = 10
        Public Property MaximumOffset As Integer
        Public Property MinimumOffset As Integer
        Public Property MinorTickCount As Integer = 3
        Public ReadOnly Property MinorTicks As New TicksPen With {.Length = 2}
        Public ReadOnly Property Ticks As New TicksPen With {.Length = 4}
        Public ReadOnly Property Title As New AxisTitle
        Public Property Visible As Boolean = True

        Friend Sub New(c As Chart, horizontal As Boolean, otherSide As Boolean)
            Chart = c
            Me.Horizontal = horizontal
            Me.OtherSide = otherSide
        End Sub

        Public Property Minimum As Double
            Get
                Dim lo As Double, hi As Double
                Range(lo, hi)
                Return If(AutomaticMinimum, lo, mMin)
            End Get
            Set(value As Double)
                mMin = value
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Dim lo As Double, hi As Double
                Range(lo, hi)
                Return If(AutomaticMaximum, hi, mMax)
            End Get
            Set(value As Double)
                mMax = value
            End Set
        End Property

        Public ReadOnly Property MinXValue As Double
            Get
                Dim lo As Double, hi As Double, p As Double
                Chart.Extent(True, lo, hi, p)
                Return If(lo <= hi, lo, 0)
            End Get
        End Property

        Public ReadOnly Property MaxXValue As Double
            Get
                Dim lo As Double, hi As Double, p As Double
                Chart.Extent(True, lo, hi, p)
                Return If(lo <= hi, hi, 0)
            End Get
        End Property

        ''' <summary>
        ''' The range of every axis comes from all series in the chart: Left and Right both take the
        ''' Y extent, and Top and Bottom both take the X extent. TeeChart scales an axis only from
        ''' the series assigned to it.
        ''' </summary>
        Friend Sub Range(ByRef lo As Double, ByRef hi As Double)
            Dim dlo As Double, dhi As Double, minPositive As Double
            Chart.Extent(Horizontal, dlo, dhi, minPositive)
            Dim has As Boolean = dlo <= dhi
            lo = If(AutomaticMinimum AndAlso has, dlo, mMin)
            hi = If(AutomaticMaximum AndAlso has, dhi, mMax)
            If hi < lo Then
                Dim t As Double = lo
                lo = hi
                hi = t
            End If
            If Logarithmic Then
                If hi <= 0 Then hi = 1
                If lo <= 0 Then lo = If(has AndAlso minPositive < hi, minPositive, hi / 1000)
                If hi <= lo Then hi = lo * 10
            ElseIf hi - lo <= Math.Abs(hi) * 0.0000000001 Then
                lo -= 1
                hi += 1
            End If
        End Sub

        Private Sub Ends(R As Rectangle, ByRef a As Double, ByRef b As Double)
            If Horizontal Then
                a = R.Left + MinimumOffset
                b = R.Right - MaximumOffset
            Else
                a = R.Bottom - MinimumOffset
                b = R.Top + MaximumOffset
            End If
        End Sub

        Friend Function CalcPos(v As Double) As Double
            Dim lo As Double, hi As Double, a As Double, b As Double
            Range(lo, hi)
            Ends(Chart.Plot, a, b)
            Dim f As Double = If(Logarithmic, (Math.Log(v) - Math.Log(lo)) / (Math.Log(hi) - Math.Log(lo)), (v - lo) / (hi - lo))
            If Inverted Then f = 1 - f
            Return a + f * (b - a)
        End Function

        Friend Function CalcValue(p As Double) As Double
            Dim lo As Double, hi As Double, a As Double, b As Double
            Range(lo, hi)
            Ends(Chart.Plot, a, b)
            Dim f As Double = (p - a) / (b - a)
            If Inverted Then f = 1 - f
            Return If(Logarithmic, Math.Exp(Math.Log(lo) + f * (Math.Log(hi) - Math.Log(lo))), lo + f * (hi - lo))
        End Function

        Friend Function Key() As Long
            Dim lo As Double, hi As Double
            Range(lo, hi)
            Return Hash(Visible, Ticks.Visible, Ticks.Length, Labels.Visible, Labels.Font.Key(), Title.Text, Title.Font.Key(), lo, hi, Increment, Logarithmic, LogarithmicBase, MinimumOffset, MaximumOffset)
        End Function

        Private Function Fmt(v As Double) As String
            Return If(mDecimals < 0, v.ToString("#,##0.########"), v.ToString("N" & mDecimals))
        End Function

        Private Shared Function Nice(x As Double) As Double
            If Not x > 0 OrElse Double.IsInfinity(x) Then Return 1
            Dim e As Double = 10 ^ Math.Floor(Math.Log10(x))
            Dim m As Double = x / e
            Return e * If(m <= 1, 1, If(m <= 2, 2, If(m <= 5, 5, 10)))
        End Function

        Friend Function TickValues(len As Double, minors As List(Of Double)) As List(Of Double)
            Dim lo As Double, hi As Double
            Range(lo, hi)
            len = Math.Max(len, 1)
            Dim majors As New List(Of Double)
            Dim f As Font = Labels.Font.DrawingFont
            Dim minPx As Double = If(Horizontal, Math.Max(MeasureGraphics.MeasureString(lo.ToString("#,##0.##"), f).Width, MeasureGraphics.MeasureString(hi.ToString("#,##0.##"), f).Width) + 12, f.Height + 4)
            If Logarithmic Then
                Dim bs As Double = If(LogarithmicBase > 1, LogarithmicBase, 10)
                Dim k0 As Integer = CInt(Math.Ceiling(Math.Log(lo, bs) - 0.000001))
                Dim k1 As Integer = CInt(Math.Floor(Math.Log(hi, bs) + 0.000001))
                If k1 > k0 Then
                    mDecimals = -1
                    Dim kst As Integer = CInt(Math.Max(1, Math.Ceiling((k1 - k0) * minPx / len)))
                    For k As Integer = k0 - 1 To k1
                        Dim v As Double = bs ^ k
                        If k >= k0 AndAlso (k - k0) Mod kst = 0 Then majors.Add(v)
                        For m As Integer = 2 To CInt(Math.Ceiling(bs)) - 1
                            If m * v >= lo AndAlso m * v <= hi Then minors.Add(m * v)
                        Next
                    Next
                    Return majors
                End If
            End If
            Dim need As Double = (hi - lo) * minPx / len
            Dim st As Double = Increment
            If st <= 0 Then
                st = Nice(need)
            Else
                Do While st < need AndAlso st < 1.0E+300
                    st *= 2
                Loop
            End If
            mDecimals = 0
            Do While mDecimals < 10 AndAlso Math.Abs(st * 10 ^ mDecimals - Math.Round(st * 10 ^ mDecimals)) > 0.000001
                mDecimals += 1
            Loop
            Dim v0 As Double = Math.Ceiling(lo / st - 0.000000001) * st
            For i As Integer = 0 To 1000
                Dim v As Double = v0 + i * st
                If Not v <= hi + st * 0.000000001 Then Exit For
                majors.Add(If(Math.Abs(v) < st * 0.000000001, 0, v))
            Next
            For i As Integer = 0 To majors.Count
                For k As Integer = 1 To MinorTickCount
                    Dim v As Double = v0 + (i - 1) * st + k * st / (MinorTickCount + 1)
                    If v >= lo AndAlso v <= hi Then minors.Add(v)
                Next
            Next
            Return majors
        End Function

        Friend Function Extent(len As Integer) As Integer
            If Not Visible Then Return 0
            Dim e As Integer = If(Ticks.Visible, Ticks.Length, 0) + 2
            If Labels.Visible Then
                If Horizontal Then
                    e += Labels.Font.DrawingFont.Height
                Else
                    Dim w As Single = 0
                    For Each v As Double In TickValues(len - MinimumOffset - MaximumOffset, New List(Of Double))
                        w = Math.Max(w, MeasureGraphics.MeasureString(Fmt(v), Labels.Font.DrawingFont).Width)
                    Next
                    e += CInt(Math.Ceiling(w)) + 2
                End If
            End If
            If Title.Text <> "" Then e += Title.Font.DrawingFont.Height + 4
            Return e
        End Function

        Private Function Length(R As Rectangle) As Integer
            Return If(Horizontal, R.Width, R.Height) - MinimumOffset - MaximumOffset
        End Function

        Friend Sub PaintGrid(g As Graphics)
            If Not Visible OrElse Not Grid.Visible Then Return
            Dim R As Rectangle = Chart.Plot
            For Each v As Double In TickValues(Length(R), New List(Of Double))
                Dim p As Single = CSng(CalcPos(v))
                If Not Drawable(p) Then Continue For
                If Horizontal Then g.DrawLine(Grid.DrawingPen, p, R.Top, p, R.Bottom) Else g.DrawLine(Grid.DrawingPen, R.Left, p, R.Right, p)
            Next
        End Sub

        Private Sub Tick(g As Graphics, t As TicksPen, v As Double, edge As Integer, dir As Integer)
            Dim p As Single = CSng(CalcPos(v))
            If Not Drawable(p) Then Return
            If Horizontal Then g.DrawLine(t.DrawingPen, p, edge, p, edge + dir * t.Length) Else g.DrawLine(t.DrawingPen, edge, p, edge + dir * t.Length, p)
        End Sub

        Friend Sub PaintAxis(g As Graphics)
            If Not Visible Then Return
            Dim R As Rectangle = Chart.Plot
            Dim dir As Integer = If(Horizontal Xor OtherSide, 1, -1)
            Dim edge As Integer = If(Horizontal, If(OtherSide, R.Top, R.Bottom), If(OtherSide, R.Right, R.Left))
            If AxisPen.Visible Then
                If Horizontal Then g.DrawLine(AxisPen.DrawingPen, R.Left, edge, R.Right, edge) Else g.DrawLine(AxisPen.DrawingPen, edge, R.Top, edge, R.Bottom)
            End If
            Dim minors As New List(Of Double)
            Dim majors As List(Of Double) = TickValues(Length(R), minors)
            If MinorTicks.Visible Then
                For Each v As Double In minors
                    Tick(g, MinorTicks, v, edge, dir)
                Next
            End If
            If Ticks.Visible Then
                For Each v As Double In majors
                    Tick(g, Ticks, v, edge, dir)
                Next
            End If
            Dim off As Integer = edge + dir * (If(Ticks.Visible, Ticks.Length, 0) + 2)
            Dim ext As Single = 0
            If Labels.Visible Then
                For Each v As Double In majors
                    Dim p As Single = CSng(CalcPos(v))
                    If Not Drawable(p) Then Continue For
                    Dim s As String = Fmt(v)
                    If Horizontal Then
                        ext = Labels.Font.DrawingFont.Height
                        Labels.Font.Draw(g, s, p, off, 0.5F, If(dir > 0, 0, 1))
                    Else
                        ext = Math.Max(ext, g.MeasureString(s, Labels.Font.DrawingFont).Width)
                        Labels.Font.Draw(g, s, off, p, If(dir > 0, 0, 1), 0.5F)
                    End If
                Next
            End If
            If Title.Text <> "" Then
                Dim st As GraphicsState = g.Save()
                If Horizontal Then
                    g.TranslateTransform(R.Left, off + dir * (ext + 2))
                Else
                    g.TranslateTransform(off + dir * (ext + 2), If(OtherSide, R.Top, R.Bottom))
                    g.RotateTransform(If(OtherSide, 90, -90))
                End If
                Dim a As Single = CSng(Title.TextAlign) / 2
                Title.Font.Draw(g, Title.Text, If(Horizontal, R.Width, R.Height) * a, 0, a, If(dir > 0 AndAlso Horizontal, 0, 1))
                g.Restore(st)
            End If
        End Sub
    End Class

End Namespace

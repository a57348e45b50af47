' Stand-in for the Steema TeeChart charting library (outside library that can't be had here): pens, fonts, text boxes, drawing surface.
Namespace Steema.TeeChart.Drawing

    Public Structure PointDouble
        Public X As Double
        Public Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Class ChartPen
        Public ReadOnly Property DrawingPen As New Pen(Color.Black)
        Public Property Visible As Boolean = True
        Public Property Color As Color
            Get
                Return DrawingPen.Color
            End Get
            Set(value As Color)
                DrawingPen.Color = value
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return CInt(DrawingPen.Width)
            End Get
            Set(value As Integer)
                DrawingPen.Width = value
            End Set
        End Property
        Public Property Style As DashStyle
            Get
                Return DrawingPen.DashStyle
            End Get
            Set(value As DashStyle)
                DrawingPen.DashStyle = value
            End Set
        End Property
        Friend Sub CopyFrom(p As ChartPen)
            Color = p.Color
            Width = p.Width
            Style = p.Style
            Visible = p.Visible
        End Sub
    End Class

    Public Class ChartBrush
        Public Property Visible As Boolean = True
        Public Property ForegroundColor As Color = Color.Black
    End Class

    Public Class ChartFont
        Public Property Name As String = "Arial"
        Public Property Size As Integer = 8
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Strikeout As Boolean
        Public Property Color As Color = Color.Black
        Public Property Unit As GraphicsUnit = GraphicsUnit.Point
        Private mFont As Font, mKey As Long = -1

        Public ReadOnly Property Style As FontStyle
            Get
                Return If(Bold, FontStyle.Bold, FontStyle.Regular) Or If(Italic, FontStyle.Italic, FontStyle.Regular) Or If(Underline, FontStyle.Underline, FontStyle.Regular) Or If(Strikeout, FontStyle.Strikeout, FontStyle.Regular)
            End Get
        End Property

        Public ReadOnly Property DrawingFont As Font
            Get
                Dim k As Long = Key()
                If k <> mKey Then
                    mFont = New Font(Name, Math.Max(1, Size), Style, Unit)
                    mKey = k
                End If
                Return mFont
            End Get
        End Property

        Friend Function Key() As Long
            Return Hash(Name, Size, CInt(Style), CInt(Unit))
        End Function

        Friend Sub Draw(g As Graphics, s As String, x As Single, y As Single, Optional ax As Single = 0, Optional ay As Single = 0)
            Dim sz As SizeF = g.MeasureString(s, DrawingFont)
            Using b As New SolidBrush(Color)
                g.DrawString(s, DrawingFont, b, x - sz.Width * ax, y - sz.Height * ay)
            End Using
        End Sub
    End Class

    Public Class TextShape
        Public Property Color As Color = Color.White
        Public Property CustomPosition As Boolean
        Public ReadOnly Property Font As New ChartFont
        Public ReadOnly Property Pen As New ChartPen
        Public Property Transparent As Boolean
        Public Property Visible As Boolean = True
    End Class

    Public Class Graphics3D
        Private ReadOnly g As Graphics
        Public ReadOnly Property Font As New ChartFont

        Friend Sub New(g As Graphics)
            Me.g = g
        End Sub

        Public Sub FillRegion(brush As Brush, region As Region)
            g.FillRegion(brush, region)
        End Sub

        Public Sub RotateLabel(x As Integer, y As Integer, text As String, angle As Double)
            Dim st As GraphicsState = g.Save()
            g.TranslateTransform(x, y)
            g.RotateTransform(CSng(-angle))
            Font.Draw(g, text, 0, 0)
            g.Restore(st)
        End Sub

        Public Function TextWidth(text As String) As Single
            Return g.MeasureString(text, Font.DrawingFont).Width
        End Function
    End Class

End Namespace

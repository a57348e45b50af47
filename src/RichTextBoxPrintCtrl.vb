' A RichTextBox that prints: each line in the font, colour and indent of its first character. As in
' the Windows rich edit box, a colour or font set with nothing selected applies to the text put in
' next, and a carriage return starts a new line.
Public Class RichTextBoxPrintCtrl
    Inherits RichTextBox
    Private InColor As Color = Drawing.Color.Black, InFont As Font

    Public Shadows Property SelectionColor As Color
        Get
            Return MyBase.SelectionColor
        End Get
        Set(value As Color)
            InColor = value
            MyBase.SelectionColor = value
        End Set
    End Property

    Public Shadows Property SelectionFont As Font
        Get
            Return MyBase.SelectionFont
        End Get
        Set(value As Font)
            InFont = value
            MyBase.SelectionFont = value
        End Set
    End Property

    Public Overrides Property SelectedText As String
        Get
            Return MyBase.SelectedText
        End Get
        Set(value As String)
            Dim S As Integer = SelectionStart
            value = value.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            MyBase.SelectedText = value
            [Select](S, value.Length)
            MyBase.SelectionColor = InColor
            If InFont IsNot Nothing Then MyBase.SelectionFont = InFont
            [Select](S + value.Length, 0)
        End Set
    End Property

    Public Sub Print(e As Printing.PrintPageEventArgs)
        Dim Y As Single = e.MarginBounds.Top, P As Integer
        For Each L As String In Lines
            [Select](P, 1)
            Using B As New SolidBrush(SelectionColor)
                e.Graphics.DrawString(L, SelectionFont, B, e.MarginBounds.Left + SelectionIndent, Y)
            End Using
            Y += SelectionFont.GetHeight(e.Graphics)
            P += L.Length + 1
        Next
    End Sub
End Class

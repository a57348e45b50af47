' The symbol legend's text box. As in the Windows rich edit box, a colour or font set with nothing
' selected applies to the text put in next, and a carriage return starts a new line.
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
End Class

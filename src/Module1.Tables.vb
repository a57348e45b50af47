Partial Module Module1
    Private GraphicsPath As String

    ' The Tables pictures: New Bitmap(path) does not map the "\" of AppPath + "\diagrams\..." under Mono, so the path is
    ' kept with this system's separator.
    Public Property GraphicsFile1 As String
        Get
            Return GraphicsPath
        End Get
        Set(value As String)
            GraphicsPath = value.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Set
    End Property

    ' Puts a caption and a text box in row Row of a small form (database options, calculators).
    Function FormRow(F As Form, Caption As String, Row As Integer, Optional W As Integer = 100) As TextBox
        F.Controls.Add(New Label With {.Text = Caption, .Location = New Point(8, 11 + Row * 30), .AutoSize = True})
        FormRow = New TextBox With {.Location = New Point(230, 8 + Row * 30), .Width = W}
        F.Controls.Add(FormRow)
    End Function
End Module

' Placeholders until issue 3 brings the real ones.
Public Class Import1 : Inherits Form : End Class
Partial Module Module1
    Public Sub Open1(FileName As String, Delimiter As String, Skip As Short, Filter As Short) : End Sub
    Public Sub OpenTextFile(FileName As String, Delimiter As String, Skip As Short, Filter As Short) : End Sub
    Public Sub SaveAs1(FileName As String, Filter As Short) : End Sub
End Module

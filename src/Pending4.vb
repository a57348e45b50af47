' Placeholders until issue 4 brings the real ones.
Public Class SearchFor : Inherits Form : End Class
Public Class Sort1 : Inherits Form : End Class
Partial Module Module1
    Public Sub GenSearch1(Mode As Short) : End Sub
End Module

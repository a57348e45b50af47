' Placeholders until issue 5 brings the real ones.
Public Class DefCols : Inherits Form : End Class
Public Class Format1 : Inherits Form : End Class
Public Class Stats1 : Inherits Form : End Class
Public Class Colors1 : Inherits Form : End Class
Public Class Symbols2 : Inherits Form : End Class
Partial Module Module1
    Public Sub ReadGrid() : End Sub
    Public Sub PlaceText() : End Sub
    Public Sub ConvertXYZ() : End Sub
    Public Sub PlaceConvertText() : End Sub
End Module

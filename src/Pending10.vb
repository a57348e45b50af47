' Placeholders until issue 10 brings the real ones.
Public Class Boxoptions1 : Inherits Form : End Class
Public Class Font2 : Inherits Form : End Class
Public Class StrikeSymb1 : Inherits Form : End Class

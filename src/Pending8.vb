' Placeholders until issue 8 brings the real ones.
Public Class XYOpt : Inherits Form : End Class

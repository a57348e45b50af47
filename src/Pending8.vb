' Placeholders until issues 8 and 9 bring the real ones.
Public Class SectOpt1 : Inherits Form : End Class

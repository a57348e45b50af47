' Placeholders until issue 6 brings the real ones.
Public Class ShowPicture1 : Inherits Form : Friend PictureBox1 As New PictureBox : End Class
Public Class dbases : Inherits Form : End Class
Public Class AppDipCalc1 : Inherits Form : End Class
Public Class TrueDepth1 : Inherits Form : End Class
Public Class Webconn : Inherits Form : End Class
Public Class AboutBox1 : Inherits Form : End Class
Partial Module Module1
    Public Sub GetLIcenseInfo() : End Sub
End Module

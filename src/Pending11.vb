' Placeholders until issue 11 brings the real ones.
Public Class ResizePlot1 : Inherits Form : End Class
Public Class SetTicks1 : Inherits Form : End Class
Public Class SymbLeg1 : Inherits Form : Friend RichTextBoxPrintCtrl1 As New RichTextBox : End Class

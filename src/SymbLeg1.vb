' Symbol Legend of the section window: Section1.DisplaySymbols writes one line per symbol into the box.
Public Class SymbLeg1
    Inherits Form
    Friend RichTextBoxPrintCtrl1 As New RichTextBoxPrintCtrl With {.Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = Drawing.Color.White}

    Public Sub New()
        Text = "Symbol Legend"
        ClientSize = New Size(320, 400)
        Controls.Add(RichTextBoxPrintCtrl1)
    End Sub
End Class

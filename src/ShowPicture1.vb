' Tables: one reference picture (PictureBox1) at its own size, scrolled when larger than the window.
Public Class ShowPicture1
    Inherits Form
    Friend PictureBox1 As New PictureBox With {.SizeMode = PictureBoxSizeMode.AutoSize}

    Public Sub New()
        Text = "Tables"
        AutoScroll = True
        Size = New Size(700, 520)
        Controls.Add(PictureBox1)
    End Sub
End Class

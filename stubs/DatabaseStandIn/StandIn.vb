' Stand-in for the database programs and the rock classification wizard the menus start (outside programs that can't be had here)
Module StandIn
    Sub Main()
        Dim window As New Form With {.Text = "Stand-in program", .Width = 600, .Height = 120}
        window.Controls.Add(New Label With {.Text = Application.ExecutablePath, .Dock = DockStyle.Fill})
        Application.Run(window)
    End Sub
End Module

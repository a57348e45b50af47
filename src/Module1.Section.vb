Partial Module Module1
    ' Section window inputs: screen aspect ratio (GetWidth1), the number of colour codes read
    ' (GetColors loops 1..ncol) and the vertical scale code chosen in SectOpt1 ("/2" shrinks, "x2" stretches).
    Public aspratio As Single
    Public ncol As Integer
    Public VertScale1 As String = "/1"
End Module

Module Module2
    ' Column map entries for the hole geometry and the data column.
    Public LengthCol, InclCol, DataCol, BearCol As Short
End Module

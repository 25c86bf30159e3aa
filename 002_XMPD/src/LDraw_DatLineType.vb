''' <summary>
''' Numbers the dat line kinds, from Comment at 0 to OptLine at 5.
''' </summary>
Public Enum LDraw_DatLineType
    Comment = 0
    Subpart = 1
    Line = 2
    Triangle = 3
    Quad = 4
    OptLine = 5
End Enum

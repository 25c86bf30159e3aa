''' <summary>
''' Numbers the color sections from 1 for core colors to 9 for speckle colors, with 0 meaning no
''' section.
''' </summary>
Public Enum LDConfigSection
    LDraw_None_Section = 0
    LDraw_Core_Colors = 1
    LDraw_Transparent_Core_Colors = 2
    LDraw_Glitter_Colors = 3
    LDraw_Milky_Colors = 4
    LDraw_Pearl_Colors = 5
    LDraw_Chrome_Colors = 6
    LDraw_Metal_Core_Colors = 7
    LDraw_Rubber_Colors = 8
    LDraw_Speckle_Colors = 9
End Enum

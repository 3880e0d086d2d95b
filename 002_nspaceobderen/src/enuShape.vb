''' <summary>
''' Shape choices numbered 1 to 3, so no member equals zero.
''' </summary>
Public Enum enuShape
    Square = 1
    Circle = 2
    Triangle = 3
End Enum

''' <summary>
''' Stop-bit counts one to eight; each member's value equals its count.
''' </summary>
Public Enum STOP_BITS As Short
    STOP_BITS_1 = 1
    STOP_BITS_2 = 2
    STOP_BITS_3 = 3
    STOP_BITS_4 = 4
    STOP_BITS_5 = 5
    STOP_BITS_6 = 6
    STOP_BITS_7 = 7
    STOP_BITS_8 = 8
End Enum

''' <summary>
''' Start bits supported by the WS2300
''' </summary>
Public Enum START_BITS As Short
    ''' <summary>
    ''' Each value is the bit count itself, from one through eight.
    ''' </summary>
    START_BITS_1 = 1
    START_BITS_2 = 2
    START_BITS_3 = 3
    START_BITS_4 = 4
    START_BITS_5 = 5
    START_BITS_6 = 6
    START_BITS_7 = 7
    START_BITS_8 = 8
End Enum

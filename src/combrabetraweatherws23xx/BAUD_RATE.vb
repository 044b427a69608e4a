''' <summary>
''' The WS23xx supports a baud rate of 300.
''' The Com ports can support baud rates up to 115200
''' </summary>
Public Enum BAUD_RATE
    ''' <summary>
    ''' Each value is the rate itself, so its integer value gives bits per second.
    ''' </summary>
    BAUD_300 = 300
    BAUD_1200 = 1200
    BAUD_2400 = 2400
    BAUD_4800 = 4800
    BAUD_9600 = 9600
    BAUD_19200 = 19200
    BAUD_38400 = 38400
    BAUD_57600 = 57600
    BAUD_115200 = 115200
End Enum

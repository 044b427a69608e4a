''' <summary>
''' Serial port numbers stored as Short; COM2 to COM4 auto-number 2 to 4.
''' </summary>
Public Enum COMM_PORT As Short
    COM_PORT_NONE = 0
    COM1 = 1
    COM2
    COM3
    COM4
End Enum

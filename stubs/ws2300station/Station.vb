''' <summary>
''' Stand-in for a WS-2300 console on a serial line, for running WeatherConnector without the
''' device. It opens a pseudo-terminal, keeps the slave open itself and links it as ./COM1 (or
''' the name given), which Mono's SerialPort opens for PortName "COM1". It answers the
''' connector's protocol over a memory of 4-bit cells loaded from a text file; writes stay.
''' Usage: mono ws2300station.exe memory.txt [COM1]
''' </summary>
Module Station

    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal linkpath As String) As Integer
    Private Declare Function tcgetattr Lib "libc" (ByVal fd As Integer, ByVal termios As IntPtr) As Integer
    Private Declare Function tcsetattr Lib "libc" (ByVal fd As Integer, ByVal actions As Integer, ByVal termios As IntPtr) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal termios As IntPtr)

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100

    ''' <summary>
    ''' One cell a nibble address, &amp;H000 to &amp;HFFF, with room for a 15-byte read past the end.
    ''' </summary>
    Private m_cells(&H1000 + 30) As Byte
    Private m_iAddress As Integer
    Private m_iPosition As Integer

    Function Main(ByVal args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: ws2300station.exe memory.txt [COM1]")
            Return 2
        End If
        LoadMemory(args(0))
        Dim strLink As String = If(args.Length > 1, args(1), "COM1")

        Dim iMaster As Integer = posix_openpt(O_RDWR Or O_NOCTTY)
        If iMaster < 0 OrElse grantpt(iMaster) <> 0 OrElse unlockpt(iMaster) <> 0 Then
            Console.Error.WriteLine("no pseudo-terminal")
            Return 1
        End If
        Dim strSlave As String = Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(iMaster))
        ' Held open for the life of the station, so the master never reads EIO between clients.
        Dim iSlave As Integer = open(strSlave, O_RDWR Or O_NOCTTY)
        Dim pTermios As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(256)
        tcgetattr(iSlave, pTermios)
        cfmakeraw(pTermios)
        tcsetattr(iSlave, 0, pTermios)

        IO.File.Delete(strLink)
        symlink(strSlave, strLink)
        Console.WriteLine("station on " & strLink & " -> " & strSlave)

        Dim bytIn(0) As Byte
        Do While read(iMaster, bytIn, New IntPtr(1)).ToInt32() = 1
            Dim bytOut() As Byte = Answer(bytIn(0))
            write(iMaster, bytOut, New IntPtr(bytOut.Length))
        Loop
        Return 0
    End Function

    ''' <summary>
    ''' Each line: a hex address, then bytes as the connector prints them, byte i holding
    ''' cell(a + 2i) in its low digit and cell(a + 2i + 1) in its high digit. "#" starts a comment.
    ''' </summary>
    Private Sub LoadMemory(ByVal strFile As String)
        For Each strLine As String In IO.File.ReadAllLines(strFile)
            Dim strFields() As String = Split(Trim(Split(strLine, "#")(0)))
            If strFields(0) = "" Then Continue For
            Dim iAddress As Integer = CInt("&H" & strFields(0))
            For iCount As Integer = 1 To strFields.Length - 1
                Dim bytValue As Byte = CByte("&H" & strFields(iCount))
                m_cells(iAddress) = bytValue And &HF
                m_cells(iAddress + 1) = bytValue >> 4
                iAddress += 2
            Next
        Next
    End Sub

    ''' <summary>
    ''' &amp;H06 syncs and starts a new address. &amp;H82 + 4d is address digit d: the first
    ''' (position 0) is always sent as 0, positions 1 to 3 form the address, each answered with
    ''' position * 16 + d. &amp;HC2 + 4n reads n bytes, framed by an acknowledgement and a checksum;
    ''' &amp;H42 + 4d writes d to the next cell.
    ''' </summary>
    Private Function Answer(ByVal bytCommand As Byte) As Byte()
        If bytCommand = &H6 Then
            m_iAddress = 0
            m_iPosition = 0
            Return New Byte() {&H2}
        End If
        Dim iDigit As Integer = (bytCommand And &H3F) >> 2
        Select Case bytCommand And &HC3
            Case &H82
                Dim bytAck As Byte = m_iPosition * 16 + iDigit
                If m_iPosition > 0 Then m_iAddress = m_iAddress * 16 + iDigit
                m_iPosition += 1
                Return New Byte() {bytAck}
            Case &HC2
                Dim bytOut(iDigit + 1) As Byte
                bytOut(0) = bytCommand
                For iCount As Integer = 0 To iDigit - 1
                    bytOut(iCount + 1) = m_cells(m_iAddress + 2 * iCount) + 16 * m_cells(m_iAddress + 2 * iCount + 1)
                    bytOut(iDigit + 1) = (CInt(bytOut(iDigit + 1)) + bytOut(iCount + 1)) And &HFF
                Next
                Return bytOut
            Case &H42
                m_cells(m_iAddress) = iDigit
                m_iAddress += 1
                Return New Byte() {bytCommand}
        End Select
        Return New Byte() {}
    End Function
End Module

''' <summary>
''' Talks to a weather station over a serial port and turns its replies into readings, timestamps
''' and status flags. The public properties and Clear methods call WeatherCommand, which picks a
''' command, asks SendCommand for a fixed number of reply bytes and decodes them into numbers, dates
''' or flags. The replies arrive as two-digit hex strings. SendCommand first syncs by repeating the
''' init command until the station answers 2, then sends the command code one nibble at a time and
''' checks each echo before it reads or writes data; Transact moves the single bytes. The SerialPort
''' and its stream are shared state: the first command opens them, and setting a port property to a
''' new value closes them (Parity closes on any set), so the next command reopens them with the
''' current settings. Clearing a minimum or maximum first reads the current value and then writes it
''' back offset by 0.1.
''' </summary>
Public Class WeatherConnector

    ''' <summary>
    ''' Reply byte to the init command that means the station is in sync. WeatherCommand returns it
    ''' as Hex text "2", and SendCommand converts that string back with CShort to compare it with
    ''' this value.
    ''' </summary>
    Private Const GOOD_ACK As Short = &H2

    ''' <summary>
    ''' Leaves every setting at its field default (COM1, 2400 baud, 8 data bits, 1 stop bit, no
    ''' parity). No port is opened until the first command.
    ''' </summary>
    Public sub New()
        
    End sub
    ''' <summary>
    ''' Only the port name is chosen here; the other settings keep their defaults, and the first
    ''' WeatherCommand call still opens the port.
    ''' </summary>
    Public Sub New(port as COMM_PORT )
        m_iPort = Port
    End Sub

    ''' <summary>
    ''' Runs one station command and returns a string array whose length and layout depend on the
    ''' command. Write commands return a single empty string, and a command with no case below
    ''' returns the one-element array holding "". Reads go through SendCommand, so most cases decode
    ''' two-character uppercase hex strings, one per reply byte, in station order.
    ''' </summary>
    Public Function WeatherCommand(ByRef iCommand As WEATHER_COMMAND) As String()
        Dim strReturn(0) As String
        strReturn(0) = ""

        ' The port is opened here as well as in SendCommand, because COMMAND_INIT skips
        ' SendCommand and still needs an open port.
        If Not m_comPort.IsOpen Then
            OpenPort()
        End If

        Select Case iCommand
            ' Init goes straight through Transact rather than SendCommand, because SendCommand
            ' calls this case to sync and would otherwise call itself.
            Case WEATHER_COMMAND.COMMAND_INIT
                Try
                    ' CStr gives the enum's decimal digits, and Transact then parses those digits
                    ' as a hex byte.
                    Dim bytReturn() As Byte = Transact(CStr(iCommand))
                    If bytReturn(0) = GOOD_ACK Then
                        strReturn(0) = Hex(bytReturn(0))
                        Return strReturn
                    End If
                Catch ex As Exception
                End Try

                ' Any other reply byte, or an exception swallowed above such as a failed read,
                ' yields "0", which keeps the sync loop in SendCommand trying.
                strReturn(0) = "0"
                Return strReturn

            Case WEATHER_COMMAND.COMMAND_TIME
                ' Three bytes, joined as byte 2, byte 1 and byte 0 with colons. CShort reads each
                ' pair of digits as decimal.
                Dim strData() As String = SendCommand(iCommand, 3)
                ' Shifts the hour back by five with wraparound: an hour below 5 is first raised by
                ' 24, so "03" gives 27 and then 22, while "14" gives 9. The result loses its
                ' leading zero and reads like "9:30:15".
                If CShort(strData(2)) < 5 Then
                    strData(2) = (CShort(strData(2)) + 24).ToString
                End If
                strData(2) = (CInt(strData(2)) - 5).ToString

                ReDim strReturn(0)
                strReturn(0) = strData(2) & ":" & strData(1) & ":" & strData(0)
                Return strReturn

            Case WEATHER_COMMAND.COMMAND_DATETIME
                ' Each date field spans two bytes: the high digit of one byte is the units and the
                ' low digit of the next byte is the tens. With byte 2 "60", byte 3 "20", byte 4
                ' "41" and byte 5 "02" the fields are 2+1*10 = 12, 6+0*10 = 6 and 4+2*10 = 24,
                ' giving "12/6/24 hh:mm" with byte 1 and byte 0 as the time. Arithmetic binds
                ' before &, so each sum is formed before it is joined.
                Dim strData() As String = SendCommand(iCommand, 6)
                ReDim strReturn(0)
                strReturn(0) = CShort(Left(strData(3), 1)) + _
                    CShort(Right(strData(4), 1)) * 10 & "/" & _
                            CShort(Left(strData(2), 1)) + _
                            CShort(Right(strData(3), 1)) * 10 & "/" & _
                            CShort(Left(strData(4), 1)) + _
                            CShort(Right(strData(5), 1)) * 10 & " " & strData(1) & ":" & strData(0)
                Return strReturn


            Case WEATHER_COMMAND.COMMAND_FORECAST

                ' A single byte returned as is. Its two hex digits, read as decimal by the
                ' callers, match the WEATHER_FORECAST values, for example "11".
                Dim strData() As String = SendCommand(iCommand, 1)
                Return strData


            Case WEATHER_COMMAND.COMMAND_TEMP_INSIDE
                ' Seven bytes hold three values. Each value is read as tens, units and tenths
                ' digits, and 30 is subtracted. The current value comes from byte 1 and the high
                ' digit of byte 0. The minimum comes from the low digit of byte 4 and both digits
                ' of byte 3. The maximum comes from byte 6 and the high digit of byte 5. With byte
                ' 0 "45" and byte 1 "52" the current value is 5*10+2+0.4-30 = 22.4. Digits are
                ' parsed without "&H", so a digit from A to F makes CShort throw.
                Dim strData() As String = SendCommand(iCommand, 7)
                Dim strTemp As String
                strTemp = _
                 CShort(Left(strData(1), 1)) * 10 + CShort(Right(strData(1), 1)) + _
                 CShort(Left(strData(0), 1)) / 10 - 30 & "," & _
                 CShort(Right(strData(4), 1)) * 10 + CShort(Left(strData(3), 1)) + _
                 CShort(Right(strData(3), 1)) / 10 - 30 & "," & _
                 CShort(Left(strData(6), 1)) * 10 + CShort(Right(strData(6), 1)) + _
                 CShort(Left(strData(5), 1)) / 10 - 30
                ' Joining with commas and splitting again gives three numeric strings in the order
                ' current, minimum, maximum.
                Return Split(strTemp, ",")


            Case WEATHER_COMMAND.COMMAND_TEMP_INSIDE_DATETIME_STAMPS
                ' Ten bytes hold two five-byte stamps, each rebuilt as "b3/b2/20b4 b1:b0" (bytes 5
                ' to 9 for the second). Bytes "30","14","25","03","24" give "03/25/2024 14:30".
                ' Element 0 is the PC's own Now, not a station value.
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/20" & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/20" & strData(9) & " " & strData(6) & ":" & strData(5)
                Return Split(strTemp, ",")


            Case WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MIN
                ' Clearing the minimum reads the current value through a second full exchange and
                ' writes it back 0.1 higher in the encoding of BinaryDataCoding. A current value
                ' of 22.4 is sent as "5250".
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_INSIDE)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) + 0.1))
                Return SendCommand(iCommand, , strDataCoded)
            Case WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MAX
                ' Clearing the maximum writes the current value 0.1 lower, so 22.4 becomes 22.3
                ' and is sent as "5230".
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_INSIDE)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) - 0.1))
                Return SendCommand(iCommand, , strDataCoded)
            Case WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE
                ' Same byte layout as the inside reading, but each digit is parsed with "&H", so A
                ' to F are read as 10 to 15 instead of throwing.
                Dim strData() As String = SendCommand(iCommand, 7)
                Dim strTemp As String
                strTemp = _
                 CShort("&H" & Left(strData(1), 1)) * 10 + CShort("&H" & Right(strData(1), 1)) + _
                 CShort("&H" & Left(strData(0), 1)) / 10 - 30 & "," & _
                 CShort("&H" & Right(strData(4), 1)) * 10 + CShort("&H" & Left(strData(3), 1)) + _
                 CShort("&H" & Right(strData(3), 1)) / 10 - 30 & "," & _
                 CShort("&H" & Left(strData(6), 1)) * 10 + CShort("&H" & Right(strData(6), 1)) + _
                 CShort("&H" & Left(strData(5), 1)) / 10 - 30
                Return Split(strTemp, ",")


            Case WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE_DATETIME_STAMPS
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/20" & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/20" & strData(9) & " " & strData(6) & ":" & strData(5)
                Return Split(strTemp, ",")

            Case WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MIN
                ' Same +0.1 / -0.1 clearing scheme as for the inside temperature, based on the
                ' outside reading.
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) + 0.1))
                Return SendCommand(iCommand, , strDataCoded)
            Case WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MAX
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) - 0.1))
                Return SendCommand(iCommand, , strDataCoded)
            Case WEATHER_COMMAND.COMMAND_WIND_CHILL
                ' Same layout as the outside reading, plus a fourth element that is "1" when the
                ' low digit of byte 0 is 0 and "0" otherwise. WeatherWindChill treats "1" as a
                ' valid reading.
                Dim strData() As String = SendCommand(iCommand, 7)
                Dim strTemp As String
                strTemp = _
                 CShort("&H" & Left(strData(1), 1)) * 10 + CShort("&H" & Right(strData(1), 1)) + _
                 CShort("&H" & Left(strData(0), 1)) / 10 - 30 & "," & _
                 CShort("&H" & Right(strData(4), 1)) * 10 + CShort("&H" & Left(strData(3), 1)) + _
                 CShort("&H" & Right(strData(3), 1)) / 10 - 30 & "," & _
                 CShort("&H" & Left(strData(6), 1)) * 10 + CShort("&H" & Right(strData(6), 1)) + _
                 CShort("&H" & Left(strData(5), 1)) / 10 - 30 & "," & _
                 IIf(CShort("&H" & Right(strData(0), 1)) = 0, 1, 0).ToString
                Return Split(strTemp, ",")

            Case WEATHER_COMMAND.COMMAND_WIND_CHILL_DATETIME_STAMPS
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                ' Unlike the inside and outside stamps, the century comes from the PC clock: the
                ' first two digits of Now.Year are placed before the two-digit year byte.
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/" & Now.Year.ToString.Substring(0, 2) & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/" & Now.Year.ToString.Substring(0, 2) & strData(9) & " " & strData(6) & ":" & strData(5) & "," & _
                "1"
                ' Both rebuilt stamps are converted to Date only as a test. If either conversion
                ' fails, element 3, which is preset to "1", becomes "0", and WeatherWindChill then
                ' reports a bad status.
                strData = Split(strTemp, ",")
                Try
                    Dim dtmCheck = CType(strData(1), Date)
                    dtmCheck = CType(strData(2), Date)
                Catch ex As Exception
                    strData(3) = "0"
                    'if the start time is invalid, then set valid flag false
                End Try
                Return strData

            Case WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MIN
                ' Uses the same +0.1 / -0.1 clearing scheme, based on element 0 of the wind chill
                ' reading.
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_WIND_CHILL)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) + 0.1))
                Return SendCommand(iCommand, , strDataCoded)

            Case WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MAX
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_WIND_CHILL)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) - 0.1))
                Return SendCommand(iCommand, , strDataCoded)
            Case WEATHER_COMMAND.COMMAND_DEW_POINT
                ' Like the outside reading, but each value adds a hundredths digit. The current
                ' value takes tens and units from byte 1 and tenths and hundredths from byte 0.
                ' The minimum takes the low digit of byte 4, both digits of byte 3 and the high
                ' digit of byte 2. The maximum takes byte 6 and both digits of byte 5. With byte 0
                ' "43" and byte 1 "52" the current value is 50+2+0.4+0.03-30 = 22.43.
                Dim strData() As String = SendCommand(iCommand, 7)
                Dim strTemp As String
                strTemp = _
                 CShort("&H" & Left(strData(1), 1)) * 10 + CShort("&H" & Right(strData(1), 1)) + _
                 CShort("&H" & Left(strData(0), 1)) / 10 + CShort("&H" & Right(strData(0), 1)) / 100 - 30 & "," & _
                 CShort("&H" & Right(strData(4), 1)) * 10 + CShort("&H" & Left(strData(3), 1)) + _
                 CShort("&H" & Right(strData(3), 1)) / 10 + CShort("&H" & Left(strData(2), 1)) / 100 - 30 & "," & _
                 CShort("&H" & Left(strData(6), 1)) * 10 + CShort("&H" & Right(strData(6), 1)) + _
                 CShort("&H" & Left(strData(5), 1)) / 10 + CShort("&H" & Right(strData(5), 1)) / 100 - 30
                Return Split(strTemp, ",")

            Case WEATHER_COMMAND.COMMAND_DEW_POINT_DATETIME_STAMPS
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/" & Now.Year.ToString.Substring(0, 2) & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/" & Now.Year.ToString.Substring(0, 2) & strData(9) & " " & strData(6) & ":" & strData(5)
                ' Uses the century taken from Now.Year, as the wind chill stamps do, but adds no
                ' validity flag.
                Return Split(strTemp, ",")
            Case WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MIN
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_DEW_POINT)
                ' The reading keeps its hundredths, so 22.34 is written as 22.44 ("5244").
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) + 0.1))
                Return SendCommand(iCommand, , strDataCoded)

            Case WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MAX
                Dim strData() As String = WeatherCommand(WEATHER_COMMAND.COMMAND_DEW_POINT)
                Dim strDataCoded As String = BinaryDataCoding(CSng(CDbl(strData(0)) - 0.1))
                Return SendCommand(iCommand, , strDataCoded)
                
            Case WEATHER_COMMAND.COMMAND_HUMIDITY_INSIDE
                ' Three bytes returned as they are. The property reads them with CShort as
                ' decimal, so "45" gives 45, in the order current, minimum, maximum.
                Dim strData() As String = SendCommand(iCommand, 3)
                Return strData
            Case WEATHER_COMMAND.COMMAND_HUMIDITY_INSIDE_DATETIME_STAMPS
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/" & Now.Year.ToString.Substring(0, 2) & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/" & Now.Year.ToString.Substring(0, 2) & strData(9) & " " & strData(6) & ":" & strData(5)
                Return Split(strTemp, ",")
            Case WEATHER_COMMAND.COMMAND_HUMIDITY_OUTSIDE
                Dim strData() As String = SendCommand(iCommand, 3)
                Return strData
            Case WEATHER_COMMAND.COMMAND_HUMIDITY_OUTSIDE_DATETIME_STAMPS
                Dim strData() As String = SendCommand(iCommand, 10)
                Dim strTemp As String
                strTemp = _
                Now() & "," & _
                strData(3) & "/" & strData(2) & "/" & Now.Year.ToString.Substring(0, 2) & strData(4) & " " & strData(1) & ":" & strData(0) & "," & _
                strData(8) & "/" & strData(7) & "/" & Now.Year.ToString.Substring(0, 2) & strData(9) & " " & strData(6) & ":" & strData(5)
                Return Split(strTemp, ",")

            Case WEATHER_COMMAND.COMMAND_RAINFALL_24HRS
                ' Bytes 2, 1 and 0 form a six-digit decimal count of hundredths, which is divided
                ' by 100 and by 25.4 and rounded to three places. "00","12","70" give 1270, then
                ' 12.70, then 0.500. Bytes 3 to 5 form the second value the same way. CShort
                ' overflows above 32767.
                Dim strData() As String = SendCommand(iCommand, 10)
                Return Split(FormatNumber(CShort(strData(2) & strData(1) & strData(0)) / 100 / 25.4, 3) & "," & _
                FormatNumber(CShort(strData(5) & strData(4) & strData(3)) / 100 / 25.4, 3), ",")
            Case WEATHER_COMMAND.COMMAND_RAINFALL_TOTAL
                ' The total is built from bytes 0 to 2 as above but with CInt, so larger counts
                ' fit. A stamp "b6/b5/YYb7 b4:b3" follows, with the century taken from Now.Year.
                Dim strData() As String = SendCommand(iCommand, 8)
                Return Split(FormatNumber(CInt(strData(2) & strData(1) & strData(0)) / 100 / 25.4, 3) & "," & _
                strData(6) & "/" & strData(5) & "/" & Now.Year.ToString.Substring(0, 2) & strData(7) & " " & strData(4) & ":" & strData(3), ",")

            Case WEATHER_COMMAND.COMMAND_RAINFALL_1HR
                ' Two amounts come from bytes 0 to 2 and 3 to 5, then a stamp from bytes 6 to 10.
                ' WeatherRainfall reads them as last hour, maximum for one hour and the time of
                ' that maximum.
                Dim strData() As String = SendCommand(iCommand, 11)
                Return Split(FormatNumber(CShort(strData(2) & strData(1) & strData(0)) / 100 / 25.4, 3) & "," & _
                FormatNumber(CShort(strData(5) & strData(4) & strData(3)) / 100 / 25.4, 3) & "," & _
                strData(9) & "/" & strData(8) & "/" & Now.Year.ToString.Substring(0, 2) & strData(10) & " " & strData(7) & ":" & strData(6), ",")

            Case WEATHER_COMMAND.COMMAND_BAROMETER
                ' Thirteen bytes are requested, but only bytes 5 and 6 are decoded.
                Dim strData() As String = SendCommand(iCommand, 13)
                ReDim Preserve strReturn(0)
                ' The reading is byte 6 and the high digit of byte 5 as whole units, with the
                ' low digit of byte 5 as tenths. A leading digit above 4 means below 1000,
                ' e.g. "98" and "72" give 987.2 and then 29.15. Otherwise "1" is prefixed,
                ' e.g. "01" and "32" give 1013.2 and then 29.92.
                If CShort(Left(strData(6), 1)) > 4 Then
                    strReturn(0) = FormatNumber(CSng(strData(6) & Left(strData(5), 1) & "." & Right(strData(5), 1)) / 33.865307486631, 2)
                Else 'german 1000hp barometer
                    strReturn(0) = FormatNumber(CSng("1" & strData(6) & Left(strData(5), 1) & "." & Right(strData(5), 1)) / 33.865307486631, 2)
                End If
                Return strReturn

            Case WEATHER_COMMAND.COMMAND_WIND_SPEED_AND_DIRECTION
                ' Six bytes. The speed is a 12-bit count of tenths: the low digit of byte 2 times
                ' 256 plus byte 1 as a hex number. So byte 2 "31" and byte 1 "2C" give
                ' 1*256+2*16+12 = 300, which is 30.0.
                Dim strData() As String = SendCommand(iCommand, 6)
                ' Splitting the placeholder names only sizes the array to eight slots; every slot
                ' is overwritten below.
                strReturn = Split("s,d1,d2,d3,d4,d5,d6,status", ",")
                strReturn(0) = ((CShort("&H" & Right(strData(2), 1)) * 256 + _
                                CShort("&H" & Left(strData(1), 1)) * 16 + _
                                       CShort("&H" & Right(strData(1), 1))) / 10).ToString
                ' The speed is then multiplied by 3.2808399*3600/5286, so 30.0 becomes about
                ' 67.03.
                strReturn(0) = (CDbl(strReturn(0)) * 3.2808399 * 60 * 60 / 5286).ToString
                ' Each direction is one digit times 22.5 in ConvertDirection. The current
                ' direction is the high digit of byte 2. The five history values are the low then
                ' high digit of byte 3, the low then high digit of byte 4, and the low digit of
                ' byte 5. Byte 2 "31" gives a current direction of 3*22.5 = 67.5.
                strReturn(1) = ConvertDirection(Left(strData(2), 1)).ToString
                strReturn(2) = ConvertDirection(Right(strData(3), 1)).ToString
                strReturn(3) = ConvertDirection(Left(strData(3), 1)).ToString
                strReturn(4) = ConvertDirection(Right(strData(4), 1)).ToString
                strReturn(5) = ConvertDirection(Left(strData(4), 1)).ToString
                strReturn(6) = ConvertDirection(Right(strData(5), 1)).ToString
                strReturn(7) = (IIf(CShort("&H" & strData(0)) = 0, 1, 0)).ToString 'if wind speed or wind direction is dashed, then this value is false

                Return strReturn

            Case WEATHER_COMMAND.COMMAND_STATION_STATUS
                ' Only the first digit of byte 0 and the digits of bytes 1 and 2 are used.
                Dim strData() As String = SendCommand(iCommand, 3)
                ReDim Preserve strReturn(1)

                ' Maps the high digit of byte 0 to a link code: "0" to 0, "F" to 1, "3" to 2 and
                ' any other digit to 3.
                Select Case strData(0).Substring(0, 1)
                    Case "0"
                        strReturn(0) = "0"
                    Case "F"
                        strReturn(0) = "1"
                    Case "3"
                        strReturn(0) = "2"
                    Case Else
                        strReturn(0) = "3"
                End Select
                ' By precedence this is the high digit of byte 1 plus five times the low digit of
                ' byte 2 (the *10/2), rounded to a whole number. "4x" and "x3" give 4+15 = 19.
                strReturn(1) = FormatNumber(CShort("&H" & Left(strData(1), 1)) + CShort("&H" & Right(strData(2), 1)) * 10 / 2, 0)
                Return strReturn

            Case WEATHER_COMMAND.COMMAND_WEATHER_ALARMS
                ' Eight raw alarm bytes, decoded nibble by nibble in WeatherAudibleAlarmActive and
                ' WeatherAlarmsStatusAndState.
                Dim strData() As String = SendCommand(iCommand, 8)
                Return strData

        End Select
        ' Reached only by commands with no case above; returns the one-element array holding ""
        ' that was set at the start.
        Return strReturn
    End Function

    ''' <summary>
    ''' Sends the minimum clear, the maximum clear, or both with the minimum first, each through
    ''' WeatherCommand, which reads the current value before writing. Every shown path returns True;
    ''' communication failures come out as exceptions from SendCommand. A value matching no case
    ''' sends nothing.
    ''' </summary>
    Public Function ClearInsideTempMinMax(Optional ByRef iValuesToClear As WEATHER_VALUES_TO_CLEAR = WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX) As Boolean
        Select Case iValuesToClear
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MIN)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MAX)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MIN)
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_INSIDE_TEMP_MAX)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as ClearInsideTempMinMax, applied to the outside temperature commands.
    ''' </summary>
    Public Function ClearOutsideTempMinMax(Optional ByRef iValuesToClear As WEATHER_VALUES_TO_CLEAR = WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX) As Boolean
        Select Case iValuesToClear
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MIN)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MAX)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MIN)
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_OUTSIDE_TEMP_MAX)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as ClearInsideTempMinMax, applied to the wind chill commands.
    ''' </summary>
    Public Function ClearWindChillMinMax(Optional ByRef iValuesToClear As WEATHER_VALUES_TO_CLEAR = WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX) As Boolean
        Select Case iValuesToClear
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MIN)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MAX)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MIN)
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_WIND_CHILL_MAX)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as ClearInsideTempMinMax, applied to the dew point commands.
    ''' </summary>
    Public Function ClearDewPointMinMax(Optional ByRef iValuesToClear As WEATHER_VALUES_TO_CLEAR = WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX) As Boolean
        Select Case iValuesToClear
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MIN)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MAX)
            Case WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MIN)
                WeatherCommand(WEATHER_COMMAND.COMMAND_CLEAR_DEW_POINT_MAX)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' A new value closes the open port, and OpenPort applies the new name on the next command.
    ''' Setting the same value keeps the connection.
    ''' </summary>
    Public Property CommPort() As COMM_PORT
        Get
            Return m_iPort
        End Get
        Set(ByVal value As COMM_PORT)
            If value <> m_iPort Then
                ClosePort()
            End If
            m_iPort = value
        End Set
    End Property


    ''' <summary>
    ''' A different rate closes the port so that the next OpenPort applies it.
    ''' </summary>
    Public Property BaudRate() As BAUD_RATE
        Get
            Return m_lBaud
        End Get
        Set(ByVal Value As BAUD_RATE)
            If Value <> m_lBaud Then
                ClosePort()
            End If
            m_lBaud = Value
        End Set
    End Property


    ''' <summary>
    ''' OpenPort assigns this value to SerialPort.DataBits, and a change closes the port.
    ''' </summary>
    Public Property StartBits() As START_BITS
        Get
            Return m_iStartBits
        End Get
        Set(ByVal Value As START_BITS)
            If Value <> m_iStartBits Then
                ClosePort()
            End If
            m_iStartBits = Value
        End Set
    End Property

    ''' <summary>
    ''' A different value closes the port so that the next OpenPort applies it.
    ''' </summary>
    Public Property StopBits() As STOP_BITS
        Get
            Return m_iStopBits
        End Get
        Set(ByVal Value As STOP_BITS)
            If Value <> m_iStopBits Then
                ClosePort()
            End If
            m_iStopBits = Value
        End Set
    End Property

    ''' <summary>
    ''' Closes the port on every set, even when the value is unchanged. In OpenPort, True selects
    ''' Mark parity and False selects None.
    ''' </summary>
    Public Property Parity() As Boolean
        Get
            Return m_bParity
        End Get
        Set(ByVal Value As Boolean)
            ClosePort()
            m_bParity = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts the shifted time string such as "9:30:15" with CType; a string that cannot be
    ''' parsed throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property WeatherTime() As Date
        Get
            Return CType(WeatherCommand(WEATHER_COMMAND.COMMAND_TIME)(0), Date)
        End Get
    End Property
    Public ReadOnly Property WeatherDateTime() As Date
        Get
            ' The date string is parsed with CType, so its field order is read by the current
            ' culture's rules.
            Return CType(WeatherCommand(WEATHER_COMMAND.COMMAND_DATETIME)(0), Date)
        End Get
    End Property

    ''' <summary>
    ''' The forecast byte's hex digits are read as a decimal number, so "01", "11" and "21" all give
    ''' "Overcast". Any other value, such as "03", gives "Unknown", and a digit from A to F makes
    ''' CInt throw.
    ''' </summary>
    Public ReadOnly Property WeatherForecast() As String
        Get
            Select Case CInt(WeatherCommand(WEATHER_COMMAND.COMMAND_FORECAST)(0))
                Case WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_DOWN, WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_STEADY, WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_UP
                    Return "Clear"
                Case WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_DOWN, WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_STEADY, WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_UP
                    Return "Overcast"
                Case WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_DOWN, WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_STEADY, WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_UP
                    Return "Rain"
                Case Else
                    Return "Unknown"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Makes two station exchanges: first the values, converted to Fahrenheit, then the stamps. The
    ''' current stamp is the PC's time when the stamps were read. The status is always set to good,
    ''' because failures come out as exceptions instead.
    ''' </summary>
    Public ReadOnly Property WeatherInsideTemperature() As WEATHER_TEMPERATURE
        Get
            Dim strReturn As String()
            Dim WeatherTemperature As WEATHER_TEMPERATURE

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_INSIDE)
            WeatherTemperature.CurrentTemperature = CelsiusToFahrenheit(strReturn(0))
            WeatherTemperature.MinimumTemperature = CelsiusToFahrenheit(strReturn(1))
            WeatherTemperature.MaximumTemperature = CelsiusToFahrenheit(strReturn(2))

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_INSIDE_DATETIME_STAMPS)
            WeatherTemperature.CurrentTimestamp = CType(strReturn(0), Date)
            WeatherTemperature.MinimumTimestamp = CType(strReturn(1), Date)
            WeatherTemperature.MaximumTimestamp = CType(strReturn(2), Date)
            WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherTemperature
        End Get
    End Property

    ''' <summary>
    ''' Same two-exchange read as WeatherInsideTemperature, using the outside commands.
    ''' </summary>
    Public ReadOnly Property WeatherOutsideTemperature() As WEATHER_TEMPERATURE
        Get
            Dim strReturn As String()
            Dim WeatherTemperature As WEATHER_TEMPERATURE

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE)
            WeatherTemperature.CurrentTemperature = CelsiusToFahrenheit(strReturn(0))
            WeatherTemperature.MinimumTemperature = CelsiusToFahrenheit(strReturn(1))
            WeatherTemperature.MaximumTemperature = CelsiusToFahrenheit(strReturn(2))

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE_DATETIME_STAMPS)
            WeatherTemperature.CurrentTimestamp = CType(strReturn(0), Date)
            WeatherTemperature.MinimumTimestamp = CType(strReturn(1), Date)
            WeatherTemperature.MaximumTimestamp = CType(strReturn(2), Date)
            WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherTemperature
        End Get
    End Property

    ''' <summary>
    ''' Reads the stamps only when the reading's flag in element 3 is 1, and sets a good status only
    ''' when the stamp flag is also 1. On a bad status the other fields keep their default values.
    ''' </summary>
    Public ReadOnly Property WeatherWindChill() As WEATHER_TEMPERATURE
        Get
            Dim strReturn As String()
            Dim WeatherTemperature As WEATHER_TEMPERATURE

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_WIND_CHILL)
            If CShort(strReturn(3)) = 1 Then
                WeatherTemperature.CurrentTemperature = CelsiusToFahrenheit(strReturn(0))
                WeatherTemperature.MinimumTemperature = CelsiusToFahrenheit(strReturn(1))
                WeatherTemperature.MaximumTemperature = CelsiusToFahrenheit(strReturn(2))

                strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_WIND_CHILL_DATETIME_STAMPS)
                If CShort(strReturn(3)) = 1 Then
                    WeatherTemperature.CurrentTimestamp = CType(strReturn(0), Date)
                    WeatherTemperature.MinimumTimestamp = CType(strReturn(1), Date)
                    WeatherTemperature.MaximumTimestamp = CType(strReturn(2), Date)
                    WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
                Else
                    WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_BAD
                End If
            Else
                WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_BAD
            End If
            Return WeatherTemperature
        End Get
    End Property

    ''' <summary>
    ''' Same two-exchange read as WeatherInsideTemperature. The values keep their hundredths until
    ''' CelsiusToFahrenheit rounds them.
    ''' </summary>
    Public ReadOnly Property WeatherDewPoint() As WEATHER_TEMPERATURE
        Get
            Dim strReturn As String()
            Dim WeatherTemperature As WEATHER_TEMPERATURE

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_DEW_POINT)
            WeatherTemperature.CurrentTemperature = CelsiusToFahrenheit(strReturn(0))
            WeatherTemperature.MinimumTemperature = CelsiusToFahrenheit(strReturn(1))
            WeatherTemperature.MaximumTemperature = CelsiusToFahrenheit(strReturn(2))

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_DEW_POINT_DATETIME_STAMPS)
            WeatherTemperature.CurrentTimestamp = CType(strReturn(0), Date)
            WeatherTemperature.MinimumTimestamp = CType(strReturn(1), Date)
            WeatherTemperature.MaximumTimestamp = CType(strReturn(2), Date)
            WeatherTemperature.TemperatureResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherTemperature
        End Get
    End Property
    ''' <summary>
    ''' Two exchanges. CShort reads the humidity digit pairs as decimal, so "45" gives 45.
    ''' </summary>
    Public ReadOnly Property WeatherInsideHumidity() As WEATHER_HUMIDITY
        Get
            Dim strReturn As String()
            Dim WeatherHumidity As WEATHER_HUMIDITY

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_HUMIDITY_INSIDE)
            WeatherHumidity.CurrentHumidity = CShort(strReturn(0))
            WeatherHumidity.MinimumHumidity = CShort(strReturn(1))
            WeatherHumidity.MaximumHumidity = CShort(strReturn(2))

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_HUMIDITY_INSIDE_DATETIME_STAMPS)
            WeatherHumidity.CurrentTimestamp = CType(strReturn(0), Date)
            WeatherHumidity.MinimumTimestamp = CType(strReturn(1), Date)
            WeatherHumidity.MaximumTimestamp = CType(strReturn(2), Date)
            WeatherHumidity.HumidityResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherHumidity
        End Get
    End Property
    Public ReadOnly Property WeatherOutsideHumidity() As WEATHER_HUMIDITY
        Get
            Dim strReturn As String()
            Dim WeatherHumidity As WEATHER_HUMIDITY

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_HUMIDITY_OUTSIDE)
            WeatherHumidity.CurrentHumidity = CShort(strReturn(0))
            WeatherHumidity.MinimumHumidity = CShort(strReturn(1))
            WeatherHumidity.MaximumHumidity = CShort(strReturn(2))

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_HUMIDITY_OUTSIDE_DATETIME_STAMPS)
            WeatherHumidity.CurrentTimestamp = CType(strReturn(0), Date)
            WeatherHumidity.MinimumTimestamp = CType(strReturn(1), Date)
            WeatherHumidity.MaximumTimestamp = CType(strReturn(2), Date)
            WeatherHumidity.HumidityResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherHumidity
        End Get
    End Property
    ''' <summary>
    ''' Three exchanges in the order one hour, 24 hours, total. CDate parses the rebuilt date
    ''' strings, so the current culture decides how they are read.
    ''' </summary>
    Public ReadOnly Property WeatherRainfall() As WEATHER_RAINFALL
        Get
            Dim strReturn As String()
            Dim WeatherPrecipitation As WEATHER_RAINFALL

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_RAINFALL_1HR)
            WeatherPrecipitation.RainfallLastHour = CDbl(strReturn(0))
            WeatherPrecipitation.MaximumRainfallForOneHour = CDbl(strReturn(1))
            WeatherPrecipitation.MaximumRainfallForOneHourTimestamp = CDate(strReturn(2))

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_RAINFALL_24HRS)
            WeatherPrecipitation.RainfallLast24Hours = CDbl(strReturn(0))
            WeatherPrecipitation.MaximumRainfallFor24Hours = CDbl(strReturn(1))

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_RAINFALL_TOTAL)
            WeatherPrecipitation.TotalRainfall = CDbl(strReturn(0))
            WeatherPrecipitation.TotalRainfallSinceTimestamp = CDate(strReturn(1))
            WeatherPrecipitation.RainfallResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherPrecipitation
        End Get
    End Property
    ''' <summary>
    ''' The pressure comes from COMMAND_BAROMETER and the tendency from the tens digit of the
    ''' forecast value: 0 steady, 1 rising, 2 falling. For example "21" gives "Falling".
    ''' </summary>
    Public ReadOnly Property WeatherBarometer() As WEATHER_BAROMETER
        Get
            Dim Barometer As WEATHER_BAROMETER

            Barometer.CurrentBarometricPressure = CSng(WeatherCommand(WEATHER_COMMAND.COMMAND_BAROMETER)(0))

            Select Case CInt(WeatherCommand(WEATHER_COMMAND.COMMAND_FORECAST)(0))
                Case WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_DOWN, WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_DOWN, WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_DOWN
                    Barometer.CurrentBarometricTendency = "Falling"
                Case WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_STEADY, WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_STEADY, WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_STEADY
                    Barometer.CurrentBarometricTendency = "Steady"
                Case WEATHER_FORECAST.FORECAST_CLEAR_TENDENCY_UP, WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_UP, WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_UP
                    Barometer.CurrentBarometricTendency = "Rising"
                Case Else
                    Barometer.CurrentBarometricTendency = "unknown"
            End Select

            Barometer.BarometerResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return Barometer
        End Get
    End Property

    ''' <summary>
    ''' Fills the fields only when element 7 is "1", which happens when byte 0 of the reply was
    ''' zero. Otherwise only the bad status is set.
    ''' </summary>
    Public ReadOnly Property WeatherWindspeedAndDirection() As WEATHER_WIND
        Get
            Dim strReturn As String()
            Dim WeatherWind As WEATHER_WIND

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_WIND_SPEED_AND_DIRECTION)
            If CShort(strReturn(7)) = 1 Then
                WeatherWind.CurrentWindspeed = CSng(strReturn(0))
                WeatherWind.CurrentWindDirection = CSng(strReturn(1))

                WeatherWind.DirectionHistory1 = CSng(strReturn(2))
                WeatherWind.DirectionHistory2 = CSng(strReturn(3))
                WeatherWind.DirectionHistory3 = CSng(strReturn(4))
                WeatherWind.DirectionHistory4 = CSng(strReturn(5))
                WeatherWind.DirectionHistory5 = CSng(strReturn(6))

                WeatherWind.WindResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Else
                WeatherWind.WindResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_BAD
            End If
            Return WeatherWind
        End Get
    End Property

    ''' <summary>
    ''' Both fields are parsed from strings formatted by WeatherCommand: the link code 0 to 3 and
    ''' the computed seconds.
    ''' </summary>
    Public ReadOnly Property WeatherStationStatus() As WEATHER_STATION_STATUS
        Get
            Dim strReturn As String()
            Dim StationStatus As WEATHER_STATION_STATUS

            strReturn = Me.WeatherCommand(WEATHER_COMMAND.COMMAND_STATION_STATUS)
            StationStatus.TransmitterToStationConnectionType = CShort(strReturn(0))
            StationStatus.SecondsTillNextDataset = CShort(strReturn(1))

            StationStatus.StationResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return StationStatus
        End Get
    End Property

    ''' <summary>
    ''' Reads the high digit of byte 3 of the alarm reply and masks it with ALARM_AUDIBLE_ALARM.
    ''' When no bit matches, the Get ends without a Return and yields False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property WeatherAudibleAlarmActive() As Boolean
        Get
            Dim iMask As Integer
            Dim strReturn As String() = WeatherCommand(WEATHER_COMMAND.COMMAND_WEATHER_ALARMS)
            iMask = CInt("&H" & strReturn(3).Substring(0, 1))
            If (iMask And WEATHER_ALARMS_STATE.ALARM_AUDIBLE_ALARM) > 0 Then 'a4 
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each status and state is one hex digit of the eight alarm bytes: Substring(1) takes the low
    ''' digit and Substring(0, 1) the high digit of a two-character byte string. Byte 4 is not read.
    ''' </summary>
    Public ReadOnly Property WeatherAlarmsStatusAndState() As WEATHER_ALARMS
        Get
            Dim strReturn As String()
            Dim iWeatherAlarmAdvisoryAlarmStatus As Integer
            Dim iWeatherAlarmTempAlarmStatus As Integer
            Dim iWeatherAlarmRainAlarmStatus As Integer
            Dim iWeatherAlarmWindAlarmStatus As Integer
            Dim iWeatherAlarmDewPointAlarmStatus As Integer
            Dim iWeatherAlarmHumidityAlarmStatus As Integer
            Dim iWeatherAlarmBarometerAlarmStatus As Integer

            Dim iWeatherAlarmAdvisoryAlarmState As Integer
            Dim iWeatherAlarmTempAlarmState As Integer
            Dim iWeatherAlarmRainAlarmState As Integer
            Dim iWeatherAlarmWindAlarmState As Integer
            Dim iWeatherAlarmDewPointAlarmState As Integer
            Dim iWeatherAlarmHumidityAlarmState As Integer
            Dim iWeatherAlarmBarometerAlarmState As Integer

            Dim WeatherAlarms As WEATHER_ALARMS

            strReturn = WeatherCommand(WEATHER_COMMAND.COMMAND_WEATHER_ALARMS)
            iWeatherAlarmAdvisoryAlarmStatus = CInt("&H" & strReturn(0).Substring(1))
            iWeatherAlarmTempAlarmStatus = CInt("&H" & strReturn(1).Substring(1))
            iWeatherAlarmRainAlarmStatus = CInt("&H" & strReturn(2).Substring(0, 1))
            iWeatherAlarmWindAlarmStatus = CInt("&H" & strReturn(3).Substring(1))

            iWeatherAlarmDewPointAlarmStatus = CInt("&H" & strReturn(1).Substring(0, 1))
            iWeatherAlarmHumidityAlarmStatus = CInt("&H" & strReturn(2).Substring(1))
            iWeatherAlarmBarometerAlarmStatus = CInt("&H" & strReturn(0).Substring(0, 1))
            iWeatherAlarmAdvisoryAlarmState = CInt("&H" & strReturn(3).Substring(0, 1))

            iWeatherAlarmTempAlarmState = CInt("&H" & strReturn(7).Substring(0, 1))
            iWeatherAlarmRainAlarmState = CInt("&H" & strReturn(6).Substring(1))
            iWeatherAlarmWindAlarmState = CInt("&H" & strReturn(6).Substring(0, 1))
            iWeatherAlarmDewPointAlarmState = CInt("&H" & strReturn(5).Substring(1))

            iWeatherAlarmHumidityAlarmState = CInt("&H" & strReturn(5).Substring(0, 1))
            iWeatherAlarmBarometerAlarmState = CInt("&H" & strReturn(0).Substring(0, 1))

            ' Several output fields share one value: time copies advisory, inside and outside
            ' temperature share one, the three rain fields share one, the three wind fields share
            ' one, wind chill shares dew point, and inside and outside humidity share one.
            WeatherAlarms.WeatherAdvisoryAlarmStatus = CType(iWeatherAlarmAdvisoryAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.WeatherAdvisoryAlarmState = CType(iWeatherAlarmAdvisoryAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.TimeAlarmStatus = CType(iWeatherAlarmAdvisoryAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.TimeAlarmState = CType(iWeatherAlarmAdvisoryAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.InsideTempAlarmStatus = CType(iWeatherAlarmTempAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.InsideTempAlarmState = CType(iWeatherAlarmTempAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.OutsideTempAlarmStatus = CType(iWeatherAlarmTempAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.OutsideTempAlarmState = CType(iWeatherAlarmTempAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.Rain1HrAlarmStatus = CType(iWeatherAlarmRainAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.Rain1HrAlarmState = CType(iWeatherAlarmRainAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.Rain24HrsAlarmStatus = CType(iWeatherAlarmRainAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.Rain24HrsAlarmState = CType(iWeatherAlarmRainAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.RainAlarmStatus = CType(iWeatherAlarmRainAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.RainAlarmState = CType(iWeatherAlarmRainAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.WindAlarmStatus = CType(iWeatherAlarmWindAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.WindAlarmState = CType(iWeatherAlarmWindAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.WindspeedAlarmStatus = CType(iWeatherAlarmWindAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.WindspeedAlarmState = CType(iWeatherAlarmWindAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.WindDirectionAlarmStatus = CType(iWeatherAlarmWindAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.WindDirectionAlarmState = CType(iWeatherAlarmWindAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.WindChillAlarmStatus = CType(iWeatherAlarmDewPointAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.WindChillAlarmState = CType(iWeatherAlarmDewPointAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.DewPointAlarmStatus = CType(iWeatherAlarmDewPointAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.DewPointAlarmState = CType(iWeatherAlarmDewPointAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.InsideHumidityAlarmStatus = CType(iWeatherAlarmHumidityAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.InsideHumidityAlarmState = CType(iWeatherAlarmHumidityAlarmState, WEATHER_ALARMS_STATE)
            WeatherAlarms.OutsideHumidityAlarmStatus = CType(iWeatherAlarmHumidityAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.OutsideHumidityAlarmState = CType(iWeatherAlarmHumidityAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.BarometerAlarmStatus = CType(iWeatherAlarmBarometerAlarmStatus, WEATHER_ALARMS_STATUS)
            WeatherAlarms.BarometerAlarmState = CType(iWeatherAlarmBarometerAlarmState, WEATHER_ALARMS_STATE)

            WeatherAlarms.AlarmsResultStatus = WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD
            Return WeatherAlarms
        End Get
    End Property

    ''' <summary>
    ''' Runs one full exchange: sync, send the command code, then either read iResponseLength bytes
    ''' or write the digits of sWriteValues. A read returns one two-character uppercase hex string
    ''' per byte, with byte 5 as "05". A write returns {""}. iResponseLength can be at most 15,
    ''' because the request byte 0xC2 + 4 * length must fit in a byte.
    ''' </summary>
    Private Function SendCommand(ByRef iCommand As WEATHER_COMMAND, Optional ByRef iResponseLength As Short = 0, Optional ByRef sWriteValues As String = "") As String()
        
        ' Seeded with 0 so the retry loop runs at least once. The loop ends once element 0 is
        ' nonzero: a read sets it to 1, and a write leaves the last command echo, whose high digit
        ' is at least 1.
        Dim bytReturn() As Byte = {0}
        Dim iCount As Short
        Dim bytData As Short
        Dim strCommand As String
        ' Counts failed sync tries over every pass of the outer loop and is never reset, so the
        ' eleventh failed init in the whole call raises "unable to sync".
        Dim sngTimeout As Single
        Dim strReturn() As String = {""}

        Do While bytReturn(0) = 0
            Try
                If Not m_comPort.IsOpen Then
                    OpenPort()
                End If
                ' Waits 100 ms between tries. WeatherCommand(COMMAND_INIT) returns "2" on success
                ' and "0" otherwise.
                Do While CShort(Me.WeatherCommand(WEATHER_COMMAND.COMMAND_INIT)(0)) <> GOOD_ACK
                    sngTimeout = sngTimeout + 1
                    If sngTimeout > 10 Then
                        Throw (New Exception("unable to sync"))
                    Else
                        Threading.Thread.Sleep(100)
                    End If
                Loop

                strCommand = Hex(iCommand)
                ' The station must answer this byte with 0. A nonzero reply converts to True and
                ' throws, which makes the catch below restart the exchange.
                If Me.Transact("82")(0) Then Throw (New Exception("invalid command sync response"))

                ' Pads the code to three hex digits, so 6 becomes "006" and three digits are
                ' always sent.
                strCommand = New String("0", 3 - (strCommand.Length)) & strCommand

                ' Each digit goes out as 0x82 + 4 * digit, so 3 is sent as 0x8E.
                For iCount = 1 To strCommand.Length
                    bytData = CShort("&H" & Mid(strCommand, iCount, 1))
                    bytReturn = Me.Transact(NibbleEncode(bytData, "82"))
                    ' The echo must have the digit's position (1 to 3) as its high hex digit and
                    ' the digit itself as its low one, for example 0x13 for a 3 sent first. A
                    ' mismatch throws and the exchange restarts.
                    If Not CShort(Left(Hex(bytReturn(0)), 1)) = iCount Or Not CShort("&H" & Right(Hex(bytReturn(0)), 1)) = bytData Then Throw New Exception("checksum failure")
                Next

                If sWriteValues = "" And iResponseLength > 0 Then 'send read command
                    ' Asks for the reply length as 0xC2 + 4 * length, so 3 bytes are requested
                    ' with 0xCE. Transact reads two extra bytes and drops the first and the last.
                    bytReturn = Me.Transact(Me.NibbleEncode(iResponseLength, "C2"), iResponseLength)
                    If Not bytReturn.Length = iResponseLength Then
                        Throw New Exception("data received size invalid")
                    End If
                    ReDim Preserve strReturn(iResponseLength - 1)
                    For iCount = 0 To bytReturn.Length - 1
                        strReturn(iCount) = New String("0", 2 - Len(Hex(bytReturn(iCount)))) & Hex(bytReturn(iCount))
                    Next
                    bytReturn(0) = 1 'get out of do-loop
                Else
                    Me.Transact("42")
                    ' After the 0x42 lead byte, digits go out from last to first as 0x42 + 4 *
                    ' digit, so "5250" is sent as 0x42, 0x56, 0x4A, 0x56. Replies are read but not
                    ' checked.
                    For iCount = Len(sWriteValues) To 1 Step -1
                        Me.Transact(Me.NibbleEncode(CShort(Mid(sWriteValues, iCount, 1)), "42"))
                    Next
                End If

            Catch ex As IO.IOException
                ' An I/O error on the port ends the call at once without a retry.
                Throw (New Exception("Unable to communicate with the weather station", ex))
            Catch ex As Exception
                ' Any other failure, such as a checksum or size mismatch, zeroes the flag so the
                ' loop starts again from the sync step. Only the sync failure is passed on,
                ' wrapped with the same message as I/O errors.
                bytReturn(0) = 0
                If ex.Message = "unable to sync" Then
                    Throw (New Exception("Unable to communicate with the weather station", ex))
                End If
            End Try
        Loop
        Return strReturn
    End Function

    ''' <summary>
    ''' Writes one byte given as hex text, so "82" is written as 130, then reads the replies. With
    ''' iNumBytes 0 it reads one byte and returns it. With n it reads n + 2 bytes and returns only
    ''' the middle n, so n = 3 reads five bytes and keeps reads 2 to 4. Each read waits up to the
    ''' one-second ReadTimeout set in OpenPort.
    ''' </summary>
    Private Function Transact(ByRef StringByte As String, Optional ByVal iNumBytes As Integer = 0) As Byte()
        Dim byteValue As Byte
        Dim bytReturn() As Byte = {0}
        Dim iIterations As Short
        ' Starts from an empty array that grows by one slot per kept byte.
        Array.Resize(bytReturn, 0)

        If Not iNumBytes = 0 Then
            iNumBytes = iNumBytes + 2
        Else
            iNumBytes = 1
        End If
        byteValue = CShort("&H" & StringByte)
        m_comStream.WriteByte(byteValue)


        For iIterations = 1 To iNumBytes
            byteValue = m_comStream.ReadByte
            ' And binds tighter than Or, so the test reads: single-byte mode, or a read strictly
            ' between the first and the last.
            If iNumBytes = 1 Or iIterations > 1 And iIterations < iNumBytes Then
                ReDim Preserve bytReturn((bytReturn.Length))
                bytReturn(bytReturn.Length - 1) = byteValue
            End If
        Next
        Return bytReturn
    End Function
    ''' <summary>
    ''' Builds a command byte as base + 4 * value in hex, so "C2" with 13 gives "F6". A total above
    ''' "FF" would not fit the byte that Transact writes.
    ''' </summary>
    Private Function NibbleEncode(ByRef iValue As Short, ByRef strBase As String) As String
        strBase = "&H" & strBase
        NibbleEncode = Hex(CDbl(strBase) + 4 * iValue)
    End Function

    ''' <summary>
    ''' Encodes a reading as four decimal digits: add 30, round to two places, left-pad to five
    ''' characters and drop the point. -25.3 gives 4.70, then "04.70", then "0470". Values of 70 or
    ''' more produce six characters, which makes the padding count negative and throws.
    ''' </summary>
    Private Function BinaryDataCoding(ByRef sngDecimalValue As Single) As String
        BinaryDataCoding = FormatNumber(sngDecimalValue + 30, 2)
        BinaryDataCoding = New String("0", 5 - Len(BinaryDataCoding)) & BinaryDataCoding
        BinaryDataCoding = Replace(BinaryDataCoding, ".", "")
    End Function

    ''' <summary>
    ''' Applies *1.8 + 32 and rounds to two places with FormatNumber, with a leading zero and no
    ''' parentheses. The formatted string is converted back to Single on return, so 22.4 gives
    ''' 72.32.
    ''' </summary>
    Private Function CelsiusToFahrenheit(ByRef strCelsius As String) As Single
        CelsiusToFahrenheit = FormatNumber(CDbl(strCelsius) * 1.8 + 32, 2, TriState.True, TriState.False, TriState.UseDefault)
    End Function

    ''' <summary>
    ''' Turns one direction digit into degrees at 22.5 per step: "3" gives 67.5, and a non-numeric
    ''' digit such as "C" is first parsed as hex, giving 12 and then 270.
    ''' </summary>
    Private Function ConvertDirection(ByRef StringByte As String) As Single
        If Not IsNumeric(StringByte) Then StringByte = CShort("&H" & StringByte)
        ConvertDirection = CShort(StringByte) * 22.5  'must convert once more to wanted direction
    End Function
    ''' <summary>
    ''' Applies the stored settings to the shared SerialPort, opens it and keeps its BaseStream,
    ''' which Transact reads and writes directly. The port name is the COMM_PORT member's name, so
    ''' COM1 gives "COM1".
    ''' </summary>
    Private Sub OpenPort()

        Dim intComPortParity As System.IO.Ports.Parity

        ' True maps to Mark parity and False to None; no other parity mode can be chosen.
        If m_bParity Then
            intComPortParity = IO.Ports.Parity.Mark
        Else
            intComPortParity = IO.Ports.Parity.None
        End If

        With m_comPort
            .BaudRate = m_lBaud
            .Parity = intComPortParity
            .DataBits = m_iStartBits
            .StopBits = m_iStopBits
            .DtrEnable = True 'enable power to tranceiver
            .RtsEnable = False  'pull RTS down to provide logical zero
            .PortName = m_iPort.ToString.Trim
            .Open()
            .DtrEnable = False 'disable power to tranceiver
            .RtsEnable = True 'pull RTS up to avoid collission
        End With
        m_comStream = m_comPort.BaseStream
        ' One-second limit for each ReadByte call in Transact.
        m_comStream.ReadTimeout = 1000

    End Sub

    ''' <summary>
    ''' Closes the stream and then the port, so the next command sees IsOpen as False and calls
    ''' OpenPort with the current settings. Before the first open, both checks fail and nothing is
    ''' closed.
    ''' </summary>
    Private Sub ClosePort()

        If m_comStream IsNot Nothing Then m_comStream.Close()
        If m_comPort.IsOpen Then m_comPort.Close()

    End Sub

#Region "variables"
    ''' <summary>
    ''' Created once and reused: ClosePort closes it and OpenPort reopens the same object.
    ''' </summary>
    Private m_comPort As New IO.Ports.SerialPort
    ''' <summary>
    ''' Set only in OpenPort; all byte traffic in Transact goes through it.
    ''' </summary>
    Private m_comStream As IO.Stream
    Private m_iPort As COMM_PORT = COMM_PORT.COM1
    Private m_lBaud As BAUD_RATE = BAUD_RATE.BAUD_2400
    Private m_iStopBits As STOP_BITS = STOP_BITS.STOP_BITS_1
    Private m_iStartBits As START_BITS = START_BITS.START_BITS_8
    Private m_bParity As Boolean = False
#End Region

#Region "enums and structures"

    'weather station outside conditions forcast
    Private Enum WEATHER_FORECAST As Integer
        ''' <summary>
        ''' The tens digit gives the tendency (0 steady, 1 up, 2 down) and the units digit the kind
        ''' (0 rain, 1 clouds, 2 clear), matching the forecast byte's two hex digits read as
        ''' decimal; 12, for example, is clear with an upward tendency.
        ''' </summary>
        FORECAST_RAIN_TENDENCY_STEADY = 0
        FORECAST_CLOUDS_TENDENCY_STEADY = WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_STEADY + 1
        FORECAST_CLEAR_TENDENCY_STEADY = WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_STEADY + 1
        FORECAST_RAIN_TENDENCY_UP = 10
        FORECAST_CLOUDS_TENDENCY_UP = WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_UP + 1
        FORECAST_CLEAR_TENDENCY_UP = WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_UP + 1
        FORECAST_RAIN_TENDENCY_DOWN = 20
        FORECAST_CLOUDS_TENDENCY_DOWN = WEATHER_FORECAST.FORECAST_RAIN_TENDENCY_DOWN + 1
        FORECAST_CLEAR_TENDENCY_DOWN = WEATHER_FORECAST.FORECAST_CLOUDS_TENDENCY_DOWN + 1
    End Enum

#End Region

End Class

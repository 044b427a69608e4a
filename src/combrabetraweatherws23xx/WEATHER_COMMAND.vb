''' <summary>
''' Values are decimal forms of the Memory addresses noted on some members, for example 0x0346 is
''' 838 and 0x03FB is 1019.
''' </summary>
Public Enum WEATHER_COMMAND

    ''' <summary>
    ''' response indicates that the serial port is operating properly at the given data rate, and that
    ''' the console type is WS-2300 Series. If the response is different, then one or more of the following
    ''' are wrong: given baud rate, connection, serial port. 
    ''' </summary>
    COMMAND_INIT = 6

    ''' <summary>
    ''' The command to retrieve the current weather status time.
    ''' </summary>
    COMMAND_TIME = 512

    ''' <summary>
    ''' Command to get the current weather status date time.
    ''' </summary>
    COMMAND_DATETIME = 571

    ''' <summary>
    ''' Command to show the current forecast
    ''' </summary>
    COMMAND_FORECAST = 619

    ''' <summary>
    ''' Command to show the current temperature inside.
    ''' Memory:	0x0346    
    ''' </summary>
    COMMAND_TEMP_INSIDE = 838

    ''' <summary>
    ''' Command to show the current temperature stamps inside including min, max and current readings.
    ''' Memory:	0x0354    
    ''' </summary>
    COMMAND_TEMP_INSIDE_DATETIME_STAMPS = 852


    ''' <summary>
    ''' Command to show the minimum temperature inside.
    ''' This command will also reset the current min temp value.
    ''' </summary>
    COMMAND_CLEAR_INSIDE_TEMP_MIN = 842

    ''' <summary>
    ''' Command to show the maximum temperature inside
    ''' </summary>
    COMMAND_CLEAR_INSIDE_TEMP_MAX = 847

    ''' <summary>
    ''' Command to show the current temperature outside.
    ''' </summary>
    COMMAND_TEMP_OUTSIDE = 883

    ''' <summary>
    ''' Command to show the current temperature stamps outside including min, max and current readings.
    ''' </summary>
    COMMAND_TEMP_OUTSIDE_DATETIME_STAMPS = 897

    ''' <summary>
    ''' Command to show the minimum temperature.
    ''' This command will also reset the current min outside temp value.
    ''' </summary>
    COMMAND_CLEAR_OUTSIDE_TEMP_MIN = 887

    ''' <summary>
    ''' Command to show the maximum temperature outside
    ''' </summary>
    COMMAND_CLEAR_OUTSIDE_TEMP_MAX = 892

    ''' <summary>
    ''' Command to show the current wind chill.
    ''' Memory:	0x03A0
    ''' </summary>
    COMMAND_WIND_CHILL = 928

    ''' <summary>
    ''' Command to show the current wind mix, max and timestamps.
    ''' Memory:	0x03AE
    ''' </summary>
    COMMAND_WIND_CHILL_DATETIME_STAMPS = 942

    ''' <summary>
    ''' Command to show the minimum wind chill.
    ''' This command will also reset the current min wind chill value.
    ''' </summary>
    COMMAND_CLEAR_WIND_CHILL_MIN = 932

    ''' <summary>
    ''' Command to show the maximum wind chill
    ''' </summary>
    COMMAND_CLEAR_WIND_CHILL_MAX = 937

    ''' <summary>
    ''' Command to show the current dew point.
    ''' </summary>
    COMMAND_DEW_POINT = 974

    ''' <summary>
    ''' Command to get the min, max and current dew point values including datetime stamps
    ''' </summary>
    COMMAND_DEW_POINT_DATETIME_STAMPS = 988

    ''' <summary>
    ''' Command to get the minimum dew point value. 
    ''' This will also clear the min value.
    ''' </summary>
    COMMAND_CLEAR_DEW_POINT_MIN = 978

    ''' <summary>
    ''' Command to get the maximum dew point value.
    ''' This will also clear the max value.
    ''' </summary>
    COMMAND_CLEAR_DEW_POINT_MAX = 983

    ''' <summary>
    ''' Command to get the current inside humidity
    ''' Memory:	0x03FB
    ''' </summary>
    COMMAND_HUMIDITY_INSIDE = 1019

    ''' <summary>
    ''' Command to get the current inside humidity datetime stamps.
    ''' Memory:	0x0401
    ''' </summary>
    COMMAND_HUMIDITY_INSIDE_DATETIME_STAMPS = 1025

    ''' <summary>
    ''' Command to get the current outside humidity
    ''' Memory:	0x0419
    ''' </summary>
    COMMAND_HUMIDITY_OUTSIDE = 1049

    ''' <summary>
    ''' Command to get the current outside humidity datetime stamps.
    ''' Memory:	0x041F
    ''' </summary>
    COMMAND_HUMIDITY_OUTSIDE_DATETIME_STAMPS = 1055

    ''' <summary>
    ''' Command to get the rainfall in the last 24 hours
    ''' </summary>
    COMMAND_RAINFALL_24HRS = 1175

    ''' <summary>
    ''' Command to get the rainfall in the last hour.
    ''' </summary>
    COMMAND_RAINFALL_1HR = 1204

    ''' <summary>
    ''' Command to get the total rainfall
    ''' </summary>
    COMMAND_RAINFALL_TOTAL = 1234

    ''' <summary>
    ''' Command to get the barometer values including the
    ''' minimum, maximum, tendency, current pressure, altitude
    ''' etc...
    ''' </summary>
    COMMAND_BAROMETER = 1496

    ''' <summary>
    ''' Command to get the current wind speed and direction.
    ''' </summary>
    COMMAND_WIND_SPEED_AND_DIRECTION = 1319

    ''' <summary>
    ''' Retuns the console's status such as time in seconds
    ''' till the next dataset and connection type.
    ''' </summary>
    COMMAND_STATION_STATUS = 1356

    ''' <summary>
    ''' Returns the weather alarms etc...
    ''' </summary>
    COMMAND_WEATHER_ALARMS = 25
End Enum

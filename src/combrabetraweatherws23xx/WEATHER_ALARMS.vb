''' <summary>
''' Enumeration values used by the weather alarm to
''' interpret the results of calculations required to 
''' determine whether an alarm should be raised.
''' </summary>
Public Enum WEATHER_ALARMS_STATUS As Short

    ''' <summary>
    ''' Time alarm status
    ''' </summary>
    ALARM_TIME_ALARM = 1

    ''' <summary>
    ''' Weather advisory alert status
    ''' </summary>
    ALARM_WEATHER_ADVISORY = 2

    ''' <summary>
    ''' Audible alarm status
    ''' </summary>
    ALARM_AUDIBLE_ALARM = 4

    ''' <summary>
    ''' Inside temperature low alarm status
    ''' </summary>
    ALARM_INSIDE_TEMP_LOW = 1

    ''' <summary>
    ''' Inside temperature high alarm status
    ''' </summary>
    ALARM_INSIDE_TEMP_HIGH = 2

    ''' <summary>
    ''' Inside temperature alarm value
    ''' </summary>
    ALARM_INSIDE_TEMP = 3

    ''' <summary>
    ''' Inside humidity low alarm status
    ''' </summary>
    ALARM_INSIDE_HUMIDITY_LOW = 1

    ''' <summary>
    ''' Inside humidity high alarm status
    ''' </summary>
    ALARM_INSIDE_HUMIDITY_HIGH = 2

    ''' <summary>
    ''' Inside humidity alarm value
    ''' </summary>
    ALARM_INSIDE_HUMIDITY = 3

    ''' <summary>
    ''' Outside temperature low alarm status
    ''' </summary>
    ALARM_OUTSIDE_TEMP_LOW = 4

    ''' <summary>
    ''' Outside temperature high alarm status
    ''' </summary>
    ALARM_OUTSIDE_TEMP_HIGH = 8

    ''' <summary>
    ''' Outside temperature alarm value
    ''' </summary>
    ALARM_OUTSIDE_TEMP = 12

    ''' <summary>
    ''' Outside humidity low alarm status
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY_LOW = 4

    ''' <summary>
    ''' Outside humidity high alarm status
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY_HIGH = 8

    ''' <summary>
    ''' Outside humidity alarm value
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY = 12

    ''' <summary>
    ''' Current barometer low alarm status
    ''' </summary>
    ALARM_BAROMETER_LOW = 4

    ''' <summary>
    ''' Current barometer high alarm status
    ''' </summary>
    ALARM_BAROMETER_HIGH = 8

    ''' <summary>
    ''' Current barometer alarm value
    ''' </summary>
    ALARM_BAROMETER = 12

    ''' <summary>
    ''' Windchill low alarm status
    ''' </summary>
    ALARM_WINDCHILL_LOW = 1

    ''' <summary>
    ''' Windchill high alarm status
    ''' </summary>
    ALARM_WINDCHILL_HIGH = 2

    ''' <summary>
    ''' Windchill alarm value
    ''' </summary>
    ALARM_WINDCHILL = 3

    ''' <summary>
    ''' Dew point low alarm value
    ''' </summary>
    ALARM_DEWPOINT_LOW = 4

    ''' <summary>
    ''' Dew point high alarm value
    ''' </summary>
    ALARM_DEWPOINT_HIGH = 8

    ''' <summary>
    ''' Dew point alarm value 
    ''' </summary>
    ALARM_DEWPOINT = 12

    ''' <summary>
    ''' Wind speed low alarm status
    ''' </summary>
    ALARM_WINDSPEED_LOW = 1

    ''' <summary>
    ''' Wind speed high alarm status
    ''' </summary>
    ALARM_WINDSPEED_HIGH = 2

    ''' <summary>
    ''' Wind speed alarm value
    ''' </summary>
    ALARM_WINDSPEED = 3

    ''' <summary>
    ''' Wind direction alarm value
    ''' </summary>
    ALARM_WIND_DIRECTION = 4

    ''' <summary>
    ''' 24 hours rain alarm value
    ''' </summary>
    ALARM_RAID_24HRS = 1

    ''' <summary>
    ''' 1 hour rain alarm value
    ''' </summary>
    ALARM_RAIN_1HR = 2

    ''' <summary>
    ''' Rain alarm value
    ''' </summary>
    ALARM_RAIN = 3

End Enum

''' <summary>
''' This mirrors WEATHER_ALARMS_STATUS member for member and value for value, so the two convert by
''' value without loss; keep both in step when editing.
''' </summary>
Public Enum WEATHER_ALARMS_STATE As Short

    ''' <summary>
    ''' Time alarm low
    ''' </summary>
    ALARM_TIME_ALARM = 1

    ''' <summary>
    ''' Weather advisory alert status
    ''' </summary>
    ALARM_WEATHER_ADVISORY = 2

    ''' <summary>
    ''' Time audible alarm
    ''' </summary>
    ALARM_AUDIBLE_ALARM = 4

    ''' <summary>
    ''' internal temp low alarm state
    ''' </summary>
    ALARM_INSIDE_TEMP_LOW = 1

    ''' <summary>
    ''' internal temp high alarm state
    ''' </summary>
    ALARM_INSIDE_TEMP_HIGH = 2

    ''' <summary>
    ''' internal temp alarm state
    ''' </summary>
    ALARM_INSIDE_TEMP = 3

    ''' <summary>
    ''' internal humidity low alarm state
    ''' </summary>
    ALARM_INSIDE_HUMIDITY_LOW = 1

    ''' <summary>
    ''' internal humidity high alarm state
    ''' </summary>
    ALARM_INSIDE_HUMIDITY_HIGH = 2

    ''' <summary>
    ''' internal humidity alarm state
    ''' </summary>
    ALARM_INSIDE_HUMIDITY = 3

    ''' <summary>
    ''' external temperature low alarm state
    ''' </summary>
    ALARM_OUTSIDE_TEMP_LOW = 4

    ''' <summary>
    ''' external temperature high alarm state
    ''' </summary>
    ALARM_OUTSIDE_TEMP_HIGH = 8

    ''' <summary>
    ''' external temperature alarm state
    ''' </summary>
    ALARM_OUTSIDE_TEMP = 12

    ''' <summary>
    ''' external humidity low alarm state
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY_LOW = 4

    ''' <summary>
    ''' external humidity high alarm state
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY_HIGH = 8

    ''' <summary>
    ''' external humidity alarm state
    ''' </summary>
    ALARM_OUTSIDE_HUMIDITY = 12

    ''' <summary>
    ''' current barometer low alarm state
    ''' </summary>
    ALARM_BAROMETER_LOW = 4

    ''' <summary>
    ''' current barometer high alarm state
    ''' </summary>
    ALARM_BAROMETER_HIGH = 8

    ''' <summary>
    ''' current barometer alarm state
    ''' </summary>
    ALARM_BAROMETER = 12

    ''' <summary>
    ''' windchill low alarm state
    ''' </summary>
    ALARM_WINDCHILL_LOW = 1

    ''' <summary>
    ''' windchill high alarm state
    ''' </summary>
    ALARM_WINDCHILL_HIGH = 2

    ''' <summary>
    ''' windchill alarm state
    ''' </summary>
    ALARM_WINDCHILL = 3

    ''' <summary>
    ''' dew point low alarm state
    ''' </summary>
    ALARM_DEWPOINT_LOW = 4

    ''' <summary>
    ''' dew point high alarm state
    ''' </summary>
    ALARM_DEWPOINT_HIGH = 8

    ''' <summary>
    ''' dew point alarm state
    ''' </summary>
    ALARM_DEWPOINT = 12

    ''' <summary>
    ''' wind speed low alarm state
    ''' </summary>
    ALARM_WINDSPEED_LOW = 1

    ''' <summary>
    ''' wind speed high alarm state
    ''' </summary>
    ALARM_WINDSPEED_HIGH = 2

    ''' <summary>
    ''' wind speed alarm state
    ''' </summary>
    ALARM_WINDSPEED = 3

    ''' <summary>
    ''' wind direction alarm state
    ''' </summary>
    ALARM_WIND_DIRECTION = 4

    ''' <summary>
    ''' 24 hours rain alarm state
    ''' </summary>
    ALARM_RAID_24HRS = 1

    ''' <summary>
    ''' 1 hour rain alarm state
    ''' </summary>
    ALARM_RAIN_1HR = 2

    ''' <summary>
    ''' rain alarm state
    ''' </summary>
    ALARM_RAIN = 3

End Enum

''' <summary>
''' Each alarm has a status field and a state field of matching enums. Every field starts at zero,
''' which names no alarm member, and AlarmsResultStatus starts at BAD.
''' </summary>
Public Structure WEATHER_ALARMS
    ''' <summary>
    ''' Time, advisory and audible use the single bits 1, 2 and 4, so more than one may be set.
    ''' </summary>
    Dim TimeAlarmStatus As WEATHER_ALARMS_STATUS
    Dim TimeAlarmState As WEATHER_ALARMS_STATE

    Dim WeatherAdvisoryAlarmStatus As WEATHER_ALARMS_STATUS
    Dim WeatherAdvisoryAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Inside groups use bits 1 and 2 while outside groups use 4 and 8, so an inside value and an
    ''' outside value never overlap.
    ''' </summary>
    Dim InsideTempAlarmStatus As WEATHER_ALARMS_STATUS
    Dim InsideTempAlarmState As WEATHER_ALARMS_STATE

    Dim InsideHumidityAlarmStatus As WEATHER_ALARMS_STATUS
    Dim InsideHumidityAlarmState As WEATHER_ALARMS_STATE

    Dim OutsideTempAlarmStatus As WEATHER_ALARMS_STATUS
    Dim OutsideTempAlarmState As WEATHER_ALARMS_STATE

    Dim OutsideHumidityAlarmStatus As WEATHER_ALARMS_STATUS
    Dim OutsideHumidityAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Barometer uses 4, 8 and 12, the same bits as the outside groups.
    ''' </summary>
    Dim BarometerAlarmStatus As WEATHER_ALARMS_STATUS
    Dim BarometerAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Wind chill uses 1, 2 and 3 while dew point uses 4, 8 and 12, so they do not overlap.
    ''' </summary>
    Dim WindChillAlarmStatus As WEATHER_ALARMS_STATUS
    Dim WindChillAlarmState As WEATHER_ALARMS_STATE

    Dim DewPointAlarmStatus As WEATHER_ALARMS_STATUS
    Dim DewPointAlarmState As WEATHER_ALARMS_STATE

    Dim WindAlarmStatus As WEATHER_ALARMS_STATUS
    Dim WindAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Wind speed uses 1, 2 and 3 and direction uses 4, and no member covers speed and direction
    ''' together.
    ''' </summary>
    Dim WindspeedAlarmStatus As WEATHER_ALARMS_STATUS
    Dim WindspeedAlarmState As WEATHER_ALARMS_STATE

    Dim WindDirectionAlarmStatus As WEATHER_ALARMS_STATUS
    Dim WindDirectionAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Rain is 3, which is ALARM_RAID_24HRS (1) Or ALARM_RAIN_1HR (2).
    ''' </summary>
    Dim RainAlarmStatus As WEATHER_ALARMS_STATUS
    Dim RainAlarmState As WEATHER_ALARMS_STATE

    Dim Rain24HrsAlarmStatus As WEATHER_ALARMS_STATUS
    Dim Rain24HrsAlarmState As WEATHER_ALARMS_STATE

    Dim Rain1HrAlarmStatus As WEATHER_ALARMS_STATUS
    Dim Rain1HrAlarmState As WEATHER_ALARMS_STATE

    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim AlarmsResultStatus As WEATHER_RESULT_STATUS

End Structure

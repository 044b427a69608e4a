''' <summary>
''' Good or bad flag in each weather result structure; unset fields default to bad (zero).
''' </summary>
Public Enum WEATHER_RESULT_STATUS As Short
    WEATHER_RESULT_STATUS_BAD = 0
    WEATHER_RESULT_STATUS_GOOD = 1

End Enum

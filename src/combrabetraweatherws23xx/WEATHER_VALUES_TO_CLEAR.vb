''' <summary>
''' Which stored extremes to clear: minimum is 0, maximum 1, both 2.
''' </summary>
Public Enum WEATHER_VALUES_TO_CLEAR As Short
    WEATHER_TYPE_MIN = 0
    WEATHER_TYPE_MAX
    WEATHER_TYPE_MIN_AND_MAX
End Enum

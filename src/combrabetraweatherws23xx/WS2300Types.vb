''' <summary>
''' Represents a temperature object with min, max and current values.
''' </summary>
Public Structure WEATHER_TEMPERATURE
    ''' <summary>
    ''' Each reading pairs with the timestamp of the same prefix below.
    ''' </summary>
    Dim CurrentTemperature As Single
    Dim MinimumTemperature As Single
    Dim MaximumTemperature As Single

    ''' <summary>
    ''' Unfilled Date fields hold Date.MinValue rather than any missing marker, so check the status
    ''' before trusting them.
    ''' </summary>
    Dim CurrentTimestamp As Date
    Dim MinimumTimestamp As Date
    Dim MaximumTimestamp As Date

    ''' <summary>
    ''' This defaults to zero, which is BAD, so a new structure counts as unusable until the reader
    ''' sets GOOD.
    ''' </summary>
    Dim TemperatureResultStatus As WEATHER_RESULT_STATUS
End Structure

''' <summary>
''' Represents the humidity in the weather station.
''' </summary>
Public Structure WEATHER_HUMIDITY
    ''' <summary>
    ''' Humidity is held as whole numbers, so a fractional value is rounded when converted to Short.
    ''' </summary>
    Dim CurrentHumidity As Short
    Dim MinimumHumidity As Short
    Dim MaximumHumidity As Short

    ''' <summary>
    ''' Unset stamps hold Date.MinValue, as in the temperature structure.
    ''' </summary>
    Dim CurrentTimestamp As Date
    Dim MinimumTimestamp As Date
    Dim MaximumTimestamp As Date
    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim HumidityResultStatus As WEATHER_RESULT_STATUS
End Structure

''' <summary>
''' Amounts are Double, unlike the Single used elsewhere. Only the one hour maximum and the total
''' carry a timestamp, and the 24 hour maximum has none. The status defaults to BAD when the
''' structure is new.
''' </summary>
Public Structure WEATHER_RAINFALL
    ''' <summary>
    ''' The rainfall since the last hour.
    ''' </summary>
    Dim RainfallLastHour As Double
    ''' <summary>
    ''' The rainfall in milimetres since the last 24 hours.
    ''' </summary>
    Dim RainfallLast24Hours As Double

    ''' <summary>
    ''' The total rain fall in milimetres.
    ''' </summary>
    Dim TotalRainfall As Double

    ''' <summary>
    ''' The highest recorded rainfall hourly.
    ''' </summary>
    Dim MaximumRainfallForOneHour As Double

    ''' <summary>
    ''' The highest recorded rainfall for the last 24 hours.
    ''' </summary>
    Dim MaximumRainfallFor24Hours As Double

    ''' <summary>
    ''' The time of the max rainfall for the hour.
    ''' </summary>
    Dim MaximumRainfallForOneHourTimestamp As Date

    ''' <summary>
    ''' The timestamp of the total rainfall.
    ''' </summary>
    Dim TotalRainfallSinceTimestamp As Date
    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim RainfallResultStatus As WEATHER_RESULT_STATUS
End Structure

''' <summary>
''' Represent the wind strcuture for the weather station
''' </summary>
Public Structure WEATHER_WIND
    ''' <summary>
    ''' The current wind speed.
    ''' </summary>
    Dim CurrentWindspeed As Single

    ''' <summary>
    ''' The current wind direction.
    ''' </summary>
    Dim CurrentWindDirection As Single

    ''' <summary>
    ''' Direction history 1
    ''' </summary>
    Dim DirectionHistory1 As Single

    ''' <summary>
    ''' Direction history 2
    ''' </summary>
    Dim DirectionHistory2 As Single

    ''' <summary>
    ''' Direction history 3
    ''' </summary>
    Dim DirectionHistory3 As Single

    ''' <summary>
    ''' Direction history 4
    ''' </summary>
    Dim DirectionHistory4 As Single

    ''' <summary>
    ''' Direction history 5
    ''' </summary>
    Dim DirectionHistory5 As Single
    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim WindResultStatus As WEATHER_RESULT_STATUS
End Structure

''' <summary>
''' Represents the barometer values including the current
''' barometric pressure and the barometer tendency.
''' </summary>
Public Structure WEATHER_BAROMETER
    ''' <summary>
    ''' Pressure and tendency share the status below, so a BAD status covers both.
    ''' </summary>
    Dim CurrentBarometricPressure As Single
    ''' <summary>
    ''' Tendency is text, so a new structure holds Nothing here rather than an empty string; test
    ''' for Nothing before use.
    ''' </summary>
    Dim CurrentBarometricTendency As String

    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim BarometerResultStatus As WEATHER_RESULT_STATUS

End Structure

''' <summary>
''' Represents the stations status such as connection type
''' and time in seconds till the next data set will arrive.
''' </summary>
Public Structure WEATHER_STATION_STATUS

    ''' <summary>
    ''' Defines the connection type between the transmitter
    ''' and the weather station.
    ''' </summary>
    Dim TransmitterToStationConnectionType As WEATHER_CONNECTION_TYPE

    ''' <summary>
    ''' The time in seconds till the next dataset will arrive.
    ''' </summary>
    Dim SecondsTillNextDataset As Short

    ''' <summary>
    ''' Defines whether the result has returned a result of good or bad.
    ''' Good means that the result yielded accurate data whereas bad means
    ''' that the calculation was unable to yield accurate data and that means
    ''' that nothing can be gleaned from this result.
    ''' </summary>
    Dim StationResultStatus As WEATHER_RESULT_STATUS
End Structure

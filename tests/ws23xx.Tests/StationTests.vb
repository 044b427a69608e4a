<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The station jobs through WeatherConnector, against the stand-in on COM2 with the sample
''' memory; variants start their own stand-in on COM4 with lines that change the sample.
''' </summary>
Public Class StationTests
    Implements IClassFixture(Of StationOnCom2)

    Private ReadOnly m_oWeather As New WeatherConnector(COMM_PORT.COM2)

    <Fact>
    Public Sub TimeAndDate()
        ' Only the time of day of WeatherTime is checked. WeatherDateTime is compared whole and
        ' carries no seconds, so the 5 seconds seen in WeatherTime are absent from it.
        Assert.Equal(New TimeSpan(9, 14, 5), m_oWeather.WeatherTime.TimeOfDay)
        Assert.Equal(#12/16/2026 9:14:00 AM#, m_oWeather.WeatherDateTime)
    End Sub

    <Fact>
    Public Sub ForecastAndBarometerBelow1000hPa()
        Assert.Equal("Clear", m_oWeather.WeatherForecast)
        Dim wb As WEATHER_BAROMETER = m_oWeather.WeatherBarometer
        ' The expected pressure is a Single literal and is compared exactly, so the value read
        ' must round to the same Single.
        Assert.Equal(29.15F, wb.CurrentBarometricPressure)
        Assert.Equal("Rising", wb.CurrentBarometricTendency)
    End Sub

    <Fact>
    Public Sub ForecastAndBarometerFrom1000hPa()
        Using New Station("COM4", "26B 21", "5D8 00 00 00 00 00 32 01")
            Dim oWeather As New WeatherConnector(COMM_PORT.COM4)
            Assert.Equal("Overcast", oWeather.WeatherForecast)
            Dim wb As WEATHER_BAROMETER = oWeather.WeatherBarometer
            Assert.Equal(29.92F, wb.CurrentBarometricPressure)
            Assert.Equal("Falling", wb.CurrentBarometricTendency)
        End Using
    End Sub

    <Fact>
    Public Sub InsideAndOutsideTemperature()
        Dim it As WEATHER_TEMPERATURE = m_oWeather.WeatherInsideTemperature
        Assert.Equal({72.14F, 65.66F, 77.18F}, {it.CurrentTemperature, it.MinimumTemperature, it.MaximumTemperature})
        Assert.Equal({#12/15/2026 6:30:00 AM#, #12/16/2026 2:05:00 PM#}, {it.MinimumTimestamp, it.MaximumTimestamp})
        Dim ot As WEATHER_TEMPERATURE = m_oWeather.WeatherOutsideTemperature
        Assert.Equal({42.08F, 27.68F, 53.42F}, {ot.CurrentTemperature, ot.MinimumTemperature, ot.MaximumTemperature})
        Assert.Equal({#12/16/2026 5:15:00 AM#, #12/15/2026 1:30:00 PM#}, {ot.MinimumTimestamp, ot.MaximumTimestamp})
        Assert.Equal(WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD, ot.TemperatureResultStatus)
    End Sub

    <Fact>
    Public Sub WindChill()
        Dim wc As WEATHER_TEMPERATURE = m_oWeather.WeatherWindChill
        Assert.Equal(WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD, wc.TemperatureResultStatus)
        Assert.Equal({37.58F, 23.0F, 50.36F}, {wc.CurrentTemperature, wc.MinimumTemperature, wc.MaximumTemperature})
        Assert.Equal(#12/16/2026 5:20:00 AM#, wc.MinimumTimestamp)
        ' One overwritten byte makes the wind chill read report BAD. The asserted 0 shows the
        ' current value is then zeroed, not read.
        Using New Station("COM4", "3A0 11")
            wc = New WeatherConnector(COMM_PORT.COM4).WeatherWindChill
            Assert.Equal(WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_BAD, wc.TemperatureResultStatus)
            Assert.Equal(0.0F, wc.CurrentTemperature)
        End Using
    End Sub

    <Fact>
    Public Sub DewPoint()
        Dim dp As WEATHER_TEMPERATURE = m_oWeather.WeatherDewPoint
        Assert.Equal({47.21F, 35.83F, 55.0F}, {dp.CurrentTemperature, dp.MinimumTemperature, dp.MaximumTemperature})
        Assert.Equal(#12/15/2026 3:50:00 PM#, dp.MaximumTimestamp)
    End Sub

    <Fact>
    Public Sub Humidity()
        Dim hi As WEATHER_HUMIDITY = m_oWeather.WeatherInsideHumidity
        Assert.Equal(New Short() {45, 38, 52}, {hi.CurrentHumidity, hi.MinimumHumidity, hi.MaximumHumidity})
        Dim ho As WEATHER_HUMIDITY = m_oWeather.WeatherOutsideHumidity
        Assert.Equal(New Short() {78, 65, 91}, {ho.CurrentHumidity, ho.MinimumHumidity, ho.MaximumHumidity})
        Assert.Equal(#12/16/2026 6:25:00 AM#, ho.MaximumTimestamp)
    End Sub

    <Fact>
    Public Sub Rainfall()
        Dim rf As WEATHER_RAINFALL = m_oWeather.WeatherRainfall
        Assert.Equal({0.1, 0.4, 0.486, 2.235, 4.86}, {rf.RainfallLastHour, rf.MaximumRainfallForOneHour, rf.RainfallLast24Hours, rf.MaximumRainfallFor24Hours, rf.TotalRainfall})
        Assert.Equal(#12/14/2026 7:00:00 AM#, rf.MaximumRainfallForOneHourTimestamp)
        Assert.Equal(#12/1/2026 8:00:00 AM#, rf.TotalRainfallSinceTimestamp)
    End Sub

    <Fact>
    Public Sub WindSpeedAndDirection()
        Dim wind As WEATHER_WIND = m_oWeather.WeatherWindspeedAndDirection
        Assert.Equal(WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_GOOD, wind.WindResultStatus)
        ' The speed is compared to 2 decimal places, since it comes back as a Double that need not
        ' equal 9.83 exactly.
        Assert.Equal(9.83, wind.CurrentWindspeed, 2)
        Assert.Equal({112.5F, 22.5F, 45.0F, 67.5F, 90.0F, 112.5F}, {wind.CurrentWindDirection, wind.DirectionHistory1, wind.DirectionHistory2, wind.DirectionHistory3, wind.DirectionHistory4, wind.DirectionHistory5})
        ' With this byte changed, the wind read is BAD and the speed comes back as 0.
        Using New Station("COM4", "527 01")
            wind = New WeatherConnector(COMM_PORT.COM4).WeatherWindspeedAndDirection
            Assert.Equal(WEATHER_RESULT_STATUS.WEATHER_RESULT_STATUS_BAD, wind.WindResultStatus)
            Assert.Equal(0.0F, wind.CurrentWindspeed)
        End Using
    End Sub

    ''' <summary>
    ''' Each case changes only the byte at 54C. The countdown of 18 seconds comes from the untouched
    ''' sample, so it stays the same in every case.
    ''' </summary>
    <Theory>
    <InlineData("00", WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_CABLE)>
    <InlineData("F0", WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_WIRELESS)>
    <InlineData("30", WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_NOT_CONNECTED)>
    <InlineData("50", WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_UNKNOWN)>
    Public Sub StationStatus(ByVal strByte As String, ByVal iType As WEATHER_CONNECTION_TYPE)
        Using New Station("COM4", "54C " & strByte)
            Dim st As WEATHER_STATION_STATUS = New WeatherConnector(COMM_PORT.COM4).WeatherStationStatus
            Assert.Equal(iType, st.TransmitterToStationConnectionType)
            Assert.Equal(18S, st.SecondsTillNextDataset)
        End Using
    End Sub

    <Fact>
    Public Sub AlarmsAndAudibleAlarm()
        Dim alarms As WEATHER_ALARMS = m_oWeather.WeatherAlarmsStatusAndState
        Assert.Equal(WEATHER_ALARMS_STATUS.ALARM_WEATHER_ADVISORY, alarms.WeatherAdvisoryAlarmStatus)
        ' Where no enum member name is asserted, the state or status is compared as its plain
        ' integer value.
        Assert.Equal(6, CInt(alarms.WeatherAdvisoryAlarmState))
        Assert.Equal(5, CInt(alarms.InsideTempAlarmStatus))
        Assert.Equal(WEATHER_ALARMS_STATE.ALARM_OUTSIDE_TEMP_LOW, alarms.OutsideTempAlarmState)
        Assert.Equal(WEATHER_ALARMS_STATUS.ALARM_RAID_24HRS, alarms.RainAlarmStatus)
        Assert.Equal(WEATHER_ALARMS_STATUS.ALARM_WINDSPEED, alarms.WindAlarmStatus)
        Assert.Equal(0, CInt(alarms.WindAlarmState))
        Assert.True(m_oWeather.WeatherAudibleAlarmActive)
        Using New Station("COM4", "019 02 05 10 23")
            Assert.False(New WeatherConnector(COMM_PORT.COM4).WeatherAudibleAlarmActive)
        End Using
    End Sub

    <Fact>
    Public Sub SilentStationFailsToSync()
        Using oStation As New Station("COM4")
            ' SIGSTOP freezes the process, so the COM4 link and pseudo-terminal stay open but
            ' nothing answers the sync byte. The connector gives up and throws a plain Exception.
            ' Dispose can still kill the stopped process.
            oStation.Silence()
            Dim oWeather As New WeatherConnector(COMM_PORT.COM4)
            Dim ex As Exception = Assert.Throws(Of Exception)(Sub() oWeather.WeatherCommand(WEATHER_COMMAND.COMMAND_TIME))
            Assert.Equal("Unable to communicate with the weather station", ex.Message)
        End Using
    End Sub
End Class

''' <summary>
''' Each clear writes a new minimum and maximum from the current reading, its decimals kept, on a
''' stand-in of its own so the readings above keep the sample's values.
''' </summary>
Public Class ClearTests

    <Theory>
    <InlineData("ClearInsideTempMinMax", WEATHER_COMMAND.COMMAND_TEMP_INSIDE, "22.4", "22.2")>
    <InlineData("ClearOutsideTempMinMax", WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE, "5.7", "5.5")>
    <InlineData("ClearWindChillMinMax", WEATHER_COMMAND.COMMAND_WIND_CHILL, "3.2", "3")>
    <InlineData("ClearDewPointMinMax", WEATHER_COMMAND.COMMAND_DEW_POINT, "8.55", "8.35")>
    Public Sub ClearWritesMinimumAndMaximum(ByVal strClear As String, ByVal iRead As WEATHER_COMMAND, ByVal strMinimum As String, ByVal strMaximum As String)
        Using New Station("COM3")
            Dim oWeather As New WeatherConnector(COMM_PORT.COM3)
            ' CallByName calls the clear method named by the case and expects it to return True.
            Assert.True(CallByName(oWeather, strClear, CallType.Method))
            Dim strData() As String = oWeather.WeatherCommand(iRead)
            ' Fields 1 and 2 of the raw read are the minimum and maximum. Both are rounded before
            ' comparing, because their decimals are kept.
            Assert.Equal({strMinimum, strMaximum}, Station.MinimumAndMaximum(strData))
        End Using
    End Sub
End Class

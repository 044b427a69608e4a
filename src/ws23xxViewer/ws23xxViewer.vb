' Reads a weather station through WeatherConnector, lists its readings, colours five alarm boxes
' and, when an upload interval is set, sends readings to Weather Underground. Button3 starts a
' single read and Button2 switches adaptive polling, where Timer1 ticks just after the station's
' next dataset is due. Each read runs UpdateForecast on a new thread, which reaches controls only
' through the Invoke-based helpers. UpdateForecast leaves its readings and the running gust in
' fields that SendWeatherUndergroundData later reads on its own thread. Button2.Text holds the
' polling state, and Button3.Tag marks a manual read.
Imports com.brabetra.weather.ws23xx

Friend Class ws23xxViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One delegate per marshalling helper below, each matching that helper's signature so the
    ''' helper can pass itself to Me.Invoke.
    ''' </summary>
    Delegate Sub UpdateListCallback(ByVal [text] As String)
    Delegate Sub Label1TextCallback(ByVal [text] As String)
    Delegate Sub Button1EnabledCallback(ByVal [enabled] As Boolean)
    Delegate Sub Button2EnabledCallback(ByVal [enabled] As Boolean)
    Delegate Sub Button3EnabledCallback(ByVal [enabled] As Boolean)
    Delegate Sub UpdateWindAlarmCallback(ByVal [color] As Color)
    Delegate Sub UpdateAdvisoryAlarmCallback(ByVal [color] As Color)
    Delegate Sub UpdateRainAlarmCallback(ByVal [color] As Color)
    Delegate Sub UpdateInsideTempAlarmCallback(ByVal [color] As Color)
    Delegate Sub UpdateOutsideTempAlarmCallback(ByVal [color] As Color)
    Delegate Sub AlarmLabelVisibleCallback(ByVal [visible] As Boolean)
    Delegate Sub ClearListCallback()

    ''' <summary>
    ''' Created in Load and released in FormClosed; every station read and command goes through it.
    ''' </summary>
    Friend m_oWeather As WeatherConnector
    ''' <summary>
    ''' Highest windspeed seen since the last upload. UpdateForecast raises it, and
    ''' SendWeatherUndergroundData takes it and resets it to 0, so readings of 4, 9 and 6 mph
    ''' between uploads send a gust of 9.
    ''' </summary>
    Private m_wWindgust As Single
    Private m_dLastwuUpdate As Date = Now()

    ''' <summary>
    ''' Kept as fields rather than locals so the upload thread can use the values UpdateForecast
    ''' stored on its last read.
    ''' </summary>
    Dim st As WEATHER_STATION_STATUS
    Dim wb As WEATHER_BAROMETER
    Dim it As WEATHER_TEMPERATURE
    Dim ot As WEATHER_TEMPERATURE
    Dim wc As WEATHER_TEMPERATURE
    Dim dp As WEATHER_TEMPERATURE
    Dim wind As WEATHER_WIND

    Private Sub ws23xxViewer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With this on, touching a control from a worker thread throws, so any control access that
        ' bypasses the Invoke helpers fails loudly.
        Me.CheckForIllegalCrossThreadCalls = True

        m_oWeather = New WeatherConnector

        lblAlarm.Visible = False
        ' The port is set before the ConnectOnStart check below, because that may start polling
        ' straight away. A COMPort setting that isn't a number makes CShort throw here.
        m_oWeather.CommPort = CShort(My.Settings.Item("COMPort"))

        If CBool(My.Settings.Item("ConnectOnStart")) Then
            ' Acts as a press of Button2, which starts polling when the button's text is "Adaptive
            ' Polling".
            Button2_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub ws23xxViewer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is stopped before the connector is released, because Timer1_Tick reads
        ' m_oWeather.
        Timer1.Enabled = False
        m_oWeather = Nothing
    End Sub

    ''' <summary>
    ''' Runs on a worker thread started by Button3_Click or Timer1_Tick. Each helper call waits
    ''' until the form's thread has applied it, so the list fills in call order. The steps are: lock
    ''' Button1 and Button2, clear the list, add the readings, colour the alarms, unlock the
    ''' buttons, and maybe start an upload.
    ''' </summary>
    Private Sub UpdateForecast()
        Try

            Button1Enabled(False)
            Button2Enabled(False)

            ClearList()

            With m_oWeather
                ' Label1 gets the time first; the date line below reads it back and puts the long
                ' date in front of it.
                Label1Text(.WeatherTime.ToString)
                st = .WeatherStationStatus

                ' A connection type outside these four cases adds no line.
                Select Case st.TransmitterToStationConnectionType
                    Case WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_CABLE
                        UpdateList("Station connection type: Cable")
                    Case WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_WIRELESS
                        UpdateList("Station connection type: Wireless")
                    Case WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_UNKNOWN
                        UpdateList("Station connection type: Unknown")
                    Case WEATHER_CONNECTION_TYPE.CONNECTION_TYPE_NOT_CONNECTED
                        UpdateList("Station connection type: Not Connected")
                End Select

                UpdateList("Time till next refresh: " & st.SecondsTillNextDataset & " seconds")
                UpdateList(" ")
                Label1Text(FormatDateTime(m_oWeather.WeatherDateTime, DateFormat.LongDate) & " " & Label1.Text)
                UpdateList("Conditions: " & .WeatherForecast)

                wb = .WeatherBarometer
                ' FormatNumber rounds to two decimals in the current culture, so 29.9213 shows as
                ' 29.92.
                UpdateList("Barometer: " & FormatNumber(wb.CurrentBarometricPressure, 2) & " inHg - " & wb.CurrentBarometricTendency)

                UpdateList("Humidity: " & .WeatherInsideHumidity.CurrentHumidity & "% (Interior) " & .WeatherOutsideHumidity.CurrentHumidity & "% (Exterior)")
                UpdateList(" ")


                ' Chr(34) is a double quote, used as the inch mark, so 0.12 shows as 0.12".
                UpdateList("Rainfall last 24hrs: " & .WeatherRainfall.RainfallLast24Hours & Chr(34))
                UpdateList("Total: " & .WeatherRainfall.TotalRainfall & " since " & .WeatherRainfall.TotalRainfallSinceTimestamp)
                UpdateList(" ")

                UpdateList("Interior Temperature")
                it = .WeatherInsideTemperature
                UpdateList("Current: " & it.CurrentTemperature & " Min: " & it.MinimumTemperature & " Max: " & it.MaximumTemperature)
                UpdateList(" ")

                UpdateList("Exterior Temperature")
                ot = .WeatherOutsideTemperature
                UpdateList("Current: " & ot.CurrentTemperature & " Min: " & ot.MinimumTemperature & " Max: " & ot.MaximumTemperature)
                UpdateList(" ")

                UpdateList("Wind Chill")
                wc = .WeatherWindChill
                UpdateList("Current: " & wc.CurrentTemperature & " Min: " & wc.MinimumTemperature & " Max: " & wc.MaximumTemperature)
                UpdateList(" ")

                UpdateList("Dew Point")
                dp = .WeatherDewPoint
                UpdateList("Current: " & dp.CurrentTemperature & " Min: " & dp.MinimumTemperature & " Max: " & dp.MaximumTemperature)
                UpdateList(" ")

                UpdateList("Wind")
                wind = .WeatherWindspeedAndDirection
                UpdateList(wind.CurrentWindspeed & " mph @ " & wind.CurrentWindDirection & " degrees")

                ' Keeps the largest windspeed for the next upload. It is never lowered here, only
                ' reset by SendWeatherUndergroundData.
                If wind.CurrentWindspeed > m_wWindgust Then
                    m_wWindgust = wind.CurrentWindspeed
                End If
            End With

            ' The alarm boxes are set in two passes. The status bits make each box green when set
            ' and gray when clear, then the state bits overwrite it with red. A rain alarm with
            ' both bits set therefore ends red, after a brief green.
            Dim alarms As WEATHER_ALARMS

            alarms = m_oWeather.WeatherAlarmsStatusAndState

            ' Each test masks one flag with And and checks for a nonzero result, so other bits in
            ' the same value don't matter.
            If (alarms.WeatherAdvisoryAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_WEATHER_ADVISORY) > 0 Then
                UpdateAdvisoryAlarm(Color.Green)
            Else
                UpdateAdvisoryAlarm(Color.Gray)
            End If

            If (alarms.OutsideTempAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_OUTSIDE_TEMP) > 0 Then
                UpdateOutsideTempAlarm(Color.Green)
            Else
                UpdateOutsideTempAlarm(Color.Gray)
            End If

            If (alarms.InsideTempAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_INSIDE_TEMP) > 0 Then
                UpdateInsideTempAlarm(Color.Green)
            Else
                UpdateInsideTempAlarm(Color.Gray)
            End If

            If (alarms.RainAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_RAIN) > 0 Then
                UpdateRainAlarm(Color.Green)
            Else
                UpdateRainAlarm(Color.Gray)
            End If

            ' The wind box covers two flags; either the speed or the direction bit is enough.
            If (alarms.WindAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_WINDSPEED) > 0 Or (alarms.WindAlarmStatus And WEATHER_ALARMS_STATUS.ALARM_WIND_DIRECTION) > 0 Then
                UpdateWindAlarm(Color.Green)
            Else
                UpdateWindAlarm(Color.Gray)
            End If

            '----------state------------------

            If (alarms.WeatherAdvisoryAlarmState And WEATHER_ALARMS_STATE.ALARM_WEATHER_ADVISORY) > 0 Then
                UpdateAdvisoryAlarm(Color.Red)
            End If

            If (alarms.RainAlarmState And WEATHER_ALARMS_STATE.ALARM_RAIN) > 0 Then
                UpdateRainAlarm(Color.Red)
            End If

            If (alarms.InsideTempAlarmState And WEATHER_ALARMS_STATE.ALARM_INSIDE_TEMP) > 0 Then
                UpdateInsideTempAlarm(Color.Red)
            End If

            If (alarms.OutsideTempAlarmState And WEATHER_ALARMS_STATE.ALARM_OUTSIDE_TEMP) > 0 Then
                UpdateOutsideTempAlarm(Color.Red)
            End If

            If (alarms.WindAlarmState And WEATHER_ALARMS_STATE.ALARM_WINDSPEED) > 0 Or (alarms.WindAlarmState And WEATHER_ALARMS_STATE.ALARM_WIND_DIRECTION) > 0 Then
                UpdateWindAlarm(Color.Red)
            End If

            ' Showing or hiding this label starts or stops Timer2 through lblAlarm_VisibleChanged,
            ' which flashes and beeps.
            If m_oWeather.WeatherAudibleAlarmActive Then
                AlarmLabelVisible(True)
            Else
                AlarmLabelVisible(False)
            End If

            ' The buttons are unlocked before the upload check, so a slow upload never keeps them
            ' disabled.
            Button1Enabled(True)
            Button2Enabled(True)

            If CDbl(My.Settings.Item("UploadInterval")) > 0 Then

                ' Uploads at most once per UploadInterval minutes. m_dLastwuUpdate starts at Now,
                ' so with an interval of 10 the first upload comes at least 10 minutes after
                ' launch. The timestamp moves forward whether or not the upload succeeds.
                If m_dLastwuUpdate.AddMinutes(CDbl(My.Settings.Item("UploadInterval"))) < Now Then
                    ' The upload gets its own thread, so a slow HTTP request doesn't hold up this
                    ' one.
                    Dim t As New System.Threading.Thread(AddressOf SendWeatherUndergroundData)
                    t.Start()
                    m_dLastwuUpdate = Now()
                End If

            End If

            ' Only Button3_Click sets this tag, and starting polling clears it. A timed read
            ' therefore leaves Button3 disabled, while a manual one re-enables it.
            If Button3.Tag.ToString = "button3" Then
                Button3Enabled(True)
            End If

        Catch ex As Exception
            ' Any failure gives the buttons back. One other than the exact communication message
            ' is also shown, on the form's thread as in SendWeatherUndergroundData.
            Button1Enabled(True)
            Button2Enabled(True)
            If Button3.Tag.ToString = "button3" Then
                Button3Enabled(True)
            End If
            ' The match is exact, so that message is dropped silently and any other text, even a
            ' near variant, is shown.
            If ex.Message <> "Unable to communicate with the weather station" Then
                Me.Invoke(New MethodInvoker(Sub() MsgBox("There was a problem reading the Weather Station" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ws23xx Viewer")))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens CommandExplorer modally, first stopping polling if it runs. Closing and disposing
    ''' afterwards makes the next open use a fresh default instance.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Button2.Text = "Stop Polling" Then Button2_Click(Nothing, Nothing)
        CommandExplorer.ShowDialog()
        CommandExplorer.Close()
        CommandExplorer.Dispose()
    End Sub

    ''' <summary>
    ''' The button's text is the polling state. Starting runs the first tick after 2.5 seconds, and
    ''' Timer1_Tick sets the later intervals. Stopping leaves Button1 as it is, because the end of
    ''' each read re-enables it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Button2.Text = "Adaptive Polling" Then

            Button2.Text = "Stop Polling"
            Timer1.Interval = 2500
            Timer1.Enabled = True
            Button3.Enabled = False
            ' Clearing the tag keeps timed reads from re-enabling Button3 while polling owns the
            ' connection.
            Button3.Tag = ""
            Button1.Enabled = False
        Else
            Button2.Text = "Adaptive Polling"
            Timer1.Enabled = False
            Button3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends a status command on the form's thread to check the connection first. If it fails, a
    ''' message is shown and no button or tag changes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try
            m_oWeather.WeatherCommand(WEATHER_COMMAND.COMMAND_STATION_STATUS)
        Catch ex As Exception
            MsgBox("There was a problem connecting to the Weather Station" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ws23xx Viewer")
            Exit Sub
        End Try

        Button2.Enabled = False
        Button3.Enabled = False
        ' Tells UpdateForecast to re-enable Button3 when this read ends.
        Button3.Tag = "button3"

        Dim t As New System.Threading.Thread(AddressOf UpdateForecast)
        t.Start()

    End Sub

    ''' <summary>
    ''' The next tick waits for the station's next dataset plus 30 seconds; 12 seconds left gives 12
    ''' * 1000 + 30000 = 42000 ms. The timer keeps running while the read thread works.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        Try
            Timer1.Interval = (m_oWeather.WeatherStationStatus.SecondsTillNextDataset * 1000) + 30000

        Catch ex As Exception
            ' Any failure reading the status stops polling by toggling Button2 back before the
            ' message appears.
            Button2_Click(Nothing, Nothing)
            MsgBox("There was a problem connecting to the Weather Station" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ws23xx Viewer")
            Exit Sub
        End Try

        Dim t As New System.Threading.Thread(AddressOf UpdateForecast)
        t.Start()

    End Sub


    ''' <summary>
    ''' When called from a worker thread, InvokeRequired is True and the call re-enters itself on
    ''' the form's thread through Me.Invoke, which waits. On the form's thread it changes the
    ''' control directly. The other helpers below follow the same pattern, each for one control.
    ''' </summary>
    Private Sub UpdateList(ByVal [text] As String)

        If List1.InvokeRequired Then
            Dim d As New UpdateListCallback(AddressOf UpdateList)
            Me.Invoke(d, New Object() {[text]})
        Else
            List1.Items.Add([text])
        End If

    End Sub


    Private Sub ClearList()
        If List1.InvokeRequired Then
            Dim d As New ClearListCallback(AddressOf ClearList)
            ' ClearList takes no arguments, so it passes an empty array.
            Me.Invoke(d, New Object() {})
        Else
            List1.Items.Clear()
        End If
    End Sub


    Private Sub Label1Text(ByVal [text] As String)
        If Label1.InvokeRequired Then
            Dim d As New Label1TextCallback(AddressOf Label1Text)
            Me.Invoke(d, New Object() {[text]})
        Else
            Label1.Text = [text]
        End If
    End Sub

    Private Sub Button1Enabled(ByVal [enabled] As Boolean)
        If Button1.InvokeRequired Then
            Dim d As New Button1EnabledCallback(AddressOf Button1Enabled)
            Me.Invoke(d, New Object() {[enabled]})
        Else
            Button1.Enabled = [enabled]
        End If
    End Sub

    Private Sub Button2Enabled(ByVal [enabled] As Boolean)
        If Button2.InvokeRequired Then
            Dim d As New Button2EnabledCallback(AddressOf Button2Enabled)
            Me.Invoke(d, New Object() {[enabled]})
        Else
            Button2.Enabled = [enabled]
        End If
    End Sub

    Private Sub Button3Enabled(ByVal [enabled] As Boolean)
        If Button3.InvokeRequired Then
            Dim d As New Button3EnabledCallback(AddressOf Button3Enabled)
            Me.Invoke(d, New Object() {[enabled]})
        Else
            Button3.Enabled = [enabled]
        End If
    End Sub

    Private Sub AlarmLabelVisible(ByVal [visible] As Boolean)
        If lblAlarm.InvokeRequired Then
            Dim d As New AlarmLabelVisibleCallback(AddressOf AlarmLabelVisible)
            Me.Invoke(d, New Object() {[visible]})
        Else
            lblAlarm.Visible = [visible]
        End If
    End Sub

    Private Sub UpdateWindAlarm(ByVal [color] As Color)
        If pbWindAlarm.InvokeRequired Then
            Dim d As New UpdateWindAlarmCallback(AddressOf UpdateWindAlarm)
            Me.Invoke(d, New Object() {[color]})
        Else
            pbWindAlarm.BackColor = [color]
        End If
    End Sub

    Private Sub UpdateAdvisoryAlarm(ByVal [color] As Color)
        If pbGeneralAlarm.InvokeRequired Then
            Dim d As New UpdateAdvisoryAlarmCallback(AddressOf UpdateAdvisoryAlarm)
            Me.Invoke(d, New Object() {[color]})
        Else
            pbGeneralAlarm.BackColor = [color]
        End If
    End Sub

    Private Sub UpdateRainAlarm(ByVal [color] As Color)
        If pbRainAlarm.InvokeRequired Then
            Dim d As New UpdateRainAlarmCallback(AddressOf UpdateRainAlarm)
            Me.Invoke(d, New Object() {[color]})
        Else
            pbRainAlarm.BackColor = [color]
        End If
    End Sub

    Private Sub UpdateInsideTempAlarm(ByVal [color] As Color)
        If pbInsideTempAlarm.InvokeRequired Then
            Dim d As New UpdateInsideTempAlarmCallback(AddressOf UpdateInsideTempAlarm)
            Me.Invoke(d, New Object() {[color]})
        Else
            pbInsideTempAlarm.BackColor = [color]
        End If
    End Sub

    Private Sub UpdateOutsideTempAlarm(ByVal [color] As Color)
        If pbOutsideTempAlarm.InvokeRequired Then
            Dim d As New UpdateOutsideTempAlarmCallback(AddressOf UpdateOutsideTempAlarm)
            Me.Invoke(d, New Object() {[color]})
        Else
            pbOutsideTempAlarm.BackColor = [color]
        End If
    End Sub

    ''' <summary>
    ''' The Static counter keeps its value between ticks. The first five ticks of an alarm beep and
    ''' later ones stay silent at 5. When called while Timer2 is disabled, the counter resets to 0,
    ''' so the next alarm beeps five times again.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Static counter As Integer

        If Timer2.Enabled = False Then
            counter = 0
            Exit Sub
        End If

        If counter >= 5 Then
            counter = 5
        Else
            Beep()
            counter += 1

        End If

        ' Swaps the label's colours on each tick, from red text on Label1's background to the
        ' reverse, which makes it flash.
        If lblAlarm.BackColor <> Label1.BackColor Then
            lblAlarm.BackColor = Label1.BackColor
            lblAlarm.ForeColor = Drawing.Color.Red
        Else
            lblAlarm.ForeColor = Label1.BackColor
            lblAlarm.BackColor = Drawing.Color.Red
        End If
    End Sub

    ''' <summary>
    ''' When hidden, Timer2 stops and the tick handler is called directly. Because the timer is now
    ''' disabled, that call only resets the beep counter.
    ''' </summary>
    Private Sub lblAlarm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAlarm.VisibleChanged
        If lblAlarm.Visible Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
            Timer2_Tick(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Clears the inside temperature's minimum and maximum on the form's thread. All four clear
    ''' buttons stay locked until the call returns, so no two clears overlap.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Command1.Enabled = False
        Command2.Enabled = False
        Command3.Enabled = False
        Command4.Enabled = False

        ' Disabling and re-enabling Timer1 around the clear restarts its countdown from the
        ' current Interval while adaptive polling is on; otherwise it stays off.
        Timer1.Enabled = False
        ' Both the minimum and the maximum are cleared; the next read shows the values the station
        ' reports afterwards.
        m_oWeather.ClearInsideTempMinMax(WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX)
        Timer1.Enabled = (Button2.Text = "Stop Polling")

        Command1.Enabled = True
        Command2.Enabled = True
        Command3.Enabled = True
        Command4.Enabled = True

    End Sub

    ''' <summary>
    ''' Same sequence as Command1_Click, for outside temperature.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Command1.Enabled = False
        Command2.Enabled = False
        Command3.Enabled = False
        Command4.Enabled = False

        Timer1.Enabled = False
        m_oWeather.ClearOutsideTempMinMax(WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX)
        Timer1.Enabled = (Button2.Text = "Stop Polling")

        Command1.Enabled = True
        Command2.Enabled = True
        Command3.Enabled = True
        Command4.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as Command1_Click, for wind chill.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Command1.Enabled = False
        Command2.Enabled = False
        Command3.Enabled = False
        Command4.Enabled = False

        Timer1.Enabled = False
        m_oWeather.ClearWindChillMinMax(WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX)
        Timer1.Enabled = (Button2.Text = "Stop Polling")

        Command1.Enabled = True
        Command2.Enabled = True
        Command3.Enabled = True
        Command4.Enabled = True
    End Sub

    ''' <summary>
    ''' Same sequence as Command1_Click, for dew point.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        Command1.Enabled = False
        Command2.Enabled = False
        Command3.Enabled = False
        Command4.Enabled = False

        Timer1.Enabled = False
        m_oWeather.ClearDewPointMinMax(WEATHER_VALUES_TO_CLEAR.WEATHER_TYPE_MIN_AND_MAX)
        Timer1.Enabled = (Button2.Text = "Stop Polling")

        Command1.Enabled = True
        Command2.Enabled = True
        Command3.Enabled = True
        Command4.Enabled = True
    End Sub

    ''' <summary>
    ''' UpdateForecast and SendWeatherUndergroundData read their settings on every use, so upload
    ''' values changed here apply from the next read.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Options.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stops the polling timer before the form closes, so no tick can start a read during shutdown.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Timer1.Enabled = False
        Timer1.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Same show, close and dispose pattern as Button1_Click, so each open gets a fresh default
    ''' instance.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        SplashScreen.ShowDialog()
        SplashScreen.Close()
        SplashScreen.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on the thread started by UpdateForecast and sends every reading as an HTTP GET query.
    ''' Humidity, last-hour rainfall and the forecast are read from the station again here rather
    ''' than taken from the fields. The ID and password are escaped with Uri.EscapeDataString.
    ''' </summary>
    Private Sub SendWeatherUndergroundData()

        Dim url As String
        Dim result As String
        Dim wClient As New Net.WebClient
        Dim dtime As DateTime = Now()
        ' Taking the gust and resetting it at once makes the next upload report only the gust seen
        ' since this one.
        Dim windgust As Single = m_wWindgust
        m_wWindgust = 0

        ' Reads wind, ot, wb and dp as the last UpdateForecast left them. The dateutc parts are
        ' not zero-padded, so 9:05:03 UTC is sent as 9:5:3. Clouds is empty when the forecast is
        ' exactly "Clear" and OVC otherwise. Readings are written with a "." whatever the culture.
        url = My.Settings.Item("UploadUrl").ToString & _
            "?action=updateraw&ID=" & Uri.EscapeDataString(My.Settings.Item("StationId").ToString) & _
            "&PASSWORD=" & Uri.EscapeDataString(My.Settings.Item("Password").ToString) & _
            "&softwaretype=ws23xxviewer&dateutc=" & dtime.ToUniversalTime.Year & "-" & dtime.ToUniversalTime.Month & "-" & dtime.ToUniversalTime.Day & " " & dtime.ToUniversalTime.Hour & ":" & dtime.ToUniversalTime.Minute & ":" & dtime.ToUniversalTime.Second & _
            "&winddir=" & wind.CurrentWindDirection.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&windspeedmph=" & wind.CurrentWindspeed.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&windgustmph=" & windgust.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&humidity=" & m_oWeather.WeatherOutsideHumidity.CurrentHumidity.ToString & _
            "&tempf=" & ot.CurrentTemperature.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&rainin=" & m_oWeather.WeatherRainfall.RainfallLastHour.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&baromin=" & wb.CurrentBarometricPressure.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&dewptf=" & dp.CurrentTemperature.ToString(Globalization.CultureInfo.InvariantCulture) & _
            "&weather=" & _
            "&clouds=" & IIf(m_oWeather.WeatherForecast = "Clear", "", "OVC").ToString

        Try
            ' DownloadString blocks this thread until the reply arrives. Any body other than
            ' exactly "success" becomes the exception message.
            result = wClient.DownloadString(url)
            If result <> "success" Then
                Throw New Exception(result)
            End If
        Catch ex As Exception
            ' ex.ToString includes the exception type and stack trace, not only the message. The box
            ' is shown on the form's thread: under Mono, one shown from this thread disables the form
            ' from here, which throws and ends the program.
            Me.Invoke(New MethodInvoker(Sub() MsgBox("Weather Underground Update failed." & vbCrLf & vbCrLf & "Exception: " & ex.ToString, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ws23xx Viewer")))
        Finally
            ' The WebClient is disposed in Finally, whether the request succeeds, fails or is
            ' rejected.
            wClient.Dispose()
        End Try

    End Sub

End Class

''' <summary>
''' The viewer's jobs under Xvfb through its main form, the default instance the program starts.
''' </summary>
Public Class ViewerTests
    Implements IClassFixture(Of Viewer)

    ''' <summary>
    ''' The Viewer fixture, and so one running form, is shared by every test here. Each test puts
    ''' back any port or setting it changes so that the others still poll COM1.
    ''' </summary>
    Private ReadOnly m_oViewer As Viewer
    Private ReadOnly m_oForm As ws23xxViewer.ws23xxViewer

    Public Sub New(ByVal oViewer As Viewer)
        m_oViewer = oViewer
        m_oForm = oViewer.Form
    End Sub

    <Fact>
    Public Sub OptionsSetPortAndSaveSettings()
        ' OpenDialog posts the click with BeginInvoke. A modal Options dialog would otherwise hold
        ' the Invoke call, and the test thread with it, until the dialog closed.
        Dim oOptions As Options = m_oViewer.OpenDialog(Of Options)(AddressOf m_oForm.OptionsToolStripMenuItem.PerformClick)
        ' All control edits go through OnUi, because the controls belong to the viewer's own
        ' thread.
        m_oViewer.OnUi(Sub()
                           oOptions.COM3.Checked = True
                           oOptions.tbStationId.Text = "KXX123"
                           oOptions.tbPassword.Text = "secret"
                           oOptions.tbVerifyPassword.Text = "secret"
                           oOptions.udInterval.Text = "10"
                       End Sub)
        ' Checking COM3 switches the form's connector at once, before Options is closed.
        Assert.Equal(COMM_PORT.COM3, m_oViewer.OnUi(Function() m_oForm.m_oWeather.CommPort))
        m_oViewer.OnUi(Sub() oOptions.Close())
        Viewer.WaitFor(Function() m_oViewer.Shown(Of Options)() Is Nothing)

        ' Reload rereads the stored settings, so the assert below proves the values were saved,
        ' not just held in memory.
        ws23xxViewer.My.MySettings.Default.Reload()
        Assert.Equal({"3", "KXX123", "secret", "10"}, From n In {"COMPort", "StationId", "Password", "UploadInterval"} Select CStr(ws23xxViewer.My.MySettings.Default(n)))

        ' Reopening must show the saved port, station id and interval. The password boxes are not
        ' read back.
        oOptions = m_oViewer.OpenDialog(Of Options)(AddressOf m_oForm.OptionsToolStripMenuItem.PerformClick)
        Assert.Equal({"True", "KXX123", "10"}, m_oViewer.OnUi(Function() {oOptions.COM3.Checked.ToString, oOptions.tbStationId.Text, oOptions.udInterval.Text}))
        m_oViewer.OnUi(Sub()
                           oOptions.COM1.Checked = True
                           oOptions.udInterval.Text = "0"
                           oOptions.Close()
                       End Sub)
        Viewer.WaitFor(Function() m_oViewer.Shown(Of Options)() Is Nothing)
        Assert.Equal(COMM_PORT.COM1, m_oViewer.OnUi(Function() m_oForm.m_oWeather.CommPort))
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersionAndCloses()
        ' The About menu item shows the SplashScreen form as its dialog.
        Dim oAbout As SplashScreen = m_oViewer.OpenDialog(Of SplashScreen)(AddressOf m_oForm.AboutToolStripMenuItem.PerformClick)
        Assert.Equal({"ws23xxViewer", "Version 1.00.0.0"}, m_oViewer.OnUi(Function() {oAbout.ApplicationTitle.Text, oAbout.Version.Text}))
        ' A click on the title dismisses it, as a user would; the menu's handler then disposes it.
        m_oViewer.OnUi(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oAbout.ApplicationTitle, {EventArgs.Empty}))
        ' Disposal is done by the menu's handler, so waiting for it proves the handler ran to its
        ' end. The form's Enabled state is then checked.
        Viewer.WaitFor(Function() m_oViewer.OnUi(Function() oAbout.IsDisposed))
        Assert.True(m_oViewer.OnUi(Function() m_oForm.Enabled))
    End Sub

    ''' <summary>
    ''' Clicks Manual Poll and waits until the poll thread enables the button again.
    ''' </summary>
    Private Function ManualPoll() As String()
        ' Button3 is Manual Poll. The wait below ends once the poll thread has enabled it again,
        ' so the list then holds the finished poll.
        m_oViewer.OnUi(Sub() m_oForm.Button3.PerformClick())
        Viewer.WaitFor(Function() m_oViewer.OnUi(Function() m_oForm.Button3.Enabled))
        Return m_oViewer.OnUi(Function() m_oForm.List1.Items.Cast(Of String).ToArray())
    End Function

    <Fact>
    Public Sub ManualPollListsReadingsAndSetsAlarms()
        ' The expected lines match the sample memory values that StationTests reads on COM2, shown
        ' as the viewer formats them. Chr(34) is the inch mark after the rainfall.
        Dim strList() As String = ManualPoll()
        For Each strLine As String In {"Station connection type: Cable", "Conditions: Clear", "Barometer: 29.15 inHg - Rising",
                                       "Humidity: 45% (Interior) 78% (Exterior)", "Rainfall last 24hrs: 0.486" & Chr(34)}
            Assert.Contains(strLine, strList)
        Next
        ' Only prefixes are matched, since these lines go on with text the test does not check.
        Assert.Contains(strList, Function(l) l.StartsWith("Current: 72.14 "))
        Assert.Contains(strList, Function(l) l.StartsWith("Current: 42.08 "))
        Assert.Contains(strList, Function(l) l.StartsWith("9.83") AndAlso l.EndsWith(" mph @ 112.5 degrees"))
        ' Colors are listed in the order general, outside temperature, inside temperature, rain,
        ' wind. Red marks an alarm that is set.
        Assert.Equal({Color.Red, Color.Red, Color.Green, Color.Green, Color.Green},
                     m_oViewer.OnUi(Function() {m_oForm.pbGeneralAlarm.BackColor, m_oForm.pbOutsideTempAlarm.BackColor, m_oForm.pbInsideTempAlarm.BackColor, m_oForm.pbRainAlarm.BackColor, m_oForm.pbWindAlarm.BackColor}))
        Assert.True(m_oViewer.OnUi(Function() m_oForm.lblAlarm.Visible))

        ' A read that fails on the station's data is shown, and the buttons come back.
        m_oViewer.OnStation(Sub()
                                ' OnStation has moved the connector to COM3, where the overwritten
                                ' bytes make a read fail. The click returns before the message box
                                ' shows.
                                m_oViewer.OnUi(Sub() m_oForm.Button3.PerformClick())
                                ' CloseMessageBox waits for the box, closes it and returns its
                                ' text, so both buttons can come back.
                                Assert.StartsWith("There was a problem reading the Weather Station", m_oViewer.CloseMessageBox())
                                Viewer.WaitFor(Function() m_oViewer.OnUi(Function() m_oForm.Button2.Enabled AndAlso m_oForm.Button3.Enabled))
                            End Sub, "200 0A 14 14")
    End Sub

    <Fact>
    Public Sub AdaptivePollingStartsAndStops()
        ' Taken in the Viewer constructor before its own click stopped polling. It shows that the
        ' load with ConnectOnStart "True" started polling.
        Assert.Equal({"Stop Polling", True}, m_oViewer.PollingAtLoad)
        m_oViewer.OnUi(Sub()
                           ' The list is cleared first, so the later Contains can only pass on
                           ' lines from a new poll.
                           m_oForm.List1.Items.Clear()
                           m_oForm.Button2.PerformClick()
                       End Sub)
        ' While polling runs, Manual Poll is disabled.
        Assert.True(m_oViewer.OnUi(Function() m_oForm.Timer1.Enabled AndAlso Not m_oForm.Button3.Enabled))
        ' The first tick sets the next interval from the station (18 s + 30 s) and polls.
        Viewer.WaitFor(Function() m_oViewer.OnUi(Function() m_oForm.Timer1.Interval = 48000 AndAlso m_oForm.Button1.Enabled))
        Assert.Contains("Conditions: Clear", m_oViewer.OnUi(Function() m_oForm.List1.Items.Cast(Of String).ToArray()))
        ' A second click toggles polling off and restores the label and Manual Poll.
        m_oViewer.OnUi(Sub() m_oForm.Button2.PerformClick())
        Assert.Equal({"Adaptive Polling", False, True}, m_oViewer.OnUi(Function() New Object() {m_oForm.Button2.Text, m_oForm.Timer1.Enabled, m_oForm.Button3.Enabled}))
    End Sub

    <Fact>
    Public Sub ResetButtonsClearMinimumAndMaximum()
        m_oViewer.OnStation(Sub()
                                For Each oCase In {Tuple.Create(m_oForm.Command1, WEATHER_COMMAND.COMMAND_TEMP_INSIDE, "22.4", "22.2"),
                                                   Tuple.Create(m_oForm.Command2, WEATHER_COMMAND.COMMAND_TEMP_OUTSIDE, "5.7", "5.5"),
                                                   Tuple.Create(m_oForm.Command3, WEATHER_COMMAND.COMMAND_WIND_CHILL, "3.2", "3"),
                                                   Tuple.Create(m_oForm.Command4, WEATHER_COMMAND.COMMAND_DEW_POINT, "8.55", "8.35")}
                                    ' Polling is stopped, so a Reset leaves Timer1 off.
                                    Dim bTimer As Boolean = True
                                    ' The click, the timer check and the raw read run in one UI
                                    ' call. The reset and the read therefore happen in that order
                                    ' on the form's thread, with nothing from the timer between
                                    ' them.
                                    Dim strData() As String = m_oViewer.OnUi(Function()
                                                                                 oCase.Item1.PerformClick()
                                                                                 bTimer = m_oForm.Timer1.Enabled
                                                                                 Return m_oForm.m_oWeather.WeatherCommand(oCase.Item2)
                                                                             End Function)
                                    Assert.False(bTimer)
                                    Assert.Equal({oCase.Item3, oCase.Item4}, Station.MinimumAndMaximum(strData))
                                Next
                            End Sub)
    End Sub

    ''' <summary>
    ''' Command Explorer stays disabled from the load's polling until a poll ends, so a Manual Poll
    ''' comes first.
    ''' </summary>
    <Fact>
    Public Sub CommandExplorerListsRawFields()
        ManualPoll()
        ' The second pass only opens and closes the explorer again. It checks that the dialog can
        ' be opened after the first one was disposed.
        For Each bOpenAgain As Boolean In {False, True}
            Dim oExplorer As CommandExplorer = m_oViewer.OpenDialog(Of CommandExplorer)(AddressOf m_oForm.Button1.PerformClick)
            If Not bOpenAgain Then
                ' These are raw fields. The inside temperature 22.3 fits the 72.14 asserted in
                ' StationTests as 22.3 × 1.8 + 32 = 72.14, and the humidity fields equal the
                ' values there.
                For Each oCase In {Tuple.Create(WEATHER_COMMAND.COMMAND_TEMP_INSIDE, {"22.3", "18.7", "25.1"}),
                                   Tuple.Create(WEATHER_COMMAND.COMMAND_HUMIDITY_OUTSIDE, {"78", "65", "91"})}
                    Assert.Equal(oCase.Item2, m_oViewer.OnUi(Function()
                                                                 oExplorer.cbCommand.SelectedItem = oCase.Item1
                                                                 oExplorer.btnSend.PerformClick()
                                                                 Return oExplorer.lbFields.Items.Cast(Of String).ToArray()
                                                             End Function))
                Next
            End If
            m_oViewer.OnUi(Sub() oExplorer.Close())
            Viewer.WaitFor(Function() m_oViewer.OnUi(Function() oExplorer.IsDisposed))
        Next
    End Sub

    <Fact>
    Public Sub PollUploadsReadingsOrShowsTheRefusal()
        ' Binding to port 0 lets the system pick a free loopback port. It is released at once so
        ' the upload service can listen on it.
        Dim oFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oFree.Start()
        Dim iPort As Integer = CType(oFree.LocalEndpoint, Net.IPEndPoint).Port
        oFree.Stop()
        ' Start returns after the service prints its first line, which it does once its listener
        ' has started.
        Dim oService As Process = Station.Start("wuupload.exe " & iPort & " KXX123 secret")
        Dim oSettings = ws23xxViewer.My.MySettings.Default
        Try
            ' The path must end in /updateweatherstation.php, or the service answers "unknown
            ' request".
            oSettings("UploadUrl") = "http://127.0.0.1:" & iPort & "/weatherstation/updateweatherstation.php"
            oSettings("StationId") = "KXX123"
            oSettings("Password") = "secret"
            ' A non-zero interval makes the manual poll upload. The Finally sets it back to "0".
            oSettings("UploadInterval") = "0.001"
            ManualPoll()
            ' The service prints an "accepted" line only after a successful upload. The read is
            ' given 60 seconds.
            Dim oUpload As Task(Of String) = oService.StandardOutput.ReadLineAsync()
            Assert.True(oUpload.Wait(60000))
            For Each strReading As String In {"tempf=42.08", "humidity=78", "baromin=29.15"}
                ' A space is appended so that the last name=value pair on the line also matches a
                ' pattern padded by spaces on both sides.
                Assert.Contains(" " & strReading & " ", oUpload.Result & " ")
            Next

            ' A refused upload shows the service's answer in a message box on the form's thread.
            oSettings("Password") = "wrong"
            ' With the password now wrong, the service refuses the upload and the viewer shows its
            ' answer in a message box.
            m_oViewer.OnUi(Sub() m_oForm.Button3.PerformClick())
            Dim strText As String = m_oViewer.CloseMessageBox()
            Assert.StartsWith("Weather Underground Update failed.", strText)
            Assert.Contains("wrong station id or password", strText)
            ' The wait proves the form and Manual Poll are usable again after the refusal.
            Viewer.WaitFor(Function() m_oViewer.OnUi(Function() m_oForm.Enabled AndAlso m_oForm.Button3.Enabled))
        Finally
            ' These run even if an assert fails, so later tests do not upload and the service does
            ' not outlive the test.
            oSettings("UploadInterval") = "0"
            oService.Kill()
        End Try
    End Sub
End Class

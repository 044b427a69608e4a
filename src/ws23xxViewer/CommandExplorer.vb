''' <summary>
''' Sends any one station command through the viewer's live connector and lists the raw fields
''' it returns.
''' </summary>
Public Class CommandExplorer

    Private Sub CommandExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each iCommand As WEATHER_COMMAND In [Enum].GetValues(GetType(WEATHER_COMMAND))
            cbCommand.Items.Add(iCommand)
        Next
        cbCommand.SelectedIndex = 0
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        lbFields.Items.Clear()
        Try
            lbFields.Items.AddRange(My.Forms.ws23xxViewer.m_oWeather.WeatherCommand(cbCommand.SelectedItem))
        Catch ex As Exception
            MsgBox("There was a problem connecting to the Weather Station" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "ws23xx Viewer")
        End Try
    End Sub
End Class

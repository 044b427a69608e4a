''' <summary>
''' Lets the user choose one of four COM ports, station details, a password, connect-on-start and an
''' upload interval, backed by My.Settings. Options_Load fills the controls from the settings and
''' Options_FormClosing writes them back and saves. The four COM check boxes act as one group, and
''' any port chosen is pushed straight to the main form's weather object. Leaving the verify box
''' compares the two password fields.
''' </summary>
Public Class Options
    ''' <summary>
    ''' Checking a box clears the other three and sets CommPort at once, so the main form uses the
    ''' new port before this dialog closes; the cleared boxes raise their own handlers, but those
    ''' stop at the Checked guard.
    ''' </summary>
    Private Sub COM1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM1.CheckedChanged
        If COM1.Checked = True Then
            COM2.Checked = False
            COM3.Checked = False
            COM4.Checked = False
            My.Forms.ws23xxViewer.m_oWeather.CommPort = com.brabetra.weather.ws23xx.COMM_PORT.COM1
        End If
    End Sub

    Private Sub COM2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM2.CheckedChanged
        If COM2.Checked = True Then
            COM1.Checked = False
            COM3.Checked = False
            COM4.Checked = False
            My.Forms.ws23xxViewer.m_oWeather.CommPort = com.brabetra.weather.ws23xx.COMM_PORT.COM2
        End If
    End Sub

    Private Sub COM3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM3.CheckedChanged
        If COM3.Checked = True Then
            COM2.Checked = False
            COM1.Checked = False
            COM4.Checked = False
            My.Forms.ws23xxViewer.m_oWeather.CommPort = com.brabetra.weather.ws23xx.COMM_PORT.COM3
        End If
    End Sub

    Private Sub COM4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COM4.CheckedChanged
        If COM4.Checked = True Then
            COM2.Checked = False
            COM3.Checked = False
            COM1.Checked = False
            My.Forms.ws23xxViewer.m_oWeather.CommPort = com.brabetra.weather.ws23xx.COMM_PORT.COM4
        End If
    End Sub

    ''' <summary>
    ''' If no COM box is checked, COMPort keeps its earlier value. ConnectOnStart is written as
    ''' "True" or "False" so CBool in Options_Load can read it back.
    ''' </summary>
    Private Sub Options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If COM1.Checked = True Then My.Settings("COMPort") = "1"
        If COM2.Checked = True Then My.Settings("COMPort") = "2"
        If COM3.Checked = True Then My.Settings("COMPort") = "3"
        If COM4.Checked = True Then My.Settings("COMPort") = "4"
        My.Settings("StationId") = tbStationId.Text
        My.Settings("Password") = tbPassword.Text
        My.Settings("VerifyPassword") = tbVerifyPassword.Text
        My.Settings("ConnectOnStart") = cbConnect.Checked.ToString()
        My.Settings("UploadInterval") = udInterval.Text
        My.Settings.Save()

    End Sub

    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A stored "2" becomes 2 and checks COM2, which runs COM2_CheckedChanged and sets CommPort
        ' while loading; a value outside 1 to 4 leaves every box unchecked.
        Select Case CShort(My.Settings("COMPort").ToString)
            Case 1
                COM1.Checked = True
            Case 2
                COM2.Checked = True
            Case 3
                COM3.Checked = True
            Case 4
                COM4.Checked = True
        End Select
        cbConnect.Checked = CBool(My.Settings("ConnectOnStart").ToString)
        tbStationId.Text = My.Settings("StationId").ToString
        tbPassword.Text = My.Settings("Password").ToString
        tbVerifyPassword.Text = My.Settings("VerifyPassword").ToString
        ' An empty stored interval shows "15", while a stored "30" is shown unchanged.
        udInterval.Text = IIf(My.Settings("UploadInterval").ToString = "", "15", My.Settings("UploadInterval").ToString).ToString()
    End Sub

    ''' <summary>
    ''' Nothing is checked while the first password is empty; on a mismatch both fields are cleared
    ''' and focus goes back to the first, so the user must enter both again.
    ''' </summary>
    Private Sub tbVerifyPassword_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVerifyPassword.Leave
        If tbPassword.Text.Length > 0 Then
            If Not tbVerifyPassword.Text = tbPassword.Text Then
                MsgBox("Passwords do not match.", MsgBoxStyle.Exclamation, "ws23xx Viewer Options")
                tbVerifyPassword.Text = ""
                tbPassword.Text = ""
                tbPassword.Focus()
            End If
        End If
    End Sub
End Class

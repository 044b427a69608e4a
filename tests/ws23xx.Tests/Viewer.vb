''' <summary>
''' Runs the viewer as the program does, through My.Application on a thread of its own, against
''' the station stand-in on COM1, with ConnectOnStart "True" so the load starts polling.
''' </summary>
Public Class Viewer
    Implements IDisposable

    Public ReadOnly Station As New Station("COM1")
    Friend ReadOnly Form As ws23xxViewer.ws23xxViewer
    ''' <summary>
    ''' Button2's text and Timer1's state right after the load, before polling is stopped for
    ''' the tests.
    ''' </summary>
    Public ReadOnly PollingAtLoad As Object()

    Public Sub New()
        Dim oSettings = ws23xxViewer.My.MySettings.Default
        oSettings("COMPort") = "1"
        oSettings("ConnectOnStart") = "True"
        oSettings("UploadInterval") = "0"
        Dim oThread As New Threading.Thread(Sub() ws23xxViewer.My.MyProject.Application.Run(New String() {}))
        oThread.IsBackground = True
        oThread.SetApartmentState(Threading.ApartmentState.STA)
        oThread.Start()
        WaitFor(Function() Application.OpenForms.OfType(Of ws23xxViewer.ws23xxViewer).Any())
        Form = Application.OpenForms.OfType(Of ws23xxViewer.ws23xxViewer).First()
        WaitFor(Function() Form.InvokeRequired AndAlso OnUi(Function() Form.Visible))
        PollingAtLoad = OnUi(Function() New Object() {Form.Button2.Text, Form.Timer1.Enabled})
        OnUi(Sub() Form.Button2.PerformClick())
    End Sub

    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return Form.Invoke(f)
    End Function

    Public Sub OnUi(ByVal a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>
    ''' The open form of the type given, looked up on the viewer's thread; Nothing when none shows.
    ''' </summary>
    Public Function Shown(Of T As Form)() As T
        Return OnUi(Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible))
    End Function

    ''' <summary>
    ''' Clicks what shows a dialog, without waiting for the click's handler, and returns the dialog
    ''' once it shows.
    ''' </summary>
    Public Function OpenDialog(Of T As Form)(ByVal click As Action) As T
        OnUi(Sub() Form.BeginInvoke(click))
        WaitFor(Function() Shown(Of T)() IsNot Nothing)
        Return Shown(Of T)()
    End Function

    ''' <summary>
    ''' Runs a test against a stand-in of its own on COM3, with lines that change the sample, and
    ''' points the viewer back at COM1 afterwards.
    ''' </summary>
    Public Sub OnStation(ByVal oTest As Action, ByVal ParamArray strLines() As String)
        Using New Station("COM3", strLines)
            OnUi(Sub() Form.m_oWeather.CommPort = COMM_PORT.COM3)
            Try
                oTest()
            Finally
                OnUi(Sub() Form.m_oWeather.CommPort = COMM_PORT.COM1)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Waits until a message box shows, closes it and returns its text, which Mono's box keeps in
    ''' the field msgbox_text.
    ''' </summary>
    Public Function CloseMessageBox() As String
        Dim oBox As Form = Nothing
        WaitFor(Function()
                    oBox = OnUi(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm"))
                    Return oBox IsNot Nothing
                End Function)
        Dim strText As String = OnUi(Function() oBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oBox))
        OnUi(Sub() oBox.Close())
        Return strText
    End Function

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal iSeconds As Integer = 60)
        Dim dtmEnd As Date = Now.AddSeconds(iSeconds)
        Do Until condition()
            If Now > dtmEnd Then Throw New TimeoutException()
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Station.Dispose()
    End Sub
End Class

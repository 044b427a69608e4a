''' <summary>
''' Runs the station stand-in on a port link in the test host's working folder, with the sample
''' memory and, where given, lines that overwrite parts of it.
''' </summary>
Public Class Station
    Implements IDisposable

    Private ReadOnly m_oProcess As Process

    Public Sub New(ByVal strPort As String, ByVal ParamArray strLines() As String)
        Dim strMemory As String = IO.Path.GetFullPath(strPort & "-memory.txt")
        IO.File.WriteAllLines(strMemory, IO.File.ReadAllLines("sample-memory.txt").Concat(strLines))
        m_oProcess = Start("ws2300station.exe """ & strMemory & """ " & strPort)
    End Sub

    ''' <summary>
    ''' Starts a stand-in under mono and returns once it has printed its first line, which each
    ''' prints when it is ready (the station once its link stands).
    ''' </summary>
    Public Shared Function Start(ByVal strArguments As String) As Process
        Dim oStart As New ProcessStartInfo("mono", strArguments)
        oStart.UseShellExecute = False
        oStart.RedirectStandardOutput = True
        Dim oProcess As Process = Process.Start(oStart)
        oProcess.StandardOutput.ReadLine()
        Return oProcess
    End Function

    ''' <summary>
    ''' Stops the stand-in without ending it: the link stays, and nothing answers.
    ''' </summary>
    Public Sub Silence()
        Process.Start("kill", "-STOP " & m_oProcess.Id).WaitForExit()
    End Sub

    ''' <summary>
    ''' The minimum and maximum of a temperature read, to hundredths: the read sums its digits as
    ''' Double, so 8.35 comes back as 8.34999999999999.
    ''' </summary>
    Public Shared Function MinimumAndMaximum(ByVal strData() As String) As String()
        Return {CStr(Math.Round(CDbl(strData(1)), 2)), CStr(Math.Round(CDbl(strData(2)), 2))}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oProcess.Kill()
        m_oProcess.WaitForExit()
    End Sub
End Class

Public Class StationOnCom2
    Inherits Station
    Public Sub New()
        MyBase.New("COM2")
    End Sub
End Class

''' <summary>
''' Stand-in for the Weather Underground upload service, which can't be reached here. It listens
''' on 127.0.0.1 at the port given and answers a GET of .../updateweatherstation.php with
''' action=updateraw: "success" when ID and PASSWORD match the ones given and every reading the
''' viewer sends is present, otherwise a short error text. Each accepted upload is printed.
''' Usage: mono wuupload.exe port stationId password
''' </summary>
Module Upload

    Private ReadOnly m_strReadings() As String = {"dateutc", "winddir", "windspeedmph", "windgustmph", "humidity", "tempf", "rainin", "baromin", "dewptf"}

    Function Main(ByVal args As String()) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: wuupload.exe port stationId password")
            Return 2
        End If
        Dim oListener As New Net.HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        oListener.Start()
        Console.WriteLine("upload service on 127.0.0.1:" & args(0))

        Do
            Dim oContext As Net.HttpListenerContext = oListener.GetContext()
            Dim oQuery As Specialized.NameValueCollection = oContext.Request.QueryString
            Dim strMissing() As String = m_strReadings.Where(Function(n) String.IsNullOrEmpty(oQuery(n))).ToArray()
            Dim strAnswer As String
            If oContext.Request.HttpMethod <> "GET" OrElse Not oContext.Request.Url.AbsolutePath.EndsWith("/updateweatherstation.php") OrElse oQuery("action") <> "updateraw" Then
                strAnswer = "unknown request"
            ElseIf oQuery("ID") <> args(1) OrElse oQuery("PASSWORD") <> args(2) Then
                strAnswer = "wrong station id or password"
            ElseIf strMissing.Length > 0 Then
                strAnswer = "missing readings: " & Join(strMissing, ", ")
            Else
                strAnswer = "success"
            End If
            Dim bytAnswer() As Byte = Text.Encoding.ASCII.GetBytes(strAnswer)
            oContext.Response.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
            oContext.Response.Close()
            ' Printed once the answer is sent, so whoever reads this may stop the service.
            If strAnswer = "success" Then
                Console.WriteLine("accepted " & oQuery("ID") & ": " & Join(m_strReadings.Select(Function(n) n & "=" & oQuery(n)).ToArray(), " "))
            End If
        Loop
    End Function
End Module

' WebServiceStandIn: a local stand-in (test and development helper, not the real services) for the
' two SOAP 1.1 web services TalviNex calls, which cannot be had here:
'   SOAPAction "http://tempuri.org/IService1/ClientConnected" (FTPClients.Service1.ClientConnected):
'     appends "time<TAB>Username<TAB>Client<TAB>ClientVersion" to DATAFOLDER/ClientConnected.log and
'     answers ClientConnectedResponse/ClientConnectedResult = true.
'   SOAPAction "http://tempuri.org/PostData" (RenvetecDataLink.DataLink.PostData): writes Data to a new
'     file in DATAFOLDER/posted/ named from Username and a timestamp, and answers
'     PostDataResponse/PostDataResult = that file's name.
'   Anything else gets HTTP 500 with a SOAP Fault.
' Usage: mono WebServiceStandIn.exe [PORT (default 8732)] [DATAFOLDER (default ./WebServiceStandIn)]
' Prints "listening on http://localhost:PORT/" once ready, then serves requests one by one until killed.
Module Program
    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly Tempuri As XNamespace = "http://tempuri.org/"

    Function Main(args As String()) As Integer
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8732)
        Dim dataFolder As String = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(Environment.CurrentDirectory, "WebServiceStandIn")))
        Directory.CreateDirectory(Path.Combine(dataFolder, "posted"))
        Dim prefix As String = "http://localhost:" & port & "/"
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("listening on " & prefix)
        Console.Out.Flush()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Serve(context, dataFolder)
            Catch ex As Exception
                Console.Error.WriteLine("request failed: " & ex.Message)
            End Try
        Loop
    End Function

    Private Sub Serve(context As HttpListenerContext, dataFolder As String)
        Dim request As HttpListenerRequest = context.Request
        Dim action As String = If(request.Headers("SOAPAction"), "").Trim().Trim(""""c)
        Dim status As Integer = 200
        Dim reply As XElement
        Try
            If request.HttpMethod <> "POST" Then Throw New InvalidOperationException("Only SOAP 1.1 POST requests are served.")
            Dim body As XElement = XDocument.Load(request.InputStream).Root.Element(Soap + "Body")
            Select Case action
                Case "http://tempuri.org/IService1/ClientConnected"
                    reply = ClientConnected(Operation(body, "ClientConnected"), dataFolder)
                Case "http://tempuri.org/PostData"
                    reply = PostData(Operation(body, "PostData"), dataFolder)
                Case Else
                    Throw New InvalidOperationException("Unknown SOAPAction '" & action & "'.")
            End Select
        Catch ex As Exception
            status = 500
            Dim code As String = If(TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException, "s:Server", "s:Client")
            reply = New XElement(Soap + "Fault", New XElement("faultcode", code), New XElement("faultstring", ex.Message))
        End Try
        Dim envelope As XElement = <s:Envelope xmlns:s="http://schemas.xmlsoap.org/soap/envelope/"><s:Body><%= reply %></s:Body></s:Envelope>
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        Console.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & status & " " & action)
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ' The wrapped (document/literal) request element, e.g. <ClientConnected xmlns="http://tempuri.org/">.
    Private Function Operation(body As XElement, name As String) As XElement
        Dim element As XElement = If(body Is Nothing, Nothing, body.Element(Tempuri + name))
        If element Is Nothing Then Throw New InvalidOperationException("The SOAP body holds no " & name & " element.")
        Return element
    End Function

    Private Function Value(op As XElement, name As String) As String
        Return If(CType(op.Element(Tempuri + name), String), "")
    End Function

    Private Function ClientConnected(op As XElement, dataFolder As String) As XElement
        Dim line As String = String.Join(vbTab, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), Value(op, "Username"), Value(op, "Client"), Value(op, "ClientVersion"))
        File.AppendAllText(Path.Combine(dataFolder, "ClientConnected.log"), line & Environment.NewLine)
        Return <ClientConnectedResponse xmlns="http://tempuri.org/"><ClientConnectedResult>true</ClientConnectedResult></ClientConnectedResponse>
    End Function

    Private Function PostData(op As XElement, dataFolder As String) As XElement
        Dim user As String = New String(Value(op, "Username").Select(Function(c) If(Char.IsLetterOrDigit(c) OrElse c = "-"c, c, "_"c)).ToArray())
        Dim stem As String = If(user = "", "anonymous", user) & "_" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff")
        Dim fileName As String = stem & ".txt"
        Dim n As Integer = 1
        While File.Exists(Path.Combine(dataFolder, "posted", fileName))
            n += 1
            fileName = stem & "_" & n & ".txt"
        End While
        File.WriteAllText(Path.Combine(dataFolder, "posted", fileName), Value(op, "Data"))
        Return <PostDataResponse xmlns="http://tempuri.org/"><PostDataResult><%= fileName %></PostDataResult></PostDataResponse>
    End Function
End Module

' Stands in for the broker's web servers on 127.0.0.1: one HttpListener answers the SOAP
' services (*.asmx), the REST services (*.svc/<method>) and the download site (GET of files under
' DATA/www). Start: mono BrokerServer.exe --port 8090 --data DIR  (DIR is filled from the shipped
' data folder when empty; the one-time codes that a real server would send by SMS go to
' DIR/BrokerServer.log and the console).
Public Class Program
    Public Shared Data As Store
    <ThreadStatic> Public Shared Caller As IPAddress ' the address of the request this thread serves
    <ThreadStatic> Public Shared Site As String ' the server's own address as that request named it (http://host:port)
    <ThreadStatic> Public Shared AfterReply As Action ' what that request passes on once its reply has gone (a bid to the exchange)
    Private Shared m_LogFile As String
    Private Shared ReadOnly m_LogLock As New Object

    Public Shared Sub Main(ByVal args() As String)
        Dim port As Integer = 8090
        Dim dir As String = Path.Combine(Path.GetTempPath, "BrokerServerData")
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--data" Then dir = args(i + 1)
        Next
        Dim l As HttpListener = Start(port, dir)
        If args.Contains("--portal") Then PortalApi.Start(8180)
        Log("listening on http://127.0.0.1:" & port & "/ with data " & Path.GetFullPath(dir))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Loads the data folder and serves it until the process ends.</summary>
    Public Shared Function Start(ByVal port As Integer, ByVal dir As String) As HttpListener
        m_LogFile = Path.Combine(dir, "BrokerServer.log")
        Data = New Store(dir)
        MfApi.Load()
        Dim l As New HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        Dim t As New Threading.Thread(Sub()
                                          While l.IsListening
                                              Try
                                                  Dim c As HttpListenerContext = l.GetContext
                                                  Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(c))
                                              Catch ex As Exception
                                              End Try
                                          End While
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return l
    End Function

    Public Shared Sub Log(ByVal text As String)
        Dim line As String = Now.ToString("HH:mm:ss") & " " & text
        SyncLock m_LogLock
            Console.WriteLine(line)
            If m_LogFile IsNot Nothing Then IO.File.AppendAllText(m_LogFile, line & Environment.NewLine)
        End SyncLock
    End Sub

    Private Shared Sub Serve(ByVal c As HttpListenerContext)
        Dim status As Integer = 200, type As String = "text/plain", body() As Byte = {}
        Try
            Caller = c.Request.RemoteEndPoint.Address : Site = c.Request.Url.GetLeftPart(UriPartial.Authority)
            Dim pathText As String = c.Request.Url.AbsolutePath
            Dim text As String = ""
            If c.Request.HasEntityBody Then
                Using r As New StreamReader(c.Request.InputStream, Encoding.UTF8)
                    text = r.ReadToEnd
                End Using
            End If
            Dim svc As Integer = pathText.IndexOf(".svc", StringComparison.OrdinalIgnoreCase)
            If pathText.EndsWith(".asmx", StringComparison.OrdinalIgnoreCase) AndAlso c.Request.HttpMethod = "POST" Then
                type = "text/xml; charset=utf-8"
                Dim reply As String = SoapApi.Handle(pathText, text, status)
                body = Encoding.UTF8.GetBytes(reply)
            ElseIf pathText.StartsWith("/Core/Order/", StringComparison.OrdinalIgnoreCase) Then
                ' the order core service (TradeStationMain's MServiceURLOrderCore), answered on its path
                type = "application/json; charset=utf-8"
                body = Encoding.UTF8.GetBytes(RestApi.OrderHistory(pathText, status))
            ElseIf svc >= 0 OrElse c.Request.HttpMethod = "POST" Then
                ' a POST outside .svc (the brokerage calculator of MServiceURLOC) is dispatched on its last part
                If svc < 0 Then svc = pathText.LastIndexOf("/"c) - 4
                type = "application/json; charset=utf-8"
                Dim cookies As New List(Of String)
                Dim reply As String = RestApi.Handle(pathText.Substring(svc + 4), text, c.Request.Headers, cookies, status)
                If cookies.Count > 0 Then c.Response.AddHeader("Set-Cookie", String.Join(",", cookies))
                body = Encoding.UTF8.GetBytes(reply)
            Else
                Dim f As String = Path.Combine(Data.DataDir, "www", Uri.UnescapeDataString(pathText.TrimStart("/"c)).Replace("/"c, Path.DirectorySeparatorChar))
                If Not Path.GetFullPath(f).StartsWith(Path.GetFullPath(Path.Combine(Data.DataDir, "www"))) Then
                    status = 404 : body = Encoding.UTF8.GetBytes("Not found")
                Else
                    ' opened, not looked up first: under MONO_IOMAP=all a file written to www/download lands in
                    ' www/Download when that folder lists first; opening follows that mapping, File.Exists does not
                    Try
                        body = IO.File.ReadAllBytes(f) : type = "application/octet-stream"
                    Catch ex As IOException
                        status = 404 : body = Encoding.UTF8.GetBytes("Not found")
                    End Try
                End If
            End If
            Log(c.Request.HttpMethod & " " & pathText & " -> " & status & " (" & body.Length & " bytes)")
        Catch ex As Exception
            status = 500 : body = Encoding.UTF8.GetBytes(ex.Message)
            Log("error " & ex.ToString)
        End Try
        Try
            c.Response.StatusCode = status
            c.Response.ContentType = type
            c.Response.ContentLength64 = body.Length
            c.Response.OutputStream.Write(body, 0, body.Length)
            c.Response.OutputStream.Close()
        Catch ex As Exception
        End Try
        Try
            If AfterReply IsNot Nothing Then AfterReply()
        Catch ex As Exception
            Log("error " & ex.ToString)
        End Try
        AfterReply = Nothing
    End Sub
End Class

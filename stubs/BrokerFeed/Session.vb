' Stands in for one client link of the broker's feed servers: reads the client's messages by
' MSG_HEADER.MsgLen and answers them (connection type, login, scrip and index subscriptions,
' market depth, heartbeat, logoff), and hands Client's order requests on to the web stand-in.
Public Class Session
    Private ReadOnly m_Feed As Feed
    Private ReadOnly m_Tcp As TcpClient
    Private ReadOnly m_Stream As NetworkStream
    Public ReadOnly Broadcast As Boolean
    Public ClientCode As String
    Public ConnectionType As Custom.ClientConnectionTypes
    ''' <summary>Logged in the way Client does: its ticks go out in Client's layout.</summary>
    Public Older As Boolean
    Private ReadOnly m_Scrips As New HashSet(Of String), m_Depth As New HashSet(Of String), m_Indices As New HashSet(Of Integer)
    Private m_Closed As Boolean
    ''' <summary>Asked for the market analyser's broadcasts (72, until 73).</summary>
    Private m_Analyser As Boolean

    Public Sub New(ByVal feed As Feed, ByVal tcp As TcpClient, ByVal broadcast As Boolean)
        m_Feed = feed : m_Tcp = tcp : m_Stream = tcp.GetStream : Me.Broadcast = broadcast
    End Sub

    Public Sub Run()
        Try
            While True
                Dim head() As Byte = Read(4)
                If head Is Nothing Then Exit While
                Dim len As Short = BitConverter.ToInt16(head, 0)
                If len < 4 Then Exit While
                Dim rest() As Byte = Read(len - 4)
                If rest Is Nothing Then Exit While
                Handle(Feed.Join(head, rest))
            End While
        Catch ex As Exception
            If Not m_Closed Then Program.Log("link closed: " & ex.Message)
        Finally
            Close()
        End Try
    End Sub

    Private Function Read(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer
        While got < n
            Dim r As Integer = m_Stream.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Public Sub Close()
        m_Closed = True
        m_Feed.Remove(Me)
        m_Tcp.Close()
    End Sub

    Private Sub Handle(ByVal msg() As Byte)
        Dim code As Custom.MessageCodes = CType(BitConverter.ToUInt16(msg, 2), Custom.MessageCodes)
        Select Case code
            Case Custom.MessageCodes.ClientConnectionType
                ConnectionType = CType(msg(4), Custom.ClientConnectionTypes)
            Case Custom.MessageCodes.LoginRequest
                Login(Feed.LoginRequest(msg, Older))
            Case Custom.MessageCodes.LogOffRequest
                Dim req As Custom.ClientLogOffRequest = CType(Functions.MyFunc.BuildStru(msg, GetType(Custom.ClientLogOffRequest)), Custom.ClientLogOffRequest)
                Dim res As Custom.ClientLogOffResponse
                res.MsgHeader.MsgCd = Custom.MessageCodes.LogOffResponse
                res.MsgHeader.MsgLen = Marshal.SizeOf(res)
                res.Msg = "Logged off " & req.ClientCode
                Send(Functions.MyFunc.BuildByteArr(Nothing, res))
                Program.Log(req.ClientCode & " logged off")
                Close()
            Case Custom.MessageCodes.HeartBeat
                Send(msg)
            Case Custom.MessageCodes.OrderPlaceRequest, Custom.MessageCodes.OrderModifyRequest, Custom.MessageCodes.OrderCancelRequest
                If ClientCode IsNot Nothing Then Send(Order(msg))
            Case Else
                If ClientCode Is Nothing Then
                    Program.Log("message " & code & " before login dropped")
                    Return
                End If
                Subscribe(code, msg)
        End Select
    End Sub

    ''' <summary>The client must be in the web stand-in's users.csv; a password, when sent, must match.</summary>
    Private Sub Login(ByVal req As Custom.ClientLoginRequestEnc)
        Dim res As Custom.ClientLoginResponse
        res.MsgHeader.MsgCd = Custom.MessageCodes.LoginResponse
        Dim user() As String = m_Feed.Books.User(req.ClientCode)
        ' Client's password box types in capitals, so its passwords are compared without case
        If user Is Nothing OrElse (req.Password <> "" AndAlso String.Compare(req.Password, user(1), Older) <> 0) Then
            res.Success = 255 : res.Msg = "Invalid client code or password"
        Else
            ClientCode = user(0)
            res.Msg = "Welcome " & user(4)
            res.ClientType = CUShort(user(2))
        End If
        res.ServerDt = Now : res.CleareDt = Today
        res.LastAccessedTime = CUInt((Now - New Date(1980, 1, 1)).TotalSeconds)
        res.LastLogin = "" : res.OTPCredentialID = ""
        res.TCPBcastLocalIP = "127.0.0.1" : res.TCPBcastPublicIP = "127.0.0.1" : res.TCPBCastPort = CUShort(m_Feed.BPort)
        res.InteractiveLocalIP = "127.0.0.1" : res.InteractivePublicIP = "127.0.0.1" : res.InteractivePort = CUShort(m_Feed.Port)
        res.UDPBcastIP = m_Feed.Group.Address.ToString : res.UDPBCastPort = CUShort(m_Feed.Group.Port)
        res.AllowNSECash = 1 : res.AllowNSEFo = 1 : res.AllowBSECash = 1 : res.AllowMCXComm = 1 : res.AllowNSECurrency = 1
        Dim bytes() As Byte = Functions.MyFunc.BuildByteArr(Nothing, res)
        BitConverter.GetBytes(CShort(bytes.Length)).CopyTo(bytes, 0)
        Send(bytes)
        Program.Log(req.ClientCode & If(ClientCode Is Nothing, " refused", " logged in") & " on " & If(Broadcast, "broadcast", "interactive") & " link, connection type " & ConnectionType)
    End Sub

    ''' <summary>An order request of Client (place, modify, cancel), which it sends here for a user who is not an
    ''' internet client: handed on to the web stand-in's order entry (the commodity one for MCX and NCDEX),
    ''' whose RMS books it; its reply, the broker's order confirmation, is the answer.</summary>
    Private Function Order(ByVal msg() As Byte) As Byte()
        Dim name As String = If("MD".Contains(ChrW(msg(4))), "OrderEntryRequestForCommWithReply", "OrderEntryRequestWithReplyNew")
        Dim ns As XNamespace = "http://tradeservice.example/", soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim req As New XElement(soap + "Envelope", New XElement(soap + "Body", New XElement(ns + name, New XElement(ns + "p_sClientCode", ClientCode),
                                New XElement(ns + "p_lLocalOrderID", 0), New XElement(ns + "p_OrdBytes", Convert.ToBase64String(msg)))))
        Using w As New WebClient
            w.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
            Dim reply As XDocument = XDocument.Parse(w.UploadString(Program.Web & "/JalriMex/Service.asmx", req.ToString))
            Program.Log(ClientCode & ": order " & BitConverter.ToUInt16(msg, 2) & " handed on to " & name)
            Return Convert.FromBase64String(reply.Descendants(ns + (name & "Result")).First.Value)
        End Using
    End Function

    Private Sub Subscribe(ByVal code As Custom.MessageCodes, ByVal msg() As Byte)
        Dim sent As New List(Of Quote)
        SyncLock m_Feed.Market.Quotes
            Select Case code
                Case Custom.MessageCodes.ScripDetailRequest
                    Dim req As Custom.ScripDetailRequest = CType(Functions.MyFunc.BuildStru(msg, GetType(Custom.ScripDetailRequest)), Custom.ScripDetailRequest)
                    For i As Integer = 0 To Math.Min(req.NoOfScrips, 100) - 1
                        Dim k As String = ChrW(req.ScripMktDetails(i).Exch) & ChrW(req.ScripMktDetails(i).ExchType) & req.ScripMktDetails(i).Token
                        SyncLock m_Scrips
                            m_Scrips.Add(k)
                        End SyncLock
                        If m_Feed.Market.Quotes.ContainsKey(k) Then sent.Add(m_Feed.Market.Quotes(k))
                    Next
                    Program.Log(ClientCode & " subscribed " & String.Join(" ", m_Scrips))
                Case Custom.MessageCodes.Request_MBP_Information
                    Dim req As Custom.RequestMBPInfo = CType(Functions.MyFunc.BuildStru(msg, GetType(Custom.RequestMBPInfo)), Custom.RequestMBPInfo)
                    Dim k As String = ChrW(req.Exch) & ChrW(req.ExchType) & req.ScripCode
                    SyncLock m_Scrips
                        m_Scrips.Add(k) : m_Depth.Add(k)
                    End SyncLock
                    If m_Feed.Market.Quotes.ContainsKey(k) Then sent.Add(m_Feed.Market.Quotes(k))
                Case Custom.MessageCodes.Indices_AddRequest, Custom.MessageCodes.Indices_RemoveRequest
                    Dim req As Custom.IndicesRequest = CType(Functions.MyFunc.BuildStru(msg, GetType(Custom.IndicesRequest)), Custom.IndicesRequest)
                    For i As Integer = 0 To Math.Min(req.NoOfScrips, 50) - 1
                        Dim id As Integer = CInt(req.IndiceDetail(i).Token)
                        SyncLock m_Scrips
                            If code = Custom.MessageCodes.Indices_RemoveRequest Then m_Indices.Remove(id) Else m_Indices.Add(id)
                        End SyncLock
                        sent.AddRange(m_Feed.Market.Quotes.Values.Where(Function(q) q.IndexID = id AndAlso code = Custom.MessageCodes.Indices_AddRequest))
                    Next
                Case Custom.MessageCodes.StartAnalyzerBcast, Custom.MessageCodes.StopAnalyzerBcast
                    m_Analyser = code = Custom.MessageCodes.StartAnalyzerBcast
                    sent.AddRange(m_Feed.Market.Quotes.Values.Where(Function(q) m_Analyser AndAlso q.IndexID < 0))
                Case Else
                    Program.Log(ClientCode & ": message " & code & " taken, nothing to answer")
            End Select
        End SyncLock
        If Broadcast Then SendQuotes(sent) : SendAnalyser(sent)
    End Sub

    ''' <summary>The analyser's lists of the segments of these quotes, to a link that asked for them (in Client's
    ''' layouts on its links).</summary>
    Public Sub SendAnalyser(ByVal quotes As List(Of Quote))
        If Not m_Analyser Then Return
        For Each seg As Quote In quotes.Where(Function(q) q.IndexID < 0).GroupBy(Function(q) q.Exch & q.ExchType).Select(Function(g) g.First)
            For Each m As Byte() In m_Feed.Market.Analyser(seg.Exch, seg.ExchType, Older)
                Send(m)
            Next
        Next
    End Sub

    ''' <summary>Sends what this link asked for: touchline and open interest of its scrips, best five
    ''' where it asked for depth, and its indices (every index to Client, which asks for none). A fresh
    ''' subscription gets the current values at once.</summary>
    Public Sub SendQuotes(ByVal quotes As List(Of Quote))
        For Each q As Quote In quotes
            SyncLock m_Scrips
                If q.IndexID >= 0 Then
                    If Older OrElse m_Indices.Contains(q.IndexID) Then Send(q.IndexValue)
                ElseIf m_Scrips.Contains(q.Key) Then
                    Send(If(Older, q.TouchLineOlder, q.TouchLine))
                    If Older AndAlso m_Depth.Contains(q.Key) Then Send(q.BestFiveOlder)
                    If Older Then Continue For
                    If q.OI > 0 Then Send(q.OpenInterest)
                    If m_Depth.Contains(q.Key) Then Send(q.BestFive)
                End If
            End SyncLock
        Next
    End Sub

    Public Sub Send(ByVal msg() As Byte)
        Try
            Dim frame() As Byte = If(Broadcast, Feed.BroadcastFrame(msg), msg)
            SyncLock m_Stream
                m_Stream.Write(frame, 0, frame.Length)
            End SyncLock
        Catch ex As Exception
            Program.Log("send failed: " & ex.Message)
        End Try
    End Sub
End Class

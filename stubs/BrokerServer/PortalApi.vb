' Stands in for the call-centre telephony portal that ZalteRix talks to on port 8180 (SOAP
' RPC/encoded): the agent portal (AgentWS getInfo, keepAlive) with the agents of agents.csv, and
' the event service (EventWS register/unregister of an agent's event subscriber and
' getNextAgentEventAck). Calls are fed by lines written to DIR/calls.txt, each one queued as an
' event for every registered agent: "incoming call from <phone>" (screen pop with the caller's
' number), "call ended", "call failed <code> <reason>", "unregister". It listens only when the
' server is started with --portal (the connector always calls port 8180 of the portal it is given).
Public Class PortalApi
    ' the eventId values the connector acts on (ZalteRix.EventWS.AgentEventID)
    Private Const SCREEN_POP As Integer = 1, CALL_ENDED As Integer = 2, CALL_FAILED As Integer = 3, UNREG_SUCCESS As Integer = 4
    Private Const AgentNs As String = "http://AgentService.UD.concerto.com", EventNs As String = "http://EventService.UD.concerto.com"
    Private Const NotifyNs As String = "http://Notify.EventService.UD.concerto.com", UserNs As String = "http://Agent.Beans.Client.ProvisioningService.UD.concerto.com"

    Private Class CallEvent
        Public Id As Integer, Stamp As Long, Description As String, Ani As String, FailCode As Integer
    End Class

    Private Shared ReadOnly m_Lock As New Object
    Private Shared ReadOnly m_Agents As New Dictionary(Of Integer, String)            ' registration id -> agent
    Private Shared ReadOnly m_Queues As New Dictionary(Of Integer, List(Of CallEvent))
    Private Shared m_LastId As Integer, m_LastStamp As Long

    ''' <summary>Serves the portal on 127.0.0.1:port with the data folder of Program.Data.</summary>
    Public Shared Function Start(ByVal port As Integer) As HttpListener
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
        Program.Log("call-centre portal on http://127.0.0.1:" & port & "/")
        Return l
    End Function

    Private Shared Sub Serve(ByVal c As HttpListenerContext)
        Dim status As Integer = 200, reply As String
        Dim name As String = ""
        Try
            Dim body As XElement = XDocument.Load(c.Request.InputStream).Root.Elements.First(Function(e) e.Name.LocalName = "Body")
            Dim op As XElement = body.Elements.First
            name = op.Name.LocalName
            Dim result As Object = Invoke(name, op)
            If result Is Nothing Then Throw New MissingMethodException("Method " & name & " is not served by this stand-in")
            reply = "<soap:Body soap:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/""><ns:" & name & "Response xmlns:ns=""" & op.Name.NamespaceName & """>" & CStr(result) & "</ns:" & name & "Response></soap:Body>"
        Catch ex As Exception
            status = 500
            reply = "<soap:Body><soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault></soap:Body>"
        End Try
        Program.Log("portal " & name & " -> " & status)
        Dim b() As Byte = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & reply & "</soap:Envelope>")
        Try
            c.Response.StatusCode = status
            c.Response.ContentType = "text/xml; charset=utf-8"
            c.Response.OutputStream.Write(b, 0, b.Length)
            c.Response.OutputStream.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>A parameter of the call; encoded values may sit in multiRef elements beside the operation.</summary>
    Private Shared Function Arg(ByVal op As XElement, ByVal name As String) As String
        Dim e As XElement = op.Parent.Descendants.FirstOrDefault(Function(x) x.Name.LocalName = name)
        Return If(e Is Nothing, "", e.Value.Trim)
    End Function

    Private Shared Function Field(ByVal name As String, ByVal type As String, ByVal value As Object) As String
        Return "<" & name & " xsi:type=""xsd:" & type & """>" & Security.SecurityElement.Escape(CStr(value)) & "</" & name & ">"
    End Function

    ''' <summary>The agent of agents.csv with this LDAP id (user@domain), as its fields.</summary>
    Private Shared Function FindAgent(ByVal ldap As String) As String()
        Dim f As String = Path.Combine(Program.Data.DataDir, "agents.csv")
        If Not IO.File.Exists(f) Then Return Nothing
        Return IO.File.ReadAllLines(f).Skip(1).Select(Function(l) l.Split(","c)).FirstOrDefault(Function(v) v.Length >= 6 AndAlso String.Equals(v(0), ldap, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Queues the lines dropped in calls.txt for every registered agent and empties the file.</summary>
    Private Shared Sub ReadCalls()
        Dim f As String = Path.Combine(Program.Data.DataDir, "calls.txt")
        If Not IO.File.Exists(f) Then Return
        Dim lines() As String = IO.File.ReadAllLines(f)
        IO.File.Delete(f)
        For Each l As String In lines.Select(Function(x) x.Trim).Where(Function(x) x <> "")
            Dim ev As New CallEvent With {.Description = l}
            Dim low As String = l.ToLower
            If low.StartsWith("incoming call from ") Then
                ev.Id = SCREEN_POP : ev.Ani = l.Substring(19).Trim
            ElseIf low.StartsWith("call ended") Then
                ev.Id = CALL_ENDED
            ElseIf low.StartsWith("call failed") Then
                Dim p() As String = l.Substring(11).Trim.Split({" "c}, 2)
                ev.Id = CALL_FAILED : ev.FailCode = CInt(Val(p(0))) : ev.Description = If(p.Length > 1, p(1), "")
            ElseIf low.StartsWith("unregister") Then
                ev.Id = UNREG_SUCCESS
            Else
                Program.Log("calls.txt: not understood: " & l) : Continue For
            End If
            ' the stamp is the event's sequence number, which the agent sends back as acknowledgement
            m_LastStamp = Math.Max(m_LastStamp + 1, CLng((Now - New Date(1970, 1, 1)).TotalMilliseconds))
            ev.Stamp = m_LastStamp
            For Each q As List(Of CallEvent) In m_Queues.Values
                q.Add(ev)
            Next
            Program.Log("call event " & ev.Id & " queued: " & l)
        Next
    End Sub

    Private Shared Function EventXml(ByVal reg As Integer, ByVal ev As CallEvent) As String
        Dim payload As String
        If ev.Id = SCREEN_POP Then
            payload = "<payload xsi:type=""n:UDScreenPop""><callInfo xsi:type=""n:UDCallInfo""><screenData xsi:type=""n:UDCallInfoScreen"">" & Field("ani", "string", ev.Ani) & "</screenData></callInfo></payload>"
        ElseIf ev.Id = CALL_FAILED Then
            payload = "<payload xsi:type=""n:UDError"">" & Field("failCode", "int", ev.FailCode) & Field("failReason", "string", ev.Description) & "</payload>"
        Else
            payload = "<payload xsi:nil=""true""/>"
        End If
        Return "<getNextAgentEventAckReturn xsi:type=""n:AgentEvent"" xmlns:n=""" & NotifyNs & """>" & Field("agentId", "string", m_Agents(reg)) & Field("agentIndex", "int", reg) &
               Field("eventDescription", "string", ev.Description) & Field("eventId", "int", ev.Id) & Field("eventTimestamp", "long", ev.Stamp) & payload & "</getNextAgentEventAckReturn>"
    End Function

    ''' <summary>Answers one AgentWS/EventWS operation with the encoded content of its response
    ''' element, or Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        SyncLock m_Lock
            Select Case name
                Case "getInfo"
                    Dim a() As String = FindAgent(Arg(op, "LDAPUserId"))
                    If a Is Nothing Then Throw New ArgumentException("Unknown agent " & Arg(op, "LDAPUserId"))
                    Return "<getInfoReturn xsi:type=""u:User"" xmlns:u=""" & UserNs & """>" & Field("userid", "string", a(1)) & Field("usertypemask", "int", a(2)) &
                           Field("workgroupid", "int", a(3)) & Field("routeaccessid", "int", a(4)) & Field("emailaddress", "string", a(5)) & "</getInfoReturn>"
                Case "keepAlive"
                    Return ""
                Case "registerAgentEventSubscriber"
                    m_LastId += 1
                    m_Agents(m_LastId) = Arg(op, "agentName")
                    m_Queues(m_LastId) = New List(Of CallEvent)
                    Program.Log("agent " & m_Agents(m_LastId) & " registered as " & m_LastId)
                    Return Field("registerAgentEventSubscriberReturn", "int", m_LastId)
                Case "unregisterAgentEventSubscriber"
                    Dim reg As Integer = CInt(Val(Arg(op, "registrationId")))
                    m_Agents.Remove(reg) : m_Queues.Remove(reg)
                    Program.Log("subscriber " & reg & " unregistered")
                    Return ""
                Case "getNextAgentEventAck"
                    Dim reg As Integer = CInt(Val(Arg(op, "registrationId"))), ack As Long = CLng(Val(Arg(op, "sequenceNumber")))
                    If Not m_Queues.ContainsKey(reg) Then Throw New ArgumentException("Subscriber " & reg & " is not registered")
                    ReadCalls()
                    m_Queues(reg).RemoveAll(Function(e) e.Stamp <= ack)
                    If m_Queues(reg).Count = 0 Then Return "<getNextAgentEventAckReturn xsi:nil=""true""/>"
                    Return EventXml(reg, m_Queues(reg)(0))
            End Select
        End SyncLock
        Return Nothing
    End Function
End Class

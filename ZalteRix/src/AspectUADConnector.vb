' Connects an agent to a call-center server through two SOAP web services, one for agent
' information and keep-alive and one for subscribing to and polling agent events. RegisterOnUAD
' points both services at the given host, looks up the user, fills the agent records and
' subscribes. It then starts two background threads tagged with a new generation number. The event
' thread polls every two seconds and turns each event into a public event, and the keep-alive
' thread pings the agent service about every three minutes. Both loops end when
' StopReceivingEvents is set or a later registration raises the generation, and exceptions in
' these methods are raised as events instead of thrown.
Imports System.Timers
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Data.OleDb
Imports System.Net

Public Class AspectUADConnector

#Region "Events"
    Public Event UADScreenPop(ByVal ANI As String)
    Public Event UADRegistered()
    Public Event UADUnRegistered()
    Public Event UADCallEnded()
    Public Event UADUnhandledResponse(ByVal Event_ID As Integer, ByVal Event_Description As String)
    Public Event UADCallError(ByVal Error_ID As Integer, ByVal Error_Message As String)
    Public Event UADKeepAliveError(ByVal ex As Exception)
    Public Event WriteError(ByVal Ex As Exception)



#End Region

#Region "Public - Properties"

#End Region

#Region "Private - Raw Event Interpretaion"
    Private AgentWS As New ZalteRix.AgentWS.AgentWebServiceService
    Private EventWS As New ZalteRix.EventWS.EventServiceService
    Private m_Agent As New ZalteRix.AgentWS.UDAgent
    Private info As New ZalteRix.AgentWS.UDInfo
    Private user As ZalteRix.AgentWS.User
    Private m_AgentInfo As New ZalteRix.AgentWS.UDAgentInfo
    Private m_AgentIndex As Integer
    ''' <summary>
    ''' Acknowledgement value sent with each poll, taken from the last received event's timestamp
    ''' and starting at 0.
    ''' </summary>
    Private m_LastEventSeq As Long = 0

    Public Sub New()
        Try
            ' Lets the agent proxy keep cookies the server sets and send them back on later calls,
            ' so all calls share one session.
            AgentWS.CookieContainer = New CookieContainer()
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try
    End Sub

    Public Sub RegisterOnUAD(ByVal Portal As String, ByVal UserName As String, ByVal Domain As String)
        Try
            AgentWS.Url = "http://" & Portal & ":8180/ConcertoAgentPortal/services/ConcertoAgentPortal"
            EventWS.Url = "http://" & Portal & ":8180/EventService/services/EventService"

            m_Agent.LDAPUserId = UserName & "@" & Domain
            info.listType = ZalteRix.AgentWS.ListType.CONCERTO_LIST_USER
            ' The user is fetched only once per registration because UnRegisterOnUAD clears it. If
            ' the lookup returns Nothing, the next line throws and the error goes out through
            ' WriteError.
            If user Is Nothing Then
                user = AgentWS.getInfo(m_Agent, info)
            End If
            m_Agent.clientRole = user.usertypemask
            m_Agent.serverType = ZalteRix.AgentWS.ServerType.CONCERTO_SERVER_PRIMARY
            m_Agent.agentLoginName = user.userid
            m_Agent.initState = ZalteRix.AgentWS.AgentState.CONCERTO_AGENTSTATE_NOTREADY
            m_AgentInfo.agentLoginName = user.userid
            m_AgentInfo.stationId = ""
            m_AgentInfo.agentType = ZalteRix.AgentWS.AgentType.CONCERTO_NORMAL_AGENT
            m_AgentInfo.ipAddress = ""
            m_AgentInfo.agentWorkgroupID = user.workgroupid
            m_AgentInfo.agentRouteAccessID = user.routeaccessid
            m_AgentInfo.agentMbox = user.emailaddress
            ' The returned index identifies this subscription for every poll and for
            ' unsubscribing.
            m_AgentIndex = EventWS.registerAgentEventSubscriber(m_Agent.agentLoginName)

            StopReceivingEvents = False
            ' Raising the generation stops the loops of any earlier registration. For example, the
            ' first threads run with 1, a second registration sets 2, and the old threads see 1 <>
            ' 2 on their next check and exit.
            m_Generation += 1
            Dim ReceiveEventThread As New Thread(AddressOf GetNextEvent)

            ' Start the event monitor thread
            ReceiveEventThread.IsBackground = True
            ReceiveEventThread.Start(m_Generation)

            Dim KeepAliveThread As New Thread(AddressOf KeepAlive)

            ' Start the KeepAliveThread thread
            KeepAliveThread.IsBackground = True
            KeepAliveThread.Start(m_Generation)

            RaiseEvent UADRegistered()
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try
    End Sub

    Public Sub UnRegisterOnUAD()
        Try
            ' The flag is set first so both loops stop even if the unsubscribe call fails, and
            ' clearing user makes KeepAlive skip its pings.
            StopReceivingEvents = True
            EventWS.unregisterAgentEventSubscriber(m_AgentIndex)
            user = Nothing
            RaiseEvent UADUnRegistered()
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Wakes every second but pings only after more than 180 seconds since the last success or
    ''' since start, so the first ping comes about 181 seconds after registration. A failed ping
    ''' leaves the time unchanged, so it retries a second later.
    ''' </summary>
    Private Sub KeepAlive(ByVal state As Object)
        Dim dtm_Time As Date = Now()
        While StopReceivingEvents = False AndAlso CInt(state) = m_Generation
            If user IsNot Nothing Then
                Try
                    If DateDiff(DateInterval.Second, dtm_Time, Now()) > 180 Then
                        AgentWS.keepAlive(m_Agent)
                        dtm_Time = Now()
                    End If
                Catch ex As Exception
                    RaiseEvent UADKeepAliveError(ex)
                End Try
            End If
            Thread.Sleep(1000)
        End While
    End Sub


    Dim timerDelegate As New System.Threading.TimerCallback(AddressOf GetNextEvent)
    Private m_EventPollingTimer As System.Threading.Timer

    ''' <summary>
    ''' Holds the most recently polled event and is written only by the event loop.
    ''' </summary>
    Dim currentEvent As ZalteRix.EventWS.AgentEvent = Nothing
    Dim timerDelegateKeepAlive As New System.Threading.TimerCallback(Sub(ByVal a0 As Object)
                                                                          KeepAlive(m_Generation)
                                                                      End Sub)
    Private m_EventPollingTimerKeepAlive As New System.Threading.Timer(timerDelegateKeepAlive, Me, System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)

    ''' <summary>
    ''' Stop flag shared by both loops and set by UnRegisterOnUAD.
    ''' </summary>
    Private StopReceivingEvents As Boolean
    ' Counts registrations; the threads of an earlier one end when it no longer matches.
    Private m_Generation As Integer

    Private Sub GetNextEvent(ByVal state As Object)
        StopReceivingEvents = False

        While StopReceivingEvents = False AndAlso CInt(state) = m_Generation
            Try
                currentEvent = EventWS.getNextAgentEventAck(m_AgentIndex, m_LastEventSeq)
                If (currentEvent IsNot Nothing) Then
                    m_LastEventSeq = currentEvent.eventTimestamp
                    Select Case currentEvent.eventId
                        Case ZalteRix.EventWS.AgentEventID.CONCERTO_EVENT_AGENT_UNREG_SUCCESS
                            ' A server-confirmed unregistration runs the local unregister, which
                            ' sets the stop flag so this loop ends after its current pass.
                            UnRegisterOnUAD()
                        Case ZalteRix.EventWS.AgentEventID.CONCERTO_EVENT_SCREEN_POP
                            Dim screenPop As ZalteRix.EventWS.UDScreenPop
                            screenPop = currentEvent.payload
                            ' The caller ID comes from the payload's screen data, and the event is
                            ' then also reported with its id and description.
                            RaiseEvent UADScreenPop(screenPop.callInfo.screenData.ani)
                            RaiseEvent UADUnhandledResponse(currentEvent.eventId, currentEvent.eventDescription)
                        Case ZalteRix.EventWS.AgentEventID.CONCERTO_EVENT_CALLENDED
                            RaiseEvent UADCallEnded()
                            ' The global table is emptied when each call ends.
                            If g_TLVerifyCli.Count > 0 Then
                                g_TLVerifyCli.Clear()
                            End If
                        Case ZalteRix.EventWS.AgentEventID.CONCERTO_EVENT_FAILED
                            Dim concFail As ZalteRix.EventWS.UDError = currentEvent.payload
                            RaiseEvent UADCallError(concFail.failCode, concFail.failReason)
                        Case Else
                            RaiseEvent UADUnhandledResponse(currentEvent.eventId, currentEvent.eventDescription)
                    End Select
                Else
                    ' An empty poll is reported as id 0 with "*".
                    RaiseEvent UADUnhandledResponse(0, "*")
                End If
                Thread.Sleep(2000)
            Catch ex As Exception
                RaiseEvent WriteError(ex)
                ' Waiting after a failure too keeps a failing service from being polled in a tight
                ' loop.
                Thread.Sleep(2000)
            End Try
        End While
    End Sub
#End Region

End Class

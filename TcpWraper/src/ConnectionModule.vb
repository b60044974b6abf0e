' Keeps one TCP connection, interactive or broadcast, through IPWorkConnect and turns its byte
' stream into messages raised as events. Incoming bytes go to NetworkToMessage, which cuts them
' into length-prefixed packets and queues them in m_blRecevedData. A task started by
' StartProcessing takes them in DeQueueRecv, and ProcessDeQueuedData decompresses broadcast
' packets and raises OnDataIn once per inner message. Disconnects hand their counters to a
' ReConnectionOnThread, whose background thread decides between reconnecting, changing server or
' giving up. StartProcessing must run before packets are processed, and CurrentConnectionFor
' should be set before MakeConnection because it picks the receiver type.
Imports System.Threading
Imports System.Collections.Concurrent
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms
Imports TcpClientConnector

Public Class ConnectionModule

    ''' <summary>
    ''' Lock object for Displaymess, so messages raised from several threads go out one at a time.
    ''' </summary>
    Private _SysnArr As New ArrayList
    ''' <summary>
    ''' Decides on its own background thread what follows a disconnect, using the counters copied
    ''' into it just before Reconnect is called. Its events are handled by the enclosing class on
    ''' that thread.
    ''' </summary>
    Private Class ReConnectionOnThread
        Event ReconnectNow(ByVal RT As ConnectionFor)
        Event AllReConnectAttemptsFailed(RT As ConnectionFor, Message As String)
        Event OnError(StackTrace As String, ErrMsg As String)
        Event ChangeServer()

        Public RT As ConnectionFor
        Public sMsg As String
        Public ReConnectionCount As Int16, MaxConnectionCount As Int16, CycleCount As Int16

        ''' <summary>
        ''' Returns at once. The decision and the event it raises happen later on the new thread.
        ''' </summary>
        Public Sub Reconnect()
            Try
                Dim t As New Thread(AddressOf CallerOnThread)
                t.Name = "ReConnectionOnThread" & CInt(RT)
                t.IsBackground = True
                t.Start()
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
            End Try
        End Sub
        Private Sub CallerOnThread()
            Try
                ' Interactive connections retry while ReConnectionCount is at most
                ' MaxConnectionCount, then report failure with sMsg.
                If RT = ConnectionFor.InterActive Then
                    If ReConnectionCount <= MaxConnectionCount Then
                        RaiseEvent ReconnectNow(RT)
                    Else
                        RaiseEvent AllReConnectAttemptsFailed(RT, sMsg)

                    End If
                Else
                    ' Broadcast connections get one extra round. After the retries run out with
                    ' CycleCount 0, ChangeServer is raised; the handler resets the retry count and
                    ' raises CycleCount to 1, so the next time the retries run out, failure is
                    ' reported. For example, with MaxConnectionCount 1, the disconnects give
                    ' counts 1 (retry) and 2 (change server).
                    If ReConnectionCount <= MaxConnectionCount Then
                        RaiseEvent ReconnectNow(RT)
                    Else
                        If CycleCount < 1 Then
                            ' Waits between 1000 and 4999 ms, since the upper bound of Random.Next
                            ' is exclusive.
                            Thread.Sleep(New Random().Next(1000, 5000))
                            RaiseEvent ChangeServer()
                        Else
                            RaiseEvent AllReConnectAttemptsFailed(RT, sMsg)

                        End If

                    End If
                End If
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
            End Try
        End Sub

    End Class
    Public Enum ConnectionFor
        InterActive = 1
        BroadCast = 2
    End Enum
    Public Enum ConnectionStatusType
        NONE = 0
        CONNECTED = 1
        READYTOSEND = 2
        NOTREADYTOSEND = 3
        DISCONNECTED = 4
    End Enum

    Public Event ReConnectAttemptsFailed(RT As ConnectionFor, Message As String)
    Public Event OnConnect(Description As String, StatusCode As Int32, RT As ConnectionFor)
    Public Event OnDataIn(RT As ConnectionFor, Data() As Byte)
    Public Event OnError(StackTrace As String, ErrMsg As String)
    Public Event DispMsgWriteSys(Msg As String, SelectTab As Boolean, ShowPopup As Boolean)
    Public Event ChangeServer()
    Public Event PendingPacket(p_PendingPacket As Long)
    Public Event ReceivePacket(p_ReceivePacket As Long)
    Public Event ProcessedPacket(p_ProcessedPacket As Long)
    Public Event ProcessedHalfPacket(p_ProcessedHalfPacket As Long)

    Public Event ConnectionStatus(p_Color As Color, StatusType As ConnectionStatusType)
    Public Event DataReceiverRuning(p_lCount As Long)

    Private RecvBuffer() As Byte
    Private tokenSource_ReadAndProcess As CancellationTokenSource
    ''' <summary>
    ''' Seconds without traffic before DeQueueRecv sends a broadcast heartbeat. It starts at 15,
    ''' becomes 50 on connect and goes back to 15 when the link is ready to send again.
    ''' </summary>
    Private m_SendHeartBeat As Int32 = 15

    Public WithEvents ServerConnection As IPWorkConnect
    ''' <summary>
    ''' Set while a connect is in progress. OnConnected, Disconnected and OnError clear it. Until
    ''' one of them fires, MakeConnection only reports that it is busy.
    ''' </summary>
    Private m_TryingToConnectServer As Boolean = False
    ''' <summary>
    ''' Counts disconnects since the last successful connect, or since the last server change.
    ''' </summary>
    Private m_ReConnectCount As Int16 = 0
    Private m_ConnectionCycleCount As Int16 = 0
    Private m_ServerReadyToSend As Boolean = False
    Private _SyncObj1 As New ArrayList
    Private m_sServerIP As String
    Private m_lServerPort As Long
    Private WithEvents m_Reconnector As New ReConnectionOnThread
    ''' <summary>
    ''' Cleared by SendDisconnectMessage so that the disconnect it causes does not schedule a
    ''' reconnect. MakeConnection sets it again.
    ''' </summary>
    Private bAllowReConnectOnDisconnect As Boolean = True

    ''' <summary>
    ''' Time of the last send, receive or processed packet. DeQueueRecv measures heartbeat idleness
    ''' from it.
    ''' </summary>
    Private m_BcastRev As Date
    Private m_ConnectionFor As ConnectionFor
    Private m_BcastHalfStore() As Byte = Nothing

    ''' <summary>
    ''' Whole packets cut by NetworkToMessage, waiting for DeQueueRecv. The receive thread adds and
    ''' the processing task takes.
    ''' </summary>
    Private m_blRecevedData As New BlockingCollection(Of Byte())
    ''' <summary>
    ''' When True, the packet counter events (PendingPacket, ReceivePacket, ProcessedPacket) are
    ''' raised for broadcast traffic.
    ''' </summary>
    Private m_StatarProcess As Boolean = False

    Public Property StartProcessForDiTool() As Boolean
        Get
            Return m_StatarProcess
        End Get
        Set(ByVal value As Boolean)
            m_StatarProcess = value
        End Set
    End Property
    Public Property CurrentConnectionFor() As ConnectionFor
        Get
            Return m_ConnectionFor
        End Get
        Set(ByVal value As ConnectionFor)
            m_ConnectionFor = value
        End Set
    End Property

    ''' <summary>
    ''' Reads through ServerConnection, so a Nothing connection raises OnError and returns False.
    ''' </summary>
    Public ReadOnly Property IsServerConnected() As Boolean
        Get
            Try
                Return Me.ServerConnection.IsConnected
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
                Return False
            End Try
        End Get
    End Property

    Public Property IsServerNothing() As Boolean
        Get
            Try
                Return Me.ServerConnection Is Nothing
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
                Return True
            End Try
        End Get

        Set(ByVal value As Boolean)
            Me.ServerConnection = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Returns False on every path. The outcome arrives later through the OnConnected, Disconnected
    ''' or OnError handlers.
    ''' </summary>
    Public Function MakeConnection(p_CallerID As String, p_sServerIP As String, p_lPort As Int32) As Boolean
        Try
            bAllowReConnectOnDisconnect = True
            If m_TryingToConnectServer = False Then
                m_TryingToConnectServer = True
                ' A new IPWorkConnect replaces any old one, and WithEvents moves the handlers to
                ' the new instance.
                If Me.ServerConnection IsNot Nothing Then
                    Me.ServerConnection = Nothing
                End If

                m_BcastRev = Now
                ServerConnection = New IPWorkConnect

                m_sServerIP = p_sServerIP
                m_lServerPort = p_lPort
                ' The connection kind decides the receiver type passed to ConnectToServer: Normal
                ' for interactive and Bcast for broadcast.
                If m_ConnectionFor = ConnectionFor.InterActive Then
                    Displaymess("Request for interactive connection." & p_sServerIP & ".." & p_CallerID, False, False)
                    ServerConnection.ConnectToServer(p_sServerIP, p_lPort, IPWorkConnect.ReceiverType.Normal)
                Else
                    Displaymess("Request for broadcast connection." & p_sServerIP & ".." & p_CallerID, False, False)
                    ServerConnection.ConnectToServer(p_sServerIP, p_lPort, IPWorkConnect.ReceiverType.Bcast)
                End If
            Else
                Displaymess("Busy in previous connection." & m_sServerIP & ".." & p_CallerID, False, False)
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Called by the reconnect thread. The lock keeps two reconnects from interleaving their
    ''' disconnect and connect steps.
    ''' </summary>
    Public Sub MakeReConnection(p_CallerID As String, p_sServerIP As String, p_lPort As Int32)
        Try
            SyncLock _SyncObj1.SyncRoot
                If Me.ServerConnection IsNot Nothing Then
                    If ServerConnection.IsConnected = True Then
                        ServerConnection.DisConnect()
                    End If
                End If

                Displaymess("Called from MakeReConnection." & m_sServerIP & ".." & p_CallerID, False, False)
                MakeConnection(p_CallerID, p_sServerIP, p_lPort)
            End SyncLock
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reconnect is switched off first, so the Disconnected handler stops after marking the status
    ''' red. DoEvents pumps the message loop between send and disconnect.
    ''' </summary>
    Public Sub SendDisconnectMessage(SendBytes() As Byte, IsApplicationCloseing As Boolean)
        Try
            bAllowReConnectOnDisconnect = False
            If Me.ServerConnection IsNot Nothing Then
                If ServerConnection.IsConnected = True Then
                    ServerConnection.Send(SendBytes)
                    Application.DoEvents()
                    ServerConnection.DisConnect()
                End If
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends only while the connection reports ready. Otherwise it shows a busy message and returns
    ''' False without sending.
    ''' </summary>
    Public Function SendDataToServer(Databytes() As Byte, methodname As String) As Boolean
        Try
            If m_ServerReadyToSend Then
                m_BcastRev = Now
                Return ServerConnection.Send(Databytes)
            Else
                Displaymess("Network too busy for sending data. Please try after some time" & methodname, True, False)
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    Private Sub ServerConnection_OnConnected(Description As String, StatusCode As Int32, ConnType As IPWorkConnect.ReceiverType) Handles ServerConnection.OnConnected
        Try
            ' A successful connect resets both retry counters, so later disconnects start a fresh
            ' retry sequence.
            m_ServerReadyToSend = True
            m_ReConnectCount = 0
            m_SendHeartBeat = 50
            m_TryingToConnectServer = False
            m_ConnectionCycleCount = 0
            m_BcastRev = Now

            RaiseEvent ConnectionStatus(Color.Green, ConnectionStatusType.CONNECTED)
            RaiseEvent OnConnect(Description, StatusCode, m_ConnectionFor)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub ServerConnection_Disconnected(ErrorCode As Int32, ErrorMsg As String, ConnType As IPWorkConnect.ReceiverType) Handles ServerConnection.Disconnected
        Try
            Dim sError As String = ""
            m_ServerReadyToSend = False
            m_TryingToConnectServer = False
            ' Raised before the reconnect check, so a deliberate disconnect also increases the
            ' count.
            m_ReConnectCount += 1

            RaiseEvent ConnectionStatus(Color.Red, ConnectionStatusType.DISCONNECTED)
            If bAllowReConnectOnDisconnect = False Then
                Exit Sub
            End If
            If m_ConnectionFor = ConnectionFor.BroadCast Then
                RaiseEvent OnError("BcastConnect ServerNotAvlbMag", ErrorCode & " || " & ErrorMsg & " || " & m_ReConnectCount)

                sError = "Broadcast Server not available!" & vbNewLine
                sError += "Do you want to re-connect ?" & vbNewLine
                sError += "You can also re-connect from Settings/Broadcast Settings/Reconnect menu" & vbNewLine & vbNewLine
                sError += "NOTE: If problem persists, you can change the Server using Settings/Broadcast Settings/Change Server menu"

                ' Broadcast allows one retry and interactive allows five before the reconnector
                ' changes server or gives up.
                m_Reconnector.MaxConnectionCount = 1
            Else
                RaiseEvent OnError("TcpConnect ServerNotAvlbMag", ErrorCode & " || " & ErrorMsg & " || " & m_ReConnectCount)
                sError = "Interactive Server not available!" & vbNewLine
                sError += "Do you want to re-connect ?" & vbNewLine
                sError += "You can also re-connect from Settings/Broadcast Settings/Reconnect menu"

                m_Reconnector.MaxConnectionCount = 5
            End If

            m_Reconnector.ReConnectionCount = m_ReConnectCount
            m_Reconnector.CycleCount = m_ConnectionCycleCount
            ' The reconnector's connection kind comes from the receiver type the connection
            ' reports, while the retry limit above comes from m_ConnectionFor.
            If ConnType = IPWorkConnect.ReceiverType.Bcast Then
                m_Reconnector.RT = ConnectionFor.BroadCast
            Else
                m_Reconnector.RT = ConnectionFor.InterActive
            End If
            m_Reconnector.sMsg = sError
            m_Reconnector.Reconnect()

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ServerConnection_OnDataIn(Data() As Byte, ConnType As IPWorkConnect.ReceiverType) Handles ServerConnection.OnDataIn
        Try
            ' Cuts and queues the packets. The processing itself happens later on the DeQueueRecv
            ' task.
            Me.NetworkToMessage(Data)
            If m_ConnectionFor = ConnectionFor.BroadCast Then
                If m_StatarProcess = True Then RaiseEvent PendingPacket(Me.m_blRecevedData.Count)
            End If
            m_BcastRev = Now
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ServerConnection_OnError(ErrorCode As Int32, Description As String, ConnType As IPWorkConnect.ReceiverType) Handles ServerConnection.OnError
        Try
            m_TryingToConnectServer = False
            If m_ConnectionFor = ConnectionFor.BroadCast Then
                ' The error code is passed in the StackTrace slot of OnError, and the description
                ' in the message slot.
                RaiseEvent OnError(ErrorCode, "BcastCash_OnError -->" & Description)
            Else
                RaiseEvent OnError(ErrorCode, "IntConnectionForVSAT1_OnError -->" & Description)
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ServerConnection_OnNOTReadyToSend() Handles ServerConnection.OnNOTReadyToSend
        Try
            m_ServerReadyToSend = False
            RaiseEvent ConnectionStatus(Color.Yellow, ConnectionStatusType.NOTREADYTOSEND)
            Displaymess("Network too busy to send", True, False)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ServerConnection_OnReadyToSend() Handles ServerConnection.OnReadyToSend
        Try
            m_ServerReadyToSend = True
            ' Putting the heartbeat interval back to 15 seconds makes heartbeats more frequent
            ' after a busy period.
            m_SendHeartBeat = 15
            RaiseEvent ConnectionStatus(Color.Green, ConnectionStatusType.READYTOSEND)
            Displaymess("Network ready to send", True, False)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts DeQueueRecv on a task with a new cancellation token. Without this call, packets stay
    ''' in m_blRecevedData.
    ''' </summary>
    Public Sub StartProcessing()
        tokenSource_ReadAndProcess = New CancellationTokenSource
        Dim token = tokenSource_ReadAndProcess.Token
        Task.Factory.StartNew(Sub() DeQueueRecv(token), token)
    End Sub

    ''' <summary>
    ''' Sends a header with no body: code 31008 and MsgLen equal to the header size, 4 bytes for the
    ''' Int16 and UInt16 fields. ProcessDeQueuedData lets messages under 5 bytes through only for
    ''' this code.
    ''' </summary>
    Private Sub SendHeartBeat()
        Try
            Dim packet() As Byte = Nothing
            Dim HeadMsg As New MSG_HEADER
            With HeadMsg
                .MsgCd = 31008
                .MsgLen = Marshal.SizeOf(HeadMsg)
            End With
            packet = BuildByteArr(packet, HeadMsg)
            If ServerConnection IsNot Nothing Then
                If ServerConnection.IsConnected = True Then
                    Me.ServerConnection.Send(packet)
                End If
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each packet starts with its total length as a little-endian Int16 in the first two bytes.
    ''' New bytes are appended to RecvBuffer, and whole packets are cut from its front. When the
    ''' length is greater than the buffer, the bytes are kept until more data arrives.
    ''' </summary>
    Public Sub NetworkToMessage(ByVal p_DataIn() As Byte)
        Dim oldLen As Integer

        Try
            If p_DataIn Is Nothing Then
                Exit Sub
            End If
            If RecvBuffer IsNot Nothing Then
                oldLen = RecvBuffer.Length
            End If
            ' When RecvBuffer is Nothing, oldLen stays 0 and this allocates exactly the incoming
            ' length.
            ReDim Preserve RecvBuffer(oldLen + p_DataIn.Length - 1)
            Array.Copy(p_DataIn, 0, RecvBuffer, oldLen, p_DataIn.Length)
            ' At least two bytes are needed to read the length prefix.
            If RecvBuffer.Length <= 1 Then
                Exit Sub
            End If

            Dim Length As Int16 = BitConverter.ToInt16(RecvBuffer, 0)
            ' A zero or negative length cannot be framed, so the whole buffer is dropped. Any
            ' later partial data is then read as if it were a new packet.
            If Length <= 0 Then
                RaiseEvent OnError("NetworkToMessage", "Invalid packet length: " & Length)
                RecvBuffer = Nothing
                Exit Sub
            End If
            ' Example: a 10-byte buffer with length 6 queues bytes 0 to 5, then feeds the 4
            ' remaining bytes back in through recursion, where they start a fresh buffer.
            If Length < RecvBuffer.Length Then
                Dim RecvPacket(Length - 1) As Byte, NewBuff(RecvBuffer.Length - Length - 1) As Byte
                Array.Copy(RecvBuffer, 0, RecvPacket, 0, RecvPacket.Length)      ': Divide buffer into two packet
                m_blRecevedData.Add(RecvPacket)
                Array.Copy(RecvBuffer, Length, NewBuff, 0, NewBuff.Length)
                RecvBuffer = Nothing ': Empty this Buffer as splited into two parts: create new one for remaining data
                NetworkToMessage(NewBuff)
            ElseIf Length = RecvBuffer.Length Then

                Dim RecvPacket(Length - 1) As Byte
                Array.Copy(RecvBuffer, 0, RecvPacket, 0, RecvPacket.Length)
                m_blRecevedData.Add(RecvPacket)
                RecvBuffer = Nothing ': Empty this Buffer as it processed
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
            RecvBuffer = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs until cancelled. Each pass sends a broadcast heartbeat when idle, then drains the
    ''' queue, waiting up to a second for each item.
    ''' </summary>
    Private Sub DeQueueRecv(token As CancellationToken)
        Dim item As Byte()

        Try
            m_BcastRev = Now
            While True
                Try
                    If m_ConnectionFor = ConnectionFor.BroadCast Then
                        ' DateDiff counts second boundaries crossed, so the idle time can be up to
                        ' almost a second shorter than m_SendHeartBeat.
                        If (DateDiff(DateInterval.Second, m_BcastRev, Now) >= m_SendHeartBeat) And (Me.ServerConnection IsNot Nothing AndAlso Me.ServerConnection.IsConnected = True) Then
                            m_BcastRev = Now
                            SendHeartBeat()
                        End If
                    End If

                    If token.IsCancellationRequested() Then
                        Exit While
                    End If
                    ' A cancelled token makes TryTake throw OperationCanceledException. The inner
                    ' Catch reports it, and the next pass leaves through the
                    ' IsCancellationRequested check.
                    While m_blRecevedData.TryTake(item, 1000, token)
                        ProcessDeQueuedData(item)
                        m_BcastRev = Now
                        If m_ConnectionFor = ConnectionFor.BroadCast Then
                            If m_StatarProcess = True Then RaiseEvent ReceivePacket(item.Length)
                        End If
                    End While

                Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                    RaiseEvent OnError(ex.StackTrace, ex.ToString)
                End Try
            End While
        Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
            MsgBox("BcastReceiver -> DeQueueRecv ->" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same unpacking as ProcessDeQueuedData, but checks each header (length, code range, buffer
    ''' size) before copying, and stops the loop with Exit Do instead of leaving the method.
    ''' </summary>
    Private Sub ProcessDeQueuedData_trial(p_Data() As Byte)
        Try
            Dim packetToBeCleaned(), DecompBuff(), ByteArrayOfheader(), Msg() As Byte, HeadMsg As New MSG_HEADER
            Dim OffSet As Int32
            If m_ConnectionFor = ConnectionFor.BroadCast Then
                If (p_Data Is Nothing) OrElse (p_Data.Length < 5) Then
                    RaiseEvent OnError("ProcessDeQueuedData", "Invalid data length: " & If(p_Data Is Nothing, "null", p_Data.Length.ToString()))
                    Exit Sub
                End If
                ReDim packetToBeCleaned(p_Data.Length - 5)
                DecompBuff = Nothing
                ReDim ByteArrayOfheader(3)

                ' The first 4 bytes of a broadcast packet are skipped, and only what follows is
                ' decompressed.
                Array.Copy(p_Data, 4, packetToBeCleaned, 0, p_Data.Length - 4) 'Length shud be taken for Compressed data only.
                DecompBuff = DeCompressByte(packetToBeCleaned)
                If DecompBuff Is Nothing Then
                    Exit Sub
                End If

                Do Until OffSet >= (DecompBuff.Length)
                    Array.Copy(DecompBuff, OffSet, ByteArrayOfheader, 0, 4)
                    HeadMsg = CType(BuildStru(ByteArrayOfheader, HeadMsg.GetType), MSG_HEADER)
                    If HeadMsg.MsgLen <= 0 OrElse HeadMsg.MsgLen > DecompBuff.Length OrElse HeadMsg.MsgCd < 0 Or HeadMsg.MsgCd > 99999 OrElse DecompBuff.GetUpperBound(0) < HeadMsg.MsgLen - 2 Then
                        Exit Do
                    Else
                        ReDim Msg(HeadMsg.MsgLen - 1)
                        Array.Copy(DecompBuff, OffSet, Msg, 0, HeadMsg.MsgLen)
                        If (HeadMsg.MsgLen < 5 And HeadMsg.MsgCd <> 31008) Or HeadMsg.MsgCd = 0 Then
                            RaiseEvent OnError("BcastReceiver", "ExtractAndTrim: Length " & CInt(HeadMsg.MsgLen) & " for msg code: " & HeadMsg.MsgCd)
                            Exit Do
                        End If

                        OffSet = OffSet + HeadMsg.MsgLen
                        RaiseEvent OnDataIn(m_ConnectionFor, Msg)
                        If m_StatarProcess = True Then
                            RaiseEvent ProcessedPacket(Msg.Length)
                        End If
                    End If
                Loop
            Else
                RaiseEvent OnDataIn(m_ConnectionFor, p_Data)
                RaiseEvent ProcessedPacket(p_Data.Length)
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Broadcast packets are a 4-byte prefix and then a compressed body. Once decompressed, the
    ''' body holds messages back to back, each beginning with a MSG_HEADER whose MsgLen counts the
    ''' header too. Each message is raised through OnDataIn in order. Interactive packets are raised
    ''' whole.
    ''' </summary>
    Private Sub ProcessDeQueuedData(p_Data() As Byte)
        Try
            Dim packetToBeCleaned(), DecompBuff(), ByteArrayOfheader(), Msg() As Byte, HeadMsg As New MSG_HEADER
            Dim OffSet As Int64
            If m_ConnectionFor = ConnectionFor.BroadCast Then
                ' At least one byte after the 4-byte prefix is required.
                If (p_Data Is Nothing) OrElse (p_Data.Length < 5) Then
                    RaiseEvent OnError("ProcessDeQueuedData", "Invalid data length: " & If(p_Data Is Nothing, "null", p_Data.Length.ToString()))
                    Exit Sub
                End If
                ReDim packetToBeCleaned(p_Data.Length - 4 - 1)
                ReDim ByteArrayOfheader(3)
                OffSet = 0
                Array.Copy(p_Data, 4, packetToBeCleaned, 0, p_Data.Length - 4) 'Length shud be taken for Compressed data only.
                DecompBuff = DeCompressByte(packetToBeCleaned)
                If DecompBuff Is Nothing Then Exit Sub

                ' Example: a 30-byte decompressed buffer holding messages of 10 and 20 bytes moves
                ' OffSet from 0 to 10 to 30 and then stops.
                Do Until OffSet >= (DecompBuff.Length)
                    Array.Copy(DecompBuff, OffSet, ByteArrayOfheader, 0, 4)
                    HeadMsg = CType(BuildStru(ByteArrayOfheader, HeadMsg.GetType), MSG_HEADER)

                    ' A zero or negative length leaves the method, which drops any messages after
                    ' this point.
                    If HeadMsg.MsgLen <= 0 Then Exit Sub
                    ReDim Msg(HeadMsg.MsgLen - 1)
                    ' Leaves when MsgLen is more than the whole decompressed length. For a 30-byte
                    ' buffer, MsgLen 31 leaves and 30 goes on.
                    If DecompBuff.GetUpperBound(0) - (HeadMsg.MsgLen - 2) <= 0 Then Exit Sub
                    Array.Copy(DecompBuff, OffSet, Msg, 0, HeadMsg.MsgLen)
                    ' A message under 5 bytes is accepted only as a heartbeat (code 31008), and
                    ' code 0 is never accepted. Anything else ends the packet.
                    If (HeadMsg.MsgLen < 5 And HeadMsg.MsgCd <> 31008) Or HeadMsg.MsgCd = 0 Then
                        RaiseEvent OnError("BcastReceiver", "ExtractAndTrim : Length " & CInt(HeadMsg.MsgLen) & " for msg code: " & HeadMsg.MsgCd)
                        Exit Sub
                    End If
                    OffSet = OffSet + HeadMsg.MsgLen
                    RaiseEvent OnDataIn(m_ConnectionFor, Msg)
                    If m_StatarProcess = True Then
                        RaiseEvent ProcessedPacket(Msg.Length)
                    End If
                    If OffSet > DecompBuff.Length Then Exit Do
                Loop
            Else
                ' Interactive packets are not split or decompressed, and ProcessedPacket is raised
                ' whether or not StartProcessing is set.
                RaiseEvent OnDataIn(m_ConnectionFor, p_Data)
                RaiseEvent ProcessedPacket(p_Data.Length)
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub Displaymess(Message As String, SelectTab As Boolean, ShowPopup As Boolean)
        Try
            SyncLock _SysnArr.SyncRoot
                RaiseEvent DispMsgWriteSys(Message, SelectTab, ShowPopup)
            End SyncLock
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ' To decompress data from server.
    Private Declare Function MyDeComp Lib "Aditya32.dll" Alias "do_decompress" (ByVal fi() As Byte, ByVal inLen As Short, ByVal myout() As Byte, ByRef outLen As Short) As Short
    ''' <summary>
    ''' The output buffer is 50 times the input size plus one byte. Status -4 or -6 returns the
    ''' input bytes unchanged. On an exception the result is Nothing, which ProcessDeQueuedData
    ''' treats as nothing to process.
    ''' </summary>
    Private Function DeCompressByte(p_RecBytes() As Byte) As Byte()
        Try
            Dim Outsiz As Integer, outbuf(), tmp() As Byte
            ReDim outbuf((p_RecBytes.Length * 50))

            Dim status As Short = MyDeComp(p_RecBytes, p_RecBytes.Length, outbuf, Outsiz)
            If status = -6 Or status = -4 Then
                Return p_RecBytes
            Else
                ' Outsiz is the decompressed length written back by the native call, and only that
                ' many bytes are returned.
                ReDim tmp(Outsiz - 1)
                Array.Copy(outbuf, 0, tmp, 0, Outsiz)
                Return tmp
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Pins the byte array and reads a structure of MyType from its start. Returns Nothing if
    ''' marshalling fails, so callers that cast the result get a default or an exception.
    ''' </summary>
    Public Shared Function BuildStru(ByVal Buff() As Byte, ByVal MyType As System.Type) As Object
        Try
            ' Get the GCHandle
            Dim MyGCHandle As GCHandle = Runtime.InteropServices.GCHandle.Alloc(Buff, Runtime.InteropServices.GCHandleType.Pinned)

            ' Get an IntPtr to the GCHandle address, and create the structure
            Dim packet As Object = Marshal.PtrToStructure(MyGCHandle.AddrOfPinnedObject, MyType)

            ' Free the GCHandle
            MyGCHandle.Free()

            Return packet
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The incoming Buff is not read. It is replaced by a new array holding the marshalled bytes of
    ''' MyType, copied through unmanaged memory.
    ''' </summary>
    Public Shared Function BuildByteArr(ByVal Buff() As Byte, ByVal MyType As Object) As Byte()
        Try
            Dim size As Integer
            size = Marshal.SizeOf(MyType)
            Dim IntPtrBuff As IntPtr = Marshal.AllocHGlobal(size)
            Marshal.StructureToPtr(MyType, IntPtrBuff, False)
            ReDim Buff(size - 1)
            Marshal.Copy(IntPtrBuff, Buff, 0, size)
            Marshal.FreeHGlobal(IntPtrBuff)
            Return Buff

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Runs on the reconnector thread, so subscribers to ReConnectAttemptsFailed are called off the
    ''' UI thread.
    ''' </summary>
    Private Sub m_Reconnector_AllReConnectAttemptsFailed(RT As ConnectionFor, Message As String) Handles m_Reconnector.AllReConnectAttemptsFailed
        RaiseEvent ReConnectAttemptsFailed(RT, Message)
    End Sub

    ''' <summary>
    ''' Resets the retry count and moves to the next cycle. The next exhausted retry run then
    ''' reports failure instead of changing server again.
    ''' </summary>
    Private Sub m_Reconnector_ChangeServer() Handles m_Reconnector.ChangeServer
        Try
            m_ReConnectCount = 0
            m_ConnectionCycleCount += 1
            RaiseEvent ChangeServer()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub m_Reconnector_OnError(StackTrace As String, ErrMsg As String) Handles m_Reconnector.OnError
        RaiseEvent OnError(StackTrace, ErrMsg)
    End Sub

    ''' <summary>
    ''' Reconnects to the last stored address and port.
    ''' </summary>
    Private Sub m_Reconnector_ReconnectNow(ByVal RT As ConnectionFor) Handles m_Reconnector.ReconnectNow
        Try
            MakeReConnection("Reconnect", m_sServerIP, m_lServerPort)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 4-byte header that starts every message inside a decompressed broadcast body, and also the
    ''' heartbeat packet.
    ''' </summary>
    Structure MSG_HEADER
        Dim MsgLen As Int16 'Holds the message length
        Dim MsgCd As UInt16 'Holds the code assigned for the given message type
    End Structure
End Class

' Receives length-prefixed UDP multicast datagrams and routes each payload by message code to
' market-data or order handlers. Init opens the socket, joins the group and starts two threads.
' Receiver_New polls the socket, strips the 4-byte length prefix and appends the payload to
' alRecvQueue. DeQueueRecv removes payloads in arrival order and hands them to ProcessBytesRes.
' The threads share alRecvQueue, locked on itself, plus the stop flags, and Disconnect raises
' those flags before closing the socket so both loops can end.
#Region "========================== References =================================="
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Convert
Imports Custom
#End Region

Public Class McastConnect
#Region "========================== Voliable Declaration ========================"
    ''' <summary>
    ''' Set True by Disconnect to end the receive loop, and IsConnected reports False while it is
    ''' set; Init and Receiver_New clear it.
    ''' </summary>
    Public StopReceiving As Boolean = False

    Private BCHander As New BCastHandler

    ''' <summary>
    ''' Set by Init once the socket is bound and joined; Receiver_New refuses to run until it is
    ''' True.
    ''' </summary>
    Private bClsInitilized As Boolean = False
    Private socMW As Net.Sockets.Socket
    ''' <summary>
    ''' Hold the threads Init last started; each loop exits as soon as it is no longer the thread
    ''' stored here, so a repeated Init retires the older pair.
    ''' </summary>
    Private thReceiver As Threading.Thread, thDeQueue As Threading.Thread
    ''' <summary>
    ''' Shared, so the socket read in every instance's receiver thread is serialized on this one
    ''' lock.
    ''' </summary>
    Private Shared _SyncObj As New ArrayList
    ''' <summary>
    ''' FIFO of payload byte arrays; both threads lock this list object itself before touching it.
    ''' </summary>
    Private alRecvQueue As New ArrayList
    ''' <summary>
    ''' Set by Disconnect, or by the receiver when it stops on request; DeQueueRecv clears it when
    ''' it starts.
    ''' </summary>
    Public StopDeQueue As Boolean = False

#End Region

#Region "========================== Connection Procedures ========================"


    ''' <summary>
    ''' Returns True after the socket is bound to McastPort on all local addresses, joined to the
    ''' group, and both worker threads are started; any failure, including an unparsable group
    ''' address, is logged and returns False.
    ''' </summary>
    Public Function Init(ByVal MultiCastGroup As String, _
    ByVal McastPort As Integer) As Boolean
        Try
            Dim IP As IPAddress = System.Net.IPAddress.Parse(MultiCastGroup), lep As IPEndPoint
            If MultiCastGroup = "" Then Throw New Exception("No multicast group to create.")
            If McastPort = 0 Then Throw New Exception("Not all  multicast ports provided.")

            ' A previous socket is closed so the port can be bound again; its threads end once the
            ' thread fields below are replaced.
            If Not socMW Is Nothing Then
                socMW.Close()
            End If

            Dim th As Threading.Thread
            socMW = New Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, _
                Net.Sockets.SocketType.Dgram, Net.Sockets.ProtocolType.Udp)

            lep = New IPEndPoint(IPAddress.Any, McastPort)
            socMW.Bind(lep)
            socMW.SetSocketOption(Net.Sockets.SocketOptionLevel.IP, Net.Sockets.SocketOptionName.AddMembership, New Net.Sockets.MulticastOption(IP, IPAddress.Any))
            socMW.Blocking = True

            bClsInitilized = True
            StopReceiving = False

            ' Each field is assigned before Start, so the loop's identity check sees its own
            ' thread as current from the first pass.
            th = New Threading.Thread(AddressOf Receiver_New)
            thReceiver = th
            th.Start()
            th = New Threading.Thread(AddressOf DeQueueRecv)
            thDeQueue = th
            th.Start()
            Init = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Init = False
        End Try

    End Function

    ''' <summary>
    ''' True only while a socket exists, is bound and no stop has been requested; any exception
    ''' reads as not connected.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Try
            If Not socMW Is Nothing Then
                IsConnected = socMW.IsBound AndAlso Not StopReceiving
            Else
                IsConnected = False
            End If

        Catch ex As Exception
            IsConnected = False
        End Try

    End Function

    ''' <summary>
    ''' Stop flags are raised first so both loops leave before the socket goes away; Close runs even
    ''' if Shutdown throws, and a missing socket ends in the catch with False.
    ''' </summary>
    Public Function Disconnect() As Boolean
        Try
            StopReceiving = True
            StopDeQueue = True
            Try
                socMW.Shutdown(SocketShutdown.Both)
            Finally
                socMW.Close()
            End Try
            Disconnect = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Disconnect = False
        End Try

    End Function

#End Region

#Region "========================== Receive Procedure ========================"

    ''Reading data from socket and writing in queue
    Private Sub Receiver_New()
        Try
            Dim intLoopCount As Short, intMsgLen As Int32, tmpMsgBytes() As Byte

            Dim BytesRead As Integer, tm As DateTime = Now
            ' Receiver_New is started only by Init, after the flag is set.
            If bClsInitilized = False Then Throw New Exception("Init procedure not called.")
            StopReceiving = False
            ' ReDim with upper bound 1024 gives a 1025-byte buffer, and each Receive call takes
            ' one datagram.
            ReDim tmpMsgBytes(1024)
            ' Runs until a stop is requested or a later Init replaces thReceiver.
            Do Until StopReceiving OrElse Not Threading.Thread.CurrentThread Is thReceiver
                Try
                    SyncLock _SyncObj.SyncRoot
                        ' Available is polled instead of blocking in Receive, so the stop flag is
                        ' checked on every pass.
                        If socMW.Available > 0 Then

                            'read a block of data
                            BytesRead = socMW.Receive(tmpMsgBytes)
                            If Not ObjAppDiagnosisT Is Nothing Then
                                If ObjAppDiagnosisT.m_ConnectionFlag Then
                                    ObjAppDiagnosisT.ReceivedBytes = BytesRead
                                End If
                            End If

                            ' The leading Int32 read by BuildStru is the payload length, and the
                            ' payload starts at offset 4.
                            intMsgLen = CInt(Functions.MyFunc.BuildStru(tmpMsgBytes, intMsgLen.GetType)) 'if there is a msg in block
                            If intMsgLen < 0 Then ErrorLog("Receiver_New", "MsgLen < 0 = " & ToBase64String(tmpMsgBytes)) : Exit Try
                            ' Example: with 100 bytes read, a length up to 96 is accepted and
                            ' bytes 4 to 99 are copied; 97 is logged and dropped. Exit Try skips
                            ' the enqueue but the loop goes on. Bytes after the payload in a
                            ' datagram are ignored.
                            If intMsgLen > BytesRead - 4 Then
                                ErrorLog("Receiver_New", "MsgLen + 4 > BytesRead = " & ToBase64String(tmpMsgBytes))
                                Exit Try
                            End If
                            ' A length of 0 gives an empty array, which is still queued and later
                            ' skipped by DeQueueRecv.
                            Dim bytRes(intMsgLen - 1) As Byte
                            Array.Copy(tmpMsgBytes, 4, bytRes, 0, intMsgLen) 'get the msg bytes
                            SyncLock alRecvQueue
                                If alRecvQueue.Count < 0 Then alRecvQueue = New ArrayList
                                alRecvQueue.Add(bytRes)
                            End SyncLock
                        End If
                    End SyncLock
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try

                ' After every 80 passes the thread sleeps 1 ms to yield the CPU; resetting the
                ' counter keeps the Short from overflowing.
                intLoopCount += 1
                If intLoopCount Mod 80 = 0 Then
                    intLoopCount = 0
                    System.Threading.Thread.Sleep(1)
                End If

            Loop
            ' The dequeue thread is stopped only when this loop ended on request, not when a newer
            ' Init replaced it, since a new pair is already running.
            If Threading.Thread.CurrentThread Is thReceiver Then StopDeQueue = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes queued payloads oldest first, one per pass. When diagnostics are enabled, it reports
    ''' the remaining count and the processed size.
    ''' </summary>
    Private Sub DeQueueRecv()
        Dim intLoopCount As Short
        Try
            Dim BytesRes As Byte()
            StopDeQueue = False
            Do Until StopDeQueue OrElse Not Threading.Thread.CurrentThread Is thDeQueue
                Try
                    ' ProcessBytesRes runs while the queue is locked, so the receiver waits to
                    ' enqueue until the current payload is handled.
                    SyncLock alRecvQueue
                        If alRecvQueue.Count > 0 Then
                            BytesRes = CType(alRecvQueue.Item(0), Byte())
                            If alRecvQueue.Count > 0 Then alRecvQueue.RemoveAt(0)
                            If Not ObjAppDiagnosisT Is Nothing Then
                                If ObjAppDiagnosisT.m_ConnectionFlag Then
                                    ObjAppDiagnosisT.PendingPacket = alRecvQueue.Count
                                End If
                            End If
                            ' Null or empty payloads are removed from the queue but not processed.
                            If BytesRes Is Nothing Then Exit Try
                            If BytesRes.Length <= 0 Then Exit Try
                            ProcessBytesRes(BytesRes)
                            If Not ObjAppDiagnosisT Is Nothing Then
                                If ObjAppDiagnosisT.m_ConnectionFlag Then
                                    ObjAppDiagnosisT.ProcessedBytes = BytesRes.Length
                                End If
                            End If
                        End If
                    End SyncLock
                Catch ex As Exception
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try

                ' Same 80-pass, 1 ms yield as the receiver loop.
                intLoopCount += 1
                If intLoopCount Mod 80 = 0 Then
                    intLoopCount = 0
                    System.Threading.Thread.Sleep(1)
                End If

            Loop
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Only failures outside the per-item handler reach here; they end this thread and are
            ' shown to the user as well as logged.
            MsgBox("TcpReceiver -> DeQueueRecv ->" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the MSG_HEADER at the start of a payload, which no longer has its length prefix, and
    ''' dispatches on MsgCd; codes with no Case are dropped without logging.
    ''' </summary>
    Public Sub ProcessBytesRes(ByVal BytesRes As Byte())
        Try
            Dim MsgHeader As MSG_HEADER = CType(Functions.MyFunc.BuildStru(BytesRes, MsgHeader.GetType()), MSG_HEADER)

            'ACCEPT MULTICAST MESSAGES OVER UDP
            Select Case MsgHeader.MsgCd
                Case MessageCodes.Indices
                    BCHander.Handel_Indices(BytesRes)
                Case MessageCodes.MW_F
                    BCHander.Handel_MW_F_UDP(BytesRes)
                Case MessageCodes.BidOffer
                    BCHander.Handel_BidOfferVSAT(BytesRes)
                Case MessageCodes.ExchGenMsg
                    BCHander.Handel_NSECashGenMsg(BytesRes)
                Case MessageCodes.OI_ScripChangeResponse
                    BCHander.Handel_OI(BytesRes)
                Case MessageCodes.Week52High_Bcast
                    BCHander.Handel_BCast52WeekHigh(BytesRes)
                Case MessageCodes.Week52Low_Bcast
                    BCHander.Handel_BCast52WeekLow(BytesRes)
                ' The second argument picks the list. Handel_BCastTopScrip gets 0 for top traded,
                ' 1 for single traded quantity and 2 for single traded value.
                ' Handel_BCastTopGainerOrLoser gets 0 for gainers and 1 for losers.
                Case MessageCodes.TopTraded_Bcast
                    BCHander.Handel_BCastTopScrip(BytesRes, 0)
                Case MessageCodes.TopGainer_Bcast
                    BCHander.Handel_BCastTopGainerOrLoser(BytesRes, 0)
                Case MessageCodes.TopLoser_Bcast
                    BCHander.Handel_BCastTopGainerOrLoser(BytesRes, 1)
                Case MessageCodes.SingleTradedVal_Bcast
                    BCHander.Handel_BCastTopScrip(BytesRes, 2)
                Case MessageCodes.SingleTradedQty_Bcast
                    BCHander.Handel_BCastTopScrip(BytesRes, 1)

                Case MessageCodes.BSETouchLine
                    BCHander.Handel_MW_BseTouchLine(BytesRes)
                Case MessageCodes.MW_BO1
                    BCHander.Handel_MW_BidOff1(BytesRes)
                Case MessageCodes.BO1_COM
                    BCHander.Handel_MW_BidOff1_VSAT(BytesRes)
                ' Passed with DataSender.TCP as its source even though the payload arrived here
                ' over multicast.
                Case MessageCodes.HOCallResponse
                    Receiver.Handel_5PCalls(BytesRes, DataSender.TCP)
                Case MessageCodes.MarketStatus
                    BCHander.Handle_MarketStatus(BytesRes)
                Case MessageCodes.ExchangestatusReponseMCX
                    BCHander.Handel_MarketStatusCommodity(BytesRes)

                'ACCEPT COMM DNLD BC MESSAGES OVER UDP
                Case MessageCodes.OrderPlaceRecvBy5p
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderPlaceRMS
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderError
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderPlaceSentToExch
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderPlaceExchConf
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderExchFreeze
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderPlaceExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifyRecvBy5p
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderModifyRMS
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderModifySentToExch
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderModifyExchConf
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderModifyExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelRecvBy5p
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderCancelRMS
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderCancelSentToExch
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderCancelExchConf
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.OrderCancelExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderPrepForExchCancelResponse
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.KilledByExch
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.TradeConf
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.TradeStopLossTriggred
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.GeneralError
                    Receiver.AcceptData_UDP(BytesRes)

            End Select

        Catch ex As Exception
            ' A payload too short for the header or a failing handler is logged here, so the
            ' dequeue loop moves on to the next item.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region


End Class

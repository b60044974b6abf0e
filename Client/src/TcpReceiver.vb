' Turns raw server replies into changes to the shared order book (g_DSOrderHistory), trade book
' (g_DSTradesEquity), market status fields and message windows. ProcessBytesRes reads only
' MSG_HEADER and hands the whole buffer to one Handel_* decoder, which parses it again from offset
' 0 with its own struct. Most order decoders find their row with a status-filtered query, so the
' order in which RMS, exchange and trade messages arrive decides which handler matches. An
' exchange confirmation that arrives before its row is ready is parked with Add_ExchConfirmation
' and replayed by Search_ExchConfirmation. g_arrConQueue holds the texts already shown, so each
' confirmation appears once.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Custom
Imports Functions.MyFunc
Imports Functions.MyFileIO

''' <summary>
''' Receives raw server messages from the TCP and UDP sides into two FIFO queues and drains them on
''' a single background thread. Each message is decoded by its header code and applied to the shared
''' order and trade books. Report and group downloads arrive through the public Handel_* entry
''' points instead of the queues.
''' </summary>
Public Class TcpReceiver
    ''' <summary>
    ''' StopDeQueue is the only signal that ends a DeQueueRecv loop. LocalOrderID is written into
    ''' the LocalOrderId column of every row that the order-report decoders add.
    ''' </summary>
    Private StopDeQueue As Boolean = False, LocalOrderID As Integer
    ''' <summary>
    ''' These are accumulation buffers for the chunked group downloads, one per download kind. Each
    ''' is appended to by its own handler and reset to "" only after a chunk with DownloadComplete =
    ''' 1 has been written out.
    ''' </summary>
    Private m_GHMaster As String = "", m_GroupHeader As String = "", m_GroupDetail As String = ""
    Private Link() As String = {}
    ''' <summary>
    ''' This is a FIFO of raw TCP-side messages. AcceptData appends to it and ReceiveLocalData
    ''' removes from it, and both lock on this list object, so an append and a removal never
    ''' overlap.
    ''' </summary>
    Private alRecvQueue As New ArrayList
    ''' <summary>
    ''' This is the UDP-side counterpart of alRecvQueue, filled by AcceptData_UDP and drained by
    ''' ReceiveLocalData_UDP under a lock on this list.
    ''' </summary>
    Private alRecvQueueUDP As New ArrayList
    ''' <summary>
    ''' This holds the order-report payload between Handel_OrderReportRes and the worker thread it
    ''' starts. The worker copies the reference into a local as its first step.
    ''' </summary>
    Private m_bOrderResBytes As Byte()
    ''' <summary>
    ''' This holds the trade-report payload between Handel_TradesResportRes and its worker thread.
    ''' The handoff works the same way as for m_bOrderResBytes.
    ''' </summary>
    Private m_bTradeResBytes As Byte()
    ''' <summary>
    ''' This holds the broker order id for the RequestForConfirmation thread. Handel_OrderPlaceRMS
    ''' sets it just before it starts the thread.
    ''' </summary>
    Private BrokerOrderID4ConfReq As UInt32
    ''' <summary>
    ''' The list's contents are never used. Only its SyncRoot serves as a lock, and because the
    ''' field is Shared, that lock is common to every instance.
    ''' </summary>
    Private Shared _SyncObj As New ArrayList
    ''' <summary>
    ''' Setting StopDeQueue first and waiting 200 ms lets a loop that is already running see the
    ''' flag and leave before the new thread starts. The new thread clears the flag as its first
    ''' step, so the wait must outlast one pass of the old loop.
    ''' </summary>
    Public Sub StartProcessing()
        Try
            StopDeQueue = True
            Threading.Thread.Sleep(200)
            ' Each call creates a new thread. An older loop ends only if it reads StopDeQueue =
            ' True during the 200 ms wait, before the new thread clears the flag.
            Dim objT As New Thread(AddressOf DeQueueRecv)
            objT.Name = "TcpReceiver_DeQueueRecv"
            ' As a background thread, the dequeue loop does not keep the process running once the
            ' foreground threads have ended.
            objT.IsBackground = True
            objT.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This is called from the receiving side. Messages are queued as given and processed in
    ''' arrival order by DeQueueRecv.
    ''' </summary>
    Public Sub AcceptData(ByVal DataBytes() As Byte)
        ' The lock is taken on the queue list itself, which is the same object ReceiveLocalData
        ' locks. The append therefore cannot interleave with a removal on the dequeue thread.
        SyncLock alRecvQueue
            If alRecvQueue.Count < 0 Then
                alRecvQueue = New ArrayList
            End If
            ' The array reference is queued as it is, not a copy. A caller that later writes into
            ' the same buffer would change the message still waiting in the queue.
            alRecvQueue.Add(DataBytes)
        End SyncLock 'End SyncLock 
    End Sub
    ''' <summary>
    ''' This is the same enqueue as AcceptData, for the UDP queue. DeQueueRecv later tags these
    ''' messages as ByteResSource.UDP, which decides the dot suffix on any confirmation text they
    ''' produce.
    ''' </summary>
    Public Sub AcceptData_UDP(ByVal DataBytes() As Byte)
        SyncLock alRecvQueueUDP
            If alRecvQueueUDP.Count < 0 Then
                alRecvQueueUDP = New ArrayList
            End If
            alRecvQueueUDP.Add(DataBytes)
        End SyncLock 'End SyncLock 
    End Sub
    ''' <summary>
    ''' Removes and returns the oldest queued message, or Nothing when the queue is empty.
    ''' </summary>
    Private Function ReceiveLocalData() As Byte()
        SyncLock alRecvQueue
            If (alRecvQueue.Count > 0) Then
                Dim bytes() As Byte
                ' The oldest entry is read and then removed while the lock is still held, so
                ' another thread cannot take the same message. RemoveAt(0) shifts every remaining
                ' entry down by one, so its cost grows with the queue length.
                bytes = CType(alRecvQueue.Item(0), Byte())
                If (alRecvQueue.Count > 0) Then
                    alRecvQueue.RemoveAt(0)
                End If
                Return bytes
            End If
        End SyncLock 'End SyncLock 
        ' Nothing tells DeQueueRecv that the queue was empty, and the loop then skips processing
        ' for this side.
        Return Nothing
    End Function
    ''' <summary>
    ''' This is the UDP counterpart of ReceiveLocalData, with the same lock-then-remove order on
    ''' alRecvQueueUDP.
    ''' </summary>
    Private Function ReceiveLocalData_UDP() As Byte()
        SyncLock alRecvQueueUDP
            If (alRecvQueueUDP.Count > 0) Then
                Dim bytes() As Byte
                bytes = CType(alRecvQueueUDP.Item(0), Byte())
                If (alRecvQueueUDP.Count > 0) Then
                    alRecvQueueUDP.RemoveAt(0)
                End If
                Return bytes
            End If
        End SyncLock 'End SyncLock 
        Return Nothing
    End Function
    Private Sub DeQueueRecv()
        Try
            ' shtCount counts loop passes only to pace the sleep below. bytes is reused for both
            ' the TCP and the UDP message within one pass.
            Dim shtCount As Short, bytes() As Byte = Nothing
            ' This clears the flag set by StartProcessing, so it must run before the loop and only
            ' on the thread that owns the loop.
            StopDeQueue = False

            ' Each pass takes at most one TCP message and then one UDP message, so a busy UDP feed
            ' cannot starve the TCP queue and neither can the reverse.
            While Not StopDeQueue
                Try
                    ' _SyncObj is Shared, so every TcpReceiver instance processes only one message
                    ' at a time. Handlers that block here, such as the one-second sleep in
                    ' Handel_OrderError, hold up every queued message.
                    SyncLock _SyncObj.SyncRoot

                        ' A zero-length array taken from the queue is dropped without being
                        ' processed. It has already been removed, so it is not retried.
                        bytes = ReceiveLocalData()
                        If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
                            ' The size returned by ProcessBytesRes is discarded here. It matters
                            ' only when a caller needs to know how many bytes a decoder used.
                            ProcessBytesRes(bytes, ByteResSource.InterActive)
                        End If
                        bytes = ReceiveLocalData_UDP()
                        If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
                            ProcessBytesRes(bytes, ByteResSource.UDP)
                        End If
                    End SyncLock 'End _SyncObj.SyncRoot 
                Catch ex As Exception
                    ' A failure in one message is logged and the loop goes on with the next pass.
                    ' The failed message was already dequeued, so it is lost rather than retried.
                    ErrorLog(ex.StackTrace, ex.ToString)
                End Try

                ' The loop sleeps 10 ms after every 10 passes, whether or not there was work,
                ' which keeps an empty queue from spinning the CPU. The counter is reset at 10, so
                ' the Short never overflows.
                shtCount = shtCount + 1S
                If (shtCount Mod 10 = 0) Then
                    shtCount = 0
                    Thread.Sleep(10)
                End If
            End While
        Catch ex As Exception
            ' The outer handler is reached only when something outside the per-pass Try fails. The
            ' dequeue loop then ends, and no new one starts until StartProcessing is called again.
            ErrorLog(ex.StackTrace, ex.ToString)
            ' The message box is raised from the background dequeue thread, not from the UI
            ' thread.
            MsgBox("TcpReceiver -> DeQueueRecv ->" & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The source of a message is carried to the handlers, and they use it only to pick the suffix
    ''' on confirmation texts: " ." Broadcast, ".." InterActive, "..." UDP, "...." Web. DeQueueRecv
    ''' passes InterActive or UDP, and GetExchConfirmationFormBytes passes Web.
    ''' </summary>
    Public Enum ByteResSource
        InterActive = 0
        Broadcast = 1
        UDP = 2
        Web = 3
    End Enum
    ''' <summary>
    ''' Decodes the header and dispatches on MsgCd. The result is the byte size of the decoded
    ''' struct, or 0 for codes with no handler, log-off and trade confirmations, and failures. This
    ''' method is also re-entered for trailing bytes by GetExchConfirmationFormBytes.
    ''' </summary>
    Public Function ProcessBytesRes(ByVal BytesRes() As Byte, ByVal p_ByteSource As ByteResSource) As Integer
        ' RtnVal keeps 0 when the header cannot be parsed or the code has no case below.
        Dim RtnVal As Integer = 0
        Try
            ' Only MSG_HEADER is read here to choose a handler. Each handler parses the whole
            ' buffer again from index 0 with its own struct, so every layout must begin with the
            ' same header.
            Dim strMsgHead As MSG_HEADER = CType(BuildStru(BytesRes, GetType(MSG_HEADER)), MSG_HEADER)

            ' The group download decoders, Handel_GroupHeaderMaster, Handel_GroupMaster and
            ' Handel_GroupDetails, are not among these cases.
            Select Case strMsgHead.MsgCd
                Case MessageCodes.LoginResponse, MessageCodes.LoginResponse2
                    RtnVal = Handel_LoginResponse(BytesRes)
                Case MessageCodes.LogOffResponse
                    ' The log-off handler returns no size, so RtnVal stays 0 for this code. A real
                    ' forced logoff ends the process inside the call.
                    Handel_LogOffResponse(BytesRes)

                Case MessageCodes.ScripMasterResponse
                    RtnVal = Handel_ScripMasterResponse(BytesRes)
                Case MessageCodes.OrderPlaceRMS
                    ' Place, modify and cancel RMS replies share one decoder. Only the OrderType
                    ' argument tells them apart, and it picks the detail label and the after-hours
                    ' status.
                    RtnVal = Handel_OrderPlaceRMS(BytesRes, OrderType.Place, p_ByteSource)
                Case MessageCodes.OrderError
                    RtnVal = Handel_OrderError(BytesRes)
                Case MessageCodes.OrderPlaceExchConf
                    RtnVal = Handel_OrderPlaceExchConf(BytesRes, p_ByteSource)
                Case MessageCodes.OrderExchFreeze
                    RtnVal = Handel_OrderExchFreeze(BytesRes, p_ByteSource)
                Case MessageCodes.OrderPlaceExchReject
                    RtnVal = Handel_OrderPlaceExchReject(BytesRes, p_ByteSource)
                Case MessageCodes.OrderModifyRMS
                    RtnVal = Handel_OrderPlaceRMS(BytesRes, OrderType.Modify, p_ByteSource)
                Case MessageCodes.OrderModifyExchConf
                    RtnVal = Handel_OrderModifyExchConf(BytesRes, p_ByteSource)
                Case MessageCodes.OrderModifyExchReject
                    RtnVal = Handel_OrderModifyExchReject(BytesRes, p_ByteSource)
                Case MessageCodes.OrderCancelRMS
                    RtnVal = Handel_OrderPlaceRMS(BytesRes, OrderType.Cancel, p_ByteSource)
                Case MessageCodes.OrderCancelExchConf
                    RtnVal = Handel_OrderCancelExchConf(BytesRes, p_ByteSource)
                Case MessageCodes.OrderCancelExchReject
                    RtnVal = Handel_OrderCancelExchReject(BytesRes, p_ByteSource)
                Case MessageCodes.OrderPrepForExchCancelResponse
                    RtnVal = Handel_OrderCancelPreForExch(BytesRes, p_ByteSource)
                Case MessageCodes.KilledByExch
                    RtnVal = Handel_KilledByExch(BytesRes, p_ByteSource)
                Case MessageCodes.TradeConf
                    ' Trade confirmations return no size, so RtnVal stays 0 for this code.
                    Handel_TradeConfirmation(BytesRes, p_ByteSource)
                Case MessageCodes.TradeStopLossTriggred
                    RtnVal = Handel_TradeStopLossTriggred_New(BytesRes)
                Case MessageCodes.NSECashStatusResponse
                    ' All three market-status codes go to one decoder, which tells the markets
                    ' apart by the Exch and ExchType bytes in the body.
                    RtnVal = Handel_MarketStatus(BytesRes)
                Case MessageCodes.NSEFnoStatusResponse
                    RtnVal = Handel_MarketStatus(BytesRes)
                Case MessageCodes.BSECashStatusResponse
                    RtnVal = Handel_MarketStatus(BytesRes)
                Case MessageCodes.LogRequest
                    RtnVal = Handler_ERRLogResponce(BytesRes)
                Case MessageCodes.GeneralError
                    RtnVal = Handel_GeneralError(BytesRes)
                Case MessageCodes.TradelineClientConnect
                    RtnVal = Handel_TradeLineClient(BytesRes)
                Case MessageCodes.InvalidSession
                    RtnVal = Handel_InvalidSession(BytesRes)
            End Select
        Catch ex As Exception
            ' Reaching this handler means the header itself failed to parse, or a handler let an
            ' exception escape. Handel_TradeStopLossTriggred_New does this on a short buffer,
            ' because its parse sits outside its own Try.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return RtnVal
    End Function


    ''' <summary>
    ''' An exception in the login setup is logged and the function ends without reaching Return, so
    ''' the caller receives 0.
    ''' </summary>
    Private Function Handel_LoginResponse(ByVal BytesRes() As Byte) As Integer
        Try

            Dim strClientLoginResOBJ As ClientLoginResponse = CType(BuildStru(BytesRes, GetType(ClientLoginResponse)), ClientLoginResponse)
            ' RequestNo 1 marks the first login reply. Moving it to 2 stops a repeated reply from
            ' running the login setup again.
            If (stLogin.RequestNo = 1) Then
                ' ClearDt becomes the base date for the activity-log and order-log file names in
                ' SendActivityLog and Handler_OrderLog. LoginDt is the server's date and time.
                ClearDt = strClientLoginResOBJ.CleareDt
                iClientType = strClientLoginResOBJ.ClientType
                LoginDt = strClientLoginResOBJ.ServerDt
                ' The stopwatch starts at the first successful login reply.
                g_StopWatch = System.Diagnostics.Stopwatch.StartNew
                frmMsg.WriteSys("Login Success", False, False)
                frmMsg.WriteSys(strClientLoginResOBJ.Msg, False, False)
                frmMsg.WriteSys("Last Access Time: " & CStr(SecondsFrom1980ToDt(strClientLoginResOBJ.LastAccessedTime)), False, False)
                frmMsg.WriteSys("Login Date/Time: " & CStr(LoginDt), False, False)
                ' The server's VersionChanged flag is passed on so the supporting-file download
                ' can decide what to fetch.
                Download_OtherSupportingFile(strClientLoginResOBJ.VersionChanged)
                ' OnLoginDone runs before RequestNo moves to 2. If it throws, RequestNo stays 1,
                ' and a repeated login reply runs the whole setup again.
                frmLogin.OnLoginDone(strClientLoginResOBJ)
                stLogin.RequestNo = 2
                ' The dedupe lists for order confirmations start empty on each login.
                g_arrOrderConfUniqueCode.Clear()
                ' Both dedupe lists are cleared together, so confirmations repeated across a
                ' re-login are treated as new.
                g_arrOrderConfDetailLog.Clear()
            End If
            Return Marshal.SizeOf(strClientLoginResOBJ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' No size is returned to ProcessBytesRes for log-off messages.
    ''' </summary>
    Private Sub Handel_LogOffResponse(ByVal BytesRes() As Byte)
        Try
            Dim pStr As ClientLogOffResponse = CType(BuildStru(BytesRes, GetType(ClientLogOffResponse)), ClientLogOffResponse)
            ' Only Status -2 with a message longer than 10 characters counts as a real forced
            ' logoff. The process then ends through End, and any other log-off message is only
            ' logged.
            If pStr.Status = -2 AndAlso pStr.Msg.Length > 10 Then
                frmMDI.ShowPopup(False)
                MsgBox(pStr.Msg, MsgBoxStyle.Exclamation, "Trader Terminal.")
                ' The flag is set just before End terminates the process, so nothing after this
                ' line in the method runs in the forced-logoff case.
                TCPWraper.IsServerNothing = False
                End
            Else
                ' A log-off message that fails the Status and length test leaves the session
                ' running. It is only recorded in the error log.
                ErrorLog("Handel_LogOffResponse", "Getting currupt log off message..")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The name is taken after the last backslash, or the last slash if there is none: "a/b/c.zip"
    ''' gives "c.zip". With no separator the result is "", and on a failure (for example, a position
    ''' beyond Short) it is "0".
    ''' </summary>
    Private Function FileNameFromURI(ByVal sURI As String) As String
        Try
            ' The position from InStrRev is stored in a Short. A position above 32767 throws, and
            ' the catch then gives "0".
            Dim sFName As String, lIdx As Short

            lIdx = InStrRev(sURI, "\")
            ' The slash search runs only when there is no backslash at all. "a\b/c.zip" finds the
            ' backslash at position 2 and gives "b/c.zip".
            If lIdx <= 0 Then lIdx = InStrRev(sURI, "/")
            If lIdx > 0 Then
                ' Mid starts one past the separator, so a URI that ends in a separator gives "".
                sFName = Mid(sURI, lIdx + 1)
                FileNameFromURI = sFName
            Else
                FileNameFromURI = ""
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return CStr(0)
        End Try
    End Function

    Private Function Handel_ScripMasterResponse(ByVal BytesRes() As Byte) As Integer

        Try
            ' The reply names one master file for one exchange and type pair per message, so each
            ' pair needs its own reply.
            Dim URE As ScripMasterResponse = CType(BuildStru(BytesRes, GetType(ScripMasterResponse)), ScripMasterResponse)

            Dim tempURL As String = ""
            ' IsPublicOrLocalIP 0 selects the local URI, and any other value selects the public
            ' one.
            If IsPublicOrLocalIP = 0 Then
                ' Trim strips the padding of the fixed-length URI field before the file name is
                ' cut out.
                tempURL = Trim(URE.URILocal)
            Else
                tempURL = Trim(URE.URIPublic)
            End If
            ' The chosen URI is written to the system messages whether or not its exchange pair is
            ' recorded below.
            frmMsg.WriteSys(tempURL, False, False)
            Dim strFileName As String = FileNameFromURI(tempURL)

            ' Only NSE cash, NSE F&O and BSE cash master files are recorded. Other exchange and
            ' type pairs are ignored.
            If URE.Exchange = ExchangeEnum.NSE And URE.ExchangeType = ExchangeTypeEnum.Cash Then
                MasterFile_NSECash = strFileName
            ElseIf URE.Exchange = ExchangeEnum.NSE And URE.ExchangeType = ExchangeTypeEnum.FO Then
                MasterFile_NSEFO = strFileName
            ElseIf URE.Exchange = ExchangeEnum.BSE And URE.ExchangeType = ExchangeTypeEnum.Cash Then
                MasterFile_BSECash = strFileName
            End If

            ' On failure this returns 0 rather than the struct size.
            Return Marshal.SizeOf(URE)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 0
        End Try
    End Function

    Public Function Handel_OrderPlaceRMS(ByVal BytesRes() As Byte, ByVal iOrderType As OrderType, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        ' Every branch below overwrites the starting value of strNewStatus. strDetails becomes the
        ' action label recorded by CreateOrderDetail.
        Dim strSql As String = "", strNewStatus As String = "AH Placed", strDetails As String = ""
        Dim rowOrder() As DataRow
        Dim objCon As Thread

        Try
            System.Windows.Forms.Application.DoEvents()

            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)

            System.Windows.Forms.Application.DoEvents()

            ' Any OrderType other than Place or Modify is handled as Cancel.
            If iOrderType = OrderType.Place Then
                strDetails = "Place"
                strNewStatus = OrdStatusAHPlaced
            ElseIf iOrderType = OrderType.Modify Then
                strDetails = "Modify"
                strNewStatus = OrdStatusAHModified
            Else
                strDetails = "Cancel"
                strNewStatus = OrdStatusAHCancelled
            End If

            ' Only an order still in the Sent25p status matches. Once any RMS reply has moved it
            ' on, a repeat of the same reply finds no row and leaves the book unchanged.
            strSql = "LocalOrderID='" & strOrderConf.LocalOrderID.ToString & "' AND ClientCode='" & strOrderConf.ClientCode & "'"
            strSql += " AND Exch='" & Chr(strOrderConf.Exch) & "' AND ExchType='" & Chr(strOrderConf.ExchType) & "'"
            strSql += " AND (Status='" & OrdStatusSent25p & "')"
            ' GetDataRow returns the matches of the filter. Only the first match is edited, so the
            ' local id, client, exchange and type together are expected to name one order.
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                ' The broker order id and its time are written for every status, including
                ' rejections. Later lookups by BrokerOrderId then find this row.
                rowOrder(0).Item("BrokerOrderId") = strOrderConf.BrokerOrderID
                ' Time arrives as seconds since 1980 and is stored as a date.
                rowOrder(0).Item("BrokerOrderTime") = SecondsFrom1980ToDt(strOrderConf.Time)
                ' Status 0 means accepted and sent toward the exchange, status 1 means accepted as
                ' an after-hours order, and any other value is a rejection that carries its reason
                ' in Msg.
                If strOrderConf.Status = 0 Then
                    rowOrder(0).Item("Status") = OrdStatusPrepforExch
                    rowOrder(0).EndEdit()
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                    System.Windows.Forms.Application.DoEvents()
                    ' The detail record is written after the commit, with OrdStatusPrepforExch as
                    ' its status and the RMS confirmation type.
                    CreateOrderDetail(strDetails, rowOrder(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)

                ElseIf strOrderConf.Status = 1 Then
                    If iOrderType = OrderType.Place Then
                        ' For an after-hours place there is no exchange order yet, so the broker
                        ' order id fills ExchOrderID. Trade and confirmation lookups by
                        ' ExchOrderID can then still find the row.
                        rowOrder(0).Item("ExchOrderID") = strOrderConf.BrokerOrderID
                    End If
                    rowOrder(0).Item("Status") = strNewStatus
                    ' AfterHours "Y" marks orders accepted outside market hours. ShowMessage1
                    ' reads the status and not this flag.
                    rowOrder(0).Item("AfterHours") = "Y"
                    rowOrder(0).EndEdit()
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                    System.Windows.Forms.Application.DoEvents()
                    CreateOrderDetail(strDetails, rowOrder(0), strNewStatus, GetDate, ConfirmationType.RMSConfirmation)
                Else
                    If iOrderType = OrderType.Place Then
                        ' For a rejected place, the row takes OrdStatusRejBy5p and the server's
                        ' reason text directly.
                        rowOrder(0).Item("Status") = OrdStatusRejBy5p
                        rowOrder(0).Item("Reason") = strOrderConf.Msg
                    Else
                        ' Modify and cancel rejections go through OrderRejectedby5P rather than a
                        ' plain status overwrite, because the order being changed must keep its
                        ' existing state.
                        OrderRejectedby5P(rowOrder(0), strOrderConf.Msg)
                    End If
                    rowOrder(0).EndEdit()
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                    System.Windows.Forms.Application.DoEvents()
                    ' The detail record is written with OrdStatusRejBy5p for place, modify and
                    ' cancel rejections alike.
                    CreateOrderDetail(strDetails, rowOrder(0), OrdStatusRejBy5p, GetDate, ConfirmationType.RMSConfirmation)
                End If
            End If

            ' This runs even when no order row matched. ShowMessage1 does its own lookup and
            ' returns quietly when it finds nothing.
            ShowMessage1(strOrderConf, p_Source, 0)
            ' When the reply is accepted and longer than BrokerOrderConfirmation, the extra bytes
            ' are a second message. They are dispatched as a separate Web-sourced message.
            If BytesRes.Length > Marshal.SizeOf(strOrderConf) AndAlso strOrderConf.Status = 0 Then
                ' The tail is passed on only for an accepted reply (Status 0). Tails on
                ' after-hours or rejected replies are ignored.
                GetExchConfirmationFormBytes(BytesRes, strOrderConf)
            End If
            ' This picks up an exchange confirmation parked by Handel_OrderPlaceExchConf. That
            ' confirmation arrived before this RMS reply and found no row in PrepforExch at the
            ' time.
            If strOrderConf.Status = 0 And iOrderType = OrderType.Place Then
                ' Only accepted places are replayed. They are the only replies that move an order
                ' into OrdStatusPrepforExch, which the parked exchange confirmation needs in order
                ' to match.
                Search_ExchConfirmation(CStr(strOrderConf.BrokerOrderID))
            End If
            System.Windows.Forms.Application.DoEvents()
            ' The confirmation request follows every accepted place, modify or cancel reply, for
            ' clients whose type is not 15.
            If strOrderConf.Status = 0 And Not (iClientType = 15) Then
                ' The confirmation-request thread reads this field when it runs, so the field
                ' holds the order id only until the next accepted RMS reply replaces it. Clients
                ' of type 15 never start the request.
                BrokerOrderID4ConfReq = strOrderConf.BrokerOrderID
                ' Each accepted reply starts its own short-lived background thread, so several
                ' requests can be in flight at once.
                objCon = New Thread(AddressOf RequestForConfirmation)
                objCon.IsBackground = True
                objCon.Name = "SendRequestForConfirmation"
                objCon.Start()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Every decoder returns the marshalled size of its struct. It is a fixed size, so it is
        ' returned even when parsing failed.
        Return Marshal.SizeOf(strOrderConf)
    End Function

    ''' <summary>
    ''' The order id is read from BrokerOrderID4ConfReq when the thread runs, not when it was
    ''' created. The second argument is always 0 here.
    ''' </summary>
    Private Sub RequestForConfirmation()
        Try
            ' VSAT connections ask for the exchange confirmation through the REST method, and all
            ' other connection types use the web service method.
            If GlobalParam.stLogin.ConnectionType <> ClientConnectionTypes.VSAT Then
                WebSerMethod.SendRequestForConfirmation(BrokerOrderID4ConfReq, 0)
            Else
                RESTServerMethod.Send_Request_ForExchConfirmation(BrokerOrderID4ConfReq, 0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function Handel_OrderError(ByVal BytesRes() As Byte) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Try

            ' The error reply shares the BrokerOrderConfirmation layout, and Msg carries the text
            ' to show.
            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)

            ' The same text goes to the system log, the message board and the confirmations pane.
            frmMsg.WriteSys(strOrderConf.Msg, True, True)
            frmMDI.Write2MsgBoard(strOrderConf.Msg, True, 1, strOrderConf.ClientCode)
            frmMsg.ConfirmationsMess(strOrderConf.Msg, False, False)
            ' This one-second pause runs on the dequeue thread while it holds _SyncObj, so every
            ' queued message waits behind it.
            Thread.Sleep(1000)
            frmMDI.ShowPopup(False)
            ' The order is identified by client and local order id, because an order refused at
            ' this stage has no broker order id.
            Update_ServiceRejectedOrder(strOrderConf.ClientCode, strOrderConf.LocalOrderID)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function

    Public Sub DeleteOrderErrorRecord(ByVal StrOrderStrucure As BrokerOrderConfirmation)

        Try
            Dim i As Integer = 0
            For i = 0 To g_DSOrderHistory.Tables(0).Rows.Count
                If g_DSOrderHistory.Tables(0).Rows(i).Item("") = StrOrderStrucure.LocalOrderID Then
                    g_DSOrderHistory.Tables(0).Rows(i).Delete()
                End If

            Next i

            ' AcceptChanges removes rows marked Deleted from the table.
            g_DSOrderHistory.Tables(0).AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function Handel_GeneralError(ByVal BytesRes() As Byte) As Integer
        Dim StrGenErr As GeneralError
        Try

            StrGenErr = CType(BuildStru(BytesRes, GetType(GeneralError)), GeneralError)

            ' ErrNo values other than the three listed are parsed but produce no message and no
            ' order change.
            Select Case (StrGenErr.ErrNo)
                Case ErrorCodes.Login
                    frmMDI.ShowPopup(False)
                    MsgBox(StrGenErr.Msg)
                    ' After a login error the login form's controls are enabled again, so the user
                    ' can retry.
                    If frmLogin IsNot Nothing Then frmLogin.EnableDisableControls(True)

                Case ErrorCodes.Database
                    MsgBox(StrGenErr.Msg)
                    frmMDI.Write2MsgBoard(StrGenErr.Msg, True, 1, StrGenErr.ClientCode)
                    frmMsg.ConfirmationsMess(StrGenErr.Msg, False, False)
                Case ErrorCodes.InvalidSegment
                    MsgBox(StrGenErr.Msg)
                    frmMDI.Write2MsgBoard(StrGenErr.Msg, True, 1, StrGenErr.ClientCode)
                    frmMsg.ConfirmationsMess(StrGenErr.Msg, False, False)
                    ' InvalidSegment messages are expected as "localOrderId:text". For
                    ' "123:segment closed" the order with local id 123 is marked rejected. The
                    ' colon must not be the first character and the prefix must be numeric,
                    ' otherwise only the message is shown.
                    Dim errMsg As String = StrGenErr.Msg
                    If errMsg.IndexOf(":") > 0 Then
                        ' Only the text before the first colon is tested as the local order id.
                        errMsg = (errMsg.Split(":"c)(0))
                        If IsNumeric(errMsg) Then
                            ' The order is marked rejected through the same call that
                            ' Handel_OrderError uses, keyed by client code and local order id.
                            Update_ServiceRejectedOrder(StrGenErr.ClientCode, CInt(errMsg))
                        End If
                    End If

            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(StrGenErr)
    End Function

    ''' <summary>
    ''' An invalid-session reply is only parsed, and its size is returned. Any user-facing handling
    ''' happens where callers react to this code.
    ''' </summary>
    Public Function Handel_InvalidSession(ByVal BytesRes() As Byte) As Integer
        Dim StrGenErr As GeneralError
        Try

            StrGenErr = CType(BuildStru(BytesRes, GetType(GeneralError)), GeneralError)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(StrGenErr)
    End Function

    Public Function Handel_OrderPlaceExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConfTCP As OrderEntryRequest
        Try

            ' The buffer is first read as OrderEntryRequest, enough to read the Exch byte that
            ' picks the layout.
            strOrderConfTCP = CType(BuildStru(BytesRes, GetType(OrderEntryRequest)), OrderEntryRequest)
            Dim strOrderConfTCPComm As OrderEntryRequestForCommodity
            Dim strSql As String = "", rowOrder() As DataRow

            ' These locals gather the fields from either layout, so the matching, row update and
            ' message below do not depend on which layout was parsed.
            Dim AtMarket As Boolean, IsSL As Boolean
            Dim cBuySell As Short
            Dim lRate As Double, lExchOrderTime As Integer, lTriggerRate As Double
            Dim lBrokerOrderID As Int64, lExchangeOrderID As Int64, lExchReplyCode As Int64
            Dim lScripCode As Int64, lQty As Int64, lTerminalID As Int64
            Dim strClientCode As String, sExch As String, sExchType As String, strSymbol As String

            ' Exch "M" marks the commodity layout. The whole buffer is parsed again with
            ' OrderEntryRequestForCommodity, whose field positions differ from OrderEntryRequest.
            If Chr(strOrderConfTCP.Exch) = "M" Then
                strOrderConfTCPComm = CType(BuildStru(BytesRes, GetType(OrderEntryRequestForCommodity)), OrderEntryRequestForCommodity)
                strClientCode = strOrderConfTCPComm.ClientCode
                ' In the commodity layout, the broker id, exchange type, scrip code and terminal
                ' id are top-level fields.
                lBrokerOrderID = strOrderConfTCPComm.BrokerOrderID
                sExch = Chr(strOrderConfTCPComm.Exch)
                sExchType = Chr(strOrderConfTCPComm.ExchType)
                lScripCode = strOrderConfTCPComm.ScripCode
                lExchangeOrderID = strOrderConfTCPComm.ExchOrderNumber
                ' EntryDateTime is stored in ExchOrderTime as received, without conversion.
                lExchOrderTime = strOrderConfTCPComm.EntryDateTime
                ' Price and TriggerPrice are in hundredths, so 250050 becomes 2500.5.
                lRate = strOrderConfTCPComm.Price / 100
                ' The reply code stored on the row is the message code from the header.
                ' ShowMessage2 also uses it to choose the wording.
                lExchReplyCode = strOrderConfTCPComm.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCPComm.TerminalID
                strSymbol = strOrderConfTCPComm.Symbol
                cBuySell = strOrderConfTCPComm.BuySell

                lQty = strOrderConfTCPComm.Volume
                AtMarket = strOrderConfTCPComm.IsAtMarket
                IsSL = strOrderConfTCPComm.IsSL

                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100

            Else

                strClientCode = strOrderConfTCP.ClientCode
                ' In the other layout, the broker order id, exchange type, scrip code and terminal
                ' id are read from the OERemarks sub-structure.
                lBrokerOrderID = strOrderConfTCP.OERemarks.BrokerOrderID
                sExch = Chr(strOrderConfTCP.Exch)
                sExchType = Chr(strOrderConfTCP.OERemarks.ExchType)
                lScripCode = strOrderConfTCP.OERemarks.ScripCode
                lExchangeOrderID = strOrderConfTCP.ExchOrderNumber
                lExchOrderTime = strOrderConfTCP.EntryDateTime
                lRate = strOrderConfTCP.Price / 100
                lExchReplyCode = strOrderConfTCP.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCP.OERemarks.TerminalID
                strSymbol = strOrderConfTCP.Symbol
                cBuySell = strOrderConfTCP.BuySell

                lQty = strOrderConfTCP.Volume
                AtMarket = strOrderConfTCP.AtMarket
                IsSL = strOrderConfTCP.SLTriggered
                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100
            End If


            ' The match needs client, broker id, exchange, exchange type and scrip code together,
            ' plus the status filter below.
            strSql = "ClientCode='" & strClientCode & "' AND BrokerOrderId='" & lBrokerOrderID & "'"
            strSql += " AND Exch='" & sExch & "' AND ExchType='" & sExchType & "'"
            strSql += " AND ScripCode='" & lScripCode & "'"
            ' Only orders waiting on the exchange match, either PrepforExch or SentToExch. A
            ' duplicate confirmation for an already confirmed order does not rewrite it.
            strSql += " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "')"

            rowOrder = GetDataRow(g_DSOrderHistory, strSql)

            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                ' OrdStatusConfByExch moves the order out of both statuses this query accepts, so
                ' a later copy of the same confirmation finds no row.
                rowOrder(0).Item("Status") = OrdStatusConfByExch
                ' The exchange order id written here becomes the key used by trades, modify and
                ' cancel confirmations and stop-loss messages.
                rowOrder(0).Item("ExchOrderId") = lExchangeOrderID
                rowOrder(0).Item("ExchOrderTime") = lExchOrderTime
                rowOrder(0).Item("Rate") = lRate
                rowOrder(0).Item("ExchReplyCode") = lExchReplyCode
                rowOrder(0).Item("TerminalID") = lTerminalID
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                CreateOrderDetail("Place", rowOrder(0), OrdStatusConfByExch, GetDate, ConfirmationType.ExchConfirmation)
            Else
                ' When no order row matches, the confirmation is parked as
                ' "client,brokerId,exchId,time,rate,replyCode,terminalId". Search_ExchConfirmation
                ' can then apply it after the RMS reply lands.
                Dim OrderURL As String = ""
                ' The parked text keeps the fields in a fixed order. Search_ExchConfirmation must
                ' split it in the same order: client, broker id, exchange id, time, rate, reply
                ' code, terminal id.
                OrderURL = strClientCode & "," & lBrokerOrderID & "," & lExchangeOrderID & "," & lExchOrderTime & ","
                OrderURL &= lRate & "," & lExchReplyCode & "," & lTerminalID
                ' The parked entry is keyed by the broker order id as text. Handel_OrderPlaceRMS
                ' later looks it up with the same key.
                Add_ExchConfirmation(CStr(strOrderConfTCP.OERemarks.BrokerOrderID), OrderURL)
            End If
            ' The final 0 tells ShowMessage2 this is a place confirmation, so the grids are
            ' updated by broker order id.
            ShowMessage2(strClientCode, Asc(sExch), lExchReplyCode, lScripCode, strSymbol, cBuySell, lQty, AtMarket, lRate, IsSL, lTriggerRate, lBrokerOrderID, lExchangeOrderID, 0, p_Source)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The size returned is that of OrderEntryRequest, even when the commodity layout was
        ' parsed.
        Return Marshal.SizeOf(strOrderConfTCP)
    End Function

    Public Function Handel_OrderPlaceExchReject(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow
        Dim strSql As String = ""

        Try


            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)
            ' Exchange rejects are matched by client and broker order id, without exchange or
            ' scrip fields.
            strSql = "ClientCode='" & strOrderConf.ClientCode & "' AND BrokerOrderId='" & strOrderConf.BrokerOrderID & "'"
            ' Frozen orders are included because an exchange freeze, set in
            ' Handel_OrderExchFreeze, can still end in rejection.
            strSql += " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "'"
            strSql += " OR Status='" & OrdStatusFrozen & "')"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                rowOrder(0).Item("Status") = OrdStatusRejByExch
                rowOrder(0).Item("ExchOrderId") = strOrderConf.ExchOrderID
                ' The reply's Time field is stored in ExchOrderTime as it arrived.
                rowOrder(0).Item("ExchOrderTime") = strOrderConf.Time
                rowOrder(0).Item("Reason") = strOrderConf.Msg
                rowOrder(0).EndEdit()
                CreateOrderDetail("Place", rowOrder(0), OrdStatusRejByExch, GetDate, ConfirmationType.ExchConfirmation)
                System.Windows.Forms.Application.DoEvents()
                g_DSOrderHistory.Tables(0).AcceptChanges()
            End If
            ' The rejection text comes from ShowMessage1, which rebuilds the order details from
            ' the row and adds the reply's Msg.
            ShowMessage1(strOrderConf, p_Source, 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function


    Public Function Handel_OrderModifyExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConfTCP As OrderEntryRequest
        Try

            ' The layout is chosen as in Handel_OrderPlaceExchConf, by the Exch byte read through
            ' OrderEntryRequest.
            strOrderConfTCP = CType(BuildStru(BytesRes, GetType(OrderEntryRequest)), OrderEntryRequest)
            Dim strOrderConfTCPComm As OrderEntryRequestForCommodity
            Dim strSql As String = "", rowOrder() As DataRow
            Dim AtMarket As Boolean, IsSL As Boolean
            Dim cBuySell As Short
            Dim lRate As Double, lExchOrderTime As Integer, lTriggerRate As Double
            Dim lBrokerOrderID As Int64, lExchangeOrderID As Int64, lExchReplyCode As Int64
            Dim lScripCode As Int64, lQty As Int64, lTerminalID As Int64
            Dim strClientCode As String, sExch As String, sExchType As String, strSymbol As String

            If Chr(strOrderConfTCP.Exch) = "M" Then
                strOrderConfTCPComm = CType(BuildStru(BytesRes, GetType(OrderEntryRequestForCommodity)), OrderEntryRequestForCommodity)
                strClientCode = strOrderConfTCPComm.ClientCode
                lBrokerOrderID = strOrderConfTCPComm.BrokerOrderID
                sExch = Chr(strOrderConfTCPComm.Exch)
                sExchType = Chr(strOrderConfTCPComm.ExchType)
                lScripCode = strOrderConfTCPComm.ScripCode
                lExchangeOrderID = strOrderConfTCPComm.ExchOrderNumber
                lExchOrderTime = strOrderConfTCPComm.EntryDateTime
                lRate = strOrderConfTCPComm.Price / 100
                lExchReplyCode = strOrderConfTCPComm.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCPComm.TerminalID
                strSymbol = strOrderConfTCPComm.Symbol
                cBuySell = strOrderConfTCPComm.BuySell

                lQty = strOrderConfTCPComm.Volume
                AtMarket = strOrderConfTCPComm.IsAtMarket
                IsSL = strOrderConfTCPComm.IsSL

                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100

            Else

                strClientCode = strOrderConfTCP.ClientCode
                lBrokerOrderID = strOrderConfTCP.OERemarks.BrokerOrderID
                sExch = Chr(strOrderConfTCP.Exch)
                sExchType = Chr(strOrderConfTCP.OERemarks.ExchType)
                lScripCode = strOrderConfTCP.OERemarks.ScripCode
                lExchangeOrderID = strOrderConfTCP.ExchOrderNumber
                lExchOrderTime = strOrderConfTCP.EntryDateTime
                lRate = strOrderConfTCP.Price / 100
                lExchReplyCode = strOrderConfTCP.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCP.OERemarks.TerminalID
                strSymbol = strOrderConfTCP.Symbol
                cBuySell = strOrderConfTCP.BuySell

                lQty = strOrderConfTCP.Volume
                AtMarket = strOrderConfTCP.AtMarket
                IsSL = strOrderConfTCP.SLTriggered
                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100
            End If
            ' Modify and cancel confirmations are matched by exchange order number, which stays
            ' the same across changes, and not by broker order id. There is no status filter here.
            strSql = "ClientCode='" & strClientCode & "' AND ExchOrderId='" & lExchangeOrderID & "'"
            strSql += " AND Exch='" & sExch & "' AND ExchType='" & sExchType & "'"
            strSql += " AND ScripCode='" & lScripCode & "'"


            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                ' The status is the literal "Modified", not a status constant. OrderStatus
                ' produces the same text for confirmed modify requests in the order reports.
                rowOrder(0).Item("Status") = "Modified"
                rowOrder(0).Item("ExchOrderId") = lExchangeOrderID
                rowOrder(0).Item("ExchOrderTime") = lExchOrderTime
                rowOrder(0).Item("Rate") = lRate
                rowOrder(0).Item("ExchReplyCode") = lExchReplyCode
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                ' The detail is recorded as a Modify with status "Modified" and the exchange
                ' confirmation type.
                CreateOrderDetail("Modify", rowOrder(0), "Modified", GetDate, ConfirmationType.ExchConfirmation)
            End If
            ' The 1 makes the grids look the order up by exchange order number.
            ShowMessage2(strClientCode, Asc(sExch), lExchReplyCode, lScripCode, strSymbol, cBuySell, lQty, AtMarket, lRate, IsSL, lTriggerRate, lBrokerOrderID, lExchangeOrderID, 1, p_Source)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' As with place confirmations, the returned size is that of OrderEntryRequest for either
        ' layout.
        Return Marshal.SizeOf(strOrderConfTCP)
    End Function

    Public Function Handel_OrderModifyExchReject(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow, strSql As String = "", iNewBrokerOrderID As Integer = 0
        Try


            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)
            ' Modify rejects look up the modify request's own broker order id among the orders
            ' still waiting on the exchange or frozen.
            strSql = "ClientCode='" & strOrderConf.ClientCode & "' AND BrokerOrderId='" & strOrderConf.BrokerOrderID & "'"
            strSql += " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "'"
            strSql += " OR Status='" & OrdStatusFrozen & "')"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                ' OrderRejectedby5P handles the row for the rejected modify. The broker id in the
                ' message is then swapped for the row's OldBrokerOrderId, so ShowMessage1 finds
                ' and reports the original order. The rejected request's id travels separately as
                ' iNewBrokerOrderID.
                OrderRejectedby5P(rowOrder(0), strOrderConf.Msg)
                ' The conversion from UInt32 to Integer throws for ids above Integer.MaxValue. The
                ' catch then skips the update and the message.
                iNewBrokerOrderID = CType(strOrderConf.BrokerOrderID, Integer)
                ' OldBrokerOrderId on the row must hold a value convertible to UInt32, otherwise
                ' the cast throws and nothing is shown.
                strOrderConf.BrokerOrderID = CType(rowOrder(0).Item("OldBrokerOrderId"), UInt32)
                rowOrder(0).EndEdit()
                CreateOrderDetail("Modify", rowOrder(0), "ModifiedRejectedByExch", GetDate, ConfirmationType.ExchConfirmation)
                System.Windows.Forms.Application.DoEvents()
                g_DSOrderHistory.Tables(0).AcceptChanges()
            End If
            ' When no row matched, iNewBrokerOrderID stays 0 and the message keeps the broker id
            ' from the reply.
            ShowMessage1(strOrderConf, p_Source, iNewBrokerOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function


    Public Function Handel_OrderCancelExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConfTCP As OrderEntryRequest
        Try


            strOrderConfTCP = CType(BuildStru(BytesRes, GetType(OrderEntryRequest)), OrderEntryRequest)
            Dim strOrderConfTCPComm As OrderEntryRequestForCommodity
            Dim strSql As String = "", rowOrder() As DataRow
            Dim AtMarket As Boolean, IsSL As Boolean
            Dim cBuySell As Short
            Dim lRate As Double, lExchOrderTime As Integer, lTriggerRate As Double
            Dim lBrokerOrderID As Int64, lExchangeOrderID As Int64, lExchReplyCode As Int64
            Dim lScripCode As Int64, lQty As Int64, lTerminalID As Int64
            Dim strClientCode As String, sExch As String, sExchType As String, strSymbol As String

            If Chr(strOrderConfTCP.Exch) = "M" Then
                strOrderConfTCPComm = CType(BuildStru(BytesRes, GetType(OrderEntryRequestForCommodity)), OrderEntryRequestForCommodity)
                strClientCode = strOrderConfTCPComm.ClientCode
                lBrokerOrderID = strOrderConfTCPComm.BrokerOrderID
                sExch = Chr(strOrderConfTCPComm.Exch)
                sExchType = Chr(strOrderConfTCPComm.ExchType)
                lScripCode = strOrderConfTCPComm.ScripCode
                lExchangeOrderID = strOrderConfTCPComm.ExchOrderNumber
                lExchOrderTime = strOrderConfTCPComm.EntryDateTime
                lRate = strOrderConfTCPComm.Price / 100
                lExchReplyCode = strOrderConfTCPComm.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCPComm.TerminalID
                strSymbol = strOrderConfTCPComm.Symbol
                cBuySell = strOrderConfTCPComm.BuySell

                lQty = strOrderConfTCPComm.Volume
                AtMarket = strOrderConfTCPComm.IsAtMarket
                IsSL = strOrderConfTCPComm.IsSL

                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100

            Else

                strClientCode = strOrderConfTCP.ClientCode
                lBrokerOrderID = strOrderConfTCP.OERemarks.BrokerOrderID
                sExch = Chr(strOrderConfTCP.Exch)
                sExchType = Chr(strOrderConfTCP.OERemarks.ExchType)
                lScripCode = strOrderConfTCP.OERemarks.ScripCode
                lExchangeOrderID = strOrderConfTCP.ExchOrderNumber
                lExchOrderTime = strOrderConfTCP.EntryDateTime
                lRate = strOrderConfTCP.Price / 100
                lExchReplyCode = strOrderConfTCP.MsgHeader.MsgCd
                lTerminalID = strOrderConfTCP.OERemarks.TerminalID
                strSymbol = strOrderConfTCP.Symbol
                cBuySell = strOrderConfTCP.BuySell

                lQty = strOrderConfTCP.Volume
                AtMarket = strOrderConfTCP.AtMarket
                IsSL = strOrderConfTCP.SLTriggered
                lTriggerRate = strOrderConfTCPComm.TriggerPrice / 100
            End If

            ' This matches only by exchange order id and scrip fields, so a cancel confirmation
            ' marks the order Cancelled whatever state it was in.
            strSql = "ClientCode='" & strClientCode & "' AND ExchOrderId='" & lExchangeOrderID & "'"
            strSql += " AND Exch='" & sExch & "' AND ExchType='" & sExchType & "'"
            strSql += " AND ScripCode='" & lScripCode & "'"

            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                rowOrder(0).Item("Status") = OrdStatusCanceled
                ' ExchOrderId is left unchanged, and only the time, rate and reply code are
                ' refreshed.
                rowOrder(0).Item("ExchOrderTime") = lExchOrderTime
                rowOrder(0).Item("Rate") = lRate
                rowOrder(0).Item("ExchReplyCode") = lExchReplyCode
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                CreateOrderDetail("Cancel", rowOrder(0), OrdStatusCanceled, GetDate, ConfirmationType.ExchConfirmation)
            End If
            ShowMessage2(strClientCode, Asc(sExch), lExchReplyCode, lScripCode, strSymbol, cBuySell, lQty, AtMarket, lRate, IsSL, lTriggerRate, lBrokerOrderID, lExchangeOrderID, 1, p_Source)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConfTCP)
    End Function

    Public Function Handel_OrderCancelPreForExch(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer

        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow
        Dim strSql As String = ""
        Try


            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)
            System.Windows.Forms.Application.DoEvents()
            ' This is a cancel that completed before the order reached the exchange. Only orders
            ' still in Sent25p or PrepforExch match.
            strSql = "ClientCode='" & Trim(strOrderConf.ClientCode) & "' AND BrokerOrderID='" & strOrderConf.BrokerOrderID.ToString & "'"
            strSql += " AND (Status='" & OrdStatusSent25p & "' OR Status='" & OrdStatusPrepforExch & "')"

            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                rowOrder(0).Item("Status") = OrdStatusCanceled
                ' The receive time is local time written as text. The "hh" pattern gives a 12-hour
                ' hour with no AM/PM marker, so 14:05:09 is written as 02:05:09.
                rowOrder(0).Item("ExchRecvTime") = Format(GetDate, "dd-MMM-yyyy hh:mm:ss")
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                ' The server's message text is recorded as the detail status in place of a status
                ' constant.
                CreateOrderDetail("Cancel", rowOrder(0), strOrderConf.Msg, GetDate, ConfirmationType.RMSConfirmation)
            End If

            g_DSOrderHistory.Tables(0).AcceptChanges()
            ShowMessage1(strOrderConf, p_Source, 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function

    Public Function Handel_KilledByExch(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow
        Dim strSql As String = ""

        Try

            ' A kill notice uses the BrokerOrderConfirmation layout and is matched by client and
            ' broker id only.
            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)

            ' There is no status filter, so an exchange kill marks the matching order Cancelled
            ' whatever state it was in.
            strSql = "ClientCode='" & strOrderConf.ClientCode & "' AND BrokerOrderId='" & strOrderConf.BrokerOrderID & "'"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                rowOrder(0).Item("Status") = OrdStatusCanceled
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                ' The detail row records the action "Kill" with status "KilledByExch".
                CreateOrderDetail("Kill", rowOrder(0), "KilledByExch", GetDate, ConfirmationType.ExchConfirmation)
            End If
            ShowMessage1(strOrderConf, p_Source, 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function

    Public Function Handel_OrderCancelExchReject(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow, strSql As String = "", iNewBrokerOrderID As Integer = 0
        Try


            ' Cancel rejects follow the same path as modify rejects. The filter accepts orders
            ' still waiting on the exchange or frozen.
            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)
            strSql = "ClientCode='" & strOrderConf.ClientCode & "' AND BrokerOrderId='" & strOrderConf.BrokerOrderID & "'"
            strSql += " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "'"
            strSql += " OR Status='" & OrdStatusFrozen & "')"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                OrderRejectedby5P(rowOrder(0), strOrderConf.Msg)
                ' This is the same swap as for modify rejections: the message now names the
                ' original order, and the new broker id is passed beside it.
                iNewBrokerOrderID = CType(strOrderConf.BrokerOrderID, Integer)
                strOrderConf.BrokerOrderID = CType(rowOrder(0).Item("OldBrokerOrderId"), UInt32)
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                ' The detail records the action "Cancel" with status "CancelOrderRejectedByExch".
                CreateOrderDetail("Cancel", rowOrder(0), "CancelOrderRejectedByExch", GetDate, ConfirmationType.ExchConfirmation)

            End If
            ShowMessage1(strOrderConf, p_Source, iNewBrokerOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function

    Public Function Handel_OrderExchFreeze(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim strOrderConf As BrokerOrderConfirmation
        Dim rowOrder() As DataRow
        Dim strSql As String = ""
        Try

            ' The freeze notice carries the exchange order id and reason text, and both are stored
            ' on the row.
            strOrderConf = CType(BuildStru(BytesRes, GetType(BrokerOrderConfirmation)), BrokerOrderConfirmation)
            ' There is no status filter. Once frozen, the order becomes matchable by the reject
            ' handlers through OrdStatusFrozen.
            strSql = "ClientCode='" & strOrderConf.ClientCode & "' AND BrokerOrderId='" & strOrderConf.BrokerOrderID & "'"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                rowOrder(0).Item("Status") = OrdStatusFrozen
                rowOrder(0).Item("ExchOrderId") = strOrderConf.ExchOrderID
                rowOrder(0).Item("ExchOrderTime") = strOrderConf.Time
                rowOrder(0).Item("Reason") = strOrderConf.Msg
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
                System.Windows.Forms.Application.DoEvents()
                ' The freeze is recorded in the detail under the action label "Cancel" with status
                ' OrdStatusFrozen.
                CreateOrderDetail("Cancel", rowOrder(0), OrdStatusFrozen, GetDate, ConfirmationType.ExchConfirmation)
            End If
            ShowMessage1(strOrderConf, p_Source, 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(strOrderConf)
    End Function
#Region " TradeConf "

    ''' <summary>
    ''' No size is returned from trade confirmations, so ProcessBytesRes returns 0 for them.
    ''' </summary>
    Public Sub Handel_TradeConfirmation(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource)

        Dim rowScripMaster() As DataRow, sScripCode As String = ""
        Dim pStr As BCTradeMsg
        Dim pStrNSE As CashExchTradeMsg
        Dim pStrNSEFO As FnoExchTradeMsg
        Dim pStrNSEFO_Comm As FnoExchTradeMsgComm
        Dim iTradeTime As Integer
        Try

            ' The cash layout is parsed first only to read Exch and ExchType. Every trade layout
            ' must keep these two fields at the same offsets as CashExchTradeMsg, or this test
            ' picks the wrong branch.
            pStrNSE = CType(BuildStru(BytesRes, GetType(CashExchTradeMsg)), CashExchTradeMsg)
            If Chr(pStrNSE.Exch) = "N" Then
                ' NSE cash messages carry a symbol and series but no scrip code, so the code is
                ' found in the scrip master by name, series and exchange. A scrip missing from the
                ' master drops the trade silently.
                If Chr(pStrNSE.ExchType) = "C" Then
                    ' Only the trimmed account number is checked. The untrimmed value is the one
                    ' passed on as the client code.
                    If Not CheckClient(pStrNSE.TradeData.AccountNum.Trim, False) Then Exit Sub
                    ' The first scrip-master row with the same name, series and exchange gives the
                    ' scrip code, and cash is fixed as type "C".
                    rowScripMaster = g_DSScripMaster.Tables(0).Select("Name='" & pStrNSE.TradeData.SecInfo.Symbol & "' AND series='" & pStrNSE.TradeData.SecInfo.Series & "' AND exch='" & Chr(pStrNSE.Exch) & "' AND exchtype='C'")
                    If rowScripMaster.GetUpperBound(0) < 0 Then Exit Sub
                    ' FillPrice passes through in hundredths. ResponseOrderNumber is the exchange
                    ' order id and FillNumber the exchange trade id, which together form the trade
                    ' book's dedupe key.
                    UpdateTradeData(pStrNSE.TradeData.AccountNum, Chr(pStrNSE.Exch), Chr(pStrNSE.ExchType), CType(rowScripMaster(0).Item("ScripCode"), Integer), pStrNSE.TradeData.SecInfo.Symbol, CByte(pStrNSE.TradeData.BuySell), pStrNSE.TradeData.FillQty, pStrNSE.TradeData.FillPrice, pStrNSE.TradeData.OriginalVol, pStrNSE.TradeData.RemainingVol, pStrNSE.TradeData.ResponseOrderNumber, pStrNSE.TradeData.FillNumber, pStrNSE.TradeData.ActivityTime, p_Source)
                Else
                    ' Every non-cash exchange type under "N" is read with the FnoExchTradeMsg
                    ' layout.
                    pStrNSEFO = CType(BuildStru(BytesRes, GetType(FnoExchTradeMsg)), FnoExchTradeMsg)
                    If Not CheckClient(pStrNSEFO.TradeData.AccountNum.Trim, False) Then Exit Sub
                    ' Non-cash NSE messages carry the scrip code as Token, and the display name
                    ' comes from the scrip master.
                    rowScripMaster = g_DSScripMaster.Tables(0).Select("ScripCode='" & pStrNSEFO.TradeData.Token & "'")
                    If rowScripMaster.GetUpperBound(0) < 0 Then Exit Sub
                    UpdateTradeData(pStrNSEFO.TradeData.AccountNum, Chr(pStrNSEFO.Exch), Chr(pStrNSEFO.ExchType), pStrNSEFO.TradeData.Token, CType(rowScripMaster(0).Item("Name"), String), CByte(pStrNSEFO.TradeData.BuySell), pStrNSEFO.TradeData.FillQty, pStrNSEFO.TradeData.FillPrice, pStrNSEFO.TradeData.OriginalVol, pStrNSEFO.TradeData.RemainingVol, pStrNSEFO.TradeData.ResponseOrderNumber, pStrNSEFO.TradeData.FillNumber, pStrNSEFO.TradeData.ActivityTime, p_Source)
                End If
            ElseIf Chr(pStrNSE.Exch) = "B" Then
                ' Messages with Exch "B" carry their own scrip code and symbol, so no scrip-master
                ' lookup is needed.
                pStr = CType(BuildStru(BytesRes, GetType(BCTradeMsg)), BCTradeMsg)

                ' Trades for clients that are not open in this terminal are ignored before any
                ' book is touched.
                If Not CheckClient(pStr.TradeData.ClientId.Trim, False) Then Exit Sub 'client not opened then return

                ' Year holds years since 1900. The parts are joined as year-month-day
                ' hour:minute:second, parsed, and turned into seconds since 1980 so this trade
                ' time matches the ActivityTime used by the NSE layouts.
                iTradeTime = CType(SecondsFrom01011980(Date.Parse((pStr.TradeData.Year + 1900).ToString & "-" & pStr.TradeData.Month.ToString & "-" & pStr.TradeData.Day.ToString & " " & pStr.TradeData.Hour.ToString & ":" & pStr.TradeData.Minute.ToString & ":" & pStr.TradeData.Second.ToString)), Integer)
                ' BuyOrSell "B" becomes 1 and anything else becomes 2. This is the same 1/2 coding
                ' that UpdateTradeData and the NSE layouts use.
                UpdateTradeData(pStr.TradeData.ClientId, Chr(pStr.Exch), Chr(pStr.ExchType), pStr.TradeData.ScripCode, pStr.Symbol, CType(IIf(Chr(pStr.TradeData.BuyOrSell) = "B", 1, 2), Byte), pStr.TradeData.Qty, pStr.TradeData.Rate, CInt(pStr.OriginalQty), CInt(pStr.RemainingQty), pStr.TradeData.TransactionId, pStr.TradeData.TradeId, iTradeTime, p_Source)

            ElseIf Chr(pStrNSE.Exch) = "M" Then
                ' Commodity trades use their own layout but otherwise follow the non-cash path:
                ' client check, then scrip-master lookup by Token.
                pStrNSEFO_Comm = CType(BuildStru(BytesRes, GetType(FnoExchTradeMsgComm)), FnoExchTradeMsgComm)
                If Not CheckClient(pStrNSEFO_Comm.TradeData.AccountNum.Trim, False) Then Exit Sub
                rowScripMaster = g_DSScripMaster.Tables(0).Select("ScripCode='" & pStrNSEFO_Comm.TradeData.Token & "'")
                If rowScripMaster.GetUpperBound(0) < 0 Then Exit Sub
                ' Exch and ExchType are read from the cash-layout parse, which relies on the
                ' shared header offsets noted above.
                UpdateTradeData(pStrNSEFO_Comm.TradeData.AccountNum, Chr(pStrNSE.Exch), Chr(pStrNSE.ExchType), pStrNSEFO_Comm.TradeData.Token, CType(rowScripMaster(0).Item("Name"), String), CByte(pStrNSEFO_Comm.TradeData.BuySell), pStrNSEFO_Comm.TradeData.FillQty, pStrNSEFO_Comm.TradeData.FillPrice, pStrNSEFO_Comm.TradeData.OriginalVol, pStrNSEFO_Comm.TradeData.RemainingVol, pStrNSEFO_Comm.TradeData.ResponseOrderNumber, pStrNSEFO_Comm.TradeData.FillNumber, pStrNSEFO_Comm.TradeData.ActivityTime, p_Source)

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Sub UpdateTradeData(ByVal sClientCode As String, ByVal sExch As String, ByVal sExchType As String, ByVal lScripCode As Integer, ByVal sScripName As String, ByVal cBuySell As Byte, ByVal lFillQty As Integer, ByVal lFillPrice As Integer, ByVal lOrgQty As Integer, ByVal lRemainingVol As Integer, ByVal lExchangeOrderID As Long, ByVal lExchangeTradeID As Integer, ByVal lExchangeTradeTime As Integer, ByVal p_MessageSource As ByteResSource)

        Dim rowTrade As DataRow, rowOrder() As DataRow, lTradedQty As Long = 0, lPendingQty As Long, strConf As String, strSql As String = ""
        Dim sBuySell As String = "", strExchangeName As String = "", bShowPopup As Boolean = False

        Try


            ' lPendingQty stays 0 when no order row matches. That 0 is then what the report window
            ' receives.
            lPendingQty = 0
            ' A trade is identified by its exchange order id plus exchange trade id. The same fill
            ' arriving by TCP, UDP, broadcast or web adds only one row, and later copies return
            ' here before any order or UI update. The check and the add are under the trade book's
            ' lock, so a fill arriving by two links at once is added once.
            strSql = "ExchangeOrderID='" & lExchangeOrderID & "' AND ExchangeTradeID='" & lExchangeTradeID & "'"
            SyncLock g_DSTradesEquity
            rowOrder = GetDataRow(g_DSTradesEquity, strSql)
            ' Exit Sub inside SyncLock releases the lock on the way out, so a duplicate trade
            ' leaves the book unlocked.
            If rowOrder.GetUpperBound(0) >= 0 Then Exit Sub
            rowTrade = g_DSTradesEquity.Tables(0).NewRow
            rowTrade.Item("ClientCode") = sClientCode
            rowTrade.Item("Exch") = sExch
            rowTrade.Item("ExchType") = sExchType
            rowTrade.Item("ScripCode") = lScripCode
            rowTrade.Item("ScripName") = sScripName
            ' cBuySell 1 becomes "B", and any other value becomes "S".
            rowTrade.Item("BuySell") = IIf(cBuySell = 1, "B", "S")
            sBuySell = CStr(IIf(cBuySell = 1, "BUY", "SELL"))
            ' Any sExch other than "N" gets the second exchange label in the confirmation text.
            strExchangeName = CStr(IIf(sExch = "N", "NSE", "BSE"))

            rowTrade.Item("Qty") = lFillQty
            ' Prices travel as integers in hundredths. A fill price of 12345 is stored as a rate
            ' of 123.45.
            rowTrade.Item("Rate") = (lFillPrice / 100)
            rowTrade.Item("OrgQty") = lOrgQty
            ' This starts as the exchange's remaining volume. It is replaced below by the order's
            ' own pending quantity when the order row is found.
            rowTrade.Item("PendingQty") = lRemainingVol
            rowTrade.Item("ExchangeOrderID") = lExchangeOrderID
            rowTrade.Item("ExchangeTradeID") = lExchangeTradeID
            rowTrade.Item("ExchangeTradeTime") = lExchangeTradeTime
            ' Live confirmations are always stored as trade type "ON". Only the trade reports can
            ' store "OF".
            rowTrade.Item("TradeType") = "ON"
            ' rowTrade stays referenced after it is added, so the PendingQty writes below change
            ' the stored trade row directly.
            g_DSTradesEquity.Tables(0).Rows.Add(rowTrade)
            g_DSTradesEquity.Tables(0).AcceptChanges()
            End SyncLock
            System.Windows.Forms.Application.DoEvents()

            ' The order row is found by exchange order id alone. A trade whose order is not in the
            ' book still adds its trade row and shows its text.
            strSql = "ExchOrderID='" & lExchangeOrderID & "'"
            rowOrder = GetDataRow(g_DSOrderHistory, strSql)
            If rowOrder.GetUpperBound(0) >= 0 Then
                rowOrder(0).BeginEdit()
                ' A popup is first allowed only when the order is known. It is withdrawn below if
                ' another requester placed the order.
                bShowPopup = True
                ' The order's quantities move by this fill. With TradedQty 20, PendingQty 80 and a
                ' fill of 30, they become 50 and 50.
                lTradedQty = CType(rowOrder(0).Item("TradedQty") + lFillQty, Long)
                lPendingQty = CType(rowOrder(0).Item("PendingQty") - lFillQty, Long)
                ' The trade row's pending quantity is overwritten with the order's running pending
                ' quantity.
                rowTrade.Item("PendingQty") = lPendingQty

                ' ExchOrderTime only moves forward, so an out-of-order older fill cannot pull the
                ' order time back.
                If rowOrder(0).Item("exchordertime") < lExchangeTradeTime Then
                    rowOrder(0).Item("exchordertime") = lExchangeTradeTime
                End If
                rowOrder(0).Item("TradedQty") = lTradedQty
                rowOrder(0).Item("PendingQty") = lPendingQty
                ' When the exchange reports nothing remaining, its zero overrides the locally
                ' computed pending quantity. This keeps the books consistent even if an earlier
                ' fill was missed.
                If lRemainingVol = 0 Then
                    rowOrder(0).Item("Status") = OrdStatusExec
                    lPendingQty = lRemainingVol
                    rowTrade.Item("PendingQty") = lPendingQty
                    rowOrder(0).Item("PendingQty") = lPendingQty
                Else
                    ' Any nonzero remaining volume from the exchange leaves the order partly
                    ' executed, whatever the local arithmetic gave.
                    rowOrder(0).Item("Status") = OrdStatusPartlyExec
                End If
                ' OrderRequesterCode is compared with this terminal's g_OrderRequestCode. Fills of
                ' orders placed elsewhere do not pop up unless the setting below forces them.
                If rowOrder(0).Item("OrderRequesterCode") <> g_OrderRequestCode Then
                    bShowPopup = False
                End If
                rowOrder(0).EndEdit()
                g_DSOrderHistory.Tables(0).AcceptChanges()
            End If

            ' The text reads like "Trade confirmation for C1 to BUY X 30 (50/100)": fill quantity
            ' 30, then remaining 50 out of the original 100.
            strConf = "Trade confirmation for " & sClientCode & " to " & sBuySell & " " & Trim(sScripName) & " " & lFillQty & " (" & lRemainingVol & "/" & lOrgQty & ")"

            ' The price is shown from hundredths with thousands separators, so 1234567 becomes
            ' "12,345.67".
            strConf &= " at Rs " & Format(lFillPrice / 100, "#,##0.00") & " " & strExchangeName
            strConf &= " Order ID: " & lExchangeOrderID
            strConf &= " " & strExchangeName & " Trade ID: " & lExchangeTradeID

            ' The confirmation text is the dedupe key. A trade whose text is already queued stops
            ' here, before the books and reports are notified.
            If g_arrConQueue.IndexOf(Trim(strConf)) < 0 Then
                SyncLock g_arrConQueue
                    g_arrConQueue.Add(Trim(strConf))
                End SyncLock 'End g_arrConQueue 
            Else
                Exit Sub
            End If

            ' The source marker is appended after the dedupe check. The same trade from two
            ' channels gives one key but still shows which channel delivered it: " ." broadcast,
            ' ".." interactive, "..." UDP, "...." web.
            If p_MessageSource = ByteResSource.Broadcast Then
                strConf = strConf & " ."
            ElseIf p_MessageSource = ByteResSource.InterActive Then
                strConf = strConf & ".."
            ElseIf p_MessageSource = ByteResSource.UDP Then
                strConf = strConf & "..."
            ElseIf p_MessageSource = ByteResSource.Web Then
                strConf = strConf & "...."
            End If
            ' The beep is 2400 Hz for 200 ms. It runs only for trades that passed both dedupe
            ' checks.
            If GeneralSetting.SoundOnTradeConfirmation Then Console.Beep(2400, 200)
            ' Unless other confirmations are hidden by setting, the popup is forced on even for
            ' orders from other requesters or orders not in the book.
            If Not GeneralSetting.NotDisplayOtherConfirmation Then bShowPopup = True
            If bShowPopup Then
                frmMsg.ConfirmationsMess(strConf, False, False)
                frmMDI.Write2MsgBoard(strConf, True, cBuySell, sClientCode)
            End If

            'update single record
            frmMDI.TradeConfirmationForOdinBooks(rowTrade)
            ' The report window receives the rate divided by 100 and "B" or "S" as the first
            ' letter of the side word.
            If fReports IsNot Nothing Then fReports.UpdateTradeConfirmation(sClientCode, lScripCode, lExchangeTradeID, lExchangeOrderID, lFillQty, lPendingQty, lFillPrice / 100, sBuySell.Substring(0, 1))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Function Handel_TradeStopLossTriggred_New(ByVal BytesRes() As Byte) As Integer
        Dim strTrade As CashExchTradeMsg, rowOrder As DataRow
        Dim lExchOrderID As Long, iRowCounter As Integer = 0
        Dim strExchName As String = "", strTranRecord As String = "", sResponse As String = "", strConf As String
        ' lExchOrderID and strTranRecord stay 0 and "" when no order matches, and the message is
        ' then built with those values.
        lExchOrderID = 0

        strTranRecord = ""

        ' The parse sits outside the Try, so a short buffer throws to ProcessBytesRes's handler
        ' and no return size is produced.
        strTrade = CType(BuildStru(BytesRes, GetType(CashExchTradeMsg)), CashExchTradeMsg)

        Try
            ' Exit Function inside the Try skips the Return at Exit_Here, so a stop-loss for a
            ' client that is not open yields 0.
            If Not CheckClient(strTrade.TradeData.AccountNum, False) Then Exit Function

            ' The exchange order id column is compared as text with the message's order number.
            For iRowCounter = 0 To g_DSOrderHistory.Tables(0).Rows.Count - 1
                If g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("ExchOrderID") = CStr(strTrade.TradeData.ResponseOrderNumber) Then
                    g_DSOrderHistory.Tables(0).Rows(iRowCounter).BeginEdit()
                    g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("SLTriggered") = "Y"
                    g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("ExchOrderTime") = strTrade.TradeData.ActivityTime
                    ' The exchange order id is read back from the row, so what the grids receive
                    ' is the stored value.
                    lExchOrderID = CType(g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("ExchOrderID"), Long)
                    strExchName = CStr(IIf(g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("Exch") = "N", "NSE", "BSE"))
                    strTranRecord = CStr(g_DSOrderHistory.Tables(0).Rows(iRowCounter).Item("ScripName"))
                    g_DSOrderHistory.Tables(0).Rows(iRowCounter).EndEdit()
                    Exit For
                End If
            Next

            ' The commit runs whether or not a row was edited.
            g_DSOrderHistory.Tables(0).AcceptChanges()

            ' A VB For loop leaves its counter at Rows.Count when it finishes without Exit For.
            ' This test therefore means "a matching row was found", and rowOrder is then that row.
            If iRowCounter < g_DSOrderHistory.Tables(0).Rows.Count Then
                rowOrder = g_DSOrderHistory.Tables(0).Rows(iRowCounter)
                ' The grids look the order up by exchange order id here. The broker id and local
                ' id arguments are 0.
                If fReports IsNot Nothing Then fReports.AddRecordInOrderGrid(rowOrder, True, lExchOrderID, 0, 0)
                frmMDI.UpdateConfirmationInOrderWidow(rowOrder, True, lExchOrderID, 0, 0)
            End If

            ' BuySell 1 reads "BUY", and any other value reads "SELL".
            sResponse = CStr(IIf(strTrade.TradeData.BuySell = 1, "BUY", "SELL"))
            strConf = "Stop loss triggered for " & sResponse & " " & strTranRecord & " " & CStr(strTrade.TradeData.FillQty) & " at Rs." & CStr((strTrade.TradeData.FillPrice / 100))
            strConf += strExchName & " Order ID: " & strTrade.TradeData.ResponseOrderNumber

            ' A stop-loss text already in g_arrConQueue jumps to Exit_Here. That path skips the
            ' popup but still returns the struct size.
            If g_arrConQueue.IndexOf(Trim(strConf)) < 0 Then
                SyncLock g_arrConQueue
                    g_arrConQueue.Add(strConf)
                End SyncLock 'End g_arrConQueue 
            Else
                GoTo Exit_Here
            End If

            ' Stop-loss notices go to the confirmations pane only, with no message-board entry and
            ' no source suffix.
            frmMsg.ConfirmationsMess(strConf, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

Exit_Here:
        ' The size of CashExchTradeMsg is returned for every stop-loss message that parsed.
        Return Marshal.SizeOf(strTrade)
    End Function
#End Region
    Private Sub ShowMessage1(ByVal oBRes As BrokerOrderConfirmation, ByVal p_MessageSource As ByteResSource, ByVal iNewBrokerOrderID As Integer)
        Dim strMsgSnd As String, strRowOrder() As DataRow
        Dim strSide As String = "", strOrdStatus As String = "", strAHSL As String = ""
        Dim strTicket As String = "", bShowPopUp As Boolean = True
        Dim shtSide As Short = 0, lNewBrokerOrderID As Integer = 0
        ' The header's message code selects the wording below. Every BrokerOrderConfirmation-based
        ' handler funnels through here.
        Dim MsgCode As MessageCodes = oBRes.MsgHeader.MsgCd, strFrom As String = "", bOrderRejected As Boolean = False
        Dim strQty As String, strRate As String, strScripName As String, iLocalOrderID As Short = 0
        Try

            ' Messages for clients that are not open in this terminal neither update the grids nor
            ' show text.
            If Not CheckClient(oBRes.ClientCode.Trim, False) Then Exit Sub
            ' An Exch of "B" selects the first exchange label and any other value selects the
            ' second. The label appears in rejection and kill texts beside the exchange order id.
            If Chr(oBRes.Exch) = "B" Then
                strFrom = "BSE"
            Else
                strFrom = "NSE"
            End If
            ' LocalOrderID is narrowed to Short. A value above 32767 throws, and the catch below
            ' then skips the whole message.
            iLocalOrderID = CType(oBRes.LocalOrderID, Short)
            ' Before the server has assigned a broker order id, or when Status is neither 0 nor 1,
            ' the row is found by local order id, client, exchange and type. Otherwise the broker
            ' order id alone is enough.
            If oBRes.BrokerOrderID = 0 Or (oBRes.Status <> 0 And oBRes.Status <> 1) Then
                ' Once the local id narrowed to Short above has thrown for large values, this
                ' branch is never reached for them.
                strTicket = " LocalOrderID = '" & oBRes.LocalOrderID & "' AND ClientCode='" & oBRes.ClientCode & "'"
                strTicket += " AND Exch='" & Chr(oBRes.Exch) & "' AND ExchType='" & Chr(oBRes.ExchType) & "'"
            Else
                strTicket = " BrokerOrderID = '" & oBRes.BrokerOrderID & "'"
                ' lNewBrokerOrderID set here is kept only for codes that do not reset it in the
                ' Select below.
                lNewBrokerOrderID = CInt(oBRes.BrokerOrderID)
            End If

            strRowOrder = GetDataRow(g_DSOrderHistory, strTicket)
            ' Without a matching order row nothing is shown, because side, scrip, quantity and
            ' price all come from that row rather than from the message.
            If strRowOrder.GetUpperBound(0) < 0 Then Exit Sub

            If GeneralSetting.NotDisplayOtherConfirmation Then
                ' With the hide-others setting on, orders placed by another requester update the
                ' grids but show no text.
                If strRowOrder(0).Item("orderrequestercode") <> g_OrderRequestCode Then bShowPopUp = False
            End If

            If strRowOrder(0).Item("BuySell") = "B" Then
                strSide = "BUY"
                shtSide = 1
            Else
                strSide = "SELL"
                shtSide = 2
            End If
            strScripName = Trim(CStr(strRowOrder(0).Item("ScripName")))
            ' The quantity shown is the row's PendingQty, not the original order quantity.
            strQty = CStr(strRowOrder(0).Item("PendingQty"))
            If strRowOrder(0).Item("AtMarket") = "Y" Then
                strRate = "Market"
            Else
                ' "#00.00" pads to two integer digits, so a rate of 5.5 shows as "Rs. 05.50".
                strRate = "Rs. " & Format(CType(strRowOrder(0).Item("Rate"), Double), "#00.00")
            End If
            If strRowOrder(0).Item("withSL") = "Y" Then
                ' The trigger rate is appended as stored on the row, without the rate's
                ' formatting.
                strAHSL = " with SL Rs." & strRowOrder(0).Item("SLTriggerRate")
            End If
            ' <<PMC>> is a placeholder that each case below replaces with the action word (place,
            ' modify, cancel).
            strMsgSnd = oBRes.ClientCode & " your <<PMC>> order request to " & strSide & " " & strScripName & " " & strQty & " at "
            strMsgSnd = strMsgSnd & strRate & strAHSL

            Select Case MsgCode
                Case MessageCodes.OrderPrepForExchCancelResponse

                    ' A cancel that completed before reaching the exchange gets its own fixed
                    ' closing sentence.
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel")
                    strMsgSnd = strMsgSnd & " is cancelled by BELDAVEX"
                Case MessageCodes.OrderPlaceRMS
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "place")
                    ' For RMS replies the grids are not given a new broker id. Only modify and
                    ' cancel rejections pass one, from the caller's iNewBrokerOrderID.
                    lNewBrokerOrderID = 0
                    ' Status 0 is accepted toward the exchange, and status 1 is accepted after
                    ' hours. Any other value is shown with the server's Msg as the reason.
                    If oBRes.Status = 0 Then
                        strOrdStatus = OrdStatusPrepforExch
                        strMsgSnd = strMsgSnd & " is accepted and " & OrdStatusPrepforExch & ". BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    ElseIf oBRes.Status = 1 Then
                        strOrdStatus = OrdStatusAHPlaced
                        strMsgSnd = strMsgSnd & " is accepted as after hours placed " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    Else
                        strMsgSnd = strMsgSnd & " " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    End If
                Case MessageCodes.OrderModifyRMS
                    lNewBrokerOrderID = 0
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "modify")
                    If oBRes.Status = 0 Then
                        strOrdStatus = OrdStatusPrepforExch
                        strMsgSnd = strMsgSnd & " is accepted and " & OrdStatusPrepforExch & ". BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    ElseIf oBRes.Status = 1 Then
                        strOrdStatus = OrdStatusAHModified
                        strMsgSnd = strMsgSnd & " is accepted as after hours placed " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    Else
                        strMsgSnd = strMsgSnd & " " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    End If
                Case MessageCodes.OrderCancelRMS
                    lNewBrokerOrderID = 0
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel")
                    If oBRes.Status = 0 Then
                        strOrdStatus = OrdStatusPrepforExch
                        strMsgSnd = strMsgSnd & " is accepted and " & OrdStatusPrepforExch & ". BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    ElseIf oBRes.Status = 1 Then
                        strOrdStatus = OrdStatusAHCancelled
                        strMsgSnd = strMsgSnd & " is accepted as after hours placed " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    Else
                        strMsgSnd = strMsgSnd & " " & oBRes.Msg & " BELDAVEX OrderID is " & oBRes.BrokerOrderID
                    End If
                ' The "sent to exchange" codes only produce text. Unlike the other cases, they set
                ' no status.
                Case MessageCodes.OrderPlaceSentToExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "place")

                    strMsgSnd = strMsgSnd & " is sent to exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderModifySentToExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "modify")
                    strMsgSnd = strMsgSnd & " is sent to exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderCancelSentToExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel")
                    strMsgSnd = strMsgSnd & " is sent to exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderPlaceRecvByExch
                    strOrdStatus = OrdStatusConfByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "place")

                    strMsgSnd = strMsgSnd & " is received by exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderModifyRecvByExch
                    strOrdStatus = OrdStatusConfByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "modify")
                    strMsgSnd = strMsgSnd & " is received by exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderCancelRecvByExch
                    strOrdStatus = OrdStatusConfByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel")
                    strMsgSnd = strMsgSnd & " is received by exchange.  BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderExPlPlaceRecvByExch
                    strOrdStatus = OrdStatusConfByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "place Exercise")
                    strMsgSnd = strMsgSnd & " is received by exchange.  BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderExPlCancelRecvByExch
                    strOrdStatus = OrdStatusConfByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel Exercise")
                    strMsgSnd = strMsgSnd & " is received by exchange.  BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.OrderPlaceExchReject
                    ' Marking the message as a rejection keeps it out of the dedupe list in the
                    ' step below.
                    bOrderRejected = True
                    strOrdStatus = OrdStatusRejByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "place")
                    strMsgSnd = strMsgSnd & " is rejected by exchange : " & oBRes.Msg & ". BELDAVEX OrderID is "
                    strMsgSnd &= oBRes.BrokerOrderID & ". " & strFrom & " Order ID is " & oBRes.ExchOrderID
                Case MessageCodes.OrderModifyExchReject
                    bOrderRejected = True
                    strOrdStatus = OrdStatusRejByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "modify")
                    strMsgSnd = strMsgSnd & "is rejected by exchange : " & oBRes.Msg & ". BELDAVEX OrderID is "
                    strMsgSnd &= oBRes.BrokerOrderID & ". " & strFrom & " Order ID is " & oBRes.ExchOrderID
                    ' Only modify and cancel rejections hand the grids the id of the rejected
                    ' request, so both the original and the new order row can be updated.
                    lNewBrokerOrderID = iNewBrokerOrderID
                Case MessageCodes.OrderCancelExchReject
                    bOrderRejected = True
                    strOrdStatus = OrdStatusRejByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "cancel")
                    strMsgSnd = strMsgSnd & "is rejected by exchange : " & oBRes.Msg & ". BELDAVEX OrderID is "
                    strMsgSnd &= oBRes.BrokerOrderID & ". " & strFrom & " Order ID is " & oBRes.ExchOrderID
                    lNewBrokerOrderID = iNewBrokerOrderID
                Case MessageCodes.OrderExchFreeze
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "")
                    strMsgSnd = strMsgSnd & " is Freezed by exchange. BELDAVEX OrderID is " & oBRes.BrokerOrderID
                Case MessageCodes.KilledByExch
                    strMsgSnd = Replace(strMsgSnd, "<<PMC>>", "")
                    strMsgSnd = strMsgSnd & " is cancelled by exchange. BELDAVEX OrderID is "
                    strMsgSnd &= oBRes.BrokerOrderID & ". " & strFrom & " Order ID is " & oBRes.ExchOrderID
            End Select

            ' The grids receive the row together with the new broker id and the local id, and the
            ' one that is nonzero identifies the order. The exchange id argument is always 0 here.
            If fReports IsNot Nothing Then fReports.AddRecordInOrderGrid(strRowOrder(0), True, 0, lNewBrokerOrderID, iLocalOrderID)
            frmMDI.UpdateConfirmationInOrderWidow(strRowOrder(0), True, 0, lNewBrokerOrderID, iLocalOrderID)
            If bShowPopUp Then
                ' The check uses the trimmed text before the source suffix is added, so the same
                ' message from two channels is shown once.
                If g_arrConQueue.IndexOf(Trim(strMsgSnd)) < 0 Then
                    ' Rejections are never added to the dedupe list, so a repeated rejection still
                    ' shows each time. Other messages are recorded and the list is capped at 50,
                    ' dropping the oldest.
                    If bOrderRejected = False Then
                        SyncLock g_arrConQueue
                            g_arrConQueue.Add(Trim(strMsgSnd))
                            ' After the add, a list of 50 drops its oldest entry, so 49 stored
                            ' texts plus a new one leave 49. Only this method caps the list.
                            If g_arrConQueue.Count >= 50 Then g_arrConQueue.RemoveAt(0)
                        End SyncLock 'End g_arrConQueue 
                    End If
                    If p_MessageSource = ByteResSource.Broadcast Then
                        strMsgSnd += " ."
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        strMsgSnd += ".."
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        strMsgSnd += "..."
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        strMsgSnd += "...."
                    End If
                    frmMsg.ConfirmationsMess(strMsgSnd, False, False)

                    ' The side code, 1 for buy and 2 for sell, lets the message board distinguish
                    ' the entry.
                    frmMDI.Write2MsgBoard(strMsgSnd, True, shtSide, oBRes.ClientCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ShowMessage2(ByVal ClientCode As String, ByVal Exch As Short, ByVal MsgCd As MessageCodes, _
    ByVal ScripCode As Int64, ByVal Symbol As String, ByVal BuySell As Short, ByVal Volume As Int64, _
    ByVal AtMarket As Boolean, ByVal Price As Double, ByVal SL As Boolean, ByVal TriggerPrice As Double, _
    ByVal BrokerOrderID As Int64, ByVal ExchangeOrderNumber As Int64, ByVal OrderType As Short, ByVal p_MessageSource As ByteResSource)

        Dim rowScripMaster() As DataRow, strFrom As String = ""
        Dim rowOrder() As DataRow, bShowPopUp As Boolean = True
        Dim strCriteria As String = "", strSide As String = ""
        Dim strRate As String, strClientPrefix As String, strTicket As String, strMsg As String, strVolume As String, strAfterHour As String = "N"
        Dim shtSide As Short = 0, strSymbol As String = "", strOrdStatus As String = "", strMsg1 As String = ""
        Dim MsgCode As MessageCodes = MsgCd, strAHSL As String = ""
        Try

            ' Confirmations for clients that are not open in this terminal change no grid and show
            ' no text.
            If Not CheckClient(ClientCode.Trim, False) Then Exit Sub 'client not opened then return
            If Chr(Exch) = "B" Then
                strFrom = "BSE"
            Else
                strFrom = "NSE"
            End If

            ' The scrip master name is preferred over the symbol in the message. The message
            ' symbol is used only when the scrip is not in the master.
            strCriteria = "ScripCode='" & ScripCode & "'"
            rowScripMaster = GetDataRow(g_DSScripMaster, strCriteria)
            If rowScripMaster.GetUpperBound(0) >= 0 Then
                strSymbol = Trim(CStr(rowScripMaster(0).Item("Name")))
            Else
                strSymbol = Symbol
            End If

            ' BuySell 1 is a buy and any other value is a sell, the same coding used by the trade
            ' handlers.
            If BuySell = 1 Then
                strSide = "BUY"
                shtSide = 1
            Else
                strSide = "SELL"
                shtSide = 2
            End If
            strVolume = CStr(Volume)
            strAfterHour = "N"
            If AtMarket = True Then
                strRate = "Market"
            Else
                ' Unlike ShowMessage1, the rate uses "#0.00", so 5.5 shows as "Rs. 5.50".
                strRate = "Rs. " & Format(Price, "#0.00")
            End If

            If SL = True Then
                ' The trigger price is appended with default number formatting, so 2500.5 shows as
                ' "2500.5".
                strAHSL = " with SL Rs." & TriggerPrice
            End If

            strClientPrefix = ClientCode
            If strAfterHour = "Y" Then
                strClientPrefix = strClientPrefix & " your after hours"
            Else
                strClientPrefix = strClientPrefix & " your"
            End If

            strMsg = strClientPrefix & " <<PMC>> order request to " & strSide & " " & strSymbol & " " & strVolume & " at "
            strMsg = strMsg & strRate & strAHSL
            strMsg1 = strMsg
            Select Case MsgCode
                Case MessageCodes.OrderPlaceExchConf
                    strOrdStatus = OrdStatusConfByExch
                    strMsg1 = Replace(strMsg1, "<<PMC>>", "place")

                Case MessageCodes.OrderModifyExchConf

                    strOrdStatus = OrdStatusConfByExch
                    strMsg1 = Replace(strMsg1, "<<PMC>>", "modify")
                Case MessageCodes.OrderCancelExchConf
                    strOrdStatus = OrdStatusConfByExch
                    strMsg1 = Replace(strMsg1, "<<PMC>>", "cancel")
            End Select

            ' Every exchange confirmation shown here closes with "confirmed by exchange", whatever
            ' the action word.
            strMsg1 = strMsg1 & " is confirmed by exchange.  BELDAVEX OrderID is " & BrokerOrderID
            strMsg1 = strMsg1 & " " & strFrom & " Order ID is " & ExchangeOrderNumber

            ' The order is found by exchange order id alone. Its absence only skips the grid
            ' updates, and the text can still show.
            strTicket = "ExchOrderId='" & ExchangeOrderNumber & "'"
            rowOrder = GetDataRow(g_DSOrderHistory, strTicket)
            If rowOrder.GetUpperBound(0) >= 0 Then
                bShowPopUp = True
                ' An order placed by another requester hides its popup only when the hide-others
                ' setting is on.
                If (rowOrder(0).Item("OrderRequesterCode") <> g_OrderRequestCode And GeneralSetting.NotDisplayOtherConfirmation) Then
                    bShowPopUp = False
                End If
                If Not fReports Is Nothing Then
                    ' For place confirmations (OrderType 0) the grid looks the order up by broker
                    ' order id. Modify and cancel confirmations use the exchange order number.
                    If OrderType = 0 Then
                        fReports.AddRecordInOrderGrid(rowOrder(0), True, 0, CInt(BrokerOrderID), 0)
                    Else
                        fReports.AddRecordInOrderGrid(rowOrder(0), True, ExchangeOrderNumber, 0, 0)
                    End If
                End If
                If OrderType = 0 Then
                    frmMDI.UpdateConfirmationInOrderWidow(rowOrder(0), True, 0, CInt(BrokerOrderID), 0)
                Else
                    frmMDI.UpdateConfirmationInOrderWidow(rowOrder(0), True, ExchangeOrderNumber, 0, 0)
                End If
            End If

            ' With the hide-others setting on, no exchange confirmation text is shown here, even
            ' for this terminal's own orders. Only the grids are updated.
            If GeneralSetting.NotDisplayOtherConfirmation Then bShowPopUp = False
            If bShowPopUp Then
                ' The text is recorded before its suffix is added, so a copy arriving by another
                ' channel is suppressed. This list is not capped here.
                If g_arrConQueue.IndexOf(Trim(strMsg1)) < 0 Then
                    SyncLock g_arrConQueue
                        g_arrConQueue.Add(Trim(strMsg1))
                    End SyncLock 'End g_arrConQueue 
                    If p_MessageSource = ByteResSource.Broadcast Then
                        strMsg1 += " ."
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        strMsg1 += ".."
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        strMsg1 += "..."
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        strMsg1 += "...."
                    End If
                    frmMsg.ConfirmationsMess(strMsg1, False, False)
                    frmMDI.Write2MsgBoard(strMsg1, True, shtSide, ClientCode)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Function Handel_MarketStatus(ByVal BytesRes() As Byte) As Integer
        Dim objMarketStatus As MarketStatusResponse
        Dim strFinal As String
        Try

            objMarketStatus = CType(BuildStru(BytesRes, GetType(MarketStatusResponse)), MarketStatusResponse)
            ' Exch "N" with type "C" is NSE cash and type "D" is NSE F&O. Exch "B" with any type
            ' is stored as BSE cash.
            If Chr(objMarketStatus.Exch) = "N" And Chr(objMarketStatus.ExchType) = "C" Then
                ' The whole reply is kept in a shared status field. The title line below reads
                ' ExchOpen from all three fields.
                NSECashMktStatus = objMarketStatus
                frmMsg.WriteSys("NSE Cash " & IIf(NSECashMktStatus.ExchOpen, "Open", "Closed"), False, False)
            ElseIf Chr(objMarketStatus.Exch) = "N" And Chr(objMarketStatus.ExchType) = "D" Then
                NSEFnoMktStatus = objMarketStatus
                NSEFnoMktStatus.UserID = objMarketStatus.UserID
                frmMsg.WriteSys("NSE FNO " & IIf(NSEFnoMktStatus.ExchOpen, "Open", "Closed"), False, False)
            ElseIf Chr(objMarketStatus.Exch) = "B" Then
                BSECashMktStatus = objMarketStatus
                ' Any ExchType under "B" overwrites the same stored status.
                frmMsg.WriteSys("BSE Cash " & IIf(BSECashMktStatus.ExchOpen, "Open", "Closed"), False, False)
            End If
            If Not frmMsg Is Nothing Then
                ' The title always lists all three markets. A market with no response yet shows
                ' whatever its stored status holds.
                strFinal = "Messages - NSE Cash " & IIf(NSECashMktStatus.ExchOpen, "Open", "Closed")
                strFinal &= " :: NSE FNO " & IIf(NSEFnoMktStatus.ExchOpen, "Open", "Closed")
                strFinal &= " :: BSE Cash " & IIf(BSECashMktStatus.ExchOpen, "Open", "Closed")
                frmMsg.UpdateMarketInformation(strFinal)
            End If

            ' The size is returned only on success. A failure returns 0.
            Return Marshal.SizeOf(objMarketStatus)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The buffer is a MSG_HEADER2 followed by NoOfRecords fixed-size HoldingResponse records back
    ''' to back. With a 10-byte header, 40-byte records and 3 records, the buffer is 130 bytes.
    ''' </summary>
    Public Sub Handel_HoldingResponseWeb(ByVal BytesReq() As Byte)
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2
        Dim INExchAgenciesResp As HoldingResponse
        Try

            ' A null or invalid buffer returns early, but Finally still closes the report's wait
            ' sign.
            If BytesReq Is Nothing Then Exit Sub
            If CheckValidStruct(BytesReq) = False Then Exit Sub

            ' NoOfRecords comes from this header, and each record is read from offset 0 of the
            ' remaining bytes.
            strHEADER = CType(BuildStru(BytesReq, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ' ReDim takes an upper bound, so bRecData gets one byte more than the copied body.
            ' That trailing byte stays zero.
            ReDim bRecData(BytesReq.Length - iHedLgth)
            Array.Copy(BytesReq, iHedLgth, bRecData, 0, BytesReq.Length - iHedLgth)
            ' The array allocated by ReDim is dropped at once. bMore then points at bRecData
            ' itself, so the first record is read from the body directly.
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            For i = 0 To strHEADER.NoOfRecords - 1

                INExchAgenciesResp = CType(BuildStru(bMore, GetType(HoldingResponse)), HoldingResponse)

                ' After each record, bMore is rebuilt from the bytes following everything consumed
                ' so far, so BuildStru always reads from offset 0. If NoOfRecords promises more
                ' than the body holds, the copy throws. Records already passed to the report
                ' remain.
                iStrLgth = iStrLgth + Marshal.SizeOf(INExchAgenciesResp)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                ' Each record is passed to the report window as soon as it is decoded, before the
                ' next record is read.
                If Not fReports Is Nothing Then fReports.UpdateHodingDetail(INExchAgenciesResp)
            Next
            ' The intraday check runs once, after every holding record has been passed on.
            If Not fReports Is Nothing Then fReports.IntradayScripNotInHolding()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Finally sets the holding close status on success, on failure and on an early exit
            ' alike, so the report window stops waiting in every case.
            If fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

    ''' <summary>
    ''' The commodity holding reply follows the same header-then-records walk as
    ''' Handel_HoldingResponseWeb, with HoldingResponseComm records. It makes no intraday check at
    ''' the end.
    ''' </summary>
    Public Sub Handel_CommHoldingResponseWeb(ByVal BytesReq() As Byte)
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2
        Dim INExchAgenciesResp As HoldingResponseComm
        Try

            If BytesReq Is Nothing Then Exit Sub
            ' An invalid buffer ends here, and Finally still closes the holding wait sign.
            If CheckValidStruct(BytesReq) = False Then Exit Sub

            strHEADER = CType(BuildStru(BytesReq, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(BytesReq.Length - iHedLgth)
            Array.Copy(BytesReq, iHedLgth, bRecData, 0, BytesReq.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            ' Every record is copied off the front of the remaining bytes before it is passed to
            ' the commodity holding grid.
            For i = 0 To strHEADER.NoOfRecords - 1

                INExchAgenciesResp = CType(BuildStru(bMore, GetType(HoldingResponseComm)), HoldingResponseComm)

                iStrLgth = iStrLgth + Marshal.SizeOf(INExchAgenciesResp)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                ' The report window's commodity method receives each record. Without the report
                ' window, records are decoded and dropped.
                If Not fReports Is Nothing Then fReports.UpdateHodingDetailForCommodity(INExchAgenciesResp)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

    ''' <summary>
    ''' The payload is handed to the worker thread through m_bTradeResBytes, which the worker copies
    ''' at its start. A second report arriving before then replaces the first. The thread is not a
    ''' background thread, so it keeps the process alive until it finishes.
    ''' </summary>
    Public Sub Handel_TradesResportRes(ByVal BytesReq() As Byte, ByVal bIsEquityReport As Boolean)
        Try

            ' The field holds only the latest payload. The thread started below reads whatever it
            ' holds when the thread begins.
            m_bTradeResBytes = BytesReq
            Dim objT As Thread
            ' The flag only picks the decoder. Both decoders read the same field and write into
            ' the same trade book.
            If bIsEquityReport Then
                objT = New Threading.Thread(AddressOf Handel_TradesReportResWeb)
                objT.Name = "Handel_TradesResportRes"
            Else
                objT = New Threading.Thread(AddressOf Handel_TradesReportResWebComm)
                objT.Name = "Handel_TradesResportCommodity"
            End If


            ' objT is not marked as background, so the decode runs to completion even while the
            ' application is closing.
            objT.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub Handel_TradesReportResWeb()
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2
        Dim strTradesReportResWeb As New TradesReportResWeb, sSqlCriteria As String = ""
        Dim rowScripMaster As DataRow, rowOrderHistory() As DataRow
        ' The payload is captured once at thread start. Later writes to m_bTradeResBytes do not
        ' affect this run.
        Dim rowTradeBook() As DataRow, bytes() As Byte = m_bTradeResBytes
        Try
            ' An invalid payload is logged and skipped. Finally still closes the wait sign and
            ' reports completion.
            If Not CheckValidStruct(bytes) Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWeb, Not a valid structure")
                Exit Sub
            End If

            strHEADER = CType(BuildStru(bytes, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(bytes.Length - iHedLgth)
            Array.Copy(bytes, iHedLgth, bRecData, 0, bytes.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            ' NoOfRecords comes from the header. If it promises more records than the body holds,
            ' the copy throws and the rows already added remain.
            For i = 0 To strHEADER.NoOfRecords - 1
                strTradesReportResWeb = CType(BuildStru(bMore, GetType(TradesReportResWeb)), TradesReportResWeb)
                iStrLgth = iStrLgth + Marshal.SizeOf(strTradesReportResWeb)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                sSqlCriteria = "ExchangeOrderID='" & strTradesReportResWeb.ExchangeOrderID & "'"
                sSqlCriteria &= " AND ExchangeTradeID='" & strTradesReportResWeb.ExchangeTradeID & "'"
                ' This is the same lock UpdateTradeData takes, so a report row and a live fill
                ' with the same ids cannot both be added.
                SyncLock g_DSTradesEquity
                rowTradeBook = GetDataRow(g_DSTradesEquity, sSqlCriteria)
                ' A trade already in the book, with the same exchange order id and trade id, is
                ' skipped. Live confirmations and a later report therefore never duplicate a fill.
                If rowTradeBook.GetUpperBound(0) >= 0 Then Continue For

                ' Despite its name, rowScripMaster is a new trade-book row.
                rowScripMaster = g_DSTradesEquity.Tables(0).NewRow

                rowScripMaster.Item("ClientCode") = strTradesReportResWeb.ClientCode
                rowScripMaster.Item("Exch") = Chr(strTradesReportResWeb.Exch)
                rowScripMaster.Item("ExchType") = Chr(strTradesReportResWeb.ExchType)
                rowScripMaster.Item("ScripCode") = strTradesReportResWeb.ScripCode
                rowScripMaster.Item("ScripName") = strTradesReportResWeb.ScripName
                ' A zero BuySell byte is stored as "" rather than as character 0.
                rowScripMaster.Item("BuySell") = IIf(strTradesReportResWeb.BuySell = 0, "", Chr(strTradesReportResWeb.BuySell))
                rowScripMaster.Item("Qty") = strTradesReportResWeb.Qty
                ' The rate is divided by 100 and rounded to two decimals through text formatting:
                ' 12345 becomes 123.45.
                rowScripMaster.Item("Rate") = CDbl(Format(strTradesReportResWeb.Rate / 100, "#0.00"))
                rowScripMaster.Item("OrgQty") = strTradesReportResWeb.OrgQty
                rowScripMaster.Item("PendingQty") = strTradesReportResWeb.PendingQty
                rowScripMaster.Item("ExchangeOrderID") = strTradesReportResWeb.ExchangeOrderID
                rowScripMaster.Item("ExchangeTradeID") = strTradesReportResWeb.ExchangeTradeID
                ' The trade time is copied as sent. The order time update below compares against
                ' this value.
                rowScripMaster.Item("ExchangeTradeTime") = strTradesReportResWeb.ExchangeTradeTime
                ' A blank or "ON" trade type is stored as "ON", and every other value is stored as
                ' "OF".
                If strTradesReportResWeb.TradeType.Trim = "" Or strTradesReportResWeb.TradeType.Trim.ToUpper = "ON" Then
                    rowScripMaster.Item("TradeType") = "ON"
                Else
                    rowScripMaster.Item("TradeType") = "OF"
                End If
                g_DSTradesEquity.Tables(0).Rows.Add(rowScripMaster)
                g_DSTradesEquity.Tables(0).AcceptChanges()
                End SyncLock

                ' The order is found by exchange order id. Trades whose order is not in the book
                ' are added without touching any order.
                sSqlCriteria = "ExchOrderId='" & strTradesReportResWeb.ExchangeOrderID & "'"
                rowOrderHistory = GetDataRow(g_DSOrderHistory, sSqlCriteria)
                If rowOrderHistory.GetUpperBound(0) < 0 Then Continue For

                ' As with live trades, the order's ExchOrderTime only moves forward to the latest
                ' trade time.
                If rowOrderHistory(0).Item("ExchOrderTime") < strTradesReportResWeb.ExchangeTradeTime Then
                    rowOrderHistory(0).Item("ExchOrderTime") = strTradesReportResWeb.ExchangeTradeTime
                    ' AcceptChanges here commits the whole order dataset, not just this row.
                    g_DSOrderHistory.AcceptChanges()
                End If
            Next i

            If Not fReports Is Nothing Then
                System.Windows.Forms.Application.DoEvents()
                ' Tab -1 is refreshed first, then tab 7.
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If
            ' The client code passed is the last record's.
            frmMDI.UpdateReportsForOdinBooks(MainMDI.UpdateOdinReport.TRADEREPORT, strTradesReportResWeb.ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' False, False closes the trade-report wait sign. The order-report decoders pass True
            ' as the first argument.
            CloseWaitSignForOdinBooks(False, False)
            frmMsg.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

    Private Sub Handel_TradesReportResWebComm()
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer, lLotSize As Long = 0
        Dim strHEADER As MSG_HEADER2
        Dim strTradesReportResWeb As New TradesReportResWeb, sSqlCriteria As String = ""
        Dim rowScripMaster As DataRow, rowOrderHistory() As DataRow
        ' The commodity decoder takes its payload from the same field as the equity decoder.
        Dim rowTradeBook() As DataRow, bytes() As Byte = m_bTradeResBytes
        Try
            If Not CheckValidStruct(bytes) Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWebComm, Not a valid structure")
                Exit Sub
            End If

            strHEADER = CType(BuildStru(bytes, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(bytes.Length - iHedLgth)
            Array.Copy(bytes, iHedLgth, bRecData, 0, bytes.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            For i = 0 To strHEADER.NoOfRecords - 1
                strTradesReportResWeb = CType(BuildStru(bMore, GetType(TradesReportResWeb)), TradesReportResWeb)
                iStrLgth = iStrLgth + Marshal.SizeOf(strTradesReportResWeb)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                sSqlCriteria = "ExchangeOrderID='" & strTradesReportResWeb.ExchangeOrderID & "'"
                sSqlCriteria &= " AND ExchangeTradeID='" & strTradesReportResWeb.ExchangeTradeID & "'"
                SyncLock g_DSTradesEquity
                rowTradeBook = GetDataRow(g_DSTradesEquity, sSqlCriteria)
                If rowTradeBook.GetUpperBound(0) >= 0 Then Continue For
                ' The lot size is looked up per record, and Qty, OrgQty and PendingQty are all
                ' divided by it.
                lLotSize = GetLotSize(strTradesReportResWeb.ScripCode)
                rowScripMaster = g_DSTradesEquity.Tables(0).NewRow
                rowScripMaster.Item("ClientCode") = strTradesReportResWeb.ClientCode
                rowScripMaster.Item("Exch") = Chr(strTradesReportResWeb.Exch)
                rowScripMaster.Item("ExchType") = Chr(strTradesReportResWeb.ExchType)
                rowScripMaster.Item("ScripCode") = strTradesReportResWeb.ScripCode
                rowScripMaster.Item("ScripName") = strTradesReportResWeb.ScripName
                rowScripMaster.Item("BuySell") = IIf(strTradesReportResWeb.BuySell = 0, "", Chr(strTradesReportResWeb.BuySell))
                ' Commodity quantities are stored in lots. Qty 500 with a lot size of 100 gives 5.
                rowScripMaster.Item("Qty") = (strTradesReportResWeb.Qty / lLotSize)
                rowScripMaster.Item("Rate") = CDbl(Format(strTradesReportResWeb.Rate / 100, "#0.00"))
                rowScripMaster.Item("OrgQty") = (strTradesReportResWeb.OrgQty / lLotSize)
                rowScripMaster.Item("PendingQty") = (strTradesReportResWeb.PendingQty / lLotSize)
                rowScripMaster.Item("ExchangeOrderID") = strTradesReportResWeb.ExchangeOrderID
                rowScripMaster.Item("ExchangeTradeID") = strTradesReportResWeb.ExchangeTradeID
                rowScripMaster.Item("ExchangeTradeTime") = strTradesReportResWeb.ExchangeTradeTime
                If strTradesReportResWeb.TradeType.Trim = "" Or strTradesReportResWeb.TradeType.Trim.ToUpper = "ON" Then
                    rowScripMaster.Item("TradeType") = "ON"
                Else
                    rowScripMaster.Item("TradeType") = "OF"
                End If
                g_DSTradesEquity.Tables(0).Rows.Add(rowScripMaster)
                g_DSTradesEquity.Tables(0).AcceptChanges()
                End SyncLock
                sSqlCriteria = "ExchOrderId='" & strTradesReportResWeb.ExchangeOrderID & "'"
                rowOrderHistory = GetDataRow(g_DSOrderHistory, sSqlCriteria)
                If rowOrderHistory.GetUpperBound(0) < 0 Then Continue For
                If rowOrderHistory(0).Item("ExchOrderTime") < strTradesReportResWeb.ExchangeTradeTime Then
                    rowOrderHistory(0).Item("ExchOrderTime") = strTradesReportResWeb.ExchangeTradeTime
                    g_DSOrderHistory.AcceptChanges()
                End If
            Next i

            If Not fReports Is Nothing Then
                System.Windows.Forms.Application.DoEvents()
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If
            ' The same completion steps as the equity decoder follow, including the same
            ' completion text in Finally.
            frmMDI.UpdateReportsForOdinBooks(MainMDI.UpdateOdinReport.TRADEREPORT, strTradesReportResWeb.ClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(False, False)
            frmMsg.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same field-to-thread handoff as Handel_TradesResportRes, through
    ''' m_bOrderResBytes.
    ''' </summary>
    Public Sub Handel_OrderReportRes(ByVal BytesReq() As Byte, ByVal bIsEquityReport As Boolean)
        Try

            ' A second order report arriving before the worker thread reads this field replaces
            ' the first one.
            m_bOrderResBytes = BytesReq
            Dim objT As Thread
            If bIsEquityReport Then
                objT = New Threading.Thread(AddressOf Handel_OrderReportResWeb)
                objT.Name = "Handel_OrderReportEquity"
            Else
                objT = New Threading.Thread(AddressOf Handel_OrderReportResComm)
                objT.Name = "Handel_OrderReportCommodity"
            End If


            ' Like the trade-report thread, this is a foreground thread, so it finishes its decode
            ' even during shutdown.
            objT.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Handel_OrderReportResWeb()
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2
        Dim strOrderRes As New OrdersReportResWebEquity
        Dim rowScripMaster As DataRow, rowOrderHistory() As DataRow
        Dim sSqlCriteria As String = "", sBuySell As String, sOrderStatus As String = ""
        ' The payload is copied from m_bOrderResBytes at thread start, so later reports do not
        ' change this run.
        Dim bytes() As Byte = m_bOrderResBytes
        Try
            ' An invalid payload exits silently, and Finally still closes the order wait sign.
            If Not CheckValidStruct(bytes) Then Exit Sub
            strHEADER = CType(BuildStru(bytes, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(bytes.Length - iHedLgth)
            Array.Copy(bytes, iHedLgth, bRecData, 0, bytes.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            For i = 0 To strHEADER.NoOfRecords - 1
                strOrderRes = CType(BuildStru(bMore, GetType(OrdersReportResWebEquity)), OrdersReportResWebEquity)

                iStrLgth = iStrLgth + Marshal.SizeOf(strOrderRes)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)

                ' The status is derived first because it is part of the duplicate check below. The
                ' same order ids with a different derived status add another row.
                sOrderStatus = OrderStatus(strOrderRes.PendingQty, strOrderRes.Qty, Chr(strOrderRes.RequestType), strOrderRes.Status)
                sSqlCriteria = "ClientCode='" & strOrderRes.ClientCode & "'"
                sSqlCriteria &= " AND BrokerOrderID='" & strOrderRes.BrokerOrderId & "'"
                sSqlCriteria &= " AND ExchOrderId='" & strOrderRes.ExchOrderId & "'"
                sSqlCriteria &= " AND Status='" & sOrderStatus & "'"
                ' The duplicate key includes client, broker order id, exchange order id and
                ' derived status.
                System.Windows.Forms.Application.DoEvents()
                rowOrderHistory = GetDataRow(g_DSOrderHistory, sSqlCriteria)

                ' Records with scrip code 0 are skipped.
                If rowOrderHistory.GetUpperBound(0) >= 0 OrElse strOrderRes.ScripCode = 0 Then Continue For
                ' Despite its name, rowScripMaster is a new order-history row.
                rowScripMaster = g_DSOrderHistory.Tables(0).NewRow
                rowScripMaster.Item("ClientCode") = strOrderRes.ClientCode
                rowScripMaster.Item("OrderRequesterCode") = strOrderRes.OrderRequesterCode
                ' Every report row gets the same LocalOrderId, so these rows cannot be told apart
                ' by local id.
                rowScripMaster.Item("LocalOrderId") = LocalOrderID
                ' The local order time is set to ten minutes before the current time, not taken
                ' from the report.
                rowScripMaster.Item("LocalOrderTime") = DateAdd(DateInterval.Minute, -10, GetDate)
                rowScripMaster.Item("BrokerOrderId") = strOrderRes.BrokerOrderId
                ' The broker order time is copied into BrokerOrderTime, BrokerConfirmationTime and
                ' ExchRecvTime alike.
                rowScripMaster.Item("BrokerOrderTime") = strOrderRes.BrokerOrderTime
                rowScripMaster.Item("BrokerConfirmationTime") = strOrderRes.BrokerOrderTime
                rowScripMaster.Item("ExchRecvTime") = strOrderRes.BrokerOrderTime
                sBuySell = CStr(IIf(strOrderRes.RequestType = 0, "", Chr(strOrderRes.RequestType)))
                rowScripMaster.Item("RequestType") = IIf(strOrderRes.RequestType = 0, "", Chr(strOrderRes.RequestType))
                rowScripMaster.Item("Exch") = IIf(strOrderRes.Exch = 0, "", Chr(strOrderRes.Exch))
                rowScripMaster.Item("ExchType") = IIf(strOrderRes.ExchType = 0, "", Chr(strOrderRes.ExchType))
                rowScripMaster.Item("ScripCode") = strOrderRes.ScripCode
                rowScripMaster.Item("ScripName") = Trim(strOrderRes.ScripName)
                rowScripMaster.Item("BuySell") = IIf(strOrderRes.BuySell = 0, "", Chr(strOrderRes.BuySell))
                ' Equity quantities are stored as sent, with no lot conversion.
                rowScripMaster.Item("Qty") = CType(strOrderRes.Qty, Int64)
                rowScripMaster.Item("DisclosedQty") = strOrderRes.DisclosedQty
                ' The rate is divided by 100 and rounded to two decimals through formatting, so
                ' 12345 becomes 123.45. The SL trigger rate below is divided without rounding.
                rowScripMaster.Item("Rate") = CDbl(Format(strOrderRes.Rate / 100, "#0.00"))
                rowScripMaster.Item("AtMarket") = IIf(strOrderRes.AtMarket = 0, "", Chr(strOrderRes.AtMarket))
                rowScripMaster.Item("WithSL") = IIf(strOrderRes.WithSL = 0, "", Chr(strOrderRes.WithSL))
                rowScripMaster.Item("SLTriggerRate") = (strOrderRes.SLTriggerRate / 100)
                rowScripMaster.Item("SLTriggered") = IIf(strOrderRes.SLTriggered = 0, "", Chr(strOrderRes.SLTriggered))
                rowScripMaster.Item("TradedQty") = strOrderRes.TradedQty
                rowScripMaster.Item("PendingQty") = strOrderRes.PendingQty
                rowScripMaster.Item("OldOrderQty") = strOrderRes.OldOrderQty
                rowScripMaster.Item("ExchOrderId") = strOrderRes.ExchOrderId
                rowScripMaster.Item("ExchOrderTime") = strOrderRes.ExchOrderTime
                ' The status stored is the derived one that was used in the duplicate check, so a
                ' later report with the same derived status finds this row.
                rowScripMaster.Item("Status") = sOrderStatus
                rowScripMaster.Item("Reason") = ""
                ' Reply, error and reason codes start at 0 for rows built from a report.
                rowScripMaster.Item("ExchReplyCode") = 0
                rowScripMaster.Item("ExchErrorCode") = 0
                rowScripMaster.Item("ExchReasonCode") = 0
                ' OrderFor takes the DelvIntra byte as a character with no zero check, unlike the
                ' other character fields.
                rowScripMaster.Item("OrderFor") = Chr(strOrderRes.DelvIntra)
                ' Orders under g_PropriteryID are flagged as proprietary.
                If strOrderRes.ClientCode = g_PropriteryID Then
                    ' PropriteryOrd is "Y" only when the client code equals g_PropriteryID
                    ' exactly.
                    rowScripMaster.Item("PropriteryOrd") = "Y"
                Else
                    rowScripMaster.Item("PropriteryOrd") = "N"
                End If
                rowScripMaster.Item("TerminalID") = strOrderRes.TerminalID
                rowScripMaster.Item("AfterHours") = IIf(strOrderRes.AfterHours = 0, "", Chr(strOrderRes.AfterHours))
                rowScripMaster.Item("AHProcess") = IIf(strOrderRes.AHProcess = 0, "", Chr(strOrderRes.AHProcess))
                rowScripMaster.Item("UniqueOrderID") = 0
                g_DSOrderHistory.Tables(0).Rows.Add(rowScripMaster)
                ' Each row is committed as it is added, so the rows added before a failure remain.
                g_DSOrderHistory.Tables(0).AcceptChanges()
            Next i

            ' The order tab is refreshed before rates are requested for the order grid.
            If Not fReports Is Nothing Then fReports.RefreshSelTab(0)

            If Not fReports Is Nothing Then fReports.RequestForRate(frmReport.GridType.OrderGrid)
            ' As in the trade reports, the client code passed is the last record's.
            frmMDI.UpdateReportsForOdinBooks(MainMDI.UpdateOdinReport.ORDERREPORT, strOrderRes.ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' True as the first argument closes the order-report wait sign.
            CloseWaitSignForOdinBooks(True, False)
            frmMsg.WriteSys("Orders Detail process Complete.", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The commodity order report follows the equity decoder step by step. It adds lot conversion
    ''' of the quantities and the two validity fields.
    ''' </summary>
    Private Sub Handel_OrderReportResComm()
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2, lLotSize As Long = 0
        Dim strOrderRes As New OrdersReportResWebComm, sSqlCriteria As String = ""
        Dim rowScripMaster As DataRow, rowOrderHistory() As DataRow
        Dim sBuySell As String, sOrderStatus As String = ""
        Dim bytes() As Byte = m_bOrderResBytes
        Try
            If Not CheckValidStruct(bytes) Then Exit Sub
            strHEADER = CType(BuildStru(bytes, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(bytes.Length - iHedLgth)
            Array.Copy(bytes, iHedLgth, bRecData, 0, bytes.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            For i = 0 To strHEADER.NoOfRecords - 1
                strOrderRes = CType(BuildStru(bMore, GetType(OrdersReportResWebComm)), OrdersReportResWebComm)

                iStrLgth = iStrLgth + Marshal.SizeOf(strOrderRes)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)

                ' The status is derived from the raw quantities before lot conversion, so
                ' partial-fill detection works in units rather than lots.
                sOrderStatus = OrderStatus(strOrderRes.PendingQty, strOrderRes.Qty, Chr(strOrderRes.RequestType), strOrderRes.Status)
                sSqlCriteria = "ClientCode='" & strOrderRes.ClientCode & "'"
                sSqlCriteria &= " AND BrokerOrderID='" & strOrderRes.BrokerOrderId & "'"
                sSqlCriteria &= " AND ExchOrderId='" & strOrderRes.ExchOrderId & "'"
                sSqlCriteria &= " AND Status='" & sOrderStatus & "'"
                System.Windows.Forms.Application.DoEvents()
                rowOrderHistory = GetDataRow(g_DSOrderHistory, sSqlCriteria)

                If rowOrderHistory.GetUpperBound(0) >= 0 OrElse strOrderRes.ScripCode = 0 Then Continue For
                rowScripMaster = g_DSOrderHistory.Tables(0).NewRow
                ' The lot size is looked up for every record that passes the duplicate check.
                lLotSize = GetLotSize(strOrderRes.ScripCode)
                rowScripMaster.Item("ClientCode") = strOrderRes.ClientCode
                rowScripMaster.Item("OrderRequesterCode") = strOrderRes.OrderRequesterCode
                rowScripMaster.Item("LocalOrderId") = LocalOrderID
                rowScripMaster.Item("LocalOrderTime") = DateAdd(DateInterval.Minute, -10, GetDate)
                rowScripMaster.Item("BrokerOrderId") = strOrderRes.BrokerOrderId
                rowScripMaster.Item("BrokerOrderTime") = strOrderRes.BrokerOrderTime
                rowScripMaster.Item("BrokerConfirmationTime") = strOrderRes.BrokerOrderTime
                rowScripMaster.Item("ExchRecvTime") = strOrderRes.BrokerOrderTime
                sBuySell = CStr(IIf(strOrderRes.RequestType = 0, "", Chr(strOrderRes.RequestType)))
                rowScripMaster.Item("RequestType") = IIf(strOrderRes.RequestType = 0, "", Chr(strOrderRes.RequestType))
                rowScripMaster.Item("Exch") = IIf(strOrderRes.Exch = 0, "", Chr(strOrderRes.Exch))
                rowScripMaster.Item("ExchType") = IIf(strOrderRes.ExchType = 0, "", Chr(strOrderRes.ExchType))
                rowScripMaster.Item("ScripCode") = strOrderRes.ScripCode
                rowScripMaster.Item("ScripName") = Trim(strOrderRes.ScripName)
                rowScripMaster.Item("BuySell") = IIf(strOrderRes.BuySell = 0, "", Chr(strOrderRes.BuySell))
                ' A lot size of 0 stores zero quantities instead of dividing. CLng rounds halves
                ' to even, so Qty 250 with a lot of 100 is stored as 2.
                If lLotSize <> 0 Then
                    rowScripMaster.Item("Qty") = CLng(strOrderRes.Qty / lLotSize)
                    ' These four quantities use plain division, while Qty goes through CLng.
                    rowScripMaster.Item("TradedQty") = strOrderRes.TradedQty / lLotSize
                    rowScripMaster.Item("PendingQty") = strOrderRes.PendingQty / lLotSize
                    rowScripMaster.Item("DisclosedQty") = strOrderRes.DisclosedQty / lLotSize
                    rowScripMaster.Item("OldOrderQty") = strOrderRes.OldOrderQty / lLotSize
                Else
                    rowScripMaster.Item("Qty") = 0
                    rowScripMaster.Item("TradedQty") = 0
                    rowScripMaster.Item("PendingQty") = 0
                    rowScripMaster.Item("DisclosedQty") = 0
                    rowScripMaster.Item("OldOrderQty") = 0
                End If
                rowScripMaster.Item("Rate") = CDbl(Format(strOrderRes.Rate / 100, "#0.00"))
                rowScripMaster.Item("AtMarket") = IIf(strOrderRes.AtMarket = 0, "", Chr(strOrderRes.AtMarket))
                rowScripMaster.Item("WithSL") = IIf(strOrderRes.WithSL = 0, "", Chr(strOrderRes.WithSL))
                rowScripMaster.Item("SLTriggerRate") = (strOrderRes.SLTriggerRate / 100)
                rowScripMaster.Item("SLTriggered") = IIf(strOrderRes.SLTriggered = 0, "", Chr(strOrderRes.SLTriggered))
                rowScripMaster.Item("ExchOrderId") = strOrderRes.ExchOrderId
                rowScripMaster.Item("ExchOrderTime") = strOrderRes.ExchOrderTime
                rowScripMaster.Item("Status") = sOrderStatus
                rowScripMaster.Item("Reason") = ""
                rowScripMaster.Item("ExchReplyCode") = 0
                rowScripMaster.Item("ExchErrorCode") = 0
                rowScripMaster.Item("ExchReasonCode") = 0
                rowScripMaster.Item("OrderFor") = Chr(strOrderRes.DelvIntra)
                If strOrderRes.ClientCode = g_PropriteryID Then
                    rowScripMaster.Item("PropriteryOrd") = "Y"
                Else
                    rowScripMaster.Item("PropriteryOrd") = "N"
                End If
                rowScripMaster.Item("TerminalID") = strOrderRes.TerminalID
                rowScripMaster.Item("AfterHours") = IIf(strOrderRes.AfterHours = 0, "", Chr(strOrderRes.AfterHours))
                rowScripMaster.Item("AHProcess") = IIf(strOrderRes.AHProcess = 0, "", Chr(strOrderRes.AHProcess))
                rowScripMaster.Item("UniqueOrderID") = 0
                ' OrderValidity is converted to Integer and OrderValidUpto is copied as sent. Only
                ' commodity rows fill these two columns.
                rowScripMaster.Item("OrderValidity") = CInt(strOrderRes.OrderValidity)
                rowScripMaster.Item("OrderValidityUpTo") = strOrderRes.OrderValidUpto
                g_DSOrderHistory.Tables(0).Rows.Add(rowScripMaster)
                g_DSOrderHistory.Tables(0).AcceptChanges()
            Next i

            If Not fReports Is Nothing Then fReports.RefreshSelTab(0)

            If Not fReports Is Nothing Then fReports.RequestForRate(frmReport.GridType.OrderGrid)
            ' The commodity order report ends with the same refreshes and the same last-record
            ' client code as the equity report.
            frmMDI.UpdateReportsForOdinBooks(MainMDI.UpdateOdinReport.ORDERREPORT, strOrderRes.ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(True, False)
            frmMsg.WriteSys("Orders Detail process Complete.", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Maps server order-report values to local status text. The order of the tests matters.
    ''' </summary>
    Private Function OrderStatus(ByVal lPendingQty As Long, ByVal lQty As Long, _
    ByVal sRequestType As String, ByVal sStatus As String) As String
        ' The result stays "" if an exception is raised before any branch assigns it.
        Dim sOrderStatus As String = ""
        Try

            ' A pending quantity of zero or less is checked first, so it reports Executed even for
            ' request types C and M.
            If lPendingQty <= 0 Then 'executed
                sOrderStatus = OrdStatusExec
            ElseIf lPendingQty > 0 And lPendingQty < lQty And sRequestType <> "C" And sRequestType <> "M" And sRequestType <> "K" Then
                sOrderStatus = OrdStatusPartlyExec
            ElseIf sRequestType = "C" And sStatus = OrdStatusConfByExch Then
                sOrderStatus = OrdStatusCanceled
            ElseIf sRequestType = "M" And sStatus = OrdStatusConfByExch Then
                sOrderStatus = "Modified"
            ElseIf sStatus = "Xmitted" Then
                sOrderStatus = OrdStatusPrepforExch
            ElseIf sStatus = "Rejected By 5P" Then
                sOrderStatus = OrdStatusRejBy5p
            ElseIf sStatus = "Placed" Then
                sOrderStatus = OrdStatusConfByExch
            Else
                ' Any status text not listed above is kept as the server sent it.
                sOrderStatus = sStatus
            End If
        Catch ex As Exception
            ' On failure the empty status goes back to the caller, which then builds its duplicate
            ' query with Status=''.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return sOrderStatus
    End Function

    Public Sub Handel_MappedClientsResponse(ByVal BytesReq() As Byte)
        Dim bRecData() As Byte, bMore() As Byte
        Dim iHedLgth As Integer, i As Integer, iStrLgth As Integer
        Dim strHEADER As MSG_HEADER2
        Dim strMappedClients_Data As New MappedClients_Data()
        Try

            ' An invalid buffer leaves CTCLClientList as it was, because the clear happens only
            ' after this check.
            If CheckValidStruct(BytesReq) = False Then Exit Sub

            strHEADER = CType(BuildStru(BytesReq, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(strHEADER)

            ReDim bRecData(BytesReq.Length - iHedLgth)
            Array.Copy(BytesReq, iHedLgth, bRecData, 0, BytesReq.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            ' The list is cleared first. ChangeManagerMapping runs for records handled while
            ' CTCLClientList is still empty.
            CTCLClientList.Clear()
            For i = 0 To strHEADER.NoOfRecords - 1
                strMappedClients_Data = CType(BuildStru(bMore, GetType(MappedClients_Data)), MappedClients_Data)
                iStrLgth = iStrLgth + Marshal.SizeOf(strMappedClients_Data)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                ' The manager-mapping call depends on CTCLClientList, which the mapping calls in
                ' this loop may change.
                If CTCLClientList.Count = 0 Then
                    frmMDI.ChangeManagerMapping(strMappedClients_Data.ClientCode)
                    frmMsg.WriteSys("Manager mapp client code .." & strMappedClients_Data.ClientCode, False, False)
                End If
                ' Every record updates the client mapping, whatever the list count.
                frmMDI.UpdateClientMapping(strMappedClients_Data.ClientCode)
            Next i
            ' The completion text is written after the last record, even if NoOfRecords was 0.
            frmMsg.WriteSys("Clients Mapping Complete", False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Group header data arrives in chunks that accumulate in m_GHMaster as "id,name," pairs. Only
    ''' the chunk with DownloadComplete = 1 writes the result, after trimming the last comma:
    ''' "1,A,2,B," becomes "1,A,2,B". Nothing else clears the buffer.
    ''' </summary>
    Private Function Handel_GroupHeaderMaster(ByVal BytesRes() As Byte) As Integer
        Dim i As Long
        Dim pStr As GroupHeaderMaster
        Try

            ' Each chunk carries its own record count, and the loop reads that many entries from
            ' the chunk's Data array.
            pStr = CType(BuildStru(BytesRes, GetType(GroupHeaderMaster)), GroupHeaderMaster)

            For i = 0 To (pStr.NoOfRecords - 1)
                m_GHMaster &= pStr.Data(i).HeaderID & "," & pStr.Data(i).HeaderName & ","
            Next

            If pStr.DownloadComplete = 1 Then
                m_GHMaster = m_GHMaster.Substring(0, m_GHMaster.Length - 1)
                ' The joined text is written to the group header file first. The dataset is then
                ' reloaded from that file, so the file is what the dataset holds.
                MyXMLHandler.CreateGroupMasterHeader(m_GHMaster)
                If Not g_DSGHMaster Is Nothing Then g_DSGHMaster = Nothing
                g_DSGHMaster = New DataSet
                ' The new DataSet made on the line above is replaced at once by the one read from
                ' the file.
                g_DSGHMaster = MyXMLHandler.ReadFromGHMaster
                frmMsg.WriteSys("GroupHeaderMaster Download Complete", False, False)
                m_GHMaster = ""
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(pStr)
    End Function

    ''' <summary>
    ''' This follows the same chunked pattern as Handel_GroupHeaderMaster, with
    ''' "headerId,groupName," pairs collected in m_GroupHeader.
    ''' </summary>
    Private Function Handel_GroupMaster(ByVal BytesRes() As Byte) As Integer
        Dim i As Long
        Dim pStr As GroupMaster
        Try

            ' Chunks accumulate across calls in m_GroupHeader, so every chunk of one download must
            ' arrive before the complete flag.
            pStr = CType(BuildStru(BytesRes, GetType(GroupMaster)), GroupMaster)

            For i = 0 To (pStr.NoOfRecords - 1)
                m_GroupHeader &= pStr.Data(i).HeaderID & "," & pStr.Data(i).GroupName & ","
            Next

            If pStr.DownloadComplete = 1 Then
                m_GroupHeader = m_GroupHeader.Substring(0, m_GroupHeader.Length - 1)
                ' The group master text is written with "D" and False as the remaining arguments.
                MyXMLHandler.CreateGroupMaster(m_GroupHeader, "D", False)
                If Not g_DSGroupMaster Is Nothing Then g_DSGroupMaster = Nothing
                g_DSGroupMaster = New DataSet
                g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster

                ' The group list in the open window is refreshed before MergeGroups(True) runs.
                If Not frmMDI.ObjScript Is Nothing Then frmMDI.ObjScript.PopulateGroup()

                MergeGroups(True)
                m_GroupHeader = ""
                ' The completion text is written after the buffer reset, so the message means both
                ' the file and the reload are done.
                frmMsg.WriteSys("GroupMaster Download Complete", False, False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(pStr)
    End Function

    ''' <summary>
    ''' This follows the same chunked pattern, with "scripName,scripCode," pairs in m_GroupDetail.
    ''' The F&amp;O groups are built and merged only after the details reload.
    ''' </summary>
    Private Function Handel_GroupDetails(ByVal BytesRes() As Byte) As Integer
        Dim strScripName As String = ""
        Dim i As Long
        Dim pStr As GroupDetails
        Try

            pStr = CType(BuildStru(BytesRes, GetType(GroupDetails)), GroupDetails)

            For i = 0 To (pStr.NoOfRecords - 1)
                ' VB string literals have no escape sequences, so these calls remove the
                ' two-character texts backslash-0 and backslash-3, then trim spaces.
                strScripName = Trim(Replace(Replace(pStr.Data(i).GroupName, "\0", ""), "\3", ""))
                m_GroupDetail &= strScripName & "," & pStr.Data(i).ScripCode & ","
            Next

            If pStr.DownloadComplete = 1 Then
                m_GroupDetail = m_GroupDetail.Substring(0, m_GroupDetail.Length - 1)
                MyXMLHandler.CreateGroupDetail(m_GroupDetail, False)
                If Not g_DSGroupDetails Is Nothing Then g_DSGroupDetails = Nothing
                g_DSGroupDetails = New DataSet
                g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails
                System.Windows.Forms.Application.DoEvents()
                ' The F&O groups are rebuilt from the reloaded detail data before
                ' MergeGroups(False), so the merge sees the new groups.
                CreateFOGroups()
                MergeGroups(False)
                If Not frmMDI.ObjScript Is Nothing Then frmMDI.ObjScript.PopulateGroup()
                m_GroupDetail = ""
                frmMsg.WriteSys("GroupDetails Download Complete", False, False)
            End If
            ' The Return sits inside the Try. A failure makes the function end without it, and the
            ' caller receives 0.
            Return Marshal.SizeOf(pStr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Function Handler_ERRLogResponce(ByVal BytesRes() As Byte) As Integer
        Dim strFileName As String = ""
        Dim iday As Short = 0, i As Short = 0
        Dim objRead As StreamReader, Bytes() As Byte
        Dim strRes As New LogRequest()
        Dim objMyData As LogResponse

        ' Data gets 50 entries (upper bound 49), so the marshalled reply has its full fixed size
        ' even with no records.
        objMyData = New LogResponse With {.Data = New LogResponse_Data(49) {}}
        Try
            strRes = CType(BuildStru(BytesRes, GetType(LogRequest)), LogRequest)
            ' The server asks for a log NoOfdays back. A value of 2 picks the error log dated two
            ' days before today.
            iday = CType((strRes.NoOfdays * -1), Short)
            ' The error log path is Subdirectory plus "ErrLog", the yyyyMMdd date and ".txt", with
            ' the date counted back from Now.
            strFileName = Subdirectory & "\ErrLog" & Format(DateAdd(DateInterval.Day, iday, Now), "yyyyMMdd") & ".txt"

            objMyData.MsgHeader.MsgCd = MessageCodes.LogResponse
            ' NoOfRecords is always 0 and Data always has 50 entries, so the reply is a fixed-size
            ' status message. DownloadComplete is 2 when the file is missing and 1 after the
            ' upload. The log text itself goes through WebSerMethod.UploadFile.
            objMyData.MsgHeader.MsgLen = CType(Marshal.SizeOf(objMyData), Short)
            If Not File.Exists(strFileName) Then
                objMyData.NoOfRecords = 0
                objMyData.DownloadComplete = 2
                ' BuildByteArr serializes the status struct, and the reply goes back over TCP with
                ' an empty second argument.
                Bytes = BuildByteArr(Bytes, objMyData)
                TCPWraper.SendDataToServer(Bytes, "")
            Else
                ' When ReadFile returns Nothing, no upload and no reply are sent for the error
                ' log.
                objRead = ReadFile(strFileName)
                Dim sData As String = "", sDataLine As String = ""
                If Not objRead Is Nothing Then
                    sDataLine = objRead.ReadLine
                    While sDataLine IsNot Nothing
                        ' The whole file is read line by line into one string, with CRLF after
                        ' every line, before the upload.
                        sData &= sDataLine & vbCrLf
                        sDataLine = objRead.ReadLine
                    End While
                    ' The uploaded name is prefixed with g_OrderRequestCode, so uploads from
                    ' different terminals for the same day differ.
                    WebSerMethod.UploadFile(sData, g_OrderRequestCode & "ErrLog" & Format(DateAdd(DateInterval.Day, iday, Now), "yyyyMMdd") & ".txt")
                    objMyData.NoOfRecords = 0
                    objMyData.DownloadComplete = 1
                    Bytes = BuildByteArr(Bytes, objMyData)
                    TCPWraper.SendDataToServer(Bytes, "")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The reader is closed whether or not the upload or the reply failed.
            If Not objRead Is Nothing Then objRead.Close()
        End Try
        ' These calls sit outside the Try, so the activity log and then the order log are sent
        ' even if the error-log step failed.
        SendActivityLog(iday)
        ' The size of LogRequest is returned after both follow-up logs have been handled.
        Return Marshal.SizeOf(strRes)
    End Function

    Private Sub SendActivityLog(ByVal iday As Integer)
        Dim strFileName As String = "", iRowCounter As Integer = 0
        Dim i As Short = 0, sDate As Date = GetDate
        Dim strData As String = "", Bytes() As Byte

        Dim objMyData As LogResponse

        ' The reply is built like the error-log reply, but with ActivityLogResponse as its message
        ' code.
        objMyData = New LogResponse With {.Data = New LogResponse_Data(49) {}}
        Try
            ' The activity and order log dates count back from ClearDt, while the error log counts
            ' back from Now.
            strFileName = Subdirectory & "\ActivityLog" & Format(DateAdd(DateInterval.Day, iday, ClearDt), "yyyyMMdd") & ".xml"

            objMyData.MsgHeader.MsgCd = MessageCodes.ActivityLogResponse
            objMyData.MsgHeader.MsgLen = CType(Marshal.SizeOf(objMyData), Short)
            ' A missing activity file sends status 2, the same as a missing error log.
            If Not File.Exists(strFileName) Then
                objMyData.NoOfRecords = 0
                objMyData.DownloadComplete = 2
                Bytes = BuildByteArr(Bytes, objMyData)
                TCPWraper.SendDataToServer(Bytes, "")
            Else
                strData = ""
                ' The file only has to exist. The uploaded text is built from g_DSActivityLog in
                ' memory, one "client --> time --> message" line per row.
                If Not g_DSActivityLog Is Nothing Then
                    For iRowCounter = 0 To g_DSActivityLog.Tables(0).Rows.Count - 1
                        Dim rowOrder As DataRow = g_DSActivityLog.Tables(0).Rows(iRowCounter)
                        strData &= rowOrder("ClientCode") & " --> "
                        strData &= rowOrder("ActivityTime") & " --> "
                        strData &= rowOrder("ActivityMessage") & vbCrLf
                        rowOrder = Nothing
                    Next iRowCounter

                    ' The upload is named ".txt" while the file checked on disk is ".xml".
                    WebSerMethod.UploadFile(strData, g_OrderRequestCode & "ActivityLog" & Format(DateAdd(DateInterval.Day, iday, ClearDt), "yyyyMMdd") & ".txt")
                    objMyData.NoOfRecords = 0
                    objMyData.DownloadComplete = 1
                    Bytes = BuildByteArr(Bytes, objMyData)
                    ' When g_DSActivityLog is Nothing, no upload and no reply are sent, although
                    ' the file exists.
                    TCPWraper.SendDataToServer(Bytes, "")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The order log follows whether or not the activity-log step failed, so one server request
        ' yields up to three replies.
        Handler_OrderLog(iday)
    End Sub

    Private Sub Handler_OrderLog(ByVal iDay As Integer)
        Dim strFileName As String = "", i As Short = 0, objRead As StreamReader = Nothing
        Dim strRes As String, strData As String = "", Bytes() As Byte
        Dim objMyData As LogResponse

        objMyData = New LogResponse With {.Data = New LogResponse_Data(49) {}}
        Try
            ' The order log is a CSV file dated from ClearDt, and it is uploaded line by line like
            ' the error log.
            strFileName = Subdirectory & "\OrderLog" & Format(DateAdd(DateInterval.Day, iDay, ClearDt), "yyyyMMdd") & ".csv"
            ' ActivityLog2Response is the message code that identifies the order-log reply.
            objMyData.MsgHeader.MsgCd = MessageCodes.ActivityLog2Response
            objMyData.MsgHeader.MsgLen = CType(Marshal.SizeOf(objMyData), Short)
            If Not File.Exists(strFileName) Then
                objMyData.NoOfRecords = 0
                objMyData.DownloadComplete = 2
                Bytes = BuildByteArr(Bytes, objMyData)
                TCPWraper.SendDataToServer(Bytes, "")
                ' Exit Sub still runs Finally, and objRead is Nothing there, so nothing is closed.
                Exit Sub
            Else
                objRead = ReadFile(strFileName)
                strData = ""
                If Not objRead Is Nothing Then
                    strRes = objRead.ReadLine
                    While strRes IsNot Nothing
                        strData &= strRes & vbCrLf
                        strRes = objRead.ReadLine
                    End While
                    ' The order log is uploaded under a ".txt" name prefixed with
                    ' g_OrderRequestCode, as the other logs are.
                    WebSerMethod.UploadFile(strData, g_OrderRequestCode & "OrderLog" & Format(DateAdd(DateInterval.Day, iDay, ClearDt), "yyyyMMdd") & ".txt")
                    objMyData.NoOfRecords = 0
                    objMyData.DownloadComplete = 1
                    Bytes = BuildByteArr(Bytes, objMyData)
                    TCPWraper.SendDataToServer(Bytes, "")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If Not objRead Is Nothing Then objRead.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Records are joined as "date,open,high,low,close,qty," with prices in hundredths divided by
    ''' 100. The scrip code is taken from the last record, so every record must belong to the same
    ''' scrip.
    ''' </summary>
    Public Sub Handel_EODChart(ByVal BytesRes() As Byte)
        Dim bRecData() As Byte, bMore() As Byte, iHedLgth As Integer, i As Integer
        Dim iStrLgth As Integer
        ' strScripName is never assigned, so the chart receives an empty name.
        Dim strScripName As String = "", strChartData As String = "", i16Index As Integer
        Dim pStr1 As MSG_HEADER2, pStr As New EODResponse, iScripCode As Int32
        Try

            ' An invalid buffer adds nothing to the cache and leaves the chart as it was.
            If Not CheckValidStruct(BytesRes) Then
                Exit Sub
            End If

            pStr1 = CType(BuildStru(BytesRes, GetType(MSG_HEADER2)), MSG_HEADER2)
            iHedLgth = Marshal.SizeOf(pStr1)

            ReDim bRecData(BytesRes.Length - iHedLgth)
            System.Array.Copy(BytesRes, iHedLgth, bRecData, 0, BytesRes.Length - iHedLgth)
            ReDim bMore(0 To (bRecData.Length))
            bMore = bRecData

            For i = 0 To pStr1.NoOfRecords - 1
                pStr = CType(BuildStru(bMore, GetType(EODResponse)), EODResponse)
                iStrLgth = iStrLgth + Marshal.SizeOf(pStr)
                ReDim bMore(0 To (bRecData.Length - iStrLgth))
                Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)

                ' TradeDt is written as sent, and the four prices are divided by 100, so an open
                ' of 12345 becomes 123.45. Qty is written as is.
                strChartData &= (pStr.TradeDt & "," & (pStr.Open / 100) & "," & _
                              (pStr.High / 100) & "," & (pStr.Low / 100) & "," & _
                              (pStr.Close / 100) & "," & (pStr.Qty & ","))
            Next

            ' With zero records, pStr is still the empty EODResponse created in the declarations,
            ' and its Token is used.
            iScripCode = CInt(pStr.Token)
            ' g_EODScripCode and g_EODDetail are parallel lists, so the Add index ties each scrip
            ' to its chart text. A scrip already cached returns without redrawing.
            i16Index = g_EODScripCode.IndexOf(iScripCode)
            If i16Index < 0 Then
                ' ArrayList.Add returns the index of the new entry, which is also the position of
                ' the chart text added to g_EODDetail next.
                i16Index = g_EODScripCode.Add(iScripCode)
                g_EODDetail.Add(strChartData)
            Else
                Exit Sub
            End If
            frmMsg.WriteSys("EOD Chart Data Complete", False, False)

            ' The trailing comma is removed only after caching, so the cached text still ends with
            ' it.
            If strChartData.Length > 0 Then strChartData = strChartData.Substring(0, strChartData.Length - 1)
            ' The chart is drawn only for a scrip seen for the first time, using MyfrmChart and
            ' False as the last argument.
            frmMDI.UpdateEODChart(MyfrmChart, iScripCode, Trim(strScripName), strChartData, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function Handel_5PCalls(ByVal BytesRes() As Byte, ByVal DataSend As DataSender) As Integer
        ' str5P is filled only on the TCP path. The size of HOCallsResponceTCP is returned on both
        ' paths.
        Dim str5P As HOCallsResponceTCP
        Try

            Dim strHeaderRes As MSG_HEADER2, iHedLgth As Integer, i As Integer, iStrLgth As Integer, strhoCallRespWeb As HOCallsResponceWEB
            Dim bRecData() As Byte, bMore() As Byte, StrMsg As String = "", bIsPopUp As Boolean

            ' Web replies hold a MSG_HEADER2 and several HOCallsResponceWEB records. TCP replies
            ' are a single HOCallsResponceTCP.
            If DataSend = DataSender.Web Then
                If BytesRes Is Nothing Then Exit Function
                If CheckValidStruct(BytesRes) = False Then Exit Function
                strHeaderRes = CType(BuildStru(BytesRes, GetType(MSG_HEADER2)), MSG_HEADER2)
                iHedLgth = Marshal.SizeOf(strHeaderRes)

                ReDim bRecData(BytesRes.Length - iHedLgth)
                Array.Copy(BytesRes, iHedLgth, bRecData, 0, BytesRes.Length - iHedLgth)
                ReDim bMore(0 To (bRecData.Length))
                bMore = bRecData

                For i = 0 To strHeaderRes.NoOfRecords - 1
                    strhoCallRespWeb = CType(BuildStru(bMore, GetType(HOCallsResponceWEB)), HOCallsResponceWEB)

                    iStrLgth = iStrLgth + Marshal.SizeOf(strhoCallRespWeb)
                    ReDim bMore(0 To (bRecData.Length - iStrLgth))
                    Array.Copy(bRecData, iStrLgth, bMore, 0, bRecData.Length - iStrLgth)
                    ' Each web record goes to the messages window with its exchange type, date,
                    ' text and a popup flag that is true only for "Y".
                    frmMsg.HOcallsupdate(Chr(strhoCallRespWeb.ExchType), strhoCallRespWeb.MsgDT, strhoCallRespWeb.CallMsg, CBool(IIf(Chr(strhoCallRespWeb.IsPopUp) = "Y", True, False)))
                Next

            Else
                bIsPopUp = False
                str5P = CType(BuildStru(BytesRes, GetType(HOCallsResponceTCP)), HOCallsResponceTCP)

                ' Only IsPopUp "Y" raises a popup.
                If Chr(str5P.IsPopUp) = "Y" Then bIsPopUp = True

                ' The TCP reply is one record with the same fields as a web record.
                frmMsg.HOcallsupdate(Chr(str5P.ExchType), str5P.MsgDT, str5P.CallMsg, bIsPopUp)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(str5P)
    End Function

    Private Function Handel_TradeLineClient(ByVal BytesRes() As Byte) As Integer
        Dim pStr As TradelineClientConnect
        Try

            ' A client connection notice carries one client code. It updates the client mapping
            ' and then the manager mapping.
            pStr = CType(BuildStru(BytesRes, GetType(TradelineClientConnect)), TradelineClientConnect)
            With pStr
                frmMDI.UpdateClientMapping(.ClientCode)
                frmMDI.ChangeManagerMapping(.ClientCode)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(pStr)
    End Function
    ''' <summary>
    ''' This handles an RMS reply that carries an exchange message in its tail. For example, a
    ''' 120-byte buffer with an 80-byte BrokerOrderConfirmation re-dispatches the last 40 bytes
    ''' through ProcessBytesRes, tagged as Web.
    ''' </summary>
    Private Sub GetExchConfirmationFormBytes(ByVal Bytes() As Byte, ByVal ORes As BrokerOrderConfirmation)
        Try

            ' The split point is the marshalled size of BrokerOrderConfirmation, so the tail
            ' always starts right after it.
            Dim lOrderConfirmationSize As Long = Marshal.SizeOf(ORes)
            If Bytes.Length > lOrderConfirmationSize Then
                Dim lBytesLeft As Long = lOrderConfirmationSize, bytesTemp() As Byte
                ' The upper bound is length minus one, so bytesTemp holds exactly the trailing
                ' bytes and nothing more.
                ReDim bytesTemp(CInt(Bytes.Length - lBytesLeft - 1))
                Array.Copy(Bytes, lOrderConfirmationSize, bytesTemp, 0L, Bytes.Length - lOrderConfirmationSize)
                ' The tail is dispatched like any other message, and its return size is ignored.
                ' If the tail is itself an accepted RMS reply with its own tail, this method runs
                ' again for it.
                ProcessBytesRes(bytesTemp, ByteResSource.Web)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

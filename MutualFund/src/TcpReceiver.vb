' Receives byte messages from the trading back end and applies them to the order book in
' g_DSOrderHistory. AcceptData and ReceiveLocalData form a first-in, first-out queue guarded by a
' lock on alRecvQueue, so producer and consumer may run on different threads. ProcessBytesRes
' reads the message header, dispatches on its code, and returns how many bytes the handled
' structure took, letting a caller step through a buffer. The report handler parses
' m_bOrderResBytes, so that field has to be filled before it runs.
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Imports Functions

Public Class TcpReceiver

    Private Shared _SyncObj As New ArrayList
    Private StopDeQueue As Boolean = False
    Private LocalOrderID As Integer
    Private m_GHMaster As String = ""
    Private m_GroupHeader As String = ""
    Private m_GroupDetail As String = ""
    Private Link(-1) As String
    ''' <summary>
    ''' Pending raw messages, oldest first; every access is inside SyncLock on this same object.
    ''' </summary>
    Private alRecvQueue As New ArrayList
    ''' <summary>
    ''' Raw order report buffer parsed by Handel_OrderReportResWeb.
    ''' </summary>
    Private m_bOrderResBytes As Byte()
    ''' <summary>
    ''' Last trade report buffer, overwritten by each Handel_TradesResportRes call.
    ''' </summary>
    Private m_bTradeResBytes As Byte()
    Private BrokerOrderID4ConfReq As UInteger

    ''' <summary>
    ''' Channel a response arrived on; ProcessBytesRes passes it to Handel_OrderPlaceExchConf.
    ''' </summary>
    Enum ByteResSource As Integer
        InterActive = 0
        Broadcast = 1
        UDP = 2
        Web = 3
    End Enum

    Public Sub AcceptData(ByVal DataBytes As Byte())
        SyncLock alRecvQueue
            If alRecvQueue.Count < 0 Then
                alRecvQueue = New ArrayList
            End If

            alRecvQueue.Add(DataBytes)

        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes and removes the oldest message under the same lock as AcceptData, returning Nothing
    ''' when the queue is empty.
    ''' </summary>
    Private Function ReceiveLocalData() As Byte()
        Dim aBytes() As Byte = Nothing

        SyncLock alRecvQueue
            If alRecvQueue.Count > 0 Then
                aBytes = alRecvQueue(0)
                If alRecvQueue.Count > 0 Then
                    alRecvQueue.RemoveAt(0)
                End If
            End If
        End SyncLock

        Return aBytes
    End Function

    ''' <summary>
    ''' Only scrip master and exchange order-place confirmation codes have handlers; every other
    ''' code, listed or not, returns 0, since Visual Basic cases never fall through. The result is
    ''' the handler's structure size, or 0 after an exception.
    ''' </summary>
    Public Function ProcessBytesRes(ByVal BytesRes As Byte(), ByVal p_ByteSource As ByteResSource) As Integer
        Dim intTotalByteExtracted As Integer = 0
        Try
            Dim HdrRes As New Custom.MSG_HEADER

            HdrRes = MyFunc.BuildStru(BytesRes, HdrRes.GetType)

            Select Case HdrRes.MsgCd

                Case Custom.MessageCodes.LoginResponse
                Case Custom.MessageCodes.ScripMasterResponse
                    intTotalByteExtracted = Handel_ScripMasterResponse(BytesRes)
                Case Custom.MessageCodes.NSECashStatusResponse
                Case Custom.MessageCodes.BSECashStatusResponse
                Case Custom.MessageCodes.NSEFnoStatusResponse
                Case Custom.MessageCodes.LogOffResponse
                Case Custom.MessageCodes.LogRequest
                Case Custom.MessageCodes.LoginResponse2

                Case Custom.MessageCodes.OrderPrepForExchCancelResponse

                Case Custom.MessageCodes.GeneralError

                Case Custom.MessageCodes.TradelineClientConnect

                Case Custom.MessageCodes.OrderError

                Case Custom.MessageCodes.OrderPlaceRequest

                Case Custom.MessageCodes.OrderPlaceRecvBy5p

                Case Custom.MessageCodes.OrderPlaceRMS

                Case Custom.MessageCodes.OrderPlaceSentToExch
                Case Custom.MessageCodes.OrderModifyRMS
                Case Custom.MessageCodes.OrderModifySentToExch
                Case Custom.MessageCodes.OrderCancelRMS

                Case Custom.MessageCodes.OrderCancelSentToExch

                Case Custom.MessageCodes.KilledByExch
                Case Custom.MessageCodes.InvalidSession
                Case Custom.MessageCodes.OrderModifyExchReject
                Case Custom.MessageCodes.OrderCancelExchReject
                Case Custom.MessageCodes.OrderPlaceExchConf
                    intTotalByteExtracted = Handel_OrderPlaceExchConf(BytesRes, p_ByteSource)
                Case Custom.MessageCodes.OrderModifyExchConf
                Case Custom.MessageCodes.OrderCancelExchConf

                Case Custom.MessageCodes.OrderExchFreeze
                Case Custom.MessageCodes.TradeStopLossTriggred
                Case Custom.MessageCodes.TradeConf

                Case Custom.MessageCodes.OrderPlaceExchReject
            End Select
            Return intTotalByteExtracted
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return intTotalByteExtracted
        End Try
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, or after the last forward slash when there is
    ''' none; InStrRev and Mid are 1-based. Example: "a/b/c.dat" finds / at 4, and Mid from 5 gives
    ''' "c.dat". No separator, or one at the end, gives "".
    ''' </summary>
    Private Function FileNameFromURI(ByVal sURI As String) As String
        Try
            Dim intBackSlash As Short

            intBackSlash = InStrRev(sURI, "\")

            If intBackSlash <= 0 Then
                intBackSlash = InStrRev(sURI, "/")
            End If

            If intBackSlash <= 0 Then Return ""

            Return Mid(sURI, intBackSlash + 1)

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Picks the local or public location by GlobalParam.IsPublicOrLocalIP (0 selects local), keeps
    ''' only the file name and stores it for NSE cash, NSE F&amp;O or BSE cash; any other exchange
    ''' pair is dropped.
    ''' </summary>
    Private Function Handel_ScripMasterResponse(ByVal BytesRes As Byte()) As Integer
        Dim sScripMasterURI As String = ""
        Dim s As String
        Dim p As New Custom.ScripMasterResponse
        Try

            p = MyFunc.BuildStru(BytesRes, p.GetType)

            If GlobalParam.IsPublicOrLocalIP = 0 Then
                sScripMasterURI = Trim(p.URILocal)
            Else
                sScripMasterURI = Trim(p.URIPublic)
            End If

            s = FileNameFromURI(sScripMasterURI)

            If p.Exchange = Custom.ExchangeEnum.NSE And p.ExchangeType = Custom.ExchangeTypeEnum.Cash Then
                MasterFile_NSECash = s
            ElseIf p.Exchange = Custom.ExchangeEnum.NSE And p.ExchangeType = Custom.ExchangeTypeEnum.FO Then
                MasterFile_NSEFO = s
            ElseIf p.Exchange = Custom.ExchangeEnum.BSE And p.ExchangeType = Custom.ExchangeTypeEnum.Cash Then
                MasterFile_BSECash = s
            End If
            Return Runtime.InteropServices.Marshal.SizeOf(p)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
            Return 0
        End Try
    End Function

    Private Sub RequestForConfirmation()
    End Sub

    ''' <summary>
    ''' Marks the order this confirmation describes as confirmed by the exchange and records its
    ''' detail. Single quotes in ScripName are doubled so an apostrophe cannot end the filter
    ''' literal.
    ''' </summary>
    Public Function Handel_OrderPlaceExchConf(ByVal BytesRes As Byte(), ByVal p_Source As ByteResSource) As Integer
        Dim arrDRGrid() As DataRow
        Dim p As New Custom.OrderEntryRequest
        Dim sFilter As String = ""

        Try

            p = MyFunc.BuildStru(BytesRes, p.GetType)

            ' Only the order this message names (client, scheme, side and quantity) matches, and
            ' only while it still waits on a reply, so no other order's row is rewritten.
            sFilter = "ClientCode='" & p.ClientCode & "' AND ScripName='" & p.ScripName.Replace("'", "''") & "'"
            ' BuySell arrives as a character code, hence Chr; Qty is compared as a quoted literal.
            sFilter = sFilter & " AND BuySell='" & Chr(p.BuySell) & "' AND Qty='" & p.Volume & "'"
            sFilter = sFilter & " AND Status IN ('" & OrdStatusSent25p & "','" & OrdStatusRecvBy5p & "','" & OrdStatusPrepforExch & "','" & OrdStatusSentToExch & "')"

            arrDRGrid = GetDataRow(g_DSOrderHistory, sFilter)

            ' Only the first matching row is updated, even if several orders share client, scheme,
            ' side and quantity.
            If arrDRGrid.GetUpperBound(0) >= 0 Then
                arrDRGrid(0).BeginEdit()
                arrDRGrid(0)("Status") = OrdStatusConfByExch
                ' The price arrives scaled by 100: 12345 is stored as 123.45.
                arrDRGrid(0)("Rate") = p.Price / 100
                arrDRGrid(0)("ExchReplyCode") = p.MsgHeader.MsgCd
                arrDRGrid(0).EndEdit()
                ' AcceptChanges commits the edit, leaving the row Unchanged; DoEvents lets the
                ' grid repaint before the detail is recorded.
                g_DSOrderHistory.Tables(0).AcceptChanges()
                Application.DoEvents()
                CreateOrderDetail("Place", arrDRGrid(0), OrdStatusConfByExch)
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        ' Outside the Try, so the structure size is returned even when parsing or the update
        ' failed.
        Return Marshal.SizeOf(p)
    End Function

    Public Sub Handel_TradesResportRes(ByVal BytesReq As Byte())
        Try

            m_bTradeResBytes = BytesReq

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Adds order-book rows from m_bOrderResBytes: a MSG_HEADER2 carrying NoOfRecords, then that
    ''' many OrdersReportResWeb records packed back to back.
    ''' </summary>
    Private Sub Handel_OrderReportResWeb()
        Dim p As New Custom.OrdersReportResWeb
        Dim arrDRGrid() As DataRow
        Dim drGrid As DataRow
        Dim bReports As Byte()
        Dim sFilter As String = ""
        Dim sStatus As String = ""

        Dim bRemaining As Byte()

        Dim H As Custom.MSG_HEADER2

        Dim iRequestLength As Integer
        Dim is_next_pointer As Integer
        Dim i As Integer
        Dim BytesRes As Byte() = m_bOrderResBytes

        Try

            H = MyFunc.BuildStru(BytesRes, H.GetType)
            iRequestLength = Marshal.SizeOf(H)

            ' ReDim takes an upper bound, so bReports has one element more than the bytes copied.
            ' Example: 220 bytes with a 20-byte header gives 201 elements, 200 copied.
            ReDim bReports(BytesRes.Length - iRequestLength)
            Array.Copy(BytesRes, iRequestLength, bReports, 0, BytesRes.Length - iRequestLength)

            ReDim bRemaining(bReports.Length)
            bRemaining = bReports

            For i = 0 To H.NoOfRecords - 1
                p = MyFunc.BuildStru(bRemaining, p.GetType)

                ' Offset in bReports of the next record; with 100-byte records it goes 100, 200,
                ' and bRemaining is recopied from there so BuildStru always reads from index 0.
                is_next_pointer = is_next_pointer + Marshal.SizeOf(p)

                ReDim bRemaining(bReports.Length - is_next_pointer)
                Array.Copy(bReports, is_next_pointer, bRemaining, 0, bReports.Length - is_next_pointer)

                sStatus = OrderStatus(p.PendingQty, p.Qty, Chr(p.RequestType), p.Status)

                ' The derived status is in the filter, so a known order in a known status adds
                ' nothing, while the same order in a new status adds another row.
                sFilter = "ClientCode='" & p.ClientCode & "'"
                sFilter = sFilter & " AND BrokerOrderID='" & p.BrokerOrderId & "'"
                sFilter = sFilter & " AND ExchOrderId='" & p.ExchOrderId & "'"
                sFilter = sFilter & " AND Status='" & sStatus & "'"

                Application.DoEvents()

                arrDRGrid = GetDataRow(g_DSOrderHistory, sFilter)

                If arrDRGrid.GetUpperBound(0) < 0 AndAlso p.ScripCode <> 0 Then
                    drGrid = g_DSOrderHistory.Tables(0).NewRow
                    drGrid("ClientCode") = p.ClientCode
                    drGrid("OrderRequesterCode") = p.OrderRequesterCode
                    drGrid("LocalOrderId") = LocalOrderID
                    ' Set ten minutes before GetDate; the broker time fills the broker,
                    ' confirmation and exchange receive columns alike.
                    drGrid("LocalOrderTime") = DateAdd(DateInterval.Minute, -10, GetDate)
                    drGrid("BrokerOrderId") = p.BrokerOrderId
                    drGrid("BrokerOrderTime") = p.BrokerOrderTime
                    drGrid("BrokerConfirmationTime") = p.BrokerOrderTime
                    drGrid("ExchRecvTime") = p.BrokerOrderTime

                    ' Single-character fields arrive as codes; 0 becomes an empty string, anything
                    ' else its character.
                    drGrid("RequestType") = IIf(p.RequestType = 0, "", Chr(p.RequestType))
                    drGrid("Exch") = IIf(p.Exch = 0, "", Chr(p.Exch))
                    drGrid("ExchType") = IIf(p.ExchType = 0, "", Chr(p.ExchType))
                    drGrid("ScripCode") = p.ScripCode
                    drGrid("ScripName") = Trim(p.ScripName)
                    drGrid("BuySell") = IIf(p.BuySell = 0, "", Chr(p.BuySell))
                    drGrid("Qty") = CLng(p.Qty)
                    drGrid("DisclosedQty") = p.DisclosedQty
                    drGrid("Rate") = CDbl(Format(p.Rate / 100, "#0.00"))
                    drGrid("AtMarket") = IIf(p.AtMarket = 0, "", Chr(p.AtMarket))
                    drGrid("WithSL") = IIf(p.WithSL = 0, "", Chr(p.WithSL))
                    drGrid("SLTriggerRate") = p.SLTriggerRate / 100
                    drGrid("SLTriggered") = IIf(p.SLTriggered = 0, "", Chr(p.SLTriggered))
                    drGrid("TradedQty") = p.TradedQty
                    drGrid("PendingQty") = p.PendingQty
                    drGrid("OldOrderQty") = p.OldOrderQty
                    drGrid("ExchOrderId") = p.ExchOrderId
                    drGrid("ExchOrderTime") = p.ExchOrderTime
                    drGrid("Status") = sStatus
                    drGrid("Reason") = ""
                    drGrid("ExchReplyCode") = 0
                    drGrid("ExchErrorCode") = 0
                    drGrid("ExchReasonCode") = 0
                    drGrid("OrderFor") = Chr(p.DelvIntra)
                    drGrid("TerminalID") = p.TerminalID
                    drGrid("AfterHours") = IIf(p.AfterHours = 0, "", Chr(p.AfterHours))
                    drGrid("AHProcess") = IIf(p.AHProcess = 0, "", Chr(p.AHProcess))

                    g_DSOrderHistory.Tables(0).Rows.Add(drGrid)
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End If
            Next

            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(0)
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Runs on success and failure alike, so the wait indicator is always closed.
            CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub

    ''' <summary>
    ''' First matching rule wins; nothing pending means executed whatever the request type. Example:
    ''' quantity 100, pending 40, type P gives partly executed; type C with a confirmed status gives
    ''' canceled. Unmatched status text passes through.
    ''' </summary>
    Private Function OrderStatus(ByVal lPendingQty As Long, ByVal lQty As Long, ByVal sRequestType As String, ByVal sStatus As String) As String
        Dim sOrderStatus As String = ""
        Try
            If lPendingQty <= 0 Then
                sOrderStatus = OrdStatusExec
            ElseIf lPendingQty > 0 And lPendingQty < lQty And (sRequestType <> "C" And sRequestType <> "M" And sRequestType <> "K") Then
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
                sOrderStatus = sStatus
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        Return sOrderStatus

    End Function

End Class

' Decodes byte replies from the trading back end into marshalled structures and applies them to
' the client. Error replies become message boxes, message-board lines and rejected-order updates.
' Exchange confirmations for plain and spread orders update the shared order-history datasets
' under a lock and refresh the order books. Each handler parses with BuildStru and logs any
' exception through ErrorLog instead of rethrowing, and most of them return the marshalled size of
' the structure they parsed. OFS and OTB replies are passed whole to their open dashboard forms,
' and confirmations that match no history row are packed into comma-joined records keyed by broker
' order id.
Imports System.Runtime.InteropServices
Imports System
Imports System.Text
Imports System.Net.Sockets
Imports Functions.MyFunc
Imports TradeStationMain.Custom
Imports UDPWraper
Imports TradeStationMain.RemoteServer
Imports System.Web.Script.Serialization
Imports TradeStationMain.OnBoardingProcess
Imports Newtonsoft.Json.JsonConvert
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Public Class TcpReceiver

#Region " Global Variables "

#End Region

#Region " Message Processing "

    ''' <summary>
    ''' Takes a pipe-joined key such as "A|B|C" and passes its first three parts on, with 0 as the
    ''' last argument; a key with fewer than three parts raises an index error that is only logged.
    ''' </summary>
    Private Sub RequestForSpreadConfirmation(ByVal BrokerOrderID As String)
        Try
            Dim arr() = BrokerOrderID.Split("|")
            SendRequestForSpreadConfirmation(arr(0), arr(1), arr(2), 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles an order rejection. The message goes to the system log, the client's message board
    ''' and the confirmation strip, the popup is closed, and the order is marked rejected by client
    ''' code and local order id.
    ''' </summary>
    Public Function Handel_OrderError(ByVal BytesRes() As Byte) As Integer
        Dim OrdEntryConfirmation As BrokerOrderConfirmation
        Try
            OrdEntryConfirmation = BuildStru(BytesRes, OrdEntryConfirmation.GetType)

            frmMDI.WriteSys(OrdEntryConfirmation.Msg, True, True)
            frmMDI.Write2MsgBoard(OrdEntryConfirmation.Msg, OrdEntryConfirmation.ClientCode)
            frmMDI.ConfirmationsMess(OrdEntryConfirmation.Msg, False)
            frmMDI.ShowPopup(False)

            Update_ServiceRejectedOrder(OrdEntryConfirmation.ClientCode, OrdEntryConfirmation.LocalOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The size comes from the structure's type, so the same byte count is returned even when
        ' parsing or the form calls threw.
        Return Marshal.SizeOf(OrdEntryConfirmation)
    End Function

    ''' <summary>
    ''' Same branching as GeneralError below, but the code, client and message are read from the
    ''' parsed GeneralError structure; any other error number falls through with no display.
    ''' </summary>
    Public Function Handel_GeneralError(ByVal BytesRes() As Byte) As Integer
        Dim GenerErr As Custom.GeneralError

        Try
            GenerErr = BuildStru(BytesRes, GenerErr.GetType)

            Select Case GenerErr.ErrNo
                Case ErrorCodes.Login
                    frmMDI.ShowPopup(False)

                    MsgBox(GenerErr.Msg, MsgBoxStyle.OkOnly)
                    ' The login form may already be closed, so its controls are re-enabled only
                    ' when it still exists.
                    If Not frmLogin Is Nothing Then frmLogin.EnableDisableControls(True)
                Case ErrorCodes.Database
                    MsgBox(GenerErr.Msg, MsgBoxStyle.OkOnly)

                    frmMDI.Write2MsgBoard(GenerErr.Msg, GenerErr.ClientCode)
                    frmMDI.ConfirmationsMess(GenerErr.Msg, False)
                Case ErrorCodes.InvalidSegment
                    MsgBox(GenerErr.Msg, MsgBoxStyle.OkOnly)

                    frmMDI.Write2MsgBoard(GenerErr.Msg, GenerErr.ClientCode)
                    frmMDI.ConfirmationsMess(GenerErr.Msg, False)

                    ' A segment error can carry an order id before a colon, e.g. "1234: not
                    ' allowed" gives "1234", which is numeric and marks that order rejected; ":x"
                    ' or "ABC: x" mark nothing, because the colon must not be first and the prefix
                    ' must be numeric.
                    Dim Msg As String = GenerErr.Msg
                    If Msg.IndexOf(":") > 0 Then
                        Msg = Msg.Split(":")(0)
                        If IsNumeric(Msg) Then
                            Update_ServiceRejectedOrder(GenerErr.ClientCode, Msg)
                        End If
                    End If
            End Select

            ' Runs after every error code, including ones not handled above, as long as the report
            ' form is open.
            If Not frmReport Is Nothing Then frmReport.RefreshSelTab(0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(GenerErr)
    End Function

    ''' <summary>
    ''' Entry point for errors raised without a byte reply; it keeps the same per-code behaviour as
    ''' Handel_GeneralError so both paths look the same to the user.
    ''' </summary>
    Public Sub GeneralError(ByVal p_ClientCode As String, ByVal p_iErrNo As ErrorCodes, ByVal p_sMsg As String)
        Try
            Select Case p_iErrNo
                Case ErrorCodes.Login
                    frmMDI.ShowPopup(False)

                    MsgBox(p_sMsg, MsgBoxStyle.OkOnly)
                    If Not frmLogin Is Nothing Then frmLogin.EnableDisableControls(True)
                Case ErrorCodes.Database
                    MsgBox(p_sMsg, MsgBoxStyle.OkOnly)

                    frmMDI.Write2MsgBoard(p_sMsg, p_ClientCode)
                    frmMDI.ConfirmationsMess(p_sMsg, False)
                Case ErrorCodes.InvalidSegment
                    MsgBox(p_sMsg, MsgBoxStyle.OkOnly)

                    frmMDI.Write2MsgBoard(p_sMsg, p_ClientCode)
                    frmMDI.ConfirmationsMess(p_sMsg, False)

                    Dim Msg As String = p_sMsg
                    If Msg.IndexOf(":") > 0 Then
                        Msg = Msg.Split(":")(0)
                        If IsNumeric(Msg) Then
                            Update_ServiceRejectedOrder(p_ClientCode, Msg)
                        End If
                    End If
            End Select

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only parses the reply so the caller can skip its bytes; nothing is shown or updated.
    ''' </summary>
    Public Function Handel_InvalidSession(ByVal BytesRes() As Byte) As Integer
        Dim GenerErr As Custom.GeneralError
        Try
            GenerErr = BuildStru(BytesRes, GenerErr.GetType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(GenerErr)
    End Function

    ''' <summary>
    ''' Confirms a plain order at the exchange. It matches the reply to the client's order-history
    ''' row by client, broker order id, exchange and scrip, among rows still prepared for or sent to
    ''' the exchange.
    ''' </summary>
    Public Function Handel_OrderPlaceExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim OrdConf As OrderEntryRequest
        Dim sb As New StringBuilder
        Try
            OrdConf = BuildStru(BytesRes, OrdConf.GetType)

            ' MCX replies of any type other than "U", and NSE replies of type "S", are handed to
            ' the commodity handler as a Place change. Exit Function then returns 0, not the
            ' structure size.
            If (Chr(OrdConf.Exch) = "M" And Chr(OrdConf.OERemarks.ExchType) <> "U") Or
                (Chr(OrdConf.Exch) = "N" And Chr(OrdConf.OERemarks.ExchType) = "S") Then
                Handel_OrderPlaceExchConfCommodity(BytesRes, OrderChangeStatus.Place, ByteResSource.Broadcast)
                Exit Function
            End If

            Dim clientcode As String = OrdConf.ClientCode.Trim.ToUpper
            ' Replies for a client that CheckClient rejects are dropped and also return 0.
            If Not CheckClient(clientcode, "", False) Then Exit Function
            Dim BrokerOrderID As Long = OrdConf.OERemarks.BrokerOrderID
            Dim exch As String = Chr(OrdConf.Exch)
            Dim ExchType As String = Chr(OrdConf.OERemarks.ExchType)
            Dim ScripCode As Long = OrdConf.OERemarks.ScripCode
            Dim ExchOrderId As Long = OrdConf.ExchOrderNumber
            Dim ExchOrderTime As Integer = OrdConf.EntryDateTime

            Dim Rate As Double
            Dim TriggerPrice As Double
            ' The price divisor depends on exchange and type, e.g. a raw Price of 250050 gives
            ' 2500.5 for a non-"U" type (/100), 25.005 for "U" outside NSE (/10000), and 0.025005
            ' for NSE "U" (/10000000); the trigger price is scaled the same way.
            If Chr(OrdConf.OERemarks.ExchType) = "U" Then
                If Chr(OrdConf.Exch) = "N" Then
                    Rate = OrdConf.Price / 10000000.0
                    TriggerPrice = OrdConf.TriggerPrice / 10000000.0
                Else
                    Rate = OrdConf.Price / 10000.0
                    TriggerPrice = OrdConf.TriggerPrice / 10000.0
                End If
            Else
                Rate = OrdConf.Price / 100.0
                TriggerPrice = OrdConf.TriggerPrice / 100.0
            End If

            Dim msgCode As Long = OrdConf.MsgHeader.MsgCd
            Dim Terminal As Long = OrdConf.OERemarks.TerminalID
            Dim ScripName As String = OrdConf.Symbol
            Dim BuySell As Short = OrdConf.BuySell
            Dim Qty As Long = OrdConf.Volume
            Dim AtMarket As Boolean = OrdConf.AtMarket

            Dim SL As Boolean
            ' Type "D" keeps its stop-loss flag in the FNO flag block; every other type uses the
            ' plain order flags.
            If ExchType = "D" Then
                SL = OrdConf.Order_Flag_FNO.SL
            Else
                SL = OrdConf.Order_Flag.SL
            End If

            sb.Append("ClientCode='" & clientCode & "' AND BrokerOrderId='" & BrokerOrderID & "'")
            sb.Append(" AND Exch='" & exch & "'")
            sb.Append(" AND ScripCode='" & ScripCode & "'")
            sb.Append(" AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "')")
            Dim r() As DataRow = GetDataRow(g_DSOrderHistory, sb.ToString, "")
            ' When the row is found, its stored scrip name replaces the symbol from the reply for
            ' the message shown below.
            If r.GetUpperBound(0) >= 0 Then 'Message is found
                ScripName = r(0)("ScripName")

                r(0).BeginEdit()
                r(0)("Status") = OrdStatusConfByExch
                r(0)("ExchOrderId") = ExchOrderId
                r(0)("ExchOrderTime") = ExchOrderTime
                r(0)("Rate") = Rate
                r(0)("TerminalID") = Terminal
                r(0).EndEdit()
                ' The row is committed and then the whole table is committed under a lock on the
                ' shared dataset, so other threads reading order history see no pending edits.
                r(0).AcceptChanges()
                SyncLock (g_DSOrderHistory)
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock

                CreateOrderDetail("Place", r(0), OrdStatusConfByExch, GetDate, ConfirmationType.ExchConfirmation)
            Else
                ' With no matching row, the confirmation is kept as
                ' "client,brokerId,exchId,time,rate,msgCode,terminal"; any reader must split it in
                ' this field order.
                Dim Toadd As String = ""
                Toadd = clientCode & "," & BrokerOrderID & "," & ExchOrderId & "," & ExchOrderTime & ","
                Toadd = Toadd & Rate & "," & msgCode & "," & Terminal
                Add_ExchConfirmation(OrdConf.OERemarks.BrokerOrderID, Toadd)
            End If
            ' Called whether or not a row was found; r may be an empty array here.
            ShowMessage2(clientCode, exch, msgCode, ScripCode, ScripName, BuySell, Qty, AtMarket, Rate, SL, TriggerPrice, BrokerOrderID, ExchOrderId, 0, p_Source, ExchType, r)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(OrdConf)
    End Function

    ''' <summary>
    ''' Applies an exchange reply for a two-leg spread order. It updates the history row and both
    ''' leg detail rows, records the order detail, refreshes the spread order book, and writes the
    ''' message unless it was already shown.
    ''' </summary>
    Public Function Handel_SpreadOrderExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim SpOrderResp As SpreadOrderResponse
        Dim sb As New StringBuilder
        Dim BrokerOrderID As Long
        Dim ScripCode1 As Long
        Dim ScripCode2 As Long
        Dim AvgRate As Long
        Dim MessageCode As Long
        Dim BuySell1 As Short
        Dim BuySell2 As Short
        Dim r() As DataRow
        Dim r2() As DataRow
        Dim WriteMsg As Boolean = True
        Dim msgCode As String

        Try

            SpOrderResp = BuildStru(BytesRes, SpOrderResp.GetType)

            Dim clientcode As String = SpOrderResp.ClientCode.Trim.ToUpper
            If Not CheckClient(clientcode, "", False) Then Exit Function
            BrokerOrderID = SpOrderResp.BrokerOrderID
            Dim Exch As String = Chr(SpOrderResp.Exch)
            Dim ExchType As String = Chr(SpOrderResp.ExchType)
            ScripCode1 = SpOrderResp.ScripCode1
            ScripCode2 = SpOrderResp.ScripCode2
            ' The side bytes are kept as character codes, e.g. a byte holding "B" stores 66.
            BuySell1 = AscW(Chr(SpOrderResp.BuySell1))
            BuySell2 = AscW(Chr(SpOrderResp.BuySell2))
            Dim PriceDifference As Double = SpOrderResp.PriceDifference / 100.0
            Dim TotalVolume As Long = SpOrderResp.TotalVolume
            Dim TotalVolRemaining As Long = SpOrderResp.TotalVolRemaining
            Dim Status As String = SpOrderResp.Status.Trim
            Dim ErrorMessage As String = SpOrderResp.ExchRejection.Trim
            Dim Msg As New StringBuilder
            Msg.Append(SpOrderResp.Message)

            Dim ExchOrdId As Long = SpOrderResp.ExchOrderID
            Dim ExchOrdTime As Integer = SpOrderResp.Time

            ' Confirmations and errors both map to "Place", and likewise for Modify and Cancel. A
            ' message code outside these six leaves msgCode as Nothing.
            If SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_CONFIRMATION _
                    Or SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_ERROR Then

                msgCode = "Place"

            ElseIf SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_MOD_CON_OUT _
                        Or SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_MOD_REJ_OUT Then

                msgCode = "Modify"

            ElseIf SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_CXL_CONFIRMATION _
                        Or SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_CXL_REJ_OUT Then

                msgCode = "Cancel"

            End If

            sb.Append("ClientCode='" & clientcode & "'")
            sb.Append(" AND BrokerOrderID='" & BrokerOrderID & "'")
            r = GetDataRow(g_DSSpreadOrderHistory, sb.ToString, "")
            r2 = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId='" & BrokerOrderID & "'", "")
            If r.GetUpperBound(0) >= 0 Then
                ' Modify and cancel rejections restore the order through OrderRejectedby5P_Spread
                ' instead of overwriting its status.
                If SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_MOD_REJ_OUT Or
                    SpOrderResp.MsgHeader.MsgCd = Custom.MessageCodes.SP_ORDER_CXL_REJ_OUT Then
                    OrderRejectedby5P_Spread(r(0), r2, Msg.ToString)
                Else
                    r(0).BeginEdit()
                    ' An exchange status of "Placed" is stored as "Pending"; any other status is
                    ' stored as sent.
                    r(0)("Status") = IIf(Status = "Placed", "Pending", Status)
                    r(0)("ExchOrderId") = ExchOrdId
                    r(0)("ExchOrderTime") = ExchOrdTime
                    r(0)("OrderValidity") = 0
                    r(0).EndEdit()
                    r(0).AcceptChanges()
                    SyncLock (g_DSSpreadOrderHistory)
                        g_DSSpreadOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock

                    ' Both legs, r2(0) and r2(1), receive the same spread price difference, total
                    ' volume and remaining volume.
                    If r2.GetUpperBound(0) >= 0 Then
                        r2(0).BeginEdit()
                        r2(0)("Rate") = PriceDifference
                        r2(0)("Qty") = TotalVolume
                        r2(0)("PendingQty") = TotalVolRemaining
                        r2(0).EndEdit()

                        r2(1).BeginEdit()
                        r2(1)("Rate") = PriceDifference
                        r2(1)("Qty") = TotalVolume
                        r2(1)("PendingQty") = TotalVolRemaining
                        r2(1).EndEdit()

                        SyncLock (g_DSSpreadOrderDetails)
                            g_DSSpreadOrderDetails.Tables(0).AcceptChanges()
                        End SyncLock
                    End If
                End If

                ' With this setting on, confirmations for orders placed by another requester code
                ' are not written. The check only happens when the history row exists, so
                ' unmatched replies are always written.
                If GeneralSetting.NotDisplayOtherConfirmation Then
                    If r(0)("orderrequestercode") <> g_OrderRequestCode Then
                        WriteMsg = False
                    End If
                End If

                If r2.GetUpperBound(0) >= 0 Then
                    CreateSpreadOrderDetail(msgCode, r(0), r2(0), OrdStatusConfByExch, GetDate, ConfirmationType.ExchConfirmation)
                End If
                If Not frmSpreadOrdBook Is Nothing Then
                    ' A placement is located in the grid by broker order id, and a modify or
                    ' cancel by exchange order id.
                    If msgCode = "Place" Then
                        frmSpreadOrdBook.AddRecordInOrderGrid(r(0), True, 0, BrokerOrderID, 0)
                    Else
                        frmSpreadOrdBook.AddRecordInOrderGrid(r(0), True, ExchOrdId, 0, 0)
                    End If

                End If
            Else
                ' Kept as
                ' "client,brokerId,exchId,time,priceDiff,avgRate,msgCode,remaining,total,status,action",
                ' where the last field is Place, Modify or Cancel; readers must split it in this
                ' order.
                Dim Toadd As String = ""
                Toadd = clientcode & "," & BrokerOrderID & "," & ExchOrdId & "," & ExchOrdTime & ","
                Toadd = Toadd & PriceDifference & "," & AvgRate & "," & MessageCode & "," & TotalVolRemaining & "," & TotalVolume & "," & Status & "," & msgCode
                Add_ExchConfirmationSpread(SpOrderResp.BrokerOrderID, Toadd)
            End If

            If WriteMsg Then
                ' Newness is judged on the bare message, before the source marker is appended.
                Dim IsNewConf As Boolean = IsNewConfirmation(Msg.ToString)
                If IsNewConf Then

                    ' The trailing marker shows where the reply came from: " ." broadcast, ".."
                    ' interactive, "..." UDP, "...." web; any other source adds nothing.
                    If p_Source = ByteResSource.Broadcast Then
                        Msg.Append(" .")
                    ElseIf p_Source = ByteResSource.InterActive Then
                        Msg.Append("..")
                    ElseIf p_Source = ByteResSource.UDP Then
                        Msg.Append("...")
                    ElseIf p_Source = ByteResSource.Web Then
                        Msg.Append("....")
                    End If
                    frmMDI.ConfirmationsMess(Msg.ToString, False)
                    frmMDI.Write2MsgBoard(Msg.ToString, clientcode)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(SpOrderResp)
    End Function

    ''' <summary>
    ''' An OFS or OTB bid is answered by the RMS under the order codes (place, modify, cancel) in the
    ''' bid's own confirmation layout: OFSBrokerConfirmation, whose exchange type is the OFS "O", or
    ''' OTBBrokerConfirmation, told from an order's BrokerOrderConfirmation by the length in the
    ''' header. It goes to its dashboard (dropped when none is open); False for any other reply.
    ''' </summary>
    Public Function Handel_OFS_RMSConf(ByVal BytesRes() As Byte) As Boolean
        Dim msgHead As MSG_HEADER
        Try
            msgHead = BuildStru(BytesRes, msgHead.GetType)

            If msgHead.MsgLen = Marshal.SizeOf(GetType(Bidder.CustomStruct.OFSBrokerConfirmation)) AndAlso BytesRes(5) = Asc("O") Then
                If Not m_frmOFS Is Nothing Then m_frmOFS.RMSConfirmationReceived(BytesRes)
                Return True
            ElseIf msgHead.MsgLen = Marshal.SizeOf(GetType(Bidder.CustomStruct.OTBBrokerConfirmation)) Then
                If Not m_frmOFB Is Nothing Then m_frmOFB.RMSConfirmationReceived(BytesRes)
                Return True
            End If

        Catch ex As Exception
            ' A malformed header lands here and the function returns False, so the caller treats
            ' the reply as not an OFS or OTB confirmation.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Routes OFS place, modify and cancel replies to the OFS dashboard, and the matching OTB
    ''' replies to the OTB dashboard; other message codes are ignored.
    ''' </summary>
    Public Function Handel_OFS_OrderExchConf(ByVal BytesRes() As Byte, ByVal p_Source As ByteResSource) As Integer
        Dim msgHead As MSG_HEADER
        Try
            msgHead = BuildStru(BytesRes, msgHead.GetType)

            If msgHead.MsgCd = MessageCodes.OFS_PlaceOrderResponse Or
                msgHead.MsgCd = MessageCodes.OFS_ModifyOrderResponse Or
                msgHead.MsgCd = MessageCodes.OFS_CancelOrderResponse Then

                ' With no dashboard open the reply is dropped.
                If Not m_frmOFS Is Nothing Then
                    m_frmOFS.ExchOrdConfirmationReceived(BytesRes, p_Source)
                Else
                    Exit Function
                End If

            ElseIf msgHead.MsgCd = MessageCodes.OrderAdd_Response_OTB Or
                msgHead.MsgCd = MessageCodes.OrderMod_Response_OTB Or
                msgHead.MsgCd = MessageCodes.OrderCancel_Response_OTB Then

                If Not m_frmOFB Is Nothing Then
                    m_frmOFB.ExchOrdConfirmationReceived(BytesRes, p_Source)
                Else
                    Exit Function
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Every path returns 0, including Exit Function, so this handler never reports a consumed
        ' byte count.
        Return 0
    End Function


#End Region

End Class

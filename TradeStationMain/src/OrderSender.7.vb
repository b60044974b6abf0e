' Builds exchange order requests for derivative and currency segments, sends them through
' SendOrderRequestV2Async, and turns the JSON reply into either a confirmation handed to
' Receiver.Handle_RMSConfirmationV2 or a failure report via FailedToSendOrder. Both functions
' follow the same path: they fill a Custom.OrderReqV2 body and head from the arguments and global
' login state, post a readable message to frmMDI, await the send, then branch on the reply. The
' two differ in how a pro order picks its client code and in how many decimals the message shows
' for prices. Each returns True only when a reply arrived with a nonzero head status, which it
' reports as an expired session; every other outcome returns False.
Partial Public Class OrderSender

    ''' <summary>
    ''' Derivative-segment variant: price text uses two decimals and the pro client code depends on
    ''' the exchange pair. iRequestType 0, 1 and 2 map to OrderFor "P", "M" and "C". Any other value
    ''' leaves OrderFor and the message start unset, so the message begins at the price part.
    ''' </summary>
    Public Async Function CreateAndSend_FOOrderV2Async(ByVal sClientCode As String,
                                     ByVal iRequestType As Short,
                                     ByVal sBuySell As String,
                                     ByVal sSymbol As String,
                                     ByVal lQty As Long,
                                     ByVal dOldOrderNumber As Long,
                                     ByVal iOldOrderVolume As Integer,
                                     ByVal iOldTradedQty As Integer,
                                     ByVal lExchOrderTime As Long,
                                     ByVal sExch As String,
                                     ByVal sExchType As String,
                                     ByVal sInstrument As String,
                                     ByVal lExpiryDt As Long,
                                     ByVal dStrikePrice As Double,
                                     ByVal sOptionType As String,
                                     ByVal bAtMarket As Boolean,
                                     ByVal dLimitRate As Double,
                                     ByVal dTriggerRate As Double,
                                     ByVal bIOC As Boolean,
                                     ByVal bStopLoss As Boolean,
                                     ByVal iScripCode As Integer,
                                     ByVal sAfterHours As String,
                                     ByVal LocalOrderID As Long,
                                     ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean,
                                     ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal p_sALIASCode As String,
                                     ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String,
                                     ByVal sOrdProduct As String,
                                     ByVal lDisQty As Long) As Task(Of Boolean)

        Dim sConfirmationMess As String
        Dim sBroadCastMess As String
        Dim sLogMess As String = Module1.OrdStatusSent25p

        Dim IsSessionExp As Boolean = False
        ' Set only after the reply has been passed on, so the inner Catch can tell a send failure
        ' from a fault inside Handle_RMSConfirmationV2 and avoid marking an already routed order
        ' as failed.
        Dim bReplyRouted As Boolean = False

        ' Runs before any Try, so a Nothing symbol throws out of the function instead of being
        ' logged.
        sSymbol = sSymbol.Trim
        Try

            Dim ordReq As New Custom.OrderReqV2

            ' Epoch-millisecond wrapper for the JSON date. If GetDate returns 1970-01-02 00:00,
            ' the span is 86,400,000 ms, giving "/Date(86400000)/". The subtraction does no
            ' time-zone conversion.
            ordReq.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds) & ")/"
            ' A new order has no exchange order number or fills yet, so both go as 0. Modify and
            ' cancel carry the old exchange order number and traded quantity so the exchange can
            ' find the live order.
            If iRequestType = 0 Then
                ordReq.body.OrderFor = "P"
                ordReq.body.ExchOrderID = 0
                ordReq.body.TradedQty = 0

                sBroadCastMess = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                ordReq.body.OrderFor = "M"
                ordReq.body.ExchOrderID = dOldOrderNumber
                ordReq.body.TradedQty = iOldTradedQty

                sBroadCastMess = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                ordReq.body.OrderFor = "C"
                ordReq.body.ExchOrderID = dOldOrderNumber
                ordReq.body.TradedQty = iOldTradedQty

                sBroadCastMess = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            End If
            ordReq.body.Exchange = sExch
            ordReq.body.ExchangeType = sExchType

            ' For a pro order the account sent is a proprietary ID, not the caller's client code.
            If Not bProCli Then
                ordReq.body.ClientCode = (sClientCode)
            Else
                ' Only exchange "N" or "B" with type "D", or "M" with type "U", pick an ID. Other
                ' pairs leave ClientCode at whatever the new request object holds.
                If (sExch = "N" Or sExch = "B") And sExchType = "D" Then
                    ordReq.body.ClientCode = (g_PropriteryIDEQ)
                ElseIf sExch = "M" And sExchType = "U" Then
                    ordReq.body.ClientCode = (g_PropriteryIDMU)
                End If
            End If

            ' Snapshot of the code actually sent, so the message shows the proprietary ID on pro
            ' orders, while the message board keeps the caller's sClientCode.
            Dim sTmpClientCode As String = ordReq.body.ClientCode

            ordReq.body.OrderRequesterCode = g_OrderRequestCode
            ordReq.body.OrderType = sBuySell
            ordReq.body.DisQty = lDisQty
            ordReq.body.Qty = lQty
            ordReq.body.Price = dLimitRate
            ordReq.body.DeviceId = Functions.MyFunc.MACAddress
            ordReq.body.MTFFlag = "N"
            ordReq.body.AtMarket = bAtMarket
            ordReq.body.IsStopLossOrder = bStopLoss
            ordReq.body.StopLossPrice = dTriggerRate

            ordReq.body.IOCOrder = bIOC
            ordReq.body.iOrderValidity = 0


            ' Validity 0 with a zero date means no good-till date is sent.
            ordReq.body.ValidTillDate = "/Date(0)/"
            ordReq.body.ScripCode = iScripCode
            ordReq.body.AHPlaced = sAfterHours
            ordReq.body.OrderID = LocalOrderID
            ordReq.body.RemoteOrderID = sUniqueOrderID

            ordReq.body.PublicIP = GlobalParam.stLogin.PublicIP
            ordReq.body.AppSource = 4
            ' IIf returns Object, so the Boolean is boxed and then converted on assignment. Only
            ' an exact "I" marks the order intraday.
            ordReq.body.IsIntraday = IIf(sOrdProduct = "I", True, False)
            ordReq.head.appName = "5PTRADE"
            ordReq.head.appVer = My.Application.Info.Version.ToString
            ordReq.head.key = WebSerMethod.HeaderKey
            ordReq.head.osName = "WINDOWS"
            ordReq.head.requestCode = "5POrdReqV4"

            Try
                ' Example: a limit buy of 50 at 101.5 reads "your Place order request to B SYM 50
                ' at Rs. 101.50", and a stop loss appends " With SL Rs. " and the trigger in the
                ' same format.
                If bAtMarket = True Then
                    sBroadCastMess += " at Market "
                Else
                    sBroadCastMess &= " at Rs. " & Format(dLimitRate, "#0.00")
                End If

                If bStopLoss Then
                    sBroadCastMess = sBroadCastMess & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If

                sBroadCastMess = sBroadCastMess & " Is " & Module1.OrdStatusSent25p


                sConfirmationMess = sTmpClientCode
                sConfirmationMess = sConfirmationMess & " " & sBroadCastMess


                ' The message is shown before the send is awaited, so the user sees it even if the
                ' send later fails.
                frmMDI.ConfirmationsMess(sConfirmationMess, False)
                frmMDI.Write2MsgBoard(sConfirmationMess, sClientCode)

                Dim ordRes As New Custom.OrderV2Res
                ' The reply's client code argument is the code actually sent, which for pro orders
                ' is the proprietary ID.
                Dim res = Await Me.SendOrderRequestV2Async(ordReq, ordReq.body.ClientCode)
                ' A Nothing res or a null JsonResponse throws here and is handled by the inner
                ' Catch as a failed send.
                ordRes = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Custom.OrderV2Res)(res.JsonResponse)

                ' A Nothing result means the body could not be read as an order reply, treated as
                ' a connection failure. The function still returns False in this case.
                If ordRes Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                ElseIf ordRes.head.status <> 0 Then
                    IsSessionExp = True
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                Else
                    ' Set before routing so that an exception inside Handle_RMSConfirmationV2 is
                    ' logged but does not also call FailedToSendOrder.
                    bReplyRouted = True
                    Receiver.Handle_RMSConfirmationV2(ordRes, ordReq.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If

            Catch ex As Exception
                ' Failures in send, parsing or routing land here. The local order is failed only
                ' if the reply was never passed on.
                ErrorLog(ex.StackTrace, ex.ToString)
                If Not bReplyRouted Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Application not able to place this order", False)
                End If
            End Try

        Catch ex As Exception
            ' Catches faults while building the request, after which nothing was sent and nothing
            ' was marked failed. The result stays False.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return IsSessionExp
    End Function


    ''' <summary>
    ''' Currency-segment variant of the function above with the same request flow. It differs in
    ''' three ways: the symbol is trimmed only inside the message, any pro order uses
    ''' g_PropriteryIDEQ whatever the exchange, and prices show four decimals.
    ''' </summary>
    Public Async Function CreateAndSend_CurrOrderV2Async(ByVal sClientCode As String,
                                     ByVal iRequestType As Short,
                                     ByVal sBuySell As String,
                                     ByVal sSymbol As String,
                                     ByVal lQty As Long,
                                     ByVal dOldOrderNumber As Long,
                                     ByVal iOldOrderVolume As Integer,
                                     ByVal iOldTradedQty As Integer,
                                     ByVal lExchOrderTime As Long,
                                     ByVal sExch As String,
                                     ByVal sExchType As String,
                                     ByVal sInstrument As String,
                                     ByVal lExpiryDt As Long,
                                     ByVal dStrikePrice As Double,
                                     ByVal sOptionType As String,
                                     ByVal bAtMarket As Boolean,
                                     ByVal dLimitRate As Double,
                                     ByVal dTriggerRate As Double,
                                     ByVal bIOC As Boolean,
                                     ByVal bStopLoss As Boolean,
                                     ByVal iScripCode As Integer,
                                     ByVal sAfterHours As String,
                                     ByVal LocalOrderID As Long,
                                     ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean,
                                     ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal p_sALIASCode As String,
                                     ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String,
                                     ByVal sOrdProduct As String,
                                     ByVal lDisQty As Long) As Task(Of Boolean)
        Dim sConfirmationMess As String
        Dim sBroadCastMess As String
        Dim sLogMess As String = Module1.OrdStatusSent25p

        Dim IsSessionExp As Boolean = False
        ' Same role as in the derivative variant: it keeps a routed reply from also being reported
        ' as failed.
        Dim bReplyRouted As Boolean = False

        Try

            Dim ordReq As New Custom.OrderReqV2

            ' Same epoch-millisecond "/Date(n)/" encoding as the derivative request.
            ordReq.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds) & ")/"

            If iRequestType = 0 Then
                ordReq.body.OrderFor = "P"
                ordReq.body.ExchOrderID = 0
                ordReq.body.TradedQty = 0

                sBroadCastMess = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                ordReq.body.OrderFor = "M"
                ordReq.body.ExchOrderID = dOldOrderNumber
                ordReq.body.TradedQty = iOldTradedQty

                sBroadCastMess = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                ordReq.body.OrderFor = "C"
                ordReq.body.ExchOrderID = dOldOrderNumber
                ordReq.body.TradedQty = iOldTradedQty

                sBroadCastMess = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            End If
            ordReq.body.Exchange = sExch
            ordReq.body.ExchangeType = sExchType

            ' Unlike the derivative variant there is no exchange check, so every pro currency
            ' order sends the equity proprietary ID.
            If Not bProCli Then
                ordReq.body.ClientCode = (sClientCode)
            Else
                ordReq.body.ClientCode = (g_PropriteryIDEQ)
            End If

            Dim sTmpClientCode As String = ordReq.body.ClientCode
            ordReq.body.OrderRequesterCode = g_OrderRequestCode
            ordReq.body.DeviceId = Functions.MyFunc.MACAddress
            ordReq.body.MTFFlag = "N"
            ordReq.body.OrderType = sBuySell
            ordReq.body.DisQty = lDisQty
            ordReq.body.Qty = lQty
            ordReq.body.Price = dLimitRate

            ordReq.body.AtMarket = bAtMarket
            ordReq.body.IsStopLossOrder = bStopLoss
            ordReq.body.StopLossPrice = dTriggerRate

            ordReq.body.IOCOrder = bIOC
            ordReq.body.iOrderValidity = 0
            ordReq.body.ValidTillDate = "/Date(0)/"
            ordReq.body.ScripCode = iScripCode
            ordReq.body.AHPlaced = sAfterHours
            ordReq.body.OrderID = LocalOrderID
            ordReq.body.RemoteOrderID = sUniqueOrderID

            ordReq.body.PublicIP = GlobalParam.stLogin.PublicIP
            ordReq.body.AppSource = 4
            ordReq.body.IsIntraday = IIf(sOrdProduct = "I", True, False)
            ordReq.head.appName = "5PTRADE"
            ordReq.head.appVer = My.Application.Info.Version.ToString
            ordReq.head.key = WebSerMethod.HeaderKey
            ordReq.head.osName = "WINDOWS"
            ordReq.head.requestCode = "5POrdReqV4"

            Try
                If bAtMarket = True Then
                    sBroadCastMess += " at Market "
                Else
                    ' Four decimals suit currency prices: 82.1234 stays "82.1234" and 0.5 becomes
                    ' "0.5000".
                    sBroadCastMess &= " at Rs. " & Format(dLimitRate, "#0.0000")
                End If

                If bStopLoss Then
                    sBroadCastMess = sBroadCastMess & " With SL Rs. " & Format(dTriggerRate, "#0.0000")
                End If

                sBroadCastMess = sBroadCastMess & " Is " & Module1.OrdStatusSent25p


                sConfirmationMess = sTmpClientCode
                sConfirmationMess = sConfirmationMess & " " & sBroadCastMess

                frmMDI.ConfirmationsMess(sConfirmationMess, False)
                frmMDI.Write2MsgBoard(sConfirmationMess, sClientCode)

                Dim ordRes As New Custom.OrderV2Res
                Dim res = Await Me.SendOrderRequestV2Async(ordReq, ordReq.body.ClientCode)
                ordRes = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Custom.OrderV2Res)(res.JsonResponse)
                ' Same three-way outcome as the derivative variant: no parsed reply means failure,
                ' a nonzero status means session expired, otherwise the reply is routed as a
                ' web-sourced confirmation.
                If ordRes Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                ElseIf ordRes.head.status <> 0 Then
                    IsSessionExp = True
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                Else
                    bReplyRouted = True
                    Receiver.Handle_RMSConfirmationV2(ordRes, ordReq.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If
            Catch ex As Exception
                ' A fault after routing is only logged, so the confirmation already handed to
                ' Receiver is not undone.
                ErrorLog(ex.StackTrace, ex.ToString)
                If Not bReplyRouted Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Application not able to place this order", False)
                End If
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        ' True only for the nonzero-status branch. A thrown fault or an unparsed reply both give
        ' False.
        Return IsSessionExp
    End Function

End Class

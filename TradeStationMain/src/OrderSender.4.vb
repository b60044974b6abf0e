' Builds, sends and checks place, modify and cancel order requests. CreateAndSend_CommOrder fills
' a fixed OrderPacketLatest, turns it into bytes with BuildByteArr and sends them through
' WebSerMethod.SendOrderOnWeb. CreateAndSend_CommOrderV2 fills an OrderReqV2 head and body
' instead, and hands the reply to Receiver.Handle_RMSConfirmationV2. Both show a "sent"
' confirmation through frmMDI before sending, and call FailedToSendOrder when sending fails.
' IsValidCondition and ValidationOnQty append their findings to a ByRef ValidationMsg, which the
' caller must inspect. Exchange "M" with type "U" is special throughout: prices are scaled by
' 10000 instead of 100, and prices show four decimals.
Imports Custom
Imports Functions.MyFunc

Partial Public Class OrderSender
    ''' <summary>
    ''' iRequestType 0 places, 1 modifies and 2 cancels an order; any other value leaves the message
    ''' code, log action and message text unset. Returns True only when SendOrderOnWeb reports
    ''' success. Any exception is logged and leaves the result False.
    ''' </summary>
    Public Function CreateAndSend_CommOrder(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal sOrdIntraDel As String) As Boolean

        Dim MessageText As String
        Dim OrderPacket As New OrderPacketLatest
        Dim LogActionCode As String
        Dim lRet As Boolean = False
        Dim byrOrderPacket As Byte()

        Dim sClientCodeCheck As String
        ' Prices go into the packet as integers scaled by this factor. With the default 100, a
        ' limit of 123.45 becomes 12345. For M/U the factor becomes 10000, so 1.2345 also becomes
        ' 12345.
        Dim iPriceFactor As Integer = 100
        sSymbol = sSymbol.Trim

        Try

            LogActionCode = ""
            If iRequestType = 0 Then
                ' Only a new placement updates the global last-order time; modify and cancel do
                ' not.
                g_LastOrderTime = Now
                OrderPacket.MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                OrderPacket.OldOrderNumber = 0
                OrderPacket.OldOrderVolume = 0
                OrderPacket.OldTradedQty = 0
                OrderPacket.ExchOrderNumber = 0
                LogActionCode = "Place"
                ' IIf evaluates both arguments, so CInt(lQty) runs for every exchange. A quantity
                ' beyond Integer range throws here, and the outer Catch logs it and returns False.
                MessageText = "your place order request to " & sOrderFor & " " & sSymbol & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            ElseIf iRequestType = 1 Then
                OrderPacket.MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                OrderPacket.OldOrderNumber = dOldOrderNumber
                OrderPacket.OldOrderVolume = iOldOrderVolume
                OrderPacket.OldTradedQty = iOldTradedQty

                ' A modify reuses the old order number as the exchange order number and carries
                ' the exchange order time. The old volume and traded quantity pass through
                ' unscaled.
                OrderPacket.ExchOrderNumber = dOldOrderNumber
                OrderPacket.ExchOrderTime = lExchOrderTime
                LogActionCode = "Modify"
                MessageText = "your modify order request to " & sOrderFor & " " & sSymbol & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            ElseIf iRequestType = 2 Then


                OrderPacket.MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                OrderPacket.OldOrderNumber = dOldOrderNumber
                ' On cancel, outside M/U the old volume and traded quantity are multiplied by lot
                ' size to get units. For example, 5 lots with lot size 50 gives 250. M/U values
                ' are sent as given.
                If (sExch = "M") And (sExchType = "U") Then
                    OrderPacket.OldOrderVolume = iOldOrderVolume
                    OrderPacket.OldTradedQty = iOldTradedQty
                Else
                    OrderPacket.OldOrderVolume = iOldOrderVolume * iLotSize
                    OrderPacket.OldTradedQty = iOldTradedQty * iLotSize
                End If


                OrderPacket.ExchOrderNumber = dOldOrderNumber
                OrderPacket.ExchOrderTime = lExchOrderTime
                LogActionCode = "Cancel"
                MessageText = "your cancel order request to " & sOrderFor & " " & sSymbol & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            End If


            ' Asc takes the code of the first character only. An empty exchange, type, product or
            ' after-hours string makes Asc throw, and the outer Catch then returns False without
            ' sending.
            OrderPacket.Exch = Asc(sExch)
            OrderPacket.Exchtype = Asc(sExchType)
            OrderPacket.OrderProduct = Asc(sOrdIntraDel)
            If sExch = "M" And sExchType = "U" Then iPriceFactor = 10000

            ' For proprietary orders the caller's client code is replaced by the global
            ' proprietary ID for the segment: the MU one for M/U, the EQ one otherwise.
            If bProCli = False Then
                OrderPacket.ClientCode = sClientCode
            Else
                If sExch = "M" And sExchType = "U" Then
                    OrderPacket.ClientCode = g_PropriteryIDMU
                Else
                    OrderPacket.ClientCode = g_PropriteryIDEQ
                End If

            End If

            ' The upper-cased effective client code prefixes the on-screen confirmation, so
            ' proprietary orders show the proprietary ID rather than sClientCode.
            sClientCodeCheck = OrderPacket.ClientCode.ToUpper

            OrderPacket.OrderRequestorCode = g_OrderRequestCode
            ' Only the exact string "BUY" maps to 1. Any other value, including "buy" or "Buy", is
            ' sent as a sell (2).
            OrderPacket.BuySell = IIf(sOrderFor = "BUY", 1, 2)

            If (sExch = "M") And (sExchType = "U") Then
                OrderPacket.DisclosedVol = lDisQty
                OrderPacket.TotalVolRemaining = lQty
                OrderPacket.Volume = lQty
            Else
                OrderPacket.DisclosedVol = lDisQty
                OrderPacket.TotalVolRemaining = lQty
                OrderPacket.Volume = lQty
            End If
            ' A market order carries price 0 and the market flag; the limit rate is ignored in the
            ' packet but still logged.
            If bAtMarket = True Then
                OrderPacket.Price = 0
                OrderPacket.Order_Flag.market = True
            Else
                OrderPacket.Price = CInt(dLimitRate * iPriceFactor)
                OrderPacket.Order_Flag.market = False
            End If

            ' The trigger price is always scaled and sent, even when the stop-loss flag is False.
            OrderPacket.TriggerPrice = CInt(dTriggerRate * iPriceFactor)
            OrderPacket.Order_Flag.sl = bStoppLoss
            OrderPacket.Exchtype = Asc(sExchType)
            OrderPacket.ScripCode = CUInt(iScripCode)
            OrderPacket.TerminalID = lTerminalID
            OrderPacket.AfterHrs = Asc(sAfterHours)
            OrderPacket.LocalOrderID = LocalOrderID
            OrderPacket.LocalOrderDt = Now
            OrderPacket.IsBulkOrder = IsBulkUpLoad
            OrderPacket.UniqueOrderID = sUniqueOrderID

            ' Only "D" marks the order as delivery (0); every other product code, including "I",
            ' is sent as intraday (255).
            If sOrdIntraDel = "D" Then
                OrderPacket.IsIntraDay = 0
            Else
                OrderPacket.IsIntraDay = 255
            End If

            ' Exactly one validity flag is set. FOK is expressed through the aon flag, and an
            ' unmatched validity leaves all flags False.
            If p_iOrderValidity = OrderValidity.DAY Then
                OrderPacket.Order_Flag.day = True
            ElseIf p_iOrderValidity = OrderValidity.EOS Then
                OrderPacket.Order_Flag.eos = True
            ElseIf p_iOrderValidity = OrderValidity.GTC Then
                OrderPacket.Order_Flag.gtc = True
            ElseIf p_iOrderValidity = OrderValidity.GTD Then
                OrderPacket.Order_Flag.gtd = True
            ElseIf p_iOrderValidity = OrderValidity.IOC Then
                OrderPacket.Order_Flag.ioc = True
            ElseIf p_iOrderValidity = OrderValidity.FOK Then
                OrderPacket.Order_Flag.aon = True
            End If

            OrderPacket.GTDDate = p_dtOrderValidUpTo
            OrderPacket.IsSLTriggered = p_bIsTriggered
            ' The packet is serialized only here, so every field must be assigned before this
            ' call.
            byrOrderPacket = BuildByteArr(byrOrderPacket, OrderPacket)

            'Sending Order Direct Message
            Try
                ' The confirmation text is built and shown before the send is attempted. The user
                ' first sees the "sent" status, and a separate failure message follows if the send
                ' fails.
                If bAtMarket = True Then
                    MessageText = MessageText & " at Market "
                Else
                    MessageText = MessageText & " at Rs. " & IIf((sExch = "M") And (sExchType = "U"), Format(dLimitRate, "#,##0.0000"), Format(dLimitRate, "#0.00"))
                End If

                If bStoppLoss = True Then
                    MessageText = MessageText & " with SL Rs. " & Format(dTriggerRate, "#0.00")
                End If
                MessageText = MessageText & " is " & OrdStatusSent25p

                MessageText = sClientCodeCheck & " " & MessageText
                frmMDI.ConfirmationsMess(MessageText, False)
                frmMDI.Write2MsgBoard(MessageText, sClientCode)

                ' The two branches differ only in the last argument of SendOrderOnWeb, which is
                ' True for M/U.
                If (sExch = "M") And (sExchType = "U") Then
                    If WebSerMethod.SendOrderOnWeb(byrOrderPacket, sClientCode, False, LocalOrderID, True) = False Then
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                        frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                    Else
                        lRet = True
                    End If
                Else
                    If WebSerMethod.SendOrderOnWeb(byrOrderPacket, sClientCode, False, LocalOrderID, False) = False Then
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                        frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                    Else
                        lRet = True
                    End If

                End If
            Catch ex As Exception
                ' A failure while messaging or sending is logged here, and control still reaches
                ' OrderLog below. The result stays False.
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
            ' The order is logged whether or not the send succeeded. The pending quantity logged
            ' is the old volume minus the old traded quantity, for example 100 − 40 = 60.
            OrderLog(LogActionCode, sClientCode, Format(GetDate(), "hh:mm:ss"), sExch, sExchType, iScripCode, sOrderFor, CInt(OrderPacket.Volume), IIf(bAtMarket = True, "Y", "N"), dLimitRate, IIf(bStoppLoss = True, "Y", "N"), dTriggerRate, iOldTradedQty, 0, OrdStatusSent25p, iOldOrderVolume - iOldTradedQty, 0, dOldOrderNumber, lExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return lRet
    End Function
    'New API Method
    Public Function CreateAndSend_CommOrderV2(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal sOrdIntraDel As String) As Boolean
        ' Success in the V2 path is handled by passing the response to Handle_RMSConfirmationV2,
        ' not through the returned value.
        Dim lRet As Boolean = False
        Dim MessageText As String

        Try
            Dim objoReq As New OrderReqV2
            ' The time is encoded as "/Date(milliseconds)/" counted from 1970-01-01, with no
            ' time-zone adjustment. For example, a GetDate() of 1970-01-02 00:00 yields
            ' "/Date(86400000)/".
            objoReq.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds) & ")/"
            ' OrderFor is "P", "M" or "C" for request types 0, 1 and 2. Any other type leaves
            ' OrderFor, ExchOrderID and the message text unset.
            If iRequestType = 0 Then
                objoReq.body.OrderFor = "P"
                objoReq.body.ExchOrderID = 0
                objoReq.body.TradedQty = 0
                MessageText = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            ElseIf iRequestType = 1 Then
                objoReq.body.OrderFor = "M"
                objoReq.body.ExchOrderID = dOldOrderNumber
                objoReq.body.TradedQty = iOldTradedQty
                MessageText = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            ElseIf iRequestType = 2 Then
                objoReq.body.OrderFor = "C"
                objoReq.body.ExchOrderID = dOldOrderNumber
                objoReq.body.TradedQty = iOldTradedQty
                MessageText = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & IIf((sExch = "M") And (sExchType = "U"), CInt(lQty), lQty)
            End If
            objoReq.body.Exchange = sExch
            objoReq.body.ExchangeType = sExchType
            ' Applies the same proprietary client-code substitution as the binary packet path.
            If bProCli = False Then
                objoReq.body.ClientCode = sClientCode
            Else
                If sExch = "M" And sExchType = "U" Then
                    objoReq.body.ClientCode = g_PropriteryIDMU
                Else
                    objoReq.body.ClientCode = g_PropriteryIDEQ
                End If
            End If
            Dim sClientCodeCheck As String
            sClientCodeCheck = objoReq.body.ClientCode.ToUpper

            objoReq.body.OrderRequesterCode = g_OrderRequestCode
            objoReq.body.OrderType = sBuySell
            objoReq.body.DisQty = lDisQty
            objoReq.body.Qty = lQty
            ' Unlike the binary packet, the price and stop-loss price go out as unscaled Doubles,
            ' and the market flag is sent separately from the price.
            objoReq.body.Price = dLimitRate
            objoReq.body.MTFFlag = "N"
            objoReq.body.DeviceId = MACAddress()
            objoReq.body.AtMarket = bAtMarket
            objoReq.body.IsStopLossOrder = bStopLoss
            objoReq.body.StopLossPrice = dTriggerRate
            objoReq.body.IOCOrder = bIOC

            objoReq.body.iOrderValidity = p_iOrderValidity

            ' The validity date is reduced to midnight by formatting it as yyyy-MM-dd and parsing
            ' it back. For example, 2:30 PM on a day is sent as that day's 00:00 in milliseconds
            ' since 1970.
            objoReq.body.ValidTillDate = "/Date(" & Convert.ToInt64((CDate(p_dtOrderValidUpTo.ToString("yyyy-MM-dd")) - CDate("1970-01-01")).TotalMilliseconds) & ")/"

            objoReq.body.ScripCode = iScripCode
            objoReq.body.AHPlaced = sAfterHours
            objoReq.body.OrderID = LocalOrderID
            objoReq.body.RemoteOrderID = sUniqueOrderID
            objoReq.body.PublicIP = GlobalParam.stLogin.PublicIP
            objoReq.body.AppSource = 4
            ' Here only "I" counts as intraday. A code that is neither "I" nor "D" is intraday in
            ' the binary path but delivery here.
            objoReq.body.IsIntraday = IIf(sOrdIntraDel = "I", True, False)

            ' The head identifies the calling app, its running version and the request code. The
            ' key is taken from WebSerMethod.HeaderKey.
            objoReq.head.appName = "5PTRADE"
            objoReq.head.appVer = My.Application.Info.Version.ToString
            objoReq.head.key = WebSerMethod.HeaderKey
            objoReq.head.osName = "WINDOWS"
            objoReq.head.requestCode = "5POrdReqV4"

            'Order request Send

            Try
                If bAtMarket = True Then
                    MessageText = MessageText & " at Market "
                Else
                    MessageText = MessageText & " at Rs. " & IIf((sExch = "M") And (sExchType = "U"), Format(dLimitRate, "#,##0.0000"), Format(dLimitRate, "#0.00"))
                End If

                If bStopLoss = True Then
                    MessageText = MessageText & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If

                MessageText = MessageText & " Is " & OrdStatusSent25p

                MessageText = sClientCodeCheck & " " & MessageText
                frmMDI.ConfirmationsMess(MessageText, False)
                frmMDI.Write2MsgBoard(MessageText, sClientCode)

                Dim objoRes As New OrderV2Res
                objoRes = SendOrderRequestV2(objoReq)

                ' A Nothing response is treated as a connection failure. Any non-zero head status
                ' is treated as an expired session and triggers session-expiry handling. Only
                ' status 0 is passed on as a confirmation, with the request's OrderFor.
                If objoRes Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                ElseIf (objoRes.head.status <> 0) Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                    sessionexpirehandling()
                Else
                    Receiver.Handle_RMSConfirmationV2(objoRes, objoReq.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return lRet
    End Function
    ''' <summary>
    ''' Returns False only when CheckClient fails, when no history row matches OldOrderN0, or on an
    ''' exception. An empty client code or an unsuitable order status only appends to ValidationMsg
    ''' and still returns True.
    ''' </summary>
    Public Function IsValidCondition(ByVal ClientCode As String, ByVal Exchange As String, ByVal ExchType As String, ByVal OldOrderN0 As Long, ByRef quavotraClientCode As QUAVOTRA, ByVal iRequestFor As Integer, ByRef ValidationMsg As String) As Boolean
        Dim sFilter As String
        IsValidCondition = False

        Try
            sFilter = ""
            ' Users in the Client role are exempt from the empty client-code message.
            If GlobalParam.UserRole <> Module1.UserRole.Client And Trim(ClientCode.Trim()) = "" Then
                ValidationMsg = ValidationMsg & "Client Code can not be empty" & vbCrLf
            End If

            ' On a failed client check, focus moves to the client-code control so the user can
            ' correct it.
            If CheckClient(ClientCode.Trim(), ValidationMsg, True) = False Then
                quavotraClientCode.Focus()
                Return False
            End If

            ' The history lookup runs only for an existing order (OldOrderN0 > 0). It matches the
            ' ExchOrderId column against the number as text.
            If OldOrderN0 > 0 Then
                sFilter = "ExchOrderId='" & OldOrderN0 & "'"
                Dim tradeRows As DataRow() = GetDataRow(g_DSOrderHistory, sFilter, "")
                ' GetUpperBound(0) is -1 for an empty array, so this branch means at least one row
                ' matched. Only the first row's status is examined.
                If tradeRows.GetUpperBound(0) >= 0 Then
                    ' Cancel requests never enter this block. A modify is flagged whenever the
                    ' status is outside the listed live statuses, including prepared-for-exchange.
                    ' Any other request type also accepts prepared-for-exchange.
                    If tradeRows(0)("Status") <> OrdStatusConfByExch And tradeRows(0)("Status") <> OrdStatusPartlyExec And tradeRows(0)("Status").ToString.Trim() <> "Modified" And tradeRows(0)("Status").ToString.Trim() <> "Placed" And tradeRows(0)("Status").ToString.Trim() <> OrdStatusSLTriggred And tradeRows(0)("Status").ToString.Trim() <> OrdStatusAHPlaced And tradeRows(0)("Status").ToString.Trim() <> OrdStatusAHModified And (iRequestFor <> OrderReqFor.Cancel And (tradeRows(0)("Status").ToString.Trim() <> OrdStatusPrepforExch Or iRequestFor = OrderReqFor.Modify)) Then
                        ' Super users and dealers may modify an order already executed, and get
                        ' True at once without a message.
                        If iRequestFor = OrderReqFor.Modify And (GlobalParam.UserRole = Module1.UserRole.SupperUser Or GlobalParam.UserRole = Module1.UserRole.Dealer) And tradeRows(0)("Status") = OrdStatusExec Then
                            Return True
                        Else
                            ValidationMsg = ValidationMsg & "Please check the status of this order in order book" & vbCrLf
                        End If
                    End If
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Every check appends to ValidationMsg rather than returning early. ValidationFlag.None comes
    ''' back even when messages were added, and OrderDetailNotAvailable only on an exception.
    ''' </summary>
    Public Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer, ByVal sValidity As String, ByVal sTotalQty As Long, ByVal sDisQty As Long, ByVal OldOrderNumber As Long, ByRef OldTradedQty As Integer, ByRef ExchOrderTime As Long, ByVal LastTradedQtyAtFormOpen As Integer, ByVal sExch As String, ByVal sExchType As String, ByRef ValidationMsg As String, Optional ByVal Category As String = "") As ValidationFlag
        Dim filter As String
        Dim Volume As Long
        Volume = CLng(TextToDouble(sTotalQty))
        filter = ""

        Try
            ' For exchange type U, more than 7 digits is rejected. For example, 12345678 has 8
            ' characters and is reported.
            If (sExchType = "U") And (Len(sTotalQty.ToString) > 7) Then
                ValidationMsg = ValidationMsg & "Order quantity can not be more than 7 digits" & vbCrLf
            End If

            If Volume = 0 Then
                If iRequestType = OrderReqFor.Modify And Category = "A" And OldTradedQty <> 0 Then
                    ValidationMsg = ValidationMsg & "Invalid Order Qty : 0" & vbCrLf
                Else
                    ValidationMsg = ValidationMsg & "Invalid Order Qty : 0" & vbCrLf
                End If
            End If

            If sValidity = "IOC" And sDisQty > 0 Then
                ValidationMsg = ValidationMsg & "Disclosed Quantity not allowed in IOC order" & vbCrLf
            End If

            If sDisQty > Volume Then
                ValidationMsg = ValidationMsg & "Disclosed Quantity cannot be more than order quantity" & vbCrLf
            End If

            ' Lot multiples are enforced for exchange B and for N with types C or D. With lot size
            ' 50, a quantity of 120 leaves 20 and is reported. A lot size of 0 makes Mod throw,
            ' which yields OrderDetailNotAvailable.
            If sExch = "B" Or (sExch = "N" And (sExchType = "C" Or sExchType = "D")) Then
                If Volume Mod LotSize <> 0 Then
                    ValidationMsg = ValidationMsg & "Qty should be in multiple of " & LotSize & vbCrLf
                End If

                If sDisQty Mod LotSize <> 0 Then
                    ValidationMsg = ValidationMsg & "Disclosed Quantity should be in multiple of " & LotSize & vbCrLf
                End If
            End If

            ' This is floating-point division, so a zero volume gives Infinity and no message
            ' here. For N/D, 50 disclosed of 100 is 50% and is reported. Elsewhere with a 10%
            ' minimum, 5 of 100 is reported.
            If sExch = "N" And sExchType = "D" Then
                If sDisQty / Volume * 100 < 100 And sDisQty > 0 Then
                    ValidationMsg = ValidationMsg & "Disclosed Quantity should be 100 % of order quantity" & vbCrLf
                End If
            Else
                If sDisQty / Volume * 100 < GlobalParam.CashDiscQtyPercent And sDisQty > 0 Then
                    ValidationMsg = ValidationMsg & "Disclosed Quantity should be at least " & GlobalParam.CashDiscQtyPercent & "% of order quantity" & vbCrLf
                End If
            End If

            If iRequestType > OrderReqFor.Place Then
                filter = "ExchOrderID='" & OldOrderNumber & "'"
                Dim tradeRows As DataRow() = GetDataRow(g_DSOrderHistory, filter, "")
            End If

            Return ValidationFlag.None

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Any exception during the checks is logged and reported as OrderDetailNotAvailable,
            ' whatever messages were already appended.
            Return ValidationFlag.OrderDetailNotAvailable
        End Try

    End Function

End Class

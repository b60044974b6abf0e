' Builds cash-segment order requests for place, modify and cancel and delivers them by one of
' three routes. CreateAndSend_CashOrder fills a fixed-layout OrderPacket, turns it into bytes and
' hands them to WebSerMethod.SendOrderOnWeb. CreateAndSend_CashOrderV2Slicing fills an
' OrderReqBulkData and only appends it to the shared WebSerMethod.OrdBulkCash list.
' CreateAndSend_CashOrderV2 fills an OrderReqV2, posts it through SendOrderRequestV2 and routes
' the parsed reply to the receiver or to session-expiry handling. Each route shows a confirmation
' and a message-board line before delivery and reports failures through ErrorLog and
' FailedToSendOrder; the Boolean result stays False on every path.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Web.Script.Serialization
Imports Functions.MyFunc
Imports Newtonsoft.Json

Partial Public Class OrderSender

    ''' <summary>
    ''' Maps iRequestType to 0 = place, 1 = modify, 2 = cancel. Any other value leaves the message
    ''' code and sOrderType unset, and the packet is still built and sent. Two Try levels are used:
    ''' a failure while composing messages or sending is logged by the inner Catch, and OrderLog
    ''' still runs. An exception before that point, such as an empty sBuySell, sExch or AfterHours
    ''' string, reaches the outer Catch, so nothing is sent or logged to the order log.
    ''' </summary>
    Function CreateAndSend_CashOrder(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bGTC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal p_dtOrderValidUpTo As Date) As Boolean

        'sOrderFor param is D or S only (Dilvery or Stbt in Cash seg

        Dim oDet As OrderPacket
        Dim barr() As Byte
        Dim bError As Boolean = False
        Dim sOrderType As String
        Dim StatusMsg As String = OrdStatusSent25p
        Dim scashdet As String = ""
        Try

            ' This scrip code is refused before any packet is built, so nothing is sent, logged or
            ' added to the order log.
            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trade Station")
                Return False
            End If
            If iRequestType = 0 Then
                ' Only place requests refresh g_LastOrderTime. Modify and cancel leave it
                ' unchanged.
                g_LastOrderTime = Now
                oDet.MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                ' A new order carries no previous order, so every old-order and exchange reference
                ' is zeroed.
                oDet.OldOrderNumber = 0
                oDet.OldOrderVolume = 0
                oDet.OldTradedQty = 0
                oDet.ExchOrderNumber = 0
                oDet.Order_Flag.modified = False
                sOrderType = "place"
                scashdet = "your Place order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                oDet.MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                ' Modify and cancel both point ExchOrderNumber at the old order number and carry
                ' its volume, traded quantity and exchange time. They differ only in the message
                ' code and the modified flag.
                oDet.OldOrderNumber = dOldOrderNumber
                oDet.OldOrderVolume = lOldOrderVolume
                oDet.OldTradedQty = lOldTradedQty
                oDet.ExchOrderNumber = dOldOrderNumber
                oDet.ExchOrderTime = dExchOrderTime
                oDet.Order_Flag.modified = True
                sOrderType = "modify"
                scashdet = "your modify order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                oDet.MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                oDet.OldOrderNumber = dOldOrderNumber
                oDet.OldOrderVolume = lOldOrderVolume
                oDet.OldTradedQty = lOldTradedQty
                oDet.ExchOrderNumber = dOldOrderNumber
                oDet.ExchOrderTime = dExchOrderTime
                oDet.Order_Flag.modified = False
                sOrderType = "cancel"
                scashdet = "your cancel order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            End If


            ' The length comes from the structure's marshalled layout, not from the values
            ' assigned, so it is the same for every request type.
            oDet.MsgHeader.MsgLen = Marshal.SizeOf(oDet)
            ' Asc takes the character code of the first character only. For example, "N" gives 78.
            oDet.Exch = Asc(sExch)
            oDet.Exchtype = 67 'Asc("D")
            ' A proprietary order replaces the client code with g_PropriteryIDEQ. sCashCode keeps
            ' whichever code went into the packet for the confirmation text, while the message
            ' board and OrderLog still receive sClientCode.
            If bProCli = False Then
                oDet.ClientCode = sClientCode
            Else
                oDet.ClientCode = g_PropriteryIDEQ
            End If
            Dim sCashCode As String = oDet.ClientCode

            oDet.OrderRequestorCode = g_OrderRequestCode

            ' Only the first character is checked: "B" or "Buy" gives 1, and any other text such
            ' as "S" gives 2.
            oDet.BuySell = IIf(sBuySell.Substring(0, 1) = "B", 1, 2)
            oDet.DisclosedVol = lDisQty
            oDet.DisclosedVolRemaining = lDisQty
            oDet.TotalVolRemaining = lQty
            oDet.Volume = lQty
            ' Prices go into the packet scaled by 100. For example, 123.45 becomes 12345, and the
            ' trigger price below is scaled the same way.
            oDet.Price = dCurrentRate * 100
            If bAtMarket Then
                oDet.Order_Flag.market = True
            Else
                oDet.Order_Flag.market = False
            End If

            oDet.TriggerPrice = dTriggerRate * 100
            oDet.Order_Flag.mf = False
            oDet.Order_Flag.aon = False

            oDet.Order_Flag.ioc = bIOC
            oDet.Order_Flag.gtc = bGTC
            ' The day flag is always the inverse of IOC, so an IOC order is never also a day
            ' order, whatever bGTC says.
            oDet.Order_Flag.day = IIf(bIOC = True, False, True)

            oDet.Order_Flag.sl = bStopLoss
            oDet.Order_Flag.market = bAtMarket
            oDet.Order_Flag.ato = False
            oDet.Order_Flag.frozen = False
            oDet.Order_Flag.traded = False
            oDet.Order_Flag.matchedind = False

            oDet.Exchtype = 67
            oDet.ScripCode = iScripCode
            oDet.TerminalID = lTerminalID
            oDet.AfterHrs = Asc(AfterHours)
            oDet.LocalOrderID = LocalOrderID
            oDet.LocalOrderDt = GetDate()
            oDet.IsBulkOrder = IsBulkUpload
            oDet.IsDuplicateOrder = IsDuplicateOrder

            ' With sOrderFor = "D", IsIntraDay is 0 and OrderProduct is 90. With "S", IsIntraDay
            ' is 255 and OrderProduct is 83. Any other value takes the non-"D" branch here and the
            ' non-"S" branch below.
            If sOrderFor = "D" Then
                oDet.IsIntraDay = 0
            Else
                oDet.IsIntraDay = 255
            End If

            If sOrderFor = "S" Then
                oDet.OrderProduct = 83
            Else
                oDet.OrderProduct = 90
            End If

            oDet.HasOrderTypeChange = bHasOrderTypeChange
            oDet.ALIASCode = p_sALIASCode
            oDet.IsSLTriggered = SLTriggered
            oDet.UniqueOrderID = sUniqueOrderID
            oDet.GTDDate = p_dtOrderValidUpTo
            ' barr receives the packet bytes that are passed to SendOrderOnWeb. All packet fields
            ' must be assigned before this call to be included.
            barr = BuildByteArr(barr, oDet)

            ' The confirmation text is built and shown before the send is attempted, so the user
            ' first sees the sent status. If the send fails, a second failure line follows.
            Try
                If bAtMarket = True Then
                    scashdet = scashdet & " at Market "
                Else
                    ' A limit order shows its price with two decimals. For example, 5.5 becomes
                    ' "at Rs. 5.50", and the SL trigger is formatted the same way.
                    scashdet = scashdet & " at Rs. " & Format(dCurrentRate, "#0.00")
                End If
                If bStopLoss = True Then
                    scashdet = scashdet & " with SL Rs. " & Format(dTriggerRate, "#0.00")
                End If
                scashdet = scashdet & " is " & OrdStatusSent25p

                StatusMsg = sCashCode & " " & scashdet
                frmMDI.ConfirmationsMess(StatusMsg, False)

                frmMDI.Write2MsgBoard(StatusMsg, sClientCode)

                Dim sent As Boolean = WebSerMethod.SendOrderOnWeb(barr, sClientCode, False, LocalOrderID, True)

                ' A False result from SendOrderOnWeb marks the local order as failed and posts the
                ' same connection-failure text to both the message board and the confirmation
                ' area.
                If sent = False Then
                    FailedToSendOrder(CStr(LocalOrderID))
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try

            ' This runs whether or not the send succeeded. The pending quantity is the old volume
            ' minus the traded quantity: 100 ordered with 40 traded gives 60, and a new order
            ' gives 0 - 0 = 0.
            OrderLog(sOrderType, sClientCode, GetDate(), sExch, "C", iScripCode, sBuySell, oDet.Volume, IIf(bAtMarket = True, "Y", "N"), dCurrentRate, IIf(bStopLoss = True, "Y", "N"), dTriggerRate, lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return bError
    End Function
    ''' <summary>
    ''' Prepares the same order as a bulk-list entry instead of sending it. The message-board text
    ''' still reports the order as sent, but no transmission, failure handling or OrderLog call
    ''' happens here.
    ''' </summary>
    Function CreateAndSend_CashOrderV2Slicing(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bGTC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal p_dtOrderValidUpTo As Date) As Boolean

        Dim bError As Boolean = False
        Dim StatusMsg As String = OrdStatusSent25p
        Dim scashdet As String = ""
        Try

            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trade Station")
                Return False
            End If

            Dim sCashCode As String
            Dim ordqty As New OrderReqBulkData
            ' Produces the "/Date(milliseconds)/" JSON date form by subtracting the Unix epoch.
            ' For example, 2 January 1970 00:00 gives "/Date(86400000)/". The subtraction ignores
            ' DateTime.Kind, so the local value is counted as if it were UTC.
            ordqty.OrderDateTime = "/Date(" + Convert.ToInt64((GetDate() - New Date(1970, 1, 1)).TotalMilliseconds).ToString() + ")/"
            If iRequestType = 0 Then
                ordqty.OrderFor = "P"
                ordqty.ExchOrderID = 0
                ordqty.TradedQty = 0
                scashdet = "your Place order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                ' Modify and cancel carry the old exchange order number and its traded quantity. A
                ' place request sends 0 for both.
                ordqty.OrderFor = "M"
                ordqty.ExchOrderID = dOldOrderNumber
                ordqty.TradedQty = lOldTradedQty
                scashdet = "your modify order request To " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                ordqty.OrderFor = "C"
                ordqty.ExchOrderID = dOldOrderNumber
                ordqty.TradedQty = lOldTradedQty
                scashdet = "your cancel order request To " & sBuySell & " " & sScripName.Trim & " " & lQty

            End If
            ordqty.Exchange = sExch
            ordqty.ExchangeType = "C"

            ' The same proprietary-code substitution as the packet route, with the chosen code
            ' reused as the message prefix.
            If bProCli = False Then
                ordqty.ClientCode = sClientCode
            Else
                ordqty.ClientCode = g_PropriteryIDEQ
            End If
            sCashCode = ordqty.ClientCode
            ordqty.OrderRequesterCode = g_OrderRequestCode

            ordqty.OrderType = sBuySell
            ordqty.DisQty = lDisQty
            ordqty.Qty = lQty
            ' This JSON route sends prices unscaled, unlike the packet route, which multiplies by
            ' 100.
            ordqty.Price = dCurrentRate
            ordqty.AtMarket = bAtMarket
            ordqty.IsStopLossOrder = bStopLoss
            ordqty.StopLossPrice = dTriggerRate
            ordqty.IOCOrder = bIOC

            ordqty.iOrderValidity = IIf(bGTC = True, 5, 0)
            ' The validity date always uses the same epoch-millisecond form, even when bGTC is
            ' False.
            ordqty.ValidTillDate = "/Date(" + Convert.ToInt64((p_dtOrderValidUpTo - New Date(1970, 1, 1)).TotalMilliseconds).ToString() + ")/"
            ordqty.ScripCode = iScripCode

            ordqty.AHPlaced = AfterHours
            ordqty.OrderID = LocalOrderID
            ordqty.RemoteOrderID = sUniqueOrderID
            ordqty.PublicIP = "203.0.113.10"
            ordqty.AppSource = 4
            ' Intraday is True only for "I". The "D" and "S" values that the packet route
            ' distinguishes both become False here.
            ordqty.IsIntraday = IIf(sOrderFor = "I", True, False)
            Try

                If bAtMarket = True Then
                    scashdet = scashdet & " at Market "
                Else
                    scashdet = scashdet & " at Rs. " & Format(dCurrentRate, "#0.00")
                End If
                If bStopLoss = True Then
                    scashdet = scashdet & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If
                scashdet = scashdet & " Is " & OrdStatusSent25p

                StatusMsg = sCashCode & " " & scashdet
                frmMDI.ConfirmationsMess(StatusMsg, False)

                frmMDI.Write2MsgBoard(StatusMsg, sClientCode)

                Dim reply As New OrderV2Res
                Dim anyReply As New OrderResponsetBulk

                ' The entry is only appended to the shared WebSerMethod.OrdBulkCash list. Whatever
                ' drains that list is responsible for delivery.
                WebSerMethod.OrdBulkCash.Add(ordqty)

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return bError
    End Function
    ''' <summary>
    ''' Same fields as the bulk variant, plus MTFflag, a device identifier and a request head, but
    ''' posted immediately. The reply decides the follow-up: Nothing means a failed post, a non-zero
    ''' head status triggers session-expiry handling, and status 0 is passed to the receiver.
    ''' </summary>
    Function CreateAndSend_CashOrderV2(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bGTC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal p_dtOrderValidUpTo As Date, ByVal MTFflag As Boolean) As Boolean

        Dim bError As Boolean = False
        Dim StatusMsg As String = OrdStatusSent25p
        Dim scashdet As String = ""
        Try

            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trade Station")
                Return False
            End If

            Dim sCashCode As String
            Dim ordqty As New OrderReqV2
            ' The same "/Date(ms)/" epoch conversion as the bulk route. The local time is treated
            ' as if it were UTC.
            ordqty.body.OrderDateTime = "/Date(" + Convert.ToInt64((GetDate() - New Date(1970, 1, 1)).TotalMilliseconds).ToString() + ")/"
            If iRequestType = 0 Then
                ordqty.body.OrderFor = "P"
                ' In this request shape ExchOrderID is text, so the place case sends "0" and
                ' modify or cancel send the old number's digits.
                ordqty.body.ExchOrderID = CStr(0)
                ordqty.body.TradedQty = 0
                scashdet = "your Place order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                ordqty.body.OrderFor = "M"
                ordqty.body.ExchOrderID = CStr(dOldOrderNumber)
                ordqty.body.TradedQty = lOldTradedQty
                scashdet = "your modify order request To " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                ordqty.body.OrderFor = "C"
                ordqty.body.ExchOrderID = CStr(dOldOrderNumber)
                ordqty.body.TradedQty = lOldTradedQty
                scashdet = "your cancel order request To " & sBuySell & " " & sScripName.Trim & " " & lQty

            End If
            ordqty.body.Exchange = sExch
            ordqty.body.ExchangeType = "C"

            If bProCli = False Then
                ordqty.body.ClientCode = sClientCode
            Else
                ordqty.body.ClientCode = g_PropriteryIDEQ
            End If
            sCashCode = ordqty.body.ClientCode
            ' The Boolean becomes the letters "Y" or "N" for the request body.
            ordqty.body.MTFFlag = IIf(MTFflag = True, "Y", "N")
            ordqty.body.DeviceId = MACAddress()
            ordqty.body.OrderRequesterCode = g_OrderRequestCode

            ordqty.body.OrderType = sBuySell
            ordqty.body.DisQty = lDisQty
            ordqty.body.Qty = lQty
            ordqty.body.Price = dCurrentRate
            ordqty.body.AtMarket = bAtMarket
            ordqty.body.IsStopLossOrder = bStopLoss
            ordqty.body.StopLossPrice = dTriggerRate
            ordqty.body.IOCOrder = bIOC

            ordqty.body.iOrderValidity = IIf(bGTC = True, 5, 0)
            ordqty.body.ValidTillDate = "/Date(" + Convert.ToInt64((p_dtOrderValidUpTo - New Date(1970, 1, 1)).TotalMilliseconds).ToString() + ")/"
            ordqty.body.ScripCode = iScripCode

            ordqty.body.AHPlaced = AfterHours
            ordqty.body.OrderID = LocalOrderID
            ordqty.body.RemoteOrderID = sUniqueOrderID
            ordqty.body.PublicIP = "203.0.113.10"
            ordqty.body.AppSource = 4
            ordqty.body.IsIntraday = IIf(sOrderFor = "I", True, False)
            ' The head identifies the calling application, its running assembly version and the
            ' session key held by WebSerMethod. The body alone does not carry the session.
            ordqty.head.appName = "5PTRADE"
            ordqty.head.appVer = My.Application.Info.Version.ToString
            ordqty.head.key = WebSerMethod.HeaderKey
            ordqty.head.osName = "WINDOWS"
            ordqty.head.requestCode = "5POrdReqV4"

            Try

                If bAtMarket = True Then
                    scashdet = scashdet & " at Market "
                Else
                    scashdet = scashdet & " at Rs. " & Format(dCurrentRate, "#0.00")
                End If
                If bStopLoss = True Then
                    scashdet = scashdet & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If
                scashdet = scashdet & " Is " & OrdStatusSent25p

                StatusMsg = sCashCode & " " & scashdet
                frmMDI.ConfirmationsMess(StatusMsg, False)

                frmMDI.Write2MsgBoard(StatusMsg, sClientCode)

                Dim reply As New OrderV2Res
                ' SendOrderRequestV2 returns Nothing after any exception, including an HTTP error
                ' status, a connection failure or a parse failure. That is why Nothing is reported
                ' as a connection failure.
                reply = SendOrderRequestV2(ordqty)

                If reply Is Nothing Then
                    FailedToSendOrder(CStr(LocalOrderID))
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                ElseIf reply.head.status <> 0 Then
                    FailedToSendOrder(CStr(LocalOrderID))
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                    sessionexpirehandling()
                Else
                    ' On success the receiver gets the reply together with the P, M or C letter,
                    ' so it can tell which request type is being confirmed, and is told the reply
                    ' came from the web.
                    Receiver.Handle_RMSConfirmationV2(reply, ordqty.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return bError
    End Function
    ''' <summary>
    ''' Posts the order as JSON and returns the parsed reply. If any step throws, the error is
    ''' logged and the result is Nothing.
    ''' </summary>
    Function SendOrderRequestV2(OrdCash As OrderReqV2) As OrderV2Res
        Dim sResult As OrderV2Res = New OrderV2Res()
        Try
            ' This sets the protocol for the whole process through ServicePointManager, not just
            ' for this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURL + "/V4/OrderRequest")
            ' Clearing first ensures only the credential headers added below travel with the
            ' content headers.
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & WebSerMethod.MUserID)
            request.Headers.Add("Password:" & WebSerMethod.MPassword)

            ' Sharing WebSerMethod.CookieToken sends the existing session cookies and stores any
            ' cookies set by the response back into the same container.
            request.CookieContainer = WebSerMethod.CookieToken


            ' The body is serialised with Newtonsoft, while the reply is parsed below with
            ' JavaScriptSerializer. The OrderV2Res property names must therefore match what the
            ' service returns.
            Dim postData = JsonConvert.SerializeObject(OrdCash)
            Dim encoding As New UTF8Encoding()

            Dim byteData As Byte() = encoding.GetBytes(postData)
            ' HttpWebRequest needs ContentLength before GetRequestStream is called. Setting it
            ' after the stream is open throws.
            request.ContentLength = byteData.Length
            Using postStream As Stream = request.GetRequestStream
                postStream.Write(byteData, 0, byteData.Length)
                postStream.Close()
            End Using


            Dim myCoockies As Uri = New Uri(WebSerMethod.MServiceURL + "/V4/OrderRequest")
            Dim myContainerCollection As CookieCollection = WebSerMethod.CookieToken.GetCookies(myCoockies)

            ' GetResponse throws on a non-success HTTP status. The outer Catch logs that case and
            ' Nothing is returned.
            Using reader As StreamReader = New StreamReader(CType(request.GetResponse(), HttpWebResponse).GetResponseStream)

                ' The whole body is read as one string before parsing, so a partial read never
                ' reaches the deserializer.
                Dim jresult As String = reader.ReadToEnd


                Dim ser As JavaScriptSerializer = New JavaScriptSerializer
                sResult = ser.Deserialize(Of OrderV2Res)(jresult)
                ' Only a status of 0 refreshes LastTokenReq. A non-zero status is returned
                ' unchanged so the caller can handle session expiry.
                If sResult IsNot Nothing AndAlso sResult.head.status = 0 Then
                    WebSerMethod.LastTokenReq = Now
                End If
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' Replaces the placeholder object created at the start, so callers get Nothing rather
            ' than an empty reply on any failure.
            sResult = Nothing
        End Try
        Return sResult
    End Function


End Class

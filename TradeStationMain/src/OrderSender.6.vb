' Sends bracket or cover order requests, and changes or cancellations of their stop-loss legs, to
' a web service as JSON over HTTP POST. It then reports the result to the user and the order log,
' and resets the session when it expires. Each sender fills a request object from its parameters
' and attaches either the shared login cookie container or a per-client cookie. It writes the
' UTF-8 body and deserializes the reply into a response type that a Receiver handler consumes.
' Confirmation text and the OrderLog entry are produced only after a reply is read. Any earlier
' exception marks the local order failed through FailedToSendOrder and shows a connection-failure
' notice.
Imports System.IO
Imports System.Net
Imports System.Web.Script.Serialization
Imports TradeStationMain.Const5p
Imports TradeStationMain.Custom
Imports TSDb

Partial Public Class OrderSender

    ''' <summary>
    ''' Builds one request carrying the initial order and its stop-loss and profit prices. The
    ''' initial leg uses Pri_LimitPrice and Pri_TrigerPrice, the stop-loss leg uses PriceSL and
    ''' Triger_SL, and the profit leg uses LimitPrice. Only the scrip 999901 check returns
    ''' explicitly. Every other path reaches End Function without Return, so the result is the
    ''' Boolean default False.
    ''' </summary>
    Public Function CreateAndSendSMOrderAdvanced(ByVal sClientCode As String, ByVal iRequestType As _
 Int16, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber _
 As Long, ByVal lOldOrderVolume As Int32, ByVal lOldTradedQty As Int32, ByVal dExchOrderTime As Long, _
 ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal _
 bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Int32, ByVal AfterHours As String, ByVal LocalOrderIDNormal As Long, ByVal LocalOrderIDSL As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderIDNormal As String, ByVal sUniqueOrderIDSL As String, ByVal sUniqueOrderIDLimit As String, ByVal LocalOrderIDLimit As Long, ByVal LimitPrice As Double, ByVal PriceSL As Double, ByVal Triger_SL As Double, ByVal Pri_LimitPrice As Double, ByVal OrderType As String, ByVal Pri_TrigerPrice As Double, ByVal TrailValue As Double) As Boolean

        Try

            ' This scrip code is rejected before anything is built or sent, so no log entry or
            ' failure marking happens for it.
            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trader Terminal")
                Return False
            End If
            Dim smsg As String

            Dim sBSMsg As String

            Dim ssStopLProfit As String

            smsg = "" : sBSMsg = "" : ssStopLProfit = ""
            If sExch = "M" And sExchType = "U" Then
                ssStopLProfit = " Profit order request for Mutual Fund to "

            ElseIf sExch = "N" And sExchType = "U" Then
                ssStopLProfit = " Profit order request for IPO to "
            End If

            ' The request type maps to a one-letter code: 0 gives "P", 1 gives "M", and any other
            ' value, negative ones included, gives "C".
            Dim iReqType As Char

            If iRequestType = 0 Then
                iReqType = "P"c
                smsg = sClientCode & " your place <<ATMO>> order for " & sScripName.Trim & _
                    " " & CStr(lQty) & " quantity with Initial order request to " & sBuySell
                ' The stop-loss and profit legs take the side opposite to the initial order. "BUY"
                ' or "B" starts with B and gives "SELL"; "SELL" gives "BUY", and so does an empty
                ' side, because IndexOf returns -1.
                sBSMsg = "Stop Loss order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
                ssStopLProfit = "Profit order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
            ElseIf iRequestType = 1 Then
                iReqType = "M"c
                smsg = sClientCode & " your Modify <<ATMO>> order for " & sScripName.Trim & _
                    " " & CStr(lQty) & " quantity with Initial order request to " & sBuySell
                sBSMsg = "Stop Loss order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
                ssStopLProfit = "Profit order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
            Else
                iReqType = "C"c
                smsg = sClientCode & " your Cancel <<ATMO>> order for " & sScripName.Trim & _
                    " " & CStr(lQty) & " quantity with Initial order request to " & sBuySell
                sBSMsg = "Stop Loss order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
                ssStopLProfit = "Profit order request to " & _
         IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY")
            End If
            ' Any OrderType other than "SL" or "RL", an empty one included, counts as normal, and
            ' OrderLog records it as "Y".
            Dim bIsNormalOrder As Boolean = False
            If OrderType <> "SL" AndAlso OrderType <> "RL" Then
                bIsNormalOrder = True
            End If
            ' SecurityProtocol is process-wide, so this setting also applies to later requests
            ' made by other methods in the process.
            System.Net.ServicePointManager.SecurityProtocol = _
                    System.Net.SecurityProtocolType.Tls12

            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(New Uri(WebSerMethod.MServiceURL + "/V2/SMOOrderRequest"))
            Dim PostData As New SMOOrderRequestV2
            PostData.head.requestCode = "5PSMOOrdV2"
            PostData.head.key = WebSerMethod.HeaderKey
            PostData.head.appVer = "1.0"
            PostData.head.appName = "5PTRADE"
            PostData.head.osName = "Android"
            PostData.head.LoginId = sClientCode
            PostData.body.DeviceId = Functions.MyFunc.MACAddress()
            PostData.body.ClientCode = sClientCode
            PostData.body.OrderRequesterCode = g_OrderRequestCode
            PostData.body.RequestType = iReqType
            PostData.body.Exch = sExch
            PostData.body.ExchType = sExchType
            PostData.body.BuySell = sBuySell
            PostData.body.Qty = lQty
            PostData.body.DisQty = lDisQty
            PostData.body.LimitPriceInitialOrder = Pri_LimitPrice
            PostData.body.ScripCode = iScripCode
            PostData.body.AtMarket = bAtMarket
            PostData.body.ExchOrderId = dOldOrderNumber
            PostData.body.TriggerPriceInitialOrder = Pri_TrigerPrice
            PostData.body.TriggerPriceForSL = Triger_SL
            PostData.body.LimitPriceProfitOrder = LimitPrice
            PostData.body.LimitPriceForSL = PriceSL
            ' The trailing value is scaled by 100 before sending, so a TrailValue of 1.25 is sent
            ' as 125.
            PostData.body.TrailingSL = TrailValue * 100
            PostData.body.StopLoss = bStopLoss
            PostData.body.OrderFor = sOrderFor
            PostData.body.UniqueOrderIDNormal = sUniqueOrderIDNormal
            PostData.body.UniqueOrderIDSL = sUniqueOrderIDSL
            PostData.body.UniqueOrderIDLimit = sUniqueOrderIDLimit
            PostData.body.LocalOrderIDNormal = LocalOrderIDNormal
            PostData.body.LocalOrderIDSL = LocalOrderIDSL
            PostData.body.LocalOrderIDLimit = LocalOrderIDLimit
            PostData.body.PublicIP = stLogin.PublicIP
            PostData.body.AppSource = 4
            PostData.body.TradedQty = lOldTradedQty
            Dim js As New JavaScriptSerializer
            Dim jsonStringTSM As String = js.Serialize(PostData)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Headers.Add("UserID" + ":" + WebSerMethod.MUserID)
            request.Headers.Add("Password" + ":" + WebSerMethod.MPassword)

            Dim client_ As String = String.Empty

            ' Client logins reuse the shared session cookie container. Other roles get a fresh
            ' container only when a cookie value is stored for this client code; otherwise the
            ' request goes out with no cookie container.
            If (GlobalParam.UserRole = UserRole.Client) Then
                request.CookieContainer = CookieToken
            Else
                If clientReturnSite.ContainsKey(sClientCode) Then
                    clientReturnSite.TryGetValue(sClientCode, client_)
                    request.CookieContainer = New Net.CookieContainer()
                    request.CookieContainer.Add(New Cookie("5paisacookie", client_, "/", ".evrera.com"))
                End If
            End If

            Dim encoding As New System.Text.UTF8Encoding()
            ' Turning off Expect100Continue makes the body go out with the headers instead of
            ' waiting for an interim 100 response. The setting is process-wide.
            System.Net.ServicePointManager.Expect100Continue = False
            Dim byteArray As Byte() = encoding.GetBytes(jsonStringTSM)
            ' ContentLength must be the UTF-8 byte count rather than the character count, or the
            ' server reads a truncated or overlong body when the JSON holds non-ASCII characters.
            request.ContentLength = byteArray.Length
            Using dataStream As System.IO.Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
                dataStream.Close()
            End Using
            ' GetResponse throws a WebException on an error status or a failed connection. The
            ' outer handler logs it and marks the order failed to send, so that request gets no
            ' confirmation and no OrderLog entry.
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            ' The reply is decoded with code page 1252, while the request body was encoded as
            ' UTF-8.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
            Dim loResponseStream As New StreamReader(response.GetResponseStream(), enc)
            Dim lcHtml As String = loResponseStream.ReadToEnd()
            response.Close()
            Dim ser As New JavaScriptSerializer
            Dim objs As Object
            objs = ser.Deserialize(Of SMOOrderResponcev1)(lcHtml)
            ' Errors while building the message or handling the reply are logged here only. Once a
            ' reply has been read, OrderLog still runs and the order is not marked failed.
            Try
                ' The <<ATMO>> placeholder becomes "Bracket" when sOrderFor is "S" and "Cover" for
                ' any other value.
                If sOrderFor = "S" Then
                    smsg = Replace(smsg, "<<ATMO>>", "Bracket")
                Else
                    smsg = Replace(smsg, "<<ATMO>>", "Cover")
                End If

                ' With client C1, placing 10 of ABC to BUY, OrderType "SL", Pri_LimitPrice 100 and
                ' Pri_TrigerPrice 99, the text reads "C1 your place Bracket order for ABC 10
                ' quantity with Initial order request to BUY at Rs. 100.00 with SL at Rs. 99.00".
                If OrderType = "SL" Then
                    ' IsNumeric is always True for a Double. A negative Pri_LimitPrice matches
                    ' neither branch, so only the SL price is appended.
                    If IsNumeric(Pri_LimitPrice) AndAlso Pri_LimitPrice > 0 Then
                        smsg &= " at Rs. " & Format(Pri_LimitPrice, "#0.00")
                    ElseIf IsNumeric(Pri_LimitPrice) AndAlso Pri_LimitPrice = 0 Then
                        smsg &= " at Market"
                    End If
                    smsg &= " with SL at Rs. " & Format(Pri_TrigerPrice, "#0.00")
                ElseIf OrderType = "RL" Then
                    smsg &= " at Rs. " & Format(Pri_LimitPrice, "#0.00")
                Else
                    smsg &= " at Market "
                End If
                sBSMsg = sBSMsg & " at Rs. " & Format(PriceSL, "#0.00")
                ' The "#00.00" format pads to two integer digits, so a Triger_SL of 5 shows as
                ' "05.00", while "#0.00" above shows "5.00".
                sBSMsg = sBSMsg & " with SL at Rs. " & Format(Triger_SL, "#00.00")
                'Profit
                ssStopLProfit = ssStopLProfit & " at Rs. " & Format(LimitPrice, "#00.00")
                ' Only the "S" order type adds the profit-leg text; other types show the initial
                ' and stop-loss legs only.
                If sOrderFor = "S" Then

                    smsg = smsg + ", " + sBSMsg + ", " + ssStopLProfit & " is " & OrdStatusSent25p
                Else
                    smsg = smsg + ", " + sBSMsg & " is " & OrdStatusSent25p
                End If

                frmMDI.ConfirmationsMess(smsg, False)
                frmMDI.Write2MsgBoard(smsg, sClientCode)
                ' The handler receives the deserialized reply with the request letter and
                ' OrderType, and marks its source as the web channel rather than the TCP feed.
                Receiver.Handle_RMSConfirmation_ATMO(CType(objs, SMOOrderResponcev1), iReqType, OrderType, TcpReceiver.ByteResSource.Web)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try


            ' Request type 0 logs as "Place" and every other value, the cancel branch included, as
            ' "Modify". The pending quantity is the old volume minus the traded quantity, so 100
            ' and 40 give 60.
            OrderLog(IIf(iRequestType = 0, "Place", "Modify"), sClientCode, GetDate, sExch, sExchType, _
                iScripCode, sBuySell, lQty, CStr(IIf(bIsNormalOrder, "Y", "N")), dCurrentRate, "N", 0, _
                lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, _
                dExchOrderTime, sUniqueOrderIDNormal, ConfirmationType.SendTo5P)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Any failure before the reply is read, including WebException from GetResponse, ends
            ' here. The local normal-leg order is then marked failed and the user sees the same
            ' text in two places.
            FailedToSendOrder(LocalOrderIDNormal)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
        End Try

    End Function

    ''' <summary>
    ''' Sends a change or cancellation of a stop-loss order to a separate modify endpoint. The
    ''' broker order row is looked up first, and the request is then sent at market or with a limit,
    ''' depending on the stop-loss flag and the scrip master. Like the placing method, it reaches
    ''' End Function without Return and so yields False.
    ''' </summary>
    Public Function ModifySLProfitOrders(ByVal sClientCode As String, ByVal iRequestType As Int16, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Int32, ByVal lOldTradedQty As Int32, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Int32, ByVal AfterHours As String, ByVal LocalOrderIDNormal As Long, ByVal UniqueOrderID As String, _
      ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal LimitPrice As Double, ByVal PriceSL As Double, ByVal Triger_SL As Double, ByVal Pri_LimitPrice As Double, ByVal Pri_TrigerPrice As Double, ByVal TrailValue As Double)
        Dim sQuery As String, ssStopLProfit As String
        Dim OldExchOrderTime As Long, bAtMarketModify As Boolean
        Dim lBrokerOrderID As Long
        Try
            '-BuySell,Scripcode,with stoploss or not
            sQuery = "" : ssStopLProfit = ""
            Dim sBuySellitem As Object
            ' The side word is reduced to a letter: only "SELL" exactly gives "S", and any other
            ' text, "S" itself included, gives "B".
            If sBuySell = "SELL" Then
                sBuySellitem = "S"
            Else
                sBuySellitem = "B"
            End If
            ' The filter matches the order history row on client, exchange order ID, side letter,
            ' stop-loss flag, scrip name and exchange type, with every value compared as quoted
            ' text.
            sQuery = "ClientCode='" & sClientCode & "' AND Exchorderid='" & dOldOrderNumber & "' AND BuySell='" & sBuySellitem & "' AND " & _
            "WithSL='" & IIf(bStopLoss, "Y", "N") & "' AND " & _
            "ScripName='" & sScripName & "' AND " & _
            "ExchType='" & sExchType & "'"

            ' If no history row matches, indexing element 0 throws. The outer handler then treats
            ' the modification as failed to send, and no request goes out.
            lBrokerOrderID = CLng(GetDataRow(g_DSOrderHistory, sQuery, "")(0).Item("Brokerorderid"))
            'Now For Logging
            Dim dOrderTime As DateTime
            dOrderTime = DateAdd(DateInterval.Second, OldExchOrderTime, #01/01/1980#)
            Dim ValidTillDate As Object = DateAdd(DateInterval.Second, OldExchOrderTime, #01/01/1980#)
            ' Request type 1 sends "M" and every other value, 0 included, sends "C"; the value is
            ' carried in the OrderFor field.
            Dim sOrdType As String
            Dim bSTOPLossOrder As Boolean = False
            '2-Add or Modify or Cancel
            If iRequestType = 1 Then
                ''ModifyExistingstoploss
                sOrdType = "M"
                ssStopLProfit = "your modify order request to " & sBuySell & " " & _
                    sScripName.Trim & " " & CStr(lQty)
            Else
                ''CancelALLExistingstoploss  
                sOrdType = "C"
                ssStopLProfit = "your cancel order request to " & sBuySell & " " & _
                    sScripName.Trim & " " & CStr(lQty)
            End If
            ' Stop-loss modifications go at market with the price forced to 0, except for exchange
            ' type "D" when the scrip master row has a CpType other than "XX"; that case keeps the
            ' limit price. Non-stop-loss modifications keep LimitPrice and are never at market.
            If bStopLoss Then
                bSTOPLossOrder = True
                Dim IsDPOnly As Boolean = False
                If sExchType = "D" Then
                    Dim sFilter As String

                    sFilter = "" : sFilter = "ExchType='" & "D" & "' AND scripcode=" & iScripCode & ""
                    Dim DrDP() As DataRow
                    ' When no scrip master row is found for type "D", IsDPOnly stays False, so the
                    ' order still goes at market with price 0.
                    DrDP = GetDataRow(g_DSScripMaster, sFilter, "")
                    If (DrDP IsNot Nothing AndAlso DrDP.GetUpperBound(0) >= 0) Then
                        If DrDP(0).Item("CpType") <> "XX" Then
                            IsDPOnly = True
                        End If
                    End If
                End If
                If (sExchType = "D" AndAlso IsDPOnly <> False) Then
                    bAtMarketModify = False
                Else
                    bAtMarketModify = True
                    LimitPrice = 0
                End If
            Else
                bAtMarketModify = False
            End If
            ' For non-client roles, each client code is added to the tracked list only once, and
            ' CheckClientlist runs only when a new code is added.
            If GlobalParam.UserRole <> UserRole.Client AndAlso Not client.Contains(sClientCode) Then
                client.Add(sClientCode)
                CheckClientlist()
            End If
            ' Unlike the placing method, this one does not set SecurityProtocol; it uses whatever
            ' process-wide value is already in force.
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(New Uri(WebSerMethod.MServiceURL + "/V1/ModifySMOOrder"))
            Dim PostData As New ModifySMOOrderReq
            PostData.head.requestCode = "5PSModMOOrdV1"
            PostData.head.key = WebSerMethod.HeaderKey
            PostData.head.appVer = "1.0"
            PostData.head.appName = "5PTRADE"
            PostData.head.osName = "Android"
            PostData.head.LoginId = sClientCode
            PostData.body.OrderRequesterCode = g_OrderRequestCode
            PostData.body.ClientCode = sClientCode
            PostData.body.DeviceId = Functions.MyFunc.MACAddress()
            PostData.body.OrderFor = sOrdType
            PostData.body.Exchange = sExch
            PostData.body.ExchangeType = sExchType
            PostData.body.Price = LimitPrice
            PostData.body.OrderID = LocalOrderIDNormal
            PostData.body.OrderType = sBuySellitem
            PostData.body.Qty = lQty
            PostData.body.OrderDateTime = dOrderTime
            PostData.body.ScripCode = iScripCode
            PostData.body.AtMarket = bAtMarketModify
            PostData.body.RemoteOrderID = 0
            PostData.body.ExchOrderID = dOldOrderNumber
            PostData.body.DisQty = "0"
            PostData.body.StopLossPrice = Triger_SL
            PostData.body.IsStopLossOrder = bSTOPLossOrder
            PostData.body.IOCOrder = False
            PostData.body.IsIntraday = False
            PostData.body.ValidTillDate = ValidTillDate
            PostData.body.AHPlaced = "N"c
            PostData.body.PublicIP = stLogin.PublicIP
            PostData.body.iOrderValidity = OrderValidity.Day
            ' Same scaling as the placing method: a TrailValue of 0.5 is sent as 50.
            PostData.body.TrailingSL = TrailValue * 100
            PostData.body.LegType = 0
            PostData.body.TMOPartnerOrderID = 0
            PostData.body.AppSource = 4
            PostData.body.TradedQty = lOldTradedQty
            Dim js As New JavaScriptSerializer
            Dim jsonStringTSM As String = js.Serialize(PostData)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.Headers.Add("UserID" + ":" + WebSerMethod.MUserID)
            request.Headers.Add("Password" + ":" + WebSerMethod.MPassword)
            Dim client_ As String = String.Empty
            If (GlobalParam.UserRole = UserRole.Client) Then
                request.CookieContainer = CookieToken
            Else
                If clientReturnSite.ContainsKey(sClientCode) Then
                    clientReturnSite.TryGetValue(sClientCode, client_)
                    request.CookieContainer = New Net.CookieContainer()
                    request.CookieContainer.Add(New Cookie("5paisacookie", client_, "/", ".evrera.com"))
                End If
            End If

            Dim encoding As New System.Text.UTF8Encoding()
            System.Net.ServicePointManager.Expect100Continue = False
            Dim byteArray As Byte() = encoding.GetBytes(jsonStringTSM)
            request.ContentLength = byteArray.Length
            Using dataStream As System.IO.Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
                dataStream.Close()
            End Using
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
            Dim loResponseStream As New StreamReader(response.GetResponseStream(), enc)
            Dim lcHtml As String = loResponseStream.ReadToEnd()
            response.Close()
            Dim ser As New JavaScriptSerializer
            Dim objs As Object
            objs = ser.Deserialize(Of ModifySMOOrderRes)(lcHtml)
            ' The confirmation text uses the caller's bAtMarket, dCurrentRate and dTriggerRate,
            ' not bAtMarketModify, LimitPrice or Triger_SL, so it can show a different price from
            ' the one sent.
            Try
                'Change msg
                If bAtMarket Then
                    ssStopLProfit = ssStopLProfit & " at Market "
                Else
                    ssStopLProfit = ssStopLProfit & " at Rs. " & Format(dCurrentRate, "#0.00")
                End If
                If bStopLoss Then ssStopLProfit = ssStopLProfit & " with SL Rs. " & Format(dTriggerRate, "#0.00")
                ssStopLProfit = ssStopLProfit & " is " & OrdStatusSent25p
                ' The client code is prefixed last, giving for example "C1 your modify order
                ' request to SELL ABC 10 at Market ", followed by the sent-status text.
                ssStopLProfit = sClientCode & " " & ssStopLProfit
                frmMDI.ConfirmationsMess(ssStopLProfit, False)
                frmMDI.Write2MsgBoard(ssStopLProfit, sClientCode)
                ' The reply handler receives the "M" or "C" letter, so the modify and cancel
                ' replies are told apart there.
                Receiver.Handel_OrderModifyTMO(CType(objs, ModifySMOOrderRes), sOrdType, TcpReceiver.ByteResSource.Web)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' The at-market column records bAtMarketModify, the value actually sent. Request type
            ' 0, which was sent as a cancel, is labelled "Place" here.
            OrderLog(IIf(iRequestType = 0, "Place", "Modify"), sClientCode, GetDate, sExch, sExchType, iScripCode, sBuySell, lQty, _
            CStr(IIf(bAtMarketModify, "Y", "N")), dCurrentRate, "N", 0, lOldTradedQty, 0, OrdStatusSent25p, _
             lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, UniqueOrderID, ConfirmationType.SendTo5P)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Marks only LocalOrderIDNormal as failed, since this request carries a single order
            ' ID.
            FailedToSendOrder(LocalOrderIDNormal)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
        End Try
    End Function


    ''' <summary>
    ''' Runs when the server session has expired. It locks the main window, clears the login
    ''' globals, closes open forms, stops both timers and reopens the login screen.
    ''' </summary>
    Public Sub sessionexpirehandling()
        Try
            ' The box has only an OK button, and closing it also returns Ok, so the reset runs
            ' once the user dismisses it.
            If MsgBox("Session Expired,Kindly Relogin", MsgBoxStyle.OkOnly, "Message") = MsgBoxResult.Ok Then

                ' The menus, indices button, menu panel and scrip bar are disabled or hidden
                ' first, so they stay unusable while the teardown below runs.
                Call frmMDI.MDIMenuStatus(False)
                frmMDI.MenuStripMain.Enabled = False
                frmMDI.btnIndicesChange.Visible = False
                frmMDI.pnlMenuPanel.Enabled = False
                frmMDI.ScripAdd1.Visible = False

                ' The client code is cleared before ApplicationClose runs, and the request number,
                ' client type, order requester code and merge flag are reset afterwards.
                stLogin.ClientCode = ""
                ApplicationClose(True)
                stLogin.RequestNo = 1
                iClientType = 1
                g_ClientCode = ""
                g_OrderRequestCode = ""
                frmMDI.ClosseFormsOnLogOff()
                g_bMeger = True
                AppLoginStatus = False
                frmMDI.Timer1.Enabled = False
                frmMDI.Timer2.Enabled = False
                g_IsNONPOAClient = False

                ' DoEvents lets the login screen paint before control returns to the caller.
                Call ShowLogin()
                Application.DoEvents()
            End If
        Catch ex As Exception

            ' A failure anywhere in the reset is only logged, so the state can be left partly
            ' cleared.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

' Builds and submits commodity and cash segment order requests to the web order service, covering
' place, modify and cancel. Each method fills a Custom.OrderReqV2 head and body from its arguments
' and from shared login and configuration globals. It then posts a confirmation line to the MDI
' form's confirmation area and message board, awaits SendOrderRequestV2Async and deserializes the
' JSON reply into Custom.OrderV2Res. A missing reply or a non-zero head status marks the local
' order failed through FailedToSendOrder and shows a message; otherwise the reply goes to
' Receiver.Handle_RMSConfirmationV2 tagged as a web response. The two methods differ in how they
' pick the client code, exchange type, validity and price display.
Option Explicit On

Imports DotNetDLL
Imports System.Net.Sockets
Imports C1.Win.C1FlexGrid
Imports Functions.MyFunc
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Runtime.InteropServices
Imports BasketModule
Imports TradeStationMain.WebSerMethod

''' <summary>
''' order sender for Cash, Derivative, Commodity segments
''' </summary>
Partial Public Class OrderSender


    ''' <summary>
    ''' created order request for comm segment
    ''' </summary>
    Public Async Function CreateAndSend_CommOrderV2Async(sClientCode As String, iRequestType As Int16, sBuySell As String, sSymbol As String, lQty As Long,
                                                         lDisQty As Long, dOldOrderNumber As Long, iOldOrderVolume As Integer, iOldTradedQty As Integer, lExchOrderTime As Long,
                                                         sExch As String, sExchType As String, lExpiryDt As Long, bAtMarket As Boolean, dLimitRate As Double, dTriggerRate As Double,
                                                         bIOC As Boolean, bStopLoss As Boolean, iScripCode As Integer, sAfterHours As String, LocalOrderID As Long,
                                                         IsBulkUpLoad As Boolean, IsDuplicateOrder As Boolean, bProCli As Boolean, lTerminalID As Long, iLotSize As Integer,
                                                         p_iOrderValidity As Custom.OrderValidity, p_dtOrderValidUpTo As Date, p_bIsTriggered As Boolean,
                                                         sUniqueOrderID As String, sOrdIntraDel As String) As Task(Of Boolean)

        Dim sConfirmation As String
        Dim OrderStatus As String = ""
        Dim Symbol As String

        ' OrderStatus is set to OrdStatusSent25p before the request exists, so the confirmation
        ' reports this status before any reply arrives.
        OrderStatus = OrdStatusSent25p
        Try
            Dim req As New Custom.OrderReqV2
            ' OrderDateTime is sent as "/Date(ms)/", the milliseconds from 1970-01-01 to GetDate
            ' with no time zone adjustment here; a GetDate of 1970-01-02 00:00 gives
            ' "/Date(86400000)/".
            req.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds).ToString & ")/"
            ' iRequestType picks the action: 0 places (P) with exchange order ID and traded
            ' quantity zero, 1 modifies (M) and 2 cancels (C), both carrying the old exchange
            ' order number and traded quantity. Any other value leaves OrderFor unset and
            ' sConfirmation Nothing, so the message starts with the price part.
            If iRequestType = 0 Then
                req.body.OrderFor = "P"
                req.body.ExchOrderID = 0
                req.body.TradedQty = 0
                ' IIf evaluates both arguments, so CInt(lQty) runs for every order; a quantity
                ' beyond Integer range throws into the outer handler, which only logs it.
                sConfirmation = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & IIf(sExch = "M" And sExchType = "U", CInt(lQty), lQty)
            ElseIf iRequestType = 1 Then
                req.body.OrderFor = "M"
                req.body.ExchOrderID = dOldOrderNumber
                req.body.TradedQty = iOldTradedQty
                sConfirmation = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & IIf(sExch = "M" And sExchType = "U", CInt(lQty), lQty)
            ElseIf iRequestType = 2 Then
                req.body.OrderFor = "C"
                req.body.ExchOrderID = dOldOrderNumber
                req.body.TradedQty = iOldTradedQty
                sConfirmation = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & IIf(sExch = "M" And sExchType = "U", CInt(lQty), lQty)
            End If

            req.body.Exchange = sExch
            req.body.ExchangeType = sExchType
            ' For proprietary orders the client code becomes a configured proprietary ID, the M/U
            ' pair using its own one, while sClientCode is still used for the message board.
            If bProCli = False Then
                req.body.ClientCode = sClientCode
            Else
                If sExch = "M" And sExchType = "U" Then
                    req.body.ClientCode = g_PropriteryIDMU
                Else
                    req.body.ClientCode = g_PropriteryIDEQ
                End If
            End If

            ' Symbol holds the upper-cased client code that prefixes the confirmation, not the
            ' scrip name.
            Symbol = req.body.ClientCode.ToUpper
            req.body.OrderRequesterCode = g_OrderRequestCode
            req.body.DeviceId = Functions.MyFunc.MACAddress
            req.body.MTFFlag = "N"
            req.body.OrderType = sBuySell
            req.body.DisQty = lDisQty
            req.body.Qty = lQty
            req.body.Price = dLimitRate
            req.body.AtMarket = bAtMarket
            req.body.IsStopLossOrder = bStopLoss
            req.body.StopLossPrice = dTriggerRate
            req.body.IOCOrder = bIOC
            req.body.iOrderValidity = p_iOrderValidity

            ' The validity date is cut to its calendar day by formatting as yyyy-MM-dd and parsing
            ' back, dropping the time; 1970-01-03 15:30 becomes "/Date(172800000)/".
            req.body.ValidTillDate = "/Date(" & Convert.ToInt64((CDate(p_dtOrderValidUpTo.ToString("yyyy-MM-dd")) - CDate("1970-01-01")).TotalMilliseconds).ToString & ")/"

            req.body.ScripCode = iScripCode
            req.body.AHPlaced = sAfterHours
            req.body.OrderID = LocalOrderID
            req.body.RemoteOrderID = sUniqueOrderID
            req.body.PublicIP = stLogin.PublicIP
            req.body.AppSource = 4
            ' Only "I" sets IsIntraday; any other value, including empty, sends False.
            req.body.IsIntraday = IIf(sOrdIntraDel = "I", True, False)

            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = WebSerMethod.HeaderKey
            req.head.osName = "WINDOWS"
            ' The head carries fixed app identity strings, the request code and the shared
            ' WebSerMethod.HeaderKey.
            req.head.requestCode = "5POrdReqV4"

            Try
                If bAtMarket = True Then
                    sConfirmation = sConfirmation & " at Market "
                Else
                    ' M/U prices show four decimals with grouping, so 1234.5 reads "1,234.5000";
                    ' other prices read "1234.50". The stop-loss trigger uses two decimals in
                    ' every segment.
                    sConfirmation = sConfirmation & " at Rs. " & IIf(sExch = "M" And sExchType = "U", Format(dLimitRate, "#,##0.0000"), Format(dLimitRate, "#0.00"))
                End If
                If bStopLoss = True Then sConfirmation = sConfirmation & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                sConfirmation = sConfirmation & " Is " & OrderStatus
                sConfirmation = Symbol & " " & sConfirmation

                ' The confirmation is shown and logged before sending, so a later failure adds a
                ' second message rather than replacing this one.
                frmMDI.ConfirmationsMess(sConfirmation, False)
                frmMDI.Write2MsgBoard(sConfirmation, sClientCode)
                Dim objResult As New Custom.OrderV2Res

                ' The request is sent under req.body.ClientCode, which for proprietary orders is
                ' the proprietary ID rather than sClientCode.
                Dim RawRes As Custom.CommonRawResp = Await SendOrderRequestV2Async(req, req.body.ClientCode)
                objResult = JsonConvert.DeserializeObject(Of Custom.OrderV2Res)(RawRes.JsonResponse)

                ' A null result means the reply body could not be read as an OrderV2Res; the local
                ' order is marked failed and both UI areas get the connection message.
                If objResult Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                    Exit Function
                End If

                ' Every non-zero head status is reported as an expired session, whatever its
                ' actual value, and the local order is marked failed.
                If objResult.head.status <> 0 Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                    Exit Function
                End If

                ' Only a reply with status zero gets here; it is passed on with the action letter,
                ' an empty string and the Web source tag.
                Call Receiver.Handle_RMSConfirmationV2(objResult, req.body.OrderFor, "", TcpReceiver.ByteResSource.Web)

            Catch ex As Exception
                ' Exceptions from sending or parsing are logged here, and the order is marked
                ' failed.
                ErrorLog(ex.StackTrace, ex.ToString)
                FailedToSendOrder(LocalOrderID)
                frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            End Try

            Exit Function

        Catch ex As Exception
            ' The outer handler covers building the request; it only logs, with no
            ' FailedToSendOrder call and no user message, so the local order is not marked failed.
            ErrorLog(ex.StackTrace, ex.ToString)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Cash segment counterpart of the commodity method, with the same build, confirm, send and
    ''' reply sequence. It differs in a fixed exchange type, a single proprietary ID, validity taken
    ''' from bGTC and a valid-till date that keeps its time of day.
    ''' </summary>
    Public Async Function CreateAndSend_CashOrderV2Async(sClientCode As String, iRequestType As Int16, sBuySell As String, sScripName As String, lQty As Long,
                                                         dOldOrderNumber As Long, lOldOrderVolume As Integer, lOldTradedQty As Integer, dExchOrderTime As Long,
                                                         sExch As String, sSeries As String, lDisQty As Long, bAtMarket As Boolean, dCurrentRate As Double, dTriggerRate As Double,
                                                         bIOC As Boolean, bGTC As Boolean, bStopLoss As Boolean, iScripCode As Integer, AfterHours As String, LocalOrderID As Long,
                                                         IsBulkUpload As Boolean, IsDuplicateOrder As Boolean, bProCli As Boolean, lTerminalID As Long,
                                                         sOrderFor As String, bHasOrderTypeChange As Boolean, p_sALIASCode As String, SLTriggered As Boolean,
                                                         sUniqueOrderID As String, p_dtOrderValidUpTo As Date) As Task(Of Boolean)

        Dim sConfirmation As String
        Dim OrderStatus As String = ""
        Dim Symbol As String

        OrderStatus = OrdStatusSent25p
        ' Starting empty, an unmatched iRequestType still yields a message that begins with the
        ' price part.
        sConfirmation = ""
        Try

            ' Scrip code 999901 is refused with a message box before any request is built; no
            ' order is marked failed and no confirmation is posted.
            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trade Station")
                Exit Function
            End If

            Dim req As New Custom.OrderReqV2
            req.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds).ToString & ")/"

            If iRequestType = 0 Then
                req.body.OrderFor = "P"
                req.body.ExchOrderID = 0
                req.body.TradedQty = 0
                sConfirmation = "your Place order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                req.body.OrderFor = "M"
                req.body.ExchOrderID = dOldOrderNumber
                req.body.TradedQty = lOldTradedQty
                sConfirmation = "your modify order request To " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = 2 Then
                req.body.OrderFor = "C"
                req.body.ExchOrderID = dOldOrderNumber
                req.body.TradedQty = lOldTradedQty
                sConfirmation = "your cancel order request To " & sBuySell & " " & sScripName.Trim & " " & lQty
            End If

            req.body.Exchange = sExch
            ' Exchange type is fixed to "C" for every cash order, whatever exchange sExch names.
            req.body.ExchangeType = "C"
            If bProCli = False Then
                req.body.ClientCode = sClientCode
            Else
                ' Proprietary cash orders use the EQ proprietary ID on every exchange.
                req.body.ClientCode = g_PropriteryIDEQ
            End If

            ' Unlike the commodity method, the client code is not upper-cased before prefixing the
            ' confirmation.
            Symbol = req.body.ClientCode
            req.body.OrderRequesterCode = g_OrderRequestCode
            req.body.MTFFlag = "N"
            req.body.DeviceId = Functions.MyFunc.MACAddress
            req.body.OrderType = sBuySell
            req.body.DisQty = lDisQty
            req.body.Qty = lQty
            req.body.Price = dCurrentRate
            req.body.AtMarket = bAtMarket
            req.body.IsStopLossOrder = bStopLoss
            req.body.StopLossPrice = dTriggerRate
            req.body.IOCOrder = bIOC
            ' GTC maps to validity 5 and all other orders to 0; IIf returns Object, which is
            ' converted on assignment.
            req.body.iOrderValidity = IIf(bGTC = True, 5, 0)
            ' The time of day is kept here, so 1970-01-03 15:30 gives "/Date(228600000)/" where
            ' the commodity method would send 172800000.
            req.body.ValidTillDate = "/Date(" & Convert.ToInt64((p_dtOrderValidUpTo - CDate("1970-01-01")).TotalMilliseconds).ToString & ")/"
            req.body.ScripCode = iScripCode
            req.body.AHPlaced = AfterHours
            req.body.OrderID = LocalOrderID
            req.body.RemoteOrderID = sUniqueOrderID
            req.body.PublicIP = stLogin.PublicIP
            req.body.AppSource = 4
            req.body.IsIntraday = IIf(sOrderFor = "I", True, False)

            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = WebSerMethod.HeaderKey
            req.head.osName = "WINDOWS"
            req.head.requestCode = "5POrdReqV4"


            Try
                If bAtMarket = True Then
                    sConfirmation = sConfirmation & " at Market "
                Else
                    ' Cash limit prices always show two decimals, so 99.5 reads "99.50".
                    sConfirmation = sConfirmation & " at Rs. " & Format(dCurrentRate, "#0.00")
                End If
                If bStopLoss = True Then sConfirmation = sConfirmation & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                sConfirmation = sConfirmation & " Is " & OrderStatus
                sConfirmation = Symbol & " " & sConfirmation

                frmMDI.ConfirmationsMess(sConfirmation, False)
                frmMDI.Write2MsgBoard(sConfirmation, sClientCode)

                Dim objResult As New Custom.OrderV2Res

                ' The reply is handled as in the commodity method: null means connection failure,
                ' non-zero status means expired session, status zero goes to the receiver.
                Dim RawRes As Custom.CommonRawResp = Await SendOrderRequestV2Async(req, req.body.ClientCode)
                objResult = JsonConvert.DeserializeObject(Of Custom.OrderV2Res)(RawRes.JsonResponse)

                If objResult Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                    Exit Function
                End If

                If objResult.head.status <> 0 Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                    Exit Function
                End If

                Call Receiver.Handle_RMSConfirmationV2(objResult, req.body.OrderFor, "", TcpReceiver.ByteResSource.Web)

            Catch ex As Exception
                ' Send or deserialization exceptions are logged, the local order is marked failed
                ' and the connection message is shown in both places.
                ErrorLog(ex.StackTrace, ex.ToString)
                FailedToSendOrder(LocalOrderID)
                frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            End Try

            Exit Function

        Catch ex As Exception
            ' Only request-building errors reach here; they are logged and the local order is left
            ' without a failure mark.
            ErrorLog(ex.StackTrace, ex.ToString)
            Exit Function
        End Try

    End Function
End Class

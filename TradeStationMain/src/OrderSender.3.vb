' These methods build and send order requests in three ways: place, modify or cancel. Two of them
' handle F&O and currency orders as a head/body request object sent through SendOrderRequestV2,
' and the third handles currency orders as a fixed-layout binary packet sent through
' WebSerMethod.SendOrderOnWeb. Each method builds the request from its arguments and composes a
' confirmation line. It posts that line to frmMDI before the send, so the user sees the "sent"
' text even when the send then fails. A send failure calls FailedToSendOrder with the local order
' id and posts a failure message. Exceptions are logged through ErrorLog and never reach the
' caller.
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.Management
Imports System.Runtime.InteropServices
Imports CefSharp.WinForms
Imports System.Web

Partial Public Class OrderSender

    ''' <summary>
    ''' Builds an F&amp;O request object and sends it. The response decides the outcome: a null
    ''' response means a connection failure, a nonzero head status is handled as an expired session,
    ''' and any other response goes to Receiver.Handle_RMSConfirmationV2. Several parameters, such
    ''' as the instrument, expiry, strike, option type and terminal id, are accepted but not used
    ''' when building this request.
    ''' </summary>
    Public Function CreateAndSend_FOOrderV2(ByVal sClientCode As String, ByVal iRequestType As Short,
                                            ByVal sBuySell As String, ByVal sSymbol As String,
                                            ByVal lQty As Long, ByVal dOldOrderNumber As Long,
                                            ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sInstrument As String, ByVal lExpiryDt As Long, ByVal dStrikePrice As Double, ByVal sOptionType As String, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal sOrdProduct As String, ByVal lDisQty As Long) As Boolean
        Dim sqry As String = ""

        Dim bRetVal As Boolean = False
        Dim sConfirmMsg As String

        sSymbol = sSymbol.Trim

        Try
            Dim sLogMsg As String = ""

            Dim strCode = ""
            'with RMS2
            Dim objOrdReq As New Custom.OrderReqV2
            ' Formats the time as a "/Date(ms)/" string, using the milliseconds from midnight 1
            ' Jan 1970 to GetDate(), computed on the DateTime values as they are. For example, a
            ' GetDate() of 1970-01-02 00:00 gives "/Date(86400000)/".
            objOrdReq.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds()) & ")/"

            ' Request type 0 places, 1 modifies and 2 cancels, giving OrderFor "P", "M" or "C".
            ' Modify and cancel carry the old exchange order number and traded quantity, while
            ' place sends "0" and 0. Any other value leaves these fields unset and sConfirmMsg
            ' Nothing, so the confirmation text starts at the price part.
            If iRequestType = 0 Then
                objOrdReq.body.OrderFor = "P"
                objOrdReq.body.ExchOrderID = CStr(0)
                objOrdReq.body.TradedQty = 0
                sConfirmMsg = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                objOrdReq.body.OrderFor = "M"
                objOrdReq.body.ExchOrderID = CStr(dOldOrderNumber)
                objOrdReq.body.TradedQty = iOldTradedQty
                sConfirmMsg = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty

            ElseIf iRequestType = 2 Then
                objOrdReq.body.OrderFor = "C"
                objOrdReq.body.ExchOrderID = CStr(dOldOrderNumber)
                objOrdReq.body.TradedQty = iOldTradedQty
                sConfirmMsg = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            End If

            objOrdReq.body.Exchange = sExch
            objOrdReq.body.ExchangeType = sExchType
            ' Client orders use the caller's client code. Pro orders use a proprietary id chosen
            ' by segment: exchange N or B with type D takes g_PropriteryIDEQ, and M with U takes
            ' g_PropriteryIDMU. Any other pro pair leaves ClientCode as the new request object set
            ' it. strCode follows whichever value results, because it is read back from the body.
            If bProCli = False Then
                objOrdReq.body.ClientCode = sClientCode
            Else
                If (sExch = "N" Or sExch = "B") And sExchType = "D" Then
                    objOrdReq.body.ClientCode = g_PropriteryIDEQ
                ElseIf sExch = "M" And sExchType = "U" Then
                    objOrdReq.body.ClientCode = g_PropriteryIDMU
                End If
            End If
            strCode = objOrdReq.body.ClientCode

            objOrdReq.body.OrderRequesterCode = g_OrderRequestCode
            objOrdReq.body.OrderType = sBuySell
            objOrdReq.body.DisQty = lDisQty
            objOrdReq.body.Qty = lQty
            objOrdReq.body.Price = dLimitRate
            objOrdReq.body.MTFFlag = "N"
            objOrdReq.body.DeviceId = MyFunc.MACAddress()
            objOrdReq.body.AtMarket = bAtMarket
            objOrdReq.body.IsStopLossOrder = bStopLoss
            objOrdReq.body.StopLossPrice = dTriggerRate
            objOrdReq.body.IOCOrder = bIOC
            objOrdReq.body.iOrderValidity = 0
            ' Validity is fixed at 0, and the valid-till date is the epoch in the same
            ' "/Date(ms)/" form used for OrderDateTime.
            objOrdReq.body.ValidTillDate = "/Date(0)/"
            objOrdReq.body.ScripCode = iScripCode
            objOrdReq.body.AHPlaced = sAfterHours
            objOrdReq.body.OrderID = LocalOrderID
            objOrdReq.body.RemoteOrderID = sUniqueOrderID
            objOrdReq.body.PublicIP = stLogin.PublicIP
            objOrdReq.body.AppSource = AppSource.ODIN_WEB
            ' Only the product code "I" marks the order intraday, and every other code sends
            ' False.
            objOrdReq.body.IsIntraday = IIf(sOrdProduct = "I", True, False)
            ' The head carries the application name, the running assembly version, the shared
            ' WebSerMethod.HeaderKey and a fixed request code. These fields identify the caller to
            ' the service.
            objOrdReq.head.appName = "5PTRADE"
            objOrdReq.head.appVer = My.Application.Info.Version.ToString
            objOrdReq.head.key = WebSerMethod.HeaderKey
            objOrdReq.head.osName = "WINDOWS"
            objOrdReq.head.requestCode = "5POrdReqV4"

            Try

                ' The confirmation line is built from the price, then the optional stop-loss, then
                ' the sent status, and finally the client code is put in front. For example, a
                ' limit buy at 101.5 with SL 100 reads "<code> your Place order request to BUY
                ' <symbol> <qty> at Rs. 101.50 With SL Rs. 100.00 Is " followed by
                ' OrdStatusSent25p. F&O prices are shown with two decimals.
                If bAtMarket Then
                    sConfirmMsg &= " at Market "
                Else
                    sConfirmMsg &= " at Rs. " & Format(dLimitRate, "#0.00")
                End If
                If bStopLoss Then
                    sConfirmMsg &= " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If
                sConfirmMsg &= " Is " & OrdStatusSent25p

                sConfirmMsg = strCode & " " & sConfirmMsg
                frmMDI.ConfirmationsMess(sConfirmMsg)
                frmMDI.Write2MsgBoard(sConfirmMsg, sClientCode)

                Dim objOrdReqRes As New Custom.OrderV2Res
                objOrdReqRes = SendOrderRequestV2(objOrdReq)
                ' A Nothing response is treated as a connection failure. A nonzero head.status is
                ' treated as an expired session, which also triggers sessionexpirehandling. Only a
                ' status of zero passes the response, together with the original OrderFor code, on
                ' to the confirmation handler.
                If objOrdReqRes Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
                ElseIf objOrdReqRes.head.status <> 0.0 Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order")
                    sessionexpirehandling()
                Else
                    ' The handler gets the "P", "M" or "C" code it was sent with, so it can tell
                    ' place, modify and cancel responses apart. The response source is marked as
                    ' Web.
                    Receiver.Handle_RMSConfirmationV2(objOrdReqRes, objOrdReq.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return bRetVal

    End Function
    ''' <summary>
    ''' Builds a currency order as a binary Custom.OrderPacket, turns it into bytes with
    ''' MyFunc.BuildByteArr, sends it through WebSerMethod.SendOrderOnWeb, and then records it with
    ''' OrderLog. Here sOrderFor holds the side text, and prices are scaled to integer-style units
    ''' before packing.
    ''' </summary>
    Public Function CreateAndSend_CurrOrder(ByVal sClientCode As String, ByVal iRequestType As Short,
                                                ByVal sOrderFor As String, ByVal sSymbol As String,
                                                ByVal lQty As Long, ByVal dOldOrderNumber As Long,
                                                ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sInstrument As String, ByVal lExpiryDt As Long, ByVal dStrikePrice As Double, ByVal sOptionType As String, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal sOrdProduct As String, ByVal lDisQty As Long) As Boolean

        Dim outReq As New Custom.OrderPacket
        Dim sqry As String = ""

        Dim bRetVal As Boolean = False
        Dim sConfirmMsg As String

        sSymbol = sSymbol.Trim
        Dim strCode As String
        Try
            Dim sLogMsg As String = ""
            Dim sLogType As String = ""
            ' Request type 0 records g_LastOrderTime and zeroes all old-order fields. Modify and
            ' cancel copy the old order number into both OldOrderNumber and ExchOrderNumber. Only
            ' modify sets ExchOrderTime and marks the modified flag.
            If iRequestType = 0 Then
                g_LastOrderTime = Now
                outReq.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceRequest
                outReq.OldOrderNumber = 0
                outReq.OldOrderVolume = 0
                outReq.OldTradedQty = 0
                outReq.ExchOrderNumber = 0
                outReq.Order_Flag.modified = 0
                sLogType = "Place"
                sConfirmMsg = "your place order request to " & sOrderFor & " " & sSymbol & " " & lQty
            ElseIf iRequestType = 1 Then
                outReq.MsgHeader.MsgCd = Custom.MessageCodes.OrderModifyRequest
                outReq.OldOrderNumber = dOldOrderNumber
                outReq.OldOrderVolume = iOldOrderVolume
                outReq.OldTradedQty = iOldTradedQty
                outReq.ExchOrderNumber = dOldOrderNumber
                outReq.ExchOrderTime = lExchOrderTime
                outReq.Order_Flag.modified = True
                sLogType = "Modify"
                sConfirmMsg = "your modify order request to " & sOrderFor & " " & sSymbol & " " & lQty
            ElseIf iRequestType = 2 Then
                outReq.MsgHeader.MsgCd = Custom.MessageCodes.OrderCancelRequest
                outReq.OldOrderNumber = dOldOrderNumber
                outReq.OldOrderVolume = iOldOrderVolume
                outReq.OldTradedQty = iOldTradedQty
                outReq.ExchOrderNumber = dOldOrderNumber
                outReq.Order_Flag.modified = 0
                sLogType = "Cancel"
                sConfirmMsg = "your cancel order request to " & sOrderFor & " " & sSymbol & " " & lQty
            End If

            ' The header length is the marshalled size of the whole packet type. It depends on the
            ' type's layout, not on the field values set after it.
            outReq.MsgHeader.MsgLen = Marshal.SizeOf(outReq)

            ' Asc takes the character code of each one-letter field. An empty exchange, product,
            ' exchange type or after-hours string throws, and the outer Catch then logs it, so
            ' nothing is sent or order-logged.
            outReq.Exch = Asc(sExch)
            outReq.OrderProduct = Asc(sOrdProduct)
            Dim lVolumeMultiplier As Long
            ' Only exchange B with type U scales by 10,000, and every other pair scales by
            ' 10,000,000. For example, a limit of 82.5 packs as 825,000 on B/U and as 825,000,000
            ' elsewhere. The trigger price uses the same factor.
            If sExch.Trim.ToUpper = "B" And sExchType.Trim.ToUpper = "U" Then
                lVolumeMultiplier = 10000
            Else
                lVolumeMultiplier = 10000000
            End If
            If bProCli = False Then
                outReq.ClientCode = sClientCode
            Else
                outReq.ClientCode = g_PropriteryIDEQ
            End If
            strCode = outReq.ClientCode

            outReq.OrderRequestorCode = g_OrderRequestCode

            ' Only the exact text "BUY" gives 1, and any other side text, including "Buy", gives
            ' 2.
            outReq.BuySell = IIf(sOrderFor = "BUY", 1, 2)
            outReq.DisclosedVol = lDisQty
            outReq.DisclosedVolRemaining = lDisQty
            outReq.TotalVolRemaining = lQty
            outReq.Volume = lQty

            ' A market order sends price 0. The market flag is set here and set again from
            ' bAtMarket in the flag block below.
            If bAtMarket = True Then
                outReq.Price = 0
                outReq.Order_Flag.market = True
            Else
                outReq.Price = dLimitRate * lVolumeMultiplier
                outReq.Order_Flag.market = False
            End If
            outReq.TriggerPrice = dTriggerRate * lVolumeMultiplier

            ' The day flag is the opposite of IOC, so one of the two is always set. The stop-loss
            ' flag follows bStoppLoss, and every other flag is cleared.
            With outReq.Order_Flag
                .aon = False
                .ioc = bIOC
                .gtc = False
                .day = Not bIOC
                .mit = False
                .sl = bStoppLoss
                .market = bAtMarket
                .ato = False
                .frozen = False
                .traded = False
                .matchedind = False
                .mf = False
            End With
            outReq.Exchtype = Asc(sExchType)

            outReq.ScripCode = iScripCode
            outReq.TerminalID = lTerminalID
            outReq.AfterHrs = Asc(sAfterHours)

            outReq.LocalOrderID = LocalOrderID
            outReq.LocalOrderDt = GetDate()
            outReq.IsBulkOrder = IsBulkUpLoad
            outReq.IsIntraDay = IIf(sOrdProduct = "I", True, False)
            outReq.HasOrderTypeChange = False
            outReq.ALIASCode = p_sALIASCode
            outReq.IsSLTriggered = SLTriggered
            outReq.UniqueOrderID = sUniqueOrderID
            Dim arr() As Byte
            ' The packet is converted to bytes only after every field is filled, so any field set
            ' later would not reach the wire.
            arr = MyFunc.BuildByteArr(arr, outReq)
            Try

                If bAtMarket Then
                    sConfirmMsg &= " at Market "
                Else
                    ' Currency prices are shown with four decimals, so 82.5 appears as "82.5000".
                    sConfirmMsg &= " at Rs. " & Format(dLimitRate, "#0.0000")
                End If
                If bStoppLoss Then
                    sConfirmMsg &= " with SL Rs. " & Format(dTriggerRate, "#0.0000")
                End If

                sConfirmMsg &= " is " & OrdStatusSent25p

                sConfirmMsg = strCode & " " & sConfirmMsg
                frmMDI.ConfirmationsMess(sConfirmMsg)
                frmMDI.Write2MsgBoard(sConfirmMsg, sClientCode)

                ' SendOrderOnWeb returning False is reported as a connection failure. An exception
                ' thrown inside this Try is logged here and swallowed, so the OrderLog call below
                ' still runs.
                If WebSerMethod.SendOrderOnWeb(arr, sClientCode, False, LocalOrderID, True) = False Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
            ' Logs the request with the pending quantity taken as old volume minus old traded. For
            ' example, a modify of an order with volume 100 and 40 traded logs 60, and a place
            ' logs 0. The market and stop-loss flags are written as "Y" or "N".
            OrderLog(sLogType, sClientCode, GetDate(), sExch, "D", iScripCode, sOrderFor, outReq.Volume, IIf(bAtMarket = True, "Y", "N"), dLimitRate, IIf(bStoppLoss = True, "Y", "N"), dTriggerRate, iOldTradedQty, 0, OrdStatusSent25p, iOldOrderVolume - iOldTradedQty, 0, dOldOrderNumber, lExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return bRetVal
    End Function

    ''' <summary>
    ''' Sends a currency order through the same head/body request path as the F&amp;O version. For a
    ''' pro order it always uses g_PropriteryIDEQ, whatever the exchange. It shows prices with four
    ''' decimals, and it trims the symbol only inside the confirmation text.
    ''' </summary>
    Public Function CreateAndSend_CurrOrderV2(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sInstrument As String, ByVal lExpiryDt As Long, ByVal dStrikePrice As Double, ByVal sOptionType As String, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal p_sALIASCode As String, ByVal SLTriggered As Boolean, ByVal sUniqueOrderID As String, ByVal sOrdProduct As String, ByVal lDisQty As Long) As Boolean
        Dim sqry As String = ""

        Dim bRetVal As Boolean = False
        Dim sConfirmMsg As String
        Dim sLogType As String

        Try
            Dim sLogMsg As String = ""

            Dim strCode = ""
            'with RMS2
            Dim objOrdReq As New Custom.OrderReqV2
            objOrdReq.body.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds()) & ")/"

            ' The request-type mapping is the same as in the F&O request: 0 gives "P", 1 gives "M"
            ' and 2 gives "C". Other values leave OrderFor unset.
            If iRequestType = 0 Then
                objOrdReq.body.OrderFor = "P"
                objOrdReq.body.ExchOrderID = CStr(0)
                objOrdReq.body.TradedQty = 0
                sConfirmMsg = "your Place order request to " & sBuySell & " " & sSymbol.Trim & " " & lQty
            ElseIf iRequestType = 1 Then
                objOrdReq.body.OrderFor = "M"
                objOrdReq.body.ExchOrderID = CStr(dOldOrderNumber)
                objOrdReq.body.TradedQty = iOldTradedQty
                sConfirmMsg = "your modify order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty

            ElseIf iRequestType = 2 Then
                objOrdReq.body.OrderFor = "C"
                objOrdReq.body.ExchOrderID = CStr(dOldOrderNumber)
                objOrdReq.body.TradedQty = iOldTradedQty
                sConfirmMsg = "your cancel order request To " & sBuySell & " " & sSymbol.Trim & " " & lQty
            End If

            objOrdReq.body.Exchange = sExch
            objOrdReq.body.ExchangeType = sExchType
            ' Unlike the F&O version, a pro order here takes g_PropriteryIDEQ for every exchange
            ' and type pair.
            If bProCli = False Then
                objOrdReq.body.ClientCode = sClientCode
            Else
                objOrdReq.body.ClientCode = g_PropriteryIDEQ
            End If
            strCode = objOrdReq.body.ClientCode

            objOrdReq.body.OrderRequesterCode = g_OrderRequestCode
            objOrdReq.body.OrderType = sBuySell
            objOrdReq.body.DisQty = lDisQty
            objOrdReq.body.Qty = lQty
            objOrdReq.body.Price = dLimitRate
            objOrdReq.body.MTFFlag = "N"
            objOrdReq.body.DeviceId = MyFunc.MACAddress()
            objOrdReq.body.AtMarket = bAtMarket
            objOrdReq.body.IsStopLossOrder = bStopLoss
            objOrdReq.body.StopLossPrice = dTriggerRate
            objOrdReq.body.IOCOrder = bIOC
            objOrdReq.body.iOrderValidity = 0
            objOrdReq.body.ValidTillDate = "/Date(0)/"
            objOrdReq.body.ScripCode = iScripCode
            objOrdReq.body.AHPlaced = sAfterHours
            objOrdReq.body.OrderID = LocalOrderID
            objOrdReq.body.RemoteOrderID = sUniqueOrderID
            objOrdReq.body.PublicIP = stLogin.PublicIP
            objOrdReq.body.AppSource = AppSource.ODIN_WEB
            objOrdReq.body.IsIntraday = IIf(sOrdProduct = "I", True, False)
            objOrdReq.head.appName = "5PTRADE"
            objOrdReq.head.appVer = My.Application.Info.Version.ToString
            objOrdReq.head.key = WebSerMethod.HeaderKey
            objOrdReq.head.osName = "WINDOWS"
            objOrdReq.head.requestCode = "5POrdReqV4"

            ' Builds the same confirmation layout as the F&O version, but prices show four
            ' decimals, so 82.5 appears as "82.5000".
            Try
                If bAtMarket Then
                    sConfirmMsg &= " at Market "
                Else
                    sConfirmMsg &= " at Rs. " & Format(dLimitRate, "#0.0000")
                End If
                If bStopLoss Then
                    sConfirmMsg &= " With SL Rs. " & Format(dTriggerRate, "#0.0000")
                End If
                sConfirmMsg &= " Is " & OrdStatusSent25p

                sConfirmMsg = strCode & " " & sConfirmMsg
                frmMDI.ConfirmationsMess(sConfirmMsg)
                frmMDI.Write2MsgBoard(sConfirmMsg, sClientCode)

                Dim objOrdReqRes As New Custom.OrderV2Res
                objOrdReqRes = SendOrderRequestV2(objOrdReq)

                ' The response branches match the F&O version: no response means a connection
                ' failure, a nonzero status means an expired session, and zero goes to
                ' Handle_RMSConfirmationV2 with the OrderFor code.
                If objOrdReqRes Is Nothing Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
                ElseIf objOrdReqRes.head.status <> 0.0 Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Session Expired, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order")
                    sessionexpirehandling()
                Else
                    Receiver.Handle_RMSConfirmationV2(objOrdReqRes, objOrdReq.body.OrderFor, "", TcpReceiver.ByteResSource.Web)
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return bRetVal
    End Function

End Class

' Builds outgoing order requests from the parameters a caller supplies and sends or queues them.
' The first path packs the three legs of a bracket order (entry, stop-loss cover, limit) into one
' fixed-layout record, converts it to bytes, and sends it. The second path packs a single place,
' modify or cancel request into a binary packet and sends it. The third path fills a bulk record
' and appends it to the shared WebSerMethod.OrdBulkFNO list. Each path composes confirmation text
' for frmMDI before the send or queue step, and the byte-sending paths then write OrderLog rows.
' The paths share the globals g_LastOrderTime, g_OrderRequestCode and the proprietary client IDs.
Option Strict Off
Option Explicit On

Imports Functions
Imports System.Runtime.InteropServices

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.Common


Partial Public Class OrderSender
    ''' <summary>
    ''' Sends a bracket order: one record carries local and unique IDs for the normal, SL and limit
    ''' legs, so every confirmation, failure mark and log entry below is produced three times. Only
    ''' request type 0 (place) sets the message code and the message texts. Every path shown returns
    ''' False.
    ''' </summary>
    Public Function CreateAndSendSMOrder(ByVal sClientCode As String, ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderIDNormal As Long, ByVal LocalOrderIDSL As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, Optional ByVal bHasOrderTypeChange As Boolean = False, Optional ByVal p_sALIASCode As String = "", Optional ByVal SLTriggered As Boolean = False, Optional ByVal sUniqueOrderIDNormal As String = "", Optional ByVal sUniqueOrderIDSL As String = "", Optional ByVal sUniqueOrderIDLimit As String = "", Optional ByVal LocalOrderIDLimit As Long = 0, Optional ByVal LimitPrice As Double = 0) As Boolean
        Dim sOldOrderVolume As String
        Dim sOrderType As String
        Dim bSend As Boolean
        Dim arrByte As Byte()
        Dim SendSMOrdRec As New Custom.OrderEntryRequestForSMProdut()
        Dim bCancelOrder As Boolean = False
        Dim OrdStatus As String = OrdStatusSent25p
        Dim sSendMessage As String = ""

        Dim sSendMessageSL As String = ""
        Dim sSendMessageLimit As String = ""
        Dim sClientName As String
        Dim strClient As String
        Dim iMultiply As Integer = 100

        Try

            ' Scrip code 999901 is refused with a message box before anything is built, sent or
            ' logged.
            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place order in this scrip", MsgBoxStyle.Exclamation, "Trade Station")
                Return False
            End If
            If iRequestType = 0 Then 'Order place
                ' The last-order timestamp is refreshed only for placements.
                g_LastOrderTime = Now
                SendSMOrdRec.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceRequest
                SendSMOrdRec.ExchOrderNumber = 0
                SendSMOrdRec.EntryDateTime = 0
                SendSMOrdRec.LastModified = 0

                SendSMOrdRec.Order_Flag.Modified = False
                sOrderType = "place"
                ' IndexOf("B") = 0 means sBuySell starts with "B". The SL and limit texts name the
                ' opposite side, so "BUY" yields a "buy" entry text, a "SELL" cover text and a
                ' "sell" limit text.
                sSendMessage = "your place " & "Bracket " & IIf(sBuySell.IndexOf("B") = 0, "buy", "sell") & " order request to " & sBuySell & " " & sScripName.Trim() & " " & lQty
                sSendMessageSL = "your place " & "Bracket " & " cover order request to " & IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY") & " " & sScripName.Trim() & " " & lQty
                sSendMessageLimit = "your place " & "Bracket Order " & IIf(sBuySell.IndexOf("B") = 0, "sell", "buy") & " order request to " & IIf(sBuySell.IndexOf("B") = 0, "SELL", "BUY") & " " & sScripName.Trim() & " " & lQty
            End If

            ' The header length is the marshalled size of the record, so it follows the struct
            ' layout and not the length of the strings placed in it.
            SendSMOrdRec.MsgHeader.MsgLen = Marshal.SizeOf(SendSMOrdRec)
            ' Asc takes the character code of the first character. An empty sExch throws, and the
            ' outer Catch then skips sending and logging entirely.
            SendSMOrdRec.Exch = Asc(sExch)
            ' For exchange types D and U only the first space-separated token of the scrip name
            ' becomes the symbol, e.g. "NIFTY 25JAN FUT" gives "NIFTY". Other types use the whole
            ' name.
            If (sExchType = "D") Or (sExchType = "U") Then
                SendSMOrdRec.Symbol = Split(sScripName, " ")(0)
            Else
                SendSMOrdRec.Symbol = sScripName
            End If
            SendSMOrdRec.ScripName = sScripName

            SendSMOrdRec.Series = sSeries
            ' Pro orders carry the proprietary equity ID. strClient holds whichever code went into
            ' the record and prefixes every message, while the message board is still keyed by the
            ' caller's sClientCode.
            If bProCli = False Then
                SendSMOrdRec.ClientCode = sClientCode
            Else
                SendSMOrdRec.ClientCode = g_PropriteryIDEQ
            End If
            strClient = SendSMOrdRec.ClientCode
            SendSMOrdRec.OrderRequestorCode = g_OrderRequestCode '3 digit Branch Code

            ' 1 is sent when the first character is "B" and 2 otherwise. Substring(0, 1) throws on
            ' an empty string.
            SendSMOrdRec.BuySell = IIf(sBuySell.Substring(0, 1) = "B", 1, 2)

            SendSMOrdRec.Volume = lQty
            ' Prices are sent scaled by a multiplier: 100 by default, 10000 for M/U and 10000000
            ' for N/U. For example, 123.45 at the default gives 12345, and 1.2345 on N/U gives
            ' 12345000. Price, limit and trigger all use the same multiplier.
            If (sExch = "M") And (sExchType = "U") Then
                iMultiply = 10000
            ElseIf (sExch = "N") And (sExchType = "U") Then
                iMultiply = 10000000
            End If
            SendSMOrdRec.Price = dCurrentRate * iMultiply

            SendSMOrdRec.LimitPrice = LimitPrice * iMultiply

            ' The record is always flagged at market, which matches the entry-leg text that reads
            ' "at Market".
            SendSMOrdRec.AtMarket = True

            SendSMOrdRec.TriggerPrice = dTriggerRate * iMultiply

            ''IMP flag sub flag tag
            SendSMOrdRec.Order_Flag.MF = False
            SendSMOrdRec.Order_Flag.AON = False
            ' IOC and Day are set as complements, so exactly one validity flag is on.
            SendSMOrdRec.Order_Flag.IOC = bIOC
            SendSMOrdRec.Order_Flag.GTC = False
            SendSMOrdRec.Order_Flag.Day = Not bIOC
            SendSMOrdRec.Order_Flag.SL = bStopLoss
            SendSMOrdRec.Order_Flag.Market = False
            SendSMOrdRec.Order_Flag.ATO = False
            SendSMOrdRec.Order_Flag.Frozen = False
            SendSMOrdRec.Order_Flag.Traded = False
            SendSMOrdRec.Order_Flag.MatchedInd = False

            SendSMOrdRec.OERemarks.BrokerOrderID = 0
            SendSMOrdRec.OERemarks.ExchType = Asc(sExchType)
            SendSMOrdRec.OERemarks.OrderRequestorNo = 0
            SendSMOrdRec.OERemarks.ScripCode = iScripCode
            SendSMOrdRec.OERemarks.TerminalID = lTerminalID

            ' After-hours is sent as the code of the first character of AfterHours. An empty
            ' string throws here.
            SendSMOrdRec.AfterHrs = Asc(AfterHours)
            SendSMOrdRec.LocalOrderIDNormal = LocalOrderIDNormal
            SendSMOrdRec.LocalOrderIDSL = LocalOrderIDSL
            SendSMOrdRec.LocalOrderIDLimit = LocalOrderIDLimit

            SendSMOrdRec.LocalOrderDt = GetDate()

            SendSMOrdRec.IsBulkOrder = IsBulkUpload
            SendSMOrdRec.IsDuplicateOrder = IsDuplicateOrder

            ' Only sOrderFor "D" marks the order non-intraday; any other value, including empty,
            ' is intraday.
            If sOrderFor = "D" Then
                SendSMOrdRec.IsIntraDay = False
            Else
                SendSMOrdRec.IsIntraDay = True
            End If

            SendSMOrdRec.HasOrderTypeChange = bHasOrderTypeChange

            SendSMOrdRec.ALIASCode = p_sALIASCode

            SendSMOrdRec.UniqueOrderIDNormal = sUniqueOrderIDNormal
            SendSMOrdRec.UniqueOrderIDSL = sUniqueOrderIDSL
            SendSMOrdRec.UniqueOrderIDLimit = sUniqueOrderIDLimit

            ' The struct is turned into bytes only after every field is set, so any field assigned
            ' after this line would not reach the send call.
            arrByte = Functions.MyFunc.BuildByteArr(arrByte, SendSMOrdRec)
            ' Message and send errors are caught here, so the three OrderLog calls below still run
            ' after a failed send.
            Try

                sSendMessage = sSendMessage & " at Market "
                ' The format "#00.00" keeps at least two integer digits, e.g. 5.5 becomes "05.50".
                ' The SL text reads "at Rs. 100.00 with SL Rs. 95.00" for a rate of 100 and a
                ' trigger of 95.
                sSendMessageSL = sSendMessageSL & " at Rs. " & Format(dCurrentRate, "#00.00")
                sSendMessageSL = sSendMessageSL & " with SL Rs. " & Format(dTriggerRate, "#00.00")
                sSendMessageLimit = sSendMessageLimit & " at Rs. " & Format(LimitPrice, "#00.00")
                sSendMessage = sSendMessage & " is " & OrdStatusSent25p
                sSendMessageSL = sSendMessageSL & " is " & OrdStatusSent25p
                sSendMessageLimit = sSendMessageLimit & " is " & OrdStatusSent25p
                sSendMessage = strClient & " " & sSendMessage
                sSendMessageSL = strClient & " " & sSendMessageSL
                sSendMessageLimit = strClient & " " & sSendMessageLimit

                ' Confirmations are shown before the send attempt, so the "sent" texts appear even
                ' when the send then fails; a failure adds its own separate message.
                frmMDI.ConfirmationsMess(sSendMessage, False)
                frmMDI.ConfirmationsMess(sSendMessageSL, False)
                frmMDI.ConfirmationsMess(sSendMessageLimit, False)
                frmMDI.Write2MsgBoard(sSendMessage, sClientCode)
                frmMDI.Write2MsgBoard(sSendMessageSL, sClientCode)
                frmMDI.Write2MsgBoard(sSendMessageLimit, sClientCode)

                ' A failed send marks each of the three local order IDs as failed individually,
                ' then reports one connection-failure message.
                If WebSerMethod.SendSMOrderOnWeb(arrByte, sClientCode, False, LocalOrderIDNormal, LocalOrderIDSL, LocalOrderIDLimit, True) = False Then
                    FailedToSendOrder(LocalOrderIDNormal)
                    FailedToSendOrder(LocalOrderIDSL)
                    FailedToSendOrder(LocalOrderIDLimit)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' Entry-leg log row: at market "Y", rate dCurrentRate, no SL. The pending quantity
            ' column is lOldOrderVolume - lOldTradedQty.
            OrderLog(sOrderType, sClientCode, GetDate, sExch, sExchType, iScripCode, sBuySell, SendSMOrdRec.Volume, "Y", dCurrentRate, "N", 0, lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, sUniqueOrderIDNormal, ConfirmationType.SendTo5P)

            ' SL-leg log row: at market "N", SL "Y", with the trigger rate and the SL unique ID.
            OrderLog(sOrderType, sClientCode, GetDate, sExch, sExchType, iScripCode, sBuySell, SendSMOrdRec.Volume, "N", dCurrentRate, "Y", dTriggerRate,
                      lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, sUniqueOrderIDSL, ConfirmationType.SendTo5P)

            ' Limit-leg log row: logged at LimitPrice, with neither market nor SL set, under the
            ' limit unique ID.
            OrderLog(sOrderType, sClientCode, GetDate, sExch, sExchType, iScripCode, sBuySell, SendSMOrdRec.Volume, "N", LimitPrice, "N", 0, lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, sUniqueOrderIDLimit, ConfirmationType.SendTo5P)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return bCancelOrder
    End Function

    ''' <summary>
    ''' Builds one binary packet for a place (0), modify (1) or cancel (2) request and sends it. Any
    ''' other request type leaves sMsg unset and sOrderType empty, and the later concatenations
    ''' treat the unset sMsg as empty text.
    ''' </summary>
    Public Function CreateAndSend_FOOrder(sClientCode As String, iRequestType As Short, sOrderFor As String, sSymbol As String, lQty As Long, dOldOrderNumber As Long, iOldOrderVolume As Integer, iOldTradedQty As Integer, lExchOrderTime As Long, sExch As String, sExchType As String, sInstrument As String, lExpiryDt As Long, dStrikePrice As Double, sOptionType As String, bAtMarket As Boolean, dLimitRate As Double, dTriggerRate As Double, bIOC As Boolean, bStoppLoss As Boolean, iScripCode As Integer, sAfterHours As String, LocalOrderID As Long, IsBulkUpLoad As Boolean, IsDuplicateOrder As Boolean, bProCli As Boolean, lTerminalID As Long, Optional ByVal p_sALIASCode As String = "", Optional ByVal SLTriggered As Boolean = False, Optional ByVal sUniqueOrderID As String = "", Optional ByVal sOrdProduct As String = "", Optional ByVal lDisQty As Long = 0) As Boolean
        Dim SendOrdRec As New Custom.OrderPacket
        Dim OrdStatus As String = OrdStatusSent25p
        Dim bCancelOrder As Boolean = False

        sSymbol = sSymbol.Trim

        Try

            Dim sMsg As String
            Dim arrOrder As Byte()
            Dim sOrderType As String

            sOrderType = ""

            If iRequestType = 0 Then

                g_LastOrderTime = Now
                ' A placement zeroes every field that refers to an existing order.
                SendOrdRec.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceRequest
                SendOrdRec.OldOrderNumber = 0
                SendOrdRec.OldOrderVolume = 0
                SendOrdRec.OldTradedQty = 0
                SendOrdRec.ExchOrderNumber = 0
                SendOrdRec.Order_Flag.modified = False
                sOrderType = "Place"
                sMsg = "your place order request to " & sOrderFor & " " & sSymbol & " " & lQty
            ElseIf iRequestType = 1 Then

                ' Modify and cancel copy the old order number into both OldOrderNumber and
                ' ExchOrderNumber, together with the exchange order time. Only modify sets the
                ' modified flag.
                SendOrdRec.MsgHeader.MsgCd = Custom.MessageCodes.OrderModifyRequest
                SendOrdRec.OldOrderNumber = dOldOrderNumber
                SendOrdRec.OldOrderVolume = iOldOrderVolume
                SendOrdRec.OldTradedQty = iOldTradedQty
                SendOrdRec.ExchOrderNumber = dOldOrderNumber
                SendOrdRec.ExchOrderTime = lExchOrderTime
                SendOrdRec.Order_Flag.modified = True
                ' Asc on sOrdProduct throws when it is empty, its default. Modify and cancel
                ' therefore need a product code, or the outer Catch skips both the send and the
                ' log.
                SendOrdRec.OrderProduct = Asc(sOrdProduct)
                sOrderType = "Modify"
                sMsg = "your modify order request to " & sOrderFor & " " & sSymbol & " " & lQty
            ElseIf iRequestType = 2 Then

                SendOrdRec.MsgHeader.MsgCd = Custom.MessageCodes.OrderCancelRequest

                '13349  -  MCX – Unable to cancel order response was earlier assigning price not Order No
                SendOrdRec.OldOrderNumber = dOldOrderNumber
                SendOrdRec.OldOrderVolume = iOldOrderVolume
                SendOrdRec.OldTradedQty = iOldTradedQty
                SendOrdRec.ExchOrderNumber = dOldOrderNumber
                SendOrdRec.ExchOrderTime = lExchOrderTime
                SendOrdRec.Order_Flag.modified = False
                SendOrdRec.OrderProduct = Asc(sOrdProduct)
                sOrderType = "Cancel"
                sMsg = "your cancel order request to " & sOrderFor & " " & sSymbol & " " & lQty
            End If

            SendOrdRec.MsgHeader.MsgLen = Marshal.SizeOf(SendOrdRec)

            SendOrdRec.Exch = Asc(sExch)

            ' For pro orders, N or B with type D uses the equity proprietary ID and M with type U
            ' uses the MU one. Other combinations leave ClientCode unassigned.
            If bProCli = False Then
                SendOrdRec.ClientCode = sClientCode
            Else
                If (sExch = "N" Or sExch = "B") And sExchType = "D" Then
                    SendOrdRec.ClientCode = g_PropriteryIDEQ
                ElseIf (sExch = "M") And (sExchType = "U") Then
                    SendOrdRec.ClientCode = g_PropriteryIDMU
                End If
            End If
            Dim strClient As String = SendOrdRec.ClientCode
            SendOrdRec.OrderRequestorCode = g_OrderRequestCode '3 digit Branch Code

            ' Only the exact string "BUY" gives 1; "Buy" or "B" are sent as 2.
            SendOrdRec.BuySell = IIf(sOrderFor = "BUY", 1, 2)
            ' Disclosed and total remaining quantities start equal to the full disclosed and order
            ' quantities.
            SendOrdRec.DisclosedVol = lDisQty
            SendOrdRec.DisclosedVolRemaining = lDisQty
            SendOrdRec.TotalVolRemaining = lQty
            SendOrdRec.Volume = lQty

            ' Market orders carry price 0. Limit prices are scaled by 100, e.g. 250.5 becomes
            ' 25050. The trigger is always scaled by 100, with no exchange-specific multiplier.
            If bAtMarket = True Then
                SendOrdRec.Price = 0
                SendOrdRec.Order_Flag.market = True
            Else
                SendOrdRec.Price = dLimitRate * 100
                SendOrdRec.Order_Flag.market = False
            End If

            SendOrdRec.TriggerPrice = dTriggerRate * 100

            ''IMP flag sub flag tag
            With SendOrdRec.Order_Flag
                .aon = False
                .ioc = bIOC
                .gtc = False
                .day = Not bIOC
                .mit = False
                .sl = bStoppLoss
                ' The market flag is assigned again from bAtMarket, matching the branch above.
                .market = bAtMarket
                .ato = False
                .frozen = False
                .traded = False
                .matchedind = False
                .mf = False
            End With


            SendOrdRec.Exchtype = Asc(sExchType)
            SendOrdRec.ScripCode = iScripCode
            SendOrdRec.TerminalID = lTerminalID
            SendOrdRec.AfterHrs = Asc(sAfterHours)
            SendOrdRec.LocalOrderID = LocalOrderID

            SendOrdRec.LocalOrderDt = GetDate()

            SendOrdRec.IsBulkOrder = IsBulkUpLoad
            ' The intraday field is numeric: 255 for product "I" and 0 for anything else.
            If sOrdProduct = "I" Then
                SendOrdRec.IsIntraDay = 255
            Else
                SendOrdRec.IsIntraDay = 0
            End If

            SendOrdRec.HasOrderTypeChange = False

            SendOrdRec.ALIASCode = p_sALIASCode
            SendOrdRec.IsSLTriggered = SLTriggered
            SendOrdRec.UniqueOrderID = sUniqueOrderID

            ' Serialisation happens after the last field assignment; fields set afterwards would
            ' not be sent.
            arrOrder = Functions.MyFunc.BuildByteArr(arrOrder, SendOrdRec)

            Try
                If bAtMarket Then
                    sMsg = sMsg & " at Market "
                Else
                    ' The format "#0.00" gives at least one integer digit, e.g. 0.5 becomes
                    ' "0.50".
                    sMsg = sMsg & " at Rs. " & Format(dLimitRate, "#0.00")
                End If

                If bStoppLoss Then
                    sMsg = sMsg & " with SL Rs. " & Format(dTriggerRate, "#0.00")
                End If


                sMsg = sMsg & " is " & OrdStatusSent25p
                sMsg = strClient & " " & sMsg
                frmMDI.ConfirmationsMess(sMsg, False)
                frmMDI.Write2MsgBoard(sMsg, sClientCode)

                ' A failed send marks only this single local order ID as failed.
                If WebSerMethod.SendOrderOnWeb(arrOrder, sClientCode, False, LocalOrderID, True) = False Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                End If


            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' The logged exchange type is the literal "D", not sExchType. The market and SL
            ' columns are "Y"/"N" from the flags, and pending quantity is the old volume minus the
            ' traded quantity.
            OrderLog(sOrderType, sClientCode, GetDate, sExch, "D", iScripCode, sOrderFor, SendOrdRec.Volume, IIf(bAtMarket, "Y", "N"), dLimitRate, IIf(bStoppLoss, "Y", "N"),
                                  dTriggerRate, iOldTradedQty, 0, OrdStatusSent25p, iOldOrderVolume - iOldTradedQty, 0, dOldOrderNumber, lExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return bCancelOrder
    End Function


    ''' <summary>
    ''' Fills a bulk request record and appends it to the shared WebSerMethod.OrdBulkFNO list. This
    ''' method makes no network call, does no failure marking and writes no OrderLog. Prices stay
    ''' unscaled decimals here, unlike the binary packets.
    ''' </summary>
    Public Function CreateAndSend_FOOrderV2Slicing(sClientCode As String, iRequestType As Short, sBuySell As String, sSymbol As String, lQty As Long, dOldOrderNumber As Long, iOldOrderVolume As Integer, iOldTradedQty As Integer, lExchOrderTime As Long, sExch As String, sExchType As String, sInstrument As String, lExpiryDt As Long, dStrikePrice As Double, sOptionType As String, bAtMarket As Boolean, dLimitRate As Double, dTriggerRate As Double, bIOC As Boolean, bStopLoss As Boolean, iScripCode As Integer, sAfterHours As String, LocalOrderID As Long, IsBulkUpLoad As Boolean, IsDuplicateOrder As Boolean, bProCli As Boolean, lTerminalID As Long, Optional ByVal p_sALIASCode As String = "", Optional ByVal SLTriggered As Boolean = False, Optional ByVal sUniqueOrderID As String = "", Optional ByVal sOrdProduct As String = "", Optional ByVal lDisQty As Long = 0) As Boolean
        Dim OrdStatus As String = OrdStatusSent25p
        Dim bCancelOrder As Boolean = False

        sSymbol = sSymbol.Trim

        Try

            Dim sMsg As String

            Dim ordBulk As New Custom.OrderReqBulkData()

            ' The timestamp uses the "/Date(ms)/" JSON form, in milliseconds from 1970-01-01 to
            ' GetDate() with no time-zone adjustment; one day after the epoch gives
            ' "/Date(86400000)/".
            ordBulk.OrderDateTime = "/Date(" & Convert.ToInt64((GetDate() - CDate("1970-01-01")).TotalMilliseconds) & ")/"

            ' The request type maps to OrderFor "P", "M" or "C". Modify and cancel also carry the
            ' exchange order ID and the traded quantity.
            If iRequestType = 0 Then
                ordBulk.OrderFor = "P"
                ordBulk.ExchOrderID = 0
                ordBulk.TradedQty = 0
                sMsg = "your Place order request to " & sBuySell & " " & sSymbol.Trim() & " " & lQty
            ElseIf iRequestType = 1 Then
                ordBulk.OrderFor = "M"
                ordBulk.ExchOrderID = dOldOrderNumber
                ordBulk.TradedQty = iOldTradedQty
                sMsg = "your modify order request To " & sBuySell & " " & sSymbol.Trim() & " " & lQty
            ElseIf iRequestType = 2 Then
                ordBulk.OrderFor = "C"
                ordBulk.ExchOrderID = dOldOrderNumber
                ordBulk.TradedQty = iOldTradedQty
                sMsg = "your cancel order request To " & sBuySell & " " & sSymbol.Trim() & " " & lQty
            End If

            ordBulk.Exchange = sExch
            ordBulk.ExchangeType = sExchType


            ' Proprietary ID selection follows the same exchange and type rules as the binary F&O
            ' path; unmatched combinations leave ClientCode unset.
            If bProCli = False Then
                ordBulk.ClientCode = sClientCode
            Else
                If (sExch = "N" Or sExch = "B") And sExchType = "D" Then
                    ordBulk.ClientCode = g_PropriteryIDEQ
                ElseIf (sExch = "M") And (sExchType = "U") Then
                    ordBulk.ClientCode = g_PropriteryIDMU
                End If

            End If

            Dim strClient As String = ordBulk.ClientCode


            ordBulk.OrderRequesterCode = g_OrderRequestCode '3 digit Branch Code
            ' The side string is passed through unchanged as OrderType, with no mapping to 1 or 2.
            ordBulk.OrderType = sBuySell

            ordBulk.DisQty = lDisQty
            ordBulk.Qty = lQty
            ' Price and stop-loss price go in as the caller's rates without the ×100 scaling used
            ' for packets.
            ordBulk.Price = dLimitRate
            ordBulk.AtMarket = bAtMarket
            ordBulk.IsStopLossOrder = bStopLoss
            ordBulk.StopLossPrice = dTriggerRate
            ordBulk.IOCOrder = bIOC
            ' Validity 0 with ValidTillDate at the epoch form "/Date(0)/".
            ordBulk.iOrderValidity = 0
            ordBulk.ValidTillDate = "/Date(0)/"

            ordBulk.ScripCode = iScripCode
            ordBulk.AHPlaced = sAfterHours

            ordBulk.OrderID = LocalOrderID

            ordBulk.RemoteOrderID = sUniqueOrderID

            ordBulk.PublicIP = GlobalParam.stLogin.PublicIP
            ordBulk.AppSource = 4

            ' Intraday is a Boolean here, True only for product "I".
            ordBulk.IsIntraday = IIf(sOrdProduct = "I", True, False)

            Try
                If bAtMarket Then
                    sMsg = sMsg & " at Market "
                Else
                    sMsg = sMsg & " at Rs. " & Format(dLimitRate, "#0.00")
                End If

                If bStopLoss Then
                    sMsg = sMsg & " With SL Rs. " & Format(dTriggerRate, "#0.00")
                End If


                sMsg = sMsg & " Is " & OrdStatusSent25p
                sMsg = strClient & " " & sMsg
                frmMDI.ConfirmationsMess(sMsg, False)
                frmMDI.Write2MsgBoard(sMsg, sClientCode)

                Dim httpData As String = ""
                Dim responseData As String = ""
                Dim sret As New Custom.OrderV2Res
                Dim objJk As New Custom.OrderResponsetBulk


                ' The record is queued only after the confirmation text is shown. If composing
                ' that text throws, the Catch logs the error and nothing is added to the list.
                WebSerMethod.OrdBulkFNO.Add(ordBulk)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return bCancelOrder
    End Function

End Class

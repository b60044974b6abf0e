' Stands in for the broker's order server pushing confirmations: it watches orders.csv and
' trades.csv of the web stand-in (stubs/BrokerServer) and, for each order it sees placed, changed,
' cancelled or rejected there and each new trade, raises the messages TradeStationMain's TcpReceiver handles
' (OrderPlace/Modify/CancelRMS, ...ExchConf, TradeConf), and the exchange's replies to the OFS and
' OTB bids of bids.csv. Rows present at start are taken as known. Client's links get their prices in
' paise (its order unit), its MCX exchange confirmation and its trade confirmation layouts.
Imports System.Reflection

Public Class Confirmations
    Private ReadOnly m_Dir As String
    Private ReadOnly m_Market As Market
    Private ReadOnly m_Orders As New Dictionary(Of String, String)
    Private ReadOnly m_Trades As New HashSet(Of String)
    Private ReadOnly m_Bids As New Dictionary(Of String, String)
    Private m_OrdersStamp, m_TradesStamp, m_BidsStamp As Date
    Public Event Confirm(ByVal client As String, ByVal msgs As List(Of Byte()), ByVal msgsOlder As List(Of Byte()))

    Public Sub New(ByVal dir As String, ByVal market As Market)
        m_Dir = dir : m_Market = market
        Check(False)
    End Sub

    ''' <summary>The row of users.csv for a login id, or Nothing.</summary>
    Public Function User(ByVal loginId As String) As String()
        Return Rows("users.csv").FirstOrDefault(Function(v) String.Equals(v("LoginId"), Trim(loginId), StringComparison.OrdinalIgnoreCase))?.Values.ToArray
    End Function

    Public Sub Poll()
        While True
            Threading.Thread.Sleep(300)
            Try
                Check(True)
            Catch ex As Exception
                Program.Log("books not read: " & ex.Message)
            End Try
        End While
    End Sub

    Private Sub Check(ByVal raise As Boolean)
        Dim f As String = Path.Combine(m_Dir, "orders.csv")
        If File.Exists(f) AndAlso File.GetLastWriteTime(f) <> m_OrdersStamp Then
            m_OrdersStamp = File.GetLastWriteTime(f)
            For Each o As Dictionary(Of String, String) In Rows("orders.csv")
                Dim state As String = o("Status") & "|" & o("RequestType") & "|" & o("Qty") & "|" & o("Rate")
                Dim before As String = Nothing
                If m_Orders.TryGetValue(o("BrokerOrderId"), before) AndAlso before = state Then Continue For
                m_Orders(o("BrokerOrderId")) = state
                If raise AndAlso Not (before IsNot Nothing AndAlso o("Status").EndsWith("Executed")) Then
                    For Each code As String In {o("ClientCode"), o("OrderRequesterCode")}.Where(Function(c) c <> "").Distinct
                        Send(code, OrderMessages(o), OrderMessages(o, True))
                    Next
                End If
            Next
        End If
        f = Path.Combine(m_Dir, "bids.csv")
        If File.Exists(f) AndAlso File.GetLastWriteTime(f) <> m_BidsStamp Then
            m_BidsStamp = File.GetLastWriteTime(f)
            For Each b As Dictionary(Of String, String) In Rows("bids.csv")
                Dim state As String = b("Status") & "|" & b("Qty") & "|" & b("Rate"), before As String = Nothing
                If m_Bids.TryGetValue(b("Market") & b("BrokerOrderID"), before) AndAlso before = state Then Continue For
                m_Bids(b("Market") & b("BrokerOrderID")) = state
                If raise Then
                    For Each code As String In {b("ClientCode"), b("OrderRequesterCode")}.Where(Function(c) c <> "").Distinct
                        Send(code, New List(Of Byte()) From {BidMessage(b)}, New List(Of Byte()) From {BidMessage(b)})
                    Next
                End If
            Next
        End If
        f = Path.Combine(m_Dir, "trades.csv")
        If File.Exists(f) AndAlso File.GetLastWriteTime(f) <> m_TradesStamp Then
            m_TradesStamp = File.GetLastWriteTime(f)
            Dim orders As List(Of Dictionary(Of String, String)) = If(raise, Rows("orders.csv"), Nothing)
            For Each t As Dictionary(Of String, String) In Rows("trades.csv")
                If Not m_Trades.Add(t("ExchangeTradeID")) OrElse Not raise Then Continue For
                ' to the order's client and to its requester (a manager's or dealer's order for his client)
                Dim o As Dictionary(Of String, String) = orders.FirstOrDefault(Function(r) r("ExchOrderId") = t("ExchangeOrderID"))
                For Each code As String In {t("ClientCode"), o?("OrderRequesterCode")}.Where(Function(c) c <> "").Distinct
                    Send(code, New List(Of Byte()) From {TradeMessage(t)}, New List(Of Byte()) From {TradeMessageOlder(t)})
                Next
            Next
        End If
    End Sub

    Private Sub Send(ByVal client As String, ByVal msgs As List(Of Byte()), ByVal msgsOlder As List(Of Byte()))
        Program.Log("confirmations to " & client & ": " & String.Join(" ", msgs.Select(Function(m) BitConverter.ToUInt16(m, 2))))
        RaiseEvent Confirm(client, msgs, msgsOlder)
    End Sub

    ''' <summary>RMS reply (status 0, or -1 with the reason for a rejection), then the exchange confirmation.</summary>
    Private Function OrderMessages(ByVal o As Dictionary(Of String, String), Optional ByVal older As Boolean = False) As List(Of Byte())
        Dim kind As Integer = "PMC".IndexOf(If(o("RequestType"), "P").PadRight(1)(0))
        If o("Status") = "Cancelled" Then kind = 2
        If kind < 0 Then kind = 0
        Dim rms() As Custom.MessageCodes = {Custom.MessageCodes.OrderPlaceRMS, Custom.MessageCodes.OrderModifyRMS, Custom.MessageCodes.OrderCancelRMS}
        Dim conf() As Custom.MessageCodes = {Custom.MessageCodes.OrderPlaceExchConf, Custom.MessageCodes.OrderModifyExchConf, Custom.MessageCodes.OrderCancelExchConf}
        Dim r As Custom.BrokerOrderConfirmation
        r.MsgHeader.MsgCd = rms(kind)
        r.MsgHeader.MsgLen = Marshal.SizeOf(r)
        r.ClientCode = o("ClientCode")
        r.LocalOrderID = CUShort(Val(o("LocalOrderId")) Mod 65536)
        r.BrokerOrderID = CUInt(Val(o("BrokerOrderId")))
        r.ExchOrderID = CULng(Val(o("ExchOrderId")))
        r.Exch = AscW(o("Exch")(0)) : r.ExchType = AscW(o("ExchType")(0))
        r.Time = Seconds1980(o("BrokerOrderTime"))
        Dim rejected As Boolean = o("Status").StartsWith("Rejected")
        r.Status = If(rejected, -1S, 0S)
        r.Msg = If(rejected, o("Reason"), o("Status"))
        Dim msgs As New List(Of Byte()) From {Functions.MyFunc.BuildByteArr(Nothing, r)}
        If rejected Then Return msgs
        If o("Exch") = "M" Then
            Dim comm() As Custom.MessageCodes = {Custom.MessageCodes.OrderPlaceExchConfCommodity, Custom.MessageCodes.OrderModifyExchConfCommodity, Custom.MessageCodes.OrderCancelExchConfCommodity}
            msgs.Add(CommodityConf(o, r, If(older, conf(kind), comm(kind)), older))
            Return msgs
        End If

        Dim e As Custom.OrderEntryRequest
        e.MsgHeader.MsgCd = conf(kind)
        e.Exch = r.Exch
        Dim s() As String = Nothing
        m_Market.Scrips.TryGetValue(o("Exch") & o("ExchType") & o("ScripCode"), s)
        e.Symbol = If(s IsNot Nothing, s(3), o("ScripName")) : e.ScripName = o("ScripName") : e.Series = If(s IsNot Nothing, s(5), "")
        e.InstrumentName = If(s IsNot Nothing, s(12), "") : e.OptionType = "" : e.ALIASCode = "" : e.UniqueOrderID = o("UniqueOrderID")
        e.ClientCode = o("ClientCode") : e.OrderRequestorCode = o("OrderRequesterCode")
        e.ExchOrderNumber = CLng(Val(o("ExchOrderId")))
        e.BuySell = If(o("BuySell") = "B", 1S, 2S)
        e.Volume = CInt(Val(o("Qty"))) : e.TotalVolRemaining = CInt(Val(o("PendingQty")))
        e.DisclosedVol = CInt(Val(o("DisclosedQty")))
        e.Price = PriceOf(o, "Rate", older) : e.TriggerPrice = PriceOf(o, "SLTriggerRate", older)
        e.EntryDateTime = CInt(Val(o("ExchOrderTime"))) : e.LastModified = e.EntryDateTime
        e.OERemarks.ExchType = r.ExchType : e.OERemarks.BrokerOrderID = r.BrokerOrderID
        e.OERemarks.ScripCode = CUInt(Val(o("ScripCode"))) : e.OERemarks.TerminalID = CUShort(Val(o("TerminalId")) Mod 65536)
        e.LocalOrderID = r.LocalOrderID : e.AtMarket = o("AtMarket") = "Y"
        e.LocalOrderDt = If(o("LocalOrderTime") = "", Now, CDate(o("LocalOrderTime")))
        Dim bytes() As Byte = Functions.MyFunc.BuildByteArr(Nothing, e)
        BitConverter.GetBytes(CShort(bytes.Length)).CopyTo(bytes, 0)
        msgs.Add(bytes)
        Return msgs
    End Function

    ''' <summary>An MCX order's exchange confirmation: TradeStationMain's commodity codes (2171/2172/2173) in
    ''' their layout, OrderEntryRequestForCommodity; to Client's links its own codes (2073/2074/2075) in
    ''' its own layout of that structure.</summary>
    Private Function CommodityConf(ByVal o As Dictionary(Of String, String), ByVal r As Custom.BrokerOrderConfirmation, ByVal code As Custom.MessageCodes, ByVal older As Boolean) As Byte()
        Dim s() As String = Nothing
        m_Market.Scrips.TryGetValue(o("Exch") & o("ExchType") & o("ScripCode"), s)
        Dim e As Custom.OrderEntryRequestForCommodity
        e.MsgHeader.MsgCd = code
        e.Exch = r.Exch : e.ExchType = r.ExchType : e.BrokerOrderID = r.BrokerOrderID : e.ScripCode = CUInt(Val(o("ScripCode")))
        e.TerminalID = CUShort(Val(o("TerminalId")) Mod 65536) : e.LocalOrderID = r.LocalOrderID
        e.LocalOrderDt = If(o("LocalOrderTime") = "", Now, CDate(o("LocalOrderTime")))
        e.Symbol = If(s IsNot Nothing, s(3), o("ScripName")) : e.InstrumentName = If(s IsNot Nothing, s(12), "") : e.ExpiryDate = If(s IsNot Nothing, CInt(Val(s(6))), 0)
        e.ExchOrderNumber = CLng(Val(o("ExchOrderId"))) : e.ClientCode = o("ClientCode") : e.OrderRequestorCode = o("OrderRequesterCode")
        e.BuySell = If(o("BuySell") = "B", 1S, 2S)
        e.Volume = CInt(Val(o("Qty"))) : e.TotalVolRemaining = CInt(Val(o("PendingQty"))) : e.DisclosedVol = CInt(Val(o("DisclosedQty")))
        e.Price = PriceOf(o, "Rate", older) : e.TriggerPrice = PriceOf(o, "SLTriggerRate", older)
        e.EntryDateTime = CInt(Val(o("ExchOrderTime"))) : e.LastModified1 = e.EntryDateTime
        e.IsAfterHrs = o("AfterHours") = "Y" : e.IsAtMarket = o("AtMarket") = "Y" : e.IsSL = o("WithSL") = "Y" : e.IsIntraDelvi = o("OrderFor") = "I"
        e.LotSize = If(s IsNot Nothing, CInt(Val(s(9))), 1) : e.OrderValidty = CType(CShort(Val(o("OrderValidity"))), Custom.OrderValidity)
        If Not Date.TryParse(o("OrderValidityUpTo"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, e.GTDDate) Then e.GTDDate = Now
        Dim bytes() As Byte = Functions.MyFunc.BuildByteArr(Nothing, e)
        If older Then
            ' Client's layout: InstrumentName of 6 bytes, not 11 (what follows it sits 8 bytes earlier, its
            ' alignment kept), and no IsIntraDelvi; in a message as long as its OrderEntryRequest, which
            ' Client's handlers read first and count as read
            Dim at As Func(Of String, Integer) = Function(f) Marshal.OffsetOf(GetType(Custom.OrderEntryRequestForCommodity), f).ToInt32
            Dim b(Marshal.SizeOf(GetType(Custom.OrderEntryRequest)) - 1) As Byte
            Array.Copy(bytes, b, at("pInstrumentName") + 6)
            Array.Copy(bytes, at("pExpiryDate"), b, at("pInstrumentName") + 6, at("IsIntraDelvi") - at("pExpiryDate"))
            bytes = b
        End If
        BitConverter.GetBytes(CShort(bytes.Length)).CopyTo(bytes, 0)
        Return bytes
    End Function

    ''' <summary>The exchange's reply to an OFS or OTB bid of bids.csv (Bidder's OFS_OrderDetails, 400
    ''' bytes of text fields): 7015/7016/7017 for an OFS bid placed, modified or cancelled, 7115/7116/7117 for OTB.</summary>
    Private Function BidMessage(ByVal b As Dictionary(Of String, String)) As Byte()
        Dim kind As Integer = "PMC".IndexOf(b("RequestType"))
        Dim r(399) As Byte
        Dim put As Action(Of Integer, String, Integer) = Sub(i, text, n) Ascii(text, n).CopyTo(r, i)
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0)
        BitConverter.GetBytes(CUShort(If(b("Market") = "T", Custom.MessageCodes.OrderAdd_Response_OTB, Custom.MessageCodes.OFS_PlaceOrderResponse) + kind)).CopyTo(r, 2)
        put(4, b("Exch"), 1) : put(5, b("ScripName"), 10) : put(15, b("Category"), 5) : put(36, b("ClientCode"), 11)
        put(59, b("Qty"), 11) : put(70, CStr(CInt(Val(b("Rate")) * 100)), 7) : put(77, "0", 1) : put(78, b("BrokerOrderID"), 16)
        put(94, b("OrderRequesterCode"), 15) : put(109, b("ExchOrderID"), 16) : put(125, b("ExchOrderTime"), 19)
        put(144, "NMD".Substring(kind, 1), 1) : put(145, "N", 1) : put(146, "0", 3)
        put(149, b("ClientCode") & " your bid " & b("ExchOrderID") & " for " & b("ScripName") & " " & b("Qty") & " at Rs. " & b("Rate") & " is " & b("Status") & " at the exchange", 250)
        Return r
    End Function

    ''' <summary>TradeConf in the layout TradeStationMain reads for the trade's segment: NSE cash CashExchTradeMsg, NSE
    ''' F&amp;O FnoExchTradeMsg, MCX FnoExchTradeMsgComm, NSE currency CurrExchTradeMsg, BSE BCTradeMsg. The
    ''' NSE fills' fields are private and in network order, so they are set on boxed copies (held As
    ''' ValueType, which VB does not copy on assignment).</summary>
    Private Function TradeMessage(ByVal t As Dictionary(Of String, String)) As Byte()
        Dim s() As String = Nothing
        m_Market.Scrips.TryGetValue(t("Exch") & t("ExchType") & t("ScripCode"), s)
        If t("Exch") = "B" Then Return BseTrade(t, s)
        If t("Exch") = "N" AndAlso t("ExchType") = "U" Then Return CurrencyTrade(t)
        Dim sec As ValueType = New Interactive.SEC_INFO
        Poke(sec, "pSymbol", Ascii(If(s IsNot Nothing, s(3), t("ScripName")), 10))
        Poke(sec, "pSeries", Ascii(If(s IsNot Nothing, s(5), ""), 2))
        Dim fill As ValueType = New Interactive.TRADE_FILL
        Poke(fill, "pResponseOrderNumber", IPAddress.HostToNetworkOrder(BitConverter.DoubleToInt64Bits(Val(t("ExchangeOrderID")))))
        Poke(fill, "pBrokerID", Ascii("", 5))
        Poke(fill, "pAccountNum", Ascii(t("ClientCode"), 10))
        Poke(fill, "pBuySell", IPAddress.HostToNetworkOrder(If(t("BuySell") = "B", 1S, 2S)))
        Poke(fill, "pOriginalVol", IPAddress.HostToNetworkOrder(CInt(Val(t("OrgQty")))))
        Poke(fill, "pRemainingVol", IPAddress.HostToNetworkOrder(CInt(Val(t("PendingQty")))))
        Poke(fill, "pFillNumber", IPAddress.HostToNetworkOrder(CInt(Val(t("ExchangeTradeID")) Mod Integer.MaxValue)))
        Poke(fill, "pFillQty", IPAddress.HostToNetworkOrder(CInt(Val(t("Qty")))))
        Poke(fill, "pFillPrice", IPAddress.HostToNetworkOrder(PriceOf(t, "Rate")))
        Poke(fill, "pPrice", IPAddress.HostToNetworkOrder(PriceOf(t, "Rate")))
        Poke(fill, "pActivityType", Ascii("", 2))
        Poke(fill, "pActivityTime", IPAddress.HostToNetworkOrder(CInt(Val(t("ExchangeTradeTime")))))
        If t("Exch") = "M" OrElse t("ExchType") <> "C" Then
            ' F&O and MCX trades in the F&O layout (FnoExchTradeMsg, for MCX FnoExchTradeMsgComm), the contract by its token
            Dim fno As ValueType = New InteractiveFNO.MS_TRADE_CONFIRM_FNO
            Poke(fno, "Fill", fill) : Poke(fno, "pToken", IPAddress.HostToNetworkOrder(CInt(Val(t("ScripCode")))))
            If t("Exch") = "N" Then
                Dim f As Custom.FnoExchTradeMsg
                f.MsgHeader.MsgCd = Custom.MessageCodes.TradeConf
                f.MsgHeader.MsgLen = Marshal.SizeOf(f)
                f.Exch = AscW(t("Exch")(0)) : f.ExchType = AscW(t("ExchType")(0))
                f.TradeData = CType(fno, InteractiveFNO.MS_TRADE_CONFIRM_FNO)
                Return Functions.MyFunc.BuildByteArr(Nothing, f)
            End If
            Dim c As Custom.FnoExchTradeMsgComm
            c.MsgHeader.MsgCd = Custom.MessageCodes.TradeConf
            c.MsgHeader.MsgLen = Marshal.SizeOf(c)
            c.Exch = AscW(t("Exch")(0)) : c.ExchType = AscW(t("ExchType")(0))
            c.TradeData.Trade = CType(fno, InteractiveFNO.MS_TRADE_CONFIRM_FNO)
            Return Functions.MyFunc.BuildByteArr(Nothing, c)
        End If
        Dim trade As ValueType = New Interactive.MS_TRADE_CONFIRM
        Poke(trade, "Fill", fill) : Poke(trade, "SecInfo", sec) : Poke(trade, "pCounterBrokerId", Ascii("", 5))
        Dim m As Custom.CashExchTradeMsg
        m.MsgHeader.MsgCd = Custom.MessageCodes.TradeConf
        m.MsgHeader.MsgLen = Marshal.SizeOf(m)
        m.Exch = AscW(t("Exch")(0)) : m.ExchType = AscW(t("ExchType")(0))
        m.TradeData = CType(trade, Interactive.MS_TRADE_CONFIRM)
        m.OrderFor = AscW(If(t("delvIntra"), "D").PadRight(1)(0))
        Return Functions.MyFunc.BuildByteArr(Nothing, m)
    End Function

    ''' <summary>An NSE currency trade (CurrExchTradeMsg, TRADE_CONFIRM_CURR: network order, which its
    ''' properties write).</summary>
    Private Function CurrencyTrade(ByVal t As Dictionary(Of String, String)) As Byte()
        Dim c As Custom.CurrExchTradeMsg
        c.MsgHeader.MsgCd = Custom.MessageCodes.TradeConf
        c.MsgHeader.MsgLen = Marshal.SizeOf(c)
        c.Exch = AscW(t("Exch")(0)) : c.ExchType = AscW(t("ExchType")(0))
        c.TradeData.ResponseOrderNumber = CLng(Val(t("ExchangeOrderID"))) : c.TradeData.BrokerID = Space(5)
        c.TradeData.AccountNum = t("ClientCode") : c.TradeData.BuySell = If(t("BuySell") = "B", 1S, 2S)
        c.TradeData.OriginalVol = CInt(Val(t("OrgQty"))) : c.TradeData.RemainingVol = CInt(Val(t("PendingQty")))
        c.TradeData.FillNumber = CInt(Val(t("ExchangeTradeID")) Mod Integer.MaxValue) : c.TradeData.FillQty = CInt(Val(t("Qty")))
        c.TradeData.FillPrice = PriceOf(t, "Rate") : c.TradeData.Price = c.TradeData.FillPrice
        c.TradeData.ActivityType = "" : c.TradeData.ActivityTime = CInt(Val(t("ExchangeTradeTime")))
        c.TradeData.OpBrokerID = "" : c.TradeData.TokenNo = CInt(Val(t("ScripCode")))
        Return Functions.MyFunc.BuildByteArr(Nothing, c)
    End Function

    ''' <summary>A BSE trade (BCTradeMsg, host order): the trade and order ids, client, scrip, rate, quantity,
    ''' "B"/"S" and the trade time in parts (years from 1900), then the order's quantities and the symbol.</summary>
    Private Function BseTrade(ByVal t As Dictionary(Of String, String), ByVal s() As String) As Byte()
        Dim d As ValueType = New InteractiveBSE.Trade_Data
        Poke(d, "pClientId", Ascii(t("ClientCode"), 10))
        Dim b As Custom.BCTradeMsg
        b.MsgHeader.MsgCd = Custom.MessageCodes.TradeConf
        b.MsgHeader.MsgLen = Marshal.SizeOf(b)
        b.Exch = AscW(t("Exch")(0)) : b.ExchType = AscW(t("ExchType")(0))
        b.TradeData = CType(d, InteractiveBSE.Trade_Data)
        Dim at As Date = New Date(1980, 1, 1).AddSeconds(Val(t("ExchangeTradeTime")))
        b.TradeData.TradeId = CInt(Val(t("ExchangeTradeID")) Mod Integer.MaxValue) : b.TradeData.TransactionId = CLng(Val(t("ExchangeOrderID")))
        b.TradeData.ScripCode = CInt(Val(t("ScripCode"))) : b.TradeData.Rate = PriceOf(t, "Rate") : b.TradeData.Qty = CInt(Val(t("Qty")))
        b.TradeData.BuyOrSell = CByte(AscW(t("BuySell").PadRight(1)(0)))
        b.TradeData.Year = CByte(at.Year - 1900) : b.TradeData.Month = CByte(at.Month) : b.TradeData.Day = CByte(at.Day)
        b.TradeData.Hour = CByte(at.Hour) : b.TradeData.Minute = CByte(at.Minute) : b.TradeData.Second = CByte(at.Second)
        b.OriginalQty = CUInt(Val(t("OrgQty"))) : b.RemainingQty = CUInt(Val(t("PendingQty")))
        b.Symbol = If(s IsNot Nothing, s(3), t("ScripName")) : b.OrderFor = AscW(If(t("delvIntra"), "D").PadRight(1)(0))
        Return Functions.MyFunc.BuildByteArr(Nothing, b)
    End Function

    ''' <summary>TradeConf in Client's layouts (host order, Pack 2): Exch, ExchType, then ResponseOrderNumber,
    ''' AccountNum, BuySell, the volumes, fill number, quantity and price (paise) and time, then the symbol and
    ''' series for NSE cash (CashExchTradeMsg), the scrip code for F&amp;O, currency and MCX (FnoExchTradeMsg); BSE
    ''' in its BCTradeMsg: order and trade ids, scrip, client, "B"/"S" (a padding byte after it), quantity, rate,
    ''' the time in parts (years from 1900), then the order's quantities and the symbol.</summary>
    Private Function TradeMessageOlder(ByVal t As Dictionary(Of String, String)) As Byte()
        Dim s() As String = Nothing
        m_Market.Scrips.TryGetValue(t("Exch") & t("ExchType") & t("ScripCode"), s)
        Dim cash As Boolean = t("Exch") = "N" AndAlso t("ExchType") = "C"
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(CShort(If(t("Exch") = "B", 68, If(cash, 62, 54)))) : w.Write(CUShort(Custom.MessageCodes.TradeConf))
        w.Write(CByte(AscW(t("Exch")(0)))) : w.Write(CByte(AscW(t("ExchType")(0))))
        If t("Exch") = "B" Then
            Dim at As Date = New Date(1980, 1, 1).AddSeconds(Val(t("ExchangeTradeTime")))
            w.Write(CLng(Val(t("ExchangeOrderID")))) : w.Write(CInt(Val(t("ExchangeTradeID")) Mod Integer.MaxValue)) : w.Write(CInt(Val(t("ScripCode"))))
            w.Write(Ascii(t("ClientCode"), 10)) : w.Write(CShort(AscW(t("BuySell").PadRight(1)(0)))) : w.Write(CInt(Val(t("Qty")))) : w.Write(PriceOf(t, "Rate", True))
            w.Write(New Byte() {CByte(at.Year - 1900), CByte(at.Month), CByte(at.Day), CByte(at.Hour), CByte(at.Minute), CByte(at.Second)})
            w.Write(CUInt(Val(t("OrgQty")))) : w.Write(CUInt(Val(t("PendingQty")))) : w.Write(Ascii(If(s IsNot Nothing, s(3), t("ScripName")), 10)) : w.Write(CShort(0))
            Return ms.ToArray
        End If
        w.Write(Val(t("ExchangeOrderID"))) : w.Write(Ascii(t("ClientCode"), 10)) : w.Write(If(t("BuySell") = "B", 1S, 2S))
        w.Write(CInt(Val(t("OrgQty")))) : w.Write(CInt(Val(t("PendingQty")))) : w.Write(CInt(Val(t("ExchangeTradeID")) Mod Integer.MaxValue))
        w.Write(CInt(Val(t("Qty")))) : w.Write(PriceOf(t, "Rate", True)) : w.Write(CInt(Val(t("ExchangeTradeTime"))))
        If cash Then w.Write(Ascii(If(s IsNot Nothing, s(3), t("ScripName")), 10)) : w.Write(Ascii(If(s IsNot Nothing, s(5), ""), 2)) Else w.Write(CInt(Val(t("ScripCode"))))
        Return ms.ToArray
    End Function

    Private Shared Sub Poke(ByVal boxed As ValueType, ByVal field As String, ByVal value As Object)
        boxed.GetType.GetField(field, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(boxed, value)
    End Sub

    Private Shared Function Ascii(ByVal s As String, ByVal n As Integer) As Byte()
        Return Encoding.ASCII.GetBytes(If(s, "").PadRight(n).Substring(0, n))
    End Function

    Private Function PriceOf(ByVal row As Dictionary(Of String, String), ByVal col As String, Optional ByVal older As Boolean = False) As Integer
        If older Then Return CInt(CDec(Val(row(col))) * 100)
        Dim q As New Quote With {.Exch = row("Exch")(0), .ExchType = row("ExchType")(0)}
        Return q.Paise(CDec(Val(row(col))))
    End Function

    Private Shared Function Seconds1980(ByVal text As String) As UInteger
        Dim d As Date
        If Not Date.TryParse(text, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then d = Now
        Return CUInt(Math.Max(0, (d - New Date(1980, 1, 1)).TotalSeconds))
    End Function

    ''' <summary>The rows of a CSV of the data folder as column-name/value pairs (missing cells are "").</summary>
    Private Function Rows(ByVal name As String) As List(Of Dictionary(Of String, String))
        Dim list As New List(Of Dictionary(Of String, String))
        Dim lines() As String = File.ReadAllLines(Path.Combine(m_Dir, name))
        Dim head() As String = lines(0).Split(","c)
        For Each l As String In lines.Skip(1).Where(Function(x) x.Trim <> "")
            Dim v() As String = l.Split(","c), d As New Dictionary(Of String, String)
            For i As Integer = 0 To head.Length - 1
                d(head(i)) = If(i < v.Length, v(i), "")
            Next
            list.Add(d)
        Next
        Return list
    End Function
End Class

' Stands in for the broker's dealer order entry of service.asmx: the binary order packets that
' TradeStationMain's order senders and Bidder's OFS bids hand to WebSerMethod.SendOrderOnWeb (PlaceOrderNew,
' PlaceOrdersV1) and the exchange confirmation it asks for afterwards (GetExchConfirmationNew).
' The packets are read at the offsets of TradeStationMain's OrderPacket (184 bytes) and OrderPacketLatest (208);
' the order goes through the store's RMS and book; the reply is the BrokerOrderConfirmation (or
' ...Latest) record TradeStationMain's receiver reads. Bidder's OFS and OTB bids (OFSOrderPacket, OTBOrderPacket)
' are booked in bids.csv and answered in their own confirmation layouts.
Public Class DealerApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property

    Private Shared Sub Put(ByVal b() As Byte, ByVal offset As Integer, ByVal text As String, ByVal length As Integer)
        Encoding.ASCII.GetBytes(text.PadRight(length).Substring(0, length)).CopyTo(b, offset)
    End Sub

    ''' <summary>Answers a dealer order method, or returns Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        Dim p As List(Of String) = op.Elements.Select(Function(e) e.Value).ToList
        Select Case name
            Case "PlaceOrderNew", "PlaceOrdersV1"
                Return PlaceOrder(p(0).ToUpper, CInt(Val(p(1))), Convert.FromBase64String(p(2)))
            Case "GetExchConfirmationNew"
                Return ExchConfirmation(CLng(Val(p(0))), ChrW(CInt(Val(p(1)))), ChrW(CInt(Val(p(2)))), CShort(Val(p(3))))
        End Select
        Return Nothing
    End Function

    ''' <summary>MsgCd 100/110/120 place/modify/cancel; the reply code is the request's + 2
    ''' (10201/11201/12201 for the Latest packet), Status 0 accepted or 2 with the reason (any
    ''' other MsgCd is refused so).</summary>
    Private Shared Function PlaceOrder(ByVal client As String, ByVal localId As Integer, ByVal b() As Byte) As Byte()
        Dim txt As Func(Of Integer, Integer, String) = Function(i, n) Encoding.ASCII.GetString(b, i, n).Trim(" "c, ChrW(0))
        Dim code As UShort = BitConverter.ToUInt16(b, 2)
        Dim orderFor As String = If(code = 100, "P", If(code = 110, "M", If(code = 120, "C", "")))
        If b.Length = 152 OrElse b.Length = 176 Then Return Bid(b)
        Dim latest As Boolean = b.Length >= 208
        Dim exch As String = ChrW(b(4)), exchType As String = ChrW(b(5)), scrip As Long = BitConverter.ToUInt32(b, 8)
        Dim requester As String, side As String, qty, disQty As Integer, price, slRate As Decimal
        Dim atMarket, withSL, intraday As Boolean, uniqueId, oldOrder As String
        ' rates in paise; currency (CreateAndSend_CurrOrder) in 1/10000 rupee, NSE's in 1/10000000
        Dim factor As Decimal = If(exchType = "U", If(exch = "N", 10000000D, 10000D), 100D)
        requester = txt(22, 10) : side = If(BitConverter.ToInt16(b, 32) = 1, "B", "S")
        disQty = BitConverter.ToInt32(b, 36) : qty = BitConverter.ToInt32(b, 48)
        price = BitConverter.ToInt32(b, 52) / factor : slRate = BitConverter.ToInt32(b, 56) / factor
        withSL = (b(60) And 128) <> 0 : atMarket = (b(61) And 1) <> 0
        intraday = b(If(latest, 160, 136)) <> 0 : uniqueId = txt(If(latest, 176, 152), 25)
        oldOrder = If(latest, txt(88, 20), BitConverter.ToInt64(b, 88).ToString)
        ' the after-hours (AMO) flag, Y or N, as the window hands it to the packet's AfterHrs
        Dim afterHours As String = ChrW(b(If(latest, 144, 120)))
        ' the validity flags (ioc, gtd, gtc: TradeStationMain's cash packet's VTD, eos, aon: FOK) and the GTD/VTD day at 64
        Dim validity As Integer = If((b(60) And 64) <> 0, 3, If((b(60) And 4) <> 0, 1, If((b(60) And 8) <> 0, If(latest, 2, 5), If((b(60) And 32) <> 0, 4, If((b(60) And 2) <> 0, 6, 0)))))
        Dim upTo As Date = If(validity = 1 OrElse validity = 5, Date.FromOADate(BitConverter.ToDouble(b, 64)), Today)
        Dim msg As String = ""
        Dim o As DataRow = Nothing
        If orderFor = "" Then
            msg = "Invalid request code " & code
        ElseIf Not D.HasSession(client) AndAlso Not D.HasSession(requester) Then
            msg = "Session expired"
        ElseIf Not D.MappedClients(requester).Contains(client) Then
            msg = "Client " & client & " is not mapped to " & requester
        Else
            o = D.PlaceOrder(client, requester, orderFor, exch, exchType, scrip, side, qty, disQty, price, atMarket, withSL, slRate, intraday, localId, uniqueId, oldOrder, validity, msg, afterHours, validUpTo:=upTo.ToString("yyyy-MM-dd"))
        End If
        Dim ok As Boolean = o IsNot Nothing AndAlso If(orderFor = "P", Not CStr(o("Status")).StartsWith("Rejected"), msg = "Order modified" OrElse msg = "Order cancelled")
        Dim r(If(latest, 147, 143)) As Byte, at As Integer = If(latest, 40, 32)
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0)
        BitConverter.GetBytes(CUShort(If(latest, (code + 2) * 100 + 1, code + 2))).CopyTo(r, 2)
        Put(r, 4, client, 10) : BitConverter.GetBytes(CUShort(localId And &HFFFF)).CopyTo(r, 14)
        If o IsNot Nothing Then
            BitConverter.GetBytes(CUInt(o("BrokerOrderId"))).CopyTo(r, 16)
            If latest Then Put(r, 20, CStr(o("ExchOrderId")), 20) Else BitConverter.GetBytes(CULng(o("ExchOrderId"))).CopyTo(r, 24)
        End If
        BitConverter.GetBytes(CShort(If(ok, 0, 2))).CopyTo(r, at)
        r(at + 2) = CByte(AscW(exchType)) : r(at + 3) = b(4)
        Put(r, at + 4, msg, 100)
        BitConverter.GetBytes(CUInt(Math.Max(0, (Now - New Date(1980, 1, 1)).TotalSeconds))).CopyTo(r, at + 104)
        Return r
    End Function

    ''' <summary>The OFS and OTB bids, kept in bids.csv (Market O or T), in the columns of the dashboard's book.</summary>
    Public Shared ReadOnly Property Bids As DataTable
        Get
            If m_Bids Is Nothing Then
                m_Bids = New DataTable("Table")
                For Each c As String In "Market,ClientCode,OrderRequesterCode,BrokerOrderID,RequestType,Exch,ExchType,ScripCode,ScripName,Margin,Category,CutOff,Qty,Rate,OldOrderQty,ExchOrderID,ExchOrderTime,Status,UniqueID".Split(","c)
                    m_Bids.Columns.Add(c)
                Next
                Dim f As String = Path.Combine(D.DataDir, "bids.csv")
                If File.Exists(f) Then
                    For Each l As String In File.ReadAllLines(f).Skip(1).Where(Function(x) x.Trim <> "")
                        m_Bids.Rows.Add(l.Split(","c).Take(m_Bids.Columns.Count).ToArray)
                    Next
                End If
            End If
            Return m_Bids
        End Get
    End Property
    Private Shared m_Bids As DataTable

    ''' <summary>An OFS bid (Bidder's OFSOrderPacket, 152 bytes) or an OTB tender (OTBOrderPacket, 176):
    ''' checked against the open issue of ofs.csv / otb.csv (quantity, price and tick; funds for a
    ''' bid, the holding for a tender) and booked; the exchange takes it (bid id; status Pending,
    ''' Modified, Cancelled) from bids.csv, written once this reply has gone. The reply is the
    ''' OFSBrokerConfirmation (248 bytes) or OTBBrokerConfirmation (272) with the request's code + 2,
    ''' Status 0, or -1 and the reason.</summary>
    Private Shared Function Bid(ByVal b() As Byte) As Byte()
        Dim txt As Func(Of Integer, Integer, String) = Function(i, n) Encoding.ASCII.GetString(b, i, n).Trim(" "c, ChrW(0))
        Dim ofs As Boolean = b.Length = 152, code As UShort = BitConverter.ToUInt16(b, 2)
        Dim exch As String = ChrW(b(4)), sym As String = txt(If(ofs, 12, 13), 30), cat As String = txt(If(ofs, 42, 166), 5)
        Dim client As String = txt(If(ofs, 57, 43), 10).ToUpper, requester As String = txt(If(ofs, 77, 53), 10)
        Dim price As Integer = BitConverter.ToInt32(b, If(ofs, 88, 64)), qty As Integer = BitConverter.ToInt32(b, If(ofs, 140, 112))
        Dim uniqueId As String = txt(If(ofs, 92, 68), 25), brokerId As Long = BitConverter.ToInt64(b, If(ofs, 128, 104))
        Dim msg As String = ""
        Dim o As DataRow = Nothing
        SyncLock D.Lock
            Dim issue As DataRow = SoapApi.OpenIssues(If(ofs, "ofs.csv", "otb.csv")).Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CStr(x("Exch")) = exch AndAlso CStr(x("Symbol")) = sym AndAlso CStr(x("Category")) = cat)
            Dim dec As Func(Of String, Decimal) = Function(c) Decimal.Parse(CStr(issue(c)), Globalization.CultureInfo.InvariantCulture)
            If code <> 100 Then o = Bids.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CLng(x("BrokerOrderID")) = brokerId AndAlso CStr(x("ClientCode")) = client)
            If Not D.HasSession(client) AndAlso Not D.HasSession(requester) Then
                msg = "Session expired"
            ElseIf code <> 100 AndAlso (o Is Nothing OrElse (CStr(o("Status")) <> "Pending" AndAlso CStr(o("Status")) <> "Modified")) Then
                msg = If(o Is Nothing, "Bid not found", "Bid is already " & CStr(o("Status")))
            ElseIf issue Is Nothing Then
                msg = "No open issue " & sym & " " & cat
            ElseIf code <> 120 AndAlso (qty < dec("MinBidQty") OrElse qty > dec("MaxBidQty") OrElse qty Mod dec("TradingLot") <> 0) Then
                msg = "Quantity must be " & CStr(issue("MinBidQty")) & " to " & CStr(issue("MaxBidQty")) & " in lots of " & CStr(issue("TradingLot"))
            ElseIf code <> 120 AndAlso (price < dec("FloorPrice") * 100 OrElse price Mod dec("TickSize") <> 0) Then
                msg = "Price must be at least " & CStr(issue("FloorPrice")) & " in ticks of " & dec("TickSize") / 100
            ElseIf code <> 120 AndAlso ofs AndAlso qty * price / 100D > D.Margin(client)(2) Then
                msg = "Insufficient funds for the 100% upfront margin"
            ElseIf code <> 120 AndAlso Not ofs AndAlso qty > HeldQty(client, exch, sym) Then
                msg = "Tendered quantity exceeds the holding"
            End If
            If msg = "" Then
                If code = 100 Then
                    Dim id As Integer = Bids.Rows.Count + 1
                    o = Bids.Rows.Add(If(ofs, "O", "T"), client, requester, id, "P", exch, "O", issue("ScripCode"), sym, "0", cat, If(price = 0, "Y", "N"), 0, 0, 0, 8800000000L + id, "", "", uniqueId)
                End If
                o("OldOrderQty") = o("Qty") : o("RequestType") = If(code = 100, "P", If(code = 110, "M", "C"))
                If code <> 120 Then o("Qty") = qty : o("Rate") = (price / 100D).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
                o("Status") = If(code = 100, "Pending", If(code = 110, "Modified", "Cancelled"))
                o("ExchOrderTime") = Now.ToString("yyyy-MM-ddTHH:mm:ss")
                ' the exchange (the feed stand-in, which reads bids.csv) gets the bid once the broker's reply has gone
                Program.AfterReply = Sub()
                                         SyncLock D.Lock
                                             D.WriteCsv("bids.csv", Bids)
                                         End SyncLock
                                     End Sub
                msg = "Bid " & CStr(o("Status"))
            End If
            Program.Log(If(ofs, "OFS", "OTB") & " bid " & code & " " & client & " " & sym & " " & qty & "@" & price / 100D & ": " & msg)
        End SyncLock
        Dim r(If(ofs, 247, 271)) As Byte, at As Integer = If(ofs, 112, 88)
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0) : BitConverter.GetBytes(CUShort(code + 2)).CopyTo(r, 2)
        If ofs Then
            Array.Copy(b, 4, r, 4, 83) : Put(r, 87, uniqueId, 25)
        Else
            Array.Copy(b, 4, r, 4, 59) : Put(r, 63, uniqueId, 25) : Array.Copy(b, 116, r, 220, 50)
        End If
        If o IsNot Nothing Then BitConverter.GetBytes(CLng(o("BrokerOrderID"))).CopyTo(r, at) : BitConverter.GetBytes(CLng(o("ExchOrderID"))).CopyTo(r, at + 8)
        BitConverter.GetBytes(If(msg.StartsWith("Bid "), 0, -1)).CopyTo(r, at + 16)
        BitConverter.GetBytes(qty).CopyTo(r, at + 20) : BitConverter.GetBytes(price).CopyTo(r, at + 24)
        Put(r, at + 28, msg, 100)
        BitConverter.GetBytes(CUInt(Math.Max(0, (Now - New Date(1980, 1, 1)).TotalSeconds))).CopyTo(r, at + 128)
        Return r
    End Function

    ''' <summary>Shares of the symbol's cash scrip the client holds on the exchange.</summary>
    Private Shared Function HeldQty(ByVal client As String, ByVal exch As String, ByVal sym As String) As Integer
        Dim s As DataRow = D.Scrips.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CStr(x("Exch")) = exch AndAlso CStr(x("ExchType")) = "C" AndAlso CStr(x("Name")) = sym)
        Return If(s Is Nothing, 0, D.HeldQty(client, exch, "C", CLng(s("ScripCode"))))
    End Function

    ''' <summary>The exchange's confirmation of a booked order: TradeStationMain's OrderEntryRequest (280 bytes,
    ''' MsgCd 2073/2074/2075 for place/modify/cancel). An order not on the exchange yet gets the
    ''' 8-byte GetExchConfirmation back, so the terminal asks again.</summary>
    Private Shared Function ExchConfirmation(ByVal brokerId As Long, ByVal exch As Char, ByVal exchType As Char, ByVal count As Short) As Byte()
        Dim o As DataRow = D.Orders.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CLng(x("BrokerOrderId")) = brokerId AndAlso CStr(x("Exch")) = exch AndAlso CStr(x("ExchType")) = exchType)
        If o Is Nothing OrElse CStr(o("ExchOrderId")) = "0" Then
            Dim q(7) As Byte
            BitConverter.GetBytes(CUInt(brokerId)).CopyTo(q, 0) : BitConverter.GetBytes(CUShort(count)).CopyTo(q, 4)
            q(6) = CByte(AscW(exch)) : q(7) = CByte(AscW(exchType))
            Return q
        End If
        Dim r(279) As Byte
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0)
        BitConverter.GetBytes(CUShort(If(CStr(o("RequestType")) = "M", 2074, If(CStr(o("RequestType")) = "C", 2075, 2073)))).CopyTo(r, 2)
        r(4) = CByte(AscW(exch)) : Put(r, 5, CStr(o("ScripName")), 10) : Put(r, 15, CStr(o("ScripName")), 50)
        BitConverter.GetBytes(CLng(o("ExchOrderId"))).CopyTo(r, 88)
        Put(r, 96, CStr(o("ClientCode")), 10) : Put(r, 106, CStr(o("OrderRequesterCode") & ""), 10)
        BitConverter.GetBytes(CShort(If(CStr(o("BuySell")) = "B", 1, 2))).CopyTo(r, 116)
        BitConverter.GetBytes(CInt(o("DisclosedQty"))).CopyTo(r, 120) : BitConverter.GetBytes(CInt(o("DisclosedQty"))).CopyTo(r, 124)
        BitConverter.GetBytes(CInt(o("PendingQty"))).CopyTo(r, 128) : BitConverter.GetBytes(CInt(o("Qty"))).CopyTo(r, 132)
        BitConverter.GetBytes(CInt(CDec(o("Rate")) * 100)).CopyTo(r, 136) : BitConverter.GetBytes(CInt(CDec(o("SLTriggerRate")) * 100)).CopyTo(r, 140)
        BitConverter.GetBytes(CInt(o("ExchOrderTime"))).CopyTo(r, 144) : BitConverter.GetBytes(CInt(o("ExchOrderTime"))).CopyTo(r, 148)
        r(152) = CByte(If(CStr(o("WithSL")) = "Y", 128, 0) Or 16) : r(153) = CByte(If(CStr(o("AtMarket")) = "Y", 1, 0))
        r(156) = CByte(AscW(exchType)) : BitConverter.GetBytes(CUInt(o("BrokerOrderId"))).CopyTo(r, 160)
        BitConverter.GetBytes(CUInt(o("ScripCode"))).CopyTo(r, 164)
        BitConverter.GetBytes(CInt(o("OldOrderQty"))).CopyTo(r, 172) : BitConverter.GetBytes(CInt(o("TradedQty"))).CopyTo(r, 176)
        BitConverter.GetBytes(CUShort(CInt(o("LocalOrderId")) And &HFFFF)).CopyTo(r, 194)
        BitConverter.GetBytes(CDate(o("LocalOrderTime")).ToOADate).CopyTo(r, 200)
        r(212) = CByte(If(CStr(o("AtMarket")) = "Y", 1, 0)) : r(228) = CByte(If(CStr(o("OrderFor")) = "I", 1, 0))
        Put(r, 248, CStr(o("UniqueOrderID") & ""), 25)
        Return r
    End Function
End Class

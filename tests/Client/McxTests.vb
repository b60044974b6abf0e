' Client's MCX order over its link to the feed: the exchange's confirmation and the trade; its validity.
Partial Public Class ClientTests

    ' A lot of GOLD sold at 76000 (below the market, so it fills) by Client's commodity sender is confirmed by
    ' exchange on Client's link at its own price, and its trade is shown and booked at the fill's, 76500.
    <Fact>
    Public Sub CommodityOrderIsConfirmedByExchangeAndTraded()
        WebSession("CLIENT1")
        GenSetting(1)
        Try
            ConnectFeed(BrokerServer.Program.Data.DataDir)
            GoldOrder("SELL", 76000, 13)
            Dim lines As Func(Of String()) = Function() g_arrConQueue.Cast(Of String).Where(Function(m) m.Contains("SELL GOLD") AndAlso (m.Contains("confirmed by exchange") OrElse m.StartsWith("Trade confirmation"))).ToArray
            Dim trades As Func(Of DataRow()) = Function() Booked(g_DSTradesEquity, "ClientCode='CLIENT1' AND ScripCode=4001")
            Pump(Function() lines().Length = 2 AndAlso trades().Length > 0)
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
            Assert.Contains(lines(), Function(m) m.Contains("request to SELL GOLD 05 Feb 2027 1 at Rs. 76000.00 is confirmed by exchange"))
            Assert.Contains(lines(), Function(m) m.Contains("SELL GOLD 05 Feb 2027 1 (0/1) at Rs 76,500.00"))
            Assert.Equal(76500, CDbl(Assert.Single(trades())("Rate")))
        Finally
            StopReceiving()
        End Try
    End Sub

    ' A lot of GOLD sold at 78400 by Client's commodity sender, in the commodity book Client fetches, modified to 78500 and
    ' then cancelled: each exchange confirmation on Client's link (in the commodity layout) turns the book's order, to
    ' Modified and then to Cancelled, without a Refresh.
    <Fact>
    Public Sub CommodityModifyAndCancelConfirmedOnTheLinkTurnTheBooksOrder()
        WebSession("CLIENT1")
        GenSetting(1)
        Try
            ConnectFeed(BrokerServer.Program.Data.DataDir)
            GoldOrder("SELL", 78400, 51)
            g_DSOrderHistory.Tables(0).Clear()
            WebSerMethod.SendOrderReportRequestForComm("CLIENT1")
            Dim gold As Func(Of DataRow) = Function() Booked(g_DSOrderHistory, "ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() gold() IsNot Nothing))
            Dim lExchOrderId As Long = CLng(gold()("ExchOrderId"))
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_MODIFY, "SELL", "GOLD 05 Feb 2027", 1, 0, lExchOrderId, 1, 0, 0, "M", "D", 0, False, 78500, 0, False, False, 4001, "N", 52, False, False, False, 0, 1, Custom.OrderValidity.Day, Now, False)
            Assert.True(Pump(Function() CStr(gold()("Status")) = "Modified"))
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_CANCEL, "SELL", "GOLD 05 Feb 2027", 1, 0, lExchOrderId, 1, 0, 0, "M", "D", 0, False, 78500, 0, False, False, 4001, "N", 53, False, False, False, 0, 1, Custom.OrderValidity.Day, Now, False)
            Assert.True(Pump(Function() CStr(gold()("Status")) = OrdStatusCanceled))
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        Finally
            StopReceiving()
        End Try
    End Sub

    ' A market watch holding the one scrip, its row selected and the order window opened on it (0 buy, 1 sell).
    Private Sub OrderWindowOn(ByVal scrip As String, ByVal side As Integer)
        Dim mw As New MarketWatch
        mw.Show()
        mw.MdiParent = frmMDI
        mw.PopulateDefaultGrid(scrip)
        mw.Grid.Select(1, 0)
        mw.OpenOrderWindow1(side)
    End Sub

    ' Sell (F2) on a GOLD watch row, one lot at 76000 with validity GTC, Place, Send, and one valid up to tomorrow
    ' (GTD) from Client's commodity sender: the commodity book Client then fetches holds each with its validity, the GTD
    ' one with its day, as the broker booked them.
    <Fact>
    Public Sub CommodityOrderKeepsItsValidity()
        WebSession("CLIENT1")
        GlobalParam.AppLoginStatus = True
        GenSetting(1)
        GenMWSetting()
        Try
            OrderWindowOn("M,D,4001", 1)
            CType(Named(frmGlobalBuySell, "cmbValidityMCX"), ComboBox).SelectedItem = "GTC"
            CType(Named(frmGlobalBuySell, "nudLotSize"), NumericUpDown).Value = 1
            Named(frmGlobalBuySell, "quavotraLimitPriceMCX").Text = "76000"
            Answer(Press("Send"))
            Raise(Named(frmGlobalBuySell, "btnSubmitMCX"), "OnClick")
            Assert.True(Pump(Function() BrokerOrders("ClientCode='CLIENT1' AND ScripCode=4001").Length = 1))
            GoldOrder("SELL", 76000, 99, Today.AddDays(1))
            g_DSOrderHistory.Tables(0).Clear()
            WebSerMethod.SendOrderReportRequestForComm("CLIENT1")
            Dim gold As Func(Of DataRow()) = Function() Booked(g_DSOrderHistory, "ClientCode='CLIENT1' AND ScripCode=4001", "LocalOrderId")
            Pump(Function() gold().Length = 2)
            Assert.Equal({CInt(Custom.OrderValidity.GTC), CInt(Custom.OrderValidity.GTD)}, gold().Select(Function(r) CInt(r("OrderValidity"))))
            Assert.Equal(Today.AddDays(1), CDate(gold()(1)("OrderValidityUpTo")).Date)
        Finally
            StopReceiving()
        End Try
    End Sub

    ' A lot of GOLD sold GTC at 78000 from Client's commodity sender, in the commodity book Client fetches; Reports > Modify
    ' opens the commodity window on it (the MCX list has no GTD, so GTC is not the list's third item) showing GTC, and
    ' the modify to 78100 sent from it keeps the book's order GTC.
    <Fact>
    Public Sub ModifyOfAGtcCommodityOrderKeepsGtc()
        WebSession("CLIENT1")
        GlobalParam.AppLoginStatus = True
        GenSetting(1)
        GenMWSetting()
        Try
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "SELL", "GOLD 05 Feb 2027", 1, 0, 0, 0, 0, 0, "M", "D", 0, False, 78000, 0, False, False, 4001, "N", 31, False, False, False, 0, 1, Custom.OrderValidity.GTC, Now, False)
            Dim placed As Func(Of DataRow) = Function() BrokerOrders("ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() placed() IsNot Nothing AndAlso CStr(placed()("Status")) = "Pending"))
            g_DSOrderHistory.Tables(0).Clear()
            WebSerMethod.SendOrderReportRequestForComm("CLIENT1")
            Dim gold As Func(Of DataRow) = Function() Booked(g_DSOrderHistory, "ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() gold() IsNot Nothing))
            Dim o As DataRow = gold()
            Module1.OpenOrderWindowForCommodity(Client.enumRequetType.Modify, 1, "M", "D", 4001, "GOLD 05 Feb 2027", 78000, 78000, 1, 0, False, "CLIENT1", 0, False, "05Feb2027", CLng(o("ExchOrderId")), 1, 0, CLng(o("ExchOrderTime")), False,
                                                CLng(o("BrokerOrderId")), False, "N", 0, "D", False, False, o("OrderValidity"), o("OrderValidityUpTo"), False)
            Assert.Equal("GTC", Named(frmGlobalBuySell, "cmbValidityMCX").Text)
            Named(frmGlobalBuySell, "quavotraLimitPriceMCX").Text = "78100"
            Answer(Press("Send"))
            Raise(Named(frmGlobalBuySell, "btnSubmitMCX"), "OnClick")
            Assert.True(Pump(Function() CDec(placed()("Rate")) = 78100))
            Assert.Equal(CInt(Custom.OrderValidity.GTC), CInt(gold()("OrderValidity")))
        Finally
            StopReceiving()
        End Try
    End Sub

    ' A lot of GOLD sold GTC at 78000, then modified to DAY at 78200, from Client's commodity sender: the commodity
    ' book Client then fetches holds it DAY, as the modify asked.
    <Fact>
    Public Sub ModifyOfAGtcCommodityOrderToDayKeepsDay()
        WebSession("CLIENT1")
        GlobalParam.AppLoginStatus = True
        GenSetting(1)
        Try
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "SELL", "GOLD 05 Feb 2027", 1, 0, 0, 0, 0, 0, "M", "D", 0, False, 78000, 0, False, False, 4001, "N", 51, False, False, False, 0, 1, Custom.OrderValidity.GTC, Now, False)
            Dim placed As Func(Of DataRow) = Function() BrokerOrders("ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() placed() IsNot Nothing AndAlso CStr(placed()("Status")) = "Pending"))
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_MODIFY, "SELL", "GOLD 05 Feb 2027", 1, 0, CLng(placed()("ExchOrderId")), 1, 0, 0, "M", "D", 0, False, 78200, 0, False, False, 4001, "N", 52, False, False, False, 0, 1, Custom.OrderValidity.Day, Now, False)
            Assert.True(Pump(Function() CDec(placed()("Rate")) = 78200))
            g_DSOrderHistory.Tables(0).Clear()
            WebSerMethod.SendOrderReportRequestForComm("CLIENT1")
            Dim gold As Func(Of DataRow) = Function() Booked(g_DSOrderHistory, "ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() gold() IsNot Nothing))
            Assert.Equal(CInt(Custom.OrderValidity.Day), CInt(gold()("OrderValidity")))
        Finally
            StopReceiving()
        End Try
    End Sub

    ' A lot of GOLD sold at 78200 and modified to 78300 by Client's commodity sender, in the commodity book Client fetches,
    ' waiting on the exchange link as Client holds it once the RMS took the modify: Client asks its order service for the
    ' exchange confirmation, and its answer, read as the link's, confirms the modify (and opens no connection box).
    <Fact>
    Public Sub CommodityModifyIsConfirmedByTheOrderService()
        WebSession("CLIENT1")
        GenSetting(1)
        Try
            GoldOrder("SELL", 78200, 41)
            Dim o As DataRow = BrokerOrders("ClientCode='CLIENT1' AND ScripCode=4001")(0)
            Dim replied As Boolean = False
            AddHandler WebSerMethod.WebRefTTAdv.OrderEntryRequestForCommWithReplyCompleted, Sub(s, e) replied = True
            Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_MODIFY, "SELL", "GOLD 05 Feb 2027", 1, 0, CLng(o("ExchOrderId")), 1, 0, 0, "M", "D", 0, False, 78300, 0, False, False, 4001, "N", 42, False, False, False, 0, 1, Custom.OrderValidity.Day, Now, False)
            Assert.True(Pump(Function() replied))
            g_DSOrderHistory.Tables(0).Clear()
            WebSerMethod.SendOrderReportRequestForComm("CLIENT1")
            Dim gold As Func(Of DataRow) = Function() Booked(g_DSOrderHistory, "ClientCode='CLIENT1' AND ScripCode=4001").FirstOrDefault
            Assert.True(Pump(Function() gold() IsNot Nothing))
            gold()("Status") = OrdStatusPrepforExch
            WebSerMethod.SendRequestForConfirmation(CLng(o("BrokerOrderId")), 0)
            Assert.True(Pump(Function() g_arrConQueue.Contains("CLIENT1 your modify order request to SELL GOLD 05 Feb 2027 1 at Rs. 78300.00 is confirmed by exchange.  BELDAVEX OrderID is " & CStr(o("BrokerOrderId")) & " NSE Order ID is " & CStr(o("ExchOrderId")))))
        Finally
            StopReceiving()
        End Try
    End Sub

End Class

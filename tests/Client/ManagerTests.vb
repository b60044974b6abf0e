' Client's manager build: MANAGER1's orders for his client, which Client sends on its link to the feed (he is not an
' internet client), booked by the broker, confirmed by exchange and traded, in his books.
Partial Public Class ClientTests

    ' MANAGER1 logged in on the feed's link as Client's manager build, placing orders for CLIENT1 (a manager, not an
    ' internet client: Client sends his orders on that link); the broker's stand-in takes them at its address.
    Private Shared Sub ManagerSession()
        Dim sUrl As String = WebSession("CLIENT1")
        BrokerFeed.Program.Web = New Uri(sUrl).GetLeftPart(UriPartial.Authority)
        GlobalParam.iClientType = InputType.RM
        GenSetting(InputType.RM)
        g_ClientCode = "CLIENT1" : g_OrderRequestCode = "MANAGER1"
        g_LastOrderTime = Now.AddMinutes(-1) ' the login a while ago, as the user places his first order
        WebSerMethod.MappClientRequest("MANAGER1") ' his clients, as his login asks for them
        Assert.True(Pump(Function() CTCLClientList.Contains("CLIENT1")))
        ConnectFeed(BrokerServer.Program.Data.DataDir, "MANAGER1", "MGR@13579")
    End Sub

    ' MANAGER1's order for CLIENT1, sent on his link as send sends it, until its trade is in his trade book:
    ' the trades of the scrip there.
    Private Shared Function ManagersOrder(ByVal send As Action, ByVal iScripCode As Integer) As DataRow()
        ManagerSession()
        Try
            send()
            Dim trades As Func(Of DataRow()) = Function() Booked(g_DSTradesEquity, "ClientCode='CLIENT1' AND ScripCode=" & iScripCode)
            Pump(Function() trades().Length > 0)
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
            Return trades()
        Finally
            StopReceiving()
        End Try
    End Function

    ' MANAGER1 buys 5 INFY for CLIENT1 at 1600 (above the market, so it fills) with Client's equity sender (the
    ' path of its F&O orders too): confirmed by exchange on his link, and the trade in his trade book.
    <Fact>
    Public Sub ManagersOrderOnHisLinkIsConfirmedAndTraded()
        Dim trades() As DataRow = ManagersOrder(Sub() Call New OrderSender().CreateAndSendCashOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "BUY", "INFY", 5, 0, 0, 0, 0, "N", "EQ", 0, False, 1600, 0, False, False, 1594, "N", 21, False, False, False, 0, "D", False), 1594)
        Assert.Contains(g_arrConQueue.Cast(Of String), Function(m) m.Contains("request to BUY INFY 5 at Rs. 1600.00 is confirmed by exchange"))
        Assert.Equal(5, CInt(Assert.Single(trades)("Qty")))
    End Sub

    ' MANAGER1 sells a lot of GOLD for CLIENT1 at 76000 (below the market, so it fills) with Client's commodity
    ' sender: confirmed by exchange on his link, and the trade in his trade book.
    <Fact>
    Public Sub ManagersCommodityOrderOnHisLinkIsConfirmedAndTraded()
        Dim trades() As DataRow = ManagersOrder(Sub() Call New OrderSender().CreateAndSendCommOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "SELL", "GOLD 05 Feb 2027", 1, 0, 0, 0, 0, 0, "M", "D", 0, False, 76000, 0, False, False, 4001, "N", 22, False, False, False, 0, 1, Custom.OrderValidity.Day, Now, False), 4001)
        Assert.Contains(g_arrConQueue.Cast(Of String), Function(m) m.Contains("request to SELL GOLD 05 Feb 2027 1 at Rs. 76000.00 is confirmed by exchange"))
        Assert.Equal(1, CInt(Assert.Single(trades)("Qty")))
    End Sub

    ' F1 on a NIFTY CE watch row in MANAGER1's session, Client Code CLIENTZ (not one of his clients), Place: Client's
    ' own refusal of the typed code, and nothing booked; the same window for CLIENT2 then (Send in the
    ' confirmation) is booked and traded.
    <Fact>
    Public Sub ManagersFOOrderChecksTheClientCodeTypedInIt()
        ManagerSession()
        GlobalParam.AppLoginStatus = True
        GenMWSetting()
        Try
            OrderWindowOn("N,D,35002", 0)
            Named(frmGlobalBuySell, "quavotraLimitPriceFO").Text = "330"
            Dim shown As New List(Of String)
            Answer(Sub(f)
                       shown.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)))
                       Press("OK")(f)
                   End Sub, Press("Send"))
            Named(frmGlobalBuySell, "txtClientCode").Text = "CLIENTZ"
            Raise(Named(frmGlobalBuySell, "btnPlaceFO"), "OnClick")
            Assert.Contains("not a valid client code", Assert.Single(shown))
            Assert.Empty(Booked(g_DSOrderHistory, "ClientCode='CLIENTZ'"))
            Named(frmGlobalBuySell, "txtClientCode").Text = "CLIENT2"
            Raise(Named(frmGlobalBuySell, "btnPlaceFO"), "OnClick")
            Dim trades As Func(Of DataRow()) = Function() Booked(g_DSTradesEquity, "ClientCode='CLIENT2' AND ScripCode=35002")
            Pump(Function() trades().Length > 0)
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
            Assert.Single(trades())
            Assert.Empty(BrokerOrders("ClientCode='CLIENTZ'"))
        Finally
            StopReceiving()
        End Try
    End Sub

End Class

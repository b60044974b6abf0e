' Order jobs (M-61 ... M-80) through the program's own order windows, senders and receivers,
' against the broker stand-in.
Public Class OrdersTests
    Public Sub New()
        Assert.NotNull(Desk.Dir)
        Shown.Clear()
        For Each f As Form In New Form() {objOdinBuySell, OrderFOOdinWin, frmSuperMultiple}
            If f IsNot Nothing Then f.Close()
        Next
    End Sub

    ''' <summary>Buy (0) or sell (1) on a cash scrip, as the depth window opens it, then Submit.</summary>
    Private Function PlaceCash(ByVal side As Short, ByVal code As Long, ByVal qty As Integer, ByVal price As String) As DataRow
        OrderWindowForOdin(side, code, False, "N", "C", 0, 0, "D", False, False)
        objOdinBuySell.quavotraTotalQty.Text = CStr(qty)
        objOdinBuySell.quavotraPrice.Text = price
        Submit(objOdinBuySell, "btnSubmit_Click")
        Return g_DSOrderHistory.Tables(0).Rows(g_DSOrderHistory.Tables(0).Rows.Count - 1)
    End Function

    ' M-61, M-62, M-80: the cash window opens for the scrip; Submit places the order, and the
    ' broker's confirmation reaches the order's row.
    <Fact>
    Public Sub CashOrderWindowPlacesTheOrder()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 0, "D", False, False)
        Assert.Equal("RELIANCE", objOdinBuySell.quavotraSymbol.Text)
        objOdinBuySell.quavotraTotalQty.Text = "3"
        objOdinBuySell.quavotraPrice.Text = "2800.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Assert.True(Book(2885).Any, String.Join(vbLf, Shown) & Errors())
        Dim o As DataRow = Book(2885).Last
        Assert.Equal("Pending", CStr(o("Status")))
        Assert.Equal(3, CInt(o("Qty")))
        Assert.Equal(CInt(o("BrokerOrderId")), CInt(g_DSOrderHistory.Tables(0).Select("", "LocalOrderId").Last()("BrokerOrderId")))
        Assert.Equal("", Errors)
    End Sub

    ' M-62: the order book's Modify and Cancel open the window on the order and change it.
    <Fact>
    Public Sub CashOrderIsModifiedThenCancelled()
        PlaceCash(0, 1594, 2, "1500.00")
        Dim o As DataRow = Book(1594).Last
        ' the order book refresh (Update button) brings the exchange's order numbers
        Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm(g_ClientCode, GlobalParam.stLogin.ConnectionType))
        For Each req As Short In {1, 2}
            OpenOrderWindowForODIN(req, 0, "N", "C", 1594, "INFY", "EQ", 1490, 1520, 2, 0, False, g_ClientCode, 0, False, False, "", "", 0, "", CLng(o("ExchOrderId")), 2, 0, CLng(o("ExchOrderTime")), False, CLng(o("BrokerOrderId")), False, "N", 0, "", "D", False, False, False, False, Today, 0, False, False, 0, "N")
            Submit(objOdinBuySell, "btnSubmit_Click")
            Assert.True(CStr(o("Status")) = If(req = 1, "Pending", "Cancelled") AndAlso CDec(o("Rate")) = 1490D, CStr(o("Rate")) & String.Join(vbLf, Shown) & Errors())
        Next
        Assert.Equal("", Errors)
    End Sub

    ' M-62: the exchange's warning on the scrip is shown before the confirmation; an order the
    ' broker's RMS refuses (no holding to sell) shows as rejected.
    <Fact>
    Public Sub SellWithoutHoldingIsRejected()
        Dim r As DataRow = PlaceCash(1, 11536, 500, "4000.00")
        Assert.Contains(Shown, Function(m) m.Contains("Additional Surveillance Measure"))
        Assert.Equal(OrdStatusRejBy5p, CStr(r("Status")))
        Assert.StartsWith("Rejected", CStr(Book(11536).Last()("Status")))
    End Sub

    ' M-63, M-64, M-65: the derivative window places a lot of an F&O, currency or commodity contract.
    <Theory>
    <InlineData("N", "D", 35001L, 75)>
    <InlineData("N", "U", 1001L, 1000)>
    <InlineData("M", "D", 4001L, 1)>
    Public Sub DerivativeWindowPlacesALot(ByVal exch As String, ByVal exchType As String, ByVal code As Long, ByVal lot As Integer)
        OrderWindowForOdin(0, code, False, exch, exchType, 0, lot, "D", False, False)
        OrderFOOdinWin.quavotraLimitPrice.Text = CStr(BrokerServer.Program.Data.LastRate(exch, exchType, code) * 0.99D)
        Submit(OrderFOOdinWin, "btnSubmit_Click")
        Assert.True(Book(code).Any, String.Join(vbLf, Shown) & Errors())
        Assert.Equal(lot, CInt(Book(code).Last()("Qty")))
    End Sub

    ' M-66: an after-market order window says so, and its order is placed.
    <Fact>
    Public Sub AfterMarketOrderIsPlaced()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 1, "D", False, True)
        Assert.Contains("after hour", objOdinBuySell.Text)
        objOdinBuySell.quavotraPrice.Text = "2700.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Assert.Equal(2700D, CDec(Book(2885).Last()("Rate")))
    End Sub

    ' M-67: a bracket order places the entry with its stop-loss and profit legs.
    <Fact>
    Public Sub BracketOrderPlacesThreeLegs()
        Dim n As Integer = Book(1594).Length
        SuperMiltipleOrder(0, 1594, "N", "C", False, 1510, 4, "S", False, False)
        frmSuperMultiple.quavotraTotalQty.Text = "4"
        frmSuperMultiple.QuavotraPri_LimitPrice.Text = "1510.00"
        frmSuperMultiple.quavotraPrice.Text = "1480.00"
        frmSuperMultiple.quavotraTrigPrice.Text = "1481.00"
        frmSuperMultiple.QuavotraLimitPrice.Text = "1560.00"
        Submit(frmSuperMultiple, "btnSubmit_Click")
        Assert.True(Book(1594).Length = n + 3, String.Join(vbLf, Shown) & Errors())
        Assert.Equal({"B", "S", "S"}, Book(1594).Skip(n).Select(Function(o) CStr(o("BuySell"))).ToArray)
    End Sub

    ' M-70: the charges of the order on screen, and the pay-later (MTF) opt-in of the client.
    <Fact>
    Public Sub ChargesAndPayLaterStatusComeFromTheBroker()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 10, "D", False, False)
        objOdinBuySell.cmbOrderFor.SelectedIndex = 0
        Submit(objOdinBuySell, "btnOC_Click")
        Dim f As frmOtherCharges = frmMDI.MdiChildren.OfType(Of frmOtherCharges).LastOrDefault
        Assert.True(f IsNot Nothing, Errors())
        Assert.Equal(28750D, CDec(f.Turnover))
        Assert.Equal(8.62D, CDec(f.Brokerage))
        f.Close()
        Assert.Equal("Y", checkISMTF())
        objOdinBuySell.Close()
    End Sub

    ' M-71: an F&O order above the exchange's 20-lot limit goes out in slices.
    <Fact>
    Public Sub LargeFuturesOrderIsSliced()
        Dim n As Integer = Book(35002).Length
        OrderWindowForOdin(0, 35002, False, "N", "D", 0, 75 * 25, "D", False, False)
        OrderFOOdinWin.quavotraLimitPrice.Text = "300.00"
        Submit(OrderFOOdinWin, "btnSubmit_Click")
        Assert.True(Pump(Function() Book(35002).Length = n + 2), String.Join(vbLf, Shown) & Errors())
        Assert.Equal({1500, 375}, Book(35002).Skip(n).Select(Function(o) CInt(o("Qty"))).ToArray)
    End Sub

    ' M-61: a dealer's cash order goes out as 012's binary OrderPacket through SendOrderOnWeb
    ' (PlaceOrderNew) and lands in the broker's book through its RMS.
    <Fact>
    Public Sub DealerOrderPacketReachesTheBook()
        Dim n As Integer = Book(1594).Length
        Dim o As New OrderSender
        o.CreateAndSend_CashOrder(g_ClientCode, 0, "BUY", "INFY", 2, 0, 0, 0, 0, "N", "EQ", 0, False, 1495, 0, False, False, False, 1594, "N", 7001, False, False, False, 0, "D", False, "", False, "DLR7001", Today)
        Assert.True(Pump(Function() Book(1594).Length = n + 1), String.Join(vbLf, Shown) & Errors())
        Dim b As DataRow = Book(1594).Last
        Assert.Equal({"Pending", "B", "2", "1495"}, {CStr(b("Status")), CStr(b("BuySell")), CStr(b("Qty")), CDec(b("Rate")).ToString("0")})
    End Sub
End Class

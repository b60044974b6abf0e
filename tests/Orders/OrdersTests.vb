' Order jobs through the program's own order windows, senders and receivers,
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

    ' The cash window opens for the scrip; Submit places the order, and the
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

    ' An order whose cancel request waits on the client (the row the payment or authorization page
    ' reopens) opens again as a cancel of that order, not as a new order.
    <Fact>
    Public Sub PrefilledCancelRequestOpensACancelWindow()
        Dim o As DataRow = PlaceCash(0, 1594, 1, "1450.00")
        Dim c As DataRow = o.Table.NewRow
        c.ItemArray = o.ItemArray
        c("RequestType") = "C" : c("OldBrokerOrderId") = o("BrokerOrderId") ' as SaveModifyOrCancelOrder writes a cancel
        frmMDI.OpenPrefilledOrderWindow(c)
        Assert.True(objOdinBuySell IsNot Nothing AndAlso objOdinBuySell.Visible, Errors())
        Assert.Equal(2S, objOdinBuySell.RequestType)
    End Sub

    ' In the cash window the quantity, all selected as on entering it, takes no dot, and a price of
    ' two decimals takes no third typed right after the dot; a digit over the selected decimals goes in.
    <Fact>
    Public Sub CashOrderBoxesTakeNoDecimalBeyondTheirPlaces()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 0, "D", False, False)
        Dim typed = Function(box As QUAVOTRA, c As Char, iStart As Integer, iLength As Integer) As Boolean
                        box.Select(iStart, iLength)
                        Dim e As New KeyPressEventArgs(c)
                        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {e})
                        Return Not e.Handled
                    End Function
        objOdinBuySell.quavotraTotalQty.Text = "3"
        Assert.False(typed(objOdinBuySell.quavotraTotalQty, "."c, 0, 1))
        objOdinBuySell.quavotraPrice.Text = "2800.25"
        Assert.False(typed(objOdinBuySell.quavotraPrice, "3"c, 5, 0))
        Assert.True(typed(objOdinBuySell.quavotraPrice, "3"c, 5, 2))
    End Sub

    ' The order book's Modify and Cancel open the window on the order and change it.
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

    ' The exchange's warning on the scrip is shown before the confirmation; an order the
    ' broker's RMS refuses (no holding to sell) shows as rejected; one refused after a new login
    ' (same local id) is reported under itself.
    <Fact>
    Public Sub SellWithoutHoldingIsRejected()
        Dim r As DataRow = PlaceCash(1, 11536, 500, "4000.00")
        Assert.Contains(Shown, Function(m) m.Contains("Additional Surveillance Measure"))
        Assert.Equal(OrdStatusRejBy5p, CStr(r("Status")))
        Assert.StartsWith("Rejected", CStr(Book(11536).Last()("Status")))
        ConnectFeed() ' the broker's order server pushes each refusal and confirmation too
        Try
            GlobalParam.MxLocalOrderID -= 1 ' the first one's local id, as a new login numbers its orders from 1 again
            PlaceCash(1, 11536, 600, "4100.00")
            Dim id As String = "evrera OrderID is " & CStr(Book(11536).Last()("BrokerOrderId"))
            Dim later As DataRow = PlaceCash(0, 11536, 1, "3000.00") ' pushed after the refusal
            Assert.True(Pump(Function() CStr(later("Status")) = "Pending"), Errors())
            Dim told() As String = Confirmations().Where(Function(m) m.EndsWith(id)).ToArray
            Assert.True(told.Any AndAlso told.All(Function(m) m.Contains("SELL TCS 600 at Rs. 4100.00")), String.Join(vbLf, told))
        Finally
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        End Try
    End Sub

    ' Square Off of an intraday (I) position, the sell window opened as Net Positions opens it:
    ' the sell goes intraday, not pay-later (MTF).
    <Fact>
    Public Sub IntradaySquareOffIsSentIntraday()
        g_IsFromNetSquareoff = True
        OpenOrderWindowForODIN(0, 1, "N", "C", 11536, "TCS", "EQ", 3991, 3991, 1, 0, False, g_ClientCode, 0, False, True, "", "", 0, "", 0, 0, 0, 0, False, 0, True, "N", 0, "", "I", False, False, False, False, GetDate, OrderValidity.Day, False, True, 0, "")
        g_IsFromNetSquareoff = False
        objOdinBuySell.quavotraPrice.Text = "3980.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Dim o As DataRow = Book(11536).Last
        Assert.Equal({"S", "I", "N"}, {CStr(o("BuySell")), CStr(o("OrderFor")), CStr(o("MTFFlag"))})
    End Sub

    ' Net Positions' Square Off with two rows ticked, one of them pay-later: that row's sell goes
    ' out MTF and nets it to 0.
    <Fact>
    Public Sub SquareOffOfTwoRowsSellsThePayLaterRowMtf()
        Call New OrderSender().CreateAndSend_CashOrderV2(g_ClientCode, 0, "BUY", "INFY", 2, 0, 0, 0, 0, "N", "EQ", 0, False, 1600, 0, False, False, False, 1594, "N", 0, False, False, False, 0, "D", False, "", False, "", Today, True)
        Call New OrderSender().CreateAndSend_CashOrderV2(g_ClientCode, 0, "BUY", "RELIANCE", 1, 0, 0, 0, 0, "N", "EQ", 0, False, 2900, 0, False, False, False, 2885, "N", 0, False, False, False, 0, "I", False, "", False, "", Today, False)
        Dim f As frmReport = NetPositions()
        For Each r As DataGridViewRow In f.grNetPos.Rows
            r.Cells("SquareOffAll").Value = {"RELIANCE I", "INFY Paylater"}.Contains(CStr(r.Cells("Name").Value) & " " & CStr(r.Cells("Product").Value))
        Next
        Submit(f, "btnSquareOffAll_Click")
        Assert.Equal({"S", "Y"}, {CStr(Book(1594).Last()("BuySell")), CStr(Book(1594).Last()("MTFFlag"))})
        Dim row As DataGridViewRow = NetPositions().grNetPos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Name").Value) & " " & CStr(r.Cells("Product").Value) = "INFY Paylater")
        fReports.Close()
        Assert.Equal(0, Val(row.Cells("Net Qty").Value))
    End Sub

    ''' <summary>The books window on Net Positions, refreshed from the broker.</summary>
    Private Shared Function NetPositions() As frmReport
        frmMDI.OpenReportWindow(0, False)
        RequestForOrderAndTrade(g_ClientCode)
        Pump(Function() WebSerMethod.g_EQReportResponce AndAlso WebSerMethod.g_EQTradeResponce)
        Return fReports
    End Function

    ' The derivative window places a lot of an F&O, currency or commodity contract.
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

    ' An order window shows the required margin the broker computes from its quantity and
    ' price (each look-up closes its reply, so the two connections a host allows stay free for
    ' the windows opened after it).
    <Fact>
    Public Sub OrderWindowShowsItsMargin()
        For qty As Integer = 1 To 5
            OrderWindowForOdin(0, 1594, False, "N", "C", 1500, qty, "D", False, False)
        Next
        Assert.True(Pump(Function() objOdinBuySell.lblRequiredM.Text = "7500"), objOdinBuySell.lblRequiredM.Text & Errors())
    End Sub

    ''' <summary>Opens the derivative window on a book order to modify (1) or cancel (2) it at a
    ''' price, as the order book does, and submits it.</summary>
    Private Sub ChangeDerivative(ByVal req As Short, ByVal o As DataRow, ByVal price As String)
        Dim exch As String = CStr(o("Exch")), exchType As String = CStr(o("ExchType")), code As Long = CLng(o("ScripCode"))
        Dim s As ScripMasterForHashTbl = CType(g_ScripInHash(exch & exchType & code), ScripMasterForHashTbl)
        Dim sExpiry As String = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(Val(s.Expiry))), "dd/MMM/yyyy")
        OpenOrderWindowForODIN(req, 1, exch, exchType, code, s.Name, "", CDbl(price), CDbl(price), CLng(o("Qty")), 0, False, g_ClientCode, 0, False, False, getInstrumentType(code, exch, exchType), sExpiry, 0, "XX",
                               CLng(o("ExchOrderId")), CInt(o("Qty")), 0, CLng(o("ExchOrderTime")), False, CLng(o("BrokerOrderId")), False, "N", 0, "", "D", False, False, False, False, Today, 0, False, False, 0, "N")
        Submit(OrderFOOdinWin, "btnSubmit_Click")
    End Sub

    ' An F&O and a currency order are placed, modified and cancelled as such;
    ' a buy above the client's margin (a currency lot counted in units) comes back rejected with
    ' the broker's reason.
    <Theory>
    <InlineData("D", 35001L, "24900.00", "24950.00", 1)>
    <InlineData("U", 1001L, "85.5000", "85.5500", 6)>
    Public Sub DerivativeOrderIsModifiedCancelledOrRejected(ByVal exchType As String, ByVal code As Long, ByVal price As String, ByVal newPrice As String, ByVal lotsAboveMargin As Integer)
        Dim lot As Long = GetLotSize(code, "N", exchType)
        OrderWindowForOdin(1, code, False, "N", exchType, 0, lot, "D", False, False)
        OrderFOOdinWin.quavotraLimitPrice.Text = price
        Submit(OrderFOOdinWin, "btnSubmit_Click")
        Dim o As DataRow = Book(code).Last
        Assert.True(CStr(o("Status")) = "Pending", CStr(o("Status")) & String.Join(vbLf, Shown) & Errors())
        ChangeDerivative(1, o, newPrice)
        Assert.True(CStr(o("Status")) = "Pending" AndAlso CDec(o("Rate")) = CDec(newPrice), CStr(o("Status")) & CStr(o("Rate")) & Errors())
        ChangeDerivative(2, o, newPrice)
        Assert.Equal("Cancelled", CStr(o("Status")))

        OrderWindowForOdin(0, code, False, "N", exchType, 0, lot * lotsAboveMargin, "D", False, False)
        OrderFOOdinWin.quavotraLimitPrice.Text = price
        Submit(OrderFOOdinWin, "btnSubmit_Click")
        Dim r As DataRow = g_DSOrderHistory.Tables(0).Rows(g_DSOrderHistory.Tables(0).Rows.Count - 1)
        Assert.Equal(OrdStatusRejBy5p, CStr(r("Status")))
        Assert.StartsWith("Insufficient margin: required " & (lot * lotsAboveMargin * CDec(price)).ToString("0.00"), CStr(r("Reason")))
        Assert.Contains(Confirmations(), Function(m) m.Contains("Insufficient margin"))
    End Sub

    ' An after-market order window says so (a normal one does not), and its order is
    ' placed, flagged as after hours in the broker's book.
    <Fact>
    Public Sub AfterMarketOrderIsPlaced()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 1, "D", False, False)
        Assert.DoesNotContain("after hour", objOdinBuySell.Text)
        objOdinBuySell.Close()
        OrderWindowForOdin(0, 2885, False, "N", "C", 2875, 1, "D", False, True)
        Assert.Contains("after hour", objOdinBuySell.Text)
        objOdinBuySell.quavotraPrice.Text = "2700.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Assert.Equal({"2700", "Y"}, {CDec(Book(2885).Last()("Rate")).ToString("0"), CStr(Book(2885).Last()("AfterHours"))})
    End Sub

    ' A bracket order places the entry with its stop-loss and profit legs; the
    ' confirmation names each leg's own prices.
    <Fact>
    Public Sub BracketOrderPlacesThreeLegs()
        Dim n As Integer = Book(1594).Length
        BracketOrder(1594, "N", 4)
        Assert.True(Book(1594).Length = n + 3, String.Join(vbLf, Shown) & Errors())
        Assert.Equal({"B", "S", "S"}, Book(1594).Skip(n).Select(Function(o) CStr(o("BuySell"))).ToArray)
        Dim legs() As String = Shown.First(Function(m) m.StartsWith("frmSMConfirmation")).Split("~"c)
        Assert.Contains(legs, Function(l) l.Contains("BUY") AndAlso l.Contains("Price (Rs.)    : 1,510.00"))
        Assert.Contains(legs, Function(l) l.Contains("Price (Rs.)    : 1,480.00") AndAlso l.Contains("Trigger Pr(Rs) : 1,481.00"))
        Assert.Contains(legs, Function(l) l.Contains("Price (Rs.)    : 1,560.00") AndAlso Not l.Contains("Trigger"))
    End Sub

    ' A cash bracket order of qty from its window: the entry at 1510, its stop-loss leg at 1480 (trigger
    ' 1481) and its profit leg at 1560.
    Private Shared Sub BracketOrder(ByVal code As Long, ByVal exch As String, ByVal qty As Integer)
        SuperMiltipleOrder(0, code, exch, "C", False, 1510, qty, "S", False, False)
        frmSuperMultiple.quavotraTotalQty.Text = CStr(qty)
        frmSuperMultiple.QuavotraPri_LimitPrice.Text = "1510.00"
        frmSuperMultiple.quavotraPrice.Text = "1480.00"
        frmSuperMultiple.quavotraTrigPrice.Text = "1481.00"
        frmSuperMultiple.QuavotraLimitPrice.Text = "1560.00"
        Submit(frmSuperMultiple, "btnSubmit_Click")
    End Sub

    ' A bracket order whose post cannot reach the broker is marked failed to send, not left as sent.
    <Fact>
    Public Sub UnreachedBracketOrderIsMarkedFailedToSend()
        WebSerMethod.MServiceURL = "http://127.0.0.1:9"
        Try
            BracketOrder(1594, "N", 5)
        Finally
            WebSerMethod.MServiceURL = Url & "/Mob/Service1.svc"
        End Try
        Dim o As DataRow = g_DSOrderHistory.Tables(0).Rows(g_DSOrderHistory.Tables(0).Rows.Count - 1)
        Assert.Equal({"1594", "5", OrdStatusFailedToSend}, {CStr(o("ScripCode")), CStr(o("Qty")), CStr(o("Status"))})
    End Sub

    ' A bracket order's modify whose post cannot reach the broker is reported failed to send, not dropped unseen.
    <Fact>
    Public Sub UnreachedBracketModifyIsReportedFailedToSend()
        BracketOrder(1594, "N", 6)
        Dim o As DataRow = g_DSOrderHistory.Tables(0).Select("ScripCode=1594 AND Qty=6 AND BuySell='B'").Last
        Dim failed As Func(Of Integer) = Function() frmMDI.rtxtConfirmation.Text.Split({"Failed to send"}, StringSplitOptions.None).Length
        Dim n As Integer = failed()
        Errors()
        WebSerMethod.MServiceURL = "http://127.0.0.1:9"
        Try
            Call New OrderSender().ModifySLProfitOrders(g_ClientCode, 1, "BUY", CStr(o("ScripName")), 6, CLng(o("ExchOrderId")), 6, 0, 0, "N", CStr(o("ExchType")), "EQ", 0, False, 1505, 0, False, CStr(o("WithSL")) = "Y", 1594, "N", GlobalParam.MxLocalOrderID + 1, "", False, False, False, 0, "S", False, "", False, 1560, 1480, 1481, 1505, 0, 0)
        Finally
            WebSerMethod.MServiceURL = Url & "/Mob/Service1.svc"
        End Try
        Assert.Contains("WebException", Errors())
        Assert.True(Pump(Function() failed() = n + 1), frmMDI.rtxtConfirmation.Text)
    End Sub

    ' A contract's expiry in the windows' form, as the stand-in moves it on with the calendar.
    Private Shared Function Expiry(ByVal exch As String, ByVal code As Long) As String
        Return New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip(exch, "D", code)("Expiry"))).ToString("ddMMMyyyy")
    End Function

    ' A bracket order on a futures or an options contract opens with the contract's expiry,
    ' option type, strike and lot, and places the entry with its stop-loss and profit legs.
    <Theory>
    <InlineData(35001L, "24900.00", "25110.00", "25100.00", "24000.00", "", "")>
    <InlineData(35002L, "310.00", "330.00", "329.00", "290.00", "CALL", "24000")>
    Public Sub DerivativeBracketOrderPlacesItsLegs(ByVal code As Long, ByVal price As String, ByVal slPrice As String, ByVal slTrigger As String, ByVal profit As String, ByVal optType As String, ByVal strike As String)
        Dim n As Integer = Book(code).Length
        SuperMiltipleOrder(1, code, "N", "D", False, CDbl(price), 75, "S", False, False)
        Dim w As TraderMultipleFO = frmTradeMultiplefo
        Assert.Equal({Expiry("N", code), "75"}, {w.cmbExpiryFO.Text, w.cmbTotalQty.Text})
        If optType <> "" Then Assert.Equal({optType, strike}, {w.cmbOptTypeFO.Text, w.cmbStrikePriceFO.Text})
        w.atbpri_limitprice.Text = price
        w.quavotraPrice.Text = slPrice
        w.quavotraTrigPrice.Text = slTrigger
        w.QuavotraLimitPrice.Text = profit
        Submit(w, "btnSubmit_Click")
        Assert.True(Book(code).Length = n + 3, String.Join(vbLf, Shown) & Errors())
        Assert.Equal({"S", "B", "B"}, Book(code).Skip(n).Select(Function(o) CStr(o("BuySell"))).ToArray)
    End Sub

    ' The derivative bracket window opens without its market depth; the picture beside it shows the
    ' depth, and a second click hides it again.
    <Fact>
    Public Sub DerivativeBracketWindowShowsAndHidesItsDepth()
        SuperMiltipleOrder(0, 35001L, "N", "D", False, 24900, 75, "S", False, False)
        Dim w As TraderMultipleFO = frmTradeMultiplefo
        Run(w, "pbHideMD_Click", w.pbHideMD, EventArgs.Empty)
        Assert.Equal(720, w.Width)
        Run(w, "pbHideMD_Click", w.pbHideMD, EventArgs.Empty)
        Assert.Equal(387, w.Width)
        w.Close()
    End Sub

    ' A bracket order the broker refuses is reported under itself, not under the refused
    ' one before it, nor under an earlier login's refused one of the same local ids.
    <Fact>
    Public Sub RefusedBracketIsReportedUnderItself()
        For Each qty As Integer In {1000, 2000, 3000}
            If qty = 3000 Then GlobalParam.MxLocalOrderID -= 6 ' the first one's local ids, as a new login numbers its orders from 1 again
            BracketOrder(1594, "N", qty)
        Next
        Dim refusals() As String = Confirmations().Where(Function(m) m.Contains("Bracket Order") AndAlso m.Contains("required 3020000.00")).ToArray
        Assert.True(refusals.Any, String.Join(vbLf, Confirmations()) & Errors())
        Assert.All(refusals, Sub(m) Assert.Contains("INFY 2000", m))
        Dim again() As String = Confirmations().Where(Function(m) m.Contains("Bracket Order") AndAlso m.Contains("required 4530000.00")).ToArray
        Assert.True(again.Any AndAlso again.All(Function(m) m.Contains("INFY 3000")), String.Join(vbLf, again))
    End Sub

    ' The charges of the order on screen (from the brokerage calculator the settings name),
    ' the pay-later (MTF) opt-in of the client, and a pay-later order booked as MTF.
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
        objOdinBuySell.chkMTF.Checked = True
        objOdinBuySell.quavotraPrice.Text = "2800.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Assert.Equal("Y", CStr(Book(2885).Last()("MTFFlag")))
    End Sub

    ' A second basket is built after the first is placed: the client's own code is filled
    ' in again (a client cannot type one), so Add takes the next order.
    <Fact>
    Public Sub SecondBasketIsBuiltAfterPlace()
        Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
        f.Show()
        Dim grid As DataGridView = CType(Field(f, "grdOrderData"), DataGridView)
        Dim n As Integer = Book(1594).Length
        For Each handler As String In {"btnAdd_Click", "btnPlace_Click", "btnAdd_Click"}
            If handler = "btnAdd_Click" Then
                f.txtSymbol.Text = "INFY"
                Run(f, "txtSymbol_LostFocus1", f.txtSymbol, EventArgs.Empty)
                f.quavotraTotalQty.Value = 1
                CType(Field(f, "txtPrice"), Control).Text = "1500.00"
            End If
            Submit(f, handler)
        Next
        Assert.True(Pump(Function() Book(1594).Length = n + 1), String.Join(vbLf, Shown) & Errors())
        Assert.Equal(1, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.DoesNotContain(Shown, Function(m) m.Contains("client code"))
        f.Close()
    End Sub

    ' NSE > Futures > NIFTY and NSE > Options > NIFTY (its option types listed) go into the
    ' basket, each found by its expiry as Add finds it, and Place sends both.
    <Fact>
    Public Sub BasketTakesAnNseFutureAndAnOption()
        Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
        f.Show()
        Dim n As Integer = Book(35001).Length + Book(35002).Length
        For Each kind As String In {"Futures", "Options"}
            CType(Field(f, "cmbExchType"), ComboBox).SelectedItem = kind
            f.txtSymbol.Text = "NIFTY"
            Run(f, "txtSymbol_LostFocus1", f.txtSymbol, EventArgs.Empty)
            If kind = "Options" Then Assert.Equal({"CE", "PE"}, CType(Field(f, "cmbOptType"), ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray)
            CType(Field(f, "cmbBuySell"), ComboBox).SelectedIndex = 1
            f.quavotraTotalQty.Value = 75
            CType(Field(f, "txtPrice"), Control).Text = If(kind = "Futures", "24300.00", "320.00")
            Submit(f, "btnAdd_Click")
        Next
        Assert.DoesNotContain(Shown, Function(m) m.Contains("Scrip is not valid."))
        Submit(f, "btnPlace_Click")
        f.Close()
        Assert.True(Pump(Function() Book(35001).Length + Book(35002).Length = n + 2), String.Join(vbLf, Shown) & Errors())
    End Sub

    ' A basket file with a blank line between its two orders loads both, and Place sends both.
    <Fact>
    Public Sub BasketFileWithABlankLinePlacesEveryOrder()
        Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
        f.Show()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "BasketOrdersTests.txt")
        Dim line As String = g_ClientCode & ",N,C,1594,INFY,EQ,,,0,B,1500,1,0,N,N,0,D,DAY," & Format(Today, "dd-MMM-yyyy")
        IO.File.WriteAllText(file, line & vbCrLf & vbCrLf & line & vbCrLf)
        CType(Field(f, "txtUploadFile"), Control).Text = file
        Run(f, "FillOrderInGridFromFile")
        Dim n As Integer = Book(1594).Length
        Submit(f, "btnPlace_Click")
        f.Close()
        Assert.True(Pump(Function() Book(1594).Length = n + 2), String.Join(vbLf, Shown) & Errors())
    End Sub

    ' A basket file line of an NCDEX contract (N, X) with no scrip code is given that contract's
    ' code, not the first scrip of the master.
    <Fact>
    Public Sub BasketFileFindsAnNcdexContractsCode()
        Dim t As DataTable = g_DSScripMaster.Tables(0)
        Dim r As DataRow = t.NewRow
        r.ItemArray = t.Select("Exch='M' AND ScripCode=4001")(0).ItemArray
        r("Exch") = "N" : r("ExchType") = "X" : r("ScripCode") = 7001 : r("Name") = "CASTORSEED 19DEC2026" : r("Expiry") = -315532800
        t.Rows.Add(r)
        Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
        Try
            f.Show()
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "BasketOrdersTests.txt")
            IO.File.WriteAllText(file, g_ClientCode & ",N,X,,CASTORSEED,,,,,B,6000,1,0,N,N,0,D,DAY," & Format(Today, "dd-MMM-yyyy") & vbCrLf)
            CType(Field(f, "txtUploadFile"), Control).Text = file
            Run(f, "FillOrderInGridFromFile")
            Assert.Equal("7001", CStr(CType(Field(f, "grdOrderData"), DataGridView).Rows(0).Cells(3).Value))
        Finally
            f.Close()
            t.Rows.Remove(r)
        End Try
    End Sub

    ' MCX > Futures > GOLD in the scrip bar lists the contract's expiry, and Add hands the
    ' contract to the watch.
    <Fact>
    Public Sub GoldFutureIsAddedFromTheScripBar()
        Dim sa As ScripAdd = frmMDI.ScripAdd1
        sa.Visible = True
        Dim added() As String = Nothing
        Dim h As ScripAdd.OnScripAddEventHandler = Sub(x, y, code, sym, full, cat) added = {x, y, code}
        AddHandler sa.OnScripAdd, h
        sa.CmbExch.SelectedItem = "MCX"
        sa.cmbExchType.SelectedItem = "Futures"
        sa.TxtScripNameComm.Text = "GOLD"
        Run(sa, "TxtScripNameComm_LostFocus", sa.TxtScripNameComm, EventArgs.Empty)
        Assert.Equal(Expiry("M", 4001), sa.CmbExpiry.Text)
        Run(sa, "CmdAdd_Click", sa.CmdAdd, EventArgs.Empty)
        RemoveHandler sa.OnScripAdd, h
        Assert.Equal({"M", "D", "4001"}, added)
    End Sub

    ' An F&O order above the exchange's 20-lot limit goes out in slices.
    <Fact>
    Public Sub LargeFuturesOrderIsSliced()
        Dim n As Integer = Book(35002).Length
        OrderWindowForOdin(0, 35002, False, "N", "D", 0, 75 * 25, "D", False, False)
        OrderFOOdinWin.quavotraLimitPrice.Text = "300.00"
        Submit(OrderFOOdinWin, "btnSubmit_Click")
        Assert.True(Pump(Function() Book(35002).Length = n + 2), String.Join(vbLf, Shown) & Errors())
        Assert.Equal({1500, 375}, Book(35002).Skip(n).Select(Function(o) CInt(o("Qty"))).ToArray)
        Assert.Contains(Shown, Function(m) m.Contains("single order quantity specified by N."))
    End Sub

    ' A dealer's cash order goes out as TradeStationMain's binary OrderPacket through SendOrderOnWeb
    ' (PlaceOrderNew) and lands in the broker's book through its RMS. The broker's replies come
    ' back on the window thread; the test waits for them, since xunit waits for a reply still
    ' queued there when the test ends, and no window loop runs then.
    <Fact>
    Public Sub DealerOrderPacketReachesTheBook()
        Dim replies As Integer = 0
        Dim h As JalriMex.PlaceOrderNewCompletedEventHandler = Sub(s, e) replies += 1
        AddHandler WebSerMethod.WebRefTTAdv.PlaceOrderNewCompleted, h
        Dim n As Integer = Book(1594).Length
        Dim o As New OrderSender
        o.CreateAndSend_CashOrder(g_ClientCode, 0, "BUY", "INFY", 2, 0, 0, 0, 0, "N", "EQ", 0, False, 1495, 0, False, False, False, 1594, "N", 7001, False, False, False, 0, "D", False, "", False, "DLR7001", Today)
        Assert.True(Pump(Function() Book(1594).Length = n + 1), String.Join(vbLf, Shown) & Errors())
        Dim b As DataRow = Book(1594).Last
        Assert.Equal({"Pending", "B", "2", "1495"}, {CStr(b("Status")), CStr(b("BuySell")), CStr(b("Qty")), CDec(b("Rate")).ToString("0")})
        ' a currency future: the dealer's currency window passes its request type (0, place) as well
        n = Book(1001).Length
        o.CreateAndSend_CurrOrder(g_ClientCode, 0, "BUY", "USDINR 28 Dec 2026", 1000, 0, 0, 0, 0, "N", "U", "FUTCUR", 1482883200, 0, "XX", False, 80.5, 0, False, False, 1001, "N", 7002, False, False, False, 0, "", False, "DLR7002", "D", 0)
        Assert.True(Pump(Function() replies = 2 AndAlso Book(1001).Length = n + 1), String.Join(vbLf, Shown) & Errors())
        RemoveHandler WebSerMethod.WebRefTTAdv.PlaceOrderNewCompleted, h
        Assert.Equal({"Pending", "80.5"}, {CStr(Book(1001).Last()("Status")), CDec(Book(1001).Last()("Rate")).ToString("0.0###")})
    End Sub

    Private Shared m_FeedPort As Integer
    ''' <summary>TradeStationMain's broadcast link to the feed stand-in (started once, on the broker's data folder).</summary>
    Private Shared Sub ConnectFeed()
        If m_FeedPort = 0 Then
            Do ' a free port and the next one, for the feed and its broadcast link; another pair if one of them is in use
                Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                t.Start()
                m_FeedPort = CType(t.LocalEndpoint, Net.IPEndPoint).Port
                t.Stop()
                Try
                    BrokerFeed.Program.Start(m_FeedPort + 1, m_FeedPort, Dir, "239.1.1.1", m_FeedPort + 2, 200)
                    Exit Do
                Catch ex As Net.Sockets.SocketException When ex.SocketErrorCode = Net.Sockets.SocketError.AddressAlreadyInUse
                End Try
            Loop
            modWindows.TCPWraper.StartProcessing()
        End If
        GlobalParam.stLogin.ClientCode = g_ClientCode
        modWindows.TCPWraper.CurrentConnectionFor = TcpWraper.ConnectionModule.ConnectionFor.BroadCast
        modWindows.TCPWraper.MakeConnection("Start", "127.0.0.1", m_FeedPort)
        Assert.True(Pump(Function() modWindows.TCPWraper.IsServerConnected))
    End Sub

    ' An MCX future sold, then bought back, at market on TradeStationMain's broadcast link to
    ' the feed: the exchange's confirmation and the trade reach the trade book and the
    ' Confirmations pane.
    <Fact>
    Public Sub McxOrdersAreConfirmedAndTraded()
        ConnectFeed()
        Try
            Dim traded As Func(Of Integer) = Function() Confirmations().Count(Function(m) m.StartsWith("Trade confirmation") AndAlso m.Contains("GOLD"))
            Dim before As Integer = traded()
            For Each side As Short In {1, 0} ' each order once the one before it is traded
                OrderWindowForOdin(side, 4001, False, "M", "D", 0, 1, "D", False, False)
                OrderFOOdinWin.quavotraLimitPrice.Text = "0"
                Submit(OrderFOOdinWin, "btnSubmit_Click")
                Pump(Function() traded() > before + 1 - side)
            Next
            Dim lines As Func(Of String()) = Function() Confirmations().Where(Function(m) m.Contains("BUY GOLD") AndAlso (m.Contains("confirmed by exchange") OrElse m.StartsWith("Trade confirmation"))).ToArray
            Assert.True(Pump(Function() g_DSTradesEquity.Tables(0).Select("ScripCode='4001'").Length = 2 AndAlso lines().Length = 2), String.Join(vbLf, Confirmations()) & Errors())
            Assert.Contains(lines(), Function(m) m.Contains("MCX Order ID: ") AndAlso m.Contains("MCX Trade ID"))
            ' A GTD sell above the market, as the basket places it (its date picker holds the time of day too),
            ' is confirmed by exchange as GTD till that day, which the order's row then holds; the basket
            ' finds the contract from MCX > Futures > GOLD and its expiry, as its Add does (GetScripCode)
            Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
            f.Show()
            CType(Field(f, "cmbExch"), ComboBox).SelectedItem = "MCX"
            CType(Field(f, "cmbExchType"), ComboBox).SelectedItem = "Futures"
            f.txtSymbol.Text = "GOLD"
            Run(f, "txtSymbol_LostFocus", f.txtSymbol, EventArgs.Empty)
            Dim code As String = CType(Field(f, "txtScripCode"), Control).Text
            f.Close()
            Assert.Equal("4001", code)
            Dim upTo As Date = GetDate.Date.AddDays(2).AddHours(15)
            Assert.Equal("", UploadBasketOrder(g_ClientCode, "S", CLng(code), 1, "M", "D", False, 80000, 0, False, 0, False, "D", False, "GTD", upTo, ""))
            Dim gtd As Func(Of DataRow) = Function() g_DSOrderHistory.Tables(0).Select("ScripCode='4001' AND OrderValidity=1").LastOrDefault
            Assert.True(Pump(Function() gtd() IsNot Nothing AndAlso CStr(gtd()("Status")) = OrdStatusConfByExch), String.Join(vbLf, Confirmations()) & Errors())
            ' the day the order book shows as its valid-till (a confirmation ahead of the order's reply keeps the time typed)
            frmMDI.OpenReportWindow(0, False)
            Dim till As Func(Of Object) = Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("Broker OrderID").Value) = CStr(gtd()("BrokerOrderId")))?.Cells("ValidityDate").Value
            Assert.True(Pump(Function() CStr(till()) = Format(upTo, "dd/MMM/yyyy")), CStr(till()))
            fReports.Close()
        Finally
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        End Try
    End Sub

    ' Trades reaching the trade book twice at once, as the MCX trade book's reply of two refreshes
    ' and as fills by the broadcast link and the web, are booked by two threads (the report window
    ' not open): the book stays whole and holds each trade once.
    <Fact>
    Public Sub TradesArrivingTwiceAtOnceAreBookedOnce()
        Dim report As frmReport = fReports
        fReports = Nothing
        Try
            Dim rec As New Custom.TradesReportRes With {.ClientCode = g_ClientCode, .ScripName = "GOLD", .Exch = Asc("M"), .ExchType = Asc("D"), .BuySell = Asc("B"), .ScripCode = 4001, .Qty = 1, .OrgQty = 1, .Rate = 7000000, .TradeType = "ON", .OrderFor = Asc("D"), .ExchangeOrderID = 9100000000001L}
            Dim b As New List(Of Byte)(BitConverter.GetBytes(8 + Runtime.InteropServices.Marshal.SizeOf(rec) * 300)) ' MSG_HEADER2: length, code 0, 300 trades
            b.AddRange(BitConverter.GetBytes(0US))
            b.AddRange(BitConverter.GetBytes(300S))
            For i As Integer = 1 To 300
                rec.ExchangeTradeID = i
                b.AddRange(Functions.MyFunc.BuildByteArr(Nothing, rec))
            Next
            Dim done As Func(Of Integer) = Function() Split(frmMDI.txtSys.Text, "TradeEquity process Complete.").Length - 1
            Dim before As Integer = done()
            Receiver.Handel_TradesResportRes(b.ToArray, TcpReceiver.ReportRqFor.MCX)
            Receiver.Handel_TradesResportRes(b.ToArray, TcpReceiver.ReportRqFor.MCX)
            Assert.True(Pump(Function() done() = before + 2))
            Assert.True(g_DSTradesEquity.Tables.Count = 1, Errors())
            Dim ids = g_DSTradesEquity.Tables(0).Select("ExchangeOrderID='9100000000001'").Select(Function(r) CInt(r("ExchangeTradeID")))
            Assert.Equal(Enumerable.Range(1, 300), ids.OrderBy(Function(x) x))
            Dim deliver = Sub(src As TcpReceiver.ByteResSource)
                              For i As Integer = 1 To 100
                                  Receiver.UpdateTradeData(g_ClientCode, "N", "C", 2885, "RELIANCE", 1, 1, 280000, 100, 100 - i, 9100000000002L, i, 0, src, "D"c)
                              Next
                          End Sub
            Dim links() As Threading.Thread = {New Threading.Thread(Sub() deliver(TcpReceiver.ByteResSource.Broadcast)), New Threading.Thread(Sub() deliver(TcpReceiver.ByteResSource.Web))}
            Array.ForEach(links, Sub(t) t.Start())
            Assert.True(Pump(Function() links.All(Function(t) Not t.IsAlive)))
            Assert.True(g_DSTradesEquity.Tables.Count = 1, Errors())
            ids = g_DSTradesEquity.Tables(0).Select("ExchangeOrderID='9100000000002'").Select(Function(r) CInt(r("ExchangeTradeID")))
            Assert.Equal(Enumerable.Range(1, 100), ids.OrderBy(Function(x) x))
        Finally
            fReports = report
        End Try
    End Sub

    ' An F&O, a currency and a BSE currency future sold, then bought back, at
    ' market on TradeStationMain's broadcast link to the feed: the buy's trade confirmation (in its segment's
    ' layout) shows the lot and the price it was filled at in the Confirmations pane.
    <Theory>
    <InlineData("N", "D", 35001L)>
    <InlineData("N", "U", 1001L)>
    <InlineData("B", "U", 2001L)>
    Public Sub DerivativeTradeIsConfirmedAtItsQuantityAndPrice(ByVal exch As String, ByVal exchType As String, ByVal code As Long)
        ConnectFeed()
        Try
            Dim lot As Long = GetLotSize(code, exch, exchType), t As DataRow = Nothing, line As Func(Of String) = Nothing
            For Each side As Short In {1, 0} ' each order once the one before it is traded
                Dim n As Integer = BrokerServer.Program.Data.Trades.Rows.Count
                OrderWindowForOdin(side, code, False, exch, exchType, 0, lot, "D", False, False)
                OrderFOOdinWin.quavotraLimitPrice.Text = "0"
                Submit(OrderFOOdinWin, "btnSubmit_Click")
                Assert.True(Pump(Function() BrokerServer.Program.Data.Trades.Rows.Count > n), String.Join(vbLf, Shown) & Errors())
                t = BrokerServer.Program.Data.Trades.Rows(n)
                line = Function() Confirmations().FirstOrDefault(Function(m) m.Contains("Trade ID: " & CStr(t("ExchangeTradeID"))))
                Assert.True(Pump(Function() line() IsNot Nothing), String.Join(vbLf, Confirmations()) & Errors())
            Next
            Dim rate As String = CDec(t("Rate")).ToString(If(exchType = "U", "#,##0.0000", "#,##0.00"))
            Assert.Contains(" to BUY " & CStr(t("ScripName")) & " " & lot & " (0/" & lot & ") at Rs " & rate & If(exch = "B", " BSE", " NSE"), line())
        Finally
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        End Try
    End Sub

    ' The order book's Cancel All cancels every pending order it lists, the ones placed while the
    ' book was open too.
    <Fact>
    Public Sub CancelAllCancelsTheOrdersPlacedWithTheBookOpen()
        ConnectFeed()
        frmMDI.OpenReportWindow(0, False)
        fReports.cmbOrderExchange.SelectedIndex = 2 ' BSE: the book lists no other test's orders
        Try
            For Each q As Integer In {21, 22}
                OrderWindowForOdin(0, 500209, False, "B", "C", 0, 0, "D", False, False)
                objOdinBuySell.quavotraTotalQty.Text = CStr(q)
                objOdinBuySell.quavotraPrice.Text = "1300.00"
                Submit(objOdinBuySell, "btnSubmit_Click")
            Next
            Assert.True(Pump(Function() g_DSOrderHistory.Tables(0).Select("ScripCode=500209 AND Status='Pending'").Length = 2), Errors())
            ' as the book shows them: Cancel All reads the grid, which is written on its own thread
            Assert.True(Pump(Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(frmReport.m_Status).Value) = "Pending") = 2))
            Submit(fReports, "btnCancelAll_Click")
            Assert.True(Pump(Function() Book(500209).All(Function(o) CStr(o("Status")) = "Cancelled")), String.Join(vbLf, Book(500209).Select(Function(o) CStr(o("Status")))) & String.Join(vbLf, Shown) & Errors())
        Finally
            fReports.cmbOrderExchange.SelectedIndex = 0
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        End Try
    End Sub

    ' Cancel All with a bracket order pending, listed by the broker's book (as after a new login) above an
    ' order placed before it, cancels the bracket's entry and legs and the order after them too.
    <Fact>
    Public Sub CancelAllCancelsABracketOrderAndTheOrdersAfterIt()
        frmMDI.OpenReportWindow(0, False)
        fReports.cmbOrderExchange.SelectedIndex = 2 ' BSE: the book lists no other test's orders
        Try
            OrderWindowForOdin(0, 500209, False, "B", "C", 0, 0, "D", False, False)
            objOdinBuySell.quavotraTotalQty.Text = "23"
            objOdinBuySell.quavotraPrice.Text = "1300.00"
            Submit(objOdinBuySell, "btnSubmit_Click")
            BracketOrder(500209, "B", 1)
            g_DSOrderHistory.Tables(0).Clear() ' the broker's book alone, as after a new login
            Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm(g_ClientCode, GlobalParam.stLogin.ConnectionType))
            Assert.True(Pump(Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(frmReport.m_Status).Value) = "Pending") = 4), String.Join(vbLf, Shown) & Errors())
            Submit(fReports, "btnCancelAll_Click")
            Assert.True(Pump(Function() Book(500209).All(Function(o) CStr(o("Status")) = "Cancelled")), String.Join(vbLf, Book(500209).Select(Function(o) CStr(o("Status")))) & Errors())
        Finally
            fReports.cmbOrderExchange.SelectedIndex = 0
        End Try
    End Sub

    ' A dealer's VTD order (the binary OrderPacket) is booked with its validity and day; listed by the
    ' broker's book, Cancel All cancels it.
    <Fact>
    Public Sub CancelAllCancelsADealersVtdOrder()
        frmMDI.OpenReportWindow(0, False)
        fReports.cmbOrderExchange.SelectedIndex = 2 ' BSE: the book lists no other test's orders
        Try
            Dim n As Integer = Book(500209).Length, upTo As Date = GetDate.Date.AddDays(2)
            Call New OrderSender().CreateAndSend_CashOrder(g_ClientCode, 0, "BUY", "INFY", 24, 0, 0, 0, 0, "B", "A", 0, False, 1300, 0, False, True, False, 500209, "N", 7003, False, False, False, 0, "D", False, "", False, "DLR7003", upTo)
            Assert.True(Pump(Function() Book(500209).Length = n + 1), String.Join(vbLf, Shown) & Errors())
            Assert.Equal({"5", upTo.ToString("yyyy-MM-dd")}, {CStr(Book(500209).Last()("OrderValidity")), CStr(Book(500209).Last()("OrderValidityUpTo"))})
            Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm(g_ClientCode, GlobalParam.stLogin.ConnectionType))
            Assert.True(Pump(Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(frmReport.m_Status).Value) = "Pending")), Errors())
            Submit(fReports, "btnCancelAll_Click")
            Assert.True(Pump(Function() Book(500209).All(Function(o) CStr(o("Status")) = "Cancelled")), String.Join(vbLf, Book(500209).Select(Function(o) CStr(o("Status")))) & Errors())
        Finally
            fReports.cmbOrderExchange.SelectedIndex = 0
        End Try
    End Sub

    ' A cash VTD order, listed by the broker's book, is modified by the book's Modify as VTD with
    ' its day (it opened as Delivery, DAY, and the modify booked it DAY).
    <Fact>
    Public Sub ModifyOfAVtdOrderKeepsItsDay()
        Dim upTo As Date = GetDate.Date.AddDays(2)
        OrderWindowForOdin(0, 1594, False, "N", "C", 0, 0, "D", False, False)
        objOdinBuySell.cmbOrderFor.SelectedIndex = 2 ' VTD
        objOdinBuySell.dtValidUpToEQ.Value = upTo
        objOdinBuySell.quavotraTotalQty.Text = "1"
        objOdinBuySell.quavotraPrice.Text = "1400.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Dim o As DataRow = Book(1594).Last
        frmMDI.OpenReportWindow(0, False)
        Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm(g_ClientCode, GlobalParam.stLogin.ConnectionType))
        Dim row As Func(Of DataGridViewRow) = Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("Broker OrderID").Value) = CStr(o("BrokerOrderId")))
        Assert.True(Pump(Function() row() IsNot Nothing), String.Join(vbLf, Shown) & Errors())
        fReports.grOrders.CurrentCell = row().Cells(frmReport.m_Status)
        Run(fReports, "btnModifyOrder_Click", fReports, EventArgs.Empty)
        objOdinBuySell.quavotraPrice.Text = "1410.00"
        Submit(objOdinBuySell, "btnSubmit_Click")
        Assert.True(Pump(Function() CDec(o("Rate")) = 1410D), CStr(o("Rate")) & String.Join(vbLf, Shown) & Errors())
        Assert.Equal({"5", upTo.ToString("d")}, {CStr(o("OrderValidity")), CDate(o("OrderValidityUpTo")).ToString("d")})
    End Sub

    ' The basket's Total Qty shows the quantity typed in it, left of its spin buttons (Mono
    ' draws right-aligned text of an up-down box under them).
    <Fact>
    Public Sub BasketTotalQtyShowsTheTypedQuantity()
        Dim f As New frmBasketOrder With {.MdiParent = frmMDI}
        f.Show()
        Dim box As NumericUpDown = f.quavotraTotalQty
        box.Focus()
        box.Text = "25"
        Application.DoEvents()
        Dim bmp As New Bitmap(box.Width, box.Height)
        Graphics.FromImage(bmp).CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, bmp.Size) ' as the screen shows it
        f.Close()
        Dim ink As Integer = 0
        For x As Integer = 2 To box.Width \ 2 ' left of the spin buttons
            For y As Integer = 2 To box.Height - 3
                If bmp.GetPixel(x, y).GetBrightness < 0.5 Then ink += 1
            Next
        Next
        Assert.True(ink > 0, "no digits left of the spin buttons")
    End Sub

    ' The margin asked while the broker answers "token expired" (status 9) though it grants each new
    ' token: one new token and one more ask, then the session is reported expired, not asked again and again.
    <Fact>
    Public Sub MarginAskedWithARefusedTokenEnds()
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        Dim l As New Net.HttpListener, asks As Integer = 0
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        Dim serve As New Threading.Thread(Sub()
                                              While l.IsListening
                                                  Try
                                                      Dim c As Net.HttpListenerContext = l.GetContext()
                                                      Dim margin As Boolean = c.Request.Url.AbsolutePath.EndsWith("PreOrdMarginCalculation")
                                                      If margin Then Threading.Interlocked.Increment(asks)
                                                      Dim b() As Byte = Text.Encoding.UTF8.GetBytes("{""body"":{""Status"":" & If(margin, 9, 0) & ",""Token"":""T1""}}")
                                                      c.Response.OutputStream.Write(b, 0, b.Length)
                                                      c.Response.Close()
                                                  Catch
                                                      Exit While
                                                  End Try
                                              End While
                                          End Sub) With {.IsBackground = True}
        serve.Start()
        Dim urls() As String = {WebSerMethod.MServiceURL, WebSerMethod.MServiceURLJWT}
        WebSerMethod.MServiceURL = "http://127.0.0.1:" & port & "/Mob/Service1.svc"
        WebSerMethod.MServiceURLJWT = "http://127.0.0.1:" & port & "/PreOrderMargin/Service1.svc"
        Try
            Dim x As Task(Of Custom.OrdPreMarginCalculationV2Res) = Task.Run(Function() WebSerMethod.MarginRequired("N", "C", 1594, "0", "B", "N", 1500, 1, 0, "D"c, "0", "N"c))
            Assert.True(x.Wait(10000) AndAlso x.Result Is Nothing, asks & " asks in 10 s")
            Assert.Equal(2, asks)
        Finally
            l.Stop() ' a round of asks still going ends on the refused connection
            WebSerMethod.MServiceURL = urls(0) : WebSerMethod.MServiceURLJWT = urls(1)
        End Try
    End Sub

    ' Cancel All that stops at an order it cannot read (its history row lacks the after-hours flag)
    ' tells the user so, the orders it did not reach being still open.
    <Fact>
    Public Sub CancelAllStoppedPartwayIsReported()
        frmMDI.OpenReportWindow(0, False)
        fReports.cmbOrderExchange.SelectedIndex = 2 ' BSE: the book lists no other test's orders
        Dim o As DataRow = Nothing
        Try
            OrderWindowForOdin(0, 500209, False, "B", "C", 0, 0, "D", False, False)
            objOdinBuySell.quavotraTotalQty.Text = "25"
            objOdinBuySell.quavotraPrice.Text = "1300.00"
            Submit(objOdinBuySell, "btnSubmit_Click")
            o = g_DSOrderHistory.Tables(0).Rows(g_DSOrderHistory.Tables(0).Rows.Count - 1)
            Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm(g_ClientCode, GlobalParam.stLogin.ConnectionType))
            Assert.True(Pump(Function() fReports.grOrders.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("Broker OrderID").Value) = CStr(o("BrokerOrderId")) AndAlso CStr(r.Cells(frmReport.m_Status).Value) = "Pending")), Errors())
            o("AfterHours") = DBNull.Value
            Submit(fReports, "btnCancelAll_Click")
            Assert.Contains(Shown, Function(m) m.StartsWith("Cancel All stopped"))
        Finally
            If o IsNot Nothing Then o("AfterHours") = "N" : Submit(fReports, "btnCancelAll_Click") ' the order is cancelled after all
            fReports.cmbOrderExchange.SelectedIndex = 0
        End Try
    End Sub
End Class

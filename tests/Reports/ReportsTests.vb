Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' The report window (books, positions, margin, holdings) and the mutual fund entries of TradeStationMain,
' through the program's own requests to the broker stand-in (run in-process).
Public Class ReportsTests
    Implements IDisposable
    Private Shared ReadOnly DataDir As String = StartBroker()
    Private Shared ReadOnly Thrown As New List(Of String)

    Private Shared Function StartBroker() As String
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim sDir As String = Path.Combine(Path.GetTempPath, "ReportsTests" & port)
        BrokerServer.Program.Start(port, sDir)
        Dim sUrl As String = "http://127.0.0.1:" & port
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = sUrl & "/Tservice/service.asmx", .CookieContainer = New CookieContainer}
        WebSerMethod.webRefReports = New RealReports.Equity With {.Url = sUrl & "/Tservice/Equity.asmx", .CookieContainer = New CookieContainer}
        WebSerMethod.MServiceURL = sUrl & "/Mob/Service1.svc"
        WebSerMethod.MServiceURLOrderCore = sUrl
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPRO
        ' a window that fails to paint brings no error dialog or exit question to block the run,
        ' but fails the test that was running
        AddHandler Application.ThreadException, Sub(s, e) Thrown.Add(e.Exception.ToString)
        frmMDI = New MainMDI
        GlobalParam.stLogin.EmailID = "CLIENT1"
        GlobalParam.stLogin.ClientCode = ""
        GlobalParam.stLogin.Password = "Pass@1234"
        GlobalParam.stLogin.MACAddress = "NotFound"
        WebSerMethod.GetLoginResponce(GetLoingBytes(1), "")
        g_OrderRequestCode = "CLIENT1"
        g_ClientCode = "CLIENT1"
        GlobalParam.AllowedEquity = True
        GlobalParam.AppLoginStatus = True
        ' the settings the login gives a client with none saved
        GenSetting(1)
        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
        GenMWSetting()
        frmMDI.Show()
        ' the scrip master the login reads from the download site
        Dim bins As New List(Of String)
        For Each n As String In {"NseCash", "NseFO", "BseCash", "Currency", "MDCommFNO", "BseFO", "BseCurrency"}
            bins.Add(Path.Combine(sDir, n & ".bin"))
            Using z As New Compression.GZipStream(File.OpenRead(Path.Combine(sDir, "www", "Download", "TTADVClient", "ScripMaster" & n & ".gz")), Compression.CompressionMode.Decompress), f As FileStream = File.Create(bins.Last)
                z.CopyTo(f)
            End Using
        Next
        ReadMasters(bins(0), bins(1), bins(2), bins(3), bins(4), "", False, bins(5), bins(6))
        frmMDI.FillScripDataInHash()
        WaitFor(Function() g_ScripInHash.Count > 0)
        Return sDir
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim s As String = String.Join(vbLf, Thrown)
        Thrown.Clear()
        Assert.True(s = "", s)
    End Sub

    ' Waits, pumping the window messages, until the flag the replies set is up.
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim t As Date = Now.AddSeconds(20)
        While Not done() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Application.DoEvents()
    End Sub

    Private Shared Function Books() As frmReport
        frmMDI.OpenReportWindow(0, False)
        RequestForOrderAndTrade("CLIENT1")
        WaitFor(Function() WebSerMethod.g_EQReportResponce AndAlso WebSerMethod.g_EQTradeResponce)
        Return fReports
    End Function

    <Fact>
    Public Sub OrderBookShowsThePlacedOrder()
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "RELIANCE", 7, 0, 0, 0, 0, "N", "EQ", 0, False, 2700, 0, False, False, False, 2885, "N", 11, False, False, False, 0, "D", False, "", False, "", Today, False)
        Dim f As frmReport = Books()
        Assert.Contains(f.grOrders.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Qty").Value) = "7")
    End Sub

    ' A cash order whose post cannot reach the broker is marked failed to send, not taken as sent.
    <Fact>
    Public Sub UnreachedCashOrderIsMarkedFailedToSend()
        Dim sUrl As String = WebSerMethod.MServiceURL
        SavePlaceOrder1(91, False, False, 2885, "P", "RELIANCE", "BUY", 1, 2700, 0, "C", 0, "N", False, "D", "", OrderValidity.Day, Today)
        WebSerMethod.MServiceURL = "http://127.0.0.1:9"
        Try
            Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "RELIANCE", 1, 0, 0, 0, 0, "N", "EQ", 0, False, 2700, 0, False, False, False, 2885, "N", 91, False, False, False, 0, "D", False, "", False, "", Today, False)
        Finally
            WebSerMethod.MServiceURL = sUrl
        End Try
        Assert.Equal(OrdStatusFailedToSend, CStr(GetDataRow(g_DSOrderHistory, "LocalOrderId='91'")(0)("Status")))
    End Sub

    ' An MCX order cancelled and one the broker refuses (over the margin) show so after Refresh, not
    ' as executed.
    <Fact>
    Public Sub CancelledAndRefusedMcxOrdersShowSo()
        Dim s As New OrderSender
        s.CreateAndSend_CommOrderV2("CLIENT1", 0, "SELL", "GOLD 05 Feb 2027", 2, 0, 0, 0, 0, 0, "M", "D", 0, False, 77500, 0, False, False, 4001, "N", 15, False, False, False, 0, 1, OrderValidity.Day, Today, False, "", "D")
        Dim o As DataRow = BrokerServer.Program.Data.Orders.Select("ScripCode=4001", "BrokerOrderId").Last
        s.CreateAndSend_CommOrderV2("CLIENT1", 2, "SELL", "GOLD 05 Feb 2027", 2, 0, CLng(o("ExchOrderId")), 2, 0, CLng(o("ExchOrderTime")), "M", "D", 0, False, 77500, 0, False, False, 4001, "N", 16, False, False, False, 0, 1, OrderValidity.Day, Today, False, "", "D")
        s.CreateAndSend_CommOrderV2("CLIENT1", 0, "BUY", "GOLD 05 Feb 2027", 10, 0, 0, 0, 0, 0, "M", "D", 0, False, 75000, 0, False, False, 4001, "N", 17, False, False, False, 0, 1, OrderValidity.Day, Today, False, "", "D")
        Dim f As frmReport = Books()
        Dim gold = f.grOrders.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells("Name").Value).StartsWith("GOLD")).Select(Function(r) CStr(r.Cells("Status").Value))
        Assert.Equal({"Cancelled", OrdStatusRejBy5p}, gold.OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub TradeBookAndNetPositionsShowTheFill()
        ' A buy limit above the last price of TCS fills at once.
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "TCS", 3, 0, 0, 0, 0, "N", "EQ", 0, False, 4100, 0, False, False, False, 11536, "N", 12, False, False, False, 0, "D", False, "", False, "", Today, False)
        Dim f As frmReport = Books()
        Assert.Contains(f.grTrades.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Qty").Value) = "3" AndAlso Val(r.Cells("Rate").Value) = 3990.25)
        Assert.Contains(f.grNetPos.Rows.Cast(Of DataGridViewRow), Function(r) Val(r.Cells("Net Qty").Value) = 3)
    End Sub

    ' A limit order of CLIENT1 through the order window's sender; bGTC is the window's VTD choice, sProduct its product.
    Private Shared Sub PlaceOrder(ByVal sBuySell As String, ByVal sSymbol As String, ByVal iCode As Integer, ByVal lQty As Long, ByVal dRate As Double, Optional ByVal bGTC As Boolean = False, Optional ByVal sProduct As String = "D")
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, sBuySell, sSymbol, lQty, 0, 0, 0, 0, "N", "EQ", 0, False, dRate, 0, False, bGTC, False, iCode, "N", 11, False, False, False, 0, sProduct, False, "", False, "", Today, False)
    End Sub

    ' Mono draws no cell text in rows lower than the font needs (16 px): the order book, the
    ' analyser's action watch and the MF order book show their values.
    <Fact>
    Public Sub BookGridsDrawTheirText()
        PlaceOrder("B", "RELIANCE", 2885, 4, 2700)
        Dim f As frmReport = Books()
        Dim row As DataGridViewRow = f.grOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Qty").Value) = "4")
        Assert.True(Ink(f.grOrders, f.grOrders.Columns("Qty").Index, row.Index) > 0, "order book")
        frmMDI.MnuMarketAnalEquity.PerformClick()
        Dim aw As DataGridView = frmMDI.objMarketAnalEqu.grActionWatch
        aw.Rows.Add("N", "C", "2885", "RELIANCE", "High", "2876.20", "10:01:02")
        Assert.True(Ink(aw, 3, aw.Rows.Count - 1) > 0, "action watch")
        frmMDI.ToolStripMenuItem8.PerformClick() ' Mutual Fund > Order Book
        MFReport.AddRecord("N"c, 101, "AXISBLUECHIP", "AXIS BLUECHIP FUND", "B"c, 10, 58.42, 584.2, "F"c, "", "P"c)
        Assert.True(Ink(MFReport.grOrders, 2, 0) > 0, "MF order book")
    End Sub

    ' Holdings (F12): each row's exchange choice stays in its own cell and the grid paints it.
    <Fact>
    Public Sub HoldingsTabShowsTheHoldings()
        frmMDI.OpenReportWindow(5, False)
        fReports.FillholdingAPI("CLIENT1")
        Dim g As DataGridView = fReports.grHoldingsAPI
        Dim row As DataGridViewRow = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Name").Value) = "INFY")
        Assert.Equal("NSE", CStr(row.Cells("Exchange").Value))
        Assert.Equal("C", CStr(row.Cells("Exch Type").Value))
        Assert.True(Ink(g, g.Columns("Exchange").Index, row.Index) > 0)
    End Sub

    ' The Chart cell of an MCX holding (exchange M, its code before the "/") opens its chart.
    <Fact>
    Public Sub HoldingsChartOpensForAnMcxRow()
        frmMDI.OpenReportWindow(5, False)
        Dim g As DataGridView = fReports.grHoldingsAPI
        Dim row As DataGridViewRow = g.Rows(g.Rows.Add())
        row.Cells("Name").Value = "GOLD"
        row.Cells("Scrip Code").Value = "4001/0"
        CType(row.Cells("Exchange"), DataGridViewComboBoxCell).Items.Add("M")
        row.Cells("Exchange").Value = "M"
        row.Cells("Exch Type").Value = "D"
        row.Cells("Total Qty").Value = 1
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(g.Columns("Chart").Index, row.Index)})
        g.Rows.Remove(row)
        Dim chart As Form = frmMDI.MdiChildren.FirstOrDefault(Function(x) TypeOf x Is FrmWebChart AndAlso CType(x, FrmWebChart).ScripCode = 4001)
        If chart IsNot Nothing Then chart.Close()
        Assert.True(chart IsNot Nothing AndAlso CType(chart, FrmWebChart).Exchange = "M"c, "chart of GOLD on M")
    End Sub

    ' Holdings that come while the report window is not open are kept, by each handler the
    ' holding reply goes through.
    <Fact>
    Public Sub HoldingsComeWithTheReportWindowClosed()
        Dim t As New DataTable("Holding")
        For Each c As String In {"Qty", "ScripName", "BSECode", "NSECode", "UniqueKey", "ExchType", "AvgRate", "PledgeQty", "DPqty", "Exch"}
            t.Columns.Add(c, If(c = "ScripName" OrElse c.StartsWith("Exch") OrElse c = "UniqueKey", GetType(String), GetType(Double)))
        Next
        t.Rows.Add(40, "INFY", 500209, 1594, "INE009A01021", "C", 1450.5, 0, 40, "N")
        Dim ds As New DataSet
        ds.Tables.Add(t)
        Dim f As frmReport = fReports, holding As DataSet = g_DSHolding
        fReports = Nothing
        g_DSHolding = MyXMLHandler.getHoldingDs()
        Try
            Receiver.Handel_HoldingResponseWeb(ds)
            Receiver.Handel_CommHoldingResponseWeb(ds)
            Receiver.Handel_NonPOAHoldingResponseWeb(ds)
            Assert.Equal({"1594 N 40"}, g_DSHolding.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("ScripCode") & " " & r("Exch") & " " & r("Qty")))
        Finally
            fReports = f
            g_DSHolding = holding
        End Try
    End Sub

    ' A cancel and a modify the exchange refuses, of a pending order with no old broker id, are
    ' taken whole: the row gets its old values back under its own id, no edit left open, and the
    ' refusal is shown.
    <Fact>
    Public Sub RejectsOfAnOrderWithoutAnOldBrokerIdAreTaken()
        For Each iLocal As Integer In {92, 93}
            Dim sWord As String = If(iLocal = 92, "cancel", "modify")
            SavePlaceOrder1(iLocal, False, False, 2885, "P", "RELIANCE", "BUY", 1, 2700, 0, "C", 0, "N", False, "D", "", OrderValidity.Day, Today)
            Dim row As DataRow = GetDataRow(g_DSOrderHistory, "LocalOrderId='" & iLocal & "'")(0)
            For Each kv As String() In {({"BrokerOrderId", "98765" & iLocal}), ({"Status", OrdStatusSentToExch}), ({"OldOrderStatus", OrdStatusSentToExch}), ({"OldOrderFor", "D"}), ({"OldOrderQty", "1"}), ({"OldDisclosedQty", "0"}), ({"OldRate", "2700"}), ({"OldPendingQty", "1"}), ({"OldWithSL", "N"}), ({"OldSLTriggerRate", "0"})}
                row(kv(0)) = kv(1)
            Next
            g_DSOrderHistory.Tables(0).AcceptChanges()
            Dim rej As New Custom.BrokerOrderConfirmation
            rej.MsgHeader.MsgCd = If(iLocal = 92, Custom.MessageCodes.OrderCancelExchReject, Custom.MessageCodes.OrderModifyExchReject)
            rej.ClientCode = "CLIENT1"
            rej.LocalOrderID = iLocal
            rej.BrokerOrderID = CUInt("98765" & iLocal)
            rej.Exch = AscW("N"c)
            rej.ExchType = AscW("C"c)
            rej.Msg = "Order is already traded"
            g_ErrorLog25.Clear()
            Dim b() As Byte = Global.Functions.MyFunc.BuildByteArr(Nothing, rej)
            If iLocal = 92 Then Receiver.Handel_OrderCancelExchReject(b, TcpReceiver.ByteResSource.InterActive) Else Receiver.Handel_OrderModifyExchReject(b, TcpReceiver.ByteResSource.InterActive)
            Assert.False(row.HasVersion(DataRowVersion.Proposed), sWord & ": the row is left mid-edit")
            Assert.Equal({"98765" & iLocal, OrdStatusSentToExch, "Order is already traded"}, {CStr(row("BrokerOrderId")), CStr(row("Status")), CStr(row("Reason"))})
            Dim sShown As String = sWord & " order request to BUY RELIANCE 1 at Rs. 2700.00 is rejected by exchange : Order is already traded"
            WaitFor(Function() frmMDI.rtxtConfirmation.Text.Contains(sShown))
            Assert.Contains(sShown, frmMDI.rtxtConfirmation.Text)
            Dim sLog As String = String.Join(vbLf, g_ErrorLog25.Cast(Of String))
            Assert.True(sLog = "", sLog)
        Next
    End Sub

    ' SecureTrade's OTP dialog: Verify asks the server about the typed OTP, and the dialog
    ' answers with the server's verdict and message.
    <Fact>
    Public Sub SoftTokenVerifyAsksTheServer()
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim l As New HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        ' the broker's AuthenticateSoftToken: CLIENT1's OTP is AB12CD34
        Dim serve As New Threading.Thread(Sub()
                                              While l.IsListening
                                                  Try
                                                      Dim c As HttpListenerContext = l.GetContext()
                                                      Dim body As String = New StreamReader(c.Request.InputStream).ReadToEnd
                                                      Dim ok As Boolean = body.Contains("<ClientCode>CLIENT1</ClientCode>") AndAlso body.Contains("<STPassword>AB12CD34</STPassword>")
                                                      Dim b() As Byte = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><AuthenticateSoftTokenResponse xmlns=""http://tradeservice.example/""><AuthenticateSoftTokenResult>" & If(ok, "true", "false") & "</AuthenticateSoftTokenResult><sMsg>" & If(ok, "OTP verified", "Invalid OTP") & "</sMsg></AuthenticateSoftTokenResponse></soap:Body></soap:Envelope>")
                                                      c.Response.ContentType = "text/xml; charset=utf-8"
                                                      c.Response.OutputStream.Write(b, 0, b.Length)
                                                      c.Response.Close()
                                                  Catch
                                                      Exit While
                                                  End Try
                                              End While
                                          End Sub) With {.IsBackground = True}
        serve.Start()
        Dim sUrl As String = WebSerMethod.WebRefTTAdv.Url
        WebSerMethod.WebRefTTAdv.Url = "http://127.0.0.1:" & port & "/Tservice/service.asmx"
        Dim otp As String = "", until As Date
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = "SecureTrade")
                                If d Is Nothing Then Exit Sub
                                If Now > until Then d.Close() : Exit Sub ' unanswered: the user gives up
                                If d.Controls("quavotraOTP").Text <> "" Then Exit Sub
                                d.Controls("quavotraOTP").Text = otp
                                CType(d.Controls("btnVerify"), Button).PerformClick()
                            End Sub
        tm.Start()
        Try
            Dim results As New List(Of String)
            For Each otp In {"ZZ99ZZ99", "AB12CD34"}
                Dim sMsg As String = "", bValid As Boolean
                until = Now.AddSeconds(10)
                results.Add(WebSerMethod.SoftTokenAuth("CLIENT1", "", sMsg, bValid) & " " & bValid & " " & sMsg)
            Next
            Assert.Equal({"False False Invalid OTP", "True True "}, results)
        Finally
            tm.Dispose()
            WebSerMethod.WebRefTTAdv.Url = sUrl
            l.Stop()
        End Try
    End Sub

    ' Order and trade confirmations and a rejection reach the Confirmations tab, newest first,
    ' and the Activity Log.
    <Fact>
    Public Sub ConfirmationsAndActivityLogListTheMessages()
        Dim msgs() As String = {"CLIENT1 your place order request to BUY TCS 3 at Rs. 3991.10 is confirmed by exchange.",
                                "Trade confirmation for CLIENT1 to BUY TCS 3 (0/3) at Rs 3,991.00",
                                "CLIENT1 your place order request to SELL TCS 100 at Rs. 3990.90 Insufficient holding to sell"}
        frmMDI.OpenReportWindow(4, False)
        For Each m As String In msgs
            frmMDI.ConfirmationsMess11_NonInvoke(m & "|False")
            frmMDI.Write2MsgBoard111_NonInvoke(m & "|CLIENT1")
        Next
        For i As Integer = 0 To 2
            Assert.EndsWith(msgs(2 - i), frmMDI.rtxtConfirmation.Lines(i))
            Assert.EndsWith(msgs(2 - i), fReports.TxtHistoricalMessage.Lines(i))
        Next
    End Sub

    ' A scrip bought on NSE and BSE: a live rate of NSE reaches its NSE row and its MTM, the day's
    ' buys marked from their average, the opening holding (BOD quantity) from the previous close.
    <Fact>
    Public Sub NetPositionTakesTheLiveRate()
        PlaceOrder("B", "RELIANCE", 2885, 1, 2900)
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "RELIANCE", 1, 0, 0, 0, 0, "B", "A", 0, False, 2900, 0, False, False, False, 500325, "N", 13, False, False, False, 0, "D", False, "", False, "", Today, False)
        Dim f As frmReport = Books()
        Dim row As DataGridViewRow = f.grNetPos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Name").Value) = "RELIANCE")
        Assert.Equal("NSE", CStr(row.Cells("Exchange").Value))
        f.UpdatecurrentRate(2885, "N"c, "C"c, 2890.5, 2863.5)
        Assert.Equal(2890.5, Val(row.Cells("Current Rate").Value))
        Dim bod As Double = Val(row.Cells("BODQty").Value)
        Assert.Equal((2890.5 - Val(row.Cells("Avg Buy Rate").Value)) * (Val(row.Cells("Net Qty").Value) - bod) + (2890.5 - Val(row.Cells("Previous Close").Value)) * bod, Val(row.Cells("MtmPL").Value), 2)
    End Sub

    ' Clicks a button, answering OK to the dialog it opens (the order confirmation).
    Private Shared Sub Confirm(ByVal b As Button)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList.ForEach(Sub(x) x.DialogResult = DialogResult.OK)
        tm.Start()
        b.PerformClick()
        tm.Stop()
    End Sub

    ' An order of the book as the broker sends it (no reject reason) modified through the book's
    ' Modify: its row takes the new pending quantity.
    <Fact>
    Public Sub BookRowFollowsAModify()
        PlaceOrder("B", "INFY", 1594, 11, 1400)
        Dim f As frmReport = Books()
        Dim row As DataGridViewRow = f.grOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Qty").Value) = "11")
        f.grOrders.CurrentCell = row.Cells("Qty")
        f.btnModifyOrder.PerformClick()
        objOdinBuySell.quavotraTotalQty.Text = "13"
        Confirm(objOdinBuySell.btnSubmit)
        Assert.Equal("13", CStr(row.Cells("Pending Qty").Value))
    End Sub

    ' A right click on the order book opens its filter menu (Mono's grid ignores the columns'
    ' menus); Name Filter keeps the orders of the current row's scrip.
    <Fact>
    Public Sub FilterMenuFiltersTheBook()
        PlaceOrder("B", "RELIANCE", 2885, 2, 2700)
        PlaceOrder("B", "INFY", 1594, 5, 1400)
        Dim f As frmReport = Books()
        Dim g As DataGridView = f.grOrders
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Name").Value) = "INFY").Cells("Name")
        Dim c As Rectangle = g.GetCellDisplayRectangle(g.CurrentCell.ColumnIndex, g.CurrentCell.RowIndex, False)
        ' the right button's release on the cell, as the window loop hands it to the grid
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {Message.Create(g.Handle, &H205, IntPtr.Zero, New IntPtr((c.Y + 2) << 16 Or (c.X + 2)))})
        Assert.True(f.mnuPopUp.Visible, "filter menu")
        f.mnuSetFilter.PerformClick()
        Dim names As String() = g.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("Name").Value)).ToArray
        f.mnuSetFilter.PerformClick() ' Remove name filter
        Assert.Equal({"INFY"}, names.Distinct)
    End Sub

    ' Book (F3) brings the open report window in front of a market watch opened over it.
    <Fact>
    Public Sub BookRaisesTheOpenReportWindow()
        frmMDI.OpenReportWindow(0, False)
        frmMDI.mnuMarketWatchNew.PerformClick()
        WaitFor(Function() frmMDI.ActiveMdiChild IsNot fReports)
        frmMDI.OpenReportWindow(0, False)
        Assert.Same(fReports, frmMDI.ActiveMdiChild)
    End Sub

    ' A delivery sale and a pay-later buy of a held scrip: the net positions come from the broker,
    ' after Refresh (as after F7, Convert or a login) and on its trade confirmation alike: delivery
    ' net-wise from the opening holding (BOD quantity), pay-later apart with only its own quantity,
    ' the quantity Square Off offers.
    <Fact>
    Public Sub NetWisePositionStartsFromTheHolding()
        PlaceOrder("S", "INFY", 1594, 5, 1500)
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "INFY", 2, 0, 0, 0, 0, "N", "EQ", 0, False, 1600, 0, False, False, False, 1594, "N", 14, False, False, False, 0, "D", False, "", False, "", Today, True)
        Dim mtf() As DataRow = BrokerServer.Program.Data.Trades.Select("ClientCode='CLIENT1' AND ScripCode='1594' AND MTFFlag='Y'")
        Dim expected() As String = {"D 40", "Paylater 0 " & mtf.Sum(Function(x) CInt(x("Qty")))}
        Dim f As frmReport = Books()
        f.cmbNetPosType.SelectedIndex = 0
        ' INFY's rows as product, BOD quantity and, pay-later, net quantity
        Dim infy As Func(Of String()) = Function() f.grNetPos.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells("Name").Value) = "INFY").Select(Function(r) CStr(r.Cells("Product").Value) & " " & CStr(r.Cells("BODQty").Value) & If(CStr(r.Cells("Product").Value) = "Paylater", " " & CStr(r.Cells("Net Qty").Value), "")).OrderBy(Function(v) v).ToArray
        Assert.Equal(expected, infy())
        Dim t As DataRow = mtf.Last ' its trade confirmation
        f.UpdateTradeConfirmation("CLIENT1", 1594, CLng(t("ExchangeTradeID")), CLng(t("ExchangeOrderID")), 2, 0, CDbl(t("Rate")), "B", "N"c, "C"c, "D"c)
        Assert.Equal(expected, infy())
    End Sub

    ' ... and with the Equity segment picked the pay-later row is named as in the other views.
    <Fact>
    Public Sub NetWiseEquitySegmentNamesThePaylaterRow()
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "INFY", 2, 0, 0, 0, 0, "N", "EQ", 0, False, 1600, 0, False, False, False, 1594, "N", 19, False, False, False, 0, "D", False, "", False, "", Today, True)
        Dim t As DataRow = BrokerServer.Program.Data.Trades.Select("ClientCode='CLIENT1' AND ScripCode='1594' AND MTFFlag='Y'").Last
        Dim f As frmReport = Books()
        f.cmbNetPosType.SelectedIndex = 0
        f.cmbNetPosSegment.SelectedIndex = 1
        Try
            f.UpdateTradeConfirmation("CLIENT1", 1594, CLng(t("ExchangeTradeID")), CLng(t("ExchangeOrderID")), 2, 0, CDbl(t("Rate")), "B", "N"c, "C"c, "D"c)
            Assert.Contains("Paylater", f.grNetPos.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells("Name").Value) = "INFY").Select(Function(r) CStr(r.Cells("Product").Value)))
        Finally
            f.cmbNetPosSegment.SelectedIndex = 0
        End Try
    End Sub

    ' A BSE trade confirmation while the net positions hold only an NSE row of the same type and
    ' product: the scrip is asked for and registered under the trade's own exchange.
    <Fact>
    Public Sub TradeConfirmationAsksForTheTradedScripItself()
        Dim f As frmReport = Books()
        f.grNetPos.Rows.Clear()
        Dim i As Integer = f.grNetPos.Rows.Add()
        f.grNetPos.Rows(i).Cells("Key").Value = "NC2885"
        f.grNetPos.Rows(i).Cells("Exchange").Value = "NSE"
        f.grNetPos.Rows(i).Cells("Product").Value = "Delivery"
        f.grNetPos.Rows.Add() ' the totals row
        f.UpdateTradeConfirmation("CLIENT1", 500112, 1, 1, 1, 0, 600, "B", "B"c, "C"c, "D"c)
        Assert.Equal({"500112BC"}, f.m_ContainScrip.Cast(Of String).Where(Function(k) k.StartsWith("500112")))
    End Sub

    ' Two intraday shorts ticked and squared off together (Square Off): each is bought back. TCS and
    ' USDINR, whose positions no other test reads.
    <Fact>
    Public Sub SquareOffBuysBackTheShorts()
        PlaceOrder("S", "TCS", 11536, 2, 3000, False, "I")
        Call New OrderSender().CreateAndSend_CurrOrderV2("CLIENT1", 0, "SELL", "USDINR 27 Jan 2027", 1000, 0, 0, 0, 0, "N", "U", "FUTCUR", 1485475200, 0, "XX", False, 80, 0, False, False, 1001, "N", 11, False, False, False, 0, "", False, "", "I", 0)
        Dim f As frmReport = Books()
        frmMDI.OpenReportWindow(2, False) ' (F7)
        Dim shorts As Func(Of IEnumerable(Of DataGridViewRow)) = Function() f.grNetPos.Rows.Cast(Of DataGridViewRow).Where(Function(r) Left(CStr(r.Cells("Product").Value), 1) = "I" AndAlso Val(r.Cells("Net Qty").Value) < 0)
        Assert.Equal(2, shorts().Count)
        For Each r As DataGridViewRow In shorts()
            r.Cells("SquareOffAll").Value = True
            f.grNetPos.CurrentCell = r.Cells("Name")
        Next
        Confirm(f.btnSquareOffAll)
        Books()
        Assert.Empty(shorts())
    End Sub

    ' An intraday buy of RELIANCE (F1), its trade as the exchange's confirmation brings it (no MTF
    ' flag until the trade book's Refresh): Trades › Convert opens the conversion window, whose OK
    ' (the trade's quantity) books the trade as delivery.
    <Fact>
    Public Sub TradeConvertBooksTheIntradayTradeAsDelivery()
        If g_DSTradesEquity.Tables.Count = 0 Then g_DSTradesEquity = MyXMLHandler.getTradesEquityDS() ' as the login sets it up
        OrderWindowForOdin(0, 2885, False, "N", "C", 0, 0, "I", False, False)
        objOdinBuySell.quavotraTotalQty.Text = "1"
        objOdinBuySell.quavotraPrice.Text = "2900.00"
        Confirm(objOdinBuySell.btnSubmit)
        Dim o As DataRow = g_DSOrderHistory.Tables(0).Rows(g_DSOrderHistory.Tables(0).Rows.Count - 1)
        WaitFor(Function() CStr(o("ExchOrderId")) <> "0") ' its exchange confirmation
        Dim t As DataRow = BrokerServer.Program.Data.Trades.Select("ExchangeOrderID='" & CStr(o("ExchOrderId")) & "'").Single
        Dim id As String = CStr(t("ExchangeTradeID"))
        Receiver.UpdateTradeData("CLIENT1", "N", "C", 2885, "RELIANCE", 1, 1, CInt(CDbl(t("Rate")) * 100), 1, 0, CLng(t("ExchangeOrderID")), CInt(id), CInt(t("ExchangeTradeTime")), TcpReceiver.ByteResSource.InterActive, "I"c)
        frmMDI.OpenReportWindow(1, False) ' F3, Trades
        Dim f As frmReport = fReports
        f.RefreshSelTab(1) ' the tab refilled from the books in memory, as after the order book's reply
        f.grTrades.CurrentCell = f.grTrades.Rows.Cast(Of DataGridViewRow).Last(Function(r) CStr(r.Cells("Exch TradeID").Value) = id).Cells("Name")
        Confirm(f.btnTradesConvert)
        Books()
        Assert.Equal("D", f.grTrades.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells("Exch TradeID").Value) = id).Select(Function(r) Left(CStr(r.Cells("Product").Value), 1)).Single)
    End Sub

    ' A pay-later buy of INFY (MTF ticked) beside a delivery one, its order in the order book and
    ' its trade as the exchange's confirmation brings it (no MTF flag until the trade book's
    ' Refresh): Trades › Convert refuses it and the broker converts no trade.
    <Fact>
    Public Sub TradeConvertRefusesThePaylaterTrade()
        If g_DSTradesEquity.Tables.Count = 0 Then g_DSTradesEquity = MyXMLHandler.getTradesEquityDS() ' as the login sets it up
        PlaceOrder("B", "INFY", 1594, 1, 1600) ' a delivery trade a conversion could take
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "INFY", 1, 0, 0, 0, 0, "N", "EQ", 0, False, 1600, 0, False, False, False, 1594, "N", 18, False, False, False, 0, "D", False, "", False, "", Today, True) ' MTF ticked
        Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm("CLIENT1", GlobalParam.stLogin.ConnectionType)) ' its order, with its MTF flag
        Dim t As DataRow = BrokerServer.Program.Data.Trades.Select("ClientCode='CLIENT1' AND ScripCode='1594' AND MTFFlag='Y'").Last
        Dim id As String = CStr(t("ExchangeTradeID"))
        Receiver.UpdateTradeData("CLIENT1", "N", "C", 1594, "INFY", 1, 1, CInt(CDbl(t("Rate")) * 100), 1, 0, CLng(t("ExchangeOrderID")), CInt(id), CInt(t("ExchangeTradeTime")), TcpReceiver.ByteResSource.InterActive, "D"c)
        frmMDI.OpenReportWindow(1, False) ' F3, Trades
        Dim f As frmReport = fReports
        f.RefreshSelTab(1)
        f.grTrades.CurrentCell = f.grTrades.Rows.Cast(Of DataGridViewRow).Last(Function(r) CStr(r.Cells("Exch TradeID").Value) = id).Cells("Name")
        Dim products As Func(Of String) = Function() String.Join(",", BrokerServer.Program.Data.Trades.Select("ClientCode='CLIENT1'").Select(Function(r) CStr(r("delvIntra"))))
        Dim before As String = products()
        Confirm(f.btnTradesConvert)
        Assert.Equal(before, products())
    End Sub

    ' The Expand cell of an executed order lists its earlier state under it.
    <Fact>
    Public Sub ExpandListsTheOrderHistory()
        PlaceOrder("B", "INFY", 1594, 9, 1600)
        Dim f As frmReport = Books()
        Dim row As DataGridViewRow = f.grOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Qty").Value) = "9")
        f.grOrders.CurrentCell = row.Cells("Expand")
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.grOrders, {New DataGridViewCellEventArgs(row.Cells("Expand").ColumnIndex, row.Index)})
        Dim state As DataGridViewRow = f.grOrders.Rows(row.Index + 1)
        Assert.Equal(row.Cells("Exchange OrderID").Value.ToString, state.Cells("Exchange OrderID").Value.ToString)
        Assert.Equal("Pending", CStr(state.Cells("Status").Value))
    End Sub

    ' The order history the Expand cell asks for, from a broker that cannot be reached or answers
    ' with an error status, fails to its caller instead of coming back as no reply.
    <Fact>
    Public Sub OrderHistoryFailureReachesTheCaller()
        Dim sUrl As String = WebSerMethod.MServiceURLOrderCore
        Try
            For Each u As String In {"http://127.0.0.1:9", sUrl & "/NoSuchService"}
                WebSerMethod.MServiceURLOrderCore = u
                Assert.Throws(Of WebException)(Function() New WebAPIIntraction().sendOrderDetails("CLIENT1", "N", "C", "1"))
            Next
        Finally
            WebSerMethod.MServiceURLOrderCore = sUrl
        End Try
    End Sub

    ' Sells of INFY, TCS and INFY over the holding, all refused (no exchange order ID): expanding
    ' the last one and collapsing it again takes away all its history rows and leaves the earlier
    ' INFY order in the book.
    <Fact>
    Public Sub CollapseKeepsTheOtherRefusedOrderOfTheScrip()
        PlaceOrder("S", "INFY", 1594, 901, 1500)
        PlaceOrder("S", "TCS", 11536, 903, 3000)
        PlaceOrder("S", "INFY", 1594, 902, 1500)
        Dim f As frmReport = Books()
        Dim row As DataGridViewRow = f.grOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Qty").Value) = "902")
        For i As Integer = 1 To 2 ' Expand, then Collapse
            f.grOrders.CurrentCell = row.Cells("Expand")
            GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.grOrders, {New DataGridViewCellEventArgs(row.Cells("Expand").ColumnIndex, row.Index)})
        Next
        Dim rows = f.grOrders.Rows.Cast(Of DataGridViewRow)
        Assert.Contains(rows, Function(r) CStr(r.Cells("Qty").Value) = "901" AndAlso r.Cells("Expand").ToolTipText = "Expand")
        Assert.DoesNotContain(rows, Function(r) r.Cells("Expand").ToolTipText = "")
    End Sub

    ' The VTT tab lists an order placed with the window's VTD (good till date) validity.
    <Fact>
    Public Sub VttTabListsTheGttOrder()
        PlaceOrder("B", "INFY", 1594, 6, 1450, True)
        frmMDI.OpenReportWindow(6, False)
        fReports.RefreshSelTab(6)
        Assert.Contains(fReports.grOrdersGTTSIP.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Qty").Value) = "6" AndAlso CStr(r.Cells("Status").Value) = "Pending")
    End Sub

    <Fact>
    Public Sub MarginTabShowsTheClientsMargin()
        frmMDI.OpenReportWindow(3, False)
        Dim cell As DataGridViewCell = fReports.grMargin.Rows(13).Cells(1)
        cell.Value = ""
        WebSerMethod.GetMarginInfoRequest("CLIENT1")
        WaitFor(Function() CStr(cell.Value) <> "")
        Assert.True(Val(cell.Value) > 0, "available margin")
        Dim shown As Rectangle = fReports.grMargin.GetCellDisplayRectangle(1, 13, True)
        Assert.True(shown.Width >= TextRenderer.MeasureText(CStr(cell.FormattedValue), cell.InheritedStyle.Font).Width, "the amount shows whole")
    End Sub

    <Fact>
    Public Sub MFWatchBuyOpensTheOrderWindow()
        Dim t As New DataTable
        For Each c As String In {"SchemeCode", "Exch", "Symbol", "Series", "CategoryCode", "Name", "NAVDate"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("101", "N", "AXISBLUECHIP", "GR", "EQ", "AXIS BLUECHIP FUND - GROWTH", "0")
        Mutual_Fund.Module1.g_DSSchemeMaster = New DataSet
        Mutual_Fund.Module1.g_DSSchemeMaster.Tables.Add(t)
        frmMDI.mnuMFMarketWatch.PerformClick()
        MFMarketWatch.OrderWindowForOdin(MFMarketWatch, "N", 0, 101, False, 58.42, 100)
        Assert.Equal(101, OrderFOOdinWin.ScripCode)
    End Sub

    ' F2 on an F&O row: the derivative window of a sell is red.
    <Fact>
    Public Sub DerivativeSellWindowIsRed()
        OrderWindowForOdin(1, 35001, False, "N", "D", 0, 75, "D", False, False)
        Assert.Equal(ColorTranslator.FromHtml("#E00000"), OrderFOOdinWin.BackColor)
    End Sub

    ' A trade confirmation the trade book holds no row for (so no scrip key) while the day's
    ' delivery trades carry keys: the net positions are rebuilt and the window goes on.
    <Fact>
    Public Sub NetPositionTakesATradeWithoutKey()
        PlaceOrder("B", "INFY", 1594, 1, 1600)
        Dim f As frmReport = Books()
        Assert.Contains(g_DSTradesEquity.Tables(0).Select("ClientCode='CLIENT1' AND ExchType='C' AND delvIntra='Delivery'"), Function(r) (r("UniqueKey") & "").Trim <> "")
        f.UpdateTradeConfirmation("CLIENT1", 1594, 1, 1, 1, 0, 1600, "B", "N"c, "C"c, "D"c)
        Assert.Contains(f.grNetPos.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Name").Value) = "INFY")
    End Sub

    ' The non-POA holding list of the client asked for, not of the client on screen.
    <Fact>
    Public Sub NonPoaHoldingIsOfTheClientAskedFor()
        GetNonPoaDPHolding("CLIENT2")
        Assert.Equal({"TCS"}, g_NonPoaHoldingList.Select(Function(h) h.ScripName))
    End Sub

    ' A VSAT rate request of exactly 100 permitted scrips goes out as one batch that signals the
    ' end of the download.
    <Fact>
    Public Sub VsatRateRequestOfAFullBatchSignalsTheEnd()
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim sUrl As String = WebSerMethod.webRefReports.Url
        WebSerMethod.webRefReports.Url = "http://127.0.0.1:" & CType(t.LocalEndpoint, IPEndPoint).Port & "/Equity.asmx"
        Dim ct As Custom.ClientConnectionTypes = GlobalParam.stLogin.ConnectionType
        GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT
        Dim body As String = ""
        Try
            RequestForRate(Enumerable.Repeat(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='C'")(0), 100).ToArray, False)
            ' the posted SOAP request, read up to its rate request
            WaitFor(Function() t.Pending)
            Assert.True(t.Pending, String.Join(vbLf, g_ErrorLog25.Cast(Of String)))
            Using c As TcpClient = t.AcceptTcpClient, r As New StreamReader(c.GetStream)
                c.GetStream.Write(Text.Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf), 0, 25)
                Dim buf(4095) As Char
                Do
                    body &= New String(buf, 0, r.Read(buf, 0, buf.Length))
                Loop Until body.Contains("</p_ScripBytes>")
                Dim answer() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 404 Not Found" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                c.GetStream.Write(answer, 0, answer.Length)
                ' the refusal reaches the reply's handler, which logs it
                WaitFor(Function() g_ErrorLog25.Count > 0 AndAlso CStr(g_ErrorLog25(g_ErrorLog25.Count - 1)).Contains("UDPScrips"))
            End Using
        Finally
            t.Stop()
            WebSerMethod.webRefReports.Url = sUrl
            GlobalParam.stLogin.ConnectionType = ct
        End Try
        Dim req() As Byte = Convert.FromBase64String(body.Split({"<p_ScripBytes>", "</p_ScripBytes>"}, StringSplitOptions.None)(1))
        Assert.Equal({100, 1}, {CInt(BitConverter.ToInt16(req, 4)), CInt(req(808))})
    End Sub
End Class

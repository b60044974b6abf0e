' What Client's tick path, its report window, its analyser and its Forgot Password show from the feed and
' the web stand-in: index change and strip, the feed's index ticks, the watch's Best-5 pane, price alerts,
' trades of filled orders, net positions, activity log, margin and holdings, the MCX book.
Partial Public Class ClientTests

    ' A field or WithEvents control of a window (the report window's are Friend or Private, unnamed).
    Private Shared Function Field(ByVal o As Object, ByVal sName As String) As Object
        Dim f As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim p As Reflection.PropertyInfo = o.GetType.GetProperty(sName, f)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType.GetField(sName, f).GetValue(o))
    End Function

    ' A trade of a scrip as BCastHandler stores it (alBCastdata) and hands it to ShowBcast.
    Private Shared Sub Tick(ByVal iToken As UInteger, ByVal cExch As Char, ByVal cExchType As Char, ByVal dLastRate As Double)
        Dim d As New BcastData With {.Token = iToken, .Exch = cExch, .ExchType = cExchType, .LastRate = dLastRate}
        Dim i As Integer = alBCastScripCodes.IndexOf(iToken & cExch & cExchType)
        If i < 0 Then alBCastScripCodes.Add(iToken & cExch & cExchType) : alBCastdata.Add(d) Else alBCastdata(i) = d
        Call New ShowBcast().UseBcast_UDP(New Custom.FullTickData With {.Token = iToken, .Exch = AscW(cExch), .ExchType = AscW(cExchType)}, d, d)
    End Sub

    ' The report window as View > Order Book opens it (here without the unshown main window).
    Private Shared Function Reports() As frmReport
        GenSetting(1)
        fReports = New frmReport
        fReports.Show()
        Return fReports
    End Function

    ' Market > Indices, as the main window opens it.
    Private Shared Function IndicesWindow() As frmIndices
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        GenSetting(1)
        frmMDI.objAddIndices = New frmIndices
        frmMDI.objAddIndices.Show()
        Return frmMDI.objAddIndices
    End Function

    ' An index tick, NIFTY at 24158.90 against its close of 24162.40, shows its change of -0.01% in Market > Indices.
    <Fact>
    Public Sub IndexTickShowsItsPerCentChange()
        Dim f As frmIndices = IndicesWindow()
        Call New ShowBcast().ShowIndices(New MCastTransmit.Indices_Trans.NSEIndices With {.IndexValue = 2415890, .ClosingIndex = 2416240}, "N"c, "C"c)
        Dim cells() As String = CType(Named(f, "Grid1"), DataGridView).Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray
        f.Close()
        Assert.Contains("-0.01%", cells)
    End Sub

    ' SENSEX and MFGLOBALCI picked in Market > Indices (Apply) go on the index strip, each moved by its own index's ticks.
    <Fact>
    Public Sub IndicesPickedInTheIndicesWindowGoOnTheStrip()
        Dim f As frmIndices = IndicesWindow()
        f.Grid1.Rows(8).Cells(0).Value = True
        f.Grid1.Rows(17).Cells(0).Value = True
        Raise(f.btnApply, "OnClick")
        Call New ShowBcast().ShowIndices(New MCastTransmit.Indices_Trans.NSEIndices With {.IndexID = 8, .IndexValue = 7982860, .ClosingIndex = 7984015}, "B"c, "C"c)
        Call New ShowBcast().ShowIndices(New MCastTransmit.Indices_Trans.NSEIndices With {.IndexID = 17, .IndexValue = 612345, .ClosingIndex = 610000}, "M"c, "D"c)
        ' the strip's value item of an index is the one keyed as its name item
        Dim strip As ToolStrip = frmMDI.MyIndiceStrip
        Dim value As Func(Of String, String) = Function(sName) strip.Items(strip.Items.Cast(Of ToolStripItem).First(Function(t) t.Text = sName).Name.Split("-"c)(0) & "-1").Text
        f.Close()
        Assert.Equal("79828.60", value("SENSEX"))
        Assert.Equal("6123.45", value("MFGLOBALCI"))
    End Sub

    ' The feed's index ticks reach Client's broadcast link, which asks for none: NIFTY in Market > Indices moves
    ' from one played value to the next.
    <Fact>
    Public Sub FeedsIndexTicksMoveTheIndicesWindow()
        StartBroker()
        IO.File.WriteAllText(IO.Path.Combine(BrokerServer.Program.Data.DataDir, "ticks.csv"), "Time,Exch,ExchType,ScripCode,LastRate,LastQty,Bids,Offers,OI,IndexID" & vbLf &
                             "09:15:00,N,C,999920000,24170.25,0,,,,0" & vbLf & "09:15:01,N,C,999920000,24180.75,0,,,,0" & vbLf)
        Dim f As frmIndices = IndicesWindow()
        frmMsg = New frmMessages
        ConnectFeed(BrokerServer.Program.Data.DataDir)
        Dim nifty As Func(Of Double) = Function() Val(f.Grid1.Rows(0).Cells(2).Value & "") ' its Value column
        Dim moved As Boolean = Pump(Function() nifty() = 24170.25) AndAlso Pump(Function() nifty() = 24180.75)
        modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        f.Close()
        Assert.True(moved)
    End Sub

    ' The watch's scrip detail (its expander) on INFY, then on TCS: its Best-5 pane takes the feed's depth
    ' of the selected scrip, INFY's best bid, then TCS's of 3990.90.
    <Fact>
    Public Sub BestFivePaneOfTheWatchFollowsTheSelectedScrip()
        Dim sUrl As String = StartBroker()
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = sUrl}
        LoadMasters(sUrl)
        GenSetting(1)
        GenMWSetting()
        ' a main window of its own, never shown: the detail's chart stays unloaded (loaded, its worker would hold
        ' the test host at its end), so it is given no ticks to draw
        frmMDI = New MainMDI
        WebSerMethod.webRefReports = Nothing
        frmMsg = New frmMessages
        ConnectFeed(BrokerServer.Program.Data.DataDir)
        Dim mw As New MarketWatch
        mw.Show()
        mw.MdiParent = frmMDI
        mw.PopulateDefaultGrid("N,C,1594|N,C,11536")
        Raise(mw.MyMarketDpth, "OnLoad") ' its table, built when the (here unshown) main window shows it
        ' a click on INFY's symbol, then the detail's expander
        Dim iSymbol As Integer = mw.Grid.Cols(MarketWatch.cSYMBOL).Index
        mw.Grid.Select(1, iSymbol)
        Raise(mw.pctExpend, "OnClick")
        ' the pane's best bid rate (label 12 of its table)
        Dim labels() As Label = CType(GetType(MarketDepthControl).GetField("lblMD", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(mw.MyMarketDpth), Label())
        Dim bid As Func(Of Double) = Function() Val(labels(12).Text)
        Pump(Function() bid() > 1500 AndAlso bid() < 1600)
        Dim infy As Double = bid()
        ' a click on TCS's row, with the detail open
        mw.Grid.Select(2, iSymbol)
        mw.ShowScripDetail(True)
        Pump(Function() bid() = 3990.9)
        Dim tcs As Double = bid()
        modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        ' the ticks the link still holds (queued while the detail's chart held the window 3 s) shown, not left
        ' waiting for the window at the test host's end
        Pump(Function() CType(Field(modWindows.TCPWraper, "m_blRecevedData"), Collections.Concurrent.BlockingCollection(Of Byte())).Count = 0)
        mw.Close()
        Assert.InRange(infy, 1500, 1600)
        Assert.Equal(3990.9, tcs)
    End Sub

    ' Market > Price Alerts: INFY >= 1522 pops its message when a tick reaches 1522.10, once, and leaves the list.
    <Fact>
    Public Sub PriceAlertFiresOnceWhenATickCrossesIt()
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        fReports = Nothing
        MyXMLHandler.FPriceAlert = IO.Path.Combine(IO.Path.GetTempPath, "ClientTestsAlerts.xml")
        MyXMLHandler.CreatePriceAlertInXML("N,1594,INFY,1,1522,15/Dec/2026 10:00:00 AM,INFY above 1522,0")
        Dim shown As New List(Of String)
        Answer(Enumerable.Repeat(Of Action(Of Form))(Sub(f)
                                                         shown.Add(f.Text)
                                                         Press("OK")(f)
                                                     End Sub, 2).ToArray)
        Tick(1594, "N"c, "C"c, 1521.35)
        Tick(1594, "N"c, "C"c, 1522.1)
        Tick(1594, "N"c, "C"c, 1522.1)
        Assert.Equal("Message", Assert.Single(shown)) ' the alert's box (Mono draws its text, no label holds it)
        Assert.Empty(g_PriceAlertDS.Tables(0).Rows)
    End Sub

    ' A limit order of INFY above the market fills, on NSE and on BSE: the feed's trade confirmation on Client's link
    ' (for BSE in Client's BSE layout) puts its trade in the trade book and its line in the confirmations.
    <Fact>
    Public Sub FilledLimitOrderReachesTheTradeBook()
        WebSession("CLIENT1")
        Try
            ConnectFeed(BrokerServer.Program.Data.DataDir)
            Call New OrderSender().CreateAndSendCashOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "BUY", "INFY", 5, 0, 0, 0, 0, "N", "EQ", 0, False, 1530, 0, False, False, 1594, "N", 21, False, False, False, 0, "D", False)
            Call New OrderSender().CreateAndSendCashOrder(ORDER_ENTRY_TYP.ORD_REQ_PLACE, "BUY", "INFY", 3, 0, 0, 0, 0, "B", "A", 0, False, 1530, 0, False, False, 500209, "N", 22, False, False, False, 0, "D", False)
            Dim trades As Func(Of DataRow()) = Function() Booked(g_DSTradesEquity, "ClientCode='CLIENT1' AND ScripCode=1594")
            Dim bse As Func(Of DataRow()) = Function() Booked(g_DSTradesEquity, "ClientCode='CLIENT1' AND Exch='B' AND ScripCode=500209")
            Pump(Function() trades().Length > 0 AndAlso bse().Length > 0)
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
            Assert.Equal(5, CInt(Assert.Single(trades())("Qty")))
            Assert.Equal(3, CInt(Assert.Single(bse())("Qty")))
            Assert.Contains(g_arrConQueue.Cast(Of String), Function(m) m.StartsWith("Trade confirmation for CLIENT1 to BUY INFY 3 (0/3) at Rs ") AndAlso m.Contains(" BSE Trade ID: "))
        Finally
            StopReceiving()
        End Try
    End Sub

    ' The report window's Net Positions (of a trader's terminal, whose window fetches no books as it opens):
    ' 5 INFY bought at 1521, as Client books their trade, take each tick's rate as their current rate and MtmPL.
    <Fact>
    Public Sub NetPositionTakesTheTicksRateAndMtm()
        WebSession("CLIENT1")
        GlobalParam.iClientType = Custom.ClientType.Trader
        Try
            Receiver.UpdateTradeData("CLIENT1", "N", "C", 1594, "INFY", 1, 5, 152100, 5, 0, 1100000000009, 5000009, 0, TcpReceiver.ByteResSource.Web)
            Dim f As frmReport = Reports()
            f.RefreshSelTab(2)
            Tick(1594, "N"c, "C"c, 1522.1)
            Dim row As DataGridViewRow = f.grNetPos.Rows(0)
            f.Close() : fReports = Nothing
            Assert.Equal(1522.1, CDbl(row.Cells("Current Rate").Value))
            Assert.Equal(5.5, CDbl(row.Cells("MtmPL").Value), 2)
        Finally
            StopReceiving()
        End Try
    End Sub

    ' The Odin net position window's BSE Daily > Security Wise lists 10 TATA STEEL bought on BSE, a scrip whose
    ' name has two words.
    <Fact>
    Public Sub OdinNetPositionListsASecurityWhoseNameHasTwoWords()
        WebSession("CLIENT1")
        GlobalParam.iClientType = Custom.ClientType.Trader
        Try
            Receiver.UpdateTradeData("CLIENT1", "B", "C", 500470, "TATA STEEL", 1, 10, 15000, 10, 0, 1100000000041, 5000041, 0, TcpReceiver.ByteResSource.Web)
            GenSetting(1)
            Dim f As New frmOdinNetposition
            f.Show()
            Dim tree As TreeView = CType(Field(f, "trvHeader"), TreeView), grid As ListView = CType(Field(f, "lsvGrid"), ListView)
            tree.SelectedNode = tree.Nodes(frmOdinNetposition.m_NodeBSEDaily).Nodes(frmOdinNetposition.m_NodeBSecurityWise)
            Dim codes() As String = grid.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(grid.Columns(frmOdinNetposition.m_ScripCode).Index).Text).ToArray
            f.Close()
            Assert.Equal({"500470"}, codes)
        Finally
            StopReceiving()
        End Try
    End Sub

    ' Square-Off on the row of BSE Daily > Security Wise > INFY 500209 (3 bought), a grid with no scrip columns, opens
    ' the order window on the 3 INFY of BSE.
    <Fact>
    Public Sub OdinNetPositionSquaresOffARowOfASecurity()
        WebSession("CLIENT1")
        GlobalParam.iClientType = Custom.ClientType.Trader : GlobalParam.AppLoginStatus = True
        Try
            ConnectFeed(BrokerServer.Program.Data.DataDir)
            Receiver.UpdateTradeData("CLIENT1", "B", "C", 500209, "INFY", 1, 3, 150000, 3, 0, 1100000000042, 5000042, 0, TcpReceiver.ByteResSource.Web)
            GenSetting(1)
            frmGlobalBuySell = Nothing
            Dim f As New frmOdinNetposition
            f.Show()
            Dim tree As TreeView = CType(Field(f, "trvHeader"), TreeView), grid As ListView = CType(Field(f, "lsvGrid"), ListView)
            tree.SelectedNode = tree.Nodes(frmOdinNetposition.m_NodeBSEDaily).Nodes(frmOdinNetposition.m_NodeBSecurityWise).Nodes("INFY 500209")
            grid.Items(0).Focused = True
            CType(Field(f, "mnuSquareOff"), ToolStripMenuItem).PerformClick()
            f.Close()
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
            Assert.NotNull(frmGlobalBuySell)
            Assert.Equal({"500209", "3", "BSE"}, {frmGlobalBuySell.quavotraCodeEQ.Text, frmGlobalBuySell.txtTotQtyEQ.Text, frmGlobalBuySell.cmbExchange.Text})
        Finally
            StopReceiving()
        End Try
    End Sub

    ' The report window's Activity Log lists each line of the day, newest first.
    <Fact>
    Public Sub ActivityLogListsEachLine()
        g_ClientCode = "CLIENT1"
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        Dim f As frmReport = Reports()
        f.AddActivityLog("10:00:01  CLIENT1 your place order request to BUY INFY 5 is confirmed", "CLIENT1")
        f.AddActivityLog("10:00:02  CLIENT1 your place order request to SELL TCS 3 is confirmed", "CLIENT1")
        Dim lines() As String = CType(Field(f, "TxtHistoricalMessage"), RichTextBox).Lines
        f.Close() : fReports = Nothing
        Assert.Equal({"10:00:02  CLIENT1 your place order request to SELL TCS 3 is confirmed", "10:00:01  CLIENT1 your place order request to BUY INFY 5 is confirmed", "Start"}, lines.Take(3).ToArray)
    End Sub

    ' Margin > Update and Holdings > Update show CLIENT1's ledger cash and its opening INFY holding; its equity
    ' holdings take the day's cash scrips, not its F&O or MCX ones; after a lot of GOLD sold (below the market, so
    ' it fills) the margin's gross, MTM on the position (none yet) and pending orders add up to the available
    ' margin, which the sale does not raise.
    <Fact>
    Public Sub MarginAndHoldingsShowTheClientsFigures()
        WebSession("CLIENT1")
        Try
            GoldOrder("SELL", 76000, 14)
            ' a trader's terminal, whose report window fetches no books that would replace the trades booked here
            GlobalParam.iClientType = Custom.ClientType.Trader
            ' the day's trades: TCS (cash, not held), a NIFTY future and GOLD (MCX)
            Receiver.UpdateTradeData("CLIENT1", "N", "C", 11536, "TCS", 1, 2, 399100, 2, 0, 1100000000031, 5000031, 0, TcpReceiver.ByteResSource.Web)
            Receiver.UpdateTradeData("CLIENT1", "N", "D", 35001, "NIFTY FUT", 1, 75, 2421550, 75, 0, 1100000000032, 5000032, 0, TcpReceiver.ByteResSource.Web)
            Receiver.UpdateTradeData("CLIENT1", "M", "D", 4001, "GOLD", 2, 1, 7650000, 1, 0, 1100000000033, 5000033, 0, TcpReceiver.ByteResSource.Web)
            Dim f As frmReport = Reports()
            CType(Field(f, "quavotraClientCode"), Control).Text = "CLIENT1"
            Raise(CType(Field(f, "btnUpdateMargin"), Control), "OnClick")
            Raise(CType(Field(f, "btnUpdateHoldings"), Control), "OnClick")
            Dim infy As Func(Of DataGridViewRow) = Function() f.grHoldings.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("Nse Code").Value) = "1594")
            ' the Nse and Bse codes of the equity holdings, the day's cash scrips (TCS) among them
            Dim codes As Func(Of String()) = Function() f.grHoldings.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) {CStr(r.Cells("Nse Code").Value), CStr(r.Cells("Bse Code").Value)}).ToArray
            Pump(Function() infy() IsNot Nothing AndAlso codes().Contains("11536"))
            Dim cash As String = CStr(f.grMargin.Rows(0).Cells(1).Value), held As DataGridViewRow = infy(), equity() As String = codes()
            Dim margin() As String = Enumerable.Range(10, 4).Select(Function(i) CStr(f.grMargin.Rows(i).Cells(1).Value)).ToArray
            f.Close() : fReports = Nothing
            Assert.Equal("500000", cash)
            Assert.Equal({"500000", "0", "0", "500000"}, margin) ' gross, MTM, pending orders, available
            Assert.NotNull(held)
            Assert.Equal(40, CInt(held.Cells("Total Qty").Value))
            Assert.Contains("11536", equity)
            Assert.DoesNotContain("35001", equity)
            Assert.DoesNotContain("4001", equity)
        Finally
            StopReceiving()
        End Try
    End Sub

    ' Forgot Password of the client build: CLIENT2's date of birth typed into its picker as the form shows it
    ' (dd/MM/yyyy: 02, 12, 1985) matches: the stand-in sends CLIENT2 a new password.
    <Fact>
    Public Sub ForgotPasswordSendsTheTypedDateOfBirth()
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = StartBroker()}
        Dim frm As New CommanForm With {.NewFormType = OpenFormType.ForgetPasswordForClient, .RQType = CommanForm.ReqType.ForgetPWD}
        frm.Show()
        Application.DoEvents()
        Dim boxes As List(Of QUAVOTRA) = All(frm).OfType(Of QUAVOTRA).ToList
        boxes(0).Text = "CLIENT2" : boxes(1).Text = "ABCDE1234F" : boxes(2).Text = "9800000002"
        Dim dob As DateTimePicker = All(frm).OfType(Of DateTimePicker).Single
        dob.Focus()
        ' its keys as the user types them: into the day, on to the month, on to the year
        For Each c As Char In ">02>12>1985"
            If c = ">"c Then
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dob, {New KeyEventArgs(Keys.Right)})
            Else
                GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dob, {New KeyPressEventArgs(c)})
            End If
        Next
        Answer(Press("OK"))
        Press("Ok")(frm)
        frm.Close()
        Assert.NotEqual("Trade@5678", CStr(BrokerServer.Program.Data.FindUser("CLIENT2")("Password"))) ' a new one sent for a match

    End Sub

    ' Market > Market Analyser lists the feed's gainers (INFY up on its close) and losers (BSE RELIANCE down).
    <Fact>
    Public Sub MarketAnalyserListsTheFeedsGainersAndLosers()
        Dim sUrl As String = StartBroker()
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = sUrl}
        LoadMasters(sUrl)
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        frmMsg = New frmMessages
        ConnectFeed(BrokerServer.Program.Data.DataDir)
        g_marketAnalyser = New OtherWindowPosition
        frmMDI.objMarketAnal = New frmMarketAnal
        GetType(MainMDI).GetMethod("MnuMarketAnalyser_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmMDI, {Nothing, EventArgs.Empty})
        Dim a As frmMarketAnal = frmMDI.objMarketAnal
        For Each s As String In {"Gainer", "Loser"}
            CType(Field(a, "quavotraTop" & s), Control).Text = "5"
            Raise(CType(Field(a, "btnTop" & s), Control), "OnClick")
        Next
        Dim names As Func(Of DataGridView, String()) = Function(g) g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(frmMarketAnal.cSYMBOL).Value)).ToArray
        Pump(Function() names(a.grTopGainer).Contains("INFY") AndAlso names(a.grTopLosser).Contains("RELIANCE"))
        Dim gainers() As String = names(a.grTopGainer), losers() As String = names(a.grTopLosser)
        a.Close() : frmMDI.objMarketAnal = Nothing ' its stop request goes out on the link
        modWindows.TCPWraper.SendDisconnectMessage(New Byte() {4, 0, &H20, &H79}, True)
        Assert.Contains("INFY", gainers)
        Assert.Contains("RELIANCE", losers)
    End Sub

    ' A VSAT best bid/offer packet (one record after its header) for USDINR, a currency scrip whose rates come in
    ' 1/10000: its bid of 84.7600 and offer of 84.7700 are stored at those rates.
    <Fact>
    Public Sub VsatBestBidOfferOfACurrencyScripKeepsItsRates()
        Dim head As New Custom.FullTick With {.RecordCount = 1}
        head.MsgHeader.MsgCd = Custom.MessageCodes.BO1_COM
        Dim rec As New MCastTransmit.CashNSE_Trans.Best1BO_VSAT With {.Exch = AscW("N"c), .ExchType = AscW("U"c), .Token = 1001, .BidQty = 1000, .BidRate = 847600, .OffQty = 2000, .OffRate = 847700}
        Call New BCastHandler().Handel_MW_BidOff1_VSAT(Functions.MyFunc.BuildByteArr(Nothing, head).Concat(Functions.MyFunc.BuildByteArr(Nothing, rec)).ToArray)
        Dim d As BcastData = alBCastdata(alBCastScripCodes.IndexOf("1001NU"))
        Assert.Equal(84.76, d.BidRate)
        Assert.Equal(84.77, d.OffRate)
    End Sub

End Class

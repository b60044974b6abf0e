Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' The report window (books, positions, margin, holdings) and the mutual fund entries of 012,
' through the program's own requests to the broker stand-in (run in-process).
Public Class ReportsTests
    Private Shared ReadOnly DataDir As String = StartBroker()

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
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPRO
        frmMDI = New MainMDI
        GlobalParam.stLogin.EmailID = "CLIENT1"
        GlobalParam.stLogin.ClientCode = ""
        GlobalParam.stLogin.Password = "Pass@1234"
        GlobalParam.stLogin.MACAddress = "NotFound"
        WebSerMethod.GetLoginResponce(GetLoingBytes(1), "")
        g_OrderRequestCode = "CLIENT1"
        g_ClientCode = "CLIENT1"
        GlobalParam.AllowedEquity = True
        ' the settings the login gives a client with none saved
        GenSetting(1)
        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
        GenMWSetting()
        frmMDI.Show()
        Return sDir
    End Function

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
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "RELIANCE", 7, 0, 0, 0, 0, "N", "EQ", 0, False, 2700, 0, False, False, False, 2885, "N", 11, False, False, False, 0, "D", False, "", False, "", Today)
        Dim f As frmReport = Books()
        Assert.Contains(f.grOrders.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Qty").Value) = "7")
    End Sub

    <Fact>
    Public Sub TradeBookAndNetPositionsShowTheFill()
        ' A buy limit above the last price of TCS fills at once.
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "TCS", 3, 0, 0, 0, 0, "N", "EQ", 0, False, 4100, 0, False, False, False, 11536, "N", 12, False, False, False, 0, "D", False, "", False, "", Today)
        Dim f As frmReport = Books()
        Assert.Contains(f.grTrades.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Qty").Value) = "3" AndAlso Val(r.Cells("Rate").Value) = 3990.25)
        Assert.Contains(f.grNetPos.Rows.Cast(Of DataGridViewRow), Function(r) Val(r.Cells("Net Qty").Value) = 3)
    End Sub

    ' FrmReport.31 IntradayScripNotInHolding, the holdings grid's row of a scrip bought today and
    ' not held: of a delivery buy of 4 and an intraday buy of 2 that fill and a delivery buy of 5
    ' that is cancelled, only the delivery order and trade count (TradeBookSummary).
    <Fact>
    Public Sub HoldingsRowOfTodaysBuysCountsDeliveryOnly()
        For Each o As Object() In {New Object() {4, 1600, "D"}, New Object() {2, 1600, "I"}, New Object() {5, 1400, "D"}}
            Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "INFY", o(0), 0, 0, 0, 0, "N", "EQ", 0, False, o(1), 0, False, False, False, 1594, "N", 13, False, False, False, 0, o(2), False, "", False, "", Today)
        Next
        Dim p As DataRow = BrokerServer.Program.Data.Orders.Select("ScripCode=1594 AND Status='Pending'")(0)
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 2, "B", "INFY", 5, p("ExchOrderId"), 5, 0, p("ExchOrderTime"), "N", "EQ", 0, False, 1400, 0, False, False, False, 1594, "N", 13, False, False, False, 0, "D", False, "", False, "", Today)
        Dim f As frmReport = Books()
        Dim tabs As TabControl = f.GetType.GetProperty("TabCtrl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
        Try
            ' the grid's own builder and filler, which no menu of 012 calls
            f.GetType.GetMethod("CreateHoldingGrid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            f.FillHoldingGrid()
        Finally
            ' the builder selected the Holdings tab, whose API grid Mono can't paint yet
            tabs.SelectedIndex = 0
        End Try
        Dim r As DataGridViewRow = f.grHoldings.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells("Scrip Code").Value) = "1594")
        Assert.Equal({"4/4", "4"}, {CStr(r.Cells("Traded/Total Bought Qty").Value), CStr(r.Cells("Qty To Sell").Value)})
    End Sub

    <Fact>
    Public Sub MarginTabShowsTheClientsMargin()
        frmMDI.OpenReportWindow(3, False)
        Dim cell As DataGridViewCell = fReports.grMargin.Rows(13).Cells(1)
        cell.Value = ""
        WebSerMethod.GetMarginInfoRequest("CLIENT1")
        WaitFor(Function() CStr(cell.Value) <> "")
        Assert.True(Val(cell.Value) > 0, "available margin")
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
End Class

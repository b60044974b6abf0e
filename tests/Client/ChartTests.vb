Imports System.Net
Imports System.Net.Sockets

' Client's globals (its main window, its web proxies) and the stand-in's data folder are one per process,
' so the test classes of this assembly run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Client's charts against the web stand-in (run in-process): the intraday chart from the day's ticks of
' ticks.csv, the history chart from the daily bars of eod.csv, a broadcast tick that moves the
' open intraday chart, and the tick list of those ticks.
Public Class ChartTests

    ' Waits for the condition. A message box the terminal opens meanwhile (its "check your internet
    ' connection" after a failed call) is closed when the time is up, so the test fails, not hangs.
    Private Shared Function Wait(ByVal done As Func(Of Boolean)) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(20)
        Using tmr As New Threading.Timer(Sub(o) CloseDialogs(), Nothing, 21000, 1000)
            While Not done() AndAlso Now < dtEnd
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
        Return done()
    End Function

    Private Shared Sub CloseDialogs()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Next
    End Sub

    ' The web stand-in with the day's ticks INFY, TCS, INFY, in the second the test starts in (so already
    ' past, at whatever hour it runs), and Client's main window with no chart open and nothing cached from an
    ' earlier test.
    Private Shared m_At As Date
    Private Shared Sub StartTicks()
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim iPort As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath, "ChartTests" & iPort)
        If IO.Directory.Exists(sDir) Then IO.Directory.Delete(sDir, True) ' not an earlier run's
        BrokerServer.Program.Start(iPort, sDir)
        m_At = Now
        Dim sAt As String = m_At.ToString("HH:mm:ss")
        IO.File.WriteAllText(IO.Path.Combine(sDir, "ticks.csv"), "Time,Exch,ExchType,ScripCode,LastRate,LastQty,Bids,Offers,OI,IndexID" & vbLf &
                             sAt & ",N,C,1594,1521.00,25,,,," & vbLf & sAt & ",N,C,2885,2876.20,10,,,," & vbLf & sAt & ",N,C,1594,1522.10,60,,,," & vbLf)
        WebSerMethod.webRefReports = New RealReports.Service With {.Url = "http://127.0.0.1:" & iPort & "/RealReports/Service.asmx"}
        If frmMDI Is Nothing Then frmMDI = New MainMDI
        frmMsg = New frmMessages
        ' no chart open and nothing cached from an earlier test
        For Each f As Form In frmMDI.MdiChildren
            f.Close()
        Next
        ' the closed charts' fonts are finalized now, not while the next chart makes its own: Mono's
        ' libgdiplus frees a font family on the finalizer thread unsafely and corrupts the heap
        GC.Collect() : GC.WaitForPendingFinalizers()
        g_ChatScripCode.Clear() : g_ChatScripDetail.Clear() : g_EODScripCode.Clear() : g_EODDetail.Clear()
        ' the replies are handed to the main window's thread, the test's own
        Assert.NotEqual(IntPtr.Zero, frmMDI.Handle)
        GlobalParam.LoginDt = Now
    End Sub

    ' Opens the intraday chart of INFY as Enter on its watch row does, the rows given added to the day's
    ' ticks; the stand-in's reply fills it.
    Private Shared Function IntradayChart(ParamArray sRows() As String) As MyChart.frmChart
        StartTicks()
        IO.File.AppendAllLines(IO.Path.Combine(BrokerServer.Program.Data.DataDir, "ticks.csv"), sRows)
        Module1.OpenIntradayChart(False, 1594, "INFY", 1514.42, "N", "C", 1521)
        Dim chart As MyChart.frmChart = CType(MyChart.frmChart.ActiveChartList(MyChart.frmChart.ActiveChartList.Count - 1), MyChart.frmChart)
        Wait(Function() chart.Text.StartsWith("[1594]INFY 1522.10 / 60"))
        Return chart
    End Function

    <Fact>
    Public Sub IntradayAndHistoryChartsDrawTheStandInsTicksAndDailyBars()
        Dim chart As MyChart.frmChart = IntradayChart()
        Assert.StartsWith("[1594]INFY 1522.10 / 60 - " & Format(m_At, "hh:mm:ss tt"), chart.Text)
        Module1.OpenHistoricalChart(1594, "N", "INFY", False)
        Wait(Function() MyChart.frmChart.ActiveHisChartList.Count > 0 AndAlso CType(MyChart.frmChart.ActiveHisChartList(0), MyChart.frmChart).Text.Contains("[EOD]"))
        ' the last daily bar of eod.csv: close 1514.42, quantity 737226
        Assert.Contains("- 1514.42 (737226) [EOD]", CType(MyChart.frmChart.ActiveHisChartList(0), MyChart.frmChart).Text)
    End Sub

    ' The day's ticks stop at the present: a trade of INFY at 23:59:59, not yet made, is not in the chart.
    <Fact>
    Public Sub IntradayChartHasNoTickLaterThanNow()
        Assert.StartsWith("[1594]INFY 1522.10 / 60", IntradayChart("23:59:59,N,C,1594,1530.00,5,,,,").Text)
    End Sub

    ' Moved over the last tick of INFY's tick chart (1522.10), its readout gives the day's high and low in
    ' rupees, 1522.10 and 1521.00 (it gave them in paise, 152210.00 and 152100.00).
    <Fact>
    Public Sub TickChartReadoutGivesTheHighAndLowInRupees()
        Dim chart As MyChart.frmChart = IntradayChart()
        Dim pic As PictureBox = chart.Controls.Find("picChart", True)(0)
        Dim x As Single = CSng(GetType(MyChart.frmChart).GetField("DrawXWidth", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chart))
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pic, {New MouseEventArgs(MouseButtons.None, 0, CInt(x), 10, 0)})
        Assert.Contains("  H1522.10  L1521.00", chart.Controls.Find("Label2", True)(0).Text)
    End Sub

    ' A trade of INFY (rate in paise, time in seconds from 6 AM) as BCastHandler stores and hands it on.
    Private Shared Sub Trade(ByVal iRate As UInteger, ByVal iQty As UInteger, ByVal iTime As UShort)
        Dim stTick As New Custom.FullTickData With {.Exch = AscW("N"c), .ExchType = AscW("C"c), .Token = 1594, .LastRate = iRate, .LastQty = iQty, .Time = iTime}
        Dim stData As New BcastData With {.Exch = "N"c, .ExchType = "C"c, .Token = 1594, .LastRate = iRate / 100, .LastQty = iQty, .AvgRate = 1522, .High = 1524.75, .Low = 1521,
                                         .Time = Functions.MyFunc.SecondsFrom6AMToDt(stTick.Time, GlobalParam.LoginDt), .UseInTickList = True}
        Dim iAt As Integer = alBCastScripCodes.IndexOf("1594NC")
        If iAt < 0 Then alBCastScripCodes.Add("1594NC") : alBCastdata.Add(stData) Else alBCastdata(iAt) = stData
        Dim objShow As New ShowBcast
        objShow.UseBcast_UDP(stTick, stData, stData)
    End Sub

    <Fact>
    Public Sub ABroadcastTradeMovesTheOpenIntradayChart()
        Dim chart As MyChart.frmChart = IntradayChart()
        Trade(152475, 7, 3 * 3600 + 16 * 60)
        Wait(Function() chart.Text.Contains("1524.75 / 7"))
        Assert.StartsWith("[1594]INFY 1524.75 / 7", chart.Text)
    End Sub

    ' Tick List of an INFY watch row lists the stand-in's ticks of the day once each, with two decimals: a
    ' broadcast trade the day already holds (1522.10, 60), come while they are asked for, is not listed again,
    ' a later one (1524.75, 7) comes on top; opened again, it lists the day's ticks it keeps.
    <Fact>
    Public Sub TickListListsEachTickOnce()
        StartTicks()
        ClientTests.InfyMaster()
        Dim mw As New MarketWatch
        mw.Show()
        mw.MdiParent = frmMDI
        mw.PopulateDefaultGrid("N,C,1594")
        mw.Grid.Select(1, 0)
        Dim tickList As Action = Sub() GetType(MarketWatch).GetMethod("mnuTickList_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(mw, {Nothing, EventArgs.Empty})
        tickList()
        Dim rows As Func(Of String()) = Function() objTickList.ListView1.Items.Cast(Of ListViewItem).Skip(1).Select(Function(r) String.Join(" ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))).ToArray
        ' the day's trade of 1522.10 comes while its ticks are asked for
        Trade(152210, 60, 3 * 3600 + 15 * 60 + 2)
        Wait(Function() rows().Any(Function(r) r.EndsWith(" 1521.00 25")))
        Trade(152475, 7, 3 * 3600 + 16 * 60)
        Dim listed() As String = rows()
        ' opened again, it lists the day's ticks it keeps for the scrip
        objTickList.Close()
        tickList()
        Dim again() As String = rows()
        objTickList.Close() : mw.Close()
        Dim sAt As String = Format(m_At, "hh:mm:ss tt")
        Assert.Equal({"09:16:00 AM 1524.75 7", sAt & " 1522.10 60", sAt & " 1521.00 25"}, listed)
        Assert.Equal({sAt & " 1522.10 60", sAt & " 1521.00 25"}, again)
    End Sub

    ' Market > Indices: a double click on its last row (MFGLOBALCI) opens no SENSEX chart, on SENSEX's row
    ' SENSEX's intraday chart.
    <Fact>
    Public Sub DoubleClickOnSensexInIndicesOpensItsChart()
        StartTicks()
        frmMDI.objAddIndices = New frmIndices
        frmMDI.objAddIndices.Show()
        Dim grid As DataGridView = frmMDI.objAddIndices.Grid1
        Dim opened As New List(Of Boolean)
        For Each iRow As Integer In {grid.RowCount - 1, 8}
            grid.CurrentCell = grid.Rows(iRow).Cells(1)
            GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
            opened.Add(MyChart.frmChart.ActiveChartList.Cast(Of MyChart.frmChart).Any(Function(c) c.ScripToken = 999901))
        Next
        frmMDI.objAddIndices.Close()
        Assert.Equal({False, True}, opened)
    End Sub

    ' Market > Indices with INFY's chart open: a double click on SP CNX NIFTY (row 0), which Client asks for by its NSE
    ' token 20000, fills the chart with the day's NIFTY values the feed plays as 999920000 (index 0).
    <Fact>
    Public Sub DoubleClickOnNiftyInIndicesOpensItsChart()
        Dim chart As MyChart.frmChart = IntradayChart("00:00:01,N,C,999920000,24162.40,0,,,,0", "00:00:02,N,C,999920000,24158.90,0,,,,0")
        frmMDI.objAddIndices = New frmIndices
        frmMDI.objAddIndices.Show()
        frmMDI.objAddIndices.Grid1.CurrentCell = frmMDI.objAddIndices.Grid1.Rows(0).Cells(1)
        GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmMDI.objAddIndices.Grid1, {EventArgs.Empty})
        frmMDI.objAddIndices.Close()
        Wait(Function() chart.Text.StartsWith("[20000]NIFTY"))
        Assert.StartsWith("[20000]NIFTY 24158.90 / 0", chart.Text)
    End Sub

    ' Opens INFY's history chart as Charts > Historical does, from made days (eod.csv): day d closes at
    ' closes(d - 1), its low 1290 and its high 1500.
    Private Shared Function HistoryChart(ByVal closes() As Integer) As MyChart.frmChart
        StartTicks()
        IO.File.WriteAllLines(IO.Path.Combine(BrokerServer.Program.Data.DataDir, "eod.csv"), {"Date,Exch,ExchType,ScripCode,Open,High,Low,Close,Qty"}.Concat(
                              closes.Select(Function(c, d) Format(Today.AddDays(d - 30), "yyyy-MM-dd") & ",N,C,1594," & c & ",1500,1290," & c & ",1000")))
        Module1.OpenHistoricalChart(1594, "N", "INFY", False)
        Wait(Function() MyChart.frmChart.ActiveHisChartList.Count > 0 AndAlso CType(MyChart.frmChart.ActiveHisChartList(0), MyChart.frmChart).Text.Contains("[EOD]"))
        Dim chart As MyChart.frmChart = CType(MyChart.frmChart.ActiveHisChartList(0), MyChart.frmChart)
        Application.DoEvents()
        Return chart
    End Function

    ' The line's pixels (up or down) in the chart's column x.
    Private Shared Function LineAt(ByVal chart As MyChart.frmChart, ByVal x As Integer) As Integer()
        Dim bmp As New Bitmap(CType(chart.Controls.Find("picChart", True)(0), PictureBox).Image)
        Return Enumerable.Range(0, bmp.Height).Where(Function(y) {Color.Lime.ToArgb, Color.Red.ToArgb}.Contains(bmp.GetPixel(x, y).ToArgb)).ToArray
    End Function

    ' The x of each day's volume line, from day 2's (day 1 is drawn at x 0, with none).
    Private Shared Function VolumeLines(ByVal chart As MyChart.frmChart) As Integer()
        Dim vol As New Bitmap(CType(chart.Controls.Find("picVolume", True)(0), PictureBox).Image)
        Return Enumerable.Range(0, vol.Width).Where(Function(x) vol.GetPixel(x, vol.Height - 1).A > 0).ToArray
    End Function

    ' Day 1 closes at 1300, as day 5 does, the others higher: the history line starts at x 0 from day 1's
    ' close, as low as it dips on day 5's volume line (it started from day 2's close, drawn again a slot on).
    <Fact>
    Public Sub HistoryLineStartsFromTheFirstDay()
        Dim chart As MyChart.frmChart = HistoryChart(Enumerable.Range(1, 22).Select(Function(d) If(d = 1 Or d = 5, 1300, 1400 + d)).ToArray)
        Assert.Equal(LineAt(chart, VolumeLines(chart)(3)).Max, LineAt(chart, 0).Max)
    End Sub

    ' Moved over day 13's peak (close 1460), the history chart's readout gives the price under the cursor (its
    ' R), 1460 (it gave 170, the height over the chart's low of 1290).
    <Fact>
    Public Sub HistoryReadoutGivesThePriceUnderTheCursor()
        Dim chart As MyChart.frmChart = HistoryChart(Enumerable.Range(1, 22).Select(Function(d) If(d = 13, 1460, 1400 + d)).ToArray)
        Dim pic As PictureBox = chart.Controls.Find("picChart", True)(0), x As Integer = VolumeLines(chart)(11)
        GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pic, {New MouseEventArgs(MouseButtons.None, 0, x, LineAt(chart, x).Min, 0)})
        Dim sReadout As String = chart.Controls.Find("Label2", True)(0).Text
        Assert.Contains("C1460.00", sReadout)
        Assert.InRange(CDbl(sReadout.Split(" "c).Last), 1459.0, 1461.0)
    End Sub

End Class

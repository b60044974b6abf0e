' Tests the equity market analyser and the market-status messages. Each test builds a broadcast
' record as a structure, turns it into bytes with BuildByteArr and hands them to
' BcastRecv.ProcessBytesRes. It then waits, through an asserted Pump, until the grid, label or
' text box under test shows the result. Windows are opened through menu and event handlers called
' by name, and the gainer tests share GainerRow. The status-window test instead compares its
' labels with the broker server's own REST answer.
Imports System.Runtime.InteropServices

' The market analyser and market-status messages fed from the broadcast.
Public Class AnalyserTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts with an empty error log for
    ''' its final NoErrors check.
    ''' </summary>
    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    ''' <summary>
    ''' Opens the analyser through the MDI menu handler, then returns the form the MDI holds for it.
    ''' The tests look up their grids on that form.
    ''' </summary>
    Private Shared Function Analyser() As Form
        Click(frmMDI, "MnuMarketAnalEquity_Click")
        Return frmMDI.objMarketAnalEqu
    End Function

    ' The gainers' row of one scrip broadcast with its previous close and rate (as sent).
    Private Shared Function GainerRow(ByVal exch As Char, ByVal exchType As Char, ByVal token As UInteger, ByVal pClose As UInteger, ByVal rate As UInteger) As DataGridViewRow
        ' The grid is taken before the broadcast is sent, so the wait below watches the same
        ' control that the analyser fills.
        Dim grid As DataGridView = Prop(Analyser(), "grTopGainer")
        Dim rec As Custom.MarketAnalyzerResponce2
        rec.MsgHeader.MsgCd = Custom.MessageCodes.TopGainer_Bcast
        ' MsgLen is the size of the whole marshalled record, header included.
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW(exch) : rec.ExchType = AscW(exchType) : rec.NoOfRecords = 1
        ' The record carries twenty data slots. Only slot 0 is filled, and NoOfRecords tells the
        ' receiver to read just that one.
        ReDim rec.Data(19)
        rec.Data(0).Token = token : rec.Data(0).PreviousClose = pClose : rec.Data(0).CurrentRate = rate
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        ' Matching the code cell against the token makes sure a row left over from another
        ' broadcast does not satisfy the wait.
        Assert.True(Pump(Function() grid.Rows.Count > 0 AndAlso CStr(grid.Rows(0).Cells(frmMarketAnalEquity.cCODE).Value) = CStr(token)))
        Return grid.Rows(0)
    End Function

    <Fact>
    Public Sub GainersTabListsTheBroadcast()
        ' The change is (147000 - 140000) / 140000 = 5 %, which the analyser shows as "5.00".
        Dim row As DataGridViewRow = GainerRow("N"c, "C"c, 1594, 140000, 147000)
        Assert.Equal("INFY", CStr(row.Cells(frmMarketAnalEquity.cSYMBOL).Value))
        Assert.Equal("5.00", CStr(row.Cells(frmMarketAnalEquity.cPCHANGE).Value))
        NoErrors()
    End Sub

    ' BSE currency rates come in ten-thousandths, as in its ticks.
    <Fact>
    Public Sub BseCurrencyGainerShowsRupees()
        ' 859825 ten-thousandths is 85.9825 rupees, with all four decimals kept.
        Assert.Equal("85.9825", CStr(GainerRow("B"c, "U"c, 2001, 844200, 859825).Cells(frmMarketAnalEquity.cCURRENTRATE).Value))
        NoErrors()
    End Sub

    ' ... and in the 52-week lists.
    <Fact>
    Public Sub BseCurrency52WeekHighShowsRupees()
        Dim grid As DataGridView = Prop(Analyser(), "gr52WeekHigh")
        Dim rec As Custom.Week52_Bcast
        rec.MsgHeader.MsgCd = Custom.MessageCodes.Week52High_Bcast
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW("B"c) : rec.ExchType = AscW("U"c) : rec.Token = 2001 : rec.Rate = 909600
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        Assert.True(Pump(Function() grid.Rows.Count > 0 AndAlso CStr(grid.Rows(0).Cells(frmMarketAnalEquity.cCODE).Value) = "2001"))
        ' 909600 ten-thousandths is 90.96, so the cell is compared as a number.
        Assert.Equal(90.96, CDbl(grid.Rows(0).Cells(frmMarketAnalEquity.cWEEKHIGH).Value))
        NoErrors()
    End Sub

    <Fact>
    Public Sub NewHighShowsInTheActionWatch()
        Dim f As Form = Analyser()
        Dim grid As DataGridView = Prop(f, "grActionWatch")
        Dim tabs As TabControl = Prop(f, "tabCont1")
        tabs.SelectedTab = Prop(f, "tabPage9")
        ' Double-clicking the selected action-watch tab pops it out into fActionWatchEqu. The
        ' popped grid must then fill as well as the analyser's own grid.
        Run(f, "tabCont1_DoubleClick", tabs, EventArgs.Empty)
        Dim popped As DataGridView = Prop(fActionWatchEqu, "grActionWatch")
        NewWatch().objAddScrip1_AddScrip(Scrips("500209|B|C"))
        Dim before As Integer = grid.Rows.Count
        ' The first tick only sets a baseline: its high equals its last rate of 150000. The wait
        ' on alBCastdata1 (keyed token, exchange, type) confirms the tick was stored before the
        ' next one arrives.
        BcastRecv.ProcessBytesRes(LiveTests.Tick("B"c, "C"c, 500209, 150000, 140000))
        Assert.True(Pump(Function() alBCastdata1.ContainsKey("500209BC")))
        ' The second tick's 152000 is above the stored high of 150000, which is what adds a "New
        ' High" row.
        BcastRecv.ProcessBytesRes(LiveTests.Tick("B"c, "C"c, 500209, 152000, 140000))
        Assert.True(Pump(Function() grid.Rows.Count > before))
        Assert.Equal("New High", CStr(grid.Rows(0).Cells("Status").Value))
        Assert.True(Pump(Function() popped.Rows.Count > 0 AndAlso CStr(popped.Rows(0).Cells(FrmActionWatchEquity.cSYMBOL).Value) = "INFY"), "action watch")
        NoErrors()
    End Sub

    <Fact>
    Public Sub MarketStatusGoesToTheMessages()
        Dim rec As Custom.MarketStatus
        rec.MsgHeader.MsgCd = Custom.MessageCodes.MarketStatus
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        ' MktType 0 with status code 1 is the combination whose status text the test expects to
        ' see echoed.
        rec.MktType = 0 : rec.MktStatusCode = 1 : rec.Status = "NSE Cash market is open"
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        Dim box As Control = Prop(frmMDI, "txtSys")
        ' The check looks for the text after a colon, because the line written to txtSys carries a
        ' prefix before it.
        Assert.True(Pump(Function() box.Text.Contains(": NSE Cash market is open")))
        NoErrors()
    End Sub

    <Fact>
    Public Sub StatusWindowShowsTheServersSegments()
        Dim box As Boolean = False
        ' The handler records whether a message box appeared. Any box is closed with OK so the
        ' load can go on.
        Answer(Sub(f) ' a reply the window cannot read shows itself raw in a message box
                   box = True
                   Press("OK")(f)
               End Sub)
        Dim win As New frmMarketStatus
        Run(win, "frmMarketStatus_Load", win, EventArgs.Empty) ' as its ShowDialog from Market > User rights loads it
        ' The labels are read in the same order as the segment keys below, so the two joined
        ' strings compare position by position.
        Dim shown As String = String.Join(",", {"lblNSECash", "NSEFO", "BSE", "lblBSEDeri", "lblMCXClose", "lblNSECurr"}.Select(Function(n) CType(Prop(win, n), Label).Text))
        win.Dispose()
        Dim segs As Newtonsoft.Json.Linq.JToken = Newtonsoft.Json.Linq.JObject.Parse(BrokerServer.RestApi.Handle("/MarketStatus", "", New Specialized.NameValueCollection, New List(Of String), 200))("body")("Data")
        ' Each key is the REST entry's Exch followed by its ExchType. Single fails the test if the
        ' server lists a segment more than once or not at all. ExchOpen "Y" maps to "Open" and
        ' anything else to "Close".
        Dim want As String = String.Join(",", {"NC", "ND", "BC", "BD", "MD", "NU"}.Select(Function(k) If(CStr(segs.Single(Function(x) CStr(x("Exch")) & CStr(x("ExchType")) = k)("ExchOpen")) = "Y", "Open", "Close")))
        Assert.False(box, "raw reply in a message box")
        Assert.Equal(want, shown)
        NoErrors()
    End Sub

    <Fact>
    Public Sub CriteriaBuilderGivesTheFilter()
        Dim f As Form = Analyser()
        Answer(Sub(d)
                   ' Picking variable 1 and then value 0 in the criteria dialog should build the
                   ' exchange/segment filter asserted below.
                   Dim vars As ListBox = Prop(d, "lstVariables"), vals As ListBox = Prop(d, "lstValues")
                   vars.SelectedIndex = 1
                   Run(d, "lstVariables_DoubleClick", vars, EventArgs.Empty)
                   vals.SelectedIndex = 0
                   Run(d, "lstVariables_DoubleClick", vals, EventArgs.Empty)
                   Press("OK")(d)
               End Sub)
        Click(f, "btnCriteriaB_Click")
        ' (Not NoErrors: the analyser's txtControl, where it also echoes the text, is never created.)
        Assert.Equal("Exch ='N' AND ExchType='C'", CStr(Field(f, "InternalQuery")).Trim)
    End Sub
End Class

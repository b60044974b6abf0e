Imports System.Runtime.InteropServices

' The tool windows of the market side: option pricing and price alerts.
Public Class ToolsTests

    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    <Fact>
    Public Sub OptionPricingGivesCallAndPut()
        Click(frmMDI, "MnuOptionCaculator_Click")
        Dim f As Form = frmMDI.MdiChildren.First(Function(x) x.Name = "frmBlackScholes")
        For Each v As String() In {New String() {"quavotraSharePrice", "100"}, New String() {"quavotraStrikePrice", "100"}, New String() {"quavotraTTE", "365"}, New String() {"quavotraIntRate", "10"}, New String() {"quavotraVolatility", "20"}}
            CType(Prop(f, v(0)), Control).Text = v(1)
        Next
        Click(f, "btnCompute_Click")
        Assert.Equal(13.27, Val(CType(Prop(f, "quavotraCallValue"), Control).Text), 1)
        Assert.Equal(3.75, Val(CType(Prop(f, "quavotraPutValue"), Control).Text), 1)
        NoErrors()
    End Sub

    <Fact>
    Public Sub PriceAlertFiresOnceOnTheTickThatMeetsIt()
        Click(frmMDI, "MnuPriceAlerts_Click")
        Dim f As Form = frmMDI.objPriceAlertNew
        Run(f, "ScripAdd1_OnScripAdd", "N", "C", "1594", "INFY", "INFOSYS LIMITED", "A")
        CType(Prop(f, "QuavotraRate"), Control).Text = "1500"
        CType(Prop(f, "quavotraMessage"), Control).Text = "INFY above 1500"
        Click(f, "btnAdd_Click")
        Assert.True(g_PriceAlertDetail.ContainsKey("NC1594"))
        Assert.Equal(1, CType(Prop(f, "Grid1"), DataGridView).Rows.Count - If(CType(Prop(f, "Grid1"), DataGridView).AllowUserToAddRows, 1, 0))

        Dim shown As String = Nothing
        Answer(Sub(box)
                   shown = box.Text
                   Press("OK")(box)
               End Sub)
        BcastRecv.ProcessBytesRes(LiveTests.Tick("N"c, "C"c, 1594, 149000, 140000))
        ' each tick is handled on the thread pool: the next is sent once this one is stored
        Assert.True(Pump(Function() alBCastdata1.ContainsKey("1594NC") AndAlso CType(alBCastdata1("1594NC"), BcastData).LastRate = 1490))
        BcastRecv.ProcessBytesRes(LiveTests.Tick("N"c, "C"c, 1594, 151000, 140000))
        Assert.True(Pump(Function() Not g_PriceAlertDetail.ContainsKey("NC1594")))
        Assert.Equal("Message", shown)
        NoErrors()
    End Sub
End Class

Public Class BrowseTests

    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    <Fact>
    Public Sub ScripMasterBrowsesBySegmentAndSaves()
        Click(frmMDI, "mnuScripDetail_Click")
        Dim f As Form = frmMDI.MdiChildren.First(Function(x) x.Name = "frmScripView")
        CType(Prop(f, "chkBSECash"), CheckBox).Checked = True
        Dim grid As DataGridView = Prop(f, "Grid1")
        Assert.Equal({"INFY", "RELIANCE"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).OrderBy(Function(s) s).ToArray)
        Dim sCsv As String = IO.Path.Combine(World.Dir, "scrips.csv")
        Answer(FileName(sCsv), Press("OK"))
        Click(f, "btnSave_Click")
        Assert.Contains("500325", IO.File.ReadAllText(sCsv))
        NoErrors()
    End Sub

    ' The scrip master window's Name column, sorted, with only the named boxes checked; the boxes
    ' are unchecked again afterwards.
    Private Shared Function ScripViewNames(ParamArray boxes() As String) As String()
        Click(frmMDI, "mnuScripDetail_Click")
        Dim f As Form = frmMDI.MdiChildren.First(Function(x) x.Name = "frmScripView")
        For Each s As String In {"chkBSECash", "chkNSECash", "chkNSCDeriv", "chkCall", "chkPut", "chkT2T", "chkexp", "chkNear", "chkNext", "chkFar"}
            CType(Prop(f, s), CheckBox).Checked = False
        Next
        For Each s As String In boxes
            CType(Prop(f, s), CheckBox).Checked = True
        Next
        Dim names() As String = CType(Prop(f, "Grid1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).OrderBy(Function(s) s).ToArray
        For Each s As String In boxes
            CType(Prop(f, s), CheckBox).Checked = False
        Next
        Return names
    End Function

    ' BSE Cash with Call: BSE's cash scrips (BSE has no calls here), not NSE's calls.
    <Fact>
    Public Sub ScripMasterBseCashWithCallKeepsToBse()
        Assert.Equal({"INFY", "RELIANCE"}, ScripViewNames("chkBSECash", "chkCall"))
        NoErrors()
    End Sub

    ' NSE Cash with Future: NSE's cash scrips and futures, not the futures of other exchanges.
    <Fact>
    Public Sub ScripMasterNseCashWithFutureKeepsToNse()
        Dim want() As String = {"INFY", "RELIANCE", "TCS", "NIFTY 31 Dec 2026", "NIFTY 28 Jan 2027", "NIFTY 25 Feb 2027"}
        Assert.Equal(want.OrderBy(Function(s) s).ToArray, ScripViewNames("chkNSECash", "chkNSCDeriv"))
        NoErrors()
    End Sub

    <Fact>
    Public Sub SecurityInfoOfTheSelectedRow()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("1594|N|C", "35001|N|D"))
        Grid(mw).Select(1, 5)
        mw.Activate()
        Click(frmMDI, "mnuSecurityInformation_Click")
        Dim lbl() As Label = Field(objSecurityInfo, "lblLabels")
        Assert.True(Pump(Function() lbl(6).Text = "ISIN : INE009A01021"), "ISIN " & lbl(6).Text)
        ' a future's row, which has no series, opens it too, with the contract's last trading date
        Grid(mw).Select(2, 5)
        mw.Activate()
        Click(frmMDI, "mnuSecurityInformation_Click")
        Assert.Equal("35001", CType(Prop(objSecurityInfo, "quavotraMobileNo"), Control).Text)
        Dim expiry As Date = New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip("N", "D", 35001)("Expiry")))
        Assert.Equal(Format(expiry, "MMM dd yyyy h:mmtt"), CStr(Prop(objSecurityInfo, "LastTradingDate")))
        ' an MCX row shows its commodity details and last trading date
        mw.objAddScrip1_AddScrip(Scrips("4001|M|D"))
        expiry = New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip("M", "D", 4001)("Expiry")))
        Grid(mw).Select(Grid(mw).Rows.Fixed + Rows(mw).FindIndex(Function(r) r.StartsWith("GOLD")), 5)
        mw.Activate()
        Click(frmMDI, "mnuSecurityInformation_Click")
        lbl = Field(objSecurityInfo, "lblLabels")
        Dim box As TextBox = Field(objSecurityInfo, "quavotraSecurityDetail")
        Assert.True(Pump(Function() lbl(7).Text = "Lot Size : 1 "), lbl(7).Text)
        Assert.Contains("Last Trading Dt -  " & Format(expiry, "MMM dd yyyy h:mmtt"), box.Text)
        NoErrors()
    End Sub

    ' Security Information (Shift+F7) on a new watch's one row of the scrip.
    Private Shared Sub SecurityInfoOf(ByVal sScrip As String)
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips(sScrip))
        Grid(mw).Select(1, 5)
        mw.Activate()
        Click(frmMDI, "mnuSecurityInformation_Click")
    End Sub

    ' Opened on a future, then MCX and GOLD typed in the window's own box and its expiry picked:
    ' the commodity details, with the typed contract's maturity and last trading date.
    <Fact>
    Public Sub SecurityInfoOfATypedCommodity()
        SecurityInfoOf("35001|N|D")
        Dim lbl() As Label = Field(objSecurityInfo, "lblLabels")
        Assert.True(Pump(Function() lbl(7).Text = "Instrument Type : FUTIDX"), lbl(7).Text)
        CType(Prop(objSecurityInfo, "cmbExch"), ComboBox).SelectedItem = "MCX"
        CType(Prop(objSecurityInfo, "quavotraPANNo"), Control).Text = "GOLD"
        Run(objSecurityInfo, "quavotraPANNo_LostFocus", objSecurityInfo, EventArgs.Empty)
        Dim expiry As Date = New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip("M", "D", 4001)("Expiry")))
        Assert.Contains(Format(expiry, "ddMMMyyyy"), CType(Prop(objSecurityInfo, "cmbExpiry"), ComboBox).Items.Cast(Of String))
        CType(Prop(objSecurityInfo, "cmbExpiry"), ComboBox).SelectedItem = Format(expiry, "ddMMMyyyy")
        lbl = Field(objSecurityInfo, "lblLabels")
        Dim box As TextBox = Field(objSecurityInfo, "quavotraSecurityDetail")
        Assert.True(Pump(Function() lbl(7).Text = "Lot Size : 1 "), lbl(7).Text)
        Assert.Contains("Maturity: " & Format(expiry, "ddMMMyyyy"), box.Text)
        Assert.Contains("Last Trading Dt -  " & Format(expiry, "MMM dd yyyy h:mmtt"), box.Text)
        NoErrors()
    End Sub

    <Fact>
    Public Sub SecurityInfoOfACurrencyRow()
        SecurityInfoOf("1001|N|U")
        Dim lbl() As Label = Field(objSecurityInfo, "lblLabels")
        Dim box As TextBox = Field(objSecurityInfo, "quavotraSecurityDetail")
        Dim expiry As Date = New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip("N", "U", 1001)("Expiry")))
        Assert.True(Pump(Function() lbl(7).Text = "Lot Size : 1000 "), lbl(7).Text)
        Assert.Equal("Tick Size: 0.0025 ", CType(Field(objSecurityInfo, "lblLabel5"), Label).Text)
        Assert.Contains("Maturity: " & Format(expiry, "ddMMMyyyy"), box.Text)
        Assert.Contains("Minimum Lot Qty : 1000", box.Text)
        Assert.Contains("DeliveryEnd Date : " & Format(expiry, "dd/MM/yyyy"), box.Text)
        NoErrors()
    End Sub

    ' A BSE currency row opens in the equity layout: its details read as NSE currency's, with the contract's tick and maturity.
    <Fact>
    Public Sub SecurityInfoOfABseCurrencyRow()
        SecurityInfoOf("2001|B|U")
        Dim box As TextBox = Field(objSecurityInfo, "quavotraSecurityDetail")
        Dim expiry As Date = New Date(1980, 1, 1).AddSeconds(CLng(BrokerServer.Program.Data.FindScrip("B", "U", 2001)("Expiry")))
        Assert.True(Pump(Function() box.Text.Contains("Maturity: " & Format(expiry, "ddMMMyyyy"))), box.Text)
        Assert.Equal("Tick Size: 0.0025 ", CType(Field(objSecurityInfo, "lblLabel5"), Label).Text)
        NoErrors()
    End Sub

    ' The depth on RELIANCE, then a new combined snap on TCS: each keeps its own scrip's pivot (the answers name no scrip).
    <Fact>
    Public Sub DepthAndSnapKeepTheirOwnPivots()
        Dim pp As Func(Of Long, String) = Function(code) Format(Math.Round(BrokerServer.Program.Data.HighLowClose("N", "C", code).Sum / 3, 2), "#,##0.00")
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C", "11536|N|C"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Label = Prop(Win("frmMarketDep"), "lblPivotVal")
        Assert.True(Pump(Function() depth.Text = pp(2885)), "RELIANCE's pivot " & depth.Text)
        ' an earlier snap is closed while the depth is open (closing one with no depth open logs an error)
        If Win("frmCombinedSnapWindow") IsNot Nothing Then Win("frmCombinedSnapWindow").Close()
        Grid(mw).Select(2, 5)
        Click(mw, "mnuCombinedSnapWindow_Click")
        Dim snap As Label = Prop(Win("frmCombinedSnapWindow"), "lblPivotVal")
        Assert.True(Pump(Function() snap.Text = pp(11536)), "TCS's pivot " & snap.Text)
        Assert.Equal(pp(2885), depth.Text)
        NoErrors()
    End Sub

    <Fact>
    Public Sub TickerRunsTheTickedScrips()
        Click(frmMDI, "MnuTicker_Click")
        NewWatch().objAddScrip1_AddScrip(Scrips("11536|N|C"))
        BcastRecv.ProcessBytesRes(LiveTests.Tick("N"c, "C"c, 11536, 390000, 380000))
        Dim box As Control = Prop(Prop(frmMDI, "objTiker"), "txtTicker")
        Assert.True(Pump(Function() CType(Win("g_arrTickerDetail"), ArrayList).Contains("TCS,3900.00") AndAlso box.Text.Contains("(NSE)")), "ticker " & box.Text)
        NoErrors()
    End Sub

    ' Each entry runs to its last character: the price's closing digit is not cut off.
    <Fact>
    Public Sub TickerShowsTheLastCharacterOfAnEntry()
        Click(frmMDI, "MnuTicker_Click")
        NewWatch().objAddScrip1_AddScrip(Scrips("11536|N|C"))
        BcastRecv.ProcessBytesRes(LiveTests.Tick("N"c, "C"c, 11536, 390000, 380000))
        Dim box As Control = Prop(Prop(frmMDI, "objTiker"), "txtTicker")
        Assert.True(Pump(Function() box.Text.Contains("TCS,3900.00")), "ticker " & box.Text)
        NoErrors()
    End Sub
End Class

' Feeds hand-built broadcast records (ticks, best bid/offer, touchlines, five-best depth, open
' interest and indices) into BcastRecv and checks that the market watch, depth, combined snap and
' MDI index strip show them. Tick builds a full-tick frame and is also used by the analyser tests.
' IndexMaster writes the index table the login would read and rebuilds the login's index hash.
' Depth-window tests reuse one frmMarketDep across scrips and segments and compare it with a
' freshly opened one. The constructor clears the error log before every test so that NoErrors sees
' only that test's errors.
Imports System.Runtime.InteropServices
Imports TradeStationMain.MCastTransmit.CashNSE_Trans

' The live parts: broadcast records built here go into the program's own receiver (BcastRecv,
' as modWindows hands it each broadcast frame) and must reach the windows.
Public Class LiveTests

    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    ''' <summary>
    ''' Builds one MW_F frame: a FullTick header with RecordCount 1 followed by a single
    ''' FullTickData record. MsgLen covers both parts. The high equals the last rate and the low
    ''' equals the close. The bid and offer sit 5 below and 5 above the last rate.
    ''' </summary>
    Friend Shared Function Tick(ByVal exch As Char, ByVal type As Char, ByVal token As UInteger, ByVal last As Integer, ByVal close As Integer) As Byte()
        Dim head As Custom.FullTick, rec As Custom.FullTickData
        head.MsgHeader.MsgCd = Custom.MessageCodes.MW_F
        head.MsgHeader.MsgLen = Marshal.SizeOf(head) + Marshal.SizeOf(rec)
        head.RecordCount = 1
        rec.Exch = AscW(exch) : rec.ExchType = AscW(type) : rec.Token = token
        rec.LastRate = last : rec.PClose = close : rec.High = last : rec.Low = close : rec.OpenRate = close : rec.AvgRate = last
        rec.LastQty = 10 : rec.TotalQty = 1000 : rec.BidQty = 5 : rec.BidRate = last - 5 : rec.OffQty = 7 : rec.OffRate = last + 5
        ' The header bytes and record bytes are joined in that order, matching the MsgLen set
        ' above.
        Return Functions.MyFunc.BuildByteArr(Nothing, head).Concat(Functions.MyFunc.BuildByteArr(Nothing, rec)).ToArray
    End Function

    <Fact>
    Public Sub TickShowsInTheWatch()
        Dim mw As MarketWatch = NewWatch()
        ' Row 1 of the watch grid is the scrip added here. The later checks all read that row.
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C"))
        BcastRecv.ProcessBytesRes(Tick("N"c, "C"c, 2885, 250050, 240000))
        ' 250050 in paise shows as 2500.5. The change is 250050 - 240000 = 10050, that is 100.5.
        Assert.True(Pump(Function() CDbl(Val(Grid(mw).Rows(1)(MarketWatch.cLASTRATE))) = 2500.5), "last rate " & CStr(Grid(mw).Rows(1)(MarketWatch.cLASTRATE)))
        Assert.Equal(100.5, CDbl(Grid(mw).Rows(1)(MarketWatch.cCHANGE)))
        ' then a best bid/offer (MW_BO1) for the same row
        Dim bo As Best1BO
        bo.MsgHeader.MsgCd = Custom.MessageCodes.MW_BO1
        bo.MsgHeader.MsgLen = Marshal.SizeOf(bo)
        bo.Exch = AscW("N"c) : bo.ExchType = AscW("C"c) : bo.Token = 2885
        ' The rates 250100 and 250200 should show as 2501.0 and 2502.0 in the same row that the
        ' tick filled.
        bo.BidQty = 11 : bo.BidRate = 250100 : bo.OffQty = 12 : bo.OffRate = 250200
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, bo))
        Assert.True(Pump(Function() CDbl(Val(Grid(mw).Rows(1)(MarketWatch.cBIDRATE))) = 2501.0), "bid " & CStr(Grid(mw).Rows(1)(MarketWatch.cBIDRATE)))
        Assert.Equal(2502.0, CDbl(Grid(mw).Rows(1)(MarketWatch.cOFFRATE)))
        NoErrors()
    End Sub

    ' A BSE currency touchline keeps the four decimals of its rate.
    <Fact>
    Public Sub BseCurrencyTouchlineKeepsFourDecimals()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2001|B|U"))
        Dim tl As BseTouchline
        tl.MsgHeader.MsgCd = Custom.MessageCodes.BSETouchLine
        tl.MsgHeader.MsgLen = Marshal.SizeOf(tl)
        ' 909612 ten-thousandths must show as "90.9612" and not be cut to two decimals.
        tl.Exch = AscW("B"c) : tl.ExchType = AscW("U"c) : tl.Token = 2001 : tl.LastRate = 909612
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, tl))
        Assert.True(Pump(Function() CStr(Grid(mw).Rows(1)(MarketWatch.cLASTRATE)) = "90.9612"), "last rate " & CStr(Grid(mw).Rows(1)(MarketWatch.cLASTRATE)))
        NoErrors()
    End Sub

    <Fact>
    Public Sub FiveBestReachTheDepthWindow()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("11536|N|C"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Object = Win("frmMarketDep")
        ' The depth window has taken the selected row's token before any depth broadcast arrives.
        Assert.Equal("11536", depth.TokenNo)
        Dim rec As CashNSE_BidOffer
        rec.MsgHeader.MsgCd = Custom.MessageCodes.BidOffer
        rec.Exch = AscW("N"c) : rec.ExchType = AscW("C"c) : rec.Token = 11536
        ' The buffer has ten levels. Entry 0 is expected in lbl(8) as the best bid and entry 5 in
        ' lbl(9) as the best offer; the other levels stay empty.
        ReDim rec.RecordBuffer(9)
        rec.RecordBuffer(0).Price = 390010 : rec.RecordBuffer(0).Quantity = 40
        rec.RecordBuffer(5).Price = 390050 : rec.RecordBuffer(5).Quantity = 60
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        Dim lbl() As Label = Field(Prop(depth, "MarketDepth"), "lblMD")
        Assert.True(Pump(Function() lbl(8).Text = "3900.10"), "best bid " & lbl(8).Text)
        Assert.Equal("3900.50", lbl(9).Text)
        NoErrors()
    End Sub

    ' The scrip details the depth window's expander shows (OHLC, DPR ...) lie inside their pane.
    <Fact>
    Public Sub DepthDetailsLieInTheirPane()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Object = Win("frmMarketDep")
        ' The details pane is only laid out when the window is expanded, so it is expanded first.
        If Not depth.ISExtended Then Click(depth, "pctExpend_Click")
        Dim pane As Control = CType(Prop(depth, "Splitter"), SplitContainer).Panel2
        ' Any control that sticks out of the pane is listed with its text, bounds and the pane
        ' width, so a failure shows what overflows.
        Assert.Empty(pane.Controls.Cast(Of Control).Where(Function(c) c.Left < 0 OrElse c.Right > pane.Width).Select(Function(c) c.Text & " " & c.Bounds.ToString & " " & pane.Width))
    End Sub

    ' The depth window last used for a cash scrip, reused for a future: the future's layout, no pivots.
    <Fact>
    Public Sub DepthReusedForAFutureHidesThePivots()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C", "35001|N|D"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Object = Win("frmMarketDep")
        ' The pivot panel is checked as visible for the cash scrip first, so the later False
        ' proves that reuse hid it.
        If Not depth.ISExtended Then Click(depth, "pctExpend_Click")
        Dim pivots As Control = Prop(depth, "Panel3")
        Assert.True(pivots.Visible)
        Grid(mw).Select(2, 5)
        Click(mw, "mnuMarketDepth_Click")
        Assert.Equal("35001", depth.TokenNo)
        Assert.False(pivots.Visible)
        Assert.Equal(540, depth.Width)
        NoErrors()
    End Sub

    ' Reused across segments it looks as a new window of the segment: a BSE future after a cash
    ' scrip is laid out as the future's new window, and the cash scrip after the future shows none
    ' of the future's open interest.
    <Fact>
    Public Sub DepthReusedAcrossSegmentsLooksAsANewOne()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("870001|B|D", "1594|N|C"))
        ' Row 2 is the NSE cash scrip, which opens the depth window first. Row 1, the BSE future,
        ' then reuses that window.
        Grid(mw).Select(2, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Form = Win("frmMarketDep")
        If Not CType(depth, Object).ISExtended Then Click(depth, "pctExpend_Click")
        ' A layout signature: window width, splitter bounds, and the name and left edge of each
        ' visible control in the details pane.
        Dim layout As Func(Of Form, String) = Function(f) f.Width & " " & Prop(f, "Splitter").Bounds.ToString & String.Join(" ", CType(Prop(f, "Splitter"), SplitContainer).Panel2.Controls.Cast(Of Control).Where(Function(c) c.Visible).Select(Function(c) c.Name & c.Left))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim reused As String = layout(depth)
        ' Closing the window and opening it again for the same future gives a fresh layout to
        ' compare the reused one against.
        depth.Close()
        Click(mw, "mnuMarketDepth_Click")
        depth = Win("frmMarketDep")
        Assert.Equal(layout(depth), reused)
        Dim oi As FnoNSE_OI
        oi.MsgHeader.MsgCd = Custom.MessageCodes.OI_ScripChangeResponse : oi.MsgHeader.MsgLen = Marshal.SizeOf(oi)
        ' The open interest of 4321 is sent for the future while its depth window is open, so it
        ' must show there.
        oi.Exch = AscW("B"c) : oi.ExchType = AscW("D"c) : oi.Token = 870001 : oi.OpenInterest = 4321
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, oi))
        Dim lbl As Label = Prop(depth, "lbl_open_interest")
        Assert.True(Pump(Function() lbl.Text = "4321"), "open interest " & lbl.Text)
        Grid(mw).Select(2, 5)
        Click(mw, "mnuMarketDepth_Click")
        ' Switching the same window back to the cash scrip must clear the future's open interest.
        Assert.Equal("", lbl.Text)
        NoErrors()
    End Sub

    ' Reused from a cash scrip for an MCX one (no pivot answer for it): none of the cash scrip's
    ' pivots, nor those of the cash scrip the combined snap then asks for (the answer names no scrip).
    <Fact>
    Public Sub DepthReusedForAnMcxScripShowsNoOtherPivots()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("4001|M|D", "2885|N|C"))
        Grid(mw).Select(2, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Object = Win("frmMarketDep")
        Dim levels() As Label = {Prop(depth, "lblResistanceVal2"), Prop(depth, "lblResistanceVal1"), Prop(depth, "lblPivotVal"), Prop(depth, "lblSupportVal1"), Prop(depth, "lblSupportVal2")}
        ' The cash scrip's pivot arriving as something other than "0" shows that a pivot answer
        ' came back before the switch to MCX.
        Assert.True(Pump(Function() levels(2).Text <> "0"), "RELIANCE's pivot")
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Assert.Equal("4001", depth.TokenNo)
        ' After the switch to MCX, all five levels (R2, R1, pivot, S1, S2) read "0".
        Assert.Equal({"0", "0", "0", "0", "0"}, levels.Select(Function(l) l.Text).ToArray)
        Grid(mw).Select(2, 5)
        Click(mw, "mnuCombinedSnapWindow_Click")
        Dim snapPivot As Label = Prop(Win("frmCombinedSnapWindow"), "lblPivotVal")
        Assert.True(Pump(Function() snapPivot.Text <> "0"), "the snap's pivot")
        ' The snap's pivot has arrived, yet the depth window's levels must still be "0" for the
        ' MCX scrip.
        Assert.Equal({"0", "0", "0", "0", "0"}, levels.Select(Function(l) l.Text).ToArray)
        NoErrors()
    End Sub

    ''' <summary>The index master as the login reads it (ids 0 ... 8; 0 NIFTY, 1 BANKNIFTY, 8 SENSEX).</summary>
    Friend Shared Sub IndexMaster()
        ' Nine rows, ids 0 to 8. Only id 0 and id 8 get a scrip code, and only id 8 is on exchange
        ' B. Each row has 2 decimal places and a formatter of 100.
        Dim ds As New DataSet
        ds.Tables.Add("IndexMaster").Columns.AddRange({New DataColumn("IndexId"), New DataColumn("ScripCode"), New DataColumn("Exch"), New DataColumn("IndexName"), New DataColumn("DecimalPlaces"), New DataColumn("Active"), New DataColumn("NumFormater")})
        For i As Integer = 0 To 8
            ds.Tables(0).Rows.Add(CStr(i), If(i = 0, "999920000", If(i = 8, "999901", "0")), If(i = 8, "B", "N"), {"NIFTY", "BANKNIFTY", "NIFTY IT", "NIFTY MIDCAP", "NIFTY BANK", "NIFTY PHARMA", "NIFTY FMCG", "NIFTY AUTO", "SENSEX"}(i), "2", "Y", "100")
        Next
        g_DSIndexMaster = ds
        ' Has the login form refill its index hash from the new table. g_HashIndexId is read later
        ' through that hash.
        Win("frmLogin").FillIndexHashTable()
    End Sub

    <Fact>
    Public Sub IndexValueShowsInTheStrip()
        IndexMaster()
        ' The strip is set up from the index master before the index broadcast is sent.
        frmMDI.SetIndices()
        Dim rec As Custom.Indices_Heap
        rec.MsgHeader.MsgCd = Custom.MessageCodes.Indices
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW("N"c) : rec.ExchType = AscW("C"c)
        ' 2450000 / 100 = 24500.00 against a close of 24000.00. That gives a change of 500.00 and
        ' 500 / 24000 = 2.08 %.
        rec.Indices.IndexID = 0 : rec.Indices.IndexValue = 2450000 : rec.Indices.ClosingIndex = 2400000
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        Dim ltp As Label = Prop(frmMDI, "lblNiftyLTP")
        Assert.True(Pump(Function() ltp.Text = "24500.00"), "index " & ltp.Text)
        Dim chg As Label = Prop(frmMDI, "lblNiftyChange")
        Assert.Equal("500.00(2.08%)", chg.Text)
        ' and drawn (Mono draws no text in a label lower than its font)
        Dim bmp As New Bitmap(chg.Width, chg.Height)
        chg.DrawToBitmap(bmp, New Rectangle(0, 0, chg.Width, chg.Height))
        ' Text counts as drawn when some pixel differs from the top-left background pixel.
        Assert.Contains(Enumerable.Range(0, chg.Width * chg.Height), Function(i) bmp.GetPixel(i Mod chg.Width, i \ chg.Width) <> bmp.GetPixel(0, 0))
        NoErrors()
    End Sub

    <Fact>
    Public Sub IndexMasterOfTheServiceListsTheFeedsIndices()
        ' the feed plays NIFTY (id 0) and SENSEX (id 8); the day's first login has no index master yet
        IO.File.WriteAllLines(IO.Path.Combine(World.Dir, "ticks.csv"), {"Time,Exch,ExchType,ScripCode,LastRate,LastQty,Bids,Offers,OI,IndexID", "09:15:00,N,C,999920000,24162.40,0,,,,0", "09:15:00,B,C,999901,79840.15,0,,,,8"})
        FIndexMaster = IO.Path.Combine(World.Dir, "IndexMaster.xml")
        ' IndexMaster.xml is deleted so that CreateDSIndexMaster cannot reuse a saved copy.
        IO.File.Delete(FIndexMaster)
        Run(Win("frmLogin"), "CreateDSIndexMaster")
        Click(frmMDI, "MnuIndices_Click")
        Dim grid As DataGridView = Prop(frmMDI.objAddIndices, "Grid1")
        ' Only visible, non-new rows count. Column 1 holds the index name.
        Assert.Equal({"NIFTY", "SENSEX"}, grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso Not r.IsNewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray)
        ' Id 8 must carry SENSEX's scrip code from the feed.
        Assert.Equal("999901", CType(g_HashIndexId("8"), IndexMasterHash).ScripCode)
        NoErrors()
    End Sub

    <Fact>
    Public Sub ChosenIndicesGoToTheStrip()
        IndexMaster()
        Click(frmMDI, "MnuIndices_Click")
        Dim f As Form = frmMDI.objAddIndices
        Dim grid As DataGridView = Prop(f, "Grid1")
        Pump(Function() CBool(If(grid.Rows(8).Cells(0).Value, False))) ' the saved choice (NIFTY, SENSEX) shows ticked
        ' SENSEX (row 8) is unticked and BANKNIFTY (row 1) is ticked, so the strip should swap its
        ' second index.
        grid.Rows(8).Cells(0).Value = False
        grid.Rows(1).Cells(0).Value = True
        Click(f, "btnOK_Click")
        Assert.Equal({"NIFTY", "BANKNIFTY"}, {CType(Prop(frmMDI, "lblNIFTYText"), Label).Text, CType(Prop(frmMDI, "lblSensexText"), Label).Text})
        ' The stored choice should hold BANKNIFTY's id 1 at position (1, 2).
        Assert.Equal("1", GroupHandler_Indices()(1, 2))
        NoErrors()
    End Sub
End Class

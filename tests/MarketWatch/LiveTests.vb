Imports System.Runtime.InteropServices
Imports TradeStationMain.MCastTransmit.CashNSE_Trans

' The live parts: broadcast records built here go into the program's own receiver (BcastRecv,
' as modWindows hands it each broadcast frame) and must reach the windows.
Public Class LiveTests

    Public Sub New()
        Assert.NotNull(World.Dir)
        g_ErrorLog25.Clear()
    End Sub

    Friend Shared Function Tick(ByVal exch As Char, ByVal type As Char, ByVal token As UInteger, ByVal last As Integer, ByVal close As Integer) As Byte()
        Dim head As Custom.FullTick, rec As Custom.FullTickData
        head.MsgHeader.MsgCd = Custom.MessageCodes.MW_F
        head.MsgHeader.MsgLen = Marshal.SizeOf(head) + Marshal.SizeOf(rec)
        head.RecordCount = 1
        rec.Exch = AscW(exch) : rec.ExchType = AscW(type) : rec.Token = token
        rec.LastRate = last : rec.PClose = close : rec.High = last : rec.Low = close : rec.OpenRate = close : rec.AvgRate = last
        rec.LastQty = 10 : rec.TotalQty = 1000 : rec.BidQty = 5 : rec.BidRate = last - 5 : rec.OffQty = 7 : rec.OffRate = last + 5
        Return Functions.MyFunc.BuildByteArr(Nothing, head).Concat(Functions.MyFunc.BuildByteArr(Nothing, rec)).ToArray
    End Function

    <Fact>
    Public Sub TickShowsInTheWatch()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("2885|N|C"))
        BcastRecv.ProcessBytesRes(Tick("N"c, "C"c, 2885, 250050, 240000))
        Assert.True(Pump(Function() CDbl(Val(Grid(mw).Rows(1)(MarketWatch.cLASTRATE))) = 2500.5), "last rate " & CStr(Grid(mw).Rows(1)(MarketWatch.cLASTRATE)))
        Assert.Equal(100.5, CDbl(Grid(mw).Rows(1)(MarketWatch.cCHANGE)))
        NoErrors()
    End Sub

    <Fact>
    Public Sub FiveBestReachTheDepthWindow()
        Dim mw As MarketWatch = NewWatch()
        mw.objAddScrip1_AddScrip(Scrips("11536|N|C"))
        Grid(mw).Select(1, 5)
        Click(mw, "mnuMarketDepth_Click")
        Dim depth As Object = Win("frmMarketDep")
        Assert.Equal("11536", depth.TokenNo)
        Dim rec As CashNSE_BidOffer
        rec.MsgHeader.MsgCd = Custom.MessageCodes.BidOffer
        rec.Exch = AscW("N"c) : rec.ExchType = AscW("C"c) : rec.Token = 11536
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

    <Fact>
    Public Sub IndexValueShowsInTheStrip()
        Dim ds As New DataSet
        ds.Tables.Add("IndexMaster").Columns.AddRange({New DataColumn("IndexId"), New DataColumn("ScripCode"), New DataColumn("Exch"), New DataColumn("IndexName"), New DataColumn("DecimalPlaces"), New DataColumn("Active"), New DataColumn("NumFormater")})
        ds.Tables(0).Rows.Add("0", "999920000", "N", "NIFTY", "2", "Y", "100")
        ds.Tables(0).Rows.Add("8", "999901", "B", "SENSEX", "2", "Y", "100")
        g_DSIndexMaster = ds
        Win("frmLogin").FillIndexHashTable()
        frmMDI.SetIndices()
        Dim rec As Custom.Indices_Heap
        rec.MsgHeader.MsgCd = Custom.MessageCodes.Indices
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW("N"c) : rec.ExchType = AscW("C"c)
        rec.Indices.IndexID = 0 : rec.Indices.IndexValue = 2450000 : rec.Indices.ClosingIndex = 2400000
        BcastRecv.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, rec))
        Dim ltp As Label = Prop(frmMDI, "lblNiftyLTP")
        Assert.True(Pump(Function() ltp.Text = "24500.00"), "index " & ltp.Text)
        Assert.Equal("500.00(2.08%)", CType(Prop(frmMDI, "lblNiftyChange"), Label).Text)
        NoErrors()
    End Sub
End Class

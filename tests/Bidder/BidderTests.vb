Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' Bidder's OFS dashboard as TradeStationMain joins it: the host's login hands the dashboard its settings and
' services (frmLoginNew.UpdateBidderSetting), the OFS menu opens it against the broker stand-in
' (run in-process), and bids leave through the host's SendOrderOnWeb. Message boxes are answered
' Yes or closed; their texts are kept.
Public Class BidderTests
    Implements IDisposable
    Private Shared ReadOnly Host As Assembly = GetType(MainMDI).Assembly
    Private Shared ReadOnly Started As Boolean = StartBroker()
    Private m_Sent As Byte()
    Private m_Shown As New List(Of String)
    Private m_Answer As New Timer With {.Interval = 100, .Enabled = True}

    Private Shared Function StartBroker() As Boolean
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        BrokerServer.Program.Start(port, Path.Combine(Path.GetTempPath, "BidderTests" & port))
        Dim settings As System.Configuration.SettingsBase = Host.GetType("TradeStationMain.My.MySettings").GetProperty("Default").GetValue(Nothing)
        settings("RealReports_Equity") = "http://127.0.0.1:" & port & "/Tservice/Equity.asmx"
        settings("WebServiceURL") = "http://127.0.0.1:" & port & "/Tservice/"
        frmMDI = New MainMDI
        frmMDI.Show()
        BrokerServer.Program.Data.OpenSession(BrokerServer.Program.Data.FindUser("CLIENT1"))
        Return True
    End Function

    ''' <summary>Waits, pumping the window messages, until the condition holds (20 s at most).</summary>
    Private Shared Function Pump(ByVal until As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(20)
        While Not until() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return until()
    End Function

    Private Shared Sub CallHost(ByVal o As Object, ByVal sMethod As String, ParamArray args() As Object)
        o.GetType.GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Sub

    Private Shared Function C(Of T As Control)(ByVal f As Form, ByVal sName As String) As T
        Return CType(f.Controls.Find(sName, True)(0), T)
    End Function

    ' CLIENT1 logged in, as far as the dashboard sees it; then Offer For Sale (or Offer To Buy) from the host's menu.
    Private Function Open(Optional ByVal sMenu As String = "mnuOFS_Click") As Bidder.frmDashBoard
        g_OrderRequestCode = "CLIENT1"
        Host.GetType("TradeStationMain.GlobalParam").GetField("UserRole").SetValue(Nothing, Module1.UserRole.Client)
        Host.GetType("TradeStationMain.GlobalParam").GetField("iClientType").SetValue(Nothing, 1)
        CallHost(New frmLoginNew, "UpdateBidderSetting")
        Dim send As Func(Of Byte(), String, Boolean, Integer, Boolean, Boolean) = Bidder.WebSerMethod.SendOrderOnWeb
        Bidder.WebSerMethod.SendOrderOnWeb = Function(b, c, p, id, eq)
                                                 m_Sent = b
                                                 Return send(b, c, p, id, eq)
                                             End Function
        AddHandler m_Answer.Tick, AddressOf Answer
        m_frmOFS = Nothing
        m_frmOFB = Nothing
        CallHost(frmMDI, sMenu, Nothing, EventArgs.Empty)
        Return If(m_frmOFB, m_frmOFS)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Answer.Dispose()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal Then
                m_Shown.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))
                Dim yes As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                If yes Is Nothing Then f.Close() Else yes.PerformClick()
            End If
        Next
    End Sub

    ' F1 on the issue (as the host passes it), 10 shares at the floor price, Place, Yes.
    Private Sub Place(ByVal f As Bidder.frmDashBoard)
        Dim mw As DataGridView = C(Of DataGridView)(f, "dgMarketWatch")
        mw.CurrentCell = mw.Rows(0).Cells("Symbol")
        f.CheckControlFocus(Keys.F1, mw)
        C(Of TextBox)(f, "quavotraQty").Text = "10"
        C(Of Button)(f, "btnSubmitOrder").PerformClick()
    End Sub

    <Fact>
    Public Sub DashboardListsTheOpenIssue()
        Dim mw As DataGridView = C(Of DataGridView)(Open(), "dgMarketWatch")
        Assert.True(Bidder.OFSMktStatus)
        Assert.Equal(1, mw.RowCount)
        Assert.Equal("RELIANCE", mw.Rows(0).Cells("Symbol").Value)
        Assert.Equal(0.05, mw.Rows(0).Cells("TickSize").Value)
    End Sub

    <Fact>
    Public Sub PlacedBidLeavesAsAnOrderPacketOfItsOwnLength()
        Dim f As Bidder.frmDashBoard = Open()
        Place(f)
        Dim p As Bidder.CustomStruct.OFSOrderPacket = Functions.MyFunc.BuildStru(m_Sent, GetType(Bidder.CustomStruct.OFSOrderPacket))
        Assert.Equal(m_Sent.Length, CInt(p.MsgHeader.MsgLen))
        Assert.Equal(Bidder.CustomStruct.MessageCodes.OrderPlaceRequest, p.MsgHeader.MsgCd)
        Assert.Equal("NO RELIANCE RTL CLIENT1 10 270000", String.Join(" ", ChrW(p.Exch) & ChrW(p.Exchtype), p.Symbol, p.Category, p.UCC, p.Qty, p.Price))
        Assert.Equal("Sending To evrera", C(Of DataGridView)(f, "dgOrderBook").Rows(0).Cells("Status").Value)
    End Sub

    ' The exchange's reply to a bid (OFS_OrderDetails, code 7015 for OFS, 7115 for OTB) on the
    ' interactive link, after the RMS has given the bid its broker order id.
    <Theory>
    <InlineData("mnuOFS_Click", 7015)>
    <InlineData("mnuOTB_Click", 7115)>
    Public Sub ExchangeReplyThroughTheHostMarksTheBidPending(ByVal sMenu As String, ByVal iCode As Integer)
        Dim f As Bidder.frmDashBoard = Open(sMenu)
        Place(f)
        Dim row As DataGridViewRow = C(Of DataGridView)(f, "dgOrderBook").Rows(0)
        Assert.True(Pump(Function() CInt(row.Cells("BrokerOrderID").Value) <> 0))
        Dim r As New Bidder.CustomStruct.OFS_OrderDetails
        r.MsgHeader.MsgCd = iCode
        r.Exch = "N" : r.ScripID = C(Of DataGridView)(f, "dgMarketWatch").Rows(0).Cells("Symbol").Value : r.Category = row.Cells("Category").Value : r.UCC = "CLIENT1" : r.Quantity = "10" : r.Rate = "270000"
        r.BrokerOrderID = row.Cells("BrokerOrderID").Value : r.BidID = "5001" : r.ActionCode = "N" : r.ErrorCode = "0" : r.Message = "Bid accepted"
        Receiver.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, r), TcpReceiver.ByteResSource.InterActive)
        Assert.Equal("Pending", row.Cells("Status").Value)
        Assert.Equal(5001L, row.Cells("ExchOrderID").Value)
    End Sub

    ' Shift+F2 opens the new bid for Modify; F1 on the issue then, the Modify unsent, places a new bid.
    <Fact>
    Public Sub ShiftF2OpensTheBidForModifyAndF1OnTheIssuePlacesAnother()
        Dim f As Bidder.frmDashBoard = Open()
        Place(f)
        Dim ob As DataGridView = C(Of DataGridView)(f, "dgOrderBook")
        ob.CurrentCell = ob.Rows(0).Cells("ClientCode")
        f.CheckControlFocus(Keys.Shift Or Keys.F2, ob)
        Assert.Equal("&Modify", C(Of Button)(f, "btnSubmitOrder").Text)
        Assert.Equal("10", C(Of TextBox)(f, "quavotraQty").Text)
        Place(f)
        Dim p As Bidder.CustomStruct.OFSOrderPacket = Functions.MyFunc.BuildStru(m_Sent, GetType(Bidder.CustomStruct.OFSOrderPacket))
        Assert.Equal(Bidder.CustomStruct.MessageCodes.OrderPlaceRequest, p.MsgHeader.MsgCd)
    End Sub

    ''' <summary>Places the bid, waits for its RMS reply and refreshes the book from the stand-in.</summary>
    Private Function PlaceAndRefresh(ByVal f As Bidder.frmDashBoard) As DataGridView
        Place(f)
        Dim ob As DataGridView = C(Of DataGridView)(f, "dgOrderBook")
        Assert.True(Pump(Function() CStr(ob.Rows(0).Cells("Status").Value) <> "Sending To evrera"))
        Assert.Equal("Waiting in Q on Exch Link", ob.Rows(0).Cells("Status").Value)
        Dim id As Object = ob.Rows(0).Cells("BrokerOrderID").Value
        Assert.NotEqual(0, CInt(id))
        C(Of Button)(f, "btnRefresh").PerformClick()
        Assert.Equal(id, ob.Rows(0).Cells("BrokerOrderID").Value)
        Return ob
    End Function

    ' The refreshed book lists the bid; Shift+F2 on it, 20 shares, Modify; then Delete cancels it:
    ' both go out with the bid's ids, and the refreshed book shows what the stand-in made of them.
    <Fact>
    Public Sub BidIsModifiedThenCancelledWithItsIds()
        Dim f As Bidder.frmDashBoard = Open()
        Dim ob As DataGridView = PlaceAndRefresh(f)
        Assert.Equal("Total Orders: " & ob.RowCount, C(Of Label)(f, "lblOrderCount").Text)
        Assert.Equal({"Pending", "10", "2700.00"}, {ob.Rows(0).Cells("Status").Value, CStr(ob.Rows(0).Cells("Qty").Value), ob.Rows(0).Cells("Rate").Value})
        Dim p As Bidder.CustomStruct.OFSOrderPacket
        For Each sKey As Keys In {Keys.Shift Or Keys.F2, Keys.Delete}
            ob.CurrentCell = ob.Rows(0).Cells("ClientCode")
            f.CheckControlFocus(sKey, ob)
            If sKey <> Keys.Delete Then
                C(Of TextBox)(f, "quavotraQty").Text = "20"
                C(Of Button)(f, "btnSubmitOrder").PerformClick()
            End If
            p = Functions.MyFunc.BuildStru(m_Sent, GetType(Bidder.CustomStruct.OFSOrderPacket))
            Assert.Equal({CLng(ob.Rows(0).Cells("BrokerOrderID").Value), CLng(ob.Rows(0).Cells("ExchOrderID").Value)}, {p.BrokerOrderID, p.ExchOrderNumber})
            Assert.True(Pump(Function() CStr(ob.Rows(0).Cells("Status").Value) = "Waiting in Q on Exch Link"))
            C(Of Button)(f, "btnRefresh").PerformClick()
            Assert.Equal({If(sKey = Keys.Delete, "Cancelled", "Modified"), "20"}, {ob.Rows(0).Cells("Status").Value, CStr(ob.Rows(0).Cells("Qty").Value)})
        Next
    End Sub

    ' Offer To Buy from the host's menu: the open OTB issue, and a bid on it (CLIENT1 holds 40 INFY)
    ' sent in the OTB layout and listed in the OTB book.
    <Fact>
    Public Sub OfferToBuyTakesABidOnItsOpenIssue()
        Dim f As Bidder.frmDashBoard = Open("mnuOTB_Click")
        Assert.True(Bidder.OFBMktStatus)
        Assert.Equal("INFY", C(Of DataGridView)(f, "dgMarketWatch").Rows(0).Cells("Symbol").Value)
        Dim ob As DataGridView = PlaceAndRefresh(f)
        Assert.Equal(176, m_Sent.Length)
        Assert.Equal({"INFY", "Pending", "10", "1800.00"}, {ob.Rows(0).Cells("Symbol").Value, ob.Rows(0).Cells("Status").Value, CStr(ob.Rows(0).Cells("Qty").Value), ob.Rows(0).Cells("Rate").Value})
    End Sub

    ' Bids sent at the same millisecond of different seconds still get order ids of their own.
    <Fact>
    Public Sub BidsSentAtTheSameMillisecondGetIdsOfTheirOwn()
        Dim f As Bidder.frmDashBoard = Open()
        Dim mw As DataGridView = C(Of DataGridView)(f, "dgMarketWatch")
        Dim ids As New List(Of String)
        For i As Integer = 1 To 3
            mw.CurrentCell = mw.Rows(0).Cells("Symbol")
            f.CheckControlFocus(Keys.F1, mw)
            C(Of TextBox)(f, "quavotraQty").Text = "10"
            While Now.Millisecond <> 500
            End While
            CallHost(f, "SendOrder")
            ids.Add(CType(Functions.MyFunc.BuildStru(m_Sent, GetType(Bidder.CustomStruct.OFSOrderPacket)), Bidder.CustomStruct.OFSOrderPacket).UniqueOrderID)
        Next
        Assert.Equal(3, ids.Distinct.Count)
    End Sub

    ' A symbol typed by hand and left fills its categories; a category other than RIC picked then,
    ' after the price was changed, shows the scrip's floor price again.
    <Fact>
    Public Sub CategoryPickedForATypedSymbolShowsItsFloorPrice()
        Dim f As Bidder.frmDashBoard = Open()
        C(Of ComboBox)(f, "cmbExchange").SelectedItem = "NSE"
        C(Of TextBox)(f, "quavotraScripSymbol").Text = "RELIANCE"
        CallHost(f, "quavotraScripSymbol_LostFocus", Nothing, EventArgs.Empty)
        C(Of TextBox)(f, "quavotraPrice").Text = "1"
        C(Of ComboBox)(f, "cmbCategory").SelectedItem = "NON"
        Assert.Equal("2700", C(Of TextBox)(f, "quavotraPrice").Text)
    End Sub

    <Fact>
    Public Sub DealerCannotSeeTheBidsOfAClientNotMappedToHim()
        Dim f As Bidder.frmDashBoard = Open()
        Bidder.GlobalParam.iClientType = 6
        Bidder.Module1.CTCLClientList = New ArrayList From {"CLIENT2"}
        C(Of TextBox)(f, "quavotraClientBook").Text = "CLIENT1"
        C(Of Button)(f, "btnRefresh").PerformClick()
        Assert.Contains("This is not a valid client code. Please Check it", m_Shown)
    End Sub
End Class

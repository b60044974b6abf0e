Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

' 001's OFS dashboard as 012 joins it: the host's login hands the dashboard its settings and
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
        Return True
    End Function

    Private Shared Sub CallHost(ByVal o As Object, ByVal sMethod As String, ParamArray args() As Object)
        o.GetType.GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Sub

    Private Shared Function C(Of T As Control)(ByVal f As Form, ByVal sName As String) As T
        Return CType(f.Controls.Find(sName, True)(0), T)
    End Function

    ' CLIENT1 logged in, as far as the dashboard sees it; then Offer For Sale from the host's menu.
    Private Function Open() As Bidder.frmDashBoard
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
        CallHost(frmMDI, "mnuOFS_Click", Nothing, EventArgs.Empty)
        Return m_frmOFS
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

    <Fact>
    Public Sub ExchangeReplyThroughTheHostMarksTheBidPending()
        Dim f As Bidder.frmDashBoard = Open()
        Place(f)
        Dim r As New Bidder.CustomStruct.OFS_OrderDetails
        r.MsgHeader.MsgCd = 7015 ' OFS_PlaceOrderResponse
        r.Exch = "N" : r.ScripID = "RELIANCE" : r.Category = "RTL" : r.UCC = "CLIENT1" : r.Quantity = "10" : r.Rate = "270000"
        r.BrokerOrderID = "0" : r.BidID = "5001" : r.ActionCode = "N" : r.ErrorCode = "0" : r.Message = "Bid accepted"
        Receiver.ProcessBytesRes(Functions.MyFunc.BuildByteArr(Nothing, r), TcpReceiver.ByteResSource.InterActive)
        Dim row As DataGridViewRow = C(Of DataGridView)(f, "dgOrderBook").Rows(0)
        Assert.Equal("Pending", row.Cells("Status").Value)
        Assert.Equal(5001L, row.Cells("ExchOrderID").Value)
    End Sub

    <Fact>
    Public Sub ShiftF2OnTheNewBidOpensItForModify()
        Dim f As Bidder.frmDashBoard = Open()
        Place(f)
        Dim ob As DataGridView = C(Of DataGridView)(f, "dgOrderBook")
        ob.CurrentCell = ob.Rows(0).Cells("ClientCode")
        f.CheckControlFocus(Keys.Shift Or Keys.F2, ob)
        Assert.Equal("&Modify", C(Of Button)(f, "btnSubmitOrder").Text)
        Assert.Equal("10", C(Of TextBox)(f, "quavotraQty").Text)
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

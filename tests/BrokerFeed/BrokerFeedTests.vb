' Runs the feed stand-in and the web stand-in in-process on free loopback ports over one fresh data
' folder, and connects to the feed the way TradeStationMain does, through TcpWraper's ConnectionModule on the broadcast
' link: connection type, encrypted login, scrip subscription (the tick goes on to TradeStationMain's own broadcast
' receiver); orders go through the web stand-in; the multicast is read by UDPWraper.
Imports System.Collections.Concurrent
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports TcpWraper

Public Class BrokerFeedTests
    Private Shared DataDir As String
    Private Shared ReadOnly Url As String = StartServers()
    Private Shared FeedPort, McastPort As Integer

    Private Shared Function FreePort() As Integer
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        FreePort = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
    End Function

    Private Shared Function StartServers() As String
        Dim web As Integer = FreePort()
        DataDir = Path.Combine(Path.GetTempPath, "BrokerFeedTests" & web)
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        BrokerServer.Program.Start(web, DataDir)
        File.WriteAllText(Path.Combine(DataDir, "ticks.csv"), "Time,Exch,ExchType,ScripCode,LastRate,LastQty,Bids,Offers,OI,IndexID" & vbLf & "09:15:00,N,C,1594,1521.00,25,1520.95:300,1521.05:120,," & vbLf)
        FeedPort = FreePort()
        McastPort = FreePort()
        Program.Start(FreePort(), FeedPort, DataDir, "239.1.1.1", McastPort, 200)
        Return "http://127.0.0.1:" & web
    End Function

    ''' <summary>A broadcast link as TradeStationMain opens it: connection type and login on connect; every message received is queued.</summary>
    Private Shared Function Connect(ByVal client As String, ByVal password As String, ByVal received As BlockingCollection(Of Byte())) As ConnectionModule
        Dim c As New ConnectionModule With {.CurrentConnectionFor = ConnectionModule.ConnectionFor.BroadCast}
        AddHandler c.OnDataIn, Sub(rt, data) received.Add(data)
        AddHandler c.ConnectionStatus, Sub(color, status)
                                           If status <> ConnectionModule.ConnectionStatusType.CONNECTED Then Return
                                           Dim t As New Custom.ClientConnectionTypeReply With {.ConnectionType = Custom.ClientConnectionTypes.InternetPublic}
                                           t.MsgHeader.MsgCd = Custom.MessageCodes.ClientConnectionType
                                           t.MsgHeader.MsgLen = 6
                                           c.SendDataToServer(Functions.MyFunc.BuildByteArr(Nothing, t), "type")
                                           c.SendDataToServer(LoginBytes(client, password), "login")
                                       End Sub
        c.StartProcessing()
        c.MakeConnection("test", "127.0.0.1", FeedPort)
        Return c
    End Function

    ''' <summary>As TradeStationMain's GetLoingBytes: ClientLoginRequestEnc, MySecurity.Encrypt, 192 bytes in a ClientLoginRequestWraper.</summary>
    Private Shared Function LoginBytes(ByVal client As String, ByVal password As String) As Byte()
        Dim r As New Custom.ClientLoginRequestEnc With {.ClientCode = client, .Password = password, .EmailID = "", .LocalIP = "127.0.0.1", .PublicIP = "127.0.0.1",
            .HDSerialNumber = "", .MACAddress = "", .MachineID = "", .VersionNo = "1.0", .sMy2PIN = "", .RequestNo = 2, .ConnectionType = Custom.ClientConnectionTypes.InternetPublic}
        Dim data() As Byte = Functions.MyFunc.BuildByteArr(Nothing, r)
        Dim enc() As Byte = Crypt(data)
        ReDim Preserve enc(191)
        Dim w As New Custom.ClientLoginRequestWraper With {.Data = enc}
        w.MsgHeader.MsgCd = Custom.MessageCodes.LoginRequest
        w.MsgHeader.MsgLen = 196
        Return Functions.MyFunc.BuildByteArr(Nothing, w)
    End Function

    Private Shared Function Crypt(ByVal d() As Byte) As Byte()
        Dim a As New RijndaelManaged
        Return a.CreateEncryptor(Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")).TransformFinalBlock(d, 0, d.Length)
    End Function

    ''' <summary>The first queued message with this code (waiting up to a minute), or Nothing.</summary>
    Private Shared Function Await(ByVal received As BlockingCollection(Of Byte()), ByVal code As Custom.MessageCodes, Optional ByVal match As Func(Of Byte(), Boolean) = Nothing) As Byte()
        Dim m() As Byte = Nothing, t As Date = Now.AddSeconds(60)
        While Now < t AndAlso received.TryTake(m, 60000)
            If BitConverter.ToUInt16(m, 2) = code AndAlso (match Is Nothing OrElse match(m)) Then Return m
        End While
        Return Nothing
    End Function

    ''' <summary>The ClientLoginResponse; its Dates keep Mono from marshalling it, so tests read it at
    ''' the .NET offsets (Success at 4, ClientType at 148, Msg at 150).</summary>
    Private Shared Function Login(ByVal client As String, ByVal password As String, ByVal received As BlockingCollection(Of Byte())) As Byte()
        Connect(client, password, received)
        Return Await(received, Custom.MessageCodes.LoginResponse)
    End Function

    <Fact>
    Public Sub LoginReplyComesBackThroughTcpWraper()
        Dim ok() As Byte = Login("CLIENT1", "Pass@1234", New BlockingCollection(Of Byte()))
        Assert.Equal(248, ok.Length)
        Assert.Equal(0, ok(4))
        Assert.Equal(1, BitConverter.ToUInt16(ok, 148))
        Assert.StartsWith("Welcome", Encoding.ASCII.GetString(ok, 150, 50))
        Assert.Equal(255, Login("CLIENT1", "Wrong@1234", New BlockingCollection(Of Byte()))(4))
    End Sub

    ''' <summary>Subscribes the scrip on a new link as TradeStationMain does; the touchline TradeStationMain's broadcast receiver made of it.</summary>
    Private Shared Function Subscribed(ByVal exch As Char, ByVal exchType As Char, ByVal token As Integer) As TradeStationMain.Module1.BcastData
        Dim received As New BlockingCollection(Of Byte())
        Dim c As ConnectionModule = Connect("CLIENT2", "", received)
        Assert.NotNull(Await(received, Custom.MessageCodes.LoginResponse))
        ' The rate request as TradeStationMain's RequestForRate builds, registers and sends it.
        Dim req As New TradeStationMain.Custom.ScripDetailRequest With {.NoOfScrips = 1, .DownloadComplete = 1}
        ReDim req.ScripMktDetails(99)
        req.ScripMktDetails(0) = New TradeStationMain.Custom.IndividualScripDetailsReq With {.Exch = AscW(exch), .ExchType = AscW(exchType), .Token = token}
        req.MsgHeader.MsgCd = TradeStationMain.Custom.MessageCodes.ScripDetailRequest
        req.MsgHeader.MsgLen = 812
        TradeStationMain.Module1.AddRequestedScripCode(req)
        c.SendDataToServer(Functions.MyFunc.BuildByteArr(Nothing, req), "rate")
        ' The touchline goes to TradeStationMain's broadcast receiver as modWindows.TCPWraper_OnDataIn hands it on.
        TradeStationMain.Module1.BcastRecv.ProcessBytesRes(Await(received, Custom.MessageCodes.MW_F))
        Dim key As String = token & exch & exchType
        For i As Integer = 1 To 600
            If TradeStationMain.Module1.alBCastdata1.ContainsKey(key) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return CType(TradeStationMain.Module1.alBCastdata1(key), TradeStationMain.Module1.BcastData)
    End Function

    <Fact>
    Public Sub SubscribedScripTickIsParsedByTradeStationMainsReceiver()
        Dim tick As TradeStationMain.Module1.BcastData = Subscribed("N"c, "C"c, 1594)
        Assert.Equal(1521.0, tick.LastRate)
        Assert.Equal(25, tick.LastQty)
        Assert.Equal(1520.95, tick.BidRate)
    End Sub

    ' A scrip the ticks hold nothing for (GOLD here) is quoted from its row of prices.csv.
    <Fact>
    Public Sub ScripWithoutTicksGetsItsPriceRow()
        Dim tick As TradeStationMain.Module1.BcastData = Subscribed("M"c, "D"c, 4001)
        Assert.Equal({76500.0, 76194.0}, {tick.LastRate, tick.Close})
    End Sub

    <Fact>
    Public Sub OrderPlacedOnTheWebIsConfirmedAndFilledOnTheFeed()
        Dim received As New BlockingCollection(Of Byte())
        Assert.Equal(0, Login("CLIENT1", "Pass@1234", received)(4))
        Dim web As New WebClient
        web.UploadString(Url & "/AuthenticateService/Service1.svc/V2/GetOTPForLogin", "{""LoginId"":""CLIENT1""}")
        Dim otp As String = File.ReadAllLines(Path.Combine(DataDir, "BrokerServer.log")).Last(Function(l) l.Contains("OTP for CLIENT1")).Split(" "c).Last
        web.UploadString(Url & "/AuthenticateService/Service1.svc/V2/LoginViaOTP", "{""body"":{""LoginId"":""CLIENT1"",""OTP"":""" & otp & """,""DOB"":""" & Convert.ToBase64String(Crypt(Encoding.ASCII.GetBytes("19900115"))) & """}}")
        Dim r As JObject = JObject.Parse(web.UploadString(Url & "/Mob/Service1.svc/V4/OrderRequest", "{""body"":{""ClientCode"":""CLIENT1"",""OrderFor"":""P"",""Exchange"":""N"",""ExchangeType"":""C"",""OrderType"":""B"",""OrderID"":7,""ScripCode"":1594,""Price"":1530,""Qty"":2,""AtMarket"":false,""IsIntraday"":false}}"))
        Dim boid As UInteger = CUInt(r("body")("BrokerOrderID"))
        Dim rms As Custom.BrokerOrderConfirmation = CType(Functions.MyFunc.BuildStru(Await(received, Custom.MessageCodes.OrderPlaceRMS), GetType(Custom.BrokerOrderConfirmation)), Custom.BrokerOrderConfirmation)
        Assert.Equal(boid, rms.BrokerOrderID)
        Assert.Equal(0S, rms.Status)
        Assert.Equal("CLIENT1", rms.ClientCode.Trim)
        Assert.NotNull(Await(received, Custom.MessageCodes.OrderPlaceExchConf))
        Dim trade As Custom.CashExchTradeMsg = CType(Functions.MyFunc.BuildStru(Await(received, Custom.MessageCodes.TradeConf), GetType(Custom.CashExchTradeMsg)), Custom.CashExchTradeMsg)
        Assert.Equal("CLIENT1", trade.TradeData.AccountNum)
        Assert.Equal(2, trade.TradeData.FillQty)
        Assert.Equal(152100, trade.TradeData.FillPrice)   ' filled at the price the feed played
    End Sub

    ' A dealer's OFS bid for a client, in Bidder's packet sent as TradeStationMain sends it (PlaceOrderNew): the
    ' exchange's reply (Bidder's OFS_OrderDetails) comes to the dealer's link too, as an order's does.
    <Fact>
    Public Sub DealersBidForAClientIsAnsweredOnTheDealersLink()
        Dim received As New BlockingCollection(Of Byte())
        Assert.Equal(0, Login("DEALER1", "Deal@2468", received)(4))
        BrokerServer.Program.Data.OpenSession(BrokerServer.Program.Data.FindUser("DEALER1"))
        Dim p As New Bidder.CustomStruct.OFSOrderPacket With {.Exch = AscW("N"c), .Exchtype = AscW("O"c), .Symbol = "RELIANCE", .Category = "RTL", .ClientCd = "CLIENT1", .CustodianCode = "",
            .UCC = "CLIENT1", .OrderRequestorCode = "DEALER1", .Price = 270000, .Qty = 10, .UniqueOrderID = "CLIENT1" & Now.Millisecond, .CutOff = "N"}
        p.MsgHeader.MsgCd = Bidder.CustomStruct.MessageCodes.OrderPlaceRequest
        p.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(p)
        Call New TradeStationMain.JalriMex.Service With {.Url = Url & "/Tservice/service.asmx"}.PlaceOrderNew("CLIENT1", 1, Functions.MyFunc.BuildByteArr(Nothing, p), False, 6, 4, "")
        Dim r As Bidder.CustomStruct.OFS_OrderDetails = Functions.MyFunc.BuildStru(Await(received, Custom.MessageCodes.OFS_PlaceOrderResponse), GetType(Bidder.CustomStruct.OFS_OrderDetails))
        Assert.Equal({"CLIENT1", "DEALER1"}, {r.UCC, r.LoginID})
        Assert.Contains("is Pending at the exchange", r.Message)
    End Sub

    <Fact>
    Public Sub MulticastBringsTheTickToUDPWraper()
        Dim got As New BlockingCollection(Of Byte())
        Dim u As New UDPWraper.ConnectionModule
        AddHandler u.OnDataIn, Sub(data) got.Add(data)
        Assert.True(u.MakeConnection("239.1.1.1", McastPort))
        Dim m() As Byte = Await(got, Custom.MessageCodes.MW_F)
        u.DisConnect()
        Assert.Equal(152100, CType(Functions.MyFunc.BuildStru(m.Skip(6).ToArray, GetType(Custom.FullTickData)), Custom.FullTickData).LastRate)
    End Sub
End Class

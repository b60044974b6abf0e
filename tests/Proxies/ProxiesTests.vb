Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

' 012's own web-service client code against the broker stand-in (run in-process): the password
' login through JalriMex.Service, a cash order through the REST order sender, and the order and
' trade books through RealReports.Equity read by the program's own report handlers.
Public Class ProxiesTests
    Private Shared ReadOnly DataDir As String = StartBroker()

    Private Shared Function StartBroker() As String
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim sDir As String = Path.Combine(Path.GetTempPath, "ProxiesTests" & port)
        BrokerServer.Program.Start(port, sDir)
        Dim sUrl As String = "http://127.0.0.1:" & port
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = sUrl & "/Tservice/service.asmx", .CookieContainer = New CookieContainer}
        WebSerMethod.webRefReports = New RealReports.Equity With {.Url = sUrl & "/Tservice/Equity.asmx", .CookieContainer = New CookieContainer}
        WebSerMethod.MServiceURL = sUrl & "/Mob/Service1.svc"
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPRO
        ' The report handlers write their progress to the main window.
        frmMDI = New MainMDI
        Return sDir
    End Function

    ' The login packet the login window sends, and the reply as the login handler decodes it.
    Private Shared Function Login(ByVal sUser As String, ByVal sPassword As String) As DataTable
        GlobalParam.stLogin.EmailID = sUser
        GlobalParam.stLogin.ClientCode = ""
        GlobalParam.stLogin.Password = sPassword
        GlobalParam.stLogin.MACAddress = "NotFound"
        Dim ds As New DataSet
        ds.ReadXml(New StringReader(Encoding.UTF8.GetString(MySecurity.Decrypt(WebSerMethod.GetLoginResponce(GetLoingBytes(1), "")))))
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub LoginTakesTheRightPasswordAndRefusesAWrongOne()
        Assert.Equal("GEResult", Login("CLIENT1", "Wrong@1234").TableName)
        Dim t As DataTable = Login("CLIENT1", "Pass@1234")
        Assert.Equal("1", CStr(t.Rows(0)("ClientType")))
    End Sub

    <Fact>
    Public Sub OrderIsInTheOrderBookAndItsFillInTheTradeBook()
        Login("CLIENT1", "Pass@1234")
        g_OrderRequestCode = "CLIENT1"
        ' A limit buy of 5 RELIANCE at 2800, below the last price, as the cash order window sends it.
        Call New OrderSender().CreateAndSend_CashOrderV2("CLIENT1", 0, "B", "RELIANCE", 5, 0, 0, 0, 0, "N", "EQ", 0, False, 2800, 0, False, False, False, 2885, "N", 11, False, False, False, 0, "D", False, "", False, "", Today)
        Receiver.Handel_OrderBookRes(WebSerMethod.webRefReports.OrdersBookCombinedEqComm("CLIENT1", GlobalParam.stLogin.ConnectionType))
        Dim order As DataRow = g_DSOrderHistory.Tables(0).Select("ClientCode='CLIENT1' AND ScripCode=2885 AND Qty=5").Single
        Assert.Equal("Pending", CStr(order("Status")))
        File.WriteAllText(Path.Combine(DataDir, "prices.csv"), "Exch,ExchType,ScripCode,LastRate" & vbLf & "N,C,2885,2799.50" & vbLf)
        File.SetLastWriteTime(Path.Combine(DataDir, "prices.csv"), Now.AddSeconds(5))
        Dim ds As New DataSet
        ds.ReadXml(New Xml.XmlNodeReader(WebSerMethod.webRefReports.TradesBookCombinedEqCommV1("CLIENT1", GlobalParam.stLogin.ConnectionType)))
        Receiver.Handel_TradesReportEqV1(ds)
        Dim fill As DataRow = g_DSTradesEquity.Tables("Trade").Select("ExchangeOrderID='" & CStr(order("ExchOrderId")) & "'").Single
        Assert.Equal(5, CInt(fill("Qty")))
        Assert.Equal(2799.5D, CDec(fill("Rate")))
    End Sub
End Class

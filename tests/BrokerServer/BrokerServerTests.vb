' Runs the broker stand-in in-process on a free loopback port with a fresh data folder and drives
' it the way the terminal does: OTP login (REST), an order (REST /V4/OrderRequest) and the order
' and trade books (SOAP Equity.asmx).
Imports System.IO.Compression
Imports System.Net.Sockets
Imports System.Security.Cryptography

Public Class BrokerServerTests
    Private Shared ReadOnly Url As String = StartServer()
    Private Shared DataDir As String

    Private Shared Function StartServer() As String
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        DataDir = Path.Combine(Path.GetTempPath, "BrokerServerTests" & port)
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        BrokerServer.Program.Start(port, DataDir)
        Return "http://127.0.0.1:" & port
    End Function

    Private Shared Function Post(ByVal path As String, ByVal body As String, Optional ByVal soapAction As String = Nothing) As String
        Using w As New WebClient
            w.Headers("Content-Type") = If(soapAction Is Nothing, "application/json; charset=utf-8", "text/xml; charset=utf-8")
            If soapAction IsNot Nothing Then w.Headers("SOAPAction") = soapAction
            Return w.UploadString(Url & path, body)
        End Using
    End Function

    ''' <summary>DOB as the terminal sends it: MySecurity.Encrypt (Rijndael) then Base64.</summary>
    Private Shared Function Enc(ByVal s As String) As String
        Return Convert.ToBase64String(Crypt(Encoding.ASCII.GetBytes(s), True))
    End Function

    Private Shared Function Crypt(ByVal d() As Byte, ByVal encrypt As Boolean) As Byte()
        Dim a As New RijndaelManaged, k() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), iv() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
        Return If(encrypt, a.CreateEncryptor(k, iv), a.CreateDecryptor(k, iv)).TransformFinalBlock(d, 0, d.Length)
    End Function

    ''' <summary>SOAP LoginRequestXMLAuth with a ClientLoginRequestWraper (MSG_HEADER + encrypted
    ''' ClientLoginRequestEnc); returns the first table of the decrypted XML reply.</summary>
    Private Shared Function PasswordLogin(ByVal client As String, ByVal password As String) As DataTable
        Dim rec(180) As Byte
        Encoding.ASCII.GetBytes(client.PadRight(10)).CopyTo(rec, 0)
        Encoding.ASCII.GetBytes(password.PadRight(12)).CopyTo(rec, 60)
        Dim wrapped() As Byte = New Byte() {196, 0, 1, 0}.Concat(Crypt(rec, True)).ToArray
        Dim env As String = "<?xml version=""1.0""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><LoginRequestXMLAuth xmlns=""http://tradeservice.example/""><BytesRes>" & Convert.ToBase64String(wrapped) & "</BytesRes><p_bIsWebClient>false</p_bIsWebClient><p_Info /></LoginRequestXMLAuth></soap:Body></soap:Envelope>"
        Dim x As XDocument = XDocument.Parse(Post("/Tservice/service.asmx", env, """http://tradeservice.example/LoginRequestXMLAuth"""))
        Dim ds As New DataSet
        ds.ReadXml(New StringReader(Encoding.UTF8.GetString(Crypt(Convert.FromBase64String(x.Descendants("{http://tradeservice.example/}LoginRequestXMLAuthResult").Single.Value), False))))
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub PasswordLoginAcceptsOnlyTheRightPassword()
        Assert.Equal("GEResult", PasswordLogin("CLIENT1", "Wrong@1234").TableName)
        Dim ok As DataTable = PasswordLogin("CLIENT1", "Pass@1234")
        Assert.Equal("1", CStr(ok.Rows(0)("ClientType")))
        Assert.Equal("0", CStr(ok.Rows(0)("Status")))
    End Sub

    Private Shared Function Login(ByVal client As String, ByVal dob As String) As JObject
        Post("/AuthenticateService/Service1.svc/V2/GetOTPForLogin", "{""LoginId"":""" & client & """}")
        Dim otp As String = File.ReadAllLines(Path.Combine(DataDir, "BrokerServer.log")).Last(Function(l) l.Contains("OTP for " & client)).Split(" "c).Last
        Return JObject.Parse(Post("/AuthenticateService/Service1.svc/V2/LoginViaOTP", "{""head"":{""requestCode"":""5PLoginViaOTP""},""body"":{""LoginId"":""" & client & """,""OTP"":""" & otp & """,""DOB"":""" & Enc(dob) & """}}"))
    End Function

    Private Shared Function Order(ByVal client As String, ByVal side As String, ByVal qty As Integer, ByVal price As Decimal) As JObject
        Return JObject.Parse(Post("/Mob/Service1.svc/V4/OrderRequest", "{""head"":{""requestCode"":""5POrdReqV4""},""body"":{""ClientCode"":""" & client & """,""OrderFor"":""P"",""Exchange"":""N"",""ExchangeType"":""C"",""OrderType"":""" & side & """,""OrderID"":11,""ScripCode"":2885,""Price"":" & price & ",""Qty"":" & qty & ",""AtMarket"":false,""IsIntraday"":false}}"))
    End Function

    Private Shared Function OrderBook(ByVal client As String) As DataTable
        Dim env As String = "<?xml version=""1.0""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><OrdersBookCombinedEqComm xmlns=""http://tempuri.org/""><p_sClientCode>" & client & "</p_sClientCode><p_ConnectionType>InternetPublic</p_ConnectionType></OrdersBookCombinedEqComm></soap:Body></soap:Envelope>"
        Dim x As XDocument = XDocument.Parse(Post("/Tservice/Equity.asmx", env, """http://tempuri.org/OrdersBookCombinedEqComm"""))
        Dim bytes() As Byte = Convert.FromBase64String(x.Descendants("{http://tempuri.org/}OrdersBookCombinedEqCommResult").Single.Value)
        Dim ds As New DataSet
        ds.ReadXml(New GZipStream(New MemoryStream(bytes), CompressionMode.Decompress), XmlReadMode.ReadSchema)
        Return ds.Tables("Order")
    End Function

    <Fact>
    Public Sub OtpLoginChecksDateOfBirthAndOpensSession()
        Assert.Equal(1, CInt(Login("CLIENT2", "19000101")("body")("Status")))
        Dim ok As JObject = Login("CLIENT1", "19900115")
        Assert.Equal(0, CInt(ok("body")("Status")))
        Assert.Equal(1, CInt(ok("body")("ClientType")))
        Dim profile As JObject = JObject.Parse(Post("/AuthenticateService/Service1.svc/TTExeLogin", "{""ClientCode"":""CLIENT1""}"))
        Assert.Equal("0", CStr(profile("Status")))
    End Sub

    <Fact>
    Public Sub OrderIsKeptThenFilledWhenPriceCrosses()
        Assert.Equal("1", CStr(Order("CLIENT2", "B", 1, 100D)("head")("status")))   ' no session yet
        Login("CLIENT1", "19900115")
        Dim r As JObject = Order("CLIENT1", "B", 5, 2800D)
        Assert.Equal(0, CInt(r("body")("Status")))
        Dim boid As Integer = CInt(r("body")("BrokerOrderID"))
        Dim row As DataRow = OrderBook("CLIENT1").Select("BrokerOrderId=" & boid).Single
        Assert.Equal("Pending", CStr(row("Status")))
        File.WriteAllText(Path.Combine(DataDir, "prices.csv"), "Exch,ExchType,ScripCode,LastRate" & vbLf & "N,C,2885,2799.50" & vbLf)
        File.SetLastWriteTime(Path.Combine(DataDir, "prices.csv"), Now.AddSeconds(5))
        row = OrderBook("CLIENT1").Select("BrokerOrderId=" & boid).Single
        Assert.Equal("Fully Executed", CStr(row("Status")))
        Assert.Equal(2799.5D, CDec(row("Rate")))
        Assert.Contains("," & row("ExchOrderId").ToString & ",", File.ReadAllText(Path.Combine(DataDir, "trades.csv")))
    End Sub

    <Fact>
    Public Sub OrderBeyondMarginIsRejected()
        Login("CLIENT1", "19900115")
        Dim r As JObject = Order("CLIENT1", "B", 1000, 2875D)
        Assert.Equal(-1, CInt(r("body")("Status")))
        Assert.StartsWith("Insufficient margin", CStr(r("body")("Message")))
    End Sub
End Class

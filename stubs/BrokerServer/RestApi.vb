' Stands in for the broker's REST services (MServiceURL .../Mob/Service1.svc, MServiceURLAuth
' .../AuthenticateService/Service1.svc, MServiceURLJWT .../PreOrderMargin/Service1.svc): the
' JSON {head, body} requests the terminal posts and the replies its Custom classes read.
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Public Class RestApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property

    Public Shared Function Handle(ByVal method As String, ByVal text As String, ByVal headers As Specialized.NameValueCollection, ByVal cookies As List(Of String), ByRef status As Integer) As String
        Dim tok As JToken = If(text.Trim = "", New JObject, JToken.Parse(text))
        Dim req As JObject = If(TryCast(tok, JObject), New JObject)
        Dim b As JObject = If(TryCast(req("body"), JObject), req)
        Select Case method.ToLower
            Case "/v2/getdevicebindingstatus", "/getdevicebindingstatus" : Return DeviceBinding(b)
            Case "/v2/getotpforlogin", "/v1/getotpforlogin" : Return GetOtp(b)
            Case "/v2/loginviaotp", "/v1/loginviaotp" : Return LoginViaOtp(b, True, cookies)
            Case "/v1/loginviaotpwithoutcookie" : Return LoginViaOtp(b, False, cookies)
            Case "/validateqrcodeforlogin" : Return ValidateTotp(b)
            Case "/ttexelogin" : Return TTExeLogin(b)
            Case "/v4/setuserpin", "/v3/setuserpin" : Return SetPin(b)
            Case "/v1/userpinverificationwithclientcodegettoken", "/v2/userpinverificationwithclientc" : Return VerifyPin(b, cookies)
            Case "/v4/orderrequest" : Return OrderRequest(b)
            Case "/v1/positionconversion" : Return PositionConversion(b)
            Case "/v1/getvttorder" : Return VttOrders(b)
            Case "/v10/netpositionnetwise", "/v7/netpositiondaywise" : Return NetPositions(b, method.ToLower.StartsWith("/v10"))
            Case "/v2/preordmargincalculation", "/v1/preordmargincalculation" : Return PreOrderMargin(b)
            Case "/marketstatus" : Return MarketStatus()
            Case "/getclienttoken" : Return ClientToken(b)
            Case "/authrequesttoken" : Return AuthRequestToken(b)
            Case "/downloadurl" : Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"URL", "http://127.0.0.1:" & HostPort(headers) & "/TTAvatar/Download/ExeVersion4/TradeStationMain.exe"}})
            Case "/v7/holding" : Return Holding(b)
            Case "/getdpholding" : Return DPHolding(b)
            Case "/v1/checkissliceenable"
                ' slicing is offered for F&O contracts, above the exchange's freeze of 20 lots
                Dim sc As DataRow = D.FindScrip(S(b, "Exch"), S(b, "ExchType"), CLng(Val(S(b, "ScripCode"))))
                Dim fo As Boolean = sc IsNot Nothing AndAlso CStr(sc("ExchType")) <> "C"
                Return Reply(0, New JObject From {{"status", 0}, {"Message", "Success"}, {"SliceEnable", If(fo, "Y", "N")}, {"Qtylimit", If(fo, 20 * CInt(sc("MktLot")), 0)}, {"Slot", If(fo, "20", "")}})
            Case "/v2/smoorderrequest" : Return SmoOrder(b)
            Case "/v1/modifysmoorder" : Return ModifySmoOrder(b)
            Case "/v1/bulkorderrequest"
                Dim a As New JArray
                For Each o As JObject In If(TryCast(b("OrderRequestData"), JArray), New JArray)
                    a.Add(JObject.Parse(OrderRequest(o))("body"))
                Next
                Return Reply(0, New JObject From {{"Message", a.Count & " orders"}, {"OrderResponseData", a}})
            Case "/othercharges" : Return OtherCharges(b)
            Case "/getmarginplusstatus"
                Dim u As DataRow = D.FindUser(S(b, "ClientCode"))
                Dim mtf As Boolean = u IsNot Nothing AndAlso u.Table.Columns.Contains("MTF") AndAlso CStr(u("MTF") & "") = "Y"
                Return Reply(0, New JObject From {{"MTFOpted", If(mtf, "YES", "NO")}, {"Status", If(u Is Nothing, 1, 0)}, {"Message", If(u Is Nothing, "Invalid client", "Success")}, {"UpdatedDate", Now.Date}, {"DeactivationInProgress", False}})
            Case "/v1/clientloginrequest" : Return ClientLogin(If(tok.Type = JTokenType.String, CStr(tok), S(b, "ClientCode")), cookies)
            Case "/forgotpassword_otpgeneration" : Return ForgotOtp(b)
            Case "/forgotpassword_otpauthentication" : Return ForgotOtpCheck(b)
            Case "/forgotpassword_changepassword" : Return ForgotChange(b)
            Case "/getclientsite" : Return ClientSite(If(tok.Type = JTokenType.String, New JObject From {{"ClientCode", CStr(tok)}}, b))
        End Select
        status = 404
        Return Reply(1, New JObject From {{"Status", 1}, {"Message", "No such method " & method}})
    End Function

    Private Shared Function HostPort(ByVal headers As Specialized.NameValueCollection) As String
        Dim h As String = headers("Host")
        Return If(h IsNot Nothing AndAlso h.Contains(":"), h.Substring(h.IndexOf(":"c) + 1), "80")
    End Function

    ''' <summary>Body first: the terminal reads the reply into a DataSet whose Tables(0) must be the body.</summary>
    Public Shared Function Reply(ByVal headStatus As Integer, ByVal body As JObject) As String
        Dim o As New JObject From {{"body", body}, {"head", New JObject From {{"responseCode", "5PSTUB"}, {"status", CStr(headStatus)}, {"statusDescription", If(headStatus = 0, "Success", "Failure")}}}}
        Return JsonOut(o)
    End Function

    Public Shared Function JsonOut(ByVal o As JToken) As String
        Return JsonConvert.SerializeObject(o, New JsonSerializerSettings With {.DateFormatHandling = DateFormatHandling.MicrosoftDateFormat, .DateTimeZoneHandling = DateTimeZoneHandling.Utc})
    End Function

    Private Shared Function S(ByVal o As JObject, ByVal name As String) As String
        Dim t As JToken = o(name)
        Return If(t Is Nothing OrElse t.Type = JTokenType.Null, "", CStr(t))
    End Function

    ''' <summary>MySecurity.Encrypt of the terminal (Rijndael, its own key and IV), Base64 on the wire.</summary>
    Public Shared Function Decrypt(ByVal b64 As String) As String
        Try
            Dim key() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
            Dim iv() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
            Using r As New StreamReader(New CryptoStream(New MemoryStream(Convert.FromBase64String(b64)), New RijndaelManaged().CreateDecryptor(key, iv), CryptoStreamMode.Read))
                Return r.ReadToEnd
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "login"
    Private Shared Function DeviceBinding(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "LoginId"))
        If u Is Nothing Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Invalid login ID"}})
        Dim pin As Boolean = D.GetPin(CStr(u("LoginId"))) <> ""
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"AuthenticationType", If(pin, "MPI", "")}, {"IsDeviceBinded", If(pin, "Y", "N")},
                     {"NoOfDeviceBinded", If(pin, "1", "0")}, {"twoFA", CStr(u("TwoFA"))}, {"IsTOTPEnabled", If(CStr(u("TOTPSecret") & "") <> "", "Y", "N")}})
    End Function

    Private Shared Function GetOtp(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "LoginId"))
        If u Is Nothing Then Return JsonOut(New JObject From {{"Status", "1"}, {"Message", "Invalid login ID"}})
        D.NewOtp(u)
        Dim mob As String = CStr(u("Mobile"))
        Return JsonOut(New JObject From {{"Status", "0"}, {"Message", "OTP sent to mobile XXXXXX" & mob.Substring(mob.Length - 4)}, {"AlertMessage", ""}, {"ClientCode", CStr(u("LoginId"))},
                       {"MobileNumber", mob}, {"EmailID", CStr(u("Email"))}, {"ResendOTPCountsLeft", "3"}, {"ResendOTPAfter", "00:00:30"}, {"OTPExpiryDateTime", Now.AddMinutes(5)}})
    End Function

    ''' <summary>The login reply body (LoginViaOTPResBodyV2 and the columns OnLoginDone reads), with
    ''' the user's role (1 client, 2 dealer, 3 manager) from his Role in users.csv, his login before
    ''' this one, his running-account consent (column RunningAuth) and whether the site holds a newer
    ''' terminal than the version his login sent.
    ''' CheckSum comes first and is empty when unused: the terminal's row merge matches on it.</summary>
    Public Shared Function LoginBody(ByVal u As DataRow, ByVal checkSum As String, Optional ByVal version As String = "") As JObject
        Dim client As Boolean = CInt(u("ClientType")) = 1
        Return New JObject From {{"CheckSum", checkSum}, {"Status", 0}, {"ServerDt", Now}, {"ClientType", CInt(u("ClientType"))}, {"UserRole", Array.IndexOf({"Client", "Dealer", "Manager"}, CStr(u("Role"))) + 1}, {"LastLogin", ""},
            {"TCPBcastLocalIP", "127.0.0.1"}, {"TCPBcastPublicIP", "127.0.0.1"}, {"TCPBCastPort", 9001}, {"UDPBcastIP", "239.1.1.1"}, {"UDPBCastPort", 9003},
            {"InteractiveLocalIP", "127.0.0.1"}, {"InteractivePublicIP", "127.0.0.1"}, {"InteractivePort", 9002}, {"Message", "Login successful"},
            {"LastPasswordModify", Now.Date.AddDays(-30)}, {"LastAccessedTime", D.LastLogin(CStr(u("LoginId")))}, {"CleareDt", Now.Date}, {"VersionChanged", VersionChanged(version, "TradeStationMain.exe")},
            {"IsPLMDefined", "0"}, {"IsPLM", "0"}, {"IsIDBound", "0"}, {"IsIDBound2", "0"}, {"PLMsAllowed", 0}, {"BulkOrderAllowed", 1}, {"RunningAuthorization", If(u.Table.Columns.Contains("RunningAuth") AndAlso CStr(u("RunningAuth") & "") = "N", "N", "Y")},
            {"OTPCredentialID", ""}, {"ClientName", CStr(u("Name"))}, {"EmailId", CStr(u("Email"))}, {"MobileNumber", CStr(u("Mobile"))}, {"PasswordChangeFlag", 0},
            {"PasswordChangeMessage", ""}, {"ClientCode", CStr(u("LoginId"))}, {"AllowNseCash", "Y"}, {"AllowNseDeriv", "Y"}, {"AllowBseCash", "Y"}, {"AllowMCXComm", "Y"},
            {"AllowNSEL", "N"}, {"AllowNSECurrency", "Y"}, {"AllowNseMF", "Y"}, {"AllowBseMF", "Y"}, {"AllowMcxSx", "N"}, {"AllowNseComm", "N"}, {"AllowBseDeriv", "Y"},
            {"IsOnlyMF", "N"}, {"DemoTrial", "N"}, {"POAStatus", "Y"}, {"CommodityEnabled", "Y"}, {"DPInfoAvailable", "Y"}, {"PGCharges", 0}, {"CustomerType", If(client, "BASIC", "DEALER")},
            {"DirectMFCharges", 0}, {"ReferralBenefits", 0}, {"SecKey", ""}, {"SASToken", ""}, {"BaseURLZalbevanMob", ""}, {"BaseURLZalbevanTrade", ""},
            {"BaseURLWebsocket", ""}, {"BaseURLZalbevanBhau", ""}, {"BaseURLZalbevanJan", ""}}
    End Function

    ''' <summary>1 when the download site holds a newer build of the program (www/TTAvatar/Download/ExeVersion4/,
    ''' as /DownloadURL and GetDownloadURL_New point there) than the version its login sent, else 0.</summary>
    Public Shared Function VersionChanged(ByVal sent As String, ByVal exe As String) As Integer
        Dim f As String = Path.Combine(D.DataDir, "www", "TTAvatar", "Download", "ExeVersion4", exe)
        Dim have As Version = Nothing
        If Not File.Exists(f) OrElse Not Version.TryParse(sent.Trim, have) Then Return 0
        ' a product version sent as 1.0.1 is the build 1.0.1.0
        Return If(Reflection.AssemblyName.GetAssemblyName(f).Version > New Version(have.Major, have.Minor, Math.Max(have.Build, 0), Math.Max(have.Revision, 0)), 1, 0)
    End Function

    Private Shared Sub SessionCookies(ByVal u As DataRow, ByVal cookies As List(Of String))
        Dim token As String = D.OpenSession(u)
        ' one header that both of the terminal's parsers read: split on "," (OTP screens) or on blanks (ClientCookies)
        cookies.Add("5paisacookie=" & token & "; ")
        cookies.Add("JwtToken=" & token.Substring(0, 16) & "." & CStr(u("LoginId")) & ";")
    End Sub

    Private Shared Function LoginViaOtp(ByVal b As JObject, ByVal withDob As Boolean, ByVal cookies As List(Of String)) As String
        Dim u As DataRow = D.FindUser(S(b, "LoginId"))
        Dim fail As String = Nothing
        If u Is Nothing Then
            fail = "Invalid login ID"
        ElseIf Not D.CheckOtp(u, S(b, "OTP")) Then
            fail = "Invalid or expired OTP"
        ElseIf withDob AndAlso (S(b, "DOB") <> "" OrElse CStr(u("TwoFA")) = "N") AndAlso Decrypt(S(b, "DOB")) <> CStr(u("DOB")) Then
            fail = "Invalid date of birth"
        End If
        If fail IsNot Nothing Then Return Reply(0, New JObject From {{"CheckSum", ""}, {"Status", 1}, {"Message", fail}})
        SessionCookies(u, cookies)
        D.NoteLogin(CStr(u("LoginId")))
        Dim sum As String = ""
        If Not withDob Then
            Using sha As SHA256 = SHA256.Create
                sum = String.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes("CROSSVERIFY|" & CStr(u("LoginId")).ToUpper & "|0|" & S(b, "OTP"))).Select(Function(x) x.ToString("x2")))
            End Using
        End If
        Dim body As JObject = LoginBody(u, sum, S(b, "VersionNo"))
        body("MTFQty") = 0 : body("HaveHolding") = If(D.Holdings.Select("ClientCode='" & CStr(u("LoginId")).Replace("'", "''") & "'").Length > 0, "Y", "N")
        Return Reply(0, body)
    End Function

    Private Shared Function ValidateTotp(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "LoginId"))
        If u Is Nothing OrElse Not D.CheckTotp(u, S(b, "OTP")) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Invalid TOTP"}, {"IsValidOTP", False}})
        D.OpenSession(u)
        D.NoteLogin(CStr(u("LoginId")))
        Dim body As JObject = LoginBody(u, "", S(b, "VersionNo"))
        body("IsValidOTP") = True
        Return Reply(0, body)
    End Function

    ''' <summary>The terminal's profile part of the login (TTExeLoginRes), flat.</summary>
    Private Shared Function TTExeLogin(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "ClientCode"))
        If u Is Nothing OrElse Not D.HasSession(CStr(u("LoginId"))) Then Return JsonOut(New JObject From {{"Status", "1"}, {"Msg", "Session expired, please login again"}})
        Return ProfileJson(u)
    End Function

    ' users told of this run's index master (built from what the feed plays) at their login
    Private Shared ReadOnly m_IndicesTold As New HashSet(Of String)

    Public Shared Function ProfileJson(ByVal u As DataRow) As String
        Dim newIndices As Boolean, last As Date = D.LastLogin(CStr(u("LoginId")))
        SyncLock m_IndicesTold
            newIndices = m_IndicesTold.Add(CStr(u("LoginId")))
        End SyncLock
        Return JsonOut(New JObject From {{"UserDescription", CStr(u("Role"))}, {"Status", "0"}, {"Msg", "Welcome " & CStr(u("Name")) & If(last.Year > 1980, ", last login " & last.ToString("dd-MMM-yyyy HH:mm"), "")},
            {"AllowNCDEX", "N"}, {"AllowBSEFO", "Y"}, {"IsRegiteredForTM", "Y"}, {"IsCommIntraAllowed", "Y"}, {"IsRegiteredForTMDR", "Y"}, {"IsRegiteredForTMCurr", "Y"},
            {"PassChangeFlag", "0"}, {"PassChangeMessage", ""}, {"BSECashViewRights", "Y"}, {"NSECashViewRights", "Y"}, {"NSEFOViewRights", "Y"}, {"BSEFOViewRights", "Y"},
            {"IsChangeInIndice", If(newIndices, "Y", "N")}, {"IsOIClient", "N"}, {"Category", "A"}, {"MCXCommViewRights", "Y"}, {"BSECurrViewRights", "Y"}, {"NSECurrViewRights", "Y"}})
    End Function

    Private Shared Function SetPin(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "ClientCode"))
        Dim pin As String = Decrypt(S(b, "Pin"))
        If u Is Nothing OrElse Not D.HasSession(CStr(u("LoginId"))) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Please verify the OTP first"}})
        If pin Is Nothing OrElse pin.Length <> 6 OrElse Not pin.All(AddressOf Char.IsDigit) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "PIN must be 6 digits"}})
        D.SetPin(CStr(u("LoginId")), pin)
        Program.Log("PIN set for " & CStr(u("LoginId")))
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "PIN set successfully"}, {"SetTime", Now}})
    End Function

    Private Shared Function VerifyPin(ByVal b As JObject, ByVal cookies As List(Of String)) As String
        Dim u As DataRow = D.FindUser(S(b, "ClientCode"))
        Dim pin As String = Decrypt(S(b, "Pin"))
        If u Is Nothing OrElse D.GetPin(CStr(u("LoginId"))) = "" OrElse D.GetPin(CStr(u("LoginId"))) <> pin Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Invalid PIN"}})
        SessionCookies(u, cookies)
        Dim body As JObject = LoginBody(u, "")
        body("LastloginDate") = D.LastLogin(CStr(u("LoginId"))) : body("AttemptMPINCountLeft") = "3"
        Return Reply(0, body)
    End Function
#End Region

#Region "orders and account"
    ''' <summary>Place (P), modify (M) or cancel (C) of OrderReqV2; the reply is OrderV2Res.</summary>
    Private Shared Function OrderRequest(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) AndAlso Not D.HasSession(S(b, "OrderRequesterCode")) Then Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim msg As String = ""
        Dim orderFor As String = S(b, "OrderFor").ToUpper
        Dim o As DataRow = D.PlaceOrder(client, S(b, "OrderRequesterCode"), orderFor, S(b, "Exchange"), S(b, "ExchangeType"), CLng(Val(S(b, "ScripCode"))), S(b, "OrderType"),
                                        CInt(Val(S(b, "Qty"))), CInt(Val(S(b, "DisQty"))), CDec(Val(S(b, "Price"))), S(b, "AtMarket").ToLower = "true", S(b, "IsStopLossOrder").ToLower = "true",
                                        CDec(Val(S(b, "StopLossPrice"))), S(b, "IsIntraday").ToLower = "true", CInt(Val(S(b, "OrderID"))), S(b, "RemoteOrderID"), S(b, "ExchOrderID"), CInt(Val(S(b, "iOrderValidity"))), msg,
                                        S(b, "AHPlaced"), S(b, "MTFFlag"), S(b, "ValidTillDate"))
        Dim ok As Boolean = o IsNot Nothing AndAlso If(orderFor = "P", Not CStr(o("Status")).StartsWith("Rejected"), msg = "Order modified" OrElse msg = "Order cancelled")
        Dim m() As Decimal = D.Margin(client)
        Return Reply(0, New JObject From {{"ClientCode", client}, {"LocalOrderID", CInt(Val(S(b, "OrderID")))}, {"BrokerOrderID", If(o Is Nothing, 0, CInt(o("BrokerOrderId")))},
            {"ExchOrderID", If(o Is Nothing, "0", CStr(o("ExchOrderId")))}, {"ExchType", S(b, "ExchangeType")}, {"Exch", S(b, "Exchange")}, {"RMSResponseCode", If(ok, 0, -1)},
            {"Status", If(ok, 0, -1)}, {"Message", msg}, {"Time", Now}, {"ScripCode", CInt(Val(S(b, "ScripCode")))}, {"AvlbMgn", m(2)}, {"AddReqMgn", 0}})
    End Function

    ''' <summary>Bracket (OrderFor S) or cover (C) order: the entry order, then its stop-loss leg
    ''' and (bracket only) its profit leg on the other side, as intraday orders of the book valid for the day.
    ''' RequestType M/C changes or cancels the entry order. The reply is SMOOrderResponcev1.</summary>
    Private Shared Function SmoOrder(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) AndAlso Not D.HasSession(S(b, "OrderRequesterCode")) Then Return Reply(1, New JObject From {{"RMSStatus", -1}, {"Message", "Session expired"}})
        Dim exch As String = S(b, "Exch"), exchType As String = S(b, "ExchType"), code As Long = CLng(Val(S(b, "ScripCode")))
        Dim bs As String = Left(S(b, "BuySell").ToUpper, 1), other As String = If(bs = "B", "S", "B")
        Dim qty As Integer = CInt(Val(S(b, "Qty"))), rt As String = If(S(b, "RequestType") = "", "P", S(b, "RequestType").ToUpper)
        Dim msg As String = "", slMsg As String = "", profitMsg As String = "", day As String = Today.ToString("yyyy-MM-dd")
        Dim entry As DataRow = D.PlaceOrder(client, S(b, "OrderRequesterCode"), rt, exch, exchType, code, bs, qty, CInt(Val(S(b, "DisQty"))), CDec(Val(S(b, "LimitPriceInitialOrder"))),
                                            S(b, "AtMarket").ToLower = "true", CDec(Val(S(b, "TriggerPriceInitialOrder"))) > 0, CDec(Val(S(b, "TriggerPriceInitialOrder"))), True, CInt(Val(S(b, "LocalOrderIDNormal"))), S(b, "UniqueOrderIDNormal"), S(b, "ExchOrderId"), 0, msg, validUpTo:=day)
        Dim ok As Boolean = msg = "Order placed" OrElse msg = "Order modified" OrElse msg = "Order cancelled"
        Dim sl As DataRow = Nothing, profit As DataRow = Nothing
        If ok AndAlso rt = "P" Then
            sl = D.PlaceOrder(client, S(b, "OrderRequesterCode"), "P", exch, exchType, code, other, qty, 0, CDec(Val(S(b, "LimitPriceForSL"))), CDec(Val(S(b, "LimitPriceForSL"))) = 0, True, CDec(Val(S(b, "TriggerPriceForSL"))), True, CInt(Val(S(b, "LocalOrderIDSL"))), S(b, "UniqueOrderIDSL"), "", 0, slMsg, validUpTo:=day)
            If S(b, "OrderFor").ToUpper = "S" Then profit = D.PlaceOrder(client, S(b, "OrderRequesterCode"), "P", exch, exchType, code, other, qty, 0, CDec(Val(S(b, "LimitPriceProfitOrder"))), False, False, 0, True, CInt(Val(S(b, "LocalOrderIDLimit"))), S(b, "UniqueOrderIDLimit"), "", 0, profitMsg, validUpTo:=day)
        End If
        Return Reply(0, New JObject From {{"ClientCode", client}, {"Exch", exch}, {"ExchType", exchType}, {"RMSStatus", If(ok, 0, -1)}, {"RMSResponseCode", If(ok, 0, -1)}, {"Message", msg},
            {"LocalOrderIDNormal", CInt(Val(S(b, "LocalOrderIDNormal")))}, {"LocalOrderIDSL", CInt(Val(S(b, "LocalOrderIDSL")))}, {"LocalOrderIDProfit", CInt(Val(S(b, "LocalOrderIDLimit")))},
            {"BrokerOrderIDNormal", If(entry Is Nothing, 0, CInt(entry("BrokerOrderId")))}, {"BrokerOrderIDSL", If(sl Is Nothing, 0, CInt(sl("BrokerOrderId")))}, {"BrokerOrderIDProfit", If(profit Is Nothing, 0, CInt(profit("BrokerOrderId")))},
            {"ExchOrderID", If(entry Is Nothing, 0L, CLng(Val(entry("ExchOrderId"))))}, {"Time", CLng((Now - New Date(1980, 1, 1)).TotalSeconds)},
            {"FirstOrderPrice", CInt(Val(S(b, "LimitPriceInitialOrder")) * 100)}, {"SLOrderPrice", CInt(Val(S(b, "LimitPriceForSL")) * 100)}, {"SLOrderTriggerPrice", CInt(Val(S(b, "TriggerPriceForSL")) * 100)},
            {"ProfitPrice", CInt(Val(S(b, "LimitPriceProfitOrder")) * 100)}, {"TrailingSL", CInt(Val(S(b, "TrailingSL")))}})
    End Function

    ''' <summary>Modify (OrderFor M) or cancel (C) of one leg of a bracket/cover order, found by its
    ''' exchange order id; the reply is ModifySMOOrderRes.</summary>
    Private Shared Function ModifySmoOrder(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) AndAlso Not D.HasSession(S(b, "OrderRequesterCode")) Then Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim msg As String = ""
        Dim o As DataRow = D.PlaceOrder(client, S(b, "OrderRequesterCode"), S(b, "OrderFor").ToUpper, S(b, "Exchange"), S(b, "ExchangeType"), CLng(Val(S(b, "ScripCode"))), S(b, "OrderType"), CInt(Val(S(b, "Qty"))), 0,
                                        CDec(Val(S(b, "Price"))), S(b, "AtMarket").ToLower = "true", S(b, "IsStopLossOrder").ToLower = "true", CDec(Val(S(b, "StopLossPrice"))), True, CInt(Val(S(b, "OrderID"))), "", S(b, "ExchOrderID"), 0, msg, validUpTo:=Today.ToString("yyyy-MM-dd"))
        Dim ok As Boolean = msg = "Order modified" OrElse msg = "Order cancelled"
        Return Reply(0, New JObject From {{"ClientCode", client}, {"LocalOrderID", CInt(Val(S(b, "OrderID")))}, {"BrokerOrderID", If(o Is Nothing, 0, CInt(o("BrokerOrderId")))}, {"ExchOrderID", If(o Is Nothing, 0L, CLng(Val(o("ExchOrderId"))))},
            {"Exch", S(b, "Exchange")}, {"ExchType", S(b, "ExchangeType")}, {"RMSResponseCode", If(ok, 0, -1)}, {"Status", If(ok, 0, -1)}, {"Message", msg}, {"Time", Now}, {"ScripCode", CInt(Val(S(b, "ScripCode")))}})
    End Function

    ''' <summary>The brokerage calculator (OtherChargesRes, no head): brokerage 0.03% capped at 20
    ''' per side (cash delivery free), STT, exchange, SEBI, stamp duty and 18% GST on the turnover.</summary>
    Private Shared Function OtherCharges(ByVal b As JObject) As String
        Dim qty As Decimal = CDec(Val(S(b, "quantity"))), buy As Decimal = CDec(Val(S(b, "buyPrice"))), sell As Decimal = CDec(Val(S(b, "sellPrice")))
        Dim sc As DataRow = D.Scrips.Select("Exch='" & Left(S(b, "Exchange").ToUpper, 1).Replace("'", "") & "' AND ScripCode='" & CLng(Val(S(b, "ScripCode"))) & "'").FirstOrDefault
        Dim cash As Boolean = S(b, "product").ToUpper = "CASH"
        ' cash quantities are shares, derivative ones are lots
        Dim mult As Decimal = If(cash OrElse sc Is Nothing, 1D, CDec(sc("MktLot")) * If(CStr(sc("ExchType")) = "U", 1D, CDec(sc("Multiplier"))))
        Dim turnover As Decimal = qty * mult * (buy + sell)
        Dim delivery As Boolean = cash AndAlso Not S(b, "mode").ToUpper.StartsWith("I")
        Dim brokerage As Decimal = If(delivery, 0D, Math.Min(20D, qty * mult * buy * 0.0003D) + Math.Min(20D, qty * mult * sell * 0.0003D))
        Dim stt As Decimal = If(delivery, turnover * 0.001D, qty * mult * sell * 0.00025D)
        Dim exchCharge As Decimal = turnover * 0.0000297D, sebi As Decimal = turnover * 0.000001D
        Dim stamp As Decimal = qty * mult * buy * If(delivery, 0.00015D, 0.00003D)
        Dim gst As Decimal = (brokerage + exchCharge + sebi) * 0.18D
        Dim r As Func(Of Decimal, Decimal) = Function(x) Math.Round(x, 2)
        Return JsonOut(New JObject From {{"StatusCode", 200}, {"StatusMessage", "Success"}, {"data", New JArray From {New JObject From {{"Turnover", r(turnover)}, {"Brokerage", r(brokerage)}, {"STT", r(stt)},
            {"ExhangeTrnxCharge", r(exchCharge)}, {"ClearingCharges", 0}, {"StampDuty", r(stamp)}, {"GST", r(gst)}, {"SEBICharges", r(sebi)}, {"TotalCharges", r(brokerage + stt + exchCharge + sebi + stamp + gst)}}}}})
    End Function

    Private Shared Function PreOrderMargin(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        Dim requester As String = S(b, "OrderRequestorCode")
        If Not D.HasSession(client) AndAlso Not D.HasSession(requester) Then Return Reply(0, New JObject From {{"Status", 9}, {"Message", "Token expired"}})
        If Not D.MappedClients(requester).Contains(client) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Client " & client & " is not mapped to " & requester}})
        Dim sc As DataRow = D.FindScrip(S(b, "Exch"), S(b, "ExchType"), CLng(Val(S(b, "ScripCode"))))
        Dim price As Decimal = CDec(Val(S(b, "LimitRate")))
        If price = 0 AndAlso sc IsNot Nothing Then price = D.LastRate(S(b, "Exch"), S(b, "ExchType"), CLng(Val(S(b, "ScripCode"))))
        ' currency quantities come in units, the others' multiplier turns lots into units
        Dim need As Decimal = CDec(Val(S(b, "Volume"))) * price * If(sc Is Nothing OrElse S(b, "ExchType") = "U", 1D, CDec(sc("Multiplier")))
        Dim m() As Decimal = D.Margin(client)
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"ReqMargin", need}, {"AvlbMargin", m(2)}, {"AvlbMarginCash", m(2)}})
    End Function

    Private Shared Function MarketStatus() As String
        Dim a As New JArray
        For Each seg As String In {"NC", "ND", "NU", "BC", "BD", "BU", "MD"}
            Dim t As TimeSpan = Now.TimeOfDay
            Dim open As Boolean = Now.DayOfWeek <> DayOfWeek.Saturday AndAlso Now.DayOfWeek <> DayOfWeek.Sunday AndAlso t >= New TimeSpan(9, 15, 0) AndAlso
                t <= If(seg(0) = "M"c, New TimeSpan(23, 30, 0), If(seg(1) = "U"c, New TimeSpan(17, 0, 0), New TimeSpan(15, 30, 0)))
            a.Add(New JObject From {{"Exch", seg(0).ToString}, {"ExchType", seg(1).ToString}, {"ExchOpen", If(open, "Y", "N")}})
        Next
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"Data", a}})
    End Function

    ''' <summary>PositionConvertReq: NewQty of the client's day position moves from OldProduct to
    ''' NewProduct (D/I); the reply body carries Status and Message.</summary>
    Private Shared Function PositionConversion(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) AndAlso Not D.HasSession(S(b, "OrderRequesterCode")) Then Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim msg As String = D.ConvertPosition(client, S(b, "Exch"), S(b, "Exchtype"), CLng(Val(S(b, "ScripCode"))), S(b, "OldProduct").ToUpper, S(b, "NewProduct").ToUpper, S(b, "BuySell").ToUpper, CInt(Val(S(b, "NewQty"))))
        Return Reply(0, New JObject From {{"Status", If(msg = "Position converted", 0, 1)}, {"Message", msg}})
    End Function

    ''' <summary>NetPositionNetWiseV10Res / NetPositionDetailNetWiseV7Res: the client's positions of
    ''' the day per scrip and product, with the profit booked on the closed quantity and the
    ''' mark-to-market of the open one at the last price; net-wise, a delivery position starts from the
    ''' opening holding (holdings.csv), marked from the previous close. MTF (pay-later) positions come
    ''' apart, in MTFNetPositionDetail, without the holding.</summary>
    Private Shared Function NetPositions(ByVal b As JObject, ByVal netWise As Boolean) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) Then Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim a As New JArray, m As New JArray
        For Each r As DataRow In D.Positions(client).Rows
            Dim booked As Decimal = Math.Round(Math.Min(CDec(r("BuyQty")), CDec(r("SellQty"))) * (CDec(r("SellAvgRate")) - CDec(r("BuyAvgRate"))), 2)
            Dim mine As Func(Of DataRow, Boolean) = Function(x) CStr(x("ClientCode")) = client AndAlso CStr(x("Exch")) = CStr(r("Exch")) AndAlso CStr(x("ExchType")) = CStr(r("ExchType")) AndAlso CStr(x("ScripCode")) = CStr(r("ScripCode"))
            Dim mtf As Boolean = CStr(r("MTFFlag")) = "Y"
            Dim bod As Integer = If(netWise AndAlso CStr(r("delvIntra")) = "D" AndAlso Not mtf, D.Holdings.Rows.Cast(Of DataRow).Where(mine).Sum(Function(h) CInt(h("Qty"))), 0)
            Dim close As Decimal = D.HighLowClose(CStr(r("Exch")), CStr(r("ExchType")), CLng(r("ScripCode")))(2)
            Dim sc As DataRow = D.FindScrip(CStr(r("Exch")), CStr(r("ExchType")), CLng(r("ScripCode")))
            Call If(mtf, m, a).Add(New JObject From {{"MTFFLag", If(mtf, "Y", "N")}, {"Exch", CStr(r("Exch"))}, {"ExchType", CStr(r("ExchType"))}, {"ScripCode", CInt(r("ScripCode"))}, {"ScripName", CStr(r("ScripName"))},
                {"BuyQty", CInt(r("BuyQty"))}, {"BuyAvgRate", CDec(r("BuyAvgRate"))}, {"BuyValue", CDec(r("BuyValue"))}, {"SellQty", CInt(r("SellQty"))}, {"SellAvgRate", CDec(r("SellAvgRate"))},
                {"SellValue", CDec(r("SellValue"))}, {"NetQty", bod + CInt(r("NetQty"))}, {"BookedPL", booked}, {"LTP", CDec(r("LTP"))}, {"OrderFor", CStr(r("delvIntra"))}, {"BodQty", bod},
                {"PreviousClose", close}, {"MTOM", CDec(r("MTOM")) - booked + (CDec(r("LTP")) - close) * bod}, {"Multiplier", If(sc Is Nothing, 1D, CDec(sc("Multiplier")))}, {"AvgRate", 0}})
        Next
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"NetPositionDetail", a}, {"MTFNetPositionDetail", m}})
    End Function

    ''' <summary>GetVTTOrderRes: the client's orders that stay till a date or till cancelled
    ''' (validity GTD 1, GTC 2, VTD 5), each as its initial leg.</summary>
    Private Shared Function VttOrders(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        If Not D.HasSession(client) Then Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim a As New JArray
        SyncLock D.Lock
            For Each o As DataRow In D.Orders.Rows
                If CStr(o("ClientCode")) <> client OrElse o("OrderValidity") Is DBNull.Value OrElse Not {1, 2, 5}.Contains(CInt(o("OrderValidity"))) Then Continue For
                Dim st As String = CStr(o("Status"))
                a.Add(New JObject From {{"VTTOrderId", CStr(o("BrokerOrderId"))}, {"Exch", CStr(o("Exch"))}, {"ExchType", CStr(o("ExchType"))}, {"ScripCode", CInt(o("ScripCode"))}, {"Symbol", CStr(o("ScripName"))},
                    {"InitialLimitPrice", CDec(o("Rate"))}, {"StopLossLimitPrice", 0}, {"InitialTriggerPrice", CDec(o("SLTriggerRate"))}, {"StopLossTriggerPrice", 0}, {"ProfitLimitPrice", 0}, {"ProfitTriggerPrice", "0"},
                    {"IsInitialTriggered", If(CInt(o("TradedQty")) > 0, "Y", "N")}, {"IsSLTrigrered", "N"}, {"IsProfitTrigrered", "N"}, {"BuySell", If(CStr(o("BuySell")) = "B", "1", "2")}, {"MatchingCondition", ""},
                    {"Quantity", CInt(o("Qty"))}, {"InitialStatus", If(st = "Cancelled", "C", If(CStr(o("RequestType")) = "M", "M", "P"))}, {"SLStatus", "N"}, {"ProfitStatus", "N"}, {"CreatedOn", CDate(o("LocalOrderTime"))},
                    {"InitialTriggerTime", CDate(o("BrokerOrderTime"))}, {"SLTriggerTime", CDate(o("BrokerOrderTime"))}, {"ProfitTriggerTime", CDate(o("BrokerOrderTime"))},
                    {"InitialOrderStatus", st}, {"SLOrderStatus", ""}, {"ProfitOrderStatus", ""}})
            Next
        End SyncLock
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"ClientCode", client}, {"VTTOrderData", a}})
    End Function

    ''' <summary>The order core's GET .../Core/Order/V2/OrderHistory/{client}/{exch}/{type}/{exchOrderId}
    ''' (OrderHistoryV2Res): every state the order went through, newest first.</summary>
    Public Shared Function OrderHistory(ByVal pathText As String, ByRef status As Integer) As String
        Dim p() As String = pathText.Split("/"c).Reverse.Take(4).Reverse.ToArray
        Dim client As String = p(0).ToUpper
        If Not D.HasSession(client) Then status = 401 : Return Reply(1, New JObject From {{"Status", 1}, {"Message", "Session expired"}})
        Dim a As New JArray
        SyncLock D.Lock
            Dim states As List(Of DataRow) = D.History.Rows.Cast(Of DataRow).Where(Function(o) CStr(o("ClientCode")) = client AndAlso CStr(o("Exch")) = p(1) AndAlso CStr(o("ExchType")) = p(2) AndAlso CStr(o("ExchOrderId")) = p(3)).ToList
            states.Reverse()
            For Each o As DataRow In states
                a.Add(New JObject From {{"RequestType", CStr(o("RequestType"))}, {"BrokerOrderId", CInt(o("BrokerOrderId"))}, {"BrokerOrderTime", CDate(o("BrokerOrderTime"))}, {"Exch", CStr(o("Exch"))},
                    {"ExchType", CStr(o("ExchType"))}, {"ScripCode", CInt(o("ScripCode"))}, {"ScripName", CStr(o("ScripName"))}, {"BuySell", CStr(o("BuySell"))}, {"Qty", CInt(o("Qty"))}, {"Rate", CDec(o("Rate"))},
                    {"AtMarket", CStr(o("AtMarket"))}, {"WithSL", CStr(o("WithSL"))}, {"SLTriggerRate", CDec(o("SLTriggerRate"))}, {"SLTriggered", CStr(o("SLTriggered"))}, {"ExchOrderID", CLng(o("ExchOrderId"))},
                    {"ExchOrderTime", New Date(1980, 1, 1).AddSeconds(CInt(o("ExchOrderTime")))}, {"OrderStatus", CStr(o("Status"))}, {"AfterHours", CStr(o("AfterHours"))}, {"AHProcess", CStr(o("AHProcess"))},
                    {"OldorderQty", CInt(o("OldOrderQty"))}, {"TradedQty", CInt(o("TradedQty"))}, {"PendingQty", CInt(o("PendingQty"))}, {"OrderRequesterCode", CStr(o("OrderRequesterCode") & "")},
                    {"DisClosedQty", CInt(o("DisclosedQty"))}, {"TerminalId", CInt(o("TerminalId"))}, {"DelvIntra", CStr(o("OrderFor"))}, {"OrderValidity", CInt(o("OrderValidity"))}, {"OrderValidUpto", ""},
                    {"Reason", CStr(o("Reason") & "")}, {"SMOSLLimitRate", CDec(o("SMOSLLimitRate"))}, {"SMOSLTriggerRate", CDec(o("SMOSLTriggerRate"))}, {"SMOProfitRate", CDec(o("SMOProfitRate"))},
                    {"SMOTrailingSL", CDec(o("SMOTrailingSL"))}, {"IsMTF", CStr(o("MTFFlag"))}})
            Next
        End SyncLock
        Return Reply(0, New JObject From {{"Status", If(a.Count = 0, 1, 0)}, {"Message", If(a.Count = 0, "No history for this order", "Success")}, {"OrderHistoryDetails", a}})
    End Function

    Private Shared Function ClientToken(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode")
        If Not D.HasSession(client) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Session expired"}, {"Token", ""}})
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"Token", Guid.NewGuid.ToString("N")}})
    End Function

    ''' <summary>WebAPIUrl5P's one-time token (request code 5PRPAT01) with which the terminal opens the
    ''' broker's mutual-fund or SIP site for a client in session.</summary>
    Private Shared Function AuthRequestToken(ByVal b As JObject) As String
        Dim client As String = S(b, "clientcode")
        If Not D.HasSession(client) Then Return Reply(0, New JObject From {{"Status", 1}, {"Message", "Session expired"}, {"Token", ""}})
        Dim token As String = Guid.NewGuid.ToString("N")
        Program.Log("sign-in token for " & client & " on " & S(b, "product") & ": " & token)
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"Token", token}})
    End Function

    Private Shared Function Holding(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        Dim a As New JArray
        For Each h As DataRow In D.Holdings.Rows
            If CStr(h("ClientCode")) <> client Then Continue For
            Dim sc As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            Dim q As Integer = D.HeldQty(client, CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            a.Add(New JObject From {{"Exch", CStr(h("Exch"))}, {"ExchType", CStr(h("ExchType"))}, {"NseCode", If(CStr(h("Exch")) = "N", CInt(h("ScripCode")), 0)}, {"BseCode", If(CStr(h("Exch")) = "B", CInt(h("ScripCode")), 0)},
                {"Symbol", If(sc Is Nothing, "", CStr(sc("Name")))}, {"FullName", If(sc Is Nothing, "", CStr(sc("FullName")))}, {"Quantity", q}, {"CurrentPrice", D.LastRate(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))},
                {"PoolQty", 0}, {"DPQty", q}, {"POASigned", "Y"}, {"ScripMultiplier", 1}, {"UniqueKey", CStr(h("ScripCode"))}, {"AvgRate", CDec(Val(h("AvgRate")))}, {"PledgeQty", 0},
                {"TotalQty", q}, {"UnsettledQty", 0}, {"Category", "A"}, {"MarginPledge", 0}, {"MTFPledge", 0}, {"MTFQty", 0}})
        Next
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"CacheTime", 0}, {"Data", a}})
    End Function

    Private Shared Function DPHolding(ByVal b As JObject) As String
        Dim client As String = S(b, "ClientCode").ToUpper
        Dim a As New JArray
        For Each h As DataRow In D.Holdings.Rows
            If CStr(h("ClientCode")) <> client Then Continue For
            Dim sc As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            Dim q As Integer = D.HeldQty(client, CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            a.Add(New JObject From {{"ScripName", If(sc Is Nothing, "", CStr(sc("Name")))}, {"ISIN", If(sc Is Nothing, "", CStr(sc("ISIN")))}, {"PayinQty", q}, {"MarginQty", q},
                {"Rate", D.LastRate(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))}, {"Category", "A"}})
        Next
        Return Reply(0, New JObject From {{"Status", 0}, {"Message", "Success"}, {"Data", a}, {"NoOfTimeTrans", "0"}})
    End Function

    ''' <summary>Site (session prefix) of each client code asked for, for a dealer's cookie per client.</summary>
    Private Shared Function ClientSite(ByVal b As JObject) As String
        Dim a As New JArray
        For Each c As String In S(b, "ClientCode").Split(","c)
            Dim u As DataRow = D.FindUser(c)
            If u IsNot Nothing Then a.Add(New JObject From {{"ClientCode", CStr(u("LoginId"))}, {"Site", "|127.0.0.1"}})
        Next
        Return Reply(0, New JObject From {{"lstClientSite", a}, {"Status", If(a.Count = 0, 1, 0)}, {"Message", If(a.Count = 0, "Invalid client", "Success")}})
    End Function

    ''' <summary>A dealer's session for one of his clients (ClientLoginResponseV1, flat, with cookies).</summary>
    Private Shared Function ClientLogin(ByVal client As String, ByVal cookies As List(Of String)) As String
        Dim u As DataRow = D.FindUser(client)
        If u Is Nothing OrElse Not D.HasSession(CStr(u("LoginId"))) Then Return JsonOut(New JObject From {{"Success", 1}, {"Msg", "Not authorised for this client"}})
        SessionCookies(u, cookies)
        Dim j As JObject = LoginBody(u, "")
        j.Remove("CheckSum") : j.Remove("Status")
        j.AddFirst(New JProperty("Success", 0))
        j("Msg") = "Login successful" : j("RunningAuthorization") = 1
        Return JsonOut(j)
    End Function

#End Region
#Region "forgot password (frmForgotPassword): e-mail, one-time code, new password"
    Private Shared Function ForgotOtp(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "EmailAddress"))
        If u Is Nothing Then Return JsonOut(New JObject From {{"Status", 1}, {"Message", "This e-mail ID is not registered"}})
        D.NewOtp(u)
        Return JsonOut(New JObject From {{"Status", 0}, {"Message", "OTP sent to " & CStr(u("Email"))}})
    End Function

    Private Shared Function ForgotOtpCheck(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(S(b, "EmailAddress"))
        If u Is Nothing OrElse Not D.CheckOtp(u, S(b, "Token"), False) Then Return JsonOut(New JObject From {{"Status", 1}, {"Message", "Invalid or expired OTP"}})
        Return JsonOut(New JObject From {{"Status", 0}, {"Message", "OTP verified, please set the new password"}})
    End Function

    ''' <summary>E-mail ID and new password come Rijndael-encrypted (Module1.Encrypt) in Base64.</summary>
    Private Shared Function ForgotChange(ByVal b As JObject) As String
        Dim u As DataRow = D.FindUser(Decrypt(S(b, "EmailID")))
        Dim pw As String = Decrypt(S(b, "NewPassword"))
        If u Is Nothing OrElse Not D.CheckOtp(u, S(b, "OTP"), True) Then Return JsonOut(New JObject From {{"Status", 1}, {"Message", "Invalid or expired OTP"}})
        If pw Is Nothing OrElse pw.Length < 8 OrElse pw.Length > 12 OrElse Not pw.Any(AddressOf Char.IsDigit) OrElse Not pw.Any(AddressOf Char.IsLetter) Then Return JsonOut(New JObject From {{"Status", 1}, {"Message", "Password must be 8 to 12 characters with a letter and a digit"}})
        SyncLock D.Lock
            u("Password") = pw
            D.WriteCsv("users.csv", D.Users)
        End SyncLock
        Program.Log("password reset for " & CStr(u("LoginId")))
        Return JsonOut(New JObject From {{"Status", 0}, {"Message", "Your password has been changed"}})
    End Function
#End Region
End Class

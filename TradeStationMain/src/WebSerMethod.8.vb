' Handles the client's session and service calls. A JSON HTTP API is used to log in, and the
' returned cookies are kept in shared module state (CookieToken, CookieTokenJWT, the
' g_AuthTokenValue strings and LastTokenReq). Later calls attach those cookies to SOAP proxies and
' to JSON requests, so for client users UserloginForOrderRequest has to run before the others.
' Non-client users instead look up a per-client token in clientReturnSite after CheckClientlist
' has been called for that code. GetToken rebuilds the JWT container, and MarginRequired calls it
' once on a status 9 reply before retrying; exceptions are passed to ErrorLog rather than raised.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Web.Script.Serialization
Imports System.Reflection

Partial Module WebSerMethod

    ''' <summary>
    ''' Runs when the asynchronous commodity-holding SOAP call finishes. It parses the XML reply
    ''' into a DataSet and hands it on only when the first table is named "Holding" and has rows.
    ''' </summary>
    Private Sub webRefReports_Holdingcomm_xmlCompleted(sender As Object, e As RealReports.Holdingcomm_xmlCompletedEventArgs) Handles webRefReports.Holdingcomm_xmlCompleted
        ' Every path that reaches an outcome sets doneit, so the Finally block can tell the report
        ' form to stop waiting for holdings.
        Dim doneit As Boolean = False
        Try
            Dim ds As New DataSet
            Dim equityreply As String

            equityreply = e.Result.OuterXml
            Dim stringReader As New StringReader(equityreply)
            Dim xmlreader As New XmlTextReader(stringReader)
            ' ReadXml builds its tables from the XML element structure. A reply without holding
            ' elements yields no table or a different first table, and the checks below send both
            ' cases to the "no holding" message.
            ds.ReadXml(xmlreader)
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                ' Or evaluates both sides, so either a different first table name or zero rows
                ' counts as no holding.
                If ds.Tables(0).TableName <> "Holding" Or ds.Tables(0).Rows.Count = 0 Then
                    doneit = True
                    frmMDI.WriteSys("No holding in commodity for this ID.", False, False)
                Else
                    frmMDI.WriteSys("Commodity holding detail download complete.", False, False)
                    Receiver.Handel_CommHoldingResponseWeb(ds)
                    doneit = True
                End If
            Else
                doneit = True
                frmMDI.WriteSys("No holding in commodity for this ID", False, False)
            End If
            ' Exit Sub inside Try still runs Finally, so the wait status is also set after a
            ' successful parse.
            Exit Sub
        Catch ex As TargetInvocationException
            doneit = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            doneit = True
            ErrorLog(ex.StackTrace, ex.ToString)
            Exit Sub
        Finally
            ' fReports can be Nothing when the report form is not open, and the guard skips the
            ' status update in that case.
            If doneit = True AndAlso fReports IsNot Nothing Then
                fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends an empty POST to MarketStatus with the existing session cookie. A status of 0 in both
    ''' head and body is taken as proof the session is alive, and it stamps LastTokenReq.
    ''' </summary>
    Public Sub GetMarketStatus()
        'MARKET STATUS REQUEST 
        Dim myResData As New DataSet ' use to fetch login res
        Try
            ' This sets the process-wide protocol list before the request is created; every HTTP
            ' method here repeats the same assignment.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
            Dim req As HttpWebRequest = HttpWebRequest.Create(MServiceURL & "/MarketStatus")

            req.Headers.Clear()
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & MUserID)
            req.Headers.Add("Password:" & MPassword)
            req.CookieContainer = CookieToken

            ' The body is zero bytes, so ContentLength is 0, but the request stream is still
            ' opened and closed before GetResponse.
            Dim data As Byte() = New UTF8Encoding().GetBytes("")
            req.ContentLength = data.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Dim httpres As HttpWebResponse = req.GetResponse()

            Using reader = New StreamReader(httpres.GetResponseStream())
                Dim res As String = reader.ReadToEnd()

                Dim objJson As New JavaScriptSerializer
                Dim LoginDetail As Custom.MarketStatusRes = objJson.Deserialize(Of Custom.MarketStatusRes)(res)
                ' Any status other than 0 in head or body falls through silently, with no log
                ' entry and no change to LastTokenReq.
                If Not LoginDetail Is Nothing AndAlso LoginDetail.head.status = 0 AndAlso LoginDetail.body.Status = 0 Then
                    frmMDI.WriteSys("Session Connected", False, False)
                    UserActionLog("WebSerMethod", "GetMarketStatus", "Session Connected")
                    LastTokenReq = Now()
                End If
            End Using
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Logs in with the stored login details and captures two cookies from the reply. The session
    ''' cookie goes into CookieToken and the JwtToken cookie into CookieTokenJWT. Their raw values
    ''' also go into the global token strings read by the cookie helpers and MarginRequired.
    ''' </summary>
    Public Sub UserloginForOrderRequest()
        ' New containers are made on each call, so a failed login leaves the previous CookieToken
        ' and CookieTokenJWT in place.
        Dim TempCJwt As CookieContainer = New CookieContainer()
        Dim CTResWeb As CookieContainer = New CookieContainer()
        Try
            Dim bEncoding As New UTF8Encoding()
            Dim ClientCode As String

            ' The login identifier is either the client code or the email id, depending on login
            ' mode, and either value is sent in the Email_id field.
            If AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.ClientCode Then
                ClientCode = GlobalParam.stLogin.ClientCode.Trim
            Else
                ClientCode = GlobalParam.stLogin.EmailID.Trim
            End If

            Dim sPassword As String = GlobalParam.stLogin.Password
            Dim sMy2PIN As String = GlobalParam.stLogin.sMy2PIN
            Dim response As HttpWebResponse
            ' Define and instantiate objects
            Dim bEncoded As Byte(), MyPassword As Byte(), myMY2PIN As Byte()

            ' The identifier, password and PIN are each passed through Encrypt and then
            ' Base64-encoded before they go into the JSON body.
            Encrypt(bEncoding.GetBytes(ClientCode), bEncoded)
            Encrypt(bEncoding.GetBytes(sPassword), MyPassword)
            Encrypt(bEncoding.GetBytes(sMy2PIN), myMY2PIN)

            Dim myreq As New Custom.LoginReq
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
            Dim req As HttpWebRequest = HttpWebRequest.Create(MServiceURL & "/V5/LoginRequestMobileNewbyEmail")
            myreq.head.appName = "5PTRADE"
            myreq.head.appVer = My.Application.Info.Version.ToString

            myreq.head.key = HeaderKey
            myreq.head.osName = "WINDOWS"
            myreq.head.requestCode = "5PLoginV5"
            myreq.body.Email_id = Convert.ToBase64String(bEncoded)
            myreq.body.Password = Convert.ToBase64String(MyPassword)
            myreq.body.LocalIP = GlobalParam.stLogin.LocalIP
            myreq.body.PublicIP = GlobalParam.stLogin.PublicIP
            myreq.body.HDSerailNumber = GlobalParam.stLogin.HDSerialNumber
            myreq.body.MACAddress = GlobalParam.stLogin.MACAddress
            myreq.body.MachineID = GlobalParam.stLogin.MachineID
            myreq.body.VersionNo = GlobalParam.stLogin.VersionNo
            myreq.body.RequestNo = GlobalParam.stLogin.RequestNo
            myreq.body.My2PIN = Convert.ToBase64String(myMY2PIN)
            myreq.body.ConnectionType = GlobalParam.stLogin.ConnectionType

            Dim objJson As New JavaScriptSerializer
            ' The request is serialized with Newtonsoft.Json; objJson is not used for it.
            Dim LoginData = Newtonsoft.Json.JsonConvert.SerializeObject(myreq)

            ' Attaching CTResWeb as the request's container is what makes the reply's Set-Cookie
            ' headers appear in response.Cookies.
            req.CookieContainer = CTResWeb
            req.Method = "POST"
            req.ContentType = "application/json"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & MUserID)
            req.Headers.Add("Password:" & MPassword)
            Dim DataRes1 As Byte() = New UTF8Encoding().GetBytes(LoginData)
            req.ContentLength = DataRes1.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(DataRes1, 0, DataRes1.Length)
                stream.Close()
            End Using
            response = req.GetResponse()
            Using reader = New StreamReader(response.GetResponseStream())
                Dim res As String = reader.ReadToEnd()

                Dim objJson1 As New JavaScriptSerializer
                Dim LoginDetail As Custom.LoginV2Res = objJson1.Deserialize(Of Custom.LoginV2Res)(res)
                If Not LoginDetail Is Nothing AndAlso LoginDetail.head.status = 0 AndAlso LoginDetail.body.Status = 0 Then
                    ' The session cookie is added to CTResWeb before CTResWeb is published as
                    ' CookieToken, so other calls see the container only once it is filled.
                    CTResWeb.Add(response.Cookies("5paisacookie"))
                    LastTokenReq = Now()
                    CookieToken = CTResWeb
                    ' The JwtToken cookie's domain is overwritten before the cookie is stored, so
                    ' CookieTokenJWT sends it for that domain rather than the one given in the
                    ' reply.
                    response.Cookies("JwtToken").Domain = "trade.broker.example"
                    TempCJwt.Add(response.Cookies("JwtToken"))
                    CookieTokenJWT = TempCJwt
                    g_AuthTokenValueloginWebAPI = response.Cookies("5paisacookie").Value
                    g_AuthTokenValueloginJWT = response.Cookies("JwtToken").Value
                    ' For non-client users who already have clients registered, CheckClientlist is
                    ' run again after each successful login.
                    If GlobalParam.UserRole <> Module1.UserRole.Client Then
                        If IsNothing(client) = False AndAlso client.Count > 0 Then
                            CheckClientlist()
                        End If
                    End If
                    frmMDI.WriteSys("Session Connected", False, False)
                    UserActionLog("WebSerMethod", "UserloginForOrderRequest", "Session Connected")
                Else
                    ' On failure, each status that is not 0 is logged separately with its own
                    ' description or message.
                    frmMDI.WriteSys("Session Connection Failed", False, False)
                    If LoginDetail Is Nothing Then
                        UserActionLog("WebSerMethod", "UserloginForOrderRequest", "Token Response Null")
                    End If
                    If LoginDetail.head.status <> 0 Then
                        UserActionLog("WebSerMethod", "UserloginForOrderRequest h.s " & LoginDetail.head.status, LoginDetail.head.statusDescription)
                    End If
                    If LoginDetail.body.Status <> 0 Then
                        UserActionLog("WebSerMethod", "UserloginForOrderRequest b.s " & LoginDetail.body.Status, LoginDetail.body.Message)
                    End If
                End If
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            frmMDI.WriteSys("Session Connection Failed", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Requests a client token for a client code: the user's own code for client users, the order
    ''' requestor code otherwise. On body status 0 it replaces CookieTokenJWT with a new container
    ''' holding only the returned JwtToken and returns "Success"; otherwise it returns "Failure".
    ''' MarginRequired compares the result with "Success".
    ''' </summary>
    Public Function GetToken() As String
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
            Dim req As HttpWebRequest = HttpWebRequest.Create(MServiceURL & "/GetClientToken")
            Dim clientToken As String = String.Empty
            Dim myreq As New Custom.GetClientTokenReq

            myreq.head.appName = "5PTRADE"
            myreq.head.appVer = "1.0"
            myreq.head.key = HeaderKey
            myreq.head.requestCode = "5PGCT"
            myreq.head.osName = "WINDOWS"
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                myreq.body.ClientCode = g_ClientCode
            Else
                myreq.body.ClientCode = g_OrderRequestCode
            End If

            req.Headers.Clear()
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & MUserID)
            req.Headers.Add("Password:" & MPassword)
            ' Client users send the login session cookie. Other users send the token stored for
            ' that client code in clientReturnSite, and if no token is stored the request goes out
            ' with no cookie container.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                req.CookieContainer = CookieToken
            Else
                If clientReturnSite.ContainsKey(myreq.body.ClientCode) Then
                    clientReturnSite.TryGetValue(myreq.body.ClientCode, clientToken)
                    req.CookieContainer = New CookieContainer
                    req.CookieContainer.Add(New Cookie("5paisacookie", clientToken, "/", ".broker.example"))
                End If
            End If

            Dim jsonRequest = Newtonsoft.Json.JsonConvert.SerializeObject(myreq)
            Dim data As Byte() = New UTF8Encoding().GetBytes(jsonRequest)

            req.ContentLength = data.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Dim response As HttpWebResponse = req.GetResponse()
            ' The reply is decoded with code page 1252, not UTF-8.
            Dim enc As Encoding = Encoding.GetEncoding(1252)
            Dim responseStream As Stream = response.GetResponseStream()
            Dim responseStreamReader As New StreamReader(responseStream, enc)
            Dim responseString As String = responseStreamReader.ReadToEnd()
            response.Close()

            'Response Of JSON Convert into Object
            Dim objJson As New JavaScriptSerializer
            Dim myres As Custom.GetClientTokenRes = objJson.Deserialize(Of Custom.GetClientTokenRes)(responseString)
            If Not myres Is Nothing And myres.body.Status = 0 Then
                ' The previous JWT container is discarded, so no cookie it held will be sent
                ' again.
                CookieTokenJWT = New CookieContainer
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
                ' The new cookie is registered against the PreOrdMarginCalculation URI, and the
                ' container takes the cookie's domain from that URI.
                CookieTokenJWT.Add(New Uri(MServiceURLJWT & "/V1/PreOrdMarginCalculation"), New Cookie("JwtToken", myres.body.Token))
                Return "Success"
            Else
                Return "Failure"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Adds a session cookie to the webRefReports SOAP proxy for Equity.asmx. Client users get the
    ''' token from login. Other users have clinetcode added to client, with CheckClientlist called
    ''' when the code is new, and then get the token stored for that code in clientReturnSite. If no
    ''' token is found, no cookie is added.
    ''' </summary>
    Function cookieSoapservices(ByVal clinetcode As String)
        Try
            Dim clientreturn As String = String.Empty
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                Dim myURi As New Uri(m_WebServiceURL & "Equity.asmx")
                Dim myCook As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                webRefReports.CookieContainer.Add(myURi, myCook)
            ElseIf GlobalParam.UserRole <> Module1.UserRole.Client Then
                ' The Contains check keeps client free of duplicates, so CheckClientlist is called
                ' only once per new code here.
                If client.Contains(clinetcode) = False Then
                    client.Add(clinetcode)
                    CheckClientlist()
                End If
                If clientReturnSite.ContainsKey(clinetcode) Then
                    clientReturnSite.TryGetValue(clinetcode, clientreturn)
                    Dim myURi As New Uri(m_WebServiceURL & "Equity.asmx")
                    Dim myCook As New Cookie("5paisacookie", clientreturn)
                    webRefReports.CookieContainer.Add(myURi, myCook)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as cookieSoapservices, but for the WebRefTTAdv proxy and service.asmx,
    ''' and each cookie gets an explicit domain.
    ''' </summary>
    Function cookieSoapservicesTTADV(ByVal clinetcode As String)
        Try
            Dim clientreturn As String = String.Empty
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                Dim myURi As New Uri(m_WebServiceURL & "service.asmx")
                Dim myCook As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                ' The cookie's domain comes from My.Settings.CookieDomain rather than from the URI
                ' host.
                myCook.Domain = My.Settings.CookieDomain
                WebRefTTAdv.CookieContainer.Add(myURi, myCook)
            ElseIf GlobalParam.UserRole <> Module1.UserRole.Client Then
                If client.Contains(clinetcode) = False Then
                    client.Add(clinetcode)
                    CheckClientlist()
                End If
                If clientReturnSite.ContainsKey(clinetcode) Then
                    clientReturnSite.TryGetValue(clinetcode, clientreturn)
                    Dim myURi As New Uri(m_WebServiceURL & "service.asmx")
                    Dim myCook As New Cookie("5paisacookie", clientreturn)
                    myCook.Domain = My.Settings.CookieDomain
                    WebRefTTAdv.CookieContainer.Add(myURi, myCook)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Asks the DownloadURL service for a URL for the given client code and client type. On success
    ''' it stores the URL in GlobalParam.ExeDownloadPath and returns it; otherwise it logs that no
    ''' response came back.
    ''' </summary>
    Public Function getDownloadURLAPI(clientcod As String, clienttype As Int16) As String
        Try
            Dim req As HttpWebRequest = HttpWebRequest.Create(MServiceURL & "/DownloadURL")
            Dim objReq As New Custom.DownloadURLReq
            objReq.head.appName = "5PTRADE"
            objReq.head.appVer = "1.0"
            objReq.head.key = HeaderKey
            objReq.head.requestCode = "DownloadURL"
            objReq.head.osName = "WINDOWS"
            objReq.body.ClientCode = clientcod
            objReq.body.ClientType = clienttype

            req.Headers.Clear()
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & MUserID)
            req.Headers.Add("Password:" & MPassword)
            req.CookieContainer = CookieToken

            Dim jsonRequest = Newtonsoft.Json.JsonConvert.SerializeObject(objReq)
            Dim data As Byte() = New UTF8Encoding().GetBytes(jsonRequest)
            req.ContentLength = data.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Dim response As HttpWebResponse = req.GetResponse()
            Dim enc As Encoding = Encoding.GetEncoding(1252)
            Dim responseStream As Stream = response.GetResponseStream()
            Dim responseStreamReader As New StreamReader(responseStream, enc)
            Dim responseString As String = responseStreamReader.ReadToEnd()
            response.Close()
            Dim objJson As New JavaScriptSerializer
            Dim myResData As Custom.DownloadURLRes = objJson.Deserialize(Of Custom.DownloadURLRes)(responseString)
            ' Both status fields must be 0, so ExeDownloadPath is overwritten only by a successful
            ' reply.
            If Not myResData Is Nothing AndAlso myResData.head.status = 0 AndAlso myResData.body.Status = 0 Then
                GlobalParam.ExeDownloadPath = myResData.body.URL
                Return GlobalParam.ExeDownloadPath
            Else
                UserActionLog("WebSerMethod", "getDownloadURLAPI", "No response from API:DownloadURL")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Asks the JWT service what margin an order would need. RequestType selects the action code
    ''' and the quantity sent: "0" sends "P" with Volume alone, while "1" sends "M" and "2" sends
    ''' "C", both with Volume plus OldTradedQty. For example, Volume 50, OldTradedQty 20 and
    ''' RequestType "1" send Volume 70 and OldTradedQty 20.
    ''' </summary>
    Public Async Function MarginRequired(ByVal Exch As String, ByVal Exchtype As String, ByVal scripcode As Integer, ByVal RequestType As String, ByVal BuySell As String, ByVal Atmarket As String, ByVal LimitRate As Double, ByVal Volume As Long, ByVal OldTradedQty As Long, ByVal ProductType As Char, ByVal ExchOrderId As String, ByVal mtf As Char) As Task(Of Custom.OrdPreMarginCalculationV2Res)
        Try
            ' bTokenRenewed limits each call to one token refresh and retry, so repeated status 9
            ' replies cannot loop.
            Dim bTokenRenewed As Boolean = False
' This is the retry target. Everything after it, including the request and its cookies, is
' rebuilt, so the retry uses the CookieTokenJWT that GetToken just replaced.
Login_Session:
            Dim WithOldTradeQty As Long
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3
            Dim req As HttpWebRequest = HttpWebRequest.Create(MServiceURLJWT & "/V2/PreOrdMarginCalculation")
            Dim PriceMarketAfterOrder As String = ""
            ' RequestType is a String compared with numbers, so VB converts it for the comparison.
            ' Any value other than 0, 1 or 2 leaves the action code empty and the quantity at 0.
            If RequestType = 0 Then
                PriceMarketAfterOrder = "P"
                WithOldTradeQty = Volume
            ElseIf RequestType = 1 Then
                PriceMarketAfterOrder = "M"
                WithOldTradeQty = Volume + OldTradedQty
            ElseIf RequestType = 2 Then
                PriceMarketAfterOrder = "C"
                WithOldTradeQty = Volume + OldTradedQty
            End If
            Dim Request As New Custom.OrdPreMarReq
            Request.head.appName = "5PTRADE"
            Request.head.appVer = "1.0"
            Request.head.key = "YOUR_API_KEY"
            Request.head.requestCode = "5PPreOrdMarCal"
            Request.head.osName = "WINDOWS"
            Request.body.ClientCode = g_ClientCode
            Request.body.OrderRequestorCode = g_OrderRequestCode
            Request.body.Exch = Exch
            Request.body.ExchType = Exchtype
            Request.body.ScripCode = scripcode
            Request.body.PlaceModifyCancel = PriceMarketAfterOrder
            Request.body.TransactionType = BuySell
            Request.body.AtMarket = Atmarket
            Request.body.LimitRate = LimitRate
            Request.body.Volume = WithOldTradeQty
            Request.body.OldTradedQty = OldTradedQty
            Request.body.ProductType = ProductType
            Request.body.ExchOrderId = ExchOrderId
            Request.body.MTFFlag = mtf


            req.Headers.Clear()
            req.ContentType = "application/json; charset=utf-8"
            req.Method = "POST"
            req.Accept = "text/JSON"
            req.Headers.Add("UserID:" & MUserIDJWT)
            req.Headers.Add("Password:" & MPasswordJWT)
            ' The shared CookieTokenJWT is used directly as the request's container, so the
            ' session cookie added next is stored in that shared container too.
            req.CookieContainer = CookieTokenJWT
            ' The login session cookie is sent alongside the JWT cookie, with its domain set
            ' explicitly so the container accepts it without a URI.
            Dim myCook As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI) With {.Domain = ".broker.example"}
            req.CookieContainer.Add(myCook)
            Dim jsonRequest = Newtonsoft.Json.JsonConvert.SerializeObject(Request)
            Dim data As Byte() = New UTF8Encoding().GetBytes(jsonRequest)

            req.ContentLength = data.Length
            Using stream As Stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
                stream.Close()
            End Using
            Dim response As HttpWebResponse = req.GetResponse()
            Dim enc As Encoding = Encoding.GetEncoding(1252)
            Dim responseStream As Stream = response.GetResponseStream()
            Dim responseStreamReader As New StreamReader(responseStream, enc)
            Dim responseString As String = responseStreamReader.ReadToEnd()
            response.Close()

            'Response Of JSON Convert into Object
            Dim objJson As New JavaScriptSerializer
            Dim myres As Custom.OrdPreMarginCalculationV2Res = objJson.Deserialize(Of Custom.OrdPreMarginCalculationV2Res)(responseString)
            ' Status 0 returns the reply to the caller; status 9 is treated as an expired token.
            If Not myres Is Nothing And myres.body.Status = 0 Then
                Return myres
            ElseIf myres.body.Status = 9 Then
                ' GetToken is called only if no renewal has happened yet in this call. If the
                ' renewal fails or was already used, the user is told the order cannot be placed.
                If Not bTokenRenewed AndAlso WebSerMethod.GetToken() = "Success" Then
                    UserActionLog("WebSerMethod", "MarginRequired", "Session Connected")
                    bTokenRenewed = True
                    GoTo Login_Session
                Else
                    UserActionLog("WebSerMethod", "MarginRequired", "Session Expired")
                    frmMDI.ConfirmationsMess("Session Expired, Application not able to place this order", False)
                End If
            End If
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

End Module

''' <summary>
''' A certificate policy that accepts a server certificate only when the reported problem code is 0.
''' </summary>
Public Class MyPolicy : Implements System.Net.ICertificatePolicy
    Public Function CheckValidationResult(ByVal srvPoint As System.Net.ServicePoint, ByVal cert As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal request As System.Net.WebRequest, ByVal certificateProblem As Integer) As Boolean Implements System.Net.ICertificatePolicy.CheckValidationResult
        Return certificateProblem = 0
    End Function
End Class

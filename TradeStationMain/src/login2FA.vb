' Runs a login form that gets an OTP, logs in with that OTP and, for some users, a date of birth,
' and then sets a 6-digit PIN. The Get OTP button queries the binding status when a login ID is
' present, then requests an OTP; a successful request starts a 30-second countdown on Timer1. The
' Verify button checks the OTP and, when MyRights is below 5, the DOB, which it stores in p_Dob as
' YYYYMMDD; LoginViaOTP encrypts p_Dob and copies the response cookies into CookieJar. The Submit
' button checks that both PIN boxes match and calls SetUserPin, which sends the stored
' CookieToken. All five service methods POST JSON built with JsonConvert, parse the reply with
' JavaScriptSerializer, and on any exception log it and return Nothing.
Imports System.Net
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports System.IO
Imports System.Text
Imports TradeStationMain.Custom

Public Class login2FA
    ''' <summary>
    ''' Seconds left in the OTP countdown. It is set to 30 when an OTP request succeeds and lowered
    ''' by one on each Timer1 tick.
    ''' </summary>
    Dim timeLeft As Integer
    ''' <summary>
    ''' btnVerify_Click stores the date of birth here in YYYYMMDD form. LoginViaOTP encrypts
    ''' whatever this holds, so it stays empty when the DOB branch has not run.
    ''' </summary>
    Private p_Dob As String = ""

    ''' <summary>
    ''' Only shows the user name label and box. Any exception is logged rather than raised.
    ''' </summary>
    Private Sub login2FA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim newTimer As New Timer

            lblUserName.Visible = True
            atbusername.Visible = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Posts the login ID from atbusername and returns the parsed reply. When head.status is 0, it
    ''' logs the AuthenticationType that came back and stamps LastTokenReq with the current time.
    ''' </summary>
    Public Function GetDeviceBindingStatus() As GetDeviceBindingStatusRes
        Try
            Dim req As New GetDeviceBindingStatusReq()
            Dim res As New GetDeviceBindingStatusRes()
            ' The implicit narrowing to HttpWebRequest works because WebRequest.Create returns
            ' that type for http and https URLs.
            Dim request As HttpWebRequest = WebRequest.Create(MServiceURL & "/GetDeviceBindingStatus")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            ' Headers.Add with a single "name:value" string splits it into a header name and
            ' value. MUserID and MPassword travel in headers, not in the JSON body.
            request.Headers.Add("UserID:" & MUserID)
            request.Headers.Add("Password:" & MPassword)

            ' The head block carries a fixed app name, the running assembly version, HeaderKey and
            ' the OS name. The requestCode set below tells the calls apart.
            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = HeaderKey
            req.head.osName = "WINDOWS"


            req.head.requestCode = "5PGDBS"

            req.body.LoginId = atbusername.Text
            req.body.DeviceID = ""
            Dim json As String = JsonConvert.SerializeObject(req)
            Dim Encoding As New UTF8Encoding
            Dim b() As Byte = Encoding.GetBytes(json)

            ' ContentLength must be the UTF-8 byte count, set before GetRequestStream. A login ID
            ' with non-ASCII characters has more bytes than characters.
            request.ContentLength = b.Length

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(b, 0, b.Length)
                dataStream.Close()
            End Using
            ' GetResponse throws a WebException for non-success HTTP statuses. Those cases end in
            ' the Catch and return Nothing instead of a parsed reply.
            Using stmr As New StreamReader(request.GetResponse.GetResponseStream)
                Dim strSource As String = stmr.ReadToEnd()
                ' Requests are built with Newtonsoft but replies are parsed with
                ' JavaScriptSerializer, so Newtonsoft attributes on the response classes have no
                ' effect here.
                Dim jss As New JavaScriptSerializer()
                res = jss.Deserialize(Of GetDeviceBindingStatusRes)(strSource)

                If res IsNot Nothing Then
                    If res.head.status = 0 Then
                        ' VB string equality treats Nothing as "", so a missing AuthenticationType
                        ' also takes this branch. Values other than "", "MPI" and "Oth" are
                        ' compared case-sensitively and are not logged.
                        If res.body.AuthenticationType = "" Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & res.body.AuthenticationType)
                        ElseIf res.body.AuthenticationType = "MPI" Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & res.body.AuthenticationType & "Pin is set")
                        ElseIf res.body.AuthenticationType = "Oth" Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & res.body.AuthenticationType & "PIN and device lock both are set")
                        End If
                        LastTokenReq = Now
                    End If
                End If

                ' The reply is returned whatever its status, so callers must read head.status
                ' themselves.
                Return res
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Requests an OTP for the trimmed login ID. This request has no head section, and success is
    ''' read from res.Status at the top level rather than from a body field.
    ''' </summary>
    Public Function GetOTPForLogin() As GetOTPForLogin_Res
        Try
            Dim req As New GetOTPForLogin_RQ()
            Dim res As New GetOTPForLogin_Res()
            Dim request As HttpWebRequest = WebRequest.Create(MServiceURL & "/V1/GetOTPForLogin")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & MUserID)
            request.Headers.Add("Password:" & MPassword)

            req.LoginId = atbusername.Text.Trim
            Dim json As String = JsonConvert.SerializeObject(req)
            Dim Encoding As New UTF8Encoding
            Dim b() As Byte = Encoding.GetBytes(json)

            request.ContentLength = b.Length

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(b, 0, b.Length)
                dataStream.Close()
            End Using
            Using stmr As New StreamReader(request.GetResponse.GetResponseStream)
                Dim strSource As String = stmr.ReadToEnd()
                Dim jss As New JavaScriptSerializer()
                res = jss.Deserialize(Of GetOTPForLogin_Res)(strSource)

                If res IsNot Nothing Then
                    If res.Status = 0 Then
                        ' Each successful request restarts the countdown from 30 with ticks of
                        ' 1000 ms.
                        Timer1.Start()
                        Timer1.Interval = 1000
                        timeLeft = 30
                    End If
                End If

                Return res
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Sends the login ID, the OTP and the encrypted DOB. When body.Status is 0, the response
    ''' cookies are copied into CookieJar.
    ''' </summary>
    Public Function LoginViaOTP() As LoginViaOTP_Res
        Try
            Dim req As New LoginViaOTPV1_RQ()
            Dim res As New LoginViaOTP_Res()

            Dim encDob As Byte()
            ' Encrypt fills encDob through its ByRef argument from the UTF-8 bytes of p_Dob. The
            ' result is sent as Base64 in the DOB field.
            Encrypt(New UTF8Encoding().GetBytes(p_Dob), encDob)

            Dim request As HttpWebRequest = WebRequest.Create(MServiceURL & "/V1/LoginViaOTP")
            ' HttpWebRequest parses Set-Cookie headers into httpRes.Cookies only when a
            ' CookieContainer is attached. Without this line, the loop below would find no
            ' cookies.
            request.CookieContainer = New CookieContainer()
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & MUserID)
            request.Headers.Add("Password:" & MPassword)

            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = HeaderKey
            req.head.osName = "WINDOWS"

            req.head.requestCode = "5PLoginViaOTP"

            req.body.LoginId = atbusername.Text
            req.body.DOB = Convert.ToBase64String(encDob)
            req.body.OTP = atbotp.Text
            ' The network, device, MPIN, version and connection fields are all sent as empty
            ' strings.
            req.body.PublicIP = ""
            req.body.HDSerialNumber = ""
            req.body.MACAddress = ""
            req.body.DeviceID = ""
            req.body.MPIN = ""
            req.body.VersionNo = ""
            req.body.ConnectionType = ""
            Dim json As String = JsonConvert.SerializeObject(req)
            Dim Encoding As New UTF8Encoding
            Dim b() As Byte = Encoding.GetBytes(json)

            request.ContentLength = b.Length

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(b, 0, b.Length)
                dataStream.Close()
            End Using
            ' The response is kept in httpRes because its Cookies collection is read after the
            ' body is parsed.
            Dim httpRes As HttpWebResponse = request.GetResponse
            Using stmr As New StreamReader(httpRes.GetResponseStream)
                Dim strSource As String = stmr.ReadToEnd()
                Dim jss As New JavaScriptSerializer()
                res = jss.Deserialize(Of LoginViaOTP_Res)(strSource)


                If res IsNot Nothing Then
                    If res.body.Status = 0 Then
                        Dim p_resp As String = httpRes.Headers("Set-cookie")
                        ' Each cookie parsed from the Set-Cookie headers is added with its path and domain,
                        ' which CookieJar needs.
                        For Each respCookie As Net.Cookie In httpRes.Cookies
                            ' Only name, value, path and domain are copied. Attributes such as
                            ' expiry and Secure are not carried into CookieJar.
                            Dim var_cookie As New Net.Cookie(respCookie.Name, respCookie.Value, respCookie.Path, respCookie.Domain)
                            CookieJar.Add(var_cookie)
                        Next

                    End If
                End If


                Return res
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Posts a PIN verification with RequestType "AuthForLogin". Every other body field is an empty
    ''' string, and the parsed reply is returned whatever its status.
    ''' </summary>
    Public Function UserPinVerificationwithclientcode() As UserPinVerificationV1Res
        Try
            Dim req As New UserPinVerificationV1Req()
            Dim res As New UserPinVerificationV1Res()
            Dim request As HttpWebRequest = WebRequest.Create(MServiceURL & "/V2/UserPinVerificationwithclientc")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & MUserID)
            request.Headers.Add("Password:" & MPassword)

            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = HeaderKey
            req.head.osName = "WINDOWS"

            req.head.requestCode = "5PUPVV1"

            req.body.ClientCode = ""
            req.body.DeviceID = ""
            req.body.DeviceWithSMS = ""
            req.body.MobileNo = ""
            req.body.Pin = ""
            req.body.RequestType = "AuthForLogin"
            req.body.PublicIP = ""
            Dim json As String = JsonConvert.SerializeObject(req)
            Dim Encoding As New UTF8Encoding
            Dim b() As Byte = Encoding.GetBytes(json)

            request.ContentLength = b.Length

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(b, 0, b.Length)
                dataStream.Close()
            End Using
            Using stmr As New StreamReader(request.GetResponse.GetResponseStream)
                Dim strSource As String = stmr.ReadToEnd()
                Dim jss As New JavaScriptSerializer()
                res = jss.Deserialize(Of UserPinVerificationV1Res)(strSource)

                If res IsNot Nothing Then
                    If res.body.Status = 0 Then
                    End If
                End If

                Return res
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Registers a new PIN (RequestType "NEW") for the login ID, with ClientType taken from
    ''' iClientType. The PIN is UTF-8 encoded, encrypted and sent as Base64.
    ''' </summary>
    Public Function SetUserPin() As SetUserPinRes
        Try
            Dim req As New SetUserPinV2Req()
            Dim res As New SetUserPinRes()

            Dim p_Pin As Byte()

            ' The value comes from atbconfirmPin. btnsubmit_Click calls this only after checking
            ' that it equals atbsetPin, so both boxes hold the same PIN here.
            Encrypt(New UTF8Encoding().GetBytes(atbconfirmPin.Text.Trim), p_Pin)

            Dim request As HttpWebRequest = WebRequest.Create(MServiceURL & "/V3/SetUserPin")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & MUserID)
            request.Headers.Add("Password:" & MPassword)
            ' This is the only request in this form that attaches the stored cookies. The other
            ' calls send no cookies.
            request.CookieContainer = CookieToken


            req.head.appName = "5PTRADE"
            req.head.appVer = My.Application.Info.Version.ToString
            req.head.key = HeaderKey
            req.head.osName = "WINDOWS"

            req.head.requestCode = "5PSUPV3"

            ' ClientCode takes the login ID untrimmed, unlike GetOTPForLogin, which trims it.
            req.body.ClientCode = atbusername.Text
            req.body.ClientType = iClientType
            req.body.DeviceID = ""
            req.body.Pin = Convert.ToBase64String(p_Pin)
            req.body.RequestType = "NEW"
            Dim json As String = JsonConvert.SerializeObject(req)
            Dim Encoding As New UTF8Encoding
            Dim b() As Byte = Encoding.GetBytes(json)

            request.ContentLength = b.Length

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(b, 0, b.Length)
                dataStream.Close()
            End Using
            Using stmr As New StreamReader(request.GetResponse.GetResponseStream)
                Dim strSource As String = stmr.ReadToEnd()
                Dim jss As New JavaScriptSerializer()
                res = jss.Deserialize(Of SetUserPinRes)(strSource)

                If res IsNot Nothing Then
                    If res.body.Status = 0 Then
                    End If
                End If

                Return res
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The binding status is fetched only when a login ID is entered, and its reply is not
    ''' inspected. The OTP is requested either way.
    ''' </summary>
    Private Sub btnGetOtp_Click(sender As Object, e As EventArgs) Handles btnGetOtp.Click
        Try
            Dim GetDeviceBindingStatusRes As New GetDeviceBindingStatusRes
            If atbusername.Text <> "" Then
                GetDeviceBindingStatusRes = GetDeviceBindingStatus()
            End If

            Dim GetOTPForLogin_Res As New GetOTPForLogin_Res
            GetOTPForLogin_Res = GetOTPForLogin()
            ' A message appears only when the call threw. A reply with a non-zero Status shows
            ' nothing to the user.
            If GetOTPForLogin_Res Is Nothing Then
                MsgBox("Unable to get the OTP. Please try again.", MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick shows the seconds left. From 30, the label reads 29 after the first tick and 0
    ''' after the thirtieth. The next tick resets timeLeft to 30 without updating the label, and the
    ''' tick after that shows 29 again.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            If timeLeft > 0 Then
                timeLeft -= 1
                lbltimervalue.Text = timeLeft
            Else
                timeLeft = 30
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub btnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click
        Try
            ' A non-empty OTP is rejected unless its trimmed length is exactly 6; only the length
            ' is tested. An empty OTP falls through to the next check.
            If atbotp.Text <> "" AndAlso atbotp.Text.Trim.Length <> 6 Then
                MsgBox("Please enter the OTP in Numeric Format", MsgBoxStyle.Information, "Trade Station")
                Return
            End If
            If atbotp.Text = "" Then
                MsgBox("Please enter the OTP", MsgBoxStyle.Information, "Trade Station")
                atbotp.Text = ""
                atbotp.Focus()
                Return
            Else
                ' The DOB is required only when MyRights is below 5. Otherwise LoginViaOTP runs
                ' with whatever p_Dob already holds.
                If AppUserRights.AppRights.MyRights < 5 Then
                    If atbdob.Text = "" Then
                        MsgBox("Please enter the DOB", MsgBoxStyle.Information, "Trade Station")
                        atbdob.Text = ""
                        atbdob.Focus()
                        Return
                    Else
                        ' The DOB must be exactly 8 trimmed characters and pass IsNumeric before
                        ' it is reordered.
                        If atbdob.Text.Trim.Length = 8 Then
                            If IsNumeric(atbdob.Text.Trim) = False Then
                                MsgBox("Please enter the date of birth in correct format." & vbCrLf & " Ex: DDMMYYYY (31011999)", MsgBoxStyle.Information, "Trade Station")
                                atbdob.Text = ""
                                atbdob.Focus()
                                Return
                            Else
                                ' DDMMYYYY becomes YYYYMMDD. For "31011999", Substring(4,4) gives
                                ' "1999", Substring(2,2) gives "01" and Substring(0,2) gives "31",
                                ' so p_Dob is "19990131".
                                p_Dob = atbdob.Text.Trim.Substring(4, 4) + atbdob.Text.Trim.Substring(2, 2) + atbdob.Text.Trim.Substring(0, 2)
                            End If
                        Else
                            MsgBox("Please enter valid DOB", MsgBoxStyle.Information, "Trade Station")
                            atbdob.Text = ""
                            atbdob.Focus()
                            Return
                        End If
                    End If
                End If
                Dim LoginViaOTP_Res As New LoginViaOTP_Res
                ' The login reply is not inspected here, and a failed call shows no message.
                LoginViaOTP_Res = LoginViaOTP()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnsubmit_Click(sender As Object, e As EventArgs) Handles btnsubmit.Click
        Try
            ' Both trimmed PINs must be exactly 6 characters long before the numeric and equality
            ' checks run.
            If atbsetPin.Text.Trim.Length = 6 AndAlso atbconfirmPin.Text.Trim.Length = 6 Then
                ' Or evaluates both IsNumeric calls. Either box failing the test rejects the PIN.
                If IsNumeric(atbsetPin.Text.Trim) = False Or IsNumeric(atbconfirmPin.Text.Trim) = False Then
                    MsgBox("Please enter the pin in Numeric format.", MsgBoxStyle.Information, "Trade Station")
                    Return
                End If
                If atbsetPin.Text.Trim = atbconfirmPin.Text.Trim Then

                    ' SetPinRes is not inspected, so neither a non-zero status nor a Nothing reply
                    ' reaches the user.
                    Dim SetPinRes As SetUserPinRes = SetUserPin()

                Else
                    MsgBox("Please enter valid pin", MsgBoxStyle.Information, "Trade Station")

                End If
            Else
                MsgBox("Please enter 6 digit pin", MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

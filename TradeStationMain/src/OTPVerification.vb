' Runs the dialog that finishes a login for a client code after the main login form. It steps
' through four layouts kept in progressStatus: 1 for OTP entry with an optional date of birth, 2
' for TOTP entry, 0 for setting a PIN and 3 for entering a PIN, and reDrawUI draws whichever one
' is current. Each action POSTs a JSON request with UserID and Password headers to an endpoint
' under WebSerMethod.MServiceURLAuth. The reply is read both as a typed object and, for the login
' steps, as a DataSet built through XML. A successful OTP or TOTP reply is kept in one of the
' DataSet fields; a later PIN step joins it with the loginV2 reply and passes the result to
' frmLogin.prelogin. Cookies taken from Set-Cookie headers go into the shared WebSerMethod
' containers, and loginV2, SetUserPin and the TOTP check send WebSerMethod.CookieToken, so a
' cookie-setting verification has to succeed before them.
Imports System.Net
Imports Newtonsoft.Json
Imports System.IO
Imports System.Xml
Public Class OTPVerification
    ''' <summary>
    ''' Date of birth rebuilt as YYYYMMDD from the DDMMYYYY entry. btnVerify_Click sets it and
    ''' LoginViaOTP sets it again from the box before encrypting it.
    ''' </summary>
    Dim p_Dob As String = ""
    ''' <summary>
    ''' Set True only by btnForgotmpin_Click and never reset in this class. While True,
    ''' btnVerify_Click requires the DOB and goes through LoginViaOTP even when TwoFA is "Y", and
    ''' state 0 keeps both PIN boxes instead of switching to state 3.
    ''' </summary>
    Dim CallerfromForgotMPIN As Boolean = False
    Private m_sClientCode As String
    Private m_Resentotp As String
    ''' <summary>
    ''' Text in "hh:mm:ss" form, read at Load to start the resend countdown when ResendOTP is 0.
    ''' </summary>
    Private m_ResendOTPAfter As String
    Private m_sMoBNo As String
    ''' <summary>
    ''' Compared with "Oth" and "MPI". Together with m_s2FA = "Y" it selects the single "Enter PIN"
    ''' layout instead of set-and-confirm.
    ''' </summary>
    Private m_sAuthtype As String
    Private m_s2FA As String
    ''' <summary>
    ''' Read once at Load: "OLD", "NEW" and "PIN" pick the first layout, and any other value is
    ''' cleared to "" and treated like "PIN".
    ''' </summary>
    Private m_sFlow As String
    Dim timeLeft As Integer
    Public timeleftband As Date
    ''' <summary>
    ''' Moment the resend countdown ends. Timer1_Tick recomputes TS from it on every tick, so
    ''' resetting TargetDT restarts the countdown without touching the timer.
    ''' </summary>
    Public TargetDT As Date
    Public CountDownFrom As TimeSpan = TimeSpan.FromSeconds(30)
    ''' <summary>
    ''' Remaining time. It is first filled from a parsed "hh:mm:ss" span and then overwritten with
    ''' TargetDT minus now on each tick.
    ''' </summary>
    Public TS As New TimeSpan(00, 00, 00)
    ''' <summary>
    ''' Result of LoginViaOTP: the loginV2 reply widened with the OTP reply's columns. SetUserPin
    ''' hands this field to prelogin.
    ''' </summary>
    Dim _dsLoginV2 As New DataSet
    ''' <summary>
    ''' Refers to the same DataSet as _dsLoginV2 after a successful LoginViaOTP. Button1_Click
    ''' passes it on unchanged because it is already merged.
    ''' </summary>
    Dim _dsLogin2FADone As New DataSet
    ''' <summary>
    ''' OTP reply from the without-cookie path, kept only after its checksum matched. Button1_Click
    ''' merges it with a fresh loginV2 reply.
    ''' </summary>
    Dim _dsLogin2FAwithoutcookie As New DataSet
    ''' <summary>
    ''' TOTP reply, filled only on success. Button1_Click checks it before the other two DataSets,
    ''' so a TOTP login takes priority.
    ''' </summary>
    Dim _dsVerification As New DataSet
    ''' <summary>
    ''' Current layout, 0 to 3. It is declared Object, so the comparisons in reDrawUI are
    ''' late-bound.
    ''' </summary>
    Dim progressStatus As Object = 0

    ''' <summary>
    ''' Trimmed and sent as LoginId or ClientCode in every request. The TOTP reply and
    ''' lnkcantAccess_LinkClicked can replace it.
    ''' </summary>
    Public Property ClientCode() As String
        Get
            Return m_sClientCode
        End Get
        Set(ByVal value As String)
            m_sClientCode = value
        End Set
    End Property
    ''' <summary>
    ''' Compared with the number 0 at Load, which converts the text to a number first.
    ''' </summary>
    Public Property ResendOTP() As String
        Get
            Return m_Resentotp
        End Get
        Set(ByVal value As String)
            m_Resentotp = value
        End Set
    End Property
    Public Property ResendOTPAfter() As String
        Get
            Return m_ResendOTPAfter
        End Get
        Set(ByVal value As String)
            m_ResendOTPAfter = value
        End Set
    End Property
    Public Property MobileNumber() As String
        Get
            Return m_sMoBNo
        End Get
        Set(ByVal value As String)
            m_sMoBNo = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the same field that the layout checks read as m_sAuthtype.
    ''' </summary>
    Public Property AuthenticationTYpe() As String
        Get
            Return m_sAuthtype
        End Get
        Set(ByVal value As String)
            m_sAuthtype = value
        End Set
    End Property
    ''' <summary>
    ''' "N" makes the DOB required and visible. "Y" sends the OTP alone unless the Forgot MPIN path
    ''' is active.
    ''' </summary>
    Public Property TwoFA() As String
        Get
            Return m_s2FA
        End Get
        Set(ByVal value As String)
            m_s2FA = value
        End Set
    End Property
    Public Property Flow() As String
        Get
            Return m_sFlow
        End Get
        Set(ByVal value As String)
            m_sFlow = value
        End Set
    End Property
    Private Sub btnVerify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        Try
            ' The OTP must be exactly six characters after trimming before any other check runs.
            If atbotp.Text.Trim.Length <> 6 Then
                MsgBox("Please enter the OTP in Numeric Format", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If


            If atbotp.Text = "" Then
                MsgBox("Please enter the OTP", MsgBoxStyle.Information, "Trade Station")
                atbotp.Text = ""
                atbotp.Focus()
                Exit Sub
            End If
            ' The date of birth is required when TwoFA is "N" or on the Forgot MPIN path.
            If TwoFA = "N" OrElse CallerfromForgotMPIN Then
                If atbdob.Text = "" Then
                    MsgBox("Please enter the DOB", MsgBoxStyle.Information, "Trade Station")
                    atbdob.Text = ""
                    atbdob.Focus()
                    Exit Sub
                ElseIf atbdob.Text.Trim.Length = 8 Then
                    ' IsNumeric is the only content check. The day and month are not range-checked
                    ' here.
                    If Not IsNumeric(atbdob.Text.Trim) Then
                        MsgBox("Please enter the date of birth in correct format." & vbCrLf & " Ex: DDMMYYYY (31011999)", MsgBoxStyle.Information, "Trade Station")
                        atbdob.Text = ""
                        atbdob.Focus()
                        Exit Sub
                    Else
                        ' Example: "31011999" gives Substring(4,4) "1999", Substring(2,2) "01" and
                        ' Substring(0,2) "31", which makes "19990131".
                        p_Dob = atbdob.Text.Trim.Substring(4, 4) & atbdob.Text.Trim.Substring(2, 2) & atbdob.Text.Trim.Substring(0, 2)

                    End If
                Else
                    MsgBox("Please enter valid DOB", MsgBoxStyle.Information, "Trade Station")
                    atbdob.Text = ""
                    atbdob.Focus()
                    Exit Sub
                End If
            End If

            ' OTP-only path. LoginViaOTPwithoutcookie stores its reply and redraws the form
            ' itself, so its return value is not needed here.
            If TwoFA = "Y" AndAlso Not CallerfromForgotMPIN Then
                Dim objres As New Custom.LoginViaOTP_Res
                LoginViaOTPwithoutcookie()
            Else
                Dim objres As New Custom.LoginViaOTP_Res

                Dim ds As DataSet = New DataSet
                ' LoginViaOTP captures cookies, calls loginV2 and changes the layout itself. It
                ' returns Nothing when an exception was caught inside it.
                ds = LoginViaOTP()

                If Not ds Is Nothing Then
                    If ds.Tables.Count > 0 Then
                        If ds.Tables("head").Rows.Count > 0 Then
                            If ds.Tables("head").Rows(0)("status") = 0 Then
                                If ds.Tables("body").Rows(0)("status") = 0 Then
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are only logged with their stack trace. The user sees no message and the
            ' form stays as it was.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Posts only the client code to TTExeLogin and carries the session cookie through
    ''' WebSerMethod.CookieToken, so it needs LoginViaOTP or UserPinVerificationwithclientcode to
    ''' have filled that container. It returns the parsed DataSet whatever its Status, and Nothing
    ''' after a caught exception because the function then ends without Return.
    ''' </summary>
    Public Function loginV2() As DataSet
        Try
            Dim objds As New DataSet
            Dim cookieJar As New CookieContainer
            ' This setting is process-wide on ServicePointManager, so it also applies to
            ' connections opened later by any other code.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim objreq As New Custom.TTExeLoginReq
            Dim objres As New Custom.TTExeLoginRes
            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/TTExeLogin")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            ' The "Name:value" form is parsed by WebHeaderCollection.Add into a header name and
            ' value.
            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)
            ' Session cookies captured earlier are sent from this shared container, so this
            ' request's identity depends on the last successful login step.
            request.CookieContainer = WebSerMethod.CookieToken
            objreq.ClientCode = m_sClientCode.Trim

            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            ' GetResponse throws WebException for an error HTTP status, so such replies reach the
            ' Catch and the caller gets Nothing.
            Using reader As New StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream)
                Dim reult As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.TTExeLoginRes)(reult)
                ' The JSON is wrapped under a root element named "body" so that ReadXml can infer
                ' tables from its nested objects. Callers then index Tables(0) and Tables("body")
                ' and read a Status column.
                Dim xd As XmlDocument = JsonConvert.DeserializeXmlNode(reult, "body")
                Dim xmldoc As New XmlDocument
                Dim xmlnodereader As New XmlNodeReader(xd)
                Dim dt As New DataTable

                objds.ReadXml(xmlnodereader)
                If Not objres Is Nothing Then
                    ' Both outcomes return the same DataSet, so the caller has to check Status
                    ' itself.
                    Dim Status As Double = objres.Status
                    If Status = 0 Then
                        Return objds
                    Else

                        Return objds
                    End If
                End If
                Return objds

            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Verifies the OTP alone, with no DOB and no cookie container, and captures no cookies. The
    ''' reply is accepted only when the recomputed checksum equals the server's. It then moves to
    ''' state 0 on the Forgot MPIN path or state 3 otherwise, and returns the parsed DataSet or
    ''' Nothing after an exception.
    ''' </summary>
    Public Function LoginViaOTPwithoutcookie() As DataSet

        Try
            Dim objds As New DataSet
            Dim cookieJar As New CookieContainer
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim objreq As New Custom.LoginViaOTPV1_RQ
            Dim objres As New Custom.LoginViaOTPV1_Res_withoutcookie

            Dim encoding As New System.Text.UTF8Encoding()

            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V1/LoginViaOTPWithoutCookie")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)


            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()
            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PLoginViaOTP"

            objreq.body.LoginId = m_sClientCode.Trim()
            ' The OTP box is sent as typed, without trimming.
            objreq.body.OTP = atbotp.Text
            objreq.body.PublicIP = GetIPAddress()
            objreq.body.LocalIP = GETlocalip()
            ' The same value from MACAddress() fills both MACAddress and DeviceID.
            objreq.body.MACAddress = Functions.MyFunc.MACAddress()
            objreq.body.HDSerialNumber = "EXE"
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.MPIN = ""
            objreq.body.VersionNo = Application.ProductVersion
            objreq.body.ConnectionType = ""


            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            Using reader As New StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream)
                Dim reult As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.LoginViaOTPV1_Res_withoutcookie)(reult)

                ' Here the root element is "Root", unlike "body" in loginV2, so the inferred table
                ' names differ between the two replies.
                Dim xd As XmlDocument = JsonConvert.DeserializeXmlNode(reult, "Root")
                Dim xmldoc As New XmlDocument
                Dim xmlnodereader As New XmlNodeReader(xd)
                Dim dt As New DataTable

                objds.ReadXml(xmlnodereader)
                ' Success requires a parsed reply with body Status 0 and at least one row in the
                ' first inferred table.
                If Not objres Is Nothing AndAlso objres.body.Status = 0 Then
                    If Not objds Is Nothing AndAlso objds.Tables.Count > 0 AndAlso objds.Tables(0).Rows.Count > 0 Then
                        ' The hashed text is "CROSSVERIFY|client|status|otp". Example: client code
                        ' "ab12 ", OTP "123456" and Status 0 become "CROSSVERIFY|AB12|0|123456",
                        ' because the code is trimmed and upper-cased and the numeric status
                        ' becomes "0" when passed as String.
                        Dim Ck As String = calculatechecksum(objres.body.ClientCode.Trim.ToUpper(), atbotp.Text, objres.body.Status)

                        ' Only an exact string match with the server's CheckSum lets the reply be
                        ' stored and the form move on. Otherwise the mismatch is logged and the
                        ' form stays on the OTP layout.
                        If Ck = objres.body.CheckSum Then
                            ' Stored for Button1_Click, which merges it with loginV2 once the PIN
                            ' is verified.
                            _dsLogin2FAwithoutcookie = objds
                            ' The Forgot MPIN path goes to PIN setup (state 0). A normal OTP-only
                            ' login goes straight to PIN entry (state 3).
                            If CallerfromForgotMPIN Then
                                progressStatus = 0
                                reDrawUI()
                            Else
                                progressStatus = 3
                                reDrawUI()
                            End If
                        Else
                            Module1.frmMDI.WriteSys("Data not received from API :/V1/LoginViaOTP", False, False)
                            UserActionLog("OtpVerification", "LoginViaOTP", "Data not received from API :/V1/LoginViaOTP")
                        End If
                    Else
                        Module1.frmMDI.WriteSys("Data not matched from API :/V1/LoginViaOTP", False, False)

                    End If
                Else

                    ' A non-zero status shows the server's message and reveals the resend link so
                    ' a new OTP can be requested.
                    MsgBox(objres.body.Message)
                    lblresentOTP.Visible = True
                End If

                ' The parsed DataSet is returned whether or not it was accepted, and callers do
                ' not use it to decide success.
                Return objds
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Verifies the OTP plus date of birth, captures the session and JWT cookies, and calls
    ''' loginV2. It then merges both replies into _dsLoginV2 and opens the PIN step. Returns the OTP
    ''' reply, or Nothing on exception.
    ''' </summary>
    Public Function LoginViaOTP() As DataSet

        Try
            Dim objds As New DataSet
            Dim cookieJar As New CookieContainer
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

            Dim objreq As New Custom.LoginViaOTPV1_RQ
            Dim objres As New Custom.LoginViaOTP_Res

            Dim encoding As New System.Text.UTF8Encoding()
            Dim dateOFBirth() As Byte
            ' The DOB is validated in btnVerify_Click only when TwoFA is "N" or on the Forgot MPIN
            ' path. A box shorter than eight characters makes Substring throw here, which ends in
            ' the Catch with Nothing returned.
            p_Dob = atbdob.Text.Trim.Substring(4, 4) & atbdob.Text.Trim.Substring(2, 2) & atbdob.Text.Trim.Substring(0, 2)

            ' Encrypt receives the UTF-8 bytes of the YYYYMMDD text, and the array it leaves in
            ' dateOFBirth is Base64-encoded into the DOB field below.
            Encrypt(encoding.GetBytes(p_Dob), dateOFBirth)
            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V2/LoginViaOTP")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)

            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()
            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PLoginViaOTP"


            objreq.body.LoginId = m_sClientCode.Trim()

            objreq.body.DOB = Convert.ToBase64String(dateOFBirth)
            objreq.body.OTP = atbotp.Text.Trim
            objreq.body.PublicIP = GetIPAddress()
            objreq.body.LocalIP = GETlocalip()
            objreq.body.HDSerialNumber = "EXE"
            objreq.body.MACAddress = Functions.MyFunc.MACAddress()
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.MPIN = ""
            objreq.body.VersionNo = Application.ProductVersion
            objreq.body.ConnectionType = ""
            objreq.body.DeviceName = "TradeStationClient " & My.Application.Info.Version.ToString
            objreq.body.SourceAppID = "4"
            objreq.body.LoginSourceName = "TradeStationClient " & My.Application.Info.Version.ToString
            objreq.body.Location = ""
            ' The API key is looked up from the same trimmed login id that is sent as LoginId.
            objreq.body.APIKey = APIKeyValue(objreq.body.LoginId.Trim)


            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using

            ' The response object is kept so its Set-Cookie header can still be read after the
            ' body has been consumed.
            Dim response As HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream)
                Dim reult As String = reader.ReadToEnd

                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.LoginViaOTP_Res)(reult)


                Dim xd As XmlDocument = JsonConvert.DeserializeXmlNode(reult, "Root")
                Dim xmldoc As New XmlDocument
                Dim xmlnodereader As New XmlNodeReader(xd)
                Dim dt As New DataTable


                objds.ReadXml(xmlnodereader)
                If Not objres Is Nothing AndAlso objres.body.Status = 0 Then
                    If Not objds Is Nothing AndAlso objds.Tables.Count > 0 AndAlso objds.Tables(0).Rows.Count > 0 Then


                        ' WebHeaderCollection joins several Set-Cookie values with commas, so
                        ' splitting on commas gives one piece per cookie. An Expires date also
                        ' contains a comma and leaves extra pieces, which match neither cookie
                        ' name and are skipped.
                        Dim tempCookie = response.Headers("Set-cookie")
                        Dim separator = New Char() {","c}
                        Dim cookie = tempCookie.Split(separator, StringSplitOptions.RemoveEmptyEntries)

                        For Each s In cookie
                            If s.Contains("5paisacookie") Then

                                ' The lazy pattern takes the name up to the first "=" and the
                                ' value up to the next ";". Example: "name=abc; path=/" gives
                                ' "name" and "abc". A piece with no ";" after its value does not
                                ' match, and then Captures.Count is 0.
                                Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(s, "(.+?)=(.+?);")


                                If match.Captures.Count > 0 Then
                                    ' The session cookie is added with path "/" to the shared
                                    ' WebSerMethod.CookieJar. CookieToken then points at that jar,
                                    ' which loginV2, SetUserPin and the TOTP check send.
                                    WebSerMethod.CookieJar.Add(New Cookie(match.Groups(1).Value, match.Groups(2).Value, "/", ".tradeservice.example"))

                                    ' The raw value is also kept in a global for code that needs
                                    ' the token without a cookie container.
                                    g_AuthTokenValueloginWebAPI = match.Groups(2).Value
                                    WebSerMethod.CookieToken = WebSerMethod.CookieJar
                                End If
                            ElseIf s.Contains("JwtToken") Then
                                Dim matchjwt As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(s, "(.+?)=(.+?);")


                                If matchjwt.Captures.Count > 0 Then
                                    ' The JWT cookie goes into the local container created at the
                                    ' top of this call. That container becomes CookieTokenJWT, so
                                    ' each successful login replaces the previous JWT container
                                    ' instead of adding to it.
                                    cookieJar.Add(New Cookie(matchjwt.Groups(1).Value, matchjwt.Groups(2).Value, "/", ".jwt.tradeservice.example"))
                                    WebSerMethod.CookieTokenJWT = cookieJar
                                    g_AuthTokenValueloginJWT = matchjwt.Groups(2).Value

                                End If
                            End If
                        Next

                        ' loginV2 runs only after the cookie loop, because it sends the
                        ' CookieToken that was just filled.
                        _dsLoginV2 = loginV2()
                        ' Val returns 0 for empty or non-numeric text, so a blank Status also
                        ' counts as 0 here.
                        If Not _dsLoginV2 Is Nothing AndAlso _dsLoginV2.Tables.Count > 0 AndAlso _dsLoginV2.Tables(0).Rows.Count > 0 AndAlso Val(_dsLoginV2.Tables(0).Rows(0)("Status").ToString()) = 0 Then
                            ' DataColumnCollection.Add throws DuplicateNameException for a name
                            ' the table already holds. Removing Status first lets the OTP reply's
                            ' own Status column be added in the loop below.
                            _dsLoginV2.Tables("body").Columns.Remove("Status")
                            Dim dtCloned As DataTable = objds.Clone().Tables(0)


                            dtCloned.Merge(objds.Tables(0))
                            dtCloned.DataSet.Tables.Add()
                            For Each col As DataColumn In objds.Tables(0).Columns
                                ' The added columns start as DBNull in every row of
                                ' _dsLoginV2.Tables(0); UpdateDatasetRows fills them from objds.
                                _dsLoginV2.Tables(0).Columns.Add(New DataColumn(col.ColumnName, col.DataType))
                            Next


                            ' Copies the OTP reply's values into the new columns by matching on
                            ' the column names both tables share.
                            UpdateDatasetRows(_dsLoginV2, objds)


                            ' Both fields now refer to the same merged DataSet.
                            _dsLogin2FADone = _dsLoginV2
                            ' State 0 is PIN setup. For single-PIN accounts outside the Forgot
                            ' MPIN path, reDrawUI turns this into state 3 on its own.
                            progressStatus = 0
                            reDrawUI()
                        Else
                            Module1.frmMDI.WriteSys("Data not received from API :TTExeLogin", False, False)
                            UserActionLog("OtpVerification", "LoginViaOTP", "Data not received from API :TTExeLogin")
                        End If

                    Else
                        Module1.frmMDI.WriteSys("Data not received from API :/V1/LoginViaOTP", False, False)
                        UserActionLog("OtpVerification", "LoginViaOTP", "Data not received from API :/V1/LoginViaOTP")
                    End If
                Else
                    MsgBox(objres.body.Message)
                    lblresentOTP.Visible = True
                End If

                ' The OTP reply is returned, not the merged DataSet. btnVerify_Click only inspects
                ' it.
                Return objds

            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Function
    ''' <summary>
    ''' For every column name held by both tables, this finds the rows of dataTable2 whose value in
    ''' that column equals row1's value, or all of its rows when row1's value is DBNull. It then
    ''' copies every shared column from each match into
    ''' row1. Example: row1 with ClientCode "AB12" and a dataTable2 row with ClientCode "AB12"
    ''' receives all shared columns from that row. The work is columns × rows1 × rows2, with one
    ''' Select per pair.
    ''' </summary>
    Private Sub UpdateDatasetRows(ByVal dataSet1 As DataSet, dataSet2 As DataSet)


        Dim dataTable1 As DataTable = dataSet1.Tables(0)


        Dim dataTable2 As DataTable = dataSet2.Tables(0)


        ' The columns added in LoginViaOTP hold DBNull, so each of them matches every row of
        ' dataTable2 and copies all shared columns again. When dataTable2 has several rows, the
        ' values from the last row copied remain.
        For Each col As DataColumn In dataTable1.Columns

            If dataTable1.Columns.Contains(col.ColumnName) AndAlso dataTable2.Columns.Contains(col.ColumnName) Then

                For Each row1 As DataRow In dataTable1.Rows
                    Dim primaryKeyValue = row1(col.ColumnName)

                    ' Column names go into the filter without brackets, so they must be plain
                    ' identifiers or Select fails to parse. Apostrophes in the value are doubled
                    ' to keep the quoted literal intact, and a DBNull value matches every row.
                    For Each row2 As DataRow In dataTable2.Select(If(IsDBNull(primaryKeyValue), "", String.Format("{0} = '{1}'", col.ColumnName, primaryKeyValue.ToString().Replace("'", "''"))))

                        For Each col2 As DataColumn In dataTable1.Columns
                            If dataTable2.Columns.Contains(col2.ColumnName) Then
                                ' The value used to match is overwritten as well, along with every
                                ' other shared column.
                                row1(col2.ColumnName) = row2(col2.ColumnName)
                            End If

                        Next
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks for a new OTP through GetOTPForLogin. A Status 3 reply restarts the countdown from its
    ''' ResendOTPAfter and shows its AlertMessage.
    ''' </summary>
    Private Sub lblresentOTP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblresentOTP.Click
        Try
            Dim p_MobResponse As New Custom.GetOTPForLogin_Res
            p_MobResponse = GetOTPForLogin()
            If Not p_MobResponse Is Nothing AndAlso p_MobResponse.Status = 3 Then
                lblresentOTP.Visible = True

                Timer1.Start()
                Timer1.Interval = 1000
                ' CDate throws on text that is not a valid time, and the Catch then skips the
                ' countdown set-up.
                timeleftband = CDate(p_MobResponse.ResendOTPAfter)
                ' Example: "00:00:30" splits into "00", "00" and "30", giving h = 0, m = 0, s = 30
                ' and a 30-second span. The inner Split(":").Last leaves each piece as it is.
                Dim Spl() = p_MobResponse.ResendOTPAfter.Split(":")
                Dim h As Short = CShort(Spl(0).Split(":").Last.Trim)
                Dim m As Short = CShort(Spl(1).Split(":").Last.Trim)
                Dim s As Short = CShort(Spl(2).Split(":").Last.Trim)
                TS = New TimeSpan(h, m, s)
                ' This replaces the TargetDT that GetOTPForLogin has just set, so the server's
                ' ResendOTPAfter decides the wait.
                TargetDT = DateTime.Now.Add(TS)
                If p_MobResponse.Status = 3 Then
                    MsgBox(p_MobResponse.AlertMessage, MsgBoxStyle.Information, "Trade Station")
                ElseIf p_MobResponse.Status = 0 Then
                    MsgBox(p_MobResponse.Message, MsgBoxStyle.Information, "Trade Station")

                End If

            ElseIf Not p_MobResponse Is Nothing AndAlso p_MobResponse.Status = 0 Then
                MsgBox(p_MobResponse.Message, MsgBoxStyle.Information, "Trade Station")

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub OTPVerification_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The global login state takes this client code before any request is made.
            GlobalParam.stLogin.ClientCode = ClientCode
            ' "OLD" opens the OTP layout without calling reDrawUI. progressStatus keeps its
            ' initial 0, so the designer layout plus these changes is what appears.
            If m_sFlow = "OLD" Then
                txtMobileNumber.Text = MobileNumber.Trim
                pnlSetuppin.Visible = False
                Me.Height = 250
                Me.Width = 370
                ' Single-PIN accounts get the confirm box relabelled and moved to the top so that
                ' it serves as a lone "Enter PIN" box.
                If m_sAuthtype = "Oth" Or (m_sAuthtype = "MPI" AndAlso m_s2FA = "Y") Then
                    lblsetuserpin.Visible = False
                    atbsetPin.Visible = False
                    lblconfirmPIN.Text = "Enter PIN"
                    lblconfirmPIN.Location = New Point(18, 10)
                    atbconfirmPin.Location = New Point(15, 23)
                    If m_s2FA = "N" Then
                        lbldob.Visible = True
                        atbdob.Visible = True
                    Else
                        lbldob.Visible = False
                        atbdob.Visible = False
                    End If
                End If

                Me.AcceptButton = btnVerify
            ElseIf m_sFlow = "NEW" Then
                progressStatus = 2
                reDrawUI()
            ElseIf m_sFlow = "PIN" Then
                progressStatus = 1
                reDrawUI()
            Else
                m_sFlow = ""
                txtMobileNumber.Text = MobileNumber.Trim
                pnlSetuppin.Visible = False
                Me.Height = 250
                Me.Width = 370
                progressStatus = 1
                reDrawUI()
            End If

            ' Text that is not numeric makes the comparison with 0 throw, which the Catch only
            ' logs.
            If ResendOTP = 0 AndAlso ResendOTPAfter <> "" Then
                lblresentOTP.Visible = True

                Timer1.Start()
                Timer1.Interval = 1000
                timeleftband = CDate(ResendOTPAfter)
                ' Parsed the same way as in lblresentOTP_Click: "hh:mm:ss" becomes a TimeSpan that
                ' is added to the current time.
                Dim Spl() = ResendOTPAfter.Split(":")
                Dim h As Short = CShort(Spl(0).Split(":").Last.Trim)
                Dim m As Short = CShort(Spl(1).Split(":").Last.Trim)
                Dim s As Short = CShort(Spl(2).Split(":").Last.Trim)
                TS = New TimeSpan(h, m, s)
                TargetDT = DateTime.Now.Add(TS)

            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub reDrawUI()
        ' Controls must be changed on the UI thread. A call from another thread is marshalled
        ' through Invoke with the creDrawUI delegate and then runs this same method again.
        If InvokeRequired Then
            Dim d As New creDrawUI(AddressOf reDrawUI)
            Invoke(d, New Object() {})
        Else
            ' State 0, PIN setup: shows the set-PIN panel and hides the OTP controls.
            If progressStatus = 0 Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                Me.Text = "Setup PIN"
                pnlSetuppin.Visible = True
                pnlSetuppin.Location = New Point(5, 3)

                If m_sAuthtype = "Oth" Or (m_sAuthtype = "MPI" AndAlso m_s2FA = "Y" AndAlso Not CallerfromForgotMPIN) Then
                    lblsetuserpin.Visible = False
                    atbsetPin.Visible = False
                    lblconfirmPIN.Text = "Enter PIN"
                    progressStatus = 3
                    ' The nested call has laid out state 3, so the rest of state 0 is skipped and
                    ' the size and AcceptButton of state 3 remain.
                    reDrawUI()
                    Exit Sub
                End If
                ' On the Forgot MPIN path both the new-PIN and confirm boxes are shown. The
                ' confirm box moves below the new one and the forgot-PIN button is hidden.
                If CallerfromForgotMPIN Then
                    btnforgotPIN.Visible = False
                    atbconfirmPin.Visible = True
                    lblconfirmPIN.Visible = True
                    atbsetPin.Visible = True
                    lblsetuserpin.Visible = True
                    lblconfirmPIN.Text = "CONFIRM 6 DIGIT PIN"
                    lblconfirmPIN.Location = New Point(5, 57)
                    atbconfirmPin.Location = New Point(8, 73)
                End If

                Me.atbsetPin.Focus()
                ' Enter now submits the PIN through btnsubmit_Click.
                Me.AcceptButton = btnsubmit

                btnVerify.Visible = False
                txtMobileNumber.Visible = False
                lblmobilenumber.Visible = False

                lbldob.Visible = False
                atbdob.Visible = False
                lblotpmsg.Visible = False
                lblOTP.Visible = False
                atbotp.Visible = False
                Me.Height = 180
                Me.Width = 250
            ElseIf progressStatus = 1 Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                Me.Text = "OTP Verification"
                pnlGenerateOTP.Visible = True
                Me.Height = 250
                Me.Width = 370
                btnVerify.Visible = True
                Button1.Visible = False
                btnForgotmpin.Visible = False
                atbpinflow2.Visible = False
                Label1.Visible = False

                Me.AcceptButton = btnVerify

                txtMobileNumber.Visible = True

                txtMobileNumber.Focus()
                lblmobilenumber.Visible = True
                ' btnForgotmpin_Click hides PanelENterPin2 before switching here. On that path the
                ' DOB box therefore appears even for TwoFA "Y", which matches the DOB that
                ' btnVerify_Click then requires.
                If TwoFA = "N" Then
                    lbldob.Visible = True
                    atbdob.Visible = True

                Else
                    If Not PanelENterPin2.Visible Then
                        lbldob.Visible = True
                        atbdob.Visible = True

                    Else
                        lbldob.Visible = False
                        atbdob.Visible = False
                    End If

                End If

                lblotpmsg.Visible = True
                lblOTP.Visible = True
                atbotp.Visible = True
                ' Each time state 1 is drawn, both entries are cleared, so an OTP typed before a
                ' resend does not remain.
                atbotp.Text = ""
                atbdob.Text = ""
                ppnltotp.Visible = False
                lnkcantAccess.Visible = False
                btnvalidatetotp.Visible = False
            ElseIf progressStatus = 2 Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow

                Me.Text = "TOTP Verification"
                ppnltotp.Visible = True
                lnkcantAccess.Visible = True
                ppnltotp.Location = New Point(5, 3)
                Me.Height = 180
                Me.Width = 370
                atbtotp.Focus()
                Me.AcceptButton = btnvalidatetotp

                btnVerify.Visible = False
                txtMobileNumber.Visible = False
                lblmobilenumber.Visible = False

                lbldob.Visible = False
                atbdob.Visible = False
                lblotpmsg.Visible = False
                lblOTP.Visible = False
                atbotp.Visible = False

                btnVerify.Visible = False
                txtMobileNumber.Visible = False
                lblmobilenumber.Visible = False

                lbldob.Visible = False
                atbdob.Visible = False
                lblotpmsg.Visible = False
                lblOTP.Visible = False
                atbotp.Visible = False
                pnlSetuppin.Visible = False
            ElseIf progressStatus = 3 Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                PanelENterPin2.Visible = True
                Button1.Visible = True
                btnForgotmpin.Visible = True
                atbpinflow2.Visible = True
                Label1.Visible = True
                atbpinflow2.Focus()
                Me.Text = "PIN Verification"
                ' Single-PIN accounts get the title "Enter PIN"; all others get "PIN
                ' Verification".
                If m_sAuthtype = "Oth" Or (m_sAuthtype = "MPI" AndAlso m_s2FA = "Y") Then
                    Me.Text = "Enter PIN"
                Else
                    Me.Text = "PIN Verification"
                End If
                PanelENterPin2.Visible = True
                PanelENterPin2.Location = New Point(5, 3)
                Me.Height = 150
                Me.Width = 370
                Me.AcceptButton = Button1

                lnkcantAccess.Visible = False
                btnVerify.Visible = False
                txtMobileNumber.Visible = False
                lblmobilenumber.Visible = False

                lbldob.Visible = False
                atbdob.Visible = False
                lblotpmsg.Visible = False
                lblOTP.Visible = False
                atbotp.Visible = False

                btnVerify.Visible = False
                txtMobileNumber.Visible = False
                lblmobilenumber.Visible = False

                lbldob.Visible = False
                atbdob.Visible = False
                lblotpmsg.Visible = False
                lblOTP.Visible = False
                atbotp.Visible = False
                pnlSetuppin.Visible = False

            End If
        End If

    End Sub

    Private Sub btnsubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsubmit.Click
        Try
            Dim objres As New Custom.SetUserPinRes
            ' The new-PIN box is checked only when it is visible, because the single-PIN layout
            ' hides it.
            If atbsetPin.Text.Trim = "" AndAlso atbsetPin.Visible Then
                MsgBox("Please Enter The Set Pin", MsgBoxStyle.Information, "Trade Station")
                atbsetPin.Focus()
                Exit Sub
            ElseIf Trim(atbconfirmPin.Text.Trim) = "" Then
                MsgBox("Please Enter the Confirm Pin", MsgBoxStyle.Information, "Trade Station")
                atbconfirmPin.Focus()
                Exit Sub
            ElseIf atbsetPin.Text.Trim.Length = 6 AndAlso atbconfirmPin.Text.Trim.Length = 6 Then
                If Not IsNumeric(atbsetPin.Text.Trim) Or Not IsNumeric(atbconfirmPin.Text.Trim) Then
                    MsgBox("Please enter the pin in Numeric format.", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If
            ElseIf atbsetPin.Text.Trim.Length < 6 AndAlso atbsetPin.Visible Then
                MsgBox("Please enter 6 digit pin", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            ' The two boxes must match exactly after trimming before SetUserPin is called.
            If atbsetPin.Text.Trim <> atbconfirmPin.Text.Trim Then
                MsgBox("Kindly enter correct pin", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            ElseIf atbsetPin.Text.Trim = atbconfirmPin.Text.Trim Then
                objres = SetUserPin(_dsLoginV2)
            ElseIf atbconfirmPin.Text.Trim <> "" AndAlso (m_sAuthtype = "Oth" Or (m_sAuthtype = "MPI" AndAlso m_s2FA = "Y")) Then
                objres = SetUserPin(_dsLoginV2)

            Else
                MsgBox("Please enter valid pin", MsgBoxStyle.Information, "Trade Station")
            End If

            ' On success SetUserPin has already closed the form and started prelogin. This message
            ' covers only failure or a missing reply.
            If objres Is Nothing OrElse objres.body.Status <> 0 OrElse objres.head.status <> 0 Then
                MsgBox(If(objres Is Nothing, "Unable to set the PIN. Please try again.", objres.body.Message), MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the PIN, encrypted and Base64-encoded, with the session cookie in CookieToken, so it
    ''' needs a prior successful LoginViaOTP. On success the dialog closes and login continues with
    ''' _dsLoginV2.
    ''' </summary>
    Public Function SetUserPin(ds As DataSet) As Custom.SetUserPinRes

        Try
            Dim objreq As New Custom.SetUserPinV2Req
            Dim objres As New Custom.SetUserPinRes
            Dim encoding As New System.Text.UTF8Encoding()

            Dim pin() As Byte
            ' Only the confirm box is encrypted and sent. It equals the new-PIN box after the
            ' checks in btnsubmit_Click.
            Encrypt(encoding.GetBytes(atbconfirmPin.Text), pin)

            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V4/SetUserPin")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)
            ' The session cookie from LoginViaOTP has to be in CookieToken, because this request
            ' carries no OTP or DOB of its own.
            request.CookieContainer = WebSerMethod.CookieToken

            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()

            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PSUPV3"


            objreq.body.ClientCode = m_sClientCode.Trim

            objreq.body.ClientType = 1
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.Pin = Convert.ToBase64String(pin)
            objreq.body.RequestType = "NEW"
            objreq.body.MACAddress = Functions.MyFunc.MACAddress()
            objreq.body.SourceAppID = "4"
            objreq.body.DeviceName = "TradeStationClient " & My.Application.Info.Version.ToString

            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length

            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            Using reader As New StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream)

                Dim reult As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.SetUserPinRes)(reult)


                If Not objres Is Nothing AndAlso objres.body.Status = 0 Then
                    ' Closing raises the Closing and FormClosed handlers, which re-enable the
                    ' login form before prelogin runs.
                    Me.Hide()
                    Me.Close()
                    ' The reply is closed first: left open, it holds one of the host's two connections for the whole login.
                    reader.Close()
                    frmLogin.prelogin(_dsLoginV2)

                Else
                    ' A failure restarts Timer1, whose ticks count toward whatever TargetDT
                    ' currently holds.
                    Timer1.Start()
                    Timer1.Interval = 1000
                    timeLeft = 30
                End If
                Return objres
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Requests an OTP for the trimmed client code with its API key. A Status 0 reply updates
    ''' MobileNumber. Either outcome restarts the resend countdown: from ResendOTPAfter when an
    ''' alert message came back, and from a fixed 30 seconds otherwise. It returns the parsed reply,
    ''' or Nothing after an exception.
    ''' </summary>
    Public Function GetOTPForLogin() As Custom.GetOTPForLogin_Res
        Try
            Dim objreq As New Custom.GetOTPForLogin_RQ
            Dim objres As New Custom.GetOTPForLogin_Res
            Dim request1 As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V2/GetOTPForLogin")
            request1.Headers.Clear()
            request1.ContentType = "application/json; charset=utf-8"
            request1.Method = "POST"
            request1.Accept = "text/JSON"

            request1.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request1.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)

            objreq.LoginId = m_sClientCode.Trim
            objreq.APIKey = APIKeyValue(objreq.LoginId.Trim)
            Dim jsonRequest = JsonConvert.SerializeObject(objreq)
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteArray As Byte() = encoding.GetBytes(jsonRequest)
            request1.ContentLength = byteArray.Length
            Using reqStream As Stream = request1.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            Using reader As New StreamReader(CType(request1.GetResponse, System.Net.HttpWebResponse).GetResponseStream)
                Dim result As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.GetOTPForLogin_Res)(result)

                ' Only a Status 0 reply that carries an alert message takes its wait time from
                ' ResendOTPAfter.
                If Not objres Is Nothing AndAlso objres.Status = 0 And objres.AlertMessage <> "" Then
                    lblresentOTP.Visible = True

                    Timer1.Start()
                    Timer1.Interval = 1000
                    ' The mobile number from the reply replaces the one passed in, and the OTP
                    ' screen shows it.
                    MobileNumber = objres.MobileNumber
                    timeleftband = CDate(objres.ResendOTPAfter)
                    Dim Spl() = objres.ResendOTPAfter.Split(":")
                    Dim h As Short = CShort(Spl(0).Split(":").Last.Trim)
                    Dim m As Short = CShort(Spl(1).Split(":").Last.Trim)
                    Dim s As Short = CShort(Spl(2).Split(":").Last.Trim)
                    TS = New TimeSpan(h, m, s)
                    TargetDT = DateTime.Now.Add(TS)

                Else
                    If Not objres Is Nothing AndAlso objres.Status = 0 Then
                        MobileNumber = objres.MobileNumber
                    End If
                    ' Every other outcome, including an empty alert, falls back to a 30-second
                    ' wait.
                    Timer1.Start()
                    Timer1.Interval = 1000
                    timeLeft = 30

                    ' 0 hours, 0 minutes and 30 seconds give the fixed span added to the current
                    ' time.
                    Dim h As Short = CShort("00")
                    Dim m As Short = CShort("00")
                    Dim s As Short = CShort("30")
                    TS = New TimeSpan(h, m, s)
                    TargetDT = DateTime.Now.Add(TS)

                End If

                Return objres
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The remaining time is recomputed from the clock on each tick, so a late tick does
            ' not slow the countdown.
            TS = TargetDT.Subtract(DateTime.Now)
            ' Only the hours, minutes and seconds parts are tested. A negative span or a span of
            ' whole days ends the countdown.
            If TS.Hours > 0 Or TS.Minutes > 0 Or TS.Seconds > 0 Then
                ' The custom formats print two digits each. Example: 65 seconds left shows "Resend
                ' OTP In 00:01:05".
                lblresentOTP.Text = "Resend OTP In " & TS.ToString("hh") & ":" & TS.ToString("mm") & ":" & TS.ToString("ss")
                lblresentOTP.Enabled = False
            Else

                lblresentOTP.Text = "Resend OTP "
                lblresentOTP.Visible = True
                lblresentOTP.Enabled = True

                ' The timer stops once the link is re-enabled, and a later resend starts it again.
                Timer1.Stop()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns from PIN setup to the OTP layout and requests a fresh OTP. Unlike
    ''' btnForgotmpin_Click, it does not set CallerfromForgotMPIN.
    ''' </summary>
    Private Sub btnforgotPIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnforgotPIN.Click
        Try
            txtMobileNumber.Text = MobileNumber.Trim
            pnlSetuppin.Visible = False
            Me.Height = 250
            Me.Width = 370
            progressStatus = 1
            reDrawUI()
            lblresentOTP_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Sub btnvalidatetotp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnvalidatetotp.Click
        Try

            ' Six-character entries must be numeric, and shorter ones are rejected before any
            ' request is made.
            If atbtotp.Text.Trim.Length = 6 Then
                If Not IsNumeric(atbtotp.Text.Trim) Then
                    MsgBox("Please enter the pin in Numeric format.", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If
            ElseIf atbtotp.Text.Trim.Length < 6 Then
                MsgBox("Please enter 6 digit pin", MsgBoxStyle.Information, "Trade Station")
                Exit Sub

            End If
            Dim objreq As New Custom.ValidateQRCodeForLoginRequestV1
            Dim objres As New Custom.ValidateQRCodeForLoginResponseV1
            Dim encoding As New System.Text.UTF8Encoding()

            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/ValidateQRCodeForLogin")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)
            ' The TOTP check is sent with the session cookie container, like loginV2.
            request.CookieContainer = WebSerMethod.CookieToken
            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()
            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PLoginViaOTP"

            objreq.body.LoginId = m_sClientCode.Trim()
            objreq.body.ManualEntryKey = ""
            objreq.body.MACAddress = Functions.MyFunc.MACAddress()
            objreq.body.RequestIdentity = ""
            objreq.body.OTP = atbtotp.Text.Trim
            objreq.body.LocalIP = GETlocalip()
            objreq.body.PublicIP = GetIPAddress()
            objreq.body.HDSerialNumber = "EXE"
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.VersionNo = Application.ProductVersion
            objreq.body.RequestNo = 0


            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            Using reader As New StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream)
                Dim reult As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.ValidateQRCodeForLoginResponseV1)(reult)
                Dim xd As XmlDocument = JsonConvert.DeserializeXmlNode(reult, "Root")
                Dim xmldoc As New XmlDocument
                Dim xmlnodereader As New XmlNodeReader(xd)
                Dim dt As New DataTable

                ' On success the client code returned by the server replaces the current one and
                ' is used by the later PIN verification.
                If Not objres Is Nothing AndAlso objres.body.Status = 0 Then
                    m_sClientCode = objres.body.ClientCode.Trim()
                    ' The TOTP reply is kept only on success, so Button1_Click finds rows in it
                    ' only after this path.
                    _dsVerification.ReadXml(xmlnodereader)
                    ' After a TOTP the user goes straight to PIN entry (state 3).
                    progressStatus = 3
                    Dim expire As Date = ConvertToIST(objres.body.CleareDt)
                    reDrawUI()

                Else
                    ' Failure shows the server's message, logs it and leaves the TOTP layout open
                    ' for another try.
                    Module1.frmMDI.WriteSys(objres.body.Message, False, False)
                    MessageBox.Show(Me, objres.body.Message, "Trade Station", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    UserActionLog("OTPVerification", "btnvalidatetotp_Click", objres.body.Message)
                    Exit Sub

                End If

            End Using


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Converts a UTC time to India Standard Time (UTC+05:30), so 10:00 UTC gives 15:30. The zone
    ''' is built here (it has no daylight saving), since Mono knows no Windows zone ids.
    ''' ConvertTimeFromUtc throws ArgumentException for a value whose Kind is Local.
    ''' </summary>
    Public Function ConvertToIST(ByVal utcDateTime As DateTime) As DateTime
        Dim istZone As TimeZoneInfo = TimeZoneInfo.CreateCustomTimeZone("India Standard Time", New TimeSpan(5, 30, 0), "India Standard Time", "India Standard Time")
        Return TimeZoneInfo.ConvertTimeFromUtc(utcDateTime, istZone)
    End Function
    ''' <summary>
    ''' Verifies the PIN typed in the state-3 box with no cookie container. On success it captures
    ''' the session and JWT cookies the same way LoginViaOTP does, so loginV2 can run after it. It
    ''' returns the parsed reply, or Nothing after an exception.
    ''' </summary>
    Public Function UserPinVerificationwithclientcode() As Custom.UserPinVerificationV1Res
        Try
            Dim cookieJar As New CookieContainer
            Dim objreq As New Custom.UserPinVerificationV1Req
            Dim objres As New Custom.UserPinVerificationV1Res
            Dim pin() As Byte
            Dim encoding As New System.Text.UTF8Encoding()
            ' The PIN bytes are encrypted and later Base64-encoded into the Pin field, as in
            ' SetUserPin.
            Encrypt(encoding.GetBytes(atbpinflow2.Text), pin)

            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V1/UserPinVerificationWithClientCodeGetToken")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"

            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)

            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()
            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PUPVV1"

            objreq.body.ClientCode = m_sClientCode.Trim()
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.DeviceWithSMS = "Y"
            objreq.body.APIKey = APIKeyValue(objreq.body.ClientCode.Trim())
            objreq.body.DeviceName = "TradeStationClient " & My.Application.Info.Version.ToString
            objreq.body.SourceAppID = "4"
            objreq.body.PublicIP = GetIPAddress()
            objreq.body.LoginSourceName = "TradeStationClient " & My.Application.Info.Version.ToString
            objreq.body.Location = ""
            objreq.body.MACAddress = Functions.MyFunc.MACAddress()
            ' MobileNumber is unset unless a caller or GetOTPForLogin supplied one, and then an
            ' empty mobile number is sent.
            If MobileNumber IsNot Nothing Then
                objreq.body.MobileNo = MobileNumber.Trim()
            Else
                objreq.body.MobileNo = ""

            End If

            objreq.body.Pin = Convert.ToBase64String(pin)
            objreq.body.RequestType = "AuthForLogin"

            Dim json As Object = JsonConvert.SerializeObject(objreq)
            Dim byteArray As Byte() = encoding.GetBytes(json)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using


            Dim response As HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream)
                Dim reult As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.UserPinVerificationV1Res)(reult)
                If Not objres Is Nothing Then
                    If objres.body.Status = 0 Then

                        ' The Set-Cookie handling matches LoginViaOTP: split on commas and match
                        ' each piece against the two cookie names.
                        Dim tempCookie = response.Headers("Set-cookie")
                        Dim separator = New Char() {","c}
                        Dim cookie = tempCookie.Split(separator, StringSplitOptions.RemoveEmptyEntries)

                        For Each s In cookie
                            If s.Contains("5paisacookie") Then

                                Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(s, "(.+?)=(.+?);")


                                If match.Captures.Count > 0 Then
                                    WebSerMethod.CookieJar.Add(New Cookie(match.Groups(1).Value, match.Groups(2).Value, "/", ".tradeservice.example"))

                                    WebSerMethod.CookieToken = WebSerMethod.CookieJar
                                    g_AuthTokenValueloginWebAPI = match.Groups(2).Value
                                End If
                            ElseIf s.Contains("JwtToken") Then
                                Dim matchjwt As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(s, "(.+?)=(.+?);")


                                If matchjwt.Captures.Count > 0 Then
                                    ' A new JWT container is created on every call, so it replaces
                                    ' any earlier one.
                                    cookieJar.Add(New Cookie(matchjwt.Groups(1).Value, matchjwt.Groups(2).Value, "/", ".jwt.tradeservice.example"))
                                    WebSerMethod.CookieTokenJWT = cookieJar
                                    g_AuthTokenValueloginJWT = matchjwt.Groups(2).Value

                                End If
                            End If
                        Next
                    End If
                End If
                Return objres
            End Using

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' After the PIN is verified, loginV2 is called and the first stored reply that has rows
    ''' decides the data: TOTP first, then the merged OTP result, then the OTP-only reply. The
    ''' chosen reply is merged where needed and passed to frmLogin.prelogin.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim objres As New Custom.UserPinVerificationV1Res
            objres = UserPinVerificationwithclientcode()
            If Not objres Is Nothing AndAlso objres.body.Status = 0 AndAlso objres.head.status = 0 Then
                ' Closing first lets the login form be re-enabled by the close handlers while the
                ' rest of this handler still runs.
                Me.Close()

                Dim ds As DataSet
                ' loginV2 depends on the session cookie that UserPinVerificationwithclientcode has
                ' just stored.
                ds = loginV2()
                If Not _dsVerification Is Nothing AndAlso _dsVerification.Tables.Count > 0 AndAlso _dsVerification.Tables(0).Rows.Count > 0 Then
                    If Not ds Is Nothing Then

                        If ds.Tables.Count > 0 Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                ' Status is removed from the loginV2 body table so that the TOTP
                                ' reply's Status column can be added without a duplicate name.
                                ds.Tables("body").Columns.Remove("Status")
                                Dim dtCloned As DataTable = _dsVerification.Clone().Tables(0)
                                dtCloned.Merge(_dsVerification.Tables(0))

                                dtCloned.DataSet.Tables.Add()
                                For Each col As DataColumn In _dsVerification.Tables(0).Columns

                                    ds.Tables(0).Columns.Add(New DataColumn(col.ColumnName, col.DataType))
                                Next
                                ' Fills the added columns with the TOTP reply's values by matching
                                ' on the shared column names.
                                UpdateDatasetRows(ds, _dsVerification)


                                Me.Hide()
                                frmLogin.prelogin(ds)

                            End If
                        End If
                    End If
                ElseIf Not _dsLogin2FADone Is Nothing AndAlso _dsLogin2FADone.Tables.Count > 0 AndAlso _dsLogin2FADone.Tables(0).Rows.Count > 0 Then
                    Me.Hide()
                    frmLogin.prelogin(_dsLogin2FADone)
                ElseIf Not _dsLogin2FAwithoutcookie Is Nothing AndAlso _dsLogin2FAwithoutcookie.Tables.Count > 0 AndAlso _dsLogin2FAwithoutcookie.Tables(0).Rows.Count > 0 Then
                    Me.Hide()
                    If Not ds Is Nothing Then

                        If ds.Tables.Count > 0 Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                ' Same merge as in the TOTP branch, with the OTP-only reply as the
                                ' source.
                                ds.Tables("body").Columns.Remove("Status")
                                Dim dtCloned As DataTable = _dsLogin2FAwithoutcookie.Clone().Tables(0)
                                dtCloned.Merge(_dsLogin2FAwithoutcookie.Tables(0))

                                dtCloned.DataSet.Tables.Add()
                                For Each col As DataColumn In _dsLogin2FAwithoutcookie.Tables(0).Columns

                                    ds.Tables(0).Columns.Add(New DataColumn(col.ColumnName, col.DataType))
                                Next
                                UpdateDatasetRows(ds, _dsLogin2FAwithoutcookie)


                                frmLogin.prelogin(ds)

                            End If
                        End If
                    End If
                End If
                Me.Close()
            Else
                ' A failed PIN check leaves the form open in state 3 with the server's message.
                MsgBox(If(objres Is Nothing, "Unable to verify the PIN. Please try again.", objres.body.Message), MsgBoxStyle.Information, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try


    End Sub
    ''' <summary>
    ''' Asks for the binding status of this login id and device and logs the returned authentication
    ''' type. It returns the parsed reply, or Nothing after an exception.
    ''' </summary>
    Public Function GetDeviceBindingStatus() As Custom.GetDeviceBindingStatusRes
        Try
            Dim objreq As New Custom.GetDeviceBindingStatusReq
            Dim objres As New Custom.GetDeviceBindingStatusRes
            Dim request As HttpWebRequest = WebRequest.Create(WebSerMethod.MServiceURLAuth & "/V2/GetDeviceBindingStatus")
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" & WebSerMethod.MUserIDAuth)
            request.Headers.Add("Password:" & WebSerMethod.MPasswordAuth)
            objreq.head.appName = "5PTRADE"
            objreq.head.appVer = My.Application.Info.Version.ToString()
            objreq.head.key = WebSerMethod.HeaderKey
            objreq.head.osName = "WINDOWS"
            objreq.head.requestCode = "5PGDBS"
            objreq.body.LoginId = m_sClientCode.Trim()
            objreq.body.DeviceID = Functions.MyFunc.MACAddress()
            objreq.body.APIKey = APIKeyValue(objreq.body.LoginId.Trim)

            Dim jsonRequest = JsonConvert.SerializeObject(objreq)
            Dim encoding As New System.Text.UTF8Encoding()
            Dim byteArray As Byte() = encoding.GetBytes(jsonRequest)
            request.ContentLength = byteArray.Length
            Using reqStream As Stream = request.GetRequestStream
                reqStream.Write(byteArray, 0, byteArray.Length)
                reqStream.Close()
            End Using
            Using reader As New StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream)
                Dim result As String = reader.ReadToEnd
                Dim js As New System.Web.Script.Serialization.JavaScriptSerializer
                objres = js.Deserialize(Of Custom.GetDeviceBindingStatusRes)(result)
                If Not objres Is Nothing AndAlso objres.head.status = 0 Then
                    ' The log text shows what each type means here: "" has no PIN, "MPI" has a PIN
                    ' set, and "Oth" has both a PIN and a device lock.
                    If objres.body.AuthenticationType = "" Then
                        UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objres.body.AuthenticationType)
                    ElseIf objres.body.AuthenticationType = "MPI" Then
                        UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objres.body.AuthenticationType & "Pin is set")
                    ElseIf objres.body.AuthenticationType = "Oth" Then
                        UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objres.body.AuthenticationType & "PIN and device lock both are set")

                    End If
                End If
                Return objres
            End Using
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Falls back from TOTP to OTP. It checks device binding, requests an OTP and copies the client
    ''' code, mobile number, authentication type and TwoFA from the two replies before drawing the
    ''' OTP layout.
    ''' </summary>
    Private Sub lnkcantAccess_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkcantAccess.LinkClicked
        Try
            Dim p_MobResponse As New Custom.GetOTPForLogin_Res
            Dim deviceBindingres As New Custom.GetDeviceBindingStatusRes
            deviceBindingres = GetDeviceBindingStatus()
            ' Here the body Status decides, while GetDeviceBindingStatus logs only when the head
            ' status is 0.
            If Not deviceBindingres Is Nothing AndAlso deviceBindingres.body.Status = 0 Then
                p_MobResponse = GetOTPForLogin()
                ' Flow is set even when the OTP request then fails, and the layout stays on TOTP
                ' in that case.
                Flow = "OLD"
                If Not p_MobResponse Is Nothing AndAlso p_MobResponse.Status = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                    ClientCode = p_MobResponse.ClientCode
                    MobileNumber = p_MobResponse.MobileNumber
                    AuthenticationTYpe = deviceBindingres.body.AuthenticationType
                    TwoFA = deviceBindingres.body.twoFA
                    progressStatus = 1
                    txtMobileNumber.Text = MobileNumber.Trim
                    pnlSetuppin.Visible = False
                    Me.Height = 250
                    Me.Width = 370
                    ' The same single-PIN layout as at Load is prepared now, so a later state 0
                    ' shows one "Enter PIN" box.
                    If m_sAuthtype = "Oth" Or (m_sAuthtype = "MPI" AndAlso m_s2FA = "Y") Then
                        lblsetuserpin.Visible = False
                        atbsetPin.Visible = False
                        lblconfirmPIN.Text = "Enter PIN"
                        lblconfirmPIN.Location = New Point(18, 10)
                        atbconfirmPin.Location = New Point(15, 23)


                    End If

                    reDrawUI()
                    Me.Refresh()
                End If


            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Re-enables the login form and resets its cursor whenever this dialog closes.
    ''' </summary>
    Private Sub OTPVerification_Closing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If modWindows.frmLogin IsNot Nothing Then
                modWindows.frmLogin.EnableDisableControls(True)
                modWindows.frmLogin.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the restore done in Closing. Both set the same values, so running both leaves the
    ''' same result.
    ''' </summary>
    Private Sub OTPVerification_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If modWindows.frmLogin IsNot Nothing Then
                modWindows.frmLogin.EnableDisableControls(True)
                modWindows.frmLogin.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Joins the inputs as "CROSSVERIFY|clientcode|status|otp" and returns ComputeSha256HashHex of
    ''' that text. It returns Nothing when an exception is caught.
    ''' </summary>
    Public Function calculatechecksum(ByVal clientcode As String, ByVal otp As String, ByVal status As String) As String
        Try
            Dim strcheck As String = ComputeSha256HashHex("CROSSVERIFY|" & clientcode & "|" & status & "|" & otp)
            Return strcheck
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Starts the Forgot MPIN path. The flag makes btnVerify_Click require the DOB and take
    ''' LoginViaOTP, and hiding PanelENterPin2 makes state 1 show the DOB box.
    ''' </summary>
    Private Sub btnForgotmpin_Click(sender As System.Object, e As System.EventArgs) Handles btnForgotmpin.Click
        Try
            CallerfromForgotMPIN = True
            PanelENterPin2.Visible = False
            Me.Height = 250
            Me.Width = 370
            progressStatus = 1
            reDrawUI()
            lblresentOTP_Click(sender, e)
            ' The box is filled after lblresentOTP_Click, so it shows a MobileNumber that
            ' GetOTPForLogin may just have replaced.
            If MobileNumber IsNot Nothing AndAlso Not (String.IsNullOrEmpty(MobileNumber.Trim())) Then
                txtMobileNumber.Text = MobileNumber.Trim
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Signature used by reDrawUI to re-invoke itself on the UI thread.
    ''' </summary>
    Delegate Sub creDrawUI()
End Class

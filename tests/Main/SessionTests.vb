Imports System.IO
Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The main window (LoginTests' one when that ran first) against the broker stand-in, run in-process
' (the newest one started serves its data on every port started), and a user's way through the
' login window and its OTP dialog: OTP and date of birth from the stand-in's log, the
' authenticator's code, PIN set-up or entry, Forgot MPIN. Other dialogs are closed (logout
' confirmed) and their texts kept.
Friend Module Session
    Friend Url As String
    Friend Shown As New List(Of String)
    Private m_Started As Boolean
    Private ReadOnly m_Answered As New HashSet(Of Form)

    Friend Sub Start()
        If Not m_Started Then
            m_Started = True
            Dim t As New TcpListener(IPAddress.Loopback, 0)
            t.Start()
            Url = "http://127.0.0.1:" & CType(t.LocalEndpoint, IPEndPoint).Port
            t.Stop()
            BrokerServer.Program.Start(CInt(Url.Split(":"c).Last), Path.Combine(Path.GetTempPath, "SessionTests" & Url.Split(":"c).Last))
            For Each s As String() In {({"WebServiceURL", "/Tservice/"}), ({"MServiceURL", "/Mob/Service1.svc"}), ({"MServiceURLAuth", "/AuthenticateService/Service1.svc"}), ({"ScripMasterFileURL", "/Download/TTADVClient/"}), ({"SupportingFileURL", "/TTAvatar/Download/SupportingFiles4/"}), ({"WebAPIUrl5P", "/brokerapi/api/"})}
                TradeStationMain.My.MySettings.Default(s(0)) = Url & s(1)
            Next
            ForMACAddress()
            If frmMDI Is Nothing OrElse frmMDI.IsDisposed Then Call New MainMDI().Show()
            Pump(Function() WebSerMethod.WebRefTTAdv IsNot Nothing) ' the web services the main window connects
        End If
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.Phone_No
        Shown.Clear()
    End Sub

    ''' <summary>The user's session: kept when he is logged in already, else after a logout and Login.</summary>
    Friend Sub LoggedIn(ByVal user As String, ByVal dob As String, ByVal pin As String)
        If g_OrderRequestCode = user Then Exit Sub
        LoggedOut()
        Login(user, dob, pin)
    End Sub

    Friend Sub LoggedOut()
        If g_OrderRequestCode <> "" Then Logout()
    End Sub

    Private Function LastOtp(ByVal user As String) As String
        Dim log As String = Path.Combine(BrokerServer.Program.Data.DataDir, "BrokerServer.log")
        Return File.ReadAllLines(log).Last(Function(l) l.Contains("OTP for " & user)).Split(" "c).Last
    End Function

    ''' <summary>Clicks Generate OTP for the user and answers the dialogs until they close (or 30 s
    ''' pass): OTP and DOB, the TOTP of the user's secret, the PIN (set up or entered), and Forgot
    ''' MPIN when asked for. A step still shown 5 s after its answer is answered again.</summary>
    Friend Sub Login(ByVal user As String, ByVal dob As String, ByVal pin As String, Optional ByVal forgot As Boolean = False)
        Dim until As Date = Now.AddSeconds(30), answered As String = "", at As Date
        Dim tmr As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 Dim others As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not TypeOf x Is OTPVerification).ToList
                                 others.ForEach(AddressOf Answer)
                                 If others.Count > 0 Then Exit Sub ' the OTP dialog waits for its message box
                                 For Each otp As OTPVerification In Application.OpenForms.OfType(Of OTPVerification).ToList
                                     If Now > until Then otp.BeginInvoke(New Action(AddressOf otp.Close)) : Continue For ' stuck: the dialog gives up
                                     If otp.Text = answered AndAlso Now < at.AddSeconds(5) Then Continue For
                                     answered = otp.Text : at = Now
                                     Select Case otp.Text ' the step the dialog shows
                                         Case "TOTP Verification"
                                             Dim secret As String = CStr(BrokerServer.Program.Data.FindUser(user)("TOTPSecret"))
                                             otp.atbtotp.Text = Authenticator(secret)
                                             otp.BeginInvoke(New Action(AddressOf otp.btnvalidatetotp.PerformClick))
                                         Case "Enter PIN", "PIN Verification"
                                             If forgot Then
                                                 otp.BeginInvoke(New Action(AddressOf otp.btnForgotmpin.PerformClick))
                                             Else
                                                 otp.atbpinflow2.Text = pin
                                                 otp.BeginInvoke(New Action(AddressOf otp.Button1.PerformClick))
                                             End If
                                         Case "OTP Verification"
                                             forgot = False
                                             otp.atbotp.Text = LastOtp(user)
                                             If otp.atbdob.Visible Then otp.atbdob.Text = dob
                                             otp.BeginInvoke(New Action(AddressOf otp.btnVerify.PerformClick))
                                         Case "Setup PIN"
                                             If otp.atbsetPin.Visible Then otp.atbsetPin.Text = pin
                                             otp.atbconfirmPin.Text = pin
                                             otp.BeginInvoke(New Action(AddressOf otp.btnsubmit.PerformClick))
                                     End Select
                                 Next
                             End Sub
        frmLogin.quavotraUsername.Text = user
        frmLogin.btnlgetotp.PerformClick()
        tmr.Dispose()
    End Sub

    ''' <summary>The user's authenticator app: RFC 6238 (HMAC-SHA1, 30 s steps, 6 digits) of a base-32 secret.</summary>
    Private Function Authenticator(ByVal secret As String) As String
        Dim key As New List(Of Byte), acc As Integer = 0, n As Integer = 0
        For Each ch As Char In secret
            acc = ((acc << 5) And &HFFFF) Or "ABCDEFGHIJKLMNOPQRSTUVWXYZ234567".IndexOf(ch) : n += 5
            If n >= 8 Then n -= 8 : key.Add(CByte((acc >> n) And 255))
        Next
        Dim msg() As Byte = BitConverter.GetBytes(CLng(Math.Floor((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds / 30))).Reverse.ToArray
        Dim h() As Byte = New System.Security.Cryptography.HMACSHA1(key.ToArray).ComputeHash(msg)
        Return ((BitConverter.ToInt32(h.Skip(h(19) And 15).Take(4).Reverse.ToArray, 0) And &H7FFFFFFF) Mod 1000000).ToString("000000")
    End Function

    ''' <summary>Keeps a dialog's text and closes it (Yes to the logout question and to an order's;
    ''' the running-account consent agreed to).</summary>
    Private Sub Answer(ByVal f As Form)
        Dim field As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim text As String = If(field Is Nothing, f.Name, CStr(field.GetValue(f)))
        If Not m_Answered.Add(f) Then Exit Sub
        Shown.Add(text)
        Dim consent As frmRunningAccount = TryCast(f, frmRunningAccount)
        If consent IsNot Nothing Then
            consent.BeginInvoke(New Action(Sub()
                                               consent.optAgreeAndAuthorize.Checked = True
                                               consent.btnContinue.PerformClick()
                                           End Sub))
            Exit Sub
        End If
        f.BeginInvoke(New Action(Sub() f.DialogResult = If(text = "Do you want to logout ?" OrElse text.Contains("Do You Wish to Place the Order?"), DialogResult.Yes, DialogResult.Cancel)))
    End Sub

    ''' <summary>Runs an action while the dialogs it opens are answered as in Login.</summary>
    Friend Sub Answering(ByVal act As Action, Optional ByVal dialog As Action(Of Form) = Nothing)
        Dim seen As New HashSet(Of Form)
        Dim tmr As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If Not f.Modal OrElse Not seen.Add(f) Then Continue For
                                     If dialog IsNot Nothing AndAlso f.GetType.Name <> "MessageBoxForm" Then
                                         f.BeginInvoke(New Action(Sub() dialog(f)))
                                     Else
                                         Answer(f)
                                     End If
                                 Next
                             End Sub
        act()
        tmr.Dispose()
    End Sub

    Friend Sub Logout()
        Answering(AddressOf frmMDI.LogoutToolStripMenuItem.PerformClick)
    End Sub

    ''' <summary>Lets the window thread work (dialogs answered) until the condition holds or 10 s pass.</summary>
    Friend Function Pump(ByVal until As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(10)
        Answering(Sub()
                      While Not until() AndAlso Now < t
                          Application.DoEvents()
                          Threading.Thread.Sleep(10)
                      End While
                  End Sub)
        Return until()
    End Function

    Friend Function Seen() As String
        Return String.Join(" | ", Shown) & vbLf & String.Join(vbLf, g_ErrorLog25.Cast(Of String))
    End Function

    Friend Function Browser(ByVal title As String) As FrmBrowser
        Return frmMDI.MdiChildren.OfType(Of FrmBrowser).LastOrDefault(Function(b) b.Text = title)
    End Function
End Module

' Login and session jobs of the terminal, each from the login window.
Public Class SessionTests
    Public Sub New()
        Session.Start()
    End Sub

    ' A client code the broker does not know is refused, and the login window stays usable.
    <Fact>
    Public Sub UnknownClientCodeLeavesTheLoginWindowUsable()
        LoggedOut()
        Answering(Sub()
                      frmLogin.quavotraUsername.Text = "NOSUCH9"
                      frmLogin.btnlgetotp.PerformClick()
                  End Sub)
        Assert.True(frmLogin.quavotraUsername.Enabled)
        Assert.Equal("", g_OrderRequestCode)
    End Sub

    ' A login the server answers with a failed status (a wrong password) is told, and the login
    ' window stays open to try again.
    <Fact>
    Public Sub FailedLoginStatusLeavesTheLoginWindowOpen()
        LoggedOut()
        Dim t As New DataTable("Table")
        For Each c As String In {"Status", "Msg", "CustomerType"}
            t.Columns.Add(c)
        Next
        t.Rows.Add(-1, "Invalid user ID or password", "BASIC")
        Dim ds As New DataSet
        ds.Tables.Add(t)
        Dim closed As Boolean = False
        Dim keep As FormClosingEventHandler = Sub(s, e)
                                                  closed = True
                                                  e.Cancel = True ' closed before a login, it would end the program
                                              End Sub
        AddHandler frmLogin.FormClosing, keep
        Try
            Answering(Sub() frmLogin.OnLoginDone(ds))
        Finally
            RemoveHandler frmLogin.FormClosing, keep
        End Try
        Assert.Contains("Invalid user ID or password", Shown)
        Assert.False(closed, "the login window closed")
        Assert.True(frmLogin.quavotraUsername.Enabled AndAlso frmLogin.btnLogin.Enabled)
    End Sub

    ' A TOTP user's authenticator code moves the dialog on to the PIN, and the PIN logs in.
    <Fact>
    Public Sub TotpThenPinLogsIn()
        LoggedOut()
        BrokerServer.Program.Data.SetPin("CLIENT2", "246810")
        Login("CLIENT2", "02121985", "246810")
        Assert.True("CLIENT2" = g_OrderRequestCode, Seen())
        Assert.Null(frmLogin)
    End Sub

    ' A reply with non-ASCII text in its UTF-8 XML decrypts to the very bytes the server encrypted.
    <Fact>
    Public Sub DecryptKeepsTheUtf8OfAReply()
        Dim plain() As Byte = Text.Encoding.UTF8.GetBytes("<Msg>Caf" & ChrW(&HE9) & " " & ChrW(&H20B9) & "</Msg>")
        Dim enc() As Byte = Nothing
        MySecurity.Encrypt(plain, enc)
        Assert.Equal(plain, MySecurity.Decrypt(enc))
    End Sub

    ' A compressed DataSet reads back whole; one that carries an object of another type (here in
    ' its extended properties) is refused, none of it built, and reads as no DataSet.
    <Fact>
    Public Sub CodecReadsBackOnlyADataSet()
        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("Symbol")
        ds.Tables(0).Rows.Add("RELIANCE")
        Dim bytes As Byte() = DSCompression.DataSetCodec.CompressDataSet(ds)
        Assert.Equal("RELIANCE", DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length).Tables(0).Rows(0)(0))

        ds.ExtendedProperties("Note") = New Text.StringBuilder("not a DataSet's")
        bytes = DSCompression.DataSetCodec.CompressDataSet(ds)
        Assert.Null(DSCompression.DataSetCodec.DecompressDataSet(bytes, bytes.Length))
    End Sub

    ' Forgot MPIN after the TOTP asks OTP and date of birth, then sets the new PIN twice.
    <Fact>
    Public Sub ForgotMpinSetsANewPin()
        LoggedOut()
        BrokerServer.Program.Data.SetPin("CLIENT2", "246810")
        Login("CLIENT2", "02121985", "135790", forgot:=True)
        Assert.True("CLIENT2" = g_OrderRequestCode, Seen())
        Assert.Equal("135790", BrokerServer.Program.Data.GetPin("CLIENT2"))
    End Sub

    ' A login records when it asked the scrip master's incremental updates, in the limits file it
    ' seeds when there is none, so the next login asks from then on.
    <Fact>
    Public Sub LoginStoresTheDateOfItsUpdates()
        LoggedOut()
        MyXMLHandler.FMaxValue = Path.Combine(Path.GetTempPath, "SessionTestsMaxValues.xml")
        File.Delete(MyXMLHandler.FMaxValue)
        g_DSMaxDate = New DataSet
        Login("CLIENT1", "15011990", "123456")
        Assert.True(Pump(Function() File.Exists(MyXMLHandler.FMaxValue) AndAlso File.ReadAllText(MyXMLHandler.FMaxValue).Contains("InscrementalSMCash")), Seen())
        Assert.DoesNotContain("Cannot find table", Seen())
    End Sub

    ' A master download the server cannot serve leaves the download dialog usable, to try again.
    <Fact>
    Public Sub FailedMasterDownloadLeavesTheDialogUsable()
        LoggedIn("CLIENT1", "15011990", "123456")
        Dim sUrl As String = WebSerMethod.ScripMasterFileURL, bUsable As Boolean = False
        WebSerMethod.ScripMasterFileURL = Url & "/NoSuchFolder/"
        Try
            Answering(AddressOf DownloadWindow, Sub(f)
                                                    Dim md As MastersDownload = CType(f, MastersDownload)
                                                    md.chkNSECash.Checked = True
                                                    md.btnDownload.PerformClick()
                                                    bUsable = md.btnDownload.Enabled
                                                    md.Close()
                                                End Sub)
        Finally
            WebSerMethod.ScripMasterFileURL = sUrl
        End Try
        Assert.Contains("Error in downloading master file from server", Shown)
        Assert.True(bUsable)
    End Sub

    ' Dealers and managers log in with the manager build, each in his role.
    <Fact>
    Public Sub DealerAndManagerLogInWithTheManagerBuild()
        AppUserRights.AppRights.MyRights = 5
        Try
            LoggedIn("MANAGER1", "05051975", "445566")
            Assert.Equal(UserRole.SupperUser, GlobalParam.UserRole)
            Assert.Equal("MANAGER1", g_OrderRequestCode)
            LoggedIn("DEALER1", "01011980", "112233")
            Assert.Equal(UserRole.Dealer, GlobalParam.UserRole)
            Assert.Equal("DEALER1", g_OrderRequestCode)
        Finally
            AppUserRights.AppRights.MyRights = 4
        End Try
    End Sub

    ' A client not yet authorised is asked the running-account consent at his login, once: his
    ' consent is kept, and his next login goes without it.
    <Fact>
    Public Sub RunningAccountConsentIsAskedOnce()
        LoggedOut()
        Login("CLIENT3", "10031992", "135790")
        Assert.True("CLIENT3" = g_OrderRequestCode, Seen())
        Assert.Contains("frmRunningAccount", Shown)
        LoggedOut()
        Shown.Clear()
        Login("CLIENT3", "10031992", "135790")
        Assert.True("CLIENT3" = g_OrderRequestCode, Seen())
        Assert.DoesNotContain("frmRunningAccount", Shown)
        LoggedOut()
    End Sub

    ' DEALER1 logged in through the manager build (rights 5), which the suite's other tests then do not run as.
    Private Shared Sub DealerLoggedIn()
        AppUserRights.AppRights.MyRights = 5
        Try
            LoggedIn("DEALER1", "01011980", "112233")
        Finally
            AppUserRights.AppRights.MyRights = 4
        End Try
    End Sub

    ' The dealer's OFS dashboard (Bidder through the host) asks the client he bids for, as a dealer's
    ' terminal does: his bid for CLIENT1 is placed, and Refresh lists CLIENT1's bids with it.
    <Fact>
    Public Sub DealerBidsForHisClientInOfs()
        DealerLoggedIn()
        TradeStationMain.My.MySettings.Default("RealReports_Equity") = Url & "/Tservice/Equity.asmx"
        Assert.True(Pump(Function() CTCLClientList.Contains("CLIENT1"))) ' the clients mapped to him
        Answering(AddressOf frmMDI.mnuOfferforSell.PerformClick)
        Dim c As Func(Of String, Control) = Function(n) m_frmOFS.Controls.Find(n, True)(0)
        Dim mw As DataGridView = c("dgMarketWatch"), ob As DataGridView = c("dgOrderBook")
        Assert.True(c("quavotraClientCode").Visible)
        mw.CurrentCell = mw.Rows(0).Cells("Symbol")
        m_frmOFS.CheckControlFocus(Keys.F1, mw)
        c("quavotraClientCode").Text = "CLIENT1"
        c("quavotraQty").Text = "10"
        Answering(AddressOf CType(c("btnSubmitOrder"), Button).PerformClick)
        Assert.True(Pump(Function() ob.RowCount > 0 AndAlso CStr(ob.Rows(0).Cells("Status").Value) <> "Sending To evrera"), Seen())
        c("quavotraClientBook").Text = "CLIENT1"
        Answering(AddressOf CType(c("btnRefresh"), Button).PerformClick)
        Assert.Equal({"CLIENT1", "DEALER1", "Pending"}, {ob.Rows(0).Cells("ClientCode").Value, ob.Rows(0).Cells("OrderRequesterCode").Value, ob.Rows(0).Cells("Status").Value})
        m_frmOFS.Close()
        LoggedOut()
    End Sub

    ' The dealer's order window asks MarginRequired for the client code typed in it: one not
    ' mapped to him is refused at once (no endless round of new tokens), and so is an order for him;
    ' his client's margin comes.
    <Fact>
    Public Sub DealersMarginForAnUnmappedClientEnds()
        DealerLoggedIn()
        WebSerMethod.MServiceURLJWT = Url & "/PreOrderMargin/Service1.svc"
        Dim margin As Func(Of String, Task(Of Custom.OrdPreMarginCalculationV2Res)) = Function(client)
                                                                                       g_ClientCode = client
                                                                                       Return Task.Run(Function() WebSerMethod.MarginRequired("N", "U", 1001, "0", "B", "N", 80.5, 1000, 0, "D"c, "0", "N"c))
                                                                                   End Function
        Try
            Dim x As Task(Of Custom.OrdPreMarginCalculationV2Res) = margin("CLIENTX")
            Dim ended As Boolean = x.Wait(10000)
            If Not ended Then BrokerServer.Program.Data.CloseSession("DEALER1") ' its token is refused: the loop ends
            Assert.True(ended AndAlso x.Result Is Nothing, "CLIENTX's margin still asked after 10 s")
            ' the order the window then sends for CLIENTX is refused, not booked
            Answering(Sub() Call New OrderSender().CreateAndSend_CurrOrder("CLIENTX", 0, "SELL", "USDINR", 2000, 0, 0, 0, 0, "N", "U", "FUTCUR", 0, 0, "", False, 80.5, 0, False, False, 1001, "N", 91, False, False, False, 0, "", False, "", "D", 0))
            Assert.False(Pump(Function() BrokerServer.Program.Data.Orders.Select("ClientCode='CLIENTX'").Length > 0), "the order for CLIENTX was booked")
            Dim c1 As Task(Of Custom.OrdPreMarginCalculationV2Res) = margin("CLIENT1")
            Assert.True(c1.Wait(10000) AndAlso c1.Result IsNot Nothing, Seen())
            Assert.Equal(80500.0, c1.Result.body.ReqMargin)
            Assert.True(c1.Result.body.AvlbMargin > 0)
        Finally
            g_ClientCode = g_OrderRequestCode
            LoggedOut()
        End Try
    End Sub

    ' The dealer's after-market order for his client (Ctrl+F2 after hours: the cash window's
    ' AfterHours "Y" in the packet) is booked as an AMO, as the client's own is.
    <Fact>
    Public Sub DealersAfterMarketOrderIsBookedAsOne()
        DealerLoggedIn()
        Try
            Answering(Sub() Call New OrderSender().CreateAndSend_CashOrder("CLIENT1", 0, "SELL", "RELIANCE", 1, 0, 0, 0, 0, "N", "EQ", 0, False, 2950, 0, False, False, False, 2885, "Y", 1002, False, False, False, 0, "D", False, "", False, "", Today))
            Dim booked As Func(Of DataRow()) = Function() BrokerServer.Program.Data.Orders.Select("ClientCode='CLIENT1' AND LocalOrderId=1002")
            Assert.True(Pump(Function() booked().Length > 0), Seen())
            Assert.Equal("Y", CStr(booked()(0)("AfterHours")))
        Finally
            LoggedOut()
        End Try
    End Sub

    ' Reconnect is offered when the broadcast link drops and withdrawn once it is back.
    <Fact>
    Public Sub ReconnectFollowsTheBroadcastLink()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim states As New Concurrent.ConcurrentQueue(Of Boolean)
        Dim changed As EventHandler = Sub() states.Enqueue(frmMDI.mnuReconnectMNU.Enabled)
        modWindows.TCPWraper = New TcpWraper.ConnectionModule
        Try
            modWindows.TCPWraper.MakeReConnection("Reconnect", "127.0.0.1", CType(l.LocalEndpoint, IPEndPoint).Port)
            Assert.True(Pump(Function() l.Pending))
            Dim c As TcpClient = l.AcceptTcpClient()
            Assert.True(Pump(Function() Not frmMDI.mnuReconnectMNU.Enabled)) ' link up
            AddHandler frmMDI.mnuReconnectMNU.EnabledChanged, changed
            c.Close() ' the server drops the link; the link's own retry gets it back
            Assert.True(Pump(Function() states.Count >= 2))
            Assert.Equal({True, False}, states.Take(2))
        Finally
            RemoveHandler frmMDI.mnuReconnectMNU.EnabledChanged, changed
            modWindows.TCPWraper.SendDisconnectMessage(New Byte() {0}, False)
            l.Stop()
        End Try
    End Sub

    ' Lock, then Unlock gives the terminal back; a lock also ends with the session.
    <Fact>
    Public Sub UnlockUndoesLock()
        LoggedIn("CLIENT1", "15011990", "123456")
        frmMDI.mnuLockTerminal.PerformClick()
        Assert.EndsWith(":: Your terminal is locked", frmMDI.Text)
        frmMDI.MnuUnlock.PerformClick()
        Assert.False(g_IsLock)
        Assert.DoesNotContain("locked", frmMDI.Text)
        Assert.True(frmMDI.Timer1.Enabled)
        frmMDI.mnuLockTerminal.PerformClick()
        Logout()
        Assert.False(g_IsLock)
    End Sub

    ' My Account › Profile › Password change after an OTP login changes it on the server,
    ' typed again after a wrong old password, after a request that did not reach the server and
    ' after an empty reply.
    <Fact>
    Public Sub PasswordChangeReachesTheServer()
        LoggedIn("CLIENT1", "15011990", "123456")
        frmMDI.mnuPasswordchangeAcc.PerformClick()
        Dim pw As String = CStr(BrokerServer.Program.Data.FindUser("CLIENT1")("Password"))
        aObjChangePassword.txtOldPassword.Text = "WRONG123"
        aObjChangePassword.txtNewPassword.Text = "NEWPASS77"
        aObjChangePassword.txtConfirmPassword.Text = "NEWPASS77"
        Answering(AddressOf aObjChangePassword.cmdOk.PerformClick)
        Assert.Contains("Invalid old password", Seen())
        Assert.True(aObjChangePassword.txtOldPassword.Enabled AndAlso aObjChangePassword.cmdOk.Enabled, "the dialog is usable again")
        aObjChangePassword.txtOldPassword.Text = pw.ToUpper ' the boxes type in capitals
        Dim sUrl As String = WebSerMethod.WebRefTTAdv.Url
        WebSerMethod.WebRefTTAdv.Url = "http://127.0.0.1:9/Tservice/service.asmx" ' no server there
        Try
            Answering(AddressOf aObjChangePassword.cmdOk.PerformClick)
        Finally
            WebSerMethod.WebRefTTAdv.Url = sUrl
        End Try
        Assert.True(aObjChangePassword.txtNewPassword.Enabled AndAlso aObjChangePassword.cmdOk.Enabled, "the dialog is usable after the unsent request")
        Dim blank() As Byte = Nothing
        MySecurity.Encrypt(Text.Encoding.UTF8.GetBytes(" "), blank)
        aObjChangePassword.cmdOk.Enabled = False : aObjChangePassword.cmdCancel.Enabled = False : aObjChangePassword.txtNewPassword.Enabled = False
        Answering(Sub() aObjChangePassword.OnResponse(blank))
        Assert.True(aObjChangePassword.txtNewPassword.Enabled AndAlso aObjChangePassword.cmdOk.Enabled AndAlso aObjChangePassword.cmdCancel.Enabled, "the dialog is usable after an empty reply")
        Assert.Contains("Null response from the server", Seen())
        aObjChangePassword.cmdOk.Enabled = False : aObjChangePassword.cmdCancel.Enabled = False : aObjChangePassword.txtNewPassword.Enabled = False
        Answering(Sub() aObjChangePassword.OnResponse(New Byte() {}))
        Assert.True(aObjChangePassword.txtNewPassword.Enabled AndAlso aObjChangePassword.cmdOk.Enabled AndAlso aObjChangePassword.cmdCancel.Enabled, "the dialog is usable after a reply of no bytes")
        Answering(AddressOf aObjChangePassword.cmdOk.PerformClick)
        Assert.NotNull(BrokerServer.Program.Data.CheckPassword("CLIENT1", "NEWPASS77"))
    End Sub

    ' The tick view and the watch's Tick List list the scrip's ticks up to now, none of the
    ' day's later ones.
    <Fact>
    Public Sub TickViewListsTheTicksUpToNow()
        LoggedIn("CLIENT1", "15011990", "123456")
        Dim sTicks As String = Path.Combine(BrokerServer.Program.Data.DataDir, "ticks.csv"), before() As Byte = If(File.Exists(sTicks), File.ReadAllBytes(sTicks), Nothing)
        File.WriteAllLines(sTicks, {"Time,Exch,ExchType,ScripCode,LastRate,LastQty", "00:00:00,N,C,1594,1521.00,25", "23:59:59,N,C,1594,1522.10,60"})
        Try
            Dim tv As New Tickview With {.Scripcode = 1594, .Exchange = "N", .ExchType = "C"}
            tv.Show()
            Assert.Equal({"1521.00"}, tv.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            tv.Close()
            m_ObjTickList = New TSChart.TickListWindow With {.m_ScripCode = 1594, .m_ScripName = "INFY", .m_MdiParent = frmMDI} ' as the watch's Tick List sets it
            g_ChatScripDetail1.Remove("1594")
            SendIntradayChartDataRequest(1594, "INFY", "N", "C")
            Dim list As Func(Of TSChart.TickList) = Function() frmMDI.MdiChildren.OfType(Of TSChart.TickList).FirstOrDefault
            Assert.True(Pump(Function() list() IsNot Nothing), Seen())
            Assert.Equal({"1521.00"}, list().Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            list().Close()
        Finally
            If before Is Nothing Then File.Delete(sTicks) Else File.WriteAllBytes(sTicks, before) ' the data folder's ticks as they were, for the tests after
        End Try
    End Sub

    ' The manager build's Unlock Terminal finds the client's owner and asks his IWIN password,
    ' which stays his: it opens a second unlock as well.
    <Fact>
    Public Sub UnlockTerminalAsksTheOwnersPassword()
        LoggedOut()
        Dim owner As String = Nothing, iwin As String = CStr(BrokerServer.Program.Data.FindUser("MANAGER1")("Password"))
        For i As Integer = 1 To 2
            Answering(Sub() frmLogin.GetType.GetMethod("lblUnlockPassword_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmLogin, {Nothing, EventArgs.Empty}),
                      Sub(f)
                          Dim cf As CommanForm = f
                          cf.QuavotraMclient.Focus()
                          cf.QuavotraMclient.Text = "CLIENT1"
                          cf.SelectNextControl(cf.QuavotraMclient, True, True, True, True) ' Tab: the client box loses the focus
                          If Not cf.IsDisposed AndAlso cf.txtIWIN.Enabled Then
                              owner = cf.QuavotraOwnerID.Text
                              cf.txtIWIN.Text = iwin ' the owner's IWIN password
                              cf.btnPlace.PerformClick()
                          End If
                          If Not cf.IsDisposed Then cf.Close()
                      End Sub)
        Next
        Assert.Equal("MANAGER1", owner)
        Assert.Equal(2, Shown.Where(Function(s) s = "Account unlocked for CLIENT1").Count)
    End Sub

    ' Settings › Links › evrera opens the broker's site (for a dealer, who types a client first).
    <Fact>
    Public Sub EvreraLinkOpensTheSite()
        DealerLoggedIn()
        frmMDI.mnu5paisa.PerformClick()
        Assert.NotNull(Browser("evrera Website"))
        Browser("evrera Website").Close()
    End Sub

    ' Market › Mutual Fund opens the fund site with the broker's one-time token.
    <Fact>
    Public Sub MutualFundOpensWithAToken()
        LoggedIn("CLIENT1", "15011990", "123456")
        WebSerMethod.WebSiteURl5P = Url & "/home/clientauth?&token=" ' the site itself is not stood in for
        frmMDI.menuNewMarket.PerformClick()
        Answering(AddressOf frmMDI.BtnMutualFund.PerformClick)
        frmMDI.MenuNewHome.PerformClick()
        Dim token As String = File.ReadAllLines(Path.Combine(BrokerServer.Program.Data.DataDir, "BrokerServer.log")).Last(Function(x) x.Contains("sign-in token for CLIENT1")).Split(" "c).Last
        Assert.Equal(WebSerMethod.WebSiteURl5P & token, Browser("Mutual Fund").pURL)
        Browser("Mutual Fund").Close()
    End Sub

    ' Logout after Special Orders › OFS and OTB were opened brings the login window back.
    <Fact>
    Public Sub LogoutAfterOfsAndOtbShowsTheLoginWindow()
        LoggedIn("CLIENT1", "15011990", "123456")
        Answering(AddressOf frmMDI.mnuOfferforSell.PerformClick)
        Answering(AddressOf frmMDI.mnuOTB.PerformClick)
        Logout()
        Assert.True(frmLogin IsNot Nothing AndAlso frmLogin.Visible, Seen())
    End Sub

    ' The market depth (F5) and the combined snap of a watch row, left expanded last time,
    ' open as wide as the scrip's segment needs: a cash row's details pane (OHLC, DPR, pivots)
    ' shows whole, with its pivot levels, and an F&O row's as the window's expander lays it out.
    <Fact>
    Public Sub ExpandedDepthOpensWithItsDetailsWhole()
        LoggedIn("CLIENT1", "15011990", "123456")
        g_marketDepthPos.IsExtended = True
        Try
            For Each code As Long In {2885, 35001}
                Dim seg As String = If(code = 2885, "C", "D")
                OpenMDepth(code, "RELIANCE", 40, 2876.15, 90, 2876.25, 2876.2, 10, "09:15:00", 2876.2, 2909.5, 2863.5, 2831.88, 2875.75, 865, 625, 4610, seg, "N", True, "RELIANCE INDUSTRIES LTD", "A")
                OpenCombineSnapWindow(code, "", "RELIANCE", 40, 2876.15, 90, 2876.25, 2876.2, 10, "09:15:00", 2876.2, 2909.5, 2863.5, 2831.88, 2875.75, 865, 625, 4610, seg, "N", True, "RELIANCE INDUSTRIES LTD", "A")
                For Each w As FrmNewMarketDepth In {frmMarketDep, frmCombinedSnapWindow}
                    Dim shown As IEnumerable(Of Control) = w.Splitter.Panel2.Controls.Cast(Of Control).Where(Function(c) c.Visible)
                    If seg = "C" Then
                        Dim cut As Func(Of Control, Boolean) = Function(c) c.Left < 0 OrElse w.RectangleToClient(c.RectangleToScreen(c.ClientRectangle)).Right > w.ClientSize.Width
                        Assert.Empty(shown.Where(cut).Select(Function(c) w.Name & " " & c.Name & " " & c.Left))
                        Assert.True(Pump(Function() w.Panel3.Visible AndAlso w.lblPivotVal.Text <> "0"), w.Name & " pivot " & w.lblPivotVal.Text)
                    Else
                        Dim layout As Func(Of String) = Function() w.Width & " " & w.Splitter.Bounds.ToString & String.Join(" ", shown.Select(Function(c) c.Name & c.Left))
                        Dim opened As String = layout()
                        For i As Integer = 1 To 2 ' the expander: collapsed, then expanded again
                            GetType(FrmNewMarketDepth).GetMethod("pctExpend_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {w.pctExpend, EventArgs.Empty})
                        Next
                        Assert.Equal(layout(), opened)
                    End If
                    w.Close()
                Next
            Next
        Finally
            g_marketDepthPos.IsExtended = False
        End Try
    End Sub

    ' An indices file of the older terminal's layout, more rows than the two tickers, is rewritten
    ' whole when the index master has changed.
    <Fact>
    Public Sub ChangedIndexMasterRewritesAnIndicesFileOfMoreRows()
        LoggedOut()
        Dim master As Hashtable = CType(g_HashIndexId.Clone, Hashtable)
        For Each k As String In {"0", "8"} ' both active
            g_HashIndexId(k) = New IndexMasterHash With {.IndexId = k, .IndexName = "Index" & k, .ScripCode = k, .Active = "Y"}
        Next
        Dim saved(,) As String = GetIndices()
        Dim old(2, 3) As String
        old(0, 0) = "0-0" : old(1, 0) = "0-1" : old(2, 0) = "99-0"
        SaveIndices(old)
        Try
            GetType(frmLoginNew).GetMethod("ReplaceIndicesFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frmLogin, Nothing)
            Dim rows(,) As String = GetIndices()
            Assert.Equal({"0-0", "0-1", "8-0"}, Enumerable.Range(0, rows.GetLength(0)).Select(Function(i) rows(i, 0)))
        Finally
            SaveIndices(saved)
            g_HashIndexId = master
        End Try
    End Sub
End Class

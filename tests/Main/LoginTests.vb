Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' The terminal's login as the program joins it: the main window opens the login window, which
' logs in against the broker stand-in (run in-process on a free port). The OTP dialog is filled
' as a user would (the OTP from the stand-in's log); other dialogs are closed (logout confirmed)
' and their texts kept.
Public Class LoginTests

    Private m_Shown As New List(Of String)
    Private m_Closed As New HashSet(Of Form)
    Private m_Log As String
    Private m_Clicked As Date

    ' A click that runs while a message box still holds the dialog is dropped, so a step still
    ' shown three seconds after its click is clicked again.
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim otp As OTPVerification = TryCast(f, OTPVerification)
            If otp IsNot Nothing AndAlso otp.pnlGenerateOTP.Visible AndAlso otp.btnVerify.Visible AndAlso (otp.atbotp.Text = "" OrElse Now > m_Clicked.AddSeconds(3)) Then
                otp.atbotp.Text = File.ReadAllLines(m_Log).Last(Function(l) l.Contains("OTP for CLIENT1")).Split(" "c).Last
                otp.atbdob.Text = "15011990"
                m_Clicked = Now
                otp.BeginInvoke(New Action(AddressOf otp.btnVerify.PerformClick))
            ElseIf otp IsNot Nothing AndAlso otp.pnlSetuppin.Visible AndAlso (otp.atbsetPin.Text = "" OrElse Now > m_Clicked.AddSeconds(3)) Then
                m_Clicked = Now
                otp.atbsetPin.Text = "123456"
                otp.atbconfirmPin.Text = "123456"
                otp.BeginInvoke(New Action(AddressOf otp.btnsubmit.PerformClick))
            ElseIf otp Is Nothing AndAlso f.Modal Then
                Dim field As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim text As String = If(field Is Nothing, f.Name, CStr(field.GetValue(f)))
                If m_Closed.Add(f) Then m_Shown.Add(text)
                f.BeginInvoke(New Action(Sub() f.DialogResult = If(text = "Do you want to logout ?", DialogResult.Yes, DialogResult.Cancel)))
            End If
        Next
    End Sub

    <Fact>
    Public Sub LoginWindowRefusesAWrongPasswordAndLogsInWithOTPAndPIN()
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim sUrl As String = "http://127.0.0.1:" & CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim sDir As String = Path.Combine(Path.GetTempPath, "LoginTests" & sUrl.Split(":"c).Last)
        BrokerServer.Program.Start(CInt(sUrl.Split(":"c).Last), sDir)
        m_Log = Path.Combine(sDir, "BrokerServer.log")
        For Each s As String() In {({"WebServiceURL", "/Tservice/"}), ({"MServiceURL", "/Mob/Service1.svc"}), ({"MServiceURLAuth", "/AuthenticateService/Service1.svc"}), ({"ScripMasterFileURL", "/Download/TTADVClient/"}), ({"SupportingFileURL", "/TTAvatar/Download/SupportingFiles4/"}), ({"WebAPIUrl5P", "/brokerapi/api/"})}
            TradeStationMain.My.MySettings.Default(s(0)) = sUrl & s(1)
        Next
        ForMACAddress()
        File.Delete(g_MWPosition) ' no saved market watch: the default one opens
        For Each f As String In Directory.GetFiles(Application.StartupPath, "ScripMaster*") ' nor a scrip master: a fresh folder
            File.Delete(f)
        Next
        Call New MainMDI().Show()
        Dim tmr As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler tmr.Tick, AddressOf Answer

        ' the password login of a TTPROClient build
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPROClient
        frmLogin.quavotraUsername.Text = "CLIENT1"
        frmLogin.quavotraPanDob.Text = "15011990"
        frmLogin.quavotraPassword.Text = "Wrong@1234"
        frmLogin.btnLogin_Click(Nothing, EventArgs.Empty)
        Assert.Contains("Invalid user ID or password", m_Shown)
        Assert.Equal("", g_OrderRequestCode)
        Assert.True(frmLogin.btnLogin.Enabled)

        ' the client build's own way: client code, OTP with date of birth, a new PIN
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.Phone_No
        frmLogin.btnlgetotp.PerformClick()
        Assert.Equal("CLIENT1", g_OrderRequestCode)
        Assert.True(frmMDI.pnlMenuPanel.Enabled)
        Assert.Null(frmLogin)
        Assert.True(frmMarketWatch.Grid.Rows.Count > 1) ' the default scrips

        ' logout (answered Yes) brings the login window back
        frmMDI.LogoutToolStripMenuItem.PerformClick()
        Assert.Equal("", g_OrderRequestCode)
        Assert.False(frmMDI.pnlMenuPanel.Enabled)
        Assert.True(frmLogin.Visible)

        ' the day's second login takes the masters it has: none is downloaded again
        Dim masters As Func(Of Integer) = Function() File.ReadAllLines(m_Log).Count(Function(l) l.Contains("GET /Download/TTADVClient/ScripMaster"))
        Dim before As Integer = masters()
        frmLogin.quavotraUsername.Text = "CLIENT1"
        frmLogin.btnlgetotp.PerformClick()
        tmr.Stop()
        Assert.Equal("CLIENT1", g_OrderRequestCode)
        Assert.True(frmMarketWatch.Grid.Rows.Count > 1)
        Assert.Equal(before, masters())
    End Sub

End Class

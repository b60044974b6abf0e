Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' The terminal's login as the program joins it: the main window opens the login window, which
' logs in against the broker stand-in (run in-process on a free port). The message boxes and
' dialogs the login opens are answered by closing them; their texts are kept.
Public Class LoginTests

    Private m_Shown As New List(Of String)

    Private Shared Function StartBroker() As String
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        BrokerServer.Program.Start(port, Path.Combine(Path.GetTempPath, "LoginTests" & port))
        Return "http://127.0.0.1:" & port
    End Function

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal Then
                Dim text As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                m_Shown.Add(If(text Is Nothing, f.Name, CStr(text.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    <Fact>
    Public Sub LoginWindowRefusesAWrongPasswordAndLogsInWithTheRightOne()
        Dim sUrl As String = StartBroker()
        For Each s As String() In {({"WebServiceURL", "/Tservice/"}), ({"MServiceURL", "/Mob/Service1.svc"}), ({"MServiceURLAuth", "/AuthenticateService/Service1.svc"}), ({"ScripMasterFileURL", "/Download/TTADVClient/"}), ({"SupportingFileURL", "/TTAvatar/Download/SupportingFiles4/"})}
            TradeStationMain.My.MySettings.Default(s(0)) = sUrl & s(1)
        Next
        AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPROClient
        ForMACAddress()
        Call New MainMDI().Show()
        Dim tmr As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler tmr.Tick, AddressOf CloseDialogs

        frmLogin.quavotraUsername.Text = "CLIENT1"
        frmLogin.quavotraPanDob.Text = "15011990"
        frmLogin.quavotraPassword.Text = "Wrong@1234"
        frmLogin.btnLogin_Click(Nothing, EventArgs.Empty)
        Assert.Contains("Invalid user ID or password", m_Shown)
        Assert.Equal("", g_OrderRequestCode)
        Assert.True(frmLogin.btnLogin.Enabled)

        frmLogin.quavotraPassword.Text = "Pass@1234"
        frmLogin.btnLogin_Click(Nothing, EventArgs.Empty)
        tmr.Stop()
        Assert.True(False, String.Join("|", m_Shown) & vbLf & String.Join(vbLf, g_ErrorLog25)) 'DEBUG
        Assert.Equal("CLIENT1", g_OrderRequestCode)
        Assert.True(frmMDI.pnlMenuPanel.Enabled)
        Assert.True(frmLogin.IsDisposed)
    End Sub

End Class

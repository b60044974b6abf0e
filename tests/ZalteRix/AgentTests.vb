Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class AgentTests
    Private Shared ReadOnly Host As Reflection.Assembly = GetType(MainMDI).Assembly
    Private Const Any As Reflection.BindingFlags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance

    ' A member of the host that is Friend to this assembly: of an object, or Shared of a type named as a string.
    Private Shared Function Prop(ByVal o As Object, ByVal name As String) As Reflection.PropertyInfo
        Return If(TypeOf o Is String, Host.GetType("TradeStationMain." & CStr(o)), o.GetType).GetProperty(name, Any)
    End Function

    Private Shared Function Item(Of T)(ByVal o As Object, ByVal name As String) As T
        Return CType(Prop(o, name).GetValue(If(TypeOf o Is String, Nothing, o)), T)
    End Function

    Private Shared Sub Pump(ByVal cond As Func(Of Boolean))
        Dim t0 As Date = Now
        While Not cond() AndAlso (Now - t0).TotalSeconds < 15
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ' A call-centre agent (client type 16) logs in from File › Agent Login on the portal stand-in;
    ' an incoming call's number is looked up (GetClientCode) and the caller's client pops up; the
    ' call's end clears it; File › AgentLogout unregisters.
    <Fact>
    Public Sub AgentLoginPopsUpTheCallersClientUntilTheCallEnds()
        Dim port As Integer = SecurityQuestionsTests.FreePort()
        Dim dir As String = Path.Combine(Path.GetTempPath, "AgentTests" & port)
        BrokerServer.Program.Start(port, dir)
        Dim portal = BrokerServer.PortalApi.Start(8180)
        Try
            Item(Of Configuration.SettingsBase)("My.MySettings", "Default")("WebServiceURL") = "http://127.0.0.1:" & port & "/Tservice/"
            Prop("WebSerMethod", "WebRefTTAdv").SetValue(Nothing, New JalriMex.Service With {.Url = "http://127.0.0.1:" & port & "/Tservice/service.asmx", .CookieContainer = New Net.CookieContainer})
            ConfigOpt.InitializeConfig(Path.Combine(dir, "Config.xml"))
            Host.GetType("TradeStationMain.GlobalParam").GetField("UserRole", Any).SetValue(Nothing, UserRole.SupperUser)
            frmMDI = New MainMDI
            frmMDI.Show()
            Dim login As ToolStripMenuItem = Item(Of ToolStripMenuItem)(frmMDI, "mnuAgentLogin")
            login.Visible = True : login.Enabled = True
            login.PerformClick()
            Dim agent As Form = Item(Of Form)("modWindows", "g_AgentLogin")
            agent.Controls.Find("QuavotraPortalName", True)(0).Text = "127.0.0.1"
            agent.Controls.Find("QuavotraUserName", True)(0).Text = "agent1"
            CType(agent.Controls.Find("btnLogin", True)(0), Button).PerformClick()
            File.WriteAllText(Path.Combine(dir, "calls.txt"), "incoming call from 9800000001")
            Pump(Function() frmMDI.MdiChildren.Any(Function(f) f.Name = "CallerClientCode"))
            Assert.Equal("CLIENT1", g_ClientCode)
            Assert.True(Item(Of ToolStripMenuItem)(frmMDI, "TLClientVerification").Enabled)
            File.WriteAllText(Path.Combine(dir, "calls.txt"), "call ended")
            Pump(Function() g_TLClientCode.Count = 0)
            Assert.False(frmMDI.MdiChildren.Any(Function(f) f.Name = "CallerClientCode" AndAlso f.Visible))
            Item(Of ToolStripMenuItem)(frmMDI, "mnuAgentLogout").PerformClick()
            Assert.Contains("unregistered", File.ReadAllText(Path.Combine(dir, "BrokerServer.log")))
        Finally
            portal.Stop()
        End Try
    End Sub
End Class

Imports System.Net
Imports System.Net.Sockets

' Client's default groups, fetched from the web stand-in's download folder after a login, as the Download
' Masters window does on the first login.
Public Class GroupDownloadTests

    <Fact>
    Public Sub DefaultGroupsDownloadAfterTheFirstLogin()
        Dim t As New TcpListener(IPAddress.Loopback, 0)
        t.Start()
        Dim iPort As Integer = CType(t.LocalEndpoint, IPEndPoint).Port
        t.Stop()
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath, "GroupDownloadTests" & iPort)
        If IO.Directory.Exists(sDir) Then IO.Directory.Delete(sDir, True)
        BrokerServer.Program.Start(iPort, sDir)
        WebSerMethod.WebRefTTAdv = New JalriMex.Service With {.Url = "http://127.0.0.1:" & iPort & "/JalriMex/Service.asmx"}
        GlobalParam.stLogin.ClientCode = "CLIENT1" : GlobalParam.stLogin.Password = "PASS@1234"
        GlobalParam.stLogin.MACAddress = "NotFound" : GlobalParam.LoginDt = Now
        WebSerMethod.GetLoginResponce(GetLoingBytes(1))
        Client.My.MySettings.Default("DefaultGroupURL") = "http://127.0.0.1:" & iPort & "/download/"
        FGroupHeaderMaster = IO.Path.Combine(sDir, "GroupHeaderMaster.xml") : FGroupMaster = IO.Path.Combine(sDir, "GroupMaster.xml") : FGroupDetails = IO.Path.Combine(sDir, "GroupDetails.xml")
        frmMsg = New frmMessages
        g_DSGHMaster = Nothing
        ' the error boxes of a failed download are closed after a while, so the test fails, not hangs
        Using tmr As New Threading.Timer(Sub(o)
                                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                                 If f.Modal Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                             Next
                                         End Sub, Nothing, 10000, 1000)
            DownloadDefaultGroup()
        End Using
        Assert.Contains("NSE Cash", g_DSGHMaster.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("HeaderName"))))
    End Sub

End Class

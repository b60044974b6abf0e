Imports Xunit
Imports System.IO
Imports System.Reflection

' The launcher's steps against the broker stand-in (download site and service.asmx) on a free port.
Public Class LauncherTests

    Private Shared ReadOnly DataDir As String = Path.Combine(Path.GetTempPath(), "LauncherTests")
    Private Shared ReadOnly Url As String = StartServer()

    Private Shared Function StartServer() As String
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        BrokerServer.Program.Start(port, DataDir)
        Return "http://127.0.0.1:" & port & "/"
    End Function

    <Fact>
    Public Sub ScripMastersAreFetchedAndUnpackedWhole()
        Dim folder As String = Path.Combine(DataDir, "client")
        Directory.CreateDirectory(folder)
        Dim names() As String = {"NseCash", "NseFO", "BseCash", "BseFO", "Currency", "MDCommFNO"}
        For Each name As String In names
            Assert.True(New Functions.HttpFileTrf().Download(Url & "Download/TTADVClient/ScripMaster" & name & ".gz", Path.Combine(folder, "ScripMaster" & name & ".gz"), 90000000))
        Next
        Dim splash As Object = Activator.CreateInstance(Type.GetType("TradeStation.SplashScreen2, TradeStation"))
        Dim p() As String = names.Select(Function(n) Path.Combine(folder, "ScripMaster" & n)).ToArray()
        splash.UnCompressMasterFile(p(0), p(1), p(2), p(3), p(4), p(5))

        For Each name As String In names
            Using source As New Compression.GZipStream(File.OpenRead(Path.Combine(folder, "ScripMaster" & name & ".gz")), Compression.CompressionMode.Decompress), whole As New MemoryStream
                source.CopyTo(whole)
                Assert.Equal(whole.ToArray(), File.ReadAllBytes(Path.Combine(folder, "ScripMaster" & name & ".bin")))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub VersionCheckFlagsThePartsTheServerHasNewer()
        File.WriteAllText(Path.Combine(DataDir, "www", "versions.txt"), "1.0.0.0,2.0.0.0,,1.0.0.0")
        Dim webMethods As Type = Type.GetType("TradeStation.WebMethods, TradeStation")
        webMethods.GetMethod("WebConnection").Invoke(Nothing, Nothing)
        Dim service As Web.Services.Protocols.SoapHttpClientProtocol = webMethods.GetField("m_Service", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        service.Url = Url & "Tservice/service.asmx"
        Assert.Equal("TFTT", webMethods.GetMethod("CheckTradeLineDll").Invoke(Nothing, {"1.0.0.0,1.0.0.0,1.0.0.0,1.0.0.0"}))
    End Sub

End Class

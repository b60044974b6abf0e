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

    ' A second launcher update (flag 12 F) with an earlier update's TradeStationOld.exe beside it:
    ' the launcher, run in a folder of its own with its settings on the stand-in, keeps itself as
    ' TradeStationOld.exe and fetches the new TradeStation.exe (its box then waits; the test ends it).
    <Fact>
    Public Sub SecondLauncherUpdateFetchesTheNewLauncher()
        Dim launcher As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TradeStation.exe") ' the built one beside the tests (not a shadow copy)
        Dim folder As String = Path.Combine(DataDir, "update"), served As String = Path.Combine(DataDir, "www", "TTAvatar", "Download", "ExeVersion4")
        Directory.CreateDirectory(folder)
        Directory.CreateDirectory(served)
        For Each f As String In Directory.GetFiles(Path.GetDirectoryName(launcher))
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)), True)
        Next
        ' the outside support files it would fetch first are there already
        For Each f As String In {"C1.Common.dll", "C1.Win.C1FlexGrid.dll", "C1.Win.C1Command.2.DLL", "msvcr100d.dll", "nsoftware.System.dll", "TTBell.wav", "wait.gif", "Aditya.dll.manifest",
                                 "ControlLibrary1.dll", "Aditya32.dll", "MachineID.dll", "AppuserRights.dll", "clrzmq.dll", "libzmq.dll"}.Select(Function(n) Path.Combine(folder, n)).Where(Function(n) Not File.Exists(n))
            File.WriteAllText(f, "")
        Next
        Dim config As XDocument = XDocument.Load(Path.Combine(folder, "TradeStation.exe.config"))
        config.Root.AddFirst(<configSections><sectionGroup name="applicationSettings" type="System.Configuration.ApplicationSettingsGroup, System"><section name="TradeStation.My.MySettings" type="System.Configuration.ClientSettingsSection, System"/></sectionGroup></configSections>)
        config.Root.Add(<applicationSettings><TradeStation.My.MySettings>
                            <%= From s In {"WebServiceURL Tservice/", "ExeFile TTAvatar/Download/ExeVersion4/", "ScripMasterFiles none/"} Select <setting name=<%= s.Split(" "c)(0) %> serializeAs="String"><value><%= Url & s.Split(" "c)(1) %></value></setting> %>
                        </TradeStation.My.MySettings></applicationSettings>)
        config.Save(Path.Combine(folder, "TradeStation.exe.config"))
        File.WriteAllText(Path.Combine(folder, "TradeStationOld.exe"), "an earlier launcher")
        File.WriteAllText(Path.Combine(served, "TradeStation.exe"), "the new launcher")
        File.WriteAllText(Path.Combine(DataDir, "www", "versions.txt"), New String(","c, 12) & "2.0.0.0")
        Dim fetched As Func(Of Boolean) = Function()
                                              Try
                                                  Return File.ReadAllText(Path.Combine(folder, "TradeStation.exe")) = "the new launcher"
                                              Catch ex As IOException
                                                  Return False
                                              End Try
                                          End Function
        Using p As Process = Process.Start(New ProcessStartInfo(Process.GetCurrentProcess.MainModule.FileName, "TradeStation.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Try
                Dim t As Date = Now.AddSeconds(60)
                While Not fetched() AndAlso Now < t
                    Threading.Thread.Sleep(200)
                End While
                Assert.True(fetched())
                Assert.Equal(File.ReadAllBytes(launcher), File.ReadAllBytes(Path.Combine(folder, "TradeStationOld.exe")))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub

End Class

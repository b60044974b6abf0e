Imports Xunit
Imports System.IO
Imports System.Reflection

' The launcher's steps against the broker stand-in (download site and service.asmx) on a free port.
Public Class LauncherTests

    Private Shared ReadOnly DataDir As String = Path.Combine(Path.GetTempPath(), "LauncherTests")
    Private Shared ReadOnly Url As String = StartServer()

    Private Shared Function StartServer() As String
        ' Port 0 lets the system pick a free port; the listener is stopped at once so the server
        ' can bind that port.
        Dim t As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        t.Start()
        Dim port As Integer = CType(t.LocalEndpoint, Net.IPEndPoint).Port
        t.Stop()
        ' Emptied before the start so files from an earlier run, such as downloaded masters,
        ' launch folders and the versions file, don't carry over.
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        BrokerServer.Program.Start(port, DataDir)
        ' The trailing slash lets callers append paths such as "Download/..." directly.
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
        ' SplashScreen2 is found by name and held as Object, so the call on the next lines is
        ' resolved late, at run time.
        Dim splash As Object = Activator.CreateInstance(Type.GetType("TradeStation.SplashScreen2, TradeStation"))
        ' The paths are passed without ".gz"; the check below expects each unpacked master beside
        ' its archive, with ".bin".
        Dim p() As String = names.Select(Function(n) Path.Combine(folder, "ScripMaster" & n)).ToArray()
        splash.UnCompressMasterFile(p(0), p(1), p(2), p(3), p(4), p(5))

        For Each name As String In names
            ' Each archive is decompressed in memory as the reference, and whole byte arrays are
            ' compared, so a truncated output fails.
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

    ''' <summary>Runs the launcher in a folder of its own (the built files, the outside support files
    ''' it would fetch first, its settings on the stand-in) with the versions the site names, until
    ''' fetched holds or a minute passes; then ends it.</summary>
    Private Shared Function Launched(ByVal name As String, ByVal versions As String, ByVal fetched As Func(Of String, Boolean), Optional ByVal prepare As Action(Of String) = Nothing) As Boolean
        Dim launcher As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TradeStation.exe") ' the built one beside the tests (not a shadow copy)
        Dim folder As String = Path.Combine(DataDir, name)
        Directory.CreateDirectory(folder)
        ' Overwriting the copies means a rerun in the same folder starts again from the build.
        For Each f As String In Directory.GetFiles(Path.GetDirectoryName(launcher))
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)), True)
        Next
        ' the outside support files it would fetch first are there already
        For Each f As String In {"C1.Common.dll", "C1.Win.C1FlexGrid.dll", "C1.Win.C1Command.2.DLL", "msvcr100d.dll", "nsoftware.System.dll", "TTBell.wav", "wait.gif", "Aditya.dll.manifest",
                                 "ControlLibrary1.dll", "Aditya32.dll", "MachineID.dll", "AppUserRights.dll", "clrzmq.dll", "libzmq.dll"}.Select(Function(n) Path.Combine(folder, n)).Where(Function(n) Not File.Exists(n))
            ' Only absent files are created, as zero-byte files, so a real copy from the build is
            ' never overwritten.
            File.WriteAllText(f, "")
        Next
        Dim config As XDocument = XDocument.Load(Path.Combine(folder, "TradeStation.exe.config"))
        ' configSections goes first among the root's children, ahead of the existing elements.
        ' Each setting string splits at its space into a name and a path after Url; "ExeFile
        ' TTAvatar/Download/ExeVersion4/" gives ExeFile = Url & "TTAvatar/Download/ExeVersion4/".
        config.Root.AddFirst(<configSections><sectionGroup name="applicationSettings" type="System.Configuration.ApplicationSettingsGroup, System"><section name="TradeStation.My.MySettings" type="System.Configuration.ClientSettingsSection, System"/></sectionGroup></configSections>)
        config.Root.Add(<applicationSettings><TradeStation.My.MySettings>
                            <%= From s In {"WebServiceURL Tservice/", "ExeFile TTAvatar/Download/ExeVersion4/", "SupportingFile TTAvatar/Download/SupportingFiles4/", "ScripMasterFiles none/"} Select <setting name=<%= s.Split(" "c)(0) %> serializeAs="String"><value><%= Url & s.Split(" "c)(1) %></value></setting> %>
                        </TradeStation.My.MySettings></applicationSettings>)
        config.Save(Path.Combine(folder, "TradeStation.exe.config"))
        ' prepare runs after the config is saved but before the versions file and the start, so it
        ' can seed the folder.
        If prepare IsNot Nothing Then prepare(folder)
        ' Written last, just before the start, because the shared server's versions file holds
        ' whatever the previous test wrote.
        File.WriteAllText(Path.Combine(DataDir, "www", "versions.txt"), versions)
        Dim got As Func(Of Boolean) = Function()
                                          Try
                                              Return fetched(folder)
                                          Catch ex As IOException
                                              Return False
                                          End Try
                                      End Function
        ' The current process's executable is started with the launcher's file name as its
        ' argument and the copy folder as its working directory.
        Using p As Process = Process.Start(New ProcessStartInfo(Process.GetCurrentProcess.MainModule.FileName, "TradeStation.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Try
                ' Polls every 200 ms for up to 60 s; the last call to got() returns true even when
                ' the condition came true at the deadline.
                Dim t As Date = Now.AddSeconds(60)
                While Not got() AndAlso Now < t
                    Threading.Thread.Sleep(200)
                End While
                Return got()
            Finally
                ' Killed in Finally, so the process ends whether the wait succeeded, timed out or
                ' threw.
                p.Kill()
            End Try
        End Using
    End Function

    ' A second launcher update (flag 12 F) with an earlier update's TradeStationOld.exe beside it:
    ' the launcher keeps itself as TradeStationOld.exe and fetches the new TradeStation.exe (its box
    ' then waits; the test ends it).
    <Fact>
    Public Sub SecondLauncherUpdateFetchesTheNewLauncher()
        ' This path under www matches the ExeFile setting written by Launched.
        Dim served As String = Path.Combine(DataDir, "www", "TTAvatar", "Download", "ExeVersion4")
        Directory.CreateDirectory(served)
        File.WriteAllText(Path.Combine(served, "TradeStation.exe"), "the new launcher")
        Assert.True(Launched("update", New String(","c, 12) & "2.0.0.0", Function(folder) File.ReadAllText(Path.Combine(folder, "TradeStation.exe")) = "the new launcher",
                             Sub(folder) File.WriteAllText(Path.Combine(folder, "TradeStationOld.exe"), "an earlier launcher")))
        ' TradeStationOld.exe must now hold the built launcher's bytes, so the earlier file
        ' written by prepare was replaced.
        Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TradeStation.exe")), File.ReadAllBytes(Path.Combine(DataDir, "update", "TradeStationOld.exe")))
    End Sub

    ' A newer AppUserRights.dll on the site (flag 7 F) replaces the one beside the launcher.
    <Fact>
    Public Sub NewerUserRightsReplaceTheOldOnes()
        ' This path under www matches the SupportingFile setting.
        Dim served As String = Path.Combine(DataDir, "www", "TTAvatar", "Download", "SupportingFiles4")
        Directory.CreateDirectory(served)
        File.WriteAllText(Path.Combine(served, "AppUserRights.dll"), "the new rights")
        Assert.True(Launched("rights", New String(","c, 7) & "9.9.9.9", Function(folder) File.ReadAllText(Path.Combine(folder, "AppUserRights.dll")) = "the new rights"))
    End Sub

End Class

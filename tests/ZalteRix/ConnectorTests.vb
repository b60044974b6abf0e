Imports System.IO
Imports Xunit

Public Class ConnectorTests
    ' Unregistering and registering again within the two-second poll sleep must leave one poller:
    ' the empty polls (event 0, "*") still come one per two seconds, not from the old thread too.
    <Fact>
    Public Sub RegisteringAgainLeavesOnePoller()
        Dim port As Integer = SecurityQuestionsTests.FreePort()
        Dim server = BrokerServer.Program.Start(port, Path.Combine(Path.GetTempPath, "ConnectorTests" & port))
        Dim portal = BrokerServer.PortalApi.Start(8180)
        Try
            Dim c As New ZalteRix.AspectUADConnector
            Dim polls As Integer
            AddHandler c.UADUnhandledResponse, Sub(id, d) Threading.Interlocked.Increment(polls)
            c.RegisterOnUAD("127.0.0.1", "agent1", "default")
            Threading.Thread.Sleep(500)
            c.UnRegisterOnUAD()
            polls = 0
            c.RegisterOnUAD("127.0.0.1", "agent1", "default")
            Threading.Thread.Sleep(5000)
            c.UnRegisterOnUAD()
            Assert.InRange(polls, 1, 3)
        Finally
            portal.Stop()
            server.Stop()
        End Try
    End Sub
End Class

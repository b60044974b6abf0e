' Checks that RemoteLib.UpdateData starts from "AB" and appends what its LibCalled handlers add,
' in the order they were attached. It also checks that the RemoteLib published by
' RemoteServer.Class1 over TCP still answers after process-wide leases of one second have run out.
Imports Xunit
Imports System.Runtime.Remoting

Public Class RemoteLibTests

    <Fact>
    Public Sub UpdateDataReturnsTheStartingMessageWithoutAHandler()
        Assert.Equal("AB", New RemoteLib.RemoteLib().UpdateData())
    End Sub

    <Fact>
    Public Sub UpdateDataReturnsWhatTheHandlersAppended()
        Dim lib1 As New RemoteLib.RemoteLib()
        ' The handlers take the message ByRef, so each append is seen by the next handler and by
        ' UpdateData's result: "AB", then "|1", then "|2".
        AddHandler lib1.LibCalled, Sub(ByRef msg As String) msg &= "|1"
        AddHandler lib1.LibCalled, Sub(ByRef msg As String) msg &= "|2"
        Assert.Equal("AB|1|2", lib1.UpdateData())
    End Sub

    ''' <summary>
    ''' An empty MarshalByRefObject, so it can be published with RemotingServices.Marshal and get a
    ''' lease of its own.
    ''' </summary>
    Private Class Probe
        Inherits MarshalByRefObject
    End Class

    <Fact>
    Public Sub ThePublishedObjectStillAnswersWhenItsLeaseTimeHasPassed()
        ' leases of one second, looked at every 100 ms
        Lifetime.LifetimeServices.LeaseTime = TimeSpan.FromSeconds(1)
        Lifetime.LifetimeServices.RenewOnCallTime = TimeSpan.FromSeconds(1)
        Lifetime.LifetimeServices.LeaseManagerPollTime = TimeSpan.FromMilliseconds(100)
        Dim server As New RemoteServer.Class1
        server.StartServer()
        ' an object published with the default lease, gone once the lease has run out
        RemotingServices.Marshal(New Probe, "Probe")
        Dim sw = Stopwatch.StartNew
        ' Polls every 50 ms, for at most 30 s, until the lease manager drops Probe; the
        ' Assert.Null after it proves a lease really expired before RemoteLib is called.
        While RemotingServices.GetServerTypeForUri("/Probe") IsNot Nothing AndAlso sw.ElapsedMilliseconds < 30000
            Threading.Thread.Sleep(50)
        End While
        Assert.Null(RemotingServices.GetServerTypeForUri("/Probe"))
        ' The second argument, False, registers the client channel without channel security.
        Channels.ChannelServices.RegisterChannel(New Channels.Tcp.TcpClientChannel, False)
        ' The address is built from Class1's shared Port and ObjectUri, so it follows whatever the
        ' server published under.
        Dim lib1 = CType(Activator.GetObject(GetType(RemoteLib.RemoteLib), "tcp://127.0.0.1:" & RemoteServer.Class1.Port & "/" & RemoteServer.Class1.ObjectUri), RemoteLib.RemoteLib)
        Assert.Equal("AB", lib1.UpdateData())
    End Sub

End Class

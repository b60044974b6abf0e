Imports Xunit

Public Class RemoteLibTests

    <Fact>
    Public Sub UpdateDataReturnsTheStartingMessageWithoutAHandler()
        Assert.Equal("AB", New RemoteLib.RemoteLib().UpdateData())
    End Sub

    <Fact>
    Public Sub UpdateDataReturnsWhatTheHandlersAppended()
        Dim lib1 As New RemoteLib.RemoteLib()
        AddHandler lib1.LibCalled, Sub(ByRef msg As String) msg &= "|1"
        AddHandler lib1.LibCalled, Sub(ByRef msg As String) msg &= "|2"
        Assert.Equal("AB|1|2", lib1.UpdateData())
    End Sub

End Class

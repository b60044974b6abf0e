''' <summary>
''' Excel's side of the feed: reaches the terminal's RemoteLib object (published by RemoteServer.Class1
''' on this machine) over .NET Remoting and raises the batch of ticks each poll brings back.
''' </summary>
Public Class RemoteClient

    Public Const ServerUrl As String = "tcp://127.0.0.1:8085/RemoteLib"

    Public Event UpdateReceivedData(ByVal p_Collection As String)

    Private m_Lib As RemoteLib.RemoteLib

    Public Sub Init()
        If System.Runtime.Remoting.Channels.ChannelServices.GetChannel("tcp") Is Nothing Then
            System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel(New System.Runtime.Remoting.Channels.Tcp.TcpClientChannel(), False)
        End If
        m_Lib = CType(Activator.GetObject(GetType(RemoteLib.RemoteLib), ServerUrl), RemoteLib.RemoteLib)
    End Sub

    Public Sub CallUpdateData()
        If m_Lib Is Nothing Then Exit Sub
        RaiseEvent UpdateReceivedData(m_Lib.UpdateData())
    End Sub

    Public Sub StopServer()
        m_Lib = Nothing
    End Sub

End Class

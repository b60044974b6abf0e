''' <summary>
''' The terminal's side of the Excel feed (RemoteServer.dll): publishes a RemoteLib object over .NET
''' Remoting on this machine and hands the ticks gathered since the last poll to whoever calls
''' RemoteLib.UpdateData (ExcelFeed's RemoteClient), as "AB|rec|rec..." with 16 comma fields a record.
''' </summary>
Public Class Class1

    Public Const Port As Integer = 8085
    Public Const ObjectUri As String = "RemoteLib"

    Private m_Lib As RemoteLib.RemoteLib
    Private ReadOnly m_Pending As New System.Text.StringBuilder

    Public Sub StartServer()
        If m_Lib IsNot Nothing Then Exit Sub
        Dim props As New Hashtable From {{"port", Port}, {"bindTo", "127.0.0.1"}, {"name", "RemoteServer"}}
        System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel(New System.Runtime.Remoting.Channels.Tcp.TcpServerChannel(props, Nothing), False)
        m_Lib = New RemoteLib.RemoteLib
        AddHandler m_Lib.LibCalled, AddressOf Lib_LibCalled
        System.Runtime.Remoting.RemotingServices.Marshal(m_Lib, ObjectUri)
    End Sub

    Public Sub UpdateFeed(ByVal p_strToken As String, ByVal p_LastRate As Double, ByVal p_OpenLast As Double, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastQty As Long, ByVal TotalQty As Long, ByVal Heigh As Double, ByVal Low As Double, ByVal Pclose As Double, ByVal AvgRate As Double, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal LastTime As String)
        If m_Lib Is Nothing Then Exit Sub
        SyncLock m_Pending
            m_Pending.Append("|").Append(String.Join(",", New Object() {p_strToken, p_LastRate, p_OpenLast, Exch, ExchType, LastQty, TotalQty, Heigh, Low, Pclose, AvgRate, BidQty, BidRate, OffQty, OffRate, LastTime}))
        End SyncLock
    End Sub

    Private Sub Lib_LibCalled(ByRef Message As String)
        SyncLock m_Pending
            Message &= m_Pending.ToString
            m_Pending.Clear()
        End SyncLock
    End Sub

End Class

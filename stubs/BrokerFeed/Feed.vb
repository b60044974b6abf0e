' Stands in for the broker's interactive and broadcast feed servers. Both ports read the client's
' messages by MSG_HEADER.MsgLen. The interactive port (TradeStationMain's VSAT) sends each message as its own frame;
' the broadcast port sends frames [Int16 length][Int16 BunchBcastData][payload compressed with
' Aditya32.dll's do_compress] that TcpWraper undoes with do_decompress. The VSAT multicast
' (UDPWraper) gets [MSG_HEADER][deflated messages] datagrams with every tick, kept on this host
' (TTL 0, loopback on).
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Threading

Public Class Feed
    Private ReadOnly m_Clients As New List(Of Session)
    Private ReadOnly m_Udp As Socket
    Public ReadOnly Group As IPEndPoint
    Public ReadOnly Port, BPort As Integer
    Public WithEvents Market As Market
    Public WithEvents Books As Confirmations

    Public Sub New(ByVal port As Integer, ByVal bport As Integer, ByVal dir As String, ByVal group As String, ByVal mport As Integer, ByVal interval As Integer)
        Me.Port = port : Me.BPort = bport
        Market = New Market(dir)
        Books = New Confirmations(dir, Market)
        Me.Group = New IPEndPoint(IPAddress.Parse(group), mport)
        m_Udp = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        m_Udp.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.MulticastTimeToLive, 0)
        m_Udp.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.MulticastLoopback, True)
        Listen(port, False)
        Listen(bport, True)
        Background(Sub() Market.Play(interval))
        Background(AddressOf Books.Poll)
    End Sub

    Private Sub Listen(ByVal p As Integer, ByVal broadcast As Boolean)
        Dim l As New TcpListener(IPAddress.Loopback, p)
        l.Start()
        Background(Sub()
                       While True
                           Dim s As New Session(Me, l.AcceptTcpClient, broadcast)
                           SyncLock m_Clients
                               m_Clients.Add(s)
                           End SyncLock
                           Background(AddressOf s.Run)
                       End While
                   End Sub)
    End Sub

    Private Shared Sub Background(ByVal work As ThreadStart)
        Dim t As New Thread(Sub()
                                Try
                                    work()
                                Catch ex As Exception
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Function Sessions() As Session()
        SyncLock m_Clients
            Return m_Clients.ToArray
        End SyncLock
    End Function

    Public Sub Remove(ByVal s As Session)
        SyncLock m_Clients
            m_Clients.Remove(s)
        End SyncLock
    End Sub

    ''' <summary>Each played time-step: to the subscribers on the broadcast port, and all of it to the multicast group.</summary>
    Private Sub Market_Ticked(ByVal changed As List(Of Quote)) Handles Market.Ticked
        Dim all As New List(Of Byte())
        For Each q As Quote In changed
            If q.IndexID >= 0 Then
                all.Add(q.IndexValue)
            Else
                all.Add(q.TouchLine) : all.Add(q.BestFive)
                If q.OI > 0 Then all.Add(q.OpenInterest)
            End If
        Next
        For Each s As Session In Sessions()
            If s.Broadcast Then s.SendQuotes(changed) : s.SendAnalyser(changed)
        Next
        Try
            m_Udp.SendTo(Multicast(all), Group)
        Catch ex As Exception
            Program.Log("multicast: " & ex.Message)
        End Try
    End Sub

    ''' <summary>Confirmations go to every link where the order's client (or its requester) is logged in.</summary>
    Private Sub Books_Confirm(ByVal client As String, ByVal msgs As List(Of Byte()), ByVal msgsOlder As List(Of Byte())) Handles Books.Confirm
        For Each s As Session In Sessions()
            If String.Equals(s.ClientCode, client, StringComparison.OrdinalIgnoreCase) Then
                For Each m As Byte() In If(s.Older, msgsOlder, msgs)
                    s.Send(m)
                Next
            End If
        Next
    End Sub

    Private Shared Function Multicast(ByVal msgs As List(Of Byte())) As Byte()
        Dim body As New MemoryStream
        Using z As New DeflateStream(body, CompressionMode.Compress, True)
            For Each m As Byte() In msgs
                z.Write(m, 0, m.Length)
            Next
        End Using
        Dim head As Custom.MSG_HEADER
        head.MsgCd = Custom.MessageCodes.BunchBcastData
        head.MsgLen = CShort(body.Length + 4)
        Return Join(Functions.MyFunc.BuildByteArr(Nothing, head), body.ToArray)
    End Function

    Public Shared Function Join(ByVal ParamArray parts As Byte()()) As Byte()
        Return parts.SelectMany(Function(p) p).ToArray
    End Function

#Region "compression"
    ' The broadcast codec of the clients' Aditya32.dll; BrokerFeed.exe.config maps it to libAditya32.so under Mono.
    Private Declare Function MyComp Lib "Aditya32.dll" Alias "do_compress" (ByVal fi() As Byte, ByVal inLen As Short, ByVal myout() As Byte, ByRef outLen As Short) As Short

    ''' <summary>A broadcast frame: the length of the whole frame, the bunch code, then the compressed messages.</summary>
    Public Shared Function BroadcastFrame(ByVal msg() As Byte) As Byte()
        Dim out(msg.Length + msg.Length \ 16 + 67) As Byte
        Dim outLen As Short
        Dim rc As Short = MyComp(msg, CShort(msg.Length), out, outLen)
        If rc <> 0 Then Throw New IOException("do_compress returned " & rc)
        Dim frame(outLen + 3) As Byte
        BitConverter.GetBytes(CShort(outLen + 4)).CopyTo(frame, 0)
        BitConverter.GetBytes(CUShort(Custom.MessageCodes.BunchBcastData)).CopyTo(frame, 2)
        Array.Copy(out, 0, frame, 4, outLen)
        Return frame
    End Function
#End Region

#Region "login"
    ''' <summary>Decrypts ClientLoginRequestWraper.Data with the terminal's MySecurity key (Rijndael, AES-192 CBC).
    ''' Client (the older terminal, older = True) sends 131 bytes with no EmailID after the client code: only its
    ''' client code and password are read, moved to where TradeStationMain's layout holds them.</summary>
    Public Shared Function LoginRequest(ByVal msg() As Byte, ByRef older As Boolean) As Custom.ClientLoginRequestEnc
        Dim a As New RijndaelManaged, k() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), iv() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
        Dim plain() As Byte = a.CreateDecryptor(k, iv).TransformFinalBlock(msg, 4, msg.Length - 4)
        older = plain.Length = 131
        If older Then plain = Join(plain.Take(10).ToArray, Encoding.ASCII.GetBytes(Space(50)), plain.Skip(10).Take(12).ToArray)
        ReDim Preserve plain(Marshal.SizeOf(GetType(Custom.ClientLoginRequestEnc)) - 1)
        Return CType(Functions.MyFunc.BuildStru(plain, GetType(Custom.ClientLoginRequestEnc)), Custom.ClientLoginRequestEnc)
    End Function
#End Region
End Class

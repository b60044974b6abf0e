' Drives the TCP and UDP connection modules against listeners on the loopback address, and checks
' what the modules send and what they raise. Each TCP test opens a listener on an OS-chosen port.
' Connected then joins an OnDataIn handler that queues messages into a BlockingCollection and
' connects the module. The test accepts the connection and plays the server side on its stream.
' ReadBytes reads what the module wrote, and TryTake waits up to a minute for each raised message.
' The declared compressor packs the broadcast frame the module must unpack, while the multicast
' test packs its datagram with DeflateStream instead.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports TcpWraper
Imports Xunit

Public Class CommsTests

    ' The compressor of the Aditya32 stand-in, as the stand-in servers use it.
    Private Declare Function do_compress Lib "libAditya32.so" (ByVal fi() As Byte, ByVal inLen As Short, ByVal myout() As Byte, ByRef outLen As Short) As Short

    ''' <summary>
    ''' Loops because one Read may return fewer bytes than asked. It stops early when Read returns 0
    ''' at end of stream and trims the array to what arrived: asking for 8 when only 4 come before
    ''' the peer closes yields those 4, and nothing at all yields an empty array.
    ''' </summary>
    Private Shared Function ReadBytes(stream As Stream, count As Integer) As Byte()
        Dim buf(count - 1) As Byte, done As Integer
        While done < count
            Dim n As Integer = stream.Read(buf, done, count - done)
            If n = 0 Then Exit While
            done += n
        End While
        ReDim Preserve buf(done - 1)
        Return buf
    End Function

    ''' <summary>
    ''' The handler is joined and processing started before MakeConnection, so a message raised as
    ''' soon as the link is up already lands in got. The port is read back from the listener because
    ''' it was bound to port 0.
    ''' </summary>
    Private Shared Function Connected(rt As ConnectionModule.ConnectionFor, listener As TcpListener, got As BlockingCollection(Of Byte())) As ConnectionModule
        Dim cm As New ConnectionModule With {.CurrentConnectionFor = rt}
        AddHandler cm.OnDataIn, Sub(r, data) got.Add(data)
        cm.StartProcessing()
        cm.MakeConnection("test", "127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port)
        Return cm
    End Function

    <Fact>
    Public Sub InteractiveLinkSendsAndReassemblesASplitReply()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim got As New BlockingCollection(Of Byte())
        Dim cm = Connected(ConnectionModule.ConnectionFor.InterActive, listener, got)
        Using client = listener.AcceptTcpClient(), stream = client.GetStream()
            Dim connType As Byte() = {6, 0, 45, 1, 3, 0}  ' ClientConnectionType (301)
            Assert.True(cm.SendDataToServer(connType, "test"))
            Assert.Equal(connType, ReadBytes(stream, 6))

            ' The first two bytes give the length 9, low byte first, as in the frame header. The
            ' pause between the writes makes the module see 3 bytes first, and the test still
            ' expects one raised message holding all 9.
            Dim reply As Byte() = {9, 0, 2, 0, 1, 2, 3, 4, 5}  ' LoginResponse (2), sent in two halves
            stream.Write(reply, 0, 3)
            Thread.Sleep(200)
            stream.Write(reply, 3, 6)
            Dim msg As Byte() = Nothing
            Assert.True(got.TryTake(msg, 60000))
            Assert.Equal(reply, msg)

            Dim logoff As Byte() = {4, 0, 61, 0}
            cm.SendDisconnectMessage(logoff, True)
            ' Asking for 8 bytes when the logoff is 4 means the assertion holds only if exactly
            ' those 4 bytes arrive before the module closes its end.
            Assert.Equal(logoff, ReadBytes(stream, 8))
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub BroadcastFrameIsDecompressedThroughTheDeclare()
        Dim run As Byte() = {8, 0, 24, 0, 1, 2, 3, 4, 6, 0, 25, 0, 9, 9}  ' MW_F then Indices
        ' VB sizes arrays by upper bound, so packed has run.Length + 81 bytes, room for output
        ' larger than the input. do_compress sets packedLen to the number of bytes it wrote.
        Dim packed(run.Length + 80) As Byte, packedLen As Short
        Assert.Equal(0S, do_compress(run, run.Length, packed, packedLen))
        ' The frame holds packedLen + 4 bytes: its total length as a little-endian Short in bytes
        ' 0 and 1, bytes 2 and 3 left zero, and the packed data from byte 4.
        Dim frame(packedLen + 3) As Byte
        BitConverter.GetBytes(CShort(frame.Length)).CopyTo(frame, 0)
        Array.Copy(packed, 0, frame, 4, packedLen)

        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim got As New BlockingCollection(Of Byte())
        Dim cm = Connected(ConnectionModule.ConnectionFor.BroadCast, listener, got)
        Using client = listener.AcceptTcpClient()
            client.GetStream().Write(frame, 0, frame.Length)
            Dim first As Byte() = Nothing, second As Byte() = Nothing
            Assert.True(got.TryTake(first, 60000))
            Assert.True(got.TryTake(second, 60000))
            ' By their own length fields the unpacked run holds two messages, 8 bytes then 6, so
            ' the 14 bytes must be raised as two separate messages.
            Assert.Equal(run.Take(8), first)
            Assert.Equal(run.Skip(8), second)
            cm.SendDisconnectMessage({4, 0, 61, 0}, True)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub FailedConnectIsReportedAndRetriedThenGivenUp()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' Stopping the listener frees the port, so each connect attempt to it is refused.
        listener.Stop()  ' nothing listens there now
        Dim cm As New ConnectionModule With {.CurrentConnectionFor = ConnectionModule.ConnectionFor.InterActive}
        ' A ConcurrentQueue because the status events may be raised on the module's own threads
        ' while the test thread waits.
        Dim statuses As New ConcurrentQueue(Of ConnectionModule.ConnectionStatusType), failedMsg As String = Nothing
        Dim failed As New ManualResetEventSlim
        AddHandler cm.ConnectionStatus, Sub(c, s) statuses.Enqueue(s)
        AddHandler cm.ReConnectAttemptsFailed, Sub(rt, m)
                                                   failedMsg = m
                                                   failed.Set()
                                               End Sub
        cm.MakeConnection("test", "127.0.0.1", port)
        Assert.True(failed.Wait(60000))
        Assert.StartsWith("Interactive Server not available!", failedMsg)
        ' Exactly six DISCONNECTED reports must have arrived once the give-up event has fired, so
        ' changing how often the module retries breaks this test.
        Assert.Equal(6, statuses.Where(Function(s) s = ConnectionModule.ConnectionStatusType.DISCONNECTED).Count)
    End Sub

    <Fact>
    Public Sub MulticastDatagramIsInflatedAndRaised()
        Dim msg As Byte() = {9, 0, 24, 0, 1, 2, 3, 4, 5}
        Dim packed As New MemoryStream
        ' leaveOpen is True, so disposing the deflater flushes its last block into packed without
        ' closing it, and packed can still be read below.
        Using deflater As New DeflateStream(packed, CompressionMode.Compress, True)
            deflater.Write(msg, 0, msg.Length)
        End Using
        ' Framed like the TCP frame: packed.Length + 4 bytes, the length in bytes 0 and 1, a code
        ' of 210 in bytes 2 and 3, and the deflated data from byte 4.
        Dim datagram(packed.Length + 3) As Byte
        BitConverter.GetBytes(CShort(datagram.Length)).CopyTo(datagram, 0)
        BitConverter.GetBytes(210US).CopyTo(datagram, 2)
        packed.ToArray.CopyTo(datagram, 4)

        Dim port As Integer
        ' Binding a UdpClient to port 0 picks a free port, which is released again when the probe
        ' is disposed so the module can bind it.
        Using probe As New UdpClient(0)
            port = CType(probe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
        Dim udp As New UDPWraper.ConnectionModule
        Dim got As New BlockingCollection(Of Byte())
        AddHandler udp.OnDataIn, Sub(d) got.Add(d)
        Try
            Assert.True(udp.MakeConnection("239.255.10.1", port))
            Assert.True(udp.IsServerConnected)
            Using sender As New UdpClient
                ' TTL 0: the datagram is looped back to this host and never leaves it.
                sender.Client.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.MulticastTimeToLive, 0)
                sender.Send(datagram, datagram.Length, "239.255.10.1", port)
            End Using
            Dim data As Byte() = Nothing
            Assert.True(got.TryTake(data, 60000))
            Assert.Equal(msg, data)
        Finally
            ' DisConnect runs in Finally so the socket is let go even when an assertion fails, and
            ' IsServerConnected is checked after it.
            udp.DisConnect()
        End Try
        Assert.False(udp.IsServerConnected)
    End Sub

End Class

' Receives UDP multicast datagrams on one background thread and queues them. A second thread
' rebuilds length-prefixed frames from that queue, decompresses each frame's body and raises
' OnDataIn once for each inner message. MakeConnection must run first: it stops any earlier pair
' of threads, opens and binds a new socket, joins the group, then starts Receiver_New and
' DeQueueRecv. The two threads share alRecvQueue as a first-in, first-out list under a lock:
' Receiver_New appends whole datagrams and ReceiveLocalData takes them from the front. A frame
' split across datagrams waits in DeQueueRecv's carry-over buffer until the next datagram
' completes it, and failures are reported through OnError rather than thrown to the caller.
Imports Xceed.Compression
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices


Public Class ConnectionModule
    Public Event McastConnect(ByVal Connected As Boolean, ByVal Message As String)
    Public Event OnDataIn(ByVal Data As Byte())
    Public Event OnError(ByVal StackTrace As String, ByVal ErrMsg As String)
    Public Event PendingPacket(ByVal p_PendingPacket As Long)
    Public Event ReceivePacket(ByVal p_ReceivePacket As Long)
    Public Event ProcessedPacket(ByVal p_ProcessedPacket As Long)
    Public Event ProcessedHalfPacket(ByVal p_ProcessedHalfPacket As Long)
    Public Event DataReceiverRuning(ByVal p_lCount As Long)

    ''' <summary>
    ''' Starts True, so no dequeue loop runs until MakeConnection clears it. Receiver_New sets it
    ''' back to True when its own loop ends, which is also how DisConnect ends DeQueueRecv.
    ''' </summary>
    Private m_StopDequeue As Boolean = True
    ''' <summary>
    ''' Polled on every pass of Receiver_New and read by IsServerConnected; setting it True ends the
    ''' receive loop.
    ''' </summary>
    Public StopReceiving As Boolean = False
    Public WithEvents UDPConnection As Socket
    ''' <summary>
    ''' Four-byte header marshalled in field order and in the host's native byte order. MsgLen
    ''' counts the header itself, so a message with a 6-byte body has MsgLen 10.
    ''' </summary>
    Public Structure MSG_HEADER
        Dim MsgLen As Short
        Dim MsgCd As UShort
    End Structure
    ''' <summary>
    ''' Holds received datagrams, each in its own trimmed array, with the oldest at index 0; the
    ''' list is also the lock object for adding and removing.
    ''' </summary>
    Private alRecvQueue As New ArrayList
    ''' <summary>
    ''' Shared by every instance, so the receive steps of all ConnectionModule objects in the
    ''' process take turns.
    ''' </summary>
    Private Shared _SyncObj As New ArrayList
    Private m_StatarProcess As Boolean = False
    Private m_ReceiverThread As Thread
    Private m_DequeueThread As Thread

    ''' <summary>
    ''' True only when a socket exists, it is bound, and StopReceiving is False.
    ''' </summary>
    Public ReadOnly Property IsServerConnected() As Boolean
        Get
            Try
                If UDPConnection Is Nothing Then
                    Return False
                Else
                    Return UDPConnection.IsBound AndAlso Not StopReceiving
                End If
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
                Return False
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The getter reports whether no socket is held; the setter ignores Value and only clears the
    ''' reference, without closing the socket or stopping either thread.
    ''' </summary>
    Public Property IsServerNothing() As Boolean
        Get
            Try
                If UDPConnection Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                RaiseEvent OnError(ex.StackTrace, ex.ToString)
                Return True
            End Try
        End Get
        Set(ByVal Value As Boolean)
            UDPConnection = Nothing
        End Set
    End Property

    'Make connections and start receiving
    Public Function MakeConnection(ByVal MultiCastGroup As String, ByVal McastPort As Integer) As Boolean
        Try
            Dim ep As IPEndPoint

            Dim McastGroup As IPAddress = IPAddress.Parse(MultiCastGroup)

            StopReceiving = True
            ' Waits for the old receive thread to leave its loop before the socket it polls is
            ' closed below.
            If m_ReceiverThread IsNot Nothing Then m_ReceiverThread.Join()
            ' The old dequeue thread is stopped and joined as well, so the old and new DeQueueRecv
            ' loops do not drain the queue at the same time.
            m_StopDequeue = True
            If m_DequeueThread IsNot Nothing Then m_DequeueThread.Join()

            If UDPConnection IsNot Nothing Then UDPConnection.Close()

            UDPConnection = New Socket(AddressFamily.InterNetwork, _
                       SocketType.Dgram, ProtocolType.Udp)

            ' Binds to all local interfaces on the given port; IPAddress.Any in the
            ' MulticastOption leaves the choice of interface for the group membership to the
            ' system.
            ep = New IPEndPoint(IPAddress.Any, McastPort)
            UDPConnection.Bind(ep)
            UDPConnection.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.AddMembership, New MulticastOption(McastGroup, IPAddress.Any))
            UDPConnection.Blocking = True

            ' Each stop flag is cleared just before its thread starts, because a loop that saw the
            ' True left by the stop sequence above would exit at once.
            Dim rt As New Thread(AddressOf Receiver_New)
            m_ReceiverThread = rt
            StopReceiving = False
            rt.Start()

            Dim rst As New Thread(AddressOf DeQueueRecv)
            m_DequeueThread = rst
            m_StopDequeue = False
            rst.Start()
            Return True
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Busy-polls the socket: when Available reports no data, Exit Try skips straight to the
    ''' counter. Only every 500th pass sleeps 1 ms, so an idle receiver keeps looping.
    ''' </summary>
    Private Sub Receiver_New()

        Dim dtCurTime As DateTime = Now

        Try
            Dim nlen As Integer
            Dim Buffer() As Byte = New Byte(9999) {}

            Dim cnt As Short
            Do Until StopReceiving
                Try
                    SyncLock _SyncObj.SyncRoot

                        If UDPConnection.Available <= 0 Then Exit Try
                        ' A fresh 10,000-byte array is needed for each datagram because the
                        ' previous array is already in the queue; reusing it would overwrite
                        ' queued data.
                        ReDim Buffer(9999)
                        nlen = UDPConnection.Receive(Buffer)
                        ' Trims to the received length, so a 1,200-byte datagram leaves a
                        ' 1,200-element array. A zero-length datagram leaves an empty array, which
                        ' DeQueueRecv skips.
                        ReDim Preserve Buffer(0 To nlen - 1)
                        RaiseEvent ReceivePacket(Buffer.Length)
                        SyncLock alRecvQueue
                            If alRecvQueue.Count < 0 Then
                                alRecvQueue = New ArrayList
                            End If
                            alRecvQueue.Add(Buffer)
                        End SyncLock

                    End SyncLock
                Catch ex As Exception
                    RaiseEvent OnError(ex.StackTrace, ex.ToString)
                End Try

                cnt += 1
                If cnt Mod 500 = 0 Then
                    cnt = 0
                    Thread.Sleep(1)
                End If

            Loop
            m_StopDequeue = True

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stops only the receive thread directly and closes the socket after that thread has exited;
    ''' DeQueueRecv ends on its own once Receiver_New sets m_StopDequeue.
    ''' </summary>
    Function DisConnect()
        Try
            StopReceiving = True
            If m_ReceiverThread IsNot Nothing Then m_ReceiverThread.Join()
            If UDPConnection IsNot Nothing Then UDPConnection.Close()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Function

#Region " Receive Data "
#Region "Get received data - FROM HALF_PACKET_ENQUEUE"
    ''' <summary>
    ''' Removes and returns the oldest queued datagram, or Nothing when the queue is empty, under
    ''' the same lock Receiver_New uses to add.
    ''' </summary>
    Private Function ReceiveLocalData() As Byte()
        SyncLock alRecvQueue
            If alRecvQueue.Count <= 0 Then Return Nothing
            Dim pByt() As Byte
            pByt = alRecvQueue.Item(0)
            If alRecvQueue.Count > 0 Then alRecvQueue.RemoveAt(0)
            Return pByt
        End SyncLock
    End Function
#End Region
#Region " HALF_PACKET_ENQUEUE"
    ''' <summary>
    ''' Appends each datagram to any leftover partial frame, then calls ExtractAndTrim until no
    ''' bytes remain, passing each complete frame to ProcessDeQueuedData. Example: a 30-byte
    ''' datagram whose header says 20 yields one 20-byte frame and 10 remaining bytes. If those 10
    ''' bytes announce 25, they become p_PrevHalfPacket, and the next datagram's bytes are appended
    ''' after them.
    ''' </summary>
    Private Sub DeQueueRecv()
        Try
            Dim p_Data() As Byte
            ' Persists across loop passes; ExtractAndTrim sets it ByRef to the incomplete tail, or
            ' to Nothing once a frame is complete.
            Dim p_PrevHalfPacket() As Byte = Nothing
            Dim p_ToProcessData() As Byte
            Dim p_NewHalfPacket() As Byte

            Dim cnt As Short
            Do Until m_StopDequeue
                Try
                    p_Data = ReceiveLocalData()

                    ' The GoTo skips the frame loop but still runs the pacing counter below.
                    If p_Data Is Nothing Then GoTo EndDQ
                    If p_Data.Length <= 0 Then GoTo EndDQ

                    If Not p_PrevHalfPacket Is Nothing Then
                        Dim newArr(0 To p_PrevHalfPacket.Length + p_Data.Length - 1) As Byte
                        Array.Copy(p_PrevHalfPacket, 0, newArr, 0, p_PrevHalfPacket.Length)
                        Array.Copy(p_Data, 0, newArr, p_PrevHalfPacket.Length, p_Data.Length)
                        p_Data = newArr
                    End If
                    Do

                        Call ExtractAndTrim(p_Data, p_ToProcessData, p_NewHalfPacket, p_PrevHalfPacket)

                        p_Data = p_NewHalfPacket
                        If Not p_PrevHalfPacket Is Nothing Then
                            If p_PrevHalfPacket.Length > 0 Then
                                RaiseEvent ProcessedHalfPacket(p_PrevHalfPacket.Length)
                            End If
                        End If
                        If Not p_ToProcessData Is Nothing Then Call ProcessDeQueuedData(p_ToProcessData)
                    Loop While Not p_Data Is Nothing
EndDQ:
                Catch ex As Exception
                    RaiseEvent OnError(ex.StackTrace, ex.ToString)
                End Try

                cnt += 1
                ' Every 80th pass sleeps 1 ms and, while m_StatarProcess is True, raises
                ' DataReceiverRuning(1).
                If cnt Mod 80 = 0 Then
                    cnt = 0
                    If m_StatarProcess = True Then
                        RaiseEvent DataReceiverRuning(1)
                    End If
                    Thread.Sleep(1)
                End If
            Loop

        Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
            MsgBox("BcastReceiver -> DeQueueRecv ->" & ex.ToString)
        Finally
            m_StopDequeue = True
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Drops the 4-byte frame header, inflates the rest with Deflate, and walks the result as
    ''' back-to-back messages, raising OnDataIn with each one including its own header. Example: an
    ''' inflated 30-byte body holding messages of 12 and 18 bytes gives two events, with p_complen
    ''' moving from 0 to 12 to 30.
    ''' </summary>
    Private Sub ProcessDeQueuedData(ByVal p_Data() As Byte)
        Dim p_complen As Long = 0
        Dim p_RecvBytes() As Byte
        Dim p_UncompressData() As Byte
        Dim p_CompData() As Byte
        Dim p_Header As New ConnectionModule.MSG_HEADER
        Try
            ReDim p_RecvBytes(0 To p_Data.Length - 4 - 1)
            Array.Copy(p_Data, 4, p_RecvBytes, 0, p_Data.Length - 4)
            p_RecvBytes = DeCompressByte(p_RecvBytes)

            ' Nothing here means decompression failed, so the whole frame is dropped without an
            ' event.
            If p_RecvBytes Is Nothing Then Exit Sub

            p_UncompressData = p_RecvBytes
            While p_complen < p_RecvBytes.Length
                ReDim p_CompData(3)
                Array.Copy(p_UncompressData, p_complen, p_CompData, 0, 4)
                p_Header = CType(BuildStru(p_CompData, p_Header.GetType), ConnectionModule.MSG_HEADER)

                ReDim p_CompData(p_Header.MsgLen - 1)
                Array.Copy(p_UncompressData, p_complen, p_CompData, 0, p_Header.MsgLen)
                ' A length below 5 or a code of 0 stops the walk, and messages already raised stay
                ' delivered. If fewer than four bytes remain at p_complen, the copy above throws
                ' and the catch reports it.
                If p_Header.MsgLen < 5 Or p_Header.MsgCd = 0 Then
                    RaiseEvent OnError("UDPConnection", "ProcessDeQueuedData : Length " & p_Header.MsgLen & " for msg code: " & p_Header.MsgCd)
                    Exit Sub
                End If
                p_complen += p_Header.MsgLen

                RaiseEvent OnDataIn(p_CompData)
                If m_StatarProcess = True Then
                    RaiseEvent ProcessedPacket(p_CompData.Length)
                End If

                If p_complen > p_UncompressData.Length Then
                    Exit While
                End If
            End While
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region " Decompress Data "
    ''' <summary>
    ''' Any decompression exception is swallowed and the function falls through, returning Nothing.
    ''' </summary>
    Private Function DeCompressByte(ByVal p_RecBytes() As Byte) As Byte()
        Try
            Return QuickCompression.Decompress(p_RecBytes, CompressionMethod.Deflated)
        Catch ex As Exception
        End Try
    End Function
#End Region
#Region "Extract Header, Compile and trim"
    ''' <summary>
    ''' Splits the first frame off InBytes using its header. Input too short for a header, or for
    ''' the announced MsgLen, goes entirely into HalfStore. A header with MsgLen below 6 or code 0
    ''' sends all of InBytes on as one message. Otherwise MsgBytes gets exactly MsgLen bytes and
    ''' RemainingBytes gets the rest, or Nothing when the frame fills InBytes exactly.
    ''' </summary>
    Private Sub ExtractAndTrim(ByVal InBytes() As Byte, ByRef MsgBytes() As Byte, ByRef RemainingBytes() As Byte, ByRef HalfStore() As Byte)
        Dim p_Header As New ConnectionModule.MSG_HEADER
        Try
            If InBytes.Length < Marshal.SizeOf(p_Header.GetType) Then
                HalfStore = InBytes
                MsgBytes = Nothing
                RemainingBytes = Nothing
                Exit Sub
            End If
            p_Header = CType(BuildStru(InBytes, p_Header.GetType), ConnectionModule.MSG_HEADER)
            If p_Header.MsgLen < 6 Or p_Header.MsgCd = 0 Then
                RaiseEvent OnError("BcastReceiver", "ExtractAndTrim : Length " & p_Header.MsgLen & " for msg code: " & p_Header.MsgCd)
                RemainingBytes = Nothing
                HalfStore = Nothing
                MsgBytes = InBytes
                Exit Sub
            End If

            If p_Header.MsgLen > InBytes.Length Then
                HalfStore = InBytes
                MsgBytes = Nothing
                RemainingBytes = Nothing
                Exit Sub
            End If
            HalfStore = Nothing
            ReDim MsgBytes(0 To p_Header.MsgLen - 1)
            Array.Copy(InBytes, 0, MsgBytes, 0, p_Header.MsgLen)

            If (InBytes.Length - p_Header.MsgLen) > 0 Then
                ReDim RemainingBytes(0 To (InBytes.Length - p_Header.MsgLen) - 1)

                Array.Copy(InBytes, p_Header.MsgLen, RemainingBytes, 0, InBytes.Length - p_Header.MsgLen)
            Else
                RemainingBytes = Nothing
            End If

        Catch ex As Exception
            ' On any exception the input is passed on whole, and the caller's loop still ends
            ' because RemainingBytes is Nothing.
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
            RemainingBytes = Nothing
            HalfStore = Nothing
            MsgBytes = InBytes
        End Try

    End Sub
#End Region
#End Region

#Region " Common Functions "
    ''' <summary>
    ''' Pins the array so the garbage collector cannot move it while PtrToStructure reads the first
    ''' SizeOf(MyType) bytes. Extra bytes are ignored; a short or null buffer, or any exception,
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function BuildStru(ByVal Buff() As Byte, ByVal MyType As Type) As Object
        Try
            If Buff Is Nothing OrElse Buff.Length < Marshal.SizeOf(MyType) Then Return Nothing
            Dim handle As GCHandle = GCHandle.Alloc(Buff, GCHandleType.Pinned)
            Dim packet As Object = Marshal.PtrToStructure(handle.AddrOfPinnedObject, MyType)
            handle.Free()
            Return packet
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reverse of BuildStru: marshals MyType into unmanaged memory and copies it into a new array
    ''' of its unmanaged size. The incoming contents of Buff are not used.
    ''' </summary>
    Public Shared Function BuildByteArr(ByVal Buff() As Byte, ByVal MyType As Object) As Byte()

        Try
            Dim size As Integer = Marshal.SizeOf(MyType)
            Dim ptr As IntPtr = Marshal.AllocHGlobal(size)
            Marshal.StructureToPtr(MyType, ptr, False)
            ReDim Buff(0 To (size - 1))
            Marshal.Copy(ptr, Buff, 0, size)

            'Release the unmanaged memory
            Marshal.FreeHGlobal(ptr)
            Return Buff

        Catch ex As Exception

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Sets the compression library's license key at construction, before DeCompressByte can run.
    ''' </summary>
    Public Sub New()
        Try
            Licenser.LicenseKey = "YOUR-XCEED-LICENSE-KEY"
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

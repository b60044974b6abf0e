Imports System.Net.Sockets
Imports System.Net
''' <summary>
''' Takes ownership of the TcpClient passed in. Dispose closes it, so callers must not close or
''' reuse it afterwards.
''' </summary>
Public NotInheritable Class ClientConnection
    Implements IDisposable

    Private Client As TcpClient
    Private PublicIP As String

    Public Sub New(ByVal client As TcpClient)
        Try

            If client Is Nothing Then
                Throw New ArgumentNullException("client")
            End If

            Me.Client = client
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Throw
        End Try
    End Sub

    Private disposedValue As Boolean

    ''' <summary>
    ''' Closes the client at most once; later calls only set disposedValue again.
    ''' </summary>
    Private Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Me.Client IsNot Nothing Then
                    Me.Client.Close()
                    Me.Client = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public ReadOnly Property PublicIPAddress() As String
        Get

            ' In VB an unset (Nothing) string equals String.Empty. The socket is queried on each
            ' read until an address is found, then the cached value is returned.
            If PublicIP = String.Empty Then

                Try

                    If Client Is Nothing Then Return String.Empty
                    Dim remoteEP As IPEndPoint = Client.Client.RemoteEndPoint

                    If remoteEP IsNot Nothing Then
                        PublicIP = remoteEP.Address.ToString()
                    End If

                Catch ex As ObjectDisposedException
                    'Force set the public IP to empty string so the application becomes aware of the ClientConnection
                    'being disconnected.
                    PublicIP = String.Empty
                Catch ex As SocketException
                    'Need to catch this in case we attempt to read this property after the ClientConnection 
                    'has become aware that the client has disconnected.
                    PublicIP = String.Empty
                End Try

            End If

            Return PublicIP

        End Get
    End Property

End Class

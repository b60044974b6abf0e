Imports System.Net, System.Net.Sockets
''' <summary>
''' This class owns the TcpClient it is given, and Dispose closes it.
''' </summary>
Public NotInheritable Class ClientConnection
    Implements IDisposable


    Private mClient As TcpClient
    Private PublicIP As String

    Public Sub New(ByVal client As TcpClient)
        If client Is Nothing Then
            Throw New ArgumentNullException("client")
        End If

        Me.mClient = client
    End Sub


    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If (Not (Me.mClient) Is Nothing) Then
                    Me.mClient.Close()
                    Me.mClient = Nothing
                End If
            End If
        End If
        ' The flag is set on every call, so later Dispose calls do nothing.
        Me.disposedValue = True
    End Sub

    ' This Code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Public ReadOnly Property PublicIPAddress() As String
        Get
            ' PublicIP starts as Nothing, which Visual Basic's = treats as equal to String.Empty.
            ' An address is cached once found, and a failure leaves it empty so the next read
            ' retries.
            If Me.PublicIP = String.Empty AndAlso Me.mClient IsNot Nothing Then
                Try
                    ' RemoteEndPoint throws ObjectDisposedException once the socket is closed, and
                    ' SocketException on socket errors.
                    Dim clientEndPoint As IPEndPoint = DirectCast(Me.mClient.Client.RemoteEndPoint, IPEndPoint)
                    If clientEndPoint IsNot Nothing Then
                        Me.PublicIP = clientEndPoint.Address.ToString()
                    End If
                Catch e As ObjectDisposedException
                    Me.PublicIP = String.Empty
                Catch e As SocketException
                    Me.PublicIP = String.Empty
                End Try
            End If
            Return Me.PublicIP
        End Get
    End Property


End Class

''' <summary>
''' Holds one order identifier, exposed through the property UniqueOrderOD, together with three
''' DateTime stamps: the 5P send confirmation, the RMS confirmation and the exchange confirmation.
''' Each is a plain backing field behind a pass-through property with no checks. A time that is
''' never assigned keeps DateTime's default, MinValue, which callers can test to tell that a stage
''' has not been recorded.
''' </summary>
Public Class OrderTimeLog
    Private _UniqueOrderID As String

    Public Property UniqueOrderOD() As String
        Get
            Return _UniqueOrderID
        End Get
        Set(ByVal value As String)
            _UniqueOrderID = value
        End Set
    End Property
    Private _SendTo5PConfirmationTime As DateTime
    Public Property SendTo5PConfirmationTime() As DateTime
        Get
            Return _SendTo5PConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            _SendTo5PConfirmationTime = value
        End Set
    End Property
    Private _RMSConfirmationTime As DateTime
    Public Property RMSConfirmationTime() As DateTime
        Get
            Return _RMSConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            _RMSConfirmationTime = value
        End Set
    End Property
    Private _ExchConfirmationTime As DateTime
    Public Property ExchConfirmationTime() As DateTime
        Get
            Return _ExchConfirmationTime
        End Get
        Set(ByVal value As DateTime)
            _ExchConfirmationTime = value
        End Set
    End Property
End Class

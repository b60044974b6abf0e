''' <summary>
''' Plain holder for a client code, token, token secret, consumer key and update time.
''' </summary>
Public Class AuothDetails
    Public ClientCode As String
    Public Token As String
    Public TokenSecret As String
    Public ConsumerKey As String
    Public UpdateDateTime As Date
End Class

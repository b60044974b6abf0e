''' <summary>
''' Passes an order-confirmation message and its client code on to OrderConf subscribers.
''' </summary>
Public Class MyMessage
    Public Event OrderConf(ByVal sMessage As String, ByVal Clientcode As String)

    Public Sub OrderConfirmation(ByVal sMsg As String, ByVal clientcode As String)
        Try
            RaiseEvent OrderConf(sMsg, clientcode)
        Catch ex As Exception
            ' The error is logged but not rethrown, so the caller never learns that a handler
            ' failed.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

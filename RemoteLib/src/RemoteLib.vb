Public Class RemoteLib
    Inherits MarshalByRefObject

    ''' <summary>
    ''' ByRef lets each handler change the message, and later handlers see earlier handlers'
    ''' changes.
    ''' </summary>
    Delegate Sub LibCalledEventHandler(ByRef Message As String)

    '--- CLASS EVENTS -------------------------------------------------------------------------------

    Public Event LibCalled As LibCalledEventHandler

    ''' <summary>
    ''' No lease: the published object lives as long as the terminal that publishes it, however long
    ''' no client calls it.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Function UpdateData() As String

        Dim Message As String = "AB"

        '--- FIRE EVENT TO NOTIFY HOSTING COMPONENT --------------------------------------------------
        RaiseEvent LibCalled(Message)

        ' If no handler is attached, the starting message is returned unchanged.
        Return Message

    End Function

End Class

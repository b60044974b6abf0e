' Stand-in for Excel's real-time data interfaces (Microsoft.Office.Interop.Excel.IRtdServer and
' IRTDUpdateEvent): the members ExcelFeed implements and calls, so that a host (Excel, or the
' example in stubs/ExcelHost) can drive the RTD server without COM.
Namespace Microsoft.Office.Interop.Excel

    Public Interface IRtdServer
        Function ServerStart(ByVal CallbackObject As IRTDUpdateEvent) As Integer
        Function ConnectData(ByVal TopicID As Integer, ByRef Strings As System.Array, ByRef GetNewValues As Boolean) As Object
        Function RefreshData(ByRef TopicCount As Integer) As System.Array
        Sub DisconnectData(ByVal TopicID As Integer)
        Function Heartbeat() As Integer
        Sub ServerTerminate()
    End Interface

    Public Interface IRTDUpdateEvent
        Sub UpdateNotify()
        Property HeartbeatInterval() As Integer
        Sub Disconnect()
    End Interface

End Namespace

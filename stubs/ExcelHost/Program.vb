' Stand-in for Excel as the host of the RTD server ExcelFeed.StockQuote (ProgId "evrera"): does what
' Excel does for cells =RTD("evrera",,"<key>") and prints what arrives. Run beside the terminal:
'   mono ExcelHost.exe <seconds> <key> [<key> ...]     e.g. mono ExcelHost.exe 30 2885NCL 2885NCH
Module Program

    Private Class UpdateEvent
        Implements Microsoft.Office.Interop.Excel.IRTDUpdateEvent
        Public ReadOnly Notified As New Threading.AutoResetEvent(False)
        Public Sub UpdateNotify() Implements Microsoft.Office.Interop.Excel.IRTDUpdateEvent.UpdateNotify
            Notified.Set()
        End Sub
        ''' <summary>
        ''' Only stored here: this host never calls the server's Heartbeat, whereas Excel calls it
        ''' on its own timer to check that the server is still alive.
        ''' </summary>
        Public Property HeartbeatInterval As Integer Implements Microsoft.Office.Interop.Excel.IRTDUpdateEvent.HeartbeatInterval
        Public Sub Disconnect() Implements Microsoft.Office.Interop.Excel.IRTDUpdateEvent.Disconnect
        End Sub
    End Class

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.WriteLine("usage: ExcelHost <seconds> <key> [<key> ...]")
            Return 2
        End If
        Dim server As Microsoft.Office.Interop.Excel.IRtdServer = New ExcelFeed.StockQuote()
        Dim callback As New UpdateEvent
        server.ServerStart(callback)
        Dim keys As New Dictionary(Of Integer, String)
        For i As Integer = 1 To args.Length - 1
            Dim topic() As Object = {args(i)}
            keys(i) = args(i)
            server.ConnectData(i, topic, True)
        Next
        Dim until As Date = Now.AddSeconds(CDbl(args(0)))
        While Now < until
            If callback.Notified.WaitOne(1000) Then
                Dim count As Integer
                Dim values As Object(,) = server.RefreshData(count)
                For j As Integer = 0 To count - 1
                    Console.WriteLine(Format(Now, "HH:mm:ss") & " " & keys(values(0, j)) & " = " & values(1, j))
                Next
            End If
        End While
        For Each topicId As Integer In keys.Keys
            server.DisconnectData(topicId)
        Next
        server.ServerTerminate()
        Return 0
    End Function

End Module

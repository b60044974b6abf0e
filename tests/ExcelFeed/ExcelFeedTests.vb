' Checks the RTD server ExcelFeed.StockQuote as Excel would drive it. ServerStart hands it a
' Notify callback, ConnectData binds a topic number to a key such as 2885NCL, and RefreshData
' returns the current values. Feed records come either from RemoteServer.Class1.UpdateFeed or
' straight from StockQuote.UpdateFeed. Notify counts each one, Brought polls that count, and Cells
' turns a refresh into a map from topic number to value.
Imports Xunit
Imports Microsoft.Office.Interop.Excel

Public Class ExcelFeedTests

    Private Class Notify
        Implements IRTDUpdateEvent
        ''' <summary>
        ''' Incremented with Interlocked because UpdateNotify is called from the feed's thread while
        ''' the test thread polls the count.
        ''' </summary>
        Public Notified As Integer ' records the feed has brought (one notice a record)
        Public Sub UpdateNotify() Implements IRTDUpdateEvent.UpdateNotify
            Threading.Interlocked.Increment(Notified)
        End Sub
        Public Property HeartbeatInterval As Integer Implements IRTDUpdateEvent.HeartbeatInterval
        Public Sub Disconnect() Implements IRTDUpdateEvent.Disconnect
        End Sub
    End Class

    Private Shared Function Tick(ByVal server As RemoteServer.Class1, ByVal token As String, ByVal last As Double) As Boolean
        ' The 8th argument is last + 1, which the H key reads back in the first test.
        server.UpdateFeed(token, last, 100, "N"c, "C"c, 10, 500, last + 1, 99, 100, 100.5, 5, last - 0.05, 7, last + 0.05, "10:15:00")
        Return True
    End Function

    ''' <summary>Waits (a minute at most) until the feed has brought this many records.</summary>
    Private Shared Function Brought(ByVal callback As Notify, ByVal n As Integer) As Boolean
        Dim t As Date = Now.AddSeconds(60)
        While callback.Notified < n AndAlso Now < t
            Threading.Thread.Sleep(20)
        End While
        Return callback.Notified >= n
    End Function

    ''' <summary>
    ''' RefreshData sets count and returns a two-row array, with topic numbers in row 0 and their
    ''' values in row 1, one column per topic.
    ''' </summary>
    Private Shared Function Cells(ByVal rtd As IRtdServer) As Dictionary(Of Integer, Object)
        Dim count As Integer
        Dim values As Object(,) = rtd.RefreshData(count)
        Dim found As New Dictionary(Of Integer, Object)
        For j As Integer = 0 To count - 1
            found(values(0, j)) = values(1, j)
        Next
        Return found
    End Function

    <Fact>
    Public Sub TicksFromTheTerminalReachTheConnectedCellsAndADisconnectStopsOnlyItsTopic()
        Dim server As New RemoteServer.Class1
        server.StartServer()
        Dim rtd As IRtdServer = New ExcelFeed.StockQuote()
        Dim callback As New Notify
        rtd.ServerStart(callback)
        rtd.ConnectData(1, New Object() {"2885NCL"}, True)
        rtd.ConnectData(2, New Object() {"2885NCH"}, True)
        Tick(server, "2885NC", 101.25)
        Tick(server, "11536NC", 3500)
        ' The count is cumulative, so the later waits ask for 3 and then 4 records.
        Assert.True(Brought(callback, 2))
        ' A key the feed brought before any cell asked for it.
        rtd.ConnectData(3, New Object() {"11536NCL"}, True)
        Dim found = Cells(rtd)
        Assert.Equal("101.25", CStr(found(1)))
        ' 102.25 is the last + 1 that Tick passed for 2885NC, read through the H key. The 3500
        ' below comes through a key connected after its record had arrived.
        Assert.Equal("102.25", CStr(found(2)))
        Assert.Equal("3500", CStr(found(3)))

        rtd.DisconnectData(2)
        Tick(server, "2885NC", 102)
        Assert.True(Brought(callback, 3))
        found = Cells(rtd)
        Assert.Equal("102", CStr(found(1)))
        ' After DisconnectData(2), the next record of the same token updates topic 1 but no longer
        ' reports topic 2.
        Assert.False(found.ContainsKey(2))
        Assert.True(found.ContainsKey(3))

        ' The cell deleted and entered again gets a new topic before the old one is let go.
        rtd.ConnectData(4, New Object() {"2885NCL"}, True)
        rtd.DisconnectData(1)
        Tick(server, "2885NC", 103)
        Assert.True(Brought(callback, 4))
        ' Topic 4 shares topic 1's key, so disconnecting topic 1 must not drop the key while topic
        ' 4 still holds it.
        Assert.Equal("103", CStr(Cells(rtd)(4)))
        rtd.ServerTerminate()
    End Sub

    ' The timer thread adds the feed's entries while Excel's thread connects cells and refreshes:
    ' no connected cell may be lost.
    <Fact>
    Public Sub EntriesTheFeedAddsWhileCellsConnectAreNotLost()
        Dim rtd As New ExcelFeed.StockQuote()
        rtd.ServerStart(New Notify)
        Dim feed As New Threading.Thread(Sub()
                                             For i As Integer = 1 To 2000
                                                 rtd.UpdateFeed("F" & i, 10, 10, "N"c, "C"c, 1, 1, 10, 10, 10, 10, 1, 10, 1, 10, "10:15:00")
                                             Next
                                         End Sub)
        feed.Start()
        ' The cell keys C1000 to C2999 differ from the feed's F keys, so each topic only has to
        ' survive the concurrent inserts. Refreshing every 100 connects interleaves reads with
        ' both writers.
        For t As Integer = 1000 To 2999
            rtd.ConnectData(t, New Object() {"C" & t}, True)
            If t Mod 100 = 0 Then Cells(rtd)
        Next
        feed.Join()
        Dim found = Cells(rtd)
        ' Range(1000, 2000) covers topics 1000 through 2999, and all of them must still be
        ' reported.
        Assert.Equal(2000, Enumerable.Range(1000, 2000).Count(Function(t) found.ContainsKey(t)))
        rtd.ServerTerminate()
    End Sub

End Class

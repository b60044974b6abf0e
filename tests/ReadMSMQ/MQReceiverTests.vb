' Checks that MQReceiver passes messages from an MSMQ private queue, reached by direct TCP on the
' local machine, to ReceiveMessage handlers in the order they were sent, and that the Client
' terminal turns such a message into its selected client code. Each test sends with a plain
' MessageQueue, connects a receiver, waits up to 60 seconds for the result, then sets
' StopReceiving1.
Imports Xunit

Public Class MQReceiverTests

    <Fact>
    Public Sub MessagesWrittenToTheQueueAreHandedOnInOrderAndRemoved()
        Dim writer As New System.Messaging.MessageQueue With {.Path = "FormatName:DIRECT=TCP:127.0.0.1\private$\IVRTEST"}
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "msmq", "ivrtest")
        ' Emptying the folder first means only files from this run can fail the check at the end.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        ' Both messages are sent before Connect, so they are already waiting when the receiver
        ' starts and must come before the one sent afterwards.
        writer.Send("C|A123")
        writer.Send("X|junk")

        ' The handler may run on another thread, and TryTake lets the test wait for it with a time
        ' limit.
        Dim got As New Concurrent.BlockingCollection(Of String)
        Dim reader As New ReadMSMQ.MQReceiver
        AddHandler reader.ReceiveMessage, Sub(s As String) got.Add(s)
        Assert.True(reader.Connect("127.0.0.1", "\private$\IVRTEST"))
        writer.Send("C|B456")

        Dim first As String = Nothing, second As String = Nothing, third As String = Nothing
        Assert.True(got.TryTake(first, 60000))
        Assert.True(got.TryTake(second, 60000))
        Assert.True(got.TryTake(third, 60000))
        reader.StopReceiving1 = True
        Assert.Equal({"C|A123", "X|junk", "C|B456"}, {first, second, third})
        ' Directory.GetFiles throws if the folder is missing, so this passes only if the folder
        ' exists and holds no files.
        Assert.Empty(IO.Directory.GetFiles(folder))
    End Sub

    ' Client (client type 16) reads its queue with objTradeLineRead: "C|<code>" becomes the selected client, another tag "No Client".
    <Fact>
    Public Sub TheTerminalTakesTheClientCodeWrittenToItsQueue()
        Dim writer As New System.Messaging.MessageQueue With {.Path = "FormatName:DIRECT=TCP:127.0.0.1\private$\IVRCLIENT"}
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "msmq", "ivrclient")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Client.frmMDI = New Client.MainMDI
        Client.Module1.objTradeLineRead = New ReadMSMQ.MQReceiver
        ' Sent before Connect, so the client code has to come from a message that is already
        ' waiting.
        writer.Send("C|CLIENT9")
        Assert.True(Client.Module1.objTradeLineRead.Connect("127.0.0.1", "\private$\IVRCLIENT"))
        ' (the client is selected, then added to the list on the window thread)
        Assert.True(WaitFor(Function() Client.Module1.g_ClientCode = "CLIENT9" AndAlso Client.Module1.CTCLClientList.Contains("CLIENT9")))
        writer.Send("X|CLIENT8")
        Assert.True(WaitFor(Function() Client.Module1.g_ClientCode = "No Client"))
        Client.Module1.objTradeLineRead.StopReceiving1 = True
    End Sub

    ''' <summary>
    ''' Runs DoEvents until cond holds or 60 seconds pass, so work posted to the window thread can
    ''' run. It returns cond's last value.
    ''' </summary>
    Private Shared Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(60)
        While Not cond() AndAlso Now < t
            Windows.Forms.Application.DoEvents()
        End While
        Return cond()
    End Function

End Class

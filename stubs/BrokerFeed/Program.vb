' Stands in for the broker's feed servers (interactive TCP, broadcast TCP and the VSAT multicast),
' which cannot be reached from here. Start: mono BrokerFeed.exe --port 9002 --bport 9001 --data DIR
' [--group 239.1.1.1 --mport 9003 --interval 1000 --web http://127.0.0.1:8090]. DIR is the data folder of
' stubs/BrokerServer (scrips.csv, prices.csv, orders.csv, trades.csv); ticks.csv is copied there when
' missing. --web is the address of stubs/BrokerServer, which takes the order requests of Client's links.
Public Class Program
    Private Shared m_LogFile As String
    Private Shared ReadOnly m_LogLock As New Object
    Public Shared Web As String = "http://127.0.0.1:8090"

    Public Shared Sub Main(ByVal args() As String)
        Dim port As Integer = 9002, bport As Integer = 9001, mport As Integer = 9003, interval As Integer = 1000
        Dim group As String = "239.1.1.1"
        Dim dir As String = Path.Combine(Path.GetTempPath, "BrokerServerData")
        For i As Integer = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = CInt(args(i + 1))
                Case "--bport" : bport = CInt(args(i + 1))
                Case "--mport" : mport = CInt(args(i + 1))
                Case "--group" : group = args(i + 1)
                Case "--interval" : interval = CInt(args(i + 1))
                Case "--data" : dir = args(i + 1)
                Case "--web" : Web = args(i + 1)
            End Select
        Next
        Start(port, bport, dir, group, mport, interval)
        Log("interactive on 127.0.0.1:" & port & ", broadcast on 127.0.0.1:" & bport & ", multicast " & group & ":" & mport & ", data " & Path.GetFullPath(dir))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Loads the data folder, listens on both ports and plays the ticks until the process ends.</summary>
    Public Shared Function Start(ByVal port As Integer, ByVal bport As Integer, ByVal dir As String, ByVal group As String, ByVal mport As Integer, ByVal interval As Integer) As Feed
        Directory.CreateDirectory(dir)
        m_LogFile = Path.Combine(dir, "BrokerFeed.log")
        Dim ticks As String = Path.Combine(dir, "ticks.csv")
        If Not File.Exists(ticks) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "ticks.csv"), ticks)
        Return New Feed(port, bport, dir, group, mport, interval)
    End Function

    Public Shared Sub Log(ByVal text As String)
        Dim line As String = Now.ToString("HH:mm:ss") & " " & text
        SyncLock m_LogLock
            Console.WriteLine(line)
            If m_LogFile IsNot Nothing Then File.AppendAllText(m_LogFile, line & Environment.NewLine)
        End SyncLock
    End Sub
End Class

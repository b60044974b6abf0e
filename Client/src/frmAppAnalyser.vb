' Shows live network diagnostics for the client in three areas: traffic counters pushed in from
' outside, a repeating ping to a chosen server, and the text output of a command run through cmd.
' Other code writes to the five write-only properties; each value reaches its label only while
' m_ConnectionFlag is True, which btnRefresh_Click turns on and off together with
' TCPWraper.StartProcessForDiTool. The ping loop runs on the UI thread and keeps the form
' responsive with Application.DoEvents, so a second click on the same button can clear
' m_PingReqFlag and end it. Button captions serve as on/off state, and changing tabs or closing
' the form switches both activities off.
Imports Functions

Public Class frmAppAnalyser
    ''' <summary>
    ''' Controls the MyPingReq loop; clearing it while the loop is sleeping or pumping messages
    ''' makes the loop exit after its current pass.
    ''' </summary>
    Dim m_PingReqFlag As Boolean = False
    ''' <summary>
    ''' Gate for all five properties below; while False, incoming values are dropped and never added
    ''' to the totals.
    ''' </summary>
    Public m_ConnectionFlag As Boolean = False

    ''' <summary>
    ''' Running sums of the Value arguments; btnRefresh_Click zeroes these two when refreshing
    ''' starts.
    ''' </summary>
    Dim m_lReceivedBytes As Long
    Dim m_lProcessesBytes As Long

    ''' <summary>
    ''' Call counters, one per update; unlike the sums above, starting a refresh does not reset
    ''' them, and each wraps to 0 past its own limit.
    ''' </summary>
    Dim m_lReceivedBytesCount As Long
    Dim m_lProcessBytesCount As Long

    Dim m_lPacketCount As Long
    Dim m_lProcessHalfBytes As Long
    Dim m_lReceiverLoopCount As Long

    ''' <summary>
    ''' One delegate per update method, so each method can queue itself for the UI thread with its
    ''' own Long argument.
    ''' </summary>
    Private Delegate Sub cbUpdateReceiveBytes(ByVal Value As Long)
    Private Delegate Sub cbUpdateProcessedBytes(ByVal Value As Long)
    Private Delegate Sub cbUpdatePendingPacket(ByVal Value As Long)
    Private Delegate Sub cbUpdateProcessHalfPacket(ByVal Value As Long)
    Private Delegate Sub cbUpdateReceiverLoopCount(ByVal Value As Long)


    Public WriteOnly Property DataReceiverCount() As Long
        Set(ByVal value As Long)
            If m_ConnectionFlag = True Then
                UpdateReceiverLoopCount(value)
            End If
        End Set
    End Property

    Public WriteOnly Property ReceivedBytes() As Long
        Set(ByVal value As Long)
            If m_ConnectionFlag = True Then
                UpdateReceiveBytes(value)
            End If
        End Set
    End Property

    Public WriteOnly Property ProcessedBytes() As Long
        Set(ByVal value As Long)
            If m_ConnectionFlag = True Then
                UpdateProcessedBytes(value)
            End If
        End Set
    End Property

    Public WriteOnly Property PendingPacket() As Long
        Set(ByVal value As Long)
            If m_ConnectionFlag = True Then
                UpdatePendingPacket(value)
            End If
        End Set
    End Property

    Public WriteOnly Property ProcessHalfPacket() As Long
        Set(ByVal value As Long)
            If m_ConnectionFlag = True Then
                UpdateProcessHalfPacket(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds Value to the running total and counts the call, e.g. a total of 1024 after two calls
    ''' plus Value 512 shows "512 (1536) - (3)". From a worker thread it passes itself to
    ''' frmMDI.Invoke, which runs the same method on frmMDI's thread, where it takes the Else
    ''' branch.
    ''' </summary>
    Private Sub UpdateReceiveBytes(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbUpdateReceiveBytes(AddressOf UpdateReceiveBytes)
                frmMDI.Invoke(d, New Object() {Value})
            Else
                m_lReceivedBytes += Value
                m_lReceivedBytesCount += 1
                lblByteRec.Text = Value & " (" & m_lReceivedBytes & ") - (" & m_lReceivedBytesCount & ")"
                ' The count goes back to 0 on the call after it passes 31000, so the figure in
                ' brackets shows calls within the current cycle, not a lifetime total.
                If m_lReceivedBytesCount > 31000 Then m_lReceivedBytesCount = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other updates, this adds Value itself to the loop count and displays only the
    ''' sum, which wraps to 0 once it exceeds 31000.
    ''' </summary>
    Private Sub UpdateReceiverLoopCount(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbUpdateReceiverLoopCount(AddressOf UpdateReceiverLoopCount)
                frmMDI.Invoke(d, New Object() {Value})
            Else
                m_lReceiverLoopCount = m_lReceiverLoopCount + Value
                lblReceiverLoopCount.Text = m_lReceiverLoopCount

                If m_lReceiverLoopCount > 31000 Then m_lReceiverLoopCount = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as UpdateReceiveBytes, but the call counter wraps only after exceeding 301000.
    ''' </summary>
    Private Sub UpdateProcessedBytes(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbUpdateProcessedBytes(AddressOf UpdateProcessedBytes)
                frmMDI.Invoke(d, New Object() {Value})
            Else
                m_lProcessesBytes += Value
                m_lProcessBytesCount += 1
                lblProcessedBytes.Text = Value & " (" & m_lProcessesBytes & ") - (" & m_lProcessBytesCount & ")"
                If m_lProcessBytesCount > 301000 Then m_lProcessBytesCount = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Counts calls and ignores Value except for display, so the label reads as the latest value
    ''' followed by how many updates have arrived.
    ''' </summary>
    Private Sub UpdateProcessHalfPacket(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbUpdateProcessHalfPacket(AddressOf UpdateProcessHalfPacket)
                frmMDI.Invoke(d, New Object() {Value})
            Else
                m_lProcessHalfBytes += 1
                lblHalfProcess.Text = Value & " (" & m_lProcessHalfBytes & ")"
                If m_lProcessHalfBytes > 301000 Then m_lProcessHalfBytes = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like UpdateProcessHalfPacket: the latest value is shown next to a call count that wraps
    ''' after 31000.
    ''' </summary>
    Private Sub UpdatePendingPacket(ByVal Value As Long)
        Try

            If Me.InvokeRequired Then
                Dim d As New cbUpdatePendingPacket(AddressOf UpdatePendingPacket)
                frmMDI.Invoke(d, New Object() {Value})
            Else
                m_lPacketCount += 1
                lblPPFP.Text = Value & " (" & m_lPacketCount & ")"
                If m_lPacketCount > 31000 Then m_lPacketCount = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the feed from TCPWraper and clears the ping flag, so a ping loop still running inside
    ''' MyPingReq finishes its current pass and exits.
    ''' </summary>
    Private Sub frmAppAnalyser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            TCPWraper.StartProcessForDiTool = False
            m_PingReqFlag = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmAppAnalyser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' These five captions are the exact strings btnStartPing_Click compares against, so a
            ' renamed entry must be renamed there too.
            cmbServer.Items.Add("Login Server")
            cmbServer.Items.Add("Report Server")
            cmbServer.Items.Add("InterActive Server")
            cmbServer.Items.Add("BroadCast Server")
            cmbServer.Items.Add("Activation Server")
            ' DropDownList stops free typing, so cmbServer.Text always equals one of the listed
            ' captions.
            cmbServer.DropDownStyle = ComboBoxStyle.DropDownList
            cmbServer.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Pings the host once per second until m_PingReqFlag goes False, writing the newest result at
    ''' the top of txtPingRes. The caller stays blocked in this method the whole time; DoEvents lets
    ''' clicks, tab changes and closing run in between passes.
    ''' </summary>
    Private Sub MyPingReq(ByVal p_sPingServerName As String)
        Dim lPingCount As Integer = 0
        Dim sPingRes As String = ""
        Dim d_String As String
        Dim d_Time As String

        While m_PingReqFlag = True
            Try
                lPingCount = lPingCount + 1
                Dim pReply As System.Net.NetworkInformation.PingReply
                ' A new Ping object is created and disposed for each request; Send blocks until a
                ' reply comes or the default timeout passes.
                Using myPing As New System.Net.NetworkInformation.Ping()
                    pReply = myPing.Send(p_sPingServerName)
                End Using
                If pReply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                    ' The TTL part is left empty when the reply carries no options.
                    sPingRes = lPingCount & " Replay From : " & pReply.Address.ToString & " bytes=" & pReply.Buffer.Length & " Time=" & pReply.RoundtripTime & " TTL : " & If(pReply.Options IsNot Nothing, pReply.Options.Ttl.ToString, "")
                    d_String = d_String & lPingCount & ","
                    d_Time = d_Time & pReply.RoundtripTime & ","
                    ' Keeps a window of the ten latest sequence numbers and round-trip times:
                    ' after eleven entries, "1,...,11," splits into 12 parts (upper bound 11 >
                    ' 10), so the oldest entry and its comma are cut off from both strings.
                    If Split(d_String, ",").GetUpperBound(0) > 10 Then
                        d_String = d_String.Substring(d_String.IndexOf(",") + 1, d_String.Length - d_String.IndexOf(",") - 1)
                        d_Time = d_Time.Substring(d_Time.IndexOf(",") + 1, d_Time.Length - d_Time.IndexOf(",") - 1)
                    End If

                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.BadDestination Then
                    sPingRes = lPingCount & " Bad Destination"
                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.DestinationHostUnreachable Then
                    sPingRes = lPingCount & " Destination Host Unreachable"
                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.DestinationUnreachable Then
                    sPingRes = lPingCount & " Destination Unreachable"
                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.TimedOut Then
                    sPingRes = lPingCount & " TimedOut"
                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.TtlExpired Then
                    sPingRes = lPingCount & " TTL Expire"
                ElseIf pReply.Status = System.Net.NetworkInformation.IPStatus.Unknown Then
                    sPingRes = lPingCount & " Unknown Host"
                End If

                ' Prepends rather than appends, so the latest result is always the first line.
                If txtPingRes.Text.Trim = "" Then
                    txtPingRes.Text = sPingRes
                Else
                    txtPingRes.Text = sPingRes & ControlChars.CrLf & txtPingRes.Text
                End If

                sPingRes = ""
                System.Threading.Thread.Sleep(1000)
                Application.DoEvents()
            Catch Ex As System.Net.NetworkInformation.PingException
                ' Only the "No such host is known" case is written to the text box; every
                ' PingException is logged and the loop waits a second before trying again.
                If Ex.InnerException.Message = "No such host is known" Then
                    txtPingRes.Text = "Bad Destination" & ControlChars.CrLf & txtPingRes.Text
                End If
                System.Threading.Thread.Sleep(1000)
                Application.DoEvents()
                ErrorLog(Ex.StackTrace, Ex.ToString)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' The button caption is the state: "&amp;Ping Start" begins a run and the other caption stops
    ''' it. Starting a run does not return until the loop ends, and the stop click is handled inside
    ''' that loop through DoEvents.
    ''' </summary>
    Private Sub btnStartPing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartPing.Click
        Try
            If btnStartPing.Text = "&Ping Start" Then
                Dim sServerName As String
                ' Two entries resolve to addresses held in GlobalParam; the other three use fixed
                ' host names.
                If cmbServer.Text = "Login Server" Then
                    sServerName = "login.tradedesk.example"
                ElseIf cmbServer.Text = "Report Server" Then
                    sServerName = "reports.tradedesk.example"
                ElseIf cmbServer.Text = "InterActive Server" Then
                    sServerName = GlobalParam.InteractiveIP
                ElseIf cmbServer.Text = "BroadCast Server" Then
                    sServerName = GlobalParam.BroadCIP
                ElseIf cmbServer.Text = "Activation Server" Then
                    sServerName = "activation.tradedesk.example"
                End If

                m_PingReqFlag = True
                btnStartPing.Text = "&Ping Stop"
                cmbServer.Enabled = False
                If m_PingReqFlag = True Then
                    txtPingRes.Text = ""
                    lblServerName.Text = sServerName
                    ' Blocks here until m_PingReqFlag is cleared by a stop click, a tab change or
                    ' form closing.
                    MyPingReq(sServerName)
                End If
            Else
                ' Only clearing the flag is needed to end the loop; the controls are restored here
                ' because the blocked start call does nothing after MyPingReq returns.
                m_PingReqFlag = False
                cmbServer.Enabled = True
                btnStartPing.Text = "&Ping Start"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the traffic display by its caption. Starting clears both running totals and their
    ''' labels, opens the property gate and tells TCPWraper to start its processing; stopping
    ''' reverses those steps.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            If btnRefresh.Text = "Start Refreshing" Then


                TCPWraper.StartProcessForDiTool = True
                lblByteRec.Text = "0 (0)"
                m_lReceivedBytes = 0
                lblProcessedBytes.Text = "0 (0)"
                m_lProcessesBytes = 0
                lblPPFP.Text = "0 (0)"

                m_ConnectionFlag = True
                btnRefresh.Text = "Stop Refreshing"
                ' The status timer is turned on only for non-VSAT connections, so with VSAT
                ' lblServerStatus is not updated.
                If GlobalParam.stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT Then
                    Timer1.Enabled = True
                End If
            Else

                TCPWraper.StartProcessForDiTool = False
                m_ConnectionFlag = False
                btnRefresh.Text = "Start Refreshing"

                Timer1.Enabled = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Polls TCPWraper.IsServerConnected and shows green or red; any error here is silently
    ''' ignored.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If TCPWraper.IsServerConnected Then
                lblServerStatus.Text = "Connected"
                lblServerStatus.ForeColor = Color.White
                lblServerStatus.BackColor = Color.Green
            Else
                lblServerStatus.Text = "DisConnected"
                lblServerStatus.ForeColor = Color.White
                lblServerStatus.BackColor = Color.Red
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the command typed in txtNetStatComm through cmd, redirecting its output into
    ''' NetTemp.txt in the temp folder, then copies that file line by line into txtNetStatRes and
    ''' deletes it.
    ''' </summary>
    Private Sub btnRefreshNetStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshNetStat.Click
        Try
            Dim d_Reader As IO.StreamReader
            txtNetStatRes.Text = ""
            Dim d_Line As String
            Dim sOutputFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "NetTemp.txt")
            Dim d_Process As System.Diagnostics.Process = System.Diagnostics.Process.Start("cmd", "/c " & txtNetStatComm.Text.Trim() & " > """ & sOutputFile & """")
            ' Waits up to 30 seconds; if the command runs longer, whatever output has been written
            ' so far is read.
            If d_Process IsNot Nothing Then d_Process.WaitForExit(30000)
            If d_Process IsNot Nothing Then d_Process.Dispose()
            Application.DoEvents()
            ' When MyFileIO.ReadFile returns Nothing, the result box just stays empty.
            d_Reader = MyFileIO.ReadFile(sOutputFile)

            Dim d_CheckString As String = ""
            If Not d_Reader Is Nothing Then
                d_Line = d_Reader.ReadLine
                While Not d_Line Is Nothing

                    txtNetStatRes.Text &= d_Line & ControlChars.CrLf
                    d_Line = d_Reader.ReadLine
                End While
                d_Reader.Close()
            End If
            System.Windows.Forms.Application.DoEvents()

            If System.IO.File.Exists(sOutputFile) Then
                System.IO.File.Delete(sOutputFile)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a .txt target and passes the text to MyFileIO.WriteToFile; the user is told only
    ''' when that call reports False.
    ''' </summary>
    Private Sub SaveFile(ByVal p_sData As String)
        Try

            Dim d_SavDialBox As New SaveFileDialog
            d_SavDialBox.Filter = "TXT (Text Documents)|*.txt"
            d_SavDialBox.ShowDialog()
            ' Cancelling the dialog leaves FileName empty, so nothing is written.
            If Trim(d_SavDialBox.FileName <> "") = True Then
                If MyFileIO.WriteToFile(d_SavDialBox.FileName, p_sData, True) = False Then
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Message")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSaveNetStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNetStat.Click
        Try
            SaveFile(txtNetStatRes.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSavePing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePing.Click
        Try
            SaveFile(txtPingRes.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a tab stops any running ping and any refresh by calling the click handlers, which
    ''' take their stop branch because the flags show they are running.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            If m_PingReqFlag = True Then
                btnStartPing_Click(sender, e)
            End If

            If m_ConnectionFlag = True Then
                btnRefresh_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same stop logic as the SelectedIndexChanged handler, for the TabIndexChanged event.
    ''' </summary>
    Private Sub TabControl1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.TabIndexChanged
        Try
            If m_PingReqFlag = True Then
                btnStartPing_Click(sender, e)
            End If

            If m_ConnectionFlag = True Then
                btnRefresh_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows GetDate on every tick; after one failure the timer turns itself off, so the same error
    ''' is not logged on every tick.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            lblInternaldt.Text = GetDate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Timer2.Enabled = False
        End Try
    End Sub
End Class

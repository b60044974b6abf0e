' Diagnostic window that shows live byte and packet counters, pings a chosen server once a second,
' runs a command-line network query, and saves results to text files. Other code feeds the
' counters through write-only properties. Values are dropped unless monitoring is on
' (m_ConnectionFlag, toggled by btnRefresh_Click), and are marshalled onto the UI thread through
' frmMDI before any label changes. The ping loop runs on the UI thread itself and stays responsive
' through Application.DoEvents. It ends only when m_PingReqFlag is cleared by the stop button, a
' tab change or closing the form, and closing or a tab change also turns
' TCPWraper.StartProcessForDiTool off.
Imports System
Imports System.Net.NetworkInformation
Imports System.Threading

Public Class frmAppAnalyser

    ''' <summary>
    ''' While True, MyPingReq keeps looping. Clearing it from any handler stops the loop after its
    ''' current iteration.
    ''' </summary>
    Private m_PingReqFlag As Boolean = False
    ''' <summary>
    ''' Gates every property setter below. It is True only between the two clicks of btnRefresh, so
    ''' values pushed at any other time are discarded rather than queued.
    ''' </summary>
    Public m_ConnectionFlag As Boolean = False
    ''' <summary>
    ''' Running totals, shown in brackets on the labels. Only m_lReceivedBytes and m_lProcessesBytes
    ''' are zeroed when refreshing starts. The other counters wrap at their own thresholds in the
    ''' update methods.
    ''' </summary>
    Private m_lReceivedBytes As Long
    Private m_lProcessesBytes As Long
    Private m_lReceivedBytesCount As Long
    Private m_lProcessBytesCount As Long
    Private m_lPacketCount As Long
    Private m_lProcessHalfBytes As Long
    Private m_lReceiverLoopCount As Long

#Region "Functions/Methods"

    ''' <summary>
    ''' Each setter forwards its value to the matching Update method, which handles thread
    ''' marshalling, so callers may set these from any thread.
    ''' </summary>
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

#End Region
#Region " Delegert Definition "
    Private Delegate Sub cbUpdateReceiveBytes(ByVal Value As Long)
    Private Delegate Sub cbUpdateProcessedBytes(ByVal Value As Long)
    Private Delegate Sub cbUpdatePendingPacket(ByVal Value As Long)
    Private Delegate Sub cbUpdateProcessHalfPacket(ByVal Value As Long)
    Private Delegate Sub cbUpdateReceiverLoopCount(ByVal Value As Long)
#End Region

#Region " Update Received Bytes "
    ''' <summary>
    ''' Calls from a worker thread re-enter this method through frmMDI.Invoke, which waits until the
    ''' UI thread has run it. Only the UI-thread branch touches the counters.
    ''' </summary>
    Private Sub UpdateReceiveBytes(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim objPriceUpdateCB As New cbUpdateReceiveBytes(AddressOf UpdateReceiveBytes)
                frmMDI.Invoke(objPriceUpdateCB, New Object() {Value})
            Else
                m_lReceivedBytes += Value
                m_lReceivedBytesCount += 1
                ' For example, with Value 512, a prior total of 1536 and this being the fifth
                ' call, the label reads "512 (2048) - (5)".
                lblByteRec.Text = Value & " (" & m_lReceivedBytes & ")" & " - (" & m_lReceivedBytesCount & ")"
                ' The call count wraps to 0 once it passes 31000, while the byte total keeps
                ' growing.
                If m_lReceivedBytesCount > 31000 Then
                    m_lReceivedBytesCount = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Update Receiver Loop Count "
    Private Sub UpdateReceiverLoopCount(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim objPriceUpdateCB As New cbUpdateReceiverLoopCount(AddressOf UpdateReceiverLoopCount)
                frmMDI.Invoke(objPriceUpdateCB, New Object() {Value})
            Else
                ' Here Value is added to the total rather than counting calls, and the total
                ' itself wraps to 0 after 31000.
                m_lReceiverLoopCount += Value
                lblReceiverLoopCount.Text = m_lReceiverLoopCount
                If m_lReceiverLoopCount > 31000 Then
                    m_lReceiverLoopCount = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Update Processed Bytes "
    Private Sub UpdateProcessedBytes(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim objPriceUpdateCB As New cbUpdateProcessedBytes(AddressOf UpdateProcessedBytes)
                frmMDI.Invoke(objPriceUpdateCB, New Object() {Value})
            Else
                m_lProcessesBytes += Value
                m_lProcessBytesCount += 1
                lblProcessedBytes.Text = Value & " (" & m_lProcessesBytes & ")" & " - (" & m_lProcessBytesCount & ")"
                ' This call counter wraps only after 301000.
                If m_lProcessBytesCount > 301000 Then
                    m_lProcessBytesCount = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Update Pending Bytes "
    Private Sub UpdateProcessHalfPacket(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim objPriceUpdateCB As New cbUpdateProcessHalfPacket(AddressOf UpdateProcessHalfPacket)
                frmMDI.Invoke(objPriceUpdateCB, New Object() {Value})
            Else
                ' Counts calls, not Value. The label shows the latest Value beside the call count.
                m_lProcessHalfBytes += 1
                lblHalfProcess.Text = Value & " (" & m_lProcessHalfBytes & ")"
                If m_lProcessHalfBytes > 301000 Then
                    m_lProcessHalfBytes = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Update Pending Packet "
    Private Sub UpdatePendingPacket(ByVal Value As Long)
        Try
            If Me.InvokeRequired Then
                Dim objPriceUpdateCB As New cbUpdatePendingPacket(AddressOf UpdatePendingPacket)
                frmMDI.Invoke(objPriceUpdateCB, New Object() {Value})
            Else
                ' Counts calls and wraps after 31000. The latest Value is shown unchanged.
                m_lPacketCount += 1
                lblPPFP.Text = Value & " (" & m_lPacketCount & ")"
                If m_lPacketCount > 31000 Then
                    m_lPacketCount = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Form Events"

#Region "Form Closing"
    Private Sub frmAppAnalyser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Stops the diagnostic feed and lets a running ping loop exit, so no update reaches a
            ' disposed form.
            TCPWraper.StartProcessForDiTool = False
            m_PingReqFlag = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Form Load"
    Private Sub frmAppAnalyser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These captions must match the literals tested in btnStartPing_Click. DropDownList
            ' keeps Text limited to one of them.
            cmbServer.Items.Add("Login Server")
            cmbServer.Items.Add("InterActive Server")
            cmbServer.Items.Add("Broadcast Server")
            cmbServer.DropDownStyle = ComboBoxStyle.DropDownList
            cmbServer.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Ping Request"
    Private Sub MyPingReq(ByVal p_sPingServerName As String)
        Dim lCount As Integer = 0, sTextData As String = "", sPQCountData As String, sPKTValData As String
        ' Runs on the UI thread. Sleep plus DoEvents lets the stop button, a tab change or closing
        ' the form clear the flag between pings.
        While m_PingReqFlag
            Try
                lCount += 1
                Dim pReply As PingReply
                Using MyPing As Ping = New Ping()
                    pReply = MyPing.Send(p_sPingServerName)
                End Using
                If pReply.Status = IPStatus.Success Then
                    ' TTL is left blank when the reply carries no options.
                    sTextData = lCount & " " & "Replay From : " & pReply.Address.ToString & " bytes=" & pReply.Buffer.Length & " Time=" & pReply.RoundtripTime & " TTL : " & If(pReply.Options IsNot Nothing, pReply.Options.Ttl.ToString, "")
                    ' Keeps a rolling window of sequence numbers and round-trip times. "1,...,11,"
                    ' splits into 12 parts (upper bound 11 > 10), so the first entry is cut and 10
                    ' remain.
                    sPQCountData = sPQCountData & lCount & ","
                    sPKTValData = sPKTValData & pReply.RoundtripTime & ","
                    If Split(sPQCountData, ",").GetUpperBound(0) > 10 Then
                        sPQCountData = sPQCountData.Substring(sPQCountData.IndexOf(",") + 1, sPQCountData.Length - sPQCountData.IndexOf(",") - 1)
                        sPKTValData = sPKTValData.Substring(sPKTValData.IndexOf(",") + 1, sPKTValData.Length - sPKTValData.IndexOf(",") - 1)
                    End If
                ElseIf pReply.Status = IPStatus.BadDestination Then
                    sTextData = lCount & " Bad Destination"
                ElseIf pReply.Status = IPStatus.DestinationHostUnreachable Then
                    sTextData = lCount & " Destination Host Unreachable"
                ElseIf pReply.Status = IPStatus.DestinationUnreachable Then
                    sTextData = lCount & " Destination Unreachable"
                ElseIf pReply.Status = IPStatus.TimedOut Then
                    sTextData = lCount & " TimedOut"
                ElseIf pReply.Status = IPStatus.TtlExpired Then
                    sTextData = lCount & " TTL Expire"
                ElseIf pReply.Status = IPStatus.Unknown Then
                    sTextData = lCount & " Unknown Host"
                End If
                ' Newest result goes on top, so the box reads in reverse order.
                If txtPingRes.Text.Trim = "" Then
                    txtPingRes.Text = sTextData
                Else
                    txtPingRes.Text = sTextData & vbNewLine & txtPingRes.Text
                End If
                sTextData = ""
                Thread.Sleep(1000)
                Application.DoEvents()
            Catch MyPingExp As PingException
                ' Only a failed host lookup adds a line to the box. Other ping errors are logged
                ' only, and the one-second pause keeps the retry rate steady.
                If MyPingExp.InnerException.Message = "No such host is known" Then
                    txtPingRes.Text = "Bad Destination" & vbNewLine & txtPingRes.Text
                End If
                Thread.Sleep(1000)
                Application.DoEvents()
                ErrorLog(MyPingExp.StackTrace, MyPingExp.ToString)
            End Try
        End While
    End Sub
#End Region

#Region "Start/Stop Ping"
    Private Sub btnStartPing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartPing.Click
        Try
            ' The button caption holds the start/stop state. "&" marks the access key, so the
            ' comparison must include it.
            If btnStartPing.Text = "&Ping Start" Then
                Dim sPingName As String
                If cmbServer.Text = "Login Server" Then
                    sPingName = "login.tradehost.example"
                ElseIf cmbServer.Text = "InterActive Server" Then
                    sPingName = GlobalParam.InteractiveIP
                ElseIf cmbServer.Text = "Broadcast Server" Then
                    sPingName = GlobalParam.BroadCIP
                End If
                m_PingReqFlag = True
                btnStartPing.Text = "&Ping Stop"
                cmbServer.Enabled = False
                If m_PingReqFlag = True Then
                    txtPingRes.Text = ""
                    lblServerName.Text = sPingName
                    ' Does not return until the ping loop ends. The Stop click arrives as a nested
                    ' call through DoEvents and takes the Else branch.
                    MyPingReq(sPingName)
                End If
            Else
                m_PingReqFlag = False
                cmbServer.Enabled = True
                btnStartPing.Text = "&Ping Start"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Broad Cast Server"
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            ' Only the byte totals are reset here. The call counters and loop count carry over
            ' from the last session.
            If btnRefresh.Text = "Start Refreshing" Then
                TCPWraper.StartProcessForDiTool = True
                lblByteRec.Text = "0 (0)"
                m_lReceivedBytes = 0
                lblProcessedBytes.Text = "0 (0)"
                m_lProcessesBytes = 0
                lblPPFP.Text = "0 (0)"
                m_ConnectionFlag = True
                btnRefresh.Text = "Stop Refreshing"
                ' For VSAT connections the status timer stays off, so the server status label is
                ' not updated.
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
#End Region

#Region "Timer Tick"
    ''' <summary>
    ''' Polls the connection state each tick instead of reacting to an event.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If TCPWraper.IsServerConnected = True Then
                lblServerStatus.Text = "Connected"
                lblServerStatus.ForeColor = Color.White
                lblServerStatus.BackColor = Color.Green
            Else
                lblServerStatus.Text = "DisConnected"
                lblServerStatus.ForeColor = Color.White
                lblServerStatus.BackColor = Color.Red
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#End Region

#Region "NetStat"
    Private Sub btnRefreshNetStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshNetStat.Click
        Try
            Dim sArgument As String, sTempFilePath As String, sData As String = ""
            txtNetStatRes.Text = ""
            sTempFilePath = IO.Path.Combine(IO.Path.GetTempPath(), "NetTemp.txt")
            ' Runs the typed command through cmd with its output redirected into a temp file. The
            ' quotes keep paths with spaces intact.
            sArgument = "/c " & txtNetStatComm.Text.Trim & " > """ & sTempFilePath & """"
            Dim objProcess As System.Diagnostics.Process = System.Diagnostics.Process.Start("cmd", sArgument)
            If objProcess IsNot Nothing Then
                ' Waits at most 30 seconds. The file is read afterwards whether or not the command
                ' finished.
                objProcess.WaitForExit(30000)
                objProcess.Dispose()
            End If
            Application.DoEvents()
            Dim FileRead As IO.StreamReader = MyFileIO.ReadFile(sTempFilePath)
            If FileRead IsNot Nothing Then
                sData = FileRead.ReadLine
                While sData IsNot Nothing
                    txtNetStatRes.Text &= sData & vbNewLine
                    sData = FileRead.ReadLine
                End While
                FileRead.Close()
            End If
            Application.DoEvents()
            ' The temp file is removed after reading, so each run starts from a fresh output file.
            If IO.File.Exists(sTempFilePath) Then
                IO.File.Delete(sTempFilePath)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Save File Function"
    Private Sub SaveFile(ByVal p_sData As String)
        Try
            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "TXT (Text Documents)|*.txt"
            ' The dialog result is not checked. A cancelled dialog leaves FileName empty, so
            ' nothing is written.
            saveFileDialog1.ShowDialog()
            If Trim(saveFileDialog1.FileName <> "") = True Then
                If MyFileIO.WriteToFile(saveFileDialog1.FileName, p_sData, True) = False Then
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
#End Region

#End Region

    ''' <summary>
    ''' Switching tabs stops whatever is running. Because each handler toggles on its current state,
    ''' calling it while active turns it off.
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
    ''' Same stop logic as SelectedIndexChanged, in case either event fires alone.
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

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Try
            lblInternaldt.Text = GetDate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Disabling the timer after the first failure stops the same error from being logged
            ' on every tick.
            Timer2.Enabled = False
        End Try
    End Sub
End Class

' Receives events from the TCP connection wrapper (broadcast and interactive links) and from the
' UDP multicast wrapper, and also records window geometry into shared position records. Incoming
' bytes go to Receiver for the interactive link, and to BcastRecv for TCP broadcast and UDP data
' alike. Status events update the MDI form's broadcast indicator and reconnect menus. When the
' link reports CONNECTED, the handler sends the connection-type message, then the broadcast login,
' and then re-requests scrips and indices. Counter events are copied into the diagnosis window
' only while it exists and its connection flag is set.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Drawing
Imports System.ComponentModel.DataAnnotations
Imports System.Collections.Concurrent
Imports TcpWraper
Imports Custom
Imports RemoteServer
Imports System.Runtime.InteropServices
Imports ExcelFeed
Imports CefSharp.WinForms
Imports CefSharp
Imports System.Web.UI.WebControls
Imports System.Drawing.Drawing2D
Imports System.Web.Services.Description
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Management
Imports TradeStationMain.BroadcastReceiver
Imports TradeStationMain.Receiver
Imports ScripMaster

Partial Module modWindows
    Public WithEvents frmZalteRix As ZalteRix.SecurityQuestions
    Public WithEvents frmMarketDep As FrmNewMarketDepth
    Public WithEvents frmCombinedSnapWindow As CombinedSnapwindow
    Public WithEvents frmLogin As frmLoginNew
    Public WithEvents frmLogin2FA As login2FA
    Public WithEvents frmotpverification As OTPVerification
    Public WithEvents objScripDetail As frmScripView
    Private ObjExcel As ExcelFeed.StockQuote
    ''' <summary>
    ''' P/Invoke declaration of the Win32 call that sets a process's minimum and maximum working-set
    ''' size. SetLastError lets a caller read the Win32 error through Marshal.GetLastWin32Error when
    ''' it returns False.
    ''' </summary>
    <Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Private Function SetProcessWorkingSetSize(ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    End Function
    Public g_lNearExpiry As Long = 99
    Public g_lNextExpiry As Long = 99
    Public g_lFarExpiry As Long = 99
    Public g_arrTickerScripCode As ArrayList = New ArrayList
    Public g_arrTickerDetail As ArrayList = New ArrayList
    Public _syncObj As ArrayList = New ArrayList
    Public WithEvents MFMessage As Mutual_Fund.MyMessage
    ''' <summary>
    ''' TCPWraper is created when the module loads, so its Handles clauses below are live from the
    ''' start. UDPWraper has no New, so it must be assigned before MakeMcastConnection runs;
    ''' otherwise IsServerConnected throws and the exception is only logged.
    ''' </summary>
    Public WithEvents TCPWraper As ConnectionModule = New ConnectionModule
    Public WithEvents UDPWraper As UDPWraper.ConnectionModule
    Public WithEvents m_ObjTickList As TSChart.TickListWindow
    Public m_RemoteServerObj As RemoteServer.Class1 = New RemoteServer.Class1()
    Public g_CMDParameter_Quality As String
    Public g_CMDParameter_Version As String
    Dim objScripsInHash As ScripMasterForHashTbl = New ScripMasterForHashTbl
    Public WithEvents ObjWebChart As FrmWebChart
    Public WithEvents g_AgentLogin As frmAspectAgentLogin

    ''' <summary>
    ''' Ignored for VSAT logins. For every other connection type it logs the request and has the MDI
    ''' form switch the broadcast server.
    ''' </summary>
    Private Sub TCPWraper_ChangeServer() Handles TCPWraper.ChangeServer
        Try
            If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then Exit Sub
            frmMDI.WriteSys("BS:TCPWraper_ChangeServer called ", False, False)
            frmMDI.ChangeBroadCastServer()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Green disables both reconnect menu items and red enables them; any other colour leaves them
    ''' as they are. The connection-type packet is sent before the broadcast login, and the scrip
    ''' and index requests come only after both.
    ''' </summary>
    Private Sub TCPWraper_ConnectionStatus1(ByVal p_Color As Color, ByVal StatusType As ConnectionModule.ConnectionStatusType) Handles TCPWraper.ConnectionStatus
        Try
            frmMDI.DrawBroadServerStatus(p_Color)
            If p_Color.Equals(Color.Green) Then
                frmMDI.MnuReconnect.Enabled = False
                frmMDI.mnuReconnectMNU.Enabled = False
            ElseIf p_Color.Equals(Color.Red) Then
                frmMDI.MnuReconnect.Enabled = True
                frmMDI.mnuReconnectMNU.Enabled = True
            End If
            If StatusType = ConnectionModule.ConnectionStatusType.CONNECTED Then
                frmMDI.WriteSys("Broadcast server connected", False, False)
                Dim ConType As Custom.ClientConnectionTypeReply
                ConType.MsgHeader.MsgCd = Custom.MessageCodes.ClientConnectionType
                ' MsgLen is the marshalled size of the whole reply struct, so the header carries
                ' the full packet length the server expects.
                ConType.MsgHeader.MsgLen = Marshal.SizeOf(Of ClientConnectionTypeReply)(ConType)
                ConType.ConnectionType = stLogin.ConnectionType
                Dim BytConnectionType As Byte()
                BytConnectionType = Functions.MyFunc.BuildByteArr(BytConnectionType, ConType)
                TCPWraper.SendDataToServer(BytConnectionType, "TCPWraper_ConnectionStatus1")
                TCPWraper.SendDataToServer(GetLoingBytes(ReceiverType.Bcast), "TCPWraper_ConnectionStatus1 Login") 'send login to bcast
                If TCPWraper.CurrentConnectionFor = ConnectionModule.ConnectionFor.BroadCast Then
                    ' Blocks the thread that raised the event for 1.5 seconds before the scrips
                    ' are re-subscribed, so no other events from this wrapper are handled on that
                    ' thread meanwhile.
                    Thread.Sleep(1500)
                    ScripRequestOnReConnect() 'request scrips.
                    frmMDI.SendIndicesRquest()
                Else
                    frmMDI.WriteSys(("Broadcast server not connected" + CInt(TCPWraper.CurrentConnectionFor) + 2), False, False)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Diagnostic counters are dropped unless the diagnosis window exists and its connection flag
    ''' is True. The handlers that follow apply the same guard, each to its own field.
    ''' </summary>
    Private Sub TCPWraper_DataReceiverRuning(ByVal p_lCount As Long) Handles TCPWraper.DataReceiverRuning
        Try
            If ObjAppDiagnosisT IsNot Nothing Then
                If ObjAppDiagnosisT.m_ConnectionFlag = True Then
                    ObjAppDiagnosisT.DataReceiverCount = p_lCount
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TCPWraper_DispMsgWriteSys(ByVal Msg As String, ByVal SelectTab As Boolean, ByVal ShowPopup As Boolean) Handles TCPWraper.DispMsgWriteSys
        Try
            frmMDI.WriteSys(Msg, SelectTab, ShowPopup)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only a broadcast connect starts the remote server and creates a StockQuote. Each broadcast
    ''' reconnect replaces the previous ObjExcel instance with a new one.
    ''' </summary>
    Private Sub TCPWraper_OnConnect(ByVal Description As String, ByVal StatusCode As Integer, ByVal RT As ConnectionModule.ConnectionFor) Handles TCPWraper.OnConnect
        Try
            If RT = ConnectionModule.ConnectionFor.BroadCast Then
                m_RemoteServerObj.StartServer()
                ObjExcel = New StockQuote()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Routing depends only on the link: InterActive data goes to Receiver tagged with its source,
    ''' and any other ConnectionFor value goes to the broadcast receiver.
    ''' </summary>
    Private Sub TCPWraper_OnDataIn(ByVal RT As ConnectionModule.ConnectionFor, ByVal Data() As Byte) Handles TCPWraper.OnDataIn
        Try
            If RT = ConnectionModule.ConnectionFor.InterActive Then
                Receiver.ProcessBytesRes(Data, TcpReceiver.ByteResSource.InterActive)
            Else
                BcastRecv.ProcessBytesRes(Data)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub TCPWraper_OnError(ByVal StackTrace As String, ByVal ErrMsg As String) Handles TCPWraper.OnError
        Try
            ErrorLog(StackTrace, ErrMsg)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Pending-packet count from the wrapper, stored only under the diagnosis-window guard.
    ''' </summary>
    Private Sub TCPWraper_PendingPacket(ByVal p_PendingPacket As Long) Handles TCPWraper.PendingPacket
        Try
            If ObjAppDiagnosisT IsNot Nothing Then
                If ObjAppDiagnosisT.m_ConnectionFlag = True Then
                    ObjAppDiagnosisT.PendingPacket = p_PendingPacket
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Half-processed packet count, stored under the same guard.
    ''' </summary>
    Private Sub TCPWraper_ProcessedHalfPacket(ByVal p_ProcessedHalfPacket As Long) Handles TCPWraper.ProcessedHalfPacket
        Try
            If ObjAppDiagnosisT IsNot Nothing Then
                If ObjAppDiagnosisT.m_ConnectionFlag = True Then
                    ObjAppDiagnosisT.ProcessHalfPacket = p_ProcessedHalfPacket
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This processed-packet count is written to the diagnosis window's ProcessedBytes field.
    ''' </summary>
    Private Sub TCPWraper_ProcessedPacket(ByVal p_ProcessedPacket As Long) Handles TCPWraper.ProcessedPacket
        Try
            If ObjAppDiagnosisT IsNot Nothing Then
                If ObjAppDiagnosisT.m_ConnectionFlag = True Then
                    ObjAppDiagnosisT.ProcessedBytes = p_ProcessedPacket
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This received-packet count is written to the diagnosis window's ReceivedBytes field.
    ''' </summary>
    Private Sub TCPWraper_ReceivePacket(ByVal p_ReceivePacket As Long) Handles TCPWraper.ReceivePacket
        Try
            If ObjAppDiagnosisT IsNot Nothing Then
                If ObjAppDiagnosisT.m_ConnectionFlag = True Then
                    ObjAppDiagnosisT.ReceivedBytes = p_ReceivePacket
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' After reconnect attempts are exhausted, the message is shown through MsgBoxOnThread.
    ''' Broadcast maps to ReceiverType.Bcast, and every other link maps to Normal.
    ''' </summary>
    Private Sub TCPWraper_ReConnectAttemptsFailed(ByVal RT As ConnectionModule.ConnectionFor, ByVal Message As String) Handles TCPWraper.ReConnectAttemptsFailed
        Try
            Dim objMsgBox As New MsgBoxOnThread
            If RT = ConnectionModule.ConnectionFor.BroadCast Then
                objMsgBox.RT = ReceiverType.Bcast
            Else
                objMsgBox.RT = ReceiverType.Normal
            End If
            objMsgBox.sMsg = Message
            objMsgBox.DisplayMsg()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only for VSAT and only when the UDP wrapper is not already connected, so repeated calls
    ''' do not reconnect. A failed connect writes to the system log and shows a message box; success
    ''' takes no further action here.
    ''' </summary>
    Public Sub MakeMcastConnection(ByVal p_ConnectionType As ClientConnectionTypes, ByVal p_sMcastIP As String, ByVal p_lPort As Int32)
        Try
            If p_ConnectionType = ClientConnectionTypes.VSAT Then
                If UDPWraper.IsServerConnected = False Then
                    If UDPWraper.MakeConnection(p_sMcastIP, p_lPort) = True Then
                    Else
                        frmMDI.WriteSys("Could not connect to Broadcast server", False, False)
                        MsgBox("Could not connect to VSAT broadcast server", MsgBoxStyle.Exclamation, "Trade Station")
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' UDP multicast data goes to the same BcastRecv parser as TCP broadcast data, so both
    ''' transports share one broadcast decoding path.
    ''' </summary>
    Private Sub UDPWraper_OnDataIn(ByVal Data() As Byte) Handles UDPWraper.OnDataIn
        Try
            BcastRecv.ProcessBytesRes(Data)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub UDPWraper_OnError(ByVal StackTrace As String, ByVal ErrMsg As String) Handles UDPWraper.OnError
        Try
            ErrorLog(StackTrace, ErrMsg)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Takes a snapshot of the market-depth form only while ShouldOpen is False. For example, a
    ''' first call with True saves geometry, font size, token and the extended flag and sets
    ''' ShouldOpen; a later call with False is then skipped and the record stays as first saved.
    ''' frmMarketDep must be assigned, or the failure is only logged.
    ''' </summary>
    Public Sub MarketDepthPosition(ByVal OpenStatus As Boolean)
        Try
            If g_marketDepthPos.ShouldOpen = False Then
                g_marketDepthPos.FormName = frmMarketDep.Name
                g_marketDepthPos.Height = frmMarketDep.Height
                g_marketDepthPos.Width = frmMarketDep.Width
                g_marketDepthPos.Left = frmMarketDep.Left
                g_marketDepthPos.Top = frmMarketDep.Top
                g_marketDepthPos.Other = frmMarketDep.MarketDepth.FontSize
                g_marketDepthPos.ShouldOpen = OpenStatus
                g_marketDepthPos.ToeknNo = frmMarketDep.TokenNo
                g_marketDepthPos.IsExtended = frmMarketDep.ISExtended
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' FormName is always set, but the geometry is kept only when height exceeds 150 and width
    ''' exceeds 200. For example, 120 x 400 updates the name and keeps the old size and position.
    ''' </summary>
    Public Sub CharPosition(ByVal p_Height As Long, ByVal p_Width As Long, ByVal p_Left As Long, ByVal p_Top As Long)
        Try
            g_ChartPos.FormName = "frmChart"
            If p_Height > 150 AndAlso p_Width > 200 Then ' Minimum Height And Width OF User
                g_ChartPos.Height = p_Height
                g_ChartPos.Width = p_Width
                g_ChartPos.Left = p_Left
                g_ChartPos.Top = p_Top
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only Left and Top are recorded for the order window; its size is not stored.
    ''' </summary>
    Public Sub OrderWindowPosition(ByVal LeftPosition As Int16, ByVal TopPosition As Int16)
        Try
            g_OrderWindowPos.FormName = "OrderWindow"
            g_OrderWindowPos.Left = LeftPosition
            g_OrderWindowPos.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' All four values are stored without a minimum-size check, unlike the chart and report
    ''' records.
    ''' </summary>
    Public Sub MarketAnalyserWindowPosition(ByVal LeftPosition As Int16, ByVal TopPosition As Int16, ByVal Height As Int32, ByVal Width As Int32)
        Try
            g_marketAnalyser.FormName = "frmMarketAnal"
            g_marketAnalyser.Left = LeftPosition
            g_marketAnalyser.Top = TopPosition
            g_marketAnalyser.Height = Height
            g_marketAnalyser.Width = Width
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Left and Top are always stored, but Height and Width are stored only when Height exceeds
    ''' 100; Width is not checked. For example, Height 80 with Width 500 keeps the old width as
    ''' well.
    ''' </summary>
    Public Sub ReportWindowPosition(ByVal LeftPosition As Int16, ByVal TopPosition As Int16, ByVal Height As Int32, ByVal Width As Int32)
        Try
            g_ReportWin.FormName = "frmReport"
            g_ReportWin.Left = LeftPosition
            g_ReportWin.Top = TopPosition
            If Height > 100 Then
                g_ReportWin.Height = Height
                g_ReportWin.Width = Width
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Module

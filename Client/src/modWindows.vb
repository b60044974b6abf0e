' Collects module-wide support code for the client terminal. It handles the events of the shared
' TCP connection module, sending interactive and broadcast bytes to their receivers and copying
' traffic counters into the diagnostics object. On each broadcast connect it asks again for data
' for the open watch, depth and chart windows. Other routines save window positions, keep a
' name-sorted ticker, build scrip-detail and order/trade requests, validate bulk orders and
' passwords, filter order-book rows, decode chart tick replies into cached intraday arrays, and
' match exchange confirmations to order rows. Several caches are pairs of parallel ArrayLists, so
' every add or remove must change both at the same index.
Imports System.Runtime.InteropServices
Imports Surveillance.clsCriticalReport
Imports System.Collections
Imports TcpWraper
Imports Functions
Imports frmChart = MyChart.frmChart

Module modWindows

    Public g_lNearExpiry As Long = 99
    Public g_lNextExpiry As Long = 99
    Public g_lFarExpiry As Long = 99
    ''' <summary>
    ''' Scrip codes of the ticker, kept index-aligned with g_arrTickerDetail. AddTickInTicker and
    ''' RemoveScripFrTicker change both lists together, so entry i in one describes entry i in the
    ''' other.
    ''' </summary>
    Public g_arrTickerScripCode As New System.Collections.ArrayList
    ''' <summary>
    ''' Ticker text entries shaped "NAME,rate", with the rate at two decimals, kept ordered by
    ''' upper-cased name as AddTickInTicker inserts them.
    ''' </summary>
    Public g_arrTickerDetail As New System.Collections.ArrayList
    Public _syncObj As New ArrayList


#Region " Declaration "

    ''' <summary>
    ''' Market depth form whose Disposed and ResizeEnd events are handled below; it is set to
    ''' Nothing on disposal, so code using it must test for Nothing first.
    ''' </summary>
    Public WithEvents frmMarketDep As FrmNewMarketDepth
    ''' <summary>
    ''' Win32 call used by ProcessWorkingSetSize to trim the process working set; no strings are
    ''' passed, so the Auto character set has no effect.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean

    ''' <summary>
    ''' Current intraday chart form; its disposal and resize events save its geometry through
    ''' CharPosition.
    ''' </summary>
    Public WithEvents MyfrmChart As MyChart.frmChart
    Public WithEvents MyPreviousChart As MyChart.frmChart
    Public WithEvents frmLogin As frmLoginNew
    Public WithEvents objScripDetail As frmScripView

    Public WithEvents MFMessage As Mutual_Fund.MyMessage
    ''' <summary>
    ''' Single connection module created with this module; the interactive and broadcast links both
    ''' report through its events and are told apart by the ConnectionFor argument.
    ''' </summary>
    Public WithEvents TCPWraper As New TcpWraper.ConnectionModule

#End Region

#Region "Events"

#Region "TCPWraper Events"

    ''' <summary>
    ''' Broadcast server switching is left to the MDI form, except on VSAT, where
    ''' MakeMcastConnection opens the broadcast feed instead of this TCP link.
    ''' </summary>
    Private Sub TCPWraper_ChangeServer() Handles TCPWraper.ChangeServer
        Try
            If (GlobalParam.stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT) Then
                frmMDI.ChangeBroadCastServer()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_ConnectionStatus(ByVal p_Color As System.Drawing.Color, ByVal StatusType As TcpWraper.ConnectionModule.ConnectionStatusType) Handles TCPWraper.ConnectionStatus
        Try
            ' The status color is handed to the MDI status painter as a new solid brush.
            frmMDI.DrawBroadServerStatus(New SolidBrush(p_Color))
            If (p_Color.Equals(Brushes.Green) = True) Then
            ElseIf (p_Color.Equals(Brushes.Red) = True) Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_DataReceiverRuning(ByVal p_lCount As Long) Handles TCPWraper.DataReceiverRuning
        Try
            ' Counters are written only while a diagnostics object exists and its connection flag
            ' is set; without a diagnostics window the counts are dropped. The same guard repeats
            ' in the counter handlers below.
            If (Not ObjAppDiagnosisT Is Nothing AndAlso ObjAppDiagnosisT.m_ConnectionFlag = True) Then
                ObjAppDiagnosisT.DataReceiverCount = p_lCount
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' System text from the connection module goes to frmMsg; the two flags choose whether its tab
    ''' is selected and whether it pops up.
    ''' </summary>
    Private Sub TCPWraper_DispMsgWriteSys(ByVal Msg As String, ByVal SelectTab As Boolean, ByVal ShowPopup As Boolean) Handles TCPWraper.DispMsgWriteSys
        Try
            frmMsg.WriteSys2(Msg, SelectTab, ShowPopup)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_OnConnect(ByVal Description As String, ByVal StatusCode As Integer, ByVal RT As TcpWraper.ConnectionModule.ConnectionFor) Handles TCPWraper.OnConnect
        Dim bytes() As Byte
        Dim Status As Custom.ClientConnectionTypeReply
        Try
            ' The interactive link needs only the login bytes; returning here keeps the broadcast
            ' handshake and the scrip re-request below from running for it.
            If (RT = ConnectionModule.ConnectionFor.InterActive) Then
                TCPWraper.SendDataToServer(GetLoingBytes(1), "")
                Exit Sub
            End If
            frmMsg.WriteSys("Bcast Server Connected", False, False)
            ' Broadcast handshake: a ClientConnectionType message whose length field is the
            ' marshaled size of the whole struct goes out first, then the login bytes, then
            ' ScripRequestOnReConnect asks again for the data the open windows show.
            Status.MsgHeader.MsgCd = Custom.MessageCodes.ClientConnectionType
            Status.MsgHeader.MsgLen = Marshal.SizeOf(Status)
            Status.ConnectionType = GlobalParam.stLogin.ConnectionType
            ' bytes starts as Nothing; BuildByteArr fills it from the struct and its return value
            ' is what gets sent.
            bytes = Functions.MyFunc.BuildByteArr(bytes, Status)
            TCPWraper.SendDataToServer(bytes, "")
            TCPWraper.SendDataToServer(GetLoingBytes(1), "")
            ScripRequestOnReConnect()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_OnDataIn(ByVal RT As TcpWraper.ConnectionModule.ConnectionFor, ByVal Data() As Byte) Handles TCPWraper.OnDataIn
        Try
            ' Interactive bytes go to the order/response receiver and all other bytes to the
            ' broadcast processor, so any connection kind that is not interactive is treated as
            ' broadcast.
            If (RT = ConnectionModule.ConnectionFor.InterActive) Then
                Module1.Receiver.AcceptData(Data)
            Else
                BcastRecv.ProcessBytesRes(Data)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Errors raised inside the connection module are logged through the same ErrorLog as local
    ''' exceptions.
    ''' </summary>
    Private Sub TCPWraper_OnError(ByVal StackTrace As String, ByVal ErrMsg As String) Handles TCPWraper.OnError
        Try
            ErrorLog(StackTrace, ErrMsg)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_PendingPacket(ByVal p_PendingPacket As Long) Handles TCPWraper.PendingPacket
        Try
            If (Not ObjAppDiagnosisT Is Nothing AndAlso ObjAppDiagnosisT.m_ConnectionFlag = True) Then
                ObjAppDiagnosisT.PendingPacket = p_PendingPacket
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_ProcessedHalfPacket(ByVal p_ProcessedHalfPacket As Long) Handles TCPWraper.ProcessedHalfPacket
        Try
            If (Not ObjAppDiagnosisT Is Nothing AndAlso ObjAppDiagnosisT.m_ConnectionFlag = True) Then
                ObjAppDiagnosisT.ProcessHalfPacket = p_ProcessedHalfPacket
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_ProcessedPacket(ByVal p_ProcessedPacket As Long) Handles TCPWraper.ProcessedPacket
        Try
            If (Not ObjAppDiagnosisT Is Nothing AndAlso ObjAppDiagnosisT.m_ConnectionFlag = True) Then
                ' ProcessedPacket lands in ProcessedBytes here, and ReceivePacket in ReceivedBytes
                ' below, as the property names stand.
                ObjAppDiagnosisT.ProcessedBytes = p_ProcessedPacket
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_ReceivePacket(ByVal p_ReceivePacket As Long) Handles TCPWraper.ReceivePacket
        Try
            If (Not ObjAppDiagnosisT Is Nothing AndAlso ObjAppDiagnosisT.m_ConnectionFlag = True) Then
                ObjAppDiagnosisT.ReceivedBytes = p_ReceivePacket
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub TCPWraper_ReConnectAttemptsFailed(ByVal RT As TcpWraper.ConnectionModule.ConnectionFor, ByVal Message As String) Handles TCPWraper.ReConnectAttemptsFailed
        Try
            ' The message is shown from a background thread (see MsgBoxOnThread), so this event
            ' handler returns to the connection module without waiting for the user.
            Dim objMsgBox As New MsgBoxOnThread
            ' Maps the connection kind onto the receiver kind the MDI form expects: broadcast to
            ' Bcast, anything else to Normal.
            If (RT = ConnectionModule.ConnectionFor.BroadCast) Then
                objMsgBox.RT = Module1.ReceiverType.Bcast
            Else
                objMsgBox.RT = Module1.ReceiverType.Normal
            End If
            objMsgBox.sMsg = Message
            objMsgBox.DisplayMsg()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the VSAT broadcast feed on the given multicast address and port. It does nothing for
    ''' other connection types or when the feed is already connected. A failed Init is reported both
    ''' in the system messages and in a modal box.
    ''' </summary>
    Public Sub MakeMcastConnection(ByVal p_CallerID As String, ByVal p_ConnectionType As Custom.ClientConnectionTypes, ByVal p_sMcastIP As String, ByVal p_lPort As Integer)
        Try
            If (p_ConnectionType = Custom.ClientConnectionTypes.VSAT) Then
                If (BCVSATConnect.IsConnected() = False) Then
                    If (BCVSATConnect.Init(p_sMcastIP, p_lPort) = False) Then
                        frmMsg.WriteSys("Could not connect to Broadcast server", False, False)
                        MsgBox("Could not connect to VSAT broadcast server")
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Window Position Routine"

    ''' <summary>
    ''' Copies the depth form's geometry, font size and token into g_marketDepthPos. The copy
    ''' happens only while ShouldOpen is False; once a call stores True, later calls leave the saved
    ''' state frozen. ResizeEnd passes False, so it keeps the state current only until then.
    ''' </summary>
    Public Sub MarketDepthPosition(ByVal OpenStatus As Boolean)
        Try
            If Not g_marketDepthPos.ShouldOpen Then
                ' Reads frmMarketDep directly, so this must run while the form is still assigned;
                ' with it Nothing the access throws and is only logged.
                g_marketDepthPos.FormName = frmMarketDep.Name
                g_marketDepthPos.Height = frmMarketDep.Height
                g_marketDepthPos.Width = frmMarketDep.Width
                g_marketDepthPos.Left = frmMarketDep.Left
                g_marketDepthPos.Top = frmMarketDep.Top
                g_marketDepthPos.Other = frmMarketDep.MarketDepth.FontSize
                g_marketDepthPos.ShouldOpen = OpenStatus
                g_marketDepthPos.ToeknNo = frmMarketDep.TokenNo
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as MarketDepthPosition, applied to the chart form: geometry is copied only while
    ''' g_ChartPos.ShouldOpen is False, and storing True stops later updates. Font and token are not
    ''' saved for charts.
    ''' </summary>
    Public Sub CharPosition(ByVal OpenStatus As Boolean)
        Try
            If Not g_ChartPos.ShouldOpen Then
                g_ChartPos.FormName = MyfrmChart.Name
                g_ChartPos.Height = MyfrmChart.Height
                g_ChartPos.Width = MyfrmChart.Width
                g_ChartPos.Left = MyfrmChart.Left
                g_ChartPos.Top = MyfrmChart.Top
                g_ChartPos.ShouldOpen = OpenStatus
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only the position is stored for the order window; its size is not saved.
    ''' </summary>
    Public Sub OrderWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short)
        Try
            g_OrderWindowPos.FormName = "OrderWindow"
            g_OrderWindowPos.Left = LeftPosition
            g_OrderWindowPos.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Stores the analyser window's position and size exactly as given, with no bounds check.
    ''' </summary>
    Public Sub MarketAnalyserWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_marketAnalyser.FormName = "frmMarketAnal"
            g_marketAnalyser.Left = LeftPosition
            g_marketAnalyser.Top = TopPosition
            g_marketAnalyser.Height = Height
            g_marketAnalyser.Width = Width
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Despite the "get" in its name, this stores the message window geometry into g_MessageWin;
    ''' setMessageWindowPosition applies it back to frmMsg.
    ''' </summary>
    Public Sub getMessageWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_MessageWin.FormName = "frmMessages"
            g_MessageWin.Left = LeftPosition
            g_MessageWin.Top = TopPosition
            g_MessageWin.Height = Height
            g_MessageWin.Width = Width
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The position is always stored, but the size only when Height is above 100. A very short
    ''' report window, such as Height 30, therefore does not overwrite a previously saved size like
    ''' 400.
    ''' </summary>
    Public Sub ReportWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)

        Try
            g_ReportWin.FormName = "frmReport"
            g_ReportWin.Left = LeftPosition
            g_ReportWin.Top = TopPosition
            If Height > 100 Then
                g_ReportWin.Height = Height
                g_ReportWin.Width = Width
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub PriceAlertWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)

        Try
            g_PriceAlertWin.FormName = "frmPriceAlert"
            g_PriceAlertWin.Height = Height
            g_PriceAlertWin.Width = Width
            g_PriceAlertWin.Left = LeftPosition
            g_PriceAlertWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub GroupExpWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_GroupExplorWin.FormName = "GroupExplore"
            g_GroupExplorWin.Height = Height
            g_GroupExplorWin.Width = Width
            g_GroupExplorWin.Left = LeftPosition
            g_GroupExplorWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub IndicesWindowPosition(ByVal LeftPosition As Short, ByVal TopPosition As Short, ByVal Height As Integer, ByVal Width As Integer)
        Try
            g_IndicesWin.FormName = "frmIndices"
            g_IndicesWin.Height = Height
            g_IndicesWin.Width = Width
            g_IndicesWin.Left = LeftPosition
            g_IndicesWin.Top = TopPosition
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of getMessageWindowPosition: the stored geometry is applied to frmMsg.
    ''' </summary>
    Public Sub setMessageWindowPosition()
        Try
            frmMsg.Left = g_MessageWin.Left
            frmMsg.Top = g_MessageWin.Top
            frmMsg.Height = g_MessageWin.Height
            frmMsg.Width = g_MessageWin.Width
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

    Private Sub frmLogin_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmLogin.Disposed
        Try
            ' Clearing the reference lets code that tests frmLogin for Nothing create a new login
            ' form instead of touching the disposed one.
            frmLogin = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#Region "Chart"

    Private Sub MyfrmChart_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyfrmChart.Disposed
        Try
            ' CharPosition reads MyfrmChart, so it has to run before the reference is cleared on
            ' the next line.
            CharPosition(False)
            MyfrmChart = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub MyfrmChart_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyfrmChart.ResizeEnd
        Try
            CharPosition(False)
            Call SnappingBottom(MyfrmChart)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Market Depth"

    Private Sub frmMarketDep_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmMarketDep.Disposed
        Try
            frmMarketDep = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmMarketDep_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmMarketDep.ResizeEnd
        Try
            MarketDepthPosition(False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#End Region

#Region "Market Watch"

#Region "Top 5 Index "

    ''' <summary>
    ''' Removes a scrip from the ticker. The index found in the code list is also used on the detail
    ''' list, which relies on the two lists staying aligned. An unknown code gives IndexOf -1 and
    ''' nothing changes.
    ''' </summary>
    Public Sub RemoveScripFrTicker(ByVal ScripCode As Integer)
        Dim Index As Integer = 0
        Try
            Index = g_arrTickerScripCode.IndexOf(ScripCode)
            If (Index >= 0) Then
                g_arrTickerScripCode.RemoveAt(Index)
                g_arrTickerDetail.RemoveAt(Index)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Adds or updates a ticker entry while keeping the ticker ordered by upper-cased scrip name.
    ''' An unknown code is looked up in the scrip master and inserted before the first entry whose
    ''' name is greater or equal. A known code only has its rate text replaced. Example: with
    ''' ACC,10.00 and TCS,5.00, adding INFY at 7.5 stops at TCS (TCS &gt;= INFY) and inserts
    ''' INFY,7.50 at index 1 in both lists.
    ''' </summary>
    Public Sub AddTickInTicker(ByVal ScripCode As Integer, ByVal Rate As Double)
        Dim I As Integer = 0
        Dim ScripName As String = ""
        Dim sFilter As String = ""
        Try
            I = g_arrTickerScripCode.IndexOf(ScripCode)
            If (I < 0) Then
                sFilter = "ScripCode='" & ScripCode & "'"
                Dim DR() As DataRow = GetDataRow(g_DSScripMaster, sFilter)
                ' A code missing from the scrip master is ignored, so the ticker only holds scrips
                ' with a known name.
                If (DR.GetUpperBound(0) < 0) Then Exit Sub
                ScripName = Trim(UCase(DR(0)("Name")))
                For I = 0 To g_arrTickerDetail.Count - 1
                    ' Only the name part before the first comma is compared, as text.
                    If (Split(g_arrTickerDetail(I), ",")(0) >= ScripName) Then
                        g_arrTickerScripCode.Insert(I, ScripCode)
                        g_arrTickerDetail.Insert(I, ScripName & "," & Format(Rate, "#0.00"))
                        Exit Sub
                    End If
                Next
                If (I = g_arrTickerDetail.Count) Then
                    g_arrTickerScripCode.Add(ScripCode)
                    g_arrTickerDetail.Add(ScripName & "," & Format(Rate, "#0.00"))
                End If
            Else
                ' The stored name is kept and only the rate is rewritten, so an update never
                ' changes the sort order.
                ScripName = Split(g_arrTickerDetail(I), ",")(0)
                g_arrTickerDetail(I) = ScripName & "," & Format(Rate, "#0.00")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#End Region

#Region "User Activity Log"
    ''' <summary>
    ''' Appends one line to the daily activity file: a timestamp, the class and function names with
    ''' arrow separators, then the message and CRLF.
    ''' </summary>
    Public Function UserActionLog(ByVal ClassName As String, ByVal FunctionName As String, ByVal sMessage As String) As Boolean
        Try
            Dim sData As String
            sData = Format(GetDate(), "dd/MM/yyyy HH:mm:ss") & " : " & ClassName & ",--> " & FunctionName & ", --> "
            sData = sData & sMessage & vbCrLf
            MyFileIO.WriteToFile(g_DailyAtivityLow, sData, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function
#End Region

#Region "OnCrossPageClick"
    ''' <summary>
    ''' Up/Down arrow stepping for a quantity box. Up adds 1; Down subtracts 1 only when the result
    ''' stays above zero, so a value of 1 stays 1. Other keys leave the text unchanged.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForQty(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA)
        Try
            If (KeyCode = Keys.Up) Then
                QUAVOTRACntrol.Text = MyFunc.TextToDouble(QUAVOTRACntrol.Text) + 1
            ElseIf (KeyCode = Keys.Down) Then
                If (MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 1 > 0) Then
                    QUAVOTRACntrol.Text = MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 1
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Price stepping in units of 0.05, written back with two decimals; 10.00 Up gives 10.05. Down
    ''' from 0.05 would give 0, which fails the &gt; 0 test, so the box keeps 0.05.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForPrice(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA)
        Try
            If (KeyCode = Keys.Up) Then
                QUAVOTRACntrol.Text = Format(MyFunc.TextToDouble(QUAVOTRACntrol.Text) + 0.05, "#0.00")
            ElseIf (KeyCode = Keys.Down) Then
                If (MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 0.05 > 0) Then
                    QUAVOTRACntrol.Text = Format(MyFunc.TextToDouble(QUAVOTRACntrol.Text) - 0.05, "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Like ChangeQUAVOTRAValueForPrice, but the step is TickSize / 100 using floating division:
    ''' TickSize 25 steps by 0.25 and TickSize 100 by 1.00. A step down that would reach zero or
    ''' below is not applied.
    ''' </summary>
    Public Sub ChangeQUAVOTRAValueForPriceForComm(ByVal KeyCode As Integer, ByRef QUAVOTRACntrol As QUAVOTRA, ByVal TickSize As Integer)
        Try
            If (KeyCode = Keys.Up) Then
                QUAVOTRACntrol.Text = Format(MyFunc.TextToDouble(QUAVOTRACntrol.Text) + (TickSize / 100), "#0.00")
            ElseIf (KeyCode = Keys.Down) Then
                If (MyFunc.TextToDouble(QUAVOTRACntrol.Text) - (TickSize / 100) > 0) Then
                    QUAVOTRACntrol.Text = Format(MyFunc.TextToDouble(QUAVOTRACntrol.Text) - (TickSize / 100), "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Individual scrip detail"
    ''' <summary>
    ''' Requests details for one scrip. The request carries a 100-slot array with only slot 0 filled
    ''' and NoOfScrips set to 1, and it is registered through AddRequestedScripCode before sending.
    ''' On VSAT only the scrip code bytes go to the web service method; otherwise the whole struct
    ''' goes over the TCP link.
    ''' </summary>
    Public Sub RequestForSingleScripDetail(ByVal lScripCode As Long, ByVal Exch As Char, ByVal ExchType As Char)
        Dim Status As Custom.ScripDetailRequest
        Dim Bytes() As Byte
        Try


            Status.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            Status.MsgHeader.MsgLen = Marshal.SizeOf(Status)
            ReDim Status.ScripMktDetails(99)
            Status.NoOfScrips = 1
            Status.ScripMktDetails(0).Token = lScripCode
            ' Exchange and type are sent as their character codes, for example 'B' becomes 66.
            Status.ScripMktDetails(0).Exch = Asc(Exch)
            Status.ScripMktDetails(0).ExchType = Asc(ExchType)
            AddRequestedScripCode(Status)
            If (GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT) Then
                Call WebSerMethod.Market_Depth_UDPScrips(MyFunc.BuildByteArr(Bytes, lScripCode))
                Exit Sub
            End If
            TCPWraper.SendDataToServer(MyFunc.BuildByteArr(Bytes, Status), "")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & " ---- " & lScripCode)
        End Try
    End Sub

#End Region

#Region "Place Order"

    ''' <summary>
    ''' Returns a reference price from the latest broadcast snapshot: the offer rate for a buy, the
    ''' bid rate for a sell, and the close when that side is zero or negative. Snapshots are keyed
    ''' by code, exchange and type joined together, so 500325 with 'B' and 'C' gives "500325BC";
    ''' with no snapshot the result is 0. Example: a buy where OffRate is 0 and Close is 101.5
    ''' returns 101.5.
    ''' </summary>
    Public Function getCurrentRate(ByVal lScripCode As Long, ByVal BuyOrSell As OrderBuySell, ByVal Exch As Char, ByVal ExchType As Char) As Double
        Dim oBcastData As BcastData
        Dim Index As Integer = -1
        Try
            Index = alBCastScripCodes.IndexOf(CStr(lScripCode) & CStr(Exch) & CStr(ExchType))
            If (Index < 0) Then
                getCurrentRate = 0
                Exit Function
            End If
            ' alBCastdata is index-aligned with alBCastScripCodes, so the key's index picks out
            ' its snapshot.
            oBcastData = alBCastdata.Item(Index)
            If (BuyOrSell = OrderBuySell.BUY) Then
                getCurrentRate = oBcastData.OffRate
            Else
                getCurrentRate = oBcastData.BidRate
            End If
            If (getCurrentRate <= 0) Then
                getCurrentRate = oBcastData.Close
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Function

#End Region

#Region "Order Status"

    ''' <summary>
    ''' Fills a status filter combo with "All" first and then ten status texts, so index 0 means no
    ''' status filtering.
    ''' </summary>
    Public Sub FillOrderStatus(ByRef cmbCombo As ComboBox)
        Try
            With cmbCombo
                .Items.Add("All")
                .Items.Add(OrdStatusSent25p)
                .Items.Add(OrdStatusRejBy5p)
                .Items.Add(OrdStatusPrepforExch)
                .Items.Add(OrdStatusSentToExch)
                .Items.Add(OrdStatusRejByExch)
                .Items.Add(OrdStatusConfByExch)
                .Items.Add(OrdStatusPartlyExec)
                .Items.Add(OrdStatusExec)
                .Items.Add(OrdStatusCanceled)
                .Items.Add(OrdStatusFrozen)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether an order or trade row passes the filters of an order-book window. Each
    ''' failing check returns False at once, and reaching the end returns True. A zero scrip code,
    ''' exchange index 0 and "ALL" texts mean no filter for that field. Order windows also filter by
    ''' status, order time and SL flag; trade windows filter only by trade time.
    ''' </summary>
    Public Function OdinBookCondition(ByVal oOrderBook As frmOrderBook, ByVal DR As DataRow) As Boolean
        Try
            If (Not oOrderBook.ScripCode = 0 And oOrderBook.ScripCode <> DR("ScripCode")) Then Return False
            ' Only the first character of the exchange combo text is compared with the row's Exch.
            ' The VB And operator evaluates both sides, so Substring also runs when index 0 is
            ' selected. An empty combo text raises an exception, and the function then returns its
            ' default False from the catch.
            If (oOrderBook.cmbExch.SelectedIndex > 0 And oOrderBook.cmbExch.Text.Substring(0, 1) <> DR("Exch")) Then Return False
            If (Not oOrderBook.cmbBS.Text = "ALL" And oOrderBook.cmbBS.Text <> DR("BuySell")) Then Return False
            ' Branch clients skip the client code filter entirely.
            If (Not GlobalParam.iClientType = ClientType.Branch AndAlso (Not oOrderBook.cmbClientCode.Text = "ALL" And oOrderBook.cmbClientCode.Text <> DR("ClientCode"))) Then Return False
            If (oOrderBook.WindowType = OdinOrderOrTradeWin.OrderBook) Then
                If (Not oOrderBook.cmbOrderStatus.Text.ToUpper = "ALL" And oOrderBook.cmbOrderStatus.Text <> DR("Status")) Then Return False
                ' Rows with a time of 0 pass. Other rows must fall inside the from/to pickers,
                ' which are converted to the same seconds-from-1980 scale as the stored times.
                If (DR("ExchOrderTime") <> 0) And ((DR("ExchOrderTime") < MyFunc.SecondsFrom01011980(oOrderBook.dtpFromTime.Value)) Or (DR("ExchOrderTime") > MyFunc.SecondsFrom01011980(oOrderBook.dtpToTime.Value))) Then Return False
                ' Only the "SL" type actually filters, keeping rows whose WithSL is "Y"; any other
                ' type that is not ALL lets rows through.
                If (Not oOrderBook.cmbOrdType.Text = "ALL" And oOrderBook.cmbOrdType.Text = "SL" And DR("WithSL") <> "Y") Then Return False
            Else
                If (DR("ExchangeTradeTime") <> 0) And ((DR("ExchangeTradeTime") < MyFunc.SecondsFrom01011980(oOrderBook.dtpFromTime.Value)) Or (DR("ExchangeTradeTime") > MyFunc.SecondsFrom01011980(oOrderBook.dtpToTime.Value))) Then Return False
            End If
            ' Likewise, only instrument type "E" filters, keeping rows whose ExchType is "C".
            If (Not oOrderBook.cmbInstrType.Text = "ALL" And oOrderBook.cmbInstrType.Text = "E" And DR("ExchType") <> "C") Then Return False
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

#End Region

#Region "ListView Alinment"

    ''' <summary>
    ''' Right-aligns the columns named in a comma-separated list of column keys. Columns.Item by key
    ''' yields Nothing for an unknown key, so its .Index access throws. The catch then ends the
    ''' loop, and later keys stay unaligned.
    ''' </summary>
    Public Sub ListViewAlinment(ByRef oListView As ListView, ByVal sColumnName As String)
        Try
            Dim iCount As Short = 0
            Dim arrColName() As String = Split(sColumnName, ",")
            Dim Arr As New System.Collections.ArrayList
            With oListView
                For iCount = 0 To arrColName.GetUpperBound(0)
                    If (.Columns.Item(arrColName(iCount)).Index >= 0) Then .Columns.Item(.Columns.Item(arrColName(iCount)).Index).TextAlign = HorizontalAlignment.Right
                Next
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Send Multiple Scrips Detail Request"
    ''' <summary>
    ''' Sends scrip detail requests in batches of up to 100 entries, each entry a "token|exch|type"
    ''' string. Every batch waits 300 ms and is registered through AddRequestedScripCode before it
    ''' goes out. Full batches carry DownloadComplete 0 and the final batch carries 1. Example: 250
    ''' scrips send 100, 100 and 50, with only the last flagged complete; an empty list sends
    ''' nothing.
    ''' </summary>
    Public Sub SendScripDetail(ByVal arrScripList As ArrayList)
        Dim iCount As Short, iDSCount As Short
        Dim Status As Custom.ScripDetailRequest
        Dim Bytes() As Byte
        Try

            ReDim Status.ScripMktDetails(99)
            iCount = 0 : iDSCount = 0
            Status.MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
            Status.MsgHeader.MsgLen = Marshal.SizeOf(Status)
            For iCount = 0 To arrScripList.Count - 1

                ' The flush runs at the top of the loop, before slot iDSCount is filled, which
                ' keeps the index within 0..99. With exactly 200 scrips, the second 100 are left
                ' for the flush after the loop, which marks them complete.
                If (iDSCount >= 100) Then
                    System.Threading.Thread.Sleep(300)
                    Status.NoOfScrips = iDSCount
                    Status.DownloadComplete = 0
                    Bytes = MyFunc.BuildByteArr(Bytes, Status)
                    Module1.AddRequestedScripCode(Status)
                    If (GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT) Then
                        Call WebSerMethod.UDP_BroadCast_Scrip(Bytes, 1)
                    Else
                        TCPWraper.SendDataToServer(Bytes, "")
                    End If
                    iDSCount = 0
                End If
                ' The token field must convert with CUInt, and exch and type are sent as the codes
                ' of their first characters. A missing field throws, and the rest of the list is
                ' not sent.
                Status.ScripMktDetails(iDSCount).Token = CUInt(arrScripList(iCount).ToString.Split("|")(0))
                Status.ScripMktDetails(iDSCount).Exch = Asc(arrScripList(iCount).ToString.Split("|")(1))
                Status.ScripMktDetails(iDSCount).ExchType = Asc(arrScripList(iCount).ToString.Split("|")(2))
                iDSCount += 1
            Next
            If (iDSCount > 0) Then
                System.Threading.Thread.Sleep(300)
                Status.NoOfScrips = iDSCount
                Status.DownloadComplete = 1
                Bytes = MyFunc.BuildByteArr(Bytes, Status)
                Module1.AddRequestedScripCode(Status)
                If (GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT) Then
                    Call WebSerMethod.UDP_BroadCast_Scrip(Bytes, 1)
                Else
                    TCPWraper.SendDataToServer(Bytes, "")
                End If
                iDSCount = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Modify or Cancel Order Check"

    ''' <summary>
    ''' Decides whether an order in its current status may be modified or cancelled. Confirmed,
    ''' partly executed, modified, placed, SL-triggered and the AH placed/modified states allow
    ''' both. Preparing-for-exchange allows only cancel. Executed allows only modify, and only for
    ''' category "A". Any other status shows a critical box and returns False.
    ''' </summary>
    Public Function CheckValidModifyOrCancelOrder(ByVal Status As OrderChangeStatus, ByVal CurrentOrderStatus As String, ByVal sScripCategory As String) As Boolean
        Try
            Dim sMsg As String = ""
            If CurrentOrderStatus = OrdStatusConfByExch Or CurrentOrderStatus = OrdStatusPartlyExec Or CurrentOrderStatus = "Modified" Or CurrentOrderStatus = "Placed" Or CurrentOrderStatus = OrdStatusSLTriggred Or CurrentOrderStatus = OrdStatusAHPlaced Or CurrentOrderStatus = OrdStatusAHModified Then
                CheckValidModifyOrCancelOrder = True
                Exit Function
            End If
            If CurrentOrderStatus = OrdStatusPrepforExch And Status = Module1.OrderChangeStatus.Cancel Then
                CheckValidModifyOrCancelOrder = True
                Exit Function
            End If

            If sScripCategory = "A" And CurrentOrderStatus = OrdStatusExec And Status = Module1.OrderChangeStatus.Modify Then
                CheckValidModifyOrCancelOrder = True
                Exit Function
            End If
            sMsg = "modified"
            If Status = Module1.OrderChangeStatus.Cancel Then
                sMsg = "canceled"
            End If
            MsgBox("Only " & Module1.OrdStatusConfByExch & " or " & Module1.OrdStatusPartlyExec & " order can be " & sMsg, MsgBoxStyle.Critical, "Message")
            CheckValidModifyOrCancelOrder = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            CheckValidModifyOrCancelOrder = False
        End Try


    End Function

#End Region

#Region "Functions For F&O Exp and CP Type and Strike Price From ScripName"

    ''' <summary>
    ''' Reads an expiry from a space-separated scrip name and returns it as seconds from 1980, at
    ''' 14:30 on that day. The second token is read with Val into lExpDate, the third is kept as
    ''' text with its leading space in sExpMonth, and the fourth is read with Val into lExpMonth. A
    ''' missing first, second or third space returns 0, and so does any exception.
    ''' </summary>
    Public Function ExpiryDtFromScripName(ByVal sScripName As String) As Long
        Dim lPos As Short, lPos2 As Short, lPos3 As Short, lPos4 As Short
        Dim sExpDate As String, sExpMonth As String
        Dim lExpDate As Short, lExpMonth As Short
        Dim dExpiryDt As Date
        Try

            '' formate of scrip name :  AARTI CEMICALS - SD - 28 09 2006 - PE - 14.30000
            lPos = InStr(1, sScripName, " ", CompareMethod.Text)

            If (lPos <= 0) Then ExpiryDtFromScripName = 0 : Exit Function
            lPos2 = InStr(lPos + 1, sScripName, " ", CompareMethod.Text)
            If (lPos2 <= 0) Then ExpiryDtFromScripName = 0 : Exit Function
            lPos3 = InStr(lPos2 + 1, sScripName, " ", CompareMethod.Text)
            If (lPos3 <= 0) Then ExpiryDtFromScripName = 0 : Exit Function
            ' When fewer than five characters follow the third space, the fourth token runs to the
            ' end of the name instead of needing a fourth space. Example: "X 28 SEP 2006" has its
            ' third space at position 9 and length 13, so lPos4 becomes 14 and lExpMonth is 2006.
            If (lPos3 + 4 < Len(sScripName)) Then
                lPos4 = InStr(lPos3 + 1, sScripName, " ", CompareMethod.Text)
                If (lPos4 <= 0) Then ExpiryDtFromScripName = 0 : Exit Function
            Else
                lPos4 = Len(sScripName) + 1
            End If
            lExpDate = Val(Mid$(sScripName, lPos, lPos2 - lPos))
            sExpMonth = Mid$(sScripName, lPos2, lPos3 - lPos2)
            lExpMonth = Val(Mid$(sScripName, lPos3, lPos4 - lPos3))
            ' The text parsed is lExpMonth, sExpMonth, lExpDate and " 14:30" joined in that order;
            ' for the example above that is "2006 SEP28 14:30".
            dExpiryDt = Date.Parse(CStr(lExpMonth) & sExpMonth & lExpDate & " 14:30")
            ExpiryDtFromScripName = DateDiff(DateInterval.Second, #1/1/1980#, dExpiryDt)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ExpiryDtFromScripName = 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the fifth of exactly six space-separated tokens, for example "PE" from "ABC 28 SEP
    ''' 2006 PE 95". Any other token count gives "XX", and "" is returned only on an exception.
    ''' </summary>
    Public Function getCPType(ByVal sScripName As String) As String
        Try
            Dim sArr() As String
            'Karbonn.N.A.S.-N.A.-24_08_2006-PE-95
            '0           1   2       3           4   5
            sArr = Split(sScripName, " ")
            If (sArr.GetUpperBound(0) = 5) Then
                getCPType = sArr(4)
            Else
                getCPType = "XX"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            getCPType = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the sixth of exactly six space-separated tokens as a number, for example 95 from
    ''' "ABC 28 SEP 2006 PE 95". Split with no delimiter splits on spaces, as getCPType does. Any
    ''' other token count gives 0.
    ''' </summary>
    Public Function getStrikeRate(ByVal sScripName As String) As Double
        Try
            Dim sArr() As String
            'Karbonn.N.A.S.-N.A.-24_08_2006-PE-95
            '0           1   2       3           4   5
            sArr = Split(sScripName)
            If (sArr.GetUpperBound(0) = 5) Then
                getStrikeRate = MyFunc.TextToDouble(sArr(5))
            Else
                getStrikeRate = 0.0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            getStrikeRate = 0.0
        End Try
    End Function

#End Region

#Region "Function To Do BULK ORDER UPLOAD"
    ''' <summary>
    ''' Validates one bulk-upload order line and places it. Every check runs, and its messages
    ''' accumulate as " text. |" pieces; a non-empty result is returned instead of placing the
    ''' order. Success returns "", and an exception returns the exception text. The function
    ''' declares no return type, and for client type 6 with the proprietary ID it returns True at
    ''' once.
    ''' </summary>
    Public Function BulkUploadOrder(ByVal sClientCode As String, ByVal sBuySell As String, ByVal lScripCode As Long, ByVal iQty As Integer, ByVal dPrice As Double, ByVal lDisQty As Integer, ByVal dSLPrice As Double, ByVal bIOC As Boolean, ByVal sALIASCode As String)
        Dim sFilter As String = ""
        Dim DR() As Data.DataRow
        Dim lExpiry As Long : Dim lStrikeRate As Long
        Dim sScrip As String, sExch As String, sInstrType As String, sCPType As String, sSeries As String, sInstrumentType As String
        sInstrType = "" : sExch = "" : sSeries = "" : sInstrumentType = "" : sCPType = "" : sScrip = ""
        Dim sLocalOrderID As String, sErrMsg As String
        sErrMsg = ""
        Try
            If (GlobalParam.iClientType = 6) And (sClientCode = g_PropriteryID) Then Return True
            ' Client types 5 and 6 must use a code listed in CTCLClientList; the lookup uses the
            ' trimmed, upper-cased code.
            If GlobalParam.iClientType = 6 Or GlobalParam.iClientType = 5 Then
                If CTCLClientList.IndexOf(Trim(sClientCode.ToUpper)) < 0 Then
                    sErrMsg = sErrMsg & " Invalid Client code. |"
                End If
            End If
            sBuySell = Trim(sBuySell.ToUpper)
            If Not Trim(sBuySell.ToUpper) = "B" And Not Trim(sBuySell.ToUpper) = "S" Then
                sErrMsg = sErrMsg & " Invalid Buy/Sell Parameter. |"
            End If
            If iQty <= 0 Then
                sErrMsg = sErrMsg & " Invalid Quantity. |"
            End If
            If dPrice < 0 Then
                sErrMsg = sErrMsg & " Invalid Rate. |"
            End If
            ' Ten percent of the quantity, rounded when stored in an Integer (VB rounds halves to
            ' even). A non-zero disclosed quantity must lie between that value and the quantity: a
            ' quantity of 250 needs 25..250, so 20 fails. A negative disclosed quantity fails
            ' whenever the quantity is positive.
            Dim Dvalue As Integer = (iQty / 100) * 10
            If (lDisQty > 0 Or lDisQty < 0) Then
                If lDisQty > iQty Or Dvalue > lDisQty Then
                    sErrMsg = sErrMsg & " Invalid Dis Quantity. |"
                End If
            End If
            ' A stop-loss above zero must be at or below the price for a buy and at or above it
            ' for a sell. A negative stop-loss is invalid, and 0 means no stop-loss.
            If (dSLPrice > 0) Then
                If (sBuySell = "B") Then
                    If (dSLPrice > dPrice) Then
                        sErrMsg = sErrMsg & " Invalid StopLoss Price for Buy. |"
                    End If
                ElseIf (sBuySell = "S") Then
                    If (dSLPrice < dPrice) Then
                        sErrMsg = sErrMsg & " Invalid StopLoss Price for Sell. |"
                    End If
                End If
            ElseIf (dSLPrice < 0) Then
                sErrMsg = sErrMsg & " Invalid StopLoss Price. |"
            End If
            ' IOC is rejected together with a stop-loss or with a positive disclosed quantity;
            ' when both apply, only the stop-loss message is added.
            If (dSLPrice > 0) And bIOC Then
                sErrMsg = sErrMsg & "IOC not allowed with SL. |"
            ElseIf (lDisQty > 0) And bIOC Then
                sErrMsg = sErrMsg & "IOC not allowed with Dis Qty. |"
            End If
            sFilter = "scripcode='" & lScripCode & "'"
            DR = GetDataRow(g_DSScripMaster, sFilter)
            ' A missing scrip returns at once with the messages gathered so far, because every
            ' later check needs the master row.
            If (DR.GetUpperBound(0) < 0) Then
                sErrMsg = sErrMsg & " Scrip not found. |"
                Return sErrMsg
            End If

            ' Both the price and the stop-loss must be multiples of the scrip's tick size, as
            ' IsMultipleOfTick judges it.
            If (Not (IsMultipleOfTick(dPrice, CShort(DR(0)("TickSize"))))) Then
                sErrMsg = sErrMsg & " Trigger price not in multiple of tick size. |"
            End If
            If (Not (IsMultipleOfTick(dSLPrice, CShort(DR(0)("TickSize"))))) Then
                sErrMsg = sErrMsg & " Trigger price not in multiple of tick size. |"
            End If
            sScrip = Trim(CStr(DR(0)("Name")))
            sExch = Trim(DR(0)("Exch"))
            sInstrType = Trim(DR(0)("Exchtype"))
            ' Derivatives ("D") need whole lots and at most 100 lots. Example: with mktLot 50, a
            ' quantity of 120 is rejected (remainder 20), 5050 is rejected (101 lots), and 5000 is
            ' accepted.
            If sInstrType = "D" Then
                If iQty Mod CDbl(Trim(DR(0)("mktLot"))) <> 0 Then
                    sErrMsg = sErrMsg & " Invalid Lot size. |"
                ElseIf (sInstrType = "D" AndAlso iQty > CDbl(Trim(DR(0)("mktLot"))) * 100) Then
                    sErrMsg = sErrMsg & " Qty Limit exceeded. |"
                End If

            End If

            ' After this line the order is committed: the local ID counter advances and the order
            ' is sent, and no further validation messages are added.
            If sErrMsg <> "" Then Return sErrMsg

            sSeries = Trim(DR(0)("Series"))
            GlobalParam.MxLocalOrderID += 1
            ' The local order ID is the trimmed request code, then the current time as day, hour,
            ' minute, second and hundredths, then the incremented counter.
            sLocalOrderID = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID


            ' g_ClientCode is overwritten with this line's client; this is a module-wide side
            ' effect that later code can see.
            g_ClientCode = sClientCode.ToUpper
            ''order check complete.. Now fill it 


            sBuySell = IIf(sBuySell = "B", "BUY", "SELL")

            ' Cash scrips ("C") go through the cash order path; every other type, including "D",
            ' goes through the F&O path with expiry, strike and call/put taken from the master. A
            ' price of 0 is sent as a market order, and a non-zero stop-loss sets the SL flag.
            If sInstrType = "C" Then
                Dim objOrdSender As New OrderSender
                objOrdSender.CreateAndSendCashOrder(0, sBuySell, sScrip, iQty, 0, 0, 0, 0, sExch, sSeries, lDisQty, (dPrice = 0), dPrice, dSLPrice, bIOC, Not (dSLPrice = 0), CInt(lScripCode), CStr(False), GlobalParam.MxLocalOrderID, True, False, False, 0, "D", False, sALIASCode, False, sLocalOrderID)
            Else
                sInstrumentType = getInstrumentType(lScripCode)
                lExpiry = DR(0)("Expiry")
                lStrikeRate = DR(0)("StrikeRate")
                sCPType = CStr(DR(0)("CPType"))
                Dim objOrdSender As New OrderSender
                objOrdSender.CreateAndSendFOOrder(0, sBuySell, sScrip, iQty, 0, 0, 0, 0, sExch, sInstrType, sInstrumentType, lExpiry, lStrikeRate, sCPType, (dPrice = 0), dPrice, dSLPrice, bIOC, Not (dSLPrice = 0), CInt(lScripCode), CStr(False), GlobalParam.MxLocalOrderID, True, False, False, 0, sALIASCode, False, sLocalOrderID)
            End If
            ' The placed order is also saved locally with status "P", Day validity and the same
            ' local ID that was sent.
            Module1.SavePlaceOrder1(GlobalParam.MxLocalOrderID, (dPrice = 0), Not (dSLPrice = 0), lScripCode, "P", sScrip, sBuySell, iQty, dPrice, dSLPrice, sInstrType, lDisQty, sExch, False, "D", sLocalOrderID, Custom.OrderValidity.Day, Module1.GetDate)
            Return ""

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return ex.ToString
        End Try

    End Function
#End Region

#Region "SendingRquestToServerforclientdata"
    ''' <summary>
    ''' Reloads one client's orders and trades. The client's rows are first removed from the order
    ''' history and equity trade tables, inside their own Try, so a failure there still lets the
    ''' requests go out. Requests follow the order equity orders, commodity orders, equity trades,
    ''' commodity trades, with short sleeps between them. Bulk requests skip the status messages.
    ''' </summary>
    Public Sub RequestForOrderAndTrade(ByVal sClientCode As String, Optional ByVal bIsBulkRequest As Boolean = False)
        Dim DR() As DataRow
        Dim iCount As Integer
        Dim sFilter As String
        Try
            Try
                sFilter = "ClientCode='" + sClientCode + "'"
                DR = GetDataRow(g_DSOrderHistory, sFilter)
                For iCount = 0 To DR.GetUpperBound(0)
                    g_DSOrderHistory.Tables(0).Rows.Remove(DR(iCount))
                Next
                ReDim DR(-1)
                DR = GetDataRow(g_DSTradesEquity, sFilter)
                For iCount = 0 To DR.GetUpperBound(0)
                    g_DSTradesEquity.Tables(0).Rows.Remove(DR(iCount))
                Next
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try

            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(-1)
            End If

            ' (True, True) starts the order-book wait sign before the order requests; the later
            ' (False, True) starts the trade-book one before the trade requests.
            CloseWaitSignForOdinBooks(True, True)

            Call WebSerMethod.SendOrderRequest(sClientCode, 0, 0)
            ' DoEvents lets the UI repaint and process pending messages between the blocking web
            ' calls.
            Application.DoEvents()
            If Not bIsBulkRequest Then
                frmMsg.WriteSys("Order request sent for equity", False, False)
            End If
            System.Threading.Thread.Sleep(200)
            Call WebSerMethod.SendOrderReportRequestForComm(sClientCode)
            Application.DoEvents()
            If Not bIsBulkRequest Then
                frmMsg.WriteSys("Order request sent for commodity", False, False)
            End If
            System.Threading.Thread.Sleep(200)
            CloseWaitSignForOdinBooks(False, True)
            Call WebSerMethod.SendTradeRequest(sClientCode, 0, 0)
            If Not bIsBulkRequest Then
                frmMsg.WriteSys("Trade request sent for equity", False, False)
            End If
            System.Threading.Thread.Sleep(100)
            Call WebSerMethod.SendTradeReportReqForComm(sClientCode)
            If Not bIsBulkRequest Then
                frmMsg.WriteSys("Trade request sent for commodity", False, False)
            End If
            System.Threading.Thread.Sleep(100)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
#End Region

#Region " RequestOrder for all client"
    ''' <summary>
    ''' After a Yes, clears the whole order history and equity trade tables, not just one client's
    ''' rows. It then requests orders and trades of all clients under the login's request code,
    ''' equity before commodity, with the same wait-sign sequence as RequestForOrderAndTrade.
    ''' </summary>
    Public Sub RequestOrderForAllClient()
        Dim iCount As Integer
        Dim sMessage As String = ""
        Try
            sMessage = "Are you sure, you want to download the detail of your all client." & vbNewLine & "This will take some time"
            If MsgBox(sMessage, vbYesNo + MsgBoxStyle.Information, "Message") = MsgBoxResult.Yes Then
                frmMsg.WriteSys("Sending request for all clients. Please wait", False, False)
                g_DSOrderHistory.Tables(0).Clear()
                CloseWaitSignForOdinBooks(True, True)
                Call WebSerMethod.GetAllClientOrderRequest(g_OrderRequestCode)
                System.Threading.Thread.Sleep(200)
                CloseWaitSignForOdinBooks(True, True)
                Call WebSerMethod.GetAllClientOrderRequestComm(g_OrderRequestCode)
                System.Threading.Thread.Sleep(200)
                g_DSTradesEquity.Tables(0).Clear()
                CloseWaitSignForOdinBooks(False, True)
                Call WebSerMethod.GetAllClinetTradeRequest(g_OrderRequestCode)
                System.Threading.Thread.Sleep(100)
                CloseWaitSignForOdinBooks(False, True)
                Call WebSerMethod.GetAllClinetTradeRequestComm(g_OrderRequestCode)
                frmMsg.WriteSys("Order & trade detail request for all clients is successfully send", False, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Check Terminal is lock or not"

    ''' <summary>
    ''' Returns whether the terminal is still locked after the user has had a chance to unlock it.
    ''' On Yes the unlock dialog is shown modally; the dialog is created once and then reused.
    ''' g_IsLock is read after the dialog closes, so True means the terminal stayed locked.
    ''' </summary>
    Public Function CheckTerminalLock() As Boolean
        Try
            If g_IsLock Then
                If (MsgBox("Please unlock your terminal", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "TraderTerminal") = MsgBoxResult.Yes) Then
                    If fLocked Is Nothing Then
                        fLocked = New frmUnlock
                    End If
                    fLocked.ShowDialog()
                End If
            End If
            Return g_IsLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return g_IsLock
        End Try
    End Function

#End Region

#Region "GridSetting"

    ''' <summary>
    ''' Resets a DataGridView to one row and no columns. It then applies a fixed look: no wrapping,
    ''' dark red headers, programmatic editing only, fixed 18-pixel rows, no row headers, and
    ''' anchoring on all sides at (5, 50).
    ''' </summary>
    Public Sub GridSetting(ByRef Grid As DataGridView)
        Try
            With Grid
                .RowCount = 1
                .ColumnCount = 0
                .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
                .DefaultCellStyle.WrapMode = DataGridViewTriState.False
                .ColumnHeadersDefaultCellStyle.BackColor = Color.DarkRed
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.White
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                .Anchor = AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Right + AnchorStyles.Left
                .RowTemplate.Height = 18
                .Left = 5
                .Top = 50
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Display Detail on Double Click from watch list"

    ' used for chart, and Market Depth

    Public Sub DisplayDetail(ByVal lScripCode As Long, ByVal sSymbol As String, ByVal Exch As Char, ByVal ExchType As Char)
        ' Opens the intraday chart and market depth for a scrip, then selects its row in every
        ' open MarketWatch. It needs both a scrip master row matching code, exchange and type and
        ' a broadcast snapshot; without either nothing opens. Exchange, type and full name come
        ' from the master row, and prices come from the snapshot.
        Dim oBcastData As BcastData
        Dim DR() As DataRow
        Dim Index As Integer = -1
        Dim sFilter As String = ""
        Try
            sFilter = "ScripCode='" & lScripCode & "' AND Exch='" & Exch & "' AND ExchType='" & ExchType & "'"
            DR = GetDataRow(g_DSScripMaster, sFilter)
            If (DR.GetUpperBound(0) < 0) Then Exit Sub
            Index = alBCastScripCodes.IndexOf(CStr(lScripCode) & CStr(Exch) & CStr(ExchType))
            If (Index < 0) Then Exit Sub 'No Rate from Server 
            oBcastData = alBCastdata.Item(Index)
            ' The chart gets the snapshot's close and open; the depth form gets the full quote,
            ' the on-top setting and the master's full name.
            OpenIntradayChart(False, lScripCode, sSymbol, oBcastData.Close, Trim(DR(0)("Exch")), Trim(DR(0)("ExchType")), oBcastData.Open)
            OpenMDepth(lScripCode, sSymbol, oBcastData.BidQty, oBcastData.BidRate, oBcastData.OffQty, oBcastData.OffRate, oBcastData.LastRate, oBcastData.LastQty, oBcastData.Time, oBcastData.Open, oBcastData.High, oBcastData.Close, oBcastData.Low, oBcastData.AvgRate, oBcastData.TotalBidQty, oBcastData.TotalOffQty, oBcastData.TotalQty, Trim(DR(0)("ExchType")), Trim(DR(0)("Exch")), GeneralSetting.MarketDepthOnTop, Trim(DR(0)("FullName")))
            Dim mForm As Form
            For Each mForm In frmMDI.MdiChildren
                If mForm.Name.ToUpper = "MarketWatch".ToUpper Then
                    Dim WO As MarketWatch
                    WO = mForm
                    ' m_ScripCodes1 holds codes as strings, so the Long is converted first; the
                    ' grid row set is the list index plus one.
                    Index = WO.m_ScripCodes1.IndexOf(CStr(lScripCode))
                    If Index >= 0 Then
                        WO.Grid.Row = Index + 1
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
#End Region

#Region "CheckValid Struct Function"

    ''' <summary>
    ''' Reads the message header. General errors, order errors and invalid-session replies go to the
    ''' receiver's handlers and return False. True means some other message code, and an exception
    ''' while reading also returns False.
    ''' </summary>
    Public Function CheckValidStruct(ByVal bytes() As Byte) As Boolean
        Dim Status As Custom.MSG_HEADER

        'Check if It is General Error
        Try
            Status = MyFunc.BuildStru(bytes, Status.GetType())
            If Status.MsgCd = Custom.MessageCodes.GeneralError Then
                Receiver.Handel_GeneralError(bytes)
                Return False
            End If
            'Check if it is Order Error
            If Status.MsgCd = Custom.MessageCodes.OrderError Then
                Receiver.Handel_OrderError(bytes)
                Return False
            End If
            'Printing Invalid Session 

            If Status.MsgCd = Custom.MessageCodes.InvalidSession Then
                Receiver.Handel_InvalidSession(bytes)
                Return False
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

#End Region

#Region " IsPasswordValid Function"
    ''' <summary>
    ''' Checks the old, new and confirm password boxes in a fixed order and stops at the first
    ''' failure with a message. Rules: no box blank, new equals confirm, 8 to 12 characters, old
    ''' matches the stored password when one exists, new differs from the request code and from old,
    ''' at least one digit and one letter, no spaces, no special first character, no apostrophe.
    ''' Example: "Abc12345" passes, and "#abc1234" fails on its first character.
    ''' </summary>
    Public Function IsPasswordValid(ByRef txtOldPassword1 As QUAVOTRA, ByRef txtNewPassword1 As QUAVOTRA, ByRef txtconfirmPassword1 As QUAVOTRA) As Boolean

#Region " Declarations"
        Dim sStrength As String
        Dim sConfirmStrength As String
        Dim sPassword2 As String
        Dim iAlpha As Short = 0                     'Count of Alphabets
        Dim iNumeric As Int16 = 0                   'Count of Numerics
        Dim iTime As Int16                          'Time elapsed for network transmission
        Dim iMaxLength As Integer                   'Must <= to Database Creation
        Dim iMinLength As Integer                   'Must be >= to original password type
        Dim iMinNumeric As Integer                  'Min no of numerics must be present
        Dim iMinAlpha As Integer                    'Min no of alpha chars must be present
        Dim bDateInPFound As Boolean                'True if Date present in password
        Dim bNameInPFound As Boolean                'True if Name present in password
        Dim iSpace As Int16 = 0                     'No of Spaces
        Dim iSpChar As Int16 = 0                    'No of Special characters
        Dim bSpacesAllowed As Boolean               'Flag for Space allowed or Not
        Dim bFirstSpChar As Boolean
        Dim bFirstSpCharAllowed As Boolean          'Flag for fist character Allowed as special char or not
        Dim Counter As Integer

#End Region

#Region "Variables initializations"

        '9.4.0    
        iMaxLength = 12
        iMinLength = 8
        iMinAlpha = 1
        iMinNumeric = 1
        bSpacesAllowed = False
        bFirstSpCharAllowed = False
#End Region

#Region "Validations"

        Try
            ' All three values are trimmed, so leading and trailing spaces never count towards the
            ' length or the space rule.
            sConfirmStrength = Trim(txtOldPassword1.Text)
            sStrength = Trim(txtNewPassword1.Text)
            sPassword2 = Trim(txtconfirmPassword1.Text)
            If sConfirmStrength = "" Then
                MsgBox("Old password cannot be blank", MsgBoxStyle.Information, "Message")
                txtOldPassword1.Focus()
                Return False
            End If

            If sStrength = "" Then
                MsgBox("New password cannot be blankk", MsgBoxStyle.Information, "Message")
                txtNewPassword1.Focus()
                Return False
            End If

            If sPassword2 = "" Then
                MsgBox("Confirm password cannot be blank", MsgBoxStyle.Information, "Message")
                txtconfirmPassword1.Focus()
                Return False
            End If

            If (sStrength) <> (sPassword2) Then
                MsgBox("New password and confirm password should be same", MsgBoxStyle.Information, "Message")
                Return False
            End If
            If sStrength.Length < iMinLength Or sStrength.Length > iMaxLength Then
                MsgBox("Password should be minimum " & iMinLength & " and maximum " & iMaxLength & " character long", MsgBoxStyle.Information, "Message")
                Return False
            End If

            ' When no password is stored (empty), the old-password comparison is skipped.
            If sConfirmStrength <> GlobalParam.PassWord And (GlobalParam.PassWord <> "") Then
                MsgBox("Your old password is not valid", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If

            If sStrength = Trim(g_OrderRequestCode) Then
                MsgBox("Your new password cannot be same as client ID", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If


            If (sStrength = sConfirmStrength) Then
                MsgBox("Your new password and old password cannot be the same", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If


            ' Classifies each character: IsNumeric first, then A-Z after UCase, then whitespace,
            ' and anything else as special. A special character sets bFirstSpChar only at position
            ' 0.
            For Counter = 0 To sStrength.Length - 1
                If (IsNumeric(sStrength.Substring(Counter, 1))) Then
                    iNumeric = iNumeric + 1
                ElseIf (UCase(sStrength.Substring(Counter, 1)) >= "A" And UCase(sStrength.Substring(Counter, 1)) <= "Z") Then
                    iAlpha = iAlpha + 1
                ElseIf (Trim(sStrength.Substring(Counter, 1)) = "") Then
                    iSpace = iSpace + 1
                Else
                    iSpChar = iSpChar + 1
                    If (Not bFirstSpChar) Then
                        If (Counter = 0) Then
                            bFirstSpChar = True
                        End If
                    End If
                End If
            Next

            If (iNumeric < iMinNumeric) Or (iAlpha < iMinAlpha) Then
                MsgBox("Password should have at least 1 digit and 1 character", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If

            If (iSpace > 0) And (Not bSpacesAllowed) Then
                MsgBox("Spaces are not allowed", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If

            If (bFirstSpChar) And (Not bFirstSpCharAllowed) Then
                MsgBox("First character should not be special character", MsgBoxStyle.Exclamation, "Message")
                Return False
            End If
            'WOrkaround for btnTwst error
            If Trim(sStrength).IndexOf("'") >= 0 Then
                MsgBox("Special character (') is not allowed")
                Return False
            End If
#End Region
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

#End Region

#Region "URL Decode Encode Funtion"

    ''' <summary>
    ''' Rotates each letter or digit by 13 places within a 62-character alphabet (A-Z, a-z, 0-9);
    ''' other characters pass unchanged. sMap64 is sMap started at its 14th character and wrapped
    ''' around, so position p maps to position p+13. Examples: A becomes N, Z becomes m, and 9
    ''' becomes M. DecodeURL applies the reverse lookup.
    ''' </summary>
    Public Function EncodeURL(ByVal sIn As String) As String
        Dim sOut As String = ""
        Dim sMap As String = ""
        Dim sMap64 As String = ""
        Dim iCount As Integer

        For iCount = 0 To 25                     'Alpha (A-Z)
            sMap = sMap & Chr(65 + iCount)
        Next
        For iCount = 0 To 25                     'Alpha (a-z)
            sMap = sMap & Chr(97 + iCount)
        Next
        For iCount = 0 To 9                      'Numerics (0-9)
            sMap = sMap & CStr(iCount)
        Next
        sMap64 = Mid$(sMap, 14, Len(sMap) - 13) & sMap.Substring(0, 13)

        For iCount = 1 To Len(sIn)
            Dim iPos As Integer = InStr(sMap, Mid$(sIn, iCount, 1), CompareMethod.Binary)
            If iPos = 0 Then
                sOut = sOut & Mid$(sIn, iCount, 1)
            Else
                sOut = sOut & Mid$(sMap64, iPos, 1)
            End If
        Next
        Return sOut
    End Function
    ''' <summary>
    ''' Reverse of EncodeURL: each character is found in the rotated alphabet and replaced by the
    ''' character at the same position in the plain one, so N goes back to A. The argument is an
    ''' Object and is converted with CStr for each character.
    ''' </summary>
    Public Function DecodeURL(ByVal sIn As Object) As String
        Dim sOut As String = ""
        Dim sMap As String = ""
        Dim sMap64 As String = ""
        Dim iCount As Integer


        For iCount = 0 To 25                     'Alpha (A-Z)
            sMap = sMap & Chr(65 + iCount)
        Next
        For iCount = 0 To 25                     'Alpha (a-z)
            sMap = sMap & Chr(97 + iCount)
        Next
        For iCount = 0 To 9                      'Numerics (0-9)
            sMap = sMap & CStr(iCount)
        Next
        sMap64 = Mid$(sMap, 14, Len(sMap) - 13) & sMap.Substring(0, 13)

        For iCount = 1 To Len(sIn)
            Dim iPos As Integer = InStr(sMap64, Mid$(CStr(sIn), iCount, 1), CompareMethod.Binary)
            If iPos = 0 Then
                sOut = sOut & Mid$(CStr(sIn), iCount, 1)
            Else
                sOut = sOut & Mid$(sMap, iPos, 1)
            End If
        Next
        Return sOut
    End Function
    ''' <summary>
    ''' Standard base64 decoding with the A-Z a-z 0-9 + / alphabet. Each full group of four
    ''' characters builds a 24-bit value from four 6-bit parts (weights 262144, 4096, 64 and 1) and
    ''' yields three characters. A tail of 2 or 3 characters is decoded separately, and its final
    ''' character is dropped when its value is 0.
    ''' </summary>
    Public Function Decode64(ByVal Mapped64) As String
        Dim DecMap As String
        Dim iCount
        Try
            '9.8
            Dim iLongNum
            ' After this loop iCount is one past the last full group, which is where the Select
            ' below reads the leftover characters.
            For iCount = 1 To (Len(Mapped64) \ 4) * 4 Step 4
                iLongNum = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount, 1), CompareMethod.Binary) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 1, 1), CompareMethod.Binary) - 1) * 4096 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 2, 1), CompareMethod.Binary) - 1) * 64 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 3, 1), CompareMethod.Binary) - 1)

                ' Splits the 24-bit value into three 8-bit characters: the high byte by \ 65536,
                ' the middle byte by masking with 65280 and dividing by 256, and the low byte by
                ' masking with 255.
                DecMap = DecMap & Chr((iLongNum \ 65536)) & Chr((iLongNum And 65280) \ 256) & Chr((iLongNum And 255))
            Next iCount

            Select Case Len(Mapped64) Mod 4
                Case 1
                    iLongNum = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount, 1), CompareMethod.Binary) - 1) * 262144
                    DecMap = DecMap & Chr((iLongNum \ 65536))
                Case 2
                    iLongNum = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount, 1), CompareMethod.Binary) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 1, 1), CompareMethod.Binary) - 1) * 4096
                    DecMap = DecMap & Chr((iLongNum \ 65536))
                    If (iLongNum And 65280) \ 256 > 0 Then
                        DecMap = DecMap & Chr((iLongNum And 65280) \ 256)
                    End If
                Case 3
                    iLongNum = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount, 1), CompareMethod.Binary) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 1, 1), CompareMethod.Binary) - 1) * 4096 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid$(CStr(Mapped64), iCount + 2, 1), CompareMethod.Binary) - 1) * 64
                    DecMap = DecMap & Chr((iLongNum \ 65536)) & Chr((iLongNum And 65280) \ 256)
                    If (iLongNum And 255) > 0 Then
                        DecMap = DecMap & Chr((iLongNum And 255))
                    End If
            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        Return DecMap

    End Function
    ''' <summary>
    ''' Standard base64 encoding of character codes without '=' padding. Each three characters
    ''' become four output characters; two leftover characters become three, and one leftover
    ''' becomes two. Example: "Ma" gives 77*65536 + 97*256 = 5071104, whose 6-bit groups 19, 22 and
    ''' 4 give "TWE".
    ''' </summary>
    Public Function Encode64(ByVal Text As String) As String
        Dim DecMap As String
        Dim i
        Dim Num
        Try
            '9.8
            For i = 1 To (Len(Text) \ 3) * 3 Step 3
                Num = Asc(Mid$(Text, i, 1)) * 65536 + Asc(Mid$(Text, i + 1, 1)) * 256L + Asc(Mid$(Text, i + 2, 1))
                ' The masks 258048, 4032 and 63 pick out the second, third and fourth 6-bit
                ' groups; the +1 turns each group into a Mid position.
                DecMap = DecMap & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (Num \ 262144 + 1), 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (Num And 258048) \ 4096 + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (Num And 4032) \ 64 + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((Num And 63) + 1), 1)
            Next i

            ' i is one past the last full group here, so it points at the leftover characters.
            Select Case Len(Text) Mod 3
                Case 1
                    Num = Asc(Mid$(Text, i, 1)) * 65536
                    DecMap = DecMap & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (Num \ 262144 + 1), 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((Num And 258048) \ 4096 + 1), 1)
                Case 2
                    Num = Asc(Mid$(Text, i, 1)) * 65536 + Asc(Mid$(Text, i + 1, 1)) * 256L
                    DecMap = DecMap & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (Num \ 262144 + 1), 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((Num And 258048) \ 4096 + 1), 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((Num And 4032) \ 64 + 1), 1)
            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        Return DecMap

    End Function
#End Region

#Region "Create Chart"
    ''' <summary>
    ''' Decodes an intraday tick reply: a MSG_HEADER2 holding the record count, followed by that
    ''' many Tick_Data records. It builds the intraday array and a tick list and finds the price and
    ''' quantity extremes. It then appends ticks collected after the request, caches the array per
    ''' token, and pushes it to matching chart and tick-list windows. MarketWatch windows charting
    ''' the token get the raw bytes instead.
    ''' </summary>
    Public Sub CreateChart1(ByVal BytesReq() As Byte)
        Dim Bytes(), MsgBytes() As Byte
        Dim tickForm As MyChart.frmTickList, Iteam As ListViewItem
        Dim High As Double, iCount As Integer, Low As Double, LTVMax As Double, LTVmin As Double
        Dim Status As Custom.MSG_HEADER2
        Dim newTick As Custom.Tick_Data
        Dim iPostion As Integer, TickToken As Integer, iIntradayLength As Integer
        Dim newIntraday() As frmChart.Intraday
        Dim F As System.Windows.Forms.Form, ChForm As MyChart.frmChart, objChart As MyChart.frmChart, tmpForm As MyChart.frmTickList
        Dim lRef As Long, sSymbol As String
        Dim boldFont As New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)

        Try        'Tick data


            tickForm = New MyChart.frmTickList
            High = 0 : Low = 0 : LTVMax = 0 : LTVmin = 0
            Status = MyFunc.BuildStru(BytesReq, Status.GetType())
            iIntradayLength = Marshal.SizeOf(Status)
            ' Bytes holds everything after the header; the ReDim makes it one element longer than
            ' the data copied, so it ends in a zero byte.
            ReDim Bytes(BytesReq.Length - iIntradayLength)
            Array.Copy(BytesReq, iIntradayLength, Bytes, 0, BytesReq.Length - iIntradayLength)
            ReDim MsgBytes(Bytes.Length)
            MsgBytes = Bytes
            frmMsg.WriteSys("Chart Data Complete", False, False)
            Application.DoEvents()
            ReDim newIntraday(Status.NoOfRecords - 1)
            tickForm.ListView1.Clear()

            tickForm.ListView1.Columns.Add("Date", 150, HorizontalAlignment.Left)
            tickForm.ListView1.Columns.Add("LastRate", 84, HorizontalAlignment.Right)
            tickForm.ListView1.Columns.Add("LastQty", 83, HorizontalAlignment.Right)

            tickForm.ListView1.Items.Add("Date")
            tickForm.ListView1.Items.Item(0).SubItems.Add("Rate")
            tickForm.ListView1.Items.Item(0).SubItems.Add("Qty")
            tickForm.ListView1.Items.Item(0).BackColor = clrDARKRED
            tickForm.ListView1.Items.Item(0).Font = boldFont

            ' Each pass builds one record from the front of MsgBytes, then copies the remaining
            ' bytes into a new MsgBytes that starts after the records read so far.
            For iCount = 0 To Status.NoOfRecords - 1
                newTick = MyFunc.BuildStru(MsgBytes, newTick.GetType())
                iPostion = iPostion + Marshal.SizeOf(newTick)
                ReDim MsgBytes(Bytes.Length - iPostion)
                Array.Copy(Bytes, iPostion, MsgBytes, 0, Bytes.Length - iPostion)
                ' Prices arrive in hundredths, so a LastRate of 12345 gives an LTP of 123.45.
                newIntraday(iCount).High = newTick.High / 100
                newIntraday(iCount).Low = newTick.Low / 100
                newIntraday(iCount).LTP = newTick.LastRate / 100
                newIntraday(iCount).LTV = newTick.LastQty
                newIntraday(iCount).mDateTime = Format(MyFunc.SecondsFrom1980ToDt(newTick.LastTime), "hh:mm:ss tt")
                ' Rows are inserted at index 1, just under the header row, so the list shows the
                ' last record on top.
                tickForm.ListView1.Items.Insert(1, newIntraday(iCount).mDateTime)
                tickForm.ListView1.Items.Item(1).SubItems.Add(Format(newIntraday(iCount).LTP, "0.00"))
                tickForm.ListView1.Items.Item(1).SubItems.Add(newIntraday(iCount).LTV)

                ' 0 serves as "not set yet" for Low and LTVmin, so the first record seeds them.
                If newIntraday(iCount).LTP < Low Or Low = 0 Then Low = newIntraday(iCount).LTP
                If newIntraday(iCount).LTP > High Then High = newIntraday(iCount).LTP


                If newIntraday(iCount).LTV > LTVMax Then LTVMax = newIntraday(iCount).LTV
                If newIntraday(iCount).LTV < LTVmin Or LTVmin = 0 Then LTVmin = newIntraday(iCount).LTV
            Next
            For Each F In frmMDI.MdiChildren
                If F.Name.ToUpper = "MarketWatch".ToUpper Then
                    Dim WO As MarketWatch
                    WO = F
                    ' newTick here is the last record read, so its token identifies the reply.
                    If WO.m_ChartToken = newTick.Token Then
                        WO.FillNewChart(BytesReq)
                    End If

                End If
            Next
            TickToken = newTick.Token

            Dim strPrevTickData() As String

            ' g_AfterReqCurrentChartTick is read as comma-separated groups of five fields: time,
            ' LTP, LTV, High, Low. Each group is appended after the server records, and a trailing
            ' incomplete group is skipped. High and Low were computed before this step, so
            ' appended ticks do not change them.
            If (g_ChartTotScripCode.IndexOf(TickToken) >= 0 AndAlso g_AfterReqCurrentChartTick.Length > 2) Then
                strPrevTickData = Split(g_AfterReqCurrentChartTick, ",")
                For iCount = 0 To strPrevTickData.GetUpperBound(0) Step 5
                    If (strPrevTickData.GetUpperBound(0) < (iCount + 4)) Then Exit For
                    ReDim Preserve newIntraday(newIntraday.GetUpperBound(0) + 1)
                    newIntraday(newIntraday.GetUpperBound(0)).mDateTime = strPrevTickData(iCount)
                    newIntraday(newIntraday.GetUpperBound(0)).LTP = CSng(strPrevTickData(iCount + 1))
                    newIntraday(newIntraday.GetUpperBound(0)).LTV = CLng(strPrevTickData(iCount + 2))
                    newIntraday(newIntraday.GetUpperBound(0)).High = CSng(strPrevTickData(iCount + 3))
                    newIntraday(newIntraday.GetUpperBound(0)).Low = CSng(strPrevTickData(iCount + 4))
                    tickForm.ListView1.Items.Insert(1, newIntraday(newIntraday.GetUpperBound(0)).mDateTime)
                    tickForm.ListView1.Items.Item(1).SubItems.Add(Format(newIntraday(newIntraday.GetUpperBound(0)).LTP, "0.00"))
                    tickForm.ListView1.Items.Item(1).SubItems.Add(newIntraday(newIntraday.GetUpperBound(0)).LTV)
                Next
            End If
            ' The cache is two parallel lists. An existing entry for the token is kept as it is,
            ' so a later reply does not replace the cached array.
            lRef = g_ChatScripCode.IndexOf(CStr(TickToken))
            If lRef < 0 Then
                lRef = g_ChatScripCode.Add(CStr(TickToken))
                g_ChatScripDetail.Add(newIntraday)
            End If
            For Each F In frmMDI.MdiChildren
                If F.Name.ToUpper = "frmChart".ToUpper Then
                    objChart = F
                    ' Only intraday charts (ChartType 1) for this token are refreshed;
                    ' previous-day charts are updated by CreatePreviousChart1.
                    If objChart.ScripToken = TickToken And objChart.ChartType = 1 Then
                        sSymbol = objChart.Symbol
                        objChart.OpenChartIntraDayNew(TickToken, sSymbol, newIntraday, tickForm, High, Low, LTVMax, LTVmin, 1)
                    End If
                ElseIf F.Name.ToUpper = "frmTickList".ToUpper Then
                    tmpForm = F
                    If tmpForm.Token = TickToken Then
                        sSymbol = tmpForm.Text
                        frmMDI.FullUpdateTickList(tmpForm, TickToken, sSymbol, newIntraday)
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
#End Region

#Region "CALLED IN FORM LOAD name=lastActivechart "
    ''' <summary>
    ''' Moves the active chart form to the end of its list: historical charts (ChartType 0) in
    ''' ActiveHisChartList, all others in ActiveChartList. The last element of ActiveChartList is
    ''' therefore the most recently activated intraday chart, which ScripRequestOnReConnect relies
    ''' on.
    ''' </summary>
    Public Sub lastActivechart()
        Dim chartForm As frmChart
        Dim iPostion As Short, newform As frmChart
        Try
            ' When no MDI child is active, ActiveMdiChild is Nothing; the access then throws and
            ' is only logged.
            If frmMDI.ActiveMdiChild.Name.ToUpper = "frmChart".ToUpper Then
                chartForm = frmMDI.ActiveMdiChild
                If chartForm.ChartType = 0 Then
                    iPostion = frmChart.ActiveHisChartList.IndexOf(frmMDI.ActiveMdiChild)
                    If iPostion >= 0 Then
                        newform = frmChart.ActiveHisChartList.Item(iPostion)
                        frmChart.ActiveHisChartList.RemoveAt(iPostion)
                        frmChart.ActiveHisChartList.Add(newform)
                    End If
                Else
                    iPostion = frmChart.ActiveChartList.IndexOf(frmMDI.ActiveMdiChild)
                    If iPostion >= 0 Then
                        newform = frmChart.ActiveChartList.Item(iPostion)
                        frmChart.ActiveChartList.RemoveAt(iPostion)
                        frmChart.ActiveChartList.Add(newform)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "CALLED IN ONconnect"
    ''' <summary>
    ''' Runs after a broadcast connect and re-issues data requests for the MDI children: rates and
    ''' previous-day scrips for each MarketWatch, the best-bid/OI request for each market depth
    ''' form, and one fresh intraday chart request. It returns at once when the server is not
    ''' connected.
    ''' </summary>
    Public Sub ScripRequestOnReConnect()
        Dim wo As New MarketWatch, DR() As DataRow, lScripCode As Long, Scrips As String
        Dim sFilter As String, childForm As Form, iFlag As Boolean, sSymbol As String
        Dim objChart As MyChart.frmChart

        Scrips = ""
        iFlag = False
        Try
            If Not TCPWraper.IsServerConnected Then Exit Sub
            For Each childForm In frmMDI.MdiChildren
                If childForm.Name.ToUpper = "MarketWatch".ToUpper Then
                    wo = childForm
                    Scrips = wo.GetExistingScrip(wo.m_ScripCodes1)
                    ' A watch with no scrips is skipped before the master lookup, because its IN
                    ' list would be empty.
                    If Scrips.Length = 0 Then Continue For
                    DR = GetDataRow(g_DSScripMaster, "ScripCode in (" & Scrips & ")")
                    If DR.GetLowerBound(0) >= 0 Then
                        wo.RequestForRate(DR, False)
                        wo.RequestForPreScrip()
                    End If
                ElseIf childForm.Name.ToUpper = "frmmarketdepth".ToUpper Then ' FOR OI when Marketdepth opened 
                    Dim frm As frmMarketDepth
                    frm = childForm
                    frm.BestBid_OI_Req()
                ElseIf childForm.Name.ToUpper = "frmChart".ToUpper Then
                    ' iFlag limits the chart request to one. The request uses the most recently
                    ' activated chart from ActiveChartList, not the child being visited.
                    If iFlag Then Continue For
                    Dim sFilter1 As String, DR1() As DataRow
                    sSymbol = ""
                    sFilter1 = ""
                    objChart = frmChart.ActiveChartList.Item(frmChart.ActiveChartList.Count - 1)
                    lScripCode = objChart.ScripToken
                    sFilter1 = "ScripCode=" & lScripCode
                    DR1 = GetDataRow(g_DSScripMaster, sFilter1)
                    ' A chart whose scrip is not in the master is skipped, and the MDI children
                    ' after it are still re-requested.
                    If (DR1.GetUpperBound(0) < 0) Then Continue For
                    iFlag = True
                    sSymbol = objChart.Symbol
                    ' The chart is cleared and reopened empty before the request goes out, and
                    ' CreateChart1 fills it when the reply arrives.
                    objChart.ClearChart()
                    objChart.OpenChartIntraday(lScripCode, sSymbol, "", 1)
                    Call SendIntradayChartDataRequest(lScripCode, sSymbol, Trim(DR1(0)("Exch")), Trim(DR1(0)("ExchType")))
                End If
                ' A 10 ms pause after each child spaces out the requests.
                System.Threading.Thread.Sleep(10)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Create Previous Chart"
    ''' <summary>
    ''' Decodes a previous-day reply the same way as CreateChart1, after CheckValidStruct has
    ''' checked the header. This header also carries ForDay, PreviousClose and OpenRate. The array
    ''' is cached once per "token,ForDay" key such as "1234,2". It is then sent to ChartType 2
    ''' charts showing that day, whose previous close and open are first set from the header values
    ''' divided by 100.
    ''' </summary>
    Public Sub CreatePreviousChart1(ByVal BytesReq() As Byte)
        Dim Bytes(), MsgBytes() As Byte
        Dim tickForm As MyChart.frmTickList, Iteam As ListViewItem
        Dim High As Double, iCount As Integer, Low As Double, LTVMax As Double, LTVmin As Double
        Dim Status As Custom.Previous_Tick_Data
        Dim newTick As Custom.Tick_Data
        Dim iPostion As Integer, TickToken As Integer, iIntradayLength As Integer
        Dim newIntraday() As frmChart.Intraday
        Dim ChForm As MyChart.frmChart, lRef As Long, sSymbol As String, mdiChild As System.Windows.Forms.Form
        Dim boldFont As New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)

        'Tick data
        Try
            tickForm = New MyChart.frmTickList
            High = 0 : Low = 0 : LTVMax = 0 : LTVmin = 0
            If BytesReq Is Nothing Then Exit Sub
            If Not CheckValidStruct(BytesReq) Then Exit Sub
            Status = MyFunc.BuildStru(BytesReq, Status.GetType())
            iIntradayLength = Marshal.SizeOf(Status)
            ReDim Bytes(BytesReq.Length - iIntradayLength)
            Array.Copy(BytesReq, iIntradayLength, Bytes, 0, BytesReq.Length - iIntradayLength)
            ReDim MsgBytes(Bytes.Length)
            MsgBytes = Bytes
            frmMsg.WriteSys("Chart Data Complete", False, False)
            Application.DoEvents()
            ReDim newIntraday(Status.NoOfRecords - 1)
            tickForm.ListView1.Clear()

            tickForm.ListView1.Columns.Add("Date", 150, HorizontalAlignment.Left)
            tickForm.ListView1.Columns.Add("LastRate", 84, HorizontalAlignment.Right)
            tickForm.ListView1.Columns.Add("LastQty", 83, HorizontalAlignment.Right)

            tickForm.ListView1.Items.Add("Date")
            tickForm.ListView1.Items.Item(0).SubItems.Add("Rate")
            tickForm.ListView1.Items.Item(0).SubItems.Add("Qty")
            tickForm.ListView1.Items.Item(0).BackColor = clrDARKRED
            tickForm.ListView1.Items.Item(0).Font = boldFont

            For iCount = 0 To Status.NoOfRecords - 1
                newTick = MyFunc.BuildStru(MsgBytes, newTick.GetType())
                iPostion = iPostion + Marshal.SizeOf(newTick)
                ReDim MsgBytes(Bytes.Length - iPostion)
                Array.Copy(Bytes, iPostion, MsgBytes, 0, Bytes.Length - iPostion)
                ' As in CreateChart1, High, Low and LastRate arrive in hundredths.
                newIntraday(iCount).High = newTick.High / 100
                newIntraday(iCount).Low = newTick.Low / 100
                newIntraday(iCount).LTP = newTick.LastRate / 100
                newIntraday(iCount).LTV = newTick.LastQty
                newIntraday(iCount).mDateTime = Format(MyFunc.SecondsFrom1980ToDt(newTick.LastTime), "hh:mm:ss tt")
                tickForm.ListView1.Items.Insert(1, newIntraday(iCount).mDateTime)
                tickForm.ListView1.Items.Item(1).SubItems.Add(Format(newIntraday(iCount).LTP, "0.00"))
                tickForm.ListView1.Items.Item(1).SubItems.Add(newIntraday(iCount).LTV)

                If newIntraday(iCount).LTP < Low Or Low = 0 Then Low = newIntraday(iCount).LTP
                If newIntraday(iCount).LTP > High Then High = newIntraday(iCount).LTP


                If newIntraday(iCount).LTV > LTVMax Then LTVMax = newIntraday(iCount).LTV
                If newIntraday(iCount).LTV < LTVmin Or LTVmin = 0 Then LTVmin = newIntraday(iCount).LTV
            Next
            TickToken = newTick.Token

            ' The cache key includes the day, so different previous days of one scrip are cached
            ' separately.
            lRef = g_PreChartScripCode.IndexOf(CStr(TickToken) & "," & CStr(Status.ForDay))
            If lRef < 0 Then
                lRef = g_PreChartScripCode.Add(CStr(TickToken) & "," & CStr(Status.ForDay))
                g_preChartDetail.Add(newIntraday)
            End If

            For Each mdiChild In frmMDI.MdiChildren
                If mdiChild.Name.ToUpper = "frmChart".ToUpper Then
                    ChForm = mdiChild
                    If ChForm.ScripToken = TickToken And ChForm.ChartType = 2 And ChForm.PreviousDayValue = Status.ForDay Then
                        sSymbol = ChForm.Symbol
                        ChForm.UpdatePClose(Status.PreviousClose / 100)
                        ChForm.UpdateOpenRate(Status.OpenRate / 100)
                        ChForm.OpenChartIntraDayNew(TickToken, sSymbol, newIntraday, tickForm, High, Low, LTVMax, LTVmin, 2)
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
#End Region

#Region "Display Binding Window"
    ''' <summary>
    ''' Builds and shows a modal dialog for machine binding, with the bind option checked at start.
    ''' The radio buttons are named A1, A2 and A3 because Ok finds them by those names, so renaming
    ''' them breaks the lookup. The no-restriction option is shown only when iFirstTime is True.
    ''' Client type 1 also gets the note label and a larger dialog.
    ''' </summary>
    Public Sub DisplayBindingWindow(ByVal iFirstTime As Boolean)
        Try
            Dim optNoBind As New System.Windows.Forms.RadioButton
            Dim optBind As New System.Windows.Forms.RadioButton
            Dim optTwoMachines As New System.Windows.Forms.RadioButton
            Dim lblText As New System.Windows.Forms.Label
            Dim OkB As New System.Windows.Forms.Button
            Dim frm As New System.Windows.Forms.Form
            Dim iTemp As Short = 5
            optNoBind.Name = "A1"
            optBind.Name = "A2"
            optTwoMachines.Name = "A3"
            frm.Controls.Add(optNoBind)
            frm.Controls.Add(optBind)
            frm.Controls.Add(optTwoMachines)
            frm.Controls.Add(lblText)
            frm.Controls.Add(OkB)
            frm.AcceptButton = OkB
            frm.ShowInTaskbar = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            optNoBind.BackColor = Color.Transparent
            optBind.BackColor = Color.Transparent
            optTwoMachines.BackColor = Color.Transparent
            lblText.BackColor = Color.Transparent
            optNoBind.AutoSize = True
            optBind.AutoSize = True
            optTwoMachines.AutoSize = True
            lblText.AutoSize = True
            frm.Text = "Bind"
            frm.MaximizeBox = False
            frm.MinimizeBox = False
            optNoBind.Text = "Do not restrict my ID to this machine"
            optBind.Text = "Restrict my ID to this machine (Bind)"

            optBind.Checked = True

            optTwoMachines.Text = "Allow me to login from two different machines."
            optTwoMachines.Text = optTwoMachines.Text & vbNewLine & "(After selecting this option the next machine you login from will become your second "
            optTwoMachines.Text = optTwoMachines.Text & vbNewLine & "bound machine. Login from more than two machines is not allowed.)"

            lblText.Text = "Note: If you want to use Trader Terminal from any where other than you selected machines than you may use same login"
            lblText.Text = lblText.Text & vbNewLine & "        and password through our browser software by just login on www.brokerportal.example."
            OkB.Name = "OK"
            OkB.Text = "&OK"
            optNoBind.Left = 10
            optNoBind.Top = 25
            ' When the first option is hidden, iTemp stays 5, so the bind option moves up to top 8
            ' and takes its place.
            If Not iFirstTime Then
                optNoBind.Visible = False
            Else
                iTemp = optNoBind.Height + optNoBind.Top
            End If

            optBind.Left = optNoBind.Left
            optBind.Top = iTemp + 3

            optTwoMachines.Left = optBind.Left
            optTwoMachines.Top = optBind.Height + optBind.Top + 3
            If GlobalParam.iClientType = 1 Then
                lblText.Left = optTwoMachines.Left
                lblText.Top = optTwoMachines.Height + optTwoMachines.Top + 5
                OkB.Top = lblText.Top + lblText.Height + 8
                frm.Height = 180 + 30
                frm.Width = 600
            Else
                lblText.Visible = False
                OkB.Top = optTwoMachines.Top + optTwoMachines.Height + 8
                frm.Height = 180
                frm.Width = 500
            End If

            AddHandler OkB.Click, AddressOf Ok

            frm.StartPosition = FormStartPosition.CenterScreen
            ' frm.Width is final by this point, so OK is centered on the dialog's actual width.
            OkB.Left = frm.Width / 2 - OkB.Width / 2

            ' Ok closes the form; ShowDialog then returns, and the form is closed and disposed
            ' here.
            frm.ShowDialog()

            frm.Close()
            frm.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Applies the binding choice. Bind sets the allowed-machine count to 1 and two-machines sets
    ''' it to 2, each sent to the server unless it already has that value, in which case the form
    ''' just closes. For either choice the on/off requests are sent with (1, 1), and for bind also
    ''' with (0, 2). The no-restriction choice sends nothing and only closes the form.
    ''' </summary>
    Private Sub Ok(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim optNoBind As RadioButton
            Dim optBind As RadioButton
            Dim optTwoMachines As RadioButton
            Dim bMsg As Boolean = False
            Dim B As Button
            Dim frm As Form
            B = CType(sender, Button)
            ' The OK button sits directly on the form, so its Parent is the dialog that holds the
            ' radio buttons.
            frm = B.Parent
            optNoBind = CType(frm.Controls("A1"), RadioButton)
            optBind = CType(frm.Controls("A2"), RadioButton)
            optTwoMachines = CType(frm.Controls("A3"), RadioButton)
            If optBind.Checked Then
                bMsg = True
                If GlobalParam.iPLMsAllowed = 1 Then
                    frm.Close()
                    Exit Sub
                Else
                    GlobalParam.iPLMsAllowed = 1
                    Call WebSerMethod.setPLMsAllowed(g_OrderRequestCode, 1)
                End If

            ElseIf optTwoMachines.Checked Then
                bMsg = True
                If GlobalParam.iPLMsAllowed = 2 Then
                    frm.Close()
                    Exit Sub
                Else
                    GlobalParam.iPLMsAllowed = 2
                    Call WebSerMethod.setPLMsAllowed(g_OrderRequestCode, 2)
                End If

            End If
            If Not optNoBind.Checked Then
                Call WebSerMethod.SetPLMONOFFReq(1, 1)
                Call WebSerMethod.SetBindingONOFFReq(1, 1)
                If optBind.Checked Then
                    Call WebSerMethod.SetPLMONOFFReq(0, 2)
                    Call WebSerMethod.SetBindingONOFFReq(0, 2)
                End If
                GlobalParam.iPLMDefined = 1
                GlobalParam.iPLM = 1
                GlobalParam.iIDBound = 1
            End If

            If bMsg Then
                MsgBox("To remove the binding from this machine, Please go to tools menu > Remove binding option before you exit from this terminal", MsgBoxStyle.Information, "Message")
            End If
            frm.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "LOADING DEFAULT COLOR OF ORDER_REPORT"
    ''' <summary>
    ''' Builds the default order report colors as two parallel arrays of 12 entries: the upper-cased
    ''' RowStatus(i) pairs with RowColor(i). Confirmed orders are split by side with a B or S
    ''' suffix, blue for buy and red for sell.
    ''' </summary>
    Public Function DefultSettingForOrdRepColor() As OrdReportColorSetting
        Dim p_oOrderColor As New OrdReportColorSetting
        Try
            ' Both arrays are sized 0..11; any new status must be added to both at the same index.
            ReDim p_oOrderColor.RowStatus(11)
            ReDim p_oOrderColor.RowColor(11)
            p_oOrderColor.RowStatus(0) = OrdStatusSent25p.ToUpper
            p_oOrderColor.RowStatus(1) = OrdStatusRecvBy5p.ToUpper
            p_oOrderColor.RowStatus(2) = OrdStatusRejBy5p.ToUpper
            p_oOrderColor.RowStatus(3) = OrdStatusPrepforExch.ToUpper
            p_oOrderColor.RowStatus(4) = OrdStatusSentToExch.ToUpper
            p_oOrderColor.RowStatus(5) = OrdStatusRejByExch.ToUpper
            p_oOrderColor.RowStatus(6) = (OrdStatusConfByExch + "B").ToUpper
            p_oOrderColor.RowStatus(7) = (OrdStatusConfByExch + "S").ToUpper
            p_oOrderColor.RowStatus(8) = OrdStatusExec.ToUpper
            p_oOrderColor.RowStatus(9) = OrdStatusCanceled.ToUpper
            p_oOrderColor.RowStatus(10) = OrdStatusFrozen.ToUpper
            p_oOrderColor.RowStatus(11) = OrdStatusAHCancelled.ToUpper
            p_oOrderColor.RowColor(0) = Color.Chocolate
            p_oOrderColor.RowColor(1) = Color.Pink
            p_oOrderColor.RowColor(2) = Color.DarkOliveGreen
            p_oOrderColor.RowColor(3) = Color.Orchid
            p_oOrderColor.RowColor(4) = Color.Olive
            p_oOrderColor.RowColor(5) = Color.DarkKhaki
            p_oOrderColor.RowColor(6) = Color.Blue
            p_oOrderColor.RowColor(7) = Color.Red
            p_oOrderColor.RowColor(8) = Color.Peru
            p_oOrderColor.RowColor(9) = Color.CadetBlue
            p_oOrderColor.RowColor(10) = Color.DarkSlateGray
            p_oOrderColor.RowColor(11) = Color.CadetBlue
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return p_oOrderColor
    End Function

    ''' <summary>
    ''' Brings saved color settings in line with the defaults. Default statuses missing from the
    ''' saved settings are appended with their default colors, and saved statuses not among the
    ''' defaults are removed. Saved colors for statuses that still exist are kept. Example: saved
    ''' settings with 11 defaults and one unknown status grow to 13 when the missing AH cancelled
    ''' status is appended, then drop to 12.
    ''' </summary>
    Public Sub UpdateOrderColorSetting(ByRef p_oOrderColor As OrdReportColorSetting)
        Dim bSameFound As Boolean
        Dim iCount1 As Integer, iCount2 As Integer
        Dim lRemove As Short
        Dim oOrderColor As New OrdReportColorSetting
        Try
            '''''''''''''''' to make the default color array to see if there is any new color was assigned
            oOrderColor = DefultSettingForOrdRepColor()

            For iCount1 = 0 To oOrderColor.RowStatus.GetUpperBound(0) 'to match all previous color then add new 
                If Array.IndexOf(p_oOrderColor.RowStatus, oOrderColor.RowStatus(iCount1)) < 0 Then
                    bSameFound = True
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) + 1)
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) + 1)
                    p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0)) = oOrderColor.RowStatus(iCount1)
                    p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0)) = oOrderColor.RowColor(iCount1)
                End If
            Next
            ' bSameFound records that something was appended; the removal pass also runs whenever
            ' the two sizes differ.
            If bSameFound Or p_oOrderColor.RowStatus.GetUpperBound(0) <> oOrderColor.RowStatus.GetUpperBound(0) Then  ' remove array  if N/A color then remove
                ' Walking from the end lets each removal shift the later entries left without
                ' skipping any; afterwards both arrays are shortened by the number removed.
                For iCount1 = p_oOrderColor.RowStatus.GetUpperBound(0) To 0 Step -1
                    If Array.IndexOf(oOrderColor.RowStatus, p_oOrderColor.RowStatus(iCount1)) < 0 Then
                        lRemove += 1
                        For iCount2 = iCount1 + 1 To p_oOrderColor.RowStatus.GetUpperBound(0)  ' remove array 
                            p_oOrderColor.RowColor(iCount2 - 1) = p_oOrderColor.RowColor(iCount2)
                            p_oOrderColor.RowStatus(iCount2 - 1) = p_oOrderColor.RowStatus(iCount2)
                        Next
                    End If
                Next
                If lRemove > 0 Then
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) - lRemove)
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) - lRemove)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Sub to close objScripDetail"
    Private Sub objScripDetail_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objScripDetail.Disposed
        Try
            objScripDetail = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Sub to recevied data for BAQT_Link"

    ''' <summary>
    ''' Splits on ";" and uses the second field. A field starting "Owner" shows a box and stops; one
    ''' starting "Mana" stops quietly. A missing second field ends in the catch and nothing is
    ''' sent.
    ''' </summary>
    Public Sub BAQTGetOwnerCode(ByVal p_sMessage As String)
        Try
            Dim sData As String = ""
            Dim arrData() As String
            sData = p_sMessage
            arrData = Split(sData, ";")
            ' EmpCode is set before the Owner and Mana checks, so it holds the field even when no
            ' link request is sent.
            EmpCode = arrData(1)
            If arrData(1).StartsWith("Owner", StringComparison.Ordinal) Then
                MsgBox(arrData(1) & vbCrLf & "This is important to attend the test.", MsgBoxStyle.Critical, "Trader Terminal")
                Exit Sub
            ElseIf arrData(1).StartsWith("Mana", StringComparison.Ordinal) Then
                Exit Sub
            End If
            If arrData(1) Is Nothing Then
                Exit Sub
            Else
                WebSerMethod.BAQT_Link(UCase(arrData(1)))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Sub to recevied data for Test"
    ''' <summary>
    ''' Shows a server message chosen by its first ';' field: TEST as information, ONE or TWO as
    ''' critical, and a field equal to 2 as critical. LAST shows the message, opens a browser dialog
    ''' on a fixed page, and ends the application with End once that dialog closes. Any other
    ''' non-numeric field reaches the numeric comparison with 2, which throws and is logged.
    ''' </summary>
    Public Sub BAQT_Test(ByVal p_sMessage As String)
        Try
            Dim sData As String = ""
            Dim arrData() As String
            sData = p_sMessage
            arrData = Split(sData, ";")
            If arrData(0) = "TEST" Then
                MsgBox(arrData(1), MsgBoxStyle.Information, "Trader terminal")
            ElseIf arrData(0) = "TWO" Or arrData(0) = "ONE" Then
                MsgBox(arrData(1), MsgBoxStyle.Critical, "Trader terminal")
            ElseIf arrData(0) = "LAST" Then
                MsgBox(arrData(1), MsgBoxStyle.Critical, "Trader terminal")
                Dim objform As New frmwebBrowser
                objform.WebDisplay.Navigate("http://attendance.brokerportal.example/surveytest/onlinelogin.aspx")
                objform.ShowDialog()
                End
            ElseIf arrData(0) = 2 Then
                MsgBox(arrData(1), MsgBoxStyle.Critical, "Trader Terminal")
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Function to reduced ram usage when gets minimize"

    ''' <summary>
    ''' Asks Windows to trim this process's working set; passing -1 for both sizes is the Win32
    ''' convention for removing as many pages as possible.
    ''' </summary>
    Public Sub ProcessWorkingSetSize()
        Try


            Dim proc As Process
            proc = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(proc.Handle, -1, -1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Exchange Confirmation"

    ''' <summary>
    ''' Stores an exchange confirmation under its broker order ID until Search_ExchConfirmation asks
    ''' for it. The ID is kept as a Long in a list aligned with the data list, and both lists change
    ''' under one lock on the index list. A non-numeric ID throws in CLng, and nothing is stored.
    ''' </summary>
    Public Sub Add_ExchConfirmation(ByVal sBrokerOrderID As String, ByVal sData As String)
        Try
            SyncLock g_arrExchConfirmation_Index
                g_arrExchConfirmation_Index.Add(CLng(sBrokerOrderID))
                g_arrExchConfirmation_Data.Add(sData)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Takes and removes the stored confirmation for a broker order ID, then updates the matching
    ''' order row outside the lock. With duplicate IDs, each call consumes one entry, the earliest
    ''' first. The row is found by client code and broker order ID, marked confirmed with its
    ''' exchange fields, committed, and pushed to the reports form and order windows. With no stored
    ''' entry or no matching row, nothing changes.
    ''' </summary>
    Public Sub Search_ExchConfirmation(ByVal sBrokerOrderID As String)
        Dim sData As String = ""
        Dim iPos As Integer = -1
        Dim arrValues() As String
        Dim DR() As DataRow
        Dim sFilter As String
        Try
            SyncLock g_arrExchConfirmation_Index
                iPos = g_arrExchConfirmation_Index.IndexOf(CLng(sBrokerOrderID))
                If (iPos >= 0) Then
                    sData = g_arrExchConfirmation_Data(iPos)
                    g_arrExchConfirmation_Index.RemoveAt(iPos)
                    g_arrExchConfirmation_Data.RemoveAt(iPos)
                End If
            End SyncLock

            If (iPos >= 0) Then
                arrValues = Split(sData, ",")   ' arrValues(0) = Client Code
                                                ' arrValues(1) = Broker Order ID
                                                ' arrValues(2) = Exchange Order ID
                                                ' arrValues(3) = Exchange Order confirmation Time
                                                ' arrValues(4) = Order Rate
                                                ' arrValues(5) = Exchange Reply Code
                                                ' arrValues(6) = Terminal ID
                sFilter = "ClientCode='" & arrValues(0) & "' AND BrokerOrderId='" & arrValues(1) & "'"
                DR = GetDataRow(g_DSOrderHistory, sFilter)
                If (DR.GetUpperBound(0) >= 0) Then
                    DR(0).BeginEdit()
                    DR(0)("Status") = OrdStatusConfByExch
                    DR(0)("ExchOrderId") = arrValues(2)
                    DR(0)("ExchOrderTime") = arrValues(3)
                    ' The rate is parked in rupees, as Handel_OrderPlaceExchConf read it (its Price / 100).
                    DR(0)("Rate") = MyFunc.TextToDouble(arrValues(4))
                    DR(0)("ExchReplyCode") = arrValues(5)
                    DR(0)("TerminalID") = arrValues(6)
                    DR(0).EndEdit()
                    ' AcceptChanges commits the edit, so the row no longer counts as modified in
                    ' the data set.
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                    Application.DoEvents()
                    If Not fReports Is Nothing Then fReports.AddRecordInOrderGrid(DR(0), True, 0, CInt(sBrokerOrderID), 0)
                    frmMDI.UpdateConfirmationInOrderWidow(DR(0), True, 0, CInt(sBrokerOrderID), 0)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Close Wait Sign for classic trade and order"

    ''' <summary>
    ''' Switches wait signs on the reports form and on the open order or trade book windows. With
    ''' bIsStartWaitSign True, the reports form always gets Start and the chosen kind of window gets
    ''' Open. With False, the reports form gets CloseForOrder for orders, or CloseForTrade then
    ''' CloseForNetPosition for trades, and the chosen windows get Close. Windows of the other kind
    ''' are left alone.
    ''' </summary>
    Public Sub CloseWaitSignForOdinBooks(ByVal bIsOrderBook As Boolean, ByVal bIsStartWaitSign As Boolean)
        Dim iCount As Integer = 0
        Dim odinWindow As frmOrderBook
        Try
            If Not fReports Is Nothing Then
                If bIsStartWaitSign Then
                    fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.Start
                ElseIf bIsOrderBook Then
                    fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForOrder
                Else
                    fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForTrade  ' to close trade Wait Sign
                    fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForNetPosition  ' to close netposition Wait Sign
                End If

            End If
            ' ActiveOrderBook lists the open book windows; each one is matched by its WindowType.
            For iCount = 0 To frmOrderBook.ActiveOrderBook.Count - 1
                odinWindow = CType(frmOrderBook.ActiveOrderBook(iCount), frmOrderBook)
                If bIsOrderBook And odinWindow.WindowType = OdinOrderOrTradeWin.OrderBook Then
                    If bIsStartWaitSign Then
                        odinWindow.WaitSignForOrderTrade = frmOrderBook.WaitSignCloseStatus.Open
                    Else
                        odinWindow.WaitSignForOrderTrade = frmOrderBook.WaitSignCloseStatus.Close
                    End If
                ElseIf Not bIsOrderBook And odinWindow.WindowType = OdinOrderOrTradeWin.TradeBook Then
                    If bIsStartWaitSign Then
                        odinWindow.WaitSignForOrderTrade = frmOrderBook.WaitSignCloseStatus.Open
                    Else
                        odinWindow.WaitSignForOrderTrade = frmOrderBook.WaitSignCloseStatus.Close
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "EventsHandel of mutualFund Class"

    ''' <summary>
    ''' A mutual fund order confirmation is shown among the message window's confirmations and also
    ''' on the MDI message board together with the client code.
    ''' </summary>
    Private Sub MFMessage_OrderConf(ByVal sMessage As String, ByVal Clientcode As String) Handles MFMessage.OrderConf
        Try

            frmMsg.ConfirmationsMess(sMessage, False, False)
            frmMDI.Write2MsgBoard(sMessage, True, 0, Clientcode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Class to raise a event msgbox on thread"
    ''' <summary>
    ''' Shows the server-not-available message from a background thread so the caller does not
    ''' block. RT and sMsg must be set before DisplayMsg is called, because the thread reads them
    ''' when it runs.
    ''' </summary>
    Private Class MsgBoxOnThread
        Public RT As Module1.ReceiverType
        Public sMsg As String

        Public Sub DisplayMsg()
            Dim T As System.Threading.Thread
            T = New System.Threading.Thread(AddressOf CallerOnThread)
            ' The thread name includes RT's numeric value, and IsBackground keeps the thread from
            ' holding the process open at exit.
            T.Name = "BcastReceiver_Receive" & RT
            T.IsBackground = True
            T.Start()
        End Sub

        Private Sub CallerOnThread()
            Call frmMDI.ServerNotAvlbMag(RT, sMsg)
        End Sub
    End Class
#End Region


End Module

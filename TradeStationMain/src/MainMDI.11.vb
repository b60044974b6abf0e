' Runs the main MDI window's menu commands and its message panes for the trading terminal. Most
' menu handlers log the action with UserActionLog, then open or reuse a child form kept in a
' field, so a second click shows the same instance. Mutual-fund forms raise order events that are
' forwarded to OpenOrderWindowForODIN. Text from other threads reaches the controls only after
' marshalling onto the UI thread: WriteSys posts with BeginInvoke, confirmations hop through the
' thread pool and then Invoke, and exchange messages use Invoke. Login, logout and lock share
' global session state: client codes, g_IsLock, Timer1/Timer2 and the menu visibility.
Imports CefSharp.WinForms
Imports Functions.MyFileIO
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Ports
Imports System.Threading
Imports System.Net.Http.Headers
Imports System.Net.Http
Partial Public Class MainMDI
    Inherits Form

#Region "Menu Item Code"


#Region "Mutual Fund"
    ''' <summary>
    ''' Also handles ToolStripMenuItem4. The watch form is created and its MFOrder event wired only
    ''' once, so reopening never adds a second handler. Position, Show and ShowMFMarketWatch1 run on
    ''' every click.
    ''' </summary>
    Private Sub mnuMFMarketWatch_Click(sender As Object, e As EventArgs) Handles mnuMFMarketWatch.Click, ToolStripMenuItem4.Click
        Try
            UserActionLog("MainMDI", "mnuMFMarketWatch_Click", g_OrderRequestCode)
            Try
                If MFMarketWatch Is Nothing Then
                    MFMarketWatch = New Mutual_Fund.frmMarketWatch
                    AddHandler MFMarketWatch.MFOrder, AddressOf MFWindow_MFOrder
                End If

                MFMarketWatch.MdiParent = Me
                ' ClrElm runs on each open, including when an existing instance is reused.
                ClrElm(MFMarketWatch)
                MFMarketWatch.StartPosition = FormStartPosition.CenterParent
                MFMarketWatch.Show()
                Mutual_Fund.Module1.ShowMFMarketWatch1(MFMarketWatch)
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Also handles ToolStripMenuItem8. The report form and its two event subscriptions are created
    ''' once and reused, so its handlers fire only once per event.
    ''' </summary>
    Private Sub mnuMFReportBook_Click(sender As Object, e As EventArgs) Handles mnuMFReportBook.Click, ToolStripMenuItem8.Click
        Try
            UserActionLog("MainMDI", "mnuMFReportBook_Click", g_OrderRequestCode)
            If MFReport Is Nothing Then
                MFReport = New Mutual_Fund.frmMFReport
                AddHandler MFReport.MFOrder, AddressOf MFWindow_MFOrder
                AddHandler MFReport.MFOrderModifyCancelBSE, AddressOf MFReport_MFOrderModifyCancelBSE
            End If

            MFReport.MdiParent = Me
            MFReport.Show()
            Mutual_Fund.Module1.ShowMFReport11(MFReport)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Buy/Sell in the MF watch and Redeem in the MF report open the order window with the
    ''' scheme's values.
    ''' </summary>
    Private Sub MFWindow_MFOrder(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Double, ByVal DisQty As Long, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal SchemeName As String)
        ' Maps the MF event onto the general order window by position. Pur_Type moves to after
        ' AtMarket, strike price goes as 0, and validity is fixed to Day with the current date
        ' from GetDate().
        OpenOrderWindowForODIN(RequestType, OrderType, Exch, ExchType, ScripCode, ScripName, Series, LimitPrice, CurrentPrice, QtyOrValue, DisQty, False, ClientCode, TriggerPrice, IOC, AtMarket, Pur_Type, NAV_Date, 0, OptType,
                               OldOrderNumber, OldOrderVolume, OldTradedQty, ExchOrderTime, AfterHours, OldBrokerOrderID, False, sPropritery, 0, sCategory, sOrderFor, False, False, False, False, GetDate(), Custom.OrderValidity.Day, False, False, 0, "")
    End Sub

    ''' <summary>
    ''' Modify (1) or cancel (2) of an MF order from the MF report: the order window with the
    ''' order's scheme, NAV and units.
    ''' </summary>
    Private Sub MFReport_MFOrderModifyCancelBSE(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal PurchaseAmt As Double, ByVal OldPurcvhaseAmt As Double, ByVal RedeemQty As Double, ByVal OldReDeemQty As Double, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal ExchOrderID As Long, ByVal ExchOrderTime As Long, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal NAV As Double, ByVal NAV_DATE As String, ByVal SchemeName As String, ByVal Series As String)
        ' ExchType is fixed to "M". NAV fills both the limit and current price, RedeemQty is the
        ' quantity, and the exchange order ID and old redeem quantity stand in for the old order
        ' number and volume.
        OpenOrderWindowForODIN(RequestType, OrderType, Exch, "M", ScripCode, ScripName, Series, NAV, NAV, RedeemQty, 0, False, ClientCode, 0, False, False, Pur_Type, NAV_DATE, 0, "",
                               ExchOrderID, OldReDeemQty, 0, ExchOrderTime, False, 0, False, "N", 0, "", "D", False, False, False, False, GetDate(), Custom.OrderValidity.Day, False, False, 0, "")
    End Sub
#End Region
#Region "Market Watch Add Scrip"
    ''' <summary>
    ''' Routes the scrip picked in ScripAdd1 to a market watch.
    ''' </summary>
    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String) Handles ScripAdd1.OnScripAdd
        Try
            ' Upper-casing both sides makes the test case-insensitive, so "m" also goes to the
            ' mutual fund watch with the scrip's code. Every other type calls SendScripInMW with
            ' no arguments.
            If ExchType.ToUpper = "M".ToUpper Then
                SendScripInMutualFundMW(Scripcode, Exch, ExchType)
            Else
                SendScripInMW()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Top Menu Code"
    Private Sub mnuLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLogin.Click
        Try
            UserActionLog("MainMDI", "mnuLogin_Click", g_OrderRequestCode)
            ShowLogin()
            ' Resets the last-activity time after the login dialog returns, so the idle clock
            ' starts from the login.
            g_LastKPressTime = GetDate()
        Catch ex As Exception
            ErrorLog("mnuLogin_Click", ex.ToString)
        End Try
    End Sub
    Private Sub MnuLogout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuLogout.Click, LogoutToolStripMenuItem.Click
        Try
            Dim RetVal As MsgBoxResult
            UserActionLog("MainMDI", "MnuLogOut_Click", g_OrderRequestCode)
            RetVal = MsgBox("Do you want to logout ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message")
            If RetVal = MsgBoxResult.Yes Then
                ' The menus, panels and scrip bar are disabled before the session is torn down, so
                ' no command can start while state is being cleared.
                MDIMenuStatus(False)
                MenuStripMain.Enabled = False
                btnIndicesChange.Visible = False
                pnlMenuPanel.Enabled = False
                frmMDI.ScripAdd1.Visible = False

                ' The client code is blanked before ApplicationClose(True) runs. The request
                ' number and client type are then reset to 1, ready for the next login.
                stLogin.ClientCode = ""
                ApplicationClose(True)
                stLogin.RequestNo = 1
                GlobalParam.iClientType = 1
                g_ClientCode = ""
                g_OrderRequestCode = ""
                g_scripDetails.Clear()
                ClosseFormsOnLogOff()
                g_bMeger = True
                AppLoginStatus = False
                ' MnuLock is made visible again, so the next session starts unlocked.
                g_IsLock = False ' a lock ends with the session
                MnuLock.Visible = True
                ' Both timers stop here, and login is shown last, after ClosseFormsOnLogOff has
                ' closed the session's forms.
                Timer1.Enabled = False
                Timer2.Enabled = False
                g_IsNONPOAClient = False
                ShowLogin()
                ' Lets queued window messages, such as the login form's painting, be processed
                ' before the handler returns.
                System.Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region " Connection Related "
    Private Sub MnuReconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuReconnect.Click, mnuReconnectMNU.Click
        Try
            UserActionLog("MainMDI", "mnuReConnect_Click", g_OrderRequestCode)
            ' Both reconnect menu items are disabled before the attempt so a second click cannot
            ' start a parallel reconnection. Nothing in this handler enables them again.
            MnuReconnect.Enabled = False
            mnuReconnectMNU.Enabled = False
            ' A VSAT login reconnects to the interactive IP and port. Every other connection type
            ' uses the broadcast IP and port.
            If stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                TCPWraper.MakeReConnection("Reconnect_VSAT", GlobalParam.InteractiveIP, GlobalParam.InteractivePort)
            Else
                TCPWraper.MakeReConnection("Reconnect_BroadCIP", GlobalParam.BroadCIP, GlobalParam.BroadCPort)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuChangeBastServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuChangeBastServer.Click, mnuChangeBroadcast.Click
        Try
            ChangeBroadCastServer()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Lock Or Unlock Terminals code"
    ''' <summary>
    ''' Also handles mnuLockTerminal. The timers stop first so no timed work, including Timer2's
    ''' subsequent-login step, runs while locked. The lock flag is then set, Lock is swapped for
    ''' Unlock, and the header is redrawn before the lock-time forms are closed.
    ''' </summary>
    Private Sub MnuLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLock.Click, mnuLockTerminal.Click
        Try
            UserActionLog("MainMDI", "MnuLock_Click", g_OrderRequestCode)
            Timer1.Enabled = False
            Timer2.Enabled = False 'Disable Timer2 to prevent After start subsequent Login
            g_IsLock = True
            MnuLock.Visible = False
            MnuUnlock.Visible = True
            frmMDI.HeaderText(g_ClientCode)

            CloseOnLockTerminal()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuUnlock_Click(sender As Object, e As EventArgs) Handles MnuUnlock.Click
        Try
            UnlockTerminal()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' One password form is created and reused. Adding it as an owned form of the MDI window keeps
    ''' it above that window and tied to it.
    ''' </summary>
    Private Sub MnuChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuChangePwd.Click, mnuPasswordchangeAcc.Click
        Try
            UserActionLog("MainMDI", "MnuChangePassword_Click", g_OrderRequestCode)
            If aObjChangePassword Is Nothing Then
                aObjChangePassword = New frmChangePassword
            End If
            frmMDI.AddOwnedForm(aObjChangePassword)
            aObjChangePassword.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuExit.Click
        Try
            UserActionLog("MainMDI", "ExitToolsStripMenuItem_Click", g_OrderRequestCode)
            Application.Exit()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Dow Jones NewsWire"


    ''' <summary>
    ''' Passes the menu item's Name and Text to OpenWebLinks together with the page address, with
    ''' both trailing flags False.
    ''' </summary>
    Private Sub mnuDowJonesNewsWire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDowJonesNewsWire.Click
        Try
            OpenWebLinks("https://reports.example/myaccount/DJNews.aspx?", "" & mnuDowJonesNewsWire.Name & "", mnuDowJonesNewsWire.Text, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Delays are zeroed so the tooltip appears at once. Its text is re-chosen on every hover from
    ''' TCPWraper.IsServerConnected, so it follows the live connection state.
    ''' </summary>
    Private Sub PictureBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover
        Try
            ToolTip1.ToolTipTitle = "Connection Status"
            ToolTip1.AutomaticDelay = 0
            ToolTip1.InitialDelay = 0
            ToolTip1.UseFading = True
            If TCPWraper.IsServerConnected Then
                ToolTip1.SetToolTip(PictureBox1, "You are connected to broadcast server")
            Else
                ToolTip1.SetToolTip(PictureBox1, "You are not connected to broadcast server. " & vbNewLine & "Please reconnect from settings menu")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "Market Analyser Equity & Commodity"
    Private Sub MnuMarketAnalEquity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuMarketAnalEquity.Click, mnuMarketAnalyzer.Click
        Try
            UserActionLog("MainMDI", "MnuMarketAnalEquity_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            ' The analyser is created and parented to the MDI window once, then reused on later
            ' clicks.
            If objMarketAnalEqu Is Nothing Then
                objMarketAnalEqu = New frmMarketAnalEquity
                objMarketAnalEqu.MdiParent = Me
            End If
            ' Saved bounds are applied only when the stored height exceeds 10; a smaller height
            ' counts as no saved layout, and the form keeps its own size and position. Activate
            ' then brings an already open form to the front.
            If g_MarketAnalyzerEQ.Height > 10 Then
                objMarketAnalEqu.pLeft = g_MarketAnalyzerEQ.Left
                objMarketAnalEqu.pTop = g_MarketAnalyzerEQ.Top
                objMarketAnalEqu.pHeight = g_MarketAnalyzerEQ.Height
                objMarketAnalEqu.pWidth = g_MarketAnalyzerEQ.Width
            End If
            objMarketAnalEqu.Show()
            objMarketAnalEqu.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuMarketanalCommodity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuMarketanalCommodity.Click
        Try
            UserActionLog("MainMDI", "MnuMarketAnalCommodity_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            ' Same reuse and saved-bounds rule as the equity analyser, using g_MarketAnalyzerComm.
            If objMarketAnalComm Is Nothing Then
                objMarketAnalComm = New FrmMarketAnalCommodity
                objMarketAnalComm.MdiParent = Me
            End If

            If g_MarketAnalyzerComm.Height > 10 Then
                objMarketAnalComm.pLeft = g_MarketAnalyzerComm.Left
                objMarketAnalComm.pTop = g_MarketAnalyzerComm.Top
                objMarketAnalComm.pHeight = g_MarketAnalyzerComm.Height
                objMarketAnalComm.pWidth = g_MarketAnalyzerComm.Width
            End If
            objMarketAnalComm.Show()
            objMarketAnalComm.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChart.Click
        Try
            ' Unlike the other windows, a new chart form is created on every click, so several
            ' charts can be open at once.
            Dim frmwebchart As New FrmWebChart

            frmwebchart.MdiParent = Me

            frmwebchart.StartPosition = FormStartPosition.CenterParent
            frmwebchart.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#End Region


    ''' <summary>
    ''' Write-only, typed Object: the value is stored in m_Left untouched, and readers go through
    ''' m_Left.
    ''' </summary>
    Public WriteOnly Property MyLeft() As Object
        Set(value As Object)

            m_Left = value

        End Set
    End Property

    ''' <summary>
    ''' Write-only counterpart for m_Top, stored as Object.
    ''' </summary>
    Public WriteOnly Property MyTop() As Object
        Set(value As Object)
            m_Top = value
        End Set
    End Property

#Region "WriteSys"
    ''' <summary>
    ''' Safe to call from any thread. It posts WriteSys_NonInvoke to the UI thread with BeginInvoke
    ''' and returns without waiting, so messages appear in posting order but later than the call.
    ''' </summary>
    Public Sub WriteSys(ByVal sData As String, Optional ByVal bSelectTab As Boolean = False, Optional ByVal bShowPopup As Boolean = False)
        Try
            Dim objWriteDelegate As New MainMDI.cbWriteSys(AddressOf WriteSys_NonInvoke)
            BeginInvoke(objWriteDelegate, New Object() {sData, bSelectTab, bShowPopup})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub WriteSys_NonInvoke(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
        Try
            ' The lock keeps two UI-thread writers from interleaving edits to the text boxes and
            ' the daily file.
            SyncLock _SyncObj1.SyncRoot
                ' Hiding the login message box here also skips the lblLoginMessages update further
                ' down, because that update checks the box's visibility.
                If bShowPopup Then
                    frmMDI.grbMessageBox.Visible = False
                End If
                ' New entries are prepended, so the newest line sits at the top of txtSys. A null
                ' or empty sData still adds a time-stamped line to the box, but nothing is written
                ' to the daily file.
                txtSys.Text = GetTimeF() & ": " & sData & vbNewLine & txtSys.Text
                If sData IsNot Nothing And sData <> "" Then
                    WriteToFile(g_DailyMessage, GetTimeF() & ": " & sData & vbNewLine, False)
                End If
                If frmMDI.grbMessageBox.Visible = True Then
                    frmMDI.lblLoginMessages.Text = GetTimeF() & ": " & sData & vbNewLine & frmMDI.lblLoginMessages.Text
                End If
                ' When the system tab is not the one shown, its title turns yellow in the info
                ' font to flag unread text.
                If tbsysmessage.IsSelected = False Then
                    tbsysmessage.TabForeColor = Color.Yellow
                    tbsysmessage.Font = m_TabInfoFont
                End If
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    Public Sub ConfirmationsMess(ByVal p_sData As String, Optional ByVal bShowPopup As Boolean = False)
        Try
            ' The message and popup flag travel as one "message|flag" string. For example, "Order
            ' placed" with True becomes "Order placed|True", and the flag text converts back with
            ' CBool.
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ConfirmationsMess11), p_sData & "|" & bShowPopup)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub ConfirmationsMess11(ByVal sData1 As String)
        Try
            Dim objWriteDelegate As New MainMDI.cbConfirmationsMess11(AddressOf ConfirmationsMess11_NonInvoke)
            ' Runs on a pool thread and blocks that thread, not the caller, until the UI thread
            ' has handled the message.
            Invoke(objWriteDelegate, New Object() {sData1})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub ConfirmationsMess11_NonInvoke(ByVal sData1 As String)
        Try
            Dim arr() As String

            ' The flag is read from the second "|" field, so the message itself is expected to
            ' hold no "|". With fewer than two fields, nothing is shown.
            arr = sData1.Split("|")
            If arr.GetUpperBound(0) < 1 Then
                Exit Sub
            End If
            If CBool(arr.GetValue(1)) Then
                frmMDI.grbMessageBox.Visible = False
            End If
            C1DockingTab1.SlideShowPage(TbConfirmation)
            ' For the super-user role, older confirmations are trimmed before the new line is
            ' added at the top.
            If (GlobalParam.UserRole = Module1.UserRole.SupperUser) Then
                RemoveMessage()
            End If
            FillSystemMessages(GetTimeF() & ": " & arr.GetValue(0))
            If frmMDI.grbMessageBox.Visible Then

                frmMDI.lblLoginMessages.Text = GetTimeF() & ": " & arr.GetValue(0) & vbNewLine & frmMDI.lblLoginMessages.Text
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Trims the confirmation box by editing its raw RTF. This runs only when there are more than 8
    ''' lines.
    ''' </summary>
    Private Sub RemoveMessage()
        Try
            Dim iAnd As Integer = 0
            Dim iStart As Integer = 0
            If rtxtConfirmation.Lines.Length > 8 Then
                Dim iRes As Integer
                Dim sTmp As String = rtxtConfirmation.Rtf
                ' Finds where the sixth line's text first appears in the RTF. The cut point is 5
                ' characters before it, so the RTF up to just before that line is kept, and the
                ' newest five lines survive.
                iRes = sTmp.IndexOf(rtxtConfirmation.Lines(5).Trim)
                iAnd = iRes - 5
                iStart = sTmp.Length - 46
                ' If the line's text is not found, IndexOf returns -1 and iAnd becomes -6, so
                ' nothing is removed.
                If iAnd < 0 Then
                    Exit Sub
                End If
                Dim s1 As String = sTmp.Substring(0, iAnd - 1)
                ' The fixed-length tail of the RTF is appended after the kept head, so everything
                ' between the two is dropped.
                Dim s2 As String = sTmp.Substring(iStart)
                rtxtConfirmation.Rtf = s1 + s2
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the configured message-window font to the 5p calls and market news boxes; other
    ''' message boxes keep their fonts.
    ''' </summary>
    Public Sub MessageFontSetting()
        Try
            txt5pcalls.Font = GeneralSetting.MessageWinFont
            txtMarketNews.Font = GeneralSetting.MessageWinFont
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each confirmation line at the top, newest first, through the box's selection (the
    ''' raw RTF differs between RichTextBox builds): BUY lines in green and SELL lines in red, the
    ''' earlier word deciding when both appear; other lines in the box's own colour.
    ''' </summary>
    Private Sub FillSystemMessages(ByVal sMessage As String)
        Try
            ' The spaces around the words make only whole words count. For example, "10:01: SELL 5
            ' X then BUY" finds SELL first, so the line is red; "SELLER" alone matches neither
            ' word.
            Dim iBuy As Integer = sMessage.IndexOf(" BUY ")
            Dim iSell As Integer = sMessage.IndexOf(" SELL ")
            ' An empty selection at position 0 makes the SelectedText assignment below insert at
            ' the top and take the chosen colour.
            rtxtConfirmation.Select(0, 0)
            If iBuy >= 0 AndAlso (iSell < 0 OrElse iBuy < iSell) Then
                rtxtConfirmation.SelectionColor = Color.Green
            ElseIf iSell >= 0 Then
                rtxtConfirmation.SelectionColor = Color.Red
            Else
                rtxtConfirmation.SelectionColor = rtxtConfirmation.ForeColor
            End If
            rtxtConfirmation.SelectedText = sMessage & vbLf
            ' Mono repaints only the new line; the lines it pushed down are drawn again here.
            rtxtConfirmation.Invalidate()
            ' Shows the confirmation tab every time, even though the caller has already slid to
            ' it.
            C1DockingTab1.SlideShowPage(TbConfirmation)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "Exchange Messages"
    Public Sub nsecashgenmsg(ByVal BroadcastMessage As String, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim objWriteDelegate As New MainMDI.cbNseCashGenMsg(AddressOf nsecashgenmsg_NonInvoke)
            ' Invoke blocks the calling thread until the UI thread has appended the message.
            Invoke(objWriteDelegate, New Object() {BroadcastMessage, Exch, ExchType})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub nsecashgenmsg_NonInvoke(ByVal BroadcastMessage As String, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            ' Only exchange code "N" is labelled NSE. Every other code is labelled BSE.
            If CStr(Exch) = "N" Then
                txtMessage.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "NSE " & BroadcastMessage & vbNewLine)
            Else
                txtMessage.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "BSE " & BroadcastMessage & vbNewLine)
            End If
            ' When the exchange tab is not selected, its title switches to the info colour and
            ' font to flag unread messages.
            If TbExchMessage.IsSelected = False Then
                TbExchMessage.TabForeColor = m_TabInfoColor
                TbExchMessage.Font = m_TabInfoFont
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub ExchMsgCommoditymsg(ByVal BroadcastMessage As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
        Try
            Dim objWriteDelegate As New MainMDI.cbExchMsgComm(AddressOf ExchMsgCommoditymsg_NonInvoke)
            ' Marshals to the UI thread with Invoke, and like nsecashgenmsg blocks the caller
            ' until the handler finishes.
            Invoke(objWriteDelegate, New Object() {BroadcastMessage, p_Exch, p_ExchType})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Class

' Handles the main MDI window's menu and header-label clicks by opening, reusing or closing child
' windows, and drives logout, terminal lock and startup. Most handlers log the action with
' UserActionLog, stamp g_LastKPressTime with GetDate, and send exceptions to ErrorLog, so a failed
' action leaves the main window running. Child forms are held in shared references, and many
' handlers create a form only when its reference is Nothing, so logout and lock must clear those
' references or later clicks would find stale forms. MDI_Load lays out the header, sets the
' caption and menus by rights level, starts TCPWraper processing and then shows the login. Logout
' resets session globals and child forms and then shows the login again.
Imports DotNetProgressBar
Imports Mutual_Fund
Imports MyChart
Imports ODINMessages
Imports System.Net.Sockets
Imports System.Threading
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Window Menu Event"
    ''' <summary>
    ''' The action is logged before the layout call, so the log records the request even if tiling
    ''' throws.
    ''' </summary>
    Private Sub mnuTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTileHorizontal.Click
        Try
            UserActionLog("MainMDI", "mnuTileHorizontal_Click", g_OrderRequestCode)
            Me.LayoutMdi(MdiLayout.TileHorizontal)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array of the current children, so closing forms inside the loop does
    ''' not disturb the iteration. Close raises each form's closing handlers, unlike the Dispose
    ''' calls used at logout.
    ''' </summary>
    Private Sub mnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        Dim ch As Form
        Try
            UserActionLog("MainMDI", "mnuCloseAll_Click", g_OrderRequestCode)
            For Each ch In Me.MdiChildren
                ch.Close()
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other window-menu items, this one writes no user-action log entry.
    ''' </summary>
    Private Sub mnuArrangeIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrangeIcons.Click
        Try
            Me.LayoutMdi(MdiLayout.ArrangeIcons)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Raised by the Logout header label. Menus are disabled first, then the client code is cleared
    ''' before ApplicationClose runs, then counters and session globals are reset. Child forms are
    ''' torn down and the login is shown last.
    ''' </summary>
    Private Sub MnuLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblLogout.Click

        Try
            Call UserActionLog("MainMDI", "MnuLogOut_Click", g_OrderRequestCode)

            ' Answering No leaves the session and every window untouched.
            If MsgBox("Do you want to logout ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Message") = MsgBoxResult.Yes Then
                Call MDIMenuStatus(False)
                stLogin.ClientCode = ""

                ' stLogin.ClientCode is already empty here, so anything ApplicationClose reads
                ' from stLogin sees no client.
                Call ApplicationClose(True)

                ' The request counter and client type restart at 1 for the next login.
                stLogin.RequestNo = 1
                iClientType = 1

                g_ClientCode = ""
                g_OrderRequestCode = ""

                ' Child-form references are cleared only after the session globals are reset.
                Call ClosseFormsOnLogOff()
                g_bMeger = True
                AppLoginStatus = False
                ' Both timers stay stopped until the next login re-enables them.
                Timer1.Enabled = False
                Timer2.Enabled = False
                ' The IVR queue's reader (client type 16) ends with the session; the next login starts its own.
                If objTradeLineRead IsNot Nothing Then objTradeLineRead.StopReceiving1 = True
                ' the login window comes back, as at the start
                ShowLogin()

                ' Pumps pending window messages so the disposed forms and the login window repaint
                ' before the handler returns.
                Application.DoEvents()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only at logout. The messages window survives with its system text and byte counter
    ''' reset. Report, group explorer and MF report windows are disposed and their references
    ''' cleared, and every other child is disposed.
    ''' </summary>
    Private Sub ClosseFormsOnLogOff()
        Try
            ' Dropping the references here means the next add-scrip request and a guest's next
            ' market watch build fresh forms instead of reusing ones from the previous session.
            frmAddScrip = Nothing
            frmMarketWatch = Nothing
            ' These are otherwise cleared only by their FormClosing handlers, which Dispose below
            ' does not raise.
            objSnapQuoteEquity = Nothing
            objSnapQuoteDerivativ = Nothing
            objAboutUs = Nothing
            ObjAppDiagnosisT = Nothing
            For Each objFrm As Form In frmMDI.MdiChildren

                ' The messages window is not disposed because frmMsg is shown again directly by
                ' ShowMessageWindow. Only its system text and the g_TotalBytesRecv counter are
                ' reset to 0. Both sides of each name comparison are upper-cased, so the match
                ' ignores case.
                If objFrm.Name.ToUpper = "frmMessages".ToUpper Then
                    frmMsg.txtSys.Clear()
                    g_TotalBytesRecv = 0
                ElseIf objFrm.Name.ToUpper = "frmReport".ToUpper Then

                    objFrm.Dispose()
                    fReports = Nothing
                ElseIf objFrm.Name.ToUpper = "GroupExplore".ToUpper Then
                    objFrm.Dispose()
                    ObjScript = Nothing
                ElseIf objFrm.Name.ToUpper = "frmMFReport".ToUpper Then
                    objFrm.Dispose()
                    ' mnuMFReportBook_Click makes a new MF report only when MFReport is Nothing, so
                    ' it is cleared together with the dispose.
                    MFReport = Nothing
                Else
                    ' Every other child is disposed here, including market watches, order windows
                    ' and the snap-quote forms whose references were nulled above.
                    objFrm.Dispose()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Called by MnuLock_Click before the unlock dialog opens. Unlike logout, report and MF report
    ''' windows are only hidden so they come back intact after unlock. Order entry, price alert, net
    ''' position and order book windows are disposed, the client web detail window is closed, and
    ''' children not named here stay open.
    ''' </summary>
    Private Sub CloseOnLockTerminal()
        Try
            Dim objFrm As Form
            For Each objFrm In frmMDI.MdiChildren

                ' These three checks act on shared references, not on objFrm, so their work
                ' happens on the first pass and later passes find Nothing. With no MDI children
                ' the loop body never runs and these three forms stay as they are.
                If Not aObjChangePassword Is Nothing Then
                    aObjChangePassword.Dispose()
                    aObjChangePassword = Nothing
                End If
                If Not fBulkUpload Is Nothing Then
                    fBulkUpload.Dispose()
                    fBulkUpload = Nothing
                End If
                If Not objMainSetting Is Nothing Then
                    objMainSetting.Dispose()
                    objMainSetting = Nothing
                End If
                If objFrm.Name.ToUpper = "frmReport".ToUpper Then
                    ' Hidden rather than disposed, so fReports keeps its state and its reference.
                    fReports.Hide()

                ElseIf objFrm.Name.ToUpper = "frmBuySell".ToUpper Or objFrm.Name.ToUpper = "frmFOBuySell".ToUpper Or objFrm.Name.ToUpper = "frmOrderOdin".ToUpper Or objFrm.Name.ToUpper = "frmOrderFOOdin".ToUpper Then
                    objFrm.Dispose()
                ElseIf objFrm.Name.ToUpper = "frmPriceAlert".ToUpper Then
                    objFrm.Dispose()
                ElseIf objFrm.Name.ToUpper = "frmIntegratedNet".ToUpper Then
                    objFrm.Dispose()
                ElseIf objFrm.Name.ToUpper = "frmOdinNetPosition".ToUpper Then
                    objFrm.Dispose()
                ElseIf objFrm.Name.ToUpper = "frmOrderBook".ToUpper Then
                    objFrm.Dispose()
                ElseIf objFrm.Name.ToUpper = "frmClientWebDetail".ToUpper Then
                    ' Close rather than Dispose, so this form's closing handlers run.
                    objFrm.Close()
                ElseIf objFrm.Name.ToUpper = "frmMFReport".ToUpper Then
                    ' The MF report is hidden through the Mutual_Fund module's own fReports
                    ' reference, not through objFrm.
                    Mutual_Fund.Module1.fReports.Hide()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "View Menu Evnets"

    ''' <summary>
    ''' Unlike most menu handlers, this one writes no user-action log entry.
    ''' </summary>
    Private Sub MnuMarketWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketWatchNew.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            g_LastKPressTime = GetDate()
            ' A guest gets at most one market watch, while other users get a new window on every
            ' click. frmMarketWatch is cleared in this class only at logout, so a guest's first
            ' window of a session is the only one.
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                If Not frmMarketWatch Is Nothing Then
                    Exit Sub
                End If
            End If
            ' Non-guests get a new MarketWatch on every click. The window is shown before any
            ' saved layout or guest scrips are applied.
            frmMarketWatch = New MarketWatch
            frmMarketWatch.MdiParent = frmMDI
            frmMarketWatch.Show()
            ' There are three outcomes. A guest with no saved layout gets a centred window loaded
            ' with getScripForGuest. Any user with a saved g_LastMWSetting has it applied once and
            ' then cleared, so the next window starts without it. Otherwise the window stays
            ' empty.
            If g_LastMWSetting Is Nothing And g_OrderRequestCode.ToUpper = "GUEST" Then
                frmMarketWatch.StartPosition = FormStartPosition.CenterScreen
                frmMarketWatch.objAddScrip1_AddScrip(getScripForGuest)
            ElseIf Not g_LastMWSetting Is Nothing Then
                g_LastMWSetting.SetMaketWatch(frmMarketWatch)
                g_LastMWSetting = Nothing
            End If
            frmMarketWatch.TopMost = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A single GroupExplore is reused across clicks and is created maximized. Saved bounds are
    ''' applied only when the stored height is above 10. For example, a stored height of 0 leaves
    ''' the window as it is.
    ''' </summary>
    Private Sub MnuGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketWatchOpen.Click
        Try
            UserActionLog("MainMDI", "MnuGroup_Click", g_OrderRequestCode)
            Me.Cursor = Cursors.WaitCursor
            If ObjScript Is Nothing Then
                ObjScript = New GroupExplore
                ObjScript.MdiParent = Me
                ObjScript.WindowState = FormWindowState.Maximized
            End If
            ObjScript.Show()
            ObjScript.Activate()
            If g_GroupExplorWin.Height > 10 Then
                ObjScript.Height = g_GroupExplorWin.Height
                ObjScript.Width = g_GroupExplorWin.Width
                ObjScript.Left = g_GroupExplorWin.Left
                ObjScript.Top = g_GroupExplorWin.Top
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' All of the master download work is in DownloadWindow.
    ''' </summary>
    Private Sub mnuDownloadMasters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadMasters.Click
        Try
            UserActionLog("MainMDI", "mnuDownloadMasters_Click", g_OrderRequestCode)
            DownloadWindow()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Password Menu Event"
    ''' <summary>
    ''' Returns without opening anything while CheckTerminalLock reports a lock. sMsg is not used
    ''' afterwards.
    ''' </summary>
    Private Sub MnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPasswordChangeReset.Click

        Try
            UserActionLog("MainMDI", "MnuChangePassword_Click", g_OrderRequestCode)
            Dim sMsg As String = ""

            If CheckTerminalLock() Then
                Exit Sub
            End If
            If aObjChangePassword Is Nothing Then aObjChangePassword = New frmChangePassword
            ' Added as an owned form rather than an MDI child, so it floats above the main window
            ' and minimizes with it. CloseOnLockTerminal disposes it and clears the reference.
            frmMDI.AddOwnedForm(aObjChangePassword)
            aObjChangePassword.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region


#Region "Indices & Market Analyser"
    ''' <summary>
    ''' The ticker is created and shown once. Later clicks do nothing while objTiker is set, and
    ''' they do not activate the existing window.
    ''' </summary>
    Private Sub MnuTicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTicker.Click
        Try
            UserActionLog("MainMDI", "MnuTicker_Click", g_OrderRequestCode)
            If objTiker Is Nothing Then
                objTiker = New FrmTicker
                objTiker.MdiParent = Me
                objTiker.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Opening, reuse and placement of the indices window are left to OpenIndiceWindow.
    ''' </summary>
    Private Sub MnuIndices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIndices.Click
        Try
            UserActionLog("MainMDI", "MnuIndices_Click", g_OrderRequestCode)
            OpenIndiceWindow()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub MnuMarketAnalyser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketAnalyser.Click
        Try
            UserActionLog("MainMDI", "MnuMarketAnalyser_Click", g_OrderRequestCode)
            ' Counts as user activity for the idle timestamp even though the analyser may already
            ' be open.
            g_LastKPressTime = GetDate()
            If objMarketAnal Is Nothing Then
                objMarketAnal = New frmMarketAnal
                objMarketAnal.MdiParent = Me
            End If
            ' The saved analyser bounds are reapplied on every open, not only on creation.
            objMarketAnal.pLeft = g_marketAnalyser.Left
            objMarketAnal.pTop = g_marketAnalyser.Top
            objMarketAnal.pHeight = g_marketAnalyser.Height
            objMarketAnal.pWidth = g_marketAnalyser.Width
            objMarketAnal.Show()
            objMarketAnal.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Alerts & Notificaton"

    ''' <summary>
    ''' The lock check comes before the log call, so attempts on a locked terminal are not logged.
    ''' The saved bounds are applied only when the form is created. Later clicks just activate the
    ''' existing window.
    ''' </summary>
    Private Sub MnuPriceAlerts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPriceAlerts.Click
        Try
            If CheckTerminalLock() Then
                Exit Sub
            End If

            UserActionLog("MainMDI", "MnuPriceAlerts_Click", g_OrderRequestCode)
            If objPriceAlert Is Nothing Then
                objPriceAlert = New frmPriceAlert()
                objPriceAlert.pHeight = g_PriceAlertWin.Height
                objPriceAlert.pWidth = g_PriceAlertWin.Width
                objPriceAlert.pTop = g_PriceAlertWin.Top
                objPriceAlert.pLeft = g_PriceAlertWin.Left
                objPriceAlert.MdiParent = Me
                objPriceAlert.Show()
            End If
            objPriceAlert.Activate()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "MDI Menu Event Odin"

    ''' <summary>
    ''' With the TT5 report type the order book opens as a page of the shared report window.
    ''' Otherwise a separate order-book window is opened. No user-action log is written.
    ''' </summary>
    Private Sub mnuOrderBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrderBook.Click
        Try
            g_LastKPressTime = GetDate()
            If GeneralSetting.ReportType = ReportWindowType.TT5 Then
                OpenReportWindow(enuReport.ORDERBOOK)
            Else
                OpenOorTBook(OdinOrderOrTradeWin.OrderBook)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 0 selects the buy side of OpenBuyWindow; MnuSell_Click passes 1 with the same other
    ''' arguments.
    ''' </summary>
    Private Sub MnuBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBuy.Click
        Try
            g_LastKPressTime = GetDate()
            OpenBuyWindow(0, "D", False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub MnuSell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSell.Click
        Try
            UserActionLog("MainMDI", "MnuSell_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            OpenBuyWindow(1, "D", False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuTradeBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTradeBook.Click
        Try
            g_LastKPressTime = GetDate()
            If GeneralSetting.ReportType = ReportWindowType.TT5 Then
                OpenReportWindow(enuReport.TRADEBOOK)
            Else
                OpenOorTBook(OdinOrderOrTradeWin.TradeBook)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the non-TT5 path checks the terminal lock. Each click creates new windows and registers
    ''' them in the shared lists ActiveNetPostion and ArrActiveIntNetpostion. A client type above 4
    ''' also gets an extra frmOdinNetposition. For example, with iClientType 1, the value set at
    ''' logout, only the integrated net window opens.
    ''' </summary>
    Private Sub MnuNetPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNetPosition.Click
        Try
            g_LastKPressTime = GetDate()
            If GeneralSetting.ReportType = ReportWindowType.TT5 Then
                OpenReportWindow(enuReport.NETPOSITION)
            Else
                If CheckTerminalLock() Then
                    Exit Sub
                End If
                If iClientType > 4 Then
                    Dim oFrmOdinNetPostion As New frmOdinNetposition
                    oFrmOdinNetPostion.MdiParent = Me
                    oFrmOdinNetPostion.Show()
                    frmOdinNetposition.ActiveNetPostion.Add(oFrmOdinNetPostion)
                End If
                Dim obj As New frmIntegratedNet
                obj.MdiParent = Me
                obj.Show()
                frmIntegratedNet.ArrActiveIntNetpostion.Add(obj)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Margin and holdings always use OpenReportWindow, whatever GeneralSetting.ReportType holds.
    ''' </summary>
    Private Sub MnuMargin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMargin.Click
        Try
            OpenReportWindow(enuReport.MARGINREPORT)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuHolding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHoldings.Click
        Try
            OpenReportWindow(enuReport.HOLDING)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the Lock header label. Both timers stop before the lock flag is set, and the flag
    ''' is copied into the Mutual_Fund module so that library also sees the lock. The manager
    ''' mapping and header are refreshed for the current client before the open windows are trimmed.
    ''' </summary>
    Private Sub MnuLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblLock.Click
        Try
            UserActionLog("MainMDI", "MnuLock_Click", g_OrderRequestCode)
            If fLocked Is Nothing Then fLocked = New frmUnlock
            Timer1.Enabled = False
            Timer2.Enabled = False


            g_IsLock = True
            Mutual_Fund.Module1.g_IsLock = g_IsLock
            ChangeManagerMapping(g_ClientCode)
            frmMDI.HeaderText(g_ClientCode)

            CloseOnLockTerminal()

            ' ShowDialog is modal, so this handler does not return until the unlock dialog closes.
            fLocked.ShowDialog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where wired elsewhere. It does nothing unless
    ''' g_IsLock is True, and it reuses the same fLocked dialog.
    ''' </summary>
    Private Sub MnuUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If g_IsLock = False Then Exit Sub
            g_LastKPressTime = GetDate()
            If fLocked Is Nothing Then fLocked = New frmUnlock
            fLocked.ShowDialog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuConfirmations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfirmation.Click
        Try
            UserActionLog("MainMDI", "MnuConfirmations_Click", g_OrderRequestCode)
            ShowMessageWindow("Confirmation")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The exact string "Confirmation" selects tab 1, and any other value selects tab 5; the
    ''' comparison is case-sensitive. The saved left and top are applied after Show, so the window
    ''' opens at g_MessageWin's position each time.
    ''' </summary>
    Private Sub ShowMessageWindow(ByVal p_sWindow As String)
        Try
            g_LastKPressTime = GetDate()
            If p_sWindow = "Confirmation" Then
                frmMsg.TabControl.SelectedIndex = 1
            Else
                frmMsg.TabControl.SelectedIndex = 5
            End If
            frmMsg.Show()
            frmMsg.Activate()

            frmMsg.Left = g_MessageWin.Left
            frmMsg.Top = g_MessageWin.Top
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The calculator is a single reused instance, and its MdiParent is reassigned on every click
    ''' before it is shown.
    ''' </summary>
    Private Sub MnuOptionCaculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionCalculator.Click
        Try
            g_LastKPressTime = GetDate()
            If objBlackScholes Is Nothing Then
                objBlackScholes = New frmBlackScholes
            End If
            objBlackScholes.MdiParent = frmMDI
            objBlackScholes.Show()
            objBlackScholes.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause. Application.Exit closes all forms without running the logout cleanup
    ''' in MnuLogOut_Click.
    ''' </summary>
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UserActionLog("MainMDI", "ExitToolsStripMenuItem_Click", g_OrderRequestCode)
            Application.Exit()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' While fLocked exists, each activation of the main window pushes focus back to the lock
    ''' dialog instead of counting as user activity. The empty Catch discards any error without
    ''' logging it.
    ''' </summary>
    Private Sub MainMDI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If fLocked Is Nothing = False Then
                fLocked.Focus()
                fLocked.Activate()
            Else
                g_LastKPressTime = GetDate()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every key press counts as activity. '+' opens a buy window and '-' a sell window, unless no
    ''' MDI child is active or the active child is a chart or market depth window. For example, '+'
    ''' with a market watch active calls OpenBuyWindow(0, "D", False).
    ''' </summary>
    Private Sub MainMDI_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            g_LastKPressTime = GetDate()
            If CStr(e.KeyChar) = "+" Then
                Dim oFrm As Form
                oFrm = Me.ActiveMdiChild
                If oFrm Is Nothing Then Exit Sub
                If oFrm.Name.ToUpper = "frmchart".ToUpper Or oFrm.Name.ToUpper = "frmMarketDepth".ToUpper Then Exit Sub
                OpenBuyWindow(0, "D", False)

            ElseIf CStr(e.KeyChar) = "-" Then
                Dim oFrm As Form
                oFrm = Me.ActiveMdiChild
                If oFrm Is Nothing Then Exit Sub
                If oFrm.Name.ToUpper = "frmchart".ToUpper Or oFrm.Name.ToUpper = "frmMarketDepth".ToUpper Then Exit Sub
                OpenBuyWindow(1, "D", False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Startup order is header layout, then the window is hidden, then rights, config, background
    ''' and indices are set and menus disabled. TCP processing starts next, and the login is shown
    ''' only after the window becomes visible.
    ''' </summary>
    Private Sub MDI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aString(2) As String

        Try

            ' The logo and labels are re-parented into PicHeader so they draw on top of the header
            ' picture, with the logo at the front.
            PicHeader.Controls.Add(PicLogo)
            PicHeader.SendToBack()
            PicLogo.BringToFront()
            PicHeader.Controls.SetChildIndex(PicLogo, 0)

            PicHeader.Controls.Add(LblWelcome)
            PicHeader.Controls.Add(LblUserName)
            PicHeader.Controls.Add(LblLogout)

            PicHeader.Controls.Add(LblLock)
            PicHeader.Controls.Add(LblChangepassword)
            PicHeader.Controls.Add(lblhelp)

            ' All six header labels share the header's dark background colour.
            LblWelcome.BackColor = Color.FromArgb(255, 0, 26, 43)
            LblUserName.BackColor = Color.FromArgb(255, 0, 26, 43)
            LblLogout.BackColor = Color.FromArgb(255, 0, 26, 43)
            LblLock.BackColor = Color.FromArgb(255, 0, 26, 43)
            LblChangepassword.BackColor = Color.FromArgb(255, 0, 26, 43)
            lblhelp.BackColor = Color.FromArgb(255, 0, 26, 43)

            ' Labels are laid out right to left, each placed left of its right-hand neighbour with
            ' a 2-pixel gap. For example, with a header 1000 wide and a help label 40 wide, help
            ' sits at 958; a change-password label 100 wide then sits at 856.
            lblhelp.Left = PicHeader.Width - lblhelp.Width - 2
            LblChangepassword.Left = lblhelp.Left - LblChangepassword.Width - 2
            LblLock.Left = LblChangepassword.Left - LblLock.Width - 2
            LblLogout.Left = LblLock.Left - LblLogout.Width - 2
            LblUserName.Left = LblLogout.Left - LblUserName.Width - 2
            LblWelcome.Left = LblUserName.Left - LblWelcome.Width - 2

            ' The window stays hidden while its layout and state are set up, and becomes visible
            ' only just before the login.
            Me.Visible = False
            LoginDt = Now()

            ' A rights level below 5 hides the Manager menu. Levels of 5 and above get the manager
            ' caption, and lower levels get the client caption.
            If (AppUserRights.AppRights.MyRights) < 5 Then

                mnuManager.Enabled = False
                mnuManager.Visible = False
            End If
            If (AppUserRights.AppRights.MyRights) >= 5 Then

                Me.Text = "BELDAVEX Trader Terminal Manager " & My.Application.Info.Version.ToString

            Else
                Me.Text = "BELDAVEX Trader Terminal Client " & My.Application.Info.Version.ToString
            End If

            'Initialise Configuration File Options
            ConfigOpt.InitializeConfig(Application.StartupPath & "\Config.cfg")

            'Set mdi background color
            For Each ctrlClient As System.Windows.Forms.Control In Me.Controls()
                ' The MDI background is the BackColor of the form's MdiClient control, and the
                ' loop stops at the first one found.
                If TypeOf (ctrlClient) Is MdiClient Then
                    ctrlClient.BackColor = Color.FloralWhite
                    Exit For
                End If
            Next

            MenuStrip.Top = 0
            MenuStrip.BackColor = Color.FromArgb(255, 228, 232, 235)
            mnuSbiNo.BackColor = MenuStrip.BackColor
            mnuSbiNo.ForeColor = MenuStrip.ForeColor

            SetIndices()

            ' Starts with the same disabled menus that logout leaves, before any user has signed
            ' in.
            MDIMenuStatus(False)
            'status bar
            UpdateConfirmation("--Confirmations--")

            ' Network processing starts before the window is shown and before the login appears.
            TCPWraper.StartProcessing()

            Me.Visible = True
            Application.DoEvents()

            ' The same ShowLogin call is made after logout, so first login and re-login start
            ' alike.
            ShowLogin()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
End Class

' Handles the MDI form's menu and toolbar commands: opening market watch, group explorer, ticker,
' indices, price alert, password and report windows, and routing buy, sell, after-market and
' multiple-order requests. Many handlers log the click through UserActionLog, stamp
' g_LastKPressTime with GetDate(), then hand off to a shared opener such as OpenBuyWindow,
' OpenReportWindow or OpenSuperMultipleOrder, and catch exceptions into ErrorLog. Single-instance
' windows live in form-level fields that are reused while non-Nothing; the price alert field is
' cleared by its Disposed handler so the next click builds a fresh form. OpenSuperMultipleOrder
' takes the scrip from whichever MDI child is active and falls back to OpenSMOrderWin when no
' scrip can be taken from it.
Option Explicit On
Imports System.Runtime.InteropServices
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports CefSharp.WinForms

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

#Region "Market Watch From Market Watch Button Strip"

    ''' <summary>
    ''' Creates a new market watch each time, then checks the scrip limits after it is shown; a
    ''' window that breaks a total limit is closed again, while the per-window checks only show a
    ''' message and leave it open.
    ''' </summary>
    Private Sub MnuMarketWatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewMarketWatchToolStripMenuItem.Click, mnuMarketWatchNew.Click
        ' The wait cursor is reset in Finally, so every early Return or Exit Sub inside the Try
        ' still restores the default cursor.
        Cursor = Cursors.WaitCursor

        Dim recordCount As Int16
        Try
            g_LastKPressTime = GetDate()

            ' A GUEST code may only have one market watch: once frmMarketWatch holds a form, later
            ' clicks return without creating another.
            If g_OrderRequestCode.ToUpper() = "GUEST" Then
                If frmMarketWatch IsNot Nothing Then
                    Return
                End If
            End If

            frmMarketWatch = New MarketWatch
            frmMarketWatch.MdiParent = frmMDI

            ' Centering applies only to a guest with no saved setting; otherwise the form keeps
            ' its default start position or is laid out by SetMaketWatch below.
            If g_LastMWSetting Is Nothing And (g_OrderRequestCode.ToUpper() = "GUEST") Then
                frmMarketWatch.StartPosition = FormStartPosition.CenterScreen
            End If

            frmMarketWatch.Show()

            ' A pending saved layout is applied once to this new window with its scrip set and
            ' name cleared, then dropped so the next market watch does not reuse it.
            If g_LastMWSetting IsNot Nothing Then
                g_LastMWSetting.ScripCodesSet = ""
                g_LastMWSetting.WindowName = ""
                g_LastMWSetting.SetMaketWatch(frmMarketWatch)
                recordCount = 0
                ' recordCount is 0 here, so the running total g_TotalScripsInAllMW is left as it
                ' was.
                g_TotalScripsInAllMW = g_TotalScripsInAllMW + recordCount
                g_LastMWSetting = Nothing
            End If

            ' Demo or trial IDs are limited to 50 scrips across all market watches; a total of 51
            ' or more closes the window just opened and sets g_MWMsgDisplayed.
            If g_TotalScripsInAllMW > 50 And g_IsDemoOrTrial = True Then
                MsgBox("With Demo/Trial ID you can not have more than 50 scrips in market watch", MsgBoxStyle.Information, "Trade Station")
                g_MWMsgDisplayed = True
                g_TotalScripsInAllMW = g_TotalScripsInAllMW - recordCount

                frmMarketWatch.Close()
                Exit Sub
            End If


            ' The overall cap of 750 applies to every ID type; a total of 751 closes the new
            ' window.
            If g_TotalScripsInAllMW > 750 Then
                MsgBox("You can not add more than 750 scrips in all opened market. " & vbCrLf & "To quickly view scrip dtails for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
                g_TotalScripsInAllMW = g_TotalScripsInAllMW - recordCount
                frmMarketWatch.Close()
                Exit Sub
            End If

            ' Rows.Count includes the fixed header row, so Count - 1 is the scrip count: 52 rows
            ' means 51 scrips, which exceeds 50. Unlike the total checks, this exit leaves the
            ' window open and skips setting TopMost.
            If g_IsDemoOrTrial = True And frmMarketWatch.Grid.Rows.Count - 1 > 50 Then
                MsgBox("With Demo/Trial ID you can not have more than 50 scrips in a market watch", MsgBoxStyle.Information, "Trade Station")
                g_MWMsgDisplayed = True
                Exit Sub
            End If

            ' At 750 or more scrips in this window only a warning is shown; execution continues
            ' and the window stays open.
            If frmMarketWatch.Grid.Rows.Count - 1 >= 750 Then
                MsgBox("In future support for more than 750 scrips in one market watch will not be available. Please keep only 750 scrips in a market watch." & vbCrLf & "To quickly view scrip dtails for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
            End If

            ' TopMost is reached only when none of the limit checks exited early.
            frmMarketWatch.TopMost = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Keeps one GroupExplore instance in ObjScript; later clicks show and activate the existing
    ''' form instead of creating another.
    ''' </summary>
    Private Sub MnuGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenMarketWatchToolStripMenuItem.Click, mnuMarketWatchOpen.Click
        Try
            Call UserActionLog("MainMDI", "MnuGroup_Click", g_OrderRequestCode)

            Cursor = Cursors.WaitCursor

            If ObjScript Is Nothing Then
                ObjScript = New GroupExplore
                ObjScript.MdiParent = Me
                ObjScript.WindowState = FormWindowState.Normal
            End If

            ObjScript.Show()
            ObjScript.Activate()

            ' Saved bounds are applied only when the stored height is above 10; with a height of
            ' 10 or less the form keeps whatever size and position it already has.
            If g_GroupExplorWin.Height > 10 Then
                ObjScript.Height = g_GroupExplorWin.Height
                ObjScript.Width = g_GroupExplorWin.Width
                ObjScript.Left = g_GroupExplorWin.Left
                ObjScript.Top = g_GroupExplorWin.Top
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuDownloadMasters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadMasters.Click, mnuDownloadMasterLevel.Click
        Try
            Call UserActionLog("MainMDI", "mnuDownloadMasters_Click", g_OrderRequestCode)
            ' All loading work is delegated to DownloadWindow; this handler only logs the click
            ' and catches errors.
            DownloadWindow()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuChangePassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPasswordChangeReset.Click
        Try
            Call UserActionLog("MainMDI", "MnuChangePassword_Click", g_OrderRequestCode)
            ' The password form is created once and reused while aObjChangePassword still holds
            ' it.
            If aObjChangePassword Is Nothing Then
                aObjChangePassword = New frmChangePassword()
            End If
            ' It is added as an owned form of frmMDI rather than as an MDI child, so it is not
            ' confined to the MDI client area.
            frmMDI.AddOwnedForm(aObjChangePassword)
            aObjChangePassword.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuTicker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTicker.Click
        Try
            Call UserActionLog("MainMDI", "MnuTicker_Click", g_OrderRequestCode)

            ' The ticker is shown only when first created; a later click while objTiker is set
            ' neither shows nor activates it.
            If objTiker Is Nothing Then
                objTiker = New FrmTicker
                objTiker.MdiParent = Me
                objTiker.Show()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuIndices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIndices.Click, btnIndicesChange.Click

        Try
            Call UserActionLog("MainMDI", "MnuIndices_Click", g_OrderRequestCode)

            ' Both the indices menu item and the indices change button lead to OpenIndiceWindow.
            OpenIndiceWindow()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub MnuPriceAlerts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPriceAlerts.Click
        Try
            Call UserActionLog("MainMDI", "MnuPriceAlerts_Click", g_OrderRequestCode)

            ' The saved size and position from g_PriceAlertWin are handed to the form through its
            ' p-properties before Show, so they are in place when it first loads.
            If objPriceAlertNew Is Nothing Then
                objPriceAlertNew = New FrmPriceAlertNew
                objPriceAlertNew.pHeight = g_PriceAlertWin.Height
                objPriceAlertNew.pWidth = g_PriceAlertWin.Width
                objPriceAlertNew.pTop = g_PriceAlertWin.Top
                objPriceAlertNew.pLeft = g_PriceAlertWin.Left
                objPriceAlertNew.MdiParent = Me
                objPriceAlertNew.Show()
            End If
            ' Activate runs on every click, bringing an existing alert window forward as well as a
            ' new one.
            objPriceAlertNew.Activate()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the field when the alert form is disposed so MnuPriceAlerts_Click builds a new form
    ''' instead of activating a disposed one.
    ''' </summary>
    Private Sub objPriceAlertNew_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objPriceAlertNew.Disposed

        Try

            objPriceAlertNew = Nothing

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuOrderBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOrderBook.Click, btnBook.Click
        Try
            g_LastKPressTime = GetDate()
            ' Report index 0 is the order book; trade book, net position, margin and holdings use
            ' 1, 2, 3 and 5. The same numbers 0, 1 and 2 are the TabCtrl indices that
            ' OpenSuperMultipleOrder reads for the orders, trades and net position grids.
            OpenReportWindow(0, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a regular buy order window with scope "D" and both flags False, unless a SuperMultiple
    ''' or TraderMultipleFO window is active, in which case the click is only logged.
    ''' </summary>
    Private Sub MnuBuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuy.Click, btnBuy.Click

        Try

            Call UserActionLog("MainMDI", "MnuBuy_Click", g_OrderRequestCode)

            Dim mdichild As Form
            mdichild = ActiveMdiChild

            If mdichild IsNot Nothing Then
                ' Form names are compared as exact strings here, unlike the case-insensitive
                ' ToUpper comparisons in OpenSuperMultipleOrder.
                If mdichild.Name = "SuperMultiple" Or mdichild.Name = "TraderMultipleFO" Then
                    Call UserActionLog("MainMDI", "MnuBuy_Click: ActiveMdiChild = Super Multiple", g_OrderRequestCode)
                    Exit Sub
                End If
            End If

            g_LastKPressTime = GetDate()

            OpenBuyWindow(OrderBuySell.BUY, "D", False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the default order window position only on its first call; isFirstLoad is cleared on
    ''' every call, so later calls leave g_OrderWindowPos unchanged.
    ''' </summary>
    Public Sub OrderWindowInitialPosition()
        If isFirstLoad Then
            ' A command dock height from 1 to 29 gives Top 360; a height of 0 or 30 and above
            ' gives Top 292. Left is 2 in both cases.
            If (C1CommandDock1.Height > 0) And (C1CommandDock1.Height < 30) Then
                g_OrderWindowPos.Left = 2
                g_OrderWindowPos.Top = 360
            Else
                g_OrderWindowPos.Left = 2
                g_OrderWindowPos.Top = 292
            End If
        End If

        isFirstLoad = False

    End Sub


    ''' <summary>
    ''' Same flow as MnuBuy_Click with OrderBuySell.SELL.
    ''' </summary>
    Private Sub MnuSell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSell.Click, btnSell.Click
        Try

            Call UserActionLog("MainMDI", "MnuSell_Click", g_OrderRequestCode)

            Dim mdichild As Form
            mdichild = ActiveMdiChild

            If mdichild IsNot Nothing Then
                If mdichild.Name = "SuperMultiple" Or mdichild.Name = "TraderMultipleFO" Then
                    Call UserActionLog("MainMDI", "MnuSell_Click: ActiveMdiChild = Super Multiple", g_OrderRequestCode)
                    Exit Sub
                End If
            End If

            g_LastKPressTime = GetDate()

            OpenBuyWindow(OrderBuySell.SELL, "D", False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After-market buy: the same guard and call as MnuBuy_Click, but the last OpenBuyWindow
    ''' argument is True instead of False.
    ''' </summary>
    Private Sub mnuAMOBuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAMOBuy.Click, BuyToolStripMenuItem1.Click
        Try
            Call UserActionLog("MainMDI", "mnuAMOBuy_Click", g_OrderRequestCode)

            Dim mdichild As Form
            mdichild = ActiveMdiChild

            If mdichild IsNot Nothing Then
                If mdichild.Name = "SuperMultiple" Or mdichild.Name = "TraderMultipleFO" Then
                    Call UserActionLog("MainMDI", "mnuAMOBuy_Click: ActiveMdiChild = Super Multiple", g_OrderRequestCode)
                    Exit Sub
                End If
            End If


            g_LastKPressTime = GetDate()

            OpenBuyWindow(OrderBuySell.BUY, "D", False, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like the AMO buy handler, this is ignored while a SuperMultiple or TraderMultipleFO window is active.
    ''' </summary>
    Private Sub mnuAMOSell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAMOSell.Click, SellToolStripMenuItem1.Click
        Try
            Call UserActionLog("MainMDI", "mnuAMOSell_Click", g_OrderRequestCode)

            Dim mdichild As Form
            mdichild = ActiveMdiChild

            If mdichild IsNot Nothing Then
                If mdichild.Name = "SuperMultiple" Or mdichild.Name = "TraderMultipleFO" Then
                    Call UserActionLog("MainMDI", "mnuAMOSell_Click: ActiveMdiChild = Super Multiple", g_OrderRequestCode)
                    Exit Sub
                End If
            End If

            g_LastKPressTime = GetDate()
            ' The final True argument is what separates this from the regular sell handler.
            OpenBuyWindow(OrderBuySell.SELL, "D", False, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Multiple-order buy with scope "S"; while a GlobalBuySell window is active the click is
    ''' logged and ignored.
    ''' </summary>
    Private Sub MnuSmoBuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BuyToolStripMenuItem.Click, MnuSmoBuy.Click
        Try

            If (ActiveMdiChild IsNot Nothing) AndAlso ActiveMdiChild.Name = "GlobalBuySell" Then
                Call UserActionLog("MainMDI", "MnuSmoBuy_Click: ActiveMdiChild = Global BuySell", g_OrderRequestCode)
                Exit Sub
            End If

            Call UserActionLog("MainMDI", "MnuSmoBuy_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            OpenSuperMultipleOrder(OrderBuySell.BUY, "S", False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuSmoSell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SellToolStripMenuItem.Click, MnuSmoSell.Click
        Try

            ' The inner check repeats the outer condition and is always true here, so a
            ' GlobalBuySell window always causes the exit.
            If (ActiveMdiChild IsNot Nothing) AndAlso ActiveMdiChild.Name = "GlobalBuySell" Then
                If ActiveMdiChild IsNot Nothing Then
                    Call UserActionLog("MainMDI", "MnuSmoSell_Click: ActiveMdiChild = Global BuySell", g_OrderRequestCode)
                    Exit Sub
                End If
            End If
            Call UserActionLog("MainMDI", "MnuSmoSell_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            OpenSuperMultipleOrder(OrderBuySell.SELL, "S", False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless GlobalParam.AppLoginStatus is True. With an active MDI child it sets
    ''' bCanOpenSMO when that child can supply a scrip (or is itself an order window that is free)
    ''' and then calls SuperMiltipleOrder; otherwise, or with no active child, it calls
    ''' OpenSMOrderWin, which alone receives AHOrder.
    ''' </summary>
    Public Sub OpenSuperMultipleOrder(ByVal OrderType As Int16, ByVal OrderScopType As String, ByVal p_bIsALIASWindow As Boolean, Optional AHOrder As Boolean = False)
        If GlobalParam.AppLoginStatus = True Then
            Try

                Dim ExchangeMD As Char
                Dim ExchTypeMD As Char
                Dim TokenNoMD As Long = 0
                Dim SymbolMD As String
                Dim mobjWin As Form

                mobjWin = ActiveMdiChild

                Dim bCanOpenSMO As Boolean = False
                ' LastPrice stays 0.0 and is passed unchanged to SuperMiltipleOrder.
                Dim LastPrice As Double = 0.0

                If mobjWin Is Nothing And GlobalParam.AppLoginStatus = True Then
                    Call OpenSMOrderWin(OrderType, OrderScopType, AHOrder)
                    Exit Sub
                End If

                ' Each branch compares names in upper case on both sides, so "frmOrderOdin"
                ' matches a form named "FRMORDERODIN". Any other active form leaves bCanOpenSMO
                ' False and falls through to OpenSMOrderWin.
                If mobjWin.Name.ToUpper = "frmOrderOdin".ToUpper Then
                    ' A RequestType above 0 makes the click a no-op for this window; otherwise its
                    ' side and scope are switched to match the request.
                    If objOdinBuySell.RequestType > 0 Then Exit Sub
                    bCanOpenSMO = True
                    objOdinBuySell.IsALIASWindow = p_bIsALIASWindow
                    ' IIf returns Object, so the True or False result is converted back to Boolean
                    ' on assignment; only OrderBuySell.BUY gives True.
                    objOdinBuySell.BuySell = IIf(OrderType = OrderBuySell.BUY, True, False)
                    objOdinBuySell.OrderFor = OrderScopType
                ElseIf mobjWin.Name.ToUpper = "SuperMultiple".ToUpper Then
                    If frmSuperMultiple.RequestType > 0 Then Exit Sub
                    bCanOpenSMO = True
                    frmSuperMultiple.IsALIASWindow = p_bIsALIASWindow
                    frmSuperMultiple.BuySell = IIf(OrderType = OrderBuySell.BUY, True, False)
                    frmSuperMultiple.OrderFor = OrderScopType

                    ExchangeMD = frmSuperMultiple.ExchangeMD
                    ExchTypeMD = frmSuperMultiple.ExchTypeMD
                    TokenNoMD = frmSuperMultiple.TokenNoMd
                    ' Scope "C" hides the limit order group; any other scope, including "S" from
                    ' the menu handlers, shows it.
                    If OrderScopType = "C" Then
                        frmSuperMultiple.gbLimitOrder.Visible = False
                    Else
                        frmSuperMultiple.gbLimitOrder.Visible = True
                    End If

                    frmSuperMultiple.HeaderText()

                ElseIf mobjWin.Name.ToUpper = "frmOrderfoOdin".ToUpper Then
                    ' Only the order type is updated here; token and exchange stay at their
                    ' defaults, so SuperMiltipleOrder receives TokenNoMD 0.
                    If OrderFOOdinWin.RequestType > 0 Then Exit Sub
                    bCanOpenSMO = True
                    OrderFOOdinWin.OrderType = OrderType

                ElseIf mobjWin.Name.ToUpper = "frmnewChart".ToUpper Then
                    Dim objChartwin As frmNewChart = mobjWin
                    TokenNoMD = objChartwin.ScripCode
                    SymbolMD = objChartwin.Symbol
                    ExchangeMD = objChartwin.Exchange
                    ExchTypeMD = objChartwin.ExchType
                    bCanOpenSMO = True

                ElseIf mobjWin.Name.ToUpper = "FrmWebChart".ToUpper Then
                    Dim objChartwin As FrmWebChart = mobjWin
                    TokenNoMD = objChartwin.ScripCode
                    SymbolMD = objChartwin.Symbol
                    ExchangeMD = objChartwin.Exchange
                    ExchTypeMD = objChartwin.ExchType
                    bCanOpenSMO = True
                ElseIf mobjWin.Name.ToUpper = "FrmNewMarketDepth".ToUpper Then
                    Dim objDWin As FrmNewMarketDepth = mobjWin
                    ' A depth window with TokenNo 0 leaves bCanOpenSMO False, so a fresh order
                    ' window opens through OpenSMOrderWin instead.
                    If objDWin.TokenNo > 0 Then
                        TokenNoMD = objDWin.TokenNo
                        ' Only the first character of the exchange and exchange type strings is
                        ' kept, matching the Char variables that carry them.
                        ExchangeMD = objDWin.Exchange.Substring(0, 1)
                        ExchTypeMD = objDWin.ExchType.Substring(0, 1)
                        ' Any OrderType other than BUY is passed to getCurrentRate as SELL.
                        Call getCurrentRate(TokenNoMD, IIf(OrderType = OrderBuySell.BUY, OrderBuySell.BUY, OrderBuySell.SELL), ExchangeMD, ExchTypeMD)
                        SymbolMD = objDWin.Symbol
                        bCanOpenSMO = True
                    End If
                ElseIf mobjWin.Name.ToUpper = "MarketWatch".ToUpper Then
                    Dim objMW As MarketWatch = mobjWin
                    ' Row 0 of the flex grid is its fixed header, so r1 must be at least 1 to
                    ' point at a scrip row.
                    If objMW.Grid.Selection.r1 > 0 Then
                        ' A selected row with no Token value ends the whole request, with neither
                        ' window opened.
                        If objMW.Grid.Rows(objMW.Grid.Selection.r1)("Token") Is Nothing Then
                            Exit Sub
                        End If
                        TokenNoMD = objMW.Grid.Rows(objMW.Grid.Selection.r1)("Token")
                        ExchangeMD = objMW.Grid.Rows(objMW.Grid.Selection.r1)("Exch")
                        ExchTypeMD = objMW.Grid.Rows(objMW.Grid.Selection.r1)("Exch Type")
                        Call getCurrentRate(TokenNoMD, IIf(OrderType = OrderBuySell.BUY, OrderBuySell.BUY, OrderBuySell.SELL), ExchangeMD, ExchTypeMD)
                    End If
                    ' This is set even when no data row is selected, so SuperMiltipleOrder is then
                    ' called with TokenNoMD 0 rather than OpenSMOrderWin.
                    bCanOpenSMO = True
                ElseIf mobjWin.Name.ToUpper = "frmReport".ToUpper Then
                    Dim objReportFirst As frmReport = CType(mobjWin, frmReport)
                    Dim objR As System.Windows.Forms.DataGridViewRow
                    ' Tab 0 reads the orders grid, tab 1 trades and tab 2 net position; any other
                    ' tab, or a grid without enough rows, ends the request.
                    If objReportFirst.TabCtrl.SelectedIndex = 0 Then
                        If objReportFirst.grOrders.Rows.Count > 0 Then
                            objR = objReportFirst.grOrders.CurrentRow
                        Else
                            Exit Sub
                        End If
                    ElseIf objReportFirst.TabCtrl.SelectedIndex = 2 Then
                        ' The net position grid needs more than one row, while the orders and
                        ' trades grids need only one.
                        If objReportFirst.grNetPos.Rows.Count > 1 Then
                            objR = objReportFirst.grNetPos.CurrentRow
                        Else
                            Exit Sub
                        End If

                    ElseIf objReportFirst.TabCtrl.SelectedIndex = 1 Then
                        If objReportFirst.grTrades.Rows.Count > 0 Then
                            objR = objReportFirst.grTrades.CurrentRow
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If

                    ' The current row's "Scrip Code", "Exch" and "Exch Type" cells give the token
                    ' and exchange, and getCurrentRate is called for them before the order window
                    ' opens.
                    TokenNoMD = objR.Cells("Scrip Code").Value
                    ExchangeMD = objR.Cells("Exch").Value
                    ExchTypeMD = objR.Cells("Exch Type").Value
                    Call getCurrentRate(TokenNoMD, IIf(OrderType = OrderBuySell.BUY, OrderBuySell.BUY, OrderBuySell.SELL), ExchangeMD, ExchTypeMD)
                    bCanOpenSMO = True
                ElseIf mobjWin.Name.ToUpper = "frmmarketAnal".ToUpper Then
                    Dim objMArket As frmMarketAnalEquity = mobjWin
                    Dim objR As System.Windows.Forms.DataGridViewRow
                    ' Tabs are matched by page object: tabPage9 uses the action watch grid,
                    ' tabPage1 the 52-week high grid and TabPage2 the 52-week low grid; any other
                    ' tab ends the request.
                    If objMArket.tabCont1.SelectedTab.Equals(objMArket.tabPage9) Then
                        If objMArket.grActionWatch.Rows.Count > 0 Then
                            objR = objMArket.grActionWatch.CurrentRow
                        Else
                            Exit Sub
                        End If
                    ElseIf objMArket.tabCont1.SelectedTab.Equals(objMArket.tabPage1) Then
                        If objMArket.gr52WeekHigh.Rows.Count > 0 Then
                            objR = objMArket.gr52WeekHigh.CurrentRow
                        Else
                            Exit Sub
                        End If
                    ElseIf objMArket.tabCont1.SelectedTab.Equals(objMArket.TabPage2) Then
                        If objMArket.gr52WeekLow.Rows.Count > 0 Then
                            objR = objMArket.gr52WeekLow.CurrentRow
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                    ' Only the "Code" cell is read here, so the exchange and exchange type stay
                    ' unset and getCurrentRate is not called.
                    TokenNoMD = objR.Cells("Code").Value
                    bCanOpenSMO = True
                ElseIf mobjWin.Name.ToUpper = "frmsingleMrkAnalysis".ToUpper Then
                    Dim objMarketWindow As frmSingleMrkAnalysis = mobjWin
                    ' Only the action watch and 52-week high and low window types are accepted;
                    ' any other type, or an empty grid, ends the request.
                    If _
                        objMarketWindow.WindowType = MarketAnalysis.ActionWatch _
                        Or objMarketWindow.WindowType = MarketAnalysis.Week52High _
                        Or objMarketWindow.WindowType = MarketAnalysis.Week52Low Then
                        If objMarketWindow.m_Grid.Rows.Count > 0 Then
                            TokenNoMD = objMarketWindow.m_Grid.CurrentRow.Cells("Code").Value
                            bCanOpenSMO = True
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                ElseIf mobjWin.Name.ToUpper = "TraderMultipleFO".ToUpper Then
                    ' Handled like the SuperMultiple branch: a pending request blocks the click,
                    ' otherwise the side, scope and alias flag are updated and the scrip already
                    ' loaded in that form is reused.
                    If frmTradeMultiplefo.RequestType > 0 Then Exit Sub
                    bCanOpenSMO = True
                    frmTradeMultiplefo.IsALIASWindow = p_bIsALIASWindow
                    frmTradeMultiplefo.BuySell = IIf(OrderType = OrderBuySell.BUY, True, False)
                    frmTradeMultiplefo.OrderFor = OrderScopType

                    ExchangeMD = frmTradeMultiplefo.ExchangeMD
                    ExchTypeMD = frmTradeMultiplefo.ExchTypeMD
                    TokenNoMD = frmTradeMultiplefo.TokenNoMd
                    If OrderScopType = "C" Then
                        frmTradeMultiplefo.gbLimitOrder.Visible = False
                    Else
                        frmTradeMultiplefo.gbLimitOrder.Visible = True
                    End If

                    frmTradeMultiplefo.HeaderText()
                End If

                ' bCanOpenSMO decides between routing the scrip gathered above into
                ' SuperMiltipleOrder and opening an empty order window through OpenSMOrderWin.
                If bCanOpenSMO = True Then
                    Call SuperMiltipleOrder(OrderType, TokenNoMD, ExchangeMD, ExchTypeMD, False, LastPrice, 0, OrderScopType, False, False)
                Else
                    Call OpenSMOrderWin(OrderType, OrderScopType, AHOrder)
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        End If
    End Sub

    Private Sub MnuTradeBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTradeBook.Click
        Try
            g_LastKPressTime = GetDate()
            ' Index 1 matches the trades tab checked in OpenSuperMultipleOrder.
            OpenReportWindow(1, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuNetPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNetPosition.Click
        Try
            g_LastKPressTime = GetDate()
            ' Index 2 matches the net position tab checked in OpenSuperMultipleOrder.
            OpenReportWindow(2, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuMargin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMargin.Click
        Try
            ' Unlike the order, trade and net position handlers, this one does not update
            ' g_LastKPressTime.
            OpenReportWindow(3, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuHolding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHoldings.Click
        Try
            ' Index 5 is passed here; index 4 is not used by any handler in this class.
            OpenReportWindow(5, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the terminal is not locked. Otherwise it refreshes the activity
    ''' timestamp and undoes MnuLock_Click (the windows it closed stay closed).
    ''' </summary>
    Private Sub UnlockTerminal()
        Try

            If g_IsLock = False Then Exit Sub

            g_LastKPressTime = GetDate()
            g_IsLock = False
            ' Timer1 and Timer2 are enabled again together with the lock flag being cleared,
            ' before the Lock and Unlock menu items are swapped back.
            Timer1.Enabled = True
            Timer2.Enabled = True
            MnuLock.Visible = True
            MnuUnlock.Visible = False
            ' The header is rebuilt from g_ClientCode.
            frmMDI.HeaderText(g_ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

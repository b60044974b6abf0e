' Part of the main MDI window: it turns buy and sell shortcuts into order windows, feeds scrips
' from the shared ScripAdd1 panel into market watch windows, and runs periodic order-book checks.
' OpenBuyWindow looks at the active MDI child and either passes the buy/sell side into an
' order-entry window that is already open, or reads token, exchange, exchange type and rate from
' the selected row. It then hands those values to OrderWindowForOdin. The scrip-adding routines
' read their input from ScripAdd1 rather than their arguments. Timer2_Tick relies on
' LastTimerTimeForTimer2 being set at the end of each tick.
Imports C1.Win.C1FlexGrid
Imports Mutual_Fund

Imports System.Net.Http.Headers
Imports System.Net.Http

Imports C1.Win.C1Command
Imports Newtonsoft.Json.Linq
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OrderType 0 means buy and anything else means sell. Every branch below is chosen by
    ''' comparing the active child's Name without regard to case. Branches for order-entry windows
    ''' only set flags on those windows, so ltoken, cExch, cExchType and dRate stay empty. Branches
    ''' for grids and charts fill those values from the current selection.
    ''' </summary>
    Public Sub OpenBuyWindow(ByVal OrderType As Int16, ByVal OrderScopType As String, ByVal p_bIsALIASWindow As Boolean, Optional ByVal AHOrder As Boolean = False)
        Dim ltoken As Long = 0
        Dim dRate As Double = 0
        Dim sSymbol As String = ""
        Dim cExch As Char
        Dim cExchType As Char
        Try
            Dim frm As Form
            Dim blnOpenOrder As Boolean = False
            frm = Me.ActiveMdiChild
            ' The early exit only happens when there is no active child and AppLoginStatus is
            ' True. With no child and AppLoginStatus False, reading frm.Name raises an exception,
            ' which the Catch at the end logs.
            If frm Is Nothing And AppLoginStatus = True Then Exit Sub
            If frm.Name.ToUpper = "frmOrderOdin".ToUpper Then

                ' A nonzero RequestType makes the key press do nothing for this window. The same
                ' check is repeated for each order-entry form below.
                If objOdinBuySell.RequestType > 0 Then
                    Exit Sub
                End If
                blnOpenOrder = True

                objOdinBuySell.IsALIASWindow = p_bIsALIASWindow
                ' Maps OrderType to a flag, so 0 gives True (buy) and any other value gives False.
                objOdinBuySell.BuySell = IIf(OrderType = 0, True, False)
                objOdinBuySell.OrderFor = OrderScopType

            ElseIf frm.Name.ToUpper = "SuperMultiple".ToUpper Then
                If frmSuperMultiple.RequestType > 0 Then
                    Exit Sub
                End If
                blnOpenOrder = True
                frmSuperMultiple.IsALIASWindow = p_bIsALIASWindow
                frmSuperMultiple.BuySell = IIf(OrderType = 0, True, False)
                ' OrderFor is only replaced for scope "S" or "C". Any other scope leaves the
                ' window's previous OrderFor value in place.
                If OrderScopType = "S" Or OrderScopType = "C" Then
                    frmSuperMultiple.OrderFor = OrderScopType
                End If

            ElseIf frm.Name.ToUpper = "TraderMultipleFO".ToUpper Then
                If TraderMultipleFO.RequestType > 0 Then
                    Exit Sub
                End If
                blnOpenOrder = True
                TraderMultipleFO.IsALIASWindow = p_bIsALIASWindow
                TraderMultipleFO.BuySell = IIf(OrderType = 0, True, False)
                If OrderScopType = "S" Or OrderScopType = "C" Then
                    TraderMultipleFO.OrderFor = OrderScopType
                End If

            ElseIf frm.Name.ToUpper = "frmOrderfoOdin".ToUpper Then
                If OrderFOOdinWin.RequestType > 0 Then
                    Exit Sub
                End If
                blnOpenOrder = True
                OrderFOOdinWin.OrderType = OrderType
            ElseIf frm.Name.ToUpper = "frmnewChart".ToUpper Then
                Dim chart As frmNewChart
                chart = CType(frm, frmNewChart)
                ltoken = chart.ScripCode
                dRate = 0
                sSymbol = chart.Symbol
                cExch = chart.Exchange
                cExchType = chart.ExchType
                blnOpenOrder = True
            ElseIf frm.Name.ToUpper = "FrmWebChart".ToUpper Then
                Dim chart As FrmWebChart
                chart = CType(frm, FrmWebChart)
                ltoken = chart.ScripCode
                dRate = 0
                sSymbol = chart.Symbol
                cExch = chart.Exchange
                cExchType = chart.ExchType
                blnOpenOrder = True
            ElseIf frm.Name.ToUpper = "FrmNewMarketDepth".ToUpper Then
                Dim dTick As FrmNewMarketDepth
                dTick = CType(frm, FrmNewMarketDepth)

                ' A depth window with no token (TokenNo 0) opens nothing. Exchange and type are
                ' taken as the first character of their strings.
                If dTick.TokenNo > 0 Then
                    ltoken = dTick.TokenNo
                    cExch = CChar(dTick.Exchange.Substring(0, 1))
                    cExchType = CChar(dTick.ExchType.Substring(0, 1))
                    dRate = getCurrentRate(ltoken, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), cExch, cExchType)
                    sSymbol = dTick.Symbol
                    blnOpenOrder = True
                End If
            ElseIf frm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim dMarketWatch As MarketWatch
                dMarketWatch = CType(frm, MarketWatch)
                ' Row 0 is never used as a selection. If no data row is selected, the code still
                ' reaches blnOpenOrder with token 0 and rate 0, so an empty order window opens.
                If dMarketWatch.Grid.Selection.r1 > 0 Then
                    If dMarketWatch.Grid.Rows(dMarketWatch.Grid.Selection.r1).Item("Token") Is Nothing Then
                        Exit Sub
                    End If
                    ltoken = CLng(dMarketWatch.Grid.Rows(dMarketWatch.Grid.Selection.r1).Item("Token"))
                    cExch = CChar(dMarketWatch.Grid.Rows(dMarketWatch.Grid.Selection.r1).Item("Exch"))
                    cExchType = CChar(dMarketWatch.Grid.Rows(dMarketWatch.Grid.Selection.r1).Item("Exch Type"))
                    dRate = getCurrentRate(ltoken, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), cExch, cExchType)
                End If

                blnOpenOrder = True
            ElseIf frm.Name.ToUpper = "frmReport".ToUpper Then
                Dim dReport As frmReport

                dReport = CType(frm, frmReport)
                Dim drow As DataGridViewRow
                Dim strscripKey As String = ""

                ' Which grid is read depends on the tab index: 0 for orders, 1 for trades, 2 for
                ' net position, 5 for holdings. Any other tab exits without opening anything. The
                ' net-position grid needs at least two rows before its current row is used.
                If dReport.TabCtrl.SelectedIndex = 0 Then
                    If dReport.grOrders.Rows.Count <= 0 Then Exit Sub
                    drow = dReport.grOrders.CurrentRow
                ElseIf dReport.TabCtrl.SelectedIndex = 2 Then
                    If dReport.grNetPos.Rows.Count <= 1 Then Exit Sub
                    drow = dReport.grNetPos.CurrentRow
                ElseIf dReport.TabCtrl.SelectedIndex = 1 Then
                    If dReport.grTrades.Rows.Count <= 0 Then Exit Sub
                    drow = dReport.grTrades.CurrentRow
                ElseIf dReport.TabCtrl.SelectedIndex = 5 Then
                    If dReport.grHoldingsAPI.Rows.Count <= 0 Then Exit Sub
                    drow = dReport.grHoldingsAPI.CurrentRow
                    cExchType = CChar(drow.Cells("Exch Type").Value)
                    cExch = CChar(drow.Cells("Exchange").Value.ToString.Substring(0, 1))
                    ' A holdings Scrip Code containing "/" after its first character holds two
                    ' codes. Exchange "B" takes the part after the slash and other exchanges take
                    ' the part before it. For example, "111/222" gives 222 on B and 111 on N.
                    If drow.Cells("Scrip Code").Value.ToString.IndexOf("/") >= 1 Then
                        If cExch = "B" Then
                            ltoken = CLng(drow.Cells("Scrip Code").Value.ToString.Split("/")(1))
                        Else
                            ltoken = CLng(drow.Cells("Scrip Code").Value.ToString.Split("/")(0))
                        End If

                    Else
                        ltoken = CLng(drow.Cells("Scrip Code").Value)
                    End If

                Else
                    Exit Sub
                End If
                If dReport.TabCtrl.SelectedIndex = 2 Then
                    ' For net position, the exchange, exchange type and token all come through
                    ' ScripKeySplit from the Key and Exchange cells. The else branch below is what
                    ' reads Scrip Code, Exch and Exch Type for the orders and trades tabs.
                    frmReport.ScripKeySplit(drow.Cells("Key").Value, drow.Cells("Exchange").Value, cExch, cExchType, ltoken)
                ElseIf dReport.TabCtrl.SelectedIndex = 5 Then

                Else
                    ltoken = CLng(drow.Cells("Scrip Code").Value)
                    cExch = CChar(drow.Cells("Exch").Value)
                    cExchType = CChar(drow.Cells("Exch Type").Value)

                End If


                ' The rate for the side is looked up from the identifiers gathered above, with
                ' OrderType 0 requesting the buy side.
                dRate = getCurrentRate(ltoken, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), cExch, cExchType)
                blnOpenOrder = True

            ElseIf frm.Name.ToUpper = "frmMarketAnalEquity".ToUpper Then
                Dim drow As DataGridViewRow
                Dim dMarketAnalEq As frmMarketAnalEquity
                dMarketAnalEq = CType(frm, frmMarketAnalEquity)
                ' Only the action-watch, 52-week-high and 52-week-low tabs open an order. The rate
                ' comes straight from the row's Current Rate cell instead of from getCurrentRate.
                If dMarketAnalEq.tabCont1.SelectedTab.Equals(dMarketAnalEq.tabPage9) Then
                    If dMarketAnalEq.grActionWatch.Rows.Count <= 0 Then Exit Sub
                    drow = dMarketAnalEq.grActionWatch.CurrentRow
                ElseIf dMarketAnalEq.tabCont1.SelectedTab.Equals(dMarketAnalEq.tabPage1) Then
                    If dMarketAnalEq.gr52WeekHigh.Rows.Count <= 0 Then Exit Sub
                    drow = dMarketAnalEq.gr52WeekHigh.CurrentRow
                ElseIf dMarketAnalEq.tabCont1.SelectedTab.Equals(dMarketAnalEq.TabPage2) Then
                    If dMarketAnalEq.gr52WeekLow.Rows.Count <= 0 Then Exit Sub
                    drow = dMarketAnalEq.gr52WeekLow.CurrentRow
                Else
                    Exit Sub
                End If

                ltoken = CLng(drow.Cells("Code").Value)
                cExch = CChar(drow.Cells("Exch").Value)
                cExchType = CChar(drow.Cells("ExchType").Value)
                dRate = CDbl(drow.Cells("Current Rate").Value)
                blnOpenOrder = True
            ElseIf frm.Name.ToUpper = "frmsingleMrkAnalysis".ToUpper Then
                Dim dMarketAnalEq As frmSingleMrkAnalysis
                dMarketAnalEq = CType(frm, frmSingleMrkAnalysis)
                ' Only these three window types are accepted. Just the token is read, so cExch and
                ' cExchType keep their default Char values and the rate is 0.
                If dMarketAnalEq.WindowType = MarketAnalysis.ActionWatch Or dMarketAnalEq.WindowType = MarketAnalysis.Week52High Or dMarketAnalEq.WindowType = MarketAnalysis.Week52Low Then
                    If dMarketAnalEq.m_Grid.Rows.Count <= 0 Then Exit Sub
                    ltoken = CLng(dMarketAnalEq.m_Grid.CurrentRow.Cells("Code").Value)
                    dRate = 0
                    blnOpenOrder = True
                Else
                    Exit Sub
                End If

            ElseIf frm.Name.ToUpper = "frmSpreadOrder".ToUpper Then
                If frmSpdOrder.RequestType > 0 Then
                    Exit Sub
                End If
                ' Spread orders always use exchange type "P".
                cExchType = "P"
                blnOpenOrder = True
                frmSpdOrder.OrderType = OrderType

            ElseIf frm.Name.ToUpper = "frmSpreadOrderBook".ToUpper Then
                ' The active spread order book is stored in the shared frmSpdOrderbook field as
                ' well as being read here.
                frmSpdOrderbook = CType(frm, frmSpreadOrderBook)
                If frmSpdOrderbook.OrderDataGridvw.Rows.Count <= 0 Then Exit Sub

                Dim drow As DataGridViewRow = frmSpdOrderbook.OrderDataGridvw.CurrentRow
                If drow.Cells("Scrip Code") Is Nothing Then Exit Sub
                ltoken = CLng(drow.Cells("Scrip Code").Value)
                cExch = CChar(drow.Cells("Exch").Value)
                cExchType = "P"

                blnOpenOrder = True
            ElseIf frm.Name.ToUpper = "frmDashBoard".ToUpper Then
                ' The dashboard and OTB branches never set blnOpenOrder. A buy press (OrderType 0)
                ' is forwarded as F1 to the related form's active control, and a sell press does
                ' nothing.
                If OrderType = 0 Then
                    m_frmOFS.CheckControlFocus(Keys.F1, m_frmOFS.ActiveControl)
                End If
            ElseIf frm.Name.ToUpper = "frmOTB".ToUpper Then
                If OrderType = 0 Then
                    m_frmOFB.CheckControlFocus(Keys.F1, m_frmOFB.ActiveControl)
                End If
            End If
            If blnOpenOrder Then
                ' The final order window receives the gathered values together with the caller's
                ' scope, alias flag and after-hours flag.
                OrderWindowForOdin(OrderType, ltoken, p_bIsALIASWindow, cExch, cExchType, dRate, 0, OrderScopType, False, AHOrder)
            End If

        Catch ex As Exception
            ' Exceptions from any branch, including bad casts from grid cells, are logged and not
            ' rethrown.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens or reuses the single SuperMultiple window and prepares it for the requested side and
    ''' scope.
    ''' </summary>
    Private Sub OpenSMOrderWin(ByVal OrderType As Int16, ByVal OrderScopType As String, Optional ByVal AHOrder As Boolean = False)
        Try
            Dim blnFirstTimeOrderWindow As Boolean = False
            ' A new SuperMultiple is created when none exists or the previous one was disposed.
            ' Otherwise the existing instance is reused and only reset below.
            If frmSuperMultiple Is Nothing Then
                frmSuperMultiple = New SuperMultiple
                frmSuperMultiple.pLeft = g_OrderWindowPos.Left
                frmSuperMultiple.pTop = g_OrderWindowPos.Top
                blnFirstTimeOrderWindow = True

            ElseIf (frmSuperMultiple Is Nothing) Or frmSuperMultiple.IsDisposed Then
                frmSuperMultiple = New SuperMultiple
                frmSuperMultiple.pLeft = g_OrderWindowPos.Left
                frmSuperMultiple.pTop = g_OrderWindowPos.Top
                blnFirstTimeOrderWindow = True

            End If
            frmSuperMultiple.MdiParent = Me
            ' Position, scope and after-hours flag are applied on every call, so a reused window
            ' also moves back to g_OrderWindowPos.
            frmSuperMultiple.pLeft = g_OrderWindowPos.Left
            frmSuperMultiple.pTop = g_OrderWindowPos.Top
            frmSuperMultiple.OrderFor = OrderScopType
            frmSuperMultiple.AfterHours = IIf(AHOrder = True, "Y", "N")
            ' OrderType is used directly as the combo index, so 0 selects the first buy/sell
            ' entry.
            frmSuperMultiple.cmbBuySell.SelectedIndex = OrderType
            frmSuperMultiple.lblNoScrip.Visible = True
            frmSuperMultiple.rdbNSE.Checked = True
            ' Scope "C" hides the limit-order group, and every other scope shows it.
            If OrderScopType = "C" Then
                frmSuperMultiple.gbLimitOrder.Visible = False
            Else
                frmSuperMultiple.gbLimitOrder.Visible = True
            End If
            ' For client logins the client code is filled from g_ClientCode and its input and
            ' label are hidden.
            If GlobalParam.UserRole = UserRole.Client Then
                frmSuperMultiple.quavotraClientCode.Text = g_ClientCode
                frmSuperMultiple.quavotraClientCode.Visible = False
                frmSuperMultiple.lblClientCodeEQ.Visible = False
            End If
            frmSuperMultiple.Show()

            If GlobalParam.UserRole = UserRole.Client And blnFirstTimeOrderWindow = True And g_IsTMOCashRegistor = False Then

                Dim strEncry As String = Encode64(GetDate.ToString("MMM/dd/yyy hh:mm:ss tt"))
                Dim strEncryReqCode As String = Encode64(g_OrderRequestCode)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim ServerTime As DateTime = GetDate()
            Dim diff As Integer = DateDiff(DateInterval.Minute, g_LastKPressTime, GetDate())

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MainMDI_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        Try
            Dim frm As Form
            frm = Me.ActiveMdiChild
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuMarketNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExchMessages.Click
        Try
            ' Each menu action is recorded with UserActionLog before it runs.
            UserActionLog("MainMDI", "MnuMarketNews_Click", g_OrderRequestCode)

            ' Exchange messages are shown by sliding open the TbExchMessage page of the docking
            ' tab.
            C1DockingTab1.SlideShowPage(TbExchMessage)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuAddNewScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddNewScrip.Click
        Try

            UserActionLog("MainMDI", "mnuAddNewScrip_Click", g_OrderRequestCode)
            ' The add-scrip panel's visibility follows the menu item's checked state. Exceptions
            ' here are swallowed without logging.
            ScripAdd1.Visible = mnuAddNewScrip.Checked
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetFocusInMW()
        Try
            ' When no MDI child is active, ActiveMdiChild is Nothing and the resulting
            ' exception is only logged.
            If Me.ActiveMdiChild.Name.ToUpper = "Marketwatch".ToUpper Then
                Dim frmM As MarketWatch
                frmM = CType(Me.ActiveMdiChild, MarketWatch)
                frmM.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one "code|exchange|type" string from the ScripAdd1 combos and adds it to the active
    ''' market watch. For example, exchange index 0 with type index 0 and code 123 gives "123|N|C".
    ''' </summary>
    Private Sub SendScripInMW()
        Dim frm As Form
        frm = Me.ActiveMdiChild
        Dim objArrayList As New ArrayList
        Try
            ' With no active child, frm is Nothing, and the resulting exception is logged by the
            ' Catch.
            If frm.Name.ToUpper = "Marketwatch".ToUpper Then
                If ScripAdd1.TxtScripCode.Text.Trim <> "" Then
                    Dim objFrmMW As MarketWatch
                    objFrmMW = CType(frm, MarketWatch)

                    If ScripAdd1.CmbExch.SelectedIndex = 0 Then
                        If ScripAdd1.cmbExchType.SelectedIndex = 0 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|C")
                        ElseIf ScripAdd1.cmbExchType.SelectedIndex = 1 And ScripAdd1.cmbContractType.SelectedIndex = 0 Or ScripAdd1.cmbExchType.SelectedIndex = 2 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|D")
                        ElseIf ScripAdd1.cmbExchType.SelectedIndex = 3 Or ScripAdd1.cmbExchType.SelectedIndex = 4 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|U")
                        ElseIf ScripAdd1.cmbExchType.SelectedIndex = 1 And ScripAdd1.cmbContractType.SelectedIndex = 1 Or ScripAdd1.cmbExchType.SelectedIndex = 2 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|P")
                        End If
                    ElseIf ScripAdd1.CmbExch.SelectedIndex = 1 Then
                        If ScripAdd1.cmbExchType.SelectedIndex = 0 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|B|C")
                        ElseIf ScripAdd1.cmbExchType.SelectedIndex = 1 Or ScripAdd1.cmbExchType.SelectedIndex = 2 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|B|D")
                        ElseIf ScripAdd1.cmbExchType.SelectedIndex = 3 Or ScripAdd1.cmbExchType.SelectedIndex = 4 Then
                            objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|B|U")
                        End If
                    ElseIf ScripAdd1.CmbExch.SelectedIndex = 2 Then
                        ' Exchange indexes 2 to 5 ignore the type combo and each map to a fixed
                        ' exchange/type pair. Any higher index exits without adding.
                        objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|M|D")
                    ElseIf ScripAdd1.CmbExch.SelectedIndex = 3 Then
                        objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|X")
                    ElseIf ScripAdd1.CmbExch.SelectedIndex = 4 Then
                        objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|M|U")
                    ElseIf ScripAdd1.CmbExch.SelectedIndex = 5 Then
                        objArrayList.Add(ScripAdd1.TxtScripCode.Text + "|N|S")
                    Else
                        Exit Sub
                    End If

                    objFrmMW.objAddScrip1_AddScrip(objArrayList)
                End If
            Else
                ' When the active child is not a market watch, the only feedback is a tooltip on
                ' the add button.
                ToolTip1.ToolTipTitle = "Add Scrip"
                ToolTip1.SetToolTip(ScripAdd1.CmdAdd, "Please select the market watch to add a scrip")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The payload is built from the ScripAdd1 text and the Exch argument as "code,exch". The
    ''' ScripCode and ExchType arguments are not read.
    ''' </summary>
    Private Sub SendScripInMutualFundMW(ByVal ScripCode As String, ByVal Exch As String, ByVal ExchType As String)
        Dim frm As Form
        frm = Me.ActiveMdiChild
        Dim objArrayList As New ArrayList

        Dim m_MFmktwatch As Mutual_Fund.frmMarketWatch
        Try
            ' If the active child is a mutual fund market watch, the scrip goes straight to it.
            If frm.Name.ToUpper = "FrmMarketWatch".ToUpper Then
                If ScripAdd1.TxtScripCode.Text.Trim <> "" Then
                    m_MFmktwatch = CType(frm, Mutual_Fund.frmMarketWatch)

                    objArrayList.Add(ScripAdd1.TxtScripCode.Text & "," & Exch)

                    m_MFmktwatch.objAddScrip1_AddScrip(objArrayList, SegmentFlag.segMFInstrument)

                End If
            Else
                Dim FrmNoForms As Boolean = True
                ' Otherwise the first mutual fund market watch among the MDI children is used.
                ' When there is none, a new one is created below.
                For Each CheckForm As Form In Me.MdiChildren
                    If CheckForm.Name.ToUpper = "FrmMarketWatch".ToUpper Then

                        m_MFmktwatch = CType(CheckForm, Mutual_Fund.frmMarketWatch)
                        FrmNoForms = False
                        Exit For
                    End If
                Next

                If m_MFmktwatch Is Nothing Then
                    MFMarketWatch = New Mutual_Fund.frmMarketWatch
                    ' The new window's MFOrder event is wired to MFWindow_MFOrder before it is
                    ' shown. DoEvents lets the window load before the scrip is added.
                    AddHandler MFMarketWatch.MFOrder, AddressOf MFWindow_MFOrder
                    MFMarketWatch.MdiParent = Me
                    MFMarketWatch.Show()
                    Application.DoEvents()

                    objArrayList.Add(ScripAdd1.TxtScripCode.Text & "," & Exch)

                    MFMarketWatch.objAddScrip1_AddScrip(objArrayList, SegmentFlag.segMFInstrument)
                    Application.DoEvents()
                Else
                    objArrayList.Add(ScripAdd1.TxtScripCode.Text & "," & Exch)
                    m_MFmktwatch.objAddScrip1_AddScrip(objArrayList, SegmentFlag.segMFInstrument)

                    ' An existing window is brought to the front after the scrip has been added to
                    ' it.
                    m_MFmktwatch.BringToFront()
                    Application.DoEvents()

                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs two order-history checks relative to the previous tick's time, for every role except
    ''' SupperUser.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            Dim objArrayList As New ArrayList
            If GlobalParam.UserRole <> Module1.UserRole.SupperUser Then
                ' The tick only exits early when a table exists and its first table has no rows. A
                ' dataset with no tables still runs the filters.
                If g_DSOrderHistory.Tables.Count > 0 Then
                    If g_DSOrderHistory.Tables(0).Rows.Count <= 0 Then Exit Sub
                End If

                ' This filter looks for orders still in the prepared or sent status that were
                ' placed between 26 and 20 seconds before the previous tick. With the previous
                ' tick at T, the window is T−26s to T−20s. Any match shows a message asking the
                ' user to refresh the order book.
                Dim sSelFilter As String = "(Status='" & Module1.OrdStatusPrepforExch & "' OR Status='" & Module1.OrdStatusSent25p & "')"
                sSelFilter = sSelFilter & " AND LocalOrderTime>='" & CStr(DateAdd(DateInterval.Second, -26, LastTimerTimeForTimer2)) & "'"
                sSelFilter = sSelFilter & " AND LocalOrderTime<='" & CStr(DateAdd(DateInterval.Second, -20, LastTimerTimeForTimer2)) & "'"
                Dim dr() As Data.DataRow = GetDataRow(g_DSOrderHistory, sSelFilter, "")
                If dr.GetUpperBound(0) >= 0 Then
                    frmMDI.ConfirmationsMess("Please refresh the order book in order to get the confirmation of " & OrdStatusPrepforExch & " order(s).", False)

                End If



                ' This filter looks for confirmed, partly executed or modified at-market orders
                ' placed from 3 minutes before to 4 seconds after the previous tick.
                sSelFilter = "Status in('" & Module1.OrdStatusConfByExch & "','" & Module1.OrdStatusPartlyExec & "','Modified')"
                sSelFilter = sSelFilter & " AND AtMarket='Y'"
                sSelFilter = sSelFilter & " AND LocalOrderTime>='" & CStr(DateAdd(DateInterval.Minute, -3, LastTimerTimeForTimer2)) & "'"
                sSelFilter = sSelFilter & " AND LocalOrderTime<='" & DateAdd(DateInterval.Second, 4, LastTimerTimeForTimer2) & "'"

                dr = GetDataRow(g_DSOrderHistory, sSelFilter, "")
                If dr.GetUpperBound(0) >= 0 Then
                    Dim i As Integer

                    For i = 0 To dr.GetUpperBound(0)
                        ' Each match is sent as a "ClientCode,ExchOrderID" string in one
                        ' SendTradeInformationReq call.
                        objArrayList.Add(dr(i).Item("ClientCode") & "," & dr(i).Item("ExchOrderID"))
                    Next

                    If objArrayList.Count > 0 Then

                        WebSerMethod.SendTradeInformationReq(objArrayList)

                    End If


                End If

            End If
            ' The tick time is updated last, so the next tick's windows are measured from this
            ' one. A tick that throws does not advance the time.
            LastTimerTimeForTimer2 = GetDate()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class

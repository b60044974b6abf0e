' Works out which scrip and price an order should start from, based on the active MDI child
' window, then opens either the Odin order window or the global order entry window. The same
' partial form also runs an inactivity lock timer, moves broadcast tick updates onto the UI thread
' for the tick list, opens one snap quote window per market segment, and pushes scrips from the
' scrip-add bar into equity or mutual fund market watches. A second timer rescans the shared order
' history on each tick. It warns about orders still waiting at the exchange and asks the web
' service for trade details of recent at-market orders. Most handlers share module-level state
' such as ActiveMdiChild, frmGlobalBuySell, fLocked, the snap quote fields and g_DSOrderHistory,
' and log any exception through ErrorLog.
Option Strict Off
Option Explicit On
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form
#Region "Variable Declaration"

#End Region

#Region "Function of forms(OpenBuywindow, BroadcastMsg, Timer1_tick)"
    ''' <summary>
    ''' Reads the scrip code and a starting rate from the active child's current selection, then
    ''' calls OrderWindowForOdin with them. OrderType 0 means buy and any other value means sell.
    ''' With no active child nothing happens. A child whose name matches no branch leaves
    ''' bOpenWindow False, which opens the global order window instead. Branches that find no
    ''' selection often leave the code and rate at 0 and still open the window.
    ''' </summary>
    Public Sub OpenBuyWindow(ByVal OrderType As Short, ByVal OrderScopType As String, ByVal p_bIsALIASWindow As Boolean)
        Dim objChart As MyChart.frmChart
        Dim objMarketWatch As MarketWatch
        Dim intScripCode As Long
        Dim SellPrice, BuyPrice, TriggerPrice As Double
        Dim Companyname As String = ""
        Dim ScripCode As String = ""
        Dim dblRate As Double = 0
        Dim dblQty As Double = 0
        Dim blnOpenWth As Boolean
        Dim chExchange As Char
        Dim chExchType As Char
        Dim objReportWin As frmReport
        Dim objMktExcWin As frmMarketAnal
        Dim objFoNetposwindow As frmOdinNetposition
        Dim objIntegratedNetWin As frmIntegratedNet
        Dim Status As String
        Dim ExchOrdId As String
        Dim objActWatchwin As frmSingleMrkAnalysis
        Dim DisclosedQty As Double
        Dim SelectedScrip As String = ""
        Dim bOrginalRequest As Boolean
        Dim strPartprods As String
        Dim activewin As System.Windows.Forms.Form
        Dim strValidity As String
        Dim bOpenWindow As Boolean
        Dim objChildForm As System.Windows.Forms.Form
        Dim objSnap As frmSnapQuote
        Dim intProdtype As Integer
        Dim objOdinOrderBook As frmOrderBook
        Dim objMWNode As System.Windows.Forms.DataGridViewRow, objMktAnalNode As System.Windows.Forms.DataGridViewRow, objActionWatch As System.Windows.Forms.DataGridViewRow
        activewin = Me.ActiveMdiChild
        bOpenWindow = False
        Try
            If activewin Is Nothing Then
                Exit Sub
            End If
            ' When the active child is already an order window, a RequestType above 0 leaves it
            ' untouched. Otherwise only its buy/sell side is updated, and OrderWindowForOdin is
            ' then called with scrip code 0 and rate 0.
            If activewin.Name.ToUpper = "frmOrderComm".ToUpper Then
                If OrderWinComm.RequestType > 0 Then Exit Sub
                bOpenWindow = True
                OrderWinComm.OrderType = OrderType
            ElseIf activewin.Name.ToUpper = "GlobalBuySell".ToUpper Then
                If frmGlobalBuySell.RequestType > 0 Then Exit Sub
                bOpenWindow = True
                ' Maps OrderType 0 to BUY and every other value to SELL. The same mapping is used
                ' for every getCurrentRate call below.
                frmGlobalBuySell.OrderType = IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL)
                frmGlobalBuySell.OrderFor = OrderScopType
            ElseIf activewin.Name.ToUpper = "frmOrderOdin".ToUpper Then
                If objOdinBuySell.RequestType > 0 Then Exit Sub
                bOpenWindow = True
                objOdinBuySell.IsALIASWindow = p_bIsALIASWindow
                objOdinBuySell.BuySell = IIf(OrderType = 0, True, False)
                objOdinBuySell.OrderFor = OrderScopType
            ElseIf activewin.Name.ToUpper = "frmOrderfoOdin".ToUpper Then
                If (OrderFOOdinWin.RequestType > 0) Then Exit Sub
                bOpenWindow = True
                OrderFOOdinWin.OrderType = OrderType
            ElseIf activewin.Name.ToUpper = "frmchart".ToUpper Then
                objChart = activewin
                intScripCode = objChart.ScripToken
                dblRate = 0
                ScripCode = objChart.Symbol
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmMarketDepth".ToUpper Then
                Dim objform As frmMarketDepth
                objform = activewin
                intScripCode = objform.TokenNo
                ' Only the first character of the exchange and exchange type strings is kept,
                ' because the rate lookup takes Char arguments.
                chExchange = objform.Exchange.Substring(0, 1)
                chExchType = objform.ExchType.Substring(0, 1)
                dblRate = getCurrentRate(intScripCode, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), chExchange, chExchType)
                ScripCode = objform.Symbol
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmsnapquote".ToUpper Then
                objSnap = activewin
                intScripCode = objSnap.ScripCode
                If OrderType = 0 Then
                    ' Buying starts from the quote's sell price and selling from its buy price.
                    ' Blank label text gives 0. Other text is converted implicitly under Option
                    ' Strict Off, and non-numeric text throws into the Catch.
                    dblRate = IIf(Trim$(objSnap.lblSellPrice.Text) = "", 0, objSnap.lblSellPrice.Text)
                Else
                    dblRate = IIf(Trim$(objSnap.lblBuyPrice.Text) = "", 0, objSnap.lblBuyPrice.Text)
                End If
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "MarketWatch".ToUpper Then
                objMarketWatch = activewin
                ' When r1 is 0 or less, no row is read: the scrip code and rate stay 0 but the
                ' window still opens.
                If objMarketWatch.Grid.Selection.r1 > 0 Then
                    'BSE Derivatives/Currency scrips added in market watch crashing while double click
                    If objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Token") Is Nothing Then Exit Sub
                    intScripCode = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Token")
                    chExchange = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Exch")
                    chExchType = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Exch Type")
                    dblRate = getCurrentRate(intScripCode, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), chExchange, chExchType)
                End If
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmReport".ToUpper Then
                objReportWin = activewin
                ' Only the order book, net position and trade book tabs supply a row; any other
                ' tab exits. The net position grid must hold more than one row, while the other
                ' two grids need only one.
                If objReportWin.TabCtrl.SelectedIndex = enuReport.ORDERBOOK Then
                    If objReportWin.grOrders.Rows.Count <= 0 Then Exit Sub
                    objMWNode = objReportWin.grOrders.CurrentRow
                ElseIf objReportWin.TabCtrl.SelectedIndex = enuReport.NETPOSITION Then
                    If objReportWin.grNetPos.Rows.Count <= 1 Then Exit Sub
                    objMWNode = objReportWin.grNetPos.CurrentRow
                ElseIf objReportWin.TabCtrl.SelectedIndex = enuReport.TRADEBOOK Then
                    If objReportWin.grTrades.Rows.Count <= 0 Then Exit Sub
                    objMWNode = objReportWin.grTrades.CurrentRow
                Else
                    Exit Sub
                End If
                ' Cell values are converted implicitly; assigning the exchange cells to Char keeps
                ' their first character.
                intScripCode = objMWNode.Cells("Scrip Code").Value
                chExchange = objMWNode.Cells("Exch").Value
                chExchType = objMWNode.Cells("Exch Type").Value
                dblRate = getCurrentRate(intScripCode, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), chExchange, chExchType)
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmmarketAnal".ToUpper Then
                objMktExcWin = activewin
                If objMktExcWin.tabCont1.SelectedTab.Equals(objMktExcWin.tabPage9) = True Then
                    If objMktExcWin.grActionWatch.Rows.Count <= 0 Then Exit Sub
                    objMktAnalNode = objMktExcWin.grActionWatch.CurrentRow

                ElseIf objMktExcWin.tabCont1.SelectedTab.Equals(objMktExcWin.tabPage1) = True Then
                    If objMktExcWin.gr52WeekHigh.Rows.Count <= 0 Then Exit Sub
                    objMktAnalNode = objMktExcWin.gr52WeekHigh.CurrentRow


                ElseIf objMktExcWin.tabCont1.SelectedTab.Equals(objMktExcWin.TabPage2) = True Then
                    If objMktExcWin.gr52WeekLow.Rows.Count <= 0 Then Exit Sub
                    objMktAnalNode = objMktExcWin.gr52WeekLow.CurrentRow
                Else
                    Exit Sub
                End If
                ' Market analysis grids supply only a code, so the rate is left at 0 and the
                ' exchange is not looked up.
                intScripCode = objMktAnalNode.Cells("Code").Value
                dblRate = 0
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmOrderBook".ToUpper Then
                objOdinOrderBook = activewin
                Dim lstv As System.Windows.Forms.ListView
                lstv = objOdinOrderBook.lstvGrid
                If (lstv.Items.Count <= 0) Then Exit Sub
                ' The list view is focused before FocusedItem is read. Each cell is then located
                ' by the column key name, so renaming a column key breaks this lookup.
                lstv.Focus()
                intScripCode = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("ScripCode").Index).Text
                chExchange = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("Exchange").Index).Text
                chExchType = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("Exchange Type").Index).Text
                dblRate = getCurrentRate(intScripCode, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), chExchange, chExchType)
                lstv = Nothing
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmsingleMrkAnalysis".ToUpper Then
                objActWatchwin = activewin
                ' Only action watch and 52-week high or low windows supply a row; every other
                ' window type exits without opening anything.
                If objActWatchwin.WindowType = MarketAnalysis.ActionWatch Or objActWatchwin.WindowType = MarketAnalysis.Week52High Or objActWatchwin.WindowType = MarketAnalysis.Week52Low Then
                    If objActWatchwin.m_Grid.Rows.Count <= 0 Then Exit Sub
                    objActionWatch = objActWatchwin.m_Grid.CurrentRow

                    intScripCode = objActionWatch.Cells("Code").Value
                    dblRate = 0
                    bOpenWindow = True
                Else
                    Exit Sub
                End If
            ElseIf activewin.Name.ToUpper = "frmOdinNetposition".ToUpper Then
                objFoNetposwindow = activewin
                If objFoNetposwindow.CurrentGridType = frmOdinNetposition.GridType.AllSecurity Or _
                             objFoNetposwindow.CurrentGridType = frmOdinNetposition.GridType.SingleClient Then
                    Dim lstv As System.Windows.Forms.ListView
                    lstv = objFoNetposwindow.lsvGrid
                    If (lstv.Items.Count <= 0) Then Exit Sub
                    lstv.Focus()
                    intScripCode = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("ScripCode").Index).Text
                    lstv = Nothing

                ElseIf objFoNetposwindow.CurrentGridType = frmOdinNetposition.GridType.SingleSecurity Then
                    ' The scrip code is the last space-separated word of the selected node ("Name
                    ' Code"; a name may hold spaces). For any other grid type the code stays 0, yet
                    ' the window still opens.
                    intScripCode = objFoNetposwindow.trvHeader.SelectedNode.Text.Substring(objFoNetposwindow.trvHeader.SelectedNode.Text.LastIndexOf(" "))
                End If
                dblRate = 0
                bOpenWindow = True
            ElseIf activewin.Name.ToUpper = "frmIntegratedNet".ToUpper Then
                Dim lstv As System.Windows.Forms.ListView
                objIntegratedNetWin = activewin
                lstv = objIntegratedNetWin.lsvGrid
                If lstv.Items.Count > 2 Then ' selecting first 2 items as one is header and the other is blank line
                    lstv.Focus()
                    intScripCode = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("Scrip Code").Index).Text
                    chExchange = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("Exchange").Index).Text
                    chExchType = lstv.Items(lstv.FocusedItem.Index).SubItems(lstv.Columns("Exchange Type").Index).Text
                    dblRate = getCurrentRate(intScripCode, IIf(OrderType = 0, OrderBuySell.BUY, OrderBuySell.SELL), chExchange, chExchType)
                End If
                lstv = Nothing
                ' With two or fewer list items no row is read, so the window opens with scrip code
                ' 0 and rate 0.
                bOpenWindow = True
            End If
            If bOpenWindow = True Then
                ' The two arguments after dblRate are always 0 and False from this method.
                Call OrderWindowForOdin(OrderType, intScripCode, p_bIsALIASWindow, dblRate, 0, OrderScopType, False)
            Else
                OpenGlobalOrderWin(OrderType)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the single frmGlobalBuySell instance, creating it only when it is Nothing. It is
    ''' placed at the saved order-window position. OrderType becomes the combo index, so 0 selects
    ''' the first entry.
    ''' </summary>
    Private Sub OpenGlobalOrderWin(ByVal OrderType As Short)
        Try
            If frmGlobalBuySell Is Nothing Then
                frmGlobalBuySell = New GlobalBuySell()
            End If
            frmGlobalBuySell.MdiParent = Me
            frmGlobalBuySell.pLeft = CShort(g_OrderWindowPos.Left)
            frmGlobalBuySell.pTop = CShort(g_OrderWindowPos.Top)
            frmGlobalBuySell.Width = 445
            frmGlobalBuySell.Height = 80
            frmGlobalBuySell.cmbBuySell.SelectedIndex = OrderType
            ' Client types at or below TStrading get their own client code filled in and hidden,
            ' so they cannot enter another code.
            If GlobalParam.iClientType <= eClientType.TStrading Then
                frmGlobalBuySell.txtClientCode.Text = g_ClientCode
                frmGlobalBuySell.txtClientCode.Visible = False
                frmGlobalBuySell.lblClientCodeEQ.Visible = False
            End If
            frmGlobalBuySell.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Locks the terminal when the minutes since the last key press exceed TerminalLockTime.
    ''' DateDiff counts minute boundaries crossed: with a limit of 10, a last key press at 10:00:59
    ''' and a tick at 10:11:00 give 11 and lock.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim dtTime As Date
            Dim iMinutes As Integer
            dtTime = GetDate()
            iMinutes = DateDiff(DateInterval.Minute, g_LastKPressTime, GetDate())
            If (iMinutes > GeneralSetting.TerminalLockTime) Then
                If fLocked Is Nothing Then
                    fLocked = New frmUnlock()
                End If
                ' The timer is stopped before the modal dialog, so no further tick can stack a
                ' second lock while ShowDialog blocks. The lock flag is mirrored into the mutual
                ' fund module before open windows are closed.
                Timer1.Enabled = False
                g_IsLock = True
                Mutual_Fund.Module1.g_IsLock = g_IsLock
                ChangeManagerMapping(g_ClientCode)
                CloseOnLockTerminal()
                fLocked.ShowDialog()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region



#Region "Market Watch tick update delegate"
    ''' <summary>
    ''' Has the same signature as UpdateTickList, so the method can pass itself to Control.Invoke.
    ''' </summary>
    Delegate Sub cUpdateTickList(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

    ''' <summary>
    ''' Called from outside the UI thread, it re-invokes itself synchronously through Invoke, and
    ''' the UI-thread pass does the work. The lookup key is the scrip code followed by the exchange
    ''' and exchange type characters; for example, 500, "B" and "C" give "500BC". Its index in
    ''' alBCastScripCodes selects the matching entry in alBCastdata.
    ''' </summary>
    Public Sub UpdateTickList(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim i As Integer = -1
            Dim objbcast As BcastData
            If Me.InvokeRequired Then
                Dim d As New cUpdateTickList(AddressOf UpdateTickList)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                i = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
                If i < 0 Then Exit Sub
                objbcast = alBCastdata.Item(i)
                If Not (objTickList Is Nothing) Then
                    ' Rows are added only when the open tick list shows the same token. Inserting
                    ' at index 1 leaves item 0 in place and puts the newest tick directly below
                    ' it.
                    If objTickList.Token = objbcast.Token Then
                        objTickList.ListView1.Items.Insert(1, Format(objbcast.Time, "hh:mm:ss tt"))
                        objTickList.ListView1.Items(1).SubItems.Add(Format(objbcast.LastRate, "0.00"))
                        objTickList.ListView1.Items(1).SubItems.Add(CStr(objbcast.LastQty))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "Other Subs(Main_MDI, ShowMessages)"
    ''' <summary>
    ''' While an unlock form exists, activating any child sends focus back to its password box and
    ''' skips the chart tracking.
    ''' </summary>
    Private Sub MainMDI_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        Try
            If Not fLocked Is Nothing Then
                fLocked.Focus()
                fLocked.quavotraPassword.Focus()
                Exit Sub
            End If

            If ActiveMdiChild Is Nothing Then
                Exit Sub
            Else
                Call lastActivechart()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MnuMarketNews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExchMessages.Click
        Try

            ' Records the menu action before showing the message window for the key passed below.
            Call UserActionLog("MainMDI", "MnuMarketNews_Click", g_OrderRequestCode)
            ShowMessageWindow("arketNews")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click

    End Sub

    ''' <summary>
    ''' Keeps a single equity snap quote window: an existing instance is only selected. A new one is
    ''' set to exchange "N" and type "C" before it is shown.
    ''' </summary>
    Private Sub mnuSnapQuoteEquity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSnapQuoteEquity.Click

        Try
            Call UserActionLog("MainMDI", "mnuSnapQuoteEquity_Click", g_OrderRequestCode)
            If Not objSnapQuoteEquity Is Nothing Then
                objSnapQuoteEquity.Select()
                Exit Sub
            End If
            objSnapQuoteEquity = New frmSnapQuote()
            objSnapQuoteEquity.MdiParent = Me
            objSnapQuoteEquity.Exch = "N"
            objSnapQuoteEquity.ExchType = "C"
            objSnapQuoteEquity.Text = "Snap Quote (Equity)"
            objSnapQuoteEquity.Show()
            objSnapQuoteEquity.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same single-instance rule as the equity snap quote, with exchange type "D" instead.
    ''' </summary>
    Private Sub mnuSnapQuoteDrivatives_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSnapQuoteFO.Click
        Try
            Call UserActionLog("MainMDI", "mnuSnapQuoteDrivatives_Click", g_OrderRequestCode)
            If Not objSnapQuoteDerivativ Is Nothing Then
                objSnapQuoteDerivativ.Select()
                Exit Sub
            End If
            objSnapQuoteDerivativ = New frmSnapQuote()
            objSnapQuoteDerivativ.MdiParent = Me
            objSnapQuoteDerivativ.ExchType = "D"
            objSnapQuoteDerivativ.Exch = "N"
            objSnapQuoteDerivativ.Text = "Snap Quote (Derivatives)"
            objSnapQuoteDerivativ.Show()
            objSnapQuoteDerivativ.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Script add"

    Private Sub mnuAddNewScrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddNewScrip.Click
        Try
            Call UserActionLog("MainMDI", "mnuAddNewScrip_Click", g_OrderRequestCode)
            ' The scrip-add bar's visibility follows the menu item's checked state. Any exception
            ' here is swallowed without logging.
            ScripAdd1.Visible = mnuAddNewScrip.Checked
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the active child only when it is a market watch; for any other child it does
    ''' nothing.
    ''' </summary>
    Private Sub SetFocusInMW()
        Try
            If Me.ActiveMdiChild.Name.ToUpper = "Marketwatch".ToUpper Then
                Dim objMw As MarketWatch
                objMw = Me.ActiveMdiChild
                objMw.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the scrip-add text in a one-item list, the form that objAddScrip1_AddScrip takes.
    ''' Blank text and non-market-watch windows are ignored.
    ''' </summary>
    Private Sub SendScripInMW()
        Dim ActiveWin As System.Windows.Forms.Form
        Dim MwScrip As ArrayList
        Dim Mw As MarketWatch


        ActiveWin = Me.ActiveMdiChild
        MwScrip = New ArrayList
        Try
            If ActiveWin.Name.ToUpper = "Marketwatch".ToUpper Then
                If Not ScripAdd1.TxtScripCode.Text.Trim = "" Then

                    Mw = ActiveWin
                    MwScrip.Add(ScripAdd1.TxtScripCode.Text)
                    Mw.objAddScrip1_AddScrip(MwScrip)
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry sent is the scrip-add text plus a comma and Exch; for example, "1234" with "B"
    ''' gives "1234,B". If the active child is a mutual fund market watch, it receives the scrip,
    ''' and blank text is skipped there.
    ''' </summary>
    Private Sub SendScripInMutualFundMW(ByVal ScripCode As String, ByVal Exch As String, ByVal ExchType As String)
        Dim ActiveWin As System.Windows.Forms.Form
        Dim MwScrip As ArrayList
        Dim C As Integer
        Dim Mw As Mutual_Fund.frmMarketWatch

        ActiveWin = Me.ActiveMdiChild
        MwScrip = New ArrayList
        Try
            If ActiveWin.Name.ToUpper = "FrmMarketWatch".ToUpper Then


                If Not ScripAdd1.TxtScripCode.Text.Trim = "" Then

                    Mw = ActiveWin
                    MwScrip.Add(ScripAdd1.TxtScripCode.Text + "," + Exch)
                    Mw.objAddScrip1_AddScrip(MwScrip, 0)
                End If
            Else

                ' Otherwise the first mutual fund market watch among the MDI children is used.
                For Each ChildForm As System.Windows.Forms.Form In Me.MdiChildren

                    If ChildForm.Name.ToUpper = "FrmMarketWatch".ToUpper Then
                        Mw = ChildForm
                        Exit For
                    End If
                Next
                ' When no mutual fund market watch exists, a new one is opened. The scrip is
                ' then added to the found or new window.
                If Mw Is Nothing Then
                    Mw = New Mutual_Fund.frmMarketWatch
                    Mw.MdiParent = Me
                    Mw.Show()
                    ' DoEvents lets the newly shown window process pending messages before the
                    ' scrip is added to it.
                    System.Windows.Forms.Application.DoEvents()
                End If
                MwScrip.Add(ScripAdd1.TxtScripCode.Text + "," + Exch)
                Mw.objAddScrip1_AddScrip(MwScrip, 0)

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

#End Region


#Region "Timer 2 : To Send Trade Confirmation"
    ''' <summary>
    ''' Static dtTime keeps the time of the previous completed tick, so both filter windows are
    ''' measured from that moment. On the first call it starts at the current date. Global margin
    ''' clients skip the scan and only advance dtTime.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Static dtTime As Date = GetDate()
        Dim strFilter As String
        Dim intRowCnt As Integer
        Dim arrFilteredRows() As DataRow
        Dim alApplid As ArrayList
        Dim arPrepforSend As New ArrayList
        alApplid = New ArrayList
        Try
            If GlobalParam.iClientType <> eClientType.GlobalMargin Then
                ' An empty first table ends the tick before dtTime is updated, so the next tick
                ' measures from the older time again.
                If (g_DSOrderHistory.Tables.Count > 0) AndAlso g_DSOrderHistory.Tables(0).Rows.Count <= 0 Then
                    Exit Sub
                End If
                strFilter = "(Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSent25p & "')"
                ' Selects orders still prepared for or sent to the exchange that were placed 20 to
                ' 26 seconds before the previous tick. For example, with dtTime 10:00:30 the
                ' window runs from 10:00:04 to 10:00:10.
                strFilter = strFilter & " AND LocalOrderTime>='" & DateAdd(DateInterval.Second, -26, dtTime) & "'"
                strFilter = strFilter & " AND LocalOrderTime<='" & DateAdd(DateInterval.Second, -20, dtTime) & "'"
                arrFilteredRows = GetDataRow(g_DSOrderHistory, strFilter)
                If arrFilteredRows.GetUpperBound(0) >= 0 Then
                    ' One message is shown however many rows match.
                    frmMsg.ConfirmationsMess("Please refresh the order book in order to get the confirmation of " & OrdStatusPrepforExch & " order(s).", False, False)
                End If
                ' Selects confirmed, partly executed or modified at-market orders placed from
                ' three minutes before the previous tick up to four seconds after it.
                strFilter = "Status in('" & OrdStatusConfByExch & "','" & OrdStatusPartlyExec & "','Modified')"
                strFilter = strFilter & " AND AtMarket='Y'"
                strFilter = strFilter & " AND LocalOrderTime>='" & DateAdd(DateInterval.Minute, -3, dtTime) & "'"
                strFilter = strFilter & " AND LocalOrderTime<='" & DateAdd(DateInterval.Second, 4, dtTime) & "'"
                arrFilteredRows = GetDataRow(g_DSOrderHistory, strFilter)
                If arrFilteredRows.GetUpperBound(0) >= 0 Then
                    For intRowCnt = 0 To arrFilteredRows.GetUpperBound(0)
                        ' Each request item is "ClientCode,ExchOrderID", one per matching row, and
                        ' the whole list is sent in a single call.
                        arPrepforSend.Add(arrFilteredRows(intRowCnt)("ClientCode") & "," & arrFilteredRows(intRowCnt)("ExchOrderID"))
                    Next
                    If arPrepforSend.Count > 0 Then
                        ' Send req to sntp
                        WebSerMethod.SendTradeInformationReq(arPrepforSend)
                    End If
                End If
            End If
            dtTime = GetDate()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region


End Class

' Builds and drives a tabbed report window for mutual fund orders and holdings. At load it lays
' out the order and holding grids. It fills them from DataRow arrays or from single updates, and
' turns grid actions into MFOrderModifyCancelBSE and MFOrder events for the host to handle. Order
' rows go in newest first, both in bulk through OrderReport and one at a time through AddRecord,
' and ModifiedRecord later finds a row by exchange or broker order ID to update it. Refresh
' buttons send requests and are then disabled, while Timer1 counts seconds in the per-button
' status fields until it re-enables them. The client-code box and its label are shared by all tabs
' and moved to whichever tab is selected; g_ClientCode, the scheme master and the activity log are
' global state read throughout, and LabelPosition, CloseWaitSign and RefreshSelTab marshal calls
' from other threads onto the UI thread with Invoke.
Imports Functions

Partial Public Class frmMFReport
#Region "Declare Variable"
    ''' <summary>
    ''' Holds scrip codes as strings; AddScripCodeInArr adds each code only once, by comparing its
    ''' string form before adding.
    ''' </summary>
    Public m_ContainScrip As New ArrayList
    Public arrScripCode As New ArrayList
    Public arrCurrentRate As New ArrayList

    ''' <summary>
    ''' RTF font-size control word such as \fs20. UpdateActivitylog takes it once from the box's
    ''' first RTF and puts it in front of every later message so all lines keep the same size.
    ''' </summary>
    Dim sfsize As String = ""
    ''' <summary>
    ''' Countdown fields read by Timer1_Tick. A request sets one to 0 and each one-second tick adds
    ''' 1. When a field reaches its own trigger (15 here, 59 for holdings, 39 for rates, 10 for
    ''' margin), the button is re-enabled and the field is parked at 71. Any value above 60 is left
    ''' alone, so the starting 70 keeps a counter idle.
    ''' </summary>
    Private m_TradeButtonStatus As Short = 70
    Private m_HoldingBtnStatus As Short = 70
    Private m_getRatebtnStatus As Short = 70
    ''' <summary>
    ''' Starts at 30, already past its trigger of 10, so ticks carry it up to 61 and stop there
    ''' without touching btnUpdateMargin.
    ''' </summary>
    Private m_MarginbtnStatus As Short = 30
    ''' <summary>
    ''' Colour toggle for BUY and SELL lines in UpdateActivitylog: a SELL written at 0 sets it to 1,
    ''' a BUY written at 1 resets it to 0, and FillActivityLog sets it to 0 before replaying the
    ''' log.
    ''' </summary>
    Private m_ichg As Integer = 0

    ''' <summary>
    ''' The grids are public so code outside the form can reach them; grOrders.KeyDown and
    ''' grHoldings.CellClick are handled below through WithEvents.
    ''' </summary>
    Public WithEvents grOrders As New DataGridView
    Public grTrades As New DataGridView
    Public WithEvents grNetPos As New DataGridView
    Public grMargin As New DataGridView
    Public WithEvents grHoldings As New DataGridView

    Private grOrderDetail As New DataGridView
    Private DisFrombottom As Short = 50
    ''' <summary>
    ''' Declared without a type, so it is an Object holding 5; CreateOrderGrid uses it as the left
    ''' offset of the first order-tab button.
    ''' </summary>
    Private DisFromLeft = 5

    Private IsLoadComplete As Boolean = False
    '--------------------------------------------
    Private m_bSortNetPos As Boolean = False

    Private m_GridRow As DataGridViewRow
    ''' <summary>
    ''' Each constant is passed as both Name and HeaderText when a column is added, and cells are
    ''' then looked up by that name, so changing the text changes the header and every lookup
    ''' together. OrderReport, HoldingReport and OrderWindowForOdin also use m_Exch, m_Symbol,
    ''' m_Name, m_Status, m_Amount, m_NavDate, m_ExchOrderTime, m_OldOrderUnits and m_ISIN as
    ''' DataRow column names, so those must stay equal to the source tables' columns.
    ''' </summary>
    Private Const m_NseCode As String = "NSE Code"
    Private Const m_BseCode As String = "BSE Code"
    Private Const m_NSESymbol As String = "NSE Symbol"
    Private Const m_BSESymbol As String = "BSE Symbol"
    Private Const m_NSESeries As String = "NSE Series"
    Private Const m_BSESeries As String = "BSE Series"
    Private Const m_SchemeName As String = "Scheme Name"
    Private Const m_Units As String = "Units"
    Private Const m_NAV As String = "Current NAV"
    Private Const m_CurrValue As String = "Current Value"
    Private Const m_ISIN As String = "ISIN"


    Private WithEvents btnUpdateHoldings As New Button
    Private Const m_Exch As String = "Exch"
    Private Const m_RequestType As String = "Request Type"

    Private Const m_Scheme As String = "Scheme Code"
    Private Const m_Symbol As String = "Symbol"
    Private Const m_BuySell As String = "BuySell"
    Private Const m_PurType As String = "PurchaseType"
    Private Const m_Folio As String = "Folio Number"
    Private Const m_OldOrderUnits As String = "OldOrderUnits"

    Private Const m_Amount As String = "Amount"
    Private Const m_Status As String = "Status"
    Private Const m_ExchOrderID As String = "ExchangeOrderID"
    Private Const m_ExchOrderTime As String = "ExchOrderTime"

    Private Const m_ExchType As String = "Exch Type"
    Private Const m_ScripCode As String = "Scrip Code"
    Private Const m_Name As String = "Name"
    Private Const m_NavDate As String = "NavDate"
    Private Const m_Qty As String = "Qty"

    Private Const m_OrderRequesterCode As String = "Order Requester"
    Private Const m_AtMarket As String = "AtMarket"
    Private Const m_OrderFor As String = "OrderFor"
    Private Const m_Rate As String = "Rate"
    Private Const m_WithSL As String = "With SL"
    Private Const m_TriggerRate As String = "Trigger Rate"

    Private Const m_SLTriggered As String = "SL Triggered"
    Private Const m_TradedQty As String = "Traded Qty"
    Private Const m_AvgTradedRate As String = "AvgTraded Rate"

    Private Const m_BrokerOrderID As String = "Broker OrderID"
    Private Const m_ExchangeOrderID As String = "Exchange OrderID"
    Private Const m_LastExchangeTime As String = "Last Exchange Time"

    Private Const m_PendingQty As String = "Pending Qty"
    Private Const m_ExchTradeID As String = "Exch TradeID"
    Private Const m_TradeTime As String = "Trade Time"
    Private Const m_TT As String = "TT"
    Private Const m_BuyQty As String = "Buy Qty"
    Private Const m_BoughtQty As String = "Bought Qty"
    Private Const m_AvgBuyRate As String = "Avg Buy Rate"
    Private Const m_BuyValue As String = "Buy Value"
    Private Const m_SellQty As String = "Sell Qty"
    Private Const m_AvgSellRate As String = "Avg Sell Rate"
    Private Const m_SellValue As String = "Sell Value"

    Private Const m_NetQty As String = "Net Qty"
    Private Const m_BookedPL As String = "Booked PL"
    Private Const m_MtmPL As String = "MtmPL"
    Private Const m_CurrRate As String = "Current Rate"
    Private Const m_Description As String = "Description"
    Private Const m_OldOrderQty As String = "Old Order Qty"
    Private Const m_TotalQty As String = "Total Qty"

    Private Const m_SoldQty As String = "Sold Qty"
    Private Const m_QtyToSell As String = "Qty To Sell"
    Private Const m_SellInBse As String = "Square Off In Bse"
    Private Const m_SellInNse As String = "Square Off In Nse"
    Private Const m_Exchange As String = "Exchange"
    Private Const m_Redemption As String = "Redemption"
    Private Const m_value As String = "Value"
    Private Const m_AtMkt As String = "AtMkt"

    Private Const m_ColExercise As String = "Exercise"
    Private Const m_NseRate As String = "NSERate"
    Private Const m_BseRate As String = "BSERate"

    Public Const m_LocalOrderID As String = "LocalOrderID"
    Private Const m_PL As String = "P/L"

    Private Const m_ClsRate As String = "Cls Rate"
    Private Const m_TradeType As String = "Trade Type"
    Private Const m_EIcon As String = "Information"
    Private Const m_HistoricalChart As String = "Chart"

    Private Const m_OpenQty As String = "Open Qty"
    Private Const m_AvgOpenRate As String = "Avg. Open Rate"

    Private Const m_OldUnit As String = "OldUnit"
    Private Const m_OldAmount As String = "OldAmount"
#End Region

#Region "Private Declaration"
    Private Const m_OSAll As Short = 0
    Private Const m_OSSendTo5P As Short = 1
    Private Const m_RecvBy5P As Short = 2
    Private Const m_RejectedBy5P As Short = 3
    Private Const m_SendToExch As Short = 4
    Private Const m_RecvByExch As Short = 5
    Private Const m_RejectedByExch As Short = 6
    Private Const m_OSPartly As Short = 7
    Private Const m_OSFully As Short = 8
    Private Const m_OSCancelled As Short = 9
    Private Const m_OSFrozen As Short = 10
    ''' <summary>
    ''' The exchange and instrument codes equal the item indexes that SetExchComboBox and
    ''' SetInstrumentComboBox create (All = 0, NSE or Cash = 1, BSE or Deriv = 2), so a filter's
    ''' SelectedIndex can be compared with them directly.
    ''' </summary>
    Private Const m_ExchangeAll As Short = 0
    Private Const m_ExchangeNSE As Short = 1
    Private Const m_ExchangeBSE As Short = 2
    Private Const m_InstrumentAll As Short = 0
    Private Const m_InstrumentCash As Short = 1
    Private Const m_InstrumentDrvi As Short = 2

    Private WithEvents btnSaveOReport As New Button
    Private WithEvents btnSaveTReport As New Button
    Private WithEvents btnSaveHReport As New Button
    Private WithEvents btnSaveNetPReport As New Button


    Private WithEvents btnModifyOrder As New Button
    Private WithEvents btnCancelOrder As New Button
    Private WithEvents btnCancelAll As New Button
    Private WithEvents btnSquareOff As New Button
    Private WithEvents btnUpdateMargin As New Button
    Public WithEvents btnUpdateOrders As New Button
    Private WithEvents btnUpdateTrades As New Button
    Private WithEvents btnUpdateNetPosition As New Button
    Private WithEvents btnGetRates As New Button
    Private WithEvents btnShow As New Button
    Public WithEvents btnCloseOrderDetail As New Button
    Public WithEvents btnShowPL As New Button
    Public WithEvents btnShowLedger As Button
    Public WithEvents btnShowDP As Button
    Private WithEvents lblOrderWait As New Label
    Private WithEvents lblTradeWait As New Label
    Private WithEvents lblNetPositionWait As New Label
    Private WithEvents lblHoldingWait As New Label
    Public webLedger As New WebBrowser
    Public webDP As WebBrowser
    Public webPLSummary As WebBrowser

    Private grbOrderDetail As New GroupBox
    Private WithEvents cmbOrderStatus As New ComboBox
    Private WithEvents cmbOrderExchange As New ComboBox
    Private WithEvents cmbOrderInstrument As New ComboBox
    Private WithEvents cmbTradesExchange As New ComboBox
    Private WithEvents cmbTradesInstrument As New ComboBox
    Private WithEvents cmbNetPosExchange As New ComboBox
    Private WithEvents cmbNetPosInstrument As New ComboBox
    ''' <summary>
    ''' Client-code box shared by every tab. AddCommanControls moves it to the selected tab on each
    ''' tab change, and its text names the client for refresh, holding and modify or cancel
    ''' requests.
    ''' </summary>
    Public WithEvents quavotraClientCode As New QUAVOTRA
    Public WithEvents atbholding As New QUAVOTRA

    Private WithEvents TxtHistoricalMessage As New RichTextBox
#End Region

    Private lblclient As New Label
    Private lblMessage As New Label
    Public lblOrderTotRow As New Label
    Public lblTradeTotRow As New Label
    Public lblNetTotRow As New Label
    Public lblHoldTotRow As New Label
    Public lblExeriseTotRow As New Label
    Public mlblCashShortHolding As New Label
    Public mlblCashLongHolding As New Label
    Public mlblDeriShortHolding As New Label
    Public mlblDeriLongHolding As New Label

    ''' <summary>
    ''' Copy of g_ClientCode that FillActivityLog takes to build its row filter.
    ''' </summary>
    Private m_ClientCode As String
    Private m_bReturnValue As Boolean = False
    ''' <summary>
    ''' Window bounds set through pLeft, pTop, pHeight and pWidth and applied by
    ''' frmReport_VisibleChanged. They stay 0 until set, and a height of 10 or less means nothing is
    ''' applied.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iwidth As Integer = 0

    Public Event MFOrderModifyCancel(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Long, ByVal DisQty As Long, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal SchemeName As String)
    ''' <summary>
    ''' Raised by OpenOrderWindowTT5 with the selected order row's values. The same amount and units
    ''' are sent as both new and old values, and the handler receives this form ByRef as Callingfrm.
    ''' </summary>
    Public Event MFOrderModifyCancelBSE(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal PurchaseAmt As Double, ByVal OldPurcvhaseAmt As Double, ByVal RedeemQty As Double, ByVal OldReDeemQty As Double, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal ExchOrderID As Long, ByVal ExchOrderTime As Long, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal NAV As Double, ByVal NAV_DATE As String, ByVal SchemeName As String, ByVal Series As String)
    ''' <summary>
    ''' Raised by OrderWindowForOdin for a new order built from a scheme-master row; that call
    ''' passes RequestType 0.
    ''' </summary>
    Public Event MFOrder(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Double, ByVal DisQty As Long, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal SchemeName As String)

    ''' <summary>
    ''' WaitSignForOrderTrade treats Start and StartForHolding as requests to show wait signs and
    ''' passes every other value on to CloseWaitSign.
    ''' </summary>
    Enum WaitSignCloseStatus
        Start = 0
        CloseForOrder = 1
        CloseForTrade = 2
        CloseForNetPosition = 3
        StartForHolding = 4
        CloseForHolding = 5
    End Enum

    ''' <summary>
    ''' Write-only switch for the wait signs. Start turns the order, trade and net-position wait
    ''' labels grey, loads the wait image into each, sizes them to 30 by 30 and centres each over
    ''' its grid. StartForHolding does the same for the holding label at 30 by 40, and any other
    ''' value goes to CloseWaitSign.
    ''' </summary>
    Public WriteOnly Property WaitSignForOrderTrade() As WaitSignCloseStatus
        Set(ByVal Value As WaitSignCloseStatus)
            Try
                If Value = WaitSignCloseStatus.Start Then
                    lblOrderWait.BackColor = Color.Gray
                    lblTradeWait.BackColor = Color.Gray
                    lblNetPositionWait.BackColor = Color.Gray
                    ' Image.FromFile keeps its file open for the image's lifetime, so each label
                    ' gets its own copy. The image a label held before is disposed only after the
                    ' new one is in place, which releases the old one's resources.
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        Dim oldOrderImage As Image = lblOrderWait.Image
                        Dim oldTradeImage As Image = lblTradeWait.Image
                        Dim oldNetPositionImage As Image = lblNetPositionWait.Image
                        lblOrderWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        lblTradeWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        lblNetPositionWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        If oldOrderImage IsNot Nothing Then oldOrderImage.Dispose()
                        If oldTradeImage IsNot Nothing Then oldTradeImage.Dispose()
                        If oldNetPositionImage IsNot Nothing Then oldNetPositionImage.Dispose()
                    End If
                    lblOrderWait.Width = 30
                    lblOrderWait.Height = 30

                    lblTradeWait.Width = 30
                    lblTradeWait.Height = 30

                    lblNetPositionWait.Width = 30
                    lblNetPositionWait.Height = 30

                    ' The shared name Wait is the key CloseWaitSign passes to RemoveByKey to take
                    ' the order label off TabOrders.
                    lblOrderWait.Name = "Wait"
                    lblTradeWait.Name = "Wait"
                    lblNetPositionWait.Name = "Wait"

                    lblOrderWait.BringToFront()
                    lblTradeWait.BringToFront()
                    lblNetPositionWait.BringToFront()
                    ' Controls.Add puts the label at the back of the tab's z-order, so
                    ' grOrders.SendToBack is needed afterwards for the label to show above the
                    ' grid.
                    TabOrders.Controls.Add(Me.lblOrderWait)
                    grOrders.SendToBack()

                    ' Centres the label on its grid. Left uses half the grid's width only, while
                    ' Top adds the grid's own Top. For a 600 by 400 grid at Top 0, the 30 px label
                    ' lands at Left 285 and Top 185.
                    lblOrderWait.Left = grOrders.Width / 2 - lblOrderWait.Width / 2
                    lblOrderWait.Top = grOrders.Top + grOrders.Height / 2 - lblOrderWait.Height / 2


                    lblTradeWait.Left = grTrades.Width / 2 - lblTradeWait.Width / 2
                    lblTradeWait.Top = grTrades.Top + grTrades.Height / 2 - lblTradeWait.Height / 2

                    lblNetPositionWait.Left = grNetPos.Width / 2 - lblNetPositionWait.Width / 2
                    lblNetPositionWait.Top = grNetPos.Top + grNetPos.Height / 2 - lblNetPositionWait.Height / 2

                    grTrades.SendToBack()
                    grNetPos.SendToBack()
                ElseIf Value = WaitSignCloseStatus.StartForHolding Then
                    lblHoldingWait.BackColor = Color.Gray
                    If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & g_WaitSign) Then
                        Dim oldHoldingImage As Image = lblHoldingWait.Image
                        lblHoldingWait.Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                        If oldHoldingImage IsNot Nothing Then oldHoldingImage.Dispose()
                    End If

                    lblHoldingWait.Width = 30
                    lblHoldingWait.Height = 40
                    lblHoldingWait.Name = "Wait"
                    lblHoldingWait.BringToFront()
                    grHoldings.SendToBack()
                    ' With the 40 px height, a 400 px tall holdings grid at Top 0 puts the label
                    ' at Top 180.
                    lblHoldingWait.Left = grHoldings.Width / 2 - lblHoldingWait.Width / 2
                    lblHoldingWait.Top = grHoldings.Top + grHoldings.Height / 2 - lblHoldingWait.Height / 2

                Else
                    Me.CloseWaitSign(Value)
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString())
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Declared without a type, so the value arrives as Object and is converted when stored in the
    ''' Integer field; the same holds for the three properties below.
    ''' </summary>
    Public WriteOnly Property pLeft()
        Set(ByVal value)
            m_iLeft = value
        End Set
    End Property
    Public WriteOnly Property pTop()
        Set(ByVal value)
            m_iTop = value
        End Set
    End Property
    Public WriteOnly Property pHeight()
        Set(ByVal value)
            m_iHeight = value
        End Set
    End Property
    Public WriteOnly Property pWidth()
        Set(ByVal value)
            m_iwidth = value
        End Set
    End Property
    Private Delegate Sub cCloseWaitSign(ByVal Value As WaitSignCloseStatus)
    ''' <summary>
    ''' Removes the wait sign when a load finishes. A call from a worker thread is re-invoked on the
    ''' UI thread with the same value. On the UI thread, CloseForOrder removes the control keyed
    ''' Wait from TabOrders, and the other values leave the controls as they are.
    ''' </summary>
    Private Sub CloseWaitSign(ByVal Value As WaitSignCloseStatus)
        Try
            If Me.InvokeRequired Then
                Dim del As New cCloseWaitSign(AddressOf CloseWaitSign)
                Me.Invoke(del, New Object() {Value})
            Else
                If Value = WaitSignCloseStatus.CloseForOrder Then
                    ' RemoveByKey removes the first control named Wait on TabOrders, which is
                    ' lblOrderWait; when none is there it does nothing.
                    TabOrders.Controls.RemoveByKey("Wait")
                ElseIf Value = WaitSignCloseStatus.CloseForTrade Then

                ElseIf Value = WaitSignCloseStatus.CloseForNetPosition Then

                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Common setup for every report grid. Cells are edited only through code, columns are not
    ''' auto-sized, users cannot add, delete or resize rows, and the grid is sized 80 px shorter and
    ''' 10 px narrower than TabCtrl and anchored on all four sides so it grows with the form. Grids
    ''' other than holdings and margin get Exch, Scheme Code, Symbol and Scheme Name as their first
    ''' four columns.
    ''' </summary>
    Private Sub SetGridCommon(ByRef Ctrl As System.Windows.Forms.DataGridView)
        Try
            With Ctrl
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                .Height = TabCtrl.Height - 80
                .Width = TabCtrl.Width - 10
                .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                ' Holdings keep the default row height; every other grid uses 18 px rows.
                If Ctrl.Equals(grHoldings) = False Then
                    .RowTemplate.Height = 18
                End If
                ' Clearing here means that calling SetGridCommon on a filled grid drops every
                ' column with its data, so callers add their own columns only after this call.
                .Columns.Clear()
                If Ctrl.Equals(grHoldings) = False And Ctrl.Equals(grMargin) = False Then
                    .Columns.Add(m_Exch, m_Exch)
                    .Columns.Add(m_Scheme, m_Scheme)
                    .Columns.Add(m_Symbol, m_Symbol)
                    .Columns.Add(m_SchemeName, m_SchemeName)
                    ' CreateOrderGrid later resets the order grid's Exch, Scheme and Symbol widths
                    ' to 50, 60 and 60.
                    .Columns(m_Exch).Width = 30
                    .Columns(m_Scheme).Width = 90
                    .Columns(m_Symbol).Width = 120
                    .Visible = True
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Fills an exchange filter with All, NSE and BSE so that its indexes match m_ExchangeAll,
    ''' m_ExchangeNSE and m_ExchangeBSE. Items are added rather than replaced, so a second call on
    ''' the same box would list each one twice.
    ''' </summary>
    Private Sub SetExchComboBox(ByRef Ctrl As System.Windows.Forms.ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("NSE")
            Ctrl.Items.Add("BSE")
            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            ' Setting SelectedIndex raises SelectedIndexChanged, which
            ' cmbOrderStatus_SelectedIndexChanged handles for every filter box, so building a
            ' filter already triggers one RefreshSelTab call.
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 100
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern with All, Cash and Deriv, matching m_InstrumentAll, m_InstrumentCash and
    ''' m_InstrumentDrvi.
    ''' </summary>
    Private Sub SetInstrumentComboBox(ByRef Ctrl As System.Windows.Forms.ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("Cash")
            Ctrl.Items.Add("Deriv")
            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 100
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the order grid from a DataRow array, listing the last array element first. RowCount
    ''' is set up front, then element i is written to row UpperBound - i: with three rows, element 2
    ''' fills row 0 and element 0 fills row 2. Declared without a return type, it returns an Object,
    ''' which is Nothing on both the normal and the error path.
    ''' </summary>
    Public Function OrderReport(ByVal DR() As DataRow)
        Try
            Cursor = Cursors.WaitCursor
            grOrders.Rows.Clear()
            Dim i As Integer
            ' An empty array has upper bound -1, so the grid stays cleared and only the row-count
            ' label and the tab tag are updated.
            If DR.GetUpperBound(0) >= 0 Then
                grOrders.RowCount = DR.GetUpperBound(0) + 1 'add no of row
                For i = DR.GetUpperBound(0) To 0 Step -1
                    ' Rows whose SchemeCode is 0 are skipped, but RowCount already counted their
                    ' slot, so they stay in the grid as blank rows.
                    If DR(i)("SchemeCode") <> 0 Then
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Exch).Value = DR(i)(m_Exch)
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Scheme).Value = CLng(DR(i)("SchemeCode"))
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Symbol).Value = Trim(CStr(DR(i)(m_Symbol)))
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_SchemeName).Value = DR(i)(m_Name)
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_BuySell).Value = DR(i)(m_BuySell)
                        Dim oClientType As Boolean = (GlobalParam.iClientType = 15) Or (GlobalParam.iClientType = 16)

                        ' QtyDecIndicator picks how many decimals are shown: 2 gives #0.00 and 3
                        ' gives #0.000, so 12.5 shows as 12.50 or 12.500. Any other value stores
                        ' the raw units.
                        If DR(i)("QtyDecIndicator") = 2 Then
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Units).Value = Format(DR(i)("units"), "#0.00")
                        ElseIf DR(i)("QtyDecIndicator") = 3 Then
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Units).Value = Format(DR(i)("units"), "#0.000")
                        Else
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Units).Value = DR(i)("units")
                        End If
                        ' NAV is stored as a 4-decimal string. The column's #0.00 DefaultCellStyle
                        ' format has no effect on it, because cell formatting applies only to
                        ' non-string values.
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_NAV).Value = Format(DR(i)("NAV"), "#0.0000")
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Status).Value = DR(i)(m_Status)
                        ' ValDecIndicator chooses the Amount decimals the same way QtyDecIndicator
                        ' does for units.
                        If DR(i)("ValDecIndicator") = 2 Then
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Amount).Value = Format(DR(i)(m_Amount), "#0.00")
                        ElseIf DR(i)("ValDecIndicator") = 3 Then
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Amount).Value = Format(DR(i)(m_Amount), "#0.000")
                        Else
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Amount).Value = DR(i)(m_Amount)
                        End If

                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_PurType).Value = DR(i)(m_PurType)
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Folio).Value = DR(i)("FolioNo")
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_RequestType).Value = DR(i)("RequestType")

                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_BrokerOrderID).Value = DR(i)("BrokerOrderID")
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_ExchOrderID).Value = DR(i)("ExchOrderID")
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_NavDate).Value = DR(i)(m_NavDate)
                        ' ExchOrderTime counts seconds from 1 Jan 1980, so 86400 becomes 2 Jan
                        ' 1980 00:00, and zero or less leaves the cell empty. The cell holds a
                        ' full Date shown with the column's hh-mm-ss tt format, and
                        ' OpenOrderWindowTT5 turns it back into seconds.
                        If DR(i)(m_ExchOrderTime) > 0 Then
                            Dim dExchOrderTime As Date = DateAdd(Microsoft.VisualBasic.DateInterval.Second, CDbl(DR(i)(m_ExchOrderTime)), CDate("01/01/1980"))
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_ExchOrderTime).Value = dExchOrderTime
                        End If

                        ' This overwrites the Status cell written above: Placed is shown as
                        ' OrdStatusConfByExch, and any other status is shown trimmed.
                        If Trim(DR(i)(m_Status)) = "Placed" Then
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Status).Value = OrdStatusConfByExch
                        Else
                            grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_Status).Value = Trim(DR(i)(m_Status))
                        End If
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_OldAmount).Value = DR(i)("OldOrderAmount")
                        grOrders.Rows.Item(DR.GetUpperBound(0) - i).Cells(m_OldUnit).Value = DR(i)(m_OldOrderUnits)


                    End If
                Next
            End If
            Cursor = Cursors.Default
            ' The tag is set on whichever tab is selected at this moment, which need not be the
            ' orders tab.
            Call LabelPosition(GridType.OrderGrid)
            TabCtrl.SelectedTab.Tag = CInt(GridType.OrderGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Cursor = Cursors.Default
        End Try
        ' Reset again after the Try so the default cursor is restored on both the normal and the
        ' error path.
        Cursor = Cursors.Default
        Return Nothing
    End Function


    ''' <summary>
    ''' Adds one locally placed order at the top of the grid, matching OrderReport's newest-first
    ''' order. Both order IDs start at 0, and ModifiedRecord treats an exchange order ID of 0 as row
    ''' 0, so an update that arrives before another row is inserted reaches this row.
    ''' </summary>
    Public Sub AddRecord(ByVal P_sExch As Char, ByVal P_SchemeCode As Long, ByVal p_Symbole As String, ByVal p_Name As String, ByVal P_BuySell As Char, ByVal P_Units As Double, ByVal P_NAV As Double, ByVal p_Amount As Double, ByVal P_PurchaseType As Char, ByVal P_FolioNo As String, ByVal P_ReqType As Char)
        Try
            Dim i As Integer = 0
            ' Insert(0, 1) adds one row at index 0 and pushes the existing rows down, which is why
            ' every write below targets row i = 0.
            grOrders.Rows.Insert(0, 1)
            grOrders.Rows.Item(i).Cells(m_Exch).Value = P_sExch
            grOrders.Rows.Item(i).Cells(m_Scheme).Value = P_SchemeCode
            grOrders.Rows.Item(i).Cells(m_Symbol).Value = p_Symbole
            grOrders.Rows.Item(i).Cells(m_SchemeName).Value = p_Name
            grOrders.Rows.Item(i).Cells(m_BuySell).Value = P_BuySell
            ' Units are shown with 3 decimals and the amount with 4, e.g. 1500 becomes 1500.0000,
            ' whatever decimal indicators OrderReport would use.
            grOrders.Rows.Item(i).Cells(m_Units).Value = Format(P_Units, "#0.000")
            grOrders.Rows.Item(i).Cells(m_NAV).Value = Format(P_NAV, "#0.0000")
            grOrders.Rows.Item(i).Cells(m_Status).Value = "Send to evrera"
            grOrders.Rows.Item(i).Cells(m_Amount).Value = Format(p_Amount, "#0.0000")
            grOrders.Rows.Item(i).Cells(m_PurType).Value = P_PurchaseType
            grOrders.Rows.Item(i).Cells(m_Folio).Value = P_FolioNo
            grOrders.Rows.Item(i).Cells(m_RequestType).Value = P_ReqType
            grOrders.Rows.Item(i).Cells(m_BrokerOrderID).Value = 0
            grOrders.Rows.Item(i).Cells(m_ExchOrderID).Value = 0
            grOrders.Rows.Item(i).Cells(m_OldAmount).Value = 0
            grOrders.Rows.Item(i).Cells(m_OldUnit).Value = 0
            Call LabelPosition(GridType.OrderGrid)
            TabCtrl.SelectedTab.Tag = CInt(GridType.OrderGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Updates an existing order row from a status message. With an exchange order ID of 0 it
    ''' writes row 0, the row AddRecord inserted last. Otherwise it searches by exchange order ID
    ''' when the request type is non-zero, or by broker order ID when it is 0, and stops at the
    ''' first match.
    ''' </summary>
    Public Sub ModifiedRecord(ByVal P_ExchOrderID As Long, ByVal P_BrokerOrderID As Long, ByVal P_Units As Double, ByVal P_NAV As Double, ByVal p_Amount As Double, ByVal P_ReqType As Short, ByVal p_Status As String, ByVal p_ExchOrderTime As Long)
        Try
            Dim i As Integer = 0
            If P_ExchOrderID = 0 Then
                i = 0
            Else
                If P_ReqType <> 0 Then
                    For i = 0 To grOrders.Rows.Count - 1
                        If grOrders.Rows(i).Cells(m_ExchOrderID).Value = P_ExchOrderID Then Exit For
                    Next
                Else
                    For i = 0 To grOrders.Rows.Count - 1
                        If grOrders.Rows(i).Cells(m_BrokerOrderID).Value = P_BrokerOrderID Then Exit For
                    Next
                End If
                ' After a loop with no match, i equals Rows.Count, one past the last row, so the
                ' method exits without changing anything; with 5 rows and no match, i ends at 5.
                If i > grOrders.Rows.Count - 1 Then Exit Sub
            End If


            grOrders.Rows.Item(i).Cells(m_Units).Value = Format(P_Units, "#0.000")
            grOrders.Rows.Item(i).Cells(m_NAV).Value = Format(P_NAV, "#0.0000")
            grOrders.Rows.Item(i).Cells(m_Status).Value = p_Status
            grOrders.Rows.Item(i).Cells(m_Amount).Value = Format(p_Amount, "#0.0000")

            ' Request type 0 is shown as P, 1 as M and any other value as C.
            If P_ReqType = 0 Then
                grOrders.Rows.Item(i).Cells(m_RequestType).Value = "P"
            ElseIf P_ReqType = 1 Then
                grOrders.Rows.Item(i).Cells(m_RequestType).Value = "M"
            Else
                grOrders.Rows.Item(i).Cells(m_RequestType).Value = "C"
            End If

            grOrders.Rows.Item(i).Cells(m_BrokerOrderID).Value = P_BrokerOrderID
            grOrders.Rows.Item(i).Cells(m_ExchOrderID).Value = P_ExchOrderID
            ' Same seconds-from-1980 conversion as OrderReport; a time of 0 keeps the cell's
            ' previous value.
            If p_ExchOrderTime > 0 Then
                grOrders.Rows.Item(i).Cells(m_ExchOrderTime).Value = DateAdd(Microsoft.VisualBasic.DateInterval.Second, p_ExchOrderTime, CDate("01/01/1980"))
            End If
            Call LabelPosition(GridType.OrderGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the holdings grid from a DataRow array in the same reversed order as OrderReport:
    ''' element j goes to row UpperBound - j. It depends on CreateMFHoldingGrid having created the
    ''' named columns, including the Exchange combo column, and returns Nothing as an Object.
    ''' </summary>
    Public Function HoldingReport(ByVal DR() As DataRow)
        Try
            Cursor = Cursors.WaitCursor
            grHoldings.Rows.Clear()
            Dim i As Integer, j As Integer
            If DR.GetUpperBound(0) >= 0 Then
                grHoldings.RowCount = DR.GetUpperBound(0) + 1 'add no of rows

                For j = DR.GetUpperBound(0) To 0 Step -1
                    i = DR.GetUpperBound(0) - j

                    grHoldings.Rows.Item(i).Cells(m_NseCode).Value = CLng(DR(j)("NSESchemeCode"))
                    grHoldings.Rows.Item(i).Cells(m_BseCode).Value = CLng(DR(j)("BSESchemeCode"))
                    grHoldings.Rows.Item(i).Cells(m_NSESymbol).Value = Trim(CStr(DR(j)("NSESymbol")))
                    grHoldings.Rows.Item(i).Cells(m_BSESymbol).Value = Trim(CStr(DR(j)("BSESymbol")))
                    grHoldings.Rows.Item(i).Cells(m_NSESeries).Value = Trim(CStr(DR(j)("NSESeries")))
                    grHoldings.Rows.Item(i).Cells(m_BSESeries).Value = Trim(CStr(DR(j)("BSESeries")))
                    grHoldings.Rows.Item(i).Cells(m_SchemeName).Value = Trim(CStr(DR(j)("schemename")))
                    ' Units, NAV and value are stored as 4-decimal strings. grHoldings_CellClick
                    ' later turns the Units text back into a number with CDbl, so 12.5 goes
                    ' through the grid as 12.5000 and comes back as 12.5.
                    grHoldings.Rows.Item(i).Cells(m_Units).Value = Format(DR(j)("units"), "#0.0000")
                    grHoldings.Rows.Item(i).Cells(m_NAV).Value = Format(DR(j)("currentnav"), "#0.0000")
                    grHoldings.Rows.Item(i).Cells(m_CurrValue).Value = Format(DR(j)("currentvalue"), "#0.0000")
                    grHoldings.Rows.Item(i).Cells(m_ISIN).Value = Trim(CStr(DR(j)(m_ISIN)))
                    ' Each combo cell gets its own NSE and BSE items and starts on NSE, so a
                    ' Redeem click works without the user first picking an exchange.
                    Dim cb As DataGridViewComboBoxCell = CType(grHoldings.Rows.Item(i).Cells(m_Exchange), DataGridViewComboBoxCell)
                    cb.Items.Add("NSE")
                    cb.Items.Add("BSE")
                    cb.Value = "NSE"

                Next
            End If
            Cursor = Cursors.Default
            Call LabelPosition(GridType.HoldingGrid)
            TabCtrl.SelectedTab.Tag = CInt(GridType.HoldingGrid)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
        Return Nothing
    End Function
    ''' <summary>
    ''' OrderReport, AddRecord and HoldingReport store these values in a tab's Tag, and
    ''' LabelPosition chooses a label by them. The values are not consecutive: holdings is 6 and P/L
    ''' summary is 8.
    ''' </summary>
    Public Enum GridType
        OrderGrid = 0
        TradeGrid = 1
        NetPositionGrid = 2
        Exercise = 3
        HoldingGrid = 6
        PLSummary = 8
    End Enum
    Private Delegate Sub cEnableOrderTrade(ByVal status As Boolean)
    Private Delegate Sub cLabelPosition(ByVal MyGrid As GridType)
    Private Delegate Sub cbRefreshSelTab(ByVal nTab As Short)

    ''' <summary>
    ''' Updates the row-count label for the given grid, re-invoking itself on the UI thread when
    ''' called from another thread. Exercise and PLSummary change no label.
    ''' </summary>
    Public Sub LabelPosition(ByVal MyGrid As GridType)
        Try
            If Me.InvokeRequired Then
                Dim del As New cLabelPosition(AddressOf LabelPosition)
                Me.Invoke(del, New Object() {MyGrid})
            Else
                If MyGrid = GridType.OrderGrid Then
                    lblOrderTotRow.Text = "Tot Rows :" & grOrders.RowCount
                ElseIf MyGrid = GridType.TradeGrid Then
                    lblTradeTotRow.Text = "Tot Rows :" & grTrades.RowCount
                ElseIf MyGrid = GridType.NetPositionGrid Then
                    ' The net-position count is one less than RowCount. VB evaluates the
                    ' subtraction before the & join, so 5 rows show as Tot Rows :4.
                    lblNetTotRow.Text = "Tot Rows :" & grNetPos.RowCount - 1
                ElseIf MyGrid = GridType.HoldingGrid Then
                    lblHoldTotRow.Text = "Tot Rows :" & grHoldings.RowCount
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Builds the order tab. It sets up the buttons and filters, selects TabOrders so the controls
    ''' land on it, adds the common columns through SetGridCommon and then the order-specific ones,
    ''' and lays out the button row under the grid. SetGridCommon must run before the Columns.Add
    ''' calls below because it clears all columns.
    ''' </summary>
    Private Sub CreateOrderGrid()
        Try
            Dim lblCLetter As New Label
            Dim lblSLetter As New Label
            Dim lblCancelLetter As New Label

            lblCLetter.AutoSize = True
            lblSLetter.AutoSize = True
            lblCancelLetter.AutoSize = True

            lblOrderTotRow.Text = "Tot Rows : 0"
            lblOrderTotRow.AutoSize = True
            lblOrderTotRow.BorderStyle = BorderStyle.FixedSingle

            Me.btnModifyOrder.Text = "&Modify"
            Me.btnCancelOrder.Text = "&Cancel"
            Me.btnCancelAll.Text = "Cancel &All"
            ' Cancel All and Save are hidden but still laid out, and the letter labels further
            ' right take their positions from them.
            Me.btnCancelAll.Visible = False

            Me.btnUpdateOrders.Text = "&Refresh"

            Me.btnSaveOReport.Text = "&Save"
            Me.btnSaveOReport.Visible = False
            Call SetExchComboBox(Me.cmbOrderExchange)
            Call SetInstrumentComboBox(Me.cmbOrderInstrument)

            Call SetGridCommon(grOrders)
            grOrders.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            grOrders.DefaultCellStyle.WrapMode = DataGridViewTriState.False
            Call FillOrderStatus(cmbOrderStatus)
            cmbOrderStatus.DropDownStyle = ComboBoxStyle.DropDownList
            ' SelectTab makes TabOrders the SelectedTab, so the SelectedTab.Controls.Add calls
            ' below put everything on it.
            TabCtrl.SelectTab("TabOrders")
            TabCtrl.SelectedTab.Controls.Add(Me.grOrders)
            TabCtrl.SelectedTab.Controls.Add(Me.btnUpdateOrders)
            TabCtrl.SelectedTab.Controls.Add(Me.btnModifyOrder)
            TabCtrl.SelectedTab.Controls.Add(Me.btnCancelOrder)
            TabCtrl.SelectedTab.Controls.Add(Me.btnCancelAll)
            TabCtrl.SelectedTab.Controls.Add(Me.btnSaveOReport)
            TabCtrl.SelectedTab.Controls.Add(lblCLetter)
            TabCtrl.SelectedTab.Controls.Add(lblSLetter)
            TabCtrl.SelectedTab.Controls.Add(lblCancelLetter)
            TabCtrl.SelectedTab.Controls.Add(Me.lblOrderTotRow)
            grOrders.AllowUserToOrderColumns = True

            cmbOrderStatus.SelectedIndex = 0

            grOrders.MultiSelect = False
            grOrders.Columns.Add(m_BuySell, m_BuySell)

            grOrders.Columns.Add(m_Units, m_Units)
            grOrders.Columns.Add(m_NAV, m_NAV)
            grOrders.Columns(m_NAV).DefaultCellStyle.Format = "#0.00"
            grOrders.Columns.Add(m_Status, m_Status)
            grOrders.Columns.Add(m_Amount, m_Amount)
            grOrders.Columns.Add(m_PurType, m_PurType)
            grOrders.Columns.Add(m_Folio, m_Folio)
            grOrders.Columns.Add(m_RequestType, m_RequestType)

            grOrders.Columns.Add(m_BrokerOrderID, m_BrokerOrderID)
            grOrders.Columns.Add(m_ExchOrderID, m_ExchOrderID)
            grOrders.Columns.Add(m_ExchOrderTime, m_ExchOrderTime)
            ' The display format shows only the time, but the cell keeps the full Date that
            ' OpenOrderWindowTT5 converts back to seconds.
            grOrders.Columns(m_ExchOrderTime).DefaultCellStyle.Format = "hh-mm-ss tt"

            grOrders.Columns.Add(m_OldUnit, m_OldUnit)
            grOrders.Columns.Add(m_OldAmount, m_OldAmount)
            grOrders.Columns.Add(m_NavDate, m_NavDate)
            ' NavDate, Folio, NAV, OldUnit and OldAmount are hidden but still filled, and
            ' OpenOrderWindowTT5 reads Folio and NAV from them.
            grOrders.Columns(m_NavDate).Visible = False
            grOrders.Columns(m_Folio).Visible = False

            grOrders.Columns(m_NAV).Visible = False
            grOrders.Columns(m_OldUnit).Visible = False
            grOrders.Columns(m_OldAmount).Visible = False

            grOrders.Columns(m_Exch).Width = 50

            grOrders.Columns(m_Scheme).Width = 60
            grOrders.Columns(m_Symbol).Width = 60
            grOrders.Columns(m_BuySell).Width = 40
            grOrders.Columns(m_Units).Width = 90
            grOrders.Columns(m_NAV).Width = 60
            grOrders.Columns(m_Status).Width = 120
            grOrders.Columns(m_Amount).Width = 90
            grOrders.Columns(m_PurType).Width = 80
            grOrders.Columns(m_Folio).Width = 120
            grOrders.Columns(m_RequestType).Width = 80

            grOrders.Columns(m_BrokerOrderID).Width = 80
            grOrders.Columns(m_ExchOrderID).Width = 90
            grOrders.Columns(m_ExchOrderTime).Width = 70
            ' Top is the grid height plus 5 px, so the button row sits just below the grid. The
            ' later buttons copy this Top and each steps right by the previous button's width plus
            ' 1 px.
            btnUpdateOrders.Top = grOrders.Height + 5

            ' gridColorSetting takes the grid, a column name and a format string; the holdings
            ' grid and ApplyNumericFormatOnOrderAndTrade use the same call form with comma-joined
            ' name lists.
            gridColorSetting(grOrders, m_ExchOrderID, "#0")
            btnUpdateOrders.Left = DisFromLeft
            btnModifyOrder.Top = btnUpdateOrders.Top
            btnModifyOrder.Left = btnUpdateOrders.Left + btnUpdateOrders.Width + 1
            btnCancelOrder.Top = btnModifyOrder.Top
            btnCancelOrder.Left = btnModifyOrder.Left + btnModifyOrder.Width + 1

            btnCancelAll.Top = btnModifyOrder.Top
            btnCancelAll.Left = btnCancelOrder.Left + btnCancelOrder.Width + 1
            btnSaveOReport.Top = btnModifyOrder.Top
            btnSaveOReport.Left = btnCancelAll.Left + btnCancelAll.Width + 1

            lblCLetter.Top = btnCancelOrder.Top
            lblCLetter.Left = btnSaveOReport.Left + btnSaveOReport.Width + 190

            lblSLetter.Top = btnCancelOrder.Top
            lblSLetter.Left = lblCLetter.Left + lblCLetter.Width + 70

            lblCancelLetter.Top = btnCancelOrder.Top
            lblCancelLetter.Left = lblSLetter.Left + lblSLetter.Width + 15

            lblOrderTotRow.Left = btnUpdateOrders.Left
            lblOrderTotRow.Top = btnUpdateOrders.Top + btnUpdateOrders.Height + 3

            ' Bottom-left anchoring keeps these labels a fixed distance above the tab's bottom
            ' edge while the all-sides-anchored grid stretches on resize.
            lblOrderTotRow.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblCLetter.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblSLetter.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            lblCancelLetter.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            cmbOrderStatus.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Applies the shared look once the tabs are built. Bottom-left anchors make the buttons follow
    ''' the bottom edge on resize, and the main buttons get a Gainsboro background. The activity-log
    ''' text box is anchored on all sides so it fills its area.
    ''' </summary>
    Private Sub OtherSetting()
        Try
            atbholding.TextAlign = HorizontalAlignment.Right
            Me.btnModifyOrder.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnCancelOrder.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnSaveOReport.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnUpdateOrders.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnUpdateTrades.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnSaveTReport.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnUpdateNetPosition.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnCancelAll.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnSquareOff.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnGetRates.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnSaveHReport.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnSaveNetPReport.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            Me.atbholding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            mlblCashShortHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            mlblCashLongHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            mlblDeriLongHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            mlblDeriShortHolding.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.TxtHistoricalMessage.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
            Me.btnShow.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            Me.btnModifyOrder.BackColor = Color.Gainsboro
            Me.btnSaveOReport.BackColor = Color.Gainsboro
            Me.btnUpdateOrders.BackColor = Color.Gainsboro
            Me.btnUpdateTrades.BackColor = Color.Gainsboro
            Me.btnSaveTReport.BackColor = Color.Gainsboro
            Me.btnUpdateNetPosition.BackColor = Color.Gainsboro
            Me.btnCancelOrder.BackColor = Color.Gainsboro
            Me.btnCancelAll.BackColor = Color.Gainsboro
            Me.btnSquareOff.BackColor = Color.Gainsboro
            Me.btnGetRates.BackColor = Color.Gainsboro
            Me.btnShow.BackColor = Color.Gainsboro
            Me.btnSaveHReport.BackColor = Color.Gainsboro


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is cancelled and the form hidden, so the instance and its grids stay alive;
        ' ApplicationClose is still called.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
        ApplicationClose(True)
    End Sub

    ''' <summary>
    ''' Escape first closes the order-detail group if it is showing; only a second Escape, with the
    ''' group hidden, hides the form. Hiding keeps the instance alive, as frmReport_FormClosing
    ''' does.
    ''' </summary>
    Private Sub frmReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If grbOrderDetail.Visible = True Then
                grbOrderDetail.Visible = False
            Else
                Me.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the scheme master has no tables yet, a SchemeDownload is started and LoadForMDI is called
    ''' before the grids are built. For client types 4 and below, the client box is hidden and fixed
    ''' to g_ClientCode.
    ''' </summary>
    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If g_DSSchemeMaster.Tables.Count = 0 Then
                Dim Sch As New SchemeDownload
                Sch.DownloadStart()
                Call LoadForMDI()
            End If
            If GlobalParam.iClientType <= 4 Then
                lblclient.Visible = False
                quavotraClientCode.Visible = False
                quavotraClientCode.Text = g_ClientCode
            End If
            ' CTCL client codes are appended to the shared autocomplete list, which the client box
            ' then uses as its custom source.
            If CTCLClientList.Count > 0 Then
                For rec As Integer = 0 To CTCLClientList.Count - 1
                    g_ClientCodeForAutoFill.add(CTCLClientList.Item(rec))
                Next
            End If
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AcceptsReturn = False
            quavotraClientCode.AcceptsTab = False
            quavotraClientCode.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            'end of client control panel
            IsLoadComplete = False
            ' CreateOrderGrid selects TabOrders and CreateMFHoldingGrid then selects TabHolding,
            ' so TabHolding is the selected tab when AddCommanControls runs and receives the
            ' client controls first.
            Call CreateOrderGrid()
            Call CreateMFHoldingGrid()
            IsLoadComplete = True
            Call OtherSetting()
            IsLoadComplete = False

            AddCommanControls()

            Me.quavotraClientCode.Focus()
            ' Setting the text after Focus raises TextChanged, which re-enables the three refresh
            ' buttons through quavotraClientCode_TextChanged.
            quavotraClientCode.Text = g_ClientCode
            ' Showing the form and pumping messages here lets it paint before the final tab
            ' switch.
            MyBase.Show()
            Application.DoEvents()
            IsLoadComplete = True
            ' Switching back to TabOrders raises TabCtrl_SelectedIndexChanged, which calls
            ' AddCommanControls again and moves the client box and label onto the orders tab.
            TabCtrl.SelectTab("TabOrders")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens the cancel flow for the selected order; Delete and Shift+F1 in the grid reach the same
    ''' path.
    ''' </summary>
    Private Sub btnCancelOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelOrder.Click
        Try
            Call OpenOrderWindowTT5(OrderChangeStatus.Cancel)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Builds the holdings tab. After SetGridCommon clears the columns, it adds read-only scheme
    ''' columns, an editable Exchange combo column, a Redeem button column and ISIN, then lays out
    ''' the buttons and labels under the grid. The column order matters to btnSaveOReport_Click,
    ''' which skips indexes 10 and 11, the Exchange and Redemption columns, when exporting from tab
    ''' 1.
    ''' </summary>
    Private Sub CreateMFHoldingGrid()
        Dim strColList As String = ""
        Dim lblRedeemQty As New Label
        Dim lblBuyRate As New Label
        Dim lblEqConLot As New Label
        Dim lblCLevel As New Label
        Dim lblCBreakEven As New Label
        Dim lblPL As New Label
        Dim lblPLEqConLot As New Label
        Dim lblHoldValue As New Label

        Dim btnterminate As New DataGridViewButtonColumn
        Dim cbExch As New DataGridViewComboBoxColumn

        Dim lblImgInfo As New DataGridViewImageColumn
        Dim lblChart As New DataGridViewImageColumn
        Dim chkAtMarket As New DataGridViewCheckBoxColumn


        Try
            lblPL.Text = "Total Holding Value :"
            lblHoldTotRow.Text = "Tot Rows :0"

            lblHoldTotRow.AutoSize = True
            lblHoldTotRow.BorderStyle = BorderStyle.FixedSingle

            Me.btnUpdateHoldings.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.btnUpdateHoldings.BackColor = Color.Gainsboro
            Me.btnUpdateHoldings.Text = "&Update"
            Me.btnSaveHReport.Text = "&Save"

            Call SetGridCommon(grHoldings)
            TabCtrl.SelectTab("TabHolding")
            ' EditOnEnter replaces SetGridCommon's EditProgrammatically so the Exchange combo
            ' opens on the first click; every other data column is made read-only one by one
            ' below.
            grHoldings.EditMode = DataGridViewEditMode.EditOnEnter
            grHoldings.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.False
            grHoldings.DefaultCellStyle.WrapMode = DataGridViewTriState.False

            cbExch.Name = m_Exchange
            cbExch.HeaderText = m_Exchange

            btnterminate.Name = m_Redemption
            btnterminate.HeaderText = m_Redemption
            btnterminate.Text = "Redeem"
            ' UseColumnTextForButtonValue makes every row's button show Redeem whatever the cell
            ' value is, and grHoldings_CellClick recognises the click by this column's index.
            btnterminate.UseColumnTextForButtonValue = True
            btnterminate.Visible = True
            btnterminate.DefaultCellStyle.BackColor = clrDARKRED
            btnterminate.DefaultCellStyle.ForeColor = Color.White


            chkAtMarket.Name = m_AtMkt
            chkAtMarket.HeaderText = m_AtMkt
            chkAtMarket.TrueValue = 1
            chkAtMarket.Visible = False

            TabCtrl.SelectedTab.Controls.Add(Me.grHoldings)
            TabCtrl.SelectedTab.Controls.Add(Me.btnUpdateHoldings)
            TabCtrl.SelectedTab.Controls.Add(Me.btnGetRates)
            TabCtrl.SelectedTab.Controls.Add(Me.btnSaveHReport)
            TabCtrl.SelectedTab.Controls.Add(lblPL)
            TabCtrl.SelectedTab.Controls.Add(Me.atbholding)
            TabCtrl.SelectedTab.Controls.Add(Me.lblHoldTotRow)

            grHoldings.Columns.Add(m_NseCode, m_NseCode)
            grHoldings.Columns(m_NseCode).ReadOnly = True
            grHoldings.Columns(m_NseCode).Width = 70

            grHoldings.Columns.Add(m_BseCode, m_BseCode)
            grHoldings.Columns(m_BseCode).ReadOnly = True
            grHoldings.Columns(m_BseCode).Width = 70

            grHoldings.Columns.Add(m_NSESymbol, m_NSESymbol)
            grHoldings.Columns(m_NSESymbol).ReadOnly = True
            grHoldings.Columns(m_NSESymbol).Width = 75

            grHoldings.Columns.Add(m_BSESymbol, m_BSESymbol)
            grHoldings.Columns(m_BSESymbol).ReadOnly = True
            grHoldings.Columns(m_BSESymbol).Width = 75

            grHoldings.Columns.Add(m_NSESeries, m_NSESeries)
            grHoldings.Columns(m_NSESeries).ReadOnly = True
            grHoldings.Columns(m_NSESeries).Width = 70

            grHoldings.Columns.Add(m_BSESeries, m_BSESeries)
            grHoldings.Columns(m_BSESeries).ReadOnly = True
            grHoldings.Columns(m_BSESeries).Width = 70

            grHoldings.Columns.Add(m_SchemeName, m_SchemeName)
            grHoldings.Columns(m_SchemeName).ReadOnly = True
            grHoldings.Columns(m_SchemeName).Width = 100

            grHoldings.Columns.Add(m_Units, m_Units)
            grHoldings.Columns(m_Units).ReadOnly = True
            grHoldings.Columns(m_Units).Width = 60

            grHoldings.Columns.Add(m_NAV, m_NAV)
            grHoldings.Columns(m_NAV).ReadOnly = True
            grHoldings.Columns(m_NAV).Width = 80

            grHoldings.Columns.Add(m_CurrValue, m_CurrValue)
            grHoldings.Columns(m_CurrValue).ReadOnly = True
            grHoldings.Columns(m_CurrValue).Width = 90

            grHoldings.Columns.Add(cbExch)
            grHoldings.Columns(m_Exchange).Width = 65

            grHoldings.Columns.Add(btnterminate)
            grHoldings.Columns(m_Redemption).Width = 80

            grHoldings.Columns.Add(m_ISIN, m_ISIN)
            grHoldings.Columns(m_ISIN).ReadOnly = True
            grHoldings.Columns(m_ISIN).Width = 90


            ' The names are joined with commas to pass all ten scheme and value columns to
            ' gridColorSetting in one call; Exchange, Redemption and ISIN are left out.
            strColList = m_NseCode & "," & m_BseCode & "," & m_NSESymbol
            strColList = strColList & "," & m_BSESymbol & "," & m_NSESeries & "," & m_BSESeries
            strColList = strColList & "," & m_SchemeName & "," & m_Units & "," & m_NAV & "," & m_CurrValue
            gridColorSetting(grHoldings, strColList, "#0")

            btnGetRates.Text = "&Get Rates"
            btnGetRates.Visible = False
            ' The total-holding box and the Get Rates button start hidden. The box is also
            ' read-only and disabled, so it only shows what code writes to it.
            atbholding.Text = 0
            atbholding.Visible = False
            atbholding.ReadOnly = True
            atbholding.Enabled = False
            btnUpdateHoldings.Width = 120

            ' The first layout pass puts the row-count label 10 px inside the tab's right edge,
            ' with the buttons to its left, 20 px below the grid.
            lblHoldTotRow.Left = TabCtrl.Width - lblHoldTotRow.Width - 10
            lblHoldTotRow.Top = grHoldings.Top + grHoldings.Height + 20

            btnGetRates.Left = lblHoldTotRow.Left - btnGetRates.Width - 5
            btnGetRates.Top = grHoldings.Top + grHoldings.Height + 20
            btnSaveHReport.Left = btnGetRates.Left
            btnSaveHReport.Top = grHoldings.Top + grHoldings.Height + 20

            btnUpdateHoldings.Left = btnGetRates.Left - lblPL.Width - 5
            btnUpdateHoldings.Top = btnGetRates.Top

            lblPL.Visible = False


            atbholding.BackColor = Color.White
            atbholding.Left = btnUpdateHoldings.Left - lblPL.Width + 5
            atbholding.Top = btnUpdateHoldings.Top
            ' The second pass repeats the right-to-left placement, this time spacing
            ' btnUpdateHoldings by its own 120 px width rather than by lblPL's width, so these are
            ' the values that stand.
            lblHoldTotRow.Left = TabCtrl.Width - lblHoldTotRow.Width - 10
            btnGetRates.Left = lblHoldTotRow.Left - btnGetRates.Width - 5
            btnSaveHReport.Left = btnGetRates.Left
            btnUpdateHoldings.Left = btnGetRates.Left - btnUpdateHoldings.Width - 5

            ' The client label and box are placed relative to atbholding here; AddCommanControls
            ' moves and positions them again on every tab change.
            lblclient.Left = atbholding.Left - 65
            lblclient.Top = atbholding.Top - 18
            quavotraClientCode.Top = lblclient.Top - 4
            quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
            lblPL.Left = quavotraClientCode.Left - 65
            lblPL.Top = grHoldings.Top + grHoldings.Height + 20
            lblPL.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            lblHoldTotRow.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread like LabelPosition. Once there, none of the Case branches holds a
    ''' statement, so the call returns without changing anything for any tab index.
    ''' </summary>
    Public Sub RefreshSelTab(Optional ByVal nTab As Short = -1)
        Try

            If Me.InvokeRequired Then
                Dim del As New cbRefreshSelTab(AddressOf RefreshSelTab)
                Me.Invoke(del, New Object() {nTab})
            Else
                Select Case nTab
                    Case -1
                    Case 0
                    Case 1
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                End Select
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' One handler for all seven filter boxes. It refreshes the selected tab by index under a wait
    ''' cursor, and the Finally block restores the default cursor even when the refresh throws.
    ''' </summary>
    Private Sub cmbOrderStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderStatus.SelectedIndexChanged, cmbOrderExchange.SelectedIndexChanged, cmbOrderInstrument.SelectedIndexChanged, cmbTradesExchange.SelectedIndexChanged, cmbTradesInstrument.SelectedIndexChanged, cmbNetPosExchange.SelectedIndexChanged, cmbNetPosInstrument.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        Try
            RefreshSelTab(TabCtrl.SelectedIndex)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnModifyOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifyOrder.Click
        Try
            Call OpenOrderWindowTT5(OrderChangeStatus.Modify)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Cursor = Cursors.WaitCursor
        Try
            FillActivityLog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Replays the stored activity log for the current client. It copies g_ClientCode and selects
    ''' that client's rows from g_DSActivityLog. It then clears the box, resets the BUY/SELL colour
    ''' toggle, and writes a Start line followed by one line per record.
    ''' </summary>
    Private Sub FillActivityLog()
        Try
            m_ClientCode = g_ClientCode
            Dim records() As DataRow
            Dim rec As Long
            Dim sql As String

            ' Single quotes are doubled so the code stays inside the filter's quoted literal; a
            ' code AB'1 becomes ClientCode='AB''1'.
            sql = "ClientCode='" & Replace(m_ClientCode, "'", "''") & "'"
            records = GetDataRow(g_DSActivityLog, sql)
            Me.TxtHistoricalMessage.Clear()
            m_ichg = 0
            Call UpdateActivitylog("Start")

            If records.GetUpperBound(0) >= 0 Then
                For rec = 0 To records.GetUpperBound(0)
                    ' Each line is the activity time as hh:mm:ss tt, two spaces, a colon, two
                    ' spaces and the message. UpdateActivitylog puts each new line above the
                    ' earlier ones, so the last record ends up on top.
                    Call UpdateActivitylog(CStr((Format(CDate(records(rec)("ActivityTime")), "hh:mm:ss tt") & "  :  ") & records(rec)("ActivityMessage")))
                Next
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Adds one live message. It writes the Start line first when the box is empty, then writes the
    ''' message only if it belongs to g_ClientCode, so messages for other clients are dropped but an
    ''' empty box still gets its Start line.
    ''' </summary>
    Public Sub AddActivityLog(ByVal sMessage As String, ByVal sClientCode As String)
        Try
            If TxtHistoricalMessage.Text = "" Then
                Call UpdateActivitylog("Start")
            End If
            If g_ClientCode = sClientCode Then
                Call UpdateActivitylog(sMessage)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Writes one message into the rich text box by editing its RTF string directly. On the first
    ''' call there is no colour table, so it inserts one, removes the trailing \par and appends the
    ''' message before the closing brace. Later calls insert the new message in front of the current
    ''' top line. BUY and SELL lines take colours from the table, and other lines use the default
    ''' colour.
    ''' </summary>
    Private Sub UpdateActivitylog(ByVal sMessage As String)
        Dim sTempMessage As String
        Dim sTempRTF As String
        Dim iPosPrevHeader As Integer
        Dim iPosMsgStart As Integer
        Dim sFirstLine As String
        Dim lstr As Integer

        sTempRTF = TxtHistoricalMessage.Rtf
        ' Static, so the value lasts across calls on this instance. It is 1 after a plain line and
        ' 0 after a BUY or SELL line, and it decides how the next insert point is found.
        Static nLineVisited As Integer = 0

        ' No \colortbl in the RTF means this is the first write since the box was cleared.
        iPosPrevHeader = sTempRTF.IndexOf("\colortbl")
        iPosMsgStart = 0
        Dim _font As New Font("Arial", 10, FontStyle.Regular)
        Try
            If iPosPrevHeader = -1 Then
                lstr = sTempRTF.IndexOf("\rtf")
                ' The table goes right after the first }} that follows \rtf, which ends the font
                ' table group. If there is no }}, ipos is set one before the first }, so that ipos
                ' + 2 still lands just after that brace.
                Dim ipos As Integer = sTempRTF.IndexOf("}}", lstr)
                If ipos = -1 Then ipos = sTempRTF.IndexOf("}", lstr) - 1

                ' The table starts with an empty entry, which RTF treats as the automatic colour
                ' at index 0. So \cf1 and \cf2 refer to the first two colours from
                ' GetColorTextString, and \cf0 is the default colour.
                sTempRTF = sTempRTF.Insert(ipos + 2, "{\colortbl ;" & GetColorTextString() & "}")
                sTempRTF = sTempRTF.Remove(sTempRTF.LastIndexOf("\par"), 4)
                iPosMsgStart = sTempRTF.LastIndexOf("}")
                If sfsize = "" Then
                    ' Keeps the first \fs control word with its size, five characters such as
                    ' \fs20, for reuse in later inserts.
                    sfsize = sTempRTF.Substring(sTempRTF.IndexOf("\fs"), 5)
                End If

                ' iPosMsgStart is the last }, the end of the document group, so the first message
                ' is added as the final paragraph.
                sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf1 " & sMessage & " " & "\cf2 \par")
                Me.TxtHistoricalMessage.Rtf = sTempRTF

            Else
                If nLineVisited = 1 Then
                    iPosMsgStart = sTempRTF.IndexOf(TxtHistoricalMessage.Lines(0))
                Else
                    iPosMsgStart = sTempRTF.IndexOf("\cf1")
                End If

                ' The match needs a space on each side, so only the whole words BUY and SELL
                ' count. After each message, the colour is set to \cf0 if the previous line was
                ' plain, otherwise to the other colour of the pair.
                If sMessage.IndexOf(" BUY ") >= 0 Then
                    If m_ichg = 0 Then
                        sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf1 " + sfsize + " " + sMessage + IIf(nLineVisited <> 0, "\cf0", " \cf2 ") + " \par ")
                    Else

                        sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf2 " + sfsize + " " + sMessage + IIf(nLineVisited <> 0, "\cf0", " \cf1 ") + " \par ")
                        m_ichg = 0

                    End If
                    nLineVisited = 0
                ElseIf sMessage.IndexOf(" SELL ") >= 0 Then
                    ' A SELL written at 0 uses colour 2 and sets the toggle to 1. A BUY that
                    ' follows at 1 also uses colour 2 and resets the toggle, so a SELL and the BUY
                    ' after it share a colour.
                    If m_ichg = 0 Then
                        sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf2 " + sfsize + " " + sMessage + IIf(nLineVisited <> 0, "\cf0", " \cf1 ") + "\par ")
                        m_ichg = 1
                    Else

                        sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf1 " + sfsize + " " + sMessage + IIf(nLineVisited <> 0, "\cf0", " \cf2 ") + "\par ")

                    End If
                    nLineVisited = 0
                Else
                    sTempRTF = sTempRTF.Insert(iPosMsgStart, "\cf0 " & sfsize & " " & sMessage & "\cf0 \par ")
                    nLineVisited = 1
                End If

                Me.TxtHistoricalMessage.Rtf = sTempRTF
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Re-homes the client label and box on the selected tab and places them by tab index. On tabs
    ''' 0 to 4 they go after the Save or Update button, on tabs 6 to 8 at the top left, and
    ''' elsewhere at a fixed 605 px. On tabs 0, 1 and 2 it also sets the form's AcceptButton, so
    ''' Enter triggers that tab's refresh button.
    ''' </summary>
    Private Sub AddCommanControls()
        Try
            Dim str As System.Windows.Forms.Control.ControlCollection
            ' A control has only one parent, so Add moves lblclient and quavotraClientCode off
            ' whichever tab held them and onto the selected one.
            str = TabCtrl.SelectedTab.Controls
            str.Add(Me.lblclient)
            str.Add(Me.quavotraClientCode)

            Me.lblclient.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Me.quavotraClientCode.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom

            Me.lblclient.AutoSize = True
            lblclient.Text = "Client Code"
            ' The label sits 32 px above the tab's bottom edge on tabs 0 and 1 and 34 px above it
            ' on tab 2.
            If TabCtrl.SelectedIndex = 0 Then
                lblclient.Left = Me.btnSaveOReport.Left + btnSaveOReport.Width + 6
                lblclient.Top = Me.TabCtrl.SelectedTab.Height - 32
                Me.AcceptButton = btnUpdateOrders
            ElseIf TabCtrl.SelectedIndex = 1 Then
                lblclient.Left = Me.btnSaveTReport.Left + btnSaveTReport.Width + 6
                lblclient.Top = Me.TabCtrl.SelectedTab.Height - 32
                Me.AcceptButton = btnUpdateTrades
            ElseIf TabCtrl.SelectedIndex = 2 Then
                lblclient.Left = Me.btnSaveNetPReport.Left + btnSaveNetPReport.Width + 6
                lblclient.Top = Me.TabCtrl.SelectedTab.Height - 34
                Me.AcceptButton = btnUpdateNetPosition
            ElseIf TabCtrl.SelectedIndex = 3 Then
                lblclient.Left = Me.btnUpdateMargin.Left + btnUpdateMargin.Width + 6
                lblclient.Top = Me.btnUpdateMargin.Top + 3
            ElseIf TabCtrl.SelectedIndex = 4 Then
                lblclient.Left = Me.btnShow.Left + btnShow.Width + 6
                lblclient.Top = Me.btnShow.Top + 3
            ElseIf TabCtrl.SelectedIndex = 6 Or TabCtrl.SelectedIndex = 7 Or TabCtrl.SelectedIndex = 8 Then
                lblclient.Left = 4
                lblclient.Top = 10
                ' On these tabs both controls are anchored to the top instead of the bottom. The
                ' anchors go back to bottom on the next call, which resets them at the start of
                ' this method.
                lblclient.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                quavotraClientCode.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            Else
                lblclient.Left = 605
                lblclient.Top = Me.TabCtrl.SelectedTab.Height - 45
            End If

            ' The box is placed 4 px right of the label and 4 px higher than it, so its text lines
            ' up with the label's text.
            Me.quavotraClientCode.Width = 100
            Me.quavotraClientCode.Top = lblclient.Top - 4
            Me.quavotraClientCode.Left = lblclient.Width + lblclient.Left + 4
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Every tab switch moves the shared client controls onto the new tab.
    ''' </summary>
    Private Sub TabCtrl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCtrl.SelectedIndexChanged
        Try
            AddCommanControls()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            ChangeCurrentClient()
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' When the typed code differs from g_ClientCode, the margin and holding buttons are re-enabled
    ''' at once, ending their timed lockout. g_ClientCode itself is not changed here.
    ''' </summary>
    Private Sub ChangeCurrentClient()
        Try
            If g_ClientCode <> quavotraClientCode.Text.Trim Then
                btnUpdateMargin.Enabled = True
                btnUpdateHoldings.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Requests holdings for the typed client. Client types 14, 15 and 16 skip the lockout. For
    ''' other types the button is disabled and its counter set to 0, so Timer1 re-enables it after
    ''' about 59 one-second ticks.
    ''' </summary>
    Private Sub btnUpdateHoldings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateHoldings.Click
        Try
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14 Then
            Else
                m_HoldingBtnStatus = 0
                btnUpdateHoldings.Enabled = False
            End If
            ' Setting RowCount to 0 empties the grid before the request, so old rows are not shown
            ' while it runs.
            grHoldings.RowCount = 0

            Call RequestSend(Custom.MessageCodes.HoldingRequest)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Sends the holdings request. For client types 14, 15 and 16, the typed code becomes
    ''' g_ClientCode in upper case. For other types g_ClientCode is left as it was, and that value
    ''' is what goes to MFHoldingRequestWeb. The holding wait sign appears only after CheckClient
    ''' accepts the typed text.
    ''' </summary>
    Private Sub RequestSend(ByVal MsgCd As Custom.MessageCodes)
        Try
            Dim rOrderTrds As String

            If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14 Then
                g_ClientCode = Trim(Me.quavotraClientCode.Text.Trim).ToUpper
                AddClientInSupper(g_ClientCode)
            End If

            rOrderTrds = Me.quavotraClientCode.Text
            If CheckClient(rOrderTrds, "", True) = False Then
                Exit Sub
            End If
            WaitSignForOrderTrade = WaitSignCloseStatus.StartForHolding
            WebSerMethod.MFHoldingRequestWeb(g_ClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Each tick advances the four lockout counters and re-enables a button when its counter hits
    ''' the trigger. Setting Interval to 1000 on every tick keeps the period at one second, so the
    ''' triggers read as seconds: after a refresh sets m_TradeButtonStatus to 0, the three refresh
    ''' buttons come back after 15 ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Interval = 1000
            If m_TradeButtonStatus = 15 Then
                btnUpdateOrders.Enabled = True
                btnUpdateTrades.Enabled = True
                btnUpdateNetPosition.Enabled = True
                ' 71 is above 60, so this counter stops advancing until a request sets it back to
                ' 0.
                m_TradeButtonStatus = 71
            ElseIf m_TradeButtonStatus <= 60 Then
                m_TradeButtonStatus += 1
            End If

            If m_HoldingBtnStatus = 59 Then
                btnUpdateHoldings.Enabled = True
                m_HoldingBtnStatus = 71
            ElseIf m_HoldingBtnStatus <= 60 Then
                m_HoldingBtnStatus += 1
            End If

            If m_getRatebtnStatus = 39 Then
                btnGetRates.Enabled = True
                m_getRatebtnStatus = 71
            ElseIf m_getRatebtnStatus <= 60 Then
                m_getRatebtnStatus += 1
            End If

            If m_MarginbtnStatus = 10 Then
                btnUpdateMargin.Enabled = True
                m_MarginbtnStatus = 71
            ElseIf m_MarginbtnStatus <= 60 Then
                m_MarginbtnStatus += 1
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shared click handler for the order, trade and net-position refresh buttons. It checks the
    ''' typed code with CheckTLClientCode, then requires a non-empty code for every client type
    ''' other than 1. So an empty box reaches the g_ClientCode fallback only for type 1.
    ''' </summary>
    Public Sub btnUpdateNetPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateOrders.Click, btnUpdateTrades.Click, btnUpdateNetPosition.Click

        Try
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            Dim rOrderTrds As String = ""
            UserActionLog("frmReport", "RefreshOrder", sender.ToString())
            If GlobalParam.iClientType <> 1 And quavotraClientCode.Text.Trim = "" Then
                MsgBox("Please enter the client code", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If quavotraClientCode.Text.Trim = "" Then
                rOrderTrds = g_ClientCode
            Else
                rOrderTrds = Me.quavotraClientCode.Text.Trim
            End If
            ' Re-enables the margin and holding buttons if the code has changed, before the order
            ' and trade request goes out.
            Call ChangeCurrentClient()

            Call RequestForOrderTrades(rOrderTrds)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Checks the code against CTCLClientList for client types 5 and 6, and updates g_ClientCode
    ''' for types 14, 15 and 16. It then starts the 15-second lockout of the three refresh buttons
    ''' for every type except 15 and 16, and hands the code to RequestForOrderAndTrade. Type 14 is
    ''' therefore locked out here, although btnUpdateHoldings_Click exempts it.
    ''' </summary>
    Public Sub RequestForOrderTrades(ByVal sClientCode As String)
        Try
            If GlobalParam.iClientType = 6 Or GlobalParam.iClientType = 5 Then
                If CTCLClientList.IndexOf(sClientCode.Trim) < 0 Then
                    MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Online Mutual Fund")
                    Exit Sub
                End If
            ElseIf GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14 Then
                If CTCLClientList.IndexOf(sClientCode) < 0 Then
                Else
                End If

            End If

            If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 14 Then
                g_ClientCode = Trim(sClientCode).ToUpper
                AddClientInSupper(g_ClientCode)
            End If
            If (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16) = False Then
                m_TradeButtonStatus = 0
                btnUpdateOrders.Enabled = False
                btnUpdateTrades.Enabled = False
                btnUpdateNetPosition.Enabled = False
            End If
            Call RequestForOrderAndTrade(sClientCode, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' The Finally block resets the cursor whether the request went out, threw, or returned
            ' early.
            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Exports the grid on the selected tab to a CSV file: tab 0 uses grOrders, 1 grHoldings, 2
    ''' grNetPos and 5 grTrades. It writes a header line of column titles, then one line per row,
    ''' with a comma after every field.
    ''' </summary>
    Private Sub btnSaveOReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveOReport.Click, btnSaveTReport.Click, btnSaveHReport.Click, btnSaveNetPReport.Click

        Dim grTemp As DataGridView = Nothing
        Dim sWriteData As String
        Dim sExpiryDate As String
        Dim drExpDate() As DataRow = Nothing
        Dim sRet As String = ""
        Dim i As Short = 0
        Dim j As Short = 0

        Try
            If TabCtrl.SelectedIndex = 0 Then
                grTemp = grOrders
            ElseIf TabCtrl.SelectedIndex = 1 Then
                grTemp = grHoldings
            ElseIf TabCtrl.SelectedIndex = 2 Then
                grTemp = grNetPos
            ElseIf TabCtrl.SelectedIndex = 5 Then
                grTemp = grTrades
            End If

            For i = 0 To grTemp.Columns.Count - 1
                ' For every grid except holdings, an Expiry column is inserted before the fifth
                ' column's header.
                If i = 4 And TabCtrl.SelectedIndex <> 1 Then
                    sRet = sRet & "Expiry,"
                End If
                ' On the holdings tab, indexes 10 and 11 are the Exchange combo and Redeem button
                ' columns, which are left out of both the header and the data.
                If Not (TabCtrl.SelectedIndex = 1 And (i = 10 Or i = 11)) Then
                    sRet = sRet & grTemp.Columns(i).HeaderText & ","
                End If
            Next
            sRet = sRet & vbCrLf
            For i = 0 To grTemp.Rows.Count - 1
                For j = 0 To grTemp.Columns.Count - 1
                    If Not (TabCtrl.SelectedIndex = 1 And (j = 10 Or j = 11)) Then
                        ' An empty cell still writes a comma, so the later fields keep their
                        ' positions.
                        If grTemp.Rows(i).Cells(j).Value Is Nothing Then
                            sRet = sRet & ","
                        Else
                            If j = 4 And TabCtrl.SelectedIndex <> 1 Then
                                ' Expiry is filled only when cell 1 holds D. The scheme-master row
                                ' matching cell 2 gives an expiry in seconds from 1980, which is
                                ' converted to a date; otherwise the Expiry field is left empty.
                                If grTemp.Rows(i).Cells(1).Value = "D" Then
                                    sWriteData = "ScripCode=" & grTemp.Rows(i).Cells(2).Value
                                    drExpDate = GetDataRow(g_DSSchemeMaster, sWriteData)
                                    If drExpDate.GetUpperBound(0) >= 0 Then
                                        sExpiryDate = MyFunc.SecondsFrom1980ToDt(drExpDate(0)("expiry"))
                                        sRet = sRet & sExpiryDate & ","
                                    Else
                                        sRet = sRet & ","
                                    End If
                                Else
                                    sRet = sRet & ","
                                End If
                            End If
                            ' Commas inside a value are removed rather than quoted, so 1,234.50 is
                            ' written as 1234.50 and cannot split into two fields.
                            sRet = sRet & grTemp.Rows(i).Cells(j).Value.ToString.Replace(",", "") & ","
                        End If
                    End If
                Next
                sRet = sRet & vbCrLf
            Next

            SDialog1.Filter = "CSV (Comma Delimited)|*.csv"
            ' Cancelling the save dialog discards the built text without writing anything.
            If SDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If Trim(SDialog1.FileName <> "") Then
                If MyFileIO.WriteToFile(SDialog1.FileName, sRet, True) = False Then
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Message")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Stores the code as a string and checks for that string first, so adding 500325 twice leaves
    ''' a single entry "500325".
    ''' </summary>
    Private Sub AddScripCodeInArr(ByVal ScripCode As Long)
        Try
            If m_ContainScrip.IndexOf(CStr(ScripCode)) < 0 Then
                m_ContainScrip.Add(CStr(ScripCode))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Delete and Shift+F1 open the cancel flow for the current row and Shift+F2 opens the modify
    ''' flow; Shift+F3 and a plain F1 do nothing.
    ''' </summary>
    Private Sub grOrders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grOrders.KeyDown
        Try


            If e.KeyCode = Keys.Delete Then
                Call OpenOrderWindowTT5(OrderChangeStatus.Cancel)
            ElseIf e.Shift = True And e.KeyCode = Keys.F1 Then
                '* Shift + F1 means Read cancel Order
                Call OpenOrderWindowTT5(OrderChangeStatus.Cancel)
            ElseIf e.Shift = True And e.KeyCode = Keys.F2 Then
                ''* Shift + F2 means Read Modify Order
                Call OpenOrderWindowTT5(OrderChangeStatus.Modify)

            ElseIf e.Shift = True And e.KeyCode = Keys.F3 Then
            ElseIf e.Shift = False And e.KeyCode = Keys.F1 Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turns the selected order row into an MFOrderModifyCancelBSE event for modify or cancel. It
    ''' looks up the scheme in the scheme master by code and exchange to get its series and NAV
    ''' date. CheckValidModifyOrCancelOrder then decides whether the status allows the change, and
    ''' the row's exchange order time is converted back into seconds from 1980. The event is raised
    ''' with this form as the caller.
    ''' </summary>
    Private Sub OpenOrderWindowTT5(ByVal OrderStatus As OrderChangeStatus)
        Try

            ' Guards against an empty grid; with rows present, CurrentRow supplies the row the
            ' user selected.
            If grOrders.RowCount <= 0 Then Exit Sub
            If grOrders.CurrentRow.Index < 0 Then Exit Sub
            Dim sWriteData As String
            Dim drFor() As DataRow
            Dim AtMarket As String
            Dim Afterhours As String
            If grOrders.CurrentRow.Index >= 0 Then
                Dim sCategory As String = ""
                Dim rowGrid As DataGridViewRow = grOrders.CurrentRow
                Dim iGridRow As Integer = 0

                Dim Left As Integer
                Dim Top As Integer
                Dim Height As Integer
                Dim Width As Integer
                Dim backcolor As Integer
                Dim Order As String = ""
                Dim sLogicForNet As String
                Dim sOrderFor As String = ""

                Dim sPur_Type As String = CType(rowGrid.Cells(m_PurType).Value, String)
                Dim IsAtMarket As Boolean = False
                Dim Afterhour As Boolean = False


                Dim sNSETurn As String = ""
                Dim OldOrderNumber As Long = 0
                Dim IsFullyExecute As Boolean
                Dim ExchOrderTime As Long = 0
                Dim IsPrepForExch As Boolean = False

                If OrderStatus = OrderChangeStatus.Cancel Then
                    If rowGrid.Cells(m_Status).Value = OrdStatusPrepforExch Then
                        IsPrepForExch = True
                    End If
                End If
                ' B maps to 0 and any other side to 1.
                Dim buysell As Short = IIf(rowGrid.Cells(m_BuySell).Value = "B", 0, 1)
                ' The scheme code is compared as quoted text together with the trimmed one-letter
                ' Exch value, e.g. SchemeCode='1234' and Exch='N'.
                sWriteData = "SchemeCode='" & rowGrid.Cells(m_Scheme).Value & "' and Exch='" & Trim(rowGrid.Cells(m_Exch).Value) & "'"
                drFor = GetDataRow(g_DSSchemeMaster, sWriteData)
                If drFor.GetUpperBound(0) >= 0 Then

                    sNSETurn = ""
                End If
                ' With no matching scheme, the series and the NAV date fall back to empty strings
                ' instead of failing.
                Dim ScripSeries As String = If(drFor.GetUpperBound(0) >= 0, drFor(0)("Series"), "")

                ' sNSETurn is cleared when the scheme is found and set to Z whenever it is empty,
                ' so it reaches CheckValidModifyOrCancelOrder as Z.
                If sNSETurn.Trim = "" Then
                    sNSETurn = "Z"
                End If
                Dim sCurrOrderStatus As String
                sCurrOrderStatus = grOrders.Rows(grOrders.CurrentRow.Index).Cells(m_Status).Value.ToString.Trim

                If sCurrOrderStatus = OrdStatusExec Then
                End If
                ' A false result shows the message and stops, so no event is raised.
                If CheckValidModifyOrCancelOrder(OrderStatus, sCurrOrderStatus, sNSETurn) = False Then
                    MsgBox("Only Pending or Modified orders can be Modified or Cancelled.", MsgBoxStyle.Critical, "Online Mutual Fund")
                    Exit Sub
                End If


                ' NAVDate is held as seconds from 1980 in the scheme master and is sent as
                ' ddMMMyyyy text, e.g. 02Jan1980.
                Dim sNavDate As String = If(drFor.GetUpperBound(0) >= 0, Format(MyFunc.SecondsFrom1980ToDt(drFor(0)("NAVDate")), "ddMMMyyyy"), "")

                If (rowGrid.Cells(m_Status).Value = OrdStatusAHPlaced) Or
                        (rowGrid.Cells(m_Status).Value = OrdStatusAHModified) Then
                    Afterhour = True
                End If
                sWriteData = "BrokerOrderId ='" & rowGrid.Cells(m_BrokerOrderID).Value & "'"

                drFor = GetDataRow(g_DSOrderHistory, sWriteData)
                ' Only rows with an exchange order ID send an order time. DateDiff reverses
                ' OrderReport's DateAdd, so 2 Jan 1980 00:00:00 gives 86400; other rows send 0.
                If rowGrid.Cells(m_ExchOrderID).Value > 0 Then
                    ExchOrderTime = DateDiff(Microsoft.VisualBasic.DateInterval.Second, CDate("01/01/1980"), CDate(rowGrid.Cells(m_ExchOrderTime).Value))
                End If
                ' Exch N is sent as NSE and anything else as BSE, and purchase type F as Fresh and
                ' anything else as Additional. The Symbol column goes as ScripName. Amount and
                ' units are each passed twice, filling both the new and the old value.
                RaiseEvent MFOrderModifyCancelBSE(OrderStatus, buysell, CStr(IIf(Trim(rowGrid.Cells(m_Exch).Value) = "N", "NSE", "BSE")), CLng(rowGrid.Cells(m_Scheme).Value), CStr(rowGrid.Cells(m_Symbol).Value), CDbl(rowGrid.Cells(m_Amount).Value), CDbl(rowGrid.Cells(m_Amount).Value), CDbl(rowGrid.Cells(m_Units).Value), CDbl(rowGrid.Cells(m_Units).Value), CStr(IIf(sPur_Type = "F", "Fresh", "Additional")), quavotraClientCode.Text, CLng(rowGrid.Cells(m_ExchOrderID).Value), ExchOrderTime, Me, CStr(rowGrid.Cells(m_Folio).Value), CDbl(rowGrid.Cells(m_NAV).Value), sNavDate, CStr(rowGrid.Cells(m_SchemeName).Value), Trim(ScripSeries))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnCloseOrderDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseOrderDetail.Click
        Try
            grbOrderDetail.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Passes the form's new bounds to ReportWindowPosition after each user move or resize.
    ''' </summary>
    Private Sub frmReport_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ReportWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Fires on both show and hide. Whenever stored bounds exist (a height above 10), the form is
    ''' moved back to them each time, so the values set through pLeft, pTop, pHeight and pWidth
    ''' override the current position.
    ''' </summary>
    Private Sub frmReport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            If m_iHeight > 10 Then
                Me.Left = m_iLeft
                Me.Top = m_iTop
                Me.Height = m_iHeight
                Me.Width = m_iwidth
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Reassigns the autocomplete source, mode and list, so the client box picks up codes added to
    ''' g_ClientCodeForAutoFill since load.
    ''' </summary>
    Public Sub UpdateMappClientInfo(ByVal sClientCode As String)
        Try
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientCode.Refresh()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Any text change ends the order and trade lockout: the buttons are re-enabled and the counter
    ''' is left at 70, which Timer1_Tick ignores, so the 0 written first has no lasting effect.
    ''' </summary>
    Private Sub quavotraClientCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.TextChanged
        Try
            m_TradeButtonStatus = 0
            btnUpdateOrders.Enabled = True
            btnUpdateTrades.Enabled = True
            btnUpdateNetPosition.Enabled = True
            m_TradeButtonStatus = 70
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies number formats to order and trade columns by name, chosen by
    ''' GeneralSetting.FormatedColumnOfReport. With the setting on, #,##0 and #,##0.00 show 1234567
    ''' as 1,234,567 and 1234.5 as 1,234.50. With it off, #0 and #0.00 show them as 1234567 and
    ''' 1234.50.
    ''' </summary>
    Public Sub ApplyNumericFormatOnOrderAndTrade()
        Try
            Dim strCol As String
            ' Once m_PendingQty is appended the list reads Qty,Traded Qty,Pending Qty, in the same
            ' comma-joined form gridColorSetting takes elsewhere.
            strCol = "Qty,Traded Qty,"
            strCol &= m_PendingQty
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, strCol, "#,##0")
            Else
                gridColorSetting(grOrders, strCol, "#0")
            End If
            strCol = "Rate,Trigger Rate,AvgTraded Rate"

            If GeneralSetting.FormatedColumnOfReport Then

                gridColorSetting(grOrders, strCol, "#,##0.00")
            Else
                gridColorSetting(grOrders, strCol, "#0.00")
            End If

            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grTrades, m_Qty, "#,##0")
                gridColorSetting(grTrades, m_Rate, "#,##0.00")
            Else
                gridColorSetting(grTrades, m_Qty, "#0")
                gridColorSetting(grTrades, m_Rate, "#0.00")
            End If
            grOrders.Refresh()
            grTrades.Refresh()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Shapes the order wait label to its image on the first paint only. The static flag is set
    ''' before any other work, so every later paint exits at once, even if the first one threw.
    ''' </summary>
    Private Sub lblOrderWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblOrderWait.Paint
        Static WaitOrderString As Integer
        Try
            If WaitOrderString = 1 Then Exit Sub
            WaitOrderString = 1
            Dim bm As New Bitmap(lblOrderWait.Width, lblOrderWait.Height)

            Dim g As Graphics = Graphics.FromImage(bm)

            ' The bitmap is first filled with DeepPink and the wait image drawn over it; pixels
            ' still DeepPink afterwards are the ones the image did not cover.
            g.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                g.DrawImage(imgWait, 0, 0)
            End Using

            Dim grap As New System.Drawing.Drawing2D.GraphicsPath()
            Dim i As Short
            Dim j As Short
            ' Every pixel is tested, 900 GetPixel calls for a 30 by 30 label, and each uncovered
            ' pixel is added to the path as a 1 by 1 rectangle.
            For i = 0 To lblOrderWait.Width - 1
                For j = 0 To lblOrderWait.Height - 1
                    If bm.GetPixel(i, j).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        grap.AddRectangle(New Rectangle(i, j, 1, 1))
                    End If
                Next
            Next

            ' The bitmap is then filled solid in the label's ForeColor and drawn; the region set
            ' below clips it to the image's shape.
            g.FillRectangle(New SolidBrush(lblOrderWait.ForeColor), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            e.Graphics.DrawImage(bm, 0, 0)


            ' Excluding the collected pixels leaves a region that covers only the image's drawn
            ' pixels, so the label shows through wherever DeepPink remained.
            Dim reg As New Region(New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            reg.Exclude(grap)

            lblOrderWait.Region = reg
            bm.Dispose()
            g.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles a click on a row's Redeem button. Rows with 0 units or no exchange are refused.
    ''' Otherwise it picks the NSE or BSE scheme code by the row's Exchange value, takes the units
    ''' as the quantity, and opens a new order through OrderWindowForOdin with square-off set.
    ''' </summary>
    Private Sub grHoldings_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grHoldings.CellClick
        Try
            ' Header clicks have RowIndex -1 and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            Dim ScripCode As Long = 0
            Dim NseSch As Long = 0
            Dim BseSch As Long = 0
            Dim EditSch As Long = 0
            Dim BuySell As String = ""
            Dim Rate As Double = 0

            NseSch = CLng(grHoldings.Rows.Item(e.RowIndex).Cells(m_NseCode).Value)
            BseSch = CLng(grHoldings.Rows.Item(e.RowIndex).Cells(m_BseCode).Value)
            If grHoldings.Columns(m_Redemption).Index = e.ColumnIndex Then
                ' Units holds formatted text such as 0.0000, which late binding compares
                ' numerically with 0.
                If grHoldings.Rows.Item(e.RowIndex).Cells(m_Units).Value = 0 And grHoldings.Columns(m_Redemption).Index = e.ColumnIndex Then
                    MsgBox("There is nothing to Redeem" & Environment.NewLine & "because the Net Qty is 0 ", vbExclamation, "Trade Station")
                    Exit Sub
                ElseIf grHoldings.Rows.Item(e.RowIndex).Cells(m_Exchange).Value Is Nothing Then
                    MsgBox("Please select Exchange", vbExclamation, "Trade Station")
                    Exit Sub
                Else
                    ' BSE and MCX-SX both use the BSE scheme code, with exchange letter B or M,
                    ' and NSE uses the NSE code with N. Any other value leaves code 0 and an empty
                    ' letter.
                    If grHoldings.Columns(m_Redemption).Index = e.ColumnIndex And grHoldings.Rows.Item(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "BSE" Then
                        ScripCode = BseSch
                        BuySell = "B"
                    ElseIf grHoldings.Columns(m_Redemption).Index = e.ColumnIndex And grHoldings.Rows.Item(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "MCX-SX" Then
                        ScripCode = BseSch
                        BuySell = "M"
                    ElseIf grHoldings.Columns(m_Redemption).Index = e.ColumnIndex And grHoldings.Rows.Item(e.RowIndex).Cells(m_Exchange).Value.ToString.ToUpper = "NSE" Then
                        ScripCode = NseSch
                        BuySell = "N"
                    End If
                    ' The Units text becomes the quantity, here named Rate: -5.0000 gives side 0
                    ' and quantity 5, and 12.5000 gives side 1 and quantity 12.5.
                    Rate = CDbl(grHoldings.Rows.Item(e.RowIndex).Cells(m_Units).Value)
                    Dim sForBuysell As Short
                    If Rate < 0 Then
                        sForBuysell = 0
                        Rate = Math.Abs(Rate)

                    ElseIf Rate > 0 Then
                        sForBuysell = 1
                    End If
                    ' Every redemption is sent with limit price 0, order scope D and square-off
                    ' True.
                    Call OrderWindowForOdin(Me, BuySell, sForBuysell, ScripCode, False, 0, Rate, "D", True)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Raises MFOrder for a new order on one scheme. The scheme is looked up in the scheme master
    ''' by code and the first letter of sExch, and without a match the method returns silently. The
    ''' symbol, series, category, NAV date and scheme name come from that row, and the form passed
    ''' in becomes Callingfrm.
    ''' </summary>
    Public Sub OrderWindowForOdin(ByRef MFMarket As System.Windows.Forms.Form, ByVal sExch As String, ByVal OrderType As Short,
                                          ByVal ScripCode As Long, ByVal bIsALIASWindow As Boolean,
                                          Optional ByVal LimitPrice As Double = 0,
                                          Optional ByVal lQty As Double = 0,
                                          Optional ByVal OrderScopType As String = "D",
                                          Optional ByVal bSquaroff As Boolean = False)

        Dim drScrip() As DataRow
        Dim sCategory As String
        Dim sWhere As String = ""
        Dim sOrderFor As String = ""
        Dim sPurchType As String = ""
        Dim sscripname As String = ""
        Dim ScripSeries As String = ""
        Dim OrderTime As String = ""

        Try
            ' Only the first character of sExch is used, so NSE and N both filter on exch = 'N'.
            ' An empty sExch makes Substring throw, which the Catch logs.
            sWhere = "SchemeCode='" & CStr(ScripCode) & "' and exch = '" & sExch.Trim.Substring(0, 1) & "'"
            drScrip = GetDataRow(g_DSSchemeMaster, sWhere)

            If drScrip.GetUpperBound(0) < 0 Then Exit Sub
            ' After the lookup only N becomes NSE; every other letter, M included, is sent as BSE.
            sExch = IIf(sExch = "N", "NSE", "BSE")
            sscripname = Trim(drScrip(0)(m_Symbol))
            ScripSeries = Trim(drScrip(0)("Series"))
            sCategory = Trim(CStr(drScrip(0)("CategoryCode")))
            ' The NAV date, held as seconds from 1980, becomes dd/MMM/yyyy text and is passed as
            ' the NAV_Date argument.
            OrderTime = Format(MyFunc.SecondsFrom1980ToDt(drScrip(0)("NAVDate")), "dd/MMM/yyyy")
            sOrderFor = Trim(CStr(drScrip(0)(m_Name)))
            sPurchType = "Fresh"


            ' Positional arguments: request type 0, exchange type M, and the limit price as both
            ' limit and current price. lQty is the quantity, purchase type Fresh, client code
            ' empty and sPropritery N. OrderScopType goes as sOrderFor, Folio is 0 converted to
            ' text, and the scheme name comes last as SchemeName.
            RaiseEvent MFOrder(0, OrderType, sExch, "M", ScripCode, sscripname, ScripSeries, LimitPrice, LimitPrice, lQty, 0, sPurchType, "", 0, False, False, "", OrderTime, 0, _
                              "", 0, 0, 0, 0, False, 0, bSquaroff, "N", 0, sCategory, OrderScopType, False, False, _
                                False, False, 0, MFMarket, 0, sOrderFor)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Class

' Opens and fills the order-entry windows and sends position conversions. OrderWindowForOdin and
' SuperMiltipleOrder look the scrip up in the scrip master and pass a new-order request
' (RequestType 0) to OpenOrderWindowForODIN, or through OpenOrderWindowForSM to OpenAdvanceTmo.
' Each of those opens a cash form when the exchange type is "C" and a derivative form for any
' other type. Every form is one module-level instance that is reused until it is disposed, so a
' second order refills the same window. Spread scrips go to OpenSpreadOrderWindow instead.
' OpenPositionConversionWindow asks for a quantity, posts the conversion to the web service and
' refreshes the reports window.
Partial Public Module Module1

#Region "Order windows"

    ''' <summary>
    ''' Opens the order window for a scrip (place, buy = 0 or sell = 1) at the given rate and
    ''' quantity, from the scrip master's details: the spread order window for a spread (P), else
    ''' the cash or derivative window.
    ''' </summary>
    Public Sub OrderWindowForOdin(ByVal OrderType As Short, ByVal ScripCode As Long, ByVal IsALIASWindow As Boolean, ByVal Exch As String, ByVal ExchType As String, ByVal Rate As Double, ByVal Qty As Long, ByVal sOrderFor As String, ByVal bForSquarOff As Boolean, ByVal AHOrder As Boolean)
        ' Any exception here, or in the window calls below, is written to the error log and
        ' swallowed. The caller then gets no window and no error.
        Try
            ' Spread scrips skip the scrip-master lookup. Their window gets only the code,
            ' exchange, client, quantity and rate, with zeros for the order id, traded quantity,
            ' time and broker id because the order is new. OrderType becomes the spread window's
            ' Side.
            If ExchType = "P" Then
                OpenSpreadOrderWindow(0, OrderType, ScripCode, Exch, g_ClientCode, Qty, Rate, 0, 0, 0, 0)
                Exit Sub
            End If
            ' An unknown scrip opens nothing and shows no message.
            Dim objScrip As ScripMasterForHashTbl = ScripFromHash(ScripCode, Exch, ExchType)
            If objScrip Is Nothing Then Exit Sub
            ' The master keeps the expiry as numeric text. A value of 0, or text that is not a
            ' number, gives an empty expiry. Otherwise SecondsFrom1980ToDt converts it and it is
            ' shown as dd/MMM/yyyy.
            Dim sExpiry As String = IIf(Val(objScrip.Expiry) > 0, Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(Val(objScrip.Expiry))), "dd/MMM/yyyy"), "")
            ' Rate is passed as both the limit price and the current price. The order is a new,
            ' non-stop-loss, non-at-market day order for g_ClientCode with proprietary flag "N".
            ' bForSquarOff fills both the square-off argument and bFromPosition. Exchange and type
            ' are taken from the master record, not from the caller.
            OpenOrderWindowForODIN(0, OrderType, objScrip.Exch, objScrip.Exchtype, ScripCode, objScrip.Name, objScrip.Series, Rate, Rate, Qty, 0, False, g_ClientCode, 0, False, False,
                                   getInstrumentType(ScripCode, objScrip.Exch, objScrip.Exchtype), sExpiry, Val(objScrip.StrikeRate), objScrip.CpType, 0, 0, 0, 0, AHOrder, 0, bForSquarOff, "N", 0, objScrip.Category,
                                   sOrderFor, False, False, IsALIASWindow, False, GetDate(), Custom.OrderValidity.Day, False, bForSquarOff, 0, "")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the order window of a new order (RequestType 0) or of an order to modify (1) or
    ''' cancel (2), filled with its values: cash scrips in the cash window, every other segment in
    ''' the derivative window.
    ''' </summary>
    Public Sub OpenOrderWindowForODIN(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal Qty As Long, ByVal DisQty As Long, ByVal StopLoss As Boolean, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean,
                                      ByVal InstrumentName As String, ByVal Expiry As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTerminalID As Long, ByVal sCategory As String,
                                      ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal dtValidUpTo As Date, ByVal iOrderValidity As Integer, ByVal bIsCommFullyExecuted As Boolean, ByVal bFromPosition As Boolean, ByVal dTrailingSL As Double, ByVal sMTFFlag As String)
        Try
            ' ExchType is trimmed, so "C " also opens the cash window. Every other type, including
            ' "P" if this method is called directly, opens the derivative window.
            If Trim(ExchType) = "C" Then
                ' The form is recreated only when it was never made or has been closed. Otherwise
                ' the open window is refilled field by field.
                If objOdinBuySell Is Nothing OrElse objOdinBuySell.IsDisposed Then objOdinBuySell = New frmOrderOdin
                With objOdinBuySell
                    .MdiParent = frmMDI
                    ' Both order windows open at the shared g_OrderWindowPos.
                    .pLeft = g_OrderWindowPos.Left
                    .pTop = g_OrderWindowPos.Top
                    ' the title is built when BuySell is set, from the after-hours flag
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    ' True for a buy (OrderType 0); any other value opens a sell.
                    .BuySell = (OrderType = 0)
                    .Exchange = Trim(Exch)
                    .ExchType = "C"
                    .IsALIASWindow = IsALIASWindow
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .Category = sCategory
                    .TerminalID = lTerminalID
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .ExchOrderTime = ExchOrderTime
                    .IsFullyExecuted = bIsFullyExecuted
                    ' RequestType 1 or 2 marks the window as modify or cancel here, before Show,
                    ' while RequestType itself is assigned after Show.
                    .IsModifyOrCancel = (RequestType > 0)
                    .CurrentRate = CurrentPrice
                    ' MTF is on only for the exact flag "Y". Callers in this module pass an empty
                    ' string.
                    .isMTF = (sMTFFlag = "Y")
                    .OrderFor = sOrderFor
                    ' ScripTickSize returns text, which Val and CInt turn into a number. For
                    ' example "5" gives 5, which is also the value used when the scrip is not in
                    ' the master.
                    .Tick_Size = CInt(Val(ScripTickSize(ScripCode, Exch, ExchType)))
                    .quavotraCode.Text = ScripCode
                    .quavotraSymbol.Text = ScripName
                    .quavotraSeries.Text = Series
                    ' the product combo is built in Load: the request type and the combos follow it
                    .Show()
                    .RequestType = RequestType
                    .quavotraTotalQty.Text = Qty
                    .quavotraDisqty.Text = DisQty
                    ' An at-market order shows 0.00. Otherwise the limit price gets two decimals,
                    ' so 1234.5 becomes "1234.50".
                    .quavotraPrice.Text = Format(IIf(AtMarket, 0, LimitPrice), "#0.00")
                    ' Stop-loss selects the second order-type entry; otherwise the first.
                    .cmbOrderType.SelectedIndex = IIf(StopLoss, 1, 0)
                    .quavotraTrigPrice.Text = Format(TriggerPrice, "#0.00")
                    ' IOC selects the second validity entry only when the combo has more than one
                    ' item, which keeps the index in range. Both operands of And are safe to
                    ' evaluate.
                    .cmbValidity.SelectedIndex = IIf(IOC And .cmbValidity.Items.Count > 1, 1, 0)
                    .cmbProCli.SelectedIndex = IIf(sPropritery = "Y", 1, 0)
                    ' The trailing value is shown through the default Double-to-text conversion,
                    ' with no fixed decimals.
                    .QuavotraTrail.Text = dTrailingSL
                    ' a VTD order opens on Order For VTD, which enables its day
                    If iOrderValidity = Custom.OrderValidity.VTD Then .cmbOrderFor.SelectedIndex = 2
                    ' The valid-up-to date is applied only to an order being modified or
                    ' cancelled. For a new order the control is left as it is.
                    If RequestType > 0 Then .dtValidUpToEQ.Value = dtValidUpTo
                    .quavotraClientCode.Text = ClientCode
                    .Activate()
                End With
            Else
                If OrderFOOdinWin Is Nothing OrElse OrderFOOdinWin.IsDisposed Then OrderFOOdinWin = New frmOrderFOOdin
                ' The lot is at least 1, so a missing or zero lot size still gives valid bounds
                ' and lot arithmetic below.
                Dim iLot As Integer = Math.Max(1, CInt(GetLotSize(ScripCode, Exch, ExchType)))
                With OrderFOOdinWin
                    .MdiParent = frmMDI
                    .pLeft = g_OrderWindowPos.Left
                    .pTop = g_OrderWindowPos.Top
                    .Exchange = Trim(Exch)
                    .ExchType = Trim(ExchType)
                    .ScripCode = ScripCode
                    .InstrumentType = InstrumentName
                    .OptionType = OptType
                    .StrikePrice = StrikePrice
                    .ExpiryDt = Expiry
                    .MarketLot = iLot
                    ' This property is True for a sell (any nonzero OrderType), the opposite sense
                    ' of BuySell in the cash window.
                    .OrderType = (OrderType <> 0)
                    .OrderFor = sOrderFor
                    .IsALIASWindow = IsALIASWindow
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .TerminalID = lTerminalID
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .ExchOrderTime = ExchOrderTime
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .IsCommFullyExecuted = bIsCommFullyExecuted
                    .CurrentRate = CurrentPrice
                    .Tick_Size = CInt(Val(ScripTickSize(ScripCode, Exch, ExchType)))
                    ' The exchange combo shows the display name that ExchangeName gives for the
                    ' trimmed exchange and type.
                    .cmbExchange.Text = ExchangeName(Trim(Exch), Trim(ExchType))
                    .quavotraSymbol.Text = ScripName
                    .Show()
                    .RequestType = RequestType
                    ' An order-for of "I" selects the first entry; any other value selects the
                    ' second.
                    .cmbCommIntraDel.SelectedIndex = IIf(sOrderFor = "I", 0, 1)
                    ' The quantity limit is 100000 lots. With lot 50 that is 5,000,000.
                    .nudQty.Maximum = iLot * 100000
                    ' Qty becomes whole lots by integer division, with a minimum of 1. With lot
                    ' 50, Qty 175 gives 3 lots and drops the remaining 25, and Qty 0 gives 1 lot.
                    .quavotraTotLot.Value = Math.Max(1, Qty \ iLot)
                    ' Derivative prices keep up to four decimals. 12.3456 stays "12.3456" and 12.5
                    ' becomes "12.50".
                    .quavotraLimitPrice.Text = Format(IIf(AtMarket, 0, LimitPrice), "#0.00##")
                    .cmbOrderType.SelectedIndex = IIf(StopLoss, 1, 0)
                    .quavotraTriggerPrice.Text = Format(TriggerPrice, "#0.00##")
                    .cmbValidity.SelectedIndex = IIf(IOC And .cmbValidity.Items.Count > 1, 1, 0)
                    .cmbProCli.SelectedIndex = IIf(sPropritery = "Y", 1, 0)
                    .QuavotraTrail.Text = dTrailingSL
                    .quavotraClientCode.Text = ClientCode
                    .Activate()
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the master's tick-size text, or "5" when the scrip is not found. Exchange and type
    ''' are trimmed before the lookup, and callers convert the result with Val.
    ''' </summary>
    Private Function ScripTickSize(ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String) As String
        Dim objScrip As ScripMasterForHashTbl = ScripFromHash(ScripCode, Trim(Exch), Trim(ExchType))
        Return IIf(objScrip Is Nothing, "5", objScrip.TickSize)
    End Function

    ''' <summary>
    ''' Opens the smart (multiple-leg) order window of a new order for a scrip: the cash one or the
    ''' derivative one.
    ''' </summary>
    Public Sub SuperMiltipleOrder(ByVal OrderType As Short, ByVal ScripCode As Long, ByVal Exch As String, ByVal ExchType As String, ByVal IsALIASWindow As Boolean, ByVal Rate As Double, ByVal Qty As Long, ByVal sOrderFor As String, ByVal bForSquarOff As Boolean, ByVal AHOrder As Boolean)
        ' Works like OrderWindowForOdin but has no spread branch. Note that Exch and ExchType come
        ' before IsALIASWindow in this parameter list.
        Try
            Dim objScrip As ScripMasterForHashTbl = ScripFromHash(ScripCode, Exch, ExchType)
            If objScrip Is Nothing Then Exit Sub
            Dim sExpiry As String = IIf(Val(objScrip.Expiry) > 0, Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(Val(objScrip.Expiry))), "dd/MMM/yyyy"), "")
            ' A Rate of 0 opens the window as an at-market order, which shows a main limit price
            ' of 0.00.
            OpenOrderWindowForSM(0, OrderType, objScrip.Exch, objScrip.Exchtype, ScripCode, objScrip.Name, objScrip.Series, Rate, Rate, Qty, 0, False, g_ClientCode, 0, False, Rate = 0,
                                 getInstrumentType(ScripCode, objScrip.Exch, objScrip.Exchtype), sExpiry, Val(objScrip.StrikeRate), objScrip.CpType, 0, 0, 0, 0, AHOrder, 0, bForSquarOff, "N", 0, objScrip.Category, sOrderFor, False, False, IsALIASWindow, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the smart order window (stop-loss and profit legs with the main order) for a new
    ''' order or one to modify or cancel: SuperMultiple for cash, TraderMultipleFO otherwise.
    ''' </summary>
    Public Sub OpenOrderWindowForSM(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal Qty As Long, ByVal DisQty As Long, ByVal StopLoss As Boolean, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean,
                                    ByVal InstrumentName As String, ByVal Expiry As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTerminalID As Long, ByVal sCategory As String,
                                    ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean)
        ' Opens the smart window with every leg empty: stop-loss limit, profit, stop-loss trigger
        ' and trailing are all 0. It uses day validity, valid-up-to GetDate() and empty reserved
        ' texts. The limit price is already zeroed for at-market orders, and OpenAdvanceTmo zeroes
        ' it again.
        OpenAdvanceTmo(RequestType, OrderType, Exch, ExchType, ScripCode, ScripName, Series, IIf(AtMarket, 0, LimitPrice), CurrentPrice, Qty, DisQty, StopLoss, ClientCode, TriggerPrice, IOC, AtMarket, InstrumentName, Expiry, StrikePrice, OptType, OldOrderNumber, OldOrderVolume, OldTradedQty, ExchOrderTime, AfterHours, OldBrokerOrderID, bForSquarOff, sPropritery, lTerminalID, sCategory,
                       sOrderFor, bIsFullyExecuted, IsPrepForExch, IsALIASWindow, SLTriggered, GetDate(), 0, 0, 0, 0, Custom.OrderValidity.Day, "", "")
    End Sub

    ''' <summary>
    ''' The smart order window with its legs: the main order at LimitPrice (trigger TriggerPrice),
    ''' the stop-loss leg at dSLLimitRate (trigger dSLTriggerRate, trailing dTrailingSL) and the
    ''' profit leg at dProfitRate.
    ''' </summary>
    Public Sub OpenAdvanceTmo(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal Qty As Long, ByVal DisQty As Long, ByVal StopLoss As Boolean, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean,
                              ByVal InstrumentName As String, ByVal Expiry As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTerminalID As Long, ByVal sCategory As String,
                              ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal dtValidUpTo As Date, ByVal dSLLimitRate As Double, ByVal dProfitRate As Double, ByVal dSLTriggerRate As Double, ByVal dTrailingSL As Double, ByVal iOrderValidity As Integer, ByVal sReserved1 As String, ByVal sReserved2 As String)
        Try
            ' Same split as the plain order window: trimmed type "C" opens the cash smart form,
            ' anything else the derivative one.
            If Trim(ExchType) = "C" Then
                If frmSuperMultiple Is Nothing OrElse frmSuperMultiple.IsDisposed Then frmSuperMultiple = New SuperMultiple
                With frmSuperMultiple
                    .MdiParent = frmMDI
                    .pLeft = g_OrderWindowPos.Left
                    .pTop = g_OrderWindowPos.Top
                    .OrderFor = sOrderFor
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .BuySell = (OrderType = 0)
                    ' The buy/sell combo is kept in step with the flag: index 0 for buy, 1 for
                    ' sell.
                    .cmbBuySell.SelectedIndex = IIf(OrderType = 0, 0, 1)
                    ' Only exchange "B" maps to BSE; every other exchange code maps to NSE.
                    .Exchange = IIf(Trim(Exch) = "B", SuperMultiple.enumExch.BSE, SuperMultiple.enumExch.NSE)
                    .IsALIASWindow = IsALIASWindow
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .Category = sCategory
                    .TerminalID = lTerminalID
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .ExchOrderTime = ExchOrderTime
                    .IsFullyExecuted = bIsFullyExecuted
                    .IsModifyOrCancel = (RequestType > 0)
                    .CurrentRate = CurrentPrice
                    .Tick_Size = CInt(Val(ScripTickSize(ScripCode, Exch, ExchType)))
                    .RequestType = RequestType
                    .quavotraSymbol.Text = ScripName
                    .quavotraCode.Text = ScripCode
                    ' The series combo is cleared and holds only this scrip's series, so index 0
                    ' is always valid.
                    .quavotraSeries.Items.Clear()
                    .quavotraSeries.Items.Add(Series)
                    .quavotraSeries.SelectedIndex = 0
                    ' The market-depth fields of the window get the same exchange, symbol and code
                    ' as the order.
                    .ExchangeMD = Trim(Exch) : .ExchTypeMD = "C" : .SymbolMd = ScripName : .TokenNoMd = ScripCode
                    .lblNoScrip.Visible = False
                    ' The limit-order group is hidden when sOrderFor is "C".
                    .gbLimitOrder.Visible = (sOrderFor <> "C")
                    .quavotraTotalQty.Text = Qty
                    ' The main order's price and trigger go into the Pri_ controls. The stop-loss
                    ' leg's limit and trigger go into quavotraPrice and quavotraTrigPrice, and the
                    ' profit rate goes into QuavotraLimitPrice.
                    .QuavotraPri_LimitPrice.Text = Format(IIf(AtMarket, 0, LimitPrice), "#0.00")
                    .quavotraPri_TrigPrice.Text = Format(TriggerPrice, "#0.00")
                    .quavotraPrice.Text = Format(dSLLimitRate, "#0.00")
                    .quavotraTrigPrice.Text = Format(dSLTriggerRate, "#0.00")
                    .QuavotraLimitPrice.Text = Format(dProfitRate, "#0.00")
                    .quavotraTrail.Text = dTrailingSL
                    ' Here every field is set before Show. Only the client code is set afterwards.
                    .Show()
                    .quavotraClientCode.Text = ClientCode
                    .Activate()
                End With
            Else
                If frmTradeMultiplefo Is Nothing OrElse frmTradeMultiplefo.IsDisposed Then frmTradeMultiplefo = New TraderMultipleFO
                Dim iLot As Integer = Math.Max(1, CInt(GetLotSize(ScripCode, Exch, ExchType)))
                With frmTradeMultiplefo
                    .MdiParent = frmMDI
                    .pLeft = g_OrderWindowPos.Left
                    .pTop = g_OrderWindowPos.Top
                    .OrderFor = sOrderFor
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .BuySell = (OrderType = 0)
                    .cmbBuySell.SelectedIndex = IIf(OrderType = 0, 0, 1)
                    .Exchange = IIf(Trim(Exch) = "B", TraderMultipleFO.enumExch.BSE, TraderMultipleFO.enumExch.NSE)
                    ' Type "U" maps to currency; every other non-cash type maps to Fno.
                    .ExchangeType = IIf(Trim(ExchType) = "U", TraderMultipleFO.enumExchType.Currency, TraderMultipleFO.enumExchType.Fno)
                    .IsALIASWindow = IsALIASWindow
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .Category = sCategory
                    .TerminalID = lTerminalID
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .ExchOrderTime = ExchOrderTime
                    .IsFullyExecuted = bIsFullyExecuted
                    .IsModifyOrCancel = (RequestType > 0)
                    .CurrentRate = CurrentPrice
                    ' This form takes the tick size as a Short, not an Integer.
                    .Tick_Size = CShort(Val(ScripTickSize(ScripCode, Exch, ExchType)))
                    .RequestType = RequestType
                    ' A blank option type or "XX" selects the first instrument entry; any other
                    ' option type selects the second.
                    .cmbTypeFo.SelectedIndex = IIf(Trim(OptType) = "" Or Trim(OptType) = "XX", 0, 1)
                    ' the contract's expiry, option type and lot come from the window's own look-up of
                    ' its full name, as when the name is typed
                    .CheckFlag = True
                    .quavotraSymbolFO.Text = ScripName
                    ' The lost-focus handler is called directly, with no sender, after CheckFlag
                    ' is set.
                    .quavotraSymbolFO_LostFocus(Nothing, EventArgs.Empty)
                    ' Scrip code, strike and lot are assigned after the lookup, so the caller's
                    ' values replace whatever the lookup filled in.
                    .ScripCode = ScripCode
                    .StrikePrice = StrikePrice
                    .MarketLot = iLot
                    .quavotraInstrumentFO.Text = InstrumentName
                    .ExchangeMD = Trim(Exch) : .ExchTypeMD = Trim(ExchType) : .SymbolMd = ScripName : .TokenNoMd = ScripCode
                    ' The quantity steps in whole lots from one lot up to 1000 lots.
                    .cmbTotalQty.Minimum = iLot
                    .cmbTotalQty.Maximum = iLot * 1000
                    .cmbTotalQty.Increment = iLot
                    ' Qty is clamped into that range, because a NumericUpDown throws when Value is
                    ' outside Minimum..Maximum. With lot 50, Qty 20 becomes 50 and Qty 60000
                    ' becomes 50000. Qty 75 stays 75, since it is not rounded to a lot.
                    .cmbTotalQty.Value = Math.Min(Math.Max(iLot, Qty), iLot * 1000)
                    .gbLimitOrder.Visible = (sOrderFor <> "C")
                    .quavotraPrice.Text = Format(dSLLimitRate, "#0.00")
                    .quavotraTrigPrice.Text = Format(dSLTriggerRate, "#0.00")
                    .QuavotraLimitPrice.Text = Format(dProfitRate, "#0.00")
                    ' In this form the main order's limit, trigger and trailing go into the atb
                    ' controls, apart from the stop-loss and profit legs above.
                    .atbpri_limitprice.Text = Format(IIf(AtMarket, 0, LimitPrice), "#0.00")
                    .atbpri_trigprice.Text = Format(TriggerPrice, "#0.00")
                    .atbtrail.Text = dTrailingSL
                    .Show()
                    .quavotraClientCode.Text = ClientCode
                    .Activate()
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the spread order window for a new spread order or one to modify or cancel.
    ''' </summary>
    Public Sub OpenSpreadOrderWindow(ByVal RequestType As Short, ByVal Side As Short, ByVal ScripCode As Long, ByVal Exch As String, ByVal ClientCode As String, ByVal Qty As Long, ByVal LPrice As Double, ByVal ExchOrderID As Long, ByVal TradedQty As Integer, ByVal ExchOrderTime As Integer, ByVal iBrokerOrderID As Long)
        Try
            ' The spread window is one shared instance. SetOrder fills it before it is shown.
            If frmSpdOrder Is Nothing OrElse frmSpdOrder.IsDisposed Then frmSpdOrder = New frmSpreadOrder
            frmSpdOrder.MdiParent = frmMDI
            frmSpdOrder.SetOrder(RequestType, Side, ScripCode, Exch, ClientCode, Qty, LPrice, ExchOrderID, TradedQty, ExchOrderTime, iBrokerOrderID)
            frmSpdOrder.Show()
            frmSpdOrder.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts (part of) an intraday position to delivery or back: asks the quantity (in lots of
    ''' iMktLot) and sends the conversion; the report is refreshed after it.
    ''' </summary>
    Public Sub OpenPositionConversionWindow(ByVal eType As frmReport.ConversionType, ByVal sExchangeTradeID As String, ByVal sExchangeOrdID As String, ByVal sProduct As String, ByVal sExch As String, ByVal sExchType As String, ByVal sScripCode As String, ByVal sScripName As String, ByVal sBuySell As String, ByVal iBuyQty As Integer, ByVal iSellQty As Integer, ByVal iMktLot As Integer)
        Try
            ' Only the first letter of the product counts. "Intraday" gives "I" and converts to
            ' "D"; any other letter is treated as delivery and converts to "I".
            Dim sOldProduct As String = UCase(Left(sProduct, 1))
            Dim sNewProduct As String = IIf(sOldProduct = "I", "D", "I")
            ' A position converts its net quantity, so buy 300 and sell 100 gives 200. A trade
            ' conversion uses the larger side instead, here 300.
            Dim iQty As Integer = Math.Abs(iBuyQty - iSellQty)
            If eType = frmReport.ConversionType.Trades Then iQty = Math.Max(iBuyQty, iSellQty)
            ' A flat position such as 100 bought and 100 sold asks for nothing.
            If iQty <= 0 Then Exit Sub
            ' The prompt offers the full convertible quantity and shows the lot, at least 1.
            Dim sAnswer As String = InputBox(sScripName & " (" & sExch & "/" & sExchType & ")" & vbCrLf & "Convert " & IIf(sOldProduct = "I", "Intraday to Delivery", "Delivery to Intraday") & ", quantity (lot " & Math.Max(1, iMktLot) & "):", "Position Conversion", CStr(iQty))
            ' Cancelling the prompt, or answering blank, returns an empty answer and stops.
            If Trim(sAnswer) = "" Then Exit Sub
            ' Val reads only the leading number: "150abc" gives 150, and text with no number gives
            ' 0, which the next check rejects.
            Dim iNewQty As Integer = CInt(Val(sAnswer))
            ' Math.Max keeps Mod from dividing by zero. With lot 50 and 200 available, 120 is
            ' rejected (remainder 20) and 150 is accepted.
            If iNewQty <= 0 Or iNewQty > iQty Or iNewQty Mod Math.Max(1, iMktLot) <> 0 Then
                MsgBox("Quantity should be a multiple of " & Math.Max(1, iMktLot) & " and not more than " & iQty, MsgBoxStyle.Information, "Position Conversion")
                Exit Sub
            End If
            Dim objReq As New Custom.PositionConvertReq
            objReq.head = NewReqHeader("PositionConversion")
            With objReq.body
                .ClientCode = g_ClientCode
                .OrderRequesterCode = g_OrderRequestCode
                .Exch = sExch : .Exchtype = sExchType : .ScripCode = CInt(Val(sScripCode))
                .OldProduct = sOldProduct : .NewProduct = sNewProduct : .BuySell = sBuySell
                ' OldQty carries the whole convertible quantity and NewQty the part the user
                ' chose.
                .OldQty = iQty : .NewQty = iNewQty
                .AppSource = AppSource.ODIN_WEB
                .PublicIP = GetIPAddress()
                .ExchTradeID = sExchangeTradeID
            End With
            ' The request is posted as JSON to the MService URL and the reply is read as a
            ' JObject.
            Dim objRes As Newtonsoft.Json.Linq.JObject = PostJson(Of Newtonsoft.Json.Linq.JObject)(WebSerMethod.MServiceURL & "/V1/PositionConversion", objReq)
            Dim sMessage As String = "Position conversion failed"
            ' The reply's body.Message is shown. If there is no reply or no body, the fixed
            ' failure text is shown.
            If objRes IsNot Nothing AndAlso objRes("body") IsNot Nothing Then sMessage = CStr(objRes("body")("Message"))
            MsgBox(sMessage, MsgBoxStyle.Information, "Position Conversion")
            ' The reports window is refreshed only when it exists, whether the conversion
            ' succeeded or not.
            If fReports IsNot Nothing Then fReports.RefreshSelTab(-1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Module

' Opens the shared order-entry form and fills it for one order request, picking a layout from the
' first letter of ExchType: "D" for derivatives, "U" for currency, "M" for mutual funds, and
' anything else for cash equity. A terminal-lock check and a server-connection check come first,
' and either one can stop the call before the form is touched. Each branch sets the form's
' properties, and the derivative and currency branches read the market lot from g_DSScripMaster.
' Each branch then chooses the client code and enables or disables controls for square-off,
' stop-loss-triggered and request-type cases. After the branch, every layout that left the market
' depth panel visible binds the depth control and sends the scrip requests. Option Strict Off lets
' Object and numeric values, such as DataRow cells and IIf results, be assigned straight to typed
' properties and Text fields.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid

Partial Public Module Module1

#Region "Open Order Window"
    ''' <summary>
    ''' Callers pass every field of the order, and each branch reads only some of them. DisQty,
    ''' CurrentPrice, sCategory, sOrderFor, IsALIASWindow and bIsFullyExecuted are read only in the
    ''' cash branch, and Series only in the mutual fund and cash branches.
    ''' </summary>
    Public Sub OpenOrderWindowODIN_EQ_Deriv_Curr(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal Qty As Long, ByVal DisQty As Long, ByVal StopLoss As Boolean, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal Expiry As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Integer, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean)
        ' Holds the scrip master rows returned for the ScripCode filter; only the first row is
        ' ever read.
        Dim DtDataMarketLot() As DataRow

        ' Despite its name, this holds the filter expression passed to GetDataRow, not a lot size.
        Dim MarketLot As String = ""
        ' Stays 0 in the mutual fund and cash branches, because only the derivative and currency
        ' branches look the lot up.
        Dim MarketLotQty As Integer = 0

        ' This check sits outside the Try, so a locked terminal returns before any form is created
        ' or shown.
        If CheckTerminalLock() = True Then Exit Sub

        Try

            ' The message depends on the connection type: VSAT logins report the interactive
            ' server and all others the broadcast server. The method then returns without creating
            ' the form.
            If TCPWraper.IsServerConnected = False Then
                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    MsgBox("Interactive server disconnected. Please re-connect from the file manu.", MsgBoxStyle.Critical, "Trader Terminal")
                Else
                    MsgBox("Broadcast server disconnected. Please re-connect from the file manu.", MsgBoxStyle.Critical, "Trader Terminal")
                End If


                Exit Sub
            End If

            ' The form is kept in frmGlobalBuySell and reused across calls. Only a new instance
            ' takes its position from g_OrderWindowPos; a reused one keeps its position and any
            ' value the chosen branch does not overwrite.
            If frmGlobalBuySell Is Nothing Then
                frmGlobalBuySell = New GlobalBuySell
                frmGlobalBuySell.pLeft = g_OrderWindowPos.Left
                frmGlobalBuySell.pTop = g_OrderWindowPos.Top
            End If

            ' An empty ExchType makes Substring throw, and that lands in the Catch below.
            If ExchType.Substring(0, 1) = "D" Then
                With frmGlobalBuySell
                    ' Derivative and currency layouts use an 800-pixel width; the mutual fund
                    ' layout uses 445.
                    .Height = 315
                    .Width = 800

                    ' OrderType is used directly as the buy/sell combo index, so it must be a
                    ' valid index into that list.
                    .cmbBuySell.SelectedIndex = OrderType
                    .PanelEQ.Visible = False
                    .MdiParent = frmMDI
                    ' For client types 4 and below the client code is preset and its box and label
                    ' hidden. The client-code rules further down may still replace the text.
                    If GlobalParam.iClientType <= 4 Then ' For Broker Display Client Code & Label
                        .txtClientCode.Text = g_ClientCode
                        .txtClientCode.Visible = False ' For Broker 
                        .lblClientCodeEQ.Visible = False

                    End If
                    .rdbExchangeFO.Checked = True
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .RequestType = RequestType
                    ' The Boolean is stored as "Y" or "N".
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    ' IOC selects validity index 1; otherwise index 0.
                    .cmbValidityFO.SelectedIndex = IIf(IOC = True, 1, 0)
                    ' Derivatives are always marked NSE here, whatever Exch holds.
                    .Exchange = GlobalBuySell.enumExch.NSE
                    .ExchangeType = GlobalBuySell.enumExchType.Fno
                    ' The remaining fields are filled after the form is already shown.
                    .Show()

                    'Proprietery
                    If sPropritery = "Y" Then
                        ' Only the exact value "Y" picks index 1; any other value, including an
                        ' empty string, falls to index 0.
                        .cmbProCliEQ.SelectedIndex = 1
                    Else
                        .cmbProCliEQ.SelectedIndex = 0
                    End If


                    .OrderType = OrderType
                    ' An empty OptType selects index 1 and any other value index 2; the currency,
                    ' mutual fund and cash branches use 4, 5 and 0.
                    .ExchType.SelectedIndex = IIf(OptType = "", 1, 2)
                    .cmbOptTypeFO.Text = OptType
                    .quavotraInstrumentFO.Text = InstrumentName
                    ' Expiry and strike lists are cleared and given one item each, so the passed
                    ' contract is the only choice, and index 0 selects it.
                    .cmbExpiryFO.Items.Clear()
                    .cmbExpiryFO.Items.Add(Expiry)
                    .cmbExpiryFO.SelectedIndex = 0
                    .cmbStrikePriceFO.Items.Clear()
                    .cmbStrikePriceFO.Items.Add(StrikePrice)
                    .cmbStrikePriceFO.SelectedIndex = 0

                    .ScripCode = ScripCode
                    ' The code is quoted as a string literal, e.g. ScripCode 12345 gives the
                    ' filter ScripCode='12345'.
                    MarketLot = "ScripCode='" & ScripCode & "'"
                    DtDataMarketLot = GetDataRow(g_DSScripMaster, MarketLot)
                    ' Only the first matching row is read; if no row comes back, indexing it
                    ' throws into the Catch. A DBNull lot becomes 0.
                    If IsDBNull(DtDataMarketLot(0)("MktLot")) = True Then
                        MarketLotQty = 0
                    Else
                        MarketLotQty = DtDataMarketLot(0)("MktLot")
                    End If
                    .MarketLot = MarketLotQty

                    ' Client type 1 keeps whatever text is already there. For other types a new
                    ' order (RequestType 0) that is not a square-off gets the previous client when
                    ' DisPreviousClient is set, or a blank box if not. Every other case shows the
                    ' passed ClientCode.
                    If GlobalParam.iClientType <> 1 Then ' For Broker Display Client Code & Label
                        If RequestType = 0 And GeneralSetting.DisPreviousClient And bForSquarOff = False Then
                            .txtClientCode.Text = g_ClientCode
                        ElseIf RequestType = 0 And bForSquarOff = False Then
                            .txtClientCode.Text = ""
                        Else
                            .txtClientCode.Text = ClientCode
                        End If
                    End If


                    .quavotraSymbolFO.Text = ScripName
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .TerminalID = lTermianlID
                    .ExchOrderTime = ExchOrderTime

                    ' Quantity bounds are counted in lots: a lot of 50 gives minimum 50, maximum
                    ' 50000 and step 50. A lot of 0 sets all three to 0.
                    .nudQtyFO.Minimum = MarketLotQty
                    .nudQtyFO.Maximum = MarketLotQty * 1000
                    .nudQtyFO.Increment = MarketLotQty

                    ' Modifications and square-offs keep the passed Qty, while a new order starts
                    ' at one lot. A Qty outside the bounds just set makes NumericUpDown throw into
                    ' the Catch.
                    If RequestType > 0 Or bForSquarOff = True Then
                        .nudQtyFO.Value = Qty
                    Else
                        .nudQtyFO.Value = MarketLotQty ' Set Default Market Lot Qty - 23_Apr_2012
                    End If

                    If bForSquarOff = True Then
                        .cmbProCliFO.Enabled = False
                    End If

                    ' The limit price always shows two decimals, e.g. 101.5 becomes "101.50".
                    .quavotraLimitPriceFO.Text = Format(LimitPrice, "#0.00")

                    ' StopLoss selects order type index 1; otherwise index 0.
                    .cmbOrderTypeFO.SelectedIndex = IIf(StopLoss = True, 1, 0)

                    ' The trigger price is converted implicitly, so it has no fixed decimals: 99.5
                    ' shows as "99.5".
                    .quavotraTriggerPriceFO.Text = TriggerPrice
                    ' RequestType 2 locks the order type, the trigger price and the disclosed
                    ' quantity.
                    If RequestType = 2 Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                        .quavotraDisQtyFO.Enabled = False
                    End If

                    ' Client type 16 always gets g_ClientCode, overriding the choice made above
                    ' because this assignment runs later.
                    If GlobalParam.iClientType = 16 Then
                        .txtClientCode.Text = g_ClientCode
                    End If




                    .txtClientCode.Focus()
                    .Select()

                    ' Square-off locks order type, trigger, validity and client code but keeps
                    ' quantity editable. It runs after the RequestType 2 block, so both sets of
                    ' locks can apply together.
                    If bForSquarOff = True Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                        .cmbValidityFO.Enabled = False
                        .txtClientCode.Enabled = False
                        .nudQtyFO.Enabled = True
                    End If

                    ' A stop-loss order that has already triggered can no longer change its order
                    ' type or trigger price.
                    If SLTriggered = True Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                    End If


                    ' The header is built only after all fields are filled.
                    .HeaderText()
                    ' Leaving this panel visible is what makes the market depth block after the
                    ' branches run for this layout.
                    .PanelMarketDepth.Visible = True
                    .lblNoScrip.Visible = False
                End With
            ElseIf ExchType.Substring(0, 1) = "U" Then
                With frmGlobalBuySell
                    .Height = 315
                    .Width = 800

                    ' Currency (index 4 of EQUITY, Futures, Options, Commodity, Currency, Mutual Fund): its
                    ' handler shows the F&O panel with the client (CLI) chosen
                    .ExchType.SelectedIndex = 4
                    ' From here on this branch follows the derivative branch, except that
                    ' ExchangeType is Currency and no ExchType index is chosen from OptType.
                    .cmbBuySell.SelectedIndex = OrderType
                    .PanelEQ.Visible = False
                    .MdiParent = frmMDI
                    If GlobalParam.iClientType <= 4 Then ' For Broker Display Client Code & Label
                        .txtClientCode.Text = g_ClientCode
                        .txtClientCode.Visible = False ' For Broker 
                        .lblClientCodeEQ.Visible = False
                    End If
                    .rdbExchangeFO.Checked = True
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .RequestType = RequestType
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .cmbValidityFO.SelectedIndex = IIf(IOC = True, 1, 0)
                    .Exchange = GlobalBuySell.enumExch.NSE
                    ' Currency is marked NSE regardless of Exch.
                    .ExchangeType = GlobalBuySell.enumExchType.Currency
                    .Show()

                    'Proprietery
                    If sPropritery = "Y" Then
                        .cmbProCliEQ.SelectedIndex = 1
                    Else
                        .cmbProCliEQ.SelectedIndex = 0
                    End If

                    .OrderType = OrderType
                    .cmbOptTypeFO.Text = OptType
                    .quavotraInstrumentFO.Text = InstrumentName
                    .cmbExpiryFO.Items.Clear()
                    .cmbExpiryFO.Items.Add(Expiry)
                    .cmbExpiryFO.SelectedIndex = 0
                    .cmbStrikePriceFO.Items.Clear()
                    .cmbStrikePriceFO.Items.Add(StrikePrice)
                    .cmbStrikePriceFO.SelectedIndex = 0

                    .ScripCode = ScripCode
                    MarketLot = "ScripCode='" & ScripCode & "'"
                    ' The same first-row market lot lookup as the derivative branch, with DBNull
                    ' mapped to 0.
                    DtDataMarketLot = GetDataRow(g_DSScripMaster, MarketLot)
                    If IsDBNull(DtDataMarketLot(0)("MktLot")) = True Then
                        MarketLotQty = 0
                    Else
                        MarketLotQty = DtDataMarketLot(0)("MktLot")
                    End If
                    .MarketLot = MarketLotQty

                    ' The same client-code rules as the derivative branch: type 1 untouched, a new
                    ' non-square-off order gets the previous client or a blank, and everything
                    ' else gets ClientCode.
                    If GlobalParam.iClientType <> 1 Then ' For Broker Display Client Code & Label
                        If RequestType = 0 And GeneralSetting.DisPreviousClient And bForSquarOff = False Then
                            .txtClientCode.Text = g_ClientCode
                        ElseIf RequestType = 0 And bForSquarOff = False Then
                            .txtClientCode.Text = ""
                        Else
                            .txtClientCode.Text = ClientCode
                        End If
                    End If


                    .quavotraSymbolFO.Text = ScripName
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .TerminalID = lTermianlID
                    .ExchOrderTime = ExchOrderTime

                    ' Quantity bounds and step are multiples of the lot, as in the derivative
                    ' branch.
                    .nudQtyFO.Minimum = MarketLotQty
                    .nudQtyFO.Maximum = MarketLotQty * 1000
                    .nudQtyFO.Increment = MarketLotQty

                    ' A modification or square-off keeps Qty; a new order defaults to one lot.
                    If RequestType > 0 Or bForSquarOff = True Then
                        .nudQtyFO.Value = Qty
                    Else
                        .nudQtyFO.Value = MarketLotQty ' Set Default Market Lot Qty - 23_Apr_2012
                    End If


                    If bForSquarOff = True Then
                        .cmbProCliFO.Enabled = False
                    End If


                    .quavotraLimitPriceFO.Text = Format(LimitPrice, "#0.00")

                    .cmbOrderTypeFO.SelectedIndex = IIf(StopLoss = True, 1, 0)

                    ' As in the derivative branch, the trigger price text comes from implicit
                    ' conversion.
                    .quavotraTriggerPriceFO.Text = TriggerPrice
                    If RequestType = 2 Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                        .quavotraDisQtyFO.Enabled = False
                    End If

                    If GlobalParam.iClientType = 16 Then
                        .txtClientCode.Text = g_ClientCode
                    End If
                    ' Focus moves to quantity and then to the client code, so the client code box
                    ' ends up focused.
                    .nudQtyFO.Focus()
                    .txtClientCode.Focus()
                    .Select()

                    ' Square-off and triggered stop-loss locks match the derivative branch.
                    If bForSquarOff = True Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                        .cmbValidityFO.Enabled = False
                        .txtClientCode.Enabled = False
                        .nudQtyFO.Enabled = True
                    End If

                    If SLTriggered = True Then
                        .cmbOrderTypeFO.Enabled = False
                        .quavotraTriggerPriceFO.Enabled = False
                    End If

                    .HeaderText()
                    ' A visible depth panel sends this layout through the market depth block too.
                    .PanelMarketDepth.Visible = True
                    .lblNoScrip.Visible = False
                End With
            ElseIf ExchType.Substring(0, 1) = "M" Then
                With frmGlobalBuySell
                    .Height = 315
                    ' The narrower mutual fund layout neither hides PanelEQ nor reads a market
                    ' lot.
                    .Width = 445
                    .cmbBuySell.SelectedIndex = OrderType

                    .MdiParent = frmMDI
                    If GlobalParam.iClientType <= 4 Then ' For Broker Display Client Code & Label
                        .txtClientCode.Text = g_ClientCode
                        .txtClientCode.Visible = False ' For Broker 
                        .lblClientCodeEQ.Visible = False
                    End If
                    .SLTriggered = SLTriggered
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .RequestType = RequestType
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .Show()
                    ' The mutual fund tab (index 5) is selected after the form is shown.
                    .ExchType.SelectedIndex = 5
                    ' Only the exact string "NSE" selects NSE; every other value, including "N",
                    ' falls to BSE.
                    If Exch = "NSE" Then
                        .rdbMF_NSE.Checked = True
                        .Exchange = GlobalBuySell.enumExch.NSE
                    Else
                        .rdbMF_BSE.Checked = True
                        .Exchange = GlobalBuySell.enumExch.BSE
                    End If
                    .ExchangeType = GlobalBuySell.enumExchType.MF

                    .OrderType = OrderType
                    ' The order window in the Mutual_Fund module is created on first need and
                    ' given the same OrderType.
                    If Mutual_Fund.Module1.OrderFOOdinWin Is Nothing Then Mutual_Fund.Module1.OrderFOOdinWin = New Mutual_Fund.frmOrderMF
                    Mutual_Fund.Module1.OrderFOOdinWin.OrderType = OrderType
                    .ScripCode = ScripCode

                    ' The client code follows the same RequestType and square-off rules as the
                    ' other branches.
                    If GlobalParam.iClientType <> 1 Then ' For Broker Display Client Code & Label
                        If RequestType = 0 And GeneralSetting.DisPreviousClient And bForSquarOff = False Then
                            .txtClientCode.Text = g_ClientCode
                        ElseIf RequestType = 0 And bForSquarOff = False Then
                            .txtClientCode.Text = ""
                        Else
                            .txtClientCode.Text = ClientCode
                        End If
                    End If

                    .SymbolMF.Text = ScripName
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .TerminalID = lTermianlID

                    ' In this branch OldOrderVolume fills the value field and OldTradedQty the
                    ' units field, besides being stored as old-order fields.
                    .nudValueLimit.Text = OldOrderVolume
                    .nudUnit.Text = OldTradedQty
                    .ExchOrderTime = ExchOrderTime

                    ' The NAV field shows LimitPrice to two decimals.
                    .NAV.Text = Format(LimitPrice, "#0.00")

                    .cmbNAVDate.Items.Clear()
                    ' Expiry supplies the single NAV date, and index 0 selects it.
                    .cmbNAVDate.Items.Add(Expiry)
                    .cmbNAVDate.SelectedIndex = 0

                    ' Only the InstrumentName "Fresh" gives purchase type 0; any other text gives
                    ' 1.
                    .cmbPur_Type.SelectedIndex = IIf(InstrumentName = "Fresh", 0, 1)

                    .SeriesMF.Text = Series

                    If GlobalParam.iClientType = 16 Then
                        .txtClientCode.Text = g_ClientCode
                    End If
                    ' Focus ends on the client code box after briefly passing the value field.
                    .nudValueLimit.Focus()
                    .txtClientCode.Focus()
                    .Select()

                    .HeaderText()
                    ' Hiding the depth panel makes the mutual fund layout skip the market depth
                    ' block below.
                    .PanelMarketDepth.Visible = False
                    .lblNoScrip.Visible = False
                End With
            Else
                With frmGlobalBuySell
                    .Height = 315
                    .Width = 800
                    ' The equity tab (index 0) is selected before the other cash fields are set.
                    .ExchType.SelectedIndex = 0
                    .cmbBuySell.SelectedIndex = OrderType
                    .SLTriggered = SLTriggered
                    ' The alias-window flag is set only in this branch; other branches leave the
                    ' reused form's value as it was.
                    .IsALIASWindow = IsALIASWindow
                    .MdiParent = frmMDI

                    If GlobalParam.iClientType <= 4 Then ' For Broker Display Client Code & Label
                        .txtClientCode.Text = g_ClientCode
                        .txtClientCode.Visible = False ' For Broker 
                        .lblClientCodeEQ.Visible = False
                    End If
                    .BrokerOrderID = OldBrokerOrderID
                    .PreForExch = IsPrepForExch
                    .IsFullyExecuted = bIsFullyExecuted
                    .RequestType = RequestType
                    ' The combo index is 0 when the first letter of Exch is "N" and 1 for anything
                    ' else. The Exchange property is set only for "N" or "B", so any other letter
                    ' leaves the value the reused form already had.
                    .cmbExchange.SelectedIndex = IIf(Exch.Substring(0, 1) = "N", 0, 1)
                    If Exch.Substring(0, 1) = "N" Then
                        .Exchange = GlobalBuySell.enumExch.NSE
                    ElseIf Exch.Substring(0, 1) = "B" Then
                        .Exchange = GlobalBuySell.enumExch.BSE
                    End If
                    ' Cash orders are marked as the Cash exchange type.
                    .ExchangeType = GlobalBuySell.enumExchType.Cash
                    .quavotraSymbolEQ.Text = ScripName
                    .quavotraCodeEQ.Text = ScripCode
                    .CurrentRate = CurrentPrice
                    .AfterHours = IIf(AfterHours, "Y", "N")
                    .Category = sCategory
                    .OrderFor = sOrderFor
                    .OrderType = OrderType
                    ' This branch shows the form after setting most of its properties, and the
                    ' validity and Pro/Cli choices are made afterwards.
                    .Show()

                    .cmbValidityEQ.SelectedIndex = IIf(IOC = True, 1, 0)

                    'Proprietery
                    If sPropritery = "Y" Then
                        .cmbProCliEQ.SelectedIndex = 1
                    Else
                        .cmbProCliEQ.SelectedIndex = 0
                    End If

                    ' The series list holds only the passed series, and index 0 selects it.
                    .quavotraSeriesEQ.Items.Clear()
                    .quavotraSeriesEQ.Items.Add(Series)
                    .quavotraSeriesEQ.SelectedIndex = 0
                    .OldOrderNumber = OldOrderNumber
                    .OldOrderVolume = OldOrderVolume
                    .OldTradedQty = OldTradedQty
                    .TerminalID = lTermianlID

                    ' Quantity goes in as text with no lot rounding, because cash orders have no
                    ' lot bounds here.
                    .txtTotQtyEQ.Text = Qty
                    .ExchOrderTime = ExchOrderTime

                    ' At-market orders show a price of 0; otherwise LimitPrice with two decimals,
                    ' e.g. 250 becomes "250.00".
                    .txtPriceEQ.Text = IIf(AtMarket, 0, Format(LimitPrice, "#0.00"))

                    If GlobalParam.iClientType <> 1 Then ' For Broker Display Client Code & Label
                        If RequestType = 0 And GeneralSetting.DisPreviousClient And bForSquarOff = False Then
                            .txtClientCode.Text = g_ClientCode
                        ElseIf RequestType = 0 And bForSquarOff = False Then
                            .txtClientCode.Text = ""
                        Else
                            .txtClientCode.Text = ClientCode
                        End If
                    End If

                    ' From Order 
                    .cmbOrderTypeEQ.SelectedIndex = IIf(StopLoss = True, 1, 0)

                    ' Disclosed quantity is locked for RequestType 2 or when the order is fully
                    ' executed.
                    .txtDisQtyEQ.Enabled = IIf(RequestType = 2 Or bIsFullyExecuted = True, False, True)

                    .txtDisQtyEQ.Text = DisQty
                    .txtTrigPriceEQ.Text = TriggerPrice
                    ' RequestType 2 also locks the trigger price and the order type.
                    If RequestType = 2 Then
                        .txtTrigPriceEQ.Enabled = False
                        .cmbOrderTypeEQ.Enabled = False
                    End If

                    ' Client type 16 again overrides the client code chosen above.
                    If GlobalParam.iClientType = 16 Then
                        .txtClientCode.Text = g_ClientCode
                    End If
                    ' Focus ends on the client code box after passing the quantity box.
                    .txtTotQtyEQ.Focus()
                    .txtClientCode.Focus()
                    .Select()

                    If bForSquarOff = True Then
                        .cmbProCliEQ.Enabled = False
                    End If


                    ' Square-off freezes everything but quantity, including the symbol and the
                    ' disclosed quantity, whatever the earlier blocks set.
                    If bForSquarOff = True Then
                        .cmbOrderTypeEQ.Enabled = False
                        .cmbValidityEQ.Enabled = False
                        .txtClientCode.Enabled = False
                        .quavotraSymbolEQ.Enabled = False
                        .txtTotQtyEQ.Enabled = True
                        .txtDisQtyEQ.Enabled = False
                        .txtTrigPriceEQ.Enabled = False
                    End If

                    ' A triggered stop-loss locks the order type and trigger price, as in the
                    ' other branches.
                    If SLTriggered = True Then
                        .cmbOrderTypeEQ.Enabled = False
                        .txtTrigPriceEQ.Enabled = False
                    End If

                    .HeaderText()

                    .PanelMarketDepth.Visible = True
                    .lblNoScrip.Visible = False
                End With
            End If

            ' This holds for the derivative, currency and cash layouts, which all set the panel
            ' visible, and not for mutual funds.
            If frmGlobalBuySell.PanelMarketDepth.Visible = True Then
                frmGlobalBuySell.PanelMarketDepth.Visible = True
                frmGlobalBuySell.lblNoScrip.Visible = False
                ' The depth control gets exchange, type, symbol and token before BestBid_OI_Req is
                ' called, since that request is made for this scrip.
                frmGlobalBuySell.MarketDepthControl1.Exchange = Exch
                frmGlobalBuySell.MarketDepthControl1.ExchType = ExchType
                frmGlobalBuySell.MarketDepthControl1.Symbol = ScripName
                frmGlobalBuySell.MarketDepthControl1.TokenNo = ScripCode
                frmGlobalBuySell.MarketDepthControl1.BestBid_OI_Req()

                ' The form keeps its own copy of the scrip identity for market depth use.
                frmGlobalBuySell.ExchangeMD = Exch
                frmGlobalBuySell.ExchTypeMD = ExchType
                frmGlobalBuySell.SymbolMd = ScripName
                Dim DtData() As DataRow
                ' A second lookup with the same filter as the market lot one. Again only the first
                ' row is read, and a missing row throws into the Catch.
                Dim strFilter As String = "ScripCode='" & ScripCode & "'"
                DtData = GetDataRow(g_DSScripMaster, strFilter)
                ' An empty FullName shows the fixed text "Unvailable".
                frmGlobalBuySell.lblFullName.Text = IIf(DtData(0).Item("FullName").ToString() = "", "Unvailable", DtData(0).Item("FullName").ToString())

                frmGlobalBuySell.TokenNoMd = ScripCode
                ' The scrip detail request is sent with the same code, exchange and exchange type
                ' as the depth control.
                WebSerMethod.ReqForScripDetail(ScripCode, Exch, ExchType)

            End If

        Catch ex As Exception
            ' Every failure is logged, the user is told, and the partly filled window is hidden.
            ErrorLog(ex.StackTrace, ex.ToString)
            ' The form is only hidden, not disposed, so the next call reuses the same instance.
            If frmGlobalBuySell IsNot Nothing Then frmGlobalBuySell.Hide()
            MsgBox("Unable to open the order window.", MsgBoxStyle.Critical, "Trader Terminal")
        End Try
    End Sub

#End Region


End Module

' Validates and submits futures-and-options orders from this order form, and fills the form when a
' scrip is picked in the scrip chooser. A click on the place button runs an OrderSender client
' check and then IsValidOrderFO. IsValidOrderFO looks the symbol up in the shared scrip master
' table and caches the scrip code, lot, strike, option type and expiry in form fields before the
' price and quantity checks. After the user confirms, the order is saved locally or prepared for
' modify/cancel, and SendOrderFO passes it to OrderSender using those cached fields, so validation
' must run before sending. The scrip-chooser handler fills the equity, F&O, currency or commodity
' controls from the same master table and requests market depth for the chosen scrip.
Imports Client.WebSerMethod

Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form

#Region "Functions for Place Order FO"


    ''' <summary>
    ''' Returns True only when the symbol resolves to a scrip master row and both the price and
    ''' quantity checks pass. Any exception is logged and gives False. As a side effect it
    ''' overwrites m_ScripCode, m_Instrument, m_OptionType, m_MarketLot, m_StrikePrice and lExpiryDt
    ''' from the matched row, and SendOrderFO later reads these.
    ''' </summary>
    Private Function IsValidOrderFO(ByVal iRequestType As Integer) As Boolean
        ''*****************************************************************
        ''Purpose: To Check validity of the Order
        ''*****************************************************************
        Dim sFilter As String = ""
        Dim bIsValidPrice As Boolean = True
        Dim DR() As DataRow
        Dim objOrderSender As OrderSender
        Dim iTickSize As Short
        If Trim(quavotraSymbolFO.Text) = "" Then
            ' A blank scrip ends validation before any lookup, and the result of DispMsg becomes
            ' the return value.
            Return Client.Module1.DispMsg("Scrip cannot be blank", quavotraSymbolFO)
        End If
        Try
            ' Only the first space-separated word of the symbol text is used, as a prefix match
            ' limited to Exch 'N'. For example, "NIFTY 28MAR" gives Name like 'NIFTY%'.
            sFilter = "Name like '" & Trim(Split(quavotraSymbolFO.Text, " ")(0)) & "%' AND Exch='N'"
            ' A nonzero cached scrip code narrows the prefix match to that exact code. With zero,
            ' whichever prefix match comes first in the table is taken.
            If m_ScripCode <> 0 Then
                sFilter = sFilter & " AND ScripCode='" & m_ScripCode & "'"
            End If
            DR = g_DSScripMaster.Tables(0).Select(sFilter)
            If DR.GetUpperBound(0) >= 0 Then
                ' Only the first matching row is used.
                m_ScripCode = DR(0)("ScripCode")
                m_Instrument = quavotraInstrumentFO.Text
                m_OptionType = DR(0)("CPType")

                ' A DBNull lot becomes 0, and that value is what quantity validation receives.
                If IsDBNull(DR(0)("MktLot")) Then
                    m_MarketLot = 0
                Else
                    m_MarketLot = DR(0)("MktLot")
                End If
                m_StrikePrice = DR(0)("StrikeRate")
                lExpiryDt = DR(0)("Expiry")
                ' If TickSize cannot be read as a Short, the fallback is 5 for Exch "N" rows and 1
                ' otherwise. Because the filter requires Exch='N', the fallback reached here is 5.
                Try
                    iTickSize = DR(0)("TickSize")
                Catch ex As Exception
                    If DR(0)("Exch") = "N" Then
                        iTickSize = 5
                    Else
                        iTickSize = 1
                    End If
                End Try

            Else
                Return Client.Module1.DispMsg("This is not a valid Symbol Name", quavotraSymbolFO)
            End If

            ' For CPType "XX", a limit price of zero or less marks the price invalid. The flag is
            ' handed to ValidationOnPrice instead of rejecting the order here.
            If m_OptionType = "XX" Then
                If Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text) <= 0 Then
                    bIsValidPrice = False
                End If
            End If
            objOrderSender = New OrderSender
            ' The price check receives the SL and IOC flags taken from the combo text, the side,
            ' exchange "N", the scrip code and the tick size. It runs before the quantity check,
            ' so a price error is reported first.
            If objOrderSender.ValidationOnPrice(quavotraLimitPriceFO, quavotraTriggerPriceFO, bIsValidPrice, cmbOrderTypeFO.Text = "SL", m_BuySell, cmbValidityFO.Text = "IOC", "N", m_ScripCode, iTickSize) = False Then
                Return False
            End If
            If ValidationOnQty(iRequestType) = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the form's exchange state to single-letter codes and delegates the quantity rules to
    ''' OrderSender.ValidationOnQty, then translates its integer result. -1 means valid. 0, 1 and 2
    ''' move focus to the client code, quantity and disclosed quantity boxes and return False. Any
    ''' other code also returns False, with no focus change.
    ''' </summary>
    Private Function ValidationOnQty(ByVal iRequestType As Integer) As Boolean

        Dim objOrderSender As OrderSender
        Dim iReturn As Integer
        Dim lNewQty As Long
        Dim ExchTypeGF As String
        Dim ExchGF As String
        Dim sExchange As String
        ' The quantity text is parsed as a Double and stored in a Long, so a fractional entry is
        ' rounded by the implicit conversion.
        lNewQty = Functions.MyFunc.TextToDouble(nudQtyFO.Text)
        Dim sMessage As String = ""
        Try
            objOrderSender = New OrderSender
            ' NSE maps to "N" and BSE to "B". Below, Cash maps to "C" and Fno to "D".
            If m_Exch1 = enumExch.NSE Then
                ExchGF = "N"
                sExchange = "NSE"
            End If
            If m_Exch1 = enumExch.BSE Then
                ExchGF = "B"
                sExchange = "BSE"
            End If

            If m_ExchType1 = enumExchType.Cash Then
                ExchTypeGF = "C"
            ElseIf m_ExchType1 = enumExchType.Fno Then
                ExchTypeGF = "D"
            End If



            iReturn = objOrderSender.ValidationOnQty(iRequestType, m_MarketLot, cmbValidityFO.Text, lNewQty, Functions.MyFunc.TextToDouble(quavotraDisQtyFO.Text), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, ExchGF, ExchTypeGF)
            If iReturn = -1 Then
                Return True
            ElseIf iReturn = 0 Then
                txtClientCode.Focus()
            ElseIf iReturn = 2 Then
                quavotraDisQtyFO.Focus()
            ElseIf iReturn = 1 Then
                nudQtyFO.Focus()
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Sets the window caption from the side and m_RequestType: 0 means place, 1 means modify, and
    ''' any other value means cancel. For example, a sell with request type 2 gives "Cancel Sell
    ''' Order".
    ''' </summary>
    Public Sub HeaderText()
        If m_BuySell = OrderBuySell.BUY Then
            Me.Text = IIf(m_RequestType = 0, "Place Buy Order", IIf(m_RequestType = 1, "Modify Buy Order", "Cancel Buy Order"))
        Else
            Me.Text = IIf(m_RequestType = 0, "Place Sell Order", IIf(m_RequestType = 1, "Modify Sell Order", "Cancel Sell Order"))
        End If

    End Sub

    'Order Submit function for future & option
    Private Sub btnPlaceFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlaceFO.Click
        ' The click runs these steps in order: client condition check, field validation, duplicate
        ' detection, confirmation dialog, a second prompt for duplicates, local id allocation,
        ' save or modify/cancel, send, and then alias and client bookkeeping. The confirmation
        ' form is disposed in Finally on every path.
        Dim frmObj As frmConfirmation = New frmConfirmation
        Dim iLocalOrderID As Long
        Dim sBuySell As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim sUniqueOrderID As String = ""
        Dim bIsDuplicateOrder As Boolean
        Dim objOrderSender As OrderSender

        Try

            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)
            objOrderSender = New OrderSender
            ' The client code is checked with exchange "N", type "D", the old order number and the
            ' request type. A False result ends the click with nothing sent.
            If objOrderSender.IsValidCondition(txtClientCode.Text, "N", "D", m_OldOrderNumber, txtClientCode, m_RequestType) = False Then
                Exit Sub
            End If
            If IsValidOrderFO(m_RequestType) Then
                ' The button stays disabled while the order is processed and is enabled again
                ' after the Try block, including after a logged error.
                btnPlaceFO.Enabled = False
                frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)
                ' Lets pending window messages run, so the disabled button is drawn before the
                ' work that follows.
                Application.DoEvents()
                ' Client type 1 takes the global client code instead of the text box value.
                If GlobalParam.iClientType = 1 Then
                    m_sClientCode = g_ClientCode
                Else
                    m_sClientCode = txtClientCode.Text.Trim
                End If

                frmObj.BuySell = CInt(OrderType)
                ' The duplicate check compares the current MxLocalOrderID against the scrip, side,
                ' quantity, a market flag (limit price zero or less), the price, the client and
                ' the request type.
                bIsDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_ScripCode, frmObj.BuySell, Functions.MyFunc.TextToDouble(nudQtyFO.Value), Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text) <= 0, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text), m_sClientCode, m_RequestType)

                If bIsDuplicateOrder Then                                       ''Whether Order is duplicate
                    frmObj.IsDuplicateOrder = True
                Else
                    frmObj.IsDuplicateOrder = False
                End If
                ' The confirmation text is built from exchange "N", side, scrip, quantity, limit
                ' and trigger prices, and the previously traded quantity.
                frmObj.txtMessage.Text = OrderConfirmationMessage("N", sBuySell, m_ScripCode, quavotraSymbolFO.Text, Functions.MyFunc.TextToDouble(CStr(nudQtyFO.Value)), Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text), Functions.MyFunc.TextToDouble(quavotraTriggerPriceFO.Text), False, m_OldTradedQty, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text))
                If frmObj.ShowDialog() = DialogResult.OK Then               ''Is the user presses Yes in the Confirmation 
                    If bIsDuplicateOrder Then
                        ' The default button is No, so pressing Enter at the duplicate prompt
                        ' closes the form without saving or sending.
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", vbYesNo + vbDefaultButton2, "Trader Terminal") = vbNo Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ' The shared counter is incremented before use, so each confirmed order gets a
                    ' new local id. The same value is appended to the unique id.
                    GlobalParam.MxLocalOrderID += 1                         ''Increment the local order id
                    iLocalOrderID = GlobalParam.MxLocalOrderID
                    ' The unique id is the trimmed request code, then the current time as
                    ' ddHHmmssff, then the local id. For example, code "R1", day 05 at 14:30:12.34
                    ' and id 7 give "R105143012347".
                    sUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID
                    ' Request type 0 stores a new order with status "P". The segment is "U" for
                    ' currency and "D" otherwise, pro is taken from cmbProCliFO index 1, and
                    ' validity is Day.
                    If m_RequestType = 0 Then
                        ''For Place Order
                        SavePlaceOrder1(iLocalOrderID, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text) = 0, cmbOrderTypeFO.Text = "SL", m_ScripCode, "P",
                                quavotraSymbolFO.Text, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), CLng(Functions.MyFunc.TextToDouble(CStr(nudQtyFO.Value))),
                                Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text), Functions.MyFunc.TextToDouble(quavotraTriggerPriceFO.Text), IIf(m_ExchType1 = enumExchType.Currency, "U", "D"), 0, "N",
                                cmbProCliFO.SelectedIndex = 1, "D", sUniqueOrderID, Custom.OrderValidity.Day, GetDate())
                    Else
                        ''For Modify and Cancel Order
                        ModifyOrCancelOrder(iLocalOrderID, IIf(m_RequestType = 1, "M", "C"), sUniqueOrderID)
                    End If
                    ' Sending follows the save or modify/cancel step and passes the same local and
                    ' unique ids that step used.
                    SendOrderFO(iLocalOrderID, bIsDuplicateOrder, sUniqueOrderID)
                    ' The alias code is recorded only when the form is in alias mode.
                    If m_bIsALIASWindow = True Then
                        AddALIASCode(quavotraAliasCode.Text)
                    End If
                    ' For client types 15 and 16, the client is added through AddClientInSupper
                    ' and the manager mapping is refreshed again after sending.
                    If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                        If AddClientInSupper(txtClientCode.Text.Trim) Then
                            txtClientCode.Refresh()
                        End If
                        frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)
                    End If
                End If
                ' The form closes once validation has passed, whether or not the user confirmed.
                Me.Close()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            frmObj.Dispose()
        End Try
        btnPlaceFO.Enabled = True
    End Sub

    ''' <summary>
    ''' Chooses between two OrderSender calls. When m_PreForExch is False, it sends a full
    ''' create/modify/cancel request built from form values and the fields cached by IsValidOrderFO.
    ''' Otherwise it calls CancelPreForExch with the old broker order id. It returns the call's
    ''' result, or False after logging an exception.
    ''' </summary>
    Private Function SendOrderFO(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        ''bIsDuplicateOrder- 0 For No 1 For Yes

        Dim Exch As String
        Dim sExchange As String
        Dim bIsProCli As Boolean = False
        Dim lPreviousQty As Long
        Dim objOrderSender As OrderSender
        Try
            ''For Initializing Variables 
            ''-----------------------------
            ''Exch = N/B
            ''sExchange = NSE/BSE
            ''bIsProCli = Pro/Client
            ''----------------------------

            If m_Exch1 = enumExch.NSE Then              ''If exchange is NSE then exchange will be N & sExchange is NSE  
                Exch = "N"
                sExchange = "NSE"
            End If
            If m_Exch1 = enumExch.BSE Then              ''If exchange is BSE then exchange will be B & sExchange is BSE  
                Exch = "B"
                sExchange = "BSE"
            End If

            ' Index 0 means client and any other index means pro.
            If cmbProCliFO.SelectedIndex = 0 Then       ''If Pro/Cli. is client, then bIsProcli will be False
                bIsProCli = False
            Else
                bIsProCli = True                        ''If Pro/Cli. is pro, then bIsProcli will be True
            End If
            lPreviousQty = Functions.MyFunc.TextToDouble(nudQtyFO.Text)
            ' For modify and cancel, the quantity sent is the entered quantity plus
            ' m_PreviousTradeQty. For example, 50 entered with 25 previously traded sends 75. A
            ' new order sends the entered quantity unchanged.
            If m_RequestType > 0 Then                   ''For Mod/Cancel Orders
                lPreviousQty = m_PreviousTradeQty + lPreviousQty
            End If

            If m_PreForExch = False Then
                objOrderSender = New OrderSender
                ' A limit price of exactly zero is passed as the market-order flag. The strike is
                ' read from the strike combo rather than from m_StrikePrice, and the segment is
                ' "U" for currency and "D" otherwise.
                Return objOrderSender.CreateAndSendFOOrder(m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbolFO.Text, lPreviousQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, Exch, IIf(m_ExchType1 = enumExchType.Currency, "U", "D"), quavotraInstrumentFO.Text, lExpiryDt, Functions.MyFunc.TextToDouble(cmbStrikePriceFO.Text), m_OptionType, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text) = 0, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text), Functions.MyFunc.TextToDouble(quavotraTriggerPriceFO.Text), cmbValidityFO.Text = "IOC", cmbOrderTypeFO.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, bIsProCli, m_lTerminalID, quavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID)
            Else
                objOrderSender = New OrderSender
                Return objOrderSender.CancelPreForExch(LocalOrderID, m_OldBrokerOrderID, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbolFO.Text, lPreviousQty, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text) = 0, Functions.MyFunc.TextToDouble(quavotraLimitPriceFO.Text), cmbOrderTypeFO.Text = "SL", Functions.MyFunc.TextToDouble(quavotraTriggerPriceFO.Text), sUniqueOrderID)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function


    Private Sub btnCloseFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseFO.Click
        Try
            ' The action is logged before the form closes.
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Client (index 0) clears the client code and allows editing only for new orders. Pro fills in
    ''' the proprietary id and locks the box.
    ''' </summary>
    Private Sub cmbProCliFO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If cmbProCliFO.SelectedIndex = 0 Then
                txtClientCode.Enabled = (RequestType = 0)
                txtClientCode.Text = ""
            Else
                txtClientCode.Text = g_PropriteryID
                txtClientCode.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraLimitPriceFO_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPriceFO.OnKeyDownCheck
        Try
            ' Each key code raised by the limit price control is passed to
            ' ChangeQUAVOTRAValueForPrice together with that control.
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraLimitPriceFO)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudQtyFO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQtyFO.GotFocus
        Try
            ' Selects the shown value text on focus, so typing replaces it.
            nudQtyFO.Select(0, nudQtyFO.Value.ToString.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that its AddScrips event reaches the handler below. Its Exch and
    ''' ExchType decide which group of controls gets filled.
    ''' </summary>
    Private WithEvents Add_Scrip As frmNewScrip

    Private Sub Add_Scrip_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles Add_Scrip.AddScrips
        Dim DRalgo() As DataRow
        Dim sfilter As String = ""
        Dim Scripcode As Long = 0
        Dim lExpiry As String


        DRalgo = New DataRow() {}
        Try

            ' An empty list is ignored, and only the first code in the list is used.
            If sScripCodes.Count <= 0 Then Exit Sub
            Scripcode = sScripCodes(0)
            sfilter = "ScripCode ='" & Scripcode & "'"

            ' The lookup is by exact scrip code, so at most the first returned row is read.
            DRalgo = GetDataRow(g_DSScripMaster, sfilter)

            If DRalgo.GetUpperBound(0) >= 0 Then
                ' For NSE or BSE Cash, the exchange combo and m_Exch1 follow the row's Exch. The
                ' equity controls are reset to price 0 and to their first entries.
                If (Add_Scrip.Exch = frmNewScrip.enumExch.NSE Or Add_Scrip.Exch = frmNewScrip.enumExch.BSE) And Add_Scrip.ExchType = frmNewScrip.enumExchType.Cash Then
                    If DRalgo(0)("Exch").ToString.Trim = "N" Then
                        Me.cmbExchange.SelectedIndex = 0
                        m_Exch1 = enumExch.NSE
                    ElseIf DRalgo(0)("Exch").ToString.Trim = "B" Then
                        Me.cmbExchange.SelectedIndex = 1
                        m_Exch1 = enumExch.BSE
                    End If
                    Me.quavotraSymbolEQ.Text = DRalgo(0)("Name").ToString.Trim
                    Me.quavotraCodeEQ.Text = DRalgo(0)("ScripCode").ToString.Trim
                    Me.quavotraSeriesEQ.Items.Clear()
                    Me.quavotraSeriesEQ.Items.Add(DRalgo(0)("Series").ToString.Trim)
                    Me.quavotraSeriesEQ.SelectedIndex = 0
                    Me.txtPriceEQ.Text = 0
                    Me.cmbOrderType.SelectedIndex = 0
                    Me.cmbValidityEQ.SelectedIndex = 0
                    Me.cmbProCliEQ.SelectedIndex = 0
                    Me.lblFullName.Text = DRalgo(0)("FullName").ToString.Trim
                    Me.PanelMarketDepth.Visible = True
                    Me.lblNoScrip.Visible = False
                ElseIf Add_Scrip.Exch = frmNewScrip.enumExch.NSE And Add_Scrip.ExchType = frmNewScrip.enumExchType.Fno Then

                    Me.quavotraSymbolFO.Text = DRalgo(0)("Name").ToString.Trim
                    ' Expiry is stored as seconds from 1980, converted to a date, and shown as
                    ' dd/MMM/yyyy as the only expiry choice.
                    lExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(DRalgo(0)("Expiry")), "dd/MMM/yyyy")
                    Me.cmbExpiryFO.Items.Clear()
                    Me.cmbExpiryFO.Items.Add(lExpiry)
                    Me.cmbExpiryFO.SelectedIndex = 0
                    Me.quavotraInstrumentFO.Items.Clear()
                    Me.quavotraInstrumentFO.Items.Add(getInstrumentType(DRalgo(0)("ScripCode")))
                    Me.quavotraInstrumentFO.SelectedIndex = 0
                    Me.cmbOptTypeFO.Items.Clear()
                    Me.cmbOptTypeFO.Items.Add(DRalgo(0)("CPType").ToString.Trim)
                    Me.cmbOptTypeFO.SelectedIndex = 0
                    Me.cmbStrikePriceFO.Items.Clear()
                    Me.cmbStrikePriceFO.Items.Add(DRalgo(0)("StrikeRate").ToString.Trim)
                    Me.cmbStrikePriceFO.SelectedIndex = 0
                    ' Minimum, maximum and increment are all set to the market lot, so the
                    ' quantity is fixed at exactly one lot. For example, MktLot 50 allows only 50.
                    Me.nudQtyFO.Minimum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudQtyFO.Maximum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudQtyFO.Increment = CInt(DRalgo(0)("MktLot").ToString.Trim)

                    ' Caching the scrip code lets a later IsValidOrderFO narrow its lookup to this
                    ' exact contract.
                    m_ScripCode = DRalgo(0)("ScripCode")
                    Me.PanelMarketDepth.Visible = True
                    Me.lblNoScrip.Visible = False
                ElseIf Add_Scrip.Exch = frmNewScrip.enumExch.NSE And Add_Scrip.ExchType = frmNewScrip.enumExchType.Currency Then

                    ' Currency contracts fill the same F&O controls as the futures branch above.
                    Me.quavotraSymbolFO.Text = DRalgo(0)("Name").ToString.Trim
                    lExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(DRalgo(0)("Expiry")), "dd/MMM/yyyy")
                    Me.cmbExpiryFO.Items.Clear()
                    Me.cmbExpiryFO.Items.Add(lExpiry)
                    Me.cmbExpiryFO.SelectedIndex = 0
                    Me.quavotraInstrumentFO.Items.Clear()
                    Me.quavotraInstrumentFO.Items.Add(getInstrumentType(DRalgo(0)("ScripCode")))
                    Me.quavotraInstrumentFO.SelectedIndex = 0
                    Me.cmbOptTypeFO.Items.Clear()
                    Me.cmbOptTypeFO.Items.Add(DRalgo(0)("CPType").ToString.Trim)
                    Me.cmbOptTypeFO.SelectedIndex = 0
                    Me.cmbStrikePriceFO.Items.Clear()
                    Me.cmbStrikePriceFO.Items.Add(DRalgo(0)("StrikeRate").ToString.Trim)
                    Me.cmbStrikePriceFO.SelectedIndex = 0
                    Me.nudQtyFO.Minimum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudQtyFO.Maximum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudQtyFO.Increment = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    m_ScripCode = DRalgo(0)("ScripCode")
                    Me.PanelMarketDepth.Visible = True
                    Me.lblNoScrip.Visible = False
                ElseIf Add_Scrip.Exch = frmNewScrip.enumExch.MCX And Add_Scrip.ExchType = frmNewScrip.enumExchType.Commodity Then

                    ' The commodity branch fills the MCX controls and resets total quantity,
                    ' disclosed lot and price to zero. It does not set m_ScripCode or select an
                    ' expiry.
                    Me.quavotraSymbol.Text = DRalgo(0)("Name").ToString.Trim
                    lExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(DRalgo(0)("Expiry")), "dd/MMM/yyyy")
                    Me.cmbExpiry.Items.Clear()
                    Me.cmbExpiry.Items.Add(lExpiry)
                    Me.nudLotSize.Minimum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudLotSize.Maximum = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.nudLotSize.Increment = CInt(DRalgo(0)("MktLot").ToString.Trim)
                    Me.txtTotalQty.Text = 0
                    Me.quavotraDisLotMCX.Text = 0
                    Me.quavotraLimitPriceMCX.Text = 0
                    Me.dtValidUpTo.Text = GetDate()
                    Me.PanelMarketDepth.Visible = True
                    Me.lblNoScrip.Visible = False
                End If


                ' The market-depth steps act on frmGlobalBuySell, not Me, and stop if that form's
                ' panel is hidden.
                If Not frmGlobalBuySell.PanelMarketDepth.Visible Then
                    Exit Sub
                End If
                Me.PanelMarketDepth.Visible = True
                Me.lblNoScrip.Visible = False
                ' Exchange, type, symbol and token are set on the depth control before
                ' BestBid_OI_Req is called. The same values are then stored on the form, and
                ' ReqForScripDetail requests the scrip detail.
                frmGlobalBuySell.MarketDepthControl1.Exchange = DRalgo(0)("Exch").ToString.Trim
                frmGlobalBuySell.MarketDepthControl1.ExchType = DRalgo(0)("ExchType").ToString.Trim()
                frmGlobalBuySell.MarketDepthControl1.Symbol = DRalgo(0)("Name").ToString.Trim
                frmGlobalBuySell.MarketDepthControl1.TokenNo = DRalgo(0)("ScripCode").ToString.Trim
                frmGlobalBuySell.MarketDepthControl1.BestBid_OI_Req()
                frmGlobalBuySell.ExchangeMD = DRalgo(0)("Exch").ToString.Trim
                frmGlobalBuySell.ExchTypeMD = DRalgo(0)("ExchType").ToString.Trim
                frmGlobalBuySell.SymbolMd = DRalgo(0)("Name").ToString.Trim
                frmGlobalBuySell.lblFullName.Text = DRalgo(0)("FullName")
                frmGlobalBuySell.TokenNoMd = DRalgo(0)("ScripCode").ToString.Trim
                ReqForScripDetail(DRalgo(0)("ScripCode").ToString.Trim, DRalgo(0)("Exch").ToString.Trim, DRalgo(0)("ExchType").ToString.Trim)

            End If
        Catch ex As Exception
            ' Any failure while filling controls or requesting depth is logged, and the controls
            ' are left as far as they were filled.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class

' Backs a buy/sell order entry window for cash, F&O, currency and commodity orders. The caller
' sets the order context through the properties before the window is shown; most setters only
' store a field, while a few also update controls. Load reads that state, shows the one panel that
' matches the exchange type and wires the Enter and Esc buttons. The cash place button validates
' the order, confirms it through frmConfirmation, saves it as a new, modify or cancel request and
' sends it. ExchangeType should be set before Exchange or ExchangeMCX, because those setters touch
' the radio buttons only when the stored type already matches.
Option Strict Off
Option Explicit On

Imports Custom
Imports Functions.MyFunc

Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Stores the exchange and, only when the stored type is Cash, checks the matching radio
    ''' button. For BSE it also removes the validity entry at index 1 whenever the list holds more
    ''' than one item. If the type is set afterwards, the radios are left as the designer set them.
    ''' </summary>
    Public Property Exchange() As GlobalBuySell.enumExch
        Get
            Return m_Exch1
        End Get
        Set(ByVal Value As GlobalBuySell.enumExch)
            m_Exch1 = Value
            If m_ExchType1 = GlobalBuySell.enumExchType.Cash Then
                If m_Exch1 = GlobalBuySell.enumExch.BSE Then
                    rdbBSE.Checked = True
                    If (cmbValidityEQ.Items.Count() > 1) Then
                        cmbValidityEQ.Items.RemoveAt(1) 'BOC - Not allowed in BSE
                    End If
                Else
                    rdbNSE.Checked = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shares m_Exch1 with Exchange, so whichever setter runs last wins. Controls change only when
    ''' the stored type is Commodity, and in either branch the MCX radio ends up checked. For MCX it
    ''' also removes the validity entry at index 1 when more than one entry exists.
    ''' </summary>
    Public Property ExchangeMCX() As GlobalBuySell.enumExch
        Get
            Return m_Exch1
        End Get
        Set(ByVal Value As GlobalBuySell.enumExch)
            m_Exch1 = Value
            If m_ExchType1 = GlobalBuySell.enumExchType.Commodity Then
                If (m_Exch1 = GlobalBuySell.enumExch.MCX) Then
                    rdbExchangeMCX.Checked = True
                    If (cmbValidityMCX.Items.Count() > 1) Then
                        cmbValidityMCX.Items.RemoveAt(1) 'BOC - Not allowed in MCX
                    End If
                Else
                    rdbExchangeMCX.Checked = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only stores the type. Load reads it to pick the panel, and the two exchange setters read it
    ''' to decide whether to touch controls.
    ''' </summary>
    Public Property ExchangeType() As GlobalBuySell.enumExchType
        Get
            Return m_ExchType1
        End Get
        Set(ByVal Value As GlobalBuySell.enumExchType)
            m_ExchType1 = Value
        End Set
    End Property

    Public Property SLTriggeredEQ() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal Value As Boolean)
            m_bSLTriggered = Value
        End Set
    End Property

    ''' <summary>
    ''' For client types 15 and 16, the flag also shows or hides the alias label and box and widens
    ''' the form to 735 pixels, or narrows it to 641. For other client types it is only stored, and
    ''' Load reads it again.
    ''' </summary>
    Public Property IsALIASWindowEQ() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal Value As Boolean)
            m_bIsALIASWindow = Value
            If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                lblAliasCode.Visible = Value
                quavotraAliasCode.Visible = Value
                If m_bIsALIASWindow Then
                    Me.Width = 735
                Else
                    Me.Width = 641
                End If
            End If
        End Set
    End Property

    Public Property IsFullyExecuted() As Boolean
        Get
            Return m_bIsFullyExecuted
        End Get
        Set(ByVal Value As Boolean)
            m_bIsFullyExecuted = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps the code onto the combo: "D" selects index 1 (Delivery), "I" selects index 0
    ''' (Intraday), and any other value, including an empty one, falls back to index 1.
    ''' </summary>
    Public Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get
        Set(ByVal Value As String)
            m_sOrderFor = Value

            ' The combo exists only after Load or CreateOrderForCombo builds it, so a value set
            ' earlier is just stored and applied later by the same mapping in those methods.
            If cmbOrderFor Is Nothing Then Exit Property

            If m_sOrderFor = "D" Then
                cmbOrderFor.SelectedIndex = 1
            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0
            Else
                cmbOrderFor.SelectedIndex = 1
            End If
        End Set
    End Property

    'The below variable is being used to distinguish the EOD product orders
    Public Property PreForExchEQ() As Boolean
        Get
            Return m_PreForExch
        End Get
        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal Value As String)
            m_Category = Value
        End Set
    End Property

    Public WriteOnly Property TerminalIDEQ() As Long
        Set(ByVal Value As Long)
            m_lTerminalID = Value
        End Set
    End Property

    Public Property BrokerOrderIDEQ() As Long
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property
    Public Property pLeftEQ() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Short)
            m_Left = Value
        End Set
    End Property

    Public Property pTopEQ() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Short)
            m_Top = Value
        End Set
    End Property
    ' Orders windows show proper position
    Public Property IsModifyOrCancel() As Boolean
        Get
            Return m_IsModifyOrCancel
        End Get
        Set(ByVal Value As Boolean)
            m_IsModifyOrCancel = Value
        End Set
    End Property

    Public Property OldOrderNumberEQ() As Long
        Get
            Return m_OldOrderNumber
        End Get
        Set(ByVal Value As Long)
            m_OldOrderNumber = Value
        End Set
    End Property
    Public Property OldOrderVolumeEQ() As Integer
        Get
            Return m_OldOrderVolume
        End Get
        Set(ByVal Value As Integer)
            m_OldOrderVolume = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the quantity into both m_OldTradedQty and m_PreviousTradeQty, so the two start out
    ''' equal. The place click passes m_OldTradedQty into the confirmation message.
    ''' </summary>
    Public Property OldTradedQtyEQ() As Integer
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal Value As Integer)
            m_OldTradedQty = Value
            m_PreviousTradeQty = Value
        End Set
    End Property

    Public Property AfterHoursEQ() As String
        Get
            Return m_AfterHours
        End Get
        Set(ByVal Value As String)
            m_AfterHours = Value
        End Set
    End Property

    ''' <summary>
    ''' The place click uses this rate as the effective price whenever the price box reads zero,
    ''' both for the limit rule and for the confirmation message.
    ''' </summary>
    Public Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get
        Set(ByVal Value As Double)

            m_CurrentRate = Value
        End Set
    End Property

    Public Property ExchangeMD() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property

    Public Property SymbolMd() As String
        Get
            Return sSymbol
        End Get
        Set(ByVal Value As String)
            sSymbol = Value
        End Set
    End Property

    Public Property TokenNoMd() As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal Value As String)
            sTokenNo = Value
        End Set
    End Property

    Public Property ExchTypeMD() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

    ''' <summary>
    ''' Positions the form from pLeftEQ and pTopEQ, then points the market depth control at token 0
    ''' with exchange and type codes "Z" before any panel is chosen.
    ''' </summary>
    Private Sub GlobalBuySell_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Left = m_Left
            Me.Top = m_Top
            MarketDepthControl1.TokenNo = CStr(0)
            MarketDepthControl1.Exchange = "Z"
            MarketDepthControl1.ExchType = "Z"

            ' The client and alias boxes suggest and append from the global lists. The symbol box
            ' only suggests, so a partial symbol is never completed in place.
            txtClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtClientCode.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            txtClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            quavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraAliasCode.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            quavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill
            quavotraSymbolEQ.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolEQ.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
            quavotraSymbolEQ.AutoCompleteCustomSource = g_NSECash_ScripName

            ' Hides every panel first so exactly the one matching the stored type is shown.
            ' PanelMF is not shown by any branch here.
            PanelEQ.Visible = False
            PanelFO.Visible = False
            PanelCommodity.Visible = False
            PanelMF.Visible = False

            If m_ExchType1 = GlobalBuySell.enumExchType.Cash Then
                PanelEQ.Visible = True
                ' Docks the panel one pixel below the exchange group box, aligned with its left
                ' edge. The other branches place their panels the same way.
                PanelEQ.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelEQ.Left = GBoxExch.Left
                txtTotQtyEQ.Focus()
                Me.AcceptButton = btnPlaceEQ
                Me.CancelButton = btnCloseEQ

            End If

            If m_ExchType1 = GlobalBuySell.enumExchType.Commodity Then
                PanelCommodity.Visible = True
                PanelCommodity.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelCommodity.Left = GBoxExch.Left
                Me.AcceptButton = btnSubmitMCX
                Me.CancelButton = btnCloseMCX

                cmbExpiry.Enabled = False
                quavotraSymbol.Enabled = True
                lblPrice.Text = "Price "
                ' The comparison upper-cases the request code, so "guest" in any casing disables
                ' submission of commodity orders.
                If g_OrderRequestCode.ToUpper = "GUEST" Then
                    btnSubmitMCX.Enabled = False
                End If
                nudLotSize.Focus()

            End If

            ' F&O reuses PanelFO and copies the stored instrument, option type, strike and expiry
            ' into it. Those fields are then locked so the contract cannot be changed in the
            ' window.
            If m_ExchType1 = GlobalBuySell.enumExchType.Fno Then
                PanelFO.Visible = True
                PanelFO.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelFO.Left = GBoxExch.Left
                Me.AcceptButton = btnPlaceFO
                Me.CancelButton = btnCloseFO


                quavotraInstrumentFO.Text = m_Instrument
                cmbOptTypeFO.Text = m_OptionType
                cmbStrikePriceFO.Text = m_StrikePrice
                cmbExpiryFO.Text = m_ExpiryDt

                quavotraInstrumentFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                cmbExpiryFO.Enabled = False
                cmbStrikePriceFO.Enabled = False

            End If

            ' Currency orders share the F&O panel and lock the contract fields in the same way.
            If m_ExchType1 = GlobalBuySell.enumExchType.Currency Then
                PanelFO.Visible = True
                PanelFO.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelFO.Left = GBoxExch.Left
                Me.AcceptButton = btnPlaceFO
                Me.CancelButton = btnCloseFO


                quavotraInstrumentFO.Text = m_Instrument
                cmbOptTypeFO.Text = m_OptionType
                cmbStrikePriceFO.Text = m_StrikePrice
                cmbExpiryFO.Text = m_ExpiryDt

                quavotraInstrumentFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                cmbExpiryFO.Enabled = False
                cmbStrikePriceFO.Enabled = False

            End If

            'This option should be enabled only for Cash orders
            If (m_ExchType1 = enumExchType.Cash) Then
                ' Builds the OrderFor combo at runtime only for cash windows whose client type is
                ' 15, 16, 5 or 6 and whose category is "A". For example, type 5 with category "B"
                ' gets no combo, and the place click never reads one because it reads it only for
                ' category "A".
                If (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6) And m_Category = "A" Then
                    'Need to create OrderFor selecion item in plain effect
                    lblOrderFor = New Windows.Forms.Label()
                    cmbOrderFor = New Windows.Forms.ComboBox()
                    cmbOrderFor.TabIndex = 21


                    lblOrderFor.Text = "Order For"
                    lblOrderFor.AutoSize = True
                    cmbOrderFor.Items.Add("Intraday")
                    cmbOrderFor.Items.Add("Delivery")
                    cmbOrderFor.DropDownStyle = ComboBoxStyle.DropDownList
                    'Here the call flow is not through the OrderFor property, so it is handled manually
                    If m_sOrderFor = "D" Then
                        cmbOrderFor.SelectedIndex = 1
                    ElseIf m_sOrderFor = "I" Then
                        cmbOrderFor.SelectedIndex = 0
                    Else 'By Default it will make the selection as delivery
                        cmbOrderFor.SelectedIndex = 1
                    End If
                    PanelEQ.Controls.Add(lblOrderFor)
                    PanelEQ.Controls.Add(cmbOrderFor)
                    ' A request type of 2 locks the combo. The place click treats 0 as a new
                    ' order, 1 as a modify and any other value as a cancel, so a cancel keeps its
                    ' product.
                    cmbOrderFor.Enabled = IIf(m_RequestType = 2, False, True)
                    lblOrderFor.ForeColor = Color.White
                    ' Sits 4 pixels right of the order type combo, with the combo 2 pixels after
                    ' the label and 1 pixel higher. Both are then hidden, but they stay in the
                    ' panel and the place click still reads the selected text.
                    lblOrderFor.Left = cmbOrderTypeEQ.Left + cmbOrderTypeEQ.Width + 4
                    lblOrderFor.Top = cmbOrderTypeEQ.Top
                    cmbOrderFor.Left = lblOrderFor.Left + lblOrderFor.Width + 2
                    cmbOrderFor.Top = lblOrderFor.Top - 1
                    cmbOrderFor.Width = 70
                    cmbOrderFor.Visible = False
                    lblOrderFor.Visible = False

                End If
            ElseIf m_ExchType1 = GlobalBuySell.enumExchType.Fno Then
                ' F&O windows default pro/client to the first entry and put focus on quantity.
                cmbProCliFO.SelectedIndex = 0
                nudQtyFO.Focus()
            End If
            ' Cash and F&O windows default cmbProCliEQ to index 0. SavePlaceOrder1 later receives
            ' "SelectedIndex = 1" as its flag, so the default passes False.
            If (m_ExchType1 = enumExchType.Cash) Or (m_ExchType1 = enumExchType.Fno) Then
                'txtClientCodeEQ LostFocus event was not called on some machines to set the cmbProCliEQ

                'BOC - Setting Default to PCLient

                cmbProCliEQ.SelectedIndex = 0

                If m_bIsALIASWindow And (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16) Then
                    lblAliasCode.Visible = True
                    quavotraAliasCode.Visible = True
                End If
                ' Only client type 6 gets the pro/client choice enabled, and only for a new order,
                ' request type 0.
                If GlobalParam.iClientType = 6 And RequestType = 0 Then
                    cmbProCliEQ.Enabled = True
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Fallback for the place click when the category is "A" but Load did not build the combo, for
    ''' example for a client type outside 15, 16, 5 and 6. It builds a detached combo with the same
    ''' two items and the same "D"/"I" default, and never adds it to the panel.
    ''' </summary>
    Private Sub CreateOrderForCombo()
        Try
            'This option should be enabled only for Cash orders
            If (cmbOrderFor Is Nothing) Then
                cmbOrderFor = New Windows.Forms.ComboBox()
                cmbOrderFor.Items.Add("Intraday")
                cmbOrderFor.Items.Add("Delivery")
                If m_sOrderFor = "D" Then
                    cmbOrderFor.SelectedIndex = 1
                ElseIf m_sOrderFor = "I" Then
                    cmbOrderFor.SelectedIndex = 0
                Else 'By Default it will make the selection as delivery
                    cmbOrderFor.SelectedIndex = 1
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every change clears the trigger price. Only index 1 enables the trigger fields, and index 0
    ''' refills the box with 0, so any other index leaves it blank and disabled.
    ''' </summary>
    Private Sub cmbOrderTypeEQ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderTypeEQ.SelectedIndexChanged

        Try
            UserActionLog("frmOrderOdinEQ", "cmbOrderType_SelectedIndexChanged", cmbOrderTypeEQ.SelectedItem)
            txtTrigPriceEQ.Text = "" 'auto clear trigger price field if user doesn't select stop loss
            lblTrigPriceEQ.Enabled = (cmbOrderTypeEQ.SelectedIndex = 1)

            txtTrigPriceEQ.Enabled = (cmbOrderTypeEQ.SelectedIndex = 1)
            If (cmbOrderTypeEQ.SelectedIndex = 0) Then
                txtTrigPriceEQ.Text = 0
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Passes the trimmed client code to the MDI so the manager mapping follows the client just
    ''' typed.
    ''' </summary>
    Private Sub txtClientCodeEQ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UserActionLog("frmOrderOdinEQ", "quavotraClientCode_LostFocus", txtClientCode.Text)
            frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraAucNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPriceEQ.GotFocus, txtTrigPriceEQ.GotFocus, quavotraSeriesEQ.GotFocus
        Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 1 disables the disclosed quantity box. Every change resets it to 0, so re-enabling it
    ''' never brings back a stale value.
    ''' </summary>
    Private Sub cmbValidityEQ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValidityEQ.SelectedIndexChanged
        Try
            UserActionLog("frmOrderOdin", "cmbValidity_SelectedIndexChanged", cmbValidityEQ.SelectedItem)
            ' Disclosed quantity is disabled when IOC is selected
            txtDisQtyEQ.Enabled = (cmbValidityEQ.SelectedIndex <> 1)
            txtDisQtyEQ.Text = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs validation, limit rule, confirmation and duplicate prompt in order, and only then saves
    ''' and sends. iStep counts the stages reached so the error log shows where an exception hit; a
    ''' failure inside CheckForDuplicateOrder logs step 5.
    ''' </summary>
    Private Sub btnPlaceEQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlaceEQ.Click

        Dim frm As New frmConfirmation
        Dim iStep As Int16
        ' Cleared on every click, so the trade-to-trade notice appears only when the value reads
        ' "Y" after the validation calls.
        m_IsTradeToTrade = ""
        Dim sExchType As String
        Dim bDuplOrder As Boolean
        Dim lOrderID As Long
        Dim sUniqueID As String = ""
        Try
            iStep = 0
            sExchType = "D"
            UserActionLog("frmOrderOdin", "btnSubmit_Click", g_OrderRequestCode + " " + quavotraSymbolEQ.Text + " " + txtClientCode.Text)

            ' Add connected exchange in place order
            Dim objOrderSender As New OrderSender
            Dim sExch As String
            Dim sExchange As String
            ' Maps the stored exchange to its one-letter code and name. Both values feed the
            ' validity check, the confirmation message and SavePlaceOrder1.
            If (m_Exch1 = enumExch.NSE) Then
                sExch = "N"
                sExchange = "NSE"

            End If
            If (m_Exch1 = enumExch.BSE) Then
                sExch = "B"
                sExchange = "BSE"
            End If

            ' Failing the account and segment check leaves the window open with nothing changed.
            ' The "C" passed here matches the segment code given to SavePlaceOrder1.
            If objOrderSender.IsValidCondition(txtClientCode.Text, sExch, "C", m_OldOrderNumber, txtClientCode, m_RequestType) = False Then Exit Sub


            If IsValidOrder(m_RequestType) Then
                iStep += 1
                'Call by value condn for Limit Rule
                If Not IsValidLimitRule(TextToDouble(txtTotQtyEQ.Text), IIf(TextToDouble(txtPriceEQ.Text) = 0, m_CurrentRate, TextToDouble(txtPriceEQ.Text))) Then
                    Me.Close()
                    Exit Sub
                End If
                ' Disabled so repeated Enter presses cannot submit twice while dialogs are open.
                btnPlaceEQ.Enabled = False
                iStep += 1
                If m_Category = "A" Then
                    If cmbOrderFor Is Nothing Then
                        CreateOrderForCombo()
                    End If
                    ' Takes the first letter of the combo text, so "Intraday" gives "I" and
                    ' "Delivery" gives "D". For categories other than "A" the product stays at the
                    ' initial "D".
                    sExchType = cmbOrderFor.Text.Substring(0, 1)
                End If
                iStep += 1
                If Trim(m_IsTradeToTrade) <> "" And m_IsTradeToTrade = "Y" Then

                    MsgBox("This is a trade to trade scrip. Any transaction will be considered as delivery transaction", MsgBoxStyle.Information, "Message")

                End If

                frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)

                iStep += 1
                System.Windows.Forms.Application.DoEvents()
                frm.BuySell = IIf(m_BuySell = OrderBuySell.BUY, "B", "S")
                ' For every client type except 1, the global client code is replaced with the
                ' typed code before the duplicate check reads it.
                If GlobalParam.iClientType <> 1 Then
                    g_ClientCode = txtClientCode.Text.Trim
                End If
                iStep += 1
                ' A duplicate does not block the order. It only flags the confirmation form, and
                ' the user is asked again after pressing OK.
                bDuplOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, quavotraCodeEQ.Text, frm.BuySell, TextToDouble(txtTotQtyEQ.Text), (TextToDouble(txtPriceEQ.Text) = 0), TextToDouble(txtPriceEQ.Text), g_ClientCode, m_RequestType)
                If bDuplOrder Then
                    frm.IsDuplicateOrder = True
                Else
                    frm.IsDuplicateOrder = False
                End If
                iStep += 1

                ' The message uses the OrderFor property, not the combo, and shows the current
                ' rate as the effective price for a zero-price order.
                frm.txtMessage.Text = OrderConfirmationMessage(sExch, OrderFor, quavotraCodeEQ.Text, quavotraSymbolEQ.Text, TextToDouble(txtTotQtyEQ.Text), TextToDouble(txtPriceEQ.Text), TextToDouble(txtTrigPriceEQ.Text), (TextToDouble(txtPriceEQ.Text) = 0), m_OldTradedQty, IIf(TextToDouble(txtPriceEQ.Text) = 0, m_CurrentRate, TextToDouble(txtPriceEQ.Text)))
                System.Windows.Forms.Application.DoEvents()
                iStep += 1
                If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    If bDuplOrder Then
                        ' DefaultButton2 makes No the default answer, so pressing Enter drops the
                        ' duplicate and closes the window.
                        If (MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No) Then
                            Me.Close()
                            Exit Sub
                        End If

                    End If

                    ' The local ID advances only after confirmation, so cancelled dialogs consume
                    ' no IDs. For request code "AB", day 05 at 14:30:12.34 and ID 17, the unique
                    ' ID is "AB" & "0514301234" & "17".
                    GlobalParam.MxLocalOrderID += 1
                    lOrderID = GlobalParam.MxLocalOrderID
                    sUniqueID = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
                    ' Hidden before saving and sending so the window is gone while the order goes
                    ' out.
                    Me.Hide()
                    ' Request type 0 saves a new order. The market flag is set when the price is
                    ' not above zero, the stop-loss flag when the order type text is "SL", and
                    ' validity is always Day. Otherwise type 1 is sent as a modify and every other
                    ' value as a cancel.
                    If m_RequestType = 0 Then
                        SavePlaceOrder1(lOrderID, IIf(TextToDouble(txtPriceEQ.Text) > 0, False, True), IIf(cmbOrderTypeEQ.Text = "SL", True, False), quavotraCodeEQ.Text, "P", quavotraSymbolEQ.Text, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), TextToDouble(txtTotQtyEQ.Text), TextToDouble(txtPriceEQ.Text), TextToDouble(txtTrigPriceEQ.Text), "C", TextToDouble(txtDisQtyEQ.Text), sExchange, cmbProCliEQ.SelectedIndex = 1, sExchType, sUniqueID, OrderValidity.Day, GetDate)
                    Else
                        ModifyOrCancelOrder(lOrderID, IIf(m_RequestType = 1, "M", "C"), sExchType, sUniqueID)
                    End If
                    ' Sends the order saved under this local ID along with the duplicate flag and
                    ' the unique ID.
                    SendOrder(lOrderID, bDuplOrder, sUniqueID)

                    ' For client types 15 and 16, the client is added to the list, the box is
                    ' refreshed when that add returns False, and the manager mapping is refreshed
                    ' again.
                    If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                        If AddClientInSupper(txtClientCode.Text.Trim) = False Then txtClientCode.Refresh()
                        frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                'Form should be closed
                Me.Close()
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        Catch ex As Exception
            ' The step number appended here tells which stage of the click failed.
            ErrorLog(ex.StackTrace, ex.ToString & " .... " & iStep)
        Finally
            ' Runs on every path, including the early Exit Sub branches, so the confirmation form
            ' is always disposed.
            frm.Dispose()
        End Try
        ' Skipped by every Exit Sub inside the Try block. It runs only after normal completion or
        ' a caught exception.
        btnPlaceEQ.Enabled = True
    End Sub

    ''' <summary>
    ''' Reports each new position so later order windows can open where this one was left.
    ''' </summary>
    Private Sub frmOrderOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Orders windows show proper position

            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCloseEQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseEQ.Click

        Try
            UserActionLog("frmOrderOdin", "btnClear_Click", g_OrderRequestCode + " " + quavotraSymbolEQ.Text + " " + txtClientCode.Text)

            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

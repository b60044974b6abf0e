' Implements a dialog for placing, modifying or cancelling a derivatives order on exchange "N"
' with exchange type "D". The caller sets the contract, order and position properties before
' showing the form, and RequestType selects Place (0), Modify (1) or Cancel (2), which also sets
' which controls are editable. On submit, btnSubmit_Click validates the client and order, resolves
' the scrip against g_DSScripMaster, and shows a confirmation dialog. It then assigns the next
' local order ID, records the order through SavePlaceOrder1 or ModifyOrCancelOrder, and hands it
' to SendOrder for transmission. For modify and cancel, the quantity sent is the previously traded
' quantity plus the quantity entered.
Imports Functions.MyFunc
Public Class frmOrderFOOdin

    ''' <summary>
    ''' Set by the caller, and overwritten in IsValidOrder with the ScripCode of the first
    ''' scrip-master row that matches the symbol.
    ''' </summary>
    Private m_ScripCode As Integer
    Private m_Exch As String = "N"
    Private m_ExchType As String = "D"
    Private m_Series As String
    Private m_Instrument As String
    Private m_OptionType As String
    ''' <summary>
    ''' Order number of the order being modified or cancelled; it is passed to the validation, save
    ''' and send calls.
    ''' </summary>
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Integer
    Private m_OldTradedQty As Integer
    ''' <summary>
    ''' Mirrors OldTradedQty. It is added to the entered quantity in ModifyOrCancelOrder and
    ''' SendOrder, so a modify or cancel carries the full quantity.
    ''' </summary>
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long
    ''' <summary>
    ''' 0 = Place, 1 = Modify, 2 = Cancel. These values index the button captions in ControlStatus
    ''' and drive HeaderText.
    ''' </summary>
    Private m_RequestType As Short = 0
    Private m_MarketLot As Integer
    Private m_StrikePrice As Double
    ''' <summary>
    ''' Display-only expiry text shown in cmbExpiry; the numeric lExpiryDt is the value sent with
    ''' the order.
    ''' </summary>
    Private m_ExpiryDt As String
    ''' <summary>
    ''' Filled from the scrip master's Expiry column in IsValidOrder and passed to
    ''' CreateAndSendFOOrder. It stays 0 until validation has run.
    ''' </summary>
    Private lExpiryDt As Long
    ''' <summary>
    ''' Resolved at submit time: the global g_ClientCode for client type 1, otherwise the text typed
    ''' in quavotraClientCode.
    ''' </summary>
    Private m_sClientCode As String
    Private m_AfterHours As String = "N"
    Private m_Left As Short
    Private m_Top As Short
    Private m_BuySell As OrderBuySell
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long
    ''' <summary>
    ''' When True, SendOrder calls CancelPreForExch instead of CreateAndSendFOOrder.
    ''' </summary>
    Private m_PreForExch As Boolean = False

    ''' <summary>
    ''' Passed unchanged as the last-but-one flag to CreateAndSendFOOrder; nothing in this form sets
    ''' it.
    ''' </summary>
    Private m_bSLTriggered As Boolean = False ' New Implementation to track as to whether the SL Order has been triggered or not

    Public Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal value As Boolean)
            m_bSLTriggered = value
        End Set
    End Property


    Private m_bIsALIASWindow As Boolean = False
#Region "Properties"
    ''' <summary>
    ''' Shows the alias-code field and resizes the form only for client types 15 and 16. Other
    ''' client types just store the flag, which still makes btnSubmit_Click call AddALIASCode.
    ''' </summary>
    Public Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal Value As Boolean)

            m_bIsALIASWindow = Value

            If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                lblAliasCode.Visible = Value
                QuavotraAliasCode.Visible = Value

                If Value Then
                    ' The form is 766 wide with the alias field and 677 wide without it.
                    ' frmOrderFOOdin_Load reapplies 766 if the flag was set before the form
                    ' loaded.
                    Me.Width = 766
                Else
                    Me.Width = 677
                End If
            End If

        End Set
    End Property
    Public WriteOnly Property TerminalID() As Long
        Set(ByVal Value As Long)

            m_lTerminalID = Value
        End Set
    End Property
    Public Property BrokerOrderID() As Long
        'Always set the property the local ordernumberer with which orders have been assigned i.e MxLocalOrderOd
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property
    Public Property PreForExch() As Boolean
        'Property to be used to cancel Pre for Exch orders
        Get
            Return m_PreForExch
        End Get

        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the side recolours the form (blue for BUY, red otherwise) and rebuilds the title.
    ''' HeaderText reads m_RequestType, so set RequestType before OrderType to get the right
    ''' caption.
    ''' </summary>
    Public Property OrderType() As OrderBuySell
        Get
            Return m_BuySell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuySell = Value
            Dim clr As Color = IIf(m_BuySell = OrderBuySell.BUY, Color.Blue, Color.Red)
            Me.BackColor = clr
            HeaderText()
        End Set
    End Property
    ''' <summary>
    ''' pLeft and pTop are only read in frmOrderFOOdin_Load, so they must be set before the form is
    ''' shown to affect its position.
    ''' </summary>
    Public Property pLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Short)
            m_Left = Value
        End Set
    End Property
    Public Property pTop() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Short)
            m_Top = Value
        End Set
    End Property
    Public Property ScripCode() As Integer
        Get
            Return m_ScripCode
        End Get
        Set(ByVal Value As Integer)
            m_ScripCode = Value
        End Set
    End Property
    Public Property Exchange() As String
        Get
            Return m_Exch
        End Get
        Set(ByVal Value As String)
            m_Exch = Value
        End Set
    End Property
    Public Property InstrumentType() As String
        Get
            Return m_Instrument
        End Get
        Set(ByVal Value As String)
            m_Instrument = Value
            quavotraInstrument.Text = m_Instrument
        End Set
    End Property
    Public Property OptionType() As String
        Get
            Return m_OptionType
        End Get
        Set(ByVal Value As String)
            m_OptionType = Value
        End Set
    End Property
    Public Property OldOrderNumber() As Long
        Get
            Return m_OldOrderNumber
        End Get
        Set(ByVal Value As Long)
            m_OldOrderNumber = Value
        End Set
    End Property
    Public Property OldOrderVolume() As Integer
        Get
            Return m_OldOrderVolume
        End Get
        Set(ByVal Value As Integer)
            m_OldOrderVolume = Value
        End Set
    End Property
    ''' <summary>
    ''' Also seeds m_PreviousTradeQty, which is the base added to the entered quantity when
    ''' modifying or cancelling.
    ''' </summary>
    Public Property OldTradedQty() As Integer
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal Value As Integer)
            m_OldTradedQty = Value
            m_PreviousTradeQty = Value
        End Set
    End Property
    Public Property ExchOrderTime() As Long
        Get
            Return m_ExchOrderTime
        End Get
        Set(ByVal Value As Long)
            m_ExchOrderTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Applies the control enable rules immediately through ControlStatus; the title is not
    ''' refreshed here.
    ''' </summary>
    Public Property RequestType() As Short
        Get
            Return m_RequestType
        End Get
        Set(ByVal Value As Short)
            m_RequestType = Value
            ControlStatus(m_RequestType)
        End Set
    End Property
    Public Property MarketLot() As Integer
        Get
            Return m_MarketLot
        End Get
        Set(ByVal Value As Integer)
            m_MarketLot = Value
        End Set
    End Property
    Public Property StrikePrice() As Double
        Get
            Return m_StrikePrice
        End Get
        Set(ByVal Value As Double)
            m_StrikePrice = Value
        End Set
    End Property
    Public Property ExpiryDt() As String
        Get
            Return m_ExpiryDt
        End Get
        Set(ByVal Value As String)
            m_ExpiryDt = Value
        End Set
    End Property
    Public Property AfterHours() As String
        Get
            Return m_AfterHours
        End Get
        Set(ByVal Value As String)
            m_AfterHours = Value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Shared by the limit price, disclosed quantity and trigger price boxes. It selects the whole
    ''' trimmed text so typing replaces the value.
    ''' </summary>
    Private Sub quavotraLimitPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraLimitPrice.GotFocus, quavotraDisQty.GotFocus, quavotraTriggerPrice.GotFocus
        Try
            With DirectCast(sender, QUAVOTRA)
                .SelectionStart = 0
                .SelectionLength = Trim(.Text).Length
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmOrderFOOdin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the caller has set the properties. It copies position and contract data into the
    ''' controls and applies defaults that depend on the client type.
    ''' </summary>
    Private Sub frmOrderFOOdin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClose
            Me.Left = m_Left
            Me.Top = m_Top
            cmbExchange.SelectedIndex = 0

            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            QuavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            QuavotraAliasCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            QuavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill

            With quavotraClientCode
                ' Client type 1 hides the client code entry; btnSubmit_Click then uses
                ' g_ClientCode instead.
                .Visible = (GlobalParam.iClientType <> 1)
                lblClientCode.Visible = .Visible
            End With

            SetOnLoad()
            ' A GUEST request code can view the form but never submit.
            If g_OrderRequestCode.ToUpper = "GUEST" Then btnSubmit.Enabled = False
            ' Setting index 0 raises cmbProCli_SelectedIndexChanged, which clears the client code
            ' and enables it only for a new order.
            cmbProCli.SelectedIndex = 0

            ' ControlStatus always disables cmbProCli, so it is re-enabled here only for client
            ' type 6 on a new order.
            If GlobalParam.iClientType = 6 And RequestType = 0 Then
                cmbProCli.Enabled = True
            End If

            If m_bIsALIASWindow And (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16) Then
                Me.Width = 766

                lblAliasCode.Visible = True
                QuavotraAliasCode.Visible = True
            End If

            ' Places the cursor on quantity after all controls are configured.
            nudQty.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' nReqStat must be 0, 1 or 2 because it indexes ArrType; any other value throws, and the
    ''' exception is logged while the controls stay unchanged.
    ''' </summary>
    Private Sub ControlStatus(ByVal nReqStat As Short)
        Try
            Dim ModifyEnable As Boolean
            Dim ArrType() As String = {"Place", "Modify", "Cancel"}
            btnSubmit.Text = ArrType(nReqStat)
            ' True only when placing. For Cancel (2), quantity, price and order type are disabled,
            ' and validity is disabled as well.
            ModifyEnable = (nReqStat = 0)
            quavotraSymbol.Enabled = False
            quavotraClientCode.Enabled = ModifyEnable
            cmbValidity.Enabled = Not (nReqStat = 2)
            cmbProCli.Enabled = False

            cmbExchange.Enabled = False
            ' For Modify (1), quantity, limit price and order type keep whatever enabled state
            ' they already had, so they remain editable.
            If nReqStat <> 1 Then
                nudQty.Enabled = ModifyEnable
                quavotraLimitPrice.Enabled = ModifyEnable
                cmbOrderType.Enabled = ModifyEnable
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Pushes the contract fields into the read-only controls. Any later change to the properties
    ''' needs another call to show up on screen, except InstrumentType, which updates its own box.
    ''' </summary>
    Public Sub SetOnLoad()
        Try
            quavotraInstrument.Text = m_Instrument
            cmbOptType.Text = m_OptionType
            ' The Double strike price is converted implicitly to the combo text.
            cmbStrikePrice.Text = m_StrikePrice
            cmbExpiry.Text = m_ExpiryDt
            quavotraInstrument.Enabled = False
            cmbOptType.Enabled = False
            cmbExpiry.Enabled = False
            quavotraSymbol.Enabled = False
            cmbStrikePrice.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmOrderFOOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Records the window's new position on every move.
            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "chkStopLoss_CheckedChanged", cmbOrderType.SelectedItem)
            ' The trigger price is editable only for stop-loss orders. Switching away from SL
            ' resets it to 0 so that a stale trigger is not sent.
            lblTrigPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            quavotraTriggerPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            If cmbOrderType.Text.Trim <> "SL" Then quavotraTriggerPrice.Text = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderFOOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            ' Refreshes the manager mapping for the client as soon as the code field is left.
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Records a modify ("M") or cancel ("C") request under the new local order ID and returns the
    ''' save result. btnSubmit_Click abandons sending when this returns False.
    ''' </summary>
    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String) As Boolean
        Dim DiscQty As Long
        Dim sMarketOrder As String
        Dim sOrdType As String
        ' A limit price of 0 marks the order as a market order ("Y").
        sMarketOrder = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, "Y", "N")
        sOrdType = IIf(cmbOrderType.Text = "SL", "Y", "N")
        Try
            ' Despite its name, DiscQty holds the total order quantity. For example, with 50
            ' already traded and 25 entered, it becomes 75.
            DiscQty = TextToDouble(nudQty.Text)
            DiscQty = m_PreviousTradeQty + DiscQty
            ' Validity is always Day, and the status, exchange type and timestamp values are fixed
            ' by this form.
            Return SaveModifyOrCancelOrder(LocalOrderID, ReqType, DiscQty, 0, TextToDouble(quavotraLimitPrice.Text), sMarketOrder, sOrdType, TextToDouble(quavotraTriggerPrice.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, "D", sUniqueOrderID, Custom.OrderValidity.Day, GetDate())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Resolves the typed symbol to a scrip-master row, refreshes the contract fields from that
    ''' row, then runs price and quantity checks. It returns False after showing or focusing the
    ''' faulty field.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer) As Boolean
        Dim sBuffer As String = ""
        Dim dr() As DataRow
        Dim bReturn As Boolean
        Dim tickNumerator As Short

        bReturn = True
        'Check for the scripname
        If Trim(quavotraSymbol.Text) = "" Then Return DispMsg("Scrip cannot be blank", quavotraSymbol)
        Try

            ' Filters on the first space-separated word of the symbol as a name prefix. Single
            ' quotes are doubled so the DataTable.Select expression stays well formed.
            sBuffer = sBuffer & "Name like '" & Trim(Split(quavotraSymbol.Text, " ")(0)).Replace("'", "''") & "%' AND Exch='N'"

            ' For an Integer, Nothing is 0, so the scrip code narrows the match only when one is
            ' already known.
            If m_ScripCode <> Nothing Then sBuffer = sBuffer & " AND ScripCode='" & m_ScripCode & "'"


            dr = g_DSScripMaster.Tables(0).Select(sBuffer)

            ' When several rows match, the first row wins, and its values replace the
            ' caller-supplied scrip code, option type, lot size, strike and expiry.
            If dr.GetUpperBound(0) >= 0 Then
                m_ScripCode = dr(0)("ScripCode")
                m_Instrument = quavotraInstrument.Text
                m_OptionType = dr(0)("CPType")
                ' A missing lot size becomes 0 rather than raising an exception.
                m_MarketLot = If(IsDBNull(dr(0)("MktLot")), 0, CInt(dr(0)("MktLot")))
                m_StrikePrice = dr(0)("StrikeRate")
                lExpiryDt = dr(0)("Expiry")

                ' If TickSize cannot be converted to Short, the fallback is 5 for exchange "N" and
                ' 1 otherwise.
                Try
                    tickNumerator = CShort(dr(0)("TickSize"))
                Catch ex As Exception
                    If dr(0)("Exch") = "N" Then
                        tickNumerator = 5
                    Else
                        tickNumerator = 1
                    End If
                End Try
            Else
                Return DispMsg("This is not a valid Symbol Name", quavotraSymbol)
            End If

            ' For option type "XX", a non-positive limit price clears bReturn before it is handed
            ' to ValidationOnPrice.
            If m_OptionType = "XX" Then
                If TextToDouble(quavotraLimitPrice.Text) <= 0 Then
                    bReturn = False
                End If
            End If

            Dim osend As OrderSender
            osend = New OrderSender
            If Not osend.ValidationOnPrice(quavotraLimitPrice, quavotraTriggerPrice, bReturn, cmbOrderType.Text = "SL", m_BuySell, cmbValidity.Text = "IOC", "N", m_ScripCode, tickNumerator) Then Return (False)

            If Not ValidationOnQty(iRequestType) Then Return (False)

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Delegates the quantity rules to OrderSender.ValidationOnQty. A result of -1 means valid; 0,
    ''' 1 and 2 identify the client code, quantity and disclosed quantity fields, which receive
    ''' focus before the method returns False.
    ''' </summary>
    Private Function ValidationOnQty(ByVal iRequestType As Integer) As Boolean
        Dim intTotalqty As Long
        Dim sBuffer As String = ""
        Dim iReturn As Integer
        ' The quantity text goes through a Double before being converted to Long.
        intTotalqty = CLng(TextToDouble(nudQty.Text))

        Try
            Dim OSend As OrderSender
            OSend = New OrderSender
            iReturn = OSend.ValidationOnQty(iRequestType, m_MarketLot, cmbValidity.Text, intTotalqty, CLng(TextToDouble(quavotraDisQty.Text)), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, m_Exch, m_ExchType)
            If iReturn = -1 Then Return (True)
            If iReturn = 0 Then
                quavotraClientCode.Focus()
            ElseIf iReturn = 2 Then
                quavotraDisQty.Focus()
            ElseIf iReturn = 1 Then
                nudQty.Focus()
            End If
            Return (False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the title from the side and request type; any request type other than 0 or 1 is
    ''' treated as Cancel.
    ''' </summary>
    Public Sub HeaderText()
        If m_BuySell = OrderBuySell.BUY Then
            Me.Text = IIf(m_RequestType = 0, "Place Buy Order", IIf(m_RequestType = 1, "Modify Buy Order", "Cancel Buy Order"))
        Else
            Me.Text = IIf(m_RequestType = 0, "Place Sell Order", IIf(m_RequestType = 1, "Modify Sell Order", "Cancel Sell Order"))
        End If

    End Sub
    ''' <summary>
    ''' The sequence is: client and order validation, then duplicate detection, user confirmation,
    ''' local ID allocation, recording, sending, and alias or client bookkeeping.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim bIsDuplicateOrder As Boolean
        Dim objConfirmationForm As New frmConfirmation
        Dim LocalOrderID As Long
        Dim buySellChar As String
        buySellChar = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim sUniqueOrderID As String = ""
        Try
            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)
            'Validation On the base of Customer Client , Prop Client , Single Account , Multiple Account , Modify and Cancel  Order
            Dim objOrderSender As OrderSender
            objOrderSender = New OrderSender
            ' Exits before btnSubmit is disabled, so a rejected client leaves the form open and
            ' usable.
            If Not objOrderSender.IsValidCondition(quavotraClientCode.Text, "N", "D", m_OldOrderNumber, quavotraClientCode, m_RequestType) Then Exit Sub
            If IsValidOrder(m_RequestType) Then

                ' Disabled so the order cannot be submitted twice while it is being processed.
                ' DoEvents lets the disabled state paint before the confirmation dialog appears.
                btnSubmit.Enabled = False
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                Application.DoEvents()

                If GlobalParam.iClientType = 1 Then
                    m_sClientCode = g_ClientCode
                Else
                    m_sClientCode = quavotraClientCode.Text.Trim
                End If
                objConfirmationForm.BuySell = buySellChar.Substring(0, 1)
                ' Compares the order against earlier orders, using the current counter, scrip,
                ' side, quantity, market flag, price and client. The result only adds a warning in
                ' the confirmation form and a second prompt.
                bIsDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_ScripCode, objConfirmationForm.BuySell, _
                                                                  TextToDouble(nudQty.Value), (TextToDouble(quavotraLimitPrice.Text) <= 0), TextToDouble(quavotraLimitPrice.Text), m_sClientCode, m_RequestType)
                If bIsDuplicateOrder Then
                    objConfirmationForm.IsDuplicateOrder = True
                Else
                    objConfirmationForm.IsDuplicateOrder = False
                End If

                objConfirmationForm.txtMessage.Text = OrderConfirmationMessage("N", buySellChar, m_ScripCode, quavotraSymbol.Text, _
                                                                               TextToDouble(nudQty.Value), TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), False, _
                                                                               m_OldTradedQty, TextToDouble(quavotraLimitPrice.Text))

                If objConfirmationForm.ShowDialog() = DialogResult.OK Then
                    If bIsDuplicateOrder Then
                        ' The default button is No. Declining closes the form without allocating
                        ' an ID or sending anything.
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Trader Terminal") = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ' The shared counter is incremented only after confirmation, so cancelled
                    ' dialogs do not use up IDs.
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                    LocalOrderID = GlobalParam.MxLocalOrderID

                    ' The unique ID is the request code, followed by day, hour, minute, second and
                    ' hundredths, followed by the counter. For example, day 14 at 09:30:15.27 with
                    ' counter 8 gives code + "1409301527" + "8".
                    sUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID

                    If m_RequestType = 0 Then
                        SavePlaceOrder1(LocalOrderID, TextToDouble(quavotraLimitPrice.Text) = 0, cmbOrderType.Text = "SL", m_ScripCode, "P", quavotraSymbol.Text, (IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")), CLng(TextToDouble(nudQty.Value)), TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), "D", 0, "N", cmbProCli.SelectedIndex = 1, "D", sUniqueOrderID, Custom.OrderValidity.Day, GetDate())

                    Else
                        ' If the modify or cancel record fails, Exit Try skips sending. The
                        ' Finally block still disposes the dialog, and the button is re-enabled.
                        If Not ModifyOrCancelOrder(LocalOrderID, IIf(m_RequestType = 1, "M", "C"), sUniqueOrderID) Then Exit Try
                    End If

                    ' The return value is not checked, so the form continues to the bookkeeping
                    ' and closes even if sending fails.
                    SendOrder(LocalOrderID, bIsDuplicateOrder, sUniqueOrderID)

                    If m_bIsALIASWindow Then Call AddALIASCode(QuavotraAliasCode.Text)
                    If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                        If AddClientInSupper(quavotraClientCode.Text.Trim) = True Then
                            quavotraClientCode.Refresh()
                        End If
                        frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If

                End If
                ' Reached whether or not the user confirmed, so once an order passes validation
                ' the form closes in both cases.
                Me.Close()

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            objConfirmationForm.Dispose()
        End Try
        ' Runs after Close as well, which restores the button when an exception or failed modify
        ' leaves the form open.
        btnSubmit.Enabled = True
    End Sub
    ''' <summary>
    ''' Chooses between a normal send and a pre-for-exchange cancel, and returns the sender's
    ''' result, or False on an exception.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        Dim nLots As Long
        Dim sStratgy As String
        Dim bStraddleOrder As Boolean = False
        Try

            ' cmbProCli index 0 leaves bStraddleOrder False; any other selection sets it True.
            If cmbProCli.SelectedIndex = 0 Then
                bStraddleOrder = False
            Else
                bStraddleOrder = True
            End If

            nLots = CLng(TextToDouble(nudQty.Text))
            ' Matches the total computed in ModifyOrCancelOrder, so the sent quantity agrees with
            ' the recorded one.
            If m_RequestType > 0 Then nLots = m_PreviousTradeQty + nLots

            If Not m_PreForExch Then
                Dim objFO As OrderSender = New OrderSender
                ' The expiry sent is lExpiryDt and the option type is m_OptionType, both refreshed
                ' in IsValidOrder. The strike price, however, is read back from the combo text.
                Return objFO.CreateAndSendFOOrder(m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, nLots, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "D", quavotraInstrument.Text, lExpiryDt, TextToDouble(cmbStrikePrice.Text), m_OptionType, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, bStraddleOrder, m_lTerminalID, QuavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID)
            Else
                Dim objFO As OrderSender = New OrderSender
                Return objFO.CancelPreForExch(LocalOrderID, m_OldBrokerOrderID, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, nLots, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), cmbOrderType.Text = "SL", TextToDouble(quavotraTriggerPrice.Text), sUniqueOrderID)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves focus to the exchange combo once the label's window handle exists.
    ''' </summary>
    Private Sub lblExchange_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExchange.HandleCreated
        cmbExchange.Focus()
    End Sub
    ''' <summary>
    ''' Index 0 takes a typed client code, editable only when placing; any other index fills the
    ''' proprietary ID and locks the field.
    ''' </summary>
    Private Sub cmbProCli_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProCli.SelectedIndexChanged
        Try
            If cmbProCli.SelectedIndex = 0 Then
                quavotraClientCode.Enabled = (RequestType = 0)
                quavotraClientCode.Text = ""
            Else
                quavotraClientCode.Text = g_PropriteryID
                quavotraClientCode.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraLimitPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPrice.OnKeyDownCheck
        Try
            ' Lets key presses adjust the limit price through the shared price helper.
            ChangeQUAVOTRAValueForPrice(KeyCode, Me.quavotraLimitPrice)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub nudQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQty.GotFocus
        Try
            ' Selects the digits of the current value so that typing replaces the quantity.
            nudQty.Select(0, nudQty.Value.ToString.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

''' <summary>
''' Collects a single equity order (new, modify or cancel) in a dialog, checks it, asks the user to
''' confirm, then records it locally and passes it to OrderSender. The caller sets properties such
''' as RequestType, BuySell, Exchange, Category and the old-order values before showing the form.
''' The RequestType setter locks fields through ControlStatus, and the BuySell setter sets the
''' colour and title. Submit runs in this order: OrderSender.IsValidCondition, IsValidOrder (scrip
''' lookup, price and quantity checks), the limit rule, the duplicate check, the confirmation
''' dialog, a new GlobalParam.MxLocalOrderID, a local save (SavePlaceOrder1 or ModifyOrCancelOrder),
''' then SendOrder. For modify and cancel requests, the saved and sent quantity is the entered
''' quantity plus m_PreviousTradeQty.
''' </summary>
Public Class frmOrderOdin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True means buy. It drives the blue or red back colour, the window title, and the "B"/"S" and
    ''' "BUY"/"SELL" strings passed on for the order.
    ''' </summary>
    Private m_bBuySell As Boolean
    ''' <summary>
    ''' Exchange code set by the Exchange setter. It is used in the scrip-master filter, the
    ''' confirmation text and every order call. The Exchange getter returns the combo text, not this
    ''' field.
    ''' </summary>
    Private m_Exch As String = "N"
    ''' <summary>
    ''' Filled from the scrip row's ExchType in IsValidOrder and passed only to the quantity
    ''' validation.
    ''' </summary>
    Private m_ExchType As String
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Integer
    Private m_OldTradedQty As Integer
    ''' <summary>
    ''' Always set together with m_OldTradedQty by the OldTradedQty setter. For modify and cancel it
    ''' is added to the entered quantity, e.g. 100 already traded plus 50 entered sends 150.
    ''' </summary>
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long
    ''' <summary>
    ''' 0 = place, 1 = modify, 2 = cancel. ControlStatus indexes its {"Place","Modify","Cancel"}
    ''' array with it, so a value outside 0–2 raises there and is only logged.
    ''' </summary>
    Private m_RequestType As Short = 0
    Private m_AfterHours As String = "Y"
    Private m_IsModifyOrCancel As Boolean = False
    ''' <summary>
    ''' Stands in for the price wherever the entered price is 0: the limit rule, the confirmation
    ''' text and the price given to OrderSender. On exchange "B" a rate of 0 or less blocks such
    ''' orders.
    ''' </summary>
    Private m_CurrentRate As Double
    ''' <summary>
    ''' Cleared at the start of every submit, then refilled in upper case from the scrip row's
    ''' TradeforTrade column. A value of "Y" only shows an information message.
    ''' </summary>
    Private m_IsTradeToTrade As String
    ''' <summary>
    ''' m_Left and m_Top are applied in Load. The Move handler reports later positions through
    ''' OrderWindowPosition.
    ''' </summary>
    Private m_Left As Short
    Private m_Top As Short
    ''' <summary>
    ''' Passed to SaveModifyOrCancelOrder and to CancelPreForExch.
    ''' </summary>
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long
    ''' <summary>
    ''' When "A", the Intraday/Delivery letter comes from cmbOrderFor instead of the default "D".
    ''' </summary>
    Private m_Category As String = ""
    ''' <summary>
    ''' Order-for letter the order was opened with. SendOrder compares it with the combo's first
    ''' letter to set bChangeOrderFor.
    ''' </summary>
    Private m_sOrderFor As String
    Private m_bIsFullyExecuted As Boolean
    ''' <summary>
    ''' When True, SendOrder calls CancelPreForExch instead of CreateAndSendCashOrder.
    ''' </summary>
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    ''' <summary>
    ''' Created in Load only for Category "A" and client types 15, 16, 5 or 6, or later by
    ''' CreateOrderForCombo. It can be Nothing, which the OrderFor setter checks for.
    ''' </summary>
    Public cmbOrderFor As ComboBox
    Private lblOrderFor As Label
    Private m_bIsALIASWindow As Boolean = False


    Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal Value As Boolean)
            m_bSLTriggered = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter changes the layout only for client types 15 and 16. It widens the form to 735 and
    ''' shows the alias controls when True, and restores the width to 641 and hides them when False.
    ''' </summary>
    Public Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal Value As Boolean)
            m_bIsALIASWindow = Value
            If (GlobalParam.iClientType = 15) Or (GlobalParam.iClientType = 16) Then
                lblAliasCode.Visible = Value
                quavotraAliasCode.Visible = Value
                If m_bIsALIASWindow = True Then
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
    ''' Maps "I" to index 0 (Intraday), and "D" or any other value to index 1 (Delivery). If the
    ''' combo does not exist yet, only the field is stored, and Load or CreateOrderForCombo applies
    ''' the same mapping later.
    ''' </summary>
    Public Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get
        Set(ByVal Value As String)
            m_sOrderFor = Value

            If cmbOrderFor Is Nothing Then Return

            If m_sOrderFor = "D" Then
                cmbOrderFor.SelectedIndex = 1
            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0
            Else
                cmbOrderFor.SelectedIndex = 1
            End If
        End Set
    End Property


    Public Property PreForExch() As Boolean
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

    ''' <summary>
    ''' Write-only; the value is forwarded to CreateAndSendCashOrder as the terminal id.
    ''' </summary>
    Public WriteOnly Property TerminalID() As Long
        Set(ByVal Value As Long)
            m_lTerminalID = Value
        End Set
    End Property

    Public Property BrokerOrderID() As Long
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting "B" selects the second exchange entry and drops the validity entry at index 1
    ''' whenever at least two remain. Any other value selects the first exchange entry.
    ''' </summary>
    Public Property Exchange() As String
        Get
            Return cmbExchange.Text
        End Get
        Set(ByVal Value As String)
            m_Exch = Value
            If Value = "B" Then
                cmbExchange.SelectedIndex = 1
                If cmbValidity.Items.Count > 1 Then cmbValidity.Items.RemoveAt(1)
            Else
                cmbExchange.SelectedIndex = 0
            End If


        End Set
    End Property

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


    ''' <summary>
    ''' The BuySell setter also rebuilds the title from the current m_RequestType. The RequestType
    ''' setter does not retitle, so RequestType has to be set first for the title to match.
    ''' </summary>
    Public Property BuySell() As Boolean
        Get
            Return m_bBuySell
        End Get
        Set(ByVal Value As Boolean)
            m_bBuySell = Value
            Dim cBackColor As Color = IIf(m_bBuySell, Color.Blue, Color.Red)
            Me.BackColor = cBackColor

            HeaderText()
        End Set
    End Property

    Public Property IsModifyOrCancel() As Boolean
        Get
            Return m_IsModifyOrCancel
        End Get
        Set(ByVal Value As Boolean)
            m_IsModifyOrCancel = Value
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
    Property OldOrderNumber() As Long
        Get
            Return m_OldOrderNumber
        End Get
        Set(ByVal Value As Long)
            m_OldOrderNumber = Value
        End Set
    End Property
    Property OldOrderVolume() As Integer
        Get
            Return m_OldOrderVolume
        End Get
        Set(ByVal Value As Integer)
            m_OldOrderVolume = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the traded quantity also seeds m_PreviousTradeQty, which is the value the quantity
    ''' arithmetic actually adds.
    ''' </summary>
    Property OldTradedQty() As Integer
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal Value As Integer)
            m_OldTradedQty = Value
            m_PreviousTradeQty = Value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment re-runs ControlStatus, so the field locking follows the request type
    ''' immediately.
    ''' </summary>
    Property RequestType() As Short
        Get
            Return m_RequestType
        End Get
        Set(ByVal Value As Short)
            m_RequestType = Value
            ControlStatus()
        End Set
    End Property

    Property AfterHours() As String
        Get
            Return m_AfterHours
        End Get
        Set(ByVal Value As String)
            m_AfterHours = Value
        End Set
    End Property
    Public Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get
        Set(ByVal Value As Double)
            m_CurrentRate = Value
        End Set
    End Property


    ''' <summary>
    ''' Restores a minimized order window to normal size whenever it is activated.
    ''' </summary>
    Private Sub frmOrderOdin_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter triggers Submit and Esc triggers Clear, which closes the form. The window opens at the
    ''' position given through pLeft and pTop.
    ''' </summary>
    Private Sub frmOrderOdin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClear

            Me.Left = m_Left
            Me.Top = m_Top

            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            quavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraAliasCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill

            ' If this changes the selection, cmbProCli_SelectedIndexChanged runs: it clears the
            ' client code and enables it only for new orders.
            cmbProCli.SelectedIndex = 0

            ' The Order For combo is built here only for these four client types with Category
            ' "A". It sits to the right of the remarks box, and Submit and Clear are moved right
            ' to make room.
            If (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or
            GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6) And m_Category = "A" Then
                lblOrderFor = New Label
                cmbOrderFor = New ComboBox
                cmbOrderFor.TabIndex = 21

                lblOrderFor.Text = "Order For"
                lblOrderFor.AutoSize = True
                cmbOrderFor.Items.Add("Intraday")
                cmbOrderFor.Items.Add("Delivery")
                cmbOrderFor.DropDownStyle = ComboBoxStyle.DropDownList

                If m_sOrderFor = "D" Then
                    cmbOrderFor.SelectedIndex = 1
                ElseIf m_sOrderFor = "I" Then
                    cmbOrderFor.SelectedIndex = 0
                Else
                    cmbOrderFor.SelectedIndex = 1
                End If
                Me.Controls.Add(lblOrderFor)
                Me.Controls.Add(cmbOrderFor)

                ' The Intraday/Delivery choice cannot be changed on a cancel request.
                cmbOrderFor.Enabled = IIf(m_RequestType = 2, False, True)
                lblOrderFor.ForeColor = System.Drawing.Color.White

                lblOrderFor.Left = quavotraUserRemarks.Left + quavotraUserRemarks.Width + 4
                lblOrderFor.Top = lblUserRemark.Top
                cmbOrderFor.Left = quavotraUserRemarks.Left + quavotraUserRemarks.Width + 2
                cmbOrderFor.Top = quavotraUserRemarks.Top - 1
                cmbOrderFor.Width = 70
                btnSubmit.Left = cmbOrderFor.Left + cmbOrderFor.Width + 4
                btnClear.Left = btnSubmit.Left + btnSubmit.Width + 2

            End If

            ' Repeats the alias widening from the IsALIASWindow setter, for client types 15 and 16
            ' only.
            If (m_bIsALIASWindow = True) And ((GlobalParam.iClientType = 15) Or (GlobalParam.iClientType = 16)) Then
                Me.Width = 735
                lblAliasCode.Visible = True
                quavotraAliasCode.Visible = True
            End If

            ' Client type 6 may switch Pro/Cli on new orders. ControlStatus disables this combo in
            ' every other case.
            If GlobalParam.iClientType = 6 And RequestType = 0 Then
                cmbProCli.Enabled = True
            End If


            quavotraTotalQty.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the combo without adding it to the form. Submit calls this when Category is "A" but
    ''' Load did not create the combo, so that an "I" or "D" letter can still be read from it. It
    ''' does nothing if the combo already exists.
    ''' </summary>
    Private Sub CreateOrderForCombo()
        Try
            If Not cmbOrderFor Is Nothing Then Exit Sub

            cmbOrderFor = New ComboBox

            cmbOrderFor.Items.Add("Intraday")
            cmbOrderFor.Items.Add("Delivery")

            If m_sOrderFor = "D" Then
                cmbOrderFor.SelectedIndex = 1
            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0
            Else
                cmbOrderFor.SelectedIndex = 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 1 enables the trigger price. Every change clears the trigger, and index 0 then sets it
    ''' to 0.
    ''' </summary>
    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderOdin", "cmbOrderType_SelectedIndexChanged", cmbOrderType.SelectedItem)
            quavotraTrigPrice.Text = ""
            lblTrigPrice.Enabled = (cmbOrderType.SelectedIndex = 1)
            quavotraTrigPrice.Enabled = (cmbOrderType.SelectedIndex = 1)
            If (cmbOrderType.SelectedIndex = 0) Then quavotraTrigPrice.Text = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the trimmed client code to frmMDI.ChangeManagerMapping each time the box loses focus.
    ''' </summary>
    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the text on focus so that typing replaces it. The selection length is that of the
    ''' trimmed text. Every control listed here must be a QUAVOTRA, or the cast fails and is only
    ''' logged.
    ''' </summary>
    Private Sub quavotraAucNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.GotFocus, quavotraSymbol.GotFocus, quavotraTotalQty.GotFocus, _
                                                                                               quavotraCode.GotFocus, quavotraSeries.GotFocus, quavotraTrigPrice.GotFocus, _
                                                                                               quavotraPrice.GotFocus, quavotraDisqty.GotFocus, quavotraUserRemarks.GotFocus
        Try
            With CType(sender, QUAVOTRA)
                .SelectionStart = 0
                .SelectionLength = Trim(.Text).Length
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 1 disables the disclosed quantity. Every change resets it to 0.
    ''' </summary>
    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValidity.SelectedIndexChanged
        Try
            UserActionLog("frmOrderOdin", "cmbValidity_SelectedIndexChanged", cmbValidity.SelectedItem)
            quavotraDisqty.Enabled = Not (cmbValidity.SelectedIndex = 1)
            quavotraDisqty.Text = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim objConfirmation As New frmConfirmation
        Dim bDuplicateOrder As Boolean
        Dim sBuySell As String
        m_IsTradeToTrade = ""
        Dim iStep As Int16 = 0
        Dim lMxLocalOrderId As Long
        Dim sUniqueOrderID As String = ""
        Dim oOrderSender As OrderSender
        Dim sOrderFor As String
        Dim bChangeOrderFor As Boolean
        Try
            ' Default letter, kept when Category is not "A".
            sOrderFor = "D"

            UserActionLog("frmOrderOdin", "btnSubmit_Click", g_OrderRequestCode & " " & quavotraSymbol.Text & " " & quavotraClientCode.Text)

            oOrderSender = New OrderSender
            ' First gate. A False result returns before the button is disabled, leaving the form
            ' open and usable.
            If oOrderSender.IsValidCondition(quavotraClientCode.Text, m_Exch, "C", m_OldOrderNumber, quavotraClientCode, m_RequestType) = False Then Exit Sub

            ' Besides validating, IsValidOrder fills m_ExchType and m_IsTradeToTrade, which the
            ' steps below rely on.
            If IsValidOrder(m_RequestType) Then
                iStep = iStep + 1

                ' The price checked is the entered price, or m_CurrentRate when it is 0; e.g. 100
                ' at price 0 with rate 250.5 checks 100 at 250.5. A failure closes the whole form.
                If IsValidLimitRule(TextToDouble(quavotraTotalQty.Text), IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))) = False Then
                    Me.Close()
                    Exit Sub
                End If

                ' Blocks a second click while the confirmation is pending. It is re-enabled after
                ' the Try, and every earlier exit after this point also closes the form.
                btnSubmit.Enabled = False

                iStep = iStep + 1
                If m_Category = "A" Then
                    ' Guarantees a combo to read from when Load did not build one, so sOrderFor
                    ' becomes "I" or "D".
                    If cmbOrderFor Is Nothing Then CreateOrderForCombo()
                    sOrderFor = cmbOrderFor.Text.Substring(0, 1)
                End If
                iStep = iStep + 1
                If Trim(m_IsTradeToTrade) <> "" And m_IsTradeToTrade = "Y" Then

                    MsgBox("This is a trade to trade scrip. Any transaction will be considered as delivery transaction", MsgBoxStyle.Information, "Message")

                End If



                frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                iStep = iStep + 1
                ' Lets pending UI messages run before the confirmation dialog is prepared.
                Application.DoEvents()

                objConfirmation.BuySell = IIf(m_bBuySell, "B", "S")
                ' Client type 1 keeps the global g_ClientCode unchanged. All other types take it
                ' from the box.
                If GlobalParam.iClientType <> 1 Then
                    g_ClientCode = quavotraClientCode.Text.Trim
                End If
                iStep = iStep + 1
                ' The sixth argument is True when the entered price is 0, which marks the order as
                ' a market order for the comparison.
                bDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, CType(quavotraCode.Text, Long), objConfirmation.BuySell, TextToDouble(quavotraTotalQty.Text), TextToDouble(quavotraPrice.Text) = 0, TextToDouble(quavotraPrice.Text), g_ClientCode, m_RequestType)
                If bDuplicateOrder Then
                    objConfirmation.IsDuplicateOrder = True
                Else
                    objConfirmation.IsDuplicateOrder = False
                End If
                iStep = iStep + 1
                ' Uses only the first character of the exchange code.
                objConfirmation.txtMessage.Text = OrderConfirmationMessage(m_Exch.Substring(0, 1), IIf(m_bBuySell, "BUY", "SELL"), CType(quavotraCode.Text, Long), quavotraSymbol.Text, TextToDouble(quavotraTotalQty.Text), TextToDouble(quavotraPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(quavotraPrice.Text) = 0, m_OldTradedQty, IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text)))

                Application.DoEvents()
                iStep = iStep + 1
                ' Any result other than OK skips saving and sending and only closes the form
                ' below.
                If objConfirmation.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If bDuplicateOrder Then
                        Dim sMessage As String = "Your current order is exactly similar to the previous order. Do you want to place the order?"
                        ' No is the default button, so pressing Enter on the duplicate warning
                        ' abandons the order.
                        If MsgBox(sMessage, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ''''''''''Save in TOrder table'''''''''
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                    ' The id is taken only after confirmation, so abandoned dialogs do not use up
                    ' local order ids. The same id keys the local record and the sent order.
                    lMxLocalOrderId = GlobalParam.MxLocalOrderID
                    ' Request code, then the time as ddHHmmssff, then the id. E.g. code "AB", the
                    ' 5th at 14:30:12.34, id 42 gives "AB051430123442".
                    sUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID
                    Me.Hide()
                    If m_RequestType = 0 Then
                        ' Market flag is True when the price is not above 0, and SL comes from the
                        ' order type text. Pro/Cli index 1 sets the flag after the exchange
                        ' argument, and validity is always Day.
                        SavePlaceOrder1(lMxLocalOrderId, IIf(TextToDouble(quavotraPrice.Text) > 0, False, True), IIf(cmbOrderType.Text = "SL", True, False), quavotraCode.Text, "P", quavotraSymbol.Text, IIf(m_bBuySell, "BUY", "SELL"), TextToDouble(quavotraTotalQty.Text), TextToDouble(quavotraPrice.Text), TextToDouble(quavotraTrigPrice.Text), "C", TextToDouble(quavotraDisqty.Text), m_Exch, cmbProCli.SelectedIndex = 1, sOrderFor, _
                                        sUniqueOrderID, Custom.OrderValidity.Day, GetDate)
                    Else
                        ' Type 1 records "M", anything else "C". If the save fails, Exit Try skips
                        ' sending, the alias and client steps, and Close; the button is still
                        ' re-enabled below.
                        If Not ModifyOrCancelOrder(lMxLocalOrderId, IIf(m_RequestType = 1, "M", "C"), sOrderFor, sUniqueOrderID) Then Exit Try
                    End If

                    ' Passes the same local id and unique id that were just saved, so the stored
                    ' record and the outgoing order match.
                    SendOrder(lMxLocalOrderId, bDuplicateOrder, sUniqueOrderID)

                    If m_bIsALIASWindow Then AddALIASCode(quavotraAliasCode.Text)

                    If (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16) Then
                        ' For client types 15 and 16, the client list refreshes when
                        ' AddClientInSupper returns False, then the manager mapping is updated
                        ' again.
                        If Not AddClientInSupper(quavotraClientCode.Text.Trim) Then quavotraClientCode.Refresh()
                        frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                Me.Close()
            Else
                ' IsValidOrder has already shown its message and moved focus to the faulty field.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        Catch ex As Exception
            ' iStep records how far submission got before the exception.
            ErrorLog(ex.StackTrace, ex.ToString & " .... " & iStep)
        Finally
            objConfirmation.Dispose()
        End Try
        btnSubmit.Enabled = True

    End Sub



    Private Sub frmOrderOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Hands the new position to OrderWindowPosition each time the window moves.
            OrderWindowPosition(CType(Me.Left, Short), CType(Me.Top, Short))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving or sending anything.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            UserActionLog("frmOrderOdin", "btnClear_Click", g_OrderRequestCode & " " & quavotraSymbol.Text & " " & quavotraClientCode.Text)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTotalQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraTotalQty.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraTotalQty_LostFocus", quavotraTotalQty.Text)
            Dim iPosDot As Integer = -1
            ' Any decimal point in the quantity rejects it: the value resets to 0 and focus
            ' returns to the box.
            iPosDot = quavotraTotalQty.Text.Trim.IndexOf(".")
            If iPosDot >= 0 Then
                MsgBox("Invalid quantity " + quavotraTotalQty.Text)
                quavotraTotalQty.Text = 0
                quavotraTotalQty.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisqty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisqty.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraDisqty_LostFocus", quavotraDisqty.Text)
            Dim iPosDot As Integer = -1
            ' Same decimal-point rule as the total quantity, applied to the disclosed quantity.
            iPosDot = quavotraDisqty.Text.Trim.IndexOf(".")
            If iPosDot >= 0 Then
                MsgBox("Invalid quantity " + quavotraDisqty.Text)
                quavotraDisqty.Text = 0
                quavotraDisqty.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A modify of a fully executed order for client types 15, 16, 5 or 6 is treated like a cancel:
    ''' quantity, price, validity, order type and disclosed quantity are locked. The button caption
    ''' still comes from m_RequestType.
    ''' </summary>
    Private Sub ControlStatus()
        Dim Type As Short

        Try
            Type = m_RequestType

            Dim sOperation() As String = {"Place", "Modify", "Cancel"}

            If (m_bIsFullyExecuted = True And Type = 1) And (GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Or _
            GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6) Then
                Type = 2

            End If

            btnSubmit.Text = sOperation(m_RequestType)

            Dim bEditable As Boolean = (m_RequestType = 0)

            ' Scrip, exchange, series and Pro/Cli are always locked. Only Load reopens Pro/Cli,
            ' for client type 6.
            quavotraCode.Enabled = False

            quavotraSymbol.Enabled = False

            cmbExchange.Enabled = False

            quavotraSeries.Enabled = False

            cmbProCli.Enabled = False

            quavotraDisqty.Enabled = Not (Type = 2)
            cmbValidity.Enabled = Not (Type = 2)
            cmbOrderType.Enabled = Not (Type = 2)
            quavotraTotalQty.Enabled = Not (Type = 2)
            quavotraPrice.Enabled = Not (Type = 2)
            ' The client code can be edited only for new orders.
            quavotraClientCode.Enabled = bEditable
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fails fast on a blank symbol or a zero scrip code. It then looks up the scrip-master row by
    ''' name, exchange and code, takes the lot and tick sizes from it, and runs the price check
    ''' before the quantity check. The first failure stops the sequence.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer) As Boolean
        #Region "Variable Declaration"
        Dim drScrip() As DataRow
        Dim sqlQueryString As String = ""
        Dim iLotSize As Integer = 1
        Dim iTickSize As Short
        #End Region

        If Trim(quavotraSymbol.Text) = "" Then
            Return DispMsg("Scrip cannot be blank", quavotraSymbol)
        End If

        If TextToDouble(quavotraCode.Text.Trim) = 0 Then Return DispMsg("Scrip code can not be blank", quavotraCode)

        Try
            #Region "Check Symbol"
            ' Single quotes are doubled so that symbol names with apostrophes do not break the
            ' DataTable filter expression.
            sqlQueryString = "Name='" & Trim(quavotraSymbol.Text).Replace("'", "''") & "' AND Exch='" & m_Exch & "'"
            sqlQueryString = sqlQueryString & " AND ScripCode ='" & quavotraCode.Text.Replace("'", "''") & "'"
            drScrip = GetDataRow(g_DSScripMaster, sqlQueryString)
            If drScrip.GetUpperBound(0) >= 0 Then
                m_ExchType = drScrip(0).Item("ExchType")

                m_IsTradeToTrade = drScrip(0)("TradeforTrade").ToString.ToUpper

                iLotSize = CType(drScrip(0)("mktLot"), Integer)
                ' If TickSize cannot be read as a Short, exchange "N" falls back to 5 and the
                ' others to 1.
                Try
                    iTickSize = CType(drScrip(0)("TickSize"), Short)
                Catch ex As Exception
                    'default value of ticksize for different segment 
                    If drScrip(0)("Exch") = "N" Then
                        iTickSize = 5
                    Else
                        iTickSize = 1
                    End If
                End Try

            Else
                Return DispMsg("This is not a valid Symbol Name", quavotraSymbol)
            End If
            #End Region

            If Not ValidEquityPrice(iTickSize) Then
                Return False
            End If

            If ValidationOnQty(iRequestType, iLotSize) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the price and trigger boxes, the SL and IOC flags, side 0 for buy or 1 for sell, the
    ''' exchange letter and the tick size to OrderSender.ValidationOnPrice.
    ''' </summary>
    Private Function ValidEquityPrice(ByVal p_iTickSize As Short) As Boolean
        Dim bIsValidPrice As Boolean
        Dim iBuySell As Short
        Dim bSLOrder As Boolean
        Dim bIsISO As Boolean
        Dim blIsMarketPrice As Boolean
        Dim ofrmOrderSender As OrderSender
        Try
            blIsMarketPrice = IIf(TextToDouble(quavotraPrice.Text.Trim) > 0, True, False)
            bSLOrder = IIf(cmbOrderType.Text = "SL", True, False)
            iBuySell = IIf(m_bBuySell = True, 0, 1)
            bIsISO = IIf(cmbValidity.Text = "IOC", True, False)
            ofrmOrderSender = New OrderSender
            bIsValidPrice = ofrmOrderSender.ValidationOnPrice(quavotraPrice, quavotraTrigPrice, blIsMarketPrice, bSLOrder, iBuySell, bIsISO, cmbExchange.Text.Substring(0, 1), quavotraCode.Text, p_iTickSize)

            If Not bIsValidPrice Then Return False
            ' For non-cancel orders whose price is not above 0, exchange "B" with no current rate
            ' (0 or less) is refused with a message.
            If blIsMarketPrice = False And Not m_RequestType = 2 Then
                If cmbExchange.Text.Substring(0, 1) = "B" And m_CurrentRate <= 0 Then
                    Return DispMsg("Market price not available, please place a limit order", quavotraPrice)
                End If
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' OrderSender returns -1 when the quantity is valid. Codes 0, 1 and 2 move focus to the client
    ''' code, the total quantity or the disclosed quantity. Any other code fails without moving
    ''' focus.
    ''' </summary>
    Private Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer) As Boolean
        Dim iResult As Integer
        Try
            Dim ofrmOrderSender As New OrderSender
            iResult = ofrmOrderSender.ValidationOnQty(iRequestType, LotSize, cmbValidity.Text, TextToDouble(quavotraTotalQty.Text), TextToDouble(quavotraDisqty.Text), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, m_Exch, m_ExchType)
            If iResult = -1 Then
                Return True
            Else
                If iResult = 0 Then
                    quavotraClientCode.Focus()
                ElseIf iResult = 2 Then
                    quavotraDisqty.Focus()
                ElseIf iResult = 1 Then
                    quavotraTotalQty.Focus()
                End If
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sOrderFor As String, ByVal UniqueOrderID As String) As Boolean
        Dim sMarketOrder As String
        Dim sISO As String
        ' "Y" marks a market order when the price box reads 0.
        sMarketOrder = IIf(TextToDouble(quavotraPrice.Text.Trim) = 0, "Y", "N")
        sISO = IIf(cmbOrderType.Text = "SL", "Y", "N")
        Try
            Dim DecTotalQty As Long
            DecTotalQty = CType(TextToDouble(quavotraTotalQty.Text), Long)
            ' Adds the previously traded quantity back, e.g. 100 traded plus 50 entered records
            ' 150.
            DecTotalQty = m_PreviousTradeQty + DecTotalQty
            ' The record is saved with status OrdStatusSent25p, Day validity and the current time.
            ' Its Boolean result decides whether Submit goes on to send.
            Return SaveModifyOrCancelOrder(LocalOrderID, ReqType, DecTotalQty, TextToDouble(quavotraDisqty.Text), TextToDouble(quavotraPrice.Text), sMarketOrder, sISO, TextToDouble(quavotraTrigPrice.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, sOrderFor, _
                                    UniqueOrderID, Custom.OrderValidity.Day, GetDate)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the flags from the form rather than taking them from Submit. It returns
    ''' OrderSender's success flag, or False on any exception.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        Dim bIsMarketPrice As Boolean
        Dim blMarketOrder As Boolean
        Dim bSLOrder As Boolean
        Dim bIsISO As Boolean
        Dim dblPrice As Double
        Dim DecTotalQty As Long
        Dim udtOrderRequest As Custom.OrderEntryRequest = New Custom.OrderEntryRequest
        Dim sBuySell As String
        Dim sExistingOrderID As String = ""
        Dim bSuccess As Boolean
        Dim sOrderFor As String
        Dim bChangeOrderFor As Boolean

        sOrderFor = "D"
        sBuySell = IIf(m_bBuySell, "BUY", "SELL")
        bIsMarketPrice = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)
        bSLOrder = IIf(cmbOrderType.Text = "SL", True, False)
        bIsISO = IIf(cmbValidity.Text = "IOC", True, False)
        ' A price of 0 is sent as m_CurrentRate, with the market flag set.
        dblPrice = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
        Dim bFillOnBuy As Boolean = False
        Try
            bChangeOrderFor = False

            ' Pro/Cli index 0 sends bFillOnBuy False; any other index sends True.
            If cmbProCli.SelectedIndex = 0 Then
                bFillOnBuy = False
            Else
                bFillOnBuy = True
            End If

            If m_Category = "A" Then
                ' Relies on Submit having created cmbOrderFor for Category "A" before calling
                ' this.
                sOrderFor = cmbOrderFor.Text.Substring(0, 1)
                If sOrderFor <> m_sOrderFor Then bChangeOrderFor = True
            End If

            DecTotalQty = CType(TextToDouble(quavotraTotalQty.Text), Long)

            ' Modify and cancel requests send the previous traded quantity plus the entered
            ' quantity. New orders send the entered quantity only.
            If m_RequestType > 0 Then
                DecTotalQty = m_PreviousTradeQty + DecTotalQty
            End If
            If Not m_PreForExch Then
                Dim ofrmOrderSender As New OrderSender
                ' CInt on the scrip code raises for non-numeric text, which the Catch turns into
                ' False.
                bSuccess = ofrmOrderSender.CreateAndSendCashOrder(m_RequestType, sBuySell, quavotraSymbol.Text, DecTotalQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, _
                 m_Exch, quavotraSeries.Text, TextToDouble(quavotraDisqty.Text), bIsMarketPrice, dblPrice, TextToDouble(quavotraTrigPrice.Text), bIsISO, bSLOrder, CInt(quavotraCode.Text), m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, bFillOnBuy,
                 m_lTerminalID, sOrderFor, bChangeOrderFor, quavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID)
            Else
                Dim ofrmOrderSender As New OrderSender
                bSuccess = ofrmOrderSender.CancelPreForExch(LocalOrderID, m_OldBrokerOrderID, sBuySell, quavotraSymbol.Text, DecTotalQty, bIsMarketPrice, dblPrice, bSLOrder, TextToDouble(quavotraTrigPrice.Text), sUniqueOrderID)
            End If

            Return bSuccess
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Type 0 gives "Place", type 1 gives "Modify", and every other value gives "Cancel", combined
    ''' with the buy or sell side.
    ''' </summary>
    Public Sub HeaderText()
        If m_bBuySell Then
            Me.Text = IIf(m_RequestType = 0, "Place Buy Order", IIf(m_RequestType = 1, "Modify Buy Order", "Cancel Buy Order"))
        Else
            Me.Text = IIf(m_RequestType = 0, "Place Sell Order", IIf(m_RequestType = 1, "Modify Sell Order", "Cancel Sell Order"))
        End If

    End Sub

    Private Sub quavotraTotalQty_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTotalQty.OnKeyDownCheck
        Try
            ' Key handling for the quantity boxes is delegated to ChangeQUAVOTRAValueForQty, and
            ' the price boxes use ChangeQUAVOTRAValueForPrice.
            ChangeQUAVOTRAValueForQty(KeyCode, quavotraTotalQty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraPrice)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisqty_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraDisqty.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForQty(KeyCode, quavotraDisqty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTrigPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTrigPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraTrigPrice)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 clears the client code and enables it only for new orders. Any other index fills in
    ''' g_PropriteryID and locks the box.
    ''' </summary>
    Private Sub cmbProCli_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProCli.SelectedIndexChanged
        Try
            If cmbProCli.SelectedIndex = 0 Then
                quavotraClientCode.Enabled = RequestType = 0
                quavotraClientCode.Text = ""
            Else
                quavotraClientCode.Text = g_PropriteryID
                quavotraClientCode.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

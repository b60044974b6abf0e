' Drives a commodity order ticket that places, modifies or cancels orders for exchange "M",
' segment "D". The caller sets the public properties before showing it: OrderType colours the form
' and sets its title, and RequestType (0 place, 1 modify, 2 cancel) sets the button caption and
' which controls are editable. On submit, the client check runs first, then IsValidOrder, which
' reloads scrip code, market lot, expiry and tick size from the scrip master before price and
' quantity checks. A confirmation dialog follows, with a duplicate-order warning. The code then
' takes the next global local order id, saves the request and hands it to SendOrder.
Imports System.Windows.Forms
Imports Functions.MyFunc

Public Class frmOrderComm

#Region "Class Level Variables"

    'Form level variables
    Private m_ScripCode As Integer
    ''' <summary>
    ''' Defaults fix the ticket to exchange "M" and segment "D" unless the caller overrides
    ''' Exchange; m_ExchType is never changed in this class.
    ''' </summary>
    Private m_Exch As String = "M"
    Private m_ExchType As String = "D"
    Private m_Series As String
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Int32
    Private m_OldTradedQty As Int32
    Private m_ExchOrderTime As Long
    ''' <summary>
    ''' 0, 1 and 2 mean place, modify and cancel; the value indexes the caption array in
    ''' ControlStatus and chooses the branch in btnSubmit_Click.
    ''' </summary>
    Private m_RequestType As Short = 0
    ''' <summary>
    ''' Lots are converted to quantities with this value in nudLotSize_ValueChanged and
    ''' quavotraDisLot_TextChanged; IsValidOrder overwrites it from the scrip master, and a null
    ''' MktLot leaves it at 0.
    ''' </summary>
    Private m_MarketLot As Int32
    Private m_ExpiryDt As String
    ''' <summary>
    ''' Filled only by IsValidOrder from the scrip master "Expiry" column and passed on to
    ''' CreateAndSendCommOrder.
    ''' </summary>
    Private lExpiryDt As Int64
    Private m_sClientCode As String
    Private m_AfterHours As String = "N"
    Private m_Left As Short
    Private m_Top As Short
    Private m_BuySell As OrderBuySell
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long
    ''' <summary>
    ''' When True, SendOrder skips the exchange send and returns False, the default value of its
    ''' result.
    ''' </summary>
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    Private m_iTickSize As Double


#End Region

#Region "Public Property"

    ''' <summary>
    ''' Only the arrow-key price stepping in quavotraLimitPrice_OnKeyDownCheck reads this value, after
    ''' converting it back with CInt. IsValidOrder takes its tick size from the scrip master row
    ''' instead.
    ''' </summary>
    Public WriteOnly Property TickSize() As Integer
        Set(ByVal iTickSize As Integer)
            m_iTickSize = iTickSize
        End Set
    End Property

    ''' <summary>
    ''' Set Stop loss Triggered
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal value As Boolean)
            m_bSLTriggered = value
        End Set
    End Property

    Public WriteOnly Property TerminalID() As Long
        Set(ByVal value As Long)
            m_lTerminalID = value
        End Set
    End Property

    ''' <summary>
    ''' TO Store/Get BrokerOrderID of Bo Order Modified.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BrokerOrderID() As Long
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property
    ''' <summary>
    ''' For Indicate that order is sending to Exch. against previous Order.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PreForExch() As Boolean
        Get
            Return m_PreForExch
        End Get
        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property
    Public Property OrderType() As OrderBuySell
        Get
            Return m_BuySell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuySell = Value
            ' Buy tickets are blue and sell tickets red; HeaderText then rebuilds the title from
            ' this side and the current m_RequestType.
            Dim MakeColor As Color = IIf(m_BuySell = OrderBuySell.BUY, Color.Blue, Color.Red)
            Me.BackColor = MakeColor
            Call HeaderText()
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
    Public Property OldTradedQty() As Integer
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal Value As Integer)
            m_OldTradedQty = Value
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
    Public Property RequestType() As Short
        Get
            Return m_RequestType
        End Get
        Set(ByVal Value As Short)
            m_RequestType = Value
            ' The setter updates the controls but not the title, so set OrderType after
            ' RequestType, or call HeaderText, to get a matching caption.
            Call ControlStatus(m_RequestType)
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

#Region "Control Events"

    ''' <summary>
    ''' Shared by the price, disclosed-lot and trigger boxes: the whole text is selected on entry,
    ''' so typing replaces the old value instead of appending to it.
    ''' </summary>
    Private Sub quavotraLimitPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraLimitPrice.GotFocus, quavotraDisLot.GotFocus, quavotraTriggerPrice.GotFocus

        Dim objQUAVOTRA As QUAVOTRA

        Try

            objQUAVOTRA = CType(sender, QUAVOTRA)
            With objQUAVOTRA
                .SelectionStart = 0
                .SelectionLength = Trim(.Text).Length
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudLotSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudLotSize.KeyPress
        Try
            ' Only the minus and decimal-point keys are swallowed here, so a lot count cannot be
            ' typed as negative or fractional.
            If e.KeyChar = "-" Or e.KeyChar = "." Then
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudLotSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLotSize.ValueChanged
        Try
            ' Total quantity is lots times the current market lot, e.g. 3 lots with a lot of 10
            ' shows 30; a lot of 0 shows 0.
            txtTotalQty.Text = nudLotSize.Value * m_MarketLot
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Enter submits and Escape closes the ticket through the form's accept and cancel
            ' buttons.
            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClose
            Me.Left = m_Left
            Me.Top = m_Top
            cmbExchange.SelectedIndex = 0
            quavotraClientCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientCode.MaxLength = 20
            SetOnLoad()
            ' Guest sessions can open and fill the ticket, but the submit button stays disabled.
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                btnSubmit.Enabled = False
            End If
            nudLotSize.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Control Status"

    Private Sub ControlStatus(ByVal nReqStat As Short)
        ' Holds one caption per request type, so nReqStat must be 0 to 2; any other value throws
        ' when the array is indexed, and the Catch logs it before any control is set.
        Dim sButtonCaptionF(2) As String
        Dim bStat As Boolean
        Try

            sButtonCaptionF(0) = "Place"
            sButtonCaptionF(1) = "Modify"
            sButtonCaptionF(2) = "Cancel"

            txtTotalQty.Enabled = False
            btnSubmit.Text = sButtonCaptionF(nReqStat)

            bStat = nReqStat = 0

            quavotraSymbol.Enabled = False
            quavotraClientCode.Enabled = bStat
            ' Validity stays editable for place and modify and is locked only for cancel.
            cmbValidity.Enabled = nReqStat <> 2
            cmbExchange.Enabled = False
            ' A modify returns here, so lot size, price and order type keep their current enabled
            ' state; a cancel goes on and disables all three, and a place enables them.
            If nReqStat = 1 Then Exit Sub
            nudLotSize.Enabled = bStat
            quavotraLimitPrice.Enabled = bStat
            cmbOrderType.Enabled = bStat

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region " OnLoad Function "
    Public Sub SetOnLoad()

        Try
            cmbExpiry.Enabled = False
            quavotraSymbol.Enabled = False
            lblPrice.Text = "Price "
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "Form Move and save position"

    Private Sub frmOrderFOOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' CShort throws on coordinates outside the Short range; the Catch logs that failure.
            OrderWindowPosition(CShort(Me.Left), CShort(Me.Top))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "For Stop Loss Orders"

    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "chkStopLoss_CheckedChanged", cmbOrderType.SelectedItem)
            lblTrigPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            quavotraTriggerPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            ' The trigger is reset to 0 for non-SL orders because the save and send paths read the
            ' trigger box whatever the order type is.
            If Not cmbOrderType.Text.Trim = "SL" Then
                quavotraTriggerPrice.Text = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Validation "

    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderFOOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region " Modify or Cancel only price or volume "

    Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String) As Boolean
        Dim sMarketOrder As String
        Dim sStopLossOrder As String
        ' A limit price of 0 marks the request as a market order ("Y") for
        ' SaveModifyOrCancelOrder.
        sMarketOrder = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, "Y", "N")
        sStopLossOrder = IIf(cmbOrderType.Text = "SL", "Y", "N")
        Try
            ' Sends lots, disclosed lots, prices, the old exchange and broker order numbers and
            ' the validity choice with status OrdStatusSent25p; any exception yields False, and
            ' btnSubmit_Click then skips the exchange send.
            ModifyOrCancelOrder = SaveModifyOrCancelOrder(LocalOrderID, ReqType, nudLotSize.Value, TextToDouble(quavotraDisLot.Text), TextToDouble(quavotraLimitPrice.Text), sMarketOrder, sStopLossOrder, TextToDouble(quavotraTriggerPrice.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, "D", sUniqueOrderID, cmbValidity.SelectedIndex, dtValidUpTo.Value)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ModifyOrCancelOrder = False
        End Try
    End Function
#End Region

#End Region

#Region " Validation "

    Private Function IsValidOrder(ByVal iRequestType As Integer) As Boolean
        Dim sSearch As String = ""
        Dim drScripInfo() As DataRow
        Dim bCheckLimitPrice As Boolean
        Dim iTickSize As Int16
        bCheckLimitPrice = True

        If Trim(quavotraSymbol.Text) = "" Then Return DispMsg("Scrip cannot be blank", quavotraSymbol)

        Try
            ' Matches scrip names that begin with the first word of the symbol text, for exchange
            ' 'M' only; single quotes are doubled so they do not break the Select filter.
            sSearch = sSearch & "Name like '" & Trim(Split(quavotraSymbol.Text, " ")(0)).Replace("'", "''") & "%' AND Exch='M'"
            ' A known scrip code narrows the match; with 0 the first row matching the name prefix
            ' is used.
            If m_ScripCode <> 0 Then
                sSearch = sSearch & " AND ScripCode='" & m_ScripCode & "'"
            End If

            drScripInfo = g_DSScripMaster.Tables(0).Select(sSearch)
            If drScripInfo.GetUpperBound(0) >= 0 Then
                m_ScripCode = drScripInfo(0).Item("ScripCode")
                If IsDBNull(drScripInfo(0).Item("MktLot")) Then
                    m_MarketLot = 0
                Else
                    m_MarketLot = CType(drScripInfo(0).Item("MktLot"), Integer)
                End If
                lExpiryDt = drScripInfo(0).Item("Expiry")
                Try
                    ' A missing or non-numeric TickSize falls back to 1, so price validation still
                    ' gets a value.
                    iTickSize = CType(drScripInfo(0).Item("TickSize"), Int16)
                Catch ex As Exception
                    iTickSize = 1
                End Try


            Else
                Return DispMsg("This is not a valid Symbol Name", quavotraSymbol)
            End If

            ' A price of 0 or less means a market order, so the limit-price check inside
            ' ValidationOnPrice is turned off.
            If TextToDouble(quavotraLimitPrice.Text) <= 0 Then
                bCheckLimitPrice = False
            End If

            If cmbValidity.Text = "GTD" Then
                ' A GTD order must expire between today and the contract expiry shown in
                ' cmbExpiry; CDate throws if that text is not a date, and the Catch returns False.
                If dtValidUpTo.Value.Date > CDate(cmbExpiry.Text) Then
                    MsgBox("GTD date can not be more then the contract expiry date", MsgBoxStyle.Critical, "Trader Terminal")
                    dtValidUpTo.Focus()
                    Return False
                ElseIf dtValidUpTo.Value.Date < GetDate.Date Then
                    MsgBox("GTD date can not be less then today date", MsgBoxStyle.Critical, "Trader Terminal")
                    dtValidUpTo.Focus()
                    Return False
                End If
            End If


            Dim valid As New OrderSender

            If valid.ValidationOnPrice(quavotraLimitPrice, quavotraTriggerPrice, bCheckLimitPrice, cmbOrderType.Text = "SL", m_BuySell, cmbValidity.Text = "IOC", m_Exch, m_ScripCode, iTickSize) = False Then Return False
            If ValidationOnQty(iRequestType) = False Then Return False

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Maps the result code from OrderSender.ValidationOnQty to a focus move: -1 passes, 0 focuses
    ''' client code, 1 lot size and 2 disclosed quantity; any other code fails without moving focus.
    ''' </summary>
    Private Function ValidationOnQty(ByVal iRequestType As Integer) As Boolean

        ' The value passed as total quantity is the lot count typed in nudLotSize, not
        ' txtTotalQty, and OrderSender receives m_MarketLot alongside it.
        Dim iTotalQty As Long = TextToDouble(nudLotSize.Text)
        Dim iReturn As Integer
        Try
            Dim ValidateQTy As New OrderSender()
            iReturn = ValidateQTy.ValidationOnQty(iRequestType, m_MarketLot, cmbValidity.Text, iTotalQty, TextToDouble(quavotraDisQty.Text), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, 0, m_Exch, m_ExchType)
            If iReturn = -1 Then
                Return True
            ElseIf iReturn = 0 Then
                quavotraClientCode.Focus()
            ElseIf iReturn = 2 Then
                quavotraDisQty.Focus()
            ElseIf iReturn = 1 Then
                nudLotSize.Focus()
            End If
            Return False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function
#End Region

#Region " Header Text "

    Public Sub HeaderText()
        If (m_BuySell = OrderBuySell.BUY) Then
            ' The nested IIf sends any request type other than 0 or 1 to the "Cancel" title.
            Me.Text = IIf(m_RequestType = 0, "Place Buy Order", IIf(m_RequestType = 1, "Modify Buy Order", "Cancel Buy Order"))
        Else
            Me.Text = IIf(m_RequestType = 0, "Place Sell Order", IIf(m_RequestType = 1, "Modify Sell Order", "Cancel Sell Order"))
        End If
    End Sub

#End Region

#Region " Save Order "

    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim frmConfirm As New frmConfirmation
        Dim lLocalOrderId As Long
        Dim sBuySell As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim bIsDuplicateOrder As Boolean
        Dim sUniqueOrderID As String = ""
        Try
            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)

            Dim valid As New OrderSender
            ' The client and exchange conditions are checked before field validation, and a
            ' failure leaves the form open with the button still enabled.
            If valid.IsValidConditionForCommodity(quavotraClientCode.Text, m_Exch, "D", m_OldOrderNumber, quavotraClientCode, m_RequestType) = False Then Exit Sub

            If IsValidOrder(m_RequestType) Then

                ' The button is disabled and pending messages are pumped so a second click cannot
                ' submit the same order while it is being processed.
                btnSubmit.Enabled = False
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                Application.DoEvents()

                m_sClientCode = quavotraClientCode.Text.Trim

                frmConfirm.BuySell = sBuySell.Substring(0, 1)
                ' The duplicate check compares this order with the latest local order id, before
                ' that id is incremented below.
                bIsDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_ScripCode, frmConfirm.BuySell, TextToDouble(txtTotalQty.Text), TextToDouble(quavotraLimitPrice.Text) <= 0, TextToDouble(quavotraLimitPrice.Text), m_sClientCode, m_RequestType)
                If bIsDuplicateOrder Then
                    frmConfirm.IsDuplicateOrder = True
                Else
                    frmConfirm.IsDuplicateOrder = False
                End If

                frmConfirm.txtMessage.Text = OrderConfirmationMessageComm(m_Exch, sBuySell, m_ScripCode, quavotraSymbol.Text, TextToDouble(CStr(nudLotSize.Value)), TextToDouble(quavotraLimitPrice.Text), _
                TextToDouble(quavotraTriggerPrice.Text), TextToDouble(quavotraLimitPrice.Text) = 0, m_OldTradedQty, TextToDouble(quavotraLimitPrice.Text), m_MarketLot)
                ' Both accepting and declining the confirmation reach Me.Close below, so
                ' cancelling the dialog also closes the ticket.
                If frmConfirm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If bIsDuplicateOrder Then
                        ' No is the default answer, and choosing it closes the ticket without
                        ' taking an order id; the Finally block still disposes the confirmation
                        ' form.
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                    ' The id is incremented only after confirmation, so abandoned tickets use no
                    ' ids.
                    GlobalParam.MxLocalOrderID += 1
                    lLocalOrderId = GlobalParam.MxLocalOrderID

                    ' The id joins the request code, a ten-digit day-to-hundredths timestamp and
                    ' the new local id; e.g. code XYZ, timestamp 1214050937 and id 101 give
                    ' XYZ1214050937101.
                    sUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID

                    If m_RequestType = 0 Then

                        Call Client.SavePlaceOrder1(lLocalOrderId, TextToDouble(quavotraLimitPrice.Text) = 0, cmbOrderType.Text = "SL", _
                        m_ScripCode, "P", quavotraSymbol.Text, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), TextToDouble(CStr(nudLotSize.Value)), TextToDouble(quavotraLimitPrice.Text), _
                        TextToDouble(quavotraTriggerPrice.Text), "D", TextToDouble(quavotraDisLot.Text), m_Exch, False, "D", sUniqueOrderID, cmbValidity.SelectedIndex, dtValidUpTo.Value)

                    Else
                        ' A failed modify or cancel save leaves the Try, skipping the send and the
                        ' close, and then re-enables the submit button so the user can retry.
                        If Not ModifyOrCancelOrder(lLocalOrderId, IIf(m_RequestType = 1, "M", "C"), sUniqueOrderID) Then Exit Try
                    End If
                    Call SendOrder(lLocalOrderId, bIsDuplicateOrder, sUniqueOrderID)


                    ' Client types 15 and 16 also get the client code added to the client list and
                    ' the manager mapping refreshed after the send.
                    If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                        If AddClientInSupper(quavotraClientCode.Text.Trim) Then
                            quavotraClientCode.Refresh()
                        End If

                        frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If
                End If

                Me.Close()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            frmConfirm.Dispose()
        End Try

        ' Runs after a normal Try exit or a caught error; paths that leave with Exit Sub skip it.
        btnSubmit.Enabled = True

    End Sub

#End Region

#Region " Send Order to Exchange "

    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal UniqueOrderID As String) As Boolean
        Dim bPreForExch As Boolean = False
        Try

            bPreForExch = False
            ' The order is built and sent only when the ticket is not flagged as pre-for-exchange;
            ' market order is again inferred from a zero limit price and IOC from the validity
            ' text.
            If Not m_PreForExch Then
                Dim objOrder As New OrderSender
                Return objOrder.CreateAndSendCommOrder(m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, TextToDouble(nudLotSize.Text), TextToDouble(quavotraDisLot.Text), m_OldOrderNumber, _
                  m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "D", lExpiryDt, _
                                        TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, _
                                        False, bIsDuplicateOrder, bPreForExch, m_lTerminalID, _
                                        m_MarketLot, cmbValidity.SelectedIndex, dtValidUpTo.Value, m_bSLTriggered, UniqueOrderID)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

#End Region

#Region " Close Form "

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region " Set Focus "

    Private Sub lblExchange_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExchange.HandleCreated
        ' Focus goes to the exchange combo when the label handle is created; Load later moves it
        ' to the lot-size box.
        cmbExchange.Focus()
    End Sub

    Private Sub quavotraLimitPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPrice.OnKeyDownCheck
        Try
            ' The step size here comes from the TickSize property, rounded by CInt, not from the
            ' scrip master value that IsValidOrder uses.
            ChangeQUAVOTRAValueForPriceForComm(KeyCode, quavotraLimitPrice, CInt(m_iTickSize))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisLot_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisLot.LostFocus
        Try
            If quavotraDisLot.Text.Trim = "" Then
                ' A blank disclosed lot becomes 0 so later TextToDouble and CDbl calls see a
                ' number.
                quavotraDisLot.Text = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraDisLot.TextChanged
        Try
            ' Disclosed quantity is disclosed lots times market lot, e.g. 2 × 10 = 20; text that
            ' CDbl cannot convert throws, and the Catch logs it and leaves the quantity unchanged.
            quavotraDisQty.Text = (CDbl(quavotraDisLot.Text) * m_MarketLot)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValidity.SelectedIndexChanged
        Try
            If cmbValidity.Text.Trim = "GTD" Then
                lblvalidUpTo.Enabled = True
                dtValidUpTo.Enabled = True
                ' GTD defaults to tomorrow and stays editable; other validities fix the date at
                ' today and lock it, though the date is still passed on with every request.
                dtValidUpTo.Value = DateAdd(DateInterval.Day, 1, GetDate)
            Else
                lblvalidUpTo.Enabled = False
                dtValidUpTo.Enabled = False
                dtValidUpTo.Value = GetDate()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class

' Provides a Windows Forms order-entry dialog for mutual fund buy and sell orders. The caller sets
' properties such as position, scheme, old order details, request type and side before the form is
' shown, because the Load handler and SetOnLoad read those fields. Setting RequestType relabels
' the submit button and locks fields, and setting OrderType recolours and retitles the form. On
' submit, the form checks conditions through OrderSender and validates the entry against the
' scheme master table. It then asks for confirmation, takes the next global local order id and
' hands everything to OrderSender.CreateAndSendFOOrder. Exceptions in handlers go to ErrorLog, so
' the user does not see them.
Option Strict Off
Option Explicit On
Public Class frmOrderMF
    Inherits System.Windows.Forms.Form
    Private m_ScripCode As Integer
    Private m_Series As String
    Private m_OptionType As String
    ''' <summary>
    ''' Old-order fields hold the details of the order being modified or cancelled, and
    ''' btnSubmit_Click passes them on to CreateAndSendFOOrder.
    ''' </summary>
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Decimal
    Private m_OldOrderUnits As Decimal
    Private m_OldOrderAmount As Decimal
    Private m_OldTradedQty As Integer
    Public m_FolioNumber As String
    ''' <summary>
    ''' Kept equal to m_OldTradedQty by the OldTradedQty setter, and added to the entered quantity
    ''' in ModifyOrCancelOrder.
    ''' </summary>
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long
    ''' <summary>
    ''' Request type 0 is place, 1 is modify and 2 is cancel. ControlStatus and HeaderText index and
    ''' compare on these values.
    ''' </summary>
    Private m_RequestType As Short = 0S
    Private m_MarketLot As Integer
    Private m_QtyLot As Integer
    Private m_ExpiryDt As String
    ''' <summary>
    ''' Filled from the NAVDate column of the matched scheme row in IsValidOrder.
    ''' </summary>
    Private lExpiryDt As Long
    Private m_sClientCode As String
    Private m_Left As Short
    Private m_Top As Short
    Private m_BuySell As OrderBuySell
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long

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
    ''' The form's appearance follows the side: blue for buy, red for sell. A sell also forces the
    ''' purchase type to "Fresh".
    ''' </summary>
    Public Property OrderType() As OrderBuySell
        Get
            Return m_BuySell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuySell = Value
            ' With Option Strict Off, the Object returned by IIf is converted to Color here.
            Dim clrOrderSide As Color = IIf(m_BuySell = OrderBuySell.BUY, Color.Blue, Color.Red)
            If m_BuySell = OrderBuySell.SELL Then
                cmbPur_Type.Text = "Fresh"
            End If
            Me.BackColor = clrOrderSide
            ' HeaderText reads m_RequestType, so RequestType must be set before OrderType for the
            ' title to name the right action.
            HeaderText()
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
            ScripCode = m_ScripCode
        End Get
        Set(ByVal Value As Integer)
            m_ScripCode = Value
        End Set
    End Property

    Public Property InstrumentType() As String
        Get
            Return m_Series
        End Get
        Set(ByVal Value As String)
            m_Series = Value
            atbseries.Text = m_Series
        End Set
    End Property

    Public Property OptionType() As String
        Get
            OptionType = m_OptionType
        End Get
        Set(ByVal Value As String)
            m_OptionType = Value
        End Set
    End Property

    Public Property OldOrderNumber() As Long
        Get
            OldOrderNumber = m_OldOrderNumber
        End Get
        Set(ByVal Value As Long)
            m_OldOrderNumber = Value
        End Set
    End Property
    Public Property OldOrderVolume() As Decimal
        Get
            OldOrderVolume = m_OldOrderVolume
        End Get
        Set(ByVal Value As Decimal)
            m_OldOrderVolume = Value
        End Set
    End Property

    Public Property OldOrderUnits() As Decimal
        Get
            OldOrderUnits = m_OldOrderUnits
        End Get
        Set(ByVal Value As Decimal)
            m_OldOrderUnits = Value
        End Set
    End Property

    Public Property OldOrderAmount() As Decimal
        Get
            OldOrderAmount = m_OldOrderAmount
        End Get
        Set(ByVal Value As Decimal)
            m_OldOrderAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the traded quantity also seeds m_PreviousTradeQty, the base that ModifyOrCancelOrder
    ''' adds the new quantity to.
    ''' </summary>
    Public Property OldTradedQty() As Integer
        Get
            OldTradedQty = m_OldTradedQty
        End Get
        Set(ByVal Value As Integer)
            m_OldTradedQty = Value
            m_PreviousTradeQty = Value
        End Set
    End Property

    Public Property ExchOrderTime() As Long
        Get
            ExchOrderTime = m_ExchOrderTime
        End Get
        Set(ByVal Value As Long)
            m_ExchOrderTime = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter runs ControlStatus immediately. Only 0, 1 and 2 are valid, because ControlStatus
    ''' indexes a three-entry array; any other value raises an exception there, which is caught and
    ''' logged.
    ''' </summary>
    Public Property RequestType() As Short
        Get
            RequestType = m_RequestType
        End Get
        Set(ByVal Value As Short)
            m_RequestType = Value
            ControlStatus(m_RequestType)
        End Set
    End Property

    Public Property MarketLot() As Integer
        Get
            MarketLot = m_MarketLot
        End Get
        Set(ByVal Value As Integer)
            m_MarketLot = Value
        End Set
    End Property

    Public Property QtyLot() As Integer
        Get
            QtyLot = m_QtyLot
        End Get
        Set(ByVal Value As Integer)
            m_QtyLot = Value
        End Set
    End Property

    Public Property ExpiryDt() As String
        Get
            ExpiryDt = m_ExpiryDt
        End Get
        Set(ByVal Value As String)
            m_ExpiryDt = Value
        End Set
    End Property

    Private Sub quavotraLimitPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraLimitPrice.GotFocus
        Try
            With CType(sender, QUAVOTRA)
                .SelectionStart = 0
                ' Selects from the start for the length of the trimmed text, so typing replaces
                ' the current price.
                .SelectionLength = Trim(.Text).Length

            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Restores the dialog to normal size whenever it is activated, so a minimized order
            ' window comes back into view.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Enter triggers submit and Esc triggers close.
            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClose
            ' Uses the position supplied through pLeft and pTop before the form was shown.
            Me.Left = m_Left
            Me.Top = m_Top
            cmbExchange.SelectedIndex = 0
            With quavotraClientCode
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .CaseType = QUAVOTRA.eCase.UPPER
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' Client and alias suggestions come from global collections shared with the rest
                ' of the program.
                .AutoCompleteCustomSource = g_ClientCodeForAutoFill
            End With
            With QuavotraAliasCode
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = g_ALIASCodeForAutoFill
            End With
            nudValueLimit.DataType = QUAVOTRA.MyStringType.Numeric
            nudQty.DataType = QUAVOTRA.MyStringType.Numeric
            With quavotraClientCode
                ' When iClientType is 1, the client code box is hidden, and btnSubmit_Click uses
                ' g_ClientCode instead of its text.
                .Visible = (iClientType <> 1)
                lblClientCode.Visible = .Visible
            End With
            SetOnLoad()
            nudQty.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ControlStatus(ByVal nReqStat As Short)
        Try
            Dim buttonNames As String() = {"Place", "Modify", "Cancel"}
            ' The button caption follows the request type, for example 1 gives "Modify".
            btnSubmit.Text = buttonNames(nReqStat)
            Dim nStatus As Boolean = (nReqStat = 0)

            ' The symbol and exchange fields are disabled for every request type. The client code
            ' can be edited only when placing a new order.
            quavotraSymbol.Enabled = False
            quavotraClientCode.Enabled = nStatus
            cmbExchange.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SetOnLoad()
        Try
            ' Copies the series and expiry into read-only controls, so the scheme shown cannot be
            ' changed from this form.
            atbseries.Text = m_Series
            cmbNAVDate.Text = m_ExpiryDt
            atbseries.Enabled = False
            cmbNAVDate.Enabled = False
            quavotraSymbol.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' Reports each move of the window to OrderWindowPosition.
            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbPur_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPur_Type.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "cmbPur_Type_SelectedIndexChanged", (CStr(cmbPur_Type.SelectedItem)))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderFOOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Derives a market flag, which is "Y" when the limit price is zero, and a stop-loss flag,
    ''' which is "Y" when the purchase type is "SL". It also derives the total traded quantity.
    ''' btnSubmit_Click does not read the Boolean result.
    ''' </summary>
    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String) As Boolean
        Dim sIsMKT As String
        Dim sIsSL As String
        If TextToDouble(quavotraLimitPrice.Text) = 0 Then
            sIsMKT = "Y"
        Else
            sIsMKT = "N"
        End If

        If cmbPur_Type.Text = "SL" Then
            sIsSL = "Y"
        Else
            sIsSL = "N"
        End If

        Try
            Dim iTotalTradedQty As Long
            iTotalTradedQty = TextToDouble(nudQty.Text)
            ' For example, a previous traded quantity of 5 and a quantity box of "3" give 8.
            iTotalTradedQty = m_PreviousTradeQty + iTotalTradedQty
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends one line to ValidationMsg per rule broken. The order counts as valid only when
    ''' ValidationMsg is still empty at the end, so text passed in already makes the result False.
    ''' </summary>
    Public Function IsValidOrder(ByVal iRequestType As Integer, ByVal SchemeName As String, ByVal SchemeCode As Integer, ByVal ExchMF As String, ByVal Qty As Decimal, ByVal Value As Decimal, ByVal PurType As String, ByVal Folio As String, ByRef ValidationMsg As String) As Boolean
        Dim sFilter As String = ""
        ' Evaluates to 0.0001, the smallest unit count accepted for sells.
        Dim dMinUnits As Decimal = 0.1 ^ 4


        ' A blank name adds a message, but the lookup below still runs.
        If Trim(SchemeName) = "" Then
            ValidationMsg += "Scrip cannot be blank" & vbCrLf
        End If

        Try
            ' Single quotes are doubled so the name and exchange letter stay literal inside the
            ' DataTable.Select expression. Only the first character of the exchange text is
            ' matched, and an empty exchange string throws, which makes the method return False.
            sFilter = sFilter + "Symbol like '" & Trim(SchemeName).Replace("'", "''") & "' AND Exch= '" & ExchMF.Substring(0, 1).Replace("'", "''") & "' "
            Dim drResult As DataRow()

            drResult = g_DSSchemeMaster.Tables(0).Select(sFilter)
            If drResult.GetUpperBound(0) >= 0 Then
                ' The first matching row supplies the scheme code and NAV date. m_ScripCode is
                ' later sent with the order.
                m_ScripCode = drResult(0)("SchemeCode")
                m_Series = atbseries.Text
                lExpiryDt = drResult(0)("NAVDate")
                ' The minimum-units rule skips cancels (request type 2) and buy orders, so only
                ' sell quantities are checked.
                If Qty < dMinUnits And iRequestType <> 2 And OrderType <> OrderBuySell.BUY Then
                    ValidationMsg += "Minimum units can be 0.0001" & vbCrLf
                End If
                If Value > 10000000.0 And OrderType = OrderBuySell.BUY Then
                    ValidationMsg += "Maximum value limit exceeded" & vbCrLf
                End If
                ' The decimals are counted by splitting the number's text on a period. For
                ' example, a sell of 12.345 against a QtyDecIndicator of 2 yields fraction "345",
                ' whose length 3 exceeds 2 and adds the message.
                Dim QtySplitString As Array = Split(Qty, ".")
                Dim ValSplitString As Array = Split(Value, ".")
                ' Sells are checked on quantity decimals and buys on value decimals, each against
                ' its own indicator column in the scheme row.
                If OrderType = OrderBuySell.SELL And QtySplitString.Length = 2 Then
                    If Len(QtySplitString(1)) > drResult(0)("QtyDecIndicator") Then
                        ValidationMsg += "Invalid decimal quantity" & vbCrLf
                    End If
                ElseIf OrderType = OrderBuySell.BUY And ValSplitString.Length = 2 Then
                    If Len(ValSplitString(1)) > drResult(0)("ValDecIndicator") Then
                        ValidationMsg += "Invalid decimal value only " & drResult(0)("ValDecIndicator") & "decimals are allowed" & vbCrLf
                    End If
                End If
                ' The minimum subscription applies only to buys, using the fresh or additional
                ' threshold according to the purchase type.
                If PurType = "Fresh" And Value < drResult(0)("MinSubscrFresh") And OrderType = OrderBuySell.BUY Then
                    ValidationMsg += "Minimum Subscription for Fresh purchase is " & drResult(0)("MinSubscrFresh") & vbCrLf
                ElseIf PurType = "Additional" And Value < drResult(0)("MinSubscrAddl") And OrderType = OrderBuySell.BUY Then
                    ValidationMsg += "Minimum Subscription for Additional purchase is " & drResult(0)("MinSubscrAddl") & vbCrLf
                End If
            Else
                ValidationMsg += "This is not a valid Symbol Name" & vbCrLf
            End If

            Dim objorder As New OrderSender
            Return ValidationMsg = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Function ValidationOnQty(ByVal iRequestType As Integer) As Boolean
        Dim ifvalid As Integer
        Dim iOrderQty As Long
        iOrderQty = TextToDouble(nudQty.Text)
        Try
            Dim objorder As New OrderSender
            ' A result of -1 means valid. A result of 0 sends focus back to the client code and 1
            ' sends it to the quantity box for correction.
            If ifvalid = -1 Then
                Return True
            ElseIf ifvalid = 0 Then
                quavotraClientCode.Focus()
            ElseIf ifvalid = 1 Then
                nudQty.Focus()
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Public Sub HeaderText()
        If Me.OrderType = OrderBuySell.BUY Then
            ' The title is built from the side and request type: 0 gives "Place", 1 gives "Modify"
            ' and any other value gives "Cancel".
            Me.Text = IIf(m_RequestType = 0, "Place Buy Order", IIf(m_RequestType = 1, "Modify Buy Order", "Cancel Buy Order"))
        Else
            Me.Text = IIf(m_RequestType = 0, "Place Sell Order", IIf(m_RequestType = 1, "Modify Sell Order", "Cancel Sell Order"))
            cmbPur_Type.Text = "Fresh"
        End If

    End Sub

    ''' <summary>
    ''' Runs the submit flow: condition check, field validation, confirmation, local id assignment,
    ''' then sending. The form closes once validation passes, whether or not the user confirms.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim objConfirm As New frm_Confirm()
        Dim LocalOrderID As Long
        Dim sOrderSide As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim bDuplicateOrderPlacedAlready As Boolean
        Try
            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)

            Dim CheckObj As New OrderSender
            ' If OrderSender rejects the client, exchange or request combination, the handler
            ' returns without validating or closing.
            If CheckObj.IsValidCondition(quavotraClientCode.Text, cmbExchange.Text, "D", m_OldOrderNumber, m_RequestType, "") = False Then
                Exit Sub
            End If

            If IsValidOrder(m_RequestType, quavotraSymbol.Text, 0, cmbExchange.Text, nudQty.Text, nudValueLimit.Text, cmbPur_Type.Text, "0", "") Then
                ' The button is disabled, and DoEvents lets that repaint before the modal
                ' confirmation opens, so a second click during processing has no target.
                btnSubmit.Enabled = False
                System.Windows.Forms.Application.DoEvents()

                ' Client-type 1 users trade under the global client code, because the box is
                ' hidden for them in Load.
                If iClientType = 1 Then
                    m_sClientCode = g_ClientCode
                Else
                    m_sClientCode = quavotraClientCode.Text.Trim
                End If

                objConfirm.BuySell = sOrderSide.Substring(0, 1)

                If bDuplicateOrderPlacedAlready = True Then
                    objConfirm.IsDuplicateOrder = True
                Else
                    objConfirm.IsDuplicateOrder = False
                End If

                If objConfirm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The shared counter is incremented only after confirmation, so cancelled
                    ' dialogs do not use up an id.
                    MxLocalOrderID += 1
                    LocalOrderID = MxLocalOrderID
                    ' The two negated checks together are true for request types 1 and 2 on either
                    ' side. For example, request type 1 passes "M" and 2 passes "C".
                    If Not (m_RequestType = 0 And m_BuySell = OrderBuySell.BUY) And Not (m_RequestType = 0 And m_BuySell = OrderBuySell.SELL) Then
                        ModifyOrCancelOrder(LocalOrderID, IIf(m_RequestType = 1, "M", "C"))
                    End If
                    ' Every request type, place included, is then sent to the web service.
                    CheckObj.CreateAndSendFOOrder(m_sClientCode, g_OrderRequestCode, cmbExchange.Text, m_ScripCode, quavotraSymbol.Text, sOrderSide.Substring(0, 1), cmbPur_Type.Text, nudQty.Text, m_OldOrderNumber, m_OldOrderUnits, TextToDouble(quavotraLimitPrice.Text), nudValueLimit.Text, m_OldOrderAmount, m_FolioNumber, m_RequestType, Date.Today, m_ExchOrderTime)
                End If
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Re-enables the button after every path that reaches here, including a failed validation
        ' or a logged exception.
        btnSubmit.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblExchange_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExchange.HandleCreated
        ' Moves focus to the exchange combo when the exchange label's window handle is created.
        cmbExchange.Focus()
    End Sub

    Private Sub quavotraLimitPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPrice.OnKeyDownCheck
        Try
            ' Passes the pressed key to ChangeQUAVOTRAValueForPrice, which adjusts the limit price
            ' box.
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraLimitPrice)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Selects the whole trimmed quantity text, so new input overwrites it. The method has
            ' no Handles clause, so it runs only when attached with AddHandler.
            nudQty.Select(0, nudQty.Text.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudQty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class

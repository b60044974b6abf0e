' Builds and validates derivatives order entry on a modal ticket form: place, modify or cancel,
' buy or sell. Callers set the properties first. Setting RequestType reconfigures the controls
' through ControlStatus, and Exchange picks the exchange combo entry, which depends on ExchType
' already being set. Load then positions the form, applies role-based visibility, reads slicing
' limits and shows or hides the margin panel. On submit, IsValidOrder or IsValidOrderMCX looks up
' the scrip in g_DSScripMaster and refreshes the contract fields from that row. They then delegate
' price and quantity checks to OrderSender, collecting every problem text in the ByRef
' ValidationMsg.
Imports Custom
Imports Functions

Partial Public Class frmOrderFOOdin
    Inherits Form

    Public Property OrderType() As Boolean
        Get
            Return m_BuySell
        End Get
        Set(ByVal Value As Boolean)
            ' The back colour reflects the stored side: red for a sell, green otherwise.
            ' HeaderText is called so the caption follows the new side.
            m_BuySell = IIf(Value, OrderBuySell.SELL, OrderBuySell.BUY) ' True is a sell; stored as it is, True would be -1, no side
            BackColor = IIf(m_BuySell = OrderBuySell.Sell, ColorTranslator.FromHtml("#E00000"), Color.Green)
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
            ' The exchange code maps to a combo index: B is 1 and M is 2. N is split by ExchType:
            ' S is 3, X is 4, and any other type is 0. Any other code leaves the selection
            ' unchanged, so ExchType must be assigned before Exchange for N to resolve correctly.
            If Value = "B" Then
                cmbExchange.SelectedIndex = 1
            ElseIf Value = "M" Then
                cmbExchange.SelectedIndex = 2
            ElseIf Value = "N" And ExchType = "S" Then
                cmbExchange.SelectedIndex = 3
            ElseIf Value = "N" And ExchType = "X" Then
                cmbExchange.SelectedIndex = 4
            ElseIf Value = "N" Then
                cmbExchange.SelectedIndex = 0
            End If
        End Set
    End Property

    Public Property ExchType() As String
        Get
            Return m_ExchType
        End Get
        Set(ByVal Value As String)
            m_ExchType = Value
        End Set
    End Property

    Public Property InstrumentType() As String
        Get
            Return m_Instrument
        End Get
        Set(ByVal Value As String)
            m_Instrument = Value
            ' The instrument textbox is updated at once, not only in SetOnLoad.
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

    ' Modifesd on account of modify or order cancle.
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
            ' m_PreviousTradeQty is also seeded here and is later passed to
            ' OrderSender.ValidationOnQty together with m_OldTradedQty.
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
    Public Property RequestType() As Short
        Get
            Return m_RequestType
        End Get
        Set(ByVal Value As Short)
            m_RequestType = Value
            ' Setting RequestType immediately enables or disables the controls, so it should come
            ' after the form's controls exist.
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

    Public Property IsCommFullyExecuted() As Boolean
        Get
            Return m_IsCommFullyExecuted
        End Get
        Set(ByVal Value As Boolean)
            m_IsCommFullyExecuted = Value
        End Set
    End Property

    Private Sub quavotraLimitPrice_GotFocus(sender As Object, e As EventArgs) Handles quavotraLimitPrice.GotFocus, quavotraDisQty.GotFocus, quavotraTriggerPrice.GotFocus
        Try
            ' Selecting the whole text on focus lets typing replace the price or quantity. The
            ' length uses the trimmed text, so trailing spaces stay unselected.
            With CType(sender, QUAVOTRA)
                .SelectionStart = 0
                .SelectionLength = Trim(.Text).Length
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Each activation restores the form from minimized or maximized to normal size.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderFOOdin_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try

            Try
                ' A failure of the server check is swallowed so the ticket still opens.
                WebSerMethod.CheckServer()
            Catch ex As Exception

            End Try

            ' Enter triggers the submit button and Esc triggers close.
            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClose
            ' The position comes from pLeft and pTop, which must be set before the form loads.
            Me.Left = m_Left
            Me.Top = m_Top

            'FO AutoComplete Enable Code For Client Code,ALICODE
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            QuavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            QuavotraAliasCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            QuavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill

            With quavotraClientCode
                .Text = g_ClientCode
                ' Users in the Client role cannot pick a client code; the field keeps g_ClientCode
                ' but is hidden.
                .Visible = Not (GlobalParam.UserRole = UserRole.Client)
            End With
            lblClientCode.Visible = Not (GlobalParam.UserRole = UserRole.Client)

            SetOnLoad()
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                btnSubmit.Enabled = False
            End If
            cmbProCli.SelectedIndex = 0
            ' This runs after the RequestType setter has disabled cmbProCli through ControlStatus,
            ' and re-enables it only for a dealer placing a new order.
            If GlobalParam.UserRole = UserRole.Dealer And RequestType = 0 Then
                cmbProCli.Enabled = True
            End If
            ' Only the alias window opened by a super user is widened to show the alias code
            ' field.
            If m_bIsALIASWindow And GlobalParam.UserRole = UserRole.SupperUser Then
                Me.Width = 766
                lblAliasCode.Visible = True
                lblAliasCode.ForeColor = Color.Black
                QuavotraAliasCode.Visible = True
            End If
            Me.nudQty.Focus()


            '' Check if scrip has slicing enabled
            modWindows.CheckForSlicing(Exchange.Substring(0, 1), ExchType, ScripCode, SliceEnable, Qtylimit, Slot)
            ' The slicing controls start hidden whatever SliceEnable is, so the lot check in
            ' IsValidOrder is skipped unless they are shown later.
            ChkSlicingByLot.Visible = False
            txtslicelotsize.Visible = False
            lbllot.Visible = False
            If SliceEnable Then
                If Slot.Contains("|") Then
                    Dim parts() As String
                    parts = Slot.Split("|")

                    ' Each part is parsed as an integer and the largest is taken. For example,
                    ' Slot "2|5|3" gives Maxlot 5.
                    Maxlot = CInt(parts.OrderByDescending(Function(s) s.Split("|").Max(Function(part) Integer.Parse(part))).First)
                Else
                    Maxlot = Convert.ToInt16(Slot)
                End If
            End If
            ' The margin panel appears only when the order is not for S or C and the exchange is
            ' not M. Otherwise the form shrinks to height 175 and the panel is hidden.
            If (m_sOrderFor <> "S" And m_sOrderFor <> "C") AndAlso m_Exch <> "M" Then
                Me.TableLayoutPanel1.Visible = True
                Me.lblrefresh.Visible = True
                Me.lblavailablemargin.Visible = True
                Me.lbllblAvailableM.Visible = True
                Me.lblRequiredMargin.Visible = True
                Me.lblRequiredM.Visible = True
                Me.btnrefresh.Visible = True
            Else
                Me.Height = 175
                Me.TableLayoutPanel1.Visible = False
                Me.lblrefresh.Visible = False
                Me.lblavailablemargin.Visible = False
                Me.lbllblAvailableM.Visible = False
                Me.lblRequiredMargin.Visible = False
                Me.lblRequiredM.Visible = False
                Me.btnrefresh.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' nReqStat indexes the caption array: 0 gives Place, 1 Modify, 2 Cancel. Any other value
    ''' throws, is logged, and leaves the remaining controls untouched.
    ''' </summary>
    Private Sub ControlStatus(ByVal nReqStat As Short)
        Try

            Dim astrStatus() As String = {"Place", "Modify", "Cancel"}
            btnSubmit.Text = astrStatus(nReqStat)
            Dim bFlag As Boolean
            bFlag = (nReqStat = 0)
            quavotraSymbol.Enabled = False
            quavotraClientCode.Enabled = bFlag
            ' Validity stays editable for place and modify, but not for cancel.
            cmbValidity.Enabled = Not (nReqStat = 2)
            cmbProCli.Enabled = False
            cmbExchange.Enabled = False

            ' A modify leaves quantity, price, order type and lot fields in whatever state they
            ' already have. Only place enables them and only cancel disables them.
            If nReqStat = 1 Then
                Exit Sub
            End If
            nudQty.Enabled = bFlag

            quavotraLimitPrice.Enabled = bFlag
            cmbOrderType.Enabled = bFlag
            quavotraDisLot.Enabled = bFlag
            quavotraTotLot.Enabled = bFlag


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the contract fields set by the caller into read-only controls, so symbol, instrument,
    ''' option type, expiry and strike cannot be changed on the ticket.
    ''' </summary>
    Public Sub SetOnLoad()
        Try

            quavotraInstrument.Text = m_Instrument
            cmbOptType.Text = m_OptionType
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

    Private Sub frmOrderFOOdin_Move(sender As Object, e As EventArgs) Handles Me.Move
        Try

            ' Every move reports the new position through OrderWindowPosition.
            OrderWindowPosition(Me.Left, Me.Top)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbOrderType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "chkStopLoss_CheckedChanged", cmbOrderType.SelectedItem)
            ' The trigger price is editable only for SL orders.
            lblTrigPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            quavotraTriggerPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            If cmbOrderType.Text.Trim <> "SL" Then
                ' For non-SL orders the trigger is reset to 0.00. Except on NSEL, MCX and NCDEX,
                ' IOC is re-added when the validity list has fewer than two items.
                quavotraTriggerPrice.Text = Format(0, "#0.00")
                If cmbExchange.Text.Trim <> "NSEL" And cmbExchange.Text.Trim <> "MCX" And cmbExchange.Text.Trim <> "NCDEX" AndAlso cmbValidity.Items.Count < 2 Then
                    cmbValidity.Items.Add("IOC")
                End If
            Else
                ' Switching to SL removes the item at index 1 (the IOC that the non-SL path
                ' appends) for exchanges other than NSEL, MCX and NCDEX. The selection then resets
                ' to the first item for all exchanges.
                If cmbExchange.Text.Trim <> "NSEL" And cmbExchange.Text.Trim <> "MCX" And cmbExchange.Text.Trim <> "NCDEX" AndAlso cmbValidity.Items.Count > 1 Then
                    cmbValidity.Items.RemoveAt(1)
                End If
                cmbValidity.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a modify or cancel request and returns True. Any exception returns False without being
    ''' logged.
    ''' </summary>
    Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String,
                                  ByVal p_sClientCode As String, ByVal OrdValidity As OrderValidity, ByVal Qty As Long, order As FOorderDetails) As Boolean
        Try

            ' Adding existing trade qty with the modified qty value.

            SaveModifyOrCancelOrder(LocalOrderID, ReqType, Qty + order.iOldTradedQty, 0, order.dLimitRate,
                              IIf(order.bAtMarket, "Y", "N"), IIf(order.bStopLoss, "Y", "N"), order.dTriggerRate,
                              OrdStatusSent25p, order.dOldOrderNumber, m_OldBrokerOrderID, order.sOrdProduct, sUniqueOrderID, OrdValidity,
                              Module1.GetDate(), p_sClientCode, "", 0.0, 0, 0, TextToDouble(QuavotraTrail.Text))
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Problems are appended to ValidationMsg, and the symbol checks never set the result. False
    ''' comes only from the price, quantity or lot checks or from an exception, so callers must also
    ''' inspect ValidationMsg.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer,
                               ByRef ValidationMsg As String) As Boolean

        Dim drScripDetail() As DataRow
        Dim iTickSize As Integer
        Dim strScrip As String = ""
        Dim bValidTriggerPrice As Boolean = True


        If Trim(quavotraSymbol.Text) = "" Then
            ValidationMsg = ValidationMsg & "Scrip cannot be blank" & vbCrLf
        End If

        Try
            ' Only the first word of the symbol text is used as a name prefix. For example, "ABC
            ' XYZ" gives Name like 'ABC%', narrowed by exchange, type and a non-zero scrip code.
            strScrip = strScrip & "Name like '" & Trim(Split(quavotraSymbol.Text, " ")(0)) & "%' AND Exch='" & m_Exch & "'  And ExchType = '" & m_ExchType & "' "

            If m_ScripCode <> 0 Then
                strScrip = strScrip & " AND ScripCode='" & m_ScripCode & "'"
            End If
            drScripDetail = g_DSScripMaster.Tables(0).Select(strScrip)
            ' When several rows match, the first one supplies scrip code, option type, lot, strike
            ' and expiry, overwriting the caller's values.
            If drScripDetail.GetUpperBound(0) >= 0 Then
                m_ScripCode = drScripDetail(0)("ScripCode")
                m_Instrument = quavotraInstrument.Text
                m_OptionType = drScripDetail(0)("CPType")
                If IsDBNull(drScripDetail(0)("MktLot")) Then
                    m_MarketLot = 0
                Else
                    m_MarketLot = drScripDetail(0)("MktLot")
                End If
                m_StrikePrice = drScripDetail(0)("StrikeRate")
                lExpiryDt = drScripDetail(0)("Expiry")

                Try
                    ' If TickSize cannot be read, exchange N defaults to 5 and all others to 1.
                    iTickSize = drScripDetail(0)("TickSize")
                Catch ex As Exception
                    If drScripDetail(0)("Exch") = "N" Then
                        iTickSize = 5
                    Else : iTickSize = 1
                    End If
                End Try

            Else
                ValidationMsg = ValidationMsg & "This is not a valid Symbol Name" & vbCrLf

            End If

            ' A limit price of zero or less marks the trigger price as not valid for OrderSender's
            ' price check.
            If TextToDouble(Me.quavotraLimitPrice.Text) <= 0 Then
                bValidTriggerPrice = False
            End If

            If New OrderSender().ValidationOnPrice(Me.quavotraLimitPrice, Me.quavotraTriggerPrice,
              bValidTriggerPrice, Me.cmbOrderType.Text = "SL", m_BuySell, Me.cmbValidity.Text = "IOC", m_Exch, m_ScripCode, iTickSize, ValidationMsg, m_ExchType) = False Then
                Return False
            End If

            If ValidationOnQty(iRequestType, ValidationMsg) = False Then
                Return False
            End If
            ' The lot check runs only when slicing is enabled and the lot box is visible.
            If SliceEnable And txtslicelotsize.Visible AndAlso ValidationOnlot(iRequestType, ValidationMsg) = False Then
                Return False
            End If


            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' This variant takes the exchange and type as parameters instead of using m_Exch and
    ''' m_ExchType. It also fills m_PriceNumDnum and m_GenNumDNum from the scrip row.
    ''' </summary>
    Private Function IsValidOrderMCX(ByVal iRequestType As Integer, ByVal Exch As String, ByVal ExchType As String,
                               ByRef ValidationMsg As String) As Boolean

        Dim drScripDetail() As DataRow
        Dim iTickSize As Integer
        Dim strScrip As String = ""
        Dim bValidTriggerPrice As Boolean = True


        If Trim(quavotraSymbol.Text) = "" Then
            ValidationMsg = ValidationMsg & "Scrip cannot be blank" & vbCrLf
        End If

        Try
            strScrip = strScrip & "Name like '" & Trim(Split(quavotraSymbol.Text, " ")(0)) & "%' AND Exch='" & Exch & "' AND ExchType='" & ExchType & "' "

            If m_ScripCode <> 0 Then
                strScrip = strScrip & " AND ScripCode='" & m_ScripCode & "'"
            End If
            drScripDetail = g_DSScripMaster.Tables(0).Select(strScrip)
            If drScripDetail.GetUpperBound(0) >= 0 Then
                m_ScripCode = drScripDetail(0)("ScripCode")
                If IsDBNull(drScripDetail(0)("MktLot")) Then
                    m_MarketLot = 0
                    ' With no market lot, both ratios fall back to 1. Otherwise the general ratio
                    ' is recomputed only for M/D and N/S and keeps its earlier value for other
                    ' pairs.
                    m_PriceNumDnum = 1
                    m_GenNumDNum = 1
                Else
                    m_MarketLot = drScripDetail(0)("MktLot")
                    m_PriceNumDnum = drScripDetail(0)("PriceNumerator") / drScripDetail(0)("PriceDenominator")
                    If (Exch = "M" And ExchType = "D") Or (Exch = "N" And ExchType = "S") Then
                        m_GenNumDNum = drScripDetail(0)("GeneralNumerator") / drScripDetail(0)("GeneralDenumerator")
                    End If
                End If

                lExpiryDt = drScripDetail(0)("Expiry")
                Try
                    iTickSize = drScripDetail(0)("TickSize")
                Catch ex As Exception
                    iTickSize = 1
                End Try

            Else
                ValidationMsg = ValidationMsg & "This is not a valid Symbol Name" & vbCrLf
                ' The jump skips the rest of the checks. The function then ends without a Return
                ' and yields False.
                GoTo InvalidOrder
            End If

            If TextToDouble(Me.quavotraLimitPrice.Text) <= 0 Then
                bValidTriggerPrice = False
            End If
            If Me.cmbValidity.Text = "GTD" Then
                ' check for GTD Validation against expiry date
                If Exch <> "N" And ExchType <> "S" Then
                    If Me.dtValidUpTo.Value.Date > Me.cmbExpiry.Text Then
                        ValidationMsg = ValidationMsg & "GTD date cannot be more than the contract expiry date" & vbCrLf
                    End If
                End If
                ' For any GTD order, a date before today is reported whatever the exchange.
                If Me.dtValidUpTo.Value.Date < GetDate.Date Then
                    ValidationMsg = ValidationMsg & "GTD date cannot be less than today date" & vbCrLf
                End If
            End If

            If New OrderSender().ValidationOnPrice(Me.quavotraLimitPrice, Me.quavotraTriggerPrice,
                bValidTriggerPrice, Me.cmbOrderType.Text = "SL", m_BuySell, Me.cmbValidity.Text = "IOC", Exch, m_ScripCode, iTickSize, ValidationMsg, ExchType) = False Then
                Return False
            End If
            If ValidationOnQty(iRequestType, ValidationMsg) = False Then
                Return False
            End If
            Return True

InvalidOrder:
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reports a lot containing a decimal point, a minus sign or equal to "0" through ValidationMsg
    ''' only. The result is False only if an exception occurs.
    ''' </summary>
    Private Function ValidationOnlot(ByVal iRequestType As Integer, ByRef ValidationMsg As String) As Boolean
        Try
            UserActionLog("frmFOOrderOdin", "ValidationOnlot", txtslicelotsize.Text)

            Dim strlot = txtslicelotsize.Text
            If txtslicelotsize.Text.Trim.IndexOf(".") >= 0 Then ''Lot Can not contain decimal part
                ValidationMsg = ValidationMsg & "Invalid lot " & vbCrLf
                txtslicelotsize.Text = strlot
                txtslicelotsize.Focus()
            End If

            If txtslicelotsize.Text.Trim.IndexOf("-") >= 0 Then ''Lot Can not be -ve
                ValidationMsg = ValidationMsg & "Invalid lot " & vbCrLf
                txtslicelotsize.Text = strlot
                txtslicelotsize.Focus()
            End If

            If Trim(txtslicelotsize.Text.Trim) = "0" Then
                ValidationMsg = ValidationMsg & "Lot can Not be 0" & vbCrLf
            End If


            Return (True)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return (False)
        End Try
    End Function


    Private Function ValidationOnQty(ByVal iRequestType As Integer, ByRef ValidationMsg As String) As Boolean
        ' For ExchType S, quantities come from the lot fields; otherwise they come from the
        ' quantity fields. Each text is converted to a double and rounded to Long.
        Dim lQty As Long = IIf(ExchType = "S", CLng(TextToDouble(quavotraTotLot.Text)), CLng(TextToDouble(nudQty.Text)))
        Dim ldisQty As Long = IIf(ExchType = "S", CLng(TextToDouble(quavotraDisLot.Text)), CLng(TextToDouble(quavotraDisQty.Text)))

        Try

            Dim iResult As Integer

            'the function checks for the valdity of the quantity field
            With New OrderSender
                iResult = .ValidationOnQty(iRequestType, m_MarketLot, Me.cmbValidity.Text, lQty, ldisQty, m_OldOrderNumber,
                    m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, m_Exch, m_ExchType, ValidationMsg, "")
            End With

            ' OrderSender returns -1 for a valid quantity. Otherwise 0, 1 and 2 move focus to
            ' client code, quantity or disclosed quantity, and any other code returns False
            ' without moving focus.
            If iResult = -1 Then
                Return (True)
            Else
                If iResult = 0 Then
                    quavotraClientCode.Focus()
                ElseIf iResult = 2 Then
                    quavotraDisQty.Focus()
                ElseIf iResult = 1 Then
                    nudQty.Focus()
                End If
                Return (False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return (False)
        End Try

    End Function

End Class

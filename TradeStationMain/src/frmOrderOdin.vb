' Collects a cash-segment equity order, which can be a new order, a modification or a
' cancellation, and sends it on through OrderSender. The calling form must set this form's
' properties before showing it, because Load reads them to build the order-type combo, colours,
' window size and locks. Submit runs in a fixed order: a CashorderDetails snapshot from
' getorderCash, then client, condition, field and limit checks, a confirmation dialog, and finally
' either a background slicing thread or the local save followed by SendOrder. The m_ fields are
' shared by the snapshot, SendOrder and the margin handlers, and the margin handlers await
' WebSerMethod.MarginRequired to fill the margin labels.
Imports Functions.MyFunc
Imports System.Threading

Public Class frmOrderOdin
    ''' <summary>
    ''' Backing field for isMTF. The chkMTF handler sets it, getorderCash copies it into
    ''' order.Mtfflag, and Load and ControlStatus read it to decide the Order For selection and
    ''' lock.
    ''' </summary>
    Private m_MTFFlag As Boolean
    Private m_bBuySell As Boolean
    ''' <summary>
    ''' Holds the exchange code that validation, margin calls and order sending read. The Exchange
    ''' setter stores its value here, but the Exchange getter returns cmbExchange.Text, so the two
    ''' can differ.
    ''' </summary>
    Private m_Exch As String = "N"
    Private m_ExchType As String
    ''' <summary>
    ''' These four old-order values are only meaningful for modify and cancel. They are passed
    ''' unchanged to validation, the confirmation text and the send calls.
    ''' </summary>
    Private m_OldOrderNumber As Long
    Private m_OldOrderVolume As Integer
    Private m_OldTradedQty As Integer
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long     'used in case of After Hour
    ''' <summary>
    ''' Index into {"Place", "Modify", "Cancel"}: 0 places, 1 modifies and 2 cancels. Set it through
    ''' RequestType so that ControlStatus re-runs.
    ''' </summary>
    Private m_RequestType As Short = 0
    ''' <summary>
    ''' When this is 0, choosing Paylater triggers the checkISMTF prompt. When it is 1 or 2,
    ''' Paylater is forced, selected and locked, with MTF checked.
    ''' </summary>
    Private m_PMCRequestType As Short = 0
    ''' <summary>
    ''' HeaderText reads only "Y" and "N". Any other value leaves the window title unchanged.
    ''' </summary>
    Private m_AfterHours As String = "Y"
    Private m_IsModifyOrCancel As Boolean = False
    Private m_CurrentRate As Double
    Private m_IsTradeToTrade As String          'Y if it is TradeForTrade else N
    Private m_Left As Short
    Private m_Top As Short
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long       ' Terminal ID For Old Order
    Private m_Category As String = ""
    ''' <summary>
    ''' Product code of the order being modified. The code compares it with the code derived from
    ''' cmbOrderFor ("D", "I" and so on) to detect a product change, and it also checks for "M",
    ''' "P", "S" and "C".
    ''' </summary>
    Private m_sOrderFor As String       'When we modify order then from BracketOrder Book we retrun p_sOrderFor
    Private m_bIsFullyExecuted As Boolean       'It is use only for modifyrder
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    ''' <summary>
    ''' Created in Load rather than in the designer, together with a new cmbOrderFor, so that the
    ''' designer-placed buttons keep their positions.
    ''' </summary>
    Private lblOrderFor As System.Windows.Forms.Label
    Private m_TickSize As Integer = 5       'For Validation of Trigger Price And Price
    Private m_bIsALIASWindow As Boolean = False
    ''' <summary>
    ''' Both are passed to CheckForSlicing during Load. At submit, a quantity above Qtylimit is
    ''' split into several orders, but only when SliceEnable is true.
    ''' </summary>
    Private SliceEnable As Boolean = False
    Private Qtylimit As Long = 0
    ''' <summary>
    ''' Submit raises this flag before validation and lowers it in its Finally block. The
    ''' save-and-send block only runs while it is True.
    ''' </summary>
    Private m_OrderInProgress As Boolean = False
    Property Tick_Size() As Integer
        Get
            Return m_TickSize
        End Get
        Set(ByVal Value As Integer)
            m_TickSize = Value
        End Set
    End Property
    Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal Value As Boolean)
            m_bSLTriggered = Value
        End Set
    End Property
    ''' <summary>
    ''' Only super users see the alias controls. For them the window widens to 735 when the flag is
    ''' on and shrinks to 641 when it is off. For every other role, only the flag is stored.
    ''' </summary>
    Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal Value As Boolean)
            m_bIsALIASWindow = Value
            If GlobalParam.UserRole = UserRole.SupperUser Then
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
    Property IsFullyExecuted() As Boolean
        Get
            Return m_bIsFullyExecuted
        End Get
        Set(ByVal Value As Boolean)
            m_bIsFullyExecuted = Value
        End Set
    End Property
    ''' <summary>
    ''' Set BuySell and PMCRequestType first, because the "M" branches read them. cmbOrderFor is
    ''' created in Load, so before Load only the bracket-order locks apply. The combo's item order
    ''' is Intraday 0, Delivery 1, VTD 2, then Paylater 3 once added.
    ''' </summary>
    Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get
        Set(ByVal Value As String)
            m_sOrderFor = Value
            'Modify for supper bracket Order
            If m_sOrderFor = "S" Then
                quavotraTotalQty.Enabled = False
                quavotraDisqty.Enabled = False
                cmbOrderType.Enabled = False
                cmbValidity.Enabled = False
            End If
            If Not cmbOrderFor Is Nothing Then
                If m_sOrderFor = "D" Then
                    cmbOrderFor.SelectedIndex = 1
                ElseIf m_sOrderFor = "I" Then
                    cmbOrderFor.SelectedIndex = 0
                ElseIf m_sOrderFor = "M" And Not m_bBuySell And g_IsFromNetSquareoff Then
                    If cmbOrderFor.SelectedIndex <> -1 Then
                        cmbOrderFor.SelectedIndex = 3
                        cmbOrderFor.Enabled = False
                    End If

                ElseIf m_sOrderFor = "M" And (m_PMCRequestType = 1 Or m_PMCRequestType = 2) Then

                    ' Paylater is appended if missing, so it lands at index 3 after the three
                    ' fixed items. That makes SelectedIndex 3 and SelectedItem "Paylater" agree.
                    If Not cmbOrderFor Is Nothing Then
                        If cmbOrderFor.Items.Count > 0 Then
                            If Not (cmbOrderFor.Items.Contains("Paylater")) Then

                                cmbOrderFor.Items.Add("Paylater")
                            End If
                            cmbOrderFor.SelectedIndex = 3
                            cmbOrderFor.SelectedItem = "Paylater"
                            cmbOrderFor.Text = "Paylater"
                            cmbOrderFor.Enabled = False
                            chkMTF.Visible = True
                            chkMTF.Checked = True
                            chkMTF.Enabled = False

                        End If

                    End If
                Else
                    ' Any other code, including "P" and "S", selects Delivery.
                    cmbOrderFor.SelectedIndex = 1
                End If
            End If

        End Set
    End Property

    Property PreForExch() As Boolean
        Get
            Return m_PreForExch
        End Get
        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property
    Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal Value As String)
            m_Category = Value
        End Set
    End Property
    WriteOnly Property TerminalID() As Long
        Set(ByVal Value As Long)
            m_lTerminalID = Value
        End Set
    End Property
    Property BrokerOrderID() As Long
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Long)
            m_OldBrokerOrderID = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter selects index 1 for "B" and index 0 for anything else.
    ''' </summary>
    Property Exchange() As String
        Get
            Return cmbExchange.Text
        End Get
        Set(ByVal Value As String)
            m_Exch = Value
            If Value = "B" Then
                cmbExchange.SelectedIndex = 1
            Else
                cmbExchange.SelectedIndex = 0
            End If
        End Set
    End Property
    Property ExchType() As String
        Get
            Return m_ExchType
        End Get
        Set(ByVal Value As String)
            m_ExchType = Value
        End Set
    End Property
    Property pLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Short)
            m_Left = Value
        End Set
    End Property
    Property pTop() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Short)
            m_Top = Value
        End Set
    End Property
    ''' <summary>
    ''' Recolours the form and the MTF box for the side, then adjusts whether Paylater is offered,
    ''' and finally refreshes the title.
    ''' </summary>
    Property BuySell() As Boolean
        Get
            Return m_bBuySell
        End Get
        Set(ByVal Value As Boolean)
            m_bBuySell = Value
            ' Buy uses green. Sell uses a fixed HTML colour converted by ColorTranslator.
            Dim col As Color = IIf(m_bBuySell, Color.Green, ColorTranslator.FromHtml("#E00000"))
            chkMTF.BackColor = col
            Me.BackColor = col

            If m_bBuySell = True Then

                If Not cmbOrderFor Is Nothing Then
                    If cmbOrderFor.Items.Count > 0 Then
                        ' For a buy, Paylater is added only when PMCRequestType is 0. When it is
                        ' 1, the MTF box is hidden.
                        If m_PMCRequestType = 0 Then
                            If Not (cmbOrderFor.Items.Contains("Paylater")) Then
                                cmbOrderFor.Items.Add("Paylater")
                                chkMTF.Visible = True
                            End If
                        ElseIf m_PMCRequestType = 1 Then
                            chkMTF.Visible = False
                        End If

                    End If

                End If
            Else
                If Not cmbOrderFor Is Nothing Then
                    If cmbOrderFor.Items.Count > 0 Then
                        ' A sell from net square-off whose product is neither Delivery nor
                        ' Intraday gets Paylater added, selected and locked, with MTF hidden.
                        If g_IsFromNetSquareoff And m_sOrderFor <> "D" And m_sOrderFor <> "I" Then
                            If Not (cmbOrderFor.Items.Contains("Paylater")) Then

                                cmbOrderFor.Items.Add("Paylater")
                                cmbOrderFor.SelectedIndex = 3
                                chkMTF.Visible = False
                                cmbOrderFor.Enabled = False
                            End If
                        Else
                            ' Any other sell loses the Paylater item, unless PMCRequestType is 1
                            ' or 2, where Paylater is kept locked.
                            If cmbOrderFor.Items.Contains("Paylater") Then
                                If m_PMCRequestType <> 1 And m_PMCRequestType <> 2 Then

                                    cmbOrderFor.Items.Remove("Paylater")
                                    chkMTF.Visible = False

                                End If
                            End If
                        End If

                    End If
                End If
            End If
            HeaderText()
        End Set
    End Property
    Property isMTF() As Boolean
        Get
            Return m_MTFFlag
        End Get
        Set(ByVal Value As Boolean)
            m_MTFFlag = Value
        End Set
    End Property
    Property IsModifyOrCancel() As Boolean
        Get
            Return m_IsModifyOrCancel
        End Get
        Set(ByVal Value As Boolean)
            m_IsModifyOrCancel = Value
        End Set
    End Property
    Property ExchOrderTime() As Long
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
    ''' Also records the value in m_PreviousTradeQty, which is passed separately to the quantity
    ''' validation.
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
    ''' ControlStatus runs immediately, so IsFullyExecuted, OrderFor, isMTF and PMCRequestType
    ''' should already be set when this is assigned.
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
    Property PMCRequestType() As Short
        Get
            Return m_PMCRequestType
        End Get
        Set(ByVal Value As Short)
            m_PMCRequestType = Value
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
    Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get
        Set(ByVal Value As Double)
            m_CurrentRate = Value
        End Set
    End Property

    Private Sub frmOrderOdin_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Restores the window from minimised or maximised each time it is activated.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmOrderOdin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failure in CheckServer is deliberately ignored so that the form still loads.
        Try
            Try
                WebSerMethod.CheckServer()
            Catch ex As Exception

            End Try

            ' Enter submits the order and Escape runs btnClear, which closes the form.
            Me.AcceptButton = btnSubmit
            Me.CancelButton = btnClear

            ' The caller's pLeft and pTop decide where the window opens. The Move handler reports
            ' later positions through OrderWindowPosition.
            Me.Left = m_Left
            Me.Top = m_Top

            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            quavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraAliasCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill

            ' Index 0 is the client order. getorderCash maps index 0 to bProCli False, and
            ' SendOrder maps it to blnPreForExch False.
            cmbProCli.SelectedIndex = 0

            'Manually add label and combo such that the location of button remains same
            lblOrderFor = New System.Windows.Forms.Label
            ' Assigning a new combo to this field re-wires its Handles clause. Every SelectedIndex
            ' set below therefore runs cmbOrderFor_SelectedIndexChanged, including its margin
            ' request.
            cmbOrderFor = New System.Windows.Forms.ComboBox
            cmbOrderFor.TabIndex = 11
            lblOrderFor.Text = "Order For"
            lblOrderFor.ForeColor = Color.White
            lblOrderFor.BackColor = Color.Transparent
            lblOrderFor.AutoSize = True

            cmbOrderFor.Items.Add("Intraday")
            cmbOrderFor.Items.Add("Delivery")
            cmbOrderFor.Items.Add("VTD")
            ' Only buys get Paylater at index 3 at this point. Sells get it only through the
            ' square-off branch below or through the OrderFor and BuySell setters.
            If m_bBuySell = True Then

                cmbOrderFor.Items.Add("Paylater")
            Else
                If m_bBuySell = False Then
                    chkMTF.Visible = False
                End If

            End If

            Me.Controls.Add(lblOrderFor)
            Me.Controls.Add(cmbOrderFor)
            ' A cancel (RequestType 2) cannot change the product.
            cmbOrderFor.Enabled = IIf(m_RequestType = 2, False, True)
            ' A sell from net square-off of a Paylater (M or P) position is forced to Paylater with
            ' MTF ticked and locked.
            If Not m_bBuySell And g_IsFromNetSquareoff And (m_sOrderFor = "M" Or m_sOrderFor = "P") Then
                cmbOrderFor.Items.Add("Paylater")
                cmbOrderFor.SelectedIndex = 3
                cmbOrderFor.Enabled = False
                chkMTF.Visible = True
                chkMTF.Checked = True
                chkMTF.Enabled = False

            End If
            ' Places Order For directly to the right of the trigger price box, aligned with its
            ' label.
            lblOrderFor.Left = quavotraTrigPrice.Left + quavotraTrigPrice.Width + 4
            lblOrderFor.Top = lblTrigPrice.Top
            cmbOrderFor.Left = quavotraTrigPrice.Left + quavotraTrigPrice.Width + 2
            cmbOrderFor.Top = quavotraTrigPrice.Top - 1

            cmbOrderFor.Width = 60

            If m_bIsALIASWindow And GlobalParam.UserRole = UserRole.SupperUser Then
                Me.Width = 735
                lblAliasCode.Visible = True
                lblAliasCode.ForeColor = Color.Black
                quavotraAliasCode.Visible = True
            End If

            ' A dealer placing a new order may choose between pro and client. The width becomes
            ' 643.
            If (GlobalParam.UserRole = UserRole.Dealer And RequestType = 0) Then
                cmbProCli.Enabled = True
                Me.Width = 643
            End If

            ' Client users trade only their own code, so the client code box and its label are
            ' hidden for them.
            With quavotraClientCode
                .Text = g_ClientCode
                .Visible = Not (GlobalParam.UserRole = UserRole.Client)
                lblClientCode.Visible = Not (GlobalParam.UserRole = UserRole.Client)
            End With
            quavotraTotalQty.Focus()

            ' Uses the first letter of the exchange combo text and the numeric scrip code. A blank
            ' or non-numeric code makes Convert.ToInt32 throw, which skips the rest of Load and
            ' goes to the log.
            CheckForSlicing(Exchange.Substring(0, 1), ExchType, Convert.ToInt32(quavotraCode.Text), SliceEnable, Qtylimit, Nothing)
            ' Products "S" and "C" have no margin panel. It is hidden and the window is cut to 170
            ' pixels high.
            If m_sOrderFor = "S" Or m_sOrderFor = "C" Then
                TableLayoutPanel1.Visible = False
                lblrefresh.Visible = False

                lblavailablemargin.Visible = False
                lblAvailM.Visible = False
                lblrequiredMargin.Visible = False
                lblRequiredM.Visible = False
                btnrefreshMargin.Visible = False
                Me.Height = 170


            End If

            ' "D" selects Delivery here only when isMTF is set. "D" without MTF also ends at
            ' Delivery through the Else branch.
            If m_sOrderFor = "D" And isMTF = True Then
                cmbOrderFor.SelectedIndex = 1

            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0

            ElseIf (m_sOrderFor = "M" Or m_sOrderFor = "P") And Not m_bBuySell And g_IsFromNetSquareoff Then
                cmbOrderFor.SelectedIndex = 3
                cmbOrderFor.Enabled = False
            ElseIf (m_sOrderFor = "M" Or m_sOrderFor = "P") And (m_PMCRequestType = 1 Or m_PMCRequestType = 2) Then
                cmbOrderFor.SelectedIndex = 3
                cmbOrderFor.SelectedItem = "Paylater"
                cmbOrderFor.Text = "Paylater"
                cmbOrderFor.Enabled = False
                chkMTF.Visible = True
                chkMTF.Checked = True
                chkMTF.Enabled = False

            Else
                cmbOrderFor.SelectedIndex = 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fallback used by submit when cmbOrderFor is Nothing. It builds a combo with the three fixed
    ''' items but does not add it to the form.
    ''' </summary>
    Private Sub CreateOrderForCombo()
        Try
            If Not cmbOrderFor Is Nothing Then
                Exit Sub
            End If
            cmbOrderFor = New System.Windows.Forms.ComboBox
            cmbOrderFor.Items.Add("Intraday")
            cmbOrderFor.Items.Add("Delivery")
            cmbOrderFor.Items.Add("VTD")

            ' Delivery shows MTF and Intraday hides it. Every other code falls to Delivery with
            ' MTF hidden.
            If m_sOrderFor = "D" Then
                cmbOrderFor.SelectedIndex = 1
                chkMTF.Visible = True
            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0
                chkMTF.Visible = False
            ElseIf (m_sOrderFor = "M" Or m_sOrderFor = "P") And (m_PMCRequestType = 1 Or m_PMCRequestType = 2) Then
                cmbOrderFor.SelectedIndex = 3
                cmbOrderFor.Text = "Paylater"
                cmbOrderFor.SelectedItem = "Paylater"
                cmbOrderFor.Enabled = False
                chkMTF.Visible = True
                chkMTF.Checked = True
                chkMTF.Enabled = False

            Else
                cmbOrderFor.SelectedIndex = 1
                chkMTF.Visible = False
            End If

            Exit Sub
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 1 (SL) is the only type with a trigger price. Changing the type always resets the
    ''' trigger to 0.00.
    ''' </summary>
    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderOdin", "cmbOrderType_SelectedIndexChanged", cmbOrderType.SelectedItem)
            quavotraTrigPrice.Text = Format(0, "#0.00")

            lblTrigPrice.Enabled = (cmbOrderType.SelectedIndex = 1)
            quavotraTrigPrice.Enabled = (cmbOrderType.SelectedIndex = 1)

            ' On N and B, the type at index 0 offers DAY and IOC. Any other type offers only DAY.
            ' The first entry is selected, so validity always falls back to DAY here.
            If m_Exch = "N" Or m_Exch = "B" Then
                If cmbOrderType.SelectedIndex = 0 Then
                    quavotraTrigPrice.Text = Format(0, "#0.00")
                    cmbValidity.Items.Clear()
                    If cmbOrderFor.SelectedIndex = 0 Then       'Intraday
                        cmbValidity.Items.Add("DAY")
                        cmbValidity.Items.Add("IOC")
                        cmbValidity.SelectedIndex = 0
                    Else
                        cmbValidity.Items.Add("DAY")
                        cmbValidity.Items.Add("IOC")
                        cmbValidity.SelectedIndex = 0
                    End If
                Else
                    cmbValidity.Items.Clear()
                    If cmbOrderFor.SelectedIndex = 0 Then       'Intraday
                        cmbValidity.Items.Add("DAY")
                        cmbValidity.SelectedIndex = 0
                    Else
                        cmbValidity.Items.Add("DAY")
                        cmbValidity.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the current text when a numeric box gets focus, so that typing replaces it. The
    ''' length comes from the trimmed text.
    ''' </summary>
    Private Sub quavotraAucNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraCode.GotFocus, _
    quavotraPrice.GotFocus, quavotraTotalQty.GotFocus, quavotraSymbol.GotFocus, quavotraClientCode.GotFocus, _
    quavotraSeries.GotFocus, quavotraDisqty.GotFocus, quavotraTrigPrice.GotFocus

        Try
            Dim quavotra As QUAVOTRA = DirectCast(sender, QUAVOTRA)
            quavotra.SelectionStart = 0
            quavotra.SelectionLength = Trim$(quavotra.Text).Length
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' IOC (index 1) has no disclosed quantity, so the box is disabled. Any change of validity
    ''' resets disclosed quantity to 0 and puts the VTD date back to today, disabled.
    ''' </summary>
    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbValidity.SelectedIndexChanged
        Try
            UserActionLog("frmOrderOdin", "cmbValidity_SelectedIndexChanged", cmbValidity.SelectedItem)
            quavotraDisqty.Enabled = Not (cmbValidity.SelectedIndex = 1)
            quavotraDisqty.Text = 0
            lblValidityUpToEQ.Enabled = False
            dtValidUpToEQ.Enabled = False
            dtValidUpToEQ.Value = GetDate()

            pcbVtdInfo.Visible = False
            dtValidUpToEQ.Left = cmbValidity.Left + 48
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the form into a CashorderDetails used by submit, duplicate and slice checks, the V2
    ''' send and the local save. If an exception is logged, the function ends without a value, so
    ''' the caller receives the type's default.
    ''' </summary>
    Private Function getorderCash() As Custom.CashorderDetails
        Try
            Dim order As New Custom.CashorderDetails

            order.sClientCode = quavotraClientCode.Text.Trim
            order.iRequestType = m_RequestType
            order.sBuySell = IIf(m_bBuySell, "BUY", "SELL")
            order.sScripName = quavotraSymbol.Text.Trim
            order.lQty = TextToDouble(quavotraTotalQty.Text)
            order.dOldOrderNumber = m_OldOrderNumber
            order.lOldOrderVolume = m_OldOrderVolume
            order.lOldTradedQty = m_OldTradedQty
            order.dExchOrderTime = m_ExchOrderTime
            order.sExch = m_Exch
            order.sSeries = quavotraSeries.Text.Trim
            order.lDisQty = quavotraDisqty.Text.Trim
            ' A price of 0 means a market order, and the rate then falls back to m_CurrentRate.
            ' For example, price 0 with CurrentRate 512.35 gives bAtMarket True and dCurrentRate
            ' 512.35.
            order.bAtMarket = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)
            order.dCurrentRate = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
            order.dTriggerRate = TextToDouble(quavotraTrigPrice.Text.Trim)
            order.bIOC = IIf(cmbValidity.Text = "IOC", True, False)
            order.bGTC = IIf(cmbOrderFor.Text = "VTD", True, False)
            order.bStopLoss = IIf(cmbOrderType.Text = "SL", True, False)
            order.iScripCode = CInt(quavotraCode.Text)
            order.AfterHours = m_AfterHours
            order.LocalOrderID = 0
            order.IsBulkUpload = False
            order.IsDuplicateOrder = False
            order.bProCli = IIf(cmbProCli.SelectedIndex = 0, False, True)
            order.lTerminalID = m_lTerminalID
            ' The first letter decides the code: VTD, Paylater and any "M" text map to "D", while
            ' Intraday gives "I" and Delivery gives "D". An empty combo text leaves sOrderFor
            ' unset.
            If cmbOrderFor.Text <> "" Then
                order.sOrderFor = IIf(cmbOrderFor.Text.Substring(0, 1) = "V" Or cmbOrderFor.Text.Substring(0, 1) = "M" Or cmbOrderFor.Text.Substring(0, 1) = "P", "D", cmbOrderFor.Text.Substring(0, 1))
            End If

            ' Flags a product change against the order being modified. For example, an original
            ' "I" now set to Delivery gives True.
            order.bHasOrderTypeChange = IIf(order.sOrderFor <> m_sOrderFor, True, False)
            order.p_sALIASCode = quavotraAliasCode.Text.Trim
            order.SLTriggered = m_bSLTriggered
            order.sUniqueOrderID = ""
            order.p_dtOrderValidUpTo = dtValidUpToEQ.Value
            order.qtylimit = Qtylimit
            order.sliceEnable = SliceEnable
            order.orderinprogress = m_OrderInProgress
            order.realrate = m_CurrentRate
            order.oldbrokerorderid = m_OldBrokerOrderID
            ' A blank trail box gives 0. Other non-numeric text makes CDbl throw, which sends the
            ' snapshot to the catch.
            order.Trail = If(QuavotraTrail.Text.Trim = "", 0.0, CDbl(QuavotraTrail.Text.Trim))
            ' Validity is IOC or Day, with a Day order valid up to today. VTD then overrides both
            ' to GTD with the picker's date.
            If cmbValidity.SelectedItem = "IOC" Then
                order.sOrdValidity = Custom.OrderValidity.IOC
            Else
                order.sOrdValidity = Custom.OrderValidity.Day
                order.p_dtOrderValidUpTo = GetDate()
            End If

            If cmbOrderFor.SelectedItem = "VTD" Then
                order.sOrdValidity = Custom.OrderValidity.GTD
                order.p_dtOrderValidUpTo = dtValidUpToEQ.Value
            End If
            order.Mtfflag = m_MTFFlag
            Return order
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' The request type set by the caller decides whether the flow places, modifies or cancels.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        'Submit button will place/modify/cancel order depending on the Request type
        'specified by calling form. Request type is specified by RequestType property.
        Dim intCounter As Short = 0

        Dim dtValidUpTo As Date

        ' The confirmation dialog is created up front and disposed in Finally on every path.
        Dim fNewOrder As New frmConfirmation

        m_IsTradeToTrade = ""

        Dim lLocalOrderID As Long
        Dim bIsDuplicateOrder As Boolean
        Dim sUniqueID As String = ""
        Dim ValidationMsg As String = ""

        Dim strOrderFor As String = ""
        Try
            Dim order As New Custom.CashorderDetails
            Dim sBuySell As String = IIf(m_bBuySell, "BUY", "SELL")
            ' The snapshot is taken before any check. Later steps read both the snapshot and the
            ' live controls.
            order = getorderCash()

            ' Choosing Paylater when PMCRequestType is 0 requires checkISMTF to return something
            ' other than "N". Otherwise the PayLaterMTF dialog opens and submit stops.
            If m_PMCRequestType = 0 Then
                If cmbOrderFor.SelectedIndex = 3 Then


                    If checkISMTF() = "N" Then
                        Dim OI As New PayLaterMTF
                        OI.ShowDialog()
                        Exit Sub

                    End If


                End If

            End If

            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            ' S and C products keep their code. Everything else starts as "D" and is replaced from
            ' the combo once validation passes.
            strOrderFor = IIf(OrderFor = "S" Or OrderFor = "C", OrderFor, "D")

            UserActionLog("frmOrderOdin", "btnSubmit_Click", g_OrderRequestCode + " " + order.sScripName + " " + quavotraClientCode.Text)
            m_OrderInProgress = True
            Dim o As OrderSender = New OrderSender()
            ' Stops only when the condition check fails and also supplies a message. A failure
            ' with an empty message lets submit continue.
            If (o.IsValidCondition(quavotraClientCode.Text, order.sExch, "C", order.dOldOrderNumber, quavotraClientCode, order.iRequestType, ValidationMsg) = False _
                 AndAlso ValidationMsg <> "") Then
                MsgBox(ValidationMsg, vbExclamation, "Required fields for the order")
                Exit Sub
            End If

            ' IsValidOrder can return True while ValidationMsg already holds text, such as an
            ' unknown scrip, so the message is checked again after the limit rule.
            If IsValidOrder(order.iRequestType, ValidationMsg) Then
                intCounter = intCounter + 1

                ' When the limit rule fails, the form closes and nothing is sent.
                If Not IsValidLimitRule(TextToDouble(order.lQty), IIf(TextToDouble(order.dCurrentRate) = 0, m_CurrentRate, TextToDouble(order.dCurrentRate))) Then
                    Me.Close()
                    Exit Sub
                End If
                If ValidationMsg <> "" Then     'there are validation errors
                    MsgBox(ValidationMsg, vbExclamation, "Required fields for the order")
                    Exit Sub
                End If

                ' Disabled to block a second click while the order is processed. It is re-enabled
                ' after the Try block, or directly when the slicing prompt is cancelled.
                btnSubmit.Enabled = False
                intCounter = intCounter + 1
                If cmbOrderFor Is Nothing Then
                    CreateOrderForCombo()
                End If
                If strOrderFor <> "S" And strOrderFor <> "C" Then
                    ' VTD becomes "D" and every other item uses its first letter, so Paylater
                    ' yields "P" here. getorderCash maps it to "D" instead.
                    strOrderFor = IIf(cmbOrderFor.Text.Substring(0, 1) = "V", "D", cmbOrderFor.Text.Substring(0, 1))
                End If

                intCounter = intCounter + 1
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                intCounter = intCounter + 1
                ' Lets pending UI messages run before the longer work that follows.
                Application.DoEvents()
                fNewOrder.BuySell = IIf(m_bBuySell, "B", "S")
                fNewOrder.Exchtype = "Cash"
                fNewOrder.Product = strOrderFor

                If GlobalParam.UserRole <> UserRole.Client Then
                    ' For staff roles, the global client code follows the typed code. The
                    ' duplicate check, order warnings and modify calls read that global value.
                    g_ClientCode = quavotraClientCode.Text.Trim
                End If

                intCounter = intCounter + 1
                '********Start Before Placing Or Modifing Order Check it is doublecliked ******************
                bIsDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, order.iScripCode, fNewOrder.BuySell, TextToDouble(order.lQty), (TextToDouble(order.dCurrentRate) = 0), TextToDouble(order.dCurrentRate), g_ClientCode, order.iRequestType)
                If bIsDuplicateOrder Then
                    fNewOrder.IsDuplicateOrder = True
                Else
                    fNewOrder.IsDuplicateOrder = False
                End If
                intCounter = intCounter + 1
                '********End Before Placing Or Modifing Order Check it is doublecliked ******************
                If order.iRequestType = Module1.RequestType.Place Or order.iRequestType = Module1.RequestType.Modify Then
                    Dim strOrdWarningRegNo As DataSet
                    strOrdWarningRegNo = WebSerMethod.GetOrderWarning(g_ClientCode, order.sExch, "C", order.iScripCode)
                    DisplayOrderWarning(strOrdWarningRegNo, order.sScripName)
                End If
                Dim qtysingle As Long = order.lQty
                ' With slicing on, a quantity above Qtylimit needs confirmation. For example, with
                ' a limit of 5000, a 12000 order prompts, and Cancel re-enables Submit and stops.
                If SliceEnable = True Then
                    If qtysingle > Qtylimit Then
                        If MessageBox.Show(Me, "Order quantity is greater than single order quantity specified by exchange. Hence order will be divided in multiple orders. Please refer FAQ. Do you want to continue your order?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then
                            btnSubmit.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If

                ' The confirmation text uses the exchange's first letter, segment "C" and the
                ' product from strOrderFor. At market, the displayed rate falls back to
                ' m_CurrentRate.
                fNewOrder.txtMessage.Text = OrderConfirmationMessage(order.sExch.Substring(0, 1) _
                , "C", sBuySell, order.iScripCode, order.sScripName, _
                order.lQty, TextToDouble(order.dCurrentRate), TextToDouble(order.dTriggerRate), _
                (TextToDouble(order.dCurrentRate) = 0), order.lOldTradedQty, _
                IIf(TextToDouble(order.dCurrentRate) = 0, m_CurrentRate, TextToDouble(order.dCurrentRate)), strOrderFor)

                Application.DoEvents()
                intCounter = intCounter + 1
                ' Anything but OK skips sending, and the form still closes after the If block.
                If fNewOrder.ShowDialog = DialogResult.OK Then

                    If bIsDuplicateOrder Then
                        ' A duplicate needs a second Yes, with No as the default button. No closes
                        ' the form without sending.
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Trade Station") = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ' Validity is recomputed with the same rules as getorderCash. dtValidUpTo only
                    ' feeds the modify and cancel save.
                    Dim strOrderValidity As Custom.OrderValidity
                    If cmbValidity.SelectedItem = "IOC" Then
                        strOrderValidity = Custom.OrderValidity.IOC
                    Else
                        strOrderValidity = Custom.OrderValidity.Day
                        dtValidUpTo = GetDate()
                    End If
                    If cmbOrderFor.SelectedItem = "VTD" Then
                        strOrderValidity = Custom.OrderValidity.GTD
                        dtValidUpTo = dtValidUpToEQ.Value
                    End If
                    ' With slicing on, a cancel and any quantity within the limit take the normal
                    ' single-order path at GORT. A larger place or modify is handed to SlicingCash
                    ' on a background thread, with the snapshot as its argument.
                    If SliceEnable Then
                        If order.iRequestType = Module1.RequestType.Cancel Then
                            GoTo GORT
                        End If
                        If qtysingle > Qtylimit Then
                            Dim objslicing As New SlicingCash
                            Dim th As New System.Threading.Thread(AddressOf objslicing.getorderDetailsslicing)
                            th.Start(order)
                        Else
                            GoTo GORT
                        End If
                    ElseIf Not SliceEnable Then


GORT:
                        If (m_OrderInProgress) Then
                            ' Each single order takes the next local ID. The unique ID is the
                            ' request code, ten digits of day, hour, minute, second and
                            ' hundredths, then that ID.
                            GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                            lLocalOrderID = GlobalParam.MxLocalOrderID
                            sUniqueID = g_OrderRequestCode.Trim + Format(GetDate, "ddHHmmssff") + CStr(GlobalParam.MxLocalOrderID)
                            ' A new order is saved locally with status "P" before SendOrder runs.
                            ' Modify and cancel go through ModifyOrCancelOrder instead.
                            If order.iRequestType = Module1.RequestType.Place Then
                                'Place=0, modify=1, cancel=2
                                SavePlaceOrdernew(lLocalOrderID, order.bAtMarket, order.bStopLoss, order.iScripCode, "P", order.sScripName, sBuySell, order.lQty, order.dCurrentRate, order.dTriggerRate, "C", order.lDisQty, order.sExch, order.bProCli, order.sOrderFor, sUniqueID, strOrderValidity, (order.p_dtOrderValidUpTo), CStr(0), 0, 0, 0, 0, order.Mtfflag)
                            Else
                                If order.iRequestType = Module1.RequestType.Modify Then
                                    ' Modifying an SL order on "N" clears the SLTriggered flag
                                    ' before the modify is saved and sent.
                                    If order.sExch = "N" And cmbOrderType.Text = "SL" Then
                                        SLTriggered = False
                                    End If
                                End If
                                ModifyOrCancelOrder(lLocalOrderID, IIf(order.iRequestType = Module1.RequestType.Modify, "M", "C"), order.sOrderFor, sUniqueID, g_ClientCode, strOrderValidity, dtValidUpTo, order.lQty, order.lDisQty, order)
                            End If

                            ' Every request except a cancel sets OnlySingleOrder before the send.
                            If order.iRequestType <> Module1.RequestType.Cancel Then
                                WebSerMethod.OnlySingleOrder = True
                            Else
                                WebSerMethod.OnlySingleOrder = False
                            End If

                            SendOrder(lLocalOrderID, bIsDuplicateOrder, sUniqueID, order.lQty, order.lDisQty, sBuySell, order)
                        End If
                    End If
                    ' After a confirmed submit, the alias code is recorded for alias windows. For
                    ' super users, the client is added to their list and the manager mapping is
                    ' refreshed.
                    If m_bIsALIASWindow = True Then AddALIASCode(quavotraAliasCode.Text)
                    If GlobalParam.UserRole = UserRole.SupperUser Then
                        If Not AddClientInSupper(quavotraClientCode.Text.Trim) Then
                            quavotraClientCode.Refresh()
                        End If
                        frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If
                    Me.DialogResult = DialogResult.OK
                End If
                'And close window
                Me.Close()
            Else
                If ValidationMsg <> "" Then     'there are validation errors
                    MsgBox(ValidationMsg, vbExclamation, "Required fields for the order")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' intCounter records how many steps were reached, so the log shows where the exception
            ' happened.
            ErrorLog(ex.StackTrace, ex.ToString + " .... " + CStr(intCounter))
        Finally
            ' Runs on every exit from the Try, including the Exit Sub paths, so the in-progress
            ' flag is always lowered and the dialog disposed.
            m_OrderInProgress = False
            fNewOrder.Dispose()
        End Try
        btnSubmit.Enabled = True
    End Sub
    ''' <summary>
    ''' Results come back through the ByRef arguments. The disclosed share is kept as a percentage
    ''' of the full quantity and applied to one slice. For example, Qty 10000 with DQ 2000 is 20%,
    ''' and a Qtylimit of 5000 gives QtySlice 5000 and DQSlice 1000. A Qtylimit of 0 keeps the whole
    ''' quantity.
    ''' </summary>
    Private Function GetQtySlice(ByVal Qty As Long, ByVal DisClosedQty As Long, ByRef QtySlice As Long, ByRef DQSlice As Long)
        Try
            Dim dDisclosedQty As Decimal
            ' A Qty of 0 makes this quotient non-finite, and the Decimal conversion then throws,
            ' which is logged.
            dDisclosedQty = (DisClosedQty / Qty) * 100

            QtySlice = IIf(Qty > Qtylimit, IIf(Qtylimit = 0, Qty, Qtylimit), Qty)
            DQSlice = QtySlice * (dDisclosedQty / 100)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Sub frmOrderOdin_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Stores the new position so that later order windows can open at the same place.
            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            UserActionLog("frmOrderOdin", "btnClear_Click", g_OrderRequestCode & " " & quavotraSymbol.Text & " " & quavotraClientCode.Text)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraTotalQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraTotalQty.TextChanged
        Try
            UserActionLog("frmOrderOdin", "quavotraTotalQty_TextChanged", quavotraTotalQty.Text)
            ' Quantities are whole numbers. Any decimal point triggers a message and resets the
            ' box to 0.
            If quavotraTotalQty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity ", vbInformation, "Trade Station")
                quavotraTotalQty.Text = 0
                quavotraTotalQty.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisqty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisqty.TextChanged
        Try
            UserActionLog("frmOrderOdin", "quavotraDisqty_TextChanged", quavotraDisqty.Text)
            ' The disclosed quantity is also whole, so it gets the same decimal-point rejection.
            If quavotraDisqty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity ", vbInformation, "Trade Station")
                quavotraDisqty.Text = 0
                quavotraDisqty.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the button caption and enables or disables controls for the request type. Scrip,
    ''' exchange, series and pro/cli always stay locked here.
    ''' </summary>
    Private Sub ControlStatus()
        Try

            Dim lInd As Short = m_RequestType
            Dim RequestType As String() = {"Place", "Modify", "Cancel"}
            ' A fully executed order being modified by a super user or dealer is treated like a
            ' cancel for the locks. The caption still reads "Modify" because it uses
            ' m_RequestType.
            If m_bIsFullyExecuted And lInd = 1 And (GlobalParam.UserRole = UserRole.SupperUser Or GlobalParam.UserRole = UserRole.Dealer) Then lInd = 2

            btnSubmit.Text = RequestType(m_RequestType)
            Dim bIsPlaceOrder As Boolean = IIf(m_RequestType = 0, True, False)

            quavotraCode.Enabled = False
            quavotraSymbol.Enabled = False
            cmbExchange.Enabled = False
            quavotraSeries.Enabled = False
            cmbProCli.Enabled = False

            quavotraDisqty.Enabled = Not (lInd = 2)
            cmbValidity.Enabled = Not (lInd = 2)

            ' Square-off of an "M" or "P" position keeps Order For locked. An MTF order with
            ' PMCRequestType 1 or 2 is also locked, and otherwise it is locked only in the
            ' cancel-like state.
            If g_IsFromNetSquareoff And (m_sOrderFor = "M" Or m_sOrderFor = "P") Then
                cmbOrderFor.Enabled = False
            Else
                cmbOrderFor.Enabled = IIf(isMTF = True And (m_PMCRequestType = 1 Or m_PMCRequestType = 2), False, Not (lInd = 2))

            End If
            cmbOrderType.Enabled = Not (lInd = 2)
            quavotraTotalQty.Enabled = Not (lInd = 2)
            quavotraPrice.Enabled = Not (lInd = 2)
            dtValidUpToEQ.Enabled = Not (lInd = 2)

            ' The client code can be edited only when placing a new order, and never by the Client
            ' role.
            quavotraClientCode.Enabled = IIf(GlobalParam.UserRole = UserRole.Client, False, bIsPlaceOrder)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds CR-LF-terminated messages to ValidationMsg. It returns False only when the price or
    ''' quantity check fails or an exception is logged. Earlier messages still return True, so the
    ''' caller must inspect ValidationMsg.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer, ByRef ValidationMsg As String) As Boolean
        Dim p_iTickSize As Short
        Dim sSQLCriteria As String = ""
        Dim p_iMktLot As Integer = 1

        If Trim(quavotraSymbol.Text) = "" Then
            ValidationMsg = ValidationMsg & "Scrip cannot be blank" + Chr(13) + Chr(10)
        End If
        If TextToDouble(quavotraCode.Text.Trim) = 0 Then
            ValidationMsg = ValidationMsg & "Scrip code can not be blank" + Chr(13) + Chr(10)
        End If

        Try
            ' Single quotes in the symbol are doubled so that the row filter still parses. The
            ' lookup needs name, exchange, cash type and scrip code to match.
            sSQLCriteria = "Name='" & Trim(quavotraSymbol.Text).Replace("'", "''") & "' AND Exch='" & m_Exch & "' And ExchType = 'C' "
            sSQLCriteria = sSQLCriteria & " AND ScripCode ='" & quavotraCode.Text & "'"
            Dim dr() As DataRow = GetDataRow(g_DSScripMaster, sSQLCriteria, "")
            If dr.GetUpperBound(0) >= 0 Then
                ' Fills m_ExchType and m_IsTradeToTrade for the later quantity check and send. Lot
                ' size defaults to 1 when no row matches.
                m_ExchType = dr(0)("ExchType")

                'Earlier we are reading TradetoTrade from Exchange but now it comes 
                'from ScripMaster DataSet
                m_IsTradeToTrade = dr(0)("TradeforTrade").ToString.ToUpper
                p_iMktLot = dr(0)("mktLot")

                ' If the TickSize column cannot be read, exchange "N" uses 5 and every other
                ' exchange uses 1. With no matching row, the tick size passed on stays 0.
                Try
                    p_iTickSize = dr(0)("TickSize")
                Catch ex As Exception
                    If dr(0)("Exch") = "N" Then
                        p_iTickSize = 5
                    Else
                        p_iTickSize = 1
                    End If
                End Try
            Else
                ValidationMsg = ValidationMsg & "This is not a valid Symbol Name" + Chr(13) + Chr(10)
            End If
            If cmbOrderFor.Text = "VTD" Then
                ' Moves focus off the date picker before its value is compared. A VTD date before
                ' today is rejected.
                If dtValidUpToEQ.ContainsFocus Then
                    btnSubmit.Focus()
                End If
                If dtValidUpToEQ.Value.Date < GetDate.Date Then
                    ValidationMsg = ValidationMsg + "VTD date cannot be less than today's date" + Chr(13) + Chr(10)
                End If
            End If
            If Not ValidEquityPrice(p_iTickSize, ValidationMsg) Then
                IsValidOrder = False
                Exit Function
            End If

            If Not ValidationOnQty(iRequestType, p_iMktLot, ValidationMsg) Then
                IsValidOrder = False
                Exit Function
            End If
            IsValidOrder = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            IsValidOrder = False
        End Try
    End Function

    Private Function ValidEquityPrice(ByVal p_iTickSize As Short, ByRef ValidationMsg As String) As Boolean
        Try
            ' Any price above 0 is a limit order. The side is 0 for buy and 1 for sell, and the
            ' exchange is the first letter of the combo text.
            Dim p_bLimit As Boolean = IIf(TextToDouble(quavotraPrice.Text.Trim) > 0, True, False)
            Dim p_bSL As Boolean = IIf(cmbOrderType.Text = "SL", True, False)
            Dim p_iBuySell As Short = IIf(m_bBuySell, 0, 1)
            Dim p_bIOC As Boolean = IIf(cmbValidity.Text = "IOC", True, False)

            Dim o As OrderSender = New OrderSender()
            If (Not o.ValidationOnPrice(quavotraPrice, quavotraTrigPrice, p_bLimit, p_bSL, p_iBuySell, p_bIOC, cmbExchange.Text.Substring(0, 1), CLng(quavotraCode.Text), p_iTickSize, ValidationMsg, "C"c)) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer, ByRef ValidationMsg As String) As Boolean
        Try
            Dim o As OrderSender = New OrderSender()
            ' -1 means the quantities passed. 0, 2 and 1 focus the client code, disclosed quantity
            ' and total quantity boxes respectively. Any other value fails without moving focus.
            Dim nRes As Integer = o.ValidationOnQty(iRequestType, LotSize, cmbValidity.Text, TextToDouble(quavotraTotalQty.Text), TextToDouble(quavotraDisqty.Text), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, m_Exch, m_ExchType, ValidationMsg, m_Category)
            If nRes = -1 Then
                Return True
            ElseIf nRes = 0 Then
                quavotraClientCode.Focus()
            ElseIf nRes = 2 Then
                quavotraDisqty.Focus()
            ElseIf nRes = 1 Then
                quavotraTotalQty.Focus()
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the modify or cancel locally with status OrdStatusSent25p and returns whether the save
    ''' ran without an exception. The saved quantity adds the traded part back. For example, 300 new
    ''' and 200 traded saves 500.
    ''' </summary>
    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sOrderFor As String, ByVal UniqueOrderID As String, _
                            ByVal p_sClientCode As String, ByVal OrdValidity As Custom.OrderValidity, ByVal dtValidUpto As Date, ByVal Qty As Long, ByVal DisQty As Long, ByVal order As Custom.CashorderDetails) As Boolean
        Try
            ' A blank trail box gives 0; CDbl throws on other non-numeric text. The exception makes this
            ' return False.
            SaveModifyOrCancelOrder(LocalOrderID, ReqType, Qty + order.lOldTradedQty, DisQty, TextToDouble(quavotraPrice.Text), _
                    IIf(order.bAtMarket, "Y", "N"), IIf(order.bStopLoss, "Y", "N"), order.dTriggerRate, OrdStatusSent25p, order.dOldOrderNumber, m_OldBrokerOrderID, order.sOrderFor, UniqueOrderID, OrdValidity, dtValidUpto, p_sClientCode, "", 0, 0, 0, If(QuavotraTrail.Text.Trim = "", 0.0, CDbl(QuavotraTrail.Text)))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rereads most values from the controls rather than the snapshot, so it must run while the
    ''' form still shows the confirmed order. It returns False on an exception, on the
    ''' ModifySLProfitOrders path and when m_PreForExch is set, since nothing is assigned on those
    ''' paths.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String, ByVal Qty As Long, ByVal DisQty As Long, ByVal buysell As String, ByVal order As Custom.CashorderDetails) As Boolean
        Dim strOrderFor As String = "D"
        Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)
        Dim p_bSL As Boolean = IIf(cmbOrderType.Text = "SL", True, False)
        Dim p_bIOC As Boolean = IIf(cmbValidity.Text = "IOC", True, False)
        Dim p_bGTC As Boolean = IIf(cmbOrderFor.Text = "VTD", True, False)
        Dim p_dRate As Double = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
        Dim blnPreForExch As Boolean = False
        Try
            Dim p_sClientCode As String = ""
            If GlobalParam.UserRole <> UserRole.Client Then
                p_sClientCode = quavotraClientCode.Text
            Else
                p_sClientCode = g_ClientCode
            End If

            Dim bIsAliasCodeExist As Boolean = False
            If cmbProCli.SelectedIndex = 0 Then
                blnPreForExch = False
            Else
                blnPreForExch = True
            End If
            strOrderFor = IIf(cmbOrderFor.Text.Substring(0, 1) = "V", "D", cmbOrderFor.Text.Substring(0, 1))
            ' Set to True whenever the product code derived from the combo differs from the
            ' original order's.
            If strOrderFor <> m_sOrderFor Then bIsAliasCodeExist = True
            Dim Quantityvalue As Long
            ' The total quantity sent includes what has already traded. For example, 300 remaining
            ' plus 100 traded gives 400.
            Quantityvalue = Qty + m_OldTradedQty

            ' When PreForExch is True, nothing is sent.
            If Not m_PreForExch Then

                Dim o As OrderSender = New OrderSender()

                ' Bracket ("S") orders, and modify or cancel of "C" orders, go through
                ' ModifySLProfitOrders with the combined quantity.
                If OrderFor = "S" Or (OrderFor = "C" And m_RequestType <> 0) Then
                    o.ModifySLProfitOrders(p_sClientCode, m_RequestType, buysell, quavotraSymbol.Text, Quantityvalue, m_OldOrderNumber, _
                                           m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "C", quavotraSeries.Text, _
                                           DisQty, p_bAtMarket, p_dRate, TextToDouble(quavotraTrigPrice.Text), p_bIOC, p_bSL, _
                                           CInt(quavotraCode.Text), m_AfterHours, LocalOrderID, sUniqueOrderID, False, _
                                           bIsDuplicateOrder, blnPreForExch, m_lTerminalID, IIf(OrderFor = "S" Or OrderFor = "C", OrderFor, strOrderFor), bIsAliasCodeExist, _
                                           quavotraAliasCode.Text.Trim, m_bSLTriggered, TextToDouble(quavotraPrice.Text), 0, TextToDouble(quavotraTrigPrice.Text), 0, 0, TextToDouble(QuavotraTrail.Text))
                Else
                    ' Client users send the snapshot with the untouched Qty through the V2 call.
                    ' Other roles send the live controls with the combined quantity.
                    If GlobalParam.UserRole = UserRole.Client Then
                        SendOrder = o.CreateAndSend_CashOrderV2(order.sClientCode, order.iRequestType, buysell, order.sScripName, Qty, order.dOldOrderNumber, order.lOldOrderVolume, order.lOldTradedQty, order.dExchOrderTime, order.sExch, order.sSeries, DisQty, order.bAtMarket, order.dCurrentRate, TextToDouble(order.dTriggerRate), order.bIOC, order.bGTC, order.bStopLoss, order.iScripCode, order.AfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, IIf(order.sOrderFor = "S", "S", order.sOrderFor), order.bHasOrderTypeChange, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.p_dtOrderValidUpTo, order.Mtfflag)
                    Else
                        SendOrder = o.CreateAndSend_CashOrder(p_sClientCode, m_RequestType, buysell, quavotraSymbol.Text, Quantityvalue, m_OldOrderNumber, _
                                               m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, quavotraSeries.Text, _
                                               DisQty, p_bAtMarket, p_dRate, TextToDouble(quavotraTrigPrice.Text), p_bIOC, p_bGTC, p_bSL, _
                                               CInt(quavotraCode.Text), m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, blnPreForExch, m_lTerminalID, IIf(OrderFor = "S", "S", strOrderFor), bIsAliasCodeExist, _
                                               quavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID, dtValidUpToEQ.Value)
                    End If
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the title from side, request type and the after-hours flag. After hours uses fixed
    ''' phrases. Otherwise bracket text is inserted for "S" orders.
    ''' </summary>
    Sub HeaderText()
        Try
            If m_bBuySell And m_AfterHours = "Y" Then
                Me.Text = IIf(m_RequestType = 0, "Place Buy Order for after hour", IIf(m_RequestType = 1, "Modify Buy Order for after hour", "Cancel Buy Order for after hour"))
            ElseIf m_bBuySell And m_AfterHours = "N" Then
                Me.Text = IIf(m_RequestType = 0, "Place Buy ", IIf(m_RequestType = 1, "Modify Buy ", "Cancel Buy "))
                'Modify for Supper Bracket Order
                If m_sOrderFor = "S" Then
                    Me.Text = Me.Text + "Bracket Order"
                End If
                Me.Text = Me.Text + " Order"
            ElseIf Not m_bBuySell And m_AfterHours = "Y" Then
                Me.Text = IIf(m_RequestType = 0, "Place Sell Order for after hour", IIf(m_RequestType = 1, "Modify Sell Order for after hour", "Cancel Sell Order for after hour"))
            ElseIf Not m_bBuySell And m_AfterHours = "N" Then
                Me.Text = IIf(m_RequestType = 0, "Place Sell ", IIf(m_RequestType = 1, "Modify Sell ", "Cancel Sell "))
                'Modify for Supper Bracket Order
                If m_sOrderFor = "S" Then
                    Me.Text = Me.Text + "Bracket Order"
                End If
                Me.Text = Me.Text + " Order"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTotalQty_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTotalQty.OnKeyDownCheck
        Try
            ' The key code goes to ChangeQUAVOTRAValueForQty, which may change the quantity box
            ' from the keyboard.
            ChangeQUAVOTRAValueForQty(KeyCode, quavotraTotalQty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraPrice.OnKeyDownCheck
        Try
            ' The price helper also receives segment "C", the exchange, the scrip code and
            ' objOdinBuySell.Tick_Size. A non-numeric scrip code makes CInt throw, which is
            ' logged.
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraPrice, "C", m_Exch, CInt(quavotraCode.Text), objOdinBuySell.Tick_Size)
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
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraTrigPrice, "C", m_Exch, CInt(quavotraCode.Text), objOdinBuySell.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbProCli_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProCli.SelectedIndexChanged
        Try
            ' The Client role never switches between pro and client.
            If GlobalParam.UserRole = UserRole.Client Then Exit Sub
            ' Switching to client clears the code, which stays editable only for a new order.
            ' Switching to pro fills the proprietary ID and locks the box.
            If cmbProCli.SelectedIndex = 0 Then
                quavotraClientCode.Enabled = RequestType = 0
                quavotraClientCode.Text = ""
            Else
                quavotraClientCode.Text = g_PropriteryIDEQ
                quavotraClientCode.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pcbVtdInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbVtdInfo.Click

    End Sub

    Private Sub pcbVtdInfo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbVtdInfo.MouseHover
        Try
            ' Shows a hand cursor over the VTD info icon and restores the default cursor when the
            ' mouse leaves.
            Me.Cursor = Cursors.Hand
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pcbVtdInfo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcbVtdInfo.MouseLeave
        Try
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOC.Click
        Try
            ' A market order (price 0) is costed at m_CurrentRate. The rate goes into buyPrice for
            ' a buy and sellPrice for a sell, and the other side is 0.
            Dim rate As Double = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
            Dim req As New Custom.OtherChargesReq
            Dim res As New Custom.OtherChargesRes
            req.head.appName = "TTEXE"
            req.head.appVersion = My.Application.Info.Version.ToString
            req.head.osName = "WINDOWS"
            req.head.clientIP = GlobalParam.stLogin.LocalIP
            req.body.ClientCode = quavotraClientCode.Text
            req.body.segment = "Equity"
            req.body.product = "Cash"
            req.body.mode = cmbOrderFor.Text
            req.body.quantity = quavotraTotalQty.Text
            req.body.buyPrice = IIf(m_bBuySell = True, rate, 0)
            req.body.sellPrice = IIf(m_bBuySell = True, 0, rate)
            req.body.location = ""
            req.body.Plan = g_ClientPlan
            req.body.ScripCode = quavotraCode.Text
            req.body.Exchange = cmbExchange.Text
            ' A Nothing response or any status other than 200 is logged and nothing is shown.
            ' Otherwise the first data row fills an MDI child form that is not modal.
            res = Othercharges(req)
            If res Is Nothing Then
                UserActionLog("FrmOrderOdin", "FrmOrderOdin btnOC_Click()  Response nothing", "")
                Exit Sub
            End If

            If res.StatusCode <> 200 Then
                UserActionLog("FrmOrderOdin", "FrmOrderOdin btnOC_Click()  StatusCode<>0 " & res.StatusCode, res.data.Count)
                Exit Sub
            End If

            Dim ob = New frmOtherCharges With {
                .Turnover = res.data(0).Turnover,
                .Brokerage = res.data(0).Brokerage,
                .STT = res.data(0).STT,
                .ExhangeTrnxCharge = res.data(0).ExhangeTrnxCharge,
                .ClearingCharges = res.data(0).ClearingCharges,
                .StampDuty = res.data(0).StampDuty,
                .GST = res.data(0).GST,
                .SEBICharges = res.data(0).SEBICharges,
                .TotalCharges = res.data(0).TotalCharges,
                .MdiParent = frmMDI
            }

            ob.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub chkMTF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTF.CheckedChanged
        Try
            ' Ticking MTF while Delivery (index 1) is selected moves the selection to Paylater
            ' (index 3). Unticking always returns to Delivery. Both changes run the Order For
            ' handler.
            If chkMTF.CheckState = CheckState.Checked Then
                isMTF = True
                If Not cmbOrderFor Is Nothing Then
                    If cmbOrderFor.Items.Count > 0 Then
                        If cmbOrderFor.Text.Substring(0, 1) = "D" And cmbOrderFor.SelectedIndex = 1 Then
                            cmbOrderFor.SelectedIndex = 3
                        End If
                    End If
                End If
            Else
                isMTF = False
                If Not cmbOrderFor Is Nothing Then
                    If cmbOrderFor.Items.Count > 0 Then
                        cmbOrderFor.SelectedIndex = 1
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' For cash orders on B or N, adjusts validity, the MTF box and the VTD date for the chosen
    ''' product. For orders that are neither "S" nor "C" and not on "M", it then awaits a margin
    ''' estimate. The labels are set after the await, back on the form's thread.
    ''' </summary>
    Private Async Sub cmbOrderFor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderFor.SelectedIndexChanged
        Try
            If m_ExchType = "C" And (m_Exch = "B" Or m_Exch = "N") Then
                If m_Exch = "N" Or m_Exch = "B" Then
                    ' Delivery offers DAY, plus IOC when the order type is at index 0. When
                    ' PMCRequestType is 0, a buy outside square-off shows MTF unticked. When it is
                    ' 1, Paylater is removed.
                    If cmbOrderFor.SelectedIndex = 1 Then
                        cmbValidity.Items.Clear()
                        cmbValidity.Items.Add("DAY")
                        If cmbOrderType.SelectedIndex = 0 Then
                            cmbValidity.Items.Add("IOC")
                        End If
                        cmbValidity.SelectedIndex = 0

                        If m_PMCRequestType = 0 Then
                            If Not g_IsFromNetSquareoff Then
                                If m_bBuySell Then
                                    chkMTF.Visible = True
                                    chkMTF.Enabled = True
                                    chkMTF.Checked = False
                                End If
                            End If
                        ElseIf m_PMCRequestType = 1 Then
                            If cmbOrderFor.Items.Contains("Paylater") Then
                                cmbOrderFor.Items.Remove("Paylater")
                                chkMTF.Visible = False
                            End If
                        End If

                    ElseIf cmbOrderFor.SelectedIndex = 3 And Not g_IsFromNetSquareoff Then

                        chkMTF.Visible = True
                        chkMTF.Enabled = True
                        ' Ticking MTF runs its handler, which leaves the selection alone because
                        ' "Paylater" does not start with "D".
                        chkMTF.Checked = True
                        cmbOrderFor.Text = "Paylater"
                        cmbOrderFor.SelectedItem = "Paylater"
                        cmbOrderFor.SelectedValue = "Paylater"

                        If m_PMCRequestType = 0 Then
                            If checkISMTF() = "N" Then
                                Dim OI As New PayLaterMTF
                                OI.ShowDialog()

                            End If
                        End If

                    Else
                        ' Intraday, VTD and a square-off Paylater reset validity the same way and
                        ' hide MTF.
                        cmbValidity.Items.Clear()
                        cmbValidity.Items.Add("DAY")
                        If cmbOrderType.SelectedIndex = 0 Then
                            cmbValidity.Items.Add("IOC")
                        End If
                        cmbValidity.SelectedIndex = 0
                        dtValidUpToEQ.Enabled = False
                        chkMTF.Visible = False
                    End If
                End If
                ' VTD enables the date picker from today, moves it beside the info icon and locks
                ' validity. Every other product puts them back.
                If cmbOrderFor.Text.Trim = "VTD" Then
                    lblValidityUpToEQ.Enabled = True
                    dtValidUpToEQ.Enabled = True
                    dtValidUpToEQ.Value = GetDate()
                    pcbVtdInfo.Visible = True
                    dtValidUpToEQ.Left = pcbVtdInfo.Left + 35
                    cmbValidity.Enabled = False
                    chkMTF.Visible = False
                Else
                    lblValidityUpToEQ.Enabled = False
                    dtValidUpToEQ.Enabled = False
                    dtValidUpToEQ.Value = GetDate()
                    cmbValidity.Enabled = True
                    pcbVtdInfo.Visible = False
                    dtValidUpToEQ.Left = cmbValidity.Left + 48
                End If
            End If

            If m_sOrderFor <> "S" And m_sOrderFor <> "C" Then
                If Not m_Exch = "M" Then
                    Dim strOrderFor As String = "D"
                    Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)


                    ' The margin product is "I" for Intraday and "D" for everything else,
                    ' including Paylater.
                    If cmbOrderFor.Text.Substring(0, 1) = "D" Or cmbOrderFor.Text.Substring(0, 1) = "V" Then
                        strOrderFor = "D"
                    ElseIf cmbOrderFor.Text.Substring(0, 1) = "I" Then
                        strOrderFor = "I"
                    End If

                    ' A blank quantity makes CDbl throw, which is logged and leaves the labels
                    ' unchanged. A quantity of 0 zeroes both labels.
                    If CDbl(quavotraTotalQty.Text) <> 0 Then

                        Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                        OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                   IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                   CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                   m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                        If OutPut IsNot Nothing Then

                            lblRequiredM.Text = OutPut.body.ReqMargin

                            ' MTF and Intraday show AvlbMargin. Delivery without MTF shows
                            ' AvlbMarginCash.
                            If chkMTF.Checked = True Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "I" Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "D" Then
                                lblAvailM.Text = OutPut.body.AvlbMarginCash
                            End If

                        End If
                    ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0

                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Async Function quavotraClientCode_LostFocus(sender As Object, e As EventArgs) As Task Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            ' The manager mapping follows the client code on every focus loss, before any margin
            ' request.
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)

            If m_sOrderFor <> "S" And m_sOrderFor <> "C" Then
                If Not m_Exch = "M" Then
                    Dim strOrderFor As String = "D"
                    Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)


                    If cmbOrderFor.Text.Substring(0, 1) = "D" Or cmbOrderFor.Text.Substring(0, 1) = "V" Then
                        strOrderFor = "D"
                    ElseIf cmbOrderFor.Text.Substring(0, 1) = "I" Then
                        strOrderFor = "I"
                    End If
                    ' Staff roles need both a quantity and a client code for a margin request.
                    ' Otherwise both labels are zeroed.
                    If quavotraTotalQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then

                        If CDbl(quavotraTotalQty.Text) <> 0 Then

                            Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                            OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                       IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                       CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                       m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                            If OutPut IsNot Nothing Then

                                lblRequiredM.Text = OutPut.body.ReqMargin

                                If chkMTF.Checked = True Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "I" Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "D" Then
                                    lblAvailM.Text = OutPut.body.AvlbMarginCash
                                End If

                            End If
                        ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                            lblRequiredM.Text = 0
                            lblAvailM.Text = 0
                        End If

                    Else

                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Async Function quavotraPrice_LostFocus(sender As Object, e As EventArgs) As Task Handles quavotraPrice.LostFocus
        Try


            Dim strOrderFor As String = "D"
            If m_sOrderFor <> "S" And m_sOrderFor <> "C" Then
                If Not m_Exch = "M" Then
                    Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)


                    If cmbOrderFor.Text.Substring(0, 1) = "D" Or cmbOrderFor.Text.Substring(0, 1) = "V" Then
                        strOrderFor = "D"
                    ElseIf cmbOrderFor.Text.Substring(0, 1) = "I" Then
                        strOrderFor = "I"
                    End If
                    ' Client users need only a quantity. Staff roles also need a client code, and
                    ' anything else zeroes the labels.
                    If quavotraTotalQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then

                        If CDbl(quavotraTotalQty.Text) <> 0 Then

                            Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                            OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                       IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                       CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                       m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                            If OutPut IsNot Nothing Then

                                lblRequiredM.Text = OutPut.body.ReqMargin

                                If chkMTF.Checked = True Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "I" Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "D" Then
                                    lblAvailM.Text = OutPut.body.AvlbMarginCash
                                End If

                            End If
                        ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                            lblRequiredM.Text = 0
                            lblAvailM.Text = 0

                        End If
                    ElseIf quavotraTotalQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then


                        If CDbl(quavotraTotalQty.Text) <> 0 Then

                            Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                            OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                       IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                       CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                       m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                            If OutPut IsNot Nothing Then

                                lblRequiredM.Text = OutPut.body.ReqMargin

                                If chkMTF.Checked = True Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "I" Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "D" Then
                                    lblAvailM.Text = OutPut.body.AvlbMarginCash
                                End If

                            End If
                        ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                            lblRequiredM.Text = 0
                            lblAvailM.Text = 0

                        End If
                    Else

                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Private Async Function quavotraTotalQty_LostFocus(sender As Object, e As EventArgs) As Task Handles quavotraTotalQty.LostFocus
        Try

            ' The product is worked out before the S/C check. Unlike the other margin handlers,
            ' the "M" exchange is not excluded here.
            Dim strOrderFor As String = "D"
            Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)


            If cmbOrderFor.Text.Substring(0, 1) = "D" Or cmbOrderFor.Text.Substring(0, 1) = "V" Then
                strOrderFor = "D"
            ElseIf cmbOrderFor.Text.Substring(0, 1) = "I" Then
                strOrderFor = "I"
            End If
            If m_sOrderFor <> "S" And m_sOrderFor <> "C" Then
                ' Uses the same role rules as the price handler. Margin is skipped for "S" and "C"
                ' products.
                If quavotraTotalQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then


                    If CDbl(quavotraTotalQty.Text) <> 0 Then

                        Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                        OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                   IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                   CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                   m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                        If OutPut IsNot Nothing Then

                            lblRequiredM.Text = OutPut.body.ReqMargin

                            If chkMTF.Checked = True Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "I" Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "D" Then
                                lblAvailM.Text = OutPut.body.AvlbMarginCash
                            End If

                        End If
                    ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0

                    End If
                ElseIf quavotraTotalQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then


                    If CDbl(quavotraTotalQty.Text) <> 0 Then

                        Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                        OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                   IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                   CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                   m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                        If OutPut IsNot Nothing Then

                            lblRequiredM.Text = OutPut.body.ReqMargin

                            If chkMTF.Checked = True Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "I" Then
                                lblAvailM.Text = OutPut.body.AvlbMargin
                            ElseIf strOrderFor = "D" Then
                                lblAvailM.Text = OutPut.body.AvlbMarginCash
                            End If

                        End If
                    ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0


                    End If
                Else
                    lblRequiredM.Text = 0
                    lblAvailM.Text = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Manual refresh follows the same rules as the price box's focus-loss handler: exchange "M"
    ''' and S/C products are skipped, and staff roles need a client code.
    ''' </summary>
    Private Async Function btnrefreshMargin_Click_1Async(sender As Object, e As EventArgs) As Task Handles btnrefreshMargin.Click
        Try


            Dim strOrderFor As String = "D"
            If m_sOrderFor <> "S" And m_sOrderFor <> "C" Then
                If Not m_Exch = "M" Then
                    Dim p_bAtMarket As Boolean = IIf(TextToDouble(quavotraPrice.Text) = 0, True, False)


                    If cmbOrderFor.Text.Substring(0, 1) = "D" Or cmbOrderFor.Text.Substring(0, 1) = "V" Then
                        strOrderFor = "D"
                    ElseIf cmbOrderFor.Text.Substring(0, 1) = "I" Then
                        strOrderFor = "I"
                    End If
                    If quavotraTotalQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then


                        ' A quantity of 0 zeroes the labels, and a non-zero quantity awaits a
                        ' fresh estimate.
                        If CDbl(quavotraTotalQty.Text) <> 0 Then

                            Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                            OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                       IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                       CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                       m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                            If OutPut IsNot Nothing Then

                                lblRequiredM.Text = OutPut.body.ReqMargin

                                If chkMTF.Checked = True Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "I" Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "D" Then
                                    lblAvailM.Text = OutPut.body.AvlbMarginCash
                                End If

                            End If
                        ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                            lblRequiredM.Text = 0
                            lblAvailM.Text = 0

                        End If
                    ElseIf quavotraTotalQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then


                        If CDbl(quavotraTotalQty.Text) <> 0 Then

                            Dim OutPut As New Custom.OrdPreMarginCalculationV2Res
                            OutPut = Await WebSerMethod.MarginRequired(m_Exch, ExchType, CInt(quavotraCode.Text), RequestType, IIf(m_bBuySell, "B", "S"), _
                                                                                       IIf(p_bAtMarket = True, "Y", "N"), TextToDouble(quavotraPrice.Text), _
                                                                                       CLng(quavotraTotalQty.Text), m_OldTradedQty, strOrderFor, _
                                                                                       m_OldOrderNumber, IIf(chkMTF.Checked, "Y", "N"))
                            If OutPut IsNot Nothing Then

                                lblRequiredM.Text = OutPut.body.ReqMargin

                                ' MTF and Intraday show the general available margin. Delivery
                                ' shows the cash figure.
                                If chkMTF.Checked = True Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "I" Then
                                    lblAvailM.Text = OutPut.body.AvlbMargin
                                ElseIf strOrderFor = "D" Then
                                    lblAvailM.Text = OutPut.body.AvlbMarginCash
                                End If

                            End If
                        ElseIf (CDbl(quavotraTotalQty.Text) = 0) Then
                            lblRequiredM.Text = 0
                            lblAvailM.Text = 0

                        End If

                    Else
                        lblRequiredM.Text = 0
                        lblAvailM.Text = 0
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
End Class

' Builds currency and commodity orders from this form's controls and passes them to OrderSender,
' and handles the input events that keep the quantity, lot, disclosed-quantity, slicing and
' validity controls consistent. It also requests a charges breakdown for the current order and
' shows it in frmOtherCharges. Client-role users go through the V2 sender methods and every other
' role through the plain ones. Both send paths read form-level state (m_RequestType, m_Exch,
' m_ScripCode, m_MarketLot, m_PreForExch and others) that is set outside these methods. The lot
' handlers derive nudQty and quavotraDisQty from lot counts times m_MarketLot, and that in turn
' fires the quantity handlers.
Imports System.Math
Imports Functions

Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

#Region " OrderFO "

#Region " Global Variables "
#End Region

    ''' <summary>
    ''' Returns whatever the sender returns. It returns False when m_PreForExch is set, because
    ''' nothing is sent then, and also when any step throws. The client code comes from the text box
    ''' for non-client roles and from Module1 for client users.
    ''' </summary>
    Private Function SendOrderCurrency(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        Try
            SendOrderCurrency = False
            Dim g_ClientCode As String = ""

            If GlobalParam.UserRole <> UserRole.Client Then
                g_ClientCode = quavotraClientCode.Text
            Else
                g_ClientCode = Module1.g_ClientCode
            End If

            Dim IsPro As Boolean = False
            ' Index 0 of cmbProCli means a client order and any other index means a pro order, the
            ' same rule cmbProCli_SelectedIndexChanged uses.
            If cmbProCli.SelectedIndex = 0 Then
                IsPro = False
            Else
                IsPro = True
            End If

            ' The Double from TextToDouble is narrowed implicitly to Long, so a fractional
            ' quantity is rounded rather than rejected here.
            Dim nOrderQty As Long = TextToDouble(nudQty.Text)
            Dim OrderDeliveryType As String = "D"

            ' Delivery type is the first character of cmbCommIntraDel, with "V" mapped to "D". A
            ' text starting with "I" gives "I", and one starting with "V" gives "D". Empty text
            ' makes Substring throw, which the Catch turns into False.
            OrderDeliveryType = IIf(cmbCommIntraDel.Text.Substring(0, 1) = "V", "D", cmbCommIntraDel.Text.Substring(0, 1))

            If Not (m_PreForExch) Then

                Dim obj As New OrderSender
                ' Both sender calls take the same arguments. A zero limit price is passed as a
                ' Boolean market flag. The IOC validity and SL order type are passed as Booleans,
                ' the exchange type is fixed to "U", and an empty disclosed quantity becomes 0.
                If GlobalParam.UserRole = UserRole.Client Then

                    SendOrderCurrency = obj.CreateAndSend_CurrOrderV2(g_ClientCode, m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), _
                                                                    quavotraSymbol.Text, _
                                                                    nOrderQty, _
                                                                     m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "U", quavotraInstrument.Text, lExpiryDt, TextToDouble(cmbStrikePrice.Text), m_OptionType, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, IsPro, m_lTerminalID, QuavotraAliasCode.Text.Trim(), m_bSLTriggered, sUniqueOrderID, OrderDeliveryType, IIf(quavotraDisQty.Text = "", 0, quavotraDisQty.Text))

                Else
                    SendOrderCurrency = obj.CreateAndSend_CurrOrder(g_ClientCode, m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), _
                                                                   quavotraSymbol.Text, nOrderQty, _
                                                                    m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "U", quavotraInstrument.Text, lExpiryDt, TextToDouble(cmbStrikePrice.Text), m_OptionType, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, IsPro, m_lTerminalID, QuavotraAliasCode.Text.Trim(), m_bSLTriggered, sUniqueOrderID, OrderDeliveryType, IIf(quavotraDisQty.Text = "", 0, quavotraDisQty.Text))

                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendOrderCurrency = False
        End Try
    End Function

    ''' <summary>
    ''' Works like SendOrderCurrency but uses the commodity sender, which also takes a separate
    ''' disclosed quantity, the market lot, a validity enum and the valid-up-to date. The code
    ''' before the Try block runs outside its handler, so an exception there reaches the caller
    ''' instead of producing False.
    ''' </summary>
    Private Function SendOrderMCX(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal UniqueOrderID As String) As Boolean
        Dim objOConfirm As Custom.OrderValidity
        Dim g_ClientCode As String = ""
        If GlobalParam.UserRole <> UserRole.Client Then
            g_ClientCode = quavotraClientCode.Text
        Else
            g_ClientCode = Module1.g_ClientCode
        End If

        Dim IsPro As Boolean = False

        Dim OrderQty As Long
        Dim OrderDisclosedQty As Long
        Dim OrderDeliveryType As String = "D"

        ' Maps the validity text to Custom.OrderValidity. If no item matches, objOConfirm keeps
        ' the enum's default value.
        If cmbValidity.SelectedItem = "DAY" Then
            objOConfirm = Custom.OrderValidity.Day
        ElseIf cmbValidity.SelectedItem = "GTD" Then
            objOConfirm = Custom.OrderValidity.GTD
        ElseIf cmbValidity.SelectedItem = "GTC" Then
            objOConfirm = Custom.OrderValidity.GTC
        ElseIf cmbValidity.SelectedItem = "IOC" Then
            objOConfirm = Custom.OrderValidity.IOC
        ElseIf cmbValidity.SelectedItem = "EOS" Then
            objOConfirm = Custom.OrderValidity.EOS
        ElseIf cmbValidity.SelectedItem = "FOK" Then
            objOConfirm = Custom.OrderValidity.FOK
        End If

        ' For Exchange "N" with ExchType "S", quantities come from the lot fields. Otherwise they
        ' come from the plain quantity boxes. The sender calls themselves use m_Exch and
        ' m_ExchType.
        If Exchange = "N" And ExchType = "S" Then
            OrderQty = TextToDouble(quavotraTotLot.Text)
            OrderDisclosedQty = TextToDouble(quavotraDisLot.Text)
        Else
            If TextToDouble(nudQty.Text) = m_OldTradedQty And m_IsCommFullyExecuted Then
                OrderQty = TextToDouble(nudQty.Text)
            Else
                OrderQty = TextToDouble(nudQty.Text)

            End If
            ' The disclosed quantity is read from its own box here. The lot-based path above reads
            ' it from quavotraDisLot instead.
            OrderDisclosedQty = TextToDouble(quavotraDisQty.Text)
        End If

        ' The raw first character is sent here, with no "V" to "D" mapping as in the currency
        ' path.
        OrderDeliveryType = cmbCommIntraDel.Text.Substring(0, 1)

        Try
            SendOrderMCX = False
            IsPro = (cmbProCli.SelectedIndex <> 0)

            If Not (m_PreForExch) Then
                Dim obj As New OrderSender
                If GlobalParam.UserRole = UserRole.Client Then
                    ' Client-role users use CreateAndSend_CommOrderV2 and others use
                    ' CreateAndSend_CommOrder, with identical arguments. dtValidUpTo.Value is
                    ' always passed, and it only carries a chosen date when GTD has enabled the
                    ' picker.
                    SendOrderMCX = obj.CreateAndSend_CommOrderV2(g_ClientCode, m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, OrderQty, OrderDisclosedQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, m_ExchType, lExpiryDt, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, IsPro, m_lTerminalID, m_MarketLot, objOConfirm, dtValidUpTo.Value, m_bSLTriggered, UniqueOrderID, OrderDeliveryType)
                Else
                    SendOrderMCX = obj.CreateAndSend_CommOrder(g_ClientCode, m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, OrderQty, OrderDisclosedQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, m_ExchType, lExpiryDt, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, IsPro, m_lTerminalID, m_MarketLot, objOConfirm, dtValidUpTo.Value, m_bSLTriggered, UniqueOrderID, OrderDeliveryType)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendOrderMCX = False
        End Try
    End Function

    ''' <summary>
    ''' Logs the close action with the request code before closing the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Moves focus to the exchange combo as soon as the label's handle is created, so the combo has
    ''' focus while the form is being built.
    ''' </summary>
    Private Sub lblExchange_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExchange.HandleCreated
        Try
            cmbExchange.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing for client-role users. For other roles, index 0 clears the client code and
    ''' leaves it editable only when RequestType is 0. Any other index fills in the proprietary ID
    ''' and locks the box.
    ''' </summary>
    Private Sub cmbProCli_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProCli.SelectedIndexChanged
        Try

            If GlobalParam.UserRole = UserRole.Client Then Exit Sub

            If cmbProCli.SelectedIndex = 0 Then
                quavotraClientCode.Enabled = (RequestType = 0)
                quavotraClientCode.Text = ""
            Else
                quavotraClientCode.Text = g_PropriteryIDEQ
                quavotraClientCode.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' The trigger and limit price boxes send key codes to the same helper with identical exchange,
    ''' scrip and tick-size arguments, so both boxes behave alike.
    ''' </summary>
    Private Sub quavotraTriggerPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTriggerPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraTriggerPrice, OrderFOOdinWin.ExchType.ToString, m_Exch, m_ScripCode, OrderFOOdinWin.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraLimitPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraLimitPrice, OrderFOOdinWin.ExchType.ToString, m_Exch, m_ScripCode, OrderFOOdinWin.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Selects as many characters as the numeric value's text has, so typing replaces the current
    ''' quantity.
    ''' </summary>
    Private Sub nudQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQty.GotFocus

        Try
            nudQty.Select(0, nudQty.Value.ToString.Trim.Length)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets through only digit codes 48 to 57 and backspace (8). Every other key is marked handled
    ''' and dropped; for example '.' (46) and '-' (45) never reach the box.
    ''' </summary>
    Private Sub nudQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudQty.KeyPress
        Try

            UserActionLog("frmFOOrderOdin", "nudQty_KeyPress", nudQty.Text & " : " & e.KeyChar)

            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If

            If Asc(e.KeyChar) = 8 Then
                e.Handled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' intpart comes from Convert.ToInt32, which rounds to the nearest even integer. Typed text
    ''' containing "." or "-" triggers a message and is reset to intpart.
    ''' </summary>
    Private Sub nudQty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudQty.ValueChanged
        Try
            Dim intpart As Integer = Convert.ToInt32(nudQty.Value)
            UserActionLog("frmFOOrderOdin", "nudQty_ValueChanged", nudQty.Text)
            If nudQty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity ", MsgBoxStyle.Information, "Trade Station")
                nudQty.Text = intpart
                nudQty.Focus()
            End If
            If nudQty.Text.Trim.IndexOf("-") >= 0 Then
                MsgBox("Invalid quantity ", MsgBoxStyle.Information, "Trade Station")
                nudQty.Text = intpart
                nudQty.Focus()
            End If

            ' The slicing option appears already checked only when slicing is enabled and the
            ' quantity exceeds Qtylimit. With a limit of 1800, a quantity of 1801 shows it and
            ' 1800 hides and unchecks it.
            If SliceEnable And nudQty.Value > Qtylimit Then
                ChkSlicingByLot.Visible = True
                ChkSlicingByLot.Checked = True
            Else
                ChkSlicingByLot.Visible = False
                ChkSlicingByLot.Checked = False
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the slice lot-size box and its label only while the box is checked. Because
    ''' nudQty_ValueChanged sets Checked, these controls follow the quantity as well.
    ''' </summary>
    Private Sub ChkSlicingByLot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSlicingByLot.CheckedChanged

        Try


            If ChkSlicingByLot.CheckState = CheckState.Checked Then
                txtslicelotsize.Visible = True
                lbllot.Visible = True
            Else

                lbllot.Visible = False
                txtslicelotsize.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only warns and refocuses when a "." appears. Unlike the quantity handler, it leaves the text
    ''' as it is.
    ''' </summary>
    Private Sub quavotraDisQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisQty.TextChanged
        Try
            UserActionLog("frmFOOrderOdin", "quavotraDisQty_TextChanged", quavotraDisQty.Text)
            If quavotraDisQty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity ", MsgBoxStyle.Information, "Trade Station")
                quavotraDisQty.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns early while the form is loading. GTD enables the date picker and sets it to the next
    ''' day after GetDate. Any other validity disables the picker and sets it to GetDate.
    ''' </summary>
    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValidity.SelectedIndexChanged
        Try
            If FormLoading = True Then Exit Sub
            UserActionLog("frmOrderFOOdin.vb", "cmbValidity_SelectedIndexChanged", g_OrderRequestCode & "," & cmbValidity.SelectedItem)

            If cmbValidity.Text.Trim = "GTD" Then
                lblvalidUpTo.Enabled = True
                dtValidUpTo.Enabled = True
                dtValidUpTo.Value = DateAdd(DateInterval.Day, 1, GetDate())
            Else
                lblvalidUpTo.Enabled = False
                dtValidUpTo.Enabled = False
                dtValidUpTo.Value = GetDate()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity equals lots times market lot, so 3 lots with a lot of 50 gives 150. Setting Value
    ''' raises nudQty_ValueChanged, which re-evaluates slicing.
    ''' </summary>
    Private Sub quavotraTotLot_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraTotLot.ValueChanged
        Try
            UserActionLog("frmOrderFOOdin", "quavotraTotLot_ValueChanged", quavotraTotLot.Text)

            nudQty.Value = quavotraTotLot.Value * m_MarketLot


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Converts disclosed lots to a disclosed quantity; "2" with a lot of 25 gives 50, and empty
    ''' text gives 0. Writing the result raises quavotraDisQty_TextChanged. This handler has no Try
    ''' block.
    ''' </summary>
    Private Sub quavotraDisLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisLot.TextChanged

        UserActionLog("GlobalBuySell", "quavotraDisLot_TextChanged", g_OrderRequestCode & "," & quavotraDisLot.Text)

        If quavotraDisLot.Text <> Nothing And quavotraDisLot.Text <> "" Then
            quavotraDisQty.Text = TextToDouble(quavotraDisLot.Text) * m_MarketLot
        Else
            quavotraDisQty.Text = 0
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Builds a charges request for the current order and opens the breakdown window. The price is
    ''' the limit price, or m_CurrentRate when the limit price is zero.
    ''' </summary>
    Private Sub btnOC_Click_1(sender As Object, e As EventArgs) Handles btnOC.Click
        Try
            Dim lprice As Double = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraLimitPrice.Text))
            Dim mSqlQry As String = ""
            Dim segment As String = ""
            Dim Product As String = ""
            Dim MktLot As Integer = 0
            ' Matches the scrip master on ScripCode and the first character of the exchange and
            ' exchange type. If no row matches, MktLot stays 0 and Product stays empty.
            mSqlQry = "ScripCode='" & ScripCode & "' AND Exch = '" & m_Exch.Substring(0, 1) & "' AND ExchType = '" & m_ExchType.Substring(0, 1) & "' "
            Dim dr() As DataRow = GetDataRow(g_DSScripMaster, mSqlQry, "")
            If dr.Length > 0 Then
                MktLot = dr(0).Item("MktLot")
                ' A CpTYPE of "XX" is treated as futures, and anything else as options.
                If dr(0).Item("CpTYPE") = "XX" Then
                    Product = "Futures"
                Else
                    Product = "Options"
                End If
            End If

            Dim mOtherChargesRequest As New Custom.OtherChargesReq
            Dim mOtherChargesResponse As New Custom.OtherChargesRes
            mOtherChargesRequest.head.appName = "TTEXE"
            mOtherChargesRequest.head.appVersion = My.Application.Info.Version.ToString
            mOtherChargesRequest.head.osName = "WINDOWS"
            mOtherChargesRequest.head.clientIP = GlobalParam.stLogin.LocalIP
            mOtherChargesRequest.body.ClientCode = quavotraClientCode.Text
            ' Only these exchange and type pairs map to a segment. Any other pair sends an empty
            ' segment.
            If m_ExchType = "D" And m_Exch = "M" Then
                segment = "Commodity"
            ElseIf m_ExchType = "U" And m_Exch = "N" Then
                segment = "Currency"
            ElseIf (m_ExchType = "D" And m_Exch = "N") Or (m_ExchType = "D" And m_Exch = "B") Then
                segment = "Equity"
            End If
            mOtherChargesRequest.body.segment = segment
            mOtherChargesRequest.body.product = Product
            mOtherChargesRequest.body.mode = cmbCommIntraDel.Text
            ' The quantity is sent in lots: 150 units with a lot of 50 sends 3.
            mOtherChargesRequest.body.quantity = CDbl(nudQty.Text) / MktLot
            ' Only the order's own side carries the price. The other side is sent as 0.
            mOtherChargesRequest.body.buyPrice = IIf(m_BuySell = OrderBuySell.BUY, lprice, 0)
            mOtherChargesRequest.body.sellPrice = IIf(m_BuySell = OrderBuySell.SELL, lprice, 0)
            mOtherChargesRequest.body.location = ""
            mOtherChargesRequest.body.Plan = g_ClientPlan
            mOtherChargesRequest.body.ScripCode = ScripCode
            mOtherChargesRequest.body.Exchange = cmbExchange.Text
            mOtherChargesResponse = Othercharges(mOtherChargesRequest)

            ' A missing response or a status other than 200 is only logged, and the user sees
            ' nothing. On success, only the first data item is shown.
            If mOtherChargesResponse Is Nothing Then
                UserActionLog("FrmOrderFOOdin", "FrmOrderFOOdin btnOC_Click()  Response nothing", "")
            ElseIf mOtherChargesResponse.StatusCode <> 200 Then
                UserActionLog("FrmOrderFOOdin", "FrmOrderFOOdin btnOC_Click()  StatusCode<>0 " & mOtherChargesResponse.StatusCode, mOtherChargesResponse.data.Count)
            Else
                Dim bOtherCharges As New frmOtherCharges()
                bOtherCharges.Turnover = mOtherChargesResponse.data.Item(0).Turnover
                bOtherCharges.Brokerage = mOtherChargesResponse.data.Item(0).Brokerage
                bOtherCharges.STT = mOtherChargesResponse.data.Item(0).STT
                bOtherCharges.ExhangeTrnxCharge = mOtherChargesResponse.data.Item(0).ExhangeTrnxCharge
                bOtherCharges.ClearingCharges = mOtherChargesResponse.data.Item(0).ClearingCharges
                bOtherCharges.StampDuty = mOtherChargesResponse.data.Item(0).StampDuty
                bOtherCharges.GST = mOtherChargesResponse.data.Item(0).GST
                bOtherCharges.SEBICharges = mOtherChargesResponse.data.Item(0).SEBICharges
                bOtherCharges.TotalCharges = mOtherChargesResponse.data.Item(0).TotalCharges
                ' Opens the breakdown as a non-modal MDI child of frmMDI.
                bOtherCharges.MdiParent = frmMDI
                bOtherCharges.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

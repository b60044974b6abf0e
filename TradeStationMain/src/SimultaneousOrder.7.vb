' Handles the Place button of a form that sends two orders for one client in a single action. The
' handler first checks the client, then builds and checks each order in turn: scrip code,
' disclosed quantity, exchange letter and segment code, exchange-specific validation, price and
' quantity checks, and a duplicate-order prompt. Nothing is saved or sent until both orders have
' passed, so a rejection of the second order also keeps the first from going out. Each order then
' takes a fresh local order ID from GlobalParam.MxLocalOrderID and a reference number built from
' it. The form closes once sending finishes.
Imports System.Threading.Thread
Imports Functions

Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler disables btnPlace at once so a second click cannot start another run while this
    ''' one is in progress. Every early exit below turns it back on, and only the successful path
    ''' ends by closing the form instead.
    ''' </summary>
    Private Sub btnPlace_Click(sender As System.Object, e As System.EventArgs) Handles btnPlace.Click
        Dim objOrderSender As OrderSender
        Dim iExchType1 As String, iExchange1 As String
        Dim iExchType2 As String, iExchange2 As String
        Dim iDiscQty As String, iDiscQty2 As String
        Dim ScripName1 As String
        Dim ScripName2 As String
        Dim brVal As Double
        Dim MsgString As String, iReturn As String, iReturn2 As String
        Dim AtValidity As Custom.OrderValidity
        Dim strAtDate As DateTime
        Dim ClientOrderRefNo As String
        Dim blnDuplicateOrder As Boolean, blnDuplicateOrder1 As Boolean
        Dim blnValidateOrder As Boolean, blnPlaceOrder1 As Boolean, blnPlaceOrder2 As Boolean
        Try
            objOrderSender = New OrderSender
            ' Cleared on each click so values from an earlier attempt do not leak into the
            ' messages or reference numbers built here.
            m_IsTradeToTrade = ""
            MsgString = ""
            ClientOrderRefNo = ""
            btnPlace.Enabled = False
            ' An empty client code is rejected before any lookup, and focus returns to the box so
            ' the user can type it.
            If quavotraClientCode.Text = "" Then
                MsgBox("Please enter client code.")
                quavotraClientCode.Focus()
                btnPlace.Enabled = True
                Exit Sub
            End If
            ''code for checking and validate client code
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                ' Reached when CheckTLClientCode rejects the trimmed code.
                MsgBox("ClientCode is Not Match")
                btnPlace.Enabled = True
                Exit Sub
            End If


            '------------------------------------
            If m_scripCode1 = 0 And txtSymbol1.Text <> "" Then
                ' A scrip code of zero with a symbol typed means the symbol did not resolve to a
                ' scrip. This runs before the empty-symbol checks, so a typed but unresolved
                ' symbol gets this message rather than the selection prompt.
                MsgBox("Invalid scrip for first order to place an order.")
                txtSymbol1.Focus()
                btnPlace.Enabled = True
                Exit Sub
            End If

            ' Same rule for the second order's symbol and its own scrip code field.
            If m_scripCode2 = 0 And txtSymbol2.Text <> "" Then
                MsgBox("Invalid scrip for second order to place an order.")
                txtSymbol2.Focus()
                btnPlace.Enabled = True
                Exit Sub
            End If

            ' Both orders are required: an empty symbol on either side stops the whole placement
            ' before the confirmation prompt.
            If txtSymbol1.Text = "" Then
                MsgBox("Please select scrip for first order to place an order.")
                txtSymbol1.Focus()
                btnPlace.Enabled = True
                Exit Sub
            End If

            If txtSymbol2.Text = "" Then
                MsgBox("Please select scrip for second order to place an order.")
                txtSymbol2.Focus()
                btnPlace.Enabled = True
                Exit Sub
            End If

            '------------------------------------
            If CheckClient(quavotraClientCode.Text.Trim(), MsgString, True) = False Then
                ' The reason shown to the user comes back through MsgString from CheckClient.
                quavotraClientCode.Focus()
                MsgBox(MsgString)
                btnPlace.Enabled = True
                Exit Sub
            End If

            ' Final user confirmation. Answering No leaves both orders unsent and the form open.
            If MsgBox("Are you sure to send the order?", vbYesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Confirm!") = MsgBoxResult.No Then
                btnPlace.Enabled = True
                Exit Sub
            End If

            ' Kept disabled through the validation and sending below, including while the
            ' duplicate-order prompts are open.
            btnPlace.Enabled = False


            '______________________________________________________________________________________ First Order
            If txtSymbol1.Text <> "" Then

                ' Logs the attempt with the request code, symbol and client before any order is
                ' built.
                UserActionLog("SimultaneosOrder1", "btnPlace_Click", g_OrderRequestCode & " " & txtSymbol1.Text & " " & quavotraClientCode.Text)

                ' The scrip code is recomputed from the current selections. For NCDEX the expiry
                ' combo's SelectedValue is passed, and for every other exchange its display text.
                m_scripCode1 = GetScripCode(cmbExch.Text, cmbExchType.Text, IIf(cmbExch.Text.Trim() = "NCDEX", cmbExpiry1.SelectedValue, cmbExpiry1.Text), cmbStrikePrice1.Text, cmbSeries1.Text, cmbOptType1.Text, txtSymbol1.Text)

                ' Disclosed quantity is a percentage of the total quantity: a total of 200 with 25
                ' in txtDiscQty gives 200 * 25 / 100 = 50. The result is stored as text and turned
                ' back into a number with TextToDouble and CLng where it is passed on. The same
                ' percentage box serves both orders.
                If TextToDouble(txtDiscQty.Text) <> "0" Then
                    iDiscQty = (CInt(quavotraTotalQty1.Text) * TextToDouble(txtDiscQty.Text)) / 100
                Else
                    iDiscQty = "0"
                End If

                ' Maps the exchange name to its one-letter code. MCX and NCDEX also set a segment
                ' code and a name with expiry here. The segment ladder below overwrites both
                ' whenever the segment combo holds one of its five values, so NCDEX keeps "X" only
                ' when the segment text matches none of them.
                If cmbExch.Text = "NSE" Then iExchange1 = "N" : iExchType1 = "NSE"
                If cmbExch.Text = "BSE" Then iExchange1 = "B" : iExchType1 = "BSE"
                If cmbExch.Text = "MCX" Then iExchange1 = "M" : iExchType1 = "MCX" : iReturn = "D" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim()
                If cmbExch.Text = "NCDEX" Then iExchange1 = "N" : iExchType1 = "NCDEX" : iReturn = "X" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim()

                ' Segment code is "C" for equity, "D" for futures and options, and "U" for
                ' currency. The scrip name grows with the segment: the symbol alone, then with
                ' expiry, then with option type and strike, all joined by single spaces.
                If cmbExchType.Text = "Equity" Then
                    iReturn = "C" : ScripName1 = txtSymbol1.Text
                ElseIf cmbExchType.Text = "Futures" Then
                    iReturn = "D" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim()
                ElseIf cmbExchType.Text = "Options" Then
                    iReturn = "D" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim() & " " & cmbOptType1.Text.Trim() & " " & cmbStrikePrice1.Text.Trim()
                ElseIf cmbExchType.Text = "CurrFut" Then
                    iReturn = "U" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim()
                ElseIf cmbExchType.Text = "CurrOpt" Then
                    iReturn = "U" : ScripName1 = txtSymbol1.Text.Trim() & " " & cmbExpiry1.Text.Trim() & " " & cmbOptType1.Text.Trim() & " " & cmbStrikePrice1.Text.Trim()
                End If

                ' Chooses the validator. NSE or BSE with segment C, D or U goes to IsValidOrder,
                ' while "N" with "X" or MCX with "D" goes to IsValidOrderMCX. Any other pairing,
                ' such as MCX with equity, matches neither branch, leaves blnValidateOrder False
                ' and ends in the "Order validation failed" message below.
                If (iExchange1 = "N" Or iExchange1 = "B") And (iReturn = "D" Or iReturn = "U" Or iReturn = "C") Then
                    ' A True result still stops the placement when MsgString is non-empty; only
                    ' True with an empty message marks the order valid. A False result falls
                    ' through with blnValidateOrder unset.
                    If IsValidOrder(0, iExchange1, iReturn, cmbValidity1.Text, txtSymbol1.Text, m_scripCode1, quavotraValidUpTo1.Value, 1, MsgString) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 1" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                        blnValidateOrder = True
                    End If
                ElseIf (iExchange1 = "N" And iReturn = "X") Or (iExchange1 = "M" And iReturn = "D") Then
                    If IsValidOrderMCX(0, iExchange1, iReturn, cmbValidity1.Text, txtSymbol1.Text, m_scripCode1, quavotraValidUpTo1.Value, cmbExpiry1.Text, 1, MsgString) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 1" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                        blnValidateOrder = True
                    End If
                End If


                If blnValidateOrder = True Then

                    '' -------------Validation for Trigger Price-------
                    If objOrderSender.ValidationOnPrice(txtPrice1, txtTriggerPrice1, IIf(TextToDouble(txtPrice1.Text) > 0, True, False), IIf(cmbOrderType1.Text = "SL", True, False), IIf(cmbBuySell1.SelectedIndex = 0, 0, 1), IIf(cmbValidity1.Text = "IOC", True, False), cmbExch.Text.Substring(0, 1), m_scripCode1, m_iTickSize, MsgString, iReturn) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 1" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If

                    ' Quantity check against the lot size with the computed disclosed quantity. A
                    ' result other than ValidationFlag.None stops the placement only if it carries
                    ' a message; a flag with an empty message lets the order continue.
                    If objOrderSender.ValidationOnQty(0, m_LotSize, cmbValidity1.Text, CLng(TextToDouble(quavotraTotalQty1.Text)), CLng(TextToDouble(iDiscQty)), 0, 0, 0, 0, iExchange1, iReturn, MsgString, "") <> OrderSender.ValidationFlag.None Then
                        If MsgString <> "" Then
                            MsgBox("Order 1" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If

                    ' Switches the manager mapping to this client, then DoEvents lets pending
                    ' window messages run before the global client code is read.
                    frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim())
                    Application.DoEvents()

                    ' Users with the Client role keep g_ClientCode as it is. Other roles act for
                    ' the typed client, so the global is overwritten before the duplicate check
                    ' reads it.
                    If GlobalParam.UserRole <> UserRole.Client Then
                        g_ClientCode = quavotraClientCode.Text.Trim()
                    End If

                    ''Check duplicate order..
                    blnDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_scripCode1, cmbBuySell1.Text, CLng(TextToDouble(quavotraTotalQty1.Text)), (TextToDouble(txtPrice1.Text) = 0), TextToDouble(txtPrice1.Text), g_ClientCode, 0)
                    ' Kept separately because blnDuplicateOrder is reused for the second order's
                    ' check, and the first order's send calls need this order's own result.
                    blnDuplicateOrder1 = blnDuplicateOrder
                    If blnDuplicateOrder = True Then
                        ' DefaultButton2 makes No the default, so pressing Enter on this prompt
                        ' cancels the placement.
                        If MsgBox("Order 1" & "::" & "Your current order is exactly similar to the previous order. Do you want to place the order?", vbYesNo + MsgBoxStyle.DefaultButton2, "Trade Station") = vbNo Then
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If

                    ' Only marks the order as ready. Nothing is saved or sent until the second
                    ' order has passed as well.
                    blnPlaceOrder1 = True

                Else
                    ' Reached when neither validator branch applied or the validator returned
                    ' False. MsgString may hold the validator's reason.
                    MsgBox("Order 1" & "::" & "Order validation failed. " & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                    btnPlace.Enabled = True
                    Exit Sub
                End If
            End If
            '_____________________________________________________________________________________Second Order

            If txtSymbol2.Text <> "" Then

                ' The second order repeats the same steps with its own controls, exchange combos,
                ' lot size and tick size.
                UserActionLog("SimultaneosOrder2", "btnPlace_Click", g_OrderRequestCode & " " & txtSymbol2.Text & " " & quavotraClientCode.Text)

                m_scripCode2 = GetScripCode(cmbExch2.Text, cmbExchType2.Text, IIf(cmbExch2.Text.Trim() = "NCDEX", cmbExpiry2.SelectedValue, cmbExpiry2.Text), cmbStrikePrice2.Text, cmbSeries2.Text, cmbOptType2.Text, txtSymbol2.Text)

                If TextToDouble(txtDiscQty.Text) <> "0" Then
                    ' Applies the same percentage from txtDiscQty to the second order's total
                    ' quantity.
                    iDiscQty2 = (CInt(quavotraTotalQty2.Text) * TextToDouble(txtDiscQty.Text)) / 100
                Else
                    iDiscQty2 = "0"
                End If

                If cmbExch2.Text = "NSE" Then iExchange2 = "N" : iExchType2 = "NSE"
                If cmbExch2.Text = "BSE" Then iExchange2 = "B" : iExchType2 = "BSE"
                If cmbExch2.Text = "MCX" Then iExchange2 = "M" : iExchType2 = "MCX" : iReturn2 = "D" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim()
                If cmbExch2.Text = "NCDEX" Then iExchange2 = "N" : iExchType2 = "NCDEX" : iReturn2 = "X" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim()

                If cmbExchType2.Text = "Equity" Then
                    iReturn2 = "C" : ScripName2 = txtSymbol2.Text
                ElseIf cmbExchType2.Text = "Futures" Then
                    iReturn2 = "D" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim()
                ElseIf cmbExchType2.Text = "Options" Then
                    iReturn2 = "D" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim() & " " & cmbOptType2.Text.Trim() & " " & cmbStrikePrice2.Text.Trim()
                ElseIf cmbExchType2.Text = "CurrFut" Then
                    iReturn2 = "U" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim()
                ElseIf cmbExchType2.Text = "CurrOpt" Then
                    iReturn2 = "U" : ScripName2 = txtSymbol2.Text.Trim() & " " & cmbExpiry2.Text.Trim() & " " & cmbOptType2.Text.Trim() & " " & cmbStrikePrice2.Text.Trim()
                End If

                ' Reset because the flag still holds True from the first order. Without this, a
                ' second order that matched no validator branch would pass as valid.
                blnValidateOrder = False
                If (iExchange2 = "N" Or iExchange2 = "B") And (iReturn2 = "D" Or iReturn2 = "U" Or iReturn2 = "C") Then
                    If IsValidOrder(0, iExchange2, iReturn2, cmbValidity2.Text, txtSymbol2.Text, m_scripCode2, quavotraValidUpTo2.Value, 2, MsgString) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 2" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                        blnValidateOrder = True
                    End If
                ElseIf (iExchange2 = "N" And iReturn2 = "X") Or (iExchange2 = "M" And iReturn2 = "D") Then
                    If IsValidOrderMCX(0, iExchange2, iReturn2, cmbValidity2.Text, txtSymbol2.Text, m_scripCode2, quavotraValidUpTo2.Value, cmbExpiry2.Text, 2, MsgString) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 2" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                        blnValidateOrder = True
                    End If
                End If

                If blnValidateOrder = True Then

                    ''Validation for Trigger Price
                    If objOrderSender.ValidationOnPrice(txtPrice2, txtTriggerPrice2, IIf(TextToDouble(txtPrice2.Text) > 0, True, False), IIf(cmbOrderType2.Text = "SL", True, False), IIf(cmbBuySell2.SelectedIndex = 0, 0, 1), IIf(cmbValidity2.Text = "IOC", True, False), cmbExch2.Text.Substring(0, 1), m_scripCode2, m_iTickSize2, MsgString, iReturn2) = True Then
                        If MsgString <> "" Then
                            MsgBox("Order 2" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If

                    If objOrderSender.ValidationOnQty(0, m_LotSize2, cmbValidity2.Text, CLng(TextToDouble(quavotraTotalQty2.Text)), CLng(TextToDouble(iDiscQty2)), 0, 0, 0, 0, iExchange2, iReturn2, MsgString, "") <> OrderSender.ValidationFlag.None Then
                        If MsgString <> "" Then
                            MsgBox("Order 2" & "::" & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If

                    frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim())
                    Application.DoEvents()

                    If GlobalParam.UserRole <> UserRole.Client Then
                        g_ClientCode = quavotraClientCode.Text.Trim()
                    End If
                    ''Check duplicate order..
                    blnDuplicateOrder = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_scripCode2, cmbBuySell2.Text, CLng(TextToDouble(quavotraTotalQty2.Text)), (TextToDouble(txtPrice2.Text) = 0), TextToDouble(txtPrice2.Text), g_ClientCode, 0)
                    ' From here on blnDuplicateOrder holds the second order's result, and this
                    ' value is what its send calls receive.
                    If blnDuplicateOrder = True Then
                        If MsgBox("Order 2" & "::" & "Your current order is exactly similar to the previous order. Do you want to place the order?", vbYesNo + MsgBoxStyle.DefaultButton2, "Trade Station") = vbNo Then
                            btnPlace.Enabled = True
                            Exit Sub
                        End If
                    End If
                    blnPlaceOrder2 = True
                Else
                    MsgBox("Order 2" & "::" & "Order validation failed. " & MsgString, MsgBoxStyle.Exclamation, "Required fields for the order")
                    btnPlace.Enabled = True
                    Exit Sub
                End If
            End If

            '______________________________________________________________________________________
            '_____________________________________________________Save and Send order1
            If blnPlaceOrder1 = True Then

                ' Each order gets its own ID. The shared counter is incremented first, and mValue
                ' holds that value for the save and send calls, so the two orders end up with
                ' consecutive IDs.
                GlobalParam.MxLocalOrderID += 1
                Dim mValue As Long = GlobalParam.MxLocalOrderID

                ' The reference number is the trimmed request code, then ten digits of day, hour,
                ' minute, second and hundredths from GetDate, then the new local ID. The ID suffix
                ' keeps the two orders' numbers distinct even when both are built within the same
                ' hundredth of a second.
                ClientOrderRefNo = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & CStr(GlobalParam.MxLocalOrderID)

                ' Maps the validity text to Custom.OrderValidity. VTD is sent as GTD with the date
                ' from the picker, and any unlisted text falls back to Day with the date from
                ' GetDate. The other branches leave strAtDate unchanged.
                If cmbValidity1.SelectedItem = "VTD" Then
                    AtValidity = Custom.OrderValidity.GTD
                    strAtDate = quavotraValidUpTo1.Value
                ElseIf cmbValidity1.SelectedItem = "IOC" Then
                    AtValidity = Custom.OrderValidity.IOC
                ElseIf cmbValidity1.SelectedItem = "GTD" Then
                    AtValidity = Custom.OrderValidity.GTD
                ElseIf cmbValidity1.SelectedItem = "GTC" Then
                    AtValidity = Custom.OrderValidity.GTC
                ElseIf cmbValidity1.SelectedItem = "EOS" Then
                    AtValidity = Custom.OrderValidity.EOS
                ElseIf cmbValidity1.SelectedItem = "FOK" Then
                    AtValidity = Custom.OrderValidity.FOK
                Else
                    AtValidity = Custom.OrderValidity.Day
                    strAtDate = GetDate()
                End If

                ' brVal starts as the current rate for the chosen side and is replaced by the
                ' entered price when one is given. A price of 250 keeps 250, while a price of 0
                ' uses the looked-up rate. Only the cash send below uses brVal; the other senders
                ' pass the entered price.
                brVal = getCurrentRate(m_scripCode1, (IIf(cmbBuySell1.SelectedIndex = 0, OrderBuySell.BUY, OrderBuySell.SELL)), iExchange1, iReturn)
                brVal = IIf(TextToDouble(txtPrice1.Text) = 0, brVal, TextToDouble(txtPrice1.Text))

                ' The order is saved locally under mValue before it is sent. The market flag is
                ' set when the price is zero, and the stop-loss flag when the order type is "SL".
                SavePlaceOrder1(mValue, IIf(TextToDouble(txtPrice1.Text) > 0, False, True), IIf(cmbOrderType1.Text = "SL", True, False), m_scripCode1, "P", ScripName1, cmbBuySell1.Text.Trim().ToUpper, CLng(TextToDouble(quavotraTotalQty1.Text)), TextToDouble(txtPrice1.Text), TextToDouble(txtTriggerPrice1.Text), iReturn, CLng(TextToDouble(iDiscQty)), iExchType1, False, "D", ClientOrderRefNo, AtValidity, strAtDate, "", 0, 0, 0, 0)

                ' Sends by segment: cash for "C", F&O for "D" and currency for "U" on NSE or BSE.
                ' Everything else, including MCX and NCDEX, goes through the commodity sender.
                ' Each send gets the same reference number and local ID that were saved.
                If (iExchange1 = "N" Or iExchange1 = "B") And (iReturn = "C") Then

                    objOrderSender.CreateAndSend_CashOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell1.Text.Trim().ToUpper, ScripName1, CLng(quavotraTotalQty1.Text), 0, 0, 0, 0, iExchange1, cmbSeries1.Text, CLng(TextToDouble(iDiscQty)), IIf(TextToDouble(txtPrice1.Text) > 0, False, True), brVal, TextToDouble(txtTriggerPrice1.Text), IIf(cmbValidity1.Text = "IOC", True, False), IIf(cmbValidity1.Text = "VTD", True, False), IIf(cmbOrderType1.Text = "SL", True, False), m_scripCode1, "N", mValue, False, blnDuplicateOrder1, False, 0, "D", False, "", False, ClientOrderRefNo, quavotraValidUpTo1.Value)

                ElseIf (iExchange1 = "N" Or iExchange1 = "B") And (iReturn = "D") Then

                    ' F&O and currency sends take the expiry from lExpiryDt, plus the strike price
                    ' and option type from the first order's combos.
                    objOrderSender.CreateAndSend_FOOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell1.Text.Trim().ToUpper, ScripName1, CLng(quavotraTotalQty1.Text), 0, 0, 0, 0, iExchange1, "D", "", lExpiryDt, TextToDouble(cmbStrikePrice1.Text), cmbOptType1.Text.Trim(), IIf(TextToDouble(txtPrice1.Text) > 0, False, True), TextToDouble(txtPrice1.Text), TextToDouble(txtTriggerPrice1.Text), cmbValidity1.Text = "IOC", cmbOrderType1.Text = "SL", m_scripCode1, "N", mValue, False, blnDuplicateOrder1, False, 0, "", False, ClientOrderRefNo, "D", CLng(iDiscQty))

                ElseIf (iExchange1 = "N" Or iExchange1 = "B") And (iReturn = "U") Then

                    objOrderSender.CreateAndSend_CurrOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell1.Text.Trim().ToUpper, ScripName1, CLng(quavotraTotalQty1.Text), 0, 0, 0, 0, iExchange1, "U", "", lExpiryDt, TextToDouble(cmbStrikePrice1.Text), cmbOptType1.Text.Trim(), IIf(TextToDouble(txtPrice1.Text) > 0, False, True), TextToDouble(txtPrice1.Text), TextToDouble(txtTriggerPrice1.Text), cmbValidity1.Text = "IOC", cmbOrderType1.Text = "SL", m_scripCode1, "N", mValue, False, blnDuplicateOrder1, False, 0, "", False, ClientOrderRefNo, "D", CLng(iDiscQty))

                Else

                    ' The commodity sender takes the disclosed quantity right after the total, the
                    ' market lot from m_MarketLot, and the mapped validity with the picker date.
                    objOrderSender.CreateAndSend_CommOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell1.Text.Trim().ToUpper, ScripName1, CLng(quavotraTotalQty1.Text), CLng(iDiscQty), 0, 0, 0, 0, iExchange1, iReturn, lExpiryDt, IIf(TextToDouble(txtPrice1.Text) > 0, False, True), TextToDouble(txtPrice1.Text), TextToDouble(txtTriggerPrice1.Text), cmbValidity1.Text = "IOC", cmbOrderType1.Text = "SL", m_scripCode1, "N", mValue, False, blnDuplicateOrder1, False, 0, m_MarketLot, AtValidity, quavotraValidUpTo1.Value, False, ClientOrderRefNo, "D")

                End If

                ' For the SupperUser role the client is added to that user's list. When
                ' AddClientInSupper returns False the code box is only refreshed, and the mapping
                ' is reapplied either way.
                If GlobalParam.UserRole = UserRole.SupperUser Then
                    If AddClientInSupper(quavotraClientCode.Text.Trim) = False Then
                        quavotraClientCode.Refresh()
                    End If
                    frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim())
                End If
            End If


            '_____________________________________________________Save and Send order2
            If blnPlaceOrder2 = True Then
                ' The second order takes the next ID from the counter, one above the first
                ' order's.
                GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                Dim mValue As Long = GlobalParam.MxLocalOrderID

                ' Built the same way as the first reference number; the higher ID keeps it
                ' distinct.
                ClientOrderRefNo = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & CStr(GlobalParam.MxLocalOrderID)

                If cmbValidity2.SelectedItem = "VTD" Then
                    AtValidity = Custom.OrderValidity.GTD
                    strAtDate = quavotraValidUpTo2.Value
                ElseIf cmbValidity2.SelectedItem = "IOC" Then
                    AtValidity = Custom.OrderValidity.IOC
                ElseIf cmbValidity2.SelectedItem = "GTD" Then
                    AtValidity = Custom.OrderValidity.GTD
                ElseIf cmbValidity2.SelectedItem = "GTC" Then
                    AtValidity = Custom.OrderValidity.GTC
                ElseIf cmbValidity2.SelectedItem = "EOS" Then
                    AtValidity = Custom.OrderValidity.EOS
                ElseIf cmbValidity2.SelectedItem = "FOK" Then
                    AtValidity = Custom.OrderValidity.FOK
                Else
                    AtValidity = Custom.OrderValidity.Day
                    strAtDate = GetDate()
                End If

                ' Same price rule as the first order, using the second order's controls and
                ' segment code.
                brVal = getCurrentRate(m_scripCode2, (IIf(cmbBuySell2.SelectedIndex = 0, OrderBuySell.BUY, OrderBuySell.SELL)), iExchange2, iReturn2)
                brVal = IIf(TextToDouble(txtPrice2.Text) = 0, brVal, TextToDouble(txtPrice2.Text))
                ' Saved locally under the second ID with the second order's validity and date
                ' before sending.
                SavePlaceOrder1(mValue, IIf(TextToDouble(txtPrice2.Text) > 0, False, True), IIf(cmbOrderType2.Text = "SL", True, False), m_scripCode2, "P", ScripName2, cmbBuySell2.Text.Trim().ToUpper, CLng(TextToDouble(quavotraTotalQty2.Text)), TextToDouble(txtPrice2.Text), TextToDouble(txtTriggerPrice2.Text), iReturn2, CLng(TextToDouble(iDiscQty2)), iExchType2, False, "D", ClientOrderRefNo, AtValidity, strAtDate, "", 0, 0, 0, 0)

                If (iExchange2 = "N" Or iExchange2 = "B") And (iReturn2 = "C") Then

                    objOrderSender.CreateAndSend_CashOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell2.Text.Trim().ToUpper, txtSymbol2.Text, CLng(quavotraTotalQty2.Text), 0, 0, 0, 0, iExchange2, cmbSeries2.Text, CLng(TextToDouble(iDiscQty2)), IIf(TextToDouble(txtPrice2.Text) > 0, False, True), brVal, TextToDouble(txtTriggerPrice2.Text), IIf(cmbValidity2.Text = "IOC", True, False), IIf(cmbValidity2.Text = "VTD", True, False), IIf(cmbOrderType2.Text = "SL", True, False), m_scripCode2, "N", mValue, False, blnDuplicateOrder, False, 0, "D", False, "", False, ClientOrderRefNo, quavotraValidUpTo2.Value)

                ElseIf (iExchange2 = "N" Or iExchange2 = "B") And (iReturn2 = "D") Then
                    ' The F&O and currency sends for the second order use lExpiryDt2 and the
                    ' second order's strike and option type.
                    objOrderSender.CreateAndSend_FOOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell2.Text.Trim().ToUpper, ScripName2, CLng(quavotraTotalQty2.Text), 0, 0, 0, 0, iExchange2, "D", "", lExpiryDt2, TextToDouble(cmbStrikePrice2.Text), cmbOptType2.Text.Trim(), IIf(TextToDouble(txtPrice2.Text) > 0, False, True), TextToDouble(txtPrice2.Text), TextToDouble(txtTriggerPrice2.Text), cmbValidity2.Text = "IOC", cmbOrderType2.Text = "SL", m_scripCode2, "N", mValue, False, blnDuplicateOrder, False, 0, "", False, ClientOrderRefNo, "D", CLng(iDiscQty2))
                ElseIf (iExchange2 = "N" Or iExchange2 = "B") And (iReturn2 = "U") Then
                    objOrderSender.CreateAndSend_CurrOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell2.Text.Trim().ToUpper, ScripName2, CLng(quavotraTotalQty2.Text), 0, 0, 0, 0, iExchange2, "U", "", lExpiryDt2, TextToDouble(cmbStrikePrice2.Text), cmbOptType2.Text.Trim(), IIf(TextToDouble(txtPrice2.Text) > 0, False, True), TextToDouble(txtPrice2.Text), TextToDouble(txtTriggerPrice2.Text), cmbValidity2.Text = "IOC", cmbOrderType2.Text = "SL", m_scripCode2, "N", mValue, False, blnDuplicateOrder, False, 0, "", False, ClientOrderRefNo, "D", CLng(iDiscQty2))
                Else
                    objOrderSender.CreateAndSend_CommOrder(quavotraClientCode.Text.Trim, 0, cmbBuySell2.Text.Trim().ToUpper, ScripName2, CLng(quavotraTotalQty2.Text), CLng(iDiscQty2), 0, 0, 0, 0, iExchange2, iReturn2, lExpiryDt2, IIf(TextToDouble(txtPrice2.Text) > 0, False, True), TextToDouble(txtPrice2.Text), TextToDouble(txtTriggerPrice2.Text), cmbValidity2.Text = "IOC", cmbOrderType2.Text = "SL", m_scripCode2, "N", mValue, False, blnDuplicateOrder, False, 0, m_MarketLot, AtValidity, quavotraValidUpTo2.Value, False, ClientOrderRefNo, "D")
                End If


                ' Same SupperUser handling as after the first order, so the mapping is reapplied
                ' after each order sent.
                If GlobalParam.UserRole = UserRole.SupperUser Then
                    If AddClientInSupper(quavotraClientCode.Text.Trim) = False Then
                        quavotraClientCode.Refresh()
                    End If
                    frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim())
                End If
            End If

            ' Reached only when no early exit or exception occurred, so after any failure the form
            ' stays open for correction.
            Me.Close()
        Catch ex As Exception
            ' The error is logged with its stack trace, shown to the user, and the button is
            ' turned back on.
            ErrorLog(ex.StackTrace, ex.ToString())
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Trade Station")
            btnPlace.Enabled = True
        End Try

    End Sub


End Class

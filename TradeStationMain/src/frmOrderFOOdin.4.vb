' Validates, confirms and dispatches a derivatives order entered on the form, then sizes slices
' and routes equity-derivative orders to the order sender. The submit handler gathers the order
' into a Custom.FOorderDetails, picks a validator by exchange and segment, and shows a
' confirmation dialog. It then saves or modifies the local record and passes the order to one of
' three senders chosen by exchange code and segment. Oversized "D" orders are handed to a
' SlicingFNO worker thread instead. The handler and SendOrder share form fields such as
' m_OrderInProgress, m_sOrderFor, m_RequestType and the global counter GlobalParam.MxLocalOrderID.
Imports System.Threading
Imports Utility
Imports Functions.MyFunc
Imports CefSharp.WinForms
Imports CefSharp
Imports System.Web.Script.Serialization
Imports System.Web

Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim CustomOrder As New frmConfirmation
        Dim LocalID As Int64
        ' Both BuySell and By hold "BUY" or "SELL". BuySell.Substring(0, 1) later gives the "B" or
        ' "S" passed to the confirmation form and the duplicate check, while By is passed whole to
        ' the save and send calls.
        Dim BuySell As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim DuplicateOrder As Boolean
        Dim uniqueOrderID As String = ""
        Dim ErrorNumber As String = ""
        Dim bValidOrder As Boolean = False
        Dim objVal As New Custom.FOorderDetails

        Try
            Dim By As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")

            ' All later checks read this snapshot of the form. SendOrder's non-client path still
            ' reads the controls directly.
            objVal = getdetailsFO()

            ' The client code is checked before anything is logged or flagged in progress, so a
            ' mismatch leaves no trace and the button is untouched.
            If CheckTLClientCode(Trim(objVal.sClientCode)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)

            ' This flag is cleared in the Finally block on every exit. The send steps below run
            ' only while it is still True.
            m_OrderInProgress = True

            Dim objOrderSender As New OrderSender

            'bids order validity
            Dim Valid As Custom.OrderValidity
            ' The validity text is compared to six literal codes. Any other text leaves Valid at
            ' its enum default, which is then passed to SavePlaceOrder1 and ModifyOrCancelOrder.
            If cmbValidity.SelectedItem = "DAY" Then
                Valid = Custom.OrderValidity.Day
            ElseIf cmbValidity.SelectedItem = "GTD" Then
                Valid = Custom.OrderValidity.GTD
            ElseIf cmbValidity.SelectedItem = "GTC" Then
                Valid = Custom.OrderValidity.GTC
            ElseIf cmbValidity.SelectedItem = "IOC" Then
                Valid = Custom.OrderValidity.IOC
            ElseIf cmbValidity.SelectedItem = "EOS" Then
                Valid = Custom.OrderValidity.EOS
            ElseIf cmbValidity.SelectedItem = "FOK" Then
                Valid = Custom.OrderValidity.FOK
            End If

            ' Two pairs count as commodity here: exchange "M" with segment "D", and exchange "N"
            ' with segment "X". Everything else uses the general validator.
            If (objVal.sExch = "M" AndAlso objVal.sExchType = "D") OrElse (objVal.sExch = "N" AndAlso objVal.sExchType = "X") Then
                UserActionLog("frmOrderFOOdin for MCX", "btnSubmit_Click", g_OrderRequestCode)
                ' A False result stops the order only when ErrorNumber is filled; False with an
                ' empty ErrorNumber falls through. If m_IsCommFullyExecuted is True, bValidOrder stays
                ' False and the order goes down the bValidOrder = False branch below.
                If objOrderSender.IsValidConditionForCommodity(objVal.sClientCode, objVal.sExch, objVal.sExchType, objVal.dOldOrderNumber, quavotraClientCode, objVal.iRequestType, ErrorNumber) = False AndAlso ErrorNumber <> "" Then
                    MsgBox(ErrorNumber, MsgBoxStyle.Exclamation, "Required fields for the order")
                    Exit Sub
                ElseIf m_IsCommFullyExecuted = False Then
                    bValidOrder = IsValidOrderMCX(objVal.iRequestType, objVal.sExch, objVal.sExchType, ErrorNumber)
                End If
            Else
                ' As in the commodity branch, a False result with an empty ErrorNumber still goes
                ' on to IsValidOrder, which can set ErrorNumber for the check at the next stage.
                If objOrderSender.IsValidCondition(objVal.sClientCode, objVal.sExch, objVal.sExchType, objVal.dOldOrderNumber, quavotraClientCode, objVal.iRequestType, ErrorNumber) = False AndAlso ErrorNumber <> "" Then
                    MsgBox(ErrorNumber, MsgBoxStyle.Exclamation, "Required fields for the order")
                    Exit Sub
                Else
                    bValidOrder = IsValidOrder(objVal.iRequestType, ErrorNumber)
                End If
            End If

            'Save which type of order
            If m_sOrderFor <> "S" AndAlso m_sOrderFor <> "C" Then
                ' The first letter of the product combo becomes the order-for code unless a
                ' stop-loss ("S") or cover ("C") code is already set. Empty combo text makes
                ' Substring throw, which ends in the Catch below.
                m_sOrderFor = cmbCommIntraDel.Text.Substring(0, 1)
            End If

            If bValidOrder = True Then
                ' A validator can return True and still leave a message in ErrorNumber. That
                ' message blocks the order before the button is disabled.
                If ErrorNumber <> "" Then
                    MsgBox(ErrorNumber, MsgBoxStyle.Exclamation, "Required fields for the order")
                    Exit Sub
                Else

                    ' The button is disabled while the dialogs are open. It is re-enabled after
                    ' End Try, but any Exit Sub skips that line, which is why the slicing cancel
                    ' re-enables it itself.
                    btnSubmit.Enabled = False

                    frmMDI.ChangeManagerMapping(objVal.sClientCode.Trim())

                    ' Pending UI messages are pumped so the disabled button and the manager
                    ' mapping change show before the dialogs open.
                    Application.DoEvents()
                    If GlobalParam.UserRole = UserRole.Client Then
                        m_sClientCode = g_ClientCode
                    Else
                        m_sClientCode = objVal.sClientCode.Trim()
                    End If

                    CustomOrder.BuySell = BuySell.Substring(0, 1)
                    ' The duplicate check gets the counter before it is incremented below. A limit
                    ' rate of zero or less marks the order as a market order.
                    DuplicateOrder = CheckForDuplicateOrder((GlobalParam.MxLocalOrderID), objVal.iScripCode, CustomOrder.BuySell, objVal.lQty, objVal.dLimitRate <= 0, objVal.dLimitRate, objVal.sClientCode, objVal.iRequestType)

                    If DuplicateOrder = True Then
                        CustomOrder.IsDuplicateOrder = True
                    Else
                        CustomOrder.IsDuplicateOrder = False
                    End If

                    ' Warnings are shown only for new and modify orders. Both branches look them up
                    ' with objVal.sClientCode.
                    If (objVal.iRequestType = Module1.RequestType.Place Or objVal.iRequestType = Module1.RequestType.Modify) Then
                        DisplayOrderWarning((WebSerMethod.GetOrderWarning(objVal.sClientCode, objVal.sExch, objVal.sExchType, objVal.iScripCode)), objVal.sSymbol)
                    End If

                    Dim lclquantityF As Long = objVal.lQty

                    ' The slicing prompt appears only when slicing is on, the segment is "D" and
                    ' the quantity exceeds Qtylimit. For example, 1800 against a limit of 900
                    ' asks; 900 does not. Cancel restores the button and stops.
                    If (SliceEnable = True AndAlso lclquantityF > Qtylimit AndAlso objVal.sExchType = "D") Then
                        If MessageBox.Show(Me, "Order quantity is greater than single order quantity specified by " & objVal.sExch & ". Hence order will be divided in multiple orders. Please refer FAQ. Do you want to continue your order?", "", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.OK Then
                            btnSubmit.Enabled = True
                            Exit Sub
                        End If

                    End If

                    ' "N"/"S" uses the commodity message. For "S" the quantity shown is the lot
                    ' count from quavotraTotLot, not lQty.
                    If (objVal.sExch = "M" And objVal.sExchType = "D") Or (objVal.sExch = "N" And objVal.sExchType = "X") _
                      Or (objVal.sExch = "N" And objVal.sExchType = "S") Then
                        CustomOrder.txtMessage.Text = OrderConfirmationMessageComm(objVal.sExch, objVal.sExchType, BuySell, objVal.iScripCode, objVal.sSymbol, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), objVal.lQty), TextToDouble(objVal.dLimitRate), objVal.dTriggerRate, TextToDouble(objVal.dLimitRate) = 0, objVal.iOldTradedQty, TextToDouble(objVal.dLimitRate), m_MarketLot, m_PriceNumDnum, m_GenNumDNum)
                    Else
                        CustomOrder.txtMessage.Text = OrderConfirmationMessage(objVal.sExch, objVal.sExchType, BuySell, objVal.iScripCode, objVal.sSymbol, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), TextToDouble(objVal.lQty)), TextToDouble(objVal.dLimitRate), TextToDouble(objVal.dTriggerRate), TextToDouble(objVal.dLimitRate) = 0, objVal.iOldTradedQty, TextToDouble(objVal.dLimitRate), m_sOrderFor)
                    End If

                    ' Nothing is saved or sent unless the confirmation dialog returns OK.
                    ' Declining the duplicate prompt closes the form with nothing sent.
                    If CustomOrder.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        If DuplicateOrder = True Then
                            If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Trade Station") = MsgBoxResult.No Then
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                        '*********************Slicing order************************************

                        If (SliceEnable = True AndAlso objVal.iRequestType <> Module1.RequestType.Cancel AndAlso objVal.sExchType = "D" AndAlso lclquantityF > Qtylimit) Then

                            ' The sliced path runs SlicingFNO.getorderDetailsslicing on a new
                            ' thread, with objVal as the start argument. The form then closes
                            ' without waiting, so no local ID is assigned here and no save or send
                            ' call is made on this thread.
                            WebSerMethod.OnlySingleOrder = True
                            Dim objOrder As New SlicingFNO

                            Dim t As New System.Threading.Thread(AddressOf objOrder.getorderDetailsslicing)
                            t.Start(objVal)
                        Else

                            ' The Finally block clears this flag, so while the handler is still
                            ' running it is expected to be True here.
                            If m_OrderInProgress = True Then

                                ' The shared counter is incremented before use, so each dispatched
                                ' order gets a new LocalID. That ID also ends the unique order ID.
                                GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                                LocalID = GlobalParam.MxLocalOrderID
                                ' The unique ID is the trimmed request code, then day, hour,
                                ' minute, second and hundredths, then the counter. With code "AB"
                                ' at day 05, 14:30:12.34 and counter 17, it gives
                                ' "AB051430123417".
                                uniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & CStr(GlobalParam.MxLocalOrderID)

                                If objVal.iRequestType = Module1.RequestType.Place Then
                                    '******************************************* insert new record in database *************************************

                                    SavePlaceOrder1(LocalID, TextToDouble(objVal.dLimitRate) = 0, objVal.bStopLoss, objVal.iScripCode, "P", objVal.sSymbol, By, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), TextToDouble(objVal.lQty)), TextToDouble(objVal.dLimitRate), TextToDouble(objVal.dTriggerRate), objVal.sExchType, 0, objVal.sExch, objVal.bProCli, m_sOrderFor, uniqueOrderID, Valid, GetDate(), "", 0, 0, 0, 0)
                                Else
                                    If objVal.iRequestType = Module1.RequestType.Modify Then
                                        ' A stop-loss modify on exchange "N" segment "D" clears
                                        ' SLTriggered before ModifyOrCancelOrder runs.
                                        If objVal.sExch = "N" And objVal.sExchType = "D" And objVal.bStopLoss = True Then
                                            SLTriggered = False
                                        End If
                                    End If

                                    ' Any request that is not Place lands here. Modify passes "M"
                                    ' and every other type passes "C", with the quantity rounded
                                    ' to a whole number.
                                    ModifyOrCancelOrder(LocalID, IIf(objVal.iRequestType = Module1.RequestType.Modify, "M", "C"), uniqueOrderID, g_ClientCode, Valid, Math.Round(TextToDouble(objVal.lQty)), objVal)

                                End If

                                ' The OnlySingleOrder flag on WebSerMethod is set True for place
                                ' and modify and False for cancel, before the send call.
                                If objVal.iRequestType <> Module1.RequestType.Cancel Then
                                    WebSerMethod.OnlySingleOrder = True
                                Else
                                    WebSerMethod.OnlySingleOrder = False
                                End If

                                ' "N"/"S" goes to SendOrderMCX here, as in the branch at the
                                ' matching spot below.
                                If (objVal.sExch = "M" AndAlso objVal.sExchType = "D") OrElse (objVal.sExch = "N" AndAlso objVal.sExchType = "X") OrElse (objVal.sExch = "N" AndAlso objVal.sExchType = "S") Then

                                    ' Routing: M/D, N/X and N/S go to SendOrderMCX. Any other "D"
                                    ' segment goes to SendOrder, and "U" goes to
                                    ' SendOrderCurrency. Any other segment saves the record but
                                    ' calls no sender.
                                    SendOrderMCX(LocalID, DuplicateOrder, uniqueOrderID)
                                ElseIf (objVal.sExchType = "D") Then

                                    SendOrder(LocalID, DuplicateOrder, uniqueOrderID, Math.Round(TextToDouble(objVal.lQty)), By, objVal)
                                ElseIf (objVal.sExchType = "U") Then

                                    SendOrderCurrency(LocalID, DuplicateOrder, uniqueOrderID)
                                End If

                            End If
                        End If


                        If m_bIsALIASWindow = True Then
                            ' The alias code is recorded only when the form was opened as an alias
                            ' window.
                            AddALIASCode(QuavotraAliasCode.Text)
                        End If

                        If (GlobalParam.UserRole = UserRole.SupperUser) Then
                            ' For a super user the client is added to the super user's list, the
                            ' client box is refreshed when that add reports True, and the manager
                            ' mapping is re-applied.
                            If AddClientInSupper(objVal.sClientCode.Trim()) = True Then
                                quavotraClientCode.Refresh()
                            End If
                            frmMDI.ChangeManagerMapping(objVal.sClientCode.Trim())
                        End If

                    End If
                    ' The form closes whether the confirmation was accepted or not, once the order
                    ' passed validation without a message.
                    Me.Close()
                End If
            ElseIf bValidOrder = False Then

                ' This branch repeats the confirm, save and route steps for orders whose validator
                ' returned False with no message. It does not offer slicing.
                btnSubmit.Enabled = False

                frmMDI.ChangeManagerMapping(objVal.sClientCode.Trim())

                Application.DoEvents()
                If GlobalParam.UserRole = UserRole.Client Then
                    m_sClientCode = g_ClientCode
                Else
                    m_sClientCode = objVal.sClientCode.Trim()
                End If

                CustomOrder.BuySell = BuySell.Substring(0, 1)
                ' Unlike the valid branch, the rate here goes through TextToDouble before the
                ' market test and the duplicate check.
                DuplicateOrder = CheckForDuplicateOrder((GlobalParam.MxLocalOrderID), objVal.iScripCode, CustomOrder.BuySell, objVal.lQty, TextToDouble(objVal.dLimitRate) <= 0, TextToDouble(objVal.dLimitRate), objVal.sClientCode, objVal.iRequestType)

                If DuplicateOrder = True Then
                    CustomOrder.IsDuplicateOrder = True
                Else
                    CustomOrder.IsDuplicateOrder = False
                End If

                If (objVal.iRequestType = Module1.RequestType.Place Or objVal.iRequestType = Module1.RequestType.Modify) Then
                    DisplayOrderWarning((WebSerMethod.GetOrderWarning(objVal.sClientCode, objVal.sExch, objVal.sExchType, objVal.iScripCode)), objVal.sSymbol)
                End If

                If (objVal.sExch = "M" And objVal.sExchType = "D") Or (objVal.sExch = "N" And objVal.sExchType = "X") _
                  Or (objVal.sExch = "N" And objVal.sExchType = "S") Then
                    CustomOrder.txtMessage.Text = OrderConfirmationMessageComm(objVal.sExch, objVal.sExchType, BuySell, objVal.iScripCode, objVal.sSymbol, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), TextToDouble(objVal.lQty)), TextToDouble(objVal.dLimitRate), TextToDouble(objVal.dTriggerRate), TextToDouble(objVal.dLimitRate) = 0, objVal.iOldTradedQty, TextToDouble(objVal.dLimitRate), m_MarketLot, m_PriceNumDnum, m_GenNumDNum)
                Else
                    CustomOrder.txtMessage.Text = OrderConfirmationMessage(objVal.sExch, objVal.sExchType, BuySell, objVal.iScripCode, objVal.sSymbol, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), TextToDouble(objVal.lQty)), TextToDouble(objVal.dLimitRate), TextToDouble(objVal.dTriggerRate), TextToDouble(objVal.dLimitRate) = 0, objVal.iOldTradedQty, TextToDouble(objVal.dLimitRate), m_sOrderFor)
                End If

                If CustomOrder.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If DuplicateOrder = True Then
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Trade Station") = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                    ' Here the counter is incremented and the unique ID built before the
                    ' m_OrderInProgress test, so the ID is used even if that test fails.
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                    LocalID = GlobalParam.MxLocalOrderID
                    uniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & CStr(GlobalParam.MxLocalOrderID)

                    If m_OrderInProgress = True Then

                        If objVal.iRequestType = Module1.RequestType.Place Then
                            '******************************************* insert new record in database *************************************

                            SavePlaceOrder1(LocalID, TextToDouble(objVal.dLimitRate) = 0, objVal.bStopLoss, objVal.iScripCode, "P", objVal.sSymbol, By, IIf(objVal.sExchType = "S", TextToDouble(quavotraTotLot.Text), TextToDouble(objVal.lQty)), TextToDouble(objVal.dLimitRate), TextToDouble(objVal.dTriggerRate), objVal.sExchType, 0, objVal.sExch, objVal.bProCli, m_sOrderFor, uniqueOrderID, Valid, GetDate(), "", 0, 0, 0, 0)
                        Else
                            If objVal.iRequestType = Module1.RequestType.Modify Then
                                If objVal.sExch = "N" And objVal.sExchType = "D" And objVal.bStopLoss = True Then
                                    SLTriggered = False
                                End If
                            End If

                            ModifyOrCancelOrder(LocalID, IIf(objVal.iRequestType = Module1.RequestType.Modify, "M", "C"), uniqueOrderID, g_ClientCode, Valid, Math.Round(TextToDouble(objVal.lQty)), objVal)

                        End If

                        If (objVal.sExch = "M" And objVal.sExchType = "D") Or (objVal.sExch = "N" And objVal.sExchType = "X") _
                            Or (objVal.sExch = "N" And objVal.sExchType = "S") Then

                            ' The routing is the same as in the valid branch, but OnlySingleOrder
                            ' is not changed on this path.
                            SendOrderMCX(LocalID, DuplicateOrder, uniqueOrderID)
                        ElseIf (objVal.sExchType = "D") Then

                            SendOrder(LocalID, DuplicateOrder, uniqueOrderID, Math.Round(TextToDouble(objVal.lQty)), By, objVal)
                        ElseIf (objVal.sExchType = "U") Then

                            SendOrderCurrency(LocalID, DuplicateOrder, uniqueOrderID)
                        End If

                    End If

                    If m_bIsALIASWindow = True Then
                        AddALIASCode(QuavotraAliasCode.Text)
                    End If

                    If (GlobalParam.UserRole = UserRole.SupperUser) Then
                        If AddClientInSupper(objVal.sClientCode.Trim()) = True Then
                            quavotraClientCode.Refresh()
                        End If
                        frmMDI.ChangeManagerMapping(objVal.sClientCode.Trim())
                    End If

                End If
                Me.Close()
            End If

        Catch ex As Exception
            ' Any exception is logged with its stack trace. The Finally block still clears the
            ' in-progress flag and disposes the dialog, and the button is re-enabled after End
            ' Try.
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            m_OrderInProgress = False
            ' The dialog is created at the top of the handler, so it is disposed here on every
            ' path, including early Exit Sub and exceptions.
            CustomOrder.Dispose()
        End Try

        btnSubmit.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the quantity for one slice. Unless lot slicing is checked, the cap is the field
    ''' Qtylimit: 1800 with a limit of 900 gives 900, 500 gives 500, and a limit of 0 returns Qty
    ''' unchanged.
    ''' </summary>
    Private Function GetQtySliceFO(ByVal Qty As Long) As Long
        Try

            If ChkSlicingByLot.CheckState <> CheckState.Checked Then
                Return CLng(IIf(Qty > Qtylimit, IIf(Qtylimit = 0, Qty, Qtylimit), Qty))
            Else
                ' With lot slicing, the cap is MarketLot times the lot count typed in, or Maxlot
                ' when the box is empty. A non-numeric entry throws in CType, the empty Catch
                ' swallows it, and the function returns the Long default 0.
                Dim TotalLot As Int16
                If txtslicelotsize.Text = "" Then
                    TotalLot = Maxlot
                Else
                    TotalLot = CType(txtslicelotsize.Text, Int16)
                End If

                ' This local Qtylimit hides the field of the same name within this branch only.
                ' For example, a market lot of 50 and 10 lots give a cap of 500, so a quantity of
                ' 1200 returns 500.
                Dim Qtylimit As Long = MarketLot * TotalLot
                Return CLng(IIf(Qty > Qtylimit, Qtylimit, Qty))
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sends a "D" segment order through OrderSender and returns its result. Client users send the
    ''' FOorderDetails snapshot through CreateAndSend_FOOrderV2. Other roles build the request from
    ''' the form controls and m_ fields.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderID As Int64, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String, ByVal Qty As Long, ByVal buysell As String, ByVal order As Custom.FOorderDetails) As Boolean
        Dim bProCli As Boolean = False
        Try
            Dim sClientID As String = ""

            Dim oldQty As Long

            If GlobalParam.UserRole <> UserRole.Client Then
                ' For non-client roles the client comes from the client text box; for clients it
                ' is always the logged-in code.
                sClientID = quavotraClientCode.Text
            Else
                sClientID = g_ClientCode
            End If

            ' Index 0 of the pro/client combo maps to False, any other index to True. Only the
            ' form-based sends use this value; the V2 call takes order.bProCli.
            If Me.cmbProCli.SelectedIndex = 0 Then
                bProCli = False
            Else
                bProCli = True
            End If

            ' The form-based calls send the new quantity plus the quantity already traded. For
            ' example, 100 with 25 traded gives 125, while the V2 client call sends Qty alone.
            oldQty = Qty + order.iOldTradedQty

            If m_PreForExch = True Then
                ' When m_PreForExch is set, the Try is left without sending and the function
                ' returns the Boolean default, False.
                Exit Try
            Else
                Dim oOrderSender As New OrderSender

                If m_sOrderFor = "S" Or (m_sOrderFor = "C" AndAlso (m_RequestType <> 0)) Then
                    ' Stop-loss orders, and cover orders that are not new placements, go through
                    ' ModifySLProfitOrders. Its result is not returned, so SendOrder reports False
                    ' on this path.
                    oOrderSender.ModifySLProfitOrders(sClientID, m_RequestType, buysell, quavotraSymbol.Text, oldQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "D", quavotraInstrument.Text, TextToDouble(quavotraDisQty.Text), TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, sUniqueOrderID, False, bIsDuplicateOrder, bProCli, m_lTerminalID, m_sOrderFor, False, QuavotraAliasCode.Text.Trim, m_bSLTriggered, TextToDouble(quavotraLimitPrice.Text), 0, TextToDouble(quavotraTriggerPrice.Text), 0, 0, TextToDouble(QuavotraTrail.Text))
                Else
                    If GlobalParam.UserRole = UserRole.Client Then

                        Return oOrderSender.CreateAndSend_FOOrderV2(order.sClientCode, order.iRequestType, buysell, order.sSymbol, Qty, order.dOldOrderNumber, order.iOldOrderVolume, order.iOldTradedQty, order.lExchOrderTime, order.sExch, "D", order.sInstrument, order.lExpiryDt, order.dStrikePrice, order.sOptionType, order.bAtMarket, order.dLimitRate, order.dTriggerRate, order.bIOC, order.bStopLoss, order.iScripCode, order.sAfterHours, LocalOrderID, False, bIsDuplicateOrder, order.bProCli, order.lTerminalID, order.p_sALIASCode, order.SLTriggered, sUniqueOrderID, order.sOrdProduct, 0)

                    Else
                        Return oOrderSender.CreateAndSend_FOOrder(sClientID, m_RequestType, buysell, quavotraSymbol.Text, oldQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, m_Exch, "D", quavotraInstrument.Text, lExpiryDt, TextToDouble(cmbStrikePrice.Text), m_OptionType, TextToDouble(quavotraLimitPrice.Text) = 0, TextToDouble(quavotraLimitPrice.Text), TextToDouble(quavotraTriggerPrice.Text), cmbValidity.Text = "IOC", cmbOrderType.Text = "SL", m_ScripCode, m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, bProCli, m_lTerminalID, QuavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID, m_sOrderFor, 0)
                    End If

                End If
            End If


        Catch ex As Exception
            ' A failure while building or sending is logged and reported as False to the caller.
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try

    End Function

End Class

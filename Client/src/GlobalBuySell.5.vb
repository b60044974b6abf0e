' Handles order entry on a buy/sell form for the equity, F&O and MCX commodity segments. It
' resolves a typed symbol against the scrip master, opens a scrip picker on Insert, keeps lot and
' unit quantities in step, and validates and submits MCX orders. On submit, btnSubmitMCX_Click
' checks client conditions and then runs IsValidOrderMCX, which fills m_ScripCode, m_MarketLot,
' lExpiryDt and the tick size before calling ValidationOnQtyMCX. It then shows a confirmation
' dialog, saves the order as a new order or as a modify/cancel, and transmits it through
' SendOrderMCX. Form fields such as m_Exch1, m_RequestType, m_BuySell and m_OldOrderNumber carry
' state between these steps, so validation must run before the save and the send.
Imports Custom
Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed equity symbol to an exact scrip-master row for the chosen exchange and
    ''' copies its exchange, code and series into the form. An empty symbol or no match leaves every
    ''' field as it was.
    ''' </summary>
    Private Sub quavotraSymbolEQ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSymbolEQ.LostFocus
        Try
            Dim sQuery As String = ""
            Dim lngCode As Long = 0
            Dim drExist() As DataRow = Nothing
            ReDim drExist(-1)

            If Len(quavotraSymbolEQ.Text) > 0 Then
                ' Single quotes are doubled so a name containing an apostrophe still forms a valid
                ' filter. Any exchange text other than "NSE" maps to "B". For example, RELIANCE
                ' with NSE gives "Name ='RELIANCE' and Exch = 'N' ".
                sQuery = "Name ='" & Replace(quavotraSymbolEQ.Text, "'", "''") & "' and Exch = '" & IIf(cmbExchange.Text = "NSE", "N", "B") & "' "
                drExist = GetDataRow(g_DSScripMaster, sQuery)
            Else
                Exit Sub
            End If
            If drExist.Length <= 0 Then Exit Sub
            ' Index 0 of cmbExchange is NSE and index 1 is BSE; m_Exch1 is set alongside so later
            ' order code sees the same exchange.
            If drExist(0)("Exch").ToString.Trim = "N" Then
                cmbExchange.SelectedIndex = 0
                m_Exch1 = enumExch.NSE
            ElseIf drExist(0)("Exch").ToString.Trim = "B" Then
                cmbExchange.SelectedIndex = 1
                m_Exch1 = enumExch.BSE
            End If
            quavotraSymbolEQ.Text = drExist(0)("Name").ToString.Trim
            quavotraCodeEQ.Text = drExist(0)("ScripCode").ToString.Trim
            ' The series list is rebuilt with only the matched row's series, so selecting index 0
            ' always succeeds.
            quavotraSeriesEQ.Items.Clear()
            quavotraSeriesEQ.Items.Add(drExist(0)("Series").ToString.Trim)
            quavotraSeriesEQ.SelectedIndex = 0
            cmbOrderType.SelectedIndex = 0
            cmbValidityEQ.SelectedIndex = 0
            If quavotraSymbolEQ.Text <> "" Then
                PanelMarketDepth.Visible = True
                lblNoScrip.Visible = False
            End If
            cmbProCliEQ.SelectedIndex = 0
            ' This tests the panel on frmGlobalBuySell rather than on Me, so depth data and scrip
            ' details are requested only while that panel is visible.
            If frmGlobalBuySell.PanelMarketDepth.Visible = True Then
                PanelMarketDepth.Visible = True
                lblNoScrip.Visible = False
                MarketDepthControl1.Exchange = drExist(0)("Exch").ToString.Trim
                MarketDepthControl1.ExchType = drExist(0)("ExchType").ToString.Trim
                MarketDepthControl1.Symbol = drExist(0)("Name").ToString.Trim
                MarketDepthControl1.TokenNo = drExist(0)("ScripCode").ToString.Trim
                'Added for keeping old scrip 
                'into Marketdepth control
                ExchangeMD = drExist(0)("Exch").ToString.Trim
                ExchTypeMD = drExist(0)("ExchType").ToString.Trim
                SymbolMd = drExist(0)("Name").ToString.Trim
                TokenNoMd = drExist(0)("ScripCode").ToString.Trim
                'upto here
                MarketDepthControl1.BestBid_OI_Req()
                lblFullName.Text = drExist(0)("FullName").ToString
                ' ScripCode goes through CLng; a non-numeric code throws and the catch below logs
                ' it.
                WebSerMethod.ReqForScripDetail(CLng(drExist(0)("ScripCode").ToString.Trim), drExist(0)("Exch").ToString.Trim, drExist(0)("ExchType").ToString.Trim)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Insert opens frmNewScrip modally in single-select mode for the cash segment. After the
    ''' dialog closes, the form raises AddScrips with whatever m_sSelectdCodes then holds.
    ''' </summary>
    Private Sub quavotraSymbolEQ_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraSymbolEQ.KeyUp
        Try
            If e.KeyCode = Keys.Insert Then
                Cursor = Cursors.WaitCursor
                Add_Scrip = New frmNewScrip()
                Add_Scrip.MultiSelect = False
                ' If the exchange text is neither NSE nor BSE, Exch keeps frmNewScrip's own
                ' default.
                If cmbExchange.Text = "NSE" Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.NSE
                ElseIf cmbExchange.Text = "BSE" Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.BSE
                End If
                Add_Scrip.ExchType = frmNewScrip.enumExchType.Cash
                Add_Scrip.ShowDialog()
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent AddScrips(m_sSelectdCodes)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorLog("quavotraSymbolEQ_KeyUp", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' F&amp;O variant: ExchType indexes 1 and 2 both give NSE F&amp;O, and index 3 gives NSE
    ''' currency. Any other index leaves the picker's defaults.
    ''' </summary>
    Private Sub quavotraSymbolFO_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraSymbolFO.KeyUp
        Try
            If e.KeyCode = Keys.Insert Then
                Cursor = Cursors.WaitCursor
                Add_Scrip = New frmNewScrip()
                Add_Scrip.MultiSelect = False
                If ExchType.SelectedIndex = 1 Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.NSE
                    Add_Scrip.ExchType = frmNewScrip.enumExchType.Fno
                ElseIf ExchType.SelectedIndex = 2 Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.NSE
                    Add_Scrip.ExchType = frmNewScrip.enumExchType.Fno
                ElseIf ExchType.SelectedIndex = 3 Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.NSE
                    Add_Scrip.ExchType = frmNewScrip.enumExchType.Currency
                End If
                Add_Scrip.ShowDialog()
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent AddScrips(m_sSelectdCodes)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorLog("quavotraSymbolFO_KeyUp", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The value is stored only; m_iTickSize is the step used when the MCX limit price is changed
    ''' from the keyboard.
    ''' </summary>
    Public WriteOnly Property TickSize() As Integer
        Set(ByVal iNewValue As Integer)
            m_iTickSize = iNewValue
        End Set
    End Property

    ''' <summary>
    ''' Selecting the whole text on focus lets typing replace the old value. The selection length is
    ''' taken from the trimmed text, so leading or trailing spaces change how much is covered.
    ''' </summary>
    Private Sub quavotraLimitPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraLimitPriceFO.GotFocus, quavotraTriggerPriceFO.GotFocus, quavotraDisQtyFO.GotFocus, quavotraLimitPriceMCX.GotFocus, quavotraTriggerPriceMCX.GotFocus, quavotraDisLotMCX.GotFocus
        Try
            ' The cast holds because this handler is attached only to QUAVOTRA controls.
            Dim Obj As QUAVOTRA = CType(sender, QUAVOTRA)
            With Obj
                .SelectionStart = 0
                .SelectionLength = Trim(.Text).Length
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commodity variant: Exch is set to MCX only when rdbExchangeMCX is checked, while ExchType is
    ''' always Commodity.
    ''' </summary>
    Private Sub quavotraSymbol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraSymbol.KeyUp
        Try
            If e.KeyCode = Keys.Insert Then
                Cursor = Cursors.WaitCursor
                Add_Scrip = New frmNewScrip()
                Add_Scrip.MultiSelect = False
                If rdbExchangeMCX.Checked = True Then
                    Add_Scrip.Exch = frmNewScrip.enumExch.MCX
                End If
                Add_Scrip.ExchType = frmNewScrip.enumExchType.Commodity
                Add_Scrip.ShowDialog()
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent AddScrips(m_sSelectdCodes)
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorLog("quavotraSymbolEQ_KeyUp", ex.ToString)
        End Try
    End Sub

    Private Sub nudLotSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudLotSize.KeyPress
        Try
            ' Rejecting minus and decimal-point keys keeps the lot count whole and non-negative
            ' when typed.
            If CStr(e.KeyChar) = "-" Or CStr(e.KeyChar) = "." Then
                e.Handled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub nudLotSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLotSize.ValueChanged
        Try
            ' Total units are lots times the market lot; for example, 3 lots with m_MarketLot 100
            ' show 300. m_MarketLot is refreshed by IsValidOrderMCX.
            txtTotalQty.Text = nudLotSize.Value * m_MarketLot
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbOrderType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrderType.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "chkStopLoss_CheckedChanged", cmbOrderType.SelectedItem)
            ' The trigger price is editable only for SL orders. For any other type it is reset to
            ' 0, matching the "N" stop-loss flag sent later.
            lblTrigPrice.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            quavotraTriggerPriceMCX.Enabled = IIf(cmbOrderType.Text.Trim = "SL", True, False)
            If cmbOrderType.Text.Trim <> "SL" Then
                quavotraTriggerPriceMCX.Text = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a modify or cancel save request from the current MCX fields. A limit price of 0 marks
    ''' a market order; for example, limit 0 gives bMarketOrder "Y". The validity text is parsed
    ''' case-insensitively into OrderValidity; text that is not a member throws, and the method
    ''' returns False.
    ''' </summary>
    Public Function ModifyOrCancelOrderMCX(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String) As Boolean
        'As per new tradtron volume protocol
        Dim bMarketOrder As String = IIf(MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) = 0, "Y", "N")
        Dim bStopLoss As String = IIf(cmbOrderType.Text = "SL", "Y", "N")
        Try
            ' The quantity is the lot count from nudLotSize, not units. The old order number and
            ' broker ID identify the order being changed.
            Return SaveModifyOrCancelOrder(LocalOrderID, ReqType, CLng(nudLotSize.Value), MyFunc.TextToDouble(quavotraDisLotMCX.Text), MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) _
                   , bMarketOrder, bStopLoss, MyFunc.TextToDouble(quavotraTriggerPriceMCX.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, _
                   "D", sUniqueOrderID, [Enum].Parse(GetType(OrderValidity), cmbValidityMCX.Text, True), dtValidUpTo.Value)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

#Region "ORDER VALIDATION AND CHECK SCRIPT ENTRIES"
    ''' <summary>
    ''' Returns False after informing the user. As a side effect it sets m_ScripCode, m_MarketLot
    ''' and lExpiryDt, which the save and send steps rely on.
    ''' </summary>
    Private Function IsValidOrderMCX(ByVal iRequestType As Integer) As Boolean
        Dim bIsValid As Boolean = True
        Dim drSymbol() As DataRow
        Dim sQuery As String = ""
        Dim iTickSize As Short
        Dim sAssetName As String
        If Trim(quavotraSymbol.Text) = "" Then
            Return DispMsg("Scrip cannot be blank", quavotraSymbol)
        End If

        Try
            ' Only the first word of the symbol is used, as a prefix match limited to Exch 'M';
            ' for example, "GOLD 05FEB" gives "Name like 'GOLD%' AND Exch='M'". A known
            ' m_ScripCode narrows the match, and the first matching row wins.
            sQuery &= "Name like '" & Replace(Trim(Split(quavotraSymbol.Text, " ")(0)), "'", "''") & "%' AND Exch='M'"
            If m_ScripCode <> 0 Then sQuery &= " AND ScripCode='" & m_ScripCode & "'"
            drSymbol = g_DSScripMaster.Tables(0).Select(sQuery)

            If drSymbol.GetUpperBound(0) >= 0 Then
                m_ScripCode = drSymbol(0)("ScripCode")
                ' A null MktLot becomes 0, so total and disclosed quantities then compute as 0.
                If IsDBNull(drSymbol(0)("MktLot")) = True Then
                    m_MarketLot = 0
                Else
                    m_MarketLot = drSymbol(0)("MktLot")
                End If
                lExpiryDt = drSymbol(0)("Expiry")
                ' A missing or unconvertible TickSize falls back to 1.
                Try
                    iTickSize = drSymbol(0)("TickSize")
                Catch ex As Exception
                    iTickSize = 1
                End Try
            Else
                Return DispMsg("This is not a valid Symbol Name", quavotraSymbol)
            End If

            ' A non-positive limit price does not fail here; the False flag is passed to
            ' ValidationOnPrice, which decides.
            If MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) <= 0 Then
                bIsValid = False
            End If

            'Added on 08 MAY 2009
            'Scenario- GTD date can not be more then contract expiry date
            If cmbValidityMCX.Text = "GTD" Then
                ' A GTD date must lie between today (GetDate) and the expiry in cmbExpiry. Expiry
                ' text that is not a date throws, and the catch returns False.
                If dtValidUpTo.Value.Date > CDate(cmbExpiry.Text) Then
                    MsgBox("GTD date can not be more then the contract expiry date", MsgBoxStyle.Critical, "Trader Terminal")
                    dtValidUpTo.Focus()
                    Return False
                End If
                If dtValidUpTo.Value.Date < GetDate.Date Then
                    MsgBox("GTD date can not be less then today date", MsgBoxStyle.Critical, "Trader Terminal")
                    dtValidUpTo.Focus()
                    Return False
                End If
            End If
            'up to here

            Dim sExch As String
            Dim os As New OrderSender
            If m_Exch1 = enumExch.MCX Then
                sExch = "M"
                sAssetName = "MCX"
            End If

            ' Price validation receives the SL and IOC flags, the buy/sell side, the scrip code
            ' and the tick size found above.
            If os.ValidationOnPrice(quavotraLimitPriceMCX, quavotraTriggerPriceMCX, bIsValid, cmbOrderType.Text = "SL", m_BuySell, cmbValidityMCX.Text = "IOC", sExch, m_ScripCode, iTickSize) = False Then
                Return False
            End If

            ' Quantity is checked last, after symbol, date and price have all passed.
            If ValidationOnQtyMCX(iRequestType) = False Then Return False

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps ValidationOnQty's code to a result. A code of -1 passes. A code of 0 focuses the client
    ''' code, 1 the lot size and 2 the disclosed quantity. Any other code fails without moving
    ''' focus.
    ''' </summary>
    Private Function ValidationOnQtyMCX(ByVal iRequestType As Integer) As Boolean
        ' The lot count is read through TextToDouble and stored as a Long, so any fraction is
        ' rounded on conversion.
        Dim lOrderQty As Long = MyFunc.TextToDouble(nudLotSize.Text)
        Dim sSeg As String
        Dim iReturn As Integer
        Dim sExchType As String
        Try
            Dim os As New OrderSender
            If m_Exch1 = enumExch.MCX Then
                sSeg = "M"
                Dim sAssetName As String = "MCX"
            End If
            ' sExchType is "D" only for the commodity segment.
            If m_ExchType1 = enumExchType.Commodity Then
                sExchType = "D"
            End If

            ' Disclosed quantity is passed in units from quavotraDisQty, which is disclosed lots times
            ' the market lot. The order quantity is passed as a lot count.
            iReturn = os.ValidationOnQty(iRequestType, m_MarketLot, cmbValidityMCX.Text, lOrderQty, MyFunc.TextToDouble(quavotraDisQty.Text), _
             m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, 0, sSeg, sExchType)

            If iReturn = -1 Then
                Return True
            ElseIf iReturn = 0 Then
                txtClientCode.Focus()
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

#Region "TO SEND THE ORDER IN MCX"
    ''' <summary>
    ''' Submits an MCX order: client checks, field validation, duplicate detection, confirmation,
    ''' local save, send, and then the form closes.
    ''' </summary>
    Private Sub btnSubmitMCX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitMCX.Click
        Dim fC As New frmConfirmation
        Dim lLocalOrderID As Long
        Dim sBuySell As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
        Dim sUniqueOrderID As String = ""
        Try
            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)

            Dim os As New OrderSender

            Dim sExch As String
            If m_Exch1 = enumExch.MCX Then
                sExch = "M"
                Dim sAssetName As String = "MCX"
            End If

            ' Returning here happens before the button is disabled, so it stays usable.
            If os.IsValidConditionForCommodity(txtClientCode.Text, sExch, "D", m_OldOrderNumber, txtClientCode, m_RequestType) = False Then
                Return
            End If
            ' Exit Try runs Finally and then reaches the re-enable line, leaving the form open for
            ' correction.
            If Not IsValidOrderMCX(m_RequestType) Then Exit Try

            ' Disabling the button prevents a second submit while the confirmation dialogs are
            ' open.
            btnSubmitMCX.Enabled = False

            frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)
            Application.DoEvents()

            m_sClientCode = txtClientCode.Text.Trim

            fC.BuySell = Me.OrderType
            ' The duplicate check uses MxLocalOrderID before it is incremented, the total quantity
            ' in units, and a market flag for a limit price of 0 or less.
            Dim bIsDuplicateOrder As Boolean = CheckForDuplicateOrder(MxLocalOrderID, m_ScripCode, fC.BuySell, MyFunc.TextToDouble(txtTotalQty.Text), MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) <= 0, MyFunc.TextToDouble(quavotraLimitPriceMCX.Text), m_sClientCode, m_RequestType)
            If bIsDuplicateOrder Then
                fC.IsDuplicateOrder = True
            Else
                fC.IsDuplicateOrder = False
            End If

            fC.txtMessage.Text = OrderConfirmationMessageComm _
                                (sExch, sBuySell, m_ScripCode, quavotraSymbol.Text, MyFunc.TextToDouble(CStr(nudLotSize.Value)),
                                 MyFunc.TextToDouble(quavotraLimitPriceMCX.Text), MyFunc.TextToDouble(quavotraTriggerPriceMCX.Text), _
                                 (MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) = 0), m_OldTradedQty, MyFunc.TextToDouble(quavotraLimitPriceMCX.Text), m_MarketLot)

            ' The form closes after this block whether or not the user confirms.
            If fC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If bIsDuplicateOrder Then
                    ' No is the default button. Answering No closes the form without saving or
                    ' sending, and Finally still disposes the dialog.
                    If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Me.Close()
                        Exit Sub
                    End If
                End If
                ' The local ID advances only after confirmation, so cancelled attempts do not use
                ' up IDs.
                MxLocalOrderID += 1
                lLocalOrderID = MxLocalOrderID

                ' The ID is the request code, then the day-to-hundredths timestamp, then the local
                ' ID. For example, code "AB" at day 14, 10:30:15.42 with ID 7 gives "AB" &
                ' "1410301542" & "7".
                sUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & MxLocalOrderID

                ' Request type 0 saves a new order with "P". Other types save as modify ("M") when
                ' the type is Modify, otherwise as cancel ("C").
                If m_RequestType = 0 Then
                    SavePlaceOrder1(lLocalOrderID, MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) = 0, (cmbOrderType.Text = "SL"), m_ScripCode, "P", quavotraSymbol.Text, _
                  IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), MyFunc.TextToDouble(CStr(nudLotSize.Value)), MyFunc.TextToDouble(quavotraLimitPriceMCX.Text), _
                  MyFunc.TextToDouble(quavotraTriggerPriceMCX.Text), "D", MyFunc.TextToDouble(quavotraDisLotMCX.Text), sExch, False, "D", sUniqueOrderID, [Enum].Parse(GetType(OrderValidity), cmbValidityMCX.Text, True), dtValidUpTo.Value)
                Else
                    ModifyOrCancelOrderMCX(lLocalOrderID, IIf(m_RequestType = Client.enumRequetType.Modify, "M", "C"), sUniqueOrderID)
                End If

                ' The send uses the same local and unique IDs as the save just made, which ties
                ' the two together.
                SendOrderMCX(lLocalOrderID, bIsDuplicateOrder, sUniqueOrderID)

                ' For client types 15 and 16, the client is passed to AddClientInSupper and the
                ' manager mapping is refreshed again after sending.
                If iClientType = 15 Or iClientType = 16 Then
                    'Add text box trackring
                    If AddClientInSupper(txtClientCode.Text.Trim) Then
                        txtClientCode.Refresh()
                    End If

                    'Add Text box One Ston Down 
                    frmMDI.ChangeManagerMapping(txtClientCode.Text.Trim)


                End If
            End If
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The confirmation dialog is disposed on every path, including errors and the early
            ' close on No.
            fC.Dispose()
        End Try
        ' This line runs after Exit Try, after an exception, or after a normal close, but not
        ' after the Return in the client check.
        btnSubmitMCX.Enabled = True
    End Sub

    ''' <summary>
    ''' Transmits the saved order only when m_PreForExch is False. Otherwise nothing is sent and the
    ''' default False is returned.
    ''' </summary>
    Private Function SendOrderMCX(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal UniqueOrderID As String) As Boolean
        Dim bReturnValue As Boolean
        Dim sExch As String
        Dim iOrderStatus As Boolean = False
        If m_Exch1 = enumExch.MCX Then
            sExch = "M"
            Dim sAssetName As String = "MCX"
        End If
        Try
            iOrderStatus = False
            If m_PreForExch = False Then
                Dim sndOrder As New OrderSender
                ' The quantity is a lot count. The market flag is set when the limit price is 0,
                ' and the IOC and SL flags come from the combos. Expiry, scrip code and market lot
                ' are the values set by IsValidOrderMCX.
                bReturnValue = sndOrder.CreateAndSendCommOrder _
                       (m_RequestType, IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL"), quavotraSymbol.Text, MyFunc.TextToDouble(nudLotSize.Text), _
                         MyFunc.TextToDouble(quavotraDisLotMCX.Text), m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, sExch, _
                         "D", lExpiryDt, MyFunc.TextToDouble(quavotraLimitPriceMCX.Text) = 0, _
                         MyFunc.TextToDouble(quavotraLimitPriceMCX.Text), MyFunc.TextToDouble(quavotraTriggerPriceMCX.Text), (cmbValidityMCX.Text = "IOC"), _
                         (cmbOrderType.Text = "SL"), m_ScripCode, m_AfterHours, LocalOrderID, _
                         False, bIsDuplicateOrder, iOrderStatus, m_lTerminalID, m_MarketLot, [Enum].Parse(GetType(OrderValidity), cmbValidityMCX.Text, True), dtValidUpTo.Value, m_bSLTriggered, UniqueOrderID)
            End If
            Return bReturnValue
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The close action is logged with the request code before the form closes.
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblExchange_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExchange.HandleCreated
        ' Focus goes to the exchange combo as soon as the label's handle exists, during form
        ' creation.
        cmbExchange.Focus()
    End Sub

#End Region

#Region "Code for handle call from user control"

    'For adding or subtracting Tick Size
    Private Sub quavotraLimitPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraLimitPriceMCX.OnKeyDownCheck
        Try
            ' The step is m_iTickSize, set through the TickSize property, not the tick size read
            ' inside IsValidOrderMCX.
            ChangeQUAVOTRAValueForPriceForComm(KeyCode, quavotraLimitPriceMCX, m_iTickSize)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Dimelopment"

    Private Sub quavotraDisLot_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisLotMCX.LostFocus
        Try
            ' A blank disclosed lot is reset to 0 so the TextChanged handler gets a number.
            If quavotraDisLotMCX.Text.Trim = "" Then
                quavotraDisLotMCX.Text = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraDisLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisLotMCX.TextChanged
        Try
            ' Disclosed units are lots times the market lot; for example, 2 lots with m_MarketLot
            ' 100 give 200. Non-numeric text makes CDbl throw, and quavotraDisQty keeps its old
            ' value.
            quavotraDisQty.Text = CDbl(quavotraDisLotMCX.Text) * m_MarketLot
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbValidity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbValidityMCX.SelectedIndexChanged
        Try
            ' GTD enables the date picker, starting from tomorrow, which passes the
            ' not-before-today check. Any other validity disables the picker and sets it to today.
            If cmbValidityMCX.Text.Trim = "GTD" Then
                lblvalidUpTo.Enabled = True
                dtValidUpTo.Enabled = True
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

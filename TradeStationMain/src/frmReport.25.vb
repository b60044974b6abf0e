' Handles the report form's trading buttons: square-off of a net-position row, refreshes of
' holdings, margin, orders, trades and net position, and conversion of a trade or net position to
' another product. Each click handler first checks the typed client code with CheckTLClientCode.
' It then uses the user role to decide which client code is sent, often writing it into the shared
' g_ClientCode before issuing the request. The refresh handlers reset status counters and disable
' their buttons. Timer1_Tick counts those counters up once a second and re-enables the buttons at
' fixed thresholds, so the timer must be running for them to come back. Scrip details are read
' from g_ScripInHash and g_DSScripMaster, keyed by exchange, exchange type and scrip code.
Imports System.Threading
Imports System.Collections.Concurrent
Imports Functions.MyFunc

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region
#Region " Methods "
    ''' <summary>
    ''' Builds an order opposite to the selected net-position row and opens the order window
    ''' prefilled with it. The side is sell (1) when net quantity is positive and buy (0) otherwise,
    ''' and the quantity is the absolute net quantity. For example, a net quantity of -50 opens a
    ''' buy order for 50.
    ''' </summary>
    Private Sub btnSquareOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iBuySell As Int16 = 0
        Dim sKey As String = ""
        Dim dbCurrRate As Double = 0


        Dim sScripName As String = ""
        Dim sSeries As String = ""
        Dim dr As DataGridViewRow = grNetPos.CurrentRow
        Dim sInstType As String = ""
        Dim sOptType As String = ""
        Dim sExpiryDate As String = ""
        Dim dblStrikeRate As Double
        Dim lExcToken As String
        Dim i32_Qty As Int32
        ' Stays "N" unless the reseller/proprietary test below sets it to "Y"; it is passed
        ' through to the order window unchanged.
        Dim aftersquare As String = "N"
        Dim sCategory As String = ""

        Try
            If Not CheckTLClientCode(Trim(quavotraClientCode.Text)) Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            If GlobalParam.AppLoginStatus = False Then Exit Sub


            If grNetPos.CurrentRow Is Nothing Then Exit Sub
            If grNetPos.CurrentRow.Index < 0 Then Exit Sub

            ' Example: a cell value of -75 gives i32_Qty = 75, and the sign is handled separately
            ' when the side is chosen.
            i32_Qty = Math.Abs(TextToDouble(CStr(dr.Cells(m_NetQty).Value)))
            ' A flat position (net quantity 0) has nothing to close, so the handler stops before
            ' any lookup.
            If dr.Cells(m_NetQty).Value = 0 Then
                MsgBox("You can square off only open positions.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                Exit Sub
            End If

            Dim sExch As String
            Dim sExchType As String
            ' The hash key is the plain concatenation of the three parts returned here. For
            ' example, "N", "C" and token "22" give "NC22".
            ScripKeySplit(dr.Cells(m_key).Value, dr.Cells(m_Exchange).Value, sExch, sExchType, lExcToken)
            sKey = sExch + sExchType + lExcToken

            ' When the key is absent, name, series, expiry, strike, option type and category stay
            ' at their empty or zero defaults, and the order window still opens with them.
            If g_ScripInHash.ContainsKey(sKey) Then
                objScripsInHash = (DirectCast(g_ScripInHash.Item(sKey), ScripMasterForHashTbl))

                sScripName = objScripsInHash.Name
                sSeries = objScripsInHash.Series

                sInstType = getInstrumentType(CLng(lExcToken))

                ' Option type mapping: CE becomes CALL and PE becomes PUT. Any other CpType is
                ' passed through as is, except for exchange type "U", where it is left empty.
                If objScripsInHash.CpType.ToString.ToUpper = "CE" Then
                    sOptType = "CALL"
                ElseIf objScripsInHash.CpType.ToString.ToUpper = "PE" Then
                    sOptType = "PUT"
                ElseIf sExchType <> "U" Then
                    sOptType = objScripsInHash.CpType
                End If
                ' Expiry is held as seconds counted from 1980; it is converted to a date and
                ' formatted as, for example, 05/Jan/2023.
                sExpiryDate = Format(SecondsFrom1980ToDt(objScripsInHash.Expiry), "dd/MMM/yyyy")
                dblStrikeRate = objScripsInHash.StrikeRate
                sCategory = objScripsInHash.Category

            End If
            If (GlobalParam.iClientType = GlobalParam.ClientType.Reseller) And (quavotraClientCode.Text = g_PropriteryIDEQ Or quavotraClientCode.Text = g_PropriteryIDMU) Then  'For Proprietory client.they allow square off more than position 
                aftersquare = "Y"
            End If
            ' iBuySell starts at 0 (buy), so only a positive net quantity flips it to sell. A
            ' negative net quantity therefore produces a buy.
            If dr.Cells(m_NetQty).Value > 0 Then
                iBuySell = 1 'Sell
            End If
            ' The rate is fetched for the side the square-off order will take. CChar passes only
            ' the first character of the exchange and exchange type.
            dbCurrRate = getCurrentRate(CLng(lExcToken), IIf(iBuySell = 0, OrderBuySell.BUY, OrderBuySell.SELL), CChar(sExch), CChar(sExchType))
            grNetPos.Focus()

            Dim squareOFProd As String = Mid(dr.Cells("Product").Value, 1, 1)

            ' Only these seven exchange/exchange-type pairs reach the order window; any other pair
            ' leaves the handler without a message.
            If (sExch = "N" And sExchType = "C") Or (sExch = "B" And sExchType = "C") Or (sExch = "B" And sExchType = "D") Or (sExch = "N" And sExchType = "D") Or (sExch = "N" And sExchType = "U") Or (sExch = "M" And sExchType = "D") Or (sExch = "B" And sExchType = "U") Then
                Dim defaultprod As String = "D"
                ' The product defaults to "D" when the cell is blank; otherwise its first letter
                ' is used. Products starting with S or C are refused.
                If dr.Cells("Product").Value.ToString.Trim <> "" Then
                    defaultprod = dr.Cells("Product").Value.ToString.Substring(0, 1)
                    If defaultprod = "S" Or defaultprod = "C" Then
                        MsgBox("Sorry, You not allowed to place square off order for trader multiple product(S).", MsgBoxStyle.Information, "Message")
                        Exit Sub
                    End If
                End If
                ' The order window opens only when the window type is not Classic; with the
                ' Classic type this handler ends without opening anything.
                If GeneralSetting.WindowType <> eWindowType.Classic Then
                    ' The arguments are positional. The row's m_CurrRate value and the freshly
                    ' fetched dbCurrRate fill the two rate slots, followed by the quantity and
                    ' client code. aftersquare, sCategory and defaultprod come later, then today's
                    ' date and Day validity, so reordering would shift their meaning.
                    OpenOrderWindowForODIN(OrderType.Place, iBuySell, sExch, sExchType, CLng(lExcToken), _
                                           sScripName, sSeries, CDbl(dr.Cells(m_CurrRate).Value), dbCurrRate, i32_Qty, 0, False, _
                                           quavotraClientCode.Text, 0, False, True, sInstType, sExpiryDate, dblStrikeRate, sOptType, _
                                           0, 0, 0, 0, False, 0, True, aftersquare, 0, sCategory, defaultprod, _
                                           False, False, False, False, GetDate(), Custom.OrderValidity.Day, False, True, 0, "")
                End If
            End If
        Catch ex As Exception
            ' Failures are written to the error log only; the user sees no message.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Requests holdings for a client. Users other than the super user are held to role checks, and
    ''' their button is disabled until Timer1_Tick re-enables it. The super user gets the typed code
    ''' registered through AddClientInSupper, and the button stays enabled.
    ''' </summary>
    Private Sub btnUpdateHoldings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateHoldings.Click
        Try
            If Not CheckTLClientCode(Trim(quavotraClientCode.Text)) Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            If GlobalParam.UserRole <> Module1.UserRole.SupperUser Then
                If (GlobalParam.iClientType = GlobalParam.ClientType.Reseller) And (quavotraClientCode.Text.Trim = g_PropriteryIDEQ) Then Exit Sub
                If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                    ' A dealer may only request holdings for codes in CTCLClientList. Roles that
                    ' are neither dealer nor super user keep the existing g_ClientCode and ignore
                    ' the text box.
                    If CTCLClientList.IndexOf(quavotraClientCode.Text.Trim) < 0 Then
                        MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                        Exit Sub
                    Else
                        g_ClientCode = quavotraClientCode.Text.ToUpper
                    End If
                End If
                ' Restarting at 0 gives a countdown: Timer1_Tick re-enables the button once the
                ' counter passes 20, which is about 21 seconds at one tick per second.
                m_HoldingBtnStatus = 0
                btnUpdateHoldings.Enabled = False
            ElseIf GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                g_ClientCode = Trim(quavotraClientCode.Text.Trim).ToUpper
                AddClientInSupper(g_ClientCode)
            End If
            frmMDI.WriteSys("Holding request sent", False, False)
            ' The wait state is set before FillholdingAPI is called, and the request always uses
            ' g_ClientCode rather than the text box directly.
            WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.StartForHolding
            FillholdingAPI(g_ClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Requests margin details for g_ClientCode. For the Client role g_ClientCode is left
    ''' untouched, so the text box only affects the client-code match check. Every role that passes
    ''' the checks gets the button disabled for the ten-tick countdown in Timer1_Tick.
    ''' </summary>
    Private Sub btnUpdateMargin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateMargin.Click

        Try
            If Not CheckTLClientCode(Trim(quavotraClientCode.Text)) Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            ' A dealer is limited to codes in CTCLClientList. Other non-client roles, including
            ' the super user, take the typed code, and the super user also registers it through
            ' AddClientInSupper.
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                If (GlobalParam.iClientType = GlobalParam.ClientType.Reseller) And (quavotraClientCode.Text.Trim = g_PropriteryIDEQ) Then Exit Sub
                If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                    If CTCLClientList.IndexOf(quavotraClientCode.Text.Trim) < 0 Then
                        MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                        Exit Sub
                    Else
                        g_ClientCode = quavotraClientCode.Text.ToUpper
                    End If
                Else
                    g_ClientCode = quavotraClientCode.Text.ToUpper
                    If GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                        AddClientInSupper(g_ClientCode)
                    End If
                End If
            End If

            m_MarginbtnStatus = 0
            btnUpdateMargin.Enabled = False

            WebSerMethod.GetMarginInfoRequest(g_ClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Drives the refresh-button countdowns. Each counter climbs by one per tick until its
    ''' threshold, then its buttons are re-enabled and the counter is parked at a value outside the
    ''' counting range until a click resets it. The interval is set to 1000 ms on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Timer1.Interval = 1000
            ' After a reset to 0, tick 1 shows "(14)" and tick 15 shows "(0)". On tick 16 the
            ' counter equals 15, so the buttons are re-enabled and parked at 71, which is above
            ' the <= 60 counting range.
            If m_TradeButtonStatus = 15 Then
                btnUpdateOrders.Text = "&Refresh"
                btnUpdateTrades.Text = "&Refresh"
                btnUpdateNetPosition.Text = "&Refresh"
                btnUpdateOrders.Enabled = True
                btnUpdateTrades.Enabled = True
                btnUpdateNetPosition.Enabled = True

                m_TradeButtonStatus = 71
                CloseWaitSignForOdinBooks(True, False)
            ElseIf m_TradeButtonStatus <= 60 Then
                m_TradeButtonStatus += 1
                ' Split(" ")(0) drops the previous countdown suffix. For example, "&Refresh (3)"
                ' becomes "&Refresh", and the new suffix is then appended.
                btnUpdateOrders.Text = btnUpdateOrders.Text.Split(" ")(0) & " (" & 15 - m_TradeButtonStatus & ")"
                btnUpdateTrades.Text = btnUpdateTrades.Text.Split(" ")(0) & " (" & 15 - m_TradeButtonStatus & ")"
                btnUpdateNetPosition.Text = btnUpdateNetPosition.Text.Split(" ")(0) & " (" & 15 - m_TradeButtonStatus & ")"
            End If

            ' After a reset to 0, the label reads "&Update (19)" after the first tick and "(0)" at
            ' 20. The next tick sees 20, re-enables the button and parks the counter at 71, above
            ' the <= 23 counting range.
            If m_HoldingBtnStatus >= 20 And m_HoldingBtnStatus <= 22 Then
                btnUpdateHoldings.Enabled = True
                m_HoldingBtnStatus = 71
                btnUpdateHoldings.Text = "&Update"
            ElseIf m_HoldingBtnStatus <= 23 Then
                m_HoldingBtnStatus += 1
                btnUpdateHoldings.Text = "&Update (" & 20 - m_HoldingBtnStatus & ")"
            End If

            ' Counting up from 0, btnGetRates comes back after 39 ticks. Parking at 71 stops
            ' further counting because 71 is above 60.
            If m_getRatebtnStatus = 39 Then
                btnGetRates.Enabled = True
                m_getRatebtnStatus = 71
            ElseIf m_getRatebtnStatus <= 60 Then
                m_getRatebtnStatus += 1
            End If

            ' Tick 1 after a reset shows "(9)" and tick 10 shows "(0)"; the next tick enables the
            ' button. Parking at 20 keeps this branch true, so every later tick re-applies the
            ' "Refresh" text and the enabled state.
            If m_MarginbtnStatus >= 10 Then
                btnUpdateMargin.Text = "Refresh"
                btnUpdateMargin.Enabled = True
                m_MarginbtnStatus = 20
            ElseIf m_MarginbtnStatus <= 10 Then
                m_MarginbtnStatus += 1
                btnUpdateMargin.Text = btnUpdateMargin.Text.Split(" ")(0) & " (" & 10 - m_MarginbtnStatus & ")"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the orders, trades and net-position refresh buttons. The Client role always uses
    ''' g_ClientCode; other roles must type a code. After validation, ChangeCurrentClient runs and
    ''' orders and trades are requested for that code.
    ''' </summary>
    Private Sub btnUpdateNetPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateNetPosition.Click, btnUpdateOrders.Click, btnUpdateTrades.Click
        Try
            If Not CheckTLClientCode(Trim(quavotraClientCode.Text)) Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If
            Dim ClientCode As String = ""
            UserActionLog("frmReport", "RefreshOrder", sender.ToString)
            If GlobalParam.UserRole <> Module1.UserRole.Client And quavotraClientCode.Text.Trim = "" Then
                MsgBox("Please enter the client code", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                ClientCode = quavotraClientCode.Text.Trim
            Else
                ClientCode = g_ClientCode
            End If
            ' Cleared before the role checks, so the list is emptied even when a later check
            ' exits.
            arrOrdReqCode.Clear()
            If (GlobalParam.iClientType = GlobalParam.ClientType.Reseller) And (ClientCode = g_PropriteryIDEQ) Then Exit Sub
            If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                    MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If
            ElseIf GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                ' For the super user, g_ClientCode is replaced and registered only when the code
                ' is missing from CTCLClientList. The request below still uses ClientCode either
                ' way.
                If (CTCLClientList.IndexOf(ClientCode.Trim) < 0) Then
                    g_ClientCode = ClientCode.Trim.ToUpper
                    AddClientInSupper(g_ClientCode)
                End If
            End If
            ' Only non-super users get the 15-tick countdown; the super user's buttons stay
            ' enabled.
            If GlobalParam.UserRole <> Module1.UserRole.SupperUser Then
                m_TradeButtonStatus = 0
                btnUpdateOrders.Enabled = False
                btnUpdateTrades.Enabled = False
                btnUpdateNetPosition.Enabled = False
            End If

            ChangeCurrentClient()
            RequestForOrderAndTrade(ClientCode, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub btnPositionConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPositionConvert.Click, btnTradesConvert.Click
        Try
            Dim iSelectedRow As Integer = 0
            Dim sBuySell As String
            Dim sBuyQty As String, sSellQty As String
            Dim sExch As String, sExchType As String, sProduct As String, sScripCode As String, sScripName As String
            Dim sMTFFlag As String
            If CType(sender, Button).Name.ToLower = "btntradesconvert" Then
                If grTrades.Rows.Count = 0 Then Exit Sub
                ' The row is taken from the first selected cell, not from the current row.
                iSelectedRow = grTrades.SelectedCells(0).RowIndex

                sExch = CStr(grTrades.Rows(iSelectedRow).Cells(m_Exch).Value)
                sExchType = CStr(grTrades.Rows(iSelectedRow).Cells(m_ExchType).Value)

                If sExchType <> "C" And sExchType <> "D" And sExchType <> "U" Then
                    Exit Sub
                End If

                If sExch = "M" And sExchType = "D" Then
                    Exit Sub
                End If

                Dim sExchangeTradeID As String = CStr(grTrades.Rows(iSelectedRow).Cells(m_ExchTradeID).Value)
                Dim sExchangeOrdID As String = CStr(grTrades.Rows(iSelectedRow).Cells(m_ExchangeOrderID).Value)
                sProduct = CStr(grTrades.Rows(iSelectedRow).Cells("Product").Value)
                sScripCode = CStr(grTrades.Rows(iSelectedRow).Cells(m_ScripCode).Value)
                sScripName = CStr(grTrades.Rows(iSelectedRow).Cells(m_Name).Value)
                ' A trade its confirmation brought has no MTF flag until the trade book's Refresh; its
                ' order's flag is taken below.
                sMTFFlag = CStr(grTrades.Rows(iSelectedRow).Cells("MTFFlag").Value & "")

                Dim dtOrderHistory As DataTable = Nothing
                Dim iMktLot As Integer = 1
                ' When no scrip matches, CopyToDataTable throws on the empty result and the Catch
                ' below logs it, so no window opens.
                dtOrderHistory = g_DSScripMaster.Tables(0).Select("Exch='" & sExch & "' AND ExchType='" & sExchType & "' AND Scripcode='" & sScripCode & "'").CopyToDataTable()
                If dtOrderHistory.Rows.Count > 0 Then
                    iMktLot = CInt(dtOrderHistory.Rows(0)("MktLot"))
                End If

                sBuySell = CStr(grTrades.Rows(iSelectedRow).Cells(m_BuySell).Value)
                ' Only one side carries the quantity. For example, a "B" trade of 100 gives
                ' sBuyQty "100" and sSellQty "0".
                sBuyQty = CStr(IIf(sBuySell = "B", grTrades.Rows(iSelectedRow).Cells(m_Qty).Value, 0))
                sSellQty = CStr(IIf(sBuySell = "S", grTrades.Rows(iSelectedRow).Cells(m_Qty).Value, 0))

                Dim dtOrderReqStatus As DataTable = Nothing

                ' Looks up the trade's order in the order history by its exchange order ID, as
                ' grTrades_RowEnter does.
                dtOrderReqStatus = g_DSOrderHistory.Tables(0).AsEnumerable().Where( _
                                                                          Function(row) row("ExchOrderID").ToString() = sExchangeOrdID).CopyToDataTable()


                ' An order with OrderValidity 1 is not converted. When no order row is found, the
                ' trade's own MTF flag stands.
                If (Not dtOrderReqStatus Is Nothing) AndAlso (dtOrderReqStatus.Rows.Count > 0) Then
                    If dtOrderReqStatus.Rows(0)("OrderValidity") = 1 Then Exit Sub
                    If sMTFFlag = "" Then sMTFFlag = CStr(dtOrderReqStatus.Rows(0)("MTFFlag") & "")
                End If

                If (sProduct.ToUpper.Substring(0, 1) = "D") Or (sProduct.ToUpper.Substring(0, 1) = "I") Then
                    ' The window opens only when at least one quantity is non-zero, and any
                    ' MTF-flagged trade is refused first.
                    If (CDbl(sBuyQty) = 0 And CDbl(sSellQty) = 0) = False Then
                        If sMTFFlag = "Y" Then
                            MsgBox("Sorry, You not allowed to convert MFT trades", MsgBoxStyle.Information, "Message")
                            Exit Sub
                        Else
                            OpenPositionConversionWindow(ConversionType.Trades, sExchangeTradeID, sExchangeOrdID, sProduct, sExch, sExchType, _
                                                  sScripCode, sScripName, sBuySell, CInt(sBuyQty), CInt(sSellQty), iMktLot)
                        End If
                    End If
                End If
            ElseIf CType(sender, Button).Name.ToLower = "btnpositionconvert" Then
                Dim dtTemp As DataTable
                ' The grid's last row is never offered for conversion, so a grid of one row exits
                ' here and a selection on the last row exits below.
                If grNetPos.Rows.Count <= 1 Then Exit Sub
                iSelectedRow = grNetPos.SelectedCells(0).RowIndex

                If iSelectedRow = grNetPos.Rows.Count - 1 Then Exit Sub

                ' Here the scrip code comes out of the row key through ScripKeySplit, rather than
                ' from a separate column as in the trades branch.
                ScripKeySplit(grNetPos.Rows(iSelectedRow).Cells(m_key).Value, grNetPos.Rows(iSelectedRow).Cells(m_Exchange).Value, sExch, sExchType, sScripCode)

                If sExchType <> "C" And sExchType <> "D" And sExchType <> "U" Then
                    Exit Sub
                End If

                If sExch = "M" And sExchType = "D" Then
                    Exit Sub
                End If

                sProduct = CStr(grNetPos.Rows(iSelectedRow).Cells("Product").Value)
                sScripName = CStr(grNetPos.Rows(iSelectedRow).Cells(m_Name).Value)

                Dim iMktLot As Integer = 1

                dtTemp = g_DSScripMaster.Tables(0).Select("Exch='" & sExch & "' AND ExchType='" & sExchType & "' AND Scripcode='" & sScripCode & "'").CopyToDataTable()
                If dtTemp.Rows.Count > 0 Then
                    iMktLot = CInt(dtTemp.Rows(0)("MktLot"))
                End If

                sBuyQty = grNetPos.Rows(iSelectedRow).Cells(m_BuyQty).Value
                sSellQty = grNetPos.Rows(iSelectedRow).Cells(m_SellQty).Value

                ' The side is "B" whenever any buy quantity exists. For example, buy 0 and sell 50
                ' gives "S", while buy 10 and sell 50 gives "B".
                sBuySell = If(CDbl(sBuyQty) > 0, "B", "S")

                If (sProduct.ToUpper.Substring(0, 1) = "D") Or (sProduct.ToUpper.Substring(0, 1) = "I") Then
                    If (CDbl(sBuyQty) = 0 And CDbl(sSellQty) = 0) = False Then
                        ' Position conversion has no single trade or order behind it, so both IDs
                        ' are passed as empty strings.
                        OpenPositionConversionWindow(ConversionType.Position, "", "", sProduct, sExch, sExchType, _
                                                          sScripCode, sScripName, sBuySell, CInt(sBuyQty), CInt(sSellQty), iMktLot)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

End Class

' CancelAll cancels every open order in the orders grid at once, after the user confirms a summary
' message built by CreateConfirmationMess. It walks the grid rows and keeps those whose status is
' still cancellable. For each one it reads scrip details from g_ScripInHash and exchange details
' from the g_DSOrderHistory row with the same broker order ID. It records the cancel with
' SaveModifyOrCancelOrder and then sends it through the OrderSender method chosen by product and
' exchange segment. Each send takes the next MxLocalOrderID, and working variables are shared
' across iterations, so one row's values can reach the next.
Imports TradeStationMain.Custom
Imports Functions.MyFunc
Imports C1.Win.C1FlexGrid
Imports System.Management

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves without sending anything when the user is not logged in, when the confirmation text
    ''' is blank, or when the dialog returns Cancel; each of these exits still passes through the
    ''' Finally block.
    ''' </summary>
    Private Sub CancelAll()

        Dim m_confirm As New frmConfirmation
        ' m_Row indexes grid rows and is an Int16, so it counts only up to 32767; m_Row1 holds the
        ' local order ID taken for the current row and is reused by the follow-up save after
        ' sending.
        Dim m_Row As Int16, m_Row1 As Integer = 0
        Dim m_Mess As String
        ' m_Key serves two roles: first the scrip lookup key, then the DataTable filter expression
        ' for the history lookup.
        Dim m_dtRow() As DataRow, Series As String = "", m_Key As String = "", m_OrderRequestCode As String = "", Instrument_Type As String = ""
        Dim m_Strike As Double = 0, ExpDate As Integer, OptionType As String = "", MktLot As Integer, ExcOrdTime As Long
        Dim m_blnIsSLRaised As Boolean = False, sExchAfterHours As String = "N", dtExchangeOrderVal As Date
        Dim sides As String = ""
        Dim terminalID As Long = 0
        Dim bln_IsProprietary As Boolean = False
        Dim sClientCode As String
        ' nordervalidity is set only when the validity cell holds one of six codes; otherwise it
        ' keeps the previous row's value, or the enum default on the first row.
        Dim nordervalidity As Custom.OrderValidity
        Dim clientType As String, disclosedQuantity As Long = 0

        Try
            ' "D" applies only until a history row is found, because clientType is set once here
            ' and never reset inside the loop.
            clientType = "D"
            Me.Cursor = Cursors.WaitCursor

            ' The wait cursor is already set at this point, but Finally restores it on this early
            ' exit.
            If AppLoginStatus = False Then Exit Sub

            ' A blank or whitespace-only message ends the method before the dialog is ever shown.
            m_Mess = CreateConfirmationMess()

            If Trim(m_Mess) = "" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Client users always cancel under their own login code; other roles use the trimmed,
            ' upper-cased code from the text box, and that one code is used for every row.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                sClientCode = Module1.g_ClientCode
            Else
                sClientCode = quavotraClientCode.Text.Trim().ToUpper
            End If

            m_confirm.txtMessage.Text = m_Mess
            m_confirm.MyWidth = 700
            m_confirm.txtMessage.ScrollBars = RichTextBoxScrollBars.Vertical

            ' Only a Cancel result stops here; any other dialog result goes on to cancel orders.
            If m_confirm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            For m_Row = 0 To grOrders.RowCount - 1

                With grOrders.Rows(m_Row)

                    ' Only rows whose Expand cell has a non-empty tooltip are considered; all
                    ' others are skipped without any call.
                    If .Cells("Expand").ToolTipText <> "" Then

                        ' Six statuses qualify, one of them the literal text "Modified"; because
                        ' Or does not short-circuit, every comparison is evaluated even after one
                        ' matches.
                        If .Cells(m_Status).Value = OrdStatusConfByExch Or .Cells(m_Status).Value = OrdStatusPartlyExec Or grOrders.Rows(m_Row).Cells(m_Status).Value = "Modified" Or grOrders.Rows(m_Row).Cells(m_Status).Value = OrdStatusAHPlaced Or grOrders.Rows(m_Row).Cells(m_Status).Value = OrdStatusAHModified Or grOrders.Rows(m_Row).Cells(m_Status).Value = OrdStatusSLTriggred Then
                            Dim vtd_vald As Boolean = False
                            With grOrders.Rows(m_Row)

                                ' The key joins exchange, exchange type and scrip code, e.g. "N" &
                                ' "C" & "2885" gives "NC2885"; a row whose key is not in
                                ' g_ScripInHash is skipped silently, with no save and no send.
                                m_Key = .Cells(m_Exch).Value & .Cells(m_ExchType).Value & .Cells(m_ScripCode).Value

                                If g_ScripInHash.ContainsKey(m_Key) Then

                                    ' objScripsInHash is not a local variable, so each matched row
                                    ' overwrites it.
                                    objScripsInHash = g_ScripInHash.Item(m_Key)
                                    Series = objScripsInHash.Series
                                    Instrument_Type = getInstrumentType(.Cells(m_ScripCode).Value)
                                    OptionType = objScripsInHash.CpType
                                    ExpDate = objScripsInHash.Expiry
                                    m_Strike = objScripsInHash.StrikeRate
                                    MktLot = objScripsInHash.MktLot

                                    m_Key = "BrokerOrderId ='" & .Cells(m_BrokerOrderID).Value & "'"
                                    m_dtRow = GetDataRow(g_DSOrderHistory, m_Key, "")

                                    ' When no history row matches, ExcOrdTime, terminalID,
                                    ' disclosedQuantity, clientType, sExchAfterHours,
                                    ' dtExchangeOrderVal and bln_IsProprietary keep the values from the previous row,
                                    ' because they are declared outside the loop.
                                    If m_dtRow.GetUpperBound(0) >= 0 Then
                                        ExcOrdTime = m_dtRow(0).Item("exchordertime")
                                        terminalID = m_dtRow(0).Item("TerminalID")
                                        disclosedQuantity = m_dtRow(0).Item("DisclosedQty")
                                        ' The MTF flag takes precedence: "Y" makes the client type
                                        ' "Paylater", and any other non-null value falls back to
                                        ' the OrderFor text.
                                        clientType = If(Not IsDBNull(m_dtRow(0).Item("MTFFlag")) AndAlso m_dtRow(0).Item("MTFFlag").ToString() = "Y", "Paylater", m_dtRow(0).Item("OrderFor").ToString())
                                        sExchAfterHours = m_dtRow(0).Item("AfterHours")
                                        ' A null validity date becomes Nothing, which is Date's
                                        ' default value, rather than keeping the previous row's
                                        ' date.
                                        If Not IsDBNull(m_dtRow(0).Item("OrderValidityUpto")) Then
                                            dtExchangeOrderVal = m_dtRow(0).Item("OrderValidityUpto")
                                        Else
                                            dtExchangeOrderVal = Nothing
                                        End If
                                        ' Any value other than exactly "N" marks the order
                                        ' proprietary.
                                        bln_IsProprietary = IIf(m_dtRow(0).Item("PropriteryOrd") = "N", False, True)
                                    End If

                                    ' The counter is raised once per qualifying row, before any
                                    ' send, and is copied into m_Row1 so the save at the end of
                                    ' the row uses the same ID.
                                    MxLocalOrderID += 1
                                    m_Row1 = MxLocalOrderID

                                    ' The request code is the trimmed prefix, then the time as
                                    ' ddHHmmssff, then the counter; for example, prefix "AB" on
                                    ' day 05 at 14:03:27.45 with ID 17 gives "AB051403274517".
                                    m_OrderRequestCode = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & MxLocalOrderID

                                    ' Any value other than "B" is treated as a sell.
                                    If .Cells(m_BuySell).Value = "B" Then
                                        sides = "BUY"

                                    Else
                                        sides = "SELL"
                                    End If

                                    ' For GTD and VTD the grid's validity date replaces the one
                                    ' from history; vtd_vald is re-declared as False on every
                                    ' qualifying row and becomes True only for VTD.
                                    If .Cells(m_OrderValidity).Value = "GTD" Then
                                        nordervalidity = OrderValidity.GTD
                                        dtExchangeOrderVal = .Cells(m_OrderValidityDate).Value

                                    ElseIf .Cells(m_OrderValidity).Value = "VTD" Then
                                        nordervalidity = OrderValidity.VTD
                                        vtd_vald = True
                                        dtExchangeOrderVal = .Cells(m_OrderValidityDate).Value

                                    ElseIf .Cells(m_OrderValidity).Value = "GTC" Then
                                        nordervalidity = OrderValidity.GTC

                                    ElseIf .Cells(m_OrderValidity).Value = "EOS" Then
                                        nordervalidity = OrderValidity.EOS

                                    ElseIf .Cells(m_OrderValidity).Value = "IOC" Then
                                        nordervalidity = OrderValidity.IOC

                                    ElseIf .Cells(m_OrderValidity).Value = "DAY" Then
                                        nordervalidity = OrderValidity.Day

                                    End If

                                    ' Products "S" and "C" with a non-zero SMO trigger rate take
                                    ' the advanced path on any exchange; the same products with a
                                    ' zero trigger rate match none of the branches below, so
                                    ' nothing is saved or sent for them.
                                    If (.Cells("Product").Value = "S" Or .Cells("Product").Value = "C") AndAlso .Cells(m_SMOSLTriggerRate).Value <> 0 Then
                                        Call SaveModifyOrCancelOrder(MxLocalOrderID, "C", .Cells(m_Qty).Value, 0, TextToDouble(.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, Trim(.Cells(m_WithSL).Value), TextToDouble(.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, dtExchangeOrderVal, sClientCode, "", 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))

                                        Dim objOrdSrc As New OrderSender
                                        ' For non-client roles the client code is added to client
                                        ' once, without duplicates, before CheckClientlist runs.
                                        If GlobalParam.UserRole <> Module1.UserRole.Client Then
                                            If client.Contains(sClientCode) = False Then
                                                client.Add(sClientCode)

                                            End If
                                            CheckClientlist()
                                        End If
                                        m_blnIsSLRaised = objOrdSrc.CreateAndSendSMOrderAdvanced(sClientCode, 2, sides, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, ExcOrdTime, .Cells(m_Exch).Value, .Cells(m_ExchType).Value, Series, 0, IIf(.Cells(m_AtMarket).Value = "Y", True, False), TextToDouble(.Cells(m_Rate).Value), TextToDouble(.Cells(m_TriggerRate).Value), False, Trim(.Cells(m_WithSL).Value) = "Y", .Cells(m_ScripCode).Value, sExchAfterHours, m_Row1, 0, False, False, bln_IsProprietary, terminalID, .Cells("Product").Value, False, "", Trim(.Cells(m_SLTriggered).Value) = "Y", m_OrderRequestCode, 0, 0, 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLLimitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_Rate).Value), .Cells("Product").Value, TextToDouble(.Cells(m_TriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))

                                    Else

                                        ' Below this point the sender is chosen by exchange and
                                        ' exchange type; a combination that matches none of the
                                        ' four branches is neither saved nor sent.
                                        If .Cells("Product").Value <> "S" AndAlso .Cells("Product").Value <> "C" Then
                                            ' Cash segment: exchange N or B with type C.
                                            If (.Cells(m_Exch).Value = "N" And .Cells(m_ExchType).Value = "C") Or (.Cells(m_Exch).Value = "B" And .Cells(m_ExchType).Value = "C") Then
                                                Call SaveModifyOrCancelOrder(MxLocalOrderID, "C", .Cells(m_Qty).Value, 0, TextToDouble(.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, Trim(.Cells(m_WithSL).Value), TextToDouble(.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, dtExchangeOrderVal, sClientCode, "", 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))
                                                Dim objectCash As New OrderSender
                                                ' The final argument is True only when this row
                                                ' found a history entry whose MTFFlag is "Y"; the
                                                ' bounds check stops an empty lookup from being
                                                ' indexed.
                                                m_blnIsSLRaised = objectCash.CreateAndSend_CashOrderV2(sClientCode, 2, sides, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, ExcOrdTime, .Cells(m_Exch).Value, Series, 0, IIf(.Cells(m_AtMarket).Value = "Y", True, False), TextToDouble(.Cells(m_Rate).Value), TextToDouble(.Cells(m_TriggerRate).Value), False, vtd_vald, Trim(.Cells(m_WithSL).Value) = "Y", .Cells(m_ScripCode).Value, sExchAfterHours, m_Row1, False, False, bln_IsProprietary, terminalID, clientType, False, "", Trim(.Cells(m_SLTriggered).Value) = "Y", m_OrderRequestCode, dtExchangeOrderVal, IIf(m_dtRow.GetUpperBound(0) >= 0 AndAlso m_dtRow(0).Item("MTFFlag").ToString() = "Y", True, False))

                                            ElseIf (.Cells(m_Exch).Value = "N" Or .Cells(m_Exch).Value = "B") And .Cells(m_ExchType).Value = "U" Then
                                                Call SaveModifyOrCancelOrder(MxLocalOrderID, "C", .Cells(m_Qty).Value, 0, TextToDouble(.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, Trim(.Cells(m_WithSL).Value), TextToDouble(.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, dtExchangeOrderVal, sClientCode, "", 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))
                                                Dim objCurrOrdSrc As New OrderSender
                                                m_blnIsSLRaised = objCurrOrdSrc.CreateAndSend_CurrOrderV2(sClientCode, 2, sides, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, ExcOrdTime, .Cells(m_Exch).Value, .Cells(m_ExchType).Value, Instrument_Type, ExpDate, m_Strike, OptionType, IIf(.Cells(m_AtMarket).Value = "Y", True, False), TextToDouble(.Cells(m_Rate).Value), TextToDouble(.Cells(m_TriggerRate).Value), False, Trim(.Cells(m_WithSL).Value) = "Y" And Trim(.Cells(m_SLTriggered).Value) = "N", .Cells(m_ScripCode).Value, sExchAfterHours, m_Row1, False, False, bln_IsProprietary, terminalID, "", Trim(.Cells(m_SLTriggered).Value) = "Y", m_OrderRequestCode, clientType, disclosedQuantity)
                                            ElseIf (.Cells(m_Exch).Value = "M" And .Cells(m_ExchType).Value = "D") Or (.Cells(m_Exch).Value = "M" And .Cells(m_ExchType).Value = "U") Or (.Cells(m_Exch).Value = "N" And .Cells(m_ExchType).Value = "X") Or (.Cells(m_Exch).Value = "N" And .Cells(m_ExchType).Value = "S") Then
                                                Call SaveModifyOrCancelOrder(MxLocalOrderID, "C", .Cells(m_Qty).Value, 0, TextToDouble(.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, Trim(.Cells(m_WithSL).Value), TextToDouble(.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, dtExchangeOrderVal, sClientCode, "", 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))
                                                Dim objCommOrdSrc As New OrderSender
                                                m_blnIsSLRaised = objCommOrdSrc.CreateAndSend_CommOrderV2(sClientCode, 2, sides, .Cells(m_Name).Value, .Cells(m_Qty).Value, 0, .Cells(m_ExchangeOrderID).Value, 0, .Cells(m_TradedQty).Value, ExcOrdTime, .Cells(m_Exch).Value, .Cells(m_ExchType).Value, ExpDate, IIf(.Cells(m_AtMarket).Value = "Y", True, False), .Cells(m_Rate).Value, .Cells(m_TriggerRate).Value, False, Trim(.Cells(m_WithSL).Value) = "Y", .Cells(m_ScripCode).Value, sExchAfterHours, .Cells(m_LocalOrderID).Value, False, False, False, terminalID, MktLot, nordervalidity, dtExchangeOrderVal, Trim(.Cells(m_SLTriggered).Value) = "Y", m_OrderRequestCode, clientType)

                                            ElseIf (.Cells(m_Exch).Value = "N" And .Cells(m_ExchType).Value = "D") Or (.Cells(m_Exch).Value = "B" And .Cells(m_ExchType).Value = "D") Then
                                                Call SaveModifyOrCancelOrder(MxLocalOrderID, "C", .Cells(m_Qty).Value, 0, TextToDouble(.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, Trim(.Cells(m_WithSL).Value), TextToDouble(.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, dtExchangeOrderVal, sClientCode, "", 0, TextToDouble(.Cells(m_SMOProfitRate).Value), TextToDouble(.Cells(m_SMOSLTriggerRate).Value), TextToDouble(.Cells(m_SMOTrailingSL).Value))

                                                Dim objFOOrdSrc As New OrderSender
                                                ' The stop-loss flag is True only while the order
                                                ' has a stop-loss that has not yet triggered, the
                                                ' same test used for currency.
                                                m_blnIsSLRaised = objFOOrdSrc.CreateAndSend_FOOrderV2(sClientCode, 2, sides, .Cells(m_Name).Value, .Cells(m_Qty).Value, .Cells(m_ExchangeOrderID).Value, .Cells(m_Qty).Value, .Cells(m_TradedQty).Value, ExcOrdTime, .Cells(m_Exch).Value, .Cells(m_ExchType).Value, Instrument_Type, ExpDate, m_Strike, OptionType, IIf(.Cells(m_AtMarket).Value = "Y", True, False), TextToDouble(.Cells(m_Rate).Value), TextToDouble(.Cells(m_TriggerRate).Value), False, Trim(.Cells(m_WithSL).Value) = "Y" And Trim(.Cells(m_SLTriggered).Value) = "N", .Cells(m_ScripCode).Value, sExchAfterHours, m_Row1, False, False, bln_IsProprietary, terminalID, "", Trim(.Cells(m_SLTriggered).Value) = "Y", m_OrderRequestCode, .Cells("Product").Value, disclosedQuantity)

                                            End If
                                        End If
                                        ' A True result causes a second save under the same m_Row1
                                        ' and request code, with zero SMO rates and the current
                                        ' date as the validity date; the reset matters because
                                        ' some paths above never reassign the flag.
                                        If m_blnIsSLRaised = True Then
                                            Call SaveModifyOrCancelOrder(m_Row1, "C", .Cells(m_Qty).Value, 0, (.Cells(m_Rate).Value), .Cells(m_AtMarket).Value, .Cells(m_WithSL).Value, (.Cells(m_TriggerRate).Value), OrdStatusSent25p, .Cells(m_ExchangeOrderID).Value, .Cells(m_BrokerOrderID).Value, .Cells("Product").Value, m_OrderRequestCode, nordervalidity, GetDate, sClientCode, "", 0, 0, 0, 0)
                                            m_blnIsSLRaised = False
                                        End If
                                        ' Every qualifying row, sent or not, pumps UI messages and
                                        ' pauses for 70 ms, so 100 such rows add at least 7
                                        ' seconds.
                                        Application.DoEvents()
                                        Threading.Thread.Sleep(70)
                                    End If

                                End If

                            End With
                        End If
                    End If

                End With

            Next


        Catch ex As Exception
            ' An exception on any row ends the whole loop, so later rows are not cancelled. It is
            ' logged, and the user is told that the cancel-all stopped partway.
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Cancel All stopped before all orders were cancelled. Please check the order book for open orders.", MsgBoxStyle.Exclamation, "Trade Station")

        Finally
            ' The Finally block runs on every exit path, including the early Exit Sub calls, so
            ' the cursor is always restored.
            Me.Cursor = Cursors.Default
            ' The dialog is created when the method starts, so it is disposed here even when the
            ' method exits before showing it.
            m_confirm.Dispose()
        End Try

    End Sub

End Class

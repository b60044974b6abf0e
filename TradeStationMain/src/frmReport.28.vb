' Opens an order-entry window to modify or cancel the order selected in the grOrders grid. The
' selected row supplies the side, exchange, scrip code, quantities, rates and flags, and
' g_ScripInHash supplies the category, expiry, strike, option type and series. The first matching
' row of g_DSOrderHistory supplies the exchange order time, disclosed quantity, terminal and
' order-for values. The exchange code and exchange type then decide which fields are filled and
' which window gets them: OpenAdvanceTmo, OpenOrderWindowForODIN, or none. Any exception is passed
' to ErrorLog and not raised.
Option Explicit On


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Grid and Functions"

#Region "Orders"

    ''' <summary>
    ''' OrderStatus chooses between modify and cancel handling. The method returns without opening
    ''' anything if the user is not logged in, the grid is empty, there is no valid current row,
    ''' validation fails, or the user declines the cancel prompt.
    ''' </summary>
    Private Sub OpenOrderWindowTT5(ByVal OrderStatus As OrderChangeStatus)
        Try
            If GlobalParam.AppLoginStatus = False Then Exit Sub
            If grOrders.RowCount <= 0 Then Exit Sub
            If grOrders.CurrentRow.Index < 0 Then Exit Sub
            If grOrders.CurrentRow.Index >= 0 Then
                Dim Rate As Double = 0.0
                Dim Rowcount As Integer = 0
                Dim rwOrderBook As DataGridViewRow
                Dim Category As String = ""
                Dim IsExec As Boolean = False
                Dim buysell As Short = 0
                Dim sExpiry As String = ""
                Dim Series As String = ""
                Dim IsPending As Boolean
                rwOrderBook = grOrders.CurrentRow
                ' A flag counts as set only when the cell holds exactly "Y". Any other value,
                ' including blank, gives False. The same test is used for the SL-triggered and
                ' at-market flags below.
                Dim bIsSL As Boolean = If(rwOrderBook.Cells(m_WithSL).Value = "Y", True, False)
                Dim bIsSLMarketOrder As Boolean = If(rwOrderBook.Cells(m_SLTriggered).Value = "Y", True, False)
                Dim ValidityDate As Date
                Dim iOrderValidity As OrderValidity
                ' Maps the grid's validity text to the OrderValidity enum. Only GTD reads a
                ' validity date here. An unmatched text leaves iOrderValidity at its default. Some
                ' exchange branches below overwrite both values.
                If rwOrderBook.Cells(m_OrderValidity).Value = "GTD" Then
                    iOrderValidity = Custom.OrderValidity.GTD
                    ValidityDate = rwOrderBook.Cells(m_OrderValidityDate).Value
                ElseIf rwOrderBook.Cells(m_OrderValidity).Value = "GTC" Then
                    iOrderValidity = Custom.OrderValidity.GTC
                ElseIf rwOrderBook.Cells(m_OrderValidity).Value = "EOS" Then
                    iOrderValidity = Custom.OrderValidity.EOS
                ElseIf rwOrderBook.Cells(m_OrderValidity).Value = "IOC" Then
                    iOrderValidity = Custom.OrderValidity.IOC
                ElseIf rwOrderBook.Cells(m_OrderValidity).Value = "DAY" Then
                    iOrderValidity = Custom.OrderValidity.Day
                End If
                Dim IsAtMarketOrder As Boolean = If(rwOrderBook.Cells(m_AtMarket).Value = "Y", True, False)

                Dim Expiry As String = ""
                Dim StrikePrice As Double = 0.0
                Dim cpType As String = ""
                Dim orderNo As Long = 0
                Dim exchangeordertime As Long = 0
                Dim ISAHPlaced As Boolean = False

                Dim ProprieryOrder As String = ""
                Dim iTerminalId As Long
                Dim OrderFor As String = "D"
                Dim MTFFlag As String = ""
                Dim Key As String = ""
                ' Only on cancel is IsPending set, when the status equals OrdStatusPrepforExch.
                ' Product "S" with client type 15 also needs a Yes on the prompt, and No ends the
                ' method.
                If OrderStatus = OrderChangeStatus.Cancel Then
                    If rwOrderBook.Cells(m_Status).Value = OrdStatusPrepforExch Then
                        IsPending = True
                    End If
                    If rwOrderBook.Cells("Product").Value = "S" AndAlso GlobalParam.iClientType = 15 Then
                        If MsgBox("You are cancelling TMO orders, Are you sure you want to cancel?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                ' "B" maps to 0 and any other value maps to 1. The 0/1 value is later turned into
                ' OrderBuySell.BUY or SELL for the rate lookup.
                buysell = IIf(rwOrderBook.Cells(m_BuySell).Value = "B", 0, 1)

                ' The scrip key joins exchange, exchange type and scrip code with no separator.
                ' The shared objScripsInHash is set only when that key exists, and each later
                ' branch checks the same key before reading it.
                Key = rwOrderBook.Cells(m_Exch).Value & rwOrderBook.Cells(m_ExchType).Value & rwOrderBook.Cells(m_ScripCode).Value
                If g_ScripInHash.ContainsKey(Key) Then
                    objScripsInHash = CType(g_ScripInHash.Item(Key), ScripMasterForHashTbl)
                    Category = objScripsInHash.Category
                End If
                ' A scrip that is missing or has a blank category is treated as category "Z" for
                ' the validity check and the window call.
                If Category.Trim = "" Then
                    Category = "Z"
                End If

                Dim sStatus As String = grOrders.Rows(grOrders.CurrentRow.Index).Cells(m_Status).Value

                Dim iTradedQty As Long = CInt(grOrders.Rows(grOrders.CurrentRow.Index).Cells(m_TradedQty).Value)
                ' An order counts as executed when its status is executed, or when it was
                ' cancelled after some quantity traded. For example, traded 50 with status
                ' cancelled sets IsExec.
                If sStatus = OrdStatusExec Then
                    IsExec = True
                End If

                If iTradedQty > 0 And sStatus = OrdStatusCanceled Then
                    IsExec = True
                End If

                ' For a modify of an executed order with exchange "M"/type "D" or exchange
                ' "N"/type "X", the empty branch skips CheckValidModifyOrCancelOrder. Every other
                ' combination must pass that check or the method ends.
                If ((rwOrderBook.Cells(m_ExchType).Value = "D" And rwOrderBook.Cells(m_Exch).Value = "M") Or _
                    (rwOrderBook.Cells(m_ExchType).Value = "X" And rwOrderBook.Cells(m_Exch).Value = "N")) _
                    And IsExec And OrderStatus = OrderChangeStatus.Modify Then

                ElseIf Not modWindows.CheckValidModifyOrCancelOrder(OrderStatus, sStatus, Category) Then
                    Exit Sub
                End If

                ' Each derivative-style branch turns the scrip's Expiry (passed through CUInt to
                ' SecondsFrom1980ToDt) into text of the form ddMMMyyyy. It also copies the strike
                ' and series.
                If (rwOrderBook.Cells(m_ExchType).Value = "D" And rwOrderBook.Cells(m_Exch).Value = "N") Or _
                        (rwOrderBook.Cells(m_ExchType).Value = "D" And rwOrderBook.Cells(m_Exch).Value = "B") Then
                    If g_ScripInHash.ContainsKey(Key) Then
                        sExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objScripsInHash.Expiry)), "ddMMMyyyy")
                        StrikePrice = objScripsInHash.StrikeRate
                        ' The option type is normalised on its first character: "C" becomes CALL
                        ' and "P" becomes PUT. Any other value is passed on as stored. An empty
                        ' CpType throws on Substring, and the Catch logs it.
                        If objScripsInHash.CpType.ToString.Substring(0, 1) = "C" Then
                            cpType = "CALL"
                        ElseIf objScripsInHash.CpType.ToString.Substring(0, 1) = "P" Then
                            cpType = "PUT"
                        Else
                            cpType = objScripsInHash.CpType
                        End If
                        Series = objScripsInHash.Series
                    End If

                ElseIf rwOrderBook.Cells(m_ExchType).Value = "U" And (rwOrderBook.Cells(m_Exch).Value = "N" Or _
                        rwOrderBook.Cells(m_Exch).Value = "B") Then
                    If g_ScripInHash.ContainsKey(Key) Then
                        sExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objScripsInHash.Expiry)), "ddMMMyyyy")
                        StrikePrice = objScripsInHash.StrikeRate
                        If objScripsInHash.CpType.ToString.Substring(0, 1) = "C" Then
                            cpType = "CALL"
                        ElseIf objScripsInHash.CpType.ToString.Substring(0, 1) = "P" Then
                            cpType = "PUT"
                        Else
                            cpType = objScripsInHash.CpType
                        End If
                        Series = objScripsInHash.Series
                    End If

                ElseIf rwOrderBook.Cells(m_Exch).Value = "M" And rwOrderBook.Cells(m_ExchType).Value = "D" Then
                    If g_ScripInHash.ContainsKey(Key) Then
                        sExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objScripsInHash.Expiry)), "ddMMMyyyy")
                        StrikePrice = objScripsInHash.StrikeRate
                        If objScripsInHash.CpType.ToString.Substring(0, 1) = "C" Then
                            cpType = "CALL"
                        ElseIf objScripsInHash.CpType.ToString.Substring(0, 1) = "P" Then
                            cpType = "PUT"
                        Else
                            cpType = objScripsInHash.CpType
                        End If
                        Series = objScripsInHash.Series
                    End If

                ElseIf rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "X" Then
                    ' For exchange "N" with type "X" only the expiry is filled. Strike, option
                    ' type and series keep their defaults of 0 and empty.
                    If g_ScripInHash.ContainsKey(Key) Then
                        sExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objScripsInHash.Expiry)), "ddMMMyyyy")
                    End If

                ElseIf rwOrderBook.Cells(m_Exch).Value = "M" And rwOrderBook.Cells(m_ExchType).Value = "U" Then
                    If g_ScripInHash.ContainsKey(Key) Then
                        sExpiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objScripsInHash.Expiry)), "ddMMMyyyy")
                        StrikePrice = objScripsInHash.StrikeRate
                        If objScripsInHash.CpType.ToString.Substring(0, 1) = "C" Then
                            cpType = "CALL"
                        ElseIf objScripsInHash.CpType.ToString.Substring(0, 1) = "P" Then
                            cpType = "PUT"
                        Else
                            cpType = objScripsInHash.CpType
                        End If
                        Series = objScripsInHash.Series
                    End If

                    ' For exchange "M" with type "U" the validity date is always replaced by
                    ' GetDate(), even when GTD set a date above.
                    ValidityDate = GetDate()

                ElseIf (rwOrderBook.Cells(m_Exch).Value = "N" Or rwOrderBook.Cells(m_Exch).Value = "B") And rwOrderBook.Cells(m_ExchType).Value = "C" Then
                    ' For the "C" exchange type on "N" or "B", validity becomes VTD with the row's
                    ' date, or else Day with GetDate(). This replaces whatever the earlier mapping
                    ' chose.
                    If rwOrderBook.Cells(m_OrderValidity).Value = "VTD" Then
                        iOrderValidity = Custom.OrderValidity.VTD
                        ValidityDate = rwOrderBook.Cells(m_OrderValidityDate).Value
                    Else
                        iOrderValidity = Custom.OrderValidity.Day
                        ValidityDate = GetDate()
                    End If
                    If g_ScripInHash.ContainsKey(Key) Then
                        Series = objScripsInHash.Series
                    End If

                Else
                    If g_ScripInHash.ContainsKey(Key) Then
                        Series = objScripsInHash.Series
                    End If

                End If

                ' ISAHPlaced is true for orders whose status is AH placed or AH modified. It is
                ' passed on to the order window.
                If rwOrderBook.Cells(m_Status).Value = OrdStatusAHPlaced _
                    Or rwOrderBook.Cells(m_Status).Value = OrdStatusAHModified Then
                    ISAHPlaced = True
                Else
                    ISAHPlaced = False
                End If
                ' The broker order ID is matched in the order-history data set. If no row matches,
                ' dr(0) throws, the Catch logs it, and no window opens.
                Dim strFilter As String = "BrokerOrderId ='" & rwOrderBook.Cells(m_BrokerOrderID).Value & "'"
                Dim dr() As DataRow = GetDataRow(g_DSOrderHistory, strFilter, "")
                ' Rate is the live rate for the order's side from getCurrentRate. It goes
                ' alongside the order's own rate cell and does not replace it.
                Rate = modWindows.getCurrentRate(rwOrderBook.Cells(m_ScripCode).Value, IIf(buysell = 0, OrderBuySell.BUY, OrderBuySell.SELL), rwOrderBook.Cells(m_Exch).Value, rwOrderBook.Cells(m_ExchType).Value)
                exchangeordertime = dr(0)("exchordertime")

                Dim DisclosedQty As Long = dr(0)("DisclosedQty")
                ProprieryOrder = dr(0)("PropriteryOrd")

                iTerminalId = dr(0)("TerminalID")
                OrderFor = dr(0)("OrderFor")

                ' A null MTFFlag becomes an empty string. The flag is passed on only in the
                ' non-global OpenOrderWindowForODIN call.
                If Not IsDBNull(dr(0)("MTFFlag")) Then
                    MTFFlag = dr(0)("MTFFlag").ToString
                Else
                    MTFFlag = ""
                End If
                Dim RMSMOSL As Boolean
                ' RMSMOSL is set only when the SMOSL trigger rate is nonzero and OrderFor is "S"
                ' or "C". It is the only thing that sends the order to OpenAdvanceTmo.
                If rwOrderBook.Cells(m_SMOSLTriggerRate).Value <> 0 AndAlso (OrderFor = "S" Or OrderFor = "C") Then
                    RMSMOSL = True
                ElseIf rwOrderBook.Cells(m_TriggerRate).Value <> 0 AndAlso rwOrderBook.Cells(m_SMOSLLimitRate).Value = 0 Then
                ElseIf rwOrderBook.Cells(m_Rate).Value <> 0 AndAlso rwOrderBook.Cells(m_SMOSLLimitRate).Value = 0 _
                        AndAlso rwOrderBook.Cells(m_SMOSLTriggerRate).Value = 0 AndAlso rwOrderBook.Cells(m_TriggerRate).Value = 0 Then
                End If

                ' Exchanges "N" and "B" with types "C", "D" or "U" share one path. This path
                ' passes the grid quantity as it stands, with no lot-size multiplication.
                If (rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "C") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "D") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "B" And rwOrderBook.Cells(m_ExchType).Value = "C") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "B" And rwOrderBook.Cells(m_ExchType).Value = "D") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "U") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "B" And rwOrderBook.Cells(m_ExchType).Value = "U") Then
                    ' The advance window is considered only when the window type is GlobalOrder or
                    ' OrderFor is "S" or "C". Otherwise the plain call below is used with the MTF
                    ' flag.
                    If GeneralSetting.WindowType = OrderWindowType.GlobalOrder Or OrderFor = "S" _
                        Or OrderFor = "C" Then
                        If RMSMOSL = True Then
                            ' The SMOSL limit rate takes the rate position, and the order's own
                            ' rate, profit rate, SMOSL trigger and trailing SL follow later. The
                            ' trigger rate is sent only when bIsSL is set, otherwise 0.
                            OpenAdvanceTmo(OrderStatus, buysell, Trim(rwOrderBook.Cells(m_Exch).Value), rwOrderBook.Cells(m_ExchType).Value, rwOrderBook.Cells(m_ScripCode).Value, rwOrderBook.Cells(m_Name).Value, Series, rwOrderBook.Cells(m_SMOSLLimitRate).Value, Rate, rwOrderBook.Cells(m_Qty).Value, DisclosedQty, bIsSL, g_ClientCode, IIf(bIsSL = True, rwOrderBook.Cells(m_TriggerRate).Value, 0), False, IsAtMarketOrder, getInstrumentType(rwOrderBook.Cells(m_ScripCode).Value), sExpiry, _
                                  StrikePrice, cpType, rwOrderBook.Cells(m_ExchangeOrderID).Value, rwOrderBook.Cells(m_Qty).Value, _
                                  rwOrderBook.Cells(m_TradedQty).Value, exchangeordertime, ISAHPlaced, rwOrderBook.Cells(m_BrokerOrderID).Value, False, ProprieryOrder, iTerminalId, _
                                  Category, OrderFor, IsExec, IsPending, False, bIsSLMarketOrder, ValidityDate, rwOrderBook.Cells(m_Rate).Value, _
                                  rwOrderBook.Cells(m_SMOProfitRate).Value, rwOrderBook.Cells(m_SMOSLTriggerRate).Value, rwOrderBook.Cells(m_SMOTrailingSL).Value, iOrderValidity, "", "")
                        Else
                            ' An order that has no SMOSL trigger, in global mode or with OrderFor
                            ' "S"/"C", opens the standard window. It passes the trailing SL cell
                            ' but an empty MTF flag.
                            OpenOrderWindowForODIN(OrderStatus, buysell, Trim(rwOrderBook.Cells(m_Exch).Value), rwOrderBook.Cells(m_ExchType).Value, rwOrderBook.Cells(m_ScripCode).Value, rwOrderBook.Cells(m_Name).Value, Series, rwOrderBook.Cells(m_Rate).Value, Rate, rwOrderBook.Cells(m_Qty).Value, DisclosedQty, bIsSL, g_ClientCode, IIf(bIsSL = True, rwOrderBook.Cells(m_TriggerRate).Value, 0), False, IsAtMarketOrder, getInstrumentType(rwOrderBook.Cells(m_ScripCode).Value), sExpiry, _
                                                  StrikePrice, cpType, rwOrderBook.Cells(m_ExchangeOrderID).Value, rwOrderBook.Cells(m_Qty).Value, _
                                                  rwOrderBook.Cells(m_TradedQty).Value, exchangeordertime, ISAHPlaced, rwOrderBook.Cells(m_BrokerOrderID).Value, False, ProprieryOrder, iTerminalId, _
                                                  Category, OrderFor, IsExec, IsPending, False, bIsSLMarketOrder, ValidityDate, iOrderValidity, 0, False, rwOrderBook.Cells(m_SMOTrailingSL).Value, "")
                        End If
                    Else
                        ' In non-global mode, for OrderFor other than "S"/"C", the trailing SL is
                        ' fixed at 0 and MTFFlag is passed through.
                        OpenOrderWindowForODIN(OrderStatus, buysell, Trim(rwOrderBook.Cells(m_Exch).Value), rwOrderBook.Cells(m_ExchType).Value, rwOrderBook.Cells(m_ScripCode).Value, rwOrderBook.Cells(m_Name).Value, Series, rwOrderBook.Cells(m_Rate).Value, Rate, rwOrderBook.Cells(m_Qty).Value, DisclosedQty, bIsSL, g_ClientCode, IIf(bIsSL = True, rwOrderBook.Cells(m_TriggerRate).Value, 0), False, IsAtMarketOrder, getInstrumentType(rwOrderBook.Cells(m_ScripCode).Value), sExpiry, _
                                              StrikePrice, cpType, rwOrderBook.Cells(m_ExchangeOrderID).Value, rwOrderBook.Cells(m_Qty).Value, _
                                              rwOrderBook.Cells(m_TradedQty).Value, exchangeordertime, ISAHPlaced, rwOrderBook.Cells(m_BrokerOrderID).Value, False, ProprieryOrder, iTerminalId, _
                                              Category, OrderFor, IsExec, IsPending, False, bIsSLMarketOrder, ValidityDate, iOrderValidity, 0, False, 0, MTFFlag)
                    End If

                ElseIf (rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "X") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "M" And rwOrderBook.Cells(m_ExchType).Value = "D") _
                        Or (rwOrderBook.Cells(m_Exch).Value = "N" And rwOrderBook.Cells(m_ExchType).Value = "S") Then
                    ' For exchange "N" with type "X" or "S", and exchange "M" with type "D", a
                    ' window opens only when the window type is nonzero. Otherwise nothing
                    ' happens.
                    If GeneralSetting.WindowType <> 0 Then
                        ' Here the quantity is multiplied by the lot size from GetLotSize. For
                        ' example, 2 lots with a lot size of 100 are passed as 200. IsExec is also
                        ' passed in the slot the other calls fill with 0.
                        OpenOrderWindowForODIN(OrderStatus, buysell, Trim(rwOrderBook.Cells(m_Exch).Value), rwOrderBook.Cells(m_ExchType).Value, rwOrderBook.Cells(m_ScripCode).Value, rwOrderBook.Cells(m_Name).Value, Series, rwOrderBook.Cells(m_Rate).Value, Rate, rwOrderBook.Cells(m_Qty).Value, DisclosedQty, bIsSL, g_ClientCode, IIf(bIsSL = True, rwOrderBook.Cells(m_TriggerRate).Value, 0), False, IsAtMarketOrder, getInstrumentType(rwOrderBook.Cells(m_ScripCode).Value), sExpiry, _
                                          StrikePrice, cpType, rwOrderBook.Cells(m_ExchangeOrderID).Value, rwOrderBook.Cells(m_Qty).Value * GetLotSize(rwOrderBook.Cells(m_ScripCode).Value, rwOrderBook.Cells(m_Exch).Value, rwOrderBook.Cells(m_ExchType).Value), rwOrderBook.Cells(m_TradedQty).Value, exchangeordertime, ISAHPlaced, rwOrderBook.Cells(m_BrokerOrderID).Value, False, ProprieryOrder, iTerminalId, _
                                          Category, OrderFor, IsExec, IsPending, False, bIsSLMarketOrder, ValidityDate, iOrderValidity, IsExec, False, 0, "")
                    End If
                ElseIf rwOrderBook.Cells(m_Exch).Value = "M" And rwOrderBook.Cells(m_ExchType).Value = "U" Then
                End If
            End If
        Catch ex As Exception
            ' Every failure in the method ends here, including a missing history row, a bad cast
            ' or an empty CpType. It is logged with its stack trace and the method returns
            ' quietly.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#End Region

End Class

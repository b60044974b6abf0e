''' <summary>
''' Gates and submits mutual fund order requests from an order form. CreateAndSendFOOrder routes a
''' place, modify or cancel request to the matching WebSerMethod call. The validation functions show
''' their own message box on the first failed check. ValidationOnQty also hands back, through ByRef
''' arguments, an existing order's traded quantity and exchange order time, the kind of value
''' CreateAndSendFOOrder forwards as ExchOrderTime for modify and cancel.
''' </summary>
Public Class OrderSender

    ''' <summary>
    ''' Names the input that failed in ValidationOnQty; None (-1) means every check passed, and 99
    ''' (OrderDetailNotAvailable) is also what the Catch returns.
    ''' </summary>
    Enum ValidationFlag As Integer
        ClientCode
        TotalQty
        DisClosedQty
        OrderDetailNotAvailable = 99
        None = -1
    End Enum

    ''' <summary>
    ''' Returns the web call's result for PlaceModCan. Client type 14, a PlaceModCan matching none
    ''' of Place, Modify and Cancel, or a logged exception all end with the default False. Only
    ''' modify and cancel pass the old order number and ExchOrderTime.
    ''' </summary>
    Public Function CreateAndSendFOOrder(ByVal sClientCode As String, ByVal sOrdRequesterCode As String, ByVal sExchange As String, ByVal iShemeCode As Integer, ByVal sSymbol As String, ByVal sBuys_Sell As String, ByVal Pur_Type As String, ByVal lUnits As Decimal, ByVal dOldOrderNumber As Long, ByVal iOldOrderUnits As Decimal, ByVal dNAV As Double, ByVal dAmount As Double, ByVal OldAmount As Decimal, ByVal FolioNo As String, ByVal PlaceModCan As Short, ByVal sOldOrderDate As Date, ByVal ExchOrderTime As Long) As Boolean
        Try
            If GlobalParam.iClientType = 14 Then
                MsgBox("You are not permitted to place any kind of order!", MsgBoxStyle.Critical, "Online Mutual Fund")
                Exit Function
            End If

            If PlaceModCan = OrderType.Place Then
                Return WebSerMethod.PlaceOrderMFonWeb(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuys_Sell, Pur_Type, lUnits, dNAV, dAmount, FolioNo, PlaceModCan, iOldOrderUnits, OldAmount, sOldOrderDate)
            ElseIf PlaceModCan = OrderType.Modify Then
                Return WebSerMethod.ModifyOrderMFonWeb(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuys_Sell, Pur_Type, lUnits, iOldOrderUnits, dOldOrderNumber, dNAV, dAmount, OldAmount, FolioNo, PlaceModCan, sOldOrderDate, ExchOrderTime)
            ElseIf PlaceModCan = OrderType.Cancel Then
                Return WebSerMethod.CancelOrderMFonWeb(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuys_Sell, Pur_Type, lUnits, iOldOrderUnits, dOldOrderNumber, dNAV, dAmount, OldAmount, FolioNo, PlaceModCan, sOldOrderDate, ExchOrderTime)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Appends to ValidationMsg, so text already in it is kept. A blank client code only adds a
    ''' line; apart from an exception, False comes only from CheckClient failing, which then shows
    ''' everything gathered.
    ''' </summary>
    Public Function IsValidCondition(ByVal ClientCode As String, ByVal Exchange As String, ByVal ExchType As String, ByVal OldOrderN0 As Long, ByVal iRequestFor As Integer, ByRef ValidationMsg As String) As Boolean
        Try
            ' Client type 1 may leave the code blank. A Nothing ClientCode throws on Trim and ends
            ' in the Catch with False.
            If (Not GlobalParam.iClientType = 1) And (Trim(ClientCode.Trim()) = "") Then
                ValidationMsg &= "Please select the client code" & vbCrLf
            End If

            If Not CheckClient(ClientCode.Trim(), ValidationMsg, True) Then
                MsgBox(ValidationMsg, MsgBoxStyle.Information, "Online Mutual Fund")
                Return False
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs the checks in order and returns at the first failure. For modify or cancel
    ''' (iRequestType &gt; 0) it also loads the existing order's TradedQty and ExchOrderTime into
    ''' the ByRef arguments.
    ''' </summary>
    Public Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer, ByVal sValidity As String, ByVal sTotalQty As Long, ByVal sDisQty As Long, ByVal OldOrderNumber As Long, ByRef OldTradedQty As Integer, ByRef ExchOrderTime As Long, ByVal LastTradedQtyAtFormOpen As Integer) As ValidationFlag
        Dim dblTotalQty As Long = TextToDouble(sTotalQty)
        Dim arrDRNETP As DataRow()
        Dim sFilter As String = ""

        Try
            ' Zero is rejected first, which keeps the percentage test from dividing by zero. A
            ' LotSize of 0 makes Mod throw, ending in the Catch.
            If dblTotalQty = 0 Then
                MsgBox("Invalid Order Qty : 0", MsgBoxStyle.Exclamation, "Online Mutual Fund")
                Return ValidationFlag.TotalQty
            ElseIf sValidity = "IOC" And sDisQty > 0 Then
                MsgBox("Disclosed Quantity not allowed in IOC Order", MsgBoxStyle.Exclamation, "Online Mutual Fund")
                Return ValidationFlag.DisClosedQty
            ElseIf sDisQty > dblTotalQty Then
                MsgBox("Disclosed Quantity cannot be more than order Quantity", MsgBoxStyle.Exclamation, "Online Mutual Fund")
                Return ValidationFlag.DisClosedQty
            ElseIf (dblTotalQty Mod LotSize) <> 0 Then
                MsgBox("Qty should be in multiple of " & LotSize, MsgBoxStyle.Exclamation, "Online Mutual Fund")
                Return ValidationFlag.TotalQty
            ElseIf (sDisQty / dblTotalQty * 100) < GlobalParam.CashDiscQtyPercent And sDisQty > 0 Then
                MsgBox("Disclosed Quantity should be at least " & GlobalParam.CashDiscQtyPercent & "% of Order Quantity", MsgBoxStyle.Exclamation, "Online Mutual Fund")
                Return ValidationFlag.DisClosedQty
            End If

            If iRequestType > 0 Then
                sFilter = "ExchOrderID='" & OldOrderNumber & "'"
                arrDRNETP = GetDataRow(g_DSOrderHistory, sFilter)

                If arrDRNETP.GetUpperBound(0) >= 0 Then
                    OldTradedQty = arrDRNETP(0)("TradedQty")
                    ExchOrderTime = arrDRNETP(0)("ExchOrderTime")
                    ' New quantity plus what had traded at form open must exceed what has traded
                    ' now. Example: 20 traded at open, 50 now, new quantity 25: 45 is not above
                    ' 50, so the user must refresh. The empty Then is the pass case.
                    If TextToDouble(sTotalQty) + LastTradedQtyAtFormOpen > OldTradedQty Then
                    Else
                        MsgBox("Refresh the order book and than try to modify or cancel the order!", MsgBoxStyle.Exclamation, "TT Message")
                        Return ValidationFlag.TotalQty
                    End If
                Else
                    MsgBox("Order detail not available", MsgBoxStyle.Exclamation, "Message")
                    Return ValidationFlag.OrderDetailNotAvailable
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString())
            Return 99
        End Try

        Return ValidationFlag.None
    End Function

    ''' <summary>
    ''' Only limit orders are checked: a zero limit fails, and for a Fresh purchase the trigger may
    ''' not exceed the limit on a buy nor fall below it on a sell. Example: buy at limit 100,
    ''' trigger 105 fails. A failure returns whatever DispMsg returns.
    ''' </summary>
    Public Function ValidationOnPrice(ByRef LimitPrice As QUAVOTRA, ByRef triggerPrice As QUAVOTRA, ByVal LimitOrder As Boolean, ByVal PurType As String, ByVal OrderType As Short, ByVal isIOC As Boolean, ByVal Exch As String, ByVal lScripCode As Long, ByVal p_iTickSize As Short) As Boolean
        Dim dblLimitPrice As Double = TextToDouble(LimitPrice.Text)
        Dim dblTriggerPrice As Double = TextToDouble(triggerPrice.Text)

        Try
            If LimitOrder Then
                If dblLimitPrice = 0 Then
                    Return DispMsg("Limit Price = 0 is not acceptable", LimitPrice)
                ElseIf PurType = "Fresh" Then
                    If OrderType = OrderBuySell.BUY And dblTriggerPrice > dblLimitPrice Then
                        Return DispMsg("For a Buy Order, Limit Price should be greater than or equal to Trigger Price", LimitPrice)
                    ElseIf OrderType = OrderBuySell.SELL And dblTriggerPrice < dblLimitPrice Then
                        Return DispMsg("For a Sell Order, Limit Price should be less than or equal to Trigger Price", LimitPrice)
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try

    End Function


End Class

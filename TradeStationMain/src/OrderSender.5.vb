' Checks order prices and order state before sending, and builds and sends two-leg spread orders.
' The price validators never reject an order directly: each appends readable lines to the caller's
' ByRef ValidationMsg and returns True. They return False only when an exception is logged, so
' callers must check whether ValidationMsg grew as well as the return value.
' IsValidConditionForCommodity checks the client through CheckClient and, for an existing order,
' checks its status in g_DSOrderHistory. CreateAndSendSpreadOrder fills a
' Custom.SpreadOrderPacket, turns it into bytes with BuildByteArr and sends it with
' WebSerMethod.SendSpreadOrderOnWeb, posting a log line to frmMDI first.
Imports System.Windows.Forms
Imports Functions.MyFunc
Imports BidderValidation
Imports BidderHighLowRate
Imports BidderAuction
Imports Custom
Imports Mutual_Fund
Imports Surveillance
Imports System.Web
Partial Public Class OrderSender

    ''' <summary>
    ''' Checks the limit and trigger prices of a single order and appends one line to ValidationMsg
    ''' for each rule broken. It returns True even when messages were added, so True only means no
    ''' exception occurred. The tick check passes exchange-specific codes only for M/U and B/U;
    ''' every other exchange uses the generic ("", "") form of IsMultipleOfTick.
    ''' </summary>
    Public Function ValidationOnPrice(ByRef LimitPrice As QUAVOTRA, ByRef triggerPrice As QUAVOTRA, ByVal LimitOrder As Boolean, ByVal isStopLoss As Boolean, ByVal OrderType As Int16, ByVal isIOC As Boolean, _
                                    ByVal Exch As String, ByVal lScripCode As Long, ByVal p_iTickSize As Integer, ByRef ValidationMsg As String, ByVal ExchType As Char) As Boolean
        Dim dblPrice As Double
        Dim dblTriggerPrice As Double
        ' Both texts are converted before the Try, so a conversion failure here is not caught by
        ' the handler below.
        dblPrice = TextToDouble(LimitPrice.Text)
        dblTriggerPrice = TextToDouble(triggerPrice.Text)
        Try
            ' For exchange N with ExchType U, both prices are scaled by 100000 before any check,
            ' so the tick test and the stop-loss comparison use scaled values. For example, 1.2345
            ' becomes 123450.
            If Exch = "N" And ExchType = "U" Then
                dblPrice *= 100000
                dblTriggerPrice *= 100000
            End If
            If LimitOrder Then
                If dblPrice = 0 Then
                    ValidationMsg &= "Limit Price = 0 is not acceptable" & vbCrLf
                End If
                If Exch = "M" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "M", "U") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                ElseIf Exch = "B" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "B", "U") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                Else
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "", "") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                End If
                ' For a stop-loss buy, a trigger above the limit is rejected: limit 100 with
                ' trigger 101 adds the Buy message. For a sell, limit 100 with trigger 99 adds the
                ' Sell message. Equal prices pass in both cases.
                If isStopLoss Then
                    If OrderType = BuySell.Buy And dblTriggerPrice > dblPrice Then
                        ValidationMsg &= "For a Buy Order, Limit Price should be greater than or equal to Trigger Price" & vbCrLf
                    ElseIf OrderType = BuySell.Sell And dblTriggerPrice < dblPrice Then
                        ValidationMsg &= "For a Sell Order, Limit Price should be less than or equal to Trigger Price" & vbCrLf
                    End If
                End If
            End If

            ' Trigger checks run whenever isStopLoss is set, even when LimitOrder is False. This
            ' lets a stop-loss market order still be checked for IOC, an empty trigger and the
            ' tick multiple.
            If isStopLoss Then
                If isIOC Then
                    ValidationMsg &= "Trigger Price not allowed in IOC Order" & vbCrLf
                End If
                ' A non-numeric trigger gets the "empty" message, and the zero test is then
                ' skipped, so only one of the two messages can appear.
                If Not IsNumeric(triggerPrice.Text) Then
                    ValidationMsg &= "Trigger Price cannot be empty." & vbCrLf
                ElseIf dblTriggerPrice = 0 Then
                    ValidationMsg &= "Trigger price cannot be 0 for stop loss orders" & vbCrLf
                End If
                If Exch = "M" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblTriggerPrice, p_iTickSize, "M", "U") Then
                        ValidationMsg &= "Trigger price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                ElseIf Exch = "B" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblTriggerPrice, p_iTickSize, "B", "U") Then
                        ValidationMsg &= "Trigger price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                Else
                    If Not IsMultipleOfTick(dblTriggerPrice, p_iTickSize, "", "") Then
                        ValidationMsg &= "Trigger price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                End If
            End If
            ValidationOnPrice = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ValidationOnPrice = False
        End Try
    End Function
    ''' <summary>
    ''' Stop-loss variant of ValidationOnPrice with the same scaling, limit-zero and tick rules. Two
    ''' things differ. A Buy order is flagged when the trigger is below the limit, and a Sell when
    ''' it is above. Trigger checks pass Exch and ExchType straight to IsMultipleOfTick instead of
    ''' choosing them per exchange. Messages accumulate in ValidationMsg, and the return value is
    ''' False only after a logged exception.
    ''' </summary>
    Public Function ValidatPriceForSM(ByRef LimitPrice As QUAVOTRA, ByRef triggerPrice As QUAVOTRA, ByVal LimitOrder As Boolean, ByVal isStopLoss As Boolean, ByVal OrderType As Int16, ByVal isIOC As Boolean, _
                                   ByVal Exch As String, ByVal lScripCode As Long, ByVal p_iTickSize As Integer, ByRef ValidationMsg As String, ByVal ExchType As Char) As Boolean
        Dim dblPrice As Double
        Dim dblTriggerPrice As Double
        dblPrice = TextToDouble(LimitPrice.Text)
        dblTriggerPrice = TextToDouble(triggerPrice.Text)
        Try
            If Exch = "N" And ExchType = "U" Then
                dblPrice *= 100000
                dblTriggerPrice *= 100000
            End If
            If LimitOrder Then
                If dblPrice = 0 Then
                    ValidationMsg &= "Limit Price = 0 is not acceptable" & vbCrLf
                End If
                ' Only M/U gets exchange-specific tick handling here. B/U falls into the generic
                ' branch, unlike ValidationOnPrice.
                If Exch = "M" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "M", "U") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                Else
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "", "") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip" & vbCrLf
                    End If
                End If
                If isStopLoss Then
                    ' Example: a Buy with limit 100 and trigger 99 is flagged, while limit 100
                    ' with trigger 101 passes.
                    If OrderType = BuySell.Buy And dblTriggerPrice < dblPrice Then
                        ValidationMsg &= "For a Sell Stop Loss Order, Limit Price should be Less than or equal to Trigger Price" & vbCrLf
                    ElseIf OrderType = BuySell.Sell And dblTriggerPrice > dblPrice Then
                        ValidationMsg &= "For a Buy Stop Loss Order, Limit Price should be greater than or equal to Trigger Price" & vbCrLf
                    End If
                End If
            End If

            If isStopLoss Then
                If isIOC Then
                    ValidationMsg &= "Trigger Price not allowed in IOC Order" & vbCrLf
                End If
                ' Unlike ValidationOnPrice, there is no IsNumeric check on the trigger text, so
                ' only the converted value is tested for zero.
                If dblTriggerPrice = 0 Then
                    ValidationMsg &= "Trigger price cannot be 0 for stop loss orders" & vbCrLf
                End If
                If Not IsMultipleOfTick(dblTriggerPrice, p_iTickSize, Exch, ExchType) Then
                    ValidationMsg &= "Trigger price should be in multiple of tick size of the scrip" & vbCrLf
                End If

            End If
            ValidatPriceForSM = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ValidatPriceForSM = False
        End Try
    End Function
    ''' <summary>
    ''' Overload for multi-leg stop-loss orders with an initial leg (triggerinitail, Limitinitail),
    ''' a stop-loss leg (triggerPrice, LimitPrice, trailvalue) and a profit leg (ProfitPrice).
    ''' Profit-leg checks are skipped when orderfor is "C". The initial-leg trigger-versus-limit
    ''' rule applies only when Pri_Ordertype is "SL". As in the other validators, problems are
    ''' appended to ValidationMsg, and False is returned only after an exception.
    ''' </summary>
    Public Function ValidatPriceForSM(ByRef LimitPrice As QUAVOTRA, ByRef triggerPrice As QUAVOTRA, ByVal LimitOrder As Boolean, ByVal isStopLoss As Boolean, ByVal OrderType As Int16, _
    ByVal isIOC As Boolean, ByVal Exch As String, ByVal lScripCode As Long, ByVal p_iTickSize As Integer, ByRef ValidationMsg As String, ByVal ExchType As Char, _
    ByRef triggerinitail As QUAVOTRA, ByRef trailvalue As QUAVOTRA, ByVal Pri_Ordertype As String, ByRef Limitinitail As QUAVOTRA, ByRef ProfitPrice As QUAVOTRA, ByVal orderfor As String) As Boolean
        Dim dblPrice As Double
        Dim dblTriggerPrice As Double
        Dim dblTriggerPriceInitail As Double
        Dim dblTrailValue As Double
        Dim dblProfitPrice As Double
        Dim dblLimitPriceInitail As Double

        ' All six text fields are converted up front. The emptiness checks below still test the
        ' raw text with IsNumeric.
        dblPrice = TextToDouble(LimitPrice.Text)
        dblTriggerPrice = TextToDouble(triggerPrice.Text)
        dblTriggerPriceInitail = TextToDouble(triggerinitail.Text)
        dblTrailValue = TextToDouble(trailvalue.Text)
        dblProfitPrice = TextToDouble(ProfitPrice.Text)
        dblLimitPriceInitail = TextToDouble(Limitinitail.Text)
        Try
            ' ISComodity becomes True only for an ExchType D scrip found in g_DSScripMaster whose
            ' CpType is not "XX". It decides whether a non-limit order still gets its stop-loss
            ' limit price checked further down.
            Dim ISComodity As Boolean = False
            If ExchType = "D" Then
                Dim stFilterDerivative As String = ""
                stFilterDerivative = "ExchType='" & "D" & "' AND scripcode=" & lScripCode & ""
                Dim drScrip() As DataRow = GetDataRow(g_DSScripMaster, stFilterDerivative, "")
                If Not drScrip Is Nothing AndAlso drScrip.GetUpperBound(0) >= 0 Then
                    If drScrip(0)("CpType") <> ("XX") Then
                        ISComodity = True
                    End If
                End If
            End If
            If Not IsNumeric(Limitinitail.Text) Then
                ValidationMsg &= "Limit Price for Initial Order cannot be empty." & vbCrLf
            End If
            If Not IsNumeric(triggerinitail.Text) Then
                ValidationMsg &= "Trigger price for Initial Order cannot be empty." & vbCrLf
            End If
            If Not IsNumeric(triggerPrice.Text) Then
                ValidationMsg &= "Trigger price for Stoploss Order cannot be empty." & vbCrLf
            End If
            If Not IsNumeric(trailvalue.Text) Then
                ValidationMsg &= "Trail value cannot be empty." & vbCrLf
            End If
            If Not IsNumeric(LimitPrice.Text) Then
                ValidationMsg &= "Limit Price for Stop Loss Order cannot be empty." & vbCrLf
            End If
            ' When orderfor is not "C", the profit price must be numeric, non-zero and a tick
            ' multiple. The zero message needs non-empty text, so an empty field reports only
            ' "cannot be empty".
            If orderfor <> "C" Then
                If Not IsNumeric(ProfitPrice.Text) Then
                    ValidationMsg &= "Limit Price for Profit Order cannot be empty." & vbCrLf
                End If
                If dblProfitPrice = 0 AndAlso ProfitPrice.Text <> "" Then
                    ValidationMsg &= "Limit Price for Profit Order cannot be 0." & vbCrLf
                End If
                If Not IsMultipleOfTick(dblProfitPrice, p_iTickSize, "", "") Then
                    ValidationMsg &= "Limit price for Profit Order should be in multiple of tick size of the scrip." & vbCrLf
                End If
            End If
            If Not IsMultipleOfTick(dblLimitPriceInitail, p_iTickSize, "", "") Then
                ValidationMsg &= "Limit price for Initial Order should be in multiple of tick size of the scrip." & vbCrLf
            End If
            If Not IsMultipleOfTick(dblTriggerPriceInitail, p_iTickSize, Exch, ExchType) Then
                ValidationMsg &= "Trigger price for Initial order should be in multiple of tick size of the scrip." & vbCrLf
            End If

            Dim SL As Boolean
            If Pri_Ordertype = "SL" Then
                SL = True
            Else
                SL = False
            End If

            ' These leg-ordering checks run before the N/U scaling below, so they compare the
            ' prices as typed. A Buy with initial limit 105 and profit 100 is flagged only when
            ' both are non-zero. A Sell is flagged when profit exceeds a non-zero initial limit.
            If OrderType = BuySell.Buy AndAlso dblLimitPriceInitail > dblProfitPrice _
                AndAlso dblLimitPriceInitail <> 0 AndAlso dblProfitPrice <> 0 Then
                ValidationMsg &= "For a Buy Order, Limit Price for Initial order should be less than profit price." & vbCrLf
            ElseIf OrderType = BuySell.Sell AndAlso dblProfitPrice > dblLimitPriceInitail AndAlso dblLimitPriceInitail <> 0 Then
                ValidationMsg &= "For a Sell Order, Limit Price for Initial order should be greater than profit price." & vbCrLf
            End If

            ' The stop-loss trigger must not exceed the initial limit on a Buy, or fall below it
            ' on a Sell. Example: a Buy with initial limit 100 and trigger 102 is flagged. A zero
            ' initial limit skips the check.
            If OrderType = BuySell.Buy And dblTriggerPrice > dblLimitPriceInitail _
            AndAlso dblLimitPriceInitail <> 0 Then
                ValidationMsg &= "For a Buy Order, Initial Limit Price should be greater than stoploss Trigger Price." & vbCrLf
            ElseIf OrderType = BuySell.Sell And dblTriggerPrice < dblLimitPriceInitail AndAlso dblLimitPriceInitail <> 0 Then
                ValidationMsg &= "For a Sell Order, Initial Limit Price should be less than stoploss Trigger Price." & vbCrLf
            End If

            ' The initial leg's own trigger/limit rule applies only when Pri_Ordertype is "SL" and
            ' the initial limit is positive. For example, a Buy with initial trigger 101 and limit
            ' 100 is flagged.
            If SL = True Then
                If OrderType = BuySell.Buy And dblTriggerPriceInitail > dblLimitPriceInitail And dblLimitPriceInitail > 0 Then
                    ValidationMsg &= "For a Buy Order, Limit Price for Initial order should be greater than or equal to Trigger Price." & vbCrLf
                ElseIf OrderType = BuySell.Sell And dblTriggerPriceInitail < dblLimitPriceInitail And dblLimitPriceInitail > 0 Then
                    ValidationMsg &= "For a Sell Order, Limit Price for Initial order should be less than or equal to Trigger Price." & vbCrLf
                End If
            End If

            ' Only the stop-loss limit and trigger are scaled for N/U. The initial, profit and
            ' trail values stay unscaled in every check that follows.
            If Exch = "N" And ExchType = "U" Then
                dblPrice *= 100000
                dblTriggerPrice *= 100000
            End If
            ' Limit-order checks for the stop-loss leg. With ISComodity set, a non-limit order
            ' still gets its limit checked for zero and tick size in the ElseIf branch below, and
            ' also gets the buy/sell comparison when isStopLoss is set.
            If LimitOrder Then
                If dblPrice = 0 Then
                    ValidationMsg &= "Limit Price = 0 is not acceptable." & vbCrLf
                End If
                If Not IsMultipleOfTick(dblPrice, p_iTickSize, "", "") Then
                    ValidationMsg &= "Limit price for Sell Profit Order should be in multiple of tick size of the scrip." & vbCrLf
                End If
                If Exch = "M" And ExchType = "U" Then
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "M", "U") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip." & vbCrLf
                    End If
                Else
                    If Not IsMultipleOfTick(dblPrice, p_iTickSize, "", "") Then
                        ValidationMsg &= "Limit price should be in multiple of tick size of the scrip." & vbCrLf
                    End If
                End If
                If isStopLoss Then
                    ' Same direction as the first overload: a Buy is flagged when the trigger is
                    ' below the limit, and a Sell when the trigger is above it.
                    If OrderType = BuySell.Buy And dblTriggerPrice < dblPrice Then
                        ValidationMsg &= "For a Sell Stop Loss Order, Limit Price should be Less than or equal to Trigger Price." & vbCrLf
                    ElseIf OrderType = BuySell.Sell And dblTriggerPrice > dblPrice Then
                        ValidationMsg &= "For a Buy Stop Loss Order, Limit Price should be greater than or equal to Trigger Price." & vbCrLf
                    End If
                End If
            ElseIf ExchType = "D" And ISComodity Then
                If dblPrice = 0 Then
                    ValidationMsg &= "Limit Price for Stop Loss Order cannot be 0." & vbCrLf
                End If
                If Not IsMultipleOfTick(dblPrice, p_iTickSize, "", "") Then
                    ValidationMsg &= "Limit price for Stop Loss Order should be in multiple of tick size of the scrip." & vbCrLf
                End If
                If isStopLoss Then
                    If OrderType = BuySell.Buy And dblTriggerPrice < dblPrice Then
                        ValidationMsg &= "For a Sell Stop Loss Order, Limit Price should be Less than or equal to Trigger Price." & vbCrLf
                    ElseIf OrderType = BuySell.Sell And dblTriggerPrice > dblPrice Then
                        ValidationMsg &= "For a Buy Stop Loss Order, Limit Price should be greater than or equal to Trigger Price." & vbCrLf
                    End If
                End If
            End If

            ' Trigger and trail checks for the stop-loss leg. The zero-trigger message needs
            ' non-empty text, leaving empty input to the earlier IsNumeric message.
            If isStopLoss Then
                If isIOC Then
                    ValidationMsg &= "Trigger Price not allowed in IOC Order." & vbCrLf
                End If
                If dblTriggerPrice = 0 AndAlso triggerPrice.Text <> "" Then
                    ValidationMsg &= "Trigger price cannot be 0 for stop loss orders." & vbCrLf
                End If
                If Not IsMultipleOfTick(dblTriggerPrice, p_iTickSize, Exch, ExchType) Then
                    ValidationMsg &= "Trigger price should be in multiple of tick size of the scrip." & vbCrLf
                End If
                ' A negative trail value is reported with the "cannot be empty" text. Zero or a
                ' positive value goes on to the tick-multiple test, with the same Exch/ExchType
                ' arguments as the trigger.
                If dblTrailValue < 0 Then
                    ValidationMsg &= "Trail value cannot be empty. " & vbCrLf
                ElseIf Not IsMultipleOfTick(dblTrailValue, p_iTickSize, Exch, ExchType) Then
                    ValidationMsg &= "Trail value should be in multiple of tick size of the scrip." & vbCrLf
                End If

            End If
            ValidatPriceForSM = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ValidatPriceForSM = False
        End Try
    End Function
    ''' <summary>
    ''' Checks the client code and, when OldOrderN0 is positive, whether the referenced order's
    ''' status allows the request. A failed CheckClient focuses quavotraClientCode and returns False
    ''' at once. A missing history row also returns False. Status problems only append text to
    ''' ValidationMsg and still return True.
    ''' </summary>
    Public Function IsValidConditionForCommodity(ByVal ClientCode As String, ByVal Exchange As String, ByVal ExchType As String, ByVal OldOrderN0 As Long, ByRef quavotraClientCode As QUAVOTRA, ByVal iRequestFor As Integer, ByRef ValidationMsg As String) As Boolean
        Try
            Dim strFilterOrderHistoryRow As String = ""
            ' An empty client code adds a message, but CheckClient is still called on the same
            ' empty value just after.
            If Trim(ClientCode.Trim) = "" Then
                ValidationMsg = ValidationMsg & "Please enter the client code" & vbCrLf
            End If
            If CheckClient(ClientCode.Trim, ValidationMsg, True) = False Then
                quavotraClientCode.Focus()
                Return False
            End If
            If OldOrderN0 > 0 Then
                ' The exchange order number is quoted as a string in the DataTable filter, so
                ' ExchOrderId is matched as text.
                strFilterOrderHistoryRow = "ExchOrderId='" & OldOrderN0 & "'"
                Dim drOrderHistory() As DataRow = GetDataRow(g_DSOrderHistory, strFilterOrderHistoryRow, "")
                If drOrderHistory.GetUpperBound(0) >= 0 Then
                    ' A message is added only when the status matches none of the listed live or
                    ' executed states. The iRequestFor term also controls it: when iRequestFor is
                    ' 2 the term is False, so no status message is ever added. When iRequestFor is
                    ' 1, OrdStatusPrepforExch no longer counts as acceptable.
                    If drOrderHistory(0)("Status") <> OrdStatusConfByExch And drOrderHistory(0)("Status") <> OrdStatusPartlyExec And drOrderHistory(0)("Status").ToString.Trim <> "Modified" And drOrderHistory(0)("Status").ToString.Trim <> "Placed" And drOrderHistory(0)("Status").ToString.Trim <> OrdStatusAHPlaced And drOrderHistory(0)("Status").ToString.Trim <> OrdStatusAHModified And drOrderHistory(0)("Status").ToString.Trim <> "SL Triggered" And drOrderHistory(0)("Status") <> OrdStatusExec And (Not (iRequestFor = 2) And (drOrderHistory(0)("Status").ToString.Trim <> OrdStatusPrepforExch Or iRequestFor = 1)) Then
                        ' This early True requires iRequestFor 1, a SupperUser or Dealer role, and
                        ' an OrdStatusExec status, all inside the branch reached for non-listed
                        ' statuses.
                        If (iRequestFor = 1 And (GlobalParam.UserRole = Module1.UserRole.SupperUser Or GlobalParam.UserRole = Module1.UserRole.Dealer)) And drOrderHistory(0)("Status") = OrdStatusExec Then
                            Return True
                        End If
                        ValidationMsg = ValidationMsg & "Please check the status of this order in order window" & vbCrLf
                    End If
                Else
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one spread packet for two legs with a shared price difference and sends it over the
    ''' web service. iRequestType 0, 1 and 2 select place, modify and cancel. The result is True
    ''' only when SendSpreadOrderOnWeb reports success. Any failure or exception leaves the
    ''' Function's default False.
    ''' </summary>
    Public Function CreateAndSendSpreadOrder(ByVal ClientCode As String, ByVal OrderRequesterCode As String _
                                             , ByVal UniqueOrderId As String, ByVal sExch As String, ByVal sExchType As String, _
                                             ByVal SpreadToken As Long, ByVal ExchangeOrderNumber As Long, _
                                             ByVal PriceDiff As Double, ByVal IsIOC As Boolean, ByVal iRequestType As Int16, ByVal bAtMarket As Boolean, ByVal LocalOrderID As String, ByVal Symbol As String,
                                    ByVal Token1 As Long, ByVal BuySell1 As String, ByVal TotalQty1 As Integer, ByVal PendingQty1 As Integer, ByVal TradedQty1 As Integer, ByVal Token2 As Long, ByVal BuySell2 As String, ByVal TotalQty2 As Integer, ByVal PendingQty2 As Integer, ByVal TradedQty2 As Integer) As Boolean

        Dim strLog As String
        Try
            Dim objSpreadOrderSend As Custom.SpreadOrderPacket
            With objSpreadOrderSend

                .ClientCode = ClientCode
                .OrderRequestorCode = OrderRequesterCode
                .UniqueOrderID = UniqueOrderId
                ' Exchange, exchange type, after-hours and product codes go into the packet as the
                ' character codes of their first characters, via Asc.
                .Exch = Asc(sExch)
                .Exchtype = Asc(sExchType)
                .MainToken = SpreadToken
                .AfterHrs = Asc("N")
                .OrderProduct = Asc("D")
                ' The price difference is sent in hundredths, rounded to a whole number; for
                ' example 2.5 becomes 250.
                .PriceDiff = Math.Round(PriceDiff * 100)
                .ExchOrderNumber = ExchangeOrderNumber

                ' The "<OT>" placeholder is replaced once the request type is known. If
                ' iRequestType is not 0, 1 or 2, the placeholder stays in the log text and no
                ' message code is set.
                strLog = "Your <OT> SPREAD order request for LEG 1: " & IIf(BuySell1 = "B", "BUY", "SELL") & " " & Symbol.Trim & " " & TotalQty1 & " " & vbCrLf
                strLog = strLog & "LEG 2: " & IIf(BuySell2 = "B", "BUY", "SELL") & " " & Symbol.Trim & " " & TotalQty2 & " "

                If iRequestType = 0 Then
                    .MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                    .Order_Flag1.modified = False
                    .Order_Flag2.modified = False
                    strLog = strLog.Replace("<OT>", "place")
                ElseIf iRequestType = 1 Then '' for modification
                    .MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                    ' Only a modify request marks both legs' flags as modified; place and cancel
                    ' clear them.
                    .Order_Flag1.modified = True
                    .Order_Flag2.modified = True
                    strLog = strLog.Replace("<OT>", "modify")
                ElseIf iRequestType = 2 Then
                    .MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                    .Order_Flag1.modified = False
                    .Order_Flag2.modified = False
                    strLog = strLog.Replace("<OT>", "cancel")
                End If


                If bAtMarket Then
                    .Order_Flag1.market = True
                    .Order_Flag2.market = True
                Else
                    .Order_Flag1.market = False
                    .Order_Flag2.market = False
                End If

                ' The header length is the marshalled size of the whole packet, so it follows any
                ' change to the packet's layout.
                .MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(objSpreadOrderSend)
                .Token1 = Token1
                ' "B" maps to 1, and any other value, not just "S", maps to 2.
                .BuySell1 = IIf(BuySell1 = "B", 1, 2)
                .Volume1 = TotalQty1
                .TotalVolRemaining1 = PendingQty1
                .TradedQty1 = TradedQty1

                .Order_Flag1.mf = False
                .Order_Flag1.aon = False
                ' Each leg is either IOC or day, never both, and never GTC, stop-loss or
                ' all-or-none.
                .Order_Flag1.ioc = IsIOC
                .Order_Flag1.gtc = False
                .Order_Flag1.day = Not IsIOC
                .Order_Flag1.sl = False
                .Order_Flag1.ato = False
                .Order_Flag1.frozen = False
                .Order_Flag1.traded = False
                .Order_Flag1.matchedind = False
                .OrderFlag1 = 0


                .Token2 = Token2
                .BuySell2 = IIf(BuySell2 = "B", 1, 2)
                .Volume2 = TotalQty2
                .TotalVolRemaining2 = PendingQty2
                .TradedQty2 = TradedQty2

                .Order_Flag2.mf = False
                .Order_Flag2.aon = False
                .Order_Flag2.ioc = IsIOC
                .Order_Flag2.gtc = False
                .Order_Flag2.day = Not IsIOC
                .Order_Flag2.sl = False
                .Order_Flag2.ato = False
                .Order_Flag2.frozen = False
                .Order_Flag2.traded = False
                .Order_Flag2.matchedind = False
                .OrderFlag2 = 0

            End With 'objSpreadOrderSend


            Dim byteSpreadOrder() As Byte
            ' BuildByteArr returns the serialised packet, and that result is what gets sent, not
            ' the array passed in.
            byteSpreadOrder = BuildByteArr(byteSpreadOrder, objSpreadOrderSend)

            Try
                ' The confirmation and message-board text is posted before sending, so it appears
                ' even if the send then fails.
                strLog = strLog & " at differnce of Rs. " & Format(PriceDiff, "#0.00")
                strLog = strLog & " is " & OrdStatusSent25p

                strLog = ClientCode.Trim & " " & strLog
                frmMDI.ConfirmationsMess(strLog, False)
                frmMDI.Write2MsgBoard(strLog, ClientCode) 'BOARD

                ' On a failed send, FailedToSendOrder is given LocalOrderID and the failure is
                ' shown in both UI outlets. The return value stays False.
                If WebSerMethod.SendSpreadOrderOnWeb(byteSpreadOrder, ClientCode, False, LocalOrderID) = False Then
                    FailedToSendOrder(LocalOrderID)
                    frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", objSpreadOrderSend.ClientCode)
                    frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
                Else
                    CreateAndSendSpreadOrder = True
                End If

            Catch ex As Exception
                ' An exception during logging or sending is logged here, so the outer handler
                ' never sees it and the function returns False.
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function


End Class

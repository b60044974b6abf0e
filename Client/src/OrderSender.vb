' Builds order-entry packets for cash, derivative and commodity orders and sends them through
' SendOrderOnWeb for Internet clients or over the TCP server link for everyone else. Each attempt
' is also posted to the message windows and the order log. The three CreateAndSend functions share
' module state: g_LastOrderTime throttles manual placements, g_ClientCode or g_PropriteryID
' supplies the client code, and g_OrderRequestCode supplies the requestor. The validation
' functions read g_DSOrderHistory to check an earlier order's status and traded quantity.
' ValidationOnQty hands back, by reference, the old traded quantity and exchange order time that
' the CreateAndSend functions take for a modify or cancel.
Imports System.Runtime.InteropServices
Imports Client.Custom
Imports Client.Functions
Imports Client.CustomConst
Public Class OrderSender
    ''' <summary>
    ''' ValidationOnQty returns this value. None (-1) means every check passed, and each other value
    ''' names the entry that failed. OrderDetailNotAvailable is also returned when the check itself
    ''' throws.
    ''' </summary>
    Enum ValidationFlag
        ClientCode = 0
        TotalQty = 1
        DisClosedQty = 2
        OrderDetailNotAvailable = 99
        None = -1
    End Enum


    ''' <summary>
    ''' Returns True only when the packet reaches the web sender or the TCP link without a reported
    ''' failure. A refusal, a lost connection or an exception gives False. iRequestType picks place,
    ''' modify or cancel. Modify and cancel copy the old order number into both OldOrderNumber and
    ''' ExchOrderNumber.
    ''' </summary>
    Public Function CreateAndSendCashOrder(ByVal iRequestType As Short, ByVal sBuySell As String, ByVal sScripName As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal lOldOrderVolume As Integer, ByVal lOldTradedQty As Integer, ByVal dExchOrderTime As Long, ByVal sExch As String, ByVal sSeries As String, ByVal lDisQty As Long, ByVal bAtMarket As Boolean, ByVal dCurrentRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStopLoss As Boolean, ByVal iScripCode As Integer, ByVal AfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpload As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal sOrderFor As String, ByVal bHasOrderTypeChange As Boolean, Optional ByVal p_sALIASCode As String = "", Optional ByVal SLTriggered As Boolean = False, Optional ByVal sUniqueOrderID As String = "") As Boolean
        ' cOrder is a structure, so any member not assigned below keeps its default zero or
        ' Nothing value in the packet.
        Dim cOrder As OrderEntryRequest
        Dim Order() As Byte
        Dim bBrokerageModified As Boolean

        Dim sTradeStat As String
        Dim sLogStr As String, sConfirmationMsg As String = ""

        CreateAndSendCashOrder = False
        bBrokerageModified = False
        sTradeStat = OrdStatusSent25p
        ' Enquiry users are stopped before anything is built, sent or logged.
        If GlobalParam.iClientType = InputType.Enquiry Then
            MsgBox("Sorry, you do not have a rights  to place any kind of order", MsgBoxStyle.OkOnly, "Trader Terminal")
            Exit Function
        End If

        Try

            ' Scrip code 999901 is refused before any packet is built, and nothing is written to
            ' the order log.
            If iScripCode = 999901 Then
                MsgBox("Sorry, you can not place the order in this scrip", MsgBoxStyle.Exclamation, "Trader Terminal")
                CreateAndSendCashOrder = False
                Exit Function
            End If

            If iRequestType = ORDER_ENTRY_TYP.ORD_REQ_PLACE Then
                ' This throttle covers manual placements from non-Internet clients. If DateDiff
                ' reports 0 to 2 seconds since the previous placement, the attempt is logged and
                ' End terminates the whole process. g_LastOrderTime starts at DateTime.MinValue,
                ' so the first placement of a session always passes.
                If GlobalParam.iClientType <> InputType.Internet And IsBulkUpload = False Then
                    If DateDiff(DateInterval.Second, g_LastOrderTime, Now()) >= 0 And DateDiff(DateInterval.Second, g_LastOrderTime, Now()) <= 2 Then
                        ErrorLog("Module1 CreateAndSendCashOrder", "Unnatural order speed : " & Now() & " : " & g_LastOrderTime)
                        MsgBox("Unnatural order speed, Logged out for security reasons", MsgBoxStyle.Exclamation, "Trader Terminal")
                        End
                    End If
                End If
                ' Every placement that reaches this line updates the time, bulk uploads included.
                ' A bulk order therefore still restarts the window for the next manual order.
                g_LastOrderTime = Now
                cOrder.MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                cOrder.OldOrderNumber = 0
                cOrder.OldOrderVolume = 0
                cOrder.OldTradedQty = 0
                cOrder.ExchOrderNumber = 0
                cOrder.EntryDateTime = 0
                cOrder.LastModified = 0
                cOrder.Order_Flag.Modified = False
                sLogStr = "place"
                sConfirmationMsg = "your Place order request to " & sBuySell & " " & sScripName.Trim & " " & lQty
            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_MODIFY Then
                cOrder.MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = lOldOrderVolume
                cOrder.OldTradedQty = lOldTradedQty
                cOrder.ExchOrderNumber = dOldOrderNumber
                cOrder.EntryDateTime = 0
                cOrder.LastModified = dExchOrderTime
                cOrder.Order_Flag.Modified = True
                sLogStr = "modify"
                ' The confirmation shows the quantity still open. For example, lQty 100 with 40
                ' already traded reads 60.
                sConfirmationMsg = "your modify order request to " & sBuySell & " " & sScripName.Trim & " " & lQty - lOldTradedQty
            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_CANCEL Then
                cOrder.MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = lOldOrderVolume
                cOrder.OldTradedQty = lOldTradedQty
                cOrder.ExchOrderNumber = dOldOrderNumber
                cOrder.EntryDateTime = 0
                cOrder.LastModified = dExchOrderTime
                ' A cancel clears the Modified flag but still sends the old order's number and
                ' exchange time.
                cOrder.Order_Flag.Modified = False
                sLogStr = "cancel"
                sConfirmationMsg = "your cancel order request to " & sBuySell & " " & sScripName.Trim & " " & lQty - lOldTradedQty
            End If
            ' Marshal.SizeOf measures the structure's unmanaged layout rather than its contents,
            ' so setting the length before the other fields gives the same value as setting it
            ' after.
            cOrder.MsgHeader.MsgLen = Marshal.SizeOf(cOrder)
            ' Asc takes the code of the first character of sExch. An empty string throws, and the
            ' outer Catch then returns False without writing to the order log.
            cOrder.Exch = Asc(sExch)
            cOrder.Symbol = sScripName
            cOrder.ScripName = sScripName
            cOrder.Series = sSeries
            cOrder.InstrumentName = ""
            cOrder.ExpiryDate = 0
            cOrder.StrikePrice = 0
            cOrder.OptionType = ""

            cOrder.CALevel = 0
            ' Pro orders carry g_PropriteryID in place of the logged-in client code.
            ' TempClientCode keeps whichever code went in so that the confirmation names it.
            If bProCli = False Then
                cOrder.ClientCode = g_ClientCode
            Else
                cOrder.ClientCode = g_PropriteryID
            End If

            Dim TempClientCode As String = cOrder.ClientCode
            cOrder.OrderRequestorCode = g_OrderRequestCode
            ' Only the first character is tested: any text starting with B is a buy (1) and
            ' anything else is a sell (2). An empty string makes Substring throw.
            cOrder.BuySell = IIf(sBuySell.Substring(0, 1) = "B", 1, 2)
            cOrder.DisclosedVol = lDisQty
            cOrder.DisclosedVolRemaining = lDisQty
            cOrder.TotalVolRemaining = lQty
            cOrder.Volume = lQty
            ' Prices go in hundredths, so 123.45 becomes 12345. In this path the rate is sent even
            ' for a market order, whereas the other two paths send 0.
            cOrder.Price = dCurrentRate * 100
            If bAtMarket = True Then
                cOrder.AtMarket = True
            Else
                cOrder.AtMarket = False
            End If
            cOrder.TriggerPrice = dTriggerRate * 100

            cOrder.Order_Flag.MF = False
            cOrder.Order_Flag.AON = False
            cOrder.Order_Flag.IOC = bIOC
            cOrder.Order_Flag.GTC = False
            ' Day is always the opposite of IOC, so exactly one of the two validity flags is set.
            cOrder.Order_Flag.Day = Not (bIOC)
            cOrder.Order_Flag.SL = bStopLoss
            cOrder.Order_Flag.Market = False
            cOrder.Order_Flag.ATO = False
            cOrder.Order_Flag.Frozen = False
            cOrder.Order_Flag.Traded = False
            cOrder.Order_Flag.MatchedInd = False

            cOrder.OERemarks.BrokerOrderID = 0
            cOrder.OERemarks.ExchType = 67
            cOrder.OERemarks.OrderRequestorNo = 0
            cOrder.OERemarks.ScripCode = iScripCode
            cOrder.OERemarks.TerminalID = lTerminalID
            cOrder.AfterHrs = Asc(AfterHours)
            cOrder.LocalOrderID = LocalOrderID ' added 05-09
            cOrder.LocalOrderDt = GetDate()
            cOrder.ExerciseType = 0
            cOrder.IsBulkOrder = IsBulkUpload
            cOrder.IsDuplicateOrder = IsDuplicateOrder

            ' Here sOrderFor is the product choice, not the side. Only "D" marks the order as not
            ' intraday; any other value, empty included, marks it intraday.
            If sOrderFor = "D" Then
                cOrder.IsIntraDay = False
            Else
                cOrder.IsIntraDay = True
            End If
            cOrder.HasOrderTypeChange = bHasOrderTypeChange
            cOrder.ALIASCode = p_sALIASCode

            cOrder.SLTriggered = SLTriggered
            cOrder.UniqueOrderID = sUniqueOrderID
            ' The packet is serialized once at this point. Everything after it only builds message
            ' text and sends these same bytes.
            Order = MyFunc.BuildByteArr(Order, cOrder)

            ' This inner Try keeps an error in messaging or sending from skipping the OrderLog
            ' call below. An attempt is therefore logged with the Sent status even when it never
            ' went out.
            Try
                If bAtMarket = True Then
                    sConfirmationMsg = sConfirmationMsg & " at Market "
                Else
                    sConfirmationMsg = sConfirmationMsg & " at Rs." & dCurrentRate
                End If

                If bStopLoss = True Then
                    sConfirmationMsg = sConfirmationMsg & " with SL Rs." & dTriggerRate
                End If

                ' For example, client C1 buying 10 ABC at 12.5 reads "C1 your Place order request
                ' to BUY ABC 10 at Rs.12.5 is ", followed by the OrdStatusSent25p text.
                sConfirmationMsg = sConfirmationMsg & " is " & OrdStatusSent25p
                sConfirmationMsg = TempClientCode & " " & sConfirmationMsg

                ' The confirmation is shown before the send. It appears even when the send then
                ' fails and a failure notice follows it.
                frmMsg.ConfirmationsMess(sConfirmationMsg, False, False)
                frmMDI.Write2MsgBoard(sConfirmationMsg, True, cOrder.BuySell, g_ClientCode)
                ' Internet clients go through SendOrderOnWeb, and every other client type needs a
                ' connected TCP link. Each failure path marks the local order failed and posts the
                ' same notice to both windows, addressed to cOrder.ClientCode rather than
                ' g_ClientCode.
                If GlobalParam.iClientType = InputType.Internet Then
                    If SendOrderOnWeb(Order, g_ClientCode, False, LocalOrderID, True) = False Then
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                    Else
                        CreateAndSendCashOrder = True
                    End If
                Else
                    If TCPWraper.IsServerConnected Then
                        If TCPWraper.SendDataToServer(Order, "") = False Then
                            FailedToSendOrder(LocalOrderID)
                            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                        Else
                            CreateAndSendCashOrder = True
                        End If
                    Else
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)

                    End If
                End If 'iClientType 
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' OrderLog receives segment C here and D in the other two paths. The old pending
            ' quantity is old volume minus old traded, so 100 and 40 give 60.
            Call OrderLog(sLogStr, g_ClientCode, GetDate(), sExch, "C", iScripCode, sBuySell, cOrder.Volume, IIf(bAtMarket = True, "Y", "N"), dCurrentRate, IIf(bStopLoss = True, "Y", "N"), dTriggerRate, lOldTradedQty, 0, OrdStatusSent25p, lOldOrderVolume - lOldTradedQty, 0, dOldOrderNumber, dExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Follows the same flow as CreateAndSendCashOrder, but for derivative contracts. sOrderFor
    ''' holds the side text and the disclosed quantity is always 0. Expiry, strike and option type
    ''' are derived from the trimmed scrip name through ExpiryDtFromScripName, getStrikeRate and
    ''' getCPType.
    ''' </summary>
    Function CreateAndSendFOOrder(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal sInstrument As String, ByVal lExpiryDt As Long, ByVal dStrikePrice As Double, ByVal sOptionType As String, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, Optional ByVal p_sALIASCode As String = "", Optional ByVal SLTriggered As Boolean = False, Optional ByVal sUniqueOrderID As String = "") As Boolean

        Dim cOrder As OrderEntryRequest, sLogStr As String, sTempClientCode As String
        Dim Order() As Byte, sTradeStat As String, sConfirmationMsg As String = ""

        sTradeStat = OrdStatusSent25p
        CreateAndSendFOOrder = False

        ' The name is trimmed first so that the symbol split and the scrip-name parsers see no
        ' padding.
        sSymbol = sSymbol.Trim

        If GlobalParam.iClientType = InputType.Enquiry Then
            MsgBox("Sorry, you do not have a rights  to place any kind of order", MsgBoxStyle.OkOnly, "Trader Terminal")
            Exit Function
        End If


        Try
            sLogStr = ""
            If iRequestType = ORDER_ENTRY_TYP.ORD_REQ_PLACE Then
                If GlobalParam.iClientType <> InputType.Internet And IsBulkUpLoad = False Then
                    ' This is the same 0-to-2-second throttle as the cash path, with the same
                    ' exemptions for Internet clients and bulk uploads.
                    If DateDiff(DateInterval.Second, g_LastOrderTime, Now()) >= 0 And DateDiff(DateInterval.Second, g_LastOrderTime, Now()) <= 2 Then
                        ErrorLog("Module1 CreateAndSendCashOrder", "Unnatural order speed : " & Now() & " : " & g_LastOrderTime)
                        MsgBox("Unnatural order speed, Logged out for security reasons")
                        End
                    End If
                End If
                g_LastOrderTime = Now

                cOrder.MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                cOrder.OldOrderNumber = 0
                cOrder.OldOrderVolume = 0
                cOrder.OldTradedQty = 0
                cOrder.ExchOrderNumber = 0
                cOrder.EntryDateTime = 0
                cOrder.LastModified = 0
                cOrder.Order_Flag_FNO.Modified = False
                sLogStr = "Place"
                sConfirmationMsg = "Your place order request to " & sOrderFor & " " & sSymbol & " " & lQty


            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_MODIFY Then

                cOrder.MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = iOldOrderVolume
                cOrder.OldTradedQty = iOldTradedQty
                cOrder.ExchOrderNumber = dOldOrderNumber
                cOrder.EntryDateTime = 0
                cOrder.LastModified = lExchOrderTime
                cOrder.Order_Flag_FNO.Modified = True
                sLogStr = "Modify"
                sConfirmationMsg = "Your modify order request to " & sOrderFor & " " & sSymbol & " " & lQty - iOldTradedQty


            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_CANCEL Then

                cOrder.MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = iOldOrderVolume
                cOrder.OldTradedQty = iOldTradedQty
                cOrder.ExchOrderNumber = dOldOrderNumber
                cOrder.EntryDateTime = 0 '03/05/2006
                cOrder.LastModified = lExchOrderTime
                cOrder.Order_Flag_FNO.Modified = False
                sLogStr = "Cancel"
                sConfirmationMsg = "Your cancel order request to " & sOrderFor & " " & sSymbol & " " & lQty - iOldTradedQty


            End If

            cOrder.MsgHeader.MsgLen = Marshal.SizeOf(cOrder)
            cOrder.Exch = Asc(sExch)
            ' For exchange N with type D, the symbol is the text before the first space, so "ABC
            ' XYZ" sends "ABC". ScripName still carries the whole text.
            If sExch = "N" And sExchType = "D" Then
                cOrder.Symbol = Split(sSymbol, " ")(0)
            Else
                cOrder.Symbol = sSymbol
            End If
            cOrder.ScripName = sSymbol
            cOrder.Series = "XX"
            cOrder.InstrumentName = sInstrument
            cOrder.ExpiryDate = ExpiryDtFromScripName(sSymbol)
            ' An instrument starting with OPT, in any case, gets the parsed strike in hundredths,
            ' and every other instrument sends -1. An instrument shorter than three characters
            ' makes Substring throw, and the outer Catch turns that into False with no log entry.
            If sInstrument.Substring(0, 3).ToUpper = "OPT" Then
                cOrder.StrikePrice = getStrikeRate(sSymbol) * 100
            Else
                cOrder.StrikePrice = -1
            End If
            cOrder.OptionType = getCPType(sSymbol)

            cOrder.CALevel = 0
            If bProCli = False Then
                cOrder.ClientCode = g_ClientCode
            Else
                cOrder.ClientCode = g_PropriteryID
            End If
            sTempClientCode = cOrder.ClientCode
            cOrder.OrderRequestorCode = g_OrderRequestCode

            ' Only the exact text "BUY" counts as a buy. "Buy" or "B" would be sent as a sell (2).
            cOrder.BuySell = IIf(sOrderFor = "BUY", 1, 2)
            cOrder.DisclosedVol = 0
            cOrder.DisclosedVolRemaining = 0
            cOrder.TotalVolRemaining = lQty
            cOrder.Volume = lQty
            ' Market orders send price 0, and limit orders send the rate in hundredths.
            If bAtMarket = True Then
                cOrder.Price = 0
                cOrder.AtMarket = True
            Else
                cOrder.Price = dLimitRate * 100
                cOrder.AtMarket = False
            End If
            cOrder.TriggerPrice = dTriggerRate * 100

            cOrder.Order_Flag_FNO.AON = False
            cOrder.Order_Flag_FNO.IOC = bIOC
            cOrder.Order_Flag_FNO.GTC = False
            cOrder.Order_Flag_FNO.Day = Not (bIOC)
            cOrder.Order_Flag_FNO.MIT = False
            cOrder.Order_Flag_FNO.SL = bStoppLoss
            cOrder.Order_Flag_FNO.Market = False
            cOrder.Order_Flag_FNO.ATO = False
            cOrder.Order_Flag_FNO.Frozen = False
            cOrder.Order_Flag_FNO.Traded = False
            cOrder.Order_Flag_FNO.MatchedInd = False
            cOrder.Order_Flag_FNO.MF = False

            cOrder.OERemarks.BrokerOrderID = 0
            ' The exchange type is the character code of the first letter of sExchType.
            cOrder.OERemarks.ExchType = Asc(sExchType)
            cOrder.OERemarks.OrderRequestorNo = 0
            cOrder.OERemarks.ScripCode = iScripCode
            cOrder.OERemarks.TerminalID = lTerminalID

            cOrder.AfterHrs = Asc(sAfterHours)
            cOrder.LocalOrderID = LocalOrderID
            cOrder.LocalOrderDt = GetDate()
            cOrder.ExerciseType = 0
            cOrder.IsBulkOrder = IsBulkUpLoad
            ' Derivative orders are always sent as non-intraday with no order-type change,
            ' whatever the caller chose.
            cOrder.IsIntraDay = False
            cOrder.HasOrderTypeChange = False
            cOrder.ALIASCode = p_sALIASCode

            cOrder.SLTriggered = SLTriggered
            cOrder.UniqueOrderID = sUniqueOrderID

            Order = MyFunc.BuildByteArr(Order, cOrder)

            Try

                If bAtMarket = True Then
                    sConfirmationMsg = sConfirmationMsg & " at Market "
                Else
                    sConfirmationMsg = sConfirmationMsg & " at Rs." & dLimitRate
                End If

                If bStoppLoss = True Then
                    sConfirmationMsg = sConfirmationMsg & " with SL Rs." & dTriggerRate
                End If
                sConfirmationMsg = sConfirmationMsg & " is " & OrdStatusSent25p

                sConfirmationMsg = sTempClientCode & " " & sConfirmationMsg


                frmMsg.ConfirmationsMess(sConfirmationMsg, False, False)
                frmMDI.Write2MsgBoard(sConfirmationMsg, True, cOrder.BuySell, g_ClientCode)

                If GlobalParam.iClientType = InputType.Internet Then
                    If SendOrderOnWeb(Order, g_ClientCode, False, LocalOrderID, True) = False Then
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                    Else
                        CreateAndSendFOOrder = True
                    End If

                Else
                    If TCPWraper.IsServerConnected Then
                        If TCPWraper.SendDataToServer(Order, "") = False Then
                            FailedToSendOrder(LocalOrderID)
                            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                        Else
                            CreateAndSendFOOrder = True
                        End If
                    Else
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                    End If
                End If

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' The order is logged whether or not the send succeeded, with the Sent status and
            ' segment D.
            Call OrderLog(sLogStr, g_ClientCode, GetDate(), sExch, "D", iScripCode, sOrderFor, cOrder.Volume, IIf(bAtMarket = True, "Y", "N"), dLimitRate, IIf(bStoppLoss = True, "Y", "N"), dTriggerRate, iOldTradedQty, 0, OrdStatusSent25p, iOldOrderVolume - iOldTradedQty, 0, dOldOrderNumber, lExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Quantities arrive in lots and are sent in units, so lQty 3 with iLotSize 10 gives Volume and
    ''' TotalVolRemaining of 30. The old volume and old traded quantity are scaled the same way.
    ''' This packet type keeps its flags as plain fields rather than in a flag group.
    ''' </summary>
    Function CreateAndSendCommOrder(ByVal iRequestType As Short, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal lDisQty As Long, ByVal dOldOrderNumber As Long, ByVal iOldOrderVolume As Integer, ByVal iOldTradedQty As Integer, ByVal lExchOrderTime As Long, ByVal sExch As String, ByVal sExchType As String, ByVal lExpiryDt As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal dTriggerRate As Double, ByVal bIOC As Boolean, ByVal bStoppLoss As Boolean, ByVal iScripCode As Integer, ByVal sAfterHours As String, ByVal LocalOrderID As Long, ByVal IsBulkUpLoad As Boolean, ByVal IsDuplicateOrder As Boolean, ByVal bProCli As Boolean, ByVal lTerminalID As Long, ByVal iLotSize As Integer, ByVal p_iOrderValidity As Custom.OrderValidity, ByVal p_dtOrderValidUpTo As Date, ByVal p_bIsTriggered As Boolean, Optional ByVal sUniqueOrderID As String = "") As Boolean

        Dim cOrder As OrderEntryRequestForCommodity, sLogStr As String, sTempClientCode As String
        Dim Order() As Byte, sTradeStat As String, sConfirmationMsg As String = ""

        sTradeStat = OrdStatusSent25p
        CreateAndSendCommOrder = False
        sSymbol = sSymbol.Trim

        ' Admin users are refused here as well as Enquiry ones.
        If GlobalParam.iClientType = InputType.Enquiry Or GlobalParam.iClientType = InputType.Admin Then
            MsgBox("Sorry, you do not have a rights  to plece any kind of order", MsgBoxStyle.Exclamation, "Trader Terminal")
            Exit Function
        End If


        Try
            sLogStr = ""
            If iRequestType = ORDER_ENTRY_TYP.ORD_REQ_PLACE Then
                ' This throttle is tighter, at 0 to 1 second, and bulk uploads are not exempt from
                ' it.
                If GlobalParam.iClientType <> InputType.Internet Then
                    If DateDiff(DateInterval.Second, g_LastOrderTime, Now()) >= 0 And DateDiff(DateInterval.Second, g_LastOrderTime, Now()) <= 1 Then
                        ErrorLog("Module1 CreateAndSendCashOrder", "Unnatural order speed : " & Now() & " : " & g_LastOrderTime)
                        MsgBox("Unnatural order speed, Logged out for security reasons")
                        End
                    End If
                End If

                g_LastOrderTime = Now

                cOrder.MsgHeader.MsgCd = MessageCodes.OrderPlaceRequest
                cOrder.OldOrderNumber = 0
                cOrder.OldOrderVolume = 0
                cOrder.OldTradedQty = 0
                cOrder.ExchOrderNumber = 0
                cOrder.EntryDateTime = 0
                sLogStr = "Place"
                sConfirmationMsg = "Your place order request to " & sOrderFor & " " & sSymbol & " " & lQty

            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_MODIFY Then
                cOrder.MsgHeader.MsgCd = MessageCodes.OrderModifyRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = iOldOrderVolume * iLotSize
                cOrder.OldTradedQty = iOldTradedQty * iLotSize
                cOrder.ExchOrderNumber = dOldOrderNumber
                ' Modify and cancel put the exchange order time into EntryDateTime, where the
                ' other two paths use LastModified.
                cOrder.EntryDateTime = lExchOrderTime
                sLogStr = "Modify"
                sConfirmationMsg = "Your modify order request to " & sOrderFor & " " & sSymbol & " " & lQty

            ElseIf iRequestType = ORDER_ENTRY_TYP.ORD_REQ_CANCEL Then
                cOrder.MsgHeader.MsgCd = MessageCodes.OrderCancelRequest
                cOrder.OldOrderNumber = dOldOrderNumber
                cOrder.OldOrderVolume = iOldOrderVolume * iLotSize
                cOrder.OldTradedQty = iOldTradedQty * iLotSize
                cOrder.ExchOrderNumber = dOldOrderNumber
                cOrder.EntryDateTime = lExchOrderTime
                sLogStr = "Cancel"
                sConfirmationMsg = "Your cancel order request to " & sOrderFor & " " & sSymbol & " " & lQty
            End If

            cOrder.MsgHeader.MsgLen = Marshal.SizeOf(cOrder)
            cOrder.Exch = Asc(sExch)
            ' The value 68 is overwritten a few lines below by the code of the first character of
            ' sExchType, and that later value is the one sent.
            cOrder.ExchType = 68
            cOrder.Symbol = Split(sSymbol, " ")(0)
            cOrder.InstrumentName = ""
            cOrder.ExpiryDate = lExpiryDt

            If bProCli = False Then
                cOrder.ClientCode = g_ClientCode
            Else
                cOrder.ClientCode = g_PropriteryID
            End If
            sTempClientCode = cOrder.ClientCode
            cOrder.OrderRequestorCode = g_OrderRequestCode
            cOrder.BuySell = IIf(sOrderFor = "BUY", 1, 2)
            cOrder.DisclosedVol = lDisQty * iLotSize
            cOrder.TotalVolRemaining = lQty * iLotSize
            cOrder.Volume = lQty * iLotSize
            If bAtMarket = True Then
                cOrder.Price = 0
                cOrder.IsAtMarket = True
            Else
                cOrder.Price = dLimitRate * 100
                cOrder.IsAtMarket = False
            End If

            cOrder.TriggerPrice = dTriggerRate * 100
            cOrder.IsSL = bStoppLoss
            cOrder.BrokerOrderID = 0
            cOrder.ExchType = Asc(sExchType)
            cOrder.ScripCode = iScripCode
            cOrder.TerminalID = lTerminalID
            ' Only "N" means normal hours; any other text, empty included, sets after-hours.
            cOrder.IsAfterHrs = IIf(sAfterHours = "N", False, True)
            cOrder.LocalOrderID = LocalOrderID
            ' The local order time here comes from Now, while the other two paths use GetDate.
            cOrder.LocalOrderDt = Now()
            cOrder.IsBulkOrder = IsBulkUpLoad
            cOrder.LotSize = iLotSize
            cOrder.OrderValidty = p_iOrderValidity
            cOrder.GTDDate = p_dtOrderValidUpTo
            cOrder.IsSLTriggered = p_bIsTriggered

            Order = MyFunc.BuildByteArr(Order, cOrder)
            Try

                If bAtMarket = True Then
                    sConfirmationMsg = sConfirmationMsg & " at Market "
                Else
                    sConfirmationMsg = sConfirmationMsg & " at Rs." & dLimitRate
                End If

                If bStoppLoss = True Then
                    sConfirmationMsg = sConfirmationMsg & " with SL Rs." & dTriggerRate
                End If
                sConfirmationMsg = sConfirmationMsg & " is " & OrdStatusSent25p
                sConfirmationMsg = sTempClientCode & " " & sConfirmationMsg

                frmMsg.ConfirmationsMess(sConfirmationMsg, False, False)
                frmMDI.Write2MsgBoard(sConfirmationMsg, True, cOrder.BuySell, g_ClientCode)

                If GlobalParam.iClientType = InputType.Internet Then
                    ' The final argument to SendOrderOnWeb is False here, whereas the cash and
                    ' derivative paths pass True.
                    If SendOrderOnWeb(Order, g_ClientCode, False, LocalOrderID, False) = False Then
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                    Else
                        CreateAndSendCommOrder = True
                    End If
                Else
                    If TCPWraper.IsServerConnected Then
                        If TCPWraper.SendDataToServer(Order, "") = False Then
                            FailedToSendOrder(LocalOrderID)
                            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                        Else
                            CreateAndSendCommOrder = True
                        End If
                    Else
                        FailedToSendOrder(LocalOrderID)
                        frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, ConfirmationType.TradeReject, cOrder.ClientCode)
                        frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
                    End If
                End If
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

            ' The logged time is an HH:mm:ss string. The old quantities passed are the unscaled
            ' lot counts, while cOrder.Volume is in units.
            Call OrderLog(sLogStr, g_ClientCode, Format$(GetDate(), "HH:mm:ss"), sExch, "D", iScripCode, sOrderFor, cOrder.Volume, IIf(bAtMarket = True, "Y", "N"), dLimitRate, IIf(bStoppLoss = True, "Y", "N"), dTriggerRate, iOldTradedQty, 0, OrdStatusSent25p, iOldOrderVolume - iOldTradedQty, 0, dOldOrderNumber, lExchOrderTime, sUniqueOrderID, ConfirmationType.SendTo5P)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Cancels an order still waiting in the exchange-link queue. It sends a small request carrying
    ''' the broker and local order IDs through SendXmittedOrderOnWeb, whatever the client type. It
    ''' returns that sender's result, shows the confirmation only on success and writes nothing to
    ''' the order log.
    ''' </summary>
    Function CancelPreForExch(ByVal LocalOrderID As Long, ByVal BrokerOrderID As Long, ByVal sOrderFor As String, ByVal sSymbol As String, ByVal lQty As Long, ByVal bAtMarket As Boolean, ByVal dLimitRate As Double, ByVal bStoppLoss As Boolean, ByVal dTriggerRate As Double, Optional ByVal sUniqueOrderID As String = "") As Boolean
        Dim cCancelPreOrder As CancelPrepForExchRequest
        Dim CancelPreOrder() As Byte
        Dim sConfirmationMsg As String = ""

        CancelPreForExch = False
        Try
            cCancelPreOrder.MsgHeader.MsgCd = MessageCodes.OrderPrepForExchCancelRequest
            cCancelPreOrder.BrokerOrderID = BrokerOrderID
            cCancelPreOrder.LocalOrderID = LocalOrderID
            ' The request always carries g_ClientCode, even for an order that was placed under the
            ' proprietary code.
            cCancelPreOrder.ClientCode = g_ClientCode
            sConfirmationMsg = "Your Cancel order request to " & sOrderFor & " " & sSymbol & " " & lQty
            If bAtMarket = True Then
                sConfirmationMsg = sConfirmationMsg & " at Market "
            Else
                sConfirmationMsg = sConfirmationMsg & " at Rs." & dLimitRate
            End If

            If bStoppLoss = True Then
                sConfirmationMsg = sConfirmationMsg & " with SL Rs." & dTriggerRate
            End If

            sConfirmationMsg = sConfirmationMsg & " is " & OrdStatusSent25p

            CancelPreOrder = MyFunc.BuildByteArr(CancelPreOrder, cCancelPreOrder)
            CancelPreForExch = SendXmittedOrderOnWeb(CancelPreOrder, cCancelPreOrder.ClientCode, False, LocalOrderID)

            If CancelPreForExch = True Then
                frmMsg.ConfirmationsMess(sConfirmationMsg, False, False)
                ' The side argument is 0 here, where the other paths pass cOrder.BuySell.
                frmMDI.Write2MsgBoard(sConfirmationMsg, True, 0, g_ClientCode)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Checks a cash or derivative request before it is sent. The client code must be present and
    ''' accepted by CheckClient. For an existing order (OldOrderN0 &gt; 0), a history row must exist
    ''' and its status must allow the request. A missing row returns False with no message, and any
    ''' exception returns False.
    ''' </summary>
    Function IsValidCondition(ByVal ClientCode As String, ByVal Exchange As String, ByVal ExchType As String, ByVal OldOrderN0 As Long, ByRef quavotraClientCode As QUAVOTRA, ByVal iRequestFor As Integer) As Boolean
        Dim drOrder() As DataRow, sCriteria As String = ""

        Try
            ' Client-type users may leave the code blank here; every other type must enter one.
            If GlobalParam.iClientType <> InputType.Client And Trim(ClientCode.Trim) = "" Then
                MsgBox("Please select the client code ", MsgBoxStyle.Exclamation, "Trader Terminal")
                quavotraClientCode.Focus()
                IsValidCondition = False
                Exit Function
            End If

            If CheckClient(ClientCode.Trim, True) = False Then
                quavotraClientCode.Focus()
                IsValidCondition = False
                Exit Function
            End If

            If OldOrderN0 > 0 Then
                sCriteria = "ExchOrderId='" & OldOrderN0 & "'"
                drOrder = GetDataRow(g_DSOrderHistory, sCriteria)

                If drOrder.GetUpperBound(0) >= 0 Then
                    ' The order is refused unless its status is Pending, Partly Executed,
                    ' Modified, Placed, SL Triggered, AH Placed or AH Modified, and iRequestFor
                    ' decides the rest. With 2 the last clause is False, so any found status
                    ' passes. With 1 a Waiting in Q on Exch Link order is refused, and with any
                    ' other value it passes. VB And does not short-circuit, so every comparison
                    ' runs.
                    If (drOrder(0).Item("Status") <> OrdStatusConfByExch) And (drOrder(0).Item("Status") <> OrdStatusPartlyExec) And (drOrder(0).Item("Status").ToString.Trim <> "Modified") And (drOrder(0).Item("Status").ToString.Trim <> "Placed") And (drOrder(0).Item("Status").ToString.Trim <> OrdStatusSLTriggred) And (drOrder(0).Item("Status").ToString.Trim <> OrdStatusAHPlaced) And (drOrder(0).Item("Status").ToString.Trim <> OrdStatusAHModified) And (iRequestFor <> 2 And ((drOrder(0).Item("Status").ToString.Trim <> OrdStatusPrepforExch) Or iRequestFor = 1)) Then
                        ' With iRequestFor 1, a Fully Executed order still passes for Internet,
                        ' MF_Internet, Dealer and RM users.
                        If iRequestFor = 1 And (GlobalParam.iClientType = InputType.Internet Or GlobalParam.iClientType = InputType.MF_Internet Or GlobalParam.iClientType = InputType.Dealer Or GlobalParam.iClientType = InputType.RM) And drOrder(0).Item("Status") = OrdStatusExec Then
                            IsValidCondition = True
                            Exit Function
                        End If

                        MsgBox("Please check the status of this order in order window", MsgBoxStyle.Critical, "Trader Terminal")
                        IsValidCondition = False
                        Exit Function
                    End If
                Else
                    ' No history row for the order number means False, returned without any
                    ' message.
                    IsValidCondition = False
                    Exit Function
                End If
            End If

            IsValidCondition = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs the quantity checks in a fixed order and returns at the first failure after showing its
    ''' message. For modify and cancel it also copies the current traded quantity and exchange time
    ''' from g_DSOrderHistory into the ByRef arguments. That copy happens before the refresh check,
    ''' so the caller receives the new values even when the check fails.
    ''' </summary>
    Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer, ByVal sValidity As String, ByVal sTotalQty As Long, ByVal sDisQty As Long, ByVal OldOrderNumber As Long, ByRef OldTradedQty As Integer, ByRef ExchOrderTime As Long, ByVal LastTradedQtyAtFormOpen As Integer, ByVal sExch As String, ByVal sExchType As String) As ValidationFlag

        Dim dr() As DataRow, sCriteria As String = ""
        Dim lTotalQty As Long = MyFunc.TextToDouble(sTotalQty)

        Try
            If lTotalQty = 0 Then
                MsgBox("Invalid Order Qty : 0", MsgBoxStyle.Exclamation, "Trader Terminal")
                Return ValidationFlag.TotalQty
            End If


            If sValidity = "IOC" And sDisQty > 0 Then
                MsgBox("Disclosed Quantity not allowed in IOC Order", MsgBoxStyle.Exclamation, "Trader Terminal")
                Return ValidationFlag.DisClosedQty
            End If

            If sDisQty > lTotalQty Then
                MsgBox("Disclosed Quantity cannot be more than order Quantity", MsgBoxStyle.Exclamation, "Trader Terminal")
                Return ValidationFlag.DisClosedQty
            End If

            ' And binds tighter than Or, so every B order is checked, but N orders only when the
            ' type is C or D. For example, 250 with lot size 100 leaves 50 and is refused. A lot
            ' size of 0 makes Mod throw, and the Catch turns that into OrderDetailNotAvailable.
            If sExch = "B" Or sExch = "N" And (sExchType = "C" Or sExchType = "D") Then
                If lTotalQty Mod LotSize <> 0 Then
                    MsgBox("Qty should be in multiple of " & LotSize, MsgBoxStyle.Exclamation, "Trader Terminal")
                    Return ValidationFlag.TotalQty
                End If
            End If

            ' The / operator divides as Double, so 50 disclosed out of 1000 is 5 percent, and with
            ' CashDiscQtyPercent at 10 that is refused. A disclosed quantity of 0 skips this
            ' check.
            If sDisQty / lTotalQty * 100 < GlobalParam.CashDiscQtyPercent And sDisQty > 0 Then
                MsgBox("Disclosed Quantity should be at least " & GlobalParam.CashDiscQtyPercent & "% of Order Quantity", MsgBoxStyle.Exclamation, "Trader Terminal")
                Return ValidationFlag.DisClosedQty
            End If

            ' This branch runs for any request type numerically above ORD_REQ_PLACE.
            If iRequestType > ORDER_ENTRY_TYP.ORD_REQ_PLACE Then
                sCriteria = "ExchOrderID='" & OldOrderNumber & "'"
                dr = GetDataRow(g_DSOrderHistory, sCriteria)

                If dr.GetUpperBound(0) >= 0 Then
                    OldTradedQty = dr(0).Item("TradedQty")
                    ExchOrderTime = dr(0).Item("ExchOrderTime")
                    ' The entered quantity plus the traded quantity seen when the form opened must
                    ' exceed the current traded quantity. For example, 80 entered with 20 traded
                    ' at open, against 100 traded now, gives 100 <= 100 and asks for a refresh.
                    If MyFunc.TextToDouble(sTotalQty) + LastTradedQtyAtFormOpen <= OldTradedQty Then
                        MsgBox("Refresh the order book and than try to modify or cancel the order!", MsgBoxStyle.Exclamation, "Trader Terminal")
                        Return ValidationFlag.TotalQty
                    End If
                Else
                    MsgBox("Order detail not available", MsgBoxStyle.Exclamation, "Trader Terminal")
                    Return ValidationFlag.OrderDetailNotAvailable
                End If
            End If

            Return ValidationFlag.None

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ValidationFlag.OrderDetailNotAvailable
        End Try
    End Function

    ''' <summary>
    ''' Checks the limit and trigger prices read from the two boxes. For the first failure it
    ''' returns DispMsg's result, naming the box involved, and it returns True when all checks pass.
    ''' OrderType 0 is the buy case and 1 the sell case.
    ''' </summary>
    Function ValidationOnPrice(ByRef LimitPrice As QUAVOTRA, ByRef triggerPrice As QUAVOTRA, ByVal LimitOrder As Boolean, ByVal isStopLoss As Boolean, ByVal OrderType As Short, ByVal isIOC As Boolean, ByVal Exch As String, ByVal lScripCode As Long, p_iTickSize As Short) As Boolean

        Dim dLimitPrice As Double = MyFunc.TextToDouble(LimitPrice.Text)
        Dim dTriggerPrice As Double = MyFunc.TextToDouble(triggerPrice.Text)

        Try
            If LimitOrder = True Then
                If dLimitPrice = 0 Then
                    Return DispMsg("Limit Price = 0 is not acceptable", LimitPrice)
                End If
                If IsMultipleOfTick(dLimitPrice, p_iTickSize) = False Then
                    Return DispMsg("Limit price should be in multiple of tick size", LimitPrice)
                End If
                If isStopLoss = True Then
                    ' A buy stop-loss needs the trigger at or below the limit, and a sell needs it
                    ' at or above. A buy with limit 100 and trigger 101 is refused.
                    If OrderType = 0 And dTriggerPrice > dLimitPrice Then
                        Return DispMsg("For a Buy Order, Limit Price should be greater than or equal to Trigger Price", LimitPrice)
                    ElseIf OrderType = 1 And dTriggerPrice < dLimitPrice Then
                        Return DispMsg("For a Sell Order, Limit Price should be less than or equal to Trigger Price", LimitPrice)
                    End If
                End If
            End If

            ' These trigger checks sit outside the limit branch, so they apply to every stop-loss
            ' order, market ones included.
            If isStopLoss = True Then
                If isIOC Then
                    Return DispMsg("Trigger Price not allowed in IOC Order", triggerPrice)
                End If
                If dTriggerPrice = 0 Then
                    Return DispMsg("Trigger price cannot be 0 for stop loss orders", triggerPrice)
                End If
                If IsMultipleOfTick(dTriggerPrice, p_iTickSize) = False Then
                    Return DispMsg("Trigger price should be in multiple of tick size", triggerPrice)
                End If
            End If

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes the same steps as IsValidCondition, with two differences. Every client type must enter
    ''' a client code. SL Triggered is not among the accepted statuses, so such an order is refused
    ''' unless iRequestFor is 2.
    ''' </summary>
    Function IsValidConditionForCommodity(ByVal ClientCode As String, ByVal Exchange As String, ByVal ExchType As String, ByVal OldOrderN0 As Long, ByRef quavotraClientCode As QUAVOTRA, ByVal iRequestFor As Integer) As Boolean
        Dim drOrder() As DataRow, sCriteria As String = ""

        Try

            If Trim(ClientCode.Trim) = "" Then
                MsgBox("Please enter the client code.")
                quavotraClientCode.Focus()
                IsValidConditionForCommodity = False
                Exit Function
            End If

            If CheckClient(ClientCode.Trim, True) = False Then
                quavotraClientCode.Focus()
                IsValidConditionForCommodity = False
                Exit Function
            End If

            If OldOrderN0 > 0 Then
                sCriteria = "ExchOrderId='" & OldOrderN0 & "'"
                drOrder = GetDataRow(g_DSOrderHistory, sCriteria)

                If drOrder.GetUpperBound(0) >= 0 Then
                    If (drOrder(0).Item("Status") <> OrdStatusConfByExch) And (drOrder(0).Item("Status") <> OrdStatusPartlyExec) And (drOrder(0).Item("Status").ToString.Trim <> "Modified") And (drOrder(0).Item("Status").ToString.Trim <> "Placed") And (drOrder(0).Item("Status").ToString.Trim <> OrdStatusAHPlaced) And (drOrder(0).Item("Status").ToString.Trim <> OrdStatusAHModified) And (iRequestFor <> 2 And ((drOrder(0).Item("Status").ToString.Trim <> OrdStatusPrepforExch) Or iRequestFor = 1)) Then
                        If iRequestFor = 1 And (GlobalParam.iClientType = InputType.Internet Or GlobalParam.iClientType = InputType.MF_Internet Or GlobalParam.iClientType = InputType.Dealer Or GlobalParam.iClientType = InputType.RM) And drOrder(0).Item("Status") = OrdStatusExec Then
                            IsValidConditionForCommodity = True
                            Exit Function
                        End If

                        MsgBox("Please check the status of this order in order window", MsgBoxStyle.Critical, "Message")
                        IsValidConditionForCommodity = False
                        Exit Function
                    End If
                Else
                    IsValidConditionForCommodity = False
                    Exit Function
                End If
            End If

            IsValidConditionForCommodity = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

        Return True
    End Function
End Class

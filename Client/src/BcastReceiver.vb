' Takes one received packet, reads its message header and passes the raw bytes to a handler chosen
' by the header's message code. Market-data broadcasts go to a BCastHandler held by the class,
' while order, trade, error and logon replies go to Receiver. Counts returned by handlers become
' the function's result, and a positive count tells the MDI form that broadcast data is arriving.
' Codes with no matching case count as fully consumed, and an exception is logged and yields zero.
Option Strict Off
Option Explicit On

Imports Client.Functions
Imports System.text
Imports Client.Custom

Public Class BcastReceiver
#Region " Initial Setup for broadcast receiver"

    ''' <summary>
    ''' One handler instance is created with the receiver and reused for every packet it processes.
    ''' </summary>
    Private BCHander As new BCastHandler

#End Region

#Region "Process Bytes Received"
    ''' <summary>
    ''' Returns the byte count the chosen handler reports. It returns zero for codes whose handler
    ''' result is not kept, for the heartbeat and 52-week response codes, and after an exception.
    ''' </summary>
    Public Function ProcessBytesRes(ByVal BytesRes() As Byte) As Integer
        Dim head As MSG_HEADER
        Dim lngProcessedCount As Integer = 0

        Try

            ' Only MsgCd is read from the built header; the whole unmodified buffer, header
            ' included, is what each handler receives.
            head = BuildStru(BytesRes, head.GetType)

            Select Case head.MsgCd
                Case MessageCodes.HeartBeat
                    frmMsg.WriteSys("Receive Heart Beat Responce", False, False)

                Case MessageCodes.Indices
                    lngProcessedCount = BCHander.Handel_Indices(BytesRes)

                Case MessageCodes.MW_F
                    lngProcessedCount = BCHander.Handel_MW_F_UDP(BytesRes)

                Case MessageCodes.BidOffer
                    lngProcessedCount = BCHander.Handel_BidOffer(BytesRes)

                Case MessageCodes.ExchGenMsg
                    lngProcessedCount = BCHander.Handel_NSECashGenMsg(BytesRes)

                Case MessageCodes.OI_ScripChangeResponse
                    lngProcessedCount = BCHander.Handel_OI(BytesRes)

                Case MessageCodes.Week52High_Bcast
                    lngProcessedCount = BCHander.Handel_BCast52WeekHigh(BytesRes)

                Case MessageCodes.Week52Low_Bcast
                    lngProcessedCount = BCHander.Handel_BCast52WeekLow(BytesRes)

                Case MessageCodes.TopTraded_Bcast
                    ' The second argument picks the list: 0 for top traded, 1 for single traded
                    ' quantity and 2 for single traded value, as the three calls here pass.
                    lngProcessedCount = BCHander.Handel_BCastTopScrip(BytesRes, 0)

                Case MessageCodes.TopGainer_Bcast
                    ' The shared gainer/loser handler takes 0 for gainers and 1 for losers.
                    lngProcessedCount = BCHander.Handel_BCastTopGainerOrLoser(BytesRes, 0)

                Case MessageCodes.TopLoser_Bcast
                    lngProcessedCount = BCHander.Handel_BCastTopGainerOrLoser(BytesRes, 1)

                Case MessageCodes.SingleTradedVal_Bcast
                    lngProcessedCount = BCHander.Handel_BCastTopScrip(BytesRes, 2)

                Case MessageCodes.SingleTradedQty_Bcast
                    lngProcessedCount = BCHander.Handel_BCastTopScrip(BytesRes, 1)

                Case MessageCodes.BSETouchLine
                    lngProcessedCount = BCHander.Handel_MW_BseTouchLine(BytesRes)

                Case MessageCodes.MW_BO1
                    lngProcessedCount = BCHander.Handel_MW_BidOff1(BytesRes)

                Case MessageCodes.HOCallResponse
                    ' This reply goes through Receiver with DataSender.TCP as its source argument,
                    ' and its count is used like the broadcast handlers' counts.
                    lngProcessedCount = Receiver.Handel_5PCalls(BytesRes, DataSender.TCP)

                ' This code has no action, so it returns zero and never raises the receiving
                ' signal.
                Case MessageCodes.HLS52WeekResponse

                Case MessageCodes.MarketStatus
                    ' The status handlers' results are not captured, so these packets leave the
                    ' count at zero.
                    BCHander.Handle_MarketStatus(BytesRes)

                Case MessageCodes.ExchangestatusReponseMCX
                    BCHander.Handel_MarketStatusCommodity(BytesRes)

                Case MessageCodes.OrderPlaceRecvBy5p
                    ' Every order, trade and logon lifecycle code takes this same path, and
                    ' AcceptData_UDP's result is discarded, so the count stays zero.
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderPlaceRMS
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderError
                    lngProcessedCount = Receiver.Handel_OrderError(BytesRes)

                Case MessageCodes.OrderPlaceSentToExch
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderPlaceExchConf
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderExchFreeze
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderPlaceExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifyRecvBy5p
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifyRMS
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifySentToExch
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifyExchConf
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderModifyExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelRecvBy5p
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelRMS
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelSentToExch
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelExchConf
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderCancelExchReject
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.OrderPrepForExchCancelResponse
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.KilledByExch
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.TradeConf
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.TradeStopLossTriggred
                    Receiver.AcceptData_UDP(BytesRes)
                Case MessageCodes.GeneralError
                    lngProcessedCount = Receiver.Handel_GeneralError(BytesRes)

                Case MessageCodes.LogOffResponse
                    Receiver.AcceptData_UDP(BytesRes)

                Case MessageCodes.LogRequest
                    Receiver.AcceptData_UDP(BytesRes)

                Case Else
                    ' An unrecognised code reports the whole buffer as processed; for example, an
                    ' unknown 40-byte packet returns 40 and still raises the receiving signal.
                    lngProcessedCount = BytesRes.Length

            End Select

            ' Zero-count paths, such as the heartbeat, status, order messages and unhandled codes,
            ' skip the signal.
            If lngProcessedCount > 0 Then
                frmMDI.BcastReceiving(0)
            End If

            Return lngProcessedCount

        Catch ex As Exception
            ' After logging the stack trace and full exception text, execution leaves the
            ' function, which then returns the Integer default of 0.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

#End Region


End Class

' Decodes broadcast packets by the message code in their header and sends each one to a handler.
' ProcessBytesRes is the entry point. It queues high-volume market-data codes onto thread-pool
' workers and forwards order and trade codes straight to Receiver. Any other code goes onto the
' m_OtherData queue, which a background thread started in the constructor drains through
' ProcessBytesResOthers. Most handlers check RightsForBCast for the packet's exchange and exchange
' type. They then update the shared alBCastdata1 store (keyed by token, exchange and exchange
' type), the display through objShowBcast, or forms under frmMDI. Prices arrive as scaled integers
' and are divided by 100, or by 10000 and 10000000 for exchange type "U" on exchanges "B" and "N".
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Functions
Imports TradeStationMain.MCastTransmit.CashNSE_Trans
Imports TradeStationMain.Custom

''' <summary>
''' Every method here runs on whichever thread calls it: the network caller, a thread-pool worker or
''' the dequeue thread. The fields below are therefore shared across those threads.
''' </summary>
Public Class BCastHandler

    ''' <summary>
    ''' One display helper serves every handler. The thread-pool workers and the dequeue thread all
    ''' call into this same instance.
    ''' </summary>
    Dim objShowBcast As New ShowBcast
    ''' <summary>
    ''' Written by ProcessBytesRes on each packet. ProcessBytesResOthers also reads Msg.GetType from
    ''' it, using this field only for its structure type.
    ''' </summary>
    Dim Msg As Custom.MSG_HEADER
    ''' <summary>
    ''' Written only by ProcessBytesResOthers on the dequeue thread, so the header decoded there
    ''' does not land in Msg, which ProcessBytesRes writes.
    ''' </summary>
    Dim Msg1 As Custom.MSG_HEADER
    ''' <summary>
    ''' FIFO queue of raw packets. ProcessBytesRes appends to the tail in its Case Else branch, and
    ''' DequeueOtherPacket removes from index 0, so packets are handled in arrival order.
    ''' </summary>
    Dim m_OtherData As ArrayList = New ArrayList

    ''' <summary>
    ''' Last packet accepted by Handel_BCastTopGainerOrLoser. It is shared by the gainer and loser
    ''' codes, so only an identical repeat directly after it is dropped.
    ''' </summary>
    Dim m_BCastTopGainerOrLoser As Byte()

    ''' <summary>
    ''' Created unsignaled, so the dequeue thread blocks until the first packet is queued.
    ''' </summary>
    Dim manualResetEventBcast As ManualResetEvent = New ManualResetEvent(False)
    ''' <summary>
    ''' Each delegate is built once and reused by every QueueUserWorkItem call. The packet's byte
    ''' array is passed as the work item's state object.
    ''' </summary>
    Dim m_ttIndice As WaitCallback = AddressOf Handel_Indices
    Dim m_ttMarketWatch As WaitCallback = AddressOf Handel_MW_F_UDP
    Dim m_ttMarketWatchBidOffer As WaitCallback = AddressOf Handel_MW_BidOff1
    Dim m_ttIO As WaitCallback = AddressOf Handel_OI
    Dim m_ttBidOffer As WaitCallback = AddressOf Handel_BidOffer

    ''' <summary>
    ''' Starts the single dequeue thread as soon as the handler exists. It is a background thread,
    ''' so it does not keep the process alive on exit. A failure to start is only logged, and queued
    ''' packets then stay in m_OtherData.
    ''' </summary>
    Sub New()
        Try
            Dim thrd_DequeueOtherPacket As New Thread(AddressOf DequeueOtherPacket)
            thrd_DequeueOtherPacket.Name = "BCastHandler_DequeueOtherPacket"
            thrd_DequeueOtherPacket.IsBackground = True
            thrd_DequeueOtherPacket.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Dim m_BCastTopScrip As Byte()

    ''' <summary>
    ''' On each wake-up resets the event, then handles every queued packet (a packet queued after
    ''' the reset sets it again). After every 10 passes it sleeps 100 ms.
    ''' </summary>
    Private Sub DequeueOtherPacket()
        Try
            Dim i As Long
            While (True)
                ' Blocks here while the queue is idle. A Set from ProcessBytesRes releases it.
                manualResetEventBcast.WaitOne()
                ' The reset comes before the drain, so a packet queued during the drain sets the
                ' event again and is picked up on the next pass rather than left waiting.
                manualResetEventBcast.Reset()
                Do While m_OtherData.Count > 0
                    Try
                        ' The head is read before it is removed, so a packet is removed only after
                        ' its bytes have been taken.
                        Dim packet As Byte() = m_OtherData.Item(0)
                        If m_OtherData.Count > 0 Then
                            m_OtherData.RemoveAt(0)
                        End If
                        ' Each packet is handled inside its own Try. A packet that throws is
                        ' dropped, and the loop moves on to the next one.
                        ProcessBytesResOthers(packet)
                    Catch ex As Exception
                    End Try
                Loop

                ' Counts wake-ups rather than packets. On every tenth wake-up the thread pauses
                ' 100 ms, which batches bursts of Set calls into fewer passes.
                i = i + 1
                If i >= 10 Then
                    i = 0
                    Thread.Sleep(100)
                End If
            End While
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Second-stage dispatcher for the less frequent codes. It runs synchronously on the dequeue
    ''' thread, so a slow handler delays every later queued packet. Codes not listed here are
    ''' silently ignored.
    ''' </summary>
    Public Sub ProcessBytesResOthers(ByVal BytesRes() As Byte)
        Try
            ' BuildStru overlays the header structure on the leading bytes, and MsgCd selects the
            ' branch.
            Msg1 = CType(MyFunc.BuildStru(BytesRes, Msg.GetType), MSG_HEADER)
            Select Case Msg1.MsgCd

                Case Custom.MessageCodes.ExchGenMsg
                    Handel_NSECashGenMsg(BytesRes)

                Case Custom.MessageCodes.Week52High_Bcast
                    Handel_BCast52WeekHigh(BytesRes)

                Case Custom.MessageCodes.Week52Low_Bcast
                    Handel_BCast52WeekLow(BytesRes)

                ' One 52-week response feeds both kinds of window. The Boolean tells each one
                ' whether the rate is a high (True) or a low (False).
                Case Custom.MessageCodes.High52WeekResponse
                    Handel_52WeekHighLowForDepth(BytesRes, True)
                    Handel_52WeekHighLowForCombineSnapWindow(BytesRes, True)

                Case Custom.MessageCodes.Low52WeekResponse
                    Handel_52WeekHighLowForDepth(BytesRes, False)
                    Handel_52WeekHighLowForCombineSnapWindow(BytesRes, False)

                ' Top-traded, single-traded-quantity and single-traded-value packets share one
                ' handler with type numbers 0, 2 and 1. They also share one repeat filter in
                ' m_BCastTopScrip.
                Case Custom.MessageCodes.TopTraded_Bcast
                    Handel_BCastTopScrip(BytesRes, 0)

                ' ResType 0 marks gainers and 1 marks losers. The handler turns this into the
                ' Boolean ResType = 0.
                Case Custom.MessageCodes.TopGainer_Bcast
                    Handel_BCastTopGainerOrLoser(BytesRes, 0)

                Case Custom.MessageCodes.TopLoser_Bcast
                    Handel_BCastTopGainerOrLoser(BytesRes, 1)

                Case Custom.MessageCodes.SingleTradedVal_Bcast
                    Handel_BCastTopScrip(BytesRes, 2)

                Case Custom.MessageCodes.SingleTradedQty_Bcast
                    Handel_BCastTopScrip(BytesRes, 1)

                Case Custom.MessageCodes.NewsResponse
                    ' News and HO call replies are handed to Receiver. The HO call reply is tagged
                    ' with the TCP sender type.
                    Receiver.Handel_AllNewsInXML(BytesRes)

                Case Custom.MessageCodes.BSETouchLine
                    Handel_MW_BseTouchLine(BytesRes)

                Case Custom.MessageCodes.DPR
                    Handel_DPR(BytesRes)

                Case Custom.MessageCodes.HOCallResponse
                    Receiver.Handel_5PCalls(BytesRes, DataSender.TCP)

                Case Custom.MessageCodes.MarketStatus
                    Handle_MarketStatus(BytesRes)

                Case Custom.MessageCodes.ExchangestatusReponseMCX
                    Handel_MarketStatusCommodity(BytesRes)

                Case Custom.MessageCodes.BO1_COM
                    Handel_MW_BidOff1_VSAT(BytesRes)

                ' Logoff and log requests reach Receiver through its general path, tagged as
                ' coming from the broadcast source.
                Case Custom.MessageCodes.LogOffResponse
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.LogRequest
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

            End Select
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' First-stage dispatcher called for every received packet. Market watch, best bid/offer,
    ''' indices, bid/offer and OI codes go to the thread pool so this call returns at once. Those
    ''' workers can run concurrently and finish out of order. Order, trade and error codes run
    ''' synchronously in Receiver with source Broadcast. Everything else is queued for the dequeue
    ''' thread.
    ''' </summary>
    Public Sub ProcessBytesRes(ByVal BytesRes() As Byte)
        Try
            Msg = CType(MyFunc.BuildStru(BytesRes, Msg.GetType), MSG_HEADER)
            Select Case Msg.MsgCd

                Case Custom.MessageCodes.HeartBeat
                    ' A heartbeat is only written to the system log window and is not forwarded
                    ' anywhere.
                    frmMDI.WriteSys("Receive Heart Beat Responce", False, False)

                Case Custom.MessageCodes.MW_BO1
                    ' The same byte array object is handed to the worker. The caller must not
                    ' reuse that buffer for the next packet.
                    ThreadPool.QueueUserWorkItem(m_ttMarketWatchBidOffer, BytesRes)

                Case Custom.MessageCodes.MW_F
                    ThreadPool.QueueUserWorkItem(m_ttMarketWatch, BytesRes)

                Case Custom.MessageCodes.Indices
                    ThreadPool.QueueUserWorkItem(m_ttIndice, BytesRes)

                Case Custom.MessageCodes.BidOffer
                    ThreadPool.QueueUserWorkItem(m_ttBidOffer, BytesRes)

                Case Custom.MessageCodes.OI_ScripChangeResponse
                    ThreadPool.QueueUserWorkItem(m_ttIO, BytesRes)

                Case Custom.MessageCodes.OrderPlaceRMS
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderError
                    Receiver.Handel_OrderError(BytesRes)

                Case Custom.MessageCodes.OrderPlaceSentToExch
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                ' The three commodity confirmation codes share one Case and take the same Receiver
                ' path as the other order updates.
                Case Custom.MessageCodes.OrderPlaceExchConfCommodity, Custom.MessageCodes.OrderModifyExchConfCommodity, Custom.MessageCodes.OrderCancelExchConfCommodity
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderPlaceExchConf
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderExchFreeze
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderPlaceExchReject
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderModifyRecvBy5p
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderModifyRMS
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderModifySentToExch
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderModifyExchConf
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderModifyExchReject
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderCancelRecvBy5p
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderCancelRMS
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderCancelSentToExch
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderCancelExchConf
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderCancelExchReject
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.OrderPrepForExchCancelResponse
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.KilledByExch
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.TradeConf
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.TradeStopLossTriggred
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)

                Case Custom.MessageCodes.GeneralError
                    Receiver.Handel_GeneralError(BytesRes)

                Case Custom.MessageCodes.SP_ORDER_CONFIRMATION, Custom.MessageCodes.SP_ORDER_CXL_REJ_OUT, Custom.MessageCodes.SP_ORDER_CXL_CONFIRMATION, MessageCodes.SP_ORDER_MOD_REJ_OUT, MessageCodes.SP_ORDER_MOD_CON_OUT, MessageCodes.SP_ORDER_ERROR
                    Receiver.ProcessBytesRes(BytesRes, TcpReceiver.ByteResSource.Broadcast)


                ' OFS and OTB order responses use a dedicated Receiver handler instead of the
                ' general ProcessBytesRes path.
                Case Custom.MessageCodes.OFS_PlaceOrderResponse, Custom.MessageCodes.OFS_ModifyOrderResponse, Custom.MessageCodes.OFS_CancelOrderResponse,
                     Custom.MessageCodes.OrderAdd_Response_OTB, Custom.MessageCodes.OrderMod_Response_OTB, Custom.MessageCodes.OrderCancel_Response_OTB
                    Receiver.Handel_OFS_OrderExchConf(BytesRes, TcpReceiver.ByteResSource.Broadcast)


                ' Unknown codes are not dropped here. Appending and then calling Set wakes
                ' DequeueOtherPacket, which makes the second-level decision in
                ' ProcessBytesResOthers.
                Case Else
                    m_OtherData.Add(BytesRes)
                    manualResetEventBcast.Set()
            End Select
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the upper and lower price-band limits to the market depth window that shows this
    ''' exchange, exchange type and token. The limits are passed unscaled. Only the first matching
    ''' window is updated, because of Exit For.
    ''' </summary>
    Public Sub Handel_DPR(ByVal pByteRec As Byte())
        Try
            Dim stDPR As New DPR_Bcast
            stDPR = CType(MyFunc.BuildStru(pByteRec, stDPR.GetType), DPR_Bcast)
            ' Exch and ExchType are single-byte letter codes, and Chr turns them into the Char
            ' values used in every comparison in this file.
            Dim Exch As Char = Chr(stDPR.Exch)
            Dim ExchType As Char = Chr(stDPR.ExchType)
            If Not RightsForBCast(Exch, ExchType) Then Return

            Dim objMarketDepth As FrmNewMarketDepth
            ' MdiChildren is a snapshot of the open MDI children, and windows are matched by their
            ' Name property, not their type.
            For Each objChild In frmMDI.MdiChildren
                If objChild.Name = "FrmNewMarketDepth" Then
                    objMarketDepth = CType(objChild, FrmNewMarketDepth)
                    If objMarketDepth.Exchange = Exch AndAlso objMarketDepth.ExchType = ExchType AndAlso objMarketDepth.TokenNo = stDPR.Token Then
                        objMarketDepth.SetDPR(Exch, ExchType, stDPR.Token, stDPR.UpperLimit, stDPR.LowerLimit)
                        Exit For
                    End If
                End If
            Next

        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' OI updates reach the display only for tokens present in g_RequestedScrip1. That dictionary
    ''' is keyed by the token alone, without exchange letters.
    ''' </summary>
    Public Sub Handel_OI(ByVal BytesRes() As Byte)
        Try
            Dim Rec As New TradeStationMain.MCastTransmit.CashNSE_Trans.FnoNSE_OI
            Rec = CType(MyFunc.BuildStru(BytesRes, Rec.GetType), TradeStationMain.MCastTransmit.CashNSE_Trans.FnoNSE_OI)
            If Not RightsForBCast(ChrW(Rec.Exch), ChrW(Rec.ExchType)) Then
                Exit Sub
            End If
            If g_RequestedScrip1.ContainsKey(CStr(Rec.Token)) Then
                objShowBcast.ShowOI(Rec)
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only bid/offer records already registered in g_arBcastBidOffScripData1 are kept. The key is
    ''' exchange, exchange type and token, for example "N" + "C" + 22 gives "NC22". The stored
    ''' record is replaced before display, so readers of the dictionary see the latest book.
    ''' </summary>
    Public Sub Handel_BidOffer(ByVal BytesRes() As Byte)
        Try
            Dim rec As New CashNSE_BidOffer
            rec = CType(MyFunc.BuildStru(BytesRes, rec.GetType), TradeStationMain.MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
            Dim Exch As Char = Chr(rec.Exch)
            Dim ExchType As Char = Chr(rec.ExchType)
            If Not RightsForBCast(Exch, ExchType) Then
                Exit Sub
            End If

            If g_arBcastBidOffScripData1.ContainsKey(CStr(Exch) & CStr(ExchType) & CStr(rec.Token)) Then
                g_arBcastBidOffScripData1.Item(CStr(Exch) & CStr(ExchType) & CStr(rec.Token)) = rec
                objShowBcast.ShowBidOff(rec)
            End If

        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows the index and then writes it to the tick store and the chat buffer. Both steps happen
    ''' only for exchanges that pass the rights check.
    ''' </summary>
    Public Sub Handel_Indices(ByVal BytesRes() As Byte)
        Try
            Dim stIndices As New TradeStationMain.Custom.Indices_Heap
            stIndices = CType(MyFunc.BuildStru(BytesRes, stIndices.GetType), TradeStationMain.Custom.Indices_Heap)
            If Not RightsForBCast(ChrW(stIndices.Exch), ChrW(stIndices.ExchType)) Then
                Exit Sub
            End If
            objShowBcast.ShowIndices(stIndices.Indices, Chr(stIndices.Exch), Chr(stIndices.ExchType))
            cWriteIndice_Data(stIndices)
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turns an index broadcast into a BcastData entry under a fixed token chosen by IndexID.
    ''' IndexID 0 maps to 999920000, and 99 or 8 map to 999901. Any other IndexID leaves Token at 0,
    ''' so those indices share the entry "0" &amp; Exch &amp; ExchType.
    ''' </summary>
    Private Sub cWriteIndice_Data(ByVal objIndiceData As Custom.Indices_Heap)
        Try
            Dim objBcastData As BcastData
            Dim Token As Long

            If objIndiceData.Indices.IndexID = 0 Then
                '999920000 - in Future
                Token = 999920000
            ElseIf objIndiceData.Indices.IndexID = 99 Or objIndiceData.Indices.IndexID = 8 Then
                Token = 999901
            End If

            ' Index values are scaled by 100. For example, an IndexValue of 1825075 becomes a
            ' LastRate of 18250.75.
            objBcastData.LastRate = objIndiceData.Indices.IndexValue / 100
            objBcastData.Close = objIndiceData.Indices.ClosingIndex / 100

            ' A zero time leaves Time at its default instead of converting it against today's
            ' date.
            If objIndiceData.Indices.Time > 0 Then
                objBcastData.Time = MyFunc.SecondsFrom6AMToDt(objIndiceData.Indices.Time, GetDate)
            End If

            ' The store key puts the token before the letters, for example 999901 with "N" and "C"
            ' gives "999901NC". This is the reverse of the bid/offer and price-alert keys.
            If alBCastdata1.ContainsKey(Token & Chr(objIndiceData.Exch) & Chr(objIndiceData.ExchType)) Then
                alBCastdata1.Item(Token & Chr(objIndiceData.Exch) & Chr(objIndiceData.ExchType)) = objBcastData
            Else
                alBCastdata1.Add(Token & Chr(objIndiceData.Exch) & Chr(objIndiceData.ExchType), objBcastData)
            End If

            'For chat
            If g_ChatScripDetail1.ContainsKey(CStr(Token)) Then
                Dim stTick As New Custom.Tick_Data
                Dim stChatHead As New Custom.MSG_HEADER2
                Dim TickArr As Byte()
                Dim ArrByte As Byte()

                ' An index has no trades, so ATP, High, Low and TotalQty are 0 and LastQty is 1.
                ' LastRate keeps the raw IndexValue, which is not divided by 100.
                stTick.ATP = 0
                stTick.High = 0
                stTick.LastQty = 1
                stTick.LastRate = objIndiceData.Indices.IndexValue
                stTick.LastTime = MyFunc.SecondsFrom01011980(GetDate)
                stTick.Low = 0
                stTick.TickDt = GetDate()
                stTick.Token = Token
                stTick.TotalQty = 0
                TickArr = MyFunc.BuildByteArr(TickArr, CObj(stTick))

                Dim b As Byte() = CType(g_ChatScripDetail1.Item(CStr(Token)), Byte())
                ' The stored buffer must begin with a MSG_HEADER2. Its NoOfRecords is the only
                ' header field changed.
                stChatHead = CType(MyFunc.BuildStru(b, stChatHead.GetType), Custom.MSG_HEADER2)
                stChatHead.NoOfRecords += 1

                ArrByte = MyFunc.BuildByteArr(ArrByte, CObj(stChatHead))
                ' Offset is the marshalled header size, so the old records are copied from just
                ' after the header into the same position in the new frame.
                Dim Offset As UInt16 = System.Runtime.InteropServices.Marshal.SizeOf(stChatHead)

                Dim frame(0 To (b.Length + TickArr.Length - 1)) As Byte
                Array.Copy(ArrByte, 0, frame, 0, ArrByte.Length)
                Array.Copy(b, Offset, frame, Offset, b.Length - Offset)
                Array.Copy(TickArr, 0, frame, b.Length, TickArr.Length)
                g_ChatScripDetail1.Item(CStr(Token)) = frame
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' In this packet the FullTickData body starts 6 bytes in, and exactly one structure's worth of
    ''' bytes is copied out. A packet shorter than 6 plus that size makes Array.Copy throw, and the
    ''' packet is only logged.
    ''' </summary>
    Public Sub Handel_MW_F_UDP(ByVal BytesRes() As Byte)
        Dim stFMW As FullTickData
        Dim ResponseLen As Integer = Marshal.SizeOf(stFMW)
        Try
            Dim Res(ResponseLen - 1) As Byte
            Array.Copy(BytesRes, 6, Res, 0, Marshal.SizeOf(stFMW))
            stFMW = CType(MyFunc.BuildStru(Res, stFMW.GetType), FullTickData)
            If Not RightsForBCast(ChrW(stFMW.Exch), ChrW(stFMW.ExchType)) Then Exit Sub
            ' Ticks for tokens nobody requested are decoded and checked for rights, but they are
            ' neither displayed nor stored.
            If g_RequestedScrip1.ContainsKey(CStr(stFMW.Token)) Then

                objShowBcast.UseBcast_UDP(stFMW)
                UpdateTickInStore(stFMW)
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Evaluates every price alert saved for this scrip against the tick. An alert fires only when
    ''' each condition whose indicator is nonzero holds, so an alert with all three indicators at
    ''' zero fires on the first tick. A fired alert is removed, announced in a message box and saved
    ''' to disk.
    ''' </summary>
    Private Sub CheckPriceAlertUDPNew(ByVal Watch As FullTickData)
        Dim priceDivisor As Integer = 100
        Dim QtyTOt, perc As Decimal
        Try
            Dim Exchange As Char


            Exchange = Chr(Watch.Exch)
            Dim ExchType As Char = Chr(Watch.ExchType)
            ' The divisor follows the exchange: 100 by default, 10000 for "B"/"U" and 10000000 for
            ' "N"/"U". For example, a "B"/"U" rate of 835000 is 83.5.
            If Exchange = "B" AndAlso ExchType = "U" Then
                priceDivisor = 10000
            ElseIf Exchange = "N" AndAlso ExchType = "U" Then
                priceDivisor = 10000000
            End If

            ' Alert keys are exchange, exchange type and token, for example "NC22", matching
            ' g_ScripInHash.
            Dim key As String = Exchange & ExchType & Watch.Token
            Dim pAlert As PriceAlert
            If g_PriceAlertDetail.ContainsKey(key) Then
                Dim objScrips As New PriceAlertMaster
                objScrips = CType(g_PriceAlertDetail.Item(key), PriceAlertMaster)

                Dim i As Integer = 0
                While i < objScrips.PriAlert.Count
                    pAlert = New PriceAlert
                    pAlert = CType(objScrips.PriAlert(i), PriceAlert)
                    i += 1

                    Dim stSymbolData As New ScripMasterForHashTbl
                    If g_ScripInHash.ContainsKey(Exchange & ExchType & Watch.Token) Then
                        stSymbolData = CType(g_ScripInHash.Item(Exchange & ExchType & Watch.Token), ScripMasterForHashTbl)
                    Else
                        ' A scrip missing from g_ScripInHash ends the whole evaluation, and no
                        ' remaining alerts for it are checked on this tick.
                        Exit Sub
                    End If

                    ' A non-positive last or previous close rate also ends the evaluation, because
                    ' the percent change below divides by PClose.
                    If Watch.LastRate <= 0 Or Watch.PClose <= 0 Then
                        Exit Sub
                    End If

                    ' AndAlso binds tighter than Or, so this reads as "M" or ("N" with "X"). Only
                    ' those two use the scrip master's lot size and multipliers.
                    If Exchange = "M" Or Exchange = "N" AndAlso ExchType = "X" Then
                        If g_ScripInHash.ContainsKey(Exchange & ExchType & Watch.Token) Then
                            stSymbolData = CType(g_ScripInHash.Item(Exchange & ExchType & Watch.Token), ScripMasterForHashTbl)
                            If Exchange = "M" Then
                                ' This branch multiplies average price by the price multiplier, by
                                ' quantity times market lot and by the general multiplier, then
                                ' divides by 1000. For example, a price of 100, a ratio of 1/1, 50
                                ' units × lot 10 and a general ratio of 1/1 give 100 × 500 / 1000
                                ' = 50.
                                QtyTOt = CDec(((Watch.AvgRate / priceDivisor)) * ((stSymbolData.PriceNumerator / stSymbolData.PriceDenominator)) * (Watch.TotalQty * stSymbolData.MktLot) * (stSymbolData.GeneralNumerator / stSymbolData.GeneralDenumerator) / 1000)
                            ElseIf Exchange = "N" AndAlso ExchType = "X" Then
                                QtyTOt = CDec(((Watch.AvgRate / priceDivisor)) * ((stSymbolData.PriceNumerator / stSymbolData.PriceDenominator)) * ((Watch.TotalQty * stSymbolData.MktLot)) / 1000)
                            End If
                        Else
                            QtyTOt = CDec(((Watch.AvgRate / priceDivisor) * ((Watch.TotalQty * stSymbolData.MktLot)) / 1000))
                        End If
                    Else
                        ' Example: AvgRate 25050, priceDivisor 100 and TotalQty 4000 give 250.5 * 4000 / 1000
                        ' = 1002.
                        QtyTOt = CDec(((Watch.AvgRate / priceDivisor) * Watch.TotalQty / 1000))
                    End If

                    ' Percent change from previous close. For example, a LastRate of 10500 and a
                    ' PClose of 10000 with divisor 100 give (105 − 100) / 100 × 100 = 5.
                    perc = CDec((Watch.LastRate / priceDivisor - Watch.PClose / priceDivisor) / (Watch.PClose / priceDivisor) * 100)


                    Dim currentStatus As Boolean = False
                    Dim newStatus As Boolean = False
                    ' RateIndicator 1 means the scaled last rate must be at or above pAlert.Rate.
                    ' Any other nonzero value means at or below, and 0 skips the rate condition.
                    If Not pAlert.RateIndicator = 0 Then
                        Dim firstCondition As Boolean = True
                        If pAlert.RateIndicator = 1 Then
                            If ((Watch.LastRate / priceDivisor) >= pAlert.Rate) Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        Else
                            If ((Watch.LastRate / priceDivisor) <= pAlert.Rate) Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        End If
                        ' An unmet condition moves straight to the next alert and leaves this one
                        ' saved for later ticks.
                        If firstCondition = True And newStatus = False Then
                            Continue While
                        End If
                        currentStatus = False
                        newStatus = False
                    End If

                    ' The same rule applies to volume. Indicator 1 needs QtyTOt at or above
                    ' TotVolume, and other nonzero values need it at or below.
                    If Not pAlert.TotVolumeIndicator = 0 Then
                        Dim firstCondition As Boolean = True
                        If pAlert.TotVolumeIndicator = 1 Then
                            If QtyTOt >= pAlert.TotVolume Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        Else
                            If QtyTOt <= pAlert.TotVolume Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        End If
                        If firstCondition = True And newStatus = False Then
                            Continue While
                        End If
                        currentStatus = False
                        newStatus = False
                    End If

                    ' Percent change follows the same rule against PerChange, which can be
                    ' negative when the indicator asks for a fall.
                    If Not pAlert.PerChangeIndicator = 0 Then
                        Dim firstCondition As Boolean = True
                        If pAlert.PerChangeIndicator = 1 Then
                            If perc >= pAlert.PerChange Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        Else
                            If perc <= pAlert.PerChange Then
                                newStatus = True
                            Else
                                newStatus = False
                            End If
                        End If
                        If firstCondition = True And newStatus = False Then
                            Continue While
                        End If
                    End If


                    ' i was incremented at the top of the loop, so i - 1 is the alert just
                    ' checked. Removing it makes the alert fire only once.
                    objScrips.PriAlert.RemoveAt(i - 1)

                    Dim str As New System.Text.StringBuilder()

                    ' Builds the exchange label from the alert's own codes. An unlisted pair
                    ' leaves the label empty.
                    If pAlert.Exch = "N" AndAlso (pAlert.ExchType = "C" OrElse pAlert.ExchType = "D" OrElse pAlert.ExchType = "U") Then
                        str.Append("NSE")
                    ElseIf pAlert.Exch = "B" AndAlso (pAlert.ExchType = "C" OrElse pAlert.ExchType = "D") Then
                        str.Append("BSE")
                    ElseIf pAlert.Exch = "M" AndAlso pAlert.ExchType = "D" Then
                        str.Append("MCX")
                    ElseIf pAlert.Exch = "N" AndAlso pAlert.ExchType = "X" Then
                        str.Append("NCDEX")
                    ElseIf pAlert.Exch = "B" AndAlso pAlert.ExchType = "U" Then
                        str.Append("BSE")
                    ElseIf pAlert.Exch = "N" AndAlso pAlert.ExchType = "S" Then
                        str.Append("NSEL")

                    End If

                    ' MsgBox is modal, so the thread-pool worker that carries this tick waits here
                    ' until the user closes the box.
                    MsgBox("Message Detail -: Exchange - " & str.ToString() & " , Scrip Name - " & pAlert.ScripName & vbNewLine & _
                           "  ExchType - " & pAlert.ExchType & vbNewLine & "Your message detail -: " & pAlert.message, MsgBoxStyle.Information, "Message")

                    ' The scrip's entry is dropped when its last alert has fired. The whole alert
                    ' dictionary is then written to g_pAlert after every firing, and the alert
                    ' window refreshes if it is open.
                    If objScrips.PriAlert.Count = 0 Then
                        g_PriceAlertDetail.Remove(CStr(Exchange) & CStr(ExchType) & CStr(Watch.Token))
                    End If
                    GroupHandler.SerializeHash2File(g_PriceAlertDetail, g_pAlert)
                    If frmMDI.objPriceAlertNew IsNot Nothing Then
                        frmMDI.objPriceAlertNew.UpdateGridInformation()
                    End If

                End While

            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stores a full market-watch tick. It checks price alerts first, then builds a BcastData with
    ''' prices divided by the segment divisor. It saves the new entry under token &amp; Exch &amp;
    ''' ExchType and reports new highs or lows against the previous entry. Finally it pushes the
    ''' tick to the remote server feed, the ticker and any chat buffer for the token.
    ''' </summary>
    Private Sub UpdateTickInStore(ByVal p_stRes As FullTickData)
        Try
            Dim objTickData As BcastData
            Dim PrevTick As BcastData
            Dim p As Integer = 100

            CheckPriceAlertUDPNew(p_stRes)

            objTickData.Exch = Chr(p_stRes.Exch)
            objTickData.ExchType = Chr(p_stRes.ExchType)

            objTickData.Token = p_stRes.Token
            objTickData.BidQty = p_stRes.BidQty
            objTickData.OffQty = p_stRes.OffQty
            If objTickData.Exch = "B" AndAlso objTickData.ExchType = "U" Then
                p = 10000
            ElseIf objTickData.Exch = "N" AndAlso objTickData.ExchType = "U" Then
                p = 10000000
            End If
            objTickData.BidRate = p_stRes.BidRate / p
            objTickData.Close = p_stRes.PClose / p
            objTickData.High = p_stRes.High / p
            objTickData.Low = p_stRes.Low / p
            objTickData.OffRate = p_stRes.OffRate / p
            objTickData.Open = p_stRes.OpenRate / p
            objTickData.LastRate = p_stRes.LastRate / p
            objTickData.AvgRate = p_stRes.AvgRate / p
            objTickData.LastQty = p_stRes.LastQty
            ' Tick time is counted from the login date, unlike the index path, which uses GetDate.
            objTickData.Time = MyFunc.SecondsFrom6AMToDt(p_stRes.Time, LoginDt)
            objTickData.TotalBidQty = p_stRes.TBidQ
            objTickData.TotalOffQty = p_stRes.TOffQ
            objTickData.TotalQty = p_stRes.TotalQty
            objTickData.UseInTickList = True

            ' The first tick for a key is stored as-is, with no high/low comparison because there
            ' is no earlier entry.
            If Not alBCastdata1.ContainsKey(CStr(p_stRes.Token) & CStr(objTickData.Exch) & CStr(objTickData.ExchType)) Then
                alBCastdata1.Add(CStr(p_stRes.Token) & CStr(objTickData.Exch) & CStr(objTickData.ExchType), objTickData)
            Else
                Dim priceDivisor As Integer = 100
                PrevTick = CType(alBCastdata1.Item(CStr(p_stRes.Token) & CStr(objTickData.Exch) & CStr(objTickData.ExchType)), BcastData)
                alBCastdata1.Item(CStr(p_stRes.Token) & CStr(objTickData.Exch) & CStr(objTickData.ExchType)) = objTickData
                ' The local tick is flagged out of the tick list when total traded quantity has
                ' not grown. For example, a previous TotalQty of 5000 and a new one of 5000 give
                ' False.
                If PrevTick.TotalQty >= objTickData.TotalQty Then objTickData.UseInTickList = False
                If objTickData.Exch = "B" AndAlso objTickData.ExchType = "U" Then
                    priceDivisor = 10000
                ElseIf objTickData.Exch = "N" AndAlso objTickData.ExchType = "U" Then
                    priceDivisor = 10000000
                End If

                ' Only a known (positive) previous high or low can be broken. For example, a
                ' stored High of 250.00 and a raw High of 25150 with divisor 100 (251.50) call
                ' UpdateActionArray with the new and previous highs and lows.
                If (PrevTick.High > 0 AndAlso PrevTick.High < p_stRes.High / priceDivisor) Or (PrevTick.Low > 0 AndAlso PrevTick.Low > p_stRes.Low / priceDivisor) Then
                    UpdateActionArray(objTickData.Exch, objTickData.ExchType, p_stRes.Token, objTickData.Time, p_stRes.High / priceDivisor, p_stRes.Low / priceDivisor, PrevTick.High, PrevTick.Low)
                End If
            End If

            ' Errors from the remote server feed are swallowed, so the ticker and chat updates
            ' below still run.
            Try
                '----------------Data Sender in RS-------------------------
                m_RemoteServerObj.UpdateFeed(CStr(objTickData.Token) & CStr(objTickData.Exch) & CStr(objTickData.ExchType), objTickData.LastRate, objTickData.Open, objTickData.Exch, objTickData.ExchType, objTickData.LastQty, objTickData.TotalQty, objTickData.High, objTickData.Low, objTickData.Close, objTickData.AvgRate, objTickData.BidQty, objTickData.BidRate, objTickData.OffQty, objTickData.OffRate, CStr(objTickData.Time))
            Catch ex As Exception
            End Try

            AddTickInTicker(objTickData.Token, objTickData.LastRate, objTickData.Exch, objTickData.ExchType)

            If g_ChatScripDetail1.ContainsKey(CStr(p_stRes.Token)) Then
                Dim stTick As New Custom.Tick_Data
                Dim stChatHead As New Custom.MSG_HEADER2
                Dim TickArr As Byte()
                Dim ArrByte As Byte()

                ' In the chat tick, ATP takes the already divided average. High, Low and LastRate
                ' keep the raw scaled integers from the packet.
                stTick.ATP = objTickData.AvgRate
                stTick.High = p_stRes.High
                stTick.LastQty = p_stRes.LastQty
                stTick.LastRate = p_stRes.LastRate
                stTick.LastTime = MyFunc.SecondsFrom01011980(objTickData.Time)
                stTick.Low = p_stRes.Low
                stTick.TickDt = GetDate()
                stTick.Token = p_stRes.Token
                stTick.TotalQty = p_stRes.TotalQty
                TickArr = MyFunc.BuildByteArr(TickArr, CObj(stTick))

                Dim b As Byte() = CType(g_ChatScripDetail1.Item(CStr(p_stRes.Token)), Byte())
                stChatHead = CType(MyFunc.BuildStru(b, stChatHead.GetType), Custom.MSG_HEADER2)
                stChatHead.NoOfRecords += 1

                ArrByte = MyFunc.BuildByteArr(ArrByte, CObj(stChatHead))
                Dim Offset As UInt16 = System.Runtime.InteropServices.Marshal.SizeOf(stChatHead)

                Dim frame(0 To (b.Length + TickArr.Length - 1)) As Byte
                Array.Copy(ArrByte, 0, frame, 0, ArrByte.Length)
                Array.Copy(b, Offset, frame, Offset, b.Length - Offset)
                Array.Copy(TickArr, 0, frame, b.Length, TickArr.Length)
                g_ChatScripDetail1.Item(CStr(p_stRes.Token)) = frame
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The touchline is only displayed here, and only for requested tokens on exchanges that pass
    ''' the rights check.
    ''' </summary>
    Public Sub Handel_MW_BseTouchLine(ByVal BytesRes() As Byte)
        Try
            Dim RecBO As New TradeStationMain.MCastTransmit.CashNSE_Trans.BseTouchline
            RecBO = CType(MyFunc.BuildStru(BytesRes, RecBO.GetType), TradeStationMain.MCastTransmit.CashNSE_Trans.BseTouchline)
            If Not RightsForBCast(ChrW(RecBO.Exch), ChrW(RecBO.ExchType)) Then Exit Sub
            If g_RequestedScrip1.ContainsKey(CStr(RecBO.Token)) Then

                objShowBcast.UseBcastBseTL(RecBO)
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Merges a touchline into an existing store entry and ignores tokens never stored. Rates are
    ''' always divided by 100. LastQty changes only when TotalQty has grown, and that growth also
    ''' decides UseInTickList.
    ''' </summary>
    Private Sub Write_BSE_TouchLine(ByVal stRes As TradeStationMain.MCastTransmit.CashNSE_Trans.BseTouchline)
        Try
            Dim PrevTick As BcastData

            If Not alBCastdata1.ContainsKey(CStr(stRes.Token) & CStr(Chr(stRes.Exch)) & CStr(Chr(stRes.ExchType))) Then
                Exit Sub
            End If

            PrevTick = CType(alBCastdata1.Item(CStr(stRes.Token) & CStr(Chr(stRes.Exch)) & CStr(Chr(stRes.ExchType))), BcastData)

            PrevTick.Token = stRes.Token
            PrevTick.BidQty = stRes.BidQty
            PrevTick.OffQty = stRes.OffQty
            PrevTick.BidRate = stRes.BidRate / 100
            PrevTick.OffRate = stRes.OffRate / 100
            PrevTick.LastRate = stRes.LastRate / 100
            If stRes.TotalQty > PrevTick.TotalQty Then
                PrevTick.LastQty = stRes.LastQty
                PrevTick.UseInTickList = True
            Else
                PrevTick.UseInTickList = False
            End If
            PrevTick.Time = MyFunc.SecondsFrom6AMToDt(stRes.Time, LoginDt)
            PrevTick.TotalQty = stRes.TotalQty

            alBCastdata1.Item(CStr(stRes.Token) & CStr(Chr(stRes.Exch)) & CStr(Chr(stRes.ExchType))) = PrevTick

            AddTickInTicker(stRes.Token, stRes.LastRate / 100, Chr(stRes.Exch), Chr(stRes.ExchType))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A best bid/offer update is first merged into the store, then displayed. Both steps apply
    ''' only to requested tokens.
    ''' </summary>
    Public Sub Handel_MW_BidOff1(ByVal BytesRes() As Byte)
        Try
            Dim Rec As New TradeStationMain.MCastTransmit.CashNSE_Trans.Best1BO
            Rec = CType(MyFunc.BuildStru(BytesRes, Rec.GetType), TradeStationMain.MCastTransmit.CashNSE_Trans.Best1BO)
            If Not RightsForBCast(ChrW(Rec.Exch), ChrW(Rec.ExchType)) Then Exit Sub
            If g_RequestedScrip1.ContainsKey(CStr(Rec.Token)) Then
                Write_MW_BidOffThread(Rec)
                objShowBcast.UseBidOffer1(Rec)
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Builds a BcastData from the best bid and offer and copies the trade fields (rates,
    ''' quantities, time) from the stored entry. The rewrite therefore changes only the book side of
    ''' that entry. An unknown key is added with those trade fields left at their defaults.
    ''' </summary>
    Private Sub Write_MW_BidOffThread(ByVal stRes As TradeStationMain.MCastTransmit.CashNSE_Trans.Best1BO)
        Try
            Dim p As Integer = 100
            Dim PrevTick As BcastData
            Dim objBcast As BcastData
            Dim Exch As Char = Chr(stRes.Exch)
            Dim ExchType As Char = Chr(stRes.ExchType)

            objBcast.Token = stRes.Token
            objBcast.BidQty = stRes.BidQty
            objBcast.OffQty = stRes.OffQty
            ' The divisor depends on exchange type "U" with exchange "B" or "N". Otherwise it
            ' stays at 100.
            If ExchType = "U" Then
                If Exch = "B" Then
                    p = 10000
                ElseIf Exch = "N" Then
                    p = 10000000
                End If
            End If
            objBcast.BidRate = stRes.BidRate / p
            objBcast.OffRate = stRes.OffRate / p

            objBcast.TotalBidQty = stRes.TBidQ
            objBcast.TotalOffQty = stRes.TOffQ
            objBcast.UseInTickList = True

            If Not alBCastdata1.ContainsKey(CStr(stRes.Token) & CStr(Exch) & CStr(ExchType)) Then
                alBCastdata1.Add(CStr(stRes.Token) & CStr(Exch) & CStr(ExchType), objBcast)
                PrevTick = objBcast
            Else
                PrevTick = CType(alBCastdata1.Item(CStr(stRes.Token) & CStr(Exch) & CStr(ExchType)), BcastData)
                objBcast.AvgRate = PrevTick.AvgRate
                objBcast.Close = PrevTick.Close
                objBcast.High = PrevTick.High
                objBcast.LastQty = PrevTick.LastQty
                objBcast.LastRate = PrevTick.LastRate
                objBcast.Low = PrevTick.Low
                objBcast.Open = PrevTick.Open
                objBcast.Time = PrevTick.Time
                objBcast.TotalQty = PrevTick.TotalQty
                alBCastdata1.Item(CStr(stRes.Token) & CStr(Exch) & CStr(ExchType)) = objBcast
                If PrevTick.TotalQty >= objBcast.TotalQty Then objBcast.UseInTickList = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The packet is a FullTick header followed by RecordCount Best1BO_VSAT records placed back to
    ''' back. Each record is merged into the store like Write_MW_BidOffThread, checked for large
    ''' rate jumps and displayed. A zero or negative count ends the call.
    ''' </summary>
    Public Sub Handel_MW_BidOff1_VSAT(ByVal BytesRes() As Byte)
        Dim Rec As New TradeStationMain.MCastTransmit.CashNSE_Trans.Best1BO_VSAT
        Dim stFMW As FullTick
        Dim ResponseLen As Integer = 0

        Try
            stFMW = CType(MyFunc.BuildStru(BytesRes, stFMW.GetType), FullTick)
            ResponseLen = Marshal.SizeOf(stFMW)
            If stFMW.RecordCount <= 0 Then Exit Sub

            Dim iBest1BO_VSAT = Marshal.SizeOf(Rec)
            ' A VB array bound is the top index, so Res holds one byte more than a record. Only
            ' the first iBest1BO_VSAT bytes are filled on each pass.
            Dim Res(iBest1BO_VSAT) As Byte
            Dim Offset As Integer = 0

            For i As Integer = 0 To stFMW.RecordCount - 1
                Dim p As Integer
                Dim currentTick As BcastData
                Dim PrevTick As BcastData
                Dim Exch As Char
                Dim ExchType As Char

                ' Record i starts at the header size plus i times the record size. For example,
                ' with a 12-byte header and 40-byte records, record 2 starts at byte 92.
                Array.Copy(BytesRes, ResponseLen + Offset, Res, 0, iBest1BO_VSAT)

                Rec = CType(MyFunc.BuildStru(Res, Rec.GetType), TradeStationMain.MCastTransmit.CashNSE_Trans.Best1BO_VSAT)
                ' Offset advances before the rights check, so skipping a record with Continue For
                ' keeps later records aligned.
                Offset += iBest1BO_VSAT

                If RightsForBCast(ChrW(Rec.Exch), ChrW(Rec.ExchType)) = False Then Continue For

                currentTick.Token = Rec.Token
                currentTick.BidQty = Rec.BidQty
                Exch = Chr(Rec.Exch)
                ExchType = Chr(Rec.ExchType)

                ' p is set on every pass, because exchange type "U" may mix with other types in
                ' one packet.
                If ExchType = "U" Then
                    If Exch = "B" Then
                        p = 10000
                    ElseIf Exch = "N" Then
                        p = 10000000
                    End If
                Else
                    p = 100
                End If

                currentTick.BidRate = Rec.BidRate / p
                currentTick.OffRate = Rec.OffRate / p
                currentTick.OffQty = Rec.OffQty

                currentTick.TotalBidQty = Rec.TBidQ
                currentTick.TotalOffQty = Rec.TOffQ
                currentTick.UseInTickList = True

                ' A new key has no previous book to compare with, so the jump checks run only for
                ' existing entries.
                If Not alBCastdata1.ContainsKey(CStr(Rec.Token) & CStr(Exch) & CStr(ExchType)) Then
                    alBCastdata1.Add(CStr(Rec.Token) & CStr(Exch) & CStr(ExchType), currentTick)
                    PrevTick = currentTick
                Else
                    PrevTick = CType(alBCastdata1.Item(CStr(Rec.Token) & CStr(Exch) & CStr(ExchType)), BcastData)
                    currentTick.AvgRate = PrevTick.AvgRate
                    currentTick.Close = PrevTick.Close
                    currentTick.High = PrevTick.High
                    currentTick.LastQty = PrevTick.LastQty
                    currentTick.LastRate = PrevTick.LastRate
                    currentTick.Low = PrevTick.Low
                    currentTick.Open = PrevTick.Open
                    currentTick.Time = PrevTick.Time
                    currentTick.TotalQty = PrevTick.TotalQty

                    alBCastdata1.Item(CStr(Rec.Token) & CStr(Exch) & CStr(ExchType)) = currentTick
                    If PrevTick.TotalQty >= currentTick.TotalQty Then currentTick.UseInTickList = False

                    ' A zero previous rate (no orders on that side) counts as no rise. For example,
                    ' a previous bid of 100 and a new bid of 350 give 250, which is logged.
                    Dim BidQtyPercent As Double = If(PrevTick.BidRate <> 0, ((currentTick.BidRate - PrevTick.BidRate) / PrevTick.BidRate) * 100, 0)
                    Dim OffQtyPercent As Double = If(PrevTick.OffRate <> 0, ((currentTick.OffRate - PrevTick.OffRate) / PrevTick.OffRate) * 100, 0)

                    ' A rise of more than 200% on either side writes both the new and previous
                    ' book through WriteBroadCastData.
                    If BidQtyPercent > 200 Or OffQtyPercent > 200 Then
                        WriteBroadCastData(currentTick.Token, currentTick.LastRate, currentTick.BidRate, _
                        currentTick.BidQty, currentTick.OffRate, currentTick.OffQty, _
                        currentTick.Low, currentTick.High, currentTick.Open, currentTick.Close, _
                        currentTick.TotalQty, currentTick.Time, PrevTick.BidRate, PrevTick.BidQty, _
                        PrevTick.OffRate, PrevTick.OffQty, _
                        currentTick.TotalBidQty, currentTick.TotalOffQty)
                    End If

                    ' The reverse ratio catches falls: a previous rate of 350 and a new rate of
                    ' 100 also give 250. A zero new rate counts as no fall.
                    BidQtyPercent = If(currentTick.BidRate <> 0, ((PrevTick.BidRate - currentTick.BidRate) / currentTick.BidRate) * 100, 0)
                    OffQtyPercent = If(currentTick.OffRate <> 0, ((PrevTick.OffRate - currentTick.OffRate) / currentTick.OffRate) * 100, 0)

                    If BidQtyPercent > 200 Or OffQtyPercent > 200 Then
                        WriteBroadCastData(currentTick.Token, currentTick.LastRate, currentTick.BidRate, _
                        currentTick.BidQty, currentTick.OffRate, currentTick.OffQty, _
                        currentTick.Low, currentTick.High, currentTick.Open, currentTick.Close, _
                        currentTick.TotalQty, currentTick.Time, PrevTick.BidRate, PrevTick.BidQty, _
                        PrevTick.OffRate, PrevTick.OffQty, _
                        currentTick.TotalBidQty, currentTick.TotalOffQty)
                    End If

                End If

                ' Display uses the raw record and the token-only requested list, whatever was
                ' stored above.
                If g_RequestedScrip1.ContainsKey(CStr(Rec.Token)) Then
                    objShowBcast.UseBidOffer1_VSAT(Rec)
                End If

            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sends an exchange's general text message to one of three frmMDI handlers by exchange and
    ''' type. "M"/"D" and "N"/"X" go to the commodity handler, "B" or "N" with "U" go to the
    ''' currency handler, and everything else goes to the cash handler. This handler has no rights
    ''' check.
    ''' </summary>
    Public Sub Handel_NSECashGenMsg(ByVal BytesRes() As Byte)
        Try
            Dim Rec As New CashNSE_GenMsg
            Rec = CType(MyFunc.BuildStru(BytesRes, Rec.GetType), CashNSE_GenMsg)
            Dim Exch As Char = Chr(Rec.Exch)
            Dim ExchType As Char = Chr(Rec.ExchType)

            If (Exch = "M" AndAlso ExchType = "D") OrElse (Exch = "N" AndAlso ExchType = "X") Then
                'Update Exchangemsg commodity global variable
                frmMDI.ExchMsgCommoditymsg(Rec.BroadcastMessage, Chr(Rec.Exch), Chr(Rec.ExchType))
            ElseIf ExchType = "U" AndAlso (Exch = "B" OrElse Exch = "N") Then
                frmMDI.ExchMsgCurrency(Rec.BroadcastMessage, Chr(Rec.Exch), Chr(Rec.ExchType))
            Else
                frmMDI.nsecashgenmsg(Rec.BroadcastMessage, Chr(Rec.Exch), Chr(Rec.ExchType))
            End If

        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Updates the stored 52-week high before notifying the analyser window for the segment.
    ''' "M"/"D" and "N"/"X" go to the commodity window and all others to the equity window, each
    ''' only if it is open.
    ''' </summary>
    Public Sub Handel_BCast52WeekHigh(ByVal BytesRes() As Byte)
        Try
            Dim Rec As New Week52_Bcast
            Rec = CType(MyFunc.BuildStru(BytesRes, Rec.GetType), Week52_Bcast)
            Dim Exchange As Char = Chr(Rec.Exch)
            Dim ExchType As Char = Chr(Rec.ExchType)

            If Not RightsForBCast(ChrW(Rec.Exch), ChrW(Rec.ExchType)) Then Exit Sub

            Update52WeekHigh(Rec)
            If (Exchange = "M" AndAlso ExchType = "D") OrElse (Exchange = "N" AndAlso ExchType = "X") Then
                If frmMDI.objMarketAnalComm IsNot Nothing Then
                    frmMDI.objMarketAnalComm.UpdateWeekHigh(Rec, True)
                End If
            Else
                If frmMDI.objMarketAnalEqu IsNot Nothing Then
                    frmMDI.objMarketAnalEqu.UpdateWeekHigh(Rec, True)
                End If
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The low path mirrors the high one. It calls the same window method UpdateWeekHigh with False
    ''' to mark a low.
    ''' </summary>
    Public Sub Handel_BCast52WeekLow(ByVal BytesRes() As Byte)
        Try
            Dim Rec As New Week52_Bcast
            Rec = CType(MyFunc.BuildStru(BytesRes, Rec.GetType), Week52_Bcast)
            Dim Exchange As Char = Chr(Rec.Exch)
            Dim ExchType As Char = Chr(Rec.ExchType)
            If Not RightsForBCast(ChrW(Rec.Exch), ChrW(Rec.ExchType)) Then Exit Sub
            Update52WeekLow(Rec)

            If (Exchange = "M" AndAlso ExchType = "D") OrElse (Exchange = "N" AndAlso ExchType = "X") Then
                If frmMDI.objMarketAnalComm IsNot Nothing Then
                    frmMDI.objMarketAnalComm.UpdateWeekHigh(Rec, False)
                End If
            Else
                If frmMDI.objMarketAnalEqu IsNot Nothing Then
                    frmMDI.objMarketAnalEqu.UpdateWeekHigh(Rec, False)
                End If
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sends a requested 52-week rate to the depth window showing this exchange, type and token.
    ''' The rate is divided per segment: 10000000 for "N"/"U", 10000 for "B"/"U" and 100 otherwise.
    ''' For example, a "B"/"U" rate of 835000 becomes 83.5.
    ''' </summary>
    Public Sub Handel_52WeekHighLowForDepth(ByVal BytesRes() As Byte, ByVal IsHeighResponse As Boolean)
        Try
            Dim objResponse As New Week52_Bcast
            objResponse = CType(MyFunc.BuildStru(BytesRes, objResponse.GetType), Week52_Bcast)
            Dim LDBrate As Double
            Dim objMarketDepth As FrmNewMarketDepth
            Dim Exch, ExchType As Char
            Exch = Chr(objResponse.Exch)
            ExchType = Chr(objResponse.ExchType)

            If Not RightsForBCast(Exch, ExchType) Then Return
            For Each objChild In frmMDI.MdiChildren
                If objChild.Name = "FrmNewMarketDepth" Then
                    objMarketDepth = CType(objChild, FrmNewMarketDepth)
                    If objMarketDepth.Exchange = Exch AndAlso objMarketDepth.ExchType = ExchType AndAlso objMarketDepth.TokenNo = objResponse.Token Then
                        If Exch = "N" AndAlso ExchType = "U" Then
                            LDBrate = objResponse.Rate / 10000000
                        ElseIf Exch = "B" AndAlso ExchType = "U" Then
                            LDBrate = objResponse.Rate / 10000
                        Else
                            LDBrate = objResponse.Rate / 100
                        End If
                        objMarketDepth.Set52WeekHighLow(IsHeighResponse, Exch, ExchType, objResponse.Token, LDBrate)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sends the 52-week rate to the first open combined snap window, whatever token it shows. The
    ''' window receives the token and decides itself. The rate is always divided by 100 here, even
    ''' for "U" segments.
    ''' </summary>
    Public Sub Handel_52WeekHighLowForCombineSnapWindow(ByVal BytesRes() As Byte, ByVal IsHeighResponse As Boolean)
        Try
            Dim objcombinedWindow As New CombinedSnapwindow
            Dim objResponse As New Week52_Bcast
            objResponse = CType(MyFunc.BuildStru(BytesRes, objResponse.GetType), Week52_Bcast)
            Dim LDBrate As Double
            Dim Exch, ExchType As Char
            Exch = Chr(objResponse.Exch)
            ExchType = Chr(objResponse.ExchType)

            If Not RightsForBCast(Exch, ExchType) Then Return
            For Each objChild In frmMDI.MdiChildren
                If objChild.Name = "CombinedSnapwindow" Then
                    objcombinedWindow = CType(objChild, CombinedSnapwindow)
                    LDBrate = objResponse.Rate / 100
                    objcombinedWindow.Set52WkHighLow(IsHeighResponse, Exch, ExchType, objResponse.Token, LDBrate)
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Drops a packet that is byte-for-byte equal to the previous one by comparing BitConverter hex
    ''' strings of both arrays. The packet is saved as the last one before the rights check, so a
    ''' refused packet still suppresses its repeat. "N" or "B" with "C", "D" or "U" go to the equity
    ''' analyser and everything else to the commodity analyser.
    ''' </summary>
    Public Sub Handel_BCastTopScrip(ByVal BytesRes() As Byte, ByVal ResponceType As Short)
        Try
            If Not m_BCastTopScrip Is Nothing Then
                If BitConverter.ToString(m_BCastTopScrip) = BitConverter.ToString(BytesRes) Then
                    Exit Sub
                End If
            End If

            m_BCastTopScrip = BytesRes

            Dim objResponse As New Custom.FullMarketAnalyser
            objResponse = CType(MyFunc.BuildStru(BytesRes, objResponse.GetType), Custom.FullMarketAnalyser)
            Dim Exch, ExchType As Char
            Exch = Chr(objResponse.Exch)
            ExchType = Chr(objResponse.ExchType)

            If Not RightsForBCast(Exch, ExchType) Then Return
            If (Exch = "N" AndAlso (ExchType = "C" OrElse ExchType = "D" OrElse ExchType = "U")) OrElse (Exch = "B" AndAlso (ExchType = "C" OrElse ExchType = "D" OrElse ExchType = "U")) Then
                If frmMDI.objMarketAnalEqu IsNot Nothing Then
                    frmMDI.objMarketAnalEqu.UpdateTopScrip(BytesRes)
                End If
            Else
                If frmMDI.objMarketAnalComm IsNot Nothing Then
                    frmMDI.objMarketAnalComm.UpdateTopScrip(BytesRes)
                End If
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same repeat filter with its own stored packet. Routing differs from top scrips:
    ''' "M"/"D" or any "X" type goes to the commodity analyser and all else to equity. ResType = 0
    ''' tells the window it is a gainer list.
    ''' </summary>
    Public Sub Handel_BCastTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal ResType As Short)
        Try
            If Not m_BCastTopGainerOrLoser Is Nothing Then
                If BitConverter.ToString(m_BCastTopGainerOrLoser) = BitConverter.ToString(BytesRes) Then
                    Exit Sub
                End If
            End If

            m_BCastTopGainerOrLoser = BytesRes

            Dim objResponse As New Custom.FullMarketAnalyser
            objResponse = CType(MyFunc.BuildStru(BytesRes, objResponse.GetType), Custom.FullMarketAnalyser)
            Dim Exch, ExchType As Char
            Exch = Chr(objResponse.Exch)
            ExchType = Chr(objResponse.ExchType)

            If Not RightsForBCast(Exch, ExchType) Then Return
            If (Exch = "M" AndAlso ExchType = "D") OrElse ExchType = "X" Then
                If frmMDI.objMarketAnalComm IsNot Nothing Then
                    frmMDI.objMarketAnalComm.UpdateTopGainerOrLoser(BytesRes, ResType = 0)
                End If
            Else
                If frmMDI.objMarketAnalEqu IsNot Nothing Then
                    frmMDI.objMarketAnalEqu.UpdateTopGainerOrLoser(BytesRes, ResType = 0)
                End If
            End If
        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rings the configured bell when status code 0 arrives for market type 0 or 1, if the user
    ''' enabled it. The status text is always written to the system log. A failure to load or play
    ''' the sound is logged and does not stop the text.
    ''' </summary>
    Public Sub Handle_MarketStatus(ByVal p_Bytes() As Byte)
        Dim Res As Custom.MarketStatus
        Try
            Res = CType(MyFunc.BuildStru(p_Bytes, Res.GetType), Custom.MarketStatus)
            If (Res.MktType = 0 And Res.MktStatusCode = 0) Or (Res.MktType = 1 And Res.MktStatusCode = 0) Then
                If GeneralSetting.BellOnMarketStatusChange = True Then
                    Try
                        Dim sp = New System.Media.SoundPlayer()
                        sp.SoundLocation = Application.StartupPath & "\" & g_BellFileName
                        ' Load reads the file synchronously, so a missing file throws here into
                        ' the inner Catch.
                        sp.Load()
                        sp.Play()
                    Catch ex As Exception
                        ErrorLog(ex.StackTrace, ex.ToString())
                    End Try
                End If
            End If
            frmMDI.WriteSys(Res.Status, True, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Records whether each market session is open. Exchange "M" updates every listed market type
    ''' in MCXMktStatus. Any other exchange updates only the normal and special sessions in
    ''' NCDEXMktStatus, and the remaining types change nothing.
    ''' </summary>
    Public Sub Handel_MarketStatusCommodity(ByVal BytesRes() As Byte)
        Try
            Dim Res As New Custom.MarketStatusResponseComm
            Res = CType(MyFunc.BuildStru(BytesRes, Res.GetType), Custom.MarketStatusResponseComm)

            If Chr(Res.Exch) = "M" Then
                If Res.MarketType = Custom.MarketStatusType.NormalMarket Then
                    MCXMktStatus.NormalMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.SpecialMarket Then
                    MCXMktStatus.SpecialMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.PostCloseMarket Then
                    MCXMktStatus.PostCloseMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.TradingBuyInMarket Then
                    MCXMktStatus.TradingBuyInMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.TradingSellInMarket Then
                    MCXMktStatus.TradingSellInMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.AuctionBuyInMarket Then
                    MCXMktStatus.AuctionBuyInMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.AuctionSellInMarket Then
                    MCXMktStatus.AuctionSellInMarket = Res.ExchOpen
                End If
            Else
                If Res.MarketType = Custom.MarketStatusType.NormalMarket Then
                    NCDEXMktStatus.NormalMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.SpecialMarket Then
                    NCDEXMktStatus.SpecialMarket = Res.ExchOpen
                ElseIf Res.MarketType = Custom.MarketStatusType.PostCloseMarket Then
                ElseIf Res.MarketType = Custom.MarketStatusType.TradingBuyInMarket Then
                ElseIf Res.MarketType = Custom.MarketStatusType.TradingSellInMarket Then
                ElseIf Res.MarketType = Custom.MarketStatusType.AuctionBuyInMarket Then
                ElseIf Res.MarketType = Custom.MarketStatusType.AuctionSellInMarket Then
                Else
                End If
            End If
            If frmMDI IsNot Nothing Then
                Dim strMktStatus As String = "Messages - MCX : " & IIf(MCXMktStatus.NormalMarket = True, "Open", "Closed") & _
                " :: NCDEX : " & IIf(NCDEXMktStatus.NormalMarket = True, "Open", "Closed")
            End If


            ' The open/close message text is always written to the system log, whichever flag was
            ' updated.
            frmMDI.WriteSys(Res.MsgOpenClose, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Class

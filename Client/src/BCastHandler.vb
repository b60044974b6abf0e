' Turns raw broadcast byte buffers into market-data structures and routes them into shared quote
' caches, display calls and status messages. Each handler takes one buffer, converts it to a
' struct with BuildStru, and then updates the parallel lists alBCastScripCodes and alBCastdata,
' which are keyed by Token & Exch & ExchType, or the bid/offer lists g_arBcastBidOffScripIndex and
' g_arBcastBidOffScripData, which are keyed by Exch & ExchType & Token. Display goes through the
' one shared objShowBcast, and for quote data only when g_RequestedScrip holds the token. Bid or
' offer moves beyond 200% in either direction are written out with WriteBroadCastData. Exceptions
' are logged with ErrorLog, and most handlers still return a byte size.
Imports System.Runtime.InteropServices
Imports Functions
Imports Functions.MyFunc
Imports SelvoMex.ReadMsMQ
Public Class BCastHandler
    ''' <summary>
    ''' The single ShowBcast instance that every handler in this class uses to display decoded data.
    ''' </summary>
    Private objShowBcast As New ShowBcast

    ''' <summary>
    ''' Handles one open-interest record. Nothing is cached; the record is only shown when its token
    ''' is among the requested scrips.
    ''' </summary>
    Public Function Handel_OI(ByVal BytesRes() As Byte) As Integer
        Dim objOIData As New MCastTransmit.CashNSE_Trans.FnoNSE_OI
        Try
            ' BuildStru's result replaces the New instance. If it throws, objOIData stays the
            ' default struct and the Catch only logs.
            objOIData = BuildStru(BytesRes, objOIData.GetType)
            If g_RequestedScrip.IndexOf(CStr(objOIData.Token)) >= 0 Then
                objShowBcast.ShowOI(objOIData)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Returns the marshalled size of FnoNSE_OI whether or not parsing succeeded, so the value
        ' never depends on the buffer's content.
        Return Marshal.SizeOf(objOIData)
    End Function
    ''' <summary>
    ''' The buffer is a Custom.FullTick header followed by RecordCount CashNSE_BidOffer_New records.
    ''' The function's own name serves as the running byte offset while the records are walked.
    ''' </summary>
    Public Function Handel_BidOfferVSAT(ByVal BytesRes() As Byte) As Integer
        Dim objBCastBidOff As New MCastTransmit.CashNSE_Trans.CashNSE_BidOffer_New
        Dim objBidOffBcast As New Custom.FullTick

        Dim index As Integer = 0
        Try
            ' Only RecordCount is used from the header. A count of zero or less skips all record
            ' processing.
            objBidOffBcast = BuildStru(BytesRes, objBidOffBcast.GetType)
            If objBidOffBcast.RecordCount > 0 Then
                ' Record reading starts right after the header. For example, with a 10-byte header
                ' and 40-byte records, records sit at offsets 10, 50, 90 and so on.
                Handel_BidOfferVSAT = Marshal.SizeOf(objBidOffBcast)
                Dim bteResult() As Byte
                ' The scratch buffer holds exactly one record and is reused for every iteration.
                ReDim bteResult(Marshal.SizeOf(objBCastBidOff) - 1)
                For i As Integer = 0 To objBidOffBcast.RecordCount - 1
                    ' Copies one record's bytes out of the packet. If fewer bytes remain than a
                    ' record needs, Array.Copy throws and the outer Catch ends the loop for every
                    ' remaining record.
                    Array.Copy(BytesRes, Handel_BidOfferVSAT, bteResult, 0, Marshal.SizeOf(objBCastBidOff))
                    objBCastBidOff = BuildStru(bteResult, objBCastBidOff.GetType)

                    ' Only scrips already present in the quote cache are updated. This handler
                    ' never adds new entries to alBCastScripCodes or alBCastdata.
                    index = alBCastScripCodes.IndexOf(objBCastBidOff.Token & Chr(objBCastBidOff.Exch) & Chr(objBCastBidOff.ExchType))
                    If index >= 0 Then
                        Dim objTempBcastData As BcastData = alBCastdata(index)
                        ' Slot 0 of RecordBuffer supplies the bid and slot 5 supplies the offer.
                        ' Prices are in hundredths, so 12345 becomes 123.45.
                        objTempBcastData.BidQty = objBCastBidOff.RecordBuffer(0).Quantity
                        objTempBcastData.BidRate = objBCastBidOff.RecordBuffer(0).Price / 100
                        objTempBcastData.OffQty = objBCastBidOff.RecordBuffer(5).Quantity
                        objTempBcastData.OffRate = objBCastBidOff.RecordBuffer(5).Price / 100
                        objTempBcastData.TotalBidQty = objBCastBidOff.TBidQ
                        objTempBcastData.TotalOffQty = objBCastBidOff.TOffQ

                        index = alBCastScripCodes.IndexOf(objBCastBidOff.Token & Chr(objBCastBidOff.Exch) & Chr(objBCastBidOff.ExchType))
                        If index >= 0 Then
                            ' objPrevBcastData is read from the list before objTempBcastData is
                            ' stored, so the checks below compare this record against the entry as
                            ' read here.
                            Dim objPrevBcastData As BcastData = alBCastdata(index)
                            alBCastdata(index) = objTempBcastData

                            ' Measures the rise over the previous rate, and a zero previous rate
                            ' yields 0 so nothing is logged. For example, a previous bid of 10.00
                            ' and a new bid of 31.00 give (31-10)/10*100 = 210, which is over 200,
                            ' so the pair is written out.
                            Dim BidRatePercent As Double = If(objPrevBcastData.BidRate <> 0, ((objTempBcastData.BidRate - objPrevBcastData.BidRate) / objPrevBcastData.BidRate) * 100.0, 0.0)
                            Dim OffRatePercent As Double = If(objPrevBcastData.OffRate <> 0, ((objTempBcastData.OffRate - objPrevBcastData.OffRate) / objPrevBcastData.OffRate) * 100.0, 0.0)
                            If BidRatePercent > 200 Or OffRatePercent > 200 Then
                                WriteBroadCastData(objTempBcastData.Token, objTempBcastData.LastRate, objTempBcastData.BidRate, objTempBcastData.BidQty, objTempBcastData.OffRate, objTempBcastData.OffQty, objTempBcastData.Low, objTempBcastData.High, objTempBcastData.Open, objTempBcastData.Close, objTempBcastData.TotalQty, objTempBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                                    objPrevBcastData.OffRate, objPrevBcastData.OffQty, objTempBcastData.TotalBidQty, objTempBcastData.TotalOffQty)

                            End If
                            ' The mirror check catches falls. A previous bid of 31.00 and a new
                            ' bid of 10.00 give (31-10)/10*100 = 210, so a drop to under a third
                            ' of the old rate is logged. A zero new rate yields 0.
                            BidRatePercent = If(objTempBcastData.BidRate <> 0, ((objPrevBcastData.BidRate - objTempBcastData.BidRate) / objTempBcastData.BidRate) * 100.0, 0.0)
                            OffRatePercent = If(objTempBcastData.OffRate <> 0, ((objPrevBcastData.OffRate - objTempBcastData.OffRate) / objTempBcastData.OffRate) * 100.0, 0.0)
                            If BidRatePercent > 200 Or OffRatePercent > 200 Then
                                WriteBroadCastData(objTempBcastData.Token, objTempBcastData.LastRate, objTempBcastData.BidRate, objTempBcastData.BidQty, objTempBcastData.OffRate, objTempBcastData.OffQty, objTempBcastData.Low, objTempBcastData.High, objTempBcastData.Open, objTempBcastData.Close, objTempBcastData.TotalQty, objTempBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                                    objPrevBcastData.OffRate, objPrevBcastData.OffQty, objTempBcastData.TotalBidQty, objTempBcastData.TotalOffQty)

                            End If
                        End If

                        ' The bid/offer lists use a different key order (Exch, ExchType, Token)
                        ' from the quote cache (Token, Exch, ExchType). Their keys must be built
                        ' in their own order.
                        index = g_arBcastBidOffScripIndex.IndexOf(Chr(objBCastBidOff.Exch) & Chr(objBCastBidOff.ExchType) & objBCastBidOff.Token)
                        If index >= 0 Then
                            g_arBcastBidOffScripData(index) = objBCastBidOff
                            objShowBcast.ShowBidOff_VSAT(objBCastBidOff)
                        End If
                    End If

                    ' Moves the offset past the record just handled.
                    Handel_BidOfferVSAT = Handel_BidOfferVSAT + Marshal.SizeOf(objBCastBidOff)
                    ' Stops only once the offset runs past the buffer end. Otherwise the loop runs
                    ' RecordCount times.
                    If BytesRes.Length - Handel_BidOfferVSAT < 0 Then Exit For
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Overrides the running offset held in the function name. The caller gets the size of one
        ' CashNSE_BidOffer_New, not the total bytes walked.
        Return Marshal.SizeOf(objBCastBidOff)
    End Function
    ''' <summary>
    ''' Handles one full bid/offer record. It is stored and shown only if its Exch &amp; ExchType
    ''' &amp; Token key is already in g_arBcastBidOffScripIndex, and it never touches the quote
    ''' cache.
    ''' </summary>
    Public Function Handel_BidOffer(ByVal BytesRes() As Byte) As Integer
        Dim index As Integer = -1
        Dim objBCastBidOff As New MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
        Try
            objBCastBidOff = BuildStru(BytesRes, objBCastBidOff.GetType)
            index = g_arBcastBidOffScripIndex.IndexOf(Chr(objBCastBidOff.Exch) & Chr(objBCastBidOff.ExchType) & objBCastBidOff.Token)
            If index >= 0 Then
                g_arBcastBidOffScripData(index) = objBCastBidOff
                objShowBcast.ShowBidOff(objBCastBidOff)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBCastBidOff)
    End Function
    ''' <summary>
    ''' Passes the decoded index block to the display together with Exch and ExchType converted to
    ''' characters. Nothing is cached.
    ''' </summary>
    Public Function Handel_Indices(ByVal BytesRes() As Byte) As Integer
        Dim objIndices As New Custom.Indices_Heap
        Try
            objIndices = BuildStru(BytesRes, objIndices.GetType)
            objShowBcast.ShowIndices(objIndices.Indices, Chr(objIndices.Exch), Chr(objIndices.ExchType))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objIndices)
    End Function
    ''' <summary>
    ''' The buffer is a FullTick header followed by RecordCount FullTickData records. Each record is
    ''' converted to a BcastData, merged into the quote cache and shown if requested.
    ''' </summary>
    Public Function Handel_MW_F_UDP(ByVal BytesRes() As Byte) As Integer
        Dim objBcastData As BcastData
        Dim objStr As New Custom.FullTickData
        Dim objFullTicks As New Custom.FullTick

        Dim index As Integer = 0
        Try
            objFullTicks = BuildStru(BytesRes, objFullTicks.GetType)
            If objFullTicks.RecordCount > 0 Then
                Dim Startpos As New Integer
                ' Records begin at a fixed byte 6, not at the marshalled header size that the VSAT
                ' handlers use.
                Startpos = 6
                Dim bteResult() As Byte
                ReDim bteResult(Marshal.SizeOf(objStr) - 1)
                For i As Integer = 0 To objFullTicks.RecordCount - 1
                    ' The Try wraps the whole loop, so a short buffer here drops this record and
                    ' every later one.
                    Array.Copy(BytesRes, Startpos, bteResult, 0, Marshal.SizeOf(objStr))
                    objStr = BuildStru(bteResult, objStr.GetType)

                    objBcastData.Exch = Chr(objStr.Exch)
                    objBcastData.ExchType = Chr(objStr.ExchType)
                    objBcastData.Token = objStr.Token
                    objBcastData.BidQty = CInt(objStr.BidQty)
                    objBcastData.OffQty = CInt(objStr.OffQty)




                    ' ExchType "U" carries prices in ten-thousandths and every other type in
                    ' hundredths. For example, a raw LastRate of 123450 becomes 1234.50, or 12.345
                    ' when the type is "U".
                    If Chr(objStr.ExchType) <> "U" Then
                        objBcastData.BidRate = objStr.BidRate / 100
                        objBcastData.Close = objStr.PClose / 100
                        objBcastData.High = objStr.High / 100
                        objBcastData.Low = objStr.Low / 100
                        objBcastData.OffRate = objStr.OffRate / 100
                        objBcastData.Open = objStr.OpenRate / 100
                        objBcastData.LastRate = objStr.LastRate / 100
                        objBcastData.AvgRate = objStr.AvgRate / 100
                    Else
                        objBcastData.BidRate = objStr.BidRate / 10000
                        objBcastData.Close = objStr.PClose / 10000
                        objBcastData.High = objStr.High / 10000
                        objBcastData.Low = objStr.Low / 10000
                        objBcastData.OffRate = objStr.OffRate / 10000
                        objBcastData.Open = objStr.OpenRate / 10000
                        objBcastData.LastRate = objStr.LastRate / 10000
                        objBcastData.AvgRate = objStr.AvgRate / 10000
                    End If
                    
                    objBcastData.LastQty = objStr.LastQty
                    ' Time converts the raw seconds value with MyFunc.SecondsFrom6AMToDt against
                    ' LoginDt. The raw value is what goes to frmMDI.BcastReceiving below.
                    objBcastData.Time = MyFunc.SecondsFrom6AMToDt(objStr.Time, LoginDt)
                    objBcastData.TotalBidQty = objStr.TBidQ
                    objBcastData.TotalOffQty = objStr.TOffQ
                    objBcastData.TotalQty = objStr.TotalQty
                    objBcastData.UseInTickList = True
                    ' The cache key is the token text followed by the Exch and ExchType
                    ' characters.
                    index = alBCastScripCodes.IndexOf(objStr.Token & Chr(objStr.Exch) & Chr(objStr.ExchType))
                    Dim objPrevBcastData As BcastData
                    If index < 0 Then
                        ' Appending to both lists together keeps each key's index aligned with its
                        ' BcastData. Any code that adds to one list must add to the other.
                        alBCastScripCodes.Add(objStr.Token & Chr(objStr.Exch) & Chr(objStr.ExchType))
                        alBCastdata.Add(objBcastData)
                        ' For a first sighting, the record serves as its own previous value.
                        objPrevBcastData = objBcastData
                    Else
                        objPrevBcastData = alBCastdata(index)
                        ' A tick counts for the tick list only if total traded quantity grew. For
                        ' example, a previous total of 500 and a new total of 500 give False,
                        ' while 600 keeps it True.
                        If objPrevBcastData.TotalQty >= objBcastData.TotalQty Then
                            objBcastData.UseInTickList = False
                        End If
                        alBCastdata(index) = objBcastData

                    End If

                    ' Only requested tokens are displayed. Both the new and the previous BcastData
                    ' are passed, so the display can compare them.
                    If g_RequestedScrip.IndexOf(CStr(objStr.Token)) >= 0 Then
                        objShowBcast.UseBcast_UDP(objStr, objBcastData, objPrevBcastData)
                        frmMDI.BcastReceiving(objStr.Time)
                    End If

                    ' Moves to the next FullTickData record.
                    Startpos = Startpos + Marshal.SizeOf(objStr)
                    If BytesRes.Length - Startpos < 0 Then Exit For
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Unlike the other handlers, this one reports the whole buffer length, including after an
        ' exception.
        Return BytesRes.Length
    End Function
    ''' <summary>
    ''' Applies a touchline update to a scrip that is already cached. Open, High, Low, Close and
    ''' AvgRate keep their stored values.
    ''' </summary>
    Public Function Handel_MW_BseTouchLine(ByVal BytesRes() As Byte) As Integer
        Dim objBseTouchLine As New MCastTransmit.CashNSE_Trans.BseTouchline
        Dim objBcastData As BcastData

        Dim index As Integer = 0
        Try
            objBseTouchLine = BuildStru(BytesRes, objBseTouchLine.GetType)

            index = alBCastScripCodes.IndexOf(objBseTouchLine.Token & Chr(objBseTouchLine.Exch) & Chr(objBseTouchLine.ExchType))
            ' Unknown scrips are ignored. This handler never adds cache entries.
            If index >= 0 Then
                objBcastData = alBCastdata(index)
                objBcastData.Token = CUInt(objBseTouchLine.Token)
                objBcastData.BidQty = CInt(objBseTouchLine.BidQty)
                objBcastData.OffQty = CInt(objBseTouchLine.OffQty)
                ' Rates here are always divided by 100. There is no ExchType "U" branch.
                objBcastData.BidRate = objBseTouchLine.BidRate / 100

                objBcastData.OffRate = objBseTouchLine.OffRate / 100

                objBcastData.LastRate = objBseTouchLine.LastRate / 100
                ' This comparison must run before TotalQty is overwritten. If the new total is not
                ' higher, LastQty keeps its old value and the tick is kept off the tick list.
                If objBseTouchLine.TotalQty > objBcastData.TotalQty Then
                    objBcastData.LastQty = CInt(objBseTouchLine.LastQty)
                    objBcastData.UseInTickList = True
                Else
                    objBcastData.UseInTickList = False
                End If
                objBcastData.Time = MyFunc.SecondsFrom6AMToDt(objBseTouchLine.Time, LoginDt)
                objBcastData.TotalQty = CInt(objBseTouchLine.TotalQty)
                alBCastdata(index) = objBcastData
                If g_RequestedScrip.IndexOf(CStr(objBseTouchLine.Token)) >= 0 Then
                    objShowBcast.UseBcastBseTL(objBseTouchLine, objBcastData)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBseTouchLine)
    End Function

    ''' <summary>
    ''' Handles a single best bid/offer record. It updates only the bid and offer fields of the
    ''' cached quote and runs the same 200% jump checks as the other handlers.
    ''' </summary>
    Public Function Handel_MW_BidOff1(ByVal BytesRes() As Byte) As Integer
        Dim objBestBidOff1 As New MCastTransmit.CashNSE_Trans.Best1BO
        Dim objBcastData As BcastData
        Dim objPrevBcastData As BcastData

        Dim index As Integer = 0
        Dim BidRatePercent As Double
        Dim OffRatePercent As Double
        Try
            objBestBidOff1 = BuildStru(BytesRes, objBestBidOff1.GetType)
            objBcastData.Token = objBestBidOff1.Token
            objBcastData.BidQty = CInt(objBestBidOff1.BidQty)
            objBcastData.OffQty = CInt(objBestBidOff1.OffQty)

            ' This uses the same scaling rule as the full-tick handler: ExchType "U" is in
            ' ten-thousandths, everything else in hundredths.
            If Chr(objBestBidOff1.ExchType) <> "U" Then
                objBcastData.BidRate = objBestBidOff1.BidRate / 100
                objBcastData.OffRate = objBestBidOff1.OffRate / 100
            Else
                objBcastData.BidRate = objBestBidOff1.BidRate / 10000
                objBcastData.OffRate = objBestBidOff1.OffRate / 10000
            End If


            objBcastData.TotalBidQty = objBestBidOff1.TBidQ
            objBcastData.TotalOffQty = objBestBidOff1.TOffQ
            objBcastData.UseInTickList = True

            index = alBCastScripCodes.IndexOf(objBestBidOff1.Token & Chr(objBestBidOff1.Exch) & Chr(objBestBidOff1.ExchType))
            ' A new scrip is cached with only the bid, offer and total quantities set. Its trade
            ' fields remain at their defaults until a trade record arrives.
            If index < 0 Then
                alBCastScripCodes.Add(objBestBidOff1.Token & Chr(objBestBidOff1.Exch) & Chr(objBestBidOff1.ExchType))
                alBCastdata.Add(objBcastData)

                objPrevBcastData = objBcastData
            Else
                ' Trade fields are copied from the cached entry so that a bid/offer update does
                ' not wipe out last rate, OHLC, time or total quantity.
                objPrevBcastData = alBCastdata(index)
                objBcastData.AvgRate = objPrevBcastData.AvgRate
                objBcastData.Close = objPrevBcastData.Close
                objBcastData.High = objPrevBcastData.High
                objBcastData.LastQty = objPrevBcastData.LastQty
                objBcastData.LastRate = objPrevBcastData.LastRate
                objBcastData.Low = objPrevBcastData.Low
                objBcastData.Open = objPrevBcastData.Open
                objBcastData.Time = objPrevBcastData.Time
                objBcastData.TotalQty = objPrevBcastData.TotalQty

                alBCastdata(index) = objBcastData

                If objPrevBcastData.TotalQty >= objBcastData.TotalQty Then
                    objBcastData.UseInTickList = False
                End If

                ' These are the same two-way checks as in Handel_BidOfferVSAT: a rise above 200%
                ' of the previous rate, then a fall below a third of it. This version has no
                ' zero-rate branch.
                BidRatePercent = ((objBcastData.BidRate - objPrevBcastData.BidRate) / objPrevBcastData.BidRate) * 100.0
                OffRatePercent = ((objBcastData.OffRate - objPrevBcastData.OffRate) / objPrevBcastData.OffRate) * 100.0
                If BidRatePercent > 200 Or OffRatePercent > 200 Then
                    WriteBroadCastData(objBcastData.Token, objBcastData.LastRate, objBcastData.BidRate, objBcastData.BidQty, objBcastData.OffRate, objBcastData.OffQty, objBcastData.Low, objBcastData.High, objBcastData.Open, objBcastData.Close, objBcastData.TotalQty, objBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                        objPrevBcastData.OffRate, objPrevBcastData.OffQty, objBcastData.TotalBidQty, objBcastData.TotalOffQty)

                End If
                BidRatePercent = ((objPrevBcastData.BidRate - objBcastData.BidRate) / objBcastData.BidRate) * 100.0
                OffRatePercent = ((objPrevBcastData.OffRate - objBcastData.OffRate) / objBcastData.OffRate) * 100.0
                If BidRatePercent > 200 Or OffRatePercent > 200 Then
                    WriteBroadCastData(objBcastData.Token, objBcastData.LastRate, objBcastData.BidRate, objBcastData.BidQty, objBcastData.OffRate, objBcastData.OffQty, objBcastData.Low, objBcastData.High, objBcastData.Open, objBcastData.Close, objBcastData.TotalQty, objBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                        objPrevBcastData.OffRate, objPrevBcastData.OffQty, objBcastData.TotalBidQty, objBcastData.TotalOffQty)

                End If
            End If
            ' Display receives the raw Best1BO struct, not the merged BcastData.
            If g_RequestedScrip.IndexOf(CStr(objBestBidOff1.Token)) >= 0 Then
                objShowBcast.UseBidOffer1(objBestBidOff1)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBestBidOff1)
    End Function
    ''' <summary>
    ''' The buffer is a FullTick header followed by RecordCount Best1BO_VSAT records. Each record
    ''' goes through the same cache merge and jump checks as Handel_MW_BidOff1.
    ''' </summary>
    Public Function Handel_MW_BidOff1_VSAT(ByVal BytesRes() As Byte) As Integer
        Dim objBestBidOff1 As New MCastTransmit.CashNSE_Trans.Best1BO_VSAT
        Dim objTempBestBidOff As New Custom.FullTick
        Dim objBcastData As BcastData
        Dim objPrevBcastData As BcastData

        Dim start As Integer = 0
        Dim index As Integer = 0
        Dim RecordSize As Integer = 0
        Dim BidRatePercent As Double
        Dim OffRatePercent As Double
        Dim FinalBytes(), ResultBytesTemp() As Byte

        Try
            objTempBestBidOff = BuildStru(BytesRes, objTempBestBidOff.GetType)
            ' RecordSize here is the header size, and it is used to strip the header off.
            RecordSize = Marshal.SizeOf(objTempBestBidOff)
            If objTempBestBidOff.RecordCount > 0 Then
                ' FinalBytes holds everything after the header. A buffer shorter than the header
                ' makes this ReDim or the copy throw, and the Catch then logs it.
                ReDim FinalBytes(BytesRes.Length - 1 - RecordSize)
                Array.Copy(BytesRes, RecordSize, FinalBytes, 0, BytesRes.Length - RecordSize)
                ReDim ResultBytesTemp(FinalBytes.Length)
                ResultBytesTemp = FinalBytes

                For i As Integer = 0 To objTempBestBidOff.RecordCount - 1
                    ' Each pass parses the record at the front of ResultBytesTemp. That array is
                    ' then rebuilt to start at the next record.
                    objBestBidOff1 = BuildStru(ResultBytesTemp, objBestBidOff1.GetType)
                    start = start + Marshal.SizeOf(objBestBidOff1)
                    ' The check runs after advancing past the current record and before processing
                    ' it. A record that would extend beyond FinalBytes is therefore parsed but not
                    ' applied.
                    If FinalBytes.Length - start < 0 Then Exit For
                    ' ReDim takes an upper bound, so the new array is one byte longer than the
                    ' remaining data. When start equals FinalBytes.Length, it is a single zero
                    ' byte.
                    ReDim ResultBytesTemp(FinalBytes.Length - start)
                    Array.Copy(FinalBytes, start, ResultBytesTemp, 0, FinalBytes.Length - start)

                    objBcastData.Token = objBestBidOff1.Token
                    objBcastData.BidQty = CInt(objBestBidOff1.BidQty)
                    ' As in Handel_MW_BidOff1, ExchType "U" rates are in 1/10000, all others in 1/100.
                    objBcastData.BidRate = objBestBidOff1.BidRate / IIf(Chr(objBestBidOff1.ExchType) = "U", 10000, 100)

                    objBcastData.OffQty = CInt(objBestBidOff1.OffQty)
                    objBcastData.OffRate = objBestBidOff1.OffRate / IIf(Chr(objBestBidOff1.ExchType) = "U", 10000, 100)

                    objBcastData.TotalBidQty = objBestBidOff1.TBidQ
                    objBcastData.TotalOffQty = objBestBidOff1.TOffQ
                    objBcastData.UseInTickList = True

                    ' The cache merge and jump logging below match Handel_MW_BidOff1 record for
                    ' record.
                    index = alBCastScripCodes.IndexOf(objBestBidOff1.Token & Chr(objBestBidOff1.Exch) & Chr(objBestBidOff1.ExchType))
                    If index < 0 Then
                        alBCastScripCodes.Add(objBestBidOff1.Token & Chr(objBestBidOff1.Exch) & Chr(objBestBidOff1.ExchType))
                        alBCastdata.Add(objBcastData)

                        objPrevBcastData = objBcastData
                    Else
                        objPrevBcastData = alBCastdata(index)
                        objBcastData.AvgRate = objPrevBcastData.AvgRate
                        objBcastData.Close = objPrevBcastData.Close
                        objBcastData.High = objPrevBcastData.High
                        objBcastData.LastQty = objPrevBcastData.LastQty
                        objBcastData.LastRate = objPrevBcastData.LastRate
                        objBcastData.Low = objPrevBcastData.Low
                        objBcastData.Open = objPrevBcastData.Open
                        objBcastData.Time = objPrevBcastData.Time

                        objBcastData.TotalQty = objPrevBcastData.TotalQty
                        alBCastdata(index) = objBcastData

                        If objPrevBcastData.TotalQty >= objBcastData.TotalQty Then
                            objBcastData.UseInTickList = False
                        End If

                        BidRatePercent = ((objBcastData.BidRate - objPrevBcastData.BidRate) / objPrevBcastData.BidRate) * 100.0
                        OffRatePercent = ((objBcastData.OffRate - objPrevBcastData.OffRate) / objPrevBcastData.OffRate) * 100.0
                        If BidRatePercent > 200 Or OffRatePercent > 200 Then
                            WriteBroadCastData(objBcastData.Token, objBcastData.LastRate, objBcastData.BidRate, objBcastData.BidQty, objBcastData.OffRate, objBcastData.OffQty, objBcastData.Low, objBcastData.High, objBcastData.Open, objBcastData.Close, objBcastData.TotalQty, objBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                                objPrevBcastData.OffRate, objPrevBcastData.OffQty, objBcastData.TotalBidQty, objBcastData.TotalOffQty)

                        End If
                        BidRatePercent = ((objPrevBcastData.BidRate - objBcastData.BidRate) / objBcastData.BidRate) * 100.0
                        OffRatePercent = ((objPrevBcastData.OffRate - objBcastData.OffRate) / objBcastData.OffRate) * 100.0
                        If BidRatePercent > 200 Or OffRatePercent > 200 Then
                            WriteBroadCastData(objBcastData.Token, objBcastData.LastRate, objBcastData.BidRate, objBcastData.BidQty, objBcastData.OffRate, objBcastData.OffQty, objBcastData.Low, objBcastData.High, objBcastData.Open, objBcastData.Close, objBcastData.TotalQty, objBcastData.Time, objPrevBcastData.BidRate, objPrevBcastData.BidQty, _
                                objPrevBcastData.OffRate, objPrevBcastData.OffQty, objBcastData.TotalBidQty, objBcastData.TotalOffQty)

                        End If
                    End If
                    If g_RequestedScrip.IndexOf(CStr(objBestBidOff1.Token)) >= 0 Then
                        objShowBcast.UseBidOffer1_VSAT(objBestBidOff1)
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Returns the size of one Best1BO_VSAT record, not the bytes walked.
        Return Marshal.SizeOf(objBestBidOff1)
    End Function
    ''' <summary>
    ''' Decodes one general message and passes it straight to the display.
    ''' </summary>
    Public Function Handel_NSECashGenMsg(ByVal BytesRes() As Byte) As Integer
        Dim objNseCashGenMsg As New MCastTransmit.CashNSE_Trans.CashNSE_GenMsg
        Try
            objNseCashGenMsg = BuildStru(BytesRes, objNseCashGenMsg.GetType)
            objShowBcast.ShowNSECashGenMsg(objNseCashGenMsg)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objNseCashGenMsg)
    End Function
    ''' <summary>
    ''' Updates stored 52-week highs first. The market analysis window is refreshed only when it is
    ''' open.
    ''' </summary>
    Public Function Handel_BCast52WeekHigh(ByVal BytesRes() As Byte) As Integer
        Dim index As Integer = -1
        Dim objBcastRespo1 As New Custom.Week52_Bcast
        Try
            objBcastRespo1 = BuildStru(BytesRes, objBcastRespo1.GetType)
            Update52WeekHigh(objBcastRespo1)
            If Not frmMDI.objMarketAnal Is Nothing Then frmMDI.objMarketAnal.UpdateWeekHigh(objBcastRespo1, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBcastRespo1)
    End Function
    Public Function Handel_BCast52WeekLow(ByVal BytesRes() As Byte) As Integer
        Dim objBcastRespo As New Custom.Week52_Bcast
        Try
            objBcastRespo = BuildStru(BytesRes, objBcastRespo.GetType)
            Update52WeekLow(objBcastRespo)
            ' The same UpdateWeekHigh call serves lows, with False selecting the low side.
            If Not frmMDI.objMarketAnal Is Nothing Then frmMDI.objMarketAnal.UpdateWeekHigh(objBcastRespo, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBcastRespo)
    End Function
    ''' <summary>
    ''' ResponceType is passed through unchanged. The decoded data reaches nothing unless the market
    ''' analysis window exists.
    ''' </summary>
    Public Function Handel_BCastTopScrip(ByVal BytesRes() As Byte, ByVal ResponceType As Int16) As Integer
        Dim objBcastRespo As New Custom.MarketAnalyzerResponce1
        Try
            objBcastRespo = BuildStru(BytesRes, objBcastRespo.GetType)
            If Not frmMDI.objMarketAnal Is Nothing Then frmMDI.objMarketAnal.UpdateTopScrip(objBcastRespo, ResponceType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBcastRespo)
    End Function
    Public Function Handel_BCastTopGainerOrLoser(ByVal BytesRes() As Byte, ByVal ResType As Int16) As Integer
        Dim objBcastRespo As New Custom.MarketAnalyzerResponce2
        Try
            objBcastRespo = BuildStru(BytesRes, objBcastRespo.GetType)
            If Not frmMDI.objMarketAnal Is Nothing Then
                ' ResType 0 selects gainers, and any other value selects losers.
                If ResType = 0 Then
                    frmMDI.objMarketAnal.UpdateTopGainer(objBcastRespo, True)
                Else
                    frmMDI.objMarketAnal.UpdateTopGainer(objBcastRespo, False)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(objBcastRespo)
    End Function
    ''' <summary>
    ''' Writes every market status message to the system messages and rings the bell for status code
    ''' 0 on market type 0 or 1. It returns no byte count.
    ''' </summary>
    Public Sub Handle_MarketStatus(ByVal p_Bytes() As Byte)
        Dim objMarketStatus As New Custom.MarketStatus
        Try
            objMarketStatus = BuildStru(p_Bytes, objMarketStatus.GetType)
            ' And binds tighter than Or in VB, so this reads as (type 0 and code 0) or (type 1 and
            ' code 0).
            If objMarketStatus.MktType = 0 And objMarketStatus.MktStatusCode = 0 Or objMarketStatus.MktType = 1 And objMarketStatus.MktStatusCode = 0 Then
                If GeneralSetting.BellOnMarketStatusChange Then
                    ' Sound errors are caught here, so a missing or bad bell file still lets the
                    ' status text be written.
                    Try
                        Dim Bell As New System.Media.SoundPlayer
                        ' The sound file is looked up beside the executable. Load reads it
                        ' synchronously before Play starts it.
                        Bell.SoundLocation = Application.StartupPath & "\" & g_BellFileName
                        Bell.Load()
                        Bell.Play()
                    Catch ex As Exception
                        ErrorLog(ex.StackTrace, ex.ToString)
                    End Try
                End If
            End If
            ' This runs for every status, not only the ones that ring the bell.
            frmMsg.WriteSys(objMarketStatus.Status, True, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Records open/closed flags per market type for commodity exchanges. Exch "M" updates
    ''' MCXMktStatus, and any other Exch updates NCDEXMktStatus.
    ''' </summary>
    Public Function Handel_MarketStatusCommodity(ByVal BytesRes() As Byte) As Integer
        Dim objCommResponce As New Custom.MarketStatusResponseComm
        Dim Status As String = ""
        Try
            objCommResponce = BuildStru(BytesRes, objCommResponce.GetType)
            ' Each market type writes its own flag, so one message changes at most one flag.
            If Chr(objCommResponce.Exch) = "M" Then
                If objCommResponce.MarketType = Custom.MarketStatusType.NormalMarket Then
                    MCXMktStatus.NormalMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.SpecialMarket Then
                    MCXMktStatus.SpecialMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.PostCloseMarket Then
                    MCXMktStatus.PostCloseMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.TradingBuyInMarket Then
                    MCXMktStatus.TradingBuyInMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.TradingSellInMarket Then
                    MCXMktStatus.TradingSellInMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.AuctionBuyInMarket Then
                    MCXMktStatus.AuctionBuyInMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.AuctionSellInMarket Then
                    MCXMktStatus.AuctionSellInMarket = objCommResponce.ExchOpen
                End If
            Else
                ' For the non-"M" exchange only the normal and special market flags are kept. The
                ' other market types are matched but change nothing.
                If objCommResponce.MarketType = Custom.MarketStatusType.NormalMarket Then
                    NCDEXMktStatus.NormalMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.SpecialMarket Then
                    NCDEXMktStatus.SpecialMarket = objCommResponce.ExchOpen
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.PostCloseMarket Then
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.TradingBuyInMarket Then
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.TradingSellInMarket Then
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.AuctionBuyInMarket Then
                ElseIf objCommResponce.MarketType = Custom.MarketStatusType.AuctionSellInMarket Then
                End If
            End If
            If Not frmMsg Is Nothing Then
                Status = "Messages - MCX : " & IIf(MCXMktStatus.NormalMarket = True, "Open", "Closed")
                Status = Status & " :: NCDEX : " & IIf(NCDEXMktStatus.NormalMarket = True, "Open", "Closed")
            End If
            ' The exchange's open/close text is written to the system messages regardless of which
            ' flag changed.
            frmMsg.WriteSys(objCommResponce.MsgOpenClose, False, False)
            ' The size is returned only on success.
            Return Marshal.SizeOf(objCommResponce)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' Unlike the other handlers, a failure here returns 0 instead of the record size.
            Return 0
        End Try
    End Function
End Class

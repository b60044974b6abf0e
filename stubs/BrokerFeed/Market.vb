' Stands in for the exchange side of the broker's broadcast feed: the market data comes from
' DATA/ticks.csv (Time,Exch,ExchType,ScripCode,LastRate,LastQty,Bids,Offers,OI,IndexID), played in
' time order one time-step per interval and then again from the top, over the day's High, Low and
' Close of prices.csv (a scrip with no ticks keeps its row there). Bids and Offers hold up to five
' "rate:qty" pairs, best first; a row with an IndexID is an index value. Each change is written
' back as LastRate of prices.csv, so the web stand-in fills orders at the price the feed shows.
Imports System.Globalization

Public Class Quote
    Public Exch As Char, ExchType As Char, Token As UInteger, IndexID As Integer = -1
    Public LastRate, LastQty, TotalQty, High, Low, Open, PClose, Value As Decimal
    Public Time As UShort
    Public Bids(4), Offers(4) As KeyValuePair(Of Decimal, Long)
    Public OI, HiOI, LoOI, PrevOI As UInteger

    Public ReadOnly Property Key As String
        Get
            Return Exch & ExchType & Token
        End Get
    End Property

    ''' <summary>Rates go out as integers: hundredths, BSE/MCX currency 10^4, NSE currency 10^7.</summary>
    Public Function Paise(ByVal rate As Decimal) As Integer
        If ExchType = "U"c Then Return CInt(rate * If(Exch = "N"c, 10000000, 10000))
        Return CInt(rate * 100)
    End Function

    ''' <summary>MW_F: the FullTick head with one FullTickData record.</summary>
    Public Function TouchLine() As Byte()
        Dim head As Custom.FullTick, rec As Custom.FullTickData
        head.MsgHeader.MsgCd = Custom.MessageCodes.MW_F
        head.MsgHeader.MsgLen = Marshal.SizeOf(head) + Marshal.SizeOf(rec)
        head.RecordCount = 1
        rec.Exch = AscW(Exch) : rec.ExchType = AscW(ExchType) : rec.Token = Token
        rec.LastRate = Paise(LastRate) : rec.LastQty = LastQty : rec.TotalQty = TotalQty
        rec.High = Paise(High) : rec.Low = Paise(Low) : rec.OpenRate = Paise(Open) : rec.PClose = Paise(PClose)
        rec.AvgRate = If(TotalQty > 0, Paise(Value / TotalQty), 0)
        rec.Time = Time
        rec.BidQty = Bids(0).Value : rec.BidRate = Paise(Bids(0).Key)
        rec.OffQty = Offers(0).Value : rec.OffRate = Paise(Offers(0).Key)
        For i As Integer = 0 To 4
            rec.TBidQ += Bids(i).Value : rec.TOffQ += Offers(i).Value
        Next
        Return Feed.Join(Functions.MyFunc.BuildByteArr(Nothing, head), Functions.MyFunc.BuildByteArr(Nothing, rec))
    End Function

    ''' <summary>MW_F in Client's layout: FullTick head, one 64-byte FullTickData (Pack 2, 4-byte quantities,
    ''' currency rates in 10^4).</summary>
    Public Function TouchLineOlder() As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        Dim r As Func(Of Decimal, UInteger) = Function(d) CUInt(d * If(ExchType = "U"c, 10000, 100))
        w.Write(CShort(70)) : w.Write(CUShort(Custom.MessageCodes.MW_F)) : w.Write(CShort(1))
        w.Write(CByte(AscW(Exch))) : w.Write(CByte(AscW(ExchType))) : w.Write(Token)
        w.Write(r(LastRate)) : w.Write(CUInt(LastQty)) : w.Write(CUInt(TotalQty)) : w.Write(r(High)) : w.Write(r(Low))
        w.Write(r(Open)) : w.Write(r(PClose)) : w.Write(If(TotalQty > 0, r(Value / TotalQty), 0UI)) : w.Write(Time)
        w.Write(CUInt(Bids(0).Value)) : w.Write(r(Bids(0).Key)) : w.Write(CUInt(Offers(0).Value)) : w.Write(r(Offers(0).Key))
        w.Write(CUInt(Bids.Sum(Function(b) b.Value))) : w.Write(CUInt(Offers.Sum(Function(o) o.Value)))
        Return ms.ToArray
    End Function

    ''' <summary>BidOffer in Client's layout (140 bytes): token, total bid and offer quantity (4 bytes each), then ten
    ''' 12-byte MBP records, best five bids and offers: quantity, rate in paise (Client's depth divides every rate
    ''' by 100), orders and side, in network byte order as Client's MBP_INFORMATION reads them.</summary>
    Public Function BestFiveOlder() As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(CShort(140)) : w.Write(CUShort(Custom.MessageCodes.BidOffer)) : w.Write(CByte(AscW(Exch))) : w.Write(CByte(AscW(ExchType))) : w.Write(CShort(0))
        w.Write(Token) : w.Write(CUInt(Bids.Sum(Function(b) b.Value))) : w.Write(CUInt(Offers.Sum(Function(o) o.Value)))
        For i As Integer = 0 To 9
            Dim lvl As KeyValuePair(Of Decimal, Long) = If(i < 5, Bids(i), Offers(i - 5))
            w.Write(IPAddress.HostToNetworkOrder(CInt(lvl.Value))) : w.Write(IPAddress.HostToNetworkOrder(CInt(lvl.Key * 100)))
            w.Write(IPAddress.HostToNetworkOrder(CShort(If(lvl.Value > 0, 1, 0)))) : w.Write(IPAddress.HostToNetworkOrder(CShort(If(i < 5, 1, 2))))
        Next
        Return ms.ToArray
    End Function

    ''' <summary>BidOffer: best five bids (records 0-4) and offers (5-9).</summary>
    Public Function BestFive() As Byte()
        Dim rec As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
        rec.MsgHeader.MsgCd = Custom.MessageCodes.BidOffer
        rec.Exch = AscW(Exch) : rec.ExchType = AscW(ExchType) : rec.Token = Token
        ReDim rec.RecordBuffer(9)
        For i As Integer = 0 To 4
            rec.RecordBuffer(i).Price = Paise(Bids(i).Key) : rec.RecordBuffer(i).Quantity = Bids(i).Value
            rec.RecordBuffer(i).NumberOfOrders = If(Bids(i).Value > 0, 1, 0) : rec.RecordBuffer(i).BbBuySellFlag = 1
            rec.RecordBuffer(i + 5).Price = Paise(Offers(i).Key) : rec.RecordBuffer(i + 5).Quantity = Offers(i).Value
            rec.RecordBuffer(i + 5).NumberOfOrders = If(Offers(i).Value > 0, 1, 0) : rec.RecordBuffer(i + 5).BbBuySellFlag = 2
            rec.TBidQ += Bids(i).Value : rec.TOffQ += Offers(i).Value
        Next
        rec.TimeStamp = Time
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        Return Functions.MyFunc.BuildByteArr(Nothing, rec)
    End Function

    Public Function OpenInterest() As Byte()
        Dim rec As MCastTransmit.CashNSE_Trans.FnoNSE_OI
        rec.MsgHeader.MsgCd = Custom.MessageCodes.OI_ScripChangeResponse
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW(Exch) : rec.ExchType = AscW(ExchType) : rec.Token = Token
        rec.OpenInterest = OI : rec.DayHiOI = HiOI : rec.DayLoOI = LoOI : rec.PreviousOI = PrevOI
        Return Functions.MyFunc.BuildByteArr(Nothing, rec)
    End Function

    ''' <summary>Indices: the index value and close in hundredths.</summary>
    Public Function IndexValue() As Byte()
        Dim rec As Custom.Indices_Heap
        rec.MsgHeader.MsgCd = Custom.MessageCodes.Indices
        rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
        rec.Exch = AscW(Exch) : rec.ExchType = AscW(ExchType)
        rec.Indices.IndexID = CByte(IndexID) : rec.Indices.Time = Time
        rec.Indices.IndexValue = CUInt(LastRate * 100) : rec.Indices.ClosingIndex = CUInt(PClose * 100)
        Return Functions.MyFunc.BuildByteArr(Nothing, rec)
    End Function
End Class

Public Class Market
    Private ReadOnly m_Dir As String
    Private ReadOnly m_Rows As New List(Of String())
    Public ReadOnly Quotes As New Dictionary(Of String, Quote)
    ''' <summary>Names and series of the scrip master, by exchange, type and code.</summary>
    Public ReadOnly Scrips As New Dictionary(Of String, String())
    Public Event Ticked(ByVal changed As List(Of Quote))

    Public Sub New(ByVal dir As String)
        m_Dir = dir
        ' Started before the web stand-in, this one waits until it has filled the folder with its scrip master and prices.
        While New String() {"scrips.csv", "prices.csv"}.Any(Function(n) Not File.Exists(Path.Combine(dir, n)) OrElse New FileInfo(Path.Combine(dir, n)).Length = 0)
            Threading.Thread.Sleep(100)
        End While
        For Each v As String() In ReadCsv("scrips.csv")
            Scrips(v(0) & v(1) & v(2)) = v
        Next
        Dim prices As New Dictionary(Of String, String())
        For Each v As String() In ReadCsv("prices.csv")
            prices(v(0) & v(1) & v(2)) = v
        Next
        For Each v As String() In ReadCsv("ticks.csv")
            m_Rows.Add(v)
            Dim q As Quote = Nothing
            If Quotes.TryGetValue(v(1) & v(2) & v(3), q) Then Continue For
            q = New Quote With {.Exch = v(1)(0), .ExchType = v(2)(0), .Token = CUInt(v(3)), .IndexID = If(Cell(v, 9) = "", -1, CInt(v(9)))}
            Dim p() As String = Nothing
            If prices.TryGetValue(q.Key, p) Then
                q.LastRate = Num(p(3)) : q.High = Num(Cell(p, 4)) : q.Low = Num(Cell(p, 5)) : q.PClose = Num(Cell(p, 6))
            Else
                q.LastRate = Num(v(4)) : q.PClose = q.LastRate
            End If
            Quotes(q.Key) = q
        Next
        ' A scrip with no ticks is quoted from its row of prices.csv.
        For Each p As String() In prices.Values.Where(Function(x) Not Quotes.ContainsKey(x(0) & x(1) & x(2)))
            Quotes(p(0) & p(1) & p(2)) = New Quote With {.Exch = p(0)(0), .ExchType = p(1)(0), .Token = CUInt(p(2)), .LastRate = Num(p(3)), .High = Num(Cell(p, 4)), .Low = Num(Cell(p, 5)), .PClose = Num(Cell(p, 6))}
        Next
    End Sub

    ''' <summary>The market analyser's lists of one segment from the quotes played so far (none
    ''' quoted from prices.csv alone), twenty scrips at most each: top traded (75, by total
    ''' quantity), gainers (77) and losers (79, by per cent change against the close). A list with
    ''' no scrip in it is not sent. To Client's links (older) in its layouts, rates in paise: a 16-byte top traded record (MarketAnalyzerResponce1: Exch,
    ''' ExchType, Token, QtyOrValue) for each scrip, and gainers or losers in one 132-byte record of ten
    ''' slots (MarketAnalyzerResponce2: NoOfRecords, then Token, Change and PreviousClose).</summary>
    Public Function Analyser(ByVal exch As Char, ByVal exchType As Char, Optional ByVal older As Boolean = False) As List(Of Byte())
        Dim msgs As New List(Of Byte())
        SyncLock Quotes
            Dim qs As List(Of Quote) = Quotes.Values.Where(Function(q) q.IndexID < 0 AndAlso q.Exch = exch AndAlso q.ExchType = exchType AndAlso q.PClose > 0 AndAlso m_Rows.Exists(Function(v) v(1) & v(2) & v(3) = q.Key)).ToList
            Dim top As List(Of Quote) = qs.Where(Function(q) q.TotalQty > 0).OrderByDescending(Function(q) q.TotalQty).Take(20).ToList
            If older Then
                For Each q As Quote In top
                    Dim ms As New MemoryStream, w As New BinaryWriter(ms)
                    w.Write(CShort(16)) : w.Write(CUShort(Custom.MessageCodes.TopTraded_Bcast)) : w.Write(CByte(AscW(exch))) : w.Write(CByte(AscW(exchType))) : w.Write(CShort(0))
                    w.Write(q.Token) : w.Write(CUInt(q.TotalQty))
                    msgs.Add(ms.ToArray)
                Next
            ElseIf top.Count > 0 Then
                Dim rec As Custom.MarketAnalyzerResponce1
                rec.MsgHeader.MsgCd = Custom.MessageCodes.TopTraded_Bcast
                rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
                rec.Exch = AscW(exch) : rec.ExchType = AscW(exchType) : rec.NoOfRecords = CShort(top.Count)
                ReDim rec.Data(19)
                For i As Integer = 0 To top.Count - 1
                    rec.Data(i).Token = top(i).Token : rec.Data(i).LastTradedPrice = CUInt(top(i).Paise(top(i).LastRate)) : rec.Data(i).QtyOrValue = CUInt(top(i).TotalQty)
                Next
                msgs.Add(Functions.MyFunc.BuildByteArr(Nothing, rec))
            End If
            For Each gain As Boolean In {True, False}
                Dim l As List(Of Quote) = qs.Where(Function(q) If(gain, q.LastRate > q.PClose, q.LastRate < q.PClose)).OrderByDescending(Function(q) Math.Abs((q.LastRate - q.PClose) / q.PClose)).Take(If(older, 10, 20)).ToList
                If l.Count = 0 Then Continue For
                If older Then
                    Dim r(131) As Byte
                    BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0) : BitConverter.GetBytes(CUShort(If(gain, Custom.MessageCodes.TopGainer_Bcast, Custom.MessageCodes.TopLoser_Bcast))).CopyTo(r, 2)
                    BitConverter.GetBytes(CShort(l.Count)).CopyTo(r, 4)
                    For i As Integer = 0 To l.Count - 1
                        BitConverter.GetBytes(l(i).Token).CopyTo(r, 8 + i * 12) : BitConverter.GetBytes(CInt((l(i).LastRate - l(i).PClose) * 100)).CopyTo(r, 12 + i * 12)
                        BitConverter.GetBytes(CUInt(l(i).PClose * 100)).CopyTo(r, 16 + i * 12)
                    Next
                    msgs.Add(r)
                    Continue For
                End If
                Dim rec As Custom.MarketAnalyzerResponce2
                rec.MsgHeader.MsgCd = If(gain, Custom.MessageCodes.TopGainer_Bcast, Custom.MessageCodes.TopLoser_Bcast)
                rec.MsgHeader.MsgLen = Marshal.SizeOf(rec)
                rec.Exch = AscW(exch) : rec.ExchType = AscW(exchType) : rec.NoOfRecords = CShort(l.Count)
                ReDim rec.Data(19)
                For i As Integer = 0 To l.Count - 1
                    rec.Data(i).Token = l(i).Token : rec.Data(i).Change = l(i).Paise(l(i).LastRate - l(i).PClose)
                    rec.Data(i).PreviousClose = CUInt(l(i).Paise(l(i).PClose)) : rec.Data(i).CurrentRate = CUInt(l(i).Paise(l(i).LastRate))
                Next
                msgs.Add(Functions.MyFunc.BuildByteArr(Nothing, rec))
            Next
        End SyncLock
        Return msgs
    End Function

    ''' <summary>Plays the rows one time-step per interval, over and over.</summary>
    Public Sub Play(ByVal interval As Integer)
        Dim i As Integer = 0
        While m_Rows.Count > 0
            Dim changed As New List(Of Quote), time As String = m_Rows(i)(0)
            SyncLock Quotes
                While i < m_Rows.Count AndAlso m_Rows(i)(0) = time
                    changed.Add(Apply(m_Rows(i)))
                    i += 1
                End While
            End SyncLock
            If i >= m_Rows.Count Then i = 0
            WritePrices(changed)
            RaiseEvent Ticked(changed)
            Threading.Thread.Sleep(interval)
        End While
    End Sub

    Private Function Apply(ByVal v() As String) As Quote
        Dim q As Quote = Quotes(v(1) & v(2) & v(3))
        q.Time = CUShort(Math.Max(0, (TimeSpan.Parse(v(0), CultureInfo.InvariantCulture) - TimeSpan.FromHours(6)).TotalSeconds))
        q.LastRate = Num(v(4)) : q.LastQty = Num(Cell(v, 5))
        If q.Open = 0 Then q.Open = q.LastRate
        q.High = Math.Max(q.High, q.LastRate)
        q.Low = If(q.Low = 0, q.LastRate, Math.Min(q.Low, q.LastRate))
        q.TotalQty += q.LastQty : q.Value += q.LastQty * q.LastRate
        q.Bids = Depth(Cell(v, 6)) : q.Offers = Depth(Cell(v, 7))
        If Cell(v, 8) <> "" Then
            If q.PrevOI = 0 Then q.PrevOI = CUInt(v(8)) : q.LoOI = q.PrevOI
            q.OI = CUInt(v(8)) : q.HiOI = Math.Max(q.HiOI, q.OI) : q.LoOI = Math.Min(q.LoOI, q.OI)
        End If
        Return q
    End Function

    Private Shared Function Depth(ByVal text As String) As KeyValuePair(Of Decimal, Long)()
        Dim d(4) As KeyValuePair(Of Decimal, Long)
        Dim p() As String = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        For i As Integer = 0 To Math.Min(4, p.Length - 1)
            d(i) = New KeyValuePair(Of Decimal, Long)(Num(p(i).Split(":"c)(0)), CLng(p(i).Split(":"c)(1)))
        Next
        Return d
    End Function

    ''' <summary>Sets LastRate of the changed scrips in prices.csv (written aside, then moved in).</summary>
    Private Sub WritePrices(ByVal changed As List(Of Quote))
        Try
            Dim f As String = Path.Combine(m_Dir, "prices.csv")
            If Not File.Exists(f) Then Return
            Dim lines() As String = File.ReadAllLines(f)
            For i As Integer = 1 To lines.Length - 1
                Dim v() As String = lines(i).Split(","c)
                Dim q As Quote = changed.Find(Function(c) v.Length > 3 AndAlso c.Key = v(0) & v(1) & v(2))
                If q Is Nothing Then Continue For
                v(3) = q.LastRate.ToString(CultureInfo.InvariantCulture)
                lines(i) = String.Join(",", v)
            Next
            File.WriteAllLines(f & ".feed", lines)
            File.Replace(f & ".feed", f, Nothing)
        Catch ex As Exception
            Program.Log("prices.csv not written: " & ex.Message)
        End Try
    End Sub

    Private Function ReadCsv(ByVal name As String) As List(Of String())
        Dim rows As New List(Of String())
        Dim f As String = Path.Combine(m_Dir, name)
        If Not File.Exists(f) Then Return rows
        For Each l As String In File.ReadAllLines(f).Skip(1)
            If l.Trim <> "" Then rows.Add(l.Split(","c))
        Next
        Return rows
    End Function

    Private Shared Function Cell(ByVal v() As String, ByVal i As Integer) As String
        Return If(i < v.Length, v(i).Trim, "")
    End Function

    Private Shared Function Num(ByVal s As String) As Decimal
        Return If(s = "", 0D, Decimal.Parse(s, CultureInfo.InvariantCulture))
    End Function
End Class

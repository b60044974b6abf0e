' Stands in for the broker's chart and tick-history web methods: the day's ticks of a scrip
' (TickDataNew of TradeStationMain, TickDataRequest of Client, GetHistoricalTickData of TradeStationMain's tick view) from the
' feed's DATA/ticks.csv, its rows dated today, and the daily bars of a scrip (EODRequest of Client) from
' DATA/eod.csv (Date,Exch,ExchType,ScripCode,Open,High,Low,Close,Qty), its dates moved on by whole
' weeks so that its last day is in the week before today. Binary replies are a MSG_HEADER2 (Int32
' length, UInt16 code, Int16 count) and the terminals' Tick_Data (40 bytes, Pack 2) or EODResponse
' (40 bytes) records. TickDataNew and TickDataRequest answer the ticks up to now.
Imports System.Globalization
Imports System.Xml

Public Class ChartApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property

    ''' <summary>Answers a chart method, or returns Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        Dim p As List(Of String) = op.Elements.Select(Function(e) e.Value).ToList
        Select Case name
            Case "TickDataNew", "TickDataRequest"
                ' RequestTickData: MSG_HEADER (4), ScripCode (UInt32), Exch, ExchType
                Dim req() As Byte = Convert.FromBase64String(p(0))
                Dim ex As String = ChrW(req(8)), ty As String = ChrW(req(9))
                Dim recs As New List(Of Byte())
                Dim total As Decimal = 0, value As Decimal = 0, high As Decimal = 0, low As Decimal = 0
                Dim code As UInteger = BitConverter.ToUInt32(req, 4)
                Dim played As List(Of KeyValuePair(Of Date, Decimal())) = Ticks(ex, ty, code)
                ' Client asks an NSE index by its exchange token (NIFTY 20000); ticks.csv plays it as TradeStationMain names it, 9999 before it
                If played.Count = 0 AndAlso name = "TickDataRequest" AndAlso ex = "N" AndAlso Csv("ticks.csv").Any(Function(v) v.Length > 9 AndAlso v(3) = "9999" & code AndAlso v(9) <> "") Then played = Ticks(ex, ty, CUInt("9999" & code))
                For Each t In played.Where(Function(k) k.Key <= Now)
                    Dim rate As Decimal = t.Value(0), qty As Decimal = t.Value(1)
                    total += qty : value += qty * rate
                    high = Math.Max(high, rate) : low = If(low = 0, rate, Math.Min(low, rate))
                    Dim r(39) As Byte
                    BitConverter.GetBytes(BitConverter.ToUInt32(req, 4)).CopyTo(r, 0)
                    BitConverter.GetBytes(t.Key.ToOADate).CopyTo(r, 4)
                    BitConverter.GetBytes(Scaled(ex, ty, rate)).CopyTo(r, 12)
                    BitConverter.GetBytes(CUInt(qty)).CopyTo(r, 16)
                    BitConverter.GetBytes(CUInt((t.Key - New Date(1980, 1, 1)).TotalSeconds)).CopyTo(r, 20)
                    BitConverter.GetBytes(CUInt(total)).CopyTo(r, 24)
                    BitConverter.GetBytes(Scaled(ex, ty, If(total = 0, rate, value / total))).CopyTo(r, 28)
                    BitConverter.GetBytes(Scaled(ex, ty, high)).CopyTo(r, 32)
                    BitConverter.GetBytes(Scaled(ex, ty, low)).CopyTo(r, 36)
                    recs.Add(r)
                Next
                Return Records(29, recs)
            Case "GetHistoricalTickData"
                ' p_sExch, p_sExchType, p_sScripCode, p_FromDate, p_Todate: the ticks from the day asked for
                ' up to the time asked for (TradeStationMain asks up to now)
                Dim from As Date = XmlConvert.ToDateTime(p(3), XmlDateTimeSerializationMode.Local).Date
                Dim upTo As Date = XmlConvert.ToDateTime(p(4), XmlDateTimeSerializationMode.Local)
                Dim t As New DataTable("Table")
                For Each c As String In "Time,LastRate,TotalQty,LastQty".Split(","c)
                    t.Columns.Add(c)
                Next
                Dim total As Decimal = 0
                For Each k In Ticks(p(0), p(1), CUInt(p(2)))
                    total += k.Value(1)
                    If k.Key.Date >= from AndAlso k.Key <= upTo Then t.Rows.Add(k.Key.ToString("yyyy-MM-dd HH:mm:ss"), k.Value(0).ToString(CultureInfo.InvariantCulture), total.ToString(CultureInfo.InvariantCulture), k.Value(1).ToString(CultureInfo.InvariantCulture))
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
            Case "EODRequest"
                ' RequestEOD: MSG_HEADER (4), ScripCode (UInt32), DayFrom and DayTo (OLE dates at 8 and 16), Exch at 24
                Dim req() As Byte = Convert.FromBase64String(p(0))
                Dim code As UInteger = BitConverter.ToUInt32(req, 4), ex As String = ChrW(req(24))
                Dim from As Date = Date.FromOADate(BitConverter.ToDouble(req, 8)).Date, upTo As Date = Date.FromOADate(BitConverter.ToDouble(req, 16)).Date
                Dim rows As List(Of String()) = Csv("eod.csv").Where(Function(v) v(1) = ex AndAlso CUInt(v(3)) = code).ToList
                Dim shift As Integer = 0
                If rows.Count > 0 Then
                    Dim last As Date = rows.Max(Function(v) Date.ParseExact(v(0), "yyyy-MM-dd", CultureInfo.InvariantCulture))
                    shift = CInt(Math.Floor((Today.AddDays(-1) - last).TotalDays / 7)) * 7
                End If
                Dim recs As New List(Of Byte())
                For Each v As String() In rows
                    Dim day As Date = Date.ParseExact(v(0), "yyyy-MM-dd", CultureInfo.InvariantCulture).AddDays(shift)
                    If day < from OrElse day > upTo Then Continue For
                    ' Token, padding, TradeDt at 8, then Open, Close, High, Low (paise) and Qty
                    Dim r(39) As Byte, at As Integer = 16
                    BitConverter.GetBytes(code).CopyTo(r, 0)
                    BitConverter.GetBytes(day.ToOADate).CopyTo(r, 8)
                    For Each c As Integer In {4, 7, 5, 6}
                        BitConverter.GetBytes(Scaled(v(1), v(2), Num(v(c)))).CopyTo(r, at) : at += 4
                    Next
                    BitConverter.GetBytes(CUInt(Num(v(8)))).CopyTo(r, 32)
                    recs.Add(r)
                Next
                Return Records(69, recs)
        End Select
        Return Nothing
    End Function

    ''' <summary>The scrip's rows of ticks.csv in file order: today at the row's Time, with rate and quantity.</summary>
    Private Shared Function Ticks(ByVal exch As String, ByVal exchType As String, ByVal code As UInteger) As List(Of KeyValuePair(Of Date, Decimal()))
        Dim list As New List(Of KeyValuePair(Of Date, Decimal()))
        For Each v As String() In Csv("ticks.csv")
            If v.Length < 6 OrElse v(1) <> exch OrElse v(2) <> exchType OrElse CUInt(v(3)) <> code Then Continue For
            list.Add(New KeyValuePair(Of Date, Decimal())(Today.Add(TimeSpan.Parse(v(0), CultureInfo.InvariantCulture)), {Num(v(4)), Num(v(5))}))
        Next
        Return list
    End Function

    Private Shared Function Csv(ByVal name As String) As List(Of String())
        Dim f As String = Path.Combine(D.DataDir, name)
        If Not File.Exists(f) Then Return New List(Of String())
        Return File.ReadAllLines(f).Skip(1).Where(Function(l) l.Trim <> "").Select(Function(l) l.Split(","c)).ToList
    End Function

    Private Shared Function Num(ByVal s As String) As Decimal
        Return If(s = "", 0D, Decimal.Parse(s, CultureInfo.InvariantCulture))
    End Function

    ''' <summary>Rates as integers: hundredths; currency 10^7 on NSE, 10^4 elsewhere.</summary>
    Private Shared Function Scaled(ByVal exch As String, ByVal exchType As String, ByVal rate As Decimal) As UInteger
        Return CUInt(Math.Round(rate * If(exchType = "U", If(exch = "N", 10000000D, 10000D), 100D)))
    End Function

    Private Shared Function Records(ByVal code As UShort, ByVal recs As List(Of Byte())) As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(8 + recs.Count * 40) : w.Write(code) : w.Write(CShort(recs.Count))
        For Each r As Byte() In recs
            w.Write(r)
        Next
        Return ms.ToArray
    End Function
End Class

' Stands in for the broker's back office behind its web services: the user master (logins,
' passwords, PINs, OTPs), the scrip master and the six .gz masters of the download site, the
' order book, the trade book, holdings, positions and margins. Everything lives in CSV files of
' the data folder, so another process (the TCP feed stand-in) can read orders.csv / trades.csv
' and change prices.csv; orders are filled against the last price of prices.csv.
Imports System.IO.Compression
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography

''' <summary>
''' Loads the user, scrip, holding, warning, index, PIN and login tables from the data folder when
''' constructed, copying the shipped files into a new folder first. It then moves derivative
''' expiries forward so that none lies before today, and only after that writes the gzip scrip
''' masters, so the masters carry the moved dates. Sign-in helpers check passwords, in-memory OTPs
''' that expire after five minutes, TOTP codes and PINs, and keep one session token per login id.
''' PlaceOrder validates and records an order and then calls MatchOrders, which fills each pending
''' order whole at the last price; prices.csv is reloaded only when its write time changes.
''' PlaceOrder, MatchOrders and ConvertPosition hold Lock while they change the books and save them
''' afterwards, while Margin, Positions and HeldQty recompute their figures from the trades and
''' orders on each call.
''' </summary>
Public Class Store
    Public ReadOnly DataDir As String
    Public Users As DataTable
    Public Scrips As DataTable
    Public Holdings As DataTable
    Public Warnings As DataTable ' order warnings per scrip (warnings.csv)
    Public Indices As DataTable ' the exchanges' indices by the id the feed plays them under (indices.csv)
    Public Orders As DataTable   ' the terminal's "Order" schema (XMLHandler.getOrderHistoryDs)
    Public Trades As DataTable   ' the terminal's "Trade" schema (XMLHandler.getTradesEquityDS)
    Public ReadOnly History As DataTable = OrderTable() ' each state an order went through, oldest first
    Public Pins As DataTable
    Private Logins As DataTable ' each user's latest login and the one before it (logins.csv)
    Private Prices As New Dictionary(Of String, Decimal)
    Private PriceRows As New Dictionary(Of String, DataRow)
    Private m_PricesStamp As Date
    Private ReadOnly m_Otp As New Dictionary(Of String, KeyValuePair(Of String, Date))
    Private ReadOnly m_Sessions As New Dictionary(Of String, String)  ' client -> token
    Private m_NextBrokerId As Integer = 1
    Private ReadOnly m_Rnd As New Random
    Public ReadOnly Lock As New Object

    Public Sub New(ByVal dataDir As String)
        Me.DataDir = dataDir
        Directory.CreateDirectory(dataDir)
        ' A new data folder gets the shipped files.
        Dim shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        If Directory.Exists(shipped) Then
            For Each f As String In Directory.GetFiles(shipped)
                Dim target As String = Path.Combine(dataDir, Path.GetFileName(f))
                If Not File.Exists(target) Then File.Copy(f, target)
            Next
        End If
        Users = ReadCsv("users.csv", Nothing)
        Scrips = ReadCsv("scrips.csv", Nothing)
        MoveExpiries()
        Holdings = ReadCsv("holdings.csv", Nothing)
        Warnings = ReadCsv("warnings.csv", New DataTable("Warnings"))
        If Warnings.Columns.Count = 0 Then Warnings.Columns.Add("Exch") : Warnings.Columns.Add("ExchType") : Warnings.Columns.Add("ScripCode") : Warnings.Columns.Add("Message")
        Indices = ReadCsv("indices.csv", Nothing)
        Pins = ReadCsv("pins.csv", New DataTable("Pins"))
        If Pins.Columns.Count = 0 Then Pins.Columns.Add("LoginId") : Pins.Columns.Add("Pin")
        Logins = ReadCsv("logins.csv", New DataTable("Logins"))
        If Logins.Columns.Count = 0 Then Logins.Columns.Add("LoginId") : Logins.Columns.Add("LastLogin") : Logins.Columns.Add("PreviousLogin")
        Orders = ReadCsv("orders.csv", OrderTable())
        Trades = ReadCsv("trades.csv", TradeTable())
        For Each r As DataRow In Orders.Rows
            m_NextBrokerId = Math.Max(m_NextBrokerId, CInt(r("BrokerOrderId")) + 1)
        Next
        LoadPrices()
        WriteMasters()
    End Sub

#Region "files"
    Private Function ReadCsv(ByVal name As String, ByVal schema As DataTable) As DataTable
        Dim dt As DataTable = If(schema, New DataTable(Path.GetFileNameWithoutExtension(name)))
        Dim file As String = Path.Combine(DataDir, name)
        If Not IO.File.Exists(file) Then Return dt
        Dim lines() As String = IO.File.ReadAllLines(file)
        If lines.Length = 0 Then Return dt
        Dim head() As String = lines(0).Split(","c)
        For Each h As String In head
            If Not dt.Columns.Contains(h) Then dt.Columns.Add(h)
        Next
        For i As Integer = 1 To lines.Length - 1
            If lines(i).Trim = "" Then Continue For
            Dim v() As String = lines(i).Split(","c)
            Dim r As DataRow = dt.NewRow
            For c As Integer = 0 To Math.Min(head.Length, v.Length) - 1
                If v(c) <> "" Then r(head(c)) = v(c)
            Next
            dt.Rows.Add(r)
        Next
        Return dt
    End Function

    ''' <summary>The derivatives' expiries (seconds since 1980) and the dates in their names, moved on
    ''' by the fewest whole months that leave none before today, each to its weekday as many weeks
    ''' before its month's end (a last Thursday stays one), as the calendar goes.</summary>
    Private Sub MoveExpiries()
        Dim day As Func(Of DataRow, Date) = Function(r) New Date(1980, 1, 1).AddSeconds(CLng(r("Expiry")))
        Dim rows As List(Of DataRow) = Scrips.Rows.Cast(Of DataRow).Where(Function(r) CLng(r("Expiry")) > 0).ToList
        If rows.Count = 0 Then Return
        Dim first As Date = rows.Min(day)
        Dim months As Integer = (Today.Year - first.Year) * 12 + Today.Month - first.Month
        If rows.Any(Function(r) MovedOn(day(r), months) < Today) Then months += 1
        For Each r As DataRow In rows
            Dim was As Date = day(r), moved As Date = MovedOn(was, months)
            r("Expiry") = CLng((moved - New Date(1980, 1, 1)).TotalSeconds).ToString
            Dim a As String = was.ToString("dd MMM yyyy", Globalization.CultureInfo.InvariantCulture), b As String = moved.ToString("dd MMM yyyy", Globalization.CultureInfo.InvariantCulture)
            r("Name") = CStr(r("Name")).Replace(a, b) : r("FullName") = CStr(r("FullName")).Replace(a.ToUpper, b.ToUpper)
        Next
    End Sub

    Private Shared Function MovedOn(ByVal d As Date, ByVal months As Integer) As Date
        Dim last As Func(Of Date, Date) = Function(m)
                                              Dim e As New Date(m.Year, m.Month, Date.DaysInMonth(m.Year, m.Month))
                                              Return e.AddDays(-((e.DayOfWeek - d.DayOfWeek + 7) Mod 7))
                                          End Function
        Return last(d.AddMonths(months)).AddDays(-7 * ((last(d) - d).Days \ 7))
    End Function

    Public Sub WriteCsv(ByVal name As String, ByVal dt As DataTable)
        Dim sb As New StringBuilder
        sb.AppendLine(String.Join(",", dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        For Each r As DataRow In dt.Rows
            sb.AppendLine(String.Join(",", r.ItemArray.Select(Function(o) CsvValue(o))))
        Next
        Dim tmp As String = Path.Combine(DataDir, name & ".tmp")
        IO.File.WriteAllText(tmp, sb.ToString)
        If IO.File.Exists(Path.Combine(DataDir, name)) Then IO.File.Delete(Path.Combine(DataDir, name))
        IO.File.Move(tmp, Path.Combine(DataDir, name))
    End Sub

    Private Shared Function CsvValue(ByVal o As Object) As String
        If o Is DBNull.Value Then Return ""
        If TypeOf o Is Date Then Return CDate(o).ToString("yyyy-MM-ddTHH:mm:ss")
        If TypeOf o Is Decimal Then Return CDec(o).ToString(Globalization.CultureInfo.InvariantCulture)
        Return CStr(o).Replace(",", " ")
    End Function

    Public Sub SaveBooks()
        WriteCsv("orders.csv", Orders)
        WriteCsv("trades.csv", Trades)
    End Sub

    Public Shared Function OrderTable() As DataTable
        Dim t As New DataTable("Order")
        For Each c As String In ("ClientCode,OrderRequesterCode,LocalOrderId:I,LocalOrderTime:T,BrokerOrderId:I,BrokerOrderTime:T,RequestType,Exch,ExchType,ScripCode:I,ScripName,BuySell,Qty:I,DisclosedQty:I,Rate:D,AtMarket,WithSL,SLTriggerRate:D,SLTriggered,TradedQty:I,PendingQty:I,OldOrderQty:I,ExchOrderId,ExchOrderTime:I,Status,Reason,AfterHours,AHProcess,PropriteryOrd,TerminalId:I,OrderFor,OldOrderStatus,OldRate:D,OldPendingQty:I,OldDisclosedQty:I,OldWithSL,OldSLTriggerRate:D,OldBrokerOrderId:I,OldOrderFor,UniqueOrderID,OrderValidity:I,OrderValidityUpTo,OldOrderValidity:I,OldOrderValidityUpTo:T,ImgFlag,SMOSLLimitRate:D,SMOProfitRate:D,SMOSLTriggerRate:D,SMOTrailingSL:D,OldSMOSLLimitRate:D,OldSMOProfitRate:D,OldSMOSLTriggerRate:D,OldSMOTrailingSL:D,UniqueKey,MTFFlag").Split(","c)
            Dim p() As String = c.Split(":"c)
            Dim ty As Type = GetType(String)
            If p.Length > 1 Then ty = If(p(1) = "I", GetType(Integer), If(p(1) = "D", GetType(Decimal), GetType(Date)))
            t.Columns.Add(p(0), ty)
        Next
        Return t
    End Function

    ''' <summary>An order's pending quantity as the books answer it: a cancelled or refused one keeps its untraded quantity.</summary>
    Public Shared Function PendingAsAnswered(ByVal o As DataRow) As Integer
        Dim st As String = CStr(o("Status"))
        Return If(st = "Cancelled" OrElse st.StartsWith("Rejected"), CInt(o("Qty")) - CInt(o("TradedQty")), CInt(o("PendingQty")))
    End Function

    Public Shared Function TradeTable() As DataTable
        Dim t As New DataTable("Trade")
        For Each c As String In "ClientCode,Exch,ExchType,ScripCode,ScripName,BuySell,Qty,Rate,OrgQty,PendingQty,ExchangeOrderID,ExchangeTradeID,ExchangeTradeTime,TradeType,delvIntra,Multiplier,UniqueKey,MTFFlag".Split(","c)
            t.Columns.Add(c, GetType(String))
        Next
        Return t
    End Function
#End Region

#Region "users and sessions"
    Public Function FindUser(ByVal loginId As String) As DataRow
        If loginId Is Nothing Then Return Nothing
        Dim id As String = loginId.Trim.ToUpper
        For Each r As DataRow In Users.Rows
            If CStr(r("LoginId")).ToUpper = id OrElse CStr(r("Email")).ToUpper = id OrElse CStr(r("Mobile")) = id Then Return r
        Next
        Return Nothing
    End Function

    Public Function CheckPassword(ByVal loginId As String, ByVal password As String) As DataRow
        Dim u As DataRow = FindUser(loginId)
        If u IsNot Nothing AndAlso CStr(u("Password")) = password Then Return u
        Return Nothing
    End Function

    ''' <summary>Makes a one-time code, valid five minutes; it goes to the log instead of an SMS.</summary>
    Public Function NewOtp(ByVal u As DataRow) As String
        Dim code As String = m_Rnd.Next(0, 1000000).ToString("000000")
        SyncLock Lock
            m_Otp(CStr(u("LoginId"))) = New KeyValuePair(Of String, Date)(code, Now.AddMinutes(5))
        End SyncLock
        Program.Log("OTP for " & CStr(u("LoginId")) & " (mobile " & CStr(u("Mobile")) & "): " & code)
        Return code
    End Function

    Public Function CheckOtp(ByVal u As DataRow, ByVal otp As String, Optional ByVal consume As Boolean = True) As Boolean
        SyncLock Lock
            Dim k As String = CStr(u("LoginId"))
            If Not m_Otp.ContainsKey(k) Then Return False
            Dim v = m_Otp(k)
            If v.Value < Now OrElse v.Key <> (If(otp, "")).Trim Then Return False
            If consume Then m_Otp.Remove(k)
            Return True
        End SyncLock
    End Function

    ''' <summary>RFC 6238 code (30 s, 6 digits, SHA1) of the user's base32 secret, one step either side.</summary>
    Public Function CheckTotp(ByVal u As DataRow, ByVal otp As String) As Boolean
        Dim secret As String = If(u("TOTPSecret") Is DBNull.Value, "", CStr(u("TOTPSecret")))
        If secret = "" Then Return False
        Dim step0 As Long = CLng(Math.Floor((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds / 30))
        For d As Integer = -1 To 1
            If Totp(secret, step0 + d) = (If(otp, "")).Trim Then Return True
        Next
        Return False
    End Function

    Public Shared Function Totp(ByVal base32 As String, ByVal counter As Long) As String
        Dim alphabet As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ234567"
        Dim bits As New List(Of Byte), buffer As Integer = 0, n As Integer = 0
        For Each ch As Char In base32.ToUpper.TrimEnd("="c)
            buffer = (buffer << 5) Or alphabet.IndexOf(ch) : n += 5
            If n >= 8 Then bits.Add(CByte((buffer >> (n - 8)) And &HFF)) : n -= 8
        Next
        Dim msg(7) As Byte
        For i As Integer = 7 To 0 Step -1
            msg(i) = CByte(counter And &HFF) : counter >>= 8
        Next
        Dim h() As Byte = New HMACSHA1(bits.ToArray).ComputeHash(msg)
        Dim o As Integer = h(19) And &HF
        Dim bin As Integer = ((h(o) And &H7F) << 24) Or (CInt(h(o + 1)) << 16) Or (CInt(h(o + 2)) << 8) Or h(o + 3)
        Return (bin Mod 1000000).ToString("000000")
    End Function

    Public Function GetPin(ByVal loginId As String) As String
        For Each r As DataRow In Pins.Rows
            If CStr(r("LoginId")) = loginId Then Return CStr(r("Pin"))
        Next
        Return ""
    End Function

    Public Sub SetPin(ByVal loginId As String, ByVal pin As String)
        SyncLock Lock
            For Each r As DataRow In Pins.Rows
                If CStr(r("LoginId")) = loginId Then r("Pin") = pin : WriteCsv("pins.csv", Pins) : Return
            Next
            Pins.Rows.Add(loginId, pin)
            WriteCsv("pins.csv", Pins)
        End SyncLock
    End Sub

    ''' <summary>A new login of the user (his first check passed): his latest login becomes the one before.</summary>
    Public Sub NoteLogin(ByVal loginId As String)
        SyncLock Lock
            Dim r As DataRow = Logins.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CStr(x("LoginId")) = loginId)
            If r Is Nothing Then r = Logins.Rows.Add(loginId)
            r("PreviousLogin") = r("LastLogin") : r("LastLogin") = Now.ToString("yyyy-MM-ddTHH:mm:ss")
            WriteCsv("logins.csv", Logins)
        End SyncLock
    End Sub

    ''' <summary>The user's login before the one he is in, or 1 Jan 1980 when he had none.</summary>
    Public Function LastLogin(ByVal loginId As String) As Date
        SyncLock Lock
            For Each r As DataRow In Logins.Rows
                If CStr(r("LoginId")) = loginId AndAlso r("PreviousLogin") IsNot DBNull.Value Then Return Date.Parse(CStr(r("PreviousLogin")), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AssumeLocal)
            Next
        End SyncLock
        Return New Date(1980, 1, 1)
    End Function

    ''' <summary>Opens a session after a passed check and returns its token (the 5paisacookie value).</summary>
    Public Function OpenSession(ByVal u As DataRow) As String
        Dim token As String = Guid.NewGuid.ToString("N")
        SyncLock Lock
            ' the last letter names the broker's trade host (A or B) the session is kept on, in turn
            token &= If(m_Sessions.Count Mod 2 = 0, "A", "B")
            m_Sessions(CStr(u("LoginId"))) = token
        End SyncLock
        Program.Log("session opened for " & CStr(u("LoginId")))
        Return token
    End Function

    ''' <summary>The terminal's session cookie is set for the broker's domain and never reaches
    ''' 127.0.0.1, so a session is known by the client code (or the token when one comes).</summary>
    Public Function HasSession(ByVal loginId As String) As Boolean
        If loginId Is Nothing Then Return False
        SyncLock Lock
            Dim u As DataRow = FindUser(loginId)
            If u IsNot Nothing AndAlso m_Sessions.ContainsKey(CStr(u("LoginId"))) Then Return True
            ' a dealer's or manager's session covers the clients mapped to him
            For Each k As String In m_Sessions.Keys
                Dim m As DataRow = FindUser(k)
                If m IsNot Nothing AndAlso CInt(m("ClientType")) > 1 AndAlso u IsNot Nothing AndAlso CStr(u("Manager")) = CStr(m("LoginId")) Then Return True
                If m IsNot Nothing AndAlso CInt(m("ClientType")) > 1 AndAlso u IsNot Nothing AndAlso CStr(m("Manager")) <> "" AndAlso CStr(u("Manager")) = CStr(m("Manager")) Then Return True
            Next
            Return False
        End SyncLock
    End Function

    Public Sub CloseSession(ByVal loginId As String)
        SyncLock Lock
            m_Sessions.Remove(loginId)
        End SyncLock
    End Sub

    ''' <summary>Clients a dealer or manager looks after (a manager sees every client mapped to him
    ''' or to his dealers); a client sees himself.</summary>
    Public Function MappedClients(ByVal code As String) As List(Of String)
        Dim l As New List(Of String)
        Dim u As DataRow = FindUser(code)
        If u Is Nothing Then Return l
        If CInt(u("ClientType")) = 1 Then l.Add(CStr(u("LoginId"))) : Return l
        For Each r As DataRow In Users.Rows
            If CInt(r("ClientType")) = 1 AndAlso (CStr(r("Manager")) = CStr(u("LoginId")) OrElse (CStr(u("Manager")) <> "" AndAlso CStr(r("Manager")) = CStr(u("Manager")))) Then l.Add(CStr(r("LoginId")))
        Next
        Return l
    End Function
#End Region

#Region "scrips, prices and masters"
    Public Function FindScrip(ByVal exch As String, ByVal exchType As String, ByVal code As Long) As DataRow
        For Each r As DataRow In Scrips.Rows
            If CStr(r("Exch")) = exch AndAlso CStr(r("ExchType")) = exchType AndAlso CLng(r("ScripCode")) = code Then Return r
        Next
        Return Nothing
    End Function

    Private Sub LoadPrices()
        Dim f As String = Path.Combine(DataDir, "prices.csv")
        If Not File.Exists(f) Then Return
        Dim stamp As Date = File.GetLastWriteTime(f)
        If stamp = m_PricesStamp Then Return
        Dim dt As DataTable = ReadCsv("prices.csv", Nothing)
        Prices.Clear() : PriceRows.Clear()
        For Each r As DataRow In dt.Rows
            Prices(CStr(r("Exch")) & CStr(r("ExchType")) & CStr(r("ScripCode"))) = Decimal.Parse(CStr(r("LastRate")), Globalization.CultureInfo.InvariantCulture)
            PriceRows(CStr(r("Exch")) & CStr(r("ExchType")) & CStr(r("ScripCode"))) = r
        Next
        m_PricesStamp = stamp
    End Sub

    Public Function LastRate(ByVal exch As String, ByVal exchType As String, ByVal code As Long) As Decimal
        SyncLock Lock
            LoadPrices()
            Dim k As String = exch & exchType & code
            Return If(Prices.ContainsKey(k), Prices(k), 0D)
        End SyncLock
    End Function

    ''' <summary>Day's High, Low and Close of prices.csv (the last price where a column is missing).</summary>
    Public Function HighLowClose(ByVal exch As String, ByVal exchType As String, ByVal code As Long) As Decimal()
        Dim lst As Decimal = LastRate(exch, exchType, code)
        Dim v() As Decimal = {lst, lst, lst}
        SyncLock Lock
            Dim r As DataRow = Nothing
            If Not PriceRows.TryGetValue(exch & exchType & code, r) Then Return v
            For i As Integer = 0 To 2
                Dim c As String = {"High", "Low", "Close"}(i)
                If r.Table.Columns.Contains(c) AndAlso r(c) IsNot DBNull.Value Then v(i) = Decimal.Parse(CStr(r(c)), Globalization.CultureInfo.InvariantCulture)
            Next
        End SyncLock
        Return v
    End Function

    ''' <summary>The scrip-master DataSet in the terminal's columns (ScripMaster.xml), in the order the scrip pickers of Client and
    ''' TradeStationMain read them (frmNewScrip: Series before FullName; frmScripView: FullName after MktLot).</summary>
    Public Function MasterTable(ByVal exch As String, ByVal exchType As String) As DataTable
        Dim t As New DataTable("Table")
        For Each c As String In "Exch,ExchType,ScripCode:I,Name,Series,Expiry:L,CpType,StrikeRate:D,TradeforTrade,WireCat,MktLot:I,FullName,TickSize:D,ISIN,Instrument,Units,PriceNumerator:I,PriceDenominator:I,GeneralNumerator:I,GeneralDenumerator:I,Multiplier:I,LastTradingDt:L".Split(","c)
            Dim p() As String = c.Split(":"c)
            Dim ty As Type = GetType(String)
            If p.Length > 1 Then ty = If(p(1) = "I", GetType(Integer), If(p(1) = "L", GetType(Long), GetType(Decimal)))
            t.Columns.Add(p(0), ty)
        Next
        For Each s As DataRow In Scrips.Rows
            If exch IsNot Nothing AndAlso (CStr(s("Exch")) <> exch OrElse CStr(s("ExchType")) <> exchType) Then Continue For
            Dim r As DataRow = t.NewRow
            For Each c As DataColumn In Scrips.Columns
                If t.Columns.Contains(c.ColumnName) AndAlso s(c) IsNot DBNull.Value Then r(c.ColumnName) = Convert.ChangeType(s(c), t.Columns(c.ColumnName).DataType, Globalization.CultureInfo.InvariantCulture)
            Next
            r("TradeforTrade") = "N" : r("WireCat") = "A" : r("Units") = ""
            r("PriceNumerator") = 1 : r("PriceDenominator") = 1 : r("GeneralNumerator") = 1 : r("GeneralDenumerator") = 1
            ' the expiry day in seconds from 1970 (Expiry counts from 1980); 0 where there is none
            r("LastTradingDt") = If(CLng(r("Expiry")) > 0, CLng(r("Expiry")) + 315532800L, 0L)
            ' MCX contracts expire at 23:59:59 of their day, NSE F&O and NSE/BSE currency at 2:30 PM, BSE F&O at its start, in
            ' the masters and the scrip updates alike (TradeStationMain's basket and Client look them up so); MCX's Series is its CpType, as Client's
            If CStr(r("Exch")) = "M" AndAlso CLng(r("Expiry")) > 0 Then r("Expiry") = CLng(r("Expiry")) + 86399 : r("Series") = r("CpType")
            If {"ND", "NU", "BU"}.Contains(CStr(r("Exch")) & CStr(r("ExchType"))) AndAlso CLng(r("Expiry")) > 0 Then r("Expiry") = CLng(r("Expiry")) + 52200
            t.Rows.Add(r)
        Next
        Return t
    End Function

    ''' <summary>DataSetCodec.CompressDataSet of the terminal: Deflate of a binary-formatted DataSet.</summary>
    Public Shared Function Codec(ByVal ds As DataSet) As Byte()
        ds.RemotingFormat = SerializationFormat.Binary
        Dim bin As New MemoryStream
        Call New BinaryFormatter().Serialize(bin, ds)
        Dim deflated As New MemoryStream
        Using z As New DeflateStream(deflated, CompressionMode.Compress)
            z.Write(bin.ToArray, 0, CInt(bin.Length))
        End Using
        Return deflated.ToArray
    End Function

    ''' <summary>Writes the six masters (and BSE currency) the launcher and MastersDownload fetch:
    ''' gzip of DataSetCodec.CompressDataSet (Deflate of a binary-formatted DataSet).</summary>
    Private Sub WriteMasters()
        Dim dir As String = Path.Combine(DataDir, "www", "Download", "TTADVClient")
        Directory.CreateDirectory(dir)
        For Each m As String() In {New String() {"NseCash", "N", "C"}, New String() {"NseFO", "N", "D"}, New String() {"BseCash", "B", "C"}, New String() {"BseFO", "B", "D"}, New String() {"Currency", "N", "U"}, New String() {"BseCurrency", "B", "U"}, New String() {"MDCommFNO", "M", "D"}}
            Dim ds As New DataSet
            ds.Tables.Add(MasterTable(m(1), m(2)))
            Dim d() As Byte = Codec(ds)
            Using f As New FileStream(Path.Combine(dir, "ScripMaster" & m(0) & ".gz"), FileMode.Create), g As New GZipStream(f, CompressionMode.Compress)
                g.Write(d, 0, d.Length)
            End Using
        Next
    End Sub
#End Region

#Region "orders, fills, positions, margins"
    Public Function Margin(ByVal client As String) As Decimal()
        ' {ledger cash, used, available, pending, MTM}: used = value of pending buy orders + net bought value today,
        ' less the value at the last price of a contract sold short (its sale frees no money, only its profit);
        ' MTM = the day's positions at the last price less their net cost.
        Dim u As DataRow = FindUser(client)
        Dim cash As Decimal = If(u Is Nothing OrElse u("Cash") Is DBNull.Value, 0D, Decimal.Parse(CStr(u("Cash")), Globalization.CultureInfo.InvariantCulture))
        Dim pend As Decimal = 0, mtm As Decimal = 0, net As New Dictionary(Of String, Decimal)
        For Each o As DataRow In Orders.Rows
            If CStr(o("ClientCode")) = client AndAlso CStr(o("Status")) = "Pending" AndAlso CStr(o("BuySell")) = "B" Then pend += CInt(o("PendingQty")) * OrderPrice(o) * Mult(o)
        Next
        Dim used As Decimal = MfApi.BuyAmount(client) + pend
        For Each t As DataRow In Trades.Rows
            If CStr(t("ClientCode")) <> client Then Continue For
            Dim q As Decimal = SignedUnits(t), k As String = CStr(t("Exch")) & "," & CStr(t("ExchType")) & "," & CStr(t("ScripCode"))
            Dim v As Decimal = q * Decimal.Parse(CStr(t("Rate")), Globalization.CultureInfo.InvariantCulture)
            used += v : mtm -= v : net(k) = If(net.ContainsKey(k), net(k), 0D) + q
        Next
        For Each k As KeyValuePair(Of String, Decimal) In net
            Dim f() As String = k.Key.Split(","c), lst As Decimal = LastRate(f(0), f(1), CLng(f(2)))
            mtm += k.Value * lst
            If k.Value < 0 AndAlso f(1) <> "C" Then used -= k.Value * lst
        Next
        Return New Decimal() {cash, used, cash - used, pend, mtm}
    End Function

    ''' <summary>Units of a contract the client sold short today, which a buy covers without margin.</summary>
    Private Function ShortUnits(ByVal client As String, ByVal exch As String, ByVal exchType As String, ByVal code As Long) As Decimal
        If exchType = "C" Then Return 0
        Return Math.Max(0D, -Trades.Rows.Cast(Of DataRow).Where(Function(t) CStr(t("ClientCode")) = client AndAlso CStr(t("Exch")) = exch AndAlso CStr(t("ExchType")) = exchType AndAlso CLng(t("ScripCode")) = code).Sum(AddressOf SignedUnits))
    End Function

    ''' <summary>A trade's units, bought positive and sold negative.</summary>
    Private Shared Function SignedUnits(ByVal t As DataRow) As Decimal
        Return CDec(t("Qty")) * CDec(t("Multiplier")) * If(CStr(t("BuySell")) = "B", 1, -1)
    End Function

    Private Function Mult(ByVal o As DataRow) As Decimal
        Dim s As DataRow = FindScrip(CStr(o("Exch")), CStr(o("ExchType")), CLng(o("ScripCode")))
        ' currency quantities come in units, the others' multiplier turns lots into units
        Return If(s Is Nothing OrElse s("Multiplier") Is DBNull.Value OrElse CStr(o("ExchType")) = "U", 1D, CDec(s("Multiplier")))
    End Function

    Private Function OrderPrice(ByVal o As DataRow) As Decimal
        If CStr(o("AtMarket")) = "Y" Then Return LastRate(CStr(o("Exch")), CStr(o("ExchType")), CLng(o("ScripCode")))
        Return CDec(o("Rate"))
    End Function

    ''' <summary>Net quantity held: opening holdings plus delivery trades of the day.</summary>
    Public Function HeldQty(ByVal client As String, ByVal exch As String, ByVal exchType As String, ByVal code As Long) As Integer
        Dim q As Integer = 0
        Dim isin As String = ""
        Dim sc As DataRow = FindScrip(exch, exchType, code)
        If sc IsNot Nothing AndAlso sc("ISIN") IsNot DBNull.Value Then isin = CStr(sc("ISIN"))
        For Each h As DataRow In Holdings.Rows
            Dim hs As DataRow = FindScrip(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            If CStr(h("ClientCode")) = client AndAlso ((CStr(h("Exch")) = exch AndAlso CLng(h("ScripCode")) = code) OrElse (isin <> "" AndAlso hs IsNot Nothing AndAlso CStr(hs("ISIN")) = isin)) Then q += CInt(h("Qty"))
        Next
        For Each t As DataRow In Trades.Rows
            If CStr(t("ClientCode")) = client AndAlso CStr(t("Exch")) = exch AndAlso CStr(t("ExchType")) = exchType AndAlso CLng(t("ScripCode")) = code AndAlso CStr(t("delvIntra")) = "D" Then q += If(CStr(t("BuySell")) = "B", 1, -1) * CInt(t("Qty"))
        Next
        Return q
    End Function

    ''' <summary>RMS check and entry of a new order, or modify/cancel of a pending one.
    ''' Returns the order row and a message; the row's Status tells the result.</summary>
    Public Function PlaceOrder(ByVal client As String, ByVal requester As String, ByVal orderFor As String, ByVal exch As String, ByVal exchType As String,
                               ByVal code As Long, ByVal buySell As String, ByVal qty As Integer, ByVal disQty As Integer, ByVal price As Decimal,
                               ByVal atMarket As Boolean, ByVal withSL As Boolean, ByVal slRate As Decimal, ByVal intraday As Boolean,
                               ByVal localId As Integer, ByVal uniqueId As String, ByVal exchOrderId As String, ByVal validity As Integer, ByRef message As String,
                               Optional ByVal afterHours As String = "N", Optional ByVal mtf As String = "N", Optional ByVal validUpTo As String = "") As DataRow
        SyncLock Lock
            buySell = If(buySell Is Nothing, "", buySell.Trim.ToUpper.Substring(0, Math.Min(1, buySell.Trim.Length)))
            Dim o As DataRow
            If orderFor = "M" OrElse orderFor = "C" Then
                o = Nothing
                For Each r As DataRow In Orders.Rows
                    If CStr(r("ClientCode")) = client AndAlso (CStr(r("ExchOrderId")) = exchOrderId OrElse CStr(r("BrokerOrderId")) = exchOrderId) Then o = r
                Next
                If o Is Nothing Then message = "Order not found" : Return Nothing
                If CStr(o("Status")) <> "Pending" Then message = "Order is " & CStr(o("Status")) & ", it cannot be changed" : Return o
                o("OldOrderQty") = o("Qty") : o("OldRate") = o("Rate") : o("OldPendingQty") = o("PendingQty") : o("OldOrderStatus") = o("Status")
                o("RequestType") = orderFor : o("LocalOrderId") = localId : o("BrokerOrderTime") = Now
                If orderFor = "C" Then
                    o("Status") = "Cancelled" : o("Reason") = "Cancelled by user" : o("PendingQty") = 0
                    message = "Order cancelled"
                Else
                    If qty <= CInt(o("TradedQty")) Then message = "Quantity must be more than the traded quantity" : Return o
                    o("Qty") = qty : o("PendingQty") = qty - CInt(o("TradedQty")) : o("DisclosedQty") = disQty : o("Rate") = price
                    o("AtMarket") = If(atMarket, "Y", "N") : o("WithSL") = If(withSL, "Y", "N") : o("SLTriggerRate") = slRate
                    o("OldOrderValidity") = o("OrderValidity") : o("OrderValidity") = validity : o("OrderValidityUpTo") = validUpTo
                    message = "Order modified"
                End If
            Else
                Dim s As DataRow = FindScrip(exch, exchType, code)
                o = Orders.NewRow
                o("ClientCode") = client : o("OrderRequesterCode") = requester : o("LocalOrderId") = localId : o("LocalOrderTime") = Now
                o("BrokerOrderId") = m_NextBrokerId : m_NextBrokerId += 1
                o("BrokerOrderTime") = Now : o("RequestType") = "P" : o("Exch") = exch : o("ExchType") = exchType : o("ScripCode") = code
                o("ScripName") = If(s Is Nothing, "", CStr(s("Name"))) : o("BuySell") = buySell : o("Qty") = qty : o("DisclosedQty") = disQty
                o("Rate") = price : o("AtMarket") = If(atMarket, "Y", "N") : o("WithSL") = If(withSL, "Y", "N") : o("SLTriggerRate") = slRate
                o("SLTriggered") = "N" : o("TradedQty") = 0 : o("PendingQty") = qty : o("OldOrderQty") = 0 : o("ExchOrderId") = "0" : o("ExchOrderTime") = 0
                o("AfterHours") = If(afterHours = "Y", "Y", "N") : o("AHProcess") = "N" : o("PropriteryOrd") = "N" : o("TerminalId") = 0 : o("OrderFor") = If(intraday, "I", "D")
                o("UniqueOrderID") = uniqueId : o("OrderValidity") = validity : o("OrderValidityUpTo") = validUpTo : o("UniqueKey") = CStr(o("BrokerOrderId")) : o("MTFFlag") = If(mtf = "Y", "Y", "N")
                o("SMOSLLimitRate") = 0 : o("SMOProfitRate") = 0 : o("SMOSLTriggerRate") = 0 : o("SMOTrailingSL") = 0
                Dim lst As Decimal = LastRate(exch, exchType, code)
                ' a buy's margin: the units it adds beyond a short it covers, at its price
                Dim need As Decimal = 0, avail As Decimal = 0
                If buySell = "B" Then need = Math.Max(0D, qty * Mult(o) - ShortUnits(client, exch, exchType, code)) * If(atMarket, lst, price) : avail = Margin(client)(2)
                Dim reason As String = ""
                If s Is Nothing Then
                    reason = "Invalid scrip"
                ElseIf qty <= 0 OrElse qty Mod CInt(s("MktLot")) <> 0 Then
                    reason = "Quantity should be in multiples of market lot " & CStr(s("MktLot"))
                ElseIf buySell <> "B" AndAlso buySell <> "S" Then
                    reason = "Invalid order side"
                ElseIf Not atMarket AndAlso price <= 0 Then
                    reason = "Invalid price"
                ElseIf buySell = "B" AndAlso need > avail Then
                    reason = "Insufficient margin: required " & need.ToString("0.00") & ", available " & avail.ToString("0.00")
                ElseIf buySell = "S" AndAlso Not intraday AndAlso exchType = "C" AndAlso qty > HeldQty(client, exch, exchType, code) - PendingSellQty(client, exch, exchType, code) Then
                    reason = "Insufficient holding to sell"
                End If
                If reason <> "" Then
                    o("Status") = "Rejected By Fabrikam" : o("Reason") = reason : o("PendingQty") = 0
                    message = reason
                Else
                    o("Status") = "Pending" : o("ExchOrderId") = (1100000000000L + CLng(o("BrokerOrderId"))).ToString
                    o("ExchOrderTime") = CInt((Now - New Date(1980, 1, 1)).TotalSeconds)
                    message = "Order placed"
                End If
                Orders.Rows.Add(o)
            End If
            History.ImportRow(o)
            Program.Log("order " & CStr(o("BrokerOrderId")) & " " & orderFor & " " & client & " " & buySell & " " & CStr(o("Qty")) & " " & exch & exchType & code & " @" & If(atMarket, "MKT", CStr(price)) & ": " & message)
            MatchOrders()
            SaveBooks()
            Return o
        End SyncLock
    End Function

    Private Function PendingSellQty(ByVal client As String, ByVal exch As String, ByVal exchType As String, ByVal code As Long) As Integer
        Dim q As Integer = 0
        For Each o As DataRow In Orders.Rows
            If CStr(o("ClientCode")) = client AndAlso CStr(o("Exch")) = exch AndAlso CStr(o("ExchType")) = exchType AndAlso CLng(o("ScripCode")) = code AndAlso CStr(o("BuySell")) = "S" AndAlso CStr(o("Status")) = "Pending" AndAlso CStr(o("OrderFor")) = "D" Then q += CInt(o("PendingQty"))
        Next
        Return q
    End Function

    ''' <summary>Fills pending orders against the last price: market orders at once, limit orders
    ''' when the price reaches them, stop-loss orders once triggered.</summary>
    Public Sub MatchOrders()
        SyncLock Lock
            Dim changed As Boolean = False
            For Each o As DataRow In Orders.Rows
                If CStr(o("Status")) <> "Pending" Then Continue For
                Dim lst As Decimal = LastRate(CStr(o("Exch")), CStr(o("ExchType")), CLng(o("ScripCode")))
                If lst <= 0 Then Continue For
                Dim buy As Boolean = CStr(o("BuySell")) = "B"
                If CStr(o("WithSL")) = "Y" AndAlso CStr(o("SLTriggered")) <> "Y" Then
                    If (buy AndAlso lst >= CDec(o("SLTriggerRate"))) OrElse (Not buy AndAlso lst <= CDec(o("SLTriggerRate"))) Then o("SLTriggered") = "Y" : changed = True Else Continue For
                End If
                If CStr(o("AtMarket")) <> "Y" AndAlso ((buy AndAlso lst > CDec(o("Rate"))) OrElse (Not buy AndAlso lst < CDec(o("Rate")))) Then Continue For
                Dim q As Integer = CInt(o("PendingQty"))
                Dim t As DataRow = Trades.NewRow
                t("ClientCode") = o("ClientCode") : t("Exch") = o("Exch") : t("ExchType") = o("ExchType") : t("ScripCode") = CStr(o("ScripCode"))
                t("ScripName") = o("ScripName") : t("BuySell") = o("BuySell") : t("Qty") = CStr(q) : t("Rate") = lst.ToString(Globalization.CultureInfo.InvariantCulture)
                t("OrgQty") = CStr(o("Qty")) : t("PendingQty") = "0" : t("ExchangeOrderID") = o("ExchOrderId")
                t("ExchangeTradeID") = (5000000 + Trades.Rows.Count + 1).ToString : t("ExchangeTradeTime") = CStr(CInt((Now - New Date(1980, 1, 1)).TotalSeconds))
                t("TradeType") = "ON" : t("delvIntra") = o("OrderFor") : t("Multiplier") = Mult(o).ToString(Globalization.CultureInfo.InvariantCulture)
                ' the key the terminal gives a trade (TcpReceiver.UpdateTradeData): expiry, option type,
                ' strike and ISIN, which joins a scrip's NSE and BSE trades in one net position
                Dim sc As DataRow = FindScrip(CStr(o("Exch")), CStr(o("ExchType")), CLng(o("ScripCode")))
                t("UniqueKey") = If(sc Is Nothing, t("ExchangeTradeID"), New Date(1980, 1, 1).AddSeconds(CLng(sc("Expiry"))).ToString("yyyyMMdd") & CStr(sc("CpType")) & CStr(sc("StrikeRate")) & CStr(sc("ISIN") & ""))
                t("MTFFlag") = o("MTFFlag")
                Trades.Rows.Add(t)
                o("TradedQty") = CInt(o("TradedQty")) + q : o("PendingQty") = 0 : o("Status") = "Fully Executed"
                If CStr(o("AtMarket")) = "Y" Then o("Rate") = lst ' a limit order keeps its own price; its trade has the fill's
                History.ImportRow(o)
                Program.Log("trade " & CStr(t("ExchangeTradeID")) & " order " & CStr(o("BrokerOrderId")) & " " & q & " @" & lst)
                changed = True
            Next
            If changed Then SaveBooks()
        End SyncLock
    End Sub

    ''' <summary>Moves qty of a client's day position on one side from one product to the other
    ''' (D/I): its trades are marked with the new product, the last one split when only part of it
    ''' moves. Returns the message for the terminal.</summary>
    Public Function ConvertPosition(ByVal client As String, ByVal exch As String, ByVal exchType As String, ByVal code As Long, ByVal fromProduct As String, ByVal toProduct As String, ByVal buySell As String, ByVal qty As Integer) As String
        SyncLock Lock
            Dim rows As List(Of DataRow) = Trades.Rows.Cast(Of DataRow).Where(Function(t) CStr(t("ClientCode")) = client AndAlso CStr(t("Exch")) = exch AndAlso CStr(t("ExchType")) = exchType AndAlso CLng(t("ScripCode")) = code AndAlso CStr(t("BuySell")) = buySell AndAlso CStr(t("delvIntra")) = fromProduct AndAlso CStr(t("MTFFlag") & "") <> "Y").ToList
            If qty <= 0 OrElse fromProduct = toProduct OrElse rows.Sum(Function(t) CInt(t("Qty"))) < qty Then Return "No position of " & qty & " to convert"
            Dim left As Integer = qty
            For Each t As DataRow In rows
                If left = 0 Then Exit For
                If CInt(t("Qty")) > left Then
                    Dim rest As DataRow = Trades.NewRow
                    rest.ItemArray = t.ItemArray : rest("Qty") = CStr(CInt(t("Qty")) - left) : Trades.Rows.Add(rest)
                    t("Qty") = CStr(left)
                End If
                t("delvIntra") = toProduct : left -= CInt(t("Qty"))
            Next
            Program.Log("conversion " & client & " " & buySell & " " & qty & " " & exch & exchType & code & " " & fromProduct & " -> " & toProduct)
            SaveBooks()
            Return "Position converted"
        End SyncLock
    End Function

    ''' <summary>Net position per scrip, product and MTF flag of a client from the day's trades.</summary>
    Public Function Positions(ByVal client As String) As DataTable
        Dim p As New DataTable("NetPosition")
        For Each c As String In "ClientCode,Exch,ExchType,ScripCode,ScripName,BuyQty,BuyValue,SellQty,SellValue,NetQty,BuyAvgRate,SellAvgRate,LTP,MTOM,delvIntra,MTFFlag".Split(","c)
            p.Columns.Add(c)
        Next
        For Each t As DataRow In Trades.Rows
            If CStr(t("ClientCode")) <> client Then Continue For
            Dim mtf As String = If(CStr(t("MTFFlag") & "") = "Y", "Y", "N")
            Dim r As DataRow = p.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CStr(x("Exch")) = CStr(t("Exch")) AndAlso CStr(x("ExchType")) = CStr(t("ExchType")) AndAlso CStr(x("ScripCode")) = CStr(t("ScripCode")) AndAlso CStr(x("delvIntra")) = CStr(t("delvIntra")) AndAlso CStr(x("MTFFlag")) = mtf)
            If r Is Nothing Then
                r = p.Rows.Add(client, t("Exch"), t("ExchType"), t("ScripCode"), t("ScripName"), 0, 0, 0, 0, 0, 0, 0, 0, 0, t("delvIntra"), mtf)
            End If
            Dim q As Decimal = CDec(t("Qty")), v As Decimal = q * Decimal.Parse(CStr(t("Rate")), Globalization.CultureInfo.InvariantCulture)
            If CStr(t("BuySell")) = "B" Then r("BuyQty") = CDec(r("BuyQty")) + q : r("BuyValue") = CDec(r("BuyValue")) + v Else r("SellQty") = CDec(r("SellQty")) + q : r("SellValue") = CDec(r("SellValue")) + v
        Next
        For Each r As DataRow In p.Rows
            Dim lst As Decimal = LastRate(CStr(r("Exch")), CStr(r("ExchType")), CLng(r("ScripCode")))
            r("NetQty") = CDec(r("BuyQty")) - CDec(r("SellQty"))
            r("BuyAvgRate") = If(CDec(r("BuyQty")) = 0, 0, Math.Round(CDec(r("BuyValue")) / CDec(r("BuyQty")), 2))
            r("SellAvgRate") = If(CDec(r("SellQty")) = 0, 0, Math.Round(CDec(r("SellValue")) / CDec(r("SellQty")), 2))
            r("LTP") = lst
            r("MTOM") = Math.Round(CDec(r("SellValue")) - CDec(r("BuyValue")) + CDec(r("NetQty")) * lst, 2)
        Next
        Return p
    End Function
#End Region
End Class

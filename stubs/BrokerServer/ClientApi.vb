' Stands in for the broker's web service as Client (the older Trader Terminal) calls it: its
' binary login LoginRequestNew1 and password change, the indices snapshot, the manager's mapped
' clients, the broadcast server change, order entry (equity, F&O, currency and commodity), the order
' and trade books (one client's or all clients of a manager), the holdings, trade confirmations, the scrip detail,
' the caller's address, and the files of its
' download folders: its scrip masters (www/Download/TTADVClient/ScripMaster*.bin), the default
' market-watch groups (www/download/Group*.xml) and the address page (www/myip.aspx).
' Answers come from the store (users.csv, scrips.csv, the feed's ticks.csv); the binary replies are
' written in the byte layout of Client's Custom structures.
Public Class ClientApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property
    ' The feed stand-in (stubs/BrokerFeed) serves the broadcast and interactive links on this host.
    Private Const FeedIP As String = "127.0.0.1"

    Private Shared Function Seconds1980(ByVal d As Date) As UInteger
        Return CUInt(Math.Max(0, (d - New Date(1980, 1, 1)).TotalSeconds))
    End Function

    Private Shared Sub Put(ByVal b() As Byte, ByVal offset As Integer, ByVal text As String, ByVal length As Integer)
        Encoding.ASCII.GetBytes(text.PadRight(length).Substring(0, length)).CopyTo(b, offset)
    End Sub

    ''' <summary>MSG_HEADER2 (Int32 length, UInt16 code, Int16 record count) and the records.</summary>
    Private Shared Function Records(ByVal code As UShort, ByVal recs As List(Of Byte())) As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(8 + recs.Sum(Function(r) r.Length)) : w.Write(code) : w.Write(CShort(recs.Count))
        For Each r As Byte() In recs
            w.Write(r)
        Next
        Return ms.ToArray
    End Function

    ''' <summary>Answers one of Client's web methods, or returns Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        Dim p As List(Of String) = op.Elements.Select(Function(e) e.Value).ToList
        Dim ns As String = op.Name.NamespaceName
        ' once, by the first of the calls that come together
        SyncLock GetType(ClientApi)
            If Not File.Exists(Path.Combine(D.DataDir, "www", "myip.aspx")) Then WriteDownloads()
        End SyncLock
        Select Case name
            Case "LoginRequestNew1"
                If ns = "http://trading.example/" Then Return Login(Convert.FromBase64String(p(0)))
            Case "PasswordChangeRequest"
                If ns = "http://trading.example/" Then Return PasswordChange(Convert.FromBase64String(p(0)))
            Case "WhatISMyIP"
                ' the caller's address, as the request came in
                Return Program.Caller.ToString
            Case "GetIndiceValue"
                If ns = "http://tradedesk.example/" Then Return Indices()
            Case "MappedClientsRequestNew"
                ' MappedClients_Data: the 10-byte client code of each client of the manager or dealer
                Return Records(55, D.MappedClients(p(0)).Select(Function(c) Encoding.ASCII.GetBytes(c.PadRight(10).Substring(0, 10))).ToList)
            Case "GetLatestScripChanges", "getNewlyAddScrip"
                ' LatestScripChange / new scrip records: the store keeps no history of its master, so none
                Return Records(6, New List(Of Byte()))
            Case "CheckBlockSellNew", "BAQT_LinkNew"
                ' no block, sell-only flag or notice is kept for a client
                Return ""
            Case "ChangeBCASTServerIP"
                ' local and public address of the broadcast server
                Return FeedIP & "|" & FeedIP
            Case "OrderEntryRequestWithReplyNew"
                Return OrderEntry(Convert.FromBase64String(p(2)))
            Case "OrderEntryRequestForCommWithReply"
                Return CommOrderEntry(Convert.FromBase64String(p(2)))
            Case "OrdersReportRequest_New", "TradesReportRequest_New", "OrderRequestForAllClient", "TradeReqForAllClient_New"
                ' the equity service (RealReports) books NSE/BSE, the commodity one (ZalbevanReportComm) MCX/NCDEX;
                ' the ...AllClient... names book all clients of the manager (or dealer) in p(0)
                Dim comm As Boolean = ns.StartsWith("http://ZalbevanReports")
                Dim clients As List(Of String) = If(name.Contains("AllClient"), D.MappedClients(p(0)), New List(Of String) From {p(0).Trim.ToUpper})
                SyncLock D.Lock
                    If name.StartsWith("Trade") Then Return Records(49, D.Trades.Rows.Cast(Of DataRow).Where(Function(t) Mine(t, clients, comm)).Select(AddressOf TradeRecord).ToList)
                    Return Records(47, D.Orders.Rows.Cast(Of DataRow).Where(Function(o) Mine(o, clients, comm)).Select(Function(o) If(comm, CommOrderRecord(o), OrderRecord(o))).ToList)
                End SyncLock
            Case "GetTradeConfirmation"
                Return TradeConfirmation(p(0).Trim.ToUpper, p(1).Trim)
            Case "HoldingRequest"
                Return Holdings(p(0).Trim.ToUpper, ns.StartsWith("http://ZalbevanReports"))
            Case "GetScripDetailNew1"
                ' name|instrument|price band|lot|ISIN|tick|52-week high date|rate|low date|rate, from the scrip master and the day's prices
                Dim s As DataRow = D.FindScrip(ChrW(CInt(p(1))), ChrW(CInt(p(2))), CLng(p(0)))
                If s Is Nothing Then Return ""
                Dim lst As Decimal = D.LastRate(CStr(s("Exch")), CStr(s("ExchType")), CLng(p(0))), hlc() As Decimal = D.HighLowClose(CStr(s("Exch")), CStr(s("ExchType")), CLng(p(0)))
                Return String.Join("|", {CStr(s("FullName")), CStr(s("Instrument")), (lst * 0.8D).ToString("0.00") & "-" & (lst * 1.2D).ToString("0.00"), CStr(s("MktLot")), CStr(s("ISIN") & ""), CStr(s("TickSize")), Now.ToString("yyyyMMdd"), hlc(0).ToString("0.00"), Now.ToString("yyyyMMdd"), hlc(1).ToString("0.00")})
            Case "GetExchConfirmation"
                If ns = "http://tradeservice.example/" Then Return ExchConfirmation(p(0).Trim, CUShort(Val(p(1))))
        End Select
        Return Nothing
    End Function

    ''' <summary>The 131-byte ClientLoginRequestEnc after the 4-byte header, encrypted with the
    ''' terminal's Rijndael key: client code (10) and password (12) lead it. The reply is a
    ''' ClientLoginResponse of 240 bytes (Success 0, or 255 with the reason in Msg).</summary>
    Private Shared Function Login(ByVal req() As Byte) As Byte()
        Dim plain() As Byte = Decrypted(req)
        Dim code As String = Encoding.ASCII.GetString(plain, 0, 10).Trim(" "c, ChrW(0)), pw As String = Encoding.ASCII.GetString(plain, 10, 12).Trim(" "c, ChrW(0))
        ' Client's password box types in capitals (CaseType UPPER), so its passwords are compared without case
        Dim u As DataRow = D.FindUser(code)
        If u IsNot Nothing AndAlso Not String.Equals(CStr(u("Password")), pw, StringComparison.OrdinalIgnoreCase) Then u = Nothing
        Program.Log("Client login " & code & ": " & If(u Is Nothing, "refused", "accepted"))
        Dim b(239) As Byte
        BitConverter.GetBytes(CShort(b.Length)).CopyTo(b, 0) : BitConverter.GetBytes(CUShort(2)).CopyTo(b, 2)
        BitConverter.GetBytes(Now.ToOADate).CopyTo(b, 8)
        BitConverter.GetBytes(Today.ToOADate).CopyTo(b, 208)
        If u Is Nothing Then
            b(4) = 255
            Put(b, 150, "Invalid client code or password", 50)
            Return b
        End If
        D.OpenSession(u)
        D.NoteLogin(CStr(u("LoginId")))
        Dim last As Date = D.LastLogin(CStr(u("LoginId")))
        Put(b, 16, last.ToString("dd-MMM-yyyy HH:mm:ss"), 50)
        Put(b, 66, FeedIP, 15) : Put(b, 81, FeedIP, 15) : BitConverter.GetBytes(CUShort(9001)).CopyTo(b, 96)
        Put(b, 98, "239.1.1.1", 15) : BitConverter.GetBytes(CUShort(9003)).CopyTo(b, 114)
        Put(b, 116, FeedIP, 15) : Put(b, 131, FeedIP, 15) : BitConverter.GetBytes(CUShort(9002)).CopyTo(b, 146)
        BitConverter.GetBytes(CUShort(CInt(u("ClientType")))).CopyTo(b, 148)
        Put(b, 150, "Welcome " & CStr(u("Name")), 50)
        ' the password was last changed when the user file was last written
        BitConverter.GetBytes(Seconds1980(File.GetLastWriteTime(Path.Combine(D.DataDir, "users.csv")))).CopyTo(b, 200)
        BitConverter.GetBytes(Seconds1980(last)).CopyTo(b, 204)
        ' VersionChanged: the user's own build on the site (a manager's TTManager.exe, a client's Client.exe) is newer than VersionNo (12 at 107) of the request
        b(216) = CByte(RestApi.VersionChanged(Encoding.ASCII.GetString(plain, 107, 12).Trim(" "c, ChrW(0)), If(CInt(u("ClientType")) >= 5, "TTManager.exe", "Client.exe")))
        ' no machine binding is kept: logins are allowed from any machine (PLMsAllowed 2); bulk orders and running account allowed
        b(221) = 2 : b(222) = 1 : b(223) = 1
        Put(b, 224, "", 15)
        Return b
    End Function

    ''' <summary>The record after a 4-byte header, encrypted with the terminal's Rijndael key.</summary>
    Private Shared Function Decrypted(ByVal req() As Byte) As Byte()
        Dim aes As New Security.Cryptography.RijndaelManaged
        Return aes.CreateDecryptor(Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")).TransformFinalBlock(req, 4, req.Length - 4)
    End Function

    ''' <summary>The 111-byte ClientPasswordChangeRequest (client code 10, old and new password 12 each), encrypted
    ''' like the login. The reply is a 56-byte ClientPasswordChangeResponse (code 39, Success 0 or 1, Msg 50).
    ''' The old password is compared without case, as at the login; the new one must be 8 to 12 characters
    ''' with a letter and a digit and differ from the old.</summary>
    Private Shared Function PasswordChange(ByVal req() As Byte) As Byte()
        Dim plain() As Byte = Decrypted(req)
        Dim code As String = Encoding.ASCII.GetString(plain, 0, 10).Trim(" "c, ChrW(0)), oldPw As String = Encoding.ASCII.GetString(plain, 10, 12).Trim(" "c, ChrW(0)), newPw As String = Encoding.ASCII.GetString(plain, 22, 12).Trim(" "c, ChrW(0))
        Dim u As DataRow = D.FindUser(code), msg As String, changed As Boolean = False
        If u Is Nothing OrElse Not String.Equals(CStr(u("Password")), oldPw, StringComparison.OrdinalIgnoreCase) Then
            msg = "Invalid old password"
        ElseIf newPw.Length < 8 OrElse newPw.Length > 12 OrElse Not newPw.Any(AddressOf Char.IsDigit) OrElse Not newPw.Any(AddressOf Char.IsLetter) OrElse newPw.ToUpper = oldPw.ToUpper Then
            msg = "New password: 8-12 with a letter and a digit"
        Else
            SyncLock D.Lock
                u("Password") = newPw
                D.WriteCsv("users.csv", D.Users)
            End SyncLock
            msg = "Your password has been changed" : changed = True
        End If
        Program.Log("Client password change " & code & ": " & msg)
        Dim r(55) As Byte
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0) : BitConverter.GetBytes(CUShort(39)).CopyTo(r, 2)
        r(4) = CByte(If(changed, 0, 1))
        Put(r, 5, msg, 50)
        Return r
    End Function

    ''' <summary>An OrderEntryRequest of Client (280 bytes: MsgCd 100/110/120 place/modify/cancel, client code at 96,
    ''' side 116, quantities 120/132, rates in paise 136/140, flags 152 (cash; F&O and currency 154), OERemark 156, old order 184, local id 194,
    ''' AtMarket 212, IntraDay 228, unique id 248) goes through the store's RMS; the reply is its Confirmation.</summary>
    Private Shared Function OrderEntry(ByVal b() As Byte) As Byte()
        Dim code As UShort = BitConverter.ToUInt16(b, 2)
        Dim txt As Func(Of Integer, Integer, String) = Function(at, n) Encoding.ASCII.GetString(b, at, n).Trim(" "c, ChrW(0))
        Dim client As String = txt(96, 10).ToUpper, flags As UShort = BitConverter.ToUInt16(b, If(b(156) = AscW("C"c), 152, 154))
        Dim msg As String = ""
        Dim o As DataRow = D.PlaceOrder(client, txt(106, 10), If(code = 110, "M", If(code = 120, "C", "P")), ChrW(b(4)), ChrW(b(156)), BitConverter.ToUInt32(b, 164),
                                        If(BitConverter.ToInt16(b, 116) = 1, "B", "S"), BitConverter.ToInt32(b, 132), BitConverter.ToInt32(b, 120), BitConverter.ToInt32(b, 136) / 100D,
                                        BitConverter.ToInt32(b, 212) <> 0, (flags And 32) <> 0, BitConverter.ToInt32(b, 140) / 100D, BitConverter.ToInt32(b, 228) <> 0,
                                        BitConverter.ToUInt16(b, 194), txt(248, 25), BitConverter.ToInt64(b, 184).ToString, 0, msg, validUpTo:=Today.ToString("yyyy-MM-dd"))
        Return Confirmation(code, client, BitConverter.ToUInt16(b, 194), b(4), b(156), o, msg)
    End Function

    ''' <summary>An OrderEntryRequestForCommodity of Client (184 bytes: MsgCd 100/110/120, exchange 4, type 5, scrip 12,
    ''' local id 18, client code 64, requester 74, side 84, disclosed 88 and total quantity 96, rates in paise 100/104,
    ''' old order 128, at market 140, stop loss 144, validity 160, GTD date 168) goes through the store's RMS like an equity order.</summary>
    Private Shared Function CommOrderEntry(ByVal b() As Byte) As Byte()
        Dim code As UShort = BitConverter.ToUInt16(b, 2)
        Dim txt As Func(Of Integer, Integer, String) = Function(at, n) Encoding.ASCII.GetString(b, at, n).Trim(" "c, ChrW(0))
        Dim client As String = txt(64, 10).ToUpper, msg As String = ""
        Dim o As DataRow = D.PlaceOrder(client, txt(74, 10), If(code = 110, "M", If(code = 120, "C", "P")), ChrW(b(4)), ChrW(b(5)), BitConverter.ToUInt32(b, 12),
                                        If(BitConverter.ToInt16(b, 84) = 1, "B", "S"), BitConverter.ToInt32(b, 96), BitConverter.ToInt32(b, 88), BitConverter.ToInt32(b, 100) / 100D,
                                        BitConverter.ToInt32(b, 140) <> 0, BitConverter.ToInt32(b, 144) <> 0, BitConverter.ToInt32(b, 104) / 100D, False,
                                        BitConverter.ToUInt16(b, 18), "", BitConverter.ToInt64(b, 128).ToString, BitConverter.ToInt16(b, 160), msg,
                                        validUpTo:=Date.FromOADate(BitConverter.ToDouble(b, 168)).ToString("yyyy-MM-dd"))
        Return Confirmation(code, client, BitConverter.ToUInt16(b, 18), b(4), b(5), o, msg)
    End Function

    ''' <summary>The 144-byte BrokerOrderConfirmation of an order request: the RMS code (102/112/122), the local and
    ''' broker order ids, Status 0 accepted or 2 refused with the reason in Msg.</summary>
    Private Shared Function Confirmation(ByVal code As UShort, ByVal client As String, ByVal localId As UShort, ByVal exch As Byte, ByVal exchType As Byte, ByVal o As DataRow, ByVal msg As String) As Byte()
        Dim r(143) As Byte
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0) : BitConverter.GetBytes(CUShort(code + 2)).CopyTo(r, 2)
        Put(r, 4, client, 10) : BitConverter.GetBytes(localId).CopyTo(r, 14)
        r(34) = exchType : r(35) = exch
        Dim ok As Boolean = o IsNot Nothing AndAlso (CStr(o("Status")) = "Pending" OrElse CStr(o("Status")) = "Fully Executed" OrElse CStr(o("Status")) = "Cancelled")
        If o IsNot Nothing Then
            BitConverter.GetBytes(CUInt(o("BrokerOrderId"))).CopyTo(r, 16)
            BitConverter.GetBytes(CULng(o("ExchOrderId"))).CopyTo(r, 24)
        End If
        BitConverter.GetBytes(CShort(If(ok, 0, 2))).CopyTo(r, 32)
        Put(r, 36, msg, 100)
        BitConverter.GetBytes(Seconds1980(Now)).CopyTo(r, 136)
        Return r
    End Function

    Private Shared Function Mine(ByVal r As DataRow, ByVal clients As List(Of String), ByVal comm As Boolean) As Boolean
        Return clients.Contains(CStr(r("ClientCode"))) AndAlso ("MD".Contains(CStr(r("Exch"))) = comm)
    End Function

    ''' <summary>OrdersReportResWebEquity (168 bytes). The status goes in Client's words: an open order
    ''' "Placed", a refused one "Rejected By 5P"; a cancelled one keeps its untraded quantity pending.</summary>
    Private Shared Function OrderRecord(ByVal o As DataRow) As Byte()
        Dim r(167) As Byte, st As String = CStr(o("Status")), cancelled As Boolean = st = "Cancelled"
        Dim pending As Integer = Store.PendingAsAnswered(o)
        Put(r, 0, CStr(o("ClientCode")), 10) : Put(r, 10, CStr(o("OrderRequesterCode") & ""), 10) : Put(r, 20, CStr(o("ScripName")), 40)
        Put(r, 60, If(st = "Pending" OrElse cancelled, "Pending", If(st.StartsWith("Rejected"), "Rejected By 5P", st)), 20)
        BitConverter.GetBytes(CDate(o("BrokerOrderTime")).ToOADate).CopyTo(r, 88)
        r(96) = CByte(AscW(If(cancelled, "C", CStr(o("RequestType")))(0))) : r(97) = CByte(AscW(CStr(o("Exch"))(0))) : r(98) = CByte(AscW(CStr(o("ExchType"))(0)))
        r(99) = CByte(AscW(CStr(o("BuySell"))(0))) : r(100) = CByte(AscW(CStr(o("AtMarket"))(0))) : r(101) = CByte(AscW(CStr(o("WithSL"))(0)))
        r(102) = CByte(AscW(CStr(o("SLTriggered"))(0))) : r(103) = CByte(AscW("N"c)) : r(104) = CByte(AscW("N"c))
        BitConverter.GetBytes(CLng(o("ExchOrderId"))).CopyTo(r, 112) : BitConverter.GetBytes(CUInt(o("BrokerOrderId"))).CopyTo(r, 120)
        BitConverter.GetBytes(CInt(o("ScripCode"))).CopyTo(r, 124) : BitConverter.GetBytes(CInt(o("Qty"))).CopyTo(r, 128)
        BitConverter.GetBytes(CInt(o("DisclosedQty"))).CopyTo(r, 132) : BitConverter.GetBytes(CInt(o("TradedQty"))).CopyTo(r, 136)
        BitConverter.GetBytes(pending).CopyTo(r, 140) : BitConverter.GetBytes(CInt(o("OldOrderQty"))).CopyTo(r, 144)
        BitConverter.GetBytes(CInt(o("ExchOrderTime"))).CopyTo(r, 148) : BitConverter.GetBytes(CInt(CDec(o("Rate")) * 100)).CopyTo(r, 152)
        BitConverter.GetBytes(CInt(CDec(o("SLTriggerRate")) * 100)).CopyTo(r, 156) : r(164) = CByte(AscW(CStr(o("OrderFor"))(0)))
        Return r
    End Function

    ''' <summary>OrdersReportResWebComm (176 bytes): the equity record, then the order's validity (166) and the
    ''' day it holds to (168; a day order, its own day).</summary>
    Private Shared Function CommOrderRecord(ByVal o As DataRow) As Byte()
        Dim r() As Byte = OrderRecord(o), upTo As Date
        ReDim Preserve r(175)
        If Not Date.TryParse(CStr(o("OrderValidityUpTo") & ""), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, upTo) Then upTo = CDate(o("BrokerOrderTime")).Date
        BitConverter.GetBytes(CShort(Val(o("OrderValidity") & ""))).CopyTo(r, 166)
        BitConverter.GetBytes(upTo.ToOADate).CopyTo(r, 168)
        Return r
    End Function

    ''' <summary>TradesReportResWeb (104 bytes), times in seconds from 1980.</summary>
    Private Shared Function TradeRecord(ByVal t As DataRow) As Byte()
        Dim r(103) As Byte
        Put(r, 0, CStr(t("ClientCode")), 10) : Put(r, 10, CStr(t("ScripName")), 46)
        BitConverter.GetBytes(CLng(t("ExchangeOrderID"))).CopyTo(r, 56)
        r(64) = CByte(AscW(CStr(t("Exch"))(0))) : r(65) = CByte(AscW(CStr(t("ExchType"))(0))) : r(66) = CByte(AscW(CStr(t("BuySell"))(0)))
        BitConverter.GetBytes(CInt(t("ScripCode"))).CopyTo(r, 68) : BitConverter.GetBytes(CInt(t("Qty"))).CopyTo(r, 72)
        BitConverter.GetBytes(CInt(t("OrgQty"))).CopyTo(r, 76) : BitConverter.GetBytes(CInt(t("PendingQty"))).CopyTo(r, 80)
        BitConverter.GetBytes(CInt(t("ExchangeTradeID"))).CopyTo(r, 84)
        BitConverter.GetBytes(CUInt(t("ExchangeTradeTime"))).CopyTo(r, 88)
        BitConverter.GetBytes(CInt(Decimal.Parse(CStr(t("Rate")), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 92)
        Put(r, 96, "ON", 8)
        Return r
    End Function

    ''' <summary>The client's holdings of holdings.csv, from the equity service HoldingResponse records (32 bytes:
    ''' client, BSE code 12, NSE code 16, quantity at the day's start 20, sold today for delivery 24, buy margin 28) of
    ''' its cash scrips, from the commodity one HoldingResponseComm records (72 bytes: client, exchange 10, scrip 12,
    ''' name 16, quantity 68) of its MCX ones.</summary>
    Private Shared Function Holdings(ByVal client As String, ByVal comm As Boolean) As Byte()
        Dim recs As New List(Of Byte())
        SyncLock D.Lock
            For Each h As DataRow In D.Holdings.Rows
                If CStr(h("ClientCode")) <> client OrElse "MD".Contains(CStr(h("Exch"))) <> comm Then Continue For
                Dim code As Integer = CInt(h("ScripCode"))
                Dim r(If(comm, 71, 31)) As Byte
                Put(r, 0, client, 10)
                If comm Then
                    r(10) = CByte(AscW(CStr(h("Exch"))(0))) : BitConverter.GetBytes(code).CopyTo(r, 12)
                    Dim s As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), code)
                    Put(r, 16, If(s Is Nothing, "", CStr(s("Name"))), 50) : BitConverter.GetBytes(CInt(h("Qty"))).CopyTo(r, 68)
                Else
                    BitConverter.GetBytes(code).CopyTo(r, If(CStr(h("Exch")) = "B", 12, 16)) : BitConverter.GetBytes(CInt(h("Qty"))).CopyTo(r, 20)
                    Dim sold As Integer = D.Trades.Rows.Cast(Of DataRow).Where(Function(t) CStr(t("ClientCode")) = client AndAlso CStr(t("Exch")) = CStr(h("Exch")) AndAlso CInt(t("ScripCode")) = code AndAlso CStr(t("BuySell")) = "S" AndAlso CStr(t("delvIntra")) = "D").Sum(Function(t) CInt(t("Qty")))
                    BitConverter.GetBytes(sold).CopyTo(r, 24)
                End If
                recs.Add(r)
            Next
        End SyncLock
        Return Records(43, recs)
    End Function

    ''' <summary>CommonTrade records (72 bytes: code 2222, exchange, type, scrip 8, name 12, client 22, side 34 (1 buy),
    ''' fill quantity and price in paise 36/40, order and remaining quantity 44/48, exchange order and trade id 56/64,
    ''' time in seconds from 1980 68) of the fills of one exchange order.</summary>
    Private Shared Function TradeConfirmation(ByVal client As String, ByVal exchOrderId As String) As Byte()
        Dim recs As New List(Of Byte())
        SyncLock D.Lock
            For Each t As DataRow In D.Trades.Rows
                If CStr(t("ClientCode")) <> client OrElse CStr(t("ExchangeOrderID")) <> exchOrderId Then Continue For
                Dim r(71) As Byte
                BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0) : BitConverter.GetBytes(CUShort(2222)).CopyTo(r, 2)
                r(4) = CByte(AscW(CStr(t("Exch"))(0))) : r(5) = CByte(AscW(CStr(t("ExchType"))(0)))
                BitConverter.GetBytes(CInt(t("ScripCode"))).CopyTo(r, 8) : Put(r, 12, CStr(t("ScripName")), 10) : Put(r, 22, client, 10)
                BitConverter.GetBytes(CShort(If(CStr(t("BuySell")) = "B", 1, 2))).CopyTo(r, 34) : BitConverter.GetBytes(CInt(t("Qty"))).CopyTo(r, 36)
                BitConverter.GetBytes(CInt(Decimal.Parse(CStr(t("Rate")), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 40)
                BitConverter.GetBytes(CInt(t("OrgQty"))).CopyTo(r, 44) : BitConverter.GetBytes(CInt(t("PendingQty"))).CopyTo(r, 48)
                BitConverter.GetBytes(CLng(t("ExchangeOrderID"))).CopyTo(r, 56) : BitConverter.GetBytes(CInt(t("ExchangeTradeID"))).CopyTo(r, 64)
                BitConverter.GetBytes(CUInt(t("ExchangeTradeTime"))).CopyTo(r, 68)
                recs.Add(r)
            Next
        End SyncLock
        Return Records(2222, recs)
    End Function

    ''' <summary>NSEIndices records (IndexID, seconds from 6 AM, value and first value of the day in
    ''' paise) of the index rows of the feed's ticks.csv, the last row of each index.</summary>
    Private Shared Function Indices() As Byte()
        Dim f As String = Path.Combine(D.DataDir, "ticks.csv")
        Dim last As New Dictionary(Of Integer, String()), first As New Dictionary(Of Integer, String())
        If File.Exists(f) Then
            For Each l As String In File.ReadAllLines(f).Skip(1)
                Dim v() As String = l.Split(","c)
                If v.Length < 10 OrElse v(9).Trim = "" Then Continue For
                If Not first.ContainsKey(CInt(v(9))) Then first(CInt(v(9))) = v
                last(CInt(v(9))) = v
            Next
        End If
        Dim recs As New List(Of Byte())
        For Each k As Integer In last.Keys
            Dim r(15) As Byte
            r(0) = CByte(k)
            BitConverter.GetBytes(CUShort(Math.Max(0, (TimeSpan.Parse(last(k)(0)) - TimeSpan.FromHours(6)).TotalSeconds))).CopyTo(r, 2)
            BitConverter.GetBytes(CUInt(Decimal.Parse(last(k)(4), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 4)
            BitConverter.GetBytes(CUInt(Decimal.Parse(first(k)(4), Globalization.CultureInfo.InvariantCulture) * 100)).CopyTo(r, 12)
            recs.Add(r)
        Next
        Return Records(25, recs)
    End Function

    ''' <summary>The scrip masters and the default groups Client and TradeStationMain download: one header and one group per
    ''' segment of the scrip master, holding its scrips (GroupHeaderMaster.xml, GroupMaster.xml, GroupDetails.xml).</summary>
    Private Shared Sub WriteDownloads()
        ' the masters as Client's ReadMasters takes them: each segment a DataSetCodec of its rows
        Dim master As String = Path.Combine(D.DataDir, "www", "Download", "TTADVClient")
        Directory.CreateDirectory(master)
        For Each m As String In "NseCash:NC,NseFO:ND,BseCash:BC,Currency:NU,MDComm:MD".Split(","c)
            Dim ds As New DataSet : ds.Tables.Add(D.MasterTable(m(m.Length - 2), m(m.Length - 1)))
            ' Client finds a derivative's kind in Series too (XX for a future, as SetExpiries looks them up),
            ' holds the tick size as a whole number of paise (IsMultipleOfTick; its prices are whole paise,
            ' so currency's quarter paise is one), and looks contracts up by their expiry time: 2:30 PM (CreateDeriCondition,
            ' CreateCurrCondition), for MCX 23:59:59 (CreateCommodityCondition), as MasterTable holds them
            For Each r As DataRow In ds.Tables(0).Rows
                If r("Series") Is DBNull.Value AndAlso Not m.EndsWith("C") Then r("Series") = r("CpType")
                If r("TickSize") IsNot DBNull.Value Then r("TickSize") = Math.Ceiling(CDec(r("TickSize")) * 100)
            Next
            File.WriteAllBytes(Path.Combine(master, "ScripMaster" & m.Split(":"c)(0) & ".bin"), Store.Codec(ds))
        Next
        Dim dir As String = Path.Combine(D.DataDir, "www", "download")
        Directory.CreateDirectory(dir)
        Dim segs As List(Of String) = D.Scrips.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Exch")) & CStr(r("ExchType"))).Distinct.ToList
        ' the user's own groups (HeaderID 0) are listed under the header "User Defined"
        Dim h As New XElement("GroupHeaderMaster", New XElement("GroupHeader", New XElement("HeaderID", 0), New XElement("HeaderName", "User Defined")))
        Dim g As New XElement("GroupMaster"), dt As New XElement("GroupDetail")
        For i As Integer = 0 To segs.Count - 1
            Dim seg As String = segs(i)
            Dim nm As String = If(seg(0) = "N"c, "NSE", If(seg(0) = "B"c, "BSE", If(seg(0) = "M"c, "MCX", seg(0).ToString))) & " " & If(seg(1) = "C"c, "Cash", If(seg(1) = "D"c, "Derivatives", "Currency"))
            h.Add(New XElement("GroupHeader", New XElement("HeaderID", i + 1), New XElement("HeaderName", nm)))
            g.Add(New XElement("GMaster", New XElement("HeaderID", i + 1), New XElement("GroupName", nm), New XElement("ClientCode", "ALL"), New XElement("CreateDate", Today.ToString("dd-MMM-yyyy")), New XElement("Scope", "D")))
            For Each s As DataRow In D.Scrips.Rows
                If CStr(s("Exch")) & CStr(s("ExchType")) = seg Then dt.Add(New XElement("GDetail", New XElement("ClientCode", "ALL"), New XElement("GroupName", nm), New XElement("ScripCode", s("ScripCode")), New XElement("Exch", s("Exch")), New XElement("ExchType", s("ExchType")), New XElement("AddDate", Today.ToString("dd-MMM-yyyy"))))
            Next
        Next
        ' Client takes them from download, TradeStationMain (DownloadDefaultGroup, its scrips by Exch and ExchType too) from the masters' folder
        For Each d As String In {dir, master}
            h.Save(Path.Combine(d, "GroupHeaderMaster.xml")) : g.Save(Path.Combine(d, "GroupMaster.xml")) : dt.Save(Path.Combine(d, "GroupDetails.xml"))
        Next
        ' the address page: the stand-in listens on 127.0.0.1 only, so that is every caller's address
        File.WriteAllText(Path.Combine(D.DataDir, "www", "myip.aspx"), "Your IP: " & FeedIP.PadRight(15))
    End Sub

    ''' <summary>Client's GetExchConfirmation of an order it holds as sent to the exchange: the order's exchange confirmation
    ''' as its link gets it (2073/2074/2075 after its last place, modify or cancel; 280 bytes, an OrderEntryRequest, for MCX
    ''' an OrderEntryRequestForCommodity: exchange 4, type 5, broker order 8, scrip 12, terminal 16, symbol 32,
    ''' exchange order 56, client 64, side 84, quantities 88/92/96, rates in paise 100/104, time 108, flags 136-144), or,
    ''' while the order is not at the exchange, the 8-byte GetExchConfirmation (order id, request count) to ask again.</summary>
    Private Shared Function ExchConfirmation(ByVal id As String, ByVal count As UShort) As Byte()
        Dim o As DataRow
        SyncLock D.Lock
            o = D.Orders.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) CStr(x("BrokerOrderId")) = id)
        End SyncLock
        If o Is Nothing OrElse Val(o("ExchOrderId") & "") = 0 OrElse CStr(o("Status")).StartsWith("Rejected") Then
            Dim b(7) As Byte
            BitConverter.GetBytes(CUInt(Val(id))).CopyTo(b, 0) : BitConverter.GetBytes(count).CopyTo(b, 4)
            Return b
        End If
        Dim r(279) As Byte, comm As Boolean = CStr(o("Exch")) = "M"
        Dim s As DataRow = D.FindScrip(CStr(o("Exch")), CStr(o("ExchType")), CLng(o("ScripCode")))
        Dim i32 As Action(Of Integer, Object) = Sub(i, v) BitConverter.GetBytes(CInt(v)).CopyTo(r, i)
        Dim paise As Func(Of String, Integer) = Function(c) CInt(Decimal.Parse(CStr(o(c)), Globalization.CultureInfo.InvariantCulture) * 100)
        BitConverter.GetBytes(CShort(r.Length)).CopyTo(r, 0)
        BitConverter.GetBytes(CUShort(2073 + If(CStr(o("Status")) = "Cancelled", 2, Math.Max(0, "PMC".IndexOf(CStr(o("RequestType"))))))).CopyTo(r, 2)
        r(4) = CByte(AscW(CStr(o("Exch"))(0)))
        Dim at() As Integer = If(comm, {5, 8, 12, 16, 32, 56, 64, 74, 84, 88, 92, 96, 100, 104, 108, 140, 144}, {156, 160, 164, 168, 5, 88, 96, 106, 116, 120, 128, 132, 136, 140, 144, 212, -1})
        r(at(0)) = CByte(AscW(CStr(o("ExchType"))(0))) : i32(at(1), o("BrokerOrderId")) : i32(at(2), o("ScripCode"))
        BitConverter.GetBytes(CUShort(Val(o("TerminalId") & "") Mod 65536)).CopyTo(r, at(3)) : Put(r, at(4), If(s Is Nothing, CStr(o("ScripName")), CStr(s("Name"))), 10)
        BitConverter.GetBytes(CLng(o("ExchOrderId"))).CopyTo(r, at(5)) : Put(r, at(6), CStr(o("ClientCode")), 10) : Put(r, at(7), CStr(o("OrderRequesterCode") & ""), 10)
        BitConverter.GetBytes(CShort(If(CStr(o("BuySell")) = "B", 1, 2))).CopyTo(r, at(8)) : i32(at(9), o("DisclosedQty")) : i32(at(10), o("PendingQty")) : i32(at(11), o("Qty"))
        i32(at(12), paise("Rate")) : i32(at(13), paise("SLTriggerRate")) : i32(at(14), Val(o("ExchOrderTime") & "")) : i32(at(15), If(CStr(o("AtMarket")) = "Y", 1, 0))
        If comm Then i32(at(16), If(CStr(o("WithSL")) = "Y", 1, 0))
        Return r
    End Function
End Class

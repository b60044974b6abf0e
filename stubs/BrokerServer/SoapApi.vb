' Stands in for the broker's SOAP services (document/literal, wrapped): JalriMex service.asmx
' and RealReports Equity.asmx of the terminal. The reply element carries the namespace the
' request came in (each web method has its own), "<Method>Response/<Method>Result" as the .NET
' proxies read them; byte[] goes as base64 and XmlElement results as DataSet tables.
Imports System.IO.Compression
Imports System.Xml

Public Class SoapApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property

    ''' <summary>An XmlElement result: the tables of the set, read back by DataSet.ReadXml.</summary>
    Private Class XmlResult
        Public Tables As DataSet
        Public Sub New(ByVal ds As DataSet)
            Tables = ds
        End Sub
    End Class

    ''' <summary>A result with a ref/out parameter after it (e.g. bIsCompress).</summary>
    Private Class WithOut
        Public Value As Object, Name As String, OutValue As Object
    End Class

    Public Shared Function Handle(ByVal path As String, ByVal text As String, ByRef status As Integer) As String
        Dim doc As XDocument = XDocument.Parse(text)
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim op As XElement = doc.Root.Element(soap + "Body").Elements.First
        Dim p As List(Of String) = op.Elements.Select(Function(e) e.Value).ToList
        Dim name As String = op.Name.LocalName
        Dim result As Object
        Try
            result = Invoke(name, p, op)
        Catch ex As MissingMethodException
            status = 500
            Program.Log("SOAP " & name & " is not answered here")
            Return Envelope("<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" & Escape(ex.Message) & "</faultstring></soap:Fault>")
        End Try
        Program.Log("SOAP " & name & "(" & String.Join(", ", p.Select(Function(x) If(x.Length > 40, x.Substring(0, 40) & "...", x))) & ")")
        Dim sb As New StringBuilder
        sb.Append("<" & name & "Response xmlns=""" & op.Name.NamespaceName & """>")
        Dim outPart As String = ""
        Dim w As WithOut = TryCast(result, WithOut)
        If w IsNot Nothing Then
            result = w.Value
            outPart = "<" & w.Name & ">" & Value(w.OutValue) & "</" & w.Name & ">"
        End If
        If result IsNot Nothing Then sb.Append("<" & name & "Result>" & Value(result) & "</" & name & "Result>")
        sb.Append(outPart)
        sb.Append("</" & name & "Response>")
        Return Envelope(sb.ToString)
    End Function

    Private Shared Function Envelope(ByVal inner As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><soap:Body>" & inner & "</soap:Body></soap:Envelope>"
    End Function

    Private Shared Function Escape(ByVal s As String) As String
        Return Security.SecurityElement.Escape(s)
    End Function

    Private Shared Function Value(ByVal o As Object) As String
        If TypeOf o Is Byte() Then Return Convert.ToBase64String(CType(o, Byte()))
        If TypeOf o Is Boolean Then Return If(CBool(o), "true", "false")
        If TypeOf o Is DataSetResult Then
            Dim ds As DataSet = CType(o, DataSetResult).Data
            ds.AcceptChanges()
            Dim w As New StringWriter
            ds.WriteXmlSchema(w)
            ds.WriteXml(w, XmlWriteMode.DiffGram)
            ' the set's element must not take the namespace of the response element around it
            Dim x As String = w.ToString.Replace("<?xml version=""1.0"" encoding=""utf-16""?>", "")
            Dim i As Integer = x.IndexOf("<" & ds.DataSetName & ">")
            Return If(i < 0, x, x.Substring(0, i) & "<" & ds.DataSetName & " xmlns="""">" & x.Substring(i + ds.DataSetName.Length + 2))
        End If
        If TypeOf o Is XmlResult Then
            ' The proxy's XmlElement is the one element inside <Method>Result, so the tables go in a set element.
            Dim sb As New StringBuilder("<NewDataSet xmlns="""">")
            For Each t As DataTable In CType(o, XmlResult).Tables.Tables
                For Each r As DataRow In t.Rows
                    sb.Append("<" & t.TableName & ">")
                    For Each c As DataColumn In t.Columns
                        If r(c) IsNot DBNull.Value Then sb.Append("<" & c.ColumnName & ">" & Escape(Convert.ToString(r(c), Globalization.CultureInfo.InvariantCulture)) & "</" & c.ColumnName & ">")
                    Next
                    sb.Append("</" & t.TableName & ">")
                Next
            Next
            Return sb.Append("</NewDataSet>").ToString
        End If
        Return Escape(Convert.ToString(o, Globalization.CultureInfo.InvariantCulture))
    End Function

    ''' <summary>gzip of the DataSet XML with its schema (read back with XmlReadMode.ReadSchema).</summary>
    Private Shared Function Gzip(ByVal t As DataTable) As Byte()
        Dim ds As New DataSet("NewDataSet")
        ds.Tables.Add(t)
        Dim m As New MemoryStream
        Using z As New GZipStream(m, CompressionMode.Compress)
            ds.WriteXml(z, XmlWriteMode.WriteSchema)
        End Using
        Return m.ToArray
    End Function

    Private Shared Function Rows(ByVal src As DataTable, ByVal clients As List(Of String)) As DataTable
        Dim t As DataTable = src.Clone
        SyncLock D.Lock
            For Each r As DataRow In src.Rows
                If clients.Contains(CStr(r("ClientCode"))) Then t.ImportRow(r)
            Next
        End SyncLock
        ' a trade's product goes in the words TradeStationMain reads from its trade book (Delivery, Intraday)
        If t.Columns.Contains("delvIntra") Then
            For Each r As DataRow In t.Select("delvIntra IN ('D','I')")
                r("delvIntra") = If(CStr(r("delvIntra")) = "D", "Delivery", "Intraday")
            Next
        End If
        ' TradeStationMain works an MCX order's status out from its pending quantity (none is fully executed): a cancelled or refused one keeps its untraded quantity
        If t.Columns.Contains("Status") Then
            For Each r As DataRow In t.Select("Exch='M'")
                r("PendingQty") = Store.PendingAsAnswered(r)
            Next
        End If
        ' TradeStationMain's book reads a cash order's validity 1 (GTD) as VTD with its day, and 5 as FOK: a cash VTD order (booked 5) goes as 1
        If t.Columns.Contains("OrderValidity") Then
            For Each r As DataRow In t.Select("ExchType='C' AND OrderValidity=5")
                r("OrderValidity") = 1
            Next
        End If
        Return t
    End Function

    Private Shared Function One(ByVal code As String) As List(Of String)
        Return New List(Of String) From {code.Trim.ToUpper}
    End Function

    Private Shared Function Table(ByVal name As String, ByVal columns As String) As DataTable
        Dim t As New DataTable(name)
        For Each c As String In columns.Split(","c)
            t.Columns.Add(c)
        Next
        Return t
    End Function

    Private Shared Function Invoke(ByVal name As String, ByVal p As List(Of String), ByVal op As XElement) As Object
        D.MatchOrders()
        ' the MF service's methods come in its namespace; Client's order service has a GetExchConfirmation of its own
        Dim mf As Object = If(op.Name.NamespaceName = "http://tempuri.org/", MfApi.Invoke(name, op), Nothing)
        If mf IsNot Nothing Then Return If(TypeOf mf Is DataSet, New XmlResult(CType(mf, DataSet)), mf)
        Dim surv As Object = SurvApi.Invoke(name, op) : If surv IsNot Nothing Then Return surv
        Dim client As Object = ClientApi.Invoke(name, op) : If client IsNot Nothing Then Return client
        Dim chart As Object = ChartApi.Invoke(name, op) : If chart IsNot Nothing Then Return If(TypeOf chart Is DataSet, New XmlResult(CType(chart, DataSet)), chart)
        Dim dealer As Object = DealerApi.Invoke(name, op) : If dealer IsNot Nothing Then Return dealer
        Select Case name
            ' ---- RealReports Equity.asmx ----
            Case "OrdersBookCombinedEqComm" : Return Gzip(Rows(D.Orders, One(p(0))))
            Case "OrdersBookForManager" : Return Gzip(Rows(D.Orders, D.MappedClients(p(0))))
            Case "TradesBookCombinedEqComm" : Return Gzip(Rows(D.Trades, One(p(0))))
            Case "TradeBookOfAllClient" : Return Gzip(Rows(D.Trades, D.MappedClients(p(0))))
            Case "TradesBookCombinedEqCommV1"
                Dim ds As New DataSet : ds.Tables.Add(Rows(D.Trades, One(p(0)))) : Return New XmlResult(ds)
            Case "SpreadOrderBook", "SpreadOrderBookForManager"
                Dim ds As New DataSet("NewDataSet")
                ds.Tables.Add(Table("SpreadOrder", "ClientCode,BrokerOrderId,Status")) : ds.Tables.Add(Table("SpreadDetail", "BrokerOrderId,Qty,PendingQty"))
                Dim m As New MemoryStream
                Using z As New GZipStream(m, CompressionMode.Compress)
                    ds.WriteXml(z, XmlWriteMode.WriteSchema)
                End Using
                Return m.ToArray
            Case "getClientCategory"
                ' MyClientCategory: Category (10 bytes), 2 bytes padding, MaxQty and MaxValue (UInt32)
                Dim ms As New MemoryStream, w As New BinaryWriter(ms)
                w.Write(Encoding.ASCII.GetBytes("A".PadRight(10))) : w.Write(CShort(0))
                w.Write(CUInt(100000)) : w.Write(CUInt(Math.Max(0, Math.Min(UInteger.MaxValue, D.Margin(p(0).Trim.ToUpper)(0)))))
                Return ms.ToArray
            Case "GetTradeConfirmationNew" : Return TradeConfirmations(p(0).Trim.ToUpper, p(1).Trim)
            Case "MarginInfo", "MarginInfoRequest" : Return MarginBytes(p(0).Trim.ToUpper, name = "MarginInfoRequest")
            Case "GetScripDetail" : Return ScripDetail(CLng(p(0)), ChrW(CInt(p(1))).ToString, ChrW(CInt(p(2))).ToString)
            Case "HoldingV1"
                Dim t As DataTable = Table("Holding", "ClientCode,Exch,ExchType,ScripCode,ScripName,ISIN,Qty,AvgRate,LTP,Value")
                For Each h As DataRow In D.Holdings.Rows
                    If CStr(h("ClientCode")) <> p(0).Trim.ToUpper Then Continue For
                    Dim sc As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
                    Dim q As Integer = D.HeldQty(CStr(h("ClientCode")), CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
                    Dim lst As Decimal = D.LastRate(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
                    t.Rows.Add(h("ClientCode"), h("Exch"), h("ExchType"), h("ScripCode"), If(sc Is Nothing, "", sc("Name")), If(sc Is Nothing, "", sc("ISIN")), q, h("AvgRate"), lst, q * lst)
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "GetLatestScripUpdateNew"
                Dim ds As New DataSet : ds.Tables.Add(D.MasterTable(Nothing, Nothing)) : Return New XmlResult(ds)
            Case "GetVSAT_BlockRequest" : Return ""
            Case "PivotValue"
                ' classic floor pivots of the day's high, low and close
                Dim hlc() As Decimal = D.HighLowClose(ChrW(CInt(p(0))).ToString, ChrW(CInt(p(1))).ToString, CLng(p(2)))
                Dim pp As Decimal = Math.Round((hlc(0) + hlc(1) + hlc(2)) / 3, 2)
                Dim t As DataTable = Table("Table", "PivotPoint,R1,R2,S1,S2")
                t.Rows.Add(pp, 2 * pp - hlc(1), pp + hlc(0) - hlc(1), 2 * pp - hlc(0), pp - hlc(0) + hlc(1))
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)

            ' ---- OFS and OTB issues (Bidder): ofs.csv and otb.csv, open from IssueOpenDays to IssueCloseDays around today ----
            Case "OFSScripMaster", "OTBScripMaster"
                Dim t As DataTable = OpenIssues(If(name = "OFSScripMaster", "ofs.csv", "otb.csv"))
                For Each r As DataRow In t.Select()
                    If t.Select("ScripCode='" & CStr(r("ScripCode")) & "'")(0) IsNot r Then t.Rows.Remove(r)
                Next
                t.Columns.Remove("Category")
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "OFSCategories"
                Dim t As DataTable = OpenIssues("ofs.csv")
                t.Merge(OpenIssues("otb.csv"))
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "OFSOrdersBook", "OTBOrdersBook"
                ' the client's bids as DealerApi booked them from the dashboard's bid packets
                Dim t As DataTable = DealerApi.Bids.Clone
                SyncLock D.Lock
                    For Each r As DataRow In DealerApi.Bids.Rows
                        If CStr(r("ClientCode")) = p(0).Trim.ToUpper AndAlso CStr(r("Market")) = If(name = "OFSOrdersBook", "O", "T") Then t.ImportRow(r)
                    Next
                End SyncLock
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            ' ---- JalriMex service.asmx ----
            Case "LoginRequestXMLAuth", "LoginRequestXMLAuthClient" : Return PasswordLogin(Convert.FromBase64String(p(0)))
            Case "PasswordChange" : Return PasswordChange(Convert.FromBase64String(p(0)))
            Case "CheckDLLsVersionForManager" : Return VersionFlags(p(0))
            Case "AllMarketStatus"
                Dim j As JObject = JObject.Parse(RestApi.Handle("/MarketStatus", "", New Specialized.NameValueCollection, New List(Of String), 200))
                ' "Exch,ExchType,Y|" (open) or "...,N|" per segment, as frmMarketStatus reads it
                Return String.Concat(j("body")("Data").Select(Function(x) CStr(x("Exch")) & "," & CStr(x("ExchType")) & "," & CStr(x("ExchOpen")) & "|"))
            Case "GetClientSubscriptiondetails" : Return "U|P"
            Case "GetCampaigns" : Return New XmlResult(New DataSet)
            Case "DefultScrips"
                Dim t As DataTable = Table("Table", "Exch,ExchType,ScripCode")
                For Each s As DataRow In D.Scrips.Rows
                    If CStr(s("ExchType")) = "C" Then t.Rows.Add(s("Exch"), s("ExchType"), s("ScripCode"))
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "SendMsgOnLogin", "CheckBlockSell" : Return ""
            Case "GetBirthDay"
                Dim u As DataRow = D.FindUser(p(0))
                If u IsNot Nothing AndAlso CStr(u("DOB")).Length = 8 AndAlso CStr(u("DOB")).Substring(4) = Now.ToString("MMdd") Then Return "Happy Birthday " & CStr(u("Name")) & "!"
                Return ""
            Case "ForgotPassword_GetOwnerCode"
                ' status;text: 0 and 1 errors, 2 the owner (CommanForm.QuavotraMclient_LostFocus)
                Dim u As DataRow = D.FindUser(p(0))
                If u Is Nothing Then Return "1;Invalid code"
                Return "2;" & If(CStr(u("Manager") & "") = "", CStr(u("LoginId")), CStr(u("Manager")))
            Case "MappedClients"
                Dim t As DataTable = Table("Mapping", "ClientCode")
                For Each c As String In D.MappedClients(p(0))
                    t.Rows.Add(c)
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "SaveUserSystemInfo", "SetPLMRequest_New1", "SetBindingRequest_New1", "PLMsAllowed", "CheckService", "SetUserAction", "OrderTimeTrace" : Return Nothing
            Case "SetPLM" : Return 1
            Case "RunningAccountAuthorization_New"
                ' RunningAuthorization: client code (10), ..., agree Y or disagree N at 101, kept in users.csv
                Dim b() As Byte = Convert.FromBase64String(p(0)), u As DataRow = D.FindUser(Encoding.ASCII.GetString(b, 0, 10))
                If u Is Nothing Then Return False
                SyncLock D.Lock
                    u("RunningAuth") = ChrW(b(101)).ToString
                    D.WriteCsv("users.csv", D.Users)
                End SyncLock
                Return True
            Case "UploadFile"
                Dim dir As String = Path.Combine(D.DataDir, "uploads")
                Directory.CreateDirectory(dir)
                IO.File.WriteAllText(Path.Combine(dir, Path.GetFileName(p(1))), p(0))
                Return True
            Case "BulkOrderCount" : Return If(CInt(p(0)) = 5, 10, 50)
            Case "GetOrderWarningMessage"
                ' the exchange's notes on a scrip (surveillance stage, ASM/GSM, ...) from warnings.csv
                Dim t As DataTable = Table("Table", "Message")
                For Each w As DataRow In D.Warnings.Select("Exch='" & p(1).Replace("'", "") & "' AND ExchType='" & p(2).Replace("'", "") & "' AND ScripCode='" & CLng(Val(p(3))) & "'")
                    t.Rows.Add(w("Message"))
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "GetClientDPDetail"
                Dim u As DataRow = D.FindUser(p(0))
                If u Is Nothing Then Return "You are not authorized"
                Return "STUBBANK|" & CStr(u("LoginId"))
            Case "ChangeBCASTServerIPNew" : Return "127.0.0.1|127.0.0.1"
            Case "GetDownloadURL_New" : Return Program.Site & "/TTAvatar/Download/ExeVersion4/TTManager.exe" ' Client's new build (RestApi.VersionChanged)
            Case "HOCallRequestNew1"
                ' no calls: the header alone (length 8, HOCallResponse 85, no records)
                Return New WithOut With {.Value = BitConverter.GetBytes(8).Concat(BitConverter.GetBytes(85US)).Concat(BitConverter.GetBytes(0S)).ToArray, .Name = "bIsCompress", .OutValue = False}
            Case "GetIndiceValue" : Return New Byte() {}
            Case "GetIndices"
                ' the index master of indices.csv: an index the feed's ticks.csv plays is active, under
                ' the scrip code it is played with; values go out in hundredths (NumFormater 100)
                Dim played As New Dictionary(Of String, String)
                Dim f As String = Path.Combine(D.DataDir, "ticks.csv")
                If IO.File.Exists(f) Then
                    For Each v As String() In IO.File.ReadAllLines(f).Skip(1).Select(Function(l) l.Split(","c))
                        If v.Length > 9 AndAlso v(9).Trim <> "" Then played(v(9).Trim) = v(3)
                    Next
                End If
                Dim t As DataTable = Table("IndexMaster", "IndexId,ScripCode,Exch,IndexName,DecimalPlaces,Active,NumFormater")
                For Each r As DataRow In D.Indices.Rows
                    Dim id As String = CStr(r("IndexId"))
                    t.Rows.Add(id, If(played.ContainsKey(id), played(id), "0"), r("Exch"), r("IndexName"), "2", If(played.ContainsKey(id), "Y", "N"), "100")
                Next
                Dim ds As New DataSet : ds.Tables.Add(t) : Return New XmlResult(ds)
            Case "LogOut"
                D.CloseSession(p(0).Trim.ToUpper) : Return 1
            Case "GetClientCode"
                Dim l As String = String.Join(",", D.Users.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("Mobile")) = p(0).Trim).Select(Function(r) CStr(r("LoginId"))))
                Return If(l = "", "Not Authorized to user this server", l)
            Case "ForgotPassword"
                ' client, PAN, DOB yyyyMMdd, mobile: a new password goes to the log in place of a mail
                Dim u As DataRow = D.FindUser(p(0))
                If u Is Nothing OrElse CStr(u("DOB")) <> p(2).Trim OrElse CStr(u("Mobile")) <> p(3).Trim Then Return "Details do not match our records"
                Return NewPassword(u)
            Case "ForgotPassword_PWDResetNew"
                Dim u As DataRow = D.FindUser(p(0))
                If u Is Nothing Then Return "1;Invalid client code"
                If CInt(p(1)) = 3 Then Return "0;Account unlocked for " & CStr(u("LoginId"))
                Return "0;PLM reset for " & CStr(u("LoginId"))
            Case "ForgotPassword_Manager"
                ' status;text: 2 a refused password, 5 the manager's (or dealer's) own password checked
                ' (CommanForm.ActionOnForgetPassword), which stays his
                Dim u As DataRow = D.CheckPassword(p(0), p(1))
                If u Is Nothing OrElse CInt(u("ClientType")) < 2 Then Return "2;Invalid user ID or password"
                Return "5;Password verified for " & CStr(u("LoginId"))
            ' ---- TLService (ZalteRix): caller verification for call-centre agents ----
            Case "TLSecurityQuestion" : Return New DataSetResult(Questions(p(0).Trim.ToUpper, CInt(Val(p(1)))))
            Case "TLSecurityCheck"
                Dim want As DataSet = Questions(p(1).Trim.ToUpper, 0)
                If want.Tables.Count = 0 Then Return False
                Dim given As List(Of String) = op.Elements.First.Elements.Select(Function(e) e.Value.Trim).ToList
                Dim ok As Boolean = want.Tables(0).Rows.Cast(Of DataRow).All(Function(r) given.Contains(CStr(r("ID")) & "|" & CStr(r("Answer"))))
                Program.Log("security check of " & p(1) & ": " & If(ok, "passed", "failed"))
                Return ok
            ' ---- WebWireSurve (Surveillance): manager's view of a client ----
            Case "WIRECheckValidClient" : Return D.MappedClients(p(0)).Contains(p(1).Trim.ToUpper)
            Case "WireBOD" : Return Store.Codec(WireBod(p(0), p(1).Trim.ToUpper))
            Case "WIRELmtStat"
                Dim m() As Decimal = D.Margin(p(1).Trim.ToUpper)
                Return m(2).ToString("0") & "|" & m(2).ToString("0") & "|" & If(m(2) > 100000, "A", "B")
            Case "WIRERealTime" : Return Store.Codec(WireCash(p(0).Trim.ToUpper))
            Case "WireHoldingFNO" : Return Store.Codec(WireFno(p(1).Trim.ToUpper))
            Case "WireUndlv"
                Dim ds As New DataSet : ds.Tables.Add(Table("Undlv", "Br_ScripName,br_undlvqty,br_Edqty,UnAdjUndlvQty,br_rate,value,AdjVal")) : Return Store.Codec(ds)
            Case "WIREGetAllRequests" : Return WireRequests(p(1).Trim.ToUpper)
            Case "WIREContactInfo"
                Dim u As DataRow = D.FindUser(p(1))
                If u Is Nothing Then Return ""
                Dim n() As String = CStr(u("Name")).Split(" "c)
                Return String.Join("|", {CStr(u("LoginId")), "", n(0) & " ", If(n.Length > 1, n(1), ""), "", "", "", "", "", "", "", CStr(u("Mobile")), CStr(u("Email")), "STUBDP", CStr(u("LoginId"))})
            Case "WIREBrokerageInfo"
                ' the client's tariff of brokerage.csv: intra-settlement and fund charges, then % and minimum per trade/delivery (BSE, NSE), F&O per lot
                Dim f As String = Path.Combine(D.DataDir, "brokerage.csv")
                Dim row As String = If(IO.File.Exists(f), IO.File.ReadAllLines(f).Skip(1).FirstOrDefault(Function(l) l.Split(","c)(0).ToUpper = p(1).Trim.ToUpper), Nothing)
                Return If(row Is Nothing, "", p(1).Trim.ToUpper & "||" & String.Join("|", row.Split(","c).Skip(1)))
            Case "GetShortClients", "GetShortClientsHold"
                Dim ds As New DataSet : ds.Tables.Add(ShortClients(p(0), name = "GetShortClientsHold")) : Return Store.Codec(ds)
        End Select
        Throw New MissingMethodException("Method " & name & " is not served by this stand-in")
    End Function

    ''' <summary>The block after the 4-byte MSG_HEADER, as MySecurity.Encrypt made it (Rijndael, the
    ''' terminal's key and IV); the wrapper's fixed array may cut the last block, so no padding check.</summary>
    Private Shared Function Field(ByVal wrapped() As Byte, ByVal offset As Integer, ByVal length As Integer) As String
        Dim data() As Byte = wrapped.Skip(4).Take(((wrapped.Length - 4) \ 16) * 16).ToArray
        Dim aes As New Security.Cryptography.RijndaelManaged With {.Padding = Security.Cryptography.PaddingMode.None}
        Dim dec As Security.Cryptography.ICryptoTransform = aes.CreateDecryptor(Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), Encoding.ASCII.GetBytes("IV_PLACEHOLDER16"))
        Dim plain(data.Length - 1) As Byte
        Dim n As Integer = dec.TransformBlock(data, 0, data.Length, plain, 0)
        dec.TransformFinalBlock(data, 0, 0).CopyTo(plain, n)
        Return Encoding.ASCII.GetString(plain, offset, length).Trim(" "c, ChrW(0))
    End Function

    ''' <summary>UTF-8 XML of a DataSet, encrypted the way MySecurity.Decrypt reads it.</summary>
    Private Shared Function EncryptedXml(ByVal t As DataTable) As Byte()
        Dim ds As New DataSet("NewDataSet")
        ds.Tables.Add(t)
        Dim ms As New MemoryStream
        Using cs As New Security.Cryptography.CryptoStream(ms, New Security.Cryptography.RijndaelManaged().CreateEncryptor(Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES"), Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")), Security.Cryptography.CryptoStreamMode.Write)
            Dim b() As Byte = Encoding.UTF8.GetBytes(ds.GetXml)
            cs.Write(b, 0, b.Length)
        End Using
        Return ms.ToArray
    End Function

    Private Shared Function GeneralError(ByVal client As String, ByVal msg As String) As Byte()
        Dim t As DataTable = Table("GEResult", "ClientCode,ErrNo,Msg")
        t.Rows.Add(client, 1, msg)
        Return EncryptedXml(t)
    End Function

    ''' <summary>ClientLoginRequestWraper: client code (10), e-mail (50), password (12) lead the record.</summary>
    Private Shared Function PasswordLogin(ByVal req() As Byte) As Byte()
        Dim code As String = Field(req, 0, 10), mail As String = Field(req, 10, 50), pw As String = Field(req, 60, 12)
        Dim u As DataRow = D.CheckPassword(If(code = "", mail, code), pw)
        Program.Log("password login " & If(code = "", mail, code) & ": " & If(u Is Nothing, "refused", "accepted"))
        If u Is Nothing Then Return GeneralError(If(code = "", mail, code), "Invalid user ID or password")
        D.OpenSession(u)
        D.NoteLogin(CStr(u("LoginId")))
        Dim j As JObject = RestApi.LoginBody(u, "", Field(req, 157, 12))
        For Each kv In JObject.Parse(RestApi.ProfileJson(u))
            j(kv.Key) = kv.Value
        Next
        ' This reply is read with its times in seconds from 1980.
        For Each k As String In {"CleareDt", "ServerDt", "LastAccessedTime"}
            j(k) = CLng((CDate(j(k)) - New Date(1980, 1, 1)).TotalSeconds)
        Next
        Dim t As New DataTable("Table")
        For Each kv In j
            t.Columns.Add(kv.Key)
        Next
        t.Rows.Add(j.Properties.Select(Function(x) If(x.Value.Type = JTokenType.Date, CDate(x.Value).ToString("yyyy-MM-ddTHH:mm:ss"), CStr(x.Value))).ToArray)
        Return EncryptedXml(t)
    End Function

    ''' <summary>ClientPasswordChangeRequest: client code (10), old (12) and new (12) password; the
    ''' new one must be 8-12 characters with a letter and a digit and differ from the old.</summary>
    Private Shared Function PasswordChange(ByVal req() As Byte) As Byte()
        Dim code As String = Field(req, 0, 10), oldPw As String = Field(req, 10, 12), newPw As String = Field(req, 22, 12)
        ' TradeStationMain's password boxes type in capitals (CaseType UPPER), so the old password is compared without case
        Dim u As DataRow = D.FindUser(code)
        If u Is Nothing OrElse Not String.Equals(CStr(u("Password")), oldPw, StringComparison.OrdinalIgnoreCase) Then Return GeneralError(code, "Invalid old password")
        Dim t As DataTable = Table("Table", "Success,Msg,AddressFlag")
        If newPw.Length < 8 OrElse newPw.Length > 12 OrElse Not newPw.Any(AddressOf Char.IsDigit) OrElse Not newPw.Any(AddressOf Char.IsLetter) OrElse newPw = oldPw Then
            t.Rows.Add(1, "New password must be 8 to 12 characters with a letter and a digit, and differ from the old one", "N")
        Else
            SyncLock D.Lock
                u("Password") = newPw
                D.WriteCsv("users.csv", D.Users)
            End SyncLock
            Program.Log("password changed for " & code)
            t.Rows.Add(0, "Your password has been changed", "N")
        End If
        Return EncryptedXml(t)
    End Function

    Private Shared Function Typed(ByVal name As String, ByVal textCols As String, ByVal numCols As String) As DataTable
        Dim t As DataTable = Table(name, textCols)
        For Each c As String In numCols.Split(","c)
            t.Columns.Add(c, GetType(Double))
        Next
        Return t
    End Function

    ''' <summary>Beginning-of-day figures of one client: ledger and holding value from the data files.</summary>
    Private Shared Function WireBod(ByVal emp As String, ByVal client As String) As DataSet
        Dim t As DataTable = Typed("BOD", "LOGINID,BR_NAME,BRANCH,POA,BR_OPENDT,CM_PANNO,UnclearChqDt,MappedIn,Client_GC", "NBFCDEBIT,ALB,UNDELIVERED,ND,MTOM,UNCLRCHQ,BR_GHV,AHV,BR_ZHV,SPAN,GHVC,AHVC")
        Dim u As DataRow = D.FindUser(client)
        If u IsNot Nothing AndAlso D.MappedClients(emp).Contains(client) Then
            Dim hv As Double = 0
            For Each h As DataRow In D.Holdings.Rows
                If CStr(h("ClientCode")) = client Then hv += CDbl(D.LastRate(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))) * CInt(h("Qty"))
            Next
            Dim m() As Decimal = D.Margin(client)
            Dim mtom As Double = D.Positions(client).Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("MTOM")))
            t.Rows.Add(client, CStr(u("Name")), "HO", "Y", "20100101", "", "", "EQ", "A", 0, CDbl(m(0)), 0, 0, mtom, 0, hv, hv * 0.8, hv * 0.5, 0, If(CDbl(m(1)) = 0, 100, hv / Math.Max(1, CDbl(m(1))) * 100), 100)
        End If
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    ''' <summary>Cash holdings with the day's buys and sells against the last price, then the day's cash
    ''' trades in scrips not held on that exchange (BoD quantity nil).</summary>
    Private Shared Function WireCash(ByVal client As String) As DataSet
        Dim t As DataTable = Typed("Cash", "ScripName,wirecat", "BoDQty,PreviousClose,TotalVal,Wi_HairCutVal,ADJVal,buyqty,BAP,sellqty,SAP,LASTRATE")
        Dim pos As DataTable = D.Positions(client), seen As New List(Of DataRow)
        For Each h As DataRow In D.Holdings.Rows
            If CStr(h("ClientCode")) <> client Then Continue For
            Dim lst As Double = CDbl(D.LastRate(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode"))))
            Dim p As DataRow = pos.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("ScripCode")) = CStr(h("ScripCode")) AndAlso CStr(r("Exch")) = CStr(h("Exch")))
            If p IsNot Nothing Then seen.Add(p)
            Dim sc As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))
            t.Rows.Add(If(sc Is Nothing, CStr(h("ScripCode")), CStr(sc("Name"))), "A", CDbl(h("Qty")), lst, CDbl(h("Qty")) * lst, 0.2, CDbl(h("Qty")) * lst * 0.8,
                       If(p Is Nothing, 0, CDbl(p("BuyQty"))), If(p Is Nothing, 0, CDbl(p("BuyAvgRate"))), If(p Is Nothing, 0, CDbl(p("SellQty"))), If(p Is Nothing, 0, CDbl(p("SellAvgRate"))), lst)
        Next
        For Each p As DataRow In pos.Rows
            If CStr(p("ExchType")) <> "C" OrElse seen.Contains(p) Then Continue For
            Dim lst As Double = CDbl(p("LTP"))
            Dim sc As DataRow = D.FindScrip(CStr(p("Exch")), "C", CLng(p("ScripCode")))
            t.Rows.Add(If(sc Is Nothing, CStr(p("ScripName")), CStr(sc("Name"))), "A", 0, lst, 0, 0.2, 0, CDbl(p("BuyQty")), CDbl(p("BuyAvgRate")), CDbl(p("SellQty")), CDbl(p("SellAvgRate")), lst)
        Next
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    ''' <summary>The client's requests of requests.csv, each kind between "|||": its name, its column
    ''' heads and its rows, "||" apart, cells "|" apart (a request's date is Days after today).</summary>
    Private Shared Function WireRequests(ByVal client As String) As String
        Dim f As String = Path.Combine(D.DataDir, "requests.csv")
        Dim sb As New StringBuilder("|||")
        If Not File.Exists(f) Then Return sb.ToString
        Dim lines() As String = File.ReadAllLines(f)
        Dim head() As String = lines(0).Split(","c)
        For Each kind In lines.Skip(1).Select(Function(l) l.Split(","c)).Where(Function(v) v.Length = head.Length AndAlso v(0).ToUpper = client).GroupBy(Function(v) v(1))
            sb.Append(kind.Key & "||Date|" & String.Join("|", head.Skip(3)))
            For Each v() As String In kind
                sb.Append("||" & Today.AddDays(CInt(v(2))).ToString("dd-MMM-yyyy") & "|" & String.Join("|", v.Skip(3)))
            Next
            sb.Append("|||")
        Next
        Return sb.ToString
    End Function

    Private Shared Function WireFno(ByVal client As String) As DataSet
        Dim t As DataTable = Typed("FNO", "fo_symbol,fo_productcd,fo_expirydt,fo_callput", "fo_buy,fo_sell,fo_net,fo_avgrate,ms_lastprice,margin,fo_strikeprice")
        For Each r As DataRow In D.Positions(client).Rows
            If CStr(r("ExchType")) <> "D" Then Continue For
            Dim sc As DataRow = D.FindScrip(CStr(r("Exch")), "D", CLng(r("ScripCode")))
            Dim net As Double = CDbl(r("NetQty"))
            t.Rows.Add(CStr(r("ScripName")), If(sc Is Nothing, "", CStr(sc("Instrument"))), If(sc Is Nothing, "", New Date(1980, 1, 1).AddSeconds(CLng(sc("Expiry"))).ToString("dd-MMM-yyyy")), If(sc Is Nothing, "", CStr(sc("CpType"))),
                       CDbl(r("BuyQty")), CDbl(r("SellQty")), net, If(net >= 0, CDbl(r("BuyAvgRate")), CDbl(r("SellAvgRate"))), CDbl(r("LTP")), Math.Abs(net) * CDbl(r("LTP")) * 0.15, If(sc Is Nothing, 0, CDbl(sc("StrikeRate"))))
        Next
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    ''' <summary>The manager's clients' net delivery sales of the day (or their start-of-day holdings).</summary>
    Private Shared Function ShortClients(ByVal emp As String, ByVal holdings As Boolean) As DataTable
        Dim t As DataTable = If(holdings, Typed("Hold", "ClientCode,NSECode,BSECode", "BodQty"), Typed("Short", "ClientCode,ScripCode,ScripName,Exch", "Qty,Value,Networth"))
        For Each c As String In D.MappedClients(emp)
            If holdings Then
                For Each h As DataRow In D.Holdings.Rows
                    If CStr(h("ClientCode")) = c Then t.Rows.Add(c, If(CStr(h("Exch")) = "N", CStr(h("ScripCode")), ""), If(CStr(h("Exch")) = "B", CStr(h("ScripCode")), ""), CDbl(h("Qty")))
                Next
                Continue For
            End If
            ' the day's net sales of delivery: Qty is the quantity sold (negative), held against the BodQty above by the terminal
            For Each r As DataRow In D.Positions(c).Rows
                If CStr(r("ExchType")) <> "C" OrElse CStr(r("delvIntra")) <> "D" Then Continue For
                Dim sold As Double = CDbl(r("NetQty"))
                If sold < 0 Then t.Rows.Add(c, CStr(r("ScripCode")), CStr(r("ScripName")), CStr(r("Exch")), sold, sold * CDbl(r("LTP")), CDbl(D.Margin(c)(2)))
            Next
        Next
        Return t
    End Function

    ''' <summary>A DataSet result (schema + diffgram, as a .NET DataSet return is read).</summary>
    Private Class DataSetResult
        Public Data As DataSet
        Public Sub New(ByVal ds As DataSet)
            Data = ds
        End Sub
    End Class

    ''' <summary>Three questions from the client's own record; the right answer is in Answer.</summary>
    Private Shared Function Questions(ByVal client As String, ByVal attempt As Integer) As DataSet
        Dim u As DataRow = D.FindUser(client)
        If u Is Nothing Then Return New DataSet("NoRecord")
        If attempt >= 3 Then Return New DataSet("OverLimit")
        Dim t As DataTable = Table("Table", "ID,Question,Answer,Option1,Option2,Option3,ClientCode")
        Dim dob As Date = Date.ParseExact(CStr(u("DOB")), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        Dim mob As String = CStr(u("Mobile"))
        t.Rows.Add("1", "What is your date of birth?", dob.ToString("dd-MM-yyyy"), dob.AddDays(3).ToString("dd-MM-yyyy"), dob.AddMonths(-2).ToString("dd-MM-yyyy"), dob.AddYears(1).ToString("dd-MM-yyyy"), CStr(u("LoginId")))
        t.Rows.Add("2", "Last four digits of your registered mobile?", mob.Substring(mob.Length - 4), "4821", "7730", "1296", CStr(u("LoginId")))
        t.Rows.Add("3", "Your registered e-mail?", CStr(u("Email")), "info@example.com", "help@example.com", "mail@example.com", CStr(u("LoginId")))
        Dim ds As New DataSet("Question") : ds.Tables.Add(t)
        Return ds
    End Function

    ''' <summary>MSG_HEADER2 (Integer length, UShort code, Short count) and one CommonTrade (80 bytes,
    ''' default alignment) per trade of the exchange order; prices in paise (currency: 1/10^7 NSE, 1/10^4 BSE).</summary>
    Private Shared Function TradeConfirmations(ByVal client As String, ByVal exchOrderId As String) As Byte()
        Dim rows As List(Of DataRow)
        SyncLock D.Lock
            rows = D.Trades.Rows.Cast(Of DataRow).Where(Function(t) CStr(t("ClientCode")) = client AndAlso CStr(t("ExchangeOrderID")) = exchOrderId).ToList
        End SyncLock
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(8 + rows.Count * 80) : w.Write(CUShort(2222)) : w.Write(CShort(rows.Count))
        For Each t As DataRow In rows
            Dim rec(79) As Byte
            Dim b As New BinaryWriter(New MemoryStream(rec))
            Dim ex As String = CStr(t("Exch")), ty As String = CStr(t("ExchType"))
            Dim scale As Decimal = If(ex = "N" AndAlso ty = "U", 10000000D, If(ty = "U", 10000D, 100D))
            b.Write(CShort(80)) : b.Write(CUShort(2222)) : b.Write(CByte(AscW(ex))) : b.Write(CByte(AscW(ty))) : b.Write(CShort(0))
            b.Write(CInt(t("ScripCode"))) : b.Write(Encoding.ASCII.GetBytes(CStr(t("ScripName")).PadRight(10).Substring(0, 10)))
            b.Write(Encoding.ASCII.GetBytes(client.PadRight(10).Substring(0, 10))) : b.Write(Encoding.ASCII.GetBytes("EQ"))
            b.Write(CShort(If(CStr(t("BuySell")) = "B", 1, 2))) : b.Write(CInt(t("Qty")))
            b.Write(CInt(Decimal.Parse(CStr(t("Rate")), Globalization.CultureInfo.InvariantCulture) * scale)) : b.Write(CInt(t("OrgQty"))) : b.Write(CInt(t("PendingQty")))
            b.Write(0) : b.Write(CLng(t("ExchangeOrderID"))) : b.Write(CInt(t("ExchangeTradeID")))
            b.Write(CInt(t("ExchangeTradeTime"))) : b.Write(CByte(AscW(CStr(t("delvIntra")))))
            w.Write(rec)
        Next
        Return ms.ToArray
    End Function

    ''' <summary>The issues of ofs.csv or otb.csv open now (one row per category), with their opening
    ''' and closing times.</summary>
    Public Shared Function OpenIssues(ByVal file As String) As DataTable
        Dim t As New DataTable("Table")
        Dim f As String = Path.Combine(D.DataDir, file)
        If Not IO.File.Exists(f) Then Return t
        Dim lines() As String = IO.File.ReadAllLines(f)
        For Each h As String In lines(0).Split(","c)
            t.Columns.Add(h)
        Next
        t.Columns.Add("IssueOpenDT") : t.Columns.Add("IssueCloseDT")
        For Each l As String In lines.Skip(1).Where(Function(x) x.Trim <> "")
            Dim r As DataRow = t.Rows.Add(l.Split(","c).Take(t.Columns.Count - 2).ToArray)
            Dim opens As Date = Now.Date.AddDays(CInt(r("IssueOpenDays"))), closes As Date = Now.Date.AddDays(CInt(r("IssueCloseDays"))).AddHours(15.5)
            If Now < opens OrElse Now > closes Then t.Rows.Remove(r) : Continue For
            r("IssueOpenDT") = opens.ToString("yyyy-MM-ddTHH:mm:ss") : r("IssueCloseDT") = closes.ToString("yyyy-MM-ddTHH:mm:ss")
        Next
        t.Columns.Remove("IssueOpenDays") : t.Columns.Remove("IssueCloseDays")
        Return t
    End Function

    Private Shared Function NewPassword(ByVal u As DataRow) As String
        Dim pw As String = "Pw" & New Random().Next(100000, 999999).ToString & "x"
        SyncLock D.Lock
            u("Password") = pw
            D.WriteCsv("users.csv", D.Users)
        End SyncLock
        Program.Log("new password for " & CStr(u("LoginId")) & ": " & pw)
        Return "A new password has been sent to your registered e-mail " & CStr(u("Email"))
    End Function

    ''' <summary>MarginInfoResponse: MSG_HEADER (Short length, UShort code 41), 10-byte client code,
    ''' padding to 4, fourteen Integers: ledger, ..., ALB, ..., gross margin, then the slot TradeStationMain shows as margin
    ''' blocked for open positions and Client (MarginInfoRequest) as their MTM (for Client the money held in positions
    ''' goes in undelivered value, off its ALB), margin blocked for pending orders, available margin.</summary>
    Private Shared Function MarginBytes(ByVal client As String, ByVal older As Boolean) As Byte()
        Dim m() As Decimal
        SyncLock D.Lock
            m = D.Margin(client)
        End SyncLock
        Dim held As Decimal = If(older, m(1) - m(3) + m(4), 0D)
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(CShort(72)) : w.Write(CUShort(41))
        w.Write(Encoding.ASCII.GetBytes(client.PadRight(10).Substring(0, 10)))
        w.Write(CShort(0))
        For Each v As Decimal In {m(0), 0D, held, 0D, 0D, m(0) - held, 0D, 0D, 0D, 0D, m(0) - held, If(older, m(4), m(1) - m(3)), m(3), m(2)}
            w.Write(CInt(Math.Round(v)))
        Next
        Return ms.ToArray
    End Function

    ''' <summary>"|"-separated: name, instrument, DPR, lot, ISIN, tick, 52w-high date and rate,
    ''' 52w-low date and rate, issued capital, freeze %, face value, seven event dates, then Exch, ExchType, ScripCode.
    ''' MCX's (SetScripDetailInfoCommodity): name, lot, tick in paise, DPR, quantity and delivery unit, price quotation
    ''' (a lot holds Multiplier units of the quoted price), max order value and size (-1: no limit), contract, tender and
    ''' delivery start dates, their end dates, initial buy and sell margins (a buy blocks its value, a short sale
    ''' nothing), special ones, a spare field, life-time high and low (the day's), % flags of the margins, spread benefit.
    ''' NSE and BSE currency's (SetScripDetailInfoCurrency): name, instrument, DPR, lot, ISIN, tick in 1/10,000,000, 52w-high date and
    ''' rate, 52w-low date and rate, initial buy and sell margins (an order blocks its value), special ones, delivery start and
    ''' end dates (1/1/1970: none), maturity, issue start and end and listing dates, freeze quantity (20 lots), base price (the
    ''' previous close), multiplier, minimum lot.</summary>
    Private Shared Function ScripDetail(ByVal code As Long, ByVal exch As String, ByVal exchType As String) As String
        Dim s As DataRow = D.FindScrip(exch, exchType, code)
        If s Is Nothing Then Return ""
        Dim lst As Decimal = D.LastRate(exch, exchType, code)
        Dim dpr As String = (lst * 0.8D).ToString("0.00") & "-" & (lst * 1.2D).ToString("0.00")
        Dim hlc() As Decimal = D.HighLowClose(exch, exchType, code)
        Dim expiry As Date = New Date(1980, 1, 1).AddSeconds(CLng(s("Expiry"))), ends As String = expiry.ToString("dd/MM/yyyy"), open As String = "--/--/----"
        If exch = "M" AndAlso exchType = "D" Then
            Return String.Join("|", {CStr(s("FullName")), CStr(s("MktLot")), (CDec(s("TickSize")) * 100).ToString("0"), dpr, CStr(s("Multiplier")), CStr(s("Multiplier")), "1", "-1", "-1", open, open, open, ends, ends, ends,
                                     "100", "0", "0", "0", "0", hlc(0).ToString("0.00"), hlc(1).ToString("0.00"), "1", "1", "0", exch, exchType, CStr(code), ""})
        End If
        If (exch = "N" OrElse exch = "B") AndAlso exchType = "U" Then
            Dim none1970 As String = "1/1/1970"
            Return String.Join("|", {CStr(s("FullName")), CStr(s("Instrument")), dpr, CStr(s("MktLot")), CStr(s("ISIN") & ""), (CDec(s("TickSize")) * 10000000D).ToString("0"), Now.ToString("yyyyMMdd"), hlc(0).ToString("0.00"),
                                     Now.ToString("yyyyMMdd"), hlc(1).ToString("0.00"), "100", "100", "0", "0", none1970, ends, expiry.ToString("ddMMMyyyy"), none1970, none1970, none1970,
                                     CStr(20 * CInt(s("MktLot"))), hlc(2).ToString("0.00"), CStr(s("Multiplier")), CStr(s("MktLot")), exch, exchType, CStr(code), ""})
        End If
        Dim none As String = "1/1/1980"   ' fields 13-19 are dates of corporate events; none here
        Return String.Join("|", {CStr(s("FullName")), CStr(s("Instrument")), dpr, CStr(s("MktLot")), CStr(s("ISIN") & ""), CStr(s("TickSize")), Now.ToString("yyyyMMdd"), hlc(0).ToString("0.00"),
                                 Now.ToString("yyyyMMdd"), hlc(1).ToString("0.00"), "0", "20", "1", none, none, none, none, none, none, none, exch, exchType, CStr(code), ""})
    End Function

    ''' <summary>Launcher version check: one flag per comma-separated version, "T" when the file is
    ''' current (or www/versions.txt names no version for that place), "F" when it must be fetched.</summary>
    Private Shared Function VersionFlags(ByVal versions As String) As String
        Dim f As String = Path.Combine(D.DataDir, "www", "versions.txt")
        Dim want() As String = If(IO.File.Exists(f), IO.File.ReadAllText(f).Trim.Split(","c), New String() {})
        Dim have() As String = versions.Split(","c)
        Dim sb As New StringBuilder
        For i As Integer = 0 To have.Length - 1
            sb.Append(If(i < want.Length AndAlso want(i).Trim <> "" AndAlso want(i).Trim <> have(i).Trim, "F", "T"))
        Next
        Return sb.ToString
    End Function
End Class

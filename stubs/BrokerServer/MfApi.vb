' Stands in for the broker's mutual-fund web service (MFWeb Service.asmx of MutualFund):
' the scheme master and NAVs of schemes.csv, MF orders kept in mforders.csv (pending until the
' first confirmation poll, then placed on the exchange, where they can be modified or cancelled
' until they are allotted at the NAV on a later day), holdings from mfholdings.csv plus allotted
' orders. Replies are DataSetCodec bytes (Deflate of a binary-formatted DataSet).
Public Class MfApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property
    Private Shared m_Orders As DataTable
    Private Shared m_Schemes As DataTable
    Private Shared m_Holdings As DataTable

    Private Shared Function Csv(ByVal name As String, ByVal schema As DataTable) As DataTable
        Dim t As DataTable = If(schema, New DataTable(Path.GetFileNameWithoutExtension(name)))
        Dim f As String = Path.Combine(D.DataDir, name)
        If Not File.Exists(f) Then Return t
        Dim lines() As String = File.ReadAllLines(f)
        Dim head() As String = lines(0).Split(","c)
        For Each h As String In head
            If Not t.Columns.Contains(h) Then t.Columns.Add(h)
        Next
        For Each l As String In lines.Skip(1).Where(Function(x) x.Trim <> "")
            Dim r As DataRow = t.NewRow
            Dim v() As String = l.Split(","c)
            For c As Integer = 0 To Math.Min(v.Length, head.Length) - 1
                r(head(c)) = v(c)
            Next
            t.Rows.Add(r)
        Next
        Return t
    End Function

    ''' <summary>Loads the MF files and writes SchemeMasterMF.bin for the scheme download.</summary>
    Public Shared Sub Load()
        m_Schemes = Csv("schemes.csv", Nothing)
        m_Holdings = Csv("mfholdings.csv", Nothing)
        Dim o As New DataTable("MFOrder")
        For Each c As String In "ClientCode,OrderRequesterCode,BrokerOrderID,SchemeCode,Exch,Symbol,Name,BuySell,QtyDecIndicator,Units,NAV,Status,ValDecIndicator,Amount,PurchaseType,FolioNo,RequestType,ExchOrderID,NavDate,ExchOrderTime,OldOrderAmount,OldOrderUnits,Reason".Split(","c)
            o.Columns.Add(c)
        Next
        m_Orders = Csv("mforders.csv", o)
        ' orders placed on an earlier day are allotted at the NAV: units for a purchase, amount for a redemption
        For Each r As DataRow In m_Orders.Rows
            If (CStr(r("Status")) = "Placed" OrElse CStr(r("Status")) = "Modified") AndAlso CLng(r("NavDate")) < NavDate() Then
                Dim nav As Decimal = Dec(r("NAV"))
                If CStr(r("BuySell")) = "B" Then r("Units") = Math.Round(Dec(r("Amount")) / nav, 3).ToString(Globalization.CultureInfo.InvariantCulture) Else r("Amount") = Math.Round(Dec(r("Units")) * nav, 2).ToString(Globalization.CultureInfo.InvariantCulture)
                r("Status") = "Confirmed"
            End If
        Next
        Dim m As New DataTable("Table")
        For Each c As String In "SchemeCode:I,Exch,CategoryCode,Symbol,Series,Name,ISIN,NavDate:L,BuyNAVPrice:D,SellNAVPrice:D,MinSubscrFresh:D,MinSubscrAddl:D,MinSellUnits:D".Split(","c)
            Dim p() As String = c.Split(":"c)
            m.Columns.Add(p(0), If(p.Length = 1, GetType(String), If(p(1) = "I", GetType(Integer), If(p(1) = "L", GetType(Long), GetType(Decimal)))))
        Next
        For Each s As DataRow In m_Schemes.Rows
            m.Rows.Add(CInt(s("SchemeCode")), s("Exch"), s("CategoryCode"), s("Symbol"), s("Series"), s("Name"), s("ISIN"), NavDate(), Dec(s("NAV")), Dec(s("NAV")), Dec(s("MinSubscrFresh")), Dec(s("MinSubscrAddl")), Dec(s("MinSellUnits")))
        Next
        Dim ds As New DataSet : ds.Tables.Add(m)
        Dim dir As String = Path.Combine(D.DataDir, "www", "Download", "TTADVClient")
        Directory.CreateDirectory(dir)
        File.WriteAllBytes(Path.Combine(dir, "SchemeMasterMF.bin"), Store.Codec(ds))
    End Sub

    Private Shared Function Dec(ByVal o As Object) As Decimal
        Return If(o Is DBNull.Value OrElse CStr(o) = "", 0D, Decimal.Parse(CStr(o), Globalization.CultureInfo.InvariantCulture))
    End Function

    ''' <summary>
    ''' Every NAV date this stub reports is midnight of today, counted in seconds from 1980-01-01,
    ''' whatever day the NAV in schemes.csv belongs to. The broker's service gives the date of the
    ''' NAV itself.
    ''' </summary>
    Private Shared Function NavDate() As Long
        Return CLng((Now.Date - New Date(1980, 1, 1)).TotalSeconds)
    End Function

    Private Shared Function Scheme(ByVal code As String, ByVal exch As String) As DataRow
        Return m_Schemes.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("SchemeCode")) = code.Trim AndAlso CStr(r("Exch")) = exch.Trim.Substring(0, 1))
    End Function

    Private Shared Function Save() As Boolean
        D.WriteCsv("mforders.csv", m_Orders)
        Return True
    End Function

    ''' <summary>Amount of the client's MF purchases not yet paid from the ledger.</summary>
    Public Shared Function BuyAmount(ByVal client As String) As Decimal
        If m_Orders Is Nothing Then Return 0
        Return m_Orders.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("ClientCode")) = client AndAlso CStr(r("BuySell")) = "B" AndAlso CStr(r("Status")) <> "Cancelled" AndAlso CStr(r("Status")) <> "Rejected").Sum(Function(r) Dec(r("Amount")))
    End Function

    Private Shared Function HeldUnits(ByVal client As String, ByVal code As String, ByVal exch As String) As Decimal
        Dim u As Decimal = m_Holdings.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("ClientCode")) = client AndAlso CStr(r("SchemeCode")) = code AndAlso CStr(r("Exch")) = exch).Sum(Function(r) Dec(r("Units")))
        For Each r As DataRow In m_Orders.Rows
            If CStr(r("ClientCode")) = client AndAlso CStr(r("SchemeCode")) = code AndAlso CStr(r("Exch")) = exch AndAlso CStr(r("Status")) <> "Cancelled" AndAlso CStr(r("Status")) <> "Rejected" Then
                If CStr(r("BuySell")) = "S" Then u -= Dec(r("Units")) Else If CStr(r("Status")) = "Confirmed" Then u += Dec(r("Units"))
            End If
        Next
        Return u
    End Function

    Private Shared Function Reply(ByVal status As Integer, ByVal reason As String, ByVal id As String) As Byte()
        Dim t As New DataTable("Table")
        t.Columns.Add("Status", GetType(Integer)) : t.Columns.Add("Reason") : t.Columns.Add("BrokerOrderID")
        t.Rows.Add(status, reason, id)
        Dim ds As New DataSet : ds.Tables.Add(t)
        Return Store.Codec(ds)
    End Function

    Private Shared Function A(ByVal op As XElement, ByVal name As String) As String
        Dim e As XElement = op.Elements.FirstOrDefault(Function(x) x.Name.LocalName = name)
        Return If(e Is Nothing, "", e.Value)
    End Function

    ''' <summary>Answers one MFWeb method, or returns Nothing when the name is not one of them.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        SyncLock D.Lock
            If m_Orders Is Nothing Then Load()
            Select Case name
                Case "GetSchemeNav"
                    Dim t As New DataTable("Table")
                    For Each c As String In "SchemeCode,Exch,NavDate,MinSubscrAddl,BuyNAVPrice,SellNAVPrice,MinSubscrFresh,PrevBuyNav,PrevSellNav".Split(","c)
                        t.Columns.Add(c, If(c = "Exch", GetType(String), GetType(Decimal)))
                    Next
                    For Each id As String In A(op, "SchemeId").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim s As DataRow = Scheme(id.Substring(1), id.Substring(0, 1))
                        If s IsNot Nothing Then t.Rows.Add(Dec(s("SchemeCode")), s("Exch"), NavDate(), Dec(s("MinSubscrAddl")), Dec(s("NAV")), Dec(s("NAV")), Dec(s("MinSubscrFresh")), Dec(s("PrevNAV")), Dec(s("PrevNAV")))
                    Next
                    Dim ds As New DataSet : ds.Tables.Add(t) : Return Store.Codec(ds)
                Case "GetOrderBook"
                    ' the reply's codes, ids, times and amounts are numbers
                    Dim t As DataTable = m_Orders.Clone
                    For Each c As DataColumn In t.Columns
                        If ",SchemeCode,QtyDecIndicator,ValDecIndicator,BrokerOrderID,ExchOrderID,NavDate,ExchOrderTime,".Contains("," & c.ColumnName & ",") Then c.DataType = GetType(Long)
                        If ",Units,NAV,Amount,OldOrderAmount,OldOrderUnits,".Contains("," & c.ColumnName & ",") Then c.DataType = GetType(Decimal)
                    Next
                    For Each r As DataRow In m_Orders.Rows
                        If CStr(r("ClientCode")) = A(op, "sClientCode").Trim.ToUpper Then t.ImportRow(r)
                    Next
                    Dim ds As New DataSet : ds.Tables.Add(t) : Return Store.Codec(ds)
                Case "GetHoldingReport"
                    Dim client As String = A(op, "sClientCode").Trim.ToUpper
                    Dim t As New DataTable("Holding")
                    For Each c As String In "NSESchemeCode:I,BSESchemeCode:I,NSESymbol,BSESymbol,NSESeries,BSESeries,schemename,units:D,currentnav:D,currentvalue:D,ISIN".Split(","c)
                        t.Columns.Add(c.Split(":"c)(0), If(c.EndsWith(":I"), GetType(Integer), If(c.EndsWith(":D"), GetType(Decimal), GetType(String))))
                    Next
                    For Each s As DataRow In m_Schemes.Rows
                        Dim u As Decimal = HeldUnits(client, CStr(s("SchemeCode")), CStr(s("Exch")))
                        If u <= 0 Then Continue For
                        Dim n As Boolean = CStr(s("Exch")) = "N"
                        t.Rows.Add(If(n, s("SchemeCode"), 0), If(n, 0, s("SchemeCode")), If(n, s("Symbol"), ""), If(n, "", s("Symbol")), If(n, s("Series"), ""), If(n, "", s("Series")), s("Name"), u, Dec(s("NAV")), Math.Round(u * Dec(s("NAV")), 2), s("ISIN"))
                    Next
                    Dim ds As New DataSet : ds.Tables.Add(t) : Return Store.Codec(ds)
                Case "PlaceOrder", "PlaceOrder_New", "PlaceOrderNSE_MF", "PlaceOrderNSE_MF_New" : Return Place(op)
                Case "GetExchConfirmation" : Return Confirm(CStr(A(op, "p_lBrokerOrderID")), CInt(Val(A(op, "p_iRequestCount"))))
            End Select
        End SyncLock
        Return Nothing
    End Function

    Private Shared Function Place(ByVal op As XElement) As Byte()
        Dim client As String = A(op, "sClientCode").Trim.ToUpper
        Dim kind As String = A(op, "OrderType").Trim.ToUpper
        If Not D.HasSession(client) AndAlso Not D.HasSession(A(op, "sOrderRequesterCode")) Then Return Reply(1, "Session expired", "0")
        If kind = "M" OrElse kind = "C" Then
            Dim o As DataRow = m_Orders.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("ClientCode")) = client AndAlso (CStr(r("ExchOrderID")) = A(op, "OrderNum") OrElse CStr(r("BrokerOrderID")) = A(op, "OrderNum")))
            If o Is Nothing Then Return Reply(1, "Order not found", "0")
            If CStr(o("Status")) <> "Placed" AndAlso CStr(o("Status")) <> "Modified" Then Return Reply(1, "Order is already " & CStr(o("Status")), CStr(o("BrokerOrderID")))
            o("RequestType") = kind : o("OldOrderAmount") = o("Amount") : o("OldOrderUnits") = o("Units")
            If kind = "C" Then
                o("Status") = "Cancelled"
            Else
                o("Amount") = Dec(A(op, "PurchasAmount")) : o("Units") = Dec(A(op, "RedeemQty")) : o("Status") = "Modified"
            End If
            Save()
            Return Reply(0, If(kind = "C", "Order cancelled", "Order modified"), CStr(o("BrokerOrderID")))
        End If
        Dim s As DataRow = Scheme(A(op, "iSchemeCode"), A(op, "sExch"))
        Dim bs As String = A(op, "sBuySell").Trim.ToUpper
        Dim amount As Decimal = Dec(A(op, "PurchasAmount")), units As Decimal = Dec(A(op, "RedeemQty"))
        Dim reason As String = ""
        If s Is Nothing Then
            reason = "Invalid scheme"
        ElseIf bs = "B" AndAlso amount < Dec(s("MinSubscrAddl")) Then
            reason = "Amount is below the minimum " & CStr(s("MinSubscrAddl"))
        ElseIf bs = "B" AndAlso amount > D.Margin(client)(2) Then
            reason = "Insufficient funds"
        ElseIf bs = "S" AndAlso (units <= 0 OrElse units > HeldUnits(client, CStr(s("SchemeCode")), CStr(s("Exch")))) Then
            reason = "Insufficient units to redeem"
        End If
        Dim id As Integer = m_Orders.Rows.Count + 1
        m_Orders.Rows.Add(client, A(op, "sOrderRequesterCode"), id, A(op, "iSchemeCode"), A(op, "sExch").Substring(0, 1), A(op, "sSymbol"), If(s Is Nothing, "", s("Name")), bs, "3",
                          units.ToString(Globalization.CultureInfo.InvariantCulture), If(s Is Nothing, "0", CStr(s("NAV"))), If(reason = "", "Pending", "Rejected"), "2", amount.ToString(Globalization.CultureInfo.InvariantCulture),
                          Left(A(op, "sPurchaseType"), 1), A(op, "FolioNo"), "P", "0", NavDate(), "0", "0", "0", reason)
        Save()
        Program.Log("MF order " & id & " " & client & " " & bs & " " & A(op, "iSchemeCode") & ": " & If(reason = "", "Pending", reason))
        Return Reply(If(reason = "", 0, 1), If(reason = "", "Order accepted", reason), id.ToString)
    End Function

    ''' <summary>Exchange confirmation: the first poll places a pending order on the exchange (its
    ''' exchange order id and time); the reply tells the order's state.</summary>
    Private Shared Function Confirm(ByVal id As String, ByVal count As Integer) As Object
        Dim o As DataRow = m_Orders.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("BrokerOrderID")) = id)
        Dim t As New DataTable(If(o Is Nothing, "GEResult", "Table"))
        For Each c As String In If(o Is Nothing, "ClientCode,ErrNo,Msg", "Message,BrokerOrderID,Exch,Count,ClientCode,OrderRequesterCode,SchemeCode,Symbol,BuySell,PurchaseType,Units,NAV,Amount,RequestType,ExchOrderID,Status,ExchOrderTime").Split(","c)
            t.Columns.Add(c)
        Next
        If o Is Nothing Then
            t.Rows.Add("", 1, "No such order")
        Else
            If CStr(o("Status")) = "Pending" AndAlso count >= 1 Then
                ' The stub contacts no exchange. The first poll with a count of at least one marks
                ' a pending order Placed, derives its exchange order id from the broker order id
                ' and stamps it with the local clock. The broker's service instead reports the id
                ' and time that the exchange gave the order.
                o("Status") = "Placed" : o("ExchOrderID") = (2200000000L + CLng(o("BrokerOrderID"))).ToString : o("ExchOrderTime") = CLng((Now - New Date(1980, 1, 1)).TotalSeconds).ToString
                Save()
            End If
            Dim msg As String = If(CStr(o("Status")) = "Pending", "", "Order " & CStr(o("BrokerOrderID")) & " " & CStr(o("Status")) & ": " & CStr(o("Units")) & " units of " & CStr(o("Symbol")) & " at NAV " & CStr(o("NAV")))
            t.Rows.Add(msg, o("BrokerOrderID"), o("Exch"), count, o("ClientCode"), o("OrderRequesterCode"), o("SchemeCode"), o("Symbol"), o("BuySell"), o("PurchaseType"), o("Units"), o("NAV"), o("Amount"), o("RequestType"), o("ExchOrderID"), o("Status"), o("ExchOrderTime"))
        End If
        Dim ds As New DataSet : ds.Tables.Add(t)
        Return ds
    End Function
End Class

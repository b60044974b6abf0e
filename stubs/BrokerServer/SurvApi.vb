' Stands in for the back office's WebWireSurve methods of Surveillance that SoapApi does not
' answer: the clientwise summary (clients with their start-of-day figures and the scrip rates and
' margins, start-of-day holdings, today's trades of the manager's clients) and client activation.
' Everything comes from the server's own users, holdings, trades, scrips and prices.
Public Class SurvApi
    Private Shared ReadOnly Property D As Store
        Get
            Return Program.Data
        End Get
    End Property

    Private Shared Function Table(ByVal name As String, ByVal textCols As String, ByVal numCols As String) As DataTable
        Dim t As New DataTable(name)
        For Each c As String In textCols.Split(","c)
            t.Columns.Add(c)
        Next
        For Each c As String In numCols.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            t.Columns.Add(c, GetType(Double))
        Next
        Return t
    End Function

    Private Shared Function Dbl(ByVal o As Object) As Double
        Return Double.Parse(CStr(o), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Start-of-day value of a holding: quantity at the previous close.</summary>
    Private Shared Function Close(ByVal h As DataRow) As Double
        Return CDbl(D.HighLowClose(CStr(h("Exch")), CStr(h("ExchType")), CLng(h("ScripCode")))(2))
    End Function

    ''' <summary>The code of the same ISIN on the other exchange (0 when it has none).</summary>
    Private Shared Function OtherCode(ByVal exch As String, ByVal code As Long) As Long
        Dim s As DataRow = D.FindScrip(exch, "C", code)
        If s Is Nothing OrElse s("ISIN") Is DBNull.Value Then Return 0
        Dim o As DataRow = D.Scrips.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(r("Exch")) <> exch AndAlso CStr(r("ExchType")) = "C" AndAlso CStr(r("ISIN") & "") = CStr(s("ISIN")))
        Return If(o Is Nothing, 0, CLng(o("ScripCode")))
    End Function

    ''' <summary>Tables(0): one row per mapped client (ledger as ALB, holdings at the previous close
    ''' as GHV, cover % as GHVC, "123456" for a client in credit); Tables(1): every scrip's last rate
    ''' with span and exposure margin per unit for derivatives.</summary>
    Private Shared Function Clients(ByVal emp As String) As DataSet
        Dim c As DataTable = Table("Clients", "ClientCode,Group,GHVC", "ALB,GHV,ZHV,SPAN,NETWORTH,RecePay")
        For Each code As String In D.MappedClients(emp)
            Dim u As DataRow = D.FindUser(code)
            Dim alb As Double = CDbl(D.Margin(code)(0)), ghv As Double = 0
            For Each h As DataRow In D.Holdings.Rows
                If CStr(h("ClientCode")) = code Then ghv += CInt(h("Qty")) * Close(h)
            Next
            c.Rows.Add(code, CStr(u("Manager")), If(alb >= 0 OrElse ghv = 0, "123456", ((ghv + alb) / ghv * 100).ToString("0.00")), alb, ghv, 0, 0, alb + ghv, 0)
        Next
        Dim s As DataTable = Table("Scrips", "ScripCode,WireCat,Exchtype", "LastRate,StrikeRate,SpanMgn,ExposureMgn")
        For Each r As DataRow In D.Scrips.Rows
            Dim lst As Double = CDbl(D.LastRate(CStr(r("Exch")), CStr(r("ExchType")), CLng(r("ScripCode"))))
            Dim fno As Boolean = CStr(r("ExchType")) = "D"
            s.Rows.Add(CStr(r("ScripCode")), "A", CStr(r("ExchType")), lst, Dbl(r("StrikeRate")), If(fno, lst * 0.1, 0), If(fno, lst * 0.05, 0))
        Next
        Dim ds As New DataSet : ds.Tables.Add(c) : ds.Tables.Add(s) : Return ds
    End Function

    Private Shared Function Holdings(ByVal emp As String) As DataSet
        Dim t As DataTable = Table("Hold", "ClientCode,BseCode,NseCode,ScripName", "BodQty,PreviousClose")
        Dim mine As List(Of String) = D.MappedClients(emp)
        For Each h As DataRow In D.Holdings.Rows
            If Not mine.Contains(CStr(h("ClientCode"))) Then Continue For
            Dim code As Long = CLng(h("ScripCode")), other As Long = OtherCode(CStr(h("Exch")), code)
            Dim sc As DataRow = D.FindScrip(CStr(h("Exch")), CStr(h("ExchType")), code)
            t.Rows.Add(CStr(h("ClientCode")), If(CStr(h("Exch")) = "B", code, other), If(CStr(h("Exch")) = "N", code, other), If(sc Is Nothing, CStr(code), CStr(sc("Name"))), CDbl(h("Qty")), Close(h))
        Next
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    Private Shared Function Trades(ByVal emp As String) As DataSet
        Dim t As DataTable = Table("Trades", "ClientCode,ScripCode,ScripName,Exch,BuySell", "Qty,Rate")
        Dim mine As List(Of String) = D.MappedClients(emp)
        For Each r As DataRow In D.Trades.Rows
            If mine.Contains(CStr(r("ClientCode"))) Then t.Rows.Add(r("ClientCode"), r("ScripCode"), r("ScripName"), r("Exch"), r("BuySell"), Dbl(r("Qty")), Dbl(r("Rate")))
        Next
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    ''' <summary>The segments each mapped client may trade: cash always, MTF as users.csv says.</summary>
    Private Shared Function Activation(ByVal emp As String) As DataSet
        Dim t As DataTable = Table("Activation", "ClientCode,Name,Segment,Active,Mobile", "")
        For Each code As String In D.MappedClients(emp)
            Dim u As DataRow = D.FindUser(code)
            t.Rows.Add(code, u("Name"), "Cash", "Y", u("Mobile"))
            t.Rows.Add(code, u("Name"), "MTF", If(CStr(u("MTF") & "") = "Y", "Y", "N"), u("Mobile"))
        Next
        Dim ds As New DataSet : ds.Tables.Add(t) : Return ds
    End Function

    ''' <summary>Answers one of these WebWireSurve methods (DataSetCodec bytes), or Nothing.</summary>
    Public Shared Function Invoke(ByVal name As String, ByVal op As XElement) As Object
        Dim emp As String = op.Elements.Select(Function(e) e.Value).FirstOrDefault
        SyncLock D.Lock
            Select Case name
                Case "GetClientsLocalSingleNew" : Return Store.Codec(Clients(emp))
                Case "GetHoldLocalNew" : Return Store.Codec(Holdings(emp))
                Case "GetTradeLocalNew" : Return Store.Codec(Trades(emp))
                Case "ClientActiData" : Return Store.Codec(Activation(emp))
            End Select
        End SyncLock
        Return Nothing
    End Function
End Class

Partial Public Module Module1

#Region "Scrip master filters"

    ''' <summary>
    ''' Cash scrips: 0 = by code, 1 = name starts with, 2 = name and series.
    ''' </summary>
    Public Function CreateEquityCondition1(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal ScripName As String = "", Optional ByVal Series As String = "") As String
        Dim sSQLCondition As String = "Exch='" & Exch & "' AND ExchType='C'"
        If Caller = 0 And ScripCode <> 0 Then Return sSQLCondition & " AND [ScripCode] = '" & ScripCode & "'"
        If Caller = 1 And Trim(ScripName) <> "" Then Return sSQLCondition & " AND [Name] like '" & Quoted(ScripName) & "%'"
        If Caller = 2 And Trim(ScripName) <> "" And Trim(Series) <> "" Then Return sSQLCondition & " AND [Name] like '" & Quoted(ScripName) & "' AND Series='" & Trim(Series) & "'"
        Return ""
    End Function

    ''' <summary>
    ''' Mutual-fund schemes: 0 = by code, 1 = symbol starts with, 2 = symbol and series.
    ''' </summary>
    Public Function CreateMutualFundCondition(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal Symbol As String = "", Optional ByVal Series As String = "") As String
        Dim strCondition As String = "Exch='" & Exch & "'"
        If Caller = 0 And ScripCode <> 0 Then Return strCondition & " AND [ScripCode] = '" & ScripCode & "'"
        If Caller = 1 And Trim(Symbol) <> "" Then Return strCondition & " AND [Symbol] like '" & Quoted(Symbol) & "%'"
        If Caller = 2 And Trim(Symbol) <> "" And Trim(Series) <> "" Then Return strCondition & " AND [Symbol] like '" & Quoted(Symbol) & "' AND Series='" & Trim(Series) & "'"
        Return ""
    End Function

    ''' <summary>
    ''' NSE/BSE futures and options (ExchType D). Callers: 1 = the name's futures and options; 2, 7 =
    ''' futures of the name (2 with its expiry); 4 = one option (expiry, strike, call/put); 5 = the
    ''' name's contracts of an expiry date; 6, 8 = options of the name (6 of one call/put type).
    ''' </summary>
    Public Function CreateDeriCondition(ByVal Exch As String, ByVal Caller As Short, ByVal Instrument As String, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String) As String
        Return DerivCondition(Exch, "D", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {2, 7}, New Short() {4, 6, 8})
    End Function

    Public Function CreateDerivativeCondition(ByVal Exch As String, ByVal Caller As Short, ByVal Instrument As String, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String) As String
        Return CreateDeriCondition(Exch, Caller, Instrument, ScripName, Expiry, StrikeRate, sOptionType)
    End Function

    ''' <summary>
    ''' NSE currency (N/U): 1, 2 = futures (2 of one expiry); 4 = one option; 6, CurrencyOption_Expiry = options.
    ''' </summary>
    Public Function CreateCurrencyCondition(ByVal Caller As Short, ByVal Instrument As String, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String) As String
        Return DerivCondition("N", "U", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {1, 2}, New Short() {4, 6})
    End Function

    Public Function CreateCurrencyCondition_BSE(ByVal Caller As Short, ByVal Instrument As String, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String) As String
        Return DerivCondition("B", "U", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {1, 2}, New Short() {4, 6})
    End Function

    ''' <summary>
    ''' MCX-SX currency (M/U): 1, 2, 3 = futures; 4 = one option; 5 = options of one call/put type.
    ''' </summary>
    Public Function CreateMcxSxCondition(ByVal Caller As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String) As String
        Return DerivCondition(Exch, "U", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {1, 2, 3}, New Short() {4, 5})
    End Function

    ''' <summary>
    ''' MCX commodities (ExchType D): 1, 2, 3 = futures; 6, 7 = options; 4 = the NSEL name and series.
    ''' </summary>
    Public Function CreateCommodityCondition(ByVal Caller As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String, ByVal sSeries As String, ByVal sInstrument As String) As String
        If Caller = 4 Then
            If Trim(ScripName) = "" Then Return ""
            Return "Exch='" & Exch & "' AND [Name] like '" & Quoted(ScripName) & "%'" & IIf(Trim(CStr(Expiry)) <> "", " AND Series='" & Trim(CStr(Expiry)) & "'", "")
        End If
        Return DerivCondition(Exch, "D", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {1, 2, 3}, New Short() {5, 6, 7})
    End Function

    ''' <summary>
    ''' NCDEX commodities (ExchType X): 1, 2, 3 = futures; 4, 5 = options.
    ''' </summary>
    Public Function CreateNcdexCondition(ByVal Caller As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String, ByVal sSeries As String, ByVal sInstrument As String) As String
        Return DerivCondition(Exch, "X", Caller, ScripName, Expiry, StrikeRate, sOptionType, New Short() {1, 2, 3, 6}, New Short() {4, 5})
    End Function

    ''' <summary>
    ''' The filter shared by the derivative builders: exchange, name prefix, then whatever of expiry
    ''' (seconds from 1980, 0 for none, or a date), strike and call/put type is given. A caller in
    ''' arFut keeps futures only, one in arOpt options only; "XX" as type means futures. "" when no
    ''' name.
    ''' </summary>
    Private Function DerivCondition(ByVal Exch As String, ByVal ExchType As String, ByVal Caller As Short, ByVal ScripName As String, ByVal Expiry As Object, ByVal StrikeRate As Double, ByVal sOptionType As String, ByVal arFut As Short(), ByVal arOpt As Short()) As String
        Try
            If Trim(ScripName) = "" Then Return ""
            Dim sCond As String = "Exch='" & Exch & "' AND ExchType='" & ExchType & "' AND [Name] like '" & Quoted(ScripName) & IIf(Caller = 5 And ExchType = "D", " %'", "%'")
            Dim sExpiry As String = IIf(Expiry Is Nothing OrElse IsDBNull(Expiry), "", Trim(CStr(Expiry)))
            If IsNumeric(sExpiry) AndAlso CLng(sExpiry) > 0 Then
                sCond &= " AND Expiry='" & CLng(sExpiry) & "'"
            ElseIf IsDate(sExpiry) Then
                sCond &= " AND Expiry='" & Functions.MyFunc.SecondsFrom01011980(CDate(sExpiry & " 11:59:59 PM")) & "'"
            End If
            If StrikeRate > 0 Then sCond &= " AND StrikeRate='" & StrikeRate & "'"
            sOptionType = Trim(sOptionType)
            If sOptionType = "XX" Or (sOptionType = "" And Array.IndexOf(arFut, Caller) >= 0) Then
                sCond &= " AND CpType='XX'"
            ElseIf sOptionType <> "" Then
                sCond &= " AND CpType='" & sOptionType & "'"
            ElseIf Array.IndexOf(arOpt, Caller) >= 0 Then
                sCond &= " AND CpType<>'XX'"
            End If
            Return sCond
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ""
    End Function

    Private Function Quoted(ByVal sText As String) As String
        Return Replace(Trim(sText), "'", "''")
    End Function

#End Region

End Module

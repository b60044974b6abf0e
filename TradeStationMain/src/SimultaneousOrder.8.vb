' Works out the scrip code for each of the form's two order legs from the exchange, segment,
' expiry, strike, series, option type and symbol the user picks, then sets that leg's quantity
' spinner from the lot size held in g_ScripInHash. Any change to a leg's option type, strike,
' expiry or series runs GetScripCode, stores the result in m_scripCode1 or m_scripCode2, and then
' calls the matching FillTotalQty routine, which builds its lookup key from that stored code.
' IsValidOrder checks an order against g_DSScripMaster and caches lot size, tick size, expiry,
' category and trade-for-trade flag in per-leg fields chosen by OrderNumber. Exceptions in every
' routine are passed to ErrorLog and not rethrown.
Imports Functions.MyFunc


Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

#Region "COMMON VARIABLES"

#End Region

    ''' <summary>
    ''' Builds a DataTable filter string for the chosen exchange and segment, runs it against
    ''' g_DSScripMaster, and returns the ScripCode of the first matching row, or "0" when no row
    ''' matches. NSE and BSE are reduced to their first letter, "N" or "B", for the Exch column.
    ''' </summary>
    Private Function GetScripCode(ByVal Exch As String, ByVal ExchType As String, ByVal Expiry As String, ByVal StrikeRate As String, ByVal Series As String, ByVal OptionTyp As String, ByVal Symbol As String) As String
        Try

            Dim dtrow As DataRow()
            Dim strScripFilter As String = ""

            ' Cash equity matches the symbol exactly together with the series and uses no expiry.
            ' The derivative branches below match on a "SYMBOL %" prefix instead.
            If (Exch.Trim = "NSE" Or Exch.Trim = "BSE") And (ExchType.Trim = "Equity") Then
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='C' AND Series='" & Series.Trim & "' and Name='" & Symbol.Trim & "'"


            ElseIf Exch.Trim = "NSE" And ExchType.Trim = "Futures" Then
                ' For NSE futures a fixed 2:30:00 PM time is added to the expiry text before it is
                ' parsed, reformatted and passed to SecondsFrom01011980. The result is compared as
                ' a quoted string. Futures rows are matched with CPtype='XX', while options use
                ' the chosen option type and strike.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name like '" & Symbol.Trim & " %'"

            ElseIf Exch.Trim = "NSE" And ExchType.Trim = "Options" Then
                ' As in the other segments, the symbol is followed by a space, so only names
                ' whose first word is the symbol match.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & OptionTyp.Trim & "' and StrikeRate='" & StrikeRate.Trim & "' and Name Like '" & Symbol.Trim & " %'"
            ElseIf Exch.Trim = "BSE" And ExchType.Trim = "Futures" Then
                ' BSE expiries get no time appended, so CDate parses them as midnight of that
                ' date. A contract stored with any other time will not match.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name like '" & Symbol.Trim & " %'"

            ElseIf Exch.Trim = "BSE" And ExchType.Trim = "Options" Then
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & OptionTyp.Trim & "' and StrikeRate='" & StrikeRate.Trim & "' and Name Like '" & Symbol.Trim & " %'"

            ElseIf (Exch.Trim = "NSE" Or Exch.Trim = "BSE") And ExchType.Trim = "CurrFut" Then
                ' Currency futures and options use ExchType 'U' and the same 2:30:00 PM expiry
                ' time for both NSE and BSE.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='U' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name Like '" & Symbol.Trim & " %'"

            ElseIf (Exch.Trim = "NSE" Or Exch.Trim = "BSE") And ExchType.Trim = "CurrOpt" Then
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='U' AND Expiry='" & SecondsFrom01011980(Format(CDate(Expiry.Trim & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & OptionTyp.Trim & "' and StrikeRate='" & StrikeRate.Trim & "'and Name Like '" & Symbol.Trim & " %'"
            ElseIf Exch.Trim = "MCX" Then
                ' MCX rows are selected by Exch 'M', ExchType 'D' and a symbol prefix. The expiry
                ' condition is added below.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='D'  AND [Name] like '" & Symbol.Trim & " %' "
                ' An empty expiry, or the literal "-315532800", filters on that fixed Expiry value
                ' instead of converting a date.
                If Expiry = "-315532800" Or Expiry = "" Then
                    strScripFilter &= " AND [Expiry] =-315532800"
                Else
                    ' The time of day of an MCX expiry is not known here, so the same date is
                    ' tried at 23:59:59, 17:34:59, 14:30:00 and 16:59:59, joined with OR. These
                    ' values are compared as unquoted numbers.
                    strScripFilter &= "AND (Expiry=" & SecondsFrom01011980(Convert.ToDateTime(Expiry.Trim & " 23:59:59")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(Expiry.Trim & " 17:34:59")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(Expiry.Trim & " 14:30:00")) & " OR [Expiry] =" & SecondsFrom01011980(Convert.ToDateTime(Expiry.Trim & " 16:59:59")) & ")"
                End If
            ElseIf Exch.Trim = "NCDEX" Then
                ' NCDEX shares the letter 'N' with NSE, so only ExchType 'X' keeps the two apart.
                strScripFilter &= "Exch='" & Exch.Substring(0, 1) & "' AND ExchType='X'  AND [Name] like '" & Symbol.Trim & " %'"
                If Expiry = "-315532800" Or Expiry = "" Then
                    strScripFilter &= " AND [Expiry] =-315532800"
                Else
                    ' The expiry is inserted exactly as received. The selection handlers pass the
                    ' combo's SelectedValue for NCDEX, not its display text, so no date conversion
                    ' happens here.
                    strScripFilter &= " AND [Expiry] =" & Expiry
                End If
            End If

            dtrow = GetDataRow(g_DSScripMaster, strScripFilter, "")
            ' GetUpperBound(0) >= 0 means at least one row matched. If several rows match, the
            ' first one is used.
            If dtrow.GetUpperBound(0) >= 0 Then
                Return dtrow(0)("ScripCode")
            Else
                Return "0"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Converts leg 1's exchange and segment into the same letter codes used in the scrip master
    ''' and looks up g_ScripInHash with that prefix plus m_scripCode1. For example, NSE Futures with
    ''' code 35000 gives the key "ND35000"; if its MktLot is 50, the spinner allows 50 to 50000 in
    ''' steps of 50 and starts at 50.
    ''' </summary>
    Private Sub FillTotalQty1()
        Dim strExch, strExchType As String
        strExch = ""
        strExchType = ""
        Dim key As String
        Dim txthash As New ScripMasterForHashTbl


        Try
            ' The disclosed quantity is cleared whenever leg 1's instrument changes. FillTotalQty2
            ' clears the same textbox.
            txtDiscQty.Text = "0"

            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Equity") Then
                strExch = cmbExch.Text.Substring(0, 1)
                strExchType = "C"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                strExch = cmbExch.Text.Substring(0, 1)
                strExchType = "D"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                strExch = cmbExch.Text.Substring(0, 1)
                strExchType = "U"
            ElseIf cmbExch.Text.Trim = "MCX" Then
                strExch = "M"
                strExchType = "D"
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                strExch = "N"
                strExchType = "X"
            End If

            key = strExch & strExchType & CStr(m_scripCode1)

            ' When the key is not found, the spinner keeps its previous limits and m_MarketLot
            ' keeps its previous value.
            If g_ScripInHash.Contains(key) Then
                txthash = DirectCast(g_ScripInHash(key), ScripMasterForHashTbl)
                If (strExch = "N" Or strExch = "B") And strExchType = "D" Then
                    m_MarketLot = txthash.MktLot
                    ' For NSE/BSE derivatives the quantity moves in whole lots, up to 1000 lots.
                    ' Minimum and Maximum are set before Value, so the new value lies within the
                    ' new limits.
                    quavotraTotalQty1.Minimum = m_MarketLot
                    quavotraTotalQty1.Maximum = (m_MarketLot * 1000)
                    quavotraTotalQty1.Value = m_MarketLot
                    quavotraTotalQty1.Increment = m_MarketLot
                ElseIf strExch = "M" And strExchType = "D" Then
                    ' MCX uses a step of 1, starting at 1, with the ceiling scaled by the lot. A
                    ' lot of 100 gives a maximum of 20000.
                    m_MarketLot = txthash.MktLot
                    quavotraTotalQty1.Minimum = 1
                    quavotraTotalQty1.Maximum = (m_MarketLot * 200)
                    quavotraTotalQty1.Value = 1
                    quavotraTotalQty1.Increment = 1
                ElseIf (strExch = "N" Or strExch = "B") And strExchType = "U" Then 'Question
                    ' Currency contracts follow the derivative rule of whole lots up to 1000 lots.
                    ' Only the order of setting Increment and Value differs.
                    m_MarketLot = txthash.MktLot
                    quavotraTotalQty1.Minimum = m_MarketLot
                    quavotraTotalQty1.Maximum = (m_MarketLot * 1000)
                    quavotraTotalQty1.Increment = m_MarketLot
                    quavotraTotalQty1.Value = m_MarketLot
                ElseIf strExch = "N" And strExchType = "X" Then
                    m_MarketLot = txthash.MktLot
                    quavotraTotalQty1.Minimum = 1
                    quavotraTotalQty1.Maximum = (m_MarketLot * 200)
                    quavotraTotalQty1.Increment = 1
                    quavotraTotalQty1.Value = 1
                ElseIf (strExch = "N" Or strExch = "B") And strExchType = "C" Then 'Question
                    quavotraTotalQty1.Minimum = 1
                    quavotraTotalQty1.Maximum = 10000
                    quavotraTotalQty1.Value = 1
                    quavotraTotalQty1.Increment = 1
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same work for leg 2, using cmbExch2 and cmbExchType2, m_scripCode2, m_MarketLot2
    ''' and quavotraTotalQty2, with identical limits for each segment.
    ''' </summary>
    Private Sub FillTotalQty2()
        Dim strExch, strExchType As String
        strExch = ""
        strExchType = ""
        Dim key As String
        Dim txthash As New ScripMasterForHashTbl


        Try
            txtDiscQty.Text = "0"

            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "Equity") Then
                strExch = cmbExch2.Text.Substring(0, 1)
                strExchType = "C"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                strExch = cmbExch2.Text.Substring(0, 1)
                strExchType = "D"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt") Then
                strExch = cmbExch2.Text.Substring(0, 1)
                strExchType = "U"
            ElseIf cmbExch2.Text.Trim = "MCX" Then
                strExch = "M"
                strExchType = "D"
            ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                strExch = "N"
                strExchType = "X"
            End If

            key = strExch & strExchType & CStr(m_scripCode2)

            If g_ScripInHash.Contains(key) Then
                txthash = DirectCast(g_ScripInHash(key), ScripMasterForHashTbl)
                If (strExch = "N" Or strExch = "B") And strExchType = "D" Then
                    m_MarketLot2 = txthash.MktLot
                    quavotraTotalQty2.Minimum = m_MarketLot2
                    quavotraTotalQty2.Maximum = (m_MarketLot2 * 1000)
                    quavotraTotalQty2.Value = m_MarketLot2
                    quavotraTotalQty2.Increment = m_MarketLot2
                ElseIf strExch = "M" And strExchType = "D" Then
                    m_MarketLot2 = txthash.MktLot
                    quavotraTotalQty2.Minimum = 1
                    quavotraTotalQty2.Maximum = (m_MarketLot2 * 200)
                    quavotraTotalQty2.Value = 1
                    quavotraTotalQty2.Increment = 1
                ElseIf (strExch = "N" Or strExch = "B") And strExchType = "U" Then 'Question
                    m_MarketLot2 = txthash.MktLot
                    quavotraTotalQty2.Minimum = m_MarketLot2
                    quavotraTotalQty2.Maximum = (m_MarketLot2 * 1000)
                    quavotraTotalQty2.Value = m_MarketLot2
                    quavotraTotalQty2.Increment = m_MarketLot2
                ElseIf strExch = "N" And strExchType = "X" Then
                    m_MarketLot2 = txthash.MktLot
                    quavotraTotalQty2.Minimum = 1
                    quavotraTotalQty2.Maximum = (m_MarketLot2 * 200)
                    quavotraTotalQty2.Increment = 1
                    quavotraTotalQty2.Value = 1
                ElseIf (strExch = "N" Or strExch = "B") And strExchType = "C" Then 'Question
                    quavotraTotalQty2.Minimum = 1
                    quavotraTotalQty2.Maximum = 10000
                    quavotraTotalQty2.Value = 1
                    quavotraTotalQty2.Increment = 1
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Handles changes to any of leg 1's four selector combos. Each change resolves the scrip code
    ''' again and then resets the quantity spinner, so the spinner always reflects the newest code.
    ''' </summary>
    Private Sub cmbOptType1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptType1.SelectedIndexChanged, cmbStrikePrice1.SelectedIndexChanged, cmbExpiry1.SelectedIndexChanged, cmbSeries1.SelectedIndexChanged
        Try

            ' For NCDEX the combo's SelectedValue is passed instead of its text, because
            ' GetScripCode inserts that expiry into the filter without converting it.
            m_scripCode1 = GetScripCode(cmbExch.Text, cmbExchType.Text, IIf(cmbExch.Text.Trim = "NCDEX", cmbExpiry1.SelectedValue, cmbExpiry1.Text), cmbStrikePrice1.Text, cmbSeries1.Text, cmbOptType1.Text, txtSymbol1.Text)
            FillTotalQty1()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the leg 1 handler for leg 2's combos and writes m_scripCode2 before FillTotalQty2
    ''' reads it.
    ''' </summary>
    Private Sub cmbOptType2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptType2.SelectedIndexChanged, cmbStrikePrice2.SelectedIndexChanged, cmbExpiry2.SelectedIndexChanged, cmbSeries2.SelectedIndexChanged
        Try

            m_scripCode2 = GetScripCode(cmbExch2.Text, cmbExchType2.Text, IIf(cmbExch2.Text.Trim = "NCDEX", cmbExpiry2.SelectedValue, cmbExpiry2.Text), cmbStrikePrice2.Text, cmbSeries2.Text, cmbOptType2.Text, txtSymbol2.Text)
            FillTotalQty2()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub quavotraTotalQty1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraTotalQty1.GotFocus
        Try
            ' Selects the whole displayed number when the spinner gains focus, so typing replaces
            ' it. The length comes from Value's text, so a value of 50 selects 2 characters.
            quavotraTotalQty1.Select(0, quavotraTotalQty1.Value.ToString.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTotalQty2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraTotalQty2.GotFocus
        Try
            quavotraTotalQty2.Select(0, quavotraTotalQty2.Value.ToString.Trim.Length)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#Region "Order Validations"
    ''' <summary>
    ''' Looks up the scrip by symbol, exchange letter, segment letter and code, and on a match
    ''' caches its details in the leg 1 fields when OrderNumber is 1, or in the leg 2 fields
    ''' otherwise. Problems are appended to the ByRef ValidationMsg, and the function still returns
    ''' True. It returns False only when an exception is caught, so callers must also check whether
    ''' ValidationMsg is empty.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer, ByVal sExch As String, ByVal sExchType As String, ByVal Validity As String, ByVal Symbol As String, ByVal ScripCode As String, ByVal validationDt As Date, ByVal OrderNumber As Integer, ByRef ValidationMsg As String) As Boolean
        Dim dtrow As DataRow()
        Dim strScripFilter As String = ""
        Dim iLotSize As Integer = 1
        Dim iTickSize As Integer

        Try



            ' Cash segment names are matched exactly. Other segments match "SYMBOL %", so only
            ' names whose first word is the symbol qualify.
            If sExchType = "C" Then

                strScripFilter = "Name='" & Trim(Symbol) & "' AND Exch='" & sExch & "' and ExchType = '" & sExchType & "' "
            Else
                strScripFilter = "Name like '" & Trim(Symbol) & " %' AND Exch='" & sExch & "' and ExchType = '" & sExchType & "' "
            End If
            strScripFilter &= " AND ScripCode ='" & ScripCode & "'"
            dtrow = GetDataRow(g_DSScripMaster, strScripFilter, "")
            If dtrow.GetUpperBound(0) >= 0 Then
                If OrderNumber = 1 Then
                    ' The TradeforTrade value is stored in upper case, so later comparisons need
                    ' not handle case.
                    m_IsTradeToTrade = dtrow(0)("TradeforTrade").ToString.ToUpper
                    iLotSize = dtrow(0)("mktLot")
                    m_Categeory = dtrow(0)("WIRECat").ToString
                    m_LotSize = iLotSize
                    lExpiryDt = dtrow(0)("Expiry")
                    ' If reading or converting TickSize fails, the tick size falls back to 5 for
                    ' exchange 'N' and 1 for every other exchange.
                    Try
                        iTickSize = dtrow(0)("TickSize")
                    Catch ex As Exception
                        If dtrow(0)("Exch") = "N" Then
                            iTickSize = 5
                        Else
                            iTickSize = 1
                        End If
                    End Try
                    m_iTickSize = iTickSize
                Else
                    m_IsTradeToTrade2 = dtrow(0)("TradeforTrade").ToString.ToUpper
                    iLotSize = dtrow(0)("mktLot")
                    m_Categeory2 = dtrow(0)("WIRECat").ToString
                    m_LotSize2 = iLotSize
                    lExpiryDt2 = dtrow(0)("Expiry")
                    Try
                        iTickSize = dtrow(0)("TickSize")
                    Catch ex As Exception
                        If dtrow(0)("Exch") = "N" Then
                            iTickSize = 5
                        Else
                            iTickSize = 1
                        End If
                    End Try
                    m_iTickSize2 = iTickSize
                End If
            Else
                ValidationMsg &= "This is not a valid Symbol Name / code" & vbCrLf
            End If
            ' A VTD order is checked by date only, so a validity date of today passes and only
            ' earlier dates add a message.
            If Validity.Trim = "VTD" Then
                If validationDt.Date < GetDate.Date Then
                    ValidationMsg &= "VTD date cannot be less than today date" & vbCrLf
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try
    End Function

#End Region
End Class

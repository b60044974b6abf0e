' Backs the basket order form: arrow-key price stepping, checking of basket file text, row
' deletion and per-order scrip checks. Both price handlers build a lookup key from an exchange
' letter, a product letter and the scrip code, read the tick size from g_ScripInHash, and pass it
' to a commodity or non-commodity stepping helper. IsValidFile checks each comma-separated line
' field by field. The two order checks query g_DSScripMaster, append problems to a ByRef message,
' and copy lot size, tick size and expiry into form-level fields that then hold the last matched
' scrip's values.
Imports System.Text.RegularExpressions

Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps the price box on a key press, using the tick size of the scrip picked by the exchange,
    ''' segment and scrip code fields.
    ''' </summary>
    Private Sub txtPrice_OnKeyDownCheck(KeyCode As Integer) Handles txtPrice.OnKeyDownCheck
        Try
            Dim sExchange As String = ""
            Dim sProductType As String = ""
            Dim ScripMaster As New ScripMasterForHashTbl

            ' Maps the exchange and segment to two letters. For example, NSE with Futures gives
            ' "N" and "D", so scrip code 12345 gives key "ND12345".
            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                ' Takes the first character of the untrimmed exchange text, which is "N" or "B"
                ' here.
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "C"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "D"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "U"
            ElseIf cmbExch.Text.Trim = "MCX" Then
                sExchange = "M"
                sProductType = "D"
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                sExchange = "N"
                sProductType = "X"
            End If

            ' If no branch matched, both parts are empty and the key is just the scrip code.
            Dim sKey As String = sExchange & sProductType & txtScripCode.Text.Trim

            Dim iTickSize As Integer
            ' A key that is not in the table leaves the tick size at 0.
            If g_ScripInHash.ContainsKey(sKey) Then iTickSize = CType(g_ScripInHash(sKey), ScripMasterForHashTbl).TickSize

            If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtPrice, iTickSize)
            Else
                ' CInt throws on a blank or non-numeric scrip code. The Catch logs it, so the key
                ' press changes nothing.
                ChangeQUAVOTRAValueForPrice(KeyCode, txtPrice, sExchange, sProductType, CInt(txtScripCode.Text.Trim), iTickSize)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Works the same way as the price handler but steps the trigger price box.
    ''' </summary>
    Private Sub txtTriggerPrice_OnKeyDownCheck(KeyCode As Integer) Handles txtTriggerPrice.OnKeyDownCheck
        Try
            ' These are declared without a value. If no branch matches they stay Nothing, and VB
            ' concatenation treats Nothing as empty text.
            Dim sExchange, sProductType As String
            Dim ScripMaster As New ScripMasterForHashTbl


            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "C"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "D"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                sExchange = cmbExch.Text.Substring(0, 1)
                sProductType = "U"
            ElseIf cmbExch.Text.Trim = "MCX" Then
                sExchange = "M"
                sProductType = "D"
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                sExchange = "N"
                sProductType = "X"
            End If

            Dim sKey As String = sExchange & sProductType & txtScripCode.Text.Trim
            Dim iTickSize As Integer
            If g_ScripInHash.ContainsKey(sKey) Then iTickSize = CType(g_ScripInHash(sKey), ScripMasterForHashTbl).TickSize
            If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtTriggerPrice, iTickSize)
            Else
                ChangeQUAVOTRAValueForPrice(KeyCode, txtTriggerPrice, sExchange, sProductType, CInt(txtScripCode.Text.Trim), iTickSize)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Splits the text on CRLF, skips blank lines, and returns False at the first line that breaks
    ''' a rule. An empty field passes every check.
    ''' </summary>
    Public Function IsValidFile(Line As String) As Boolean
        Try
            Dim sString As String() = Split(Line, vbCrLf)
            Dim sString1() As String
            ' Past 32767 lines the Int16 counter overflows, and the Catch turns that into False.
            For i As Int16 = 0 To sString.Length - 1
                If sString(i).Trim <> "" Then
                    sString1 = Split(sString(i), ",")
                    ' Each line needs exactly 19 comma-separated fields. For example, "A,B,C" has
                    ' 3 and fails.
                    If sString1.Length <> 19 Then Return False
                    If sString1(0).ToString <> "" Then
                        Dim r As New Regex("[^a-zA-Z0-9]")
                        ' Field 0 may hold at most 10 characters, all ASCII letters or digits.
                        If Len(sString1(0).ToString) > 10 Or r.IsMatch(sString1(0).ToString) Then Return False
                    End If
                    ' Fields 1 and 2 are checked for letters only when both are filled. If either
                    ' is empty, neither is checked.
                    If sString1(1).ToString <> "" And sString1(2).ToString <> "" Then
                        For Each c As Char In sString1(1).ToString
                            If Char.IsLetter(c) = False Then Return False
                        Next
                        For Each c As Char In sString1(2).ToString
                            If Char.IsLetter(c) = False Then Return False
                        Next
                    End If
                    If sString1(3).ToString <> "" Then
                        For Each c As Char In sString1(3).ToString
                            ' Field 3 must be digits only, so signs and decimal points fail.
                            If Char.IsDigit(c) = False Then Return False
                        Next
                    End If
                    If sString1(9).ToString <> "" Then
                        For Each c As Char In sString1(9).ToString
                            ' Every character of field 9 must be B or S in either case, so "b" and
                            ' "BS" both pass.
                            If Char.IsLetter(c) = False Or (c.ToString.ToUpper <> "B" And c.ToString.ToUpper <> "S") Then Return False
                        Next
                    End If
                    If sString1(11).ToString <> "" Then
                        For Each c As Char In sString1(11).ToString
                            If Char.IsDigit(c) = False Then Return False
                        Next
                    End If

                    If sString1(10) <> "" Then
                        ' Field 10 must parse as a number and contain no minus sign. For example,
                        ' "12.5" passes and "-3" fails.
                        If IsNumeric(sString1(10)) = False Then Return False
                        For Each c As Char In sString1(10).ToString
                            If c = "-" Then Return False
                        Next
                    End If

                    If sString1(12).ToString <> "" Then
                        For Each c As Char In sString1(12).ToString
                            ' Field 12, like fields 3 and 11, allows digits only.
                            If Char.IsDigit(c) = False Then Return False
                        Next
                    End If

                    If sString1(15) <> "" Then
                        ' Field 15 follows the same number-without-minus rule as field 10.
                        If IsNumeric(sString1(15)) = False Then Return False
                        For Each c As Char In sString1(15).ToString
                            If c = "-" Then Return False
                        Next
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the selected order row on the Delete key after an OK/Cancel prompt, and keeps the
    ''' order count and its label in step with the grid.
    ''' </summary>
    Private Sub grdOrderData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdOrderData.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                Dim _message As String = "Confirm"
                Dim msg As String = "Do you want to delete this order?"
                Dim buttons As MessageBoxButtons = MessageBoxButtons.OKCancel

                If (MessageBox.Show(msg, _message, buttons) = DialogResult.OK) Then
                    ' With no current row this throws before the count changes, and the error is
                    ' only logged.
                    grdOrderData.Rows.RemoveAt(grdOrderData.CurrentRow.Index)
                    m_OrderCount = m_OrderCount - 1
                    lblOrdCount.Text = "Total orders : " & m_OrderCount
                Else
                    ' Cancelling marks the key handled so the grid does not act on Delete itself.
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True even when it appends messages, so callers must check ValidationMsg as well. It
    ''' returns False only when an exception is caught.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer, ByVal sExch As String, ByVal sExchType As String, ByVal Validity As String, ByVal Symbol As String, ByVal ScripCode As String, ByVal validationDt As Date, ByRef ValidationMsg As String) As Boolean
        Dim strFilter As String = ""
        Dim sScripRows() As DataRow = Nothing
        Dim iTickSize As Integer
        Dim m_MarketLot As Integer = 1
        Try


            ' Cash segment "C" needs an exact name. Other segments match the symbol followed by a
            ' space, so "ABC" matches "ABC FUT" but not "ABCD".
            If sExchType = "C" Then
                strFilter = "Name='" & Trim(Symbol) & "' AND Exch='" & sExch & "' and ExchType = '" & sExchType & "' "
            Else
                strFilter = "Name like '" & Trim(Symbol) & " %' AND Exch='" & sExch & "' and ExchType = '" & sExchType & "' "
            End If

            strFilter = strFilter & " AND ScripCode ='" & ScripCode & "'"
            ' The filter always includes the scrip code, so the symbol and the code must refer to
            ' the same row.
            sScripRows = GetDataRow(g_DSScripMaster, strFilter, "")
            ' On a match, the first row's trade-for-trade flag, lot, category and expiry are
            ' copied into form fields.
            If sScripRows.GetUpperBound(0) >= 0 Then
                m_IsTradeToTrade = sScripRows(0).Item("TradeforTrade").ToString.ToUpper
                m_MarketLot = CType(sScripRows(0).Item("mktLot"), Integer)


                m_Categeory = sScripRows(0).Item("WIRECat").ToString
                m_LotSize = m_MarketLot
                lExpiryDt = CType(sScripRows(0).Item("Expiry"), Int64)
                Try
                    iTickSize = CType(sScripRows(0).Item("TickSize"), Integer)
                Catch ex As Exception
                    ' When TickSize cannot be read, the fallback is 5 if the column named by
                    ' m_Exch holds "N", and 1 otherwise.
                    If sScripRows(0).Item(m_Exch) = "N" Then
                        iTickSize = 5
                    Else
                        iTickSize = 1
                    End If
                End Try
                m_iTickSize = iTickSize
            Else
                ValidationMsg = ValidationMsg + "This is not a valid Symbol Name / code" + vbNewLine
            End If

            If Validity.Trim = "VTD" Then
                ' A VTD date earlier than today's date from GetDate adds a message but does not
                ' change the result.
                If validationDt.Date < GetDate.Date Then
                    ValidationMsg = ValidationMsg + "VTD date cannot be less than today date" + vbNewLine
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike IsValidOrder, the symbol is matched as a prefix with no space, and a failed lookup
    ''' returns False.
    ''' </summary>
    Private Function IsValidOrderMCX(ByVal iRequestType As Integer, ByVal Exch As String, ByVal ExchType As String, ByVal Validity As String, ByVal Symbol As String, ByVal ScripCode As String, ByVal validationDt As Date, ByVal Expiry As String, ByRef ValidationMsg As String) As Boolean
        Dim strFilter As String = ""
        Dim sScripRows() As DataRow = Nothing
        Dim iTickSize As Integer
        Try

            strFilter = strFilter & "Name like '" & Symbol & "%' AND Exch='" & Exch & "' AND ExchType='" & ExchType & "' "
            ' VB converts the code for the comparison with 0, so code "0" drops the scrip-code
            ' condition and matching relies on name, exchange and segment.
            If ScripCode <> 0 Then
                strFilter = strFilter & " AND ScripCode='" & ScripCode & "'"
            End If
            sScripRows = g_DSScripMaster.Tables(0).Select(strFilter)
            If sScripRows.GetUpperBound(0) >= 0 Then
                If IsDBNull(sScripRows(0).Item("MktLot")) Then
                    ' A null lot gives lot 0, and both price ratios become 1.
                    m_MarketLot = 0
                    m_PriceNumDnum = 1
                    m_GenNumDNum = 1
                Else
                    m_MarketLot = CType(sScripRows(0).Item("MktLot"), Integer)
                    ' Stores numerator over denominator. For example, 1 and 100 give 0.01.
                    m_PriceNumDnum = CDbl(sScripRows(0).Item("PriceNumerator") / sScripRows(0).Item("PriceDenominator"))
                    ' The general ratio is set only for M/D and N/S. For other segments it keeps
                    ' whatever value it held before.
                    If (Exch = "M" And ExchType = "D") Or (Exch = "N" And ExchType = "S") Then
                        m_GenNumDNum = CDbl(sScripRows(0).Item("GeneralNumerator") / sScripRows(0).Item("GeneralDenumerator"))
                    End If
                End If
                lExpiryDt = CType(sScripRows(0).Item("Expiry"), Int64)
                Try
                    iTickSize = CType(sScripRows(0).Item("TickSize"), Integer)
                Catch ex As Exception
                    iTickSize = 1
                End Try
                m_iTickSize = iTickSize
            Else
                ValidationMsg = ValidationMsg + "This is not a valid Symbol Name" + vbNewLine
                Return False
            End If

            If Validity = "GTD" Then
                ' True only when the exchange is not N and the segment is not S. Either one skips
                ' the expiry cap.
                If Exch <> "N" And ExchType <> "S" Then
                    ' CDate throws on an expiry string it cannot parse, and the Catch then returns
                    ' False.
                    If validationDt.Date > CDate(Expiry) Then
                        ValidationMsg = ValidationMsg + "GTD date cannot be more than the contract expiry date" + vbNewLine
                    End If
                End If

                ' This check runs for all GTD orders, including N and S.
                If validationDt.Date < GetDate.Date Then
                    ValidationMsg = ValidationMsg + "GTD date cannot be less than today date" + vbNewLine
                End If
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lets backspace through. Any other key is kept only if the text with the new character added
    ''' at the end reads as digits with an optional point and up to 4 decimals. For example,
    ''' "12.3456" is accepted, a fifth decimal is rejected, and a leading "." is rejected.
    ''' </summary>
    Private Sub cmbStrikePrice_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbStrikePrice.KeyPress
        Try
            If e.KeyChar <> ChrW(8) Then
                ' The check always appends at the end, whatever the caret position, and any
                ' exception is silently ignored.
                If Not Regex.IsMatch(sender.text & e.KeyChar, "^\d+(\.\d{0,4})?$") Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmbStrikePrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbStrikePrice.KeyDown
    End Sub

End Class

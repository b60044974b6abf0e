' Part of a form that places two orders side by side, with each control and cached field
' duplicated per leg (suffix 1 or 2). IsValidOrderMCX looks up a symbol in the scrip master table
' and caches the matching row's scrip code, lot, price and general multipliers, expiry and tick
' size into the leg's fields, chosen by OrderNumber. The price and trigger-price key handlers turn
' the exchange combo boxes into short codes and combine them with the cached scrip code to read a
' tick size from g_ScripInHash, so they step prices using whatever scrip code the last validation
' stored for that leg. The remaining handlers restrict quantity boxes to digits and close the
' form.
Partial Public Class SimultaneousOrder
    Inherits System.Windows.Forms.Form

#Region "Global variable"


#End Region
#Region "Methods"

    ''' <summary>
    ''' Returns True once a scrip row is found, even if GTD messages were appended, so callers must
    ''' also inspect ValidationMsg; messages are concatenated with vbCrLf so several can accumulate
    ''' across calls. When no row matches, Exit Function leaves the result at its default False.
    ''' </summary>
    Private Function IsValidOrderMCX(ByVal iRequestType As Integer, ByVal Exch As String, ByVal ExchType As String, ByVal Validity As String, ByVal Symbol As String, ByVal ScripCode As String, ByVal validationDt As Date, ByVal Expiry As String, ByVal OrderNumber As Integer, ByRef ValidationMsg As String) As Boolean
        Try

            Dim rowScrip As DataRow()
            Dim strSelect As String = ""

            ' The filter matches names by prefix and doubles any apostrophe in the symbol, so
            ' "O'NEIL" becomes Name like 'O''NEIL%' and the single quote cannot end the literal
            ' early.
            strSelect &= "Name like '" & Replace(Symbol, "'", "''") & "%' AND Exch='" & Exch & "' AND ExchType='" & ExchType & "' "

            If ScripCode <> 0 Then
                strSelect &= " AND ScripCode='" & ScripCode & "'"
            End If

            ' A prefix match can return several rows; only the first row, rowScrip(0), is used
            ' below, so the table's row order decides which contract wins.
            rowScrip = g_DSScripMaster.Tables(0).Select(strSelect)

            ' GetUpperBound(0) is -1 for an empty result, so this branch runs only when at least
            ' one row matched.
            If rowScrip.GetUpperBound(0) >= 0 Then

                If OrderNumber = 1 Then

                    m_scripCode1 = rowScrip(0)("ScripCode")

                    ' A null lot resets the lot to 0 and both multipliers to 1, so later
                    ' arithmetic multiplies by a neutral value instead of failing on DBNull.
                    If IsDBNull(rowScrip(0)("MktLot")) Then
                        m_MarketLot = 0
                        m_PriceNumDnum = 1
                        m_GenNumDNum = 1
                    Else
                        m_MarketLot = rowScrip(0)("MktLot")


                        ' Worked example: a numerator of 1 and a denominator of 100 store 0.01 in
                        ' m_PriceNumDnum.
                        m_PriceNumDnum = rowScrip(0)("PriceNumerator") / rowScrip(0)("PriceDenominator")

                        ' The general multiplier is recomputed only for exchange M with type D or
                        ' exchange N with type S; for any other pair m_GenNumDNum keeps the value
                        ' from an earlier call.
                        If (Exch = "M" And ExchType = "D") Or (Exch = "N" And ExchType = "S") Then
                            m_GenNumDNum = rowScrip(0)("GeneralNumerator") / rowScrip(0)("GeneralDenumerator")
                        End If
                    End If

                    lExpiryDt = rowScrip(0)("Expiry")

                    ' Reading TickSize into the field throws if the cell is DBNull or cannot
                    ' convert, and the catch then falls back to a tick size of 1.
                    Try
                        m_iTickSize = rowScrip(0)("TickSize")
                    Catch ex As Exception
                        m_iTickSize = 1
                    End Try
                Else

                    m_scripCode2 = rowScrip(0)("ScripCode")

                    If IsDBNull(rowScrip(0)("MktLot")) Then
                        m_MarketLot2 = 0
                        m_PriceNumDnum2 = 1
                        m_GenNumDNum2 = 1
                    Else
                        m_MarketLot2 = rowScrip(0)("MktLot")


                        m_PriceNumDnum2 = rowScrip(0)("PriceNumerator") / rowScrip(0)("PriceDenominator")

                        ' As with the first leg, other exchange pairs leave m_GenNumDNum2
                        ' unchanged from a previous call.
                        If (Exch = "M" And ExchType = "D") Or (Exch = "N" And ExchType = "S") Then
                            m_GenNumDNum2 = rowScrip(0)("GeneralNumerator") / rowScrip(0)("GeneralDenumerator")
                        End If
                    End If

                    lExpiryDt2 = rowScrip(0)("Expiry")

                    Try
                        m_iTickSize2 = rowScrip(0)("TickSize")
                    Catch ex As Exception
                        m_iTickSize2 = 1
                    End Try

                End If

            Else

                ValidationMsg = ValidationMsg & "This is not a valid Symbol Name" & vbCrLf
                Exit Function

            End If

            ' The expiry check is skipped only when the exchange is N and the type is S at the
            ' same time, because the And requires both to differ; the past-date check applies to
            ' every GTD order. Expiry is parsed with CDate, so an unparsable string throws and is
            ' handled by the outer catch.
            If Validity = "GTD" Then
                If Exch <> "N" And ExchType <> "S" Then
                    If validationDt.Date > CDate(Expiry) Then
                        ValidationMsg = ValidationMsg & "GTD date cannot be more than the contract expiry date" & vbCrLf
                    End If
                End If
                ' Only the date parts are compared, so a GTD date equal to today passes.
                If validationDt.Date < GetDate.Date Then
                    ValidationMsg = ValidationMsg & "GTD date cannot be less than today date" & vbCrLf
                End If
            End If


            Return True
        Catch ex As Exception
            ' Any exception, such as a row value that fails to convert, is logged and the method
            ' returns False.
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Maps the leg-1 exchange and type combos to codes: NSE or BSE give their first letter with C
    ''' for Equity, D for Futures or Options and U for CurrFut or CurrOpt; MCX gives M and D; NCDEX
    ''' gives N and X.
    ''' </summary>
    Private Sub txtPrice1_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtPrice1.OnKeyDownCheck
        Try
            Dim sExch As String
            Dim sExchType As String
            Dim TickSize As Integer
            Dim objScripMasterForHashTbl As New ScripMasterForHashTbl

            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "C"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "D"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "U"
            ElseIf cmbExch.Text.Trim = "MCX" Then
                sExch = "M"
                sExchType = "D"
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                sExch = "N"
                sExchType = "X"
            End If
            ' The hash key is exchange code, type code and scrip code joined, for example N, D and
            ' 12345 give "ND12345"; with no entry TickSize stays 0 when passed on.
            If g_ScripInHash.ContainsKey(sExch + sExchType & m_scripCode1) = True Then
                TickSize = DirectCast(g_ScripInHash(sExch + sExchType & m_scripCode1), ScripMasterForHashTbl).TickSize
            End If
            ' Commodity exchanges use the commodity price stepper, which takes only the key and
            ' tick size; the others also pass the exchange codes and scrip code.
            If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtPrice1, TickSize)
            Else
                ChangeQUAVOTRAValueForPrice(KeyCode, txtPrice1, sExchType, sExch, m_scripCode1, TickSize)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping and tick lookup as the leg-1 price box, but reads cmbExch2, cmbExchType2 and
    ''' m_scripCode2 so each leg steps prices with its own contract's tick.
    ''' </summary>
    Private Sub txtPrice2_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtPrice2.OnKeyDownCheck
        Try
            Dim sExch As String
            Dim sExchType As String
            Dim TickSize As Integer
            Dim objScripMasterForHashTbl As New ScripMasterForHashTbl

            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Equity" Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "C"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "D"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt") Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "U"
            ElseIf cmbExch2.Text.Trim = "MCX" Then
                sExch = "M"
                sExchType = "D"
            ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                sExch = "N"
                sExchType = "X"
            End If
            If g_ScripInHash.ContainsKey(sExch + sExchType & m_scripCode2) = True Then
                TickSize = DirectCast(g_ScripInHash(sExch + sExchType & m_scripCode2), ScripMasterForHashTbl).TickSize
            End If
            If cmbExch2.Text = "MCX" Or cmbExch2.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtPrice2, TickSize)
            Else
                ChangeQUAVOTRAValueForPrice(KeyCode, txtPrice2, sExchType, sExch, m_scripCode2, TickSize)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Trigger price for leg 1 shares the leg-1 combos and m_scripCode1, so it steps by the same
    ''' tick as txtPrice1.
    ''' </summary>
    Private Sub txtTriggerPrice1_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtTriggerPrice1.OnKeyDownCheck
        Try
            Dim sExch As String
            Dim sExchType As String
            Dim TickSize As Integer
            Dim objScripMasterForHashTbl As New ScripMasterForHashTbl

            If (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And cmbExchType.Text.Trim = "Equity" Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "C"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "Futures" Or cmbExchType.Text.Trim = "Options") Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "D"
            ElseIf (cmbExch.Text.Trim = "NSE" Or cmbExch.Text.Trim = "BSE") And (cmbExchType.Text.Trim = "CurrFut" Or cmbExchType.Text.Trim = "CurrOpt") Then
                sExch = cmbExch.Text.Substring(0, 1)
                sExchType = "U"
            ElseIf cmbExch.Text.Trim = "MCX" Then
                sExch = "M"
                sExchType = "D"
            ElseIf cmbExch.Text.Trim = "NCDEX" Then
                sExch = "N"
                sExchType = "X"
            End If

            If g_ScripInHash.ContainsKey(sExch + sExchType & m_scripCode1) = True Then
                TickSize = DirectCast(g_ScripInHash(sExch + sExchType & m_scripCode1), ScripMasterForHashTbl).TickSize
            End If

            If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtTriggerPrice1, TickSize)
            Else
                ChangeQUAVOTRAValueForPrice(KeyCode, txtTriggerPrice1, sExchType, sExch, m_scripCode1, TickSize)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Trigger price for leg 2 uses the leg-2 combos and m_scripCode2, mirroring txtPrice2.
    ''' </summary>
    Private Sub txtTriggerPrice2_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtTriggerPrice2.OnKeyDownCheck
        Try

            Dim sExch As String
            Dim sExchType As String
            Dim TickSize As Integer
            Dim objScripMasterForHashTbl As New ScripMasterForHashTbl

            If (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And cmbExchType2.Text.Trim = "Equity" Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "C"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "Futures" Or cmbExchType2.Text.Trim = "Options") Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "D"
            ElseIf (cmbExch2.Text.Trim = "NSE" Or cmbExch2.Text.Trim = "BSE") And (cmbExchType2.Text.Trim = "CurrFut" Or cmbExchType2.Text.Trim = "CurrOpt") Then
                sExch = cmbExch2.Text.Substring(0, 1)
                sExchType = "U"
            ElseIf cmbExch2.Text.Trim = "MCX" Then
                sExch = "M"
                sExchType = "D"
            ElseIf cmbExch2.Text.Trim = "NCDEX" Then
                sExch = "N"
                sExchType = "X"
            End If

            If g_ScripInHash.ContainsKey(sExch + sExchType & m_scripCode2) = True Then
                TickSize = DirectCast(g_ScripInHash(sExch + sExchType & m_scripCode2), ScripMasterForHashTbl).TickSize
            End If

            If cmbExch2.Text = "MCX" Or cmbExch2.Text = "NCDEX" Then
                ChangeQUAVOTRAValueForPriceForComm(KeyCode, txtTriggerPrice2, TickSize)
            Else
                ChangeQUAVOTRAValueForPrice(KeyCode, txtTriggerPrice2, sExchType, sExch, m_scripCode2, TickSize)
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Closing is wrapped so any error raised while the form closes is logged rather than
    ''' propagated.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Characters outside ASCII 48 to 57 (0 to 9) are suppressed; the second test re-allows
    ''' backspace (8), which the first test had blocked.
    ''' </summary>
    Private Sub quavotraTotalQty1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles quavotraTotalQty1.KeyPress
        Try
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True
            If Asc(e.KeyChar) = 8 Then e.Handled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Numeric codes for exchanges, with NONE as 0.
    ''' </summary>
    Public Enum enumExch As Integer
        NONE = 0
        NSE = 1
        BSE = 2
        MCX = 3
    End Enum

    ''' <summary>
    ''' Numeric codes for exchange segments, with NONE as 0.
    ''' </summary>
    Public Enum enumExchType As Integer
        NONE = 0
        Cash = 1
        Fno = 2
        Commodity = 3
        Currency = 4
        MF = 5
        NCDEX = 6
        MCXSX = 7
    End Enum

    Private Sub quavotraTotalQty2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles quavotraTotalQty2.KeyPress
        Try
            ' Unlike the leg-1 quantity box, every keystroke here is logged with the current text
            ' before filtering, under the labels "GlobalBuySell" and "nudQtyFO_KeyPress".
            UserActionLog("GlobalBuySell", "nudQtyFO_KeyPress", quavotraTotalQty2.Text & " : " & e.KeyChar)
            ' Same filter as the leg-1 box: digits and backspace pass, everything else is
            ' suppressed.
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True
            If Asc(e.KeyChar) = 8 Then e.Handled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The symbol text change is handled with an empty body, so typing a symbol triggers no lookup
    ''' here.
    ''' </summary>
    Private Sub txtSymbol1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSymbol1.TextChanged
    End Sub

    ''' <summary>
    ''' Selecting index 1 for a client user with g_IsNONPOAClient set reaches an empty branch, so
    ''' changing this selection has no effect on the form.
    ''' </summary>
    Private Sub cmbBuySell1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBuySell1.SelectedIndexChanged
        Try
            If (cmbBuySell1.SelectedIndex = 1) Then
                If GlobalParam.UserRole = UserRole.Client Then
                    If g_IsNONPOAClient = True Then
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The nested checks read cmbBuySell1.SelectedIndex and end in an empty branch, so this
    ''' selection change has no effect on the form.
    ''' </summary>
    Private Sub cmbBuySell2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBuySell2.SelectedIndexChanged
        Try
            If (cmbBuySell1.SelectedIndex = 1) Then
                If GlobalParam.UserRole = UserRole.Client Then
                    If g_IsNONPOAClient = True Then
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

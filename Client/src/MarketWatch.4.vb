' Exports the market-watch grid to a file and keeps its rows current from broadcast data. Row i+1
' of Grid holds the scrip whose code is at index i of m_ScripCodes1, because row 0 is the header.
' Broadcast records are found by searching alBCastScripCodes for the key scrip code & exchange &
' exchange type, then reading alBCastdata at the same index. The public update methods may be
' called from any thread; each re-invokes itself on the form's thread before it touches Grid. The
' premium code pairs scrips through g_DeriPremiumScrip and g_CashPremiumScrip, two lists read in
' step by index.
Imports System.Web.Services

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO


Imports System.Runtime.InteropServices

Imports C1.Win.C1FlexGrid
Imports Functions

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

#Region " Global Variables"

#End Region

#Region " Grid Functions "

    ''' <summary>
    ''' Asks the user for a target file and writes the grid as delimited text. Grid2String gets
    ''' sRowSep as the row postfix and no row prefix, so the HTML table wrapper is never added here.
    ''' </summary>
    Private Sub Grid2File(ByVal sFilter As String, ByVal sColSep As String, Optional ByVal sRowSep As String = vbCrLf)
        Dim sData As String = ""
        Dim sFileName As String = ""
        Try
            ' The suggested name starts from the group name, or "Default" when there is none; for
            ' example, with no group and the filter "CSV files|*.csv" it becomes "Default_CSV".
            If mGroupName IsNot Nothing Then
                sFileName = mGroupName
            Else
                sFileName = "Default"
            End If
            If sFilter.Length > 3 Then
                sFileName = sFileName & "_" & sFilter.Substring(0, 3)
            End If
            ' Reset clears the settings left from an earlier export before the new name and filter
            ' are set.
            SDialog1.Reset()

            ' update with default filename
            SDialog1.FileName = sFileName
            ' specify a filter
            SDialog1.Filter = sFilter
            ' show the dialog
            If SDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' get the result
            If Trim(SDialog1.FileName <> "") Then
                sData = Grid2String(sColSep, "", sRowSep)
                ' A failed write is reported to the user; exceptions go to ErrorLog instead.
                If Not MyFileIO.WriteToFile(SDialog1.FileName, sData, True) Then
                    ' display an error message
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trader Terminal")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Builds the grid text from the header captions followed by one line per data row, wrapping
    ''' each cell as sColPreFix &amp; value &amp; sColPostFix &amp; sColSep. The separator also
    ''' follows the last cell, so with sColSep "," and captions A and B the header line is "A,B,"
    ''' followed by sRowPostFix.
    ''' </summary>
    Private Function Grid2String(ByVal sColSep As String, ByVal sColPostFix As String, Optional ByVal sRowPostFix As String = vbCrLf, Optional ByVal sColPreFix As String = "", Optional ByVal sRowPreFix As String = "") As String
        Dim sText As String = ""
        Dim sHeader As String = ""
        Dim sFooter As String = ""
        Dim icol As Integer, iRow As Integer
        Dim iRowCount As Integer = Grid.Rows.Count
        Dim iColCount As Integer = Grid.Cols.Count
        ' A non-empty row prefix is the only thing that switches on the HTML table opening and
        ' closing tags.
        If sRowPreFix <> "" Then
            sHeader = HtmlHeaderFooter(True)
            sFooter = HtmlHeaderFooter(False)
        End If
        sText = sHeader & sRowPreFix
        Try
            'headers
            For icol = 1 To iColCount - 1
                If Grid.Cols(icol).Name <> cIndicator Then
                    sText = sText & sColPreFix & Grid.Cols(icol).Caption & sColPostFix & sColSep
                End If
            Next
            ' Each line ends with the row postfix and then the prefix for the next row. The loop
            ' below works the same way, so the text always ends with one trailing prefix followed
            ' by a final postfix.
            sText = sText & sRowPostFix & sRowPreFix
            'data
            For iRow = 1 To iRowCount - 1

                For icol = 1 To iColCount - 1
                    If Grid.Cols(icol).Name <> cIndicator Then
                        ' Empty cells are written as an empty string between the column affixes.
                        sText = sText & sColPreFix & IIf(CStr(Grid.Rows(iRow).Item(icol)) = Nothing, "", CStr(Grid.Rows(iRow).Item(icol))) & sColPostFix & sColSep

                    End If
                Next

                sText = sText & sRowPostFix & sRowPreFix
            Next
            sText = sText & sRowPostFix
            sText = sText & sFooter
            Return sText
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return sText
        End Try
    End Function

    ''' <summary>
    ''' Returns the opening table tag when Header is True and the closing tag otherwise; Grid2String
    ''' puts the two around the rows.
    ''' </summary>
    Private Function HtmlHeaderFooter(ByVal Header As Boolean) As String
        Dim sHead As String = ""
        Try
            If Header Then
                sHead = "<table border=1 cellpadding=0 cellspacing=0"
                sHead = sHead & " style=border-collapse: collapse bordercolor=#111111 width=100% id=AutoNumber1>"
            Else
                sHead = "</table>"
            End If
            Return sHead
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return sHead
        End Try
    End Function

#End Region

#Region " Updating Members "


    ''' <summary>
    ''' Empties the scrip list and the grid together, leaving only the caption row, so the
    ''' index-to-row mapping stays in step. The title then shows 0 scrips.
    ''' </summary>
    Private Sub ClearGrid()
        Try
            m_ScripCodes1.Clear()
            Grid.Rows.Count = 1
            Me.Text = "Market Watch :: " & mGroupName & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other update methods, this one takes a grid row number directly, not a scrip
    ''' code. No +1 offset is applied.
    ''' </summary>
    Public Sub UpdateOpenInt(ByVal iRowNo As Integer, ByVal OpenIntr As UInt32)
        Try
            If Me.InvokeRequired Then
                Dim d As New cUpdateOpenInt(AddressOf UpdateOpenInt)
                Me.Invoke(d, New Object() {iRowNo, OpenIntr})
            Else
                Grid.Rows(iRowNo).Item(cOpenInterest) = OpenIntr
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes one scrip's row from its stored broadcast record, then its premium and the detail
    ''' panel. Nothing changes if the scrip is not in this watch or has no broadcast data.
    ''' </summary>
    Public Sub UpdateBcastF1(ByVal ScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

        Dim iCash As Integer = 0
        Dim iDeri As Integer = 0
        Dim iTempCash As Integer
        Dim iTempDeri As Integer
        Dim iDeriRow As Integer
        Dim iRowNo As Integer
        Dim dCashLTP As Double = 0
        Dim dDeriLTP As Double = 0
        Dim sCashSplitArr() As String
        Dim sDeriSplitArr() As String

        Dim brCash As BcastData
        Dim brDeri As BcastData
        Dim strFilter As String
        Dim dr() As DataRow

        Try
            If Me.InvokeRequired Then
                Dim d As New cbUpdateBcastF1(AddressOf UpdateBcastF1)
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType})
            Else
                iRowNo = m_ScripCodes1.IndexOf(CStr(ScripCode))
                If iRowNo < 0 Then
                    Exit Sub
                End If
                iCash = alBCastScripCodes.IndexOf(CStr(ScripCode) & CStr(Exch) & CStr(ExchType))
                If iCash < 0 Then Exit Sub
                brCash = alBCastdata(iCash)
                If (Grid Is Nothing) Then Return
                ' Converts the list index into a grid row number, skipping the caption row.
                iRowNo = iRowNo + 1
                ' The row is refreshed only when the broadcast total quantity is above the one
                ' shown, or the row's exchange is "N". For any other exchange, a record with no
                ' new traded quantity leaves the whole row, including premium and detail,
                ' untouched.
                If Grid.Rows(iRowNo).Item(cTOTQTY) < brCash.TotalQty Or Grid.Rows(iRowNo).Item(cEXCH) = "N" Then
                    Grid.Rows(iRowNo).Item(cTIME) = Format(brCash.Time, "HH:mm:ss")

                    ' Traded value depends on the exchange. For "M" it multiplies by lot size and
                    ' by the scrip master's price and general ratios, then divides by 100000;
                    ' without a master row it uses lot size alone. For any other exchange it is
                    ' AvgRate * TotalQty / 1000, so 250 * 4000 gives 1000.
                    If Grid.Rows(iRowNo).Item(cEXCH) = "M" Then
                        strFilter = "ScripCode='" & brCash.Token & "'"
                        dr = GetDataRow(g_DSScripMaster, strFilter)
                        If dr.GetUpperBound(0) >= 0 Then
                            Grid.Rows(iRowNo).Item(cVALUE) = brCash.AvgRate * (dr(0)("PriceNumerator") / dr(0)("PriceDenominator")) * brCash.TotalQty * Grid.Rows(iRowNo).Item(cLotSize) * (dr(0)("GeneralNumerator") / dr(0)("GeneralDenumerator")) / 100000
                        Else
                            Grid.Rows(iRowNo).Item(cVALUE) = brCash.AvgRate * brCash.TotalQty * CDbl(Grid.Rows(iRowNo).Item(cLotSize)) / 100000
                        End If
                    Else
                        Grid.Rows(iRowNo).Item(cVALUE) = brCash.AvgRate * brCash.TotalQty / 1000
                    End If

                    Grid.Rows(iRowNo).Item(cLASTQTY) = brCash.LastQty
                    ' getBColorMW gets the cell's old value and the new one, so the style must be
                    ' set before the cell is overwritten. The same order is kept for low, last
                    ' rate and the bid and offer rates.
                    Grid.SetCellStyle(iRowNo, Grid.Cols.Item(cHIGH).Index, getBColorMW(Grid.Rows(iRowNo).Item(cHIGH), brCash.High, iRowNo))
                    Grid.Rows(iRowNo).Item(cHIGH) = brCash.High
                    Grid.SetCellStyle(iRowNo, Grid.Cols.Item(cLOW).Index, getBColorMW(Grid.Rows(iRowNo).Item(cLOW), brCash.Low, iRowNo))
                    Grid.Rows(iRowNo).Item(cLOW) = brCash.Low
                    Grid.Rows(iRowNo).Item(cOPEN) = brCash.Open
                    Grid.Rows(iRowNo).Item(cPRCLOSE) = brCash.Close
                    Grid.Rows(iRowNo).Item(cWAVGRATE) = brCash.AvgRate
                    ' The indicator icon likewise compares the previous last rate with the new
                    ' one, so it is set before cLASTRATE changes.
                    Grid.Rows(iRowNo).Item(cIndicator) = getIconMW(Grid.Rows(iRowNo).Item(cLASTRATE), brCash.LastRate)
                    Grid.SetCellStyle(iRowNo, Grid.Cols.Item(cLASTRATE).Index, getBColorMW(Grid.Rows(iRowNo).Item(cLASTRATE), brCash.LastRate, iRowNo))
                    Grid.Rows(iRowNo).Item(cLASTRATE) = brCash.LastRate
                    Grid.Rows(iRowNo).Item(cCHANGE) = brCash.LastRate - brCash.Close
                    Grid.Rows(iRowNo).Item(cTOTQTY) = brCash.TotalQty
                    UpdateBidOffer(iRowNo, brCash.BidQty, brCash.BidRate, brCash.OffQty, brCash.OffRate, brCash.TotalBidQty, brCash.TotalOffQty)

                    ' Percent change is taken against the previous close: last 105 with close 100
                    ' gives 5. A zero close gives 0 so there is no division by zero.
                    Dim dbPClose As Double = Grid.Rows(iRowNo).Item(cPRCLOSE)
                    If dbPClose = 0 Then
                        Grid.Rows(iRowNo).Item(cPCHG) = 0.0
                    Else
                        Dim dbdif As Double = Grid.Rows(iRowNo).Item(cLASTRATE) - dbPClose
                        Grid.Rows(iRowNo).Item(cPCHG) = (dbdif / dbPClose) * 100
                    End If

                    ' Grid Row has been filled

                    ' Code for Row Change

                    If (g_DeriPremiumScrip.IndexOf(CInt(ScripCode)) > -1) Or _
                    (g_CashPremiumScrip.IndexOf(CInt(ScripCode)) > -1) Then
                        ' A derivative row takes its paired cash code from the same index in
                        ' g_CashPremiumScrip. Only the first match for this code is used.
                        If g_DeriPremiumScrip.IndexOf(CInt(ScripCode)) > -1 Then
                            iCash = g_DeriPremiumScrip.IndexOf(CInt(ScripCode))
                            iTempCash = g_CashPremiumScrip(iCash)

                            iCash = alBCastScripCodes.IndexOf(CStr(iTempCash) & CStr(Exch) & CStr(ExchType))
                            ' Without broadcast data for the pair there is no premium, but the
                            ' detail panel is still refreshed when this scrip is the expanded one.
                            If iCash < 0 Then
                                If (m_ExtendScrip = CStr(brCash.Exch) & CStr(brCash.ExchType) & CStr(brCash.Token)) Then
                                    FillDateInScripDetail(iRowNo)
                                End If
                                Return
                            End If
                            brDeri = alBCastdata(iCash)

                            sCashSplitArr = Split(Grid.Rows(iRowNo).Item(cSYMBOL), " ")

                            ' When the last rate is zero or negative, no premium is computed and
                            ' the rest of the update is skipped, except FillDateInScripDetail.
                            If CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) <= 0 Then
                                If (m_ExtendScrip = CStr(brCash.Exch) & CStr(brCash.ExchType) & CStr(brCash.Token)) Then
                                    FillDateInScripDetail(iRowNo)
                                End If
                                Return
                            End If
                            ' Premium is (row last rate - pair last rate) / pair last rate * 100,
                            ' so 510 against 500 gives 2.0000. When the symbol has more than five
                            ' space-separated words, its last word is read as a number and added
                            ' to the row rate first; with a last word of 20 the result is (510 +
                            ' 20 - 500) / 500 * 100 = 6.0000.
                            If sCashSplitArr.GetUpperBound(0) > 4 Then
                                dCashLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) + CDbl(sCashSplitArr(sCashSplitArr.GetUpperBound(0))) - brDeri.LastRate
                                Grid.Rows(iRowNo).Item(cPremium) = _
                                Format(dCashLTP / CDbl(brDeri.LastRate) * 100, "##0.0000")
                            Else
                                dCashLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) - brDeri.LastRate
                                Grid.Rows(iRowNo).Item(cPremium) = Format(dCashLTP / CDbl(brDeri.LastRate) * 100, "##0.0000")
                            End If


                        ElseIf g_CashPremiumScrip.IndexOf(CInt(ScripCode)) > -1 Then
                            ' A cash scrip can pair with several derivatives, so every index where
                            ' it appears in g_CashPremiumScrip is visited. IndexOf from iCash + 1
                            ' moves to the next one.
                            iCash = g_CashPremiumScrip.IndexOf(CInt(ScripCode))

                            Do
                                iTempDeri = g_DeriPremiumScrip(iCash)

                                ' Pairs whose derivative is not in this watch, or has no broadcast
                                ' data, are skipped. Continue Do jumps to the Until test, so the
                                ' loop ends once the search returns -1.
                                If m_ScripCodes1.IndexOf(CStr(iTempDeri)) < 0 Then
                                    iCash = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCash + 1)
                                    Continue Do
                                Else
                                    iDeriRow = m_ScripCodes1.IndexOf(CStr(iTempDeri))
                                End If

                                iDeri = alBCastScripCodes.IndexOf(CStr(iTempDeri) & CStr(Exch) & CStr(ExchType))
                                If iDeri < 0 Then
                                    iCash = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCash + 1)
                                    Continue Do
                                End If
                                brDeri = alBCastdata(iDeri)

                                ' The symbol is read from the derivative's own row (list index +
                                ' 1), while the rates come from the cash row and the derivative's
                                ' broadcast.
                                sDeriSplitArr = Split(Grid.Rows(iDeriRow + 1).Item(cSYMBOL), " ")

                                If CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) > 0 Then
                                    If sDeriSplitArr.GetUpperBound(0) > 4 Then
                                        dDeriLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) + CDbl(sDeriSplitArr(sDeriSplitArr.GetUpperBound(0))) - brDeri.LastRate
                                        ' Every usable pair writes to the same cash-row premium
                                        ' cell, so the value left is from the last usable pair in
                                        ' list order.
                                        Grid.Rows(iRowNo).Item(cPremium) = _
                                        Format(dDeriLTP / CDbl(brDeri.LastRate) * 100, "##0.0000")
                                    Else
                                        dDeriLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) - brDeri.LastRate
                                        Grid.Rows(iRowNo).Item(cPremium) = Format(dDeriLTP / CDbl(brDeri.LastRate) * 100, "##0.0000")
                                    End If
                                End If
                                iCash = g_CashPremiumScrip.IndexOf(CInt(ScripCode), iCash + 1)
                            Loop Until iCash < 0
                        End If
                    End If
                    ' The detail panel is refreshed only when this scrip matches m_ExtendScrip,
                    ' which is compared as exchange & exchange type & token.
                    If (m_ExtendScrip = CStr(brCash.Exch) & CStr(brCash.ExchType) & CStr(brCash.Token)) Then
                        FillDateInScripDetail(iRowNo)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes only the premium of a derivative row against its paired cash scrip's broadcast
    ''' last rate. The formula and the symbol-suffix rule are the same as in UpdateBcastF1, and
    ''' nothing else in the row changes.
    ''' </summary>
    Public Sub UpdatePremium(ByVal ScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

        Dim iDeri As Integer = 0
        Dim iTempDeri As Integer
        Dim iRowNo As Integer
        Dim dDeriLTP As Double = 0
        Dim sDeriSplitArr() As String

        Dim brCash As BcastData

        Try

            If Me.InvokeRequired Then
                Dim d As New cbUpdatePremium(AddressOf UpdatePremium)
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType})
            Else
                iRowNo = m_ScripCodes1.IndexOf(CStr(ScripCode))
                If iRowNo < 0 Then
                    Exit Sub
                End If

                If (Grid Is Nothing) Then Return

                iRowNo = iRowNo + 1

                ' Code for Row Change

                iDeri = g_DeriPremiumScrip.IndexOf(CInt(ScripCode))
                ' The paired cash code comes from the same index in g_CashPremiumScrip, so this
                ' expects ScripCode to be present in g_DeriPremiumScrip.
                iTempDeri = g_CashPremiumScrip(iDeri)

                iDeri = alBCastScripCodes.IndexOf(CStr(iTempDeri) & CStr(Exch) & CStr(ExchType))
                If iDeri < 0 Then
                    Return
                End If

                brCash = alBCastdata(iDeri)

                sDeriSplitArr = Split(Grid.Rows(iRowNo).Item(cSYMBOL), " ")

                ' A zero or negative last rate leaves the earlier premium in place.
                If CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) > 0 Then
                    If sDeriSplitArr.GetUpperBound(0) > 4 Then
                        dDeriLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) + CDbl(sDeriSplitArr(sDeriSplitArr.GetUpperBound(0))) - brCash.LastRate
                        Grid.Rows(iRowNo).Item(cPremium) = _
                        Format(dDeriLTP / CDbl(brCash.LastRate) * 100, "##0.0000")
                    Else
                        dDeriLTP = CDbl(Grid.Rows(iRowNo).Item(cLASTRATE)) - brCash.LastRate
                        Grid.Rows(iRowNo).Item(cPremium) = Format(dDeriLTP / CDbl(brCash.LastRate) * 100, "##0.0000")
                    End If

                End If

            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes only the bid and offer columns from the stored broadcast. Unlike UpdateBcastF1
    ''' there is no total-quantity check, so every call with a known scrip updates them.
    ''' </summary>
    Public Sub UpdateBcastBidOffer(ByVal ScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)

        Dim iRow As Integer
        Dim iCount As Integer = 0
        Dim brBcast As BcastData

        Try

            If Me.InvokeRequired Then
                Dim d As New cbUpdateBcastBidOffer(AddressOf UpdateBcastBidOffer)
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType})
            Else
                iRow = m_ScripCodes1.IndexOf(CStr(ScripCode))

                If iRow < 0 Then
                    Exit Sub
                End If
                iCount = alBCastScripCodes.IndexOf(CStr(ScripCode) & CStr(Exch) & CStr(ExchType))
                If iCount < 0 Then
                    Exit Sub
                End If

                brBcast = alBCastdata(iCount)
                iRow = iRow + 1
                UpdateBidOffer(iRow, brBcast.BidQty, brBcast.BidRate, brBcast.OffQty, brBcast.OffRate, brBcast.TotalBidQty, brBcast.TotalOffQty)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Writes the best bid and offer and the total bid and offer quantities into a grid row. It
    ''' does not switch threads itself, so callers must already be on the form's thread, as both
    ''' callers here are.
    ''' </summary>
    Public Sub UpdateBidOffer(ByVal iRowNO As Integer, ByVal iBidQty As UInt32, ByVal dBidRate As Double, ByVal iOffQty As UInt32, ByVal dOffRate As Double, ByVal iTotalBidQty As UInt32, ByVal iTotalOffQty As UInt32)

        Try

            ' The rate styles are set while the cells still hold the old rates, because
            ' getBColorMW compares old with new.
            Grid.SetCellStyle(iRowNO, Grid.Cols.Item(cBIDRATE).Index, getBColorMW(Grid.Rows(iRowNO).Item(cBIDRATE), dBidRate, iRowNO))
            Grid.SetCellStyle(iRowNO, Grid.Cols.Item(cOFFRATE).Index, getBColorMW(Grid.Rows(iRowNO).Item(cOFFRATE), dOffRate, iRowNO))
            Grid.Rows(iRowNO).Item(cBIDQTY) = iBidQty
            Grid.Rows(iRowNO).Item(cBIDRATE) = dBidRate
            Grid.Rows(iRowNO).Item(cOFFQTY) = iOffQty
            Grid.Rows(iRowNO).Item(cOFFRATE) = dOffRate
            Grid.Rows(iRowNO).Item(cTotalBidQty) = iTotalBidQty
            Grid.Rows(iRowNO).Item(cTotalOffQty) = iTotalOffQty

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Records the key-press time before anything else, then opens the order window with argument
    ''' 0. Nothing opens when the grid holds only its caption row.
    ''' </summary>
    Private Sub mnuBuy_Click(ByVal sender As [Object], ByVal e As System.EventArgs) Handles mnuBuy.Click
        g_LastKPressTime = GetDate() ' now
        Try
            If (Grid).Rows.Count <= 1 Then
                Exit Sub
            End If
            OpenOrderWindow1(0)
            sender = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        sender = Nothing
    End Sub

End Class

' Fills one row of the net-position grid grNetPos from the current client's holding of one scrip.
' The method reads the matching rows from g_DSHolding and collects the distinct exchange and code
' combinations. From these it works out an NSE code and a BSE code. It then writes the segment,
' key, exchange choices, scrip details from g_ScripInHash and product, and in "N" mode the opening
' quantity and previous rate. Finally it resets the trade columns and writes net quantity and P&L.
' The shared field nBodQty carries the opening quantity into the net-quantity step, and cells
' written early, such as the previous rate, are read back later in the same call.
#Region "Imports"

Imports DataTransfer
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Text
Imports System.Net.Sockets
Imports Newtonsoft.Json
Imports AppUserRights

#End Region

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


#Region "Variable Declaration"

    ''' <summary>
    ''' Grid column that gets the segment label (Commodity, Equity, F&amp;O or Currency), chosen
    ''' from the exchange and exchange type.
    ''' </summary>
    Private Const m_segment As String = "Segment"


#End Region

#Region "Get Net Position of Holding"

    ''' <summary>
    ''' iRowNo must be an existing row of grNetPos. Partway through, lScripCode is reassigned to the
    ''' code of the exchange chosen for the row.
    ''' </summary>
    Private Sub getNetPositionforHolding(ByVal lScripCode As String, ByVal cExch As Char, ByVal cExchType As Char, ByVal DelIntra As String, ByVal iRowNo As Integer)

        Try

            Dim sKey As String = ""
            Dim query As String = ""
            Dim myExchange As String = ""
            Dim dicExchange As New Collections.ArrayList

            Dim dr() As DataRow

            Dim lBuyQty As Long = 0
            Dim nAvgBuyRate As Single = 0
            Dim lSellQty As Long = 0
            Dim nAvgSellRate As Single = 0
            Dim nBookedPL As Double = 0
            Dim iIndex As Integer = 0
            Dim iCount As Integer = 0
            Dim llotsize As Long = 0
            Dim strFiltdr() As String
            Dim IBse As String = ""
            Dim INse As String = ""
            Dim ret_struct As New Module1.BcastData


            ' Matches holding rows on client, exchange, exchange type and scrip code. The first
            ' match, dr(0), later supplies the quantity and average rate.
            query = "ClientCode='" & g_ClientCode & "' AND Exch='" & cExch & "'"
            query = query & " AND ExchType='" & cExchType & "'"
            query = query & " AND ScripCode='" & lScripCode & "'"
            dr = GetDataRow(g_DSHolding, query, "")


            Dim cmboexch As DataGridViewComboBoxCell


            ' Builds a list of "Exch|ExchType|ScripCode|NseCode|BseCode" strings, adding a
            ' combination only when it is not already listed.
            For iIndex = 0 To dr.GetUpperBound(0)
                If (dr.GetUpperBound(0) >= 0 AndAlso dicExchange.IndexOf(dr(iIndex)(m_Exch) & "|" & dr(iIndex)("ExchType") & "|" & dr(iIndex)("ScripCode") & "|" & dr(iIndex)("NseCode") & "|" & dr(iIndex)("BseCode")) < 0) Then

                    dicExchange.Add(Trim(dr(iIndex)(m_Exch) & "|" & dr(iIndex)("ExchType") & "|" & dr(iIndex)("ScripCode") & "|" & dr(iIndex)("NseCode") & "|" & dr(iIndex)("BseCode")))
                End If
            Next

            ' Exchange "M" with type "D" is tested first, so MCX derivatives read Commodity rather
            ' than F&O. Any type other than C, D or U leaves the cell unchanged.
            If cExchType = "D" AndAlso cExch = "M" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Commodity"
            ElseIf cExchType = "C" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Equity"
            ElseIf cExchType = "D" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "F&O"
            ElseIf cExchType = "U" Then
                grNetPos.Rows(iRowNo).Cells(m_segment).Value = "Currency"
            End If

            For iCount = 0 To dicExchange.Count - 1

                ' Field 0 is the exchange, 2 the scrip code, 3 the NSE code and 4 the BSE code.
                ' For an NSE row, the row's own code is the NSE code, and a nonzero BseCode fills
                ' the BSE side; BSE rows mirror this. For example, "N|C|22|22|500325" gives INse
                ' "22" and IBse "500325". Later entries overwrite earlier ones.
                strFiltdr = CType(dicExchange.Item(iCount).ToString(), String).Split("|"c)
                If strFiltdr(0) = "N" Then

                    INse = strFiltdr(2)
                    If Val(strFiltdr(4).Trim) <> 0 Then
                        IBse = strFiltdr(4)

                    End If
                ElseIf strFiltdr(0) = "B" Then
                    IBse = strFiltdr(2)
                    If Val(strFiltdr(3).Trim) <> 0 Then
                        INse = strFiltdr(3)
                    End If
                ElseIf strFiltdr(0) = "M" Then
                    INse = strFiltdr(2)
                End If

            Next

            ' NSE is preferred when both codes exist. myExchange and lScripCode follow the
            ' exchange that is selected.
            cmboexch = CType(grNetPos.Rows(iRowNo).Cells(m_Exchange), DataGridViewComboBoxCell)

            If cExchType = "D" AndAlso cExch = "M" Then
                ' For MCX the key is "M" + type + code. Otherwise it is "N" + type + NSE code +
                ' "/" + "B" + type + BSE code, e.g. "NC22/BC500325". An empty side keeps its
                ' prefix, e.g. "NC22/BC".
                grNetPos.Rows(iRowNo).Cells(m_key).Value = ("M" + cExchType + INse.Trim())
                cmboexch.Items.Add("MCX")
                cmboexch.Value = "MCX"
                myExchange = "M"
                lScripCode = INse
            Else
                grNetPos.Rows(iRowNo).Cells(m_key).Value = ("N" + cExchType + INse.Trim + "/" + "B" + cExchType + IBse.Trim)
                If INse.Trim <> "" AndAlso IBse.Trim <> "" Then

                    cmboexch.Items.Add("NSE")
                    cmboexch.Items.Add("BSE")
                    cmboexch.Value = "NSE"
                    myExchange = "N"
                    lScripCode = INse
                ElseIf INse.Trim <> "" AndAlso IBse.Trim = "" Then
                    cmboexch.Items.Add("NSE")
                    cmboexch.Value = "NSE"
                    myExchange = "N"
                    lScripCode = INse

                ElseIf INse.Trim = "" AndAlso IBse.Trim <> "" Then
                    cmboexch.Items.Add("BSE")
                    cmboexch.Value = "BSE"
                    myExchange = "B"
                    lScripCode = IBse

                End If
            End If
            ' The key is built from the exchange whose code lScripCode now holds. On a miss, TT, Name and
            ' Series are left as they were.
            Dim cKeyExch As String = If(myExchange <> "", myExchange, cExch.ToString())
            ' With myExchange "N", type "C" and code "22", the key is "NC22".
            sKey += cKeyExch & cExchType & lScripCode
            If g_ScripInHash.ContainsKey(sKey) Then
                objScripsInHash = g_ScripInHash.Item(sKey)
                grNetPos.Rows(iRowNo).Cells(m_TT).Value = objScripsInHash.TradeforTrade
                grNetPos.Rows(iRowNo).Cells(m_Name).Value = objScripsInHash.Name
                grNetPos.Rows(iRowNo).Cells(m_Series).Value = objScripsInHash.Series
            End If

            grNetPos.Rows(iRowNo).Cells("Product").Value = DelIntra


            ' Broadcast data is used only when the scrip was requested and a record exists under
            ' code + exchange + type, e.g. "22NC". Otherwise ret_struct stays a new BcastData, and
            ' its Close is the default value.
            If g_RequestedScrip1.ContainsKey(lScripCode) AndAlso alBCastdata1.ContainsKey(lScripCode & cKeyExch & cExchType) Then
                ret_struct = alBCastdata1(lScripCode & cKeyExch & cExchType)
            End If
            ' The lot size is fetched only for MCX derivatives; it converts the holding quantity
            ' into lots below.
            If (myExchange = "M" And cExchType = "D") Then
                llotsize = GetLotSize(lScripCode, cExch, cExchType)
            End If

            ' In "N" mode, NSE and BSE cash holdings start with zero opening quantity and previous
            ' rate. Other segments take the opening quantity from the first holding row, in lots
            ' for MCX: 200 units with a lot size of 100 gives 2.
            If m_NetPosDropdownText = "N" Then
                If (cExch = "N" And cExchType = "C") Or (cExch = "B" And cExchType = "C") Then
                    grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = 0.0
                    grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = 0
                    nBodQty = 0
                Else
                    If (cExch = "M" And cExchType = "D") Then

                        grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = dr(0)(m_Qty) / llotsize
                    Else


                        grNetPos.Rows(iRowNo).Cells(m_BodQty).Value = dr(0)(m_Qty)
                    End If

                    ' The opening quantity is read back from the cell into the shared nBodQty, so
                    ' net quantity uses the same figure. Outside "N" mode, nBodQty keeps whatever
                    ' value it already held.
                    nBodQty = CLng(grNetPos.Rows(iRowNo).Cells(m_BodQty).Value)


                    ' NSE derivatives take the holding's average rate as the previous rate; all
                    ' other segments take the broadcast close.
                    If (cExch = "N" And cExchType = "D") Then
                        grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = dr(0)("AvgRate")
                    Else
                        grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value = ret_struct.Close
                    End If

                    Dim previousClose As Double = grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value
                End If
            End If
            ' Trade columns are reset before MtM is computed, with quantities stored as Long and
            ' values as Double.
            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Style.Format = "#,0.00"
            grNetPos.Rows(iRowNo).Cells(m_SellValue).Style.Format = "#,0.00"
            grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value = 0L
            grNetPos.Rows(iRowNo).Cells(m_SellQty).Value = 0L
            grNetPos.Rows(iRowNo).Cells(m_BuyValue).Value = 0.0
            grNetPos.Rows(iRowNo).Cells(m_SellValue).Value = 0.0
            grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = 0.0
            grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = 0.0
            grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = 0L
            grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = 0.0
            grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0


            ' getMtM is given the trade columns as just reset, the opening quantity and a
            ' reference rate. For NSE derivatives that rate is the holding's AvgRate, or the
            ' previous rate when AvgRate is zero.
            If cExch = "N" And cExchType = "D" Then
                grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = getMtM(grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value, grNetPos.Rows(iRowNo).Cells(m_SellQty).Value, grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value, grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value, grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value, nBodQty, "N", IIf(dr(0)("AvgRate") = 0, grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value, dr(0)("AvgRate")))
            Else
                grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = getMtM(grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value, grNetPos.Rows(iRowNo).Cells(m_SellQty).Value, grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value, grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value, grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value, nBodQty, "N", grNetPos.Rows(iRowNo).Cells(m_PrevRate).Value)
            End If

            ' Quantities and average rates are copied from the method's local accumulators.
            ' Currency rows show four decimals.
            grNetPos.Rows(iRowNo).Cells(m_BuyQty).Value = lBuyQty
            grNetPos.Rows(iRowNo).Cells(m_SellQty).Value = lSellQty
            If cExchType = "U" Then
                grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Style.Format = "#0.0000"
                grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Style.Format = "#0.0000"
                grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(nAvgBuyRate)
                grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(nAvgSellRate)
            Else
                grNetPos.Rows(iRowNo).Cells(m_AvgBuyRate).Value = CDbl(nAvgBuyRate)
                grNetPos.Rows(iRowNo).Cells(m_AvgSellRate).Value = CDbl(nAvgSellRate)
            End If

            ' In "N" mode net quantity includes the opening quantity, e.g. 2 + 0 - 0 = 2. In "D"
            ' mode only the day's trades count. Any other mode leaves the zero written earlier.
            If m_NetPosDropdownText = "N" Then
                grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = nBodQty + lBuyQty - lSellQty
            ElseIf m_NetPosDropdownText = "D" Then
                grNetPos.Rows(iRowNo).Cells(m_NetQty).Value = lBuyQty - lSellQty
            End If

            ' Currency rows get four-decimal formats for booked P&L, MtM and current rate.
            If cExchType = "U" Then
                grNetPos.Rows(iRowNo).Cells(m_BookedPL).Style.Format = "#0.0000"
                grNetPos.Rows(iRowNo).Cells(m_MtmPL).Style.Format = "#0.0000"
                grNetPos.Rows(iRowNo).Cells(m_CurrRate).Style.Format = "#0.0000"
                grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = nBookedPL
                grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = 0.0
                grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0
            Else
                grNetPos.Rows(iRowNo).Cells(m_BookedPL).Value = nBookedPL
                grNetPos.Rows(iRowNo).Cells(m_MtmPL).Value = 0.0
                grNetPos.Rows(iRowNo).Cells(m_CurrRate).Value = 0.0

            End If
            nBookedPL = 0
        Catch ex As Exception
            ' Any exception is logged with its stack trace and full text, and the row keeps
            ' whatever was written before the failure.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

#End Region

End Class

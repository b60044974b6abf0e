' Handles grid, menu and button events for the report form. Clicking a commodity holding's
' square-off cell opens an order window filled in with the side, the quantity and a current rate.
' Seven menu items switch per-column filters on the order grid on and off: each click adds or
' removes condition strings in the shared arrFilter list, and then FillOrderData runs. Filter
' values are read from grOrders' current row, so a row must be selected before a filter item is
' clicked. Other handlers open a pledge web page, build a browser for a heat map page, read a
' cached broadcast rate for a scrip, and stop a ticked POA checkbox from being unticked.
Imports System.Timers
Imports TradeStationMain.Module1
Imports System.Net.Http
Imports System.Net.Cache
Imports C1.Win.C1FlexGrid
Imports System.Web.Script.Serialization
Imports CefSharp
Imports CefSharp.WinForms
Imports Newtonsoft.Json
Imports System.Net.Security
Imports System.Security
Imports UtilsEnumerations

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"
#End Region

#Region "Column Declaration"


#End Region

    ''' <summary>
    ''' Opens an order window to square off a commodity holding when its square-off cell is clicked.
    ''' The row's quantity-to-sell value decides both the side and the size of the order.
    ''' </summary>
    Private Sub grHoldingsComm_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grHoldingsComm.CellClick
        Dim lScripCode As Long
        Dim dRate As Double
        Dim sExch As String
        Dim sExchType As String
        Dim iBS As Integer
        Dim lQty As Long

        Try

            lScripCode = 0
            dRate = 0
            lQty = 0

            ' A negative row index means the header was clicked, and the header has no data row.
            If e.RowIndex < 0 Then Exit Sub

            If grHoldingsComm.Columns(m_SquareOff).Index = e.ColumnIndex Then
                ' A quantity-to-sell of zero means there is nothing left to close, so the user is
                ' told and no order window opens.
                If grHoldingsComm.Rows(e.RowIndex).Cells(m_QtyToSell).Value = 0 And
                    grHoldingsComm.Columns(m_SquareOff).Index = e.ColumnIndex Then
                    MsgBox("Sorry, No more quantity to sell", MsgBoxStyle.Exclamation, "Trade Station")
                    Exit Sub
                End If

                lScripCode = CLng(grHoldingsComm.Rows(e.RowIndex).Cells(m_ScripCode).Value)
                sExch = grHoldingsComm.Rows(e.RowIndex).Cells(m_Exch).Value
                sExchType = grHoldingsComm.Rows(e.RowIndex).Cells(m_ExchType).Value
                lQty = grHoldingsComm.Rows(e.RowIndex).Cells(m_QtyToSell).Value
                ' The sign picks the side. A quantity of -25 becomes a SELL of 25 after Math.Abs,
                ' and a quantity of 10 becomes a BUY of 10. The rate is fetched for the chosen
                ' side.
                If lQty < 0 Then
                    iBS = Module1.OrderBuySell.SELL
                    dRate = getCurrentRate(lScripCode, iBS, sExch, sExchType)
                    lQty = Math.Abs(lQty)
                ElseIf lQty > 0 Then
                    iBS = Module1.OrderBuySell.BUY
                    dRate = getCurrentRate(lScripCode, iBS, sExch, sExchType)
                End If
                ' The order window receives the absolute quantity and the rate for that side.
                OrderWindowForOdin(iBS, lScripCode, False, sExch, sExchType, dRate, lQty, "D", True, False)
            End If

        Catch ex As Exception
            ' Errors are logged rather than shown, for example when CLng fails on a blank scrip
            ' code.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Grid Filter Apply"
    ''' <summary>
    ''' One handler serves all seven filter items and branches on sender.ToString, which for a menu
    ''' item is its Text. Each item's text flips between "X Filter" and "Remove x filter", so the
    ''' same item applies the filter on one click and removes it on the next. The branch strings
    ''' must match those texts exactly.
    ''' </summary>
    Private Sub mnuSetFilter_Click(sender As Object, e As EventArgs) Handles mnuSetFilter.Click, mnuQtyFilter.Click, mnuRateFilter.Click, mnuStatusFilter.Click,
        mnuBuySellFilter.Click, mnuValidityFilter.Click, mnuProductFilter.Click
        Try

            Dim sColumnName As String
            If sender.ToString = "Name Filter" Then
                sColumnName = m_Name
                createFilterQuery(sColumnName, "")
                FillOrderData()
                mnuSetFilter.Text = "Remove name filter"
                grOrders.Columns(m_Name).HeaderText = "Name (Filtered)"

            ElseIf sender.ToString = "Qty Filter" Then
                sColumnName = m_Qty
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns(m_Qty).HeaderText = "Qty (Filtered)"
                mnuQtyFilter.Text = "Remove qty filter"

            ElseIf sender.ToString = "Rate Filter" Then
                sColumnName = m_Rate
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns(m_Rate).HeaderText = "Rate (Filtered)"
                mnuRateFilter.Text = "Remove rate filter"

            ElseIf sender.ToString = "Status Filter" Then
                sColumnName = m_Status
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns(m_Status).HeaderText = "Status (Filtered)"
                mnuStatusFilter.Text = "Remove status filter"

            ElseIf sender.ToString = "Buy/Sell Filter" Then
                sColumnName = m_BuySell
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns(m_BuySell).HeaderText = "Buy/Sell (Filtered)"
                mnuBuySellFilter.Text = "Remove buy/sell filter"

            ElseIf sender.ToString = "Validity Filter" Then
                sColumnName = m_OrderValidity
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns(m_OrderValidity).HeaderText = "Validity (Filtered)"
                mnuValidityFilter.Text = "Remove validity filter"

            ElseIf sender.ToString = "Product Filter" Then
                ' The product filter uses the OrderFor field in the condition, while the grid
                ' column is named "Product".
                sColumnName = "OrderFor"
                createFilterQuery(sColumnName, "")
                FillOrderData()
                grOrders.Columns("Product").HeaderText = "Product (Filtered)"
                mnuProductFilter.Text = "Remove product filter"

            ElseIf sender.ToString = "Remove name filter" Then
                ' Removal deletes the condition first, restores the plain header and menu text,
                ' and then refills, so the grid is rebuilt without that condition.
                sColumnName = m_Name
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_Name).HeaderText = m_Name
                mnuSetFilter.Text = "Name Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove qty filter" Then
                sColumnName = m_Qty
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_Qty).HeaderText = m_Qty
                mnuQtyFilter.Text = "Qty Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove rate filter" Then
                sColumnName = m_Rate
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_Rate).HeaderText = m_Rate
                mnuRateFilter.Text = "Rate Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove status filter" Then
                sColumnName = m_Status
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_Status).HeaderText = m_Status
                mnuStatusFilter.Text = "Status Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove buy/sell filter" Then
                sColumnName = m_BuySell
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_BuySell).HeaderText = "Buy/Sell"
                mnuBuySellFilter.Text = "Buy/Sell Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove validity filter" Then
                sColumnName = m_OrderValidity
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns(m_OrderValidity).HeaderText = m_OrderValidity
                mnuValidityFilter.Text = "Validity Filter"
                Call FillOrderData()

            ElseIf sender.ToString = "Remove product filter" Then
                sColumnName = "OrderFor"
                createFilterQuery(sColumnName, "Remove")
                grOrders.Columns("Product").HeaderText = "Product"
                mnuProductFilter.Text = "Product Filter"
                Call FillOrderData()

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or removes condition strings in arrFilter. Adding builds a "Field='value'" string from
    ''' grOrders' current row for the chosen column; a Status cell of "Pending" gives
    ''' "Status='Pending'". Conditions from several columns build up side by side.
    ''' </summary>
    Private Sub createFilterQuery(sPutFilter As String, sAddRemove As String)
        Dim row As DataGridViewRow

        Try
            'remove filter from filter array
            row = grOrders.CurrentRow

            If sAddRemove = "Remove" Then
                ' Walks backwards so that RemoveAt does not shift entries not yet visited. Every
                ' entry whose text contains the given column name is removed, not only the first
                ' one.
                For i = arrFilter.Count - 1 To 0 Step -1
                    If arrFilter(i).ToString.Contains(sPutFilter) Then
                        arrFilter.RemoveAt(i)
                    End If
                Next
            Else
                ' This matches on the grid column name, but the stored condition uses the field
                ' name ScripName.
                If sPutFilter = m_Name Then
                    arrFilter.Add("ScripName='" & row.Cells(m_Name).Value & "'")
                End If
                If sPutFilter = m_Qty Then
                    arrFilter.Add("Qty='" & row.Cells(m_Qty).Value & "'")
                End If
                If sPutFilter = m_Rate Then

                    ' A rate with more than two decimals is kept as displayed text. Otherwise it
                    ' goes through CDbl, so "12.50" becomes "12.5". A rate with no "." also
                    ' goes through CDbl.
                    If row.Cells(m_Rate).Value.ToString.Contains(".") AndAlso row.Cells(m_Rate).Value.ToString.Split(".")(1).Length > 2 Then
                        arrFilter.Add("Rate='" & row.Cells(m_Rate).Value & "'")
                    Else
                        arrFilter.Add("Rate='" & CDbl(row.Cells(m_Rate).Value) & "'")
                    End If

                End If
                If sPutFilter = m_Status Then
                    arrFilter.Add("Status='" & row.Cells(m_Status).Value & "'")
                End If
                If sPutFilter = m_BuySell Then
                    arrFilter.Add("BuySell='" & row.Cells(m_BuySell).Value & "'")
                End If
                If sPutFilter = m_OrderValidity Then
                    ' Displayed validity codes are mapped to enumeration values. VTD and GTD both
                    ' map to GoodTillDate and are told apart by exchange type: VTD adds
                    ' ExchType='C' and GTD adds ExchType<>'C'. A code not in this list adds no
                    ' condition.
                    If row.Cells(m_OrderValidity).Value = "DAY" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.Day & "'")
                    ElseIf row.Cells(m_OrderValidity).Value = "EOS" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.EndOfSession & "'")
                    ElseIf row.Cells(m_OrderValidity).Value = "GTC" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.GoodTillCancelled & "'")
                    ElseIf row.Cells(m_OrderValidity).Value = "VTD" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.GoodTillDate & "' AND ExchType='C'")
                    ElseIf row.Cells(m_OrderValidity).Value = "FOK" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.FillOrKill & "'")
                    ElseIf row.Cells(m_OrderValidity).Value = "GTD" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.GoodTillDate & "' AND ExchType<>'C'")
                    ElseIf row.Cells(m_OrderValidity).Value = "IOC" Then
                        arrFilter.Add("OrderValidity='" & ENMOrderValidity.ImmediateOrCancel & "'")
                    End If
                End If
                If sPutFilter = "OrderFor" Then
                    arrFilter.Add("OrderFor='" & row.Cells("Product").Value & "'")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Sentiment Map"
    ''' <summary>
    ''' Builds a 1200 by 650 WebBrowser with script error dialogs suppressed. It loads a blank page
    ''' first and then the heat map page.
    ''' </summary>
    Private Sub CreateSemtimentMap()
        Dim WB As New WebBrowser
        Try
            WB.Size = New System.Drawing.Size(1200, 650)
            WB.ScriptErrorsSuppressed = True
            WB.Navigate("about:blank")
            WB.Navigate("https://find.broker.example/HeatMapWidget/fnoexternal/heatmap")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Holdings Non POA"


#End Region
    ''' <summary>
    ''' Returns True only when Token is among the requested scrips and alBCastdata1 has an entry
    ''' under the key Token &amp; Exch &amp; ExchType; Token "500", Exch "N" and ExchType "C" give
    ''' "500NC". It then passes that entry's LastRate and Close to UpdatecurrentRate and registers
    ''' the scrip with AddScripCodeInArr. Any exception is logged and the function returns False.
    ''' </summary>
    Private Function FetchRateFromHashTable(Exch As String, ExchType As String, Token As String) As Boolean
        Dim objcoll As BcastData = New BcastData
        Dim bool As Boolean = False

        Try
            If g_RequestedScrip1.ContainsKey(Token) Then
                If alBCastdata1.ContainsKey(Token & Exch & ExchType) Then
                    objcoll = alBCastdata1(Token & Exch & ExchType)
                    UpdatecurrentRate(Token, Exch, ExchType, objcoll.LastRate, objcoll.Close)
                    AddScripCodeInArr(Token, Exch, ExchType)
                    bool = True
                Else
                    bool = False
                End If
            Else
                bool = False
            End If
            Return bool
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
            Return False
        End Try
    End Function
    Private Sub btnTransfer_Click(sender As Object, e As EventArgs) Handles btnTransfer.Click
        Try
            Dim sPOALink As String = ""
            Dim sTradeFlap As String = ""
            ' The last character of the auth token value picks the pledge host, A or B. An empty
            ' token makes Substring throw, and that exception is caught and logged.
            sTradeFlap = g_AuthTokenValueloginWebAPI.Substring(g_AuthTokenValueloginWebAPI.Length - 1)
            If sTradeFlap.Trim = "A" Then
                sPOALink = "https://Atrade.broker.example/trade/Pledge/GetHoldingforPledgeReq?"
            ElseIf sTradeFlap.Trim = "B" Then
                sPOALink = "https://Btrade.broker.example/trade/Pledge/GetHoldingforPledgeReq?"
            End If
            ' The chosen link opens through the MDI form's web link window, titled Pledge.
            Module1.frmMDI.OpenWebLinksV2(sPOALink, " Pledge", "Pledge", False, False, "")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In the POA column, an already-ticked checkbox has its value forced back to True, the edit
    ''' refreshed and the edit cancelled, so the user cannot untick it. Unticked boxes can be edited
    ''' as normal.
    ''' </summary>
    Private Sub grHoldingsNonPOA_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grHoldingsNonPOA.CellBeginEdit
        If grHoldingsNonPOA.Columns(m_POA).Index = e.ColumnIndex Then
            If Convert.ToBoolean(grHoldingsNonPOA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True) Then
                grHoldingsNonPOA.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True
                TryCast(grHoldingsNonPOA.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell).Value = True
                grHoldingsNonPOA.RefreshEdit()
                e.Cancel = True
            End If
        End If
    End Sub

End Class

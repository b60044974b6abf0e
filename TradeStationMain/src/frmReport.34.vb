' Handles clicks and row changes in the report form's order, trade, net-position and holdings
' grids. Clicking an Expand/Collapse cell in grOrders works in two steps. Expanding fetches the
' order's history through WebAPIIntraction and inserts those entries as rows under the parent.
' Collapsing removes that run of rows again. The inserted history rows keep an empty Expand
' tooltip, which the collapse step and CheckValidDetailOrder both use to tell them apart from real
' orders. The RowEnter handlers enable the convert buttons only for allowed exchange types and
' products, and net-position keys are decoded by ScripKeySplit, which square-off-all also uses to
' build its SquareOffALL requests.
Imports System.Collections.Concurrent
Imports System.Web.Script.Serialization
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json

Partial Public Class frmReport
    Inherits Form

    ''' <summary>
    ''' Acts only when the clicked cell's tooltip reads Expand or Collapse. The state is then read
    ''' from each selected row's "Expand" cell, whose image, Tag and tooltip are switched together
    ''' so that the next click on the same row does the opposite action.
    ''' </summary>
    Private Sub grOrders_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grOrders.CellClick
        Dim g_tooltiptext As String = ""
        Dim Decimals As String = ""
        Dim DetaiOrderCount As Integer
        Dim DetaiOrderCount2 As Integer
        Try
            ' Re-assigns the current cell from its own row and column indexes before the selected
            ' cells are walked below.
            Dim RowCount As Integer = grOrders.CurrentRow.Index
            Dim ColCount As Integer = grOrders.CurrentCell.ColumnIndex
            grOrders.CurrentCell = grOrders(ColCount, RowCount)

            If grOrders.CurrentCell.ToolTipText = "Expand" Or grOrders.CurrentCell.ToolTipText = "Collapse" Then
                For Each ssCell As DataGridViewCell In grOrders.SelectedCells
                    g_tooltiptext = grOrders.Rows(ssCell.RowIndex).Cells("Expand").ToolTipText
                    If g_tooltiptext = "Expand" Then
                        ' The parent row is marked Collapse before the history is fetched, so it
                        ' reads Collapse even if the request or the parsing below fails.
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").Value = My.Resources.minus
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").Tag = "Collapse"
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").ToolTipText = "Collapse"
                        'code to show child row
                        Dim K2 As New WebAPIIntraction
                        ' The request is keyed by the client code and the parent row's exchange,
                        ' exchange type and exchange order ID. The JSON reply is deserialized into
                        ' OrderHistoryV2Res, and a null result inserts nothing.
                        Dim DetailsOrder As Custom.OrderHistoryV2Res = JsonConvert.DeserializeObject(Of Custom.OrderHistoryV2Res)(K2.sendOrderDetails(g_ClientCode, grOrders.Rows(ssCell.RowIndex).Cells(m_Exch).Value, grOrders.Rows(ssCell.RowIndex).Cells(m_ExchType).Value, grOrders.Rows(ssCell.RowIndex).Cells(m_ExchangeOrderID).Value))
                        ' Holds the parent row's broker order ID. It is compared below with each
                        ' history entry's BrokerOrderId, not with an exchange order ID.
                        Dim ExchOrderID As String = grOrders.Rows(ssCell.RowIndex).Cells(m_BrokerOrderID).Value
                        If DetailsOrder IsNot Nothing Then
                            ' A body Status of 1 adds no rows, although the row has already been
                            ' switched to Collapse above.
                            If DetailsOrder.body.Status <> 1 Then
                                ' Drops the first history entry whose BrokerOrderId equals the
                                ' parent's, so the parent is not listed twice. Exit For right
                                ' after Remove keeps the loop from indexing past the shortened
                                ' list.
                                For DetaiOrderCount2 = 0 To DetailsOrder.body.OrderHistoryDetails.Count - 1
                                    Dim item = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount2)
                                    If ExchOrderID = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount2).BrokerOrderId Then
                                        DetailsOrder.body.OrderHistoryDetails.Remove(item)
                                        Exit For
                                    End If
                                Next

                                ' Every entry is inserted at the parent's index + 1, so each new
                                ' row pushes the earlier ones down. Entries A, B, C end up below
                                ' the parent as C, B, A.
                                For DetaiOrderCount = 0 To DetailsOrder.body.OrderHistoryDetails.Count - 1
                                    grOrders.Rows.Insert(ssCell.RowIndex + 1, 1)
                                    ' Clearing the image column's NullValue leaves the inserted
                                    ' rows' Expand cells blank. Their tooltip stays empty, which
                                    ' marks them as history rows.
                                    CType(grOrders.Columns("Expand"), DataGridViewImageColumn).DefaultCellStyle.NullValue = Nothing
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Exch).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).Exch
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_ExchType).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ExchType
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_ScripCode).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ScripCode
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Name).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ScripName
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_BuySell).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).BuySell
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Qty).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).Qty
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_AtMarket).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).AtMarket
                                    ' Product shows "Paylater" when IsMTF is "Y"; otherwise it
                                    ' shows the entry's DelvIntra value.
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells("Product").Value = IIf(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).IsMTF = "Y", "Paylater", DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).DelvIntra)

                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_WithSL).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).WithSL
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_SLTriggered).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SLTriggered
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_TradedQty).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).TradedQty
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_TriggerRate).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SLTriggerRate
                                    ' Exchange type "U" prices get four decimals and all others
                                    ' get two. A rate of 82.5 becomes "82.5000" or "82.50".
                                    If grOrders.Rows(ssCell.RowIndex + 1).Cells(m_ExchType).Value = "U" Then
                                        Decimals = "#0.0000"
                                    Else
                                        Decimals = "#0.00"
                                    End If
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_SMOSLLimitRate).Value = Format(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SMOSLLimitRate, Decimals)
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_SMOProfitRate).Value = Format(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SMOProfitRate, Decimals)
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_SMOSLTriggerRate).Value = Format(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SMOSLTriggerRate, Decimals)
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_SMOTrailingSL).Value = Format(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).SMOTrailingSL, Decimals)
                                    ' At-market entries always show a rate of "0", whatever Rate
                                    ' the history holds.
                                    If grOrders.Rows(ssCell.RowIndex + 1).Cells(m_AtMarket).Value = "Y" Then
                                        grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Rate).Value = "0"
                                    Else
                                        grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Rate).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).Rate
                                    End If
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_BrokerOrderID).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).BrokerOrderId
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_ExchangeOrderID).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ExchOrderID
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_LastExchangeTime).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ExchOrderTime
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Status).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderStatus
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_PendingQty).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).PendingQty
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderRequesterCode).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderRequesterCode
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_RejectReason).Value = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).Reason.Trim

                                    ' Validity codes map as 0 DAY, 1 VTD (exchange type C) or GTD
                                    ' (others) plus a validity date, 2 GTC, 3 IOC, 4 EOS and 5
                                    ' FOK. Any other code leaves the cell empty.
                                    If Not IsDBNull(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity) Then
                                        If DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 0 Then
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "DAY"
                                        ElseIf DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 4 Then
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "EOS"
                                        ElseIf DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 2 Then
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "GTC"
                                        ElseIf DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 5 Then
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "FOK"
                                        ElseIf DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 1 Then
                                            If DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ExchType = "C" Then
                                                grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "VTD"
                                            Else
                                                grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "GTD"
                                            End If
                                            ' OrderValidUpto must match "M/d/yyyy h:m:s tt" in the
                                            ' invariant culture and is shown as dd/MMM/yyyy. A
                                            ' string that does not match throws into the Catch
                                            ' below, leaving the rows inserted so far in place.
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidityDate).Value = DateTime.ParseExact(DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidUpto, "M/d/yyyy h:m:s tt", System.Globalization.CultureInfo.InvariantCulture).ToString("dd/MMM/yyyy")
                                        ElseIf DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).OrderValidity = 3 Then
                                            grOrders.Rows(ssCell.RowIndex + 1).Cells(m_OrderValidity).Value = "IOC"
                                        End If
                                    End If

                                    Dim ExchFamil As String = "XX"
                                    ' Assigning these values to Char keeps only the first
                                    ' character. The series key becomes exchange + exchange type +
                                    ' scrip code, for example "N", "C" and 22 give "NC22".
                                    Dim OrderExch As Char = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).Exch
                                    Dim OrderExchType As Char = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ExchType
                                    Dim OrderScripCode As Integer = DetailsOrder.body.OrderHistoryDetails(DetaiOrderCount).ScripCode
                                    ExchFamil = GetSeriesType(OrderExch & OrderExchType & OrderScripCode)
                                    grOrders.Rows(ssCell.RowIndex + 1).Cells(m_Series).Value = ExchFamil
                                Next
                            End If
                        End If
                    ElseIf g_tooltiptext = "Collapse" Then
                        'code to hide child row
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").Value = My.Resources.plus
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").Tag = "Expand"
                        grOrders.Rows(ssCell.RowIndex).Cells("Expand").ToolTipText = "Expand"
                        ' Collects grid indexes: the parent first, then the history rows right
                        ' below it. The exchange order ID and scrip code read next are not used by
                        ' this branch.
                        Dim lst_RemoveIndex As New ArrayList
                        Dim ExchOrderID As String = grOrders.Rows(ssCell.RowIndex).Cells(m_ExchangeOrderID).Value
                        Dim Scripcode As String = grOrders.Rows(ssCell.RowIndex).Cells(m_ScripCode).Value
                        ' Collects the parent and the history rows the expand put directly below
                        ' it (empty tooltip), in grid order.
                        For Each ObjRow As DataGridViewRow In grOrders.Rows
                            ' Rows before the parent stop at the Index > RowIndex test, so the
                            ' list is never read while it is empty. The run ends at the first row
                            ' that is not contiguous or that has a tooltip. With a parent at 5,
                            ' history rows at 6 and 7, and an Expand row at 8, the list is [5, 6,
                            ' 7].
                            If ObjRow.Index = ssCell.RowIndex OrElse (ObjRow.Index > ssCell.RowIndex AndAlso ObjRow.Index = CInt(lst_RemoveIndex(lst_RemoveIndex.Count - 1)) + 1 AndAlso ObjRow.Cells("Expand").ToolTipText = "") Then
                                lst_RemoveIndex.Add(grOrders.Rows(ObjRow.Index).Index)
                            End If
                        Next

                        Dim RowsDeleted As Integer = 0
                        RowsDeleted = 0
                        RowsDeleted = lst_RemoveIndex.Count - 1
                        ' Deletes from the highest collected index down to position 1, so removals
                        ' never shift the indexes still to be deleted, and position 0 (the parent)
                        ' is kept. For [5, 6, 7], row 7 is removed and then row 6.
                        For nDeleteRows As Integer = RowsDeleted To 1 Step -1
                            grOrders.Rows.RemoveAt(lst_RemoveIndex(nDeleteRows))
                        Next
                        lst_RemoveIndex.Clear()
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Function ClearHoldingGrid()
        grHoldings.Rows.Clear()
    End Function

    ''' <summary>
    ''' An empty tooltip marks a history row inserted by the expand step, so the user is told it
    ''' cannot be modified and False is returned. Any other tooltip, including Expand and Collapse
    ''' on real orders, returns True.
    ''' </summary>
    Public Function CheckValidDetailOrder(TooltipText As String) As Boolean
        Try
            If TooltipText = "" Then
                MsgBox("This is trail to display order history, you cannot modify it.")
                Return False
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits the key on "/" and decodes the first part if it is longer than two characters,
    ''' otherwise the second. Character 1 is the exchange, character 2 the exchange type, and the
    ''' rest the scrip code: "NC22/BC500" gives N, C, 22, and "/BC500" gives B, C, 500. A short
    ''' first part with no "/" throws into the Catch, and the ByRef outputs are left as they were.
    ''' </summary>
    Public Sub ScripKeySplit(ByVal ScripKey As String, ByRef Exch As String, ByRef ExchType As String, ByRef ScripCode As String)
        Try
            Dim s As String() = ScripKey.Split("/")
            If s.Length > 0 Then
                If s(0).Length > 2 Then
                    Exch = s(0).Substring(0, 1)
                    ExchType = s(0).Substring(1, 1)
                    ScripCode = s(0).Substring(2, s(0).Length - 2)
                ElseIf s(1).Length > 2 Then
                    Exch = s(1).Substring(0, 1)
                    ExchType = s(1).Substring(1, 1)
                    ScripCode = s(1).Substring(2, s(1).Length - 2)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Here the exchange letter comes from SelectedExch and not from the key. An empty key or an
    ''' exchange other than NSE, BSE or MCX leaves all three outputs unchanged.
    ''' </summary>
    Public Sub ScripKeySplit(ByVal ScripKey As String, ByVal SelectedExch As String, ByRef Exch As String, ByRef ExchType As String, ByRef ScripCode As String)
        Try
            If ScripKey <> "" Then
                If SelectedExch = "NSE" Then
                    ' The first character of the key is ignored here; the exchange letter comes
                    ' from SelectedExch. A net position's key holds both codes, "NC22/BC500": NSE
                    ' takes the part before "/", BSE the part after it.
                    Exch = "N" : ExchType = ScripKey.Substring(1, 1) : ScripCode = ScripKey.Split("/"c)(0).Substring(2)
                ElseIf SelectedExch = "BSE" Then
                    Exch = "B" : ExchType = ScripKey.Substring(1, 1) : ScripCode = ScripKey.Split("/"c).Last.Substring(2)
                ElseIf SelectedExch = "MCX" Then
                    ' MCX keys are decoded whole: the exchange type is always "D", and the scrip
                    ' code is everything from the third character on.
                    Exch = "M" : ExchType = "D" : ScripCode = ScripKey.Substring(2)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Enables the convert button first, then turns it off at the first rule the entered row fails.
    ''' The rules are: an empty grid, an exchange type outside C, D and U, MCX derivatives (M with
    ''' D), an order whose validity is 1, a product not starting with D or I, or zero quantity on
    ''' both sides.
    ''' </summary>
    Private Sub grTrades_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grTrades.RowEnter
        Dim RowIndex As Integer = 0
        Dim ExchType, Product, BuyQty, SellQty, Exch As String
        Try
            btnTradesConvert.Enabled = True
            If grTrades.Rows.Count = 0 Then
                btnTradesConvert.Enabled = False : Exit Sub
            End If
            RowIndex = e.RowIndex
            Exch = grTrades.Rows(RowIndex).Cells(m_Exch).Value
            ExchType = grTrades.Rows(RowIndex).Cells(m_ExchType).Value
            If ExchType <> "C" And ExchType <> "D" And ExchType <> "U" Then
                btnTradesConvert.Enabled = False : Exit Sub
            End If
            If Exch = "M" And ExchType = "D" Then
                btnTradesConvert.Enabled = False : Exit Sub
            End If

            Dim ExchOrderID As String = grTrades.Rows(RowIndex).Cells(m_ExchangeOrderID).Value
            ' Looks up the trade's order in the order-history DataSet by ExchOrderID. Only the
            ' first match is checked, and validity 1 is the VTD/GTD code in the mapping above.
            Dim ord As List(Of DataRow) = g_DSOrderHistory.Tables(0).AsEnumerable().Where(Function(row) row("ExchOrderID").ToString() = ExchOrderID).ToList()
            If ord IsNot Nothing AndAlso ord.Count > 0 AndAlso ord(0)("OrderValidity") = 1 Then
                btnTradesConvert.Enabled = False : Exit Sub
            End If

            Product = grTrades.Rows(RowIndex).Cells("Product").Value
            Dim BuySell As String = grTrades.Rows(RowIndex).Cells(m_BuySell).Value
            ' The row quantity goes to the side named by BuySell and the other side gets 0. A "B"
            ' row with quantity 50 gives BuyQty "50" and SellQty "0".
            BuyQty = IIf(BuySell = "B", grTrades.Rows(RowIndex).Cells(m_Qty).Value, 0)
            SellQty = IIf(BuySell = "S", grTrades.Rows(RowIndex).Cells(m_Qty).Value, 0)

            If (Product.ToUpper.Substring(0, 1) = "D" Or Product.ToUpper.Substring(0, 1) = "I") = False OrElse (BuyQty = 0 And SellQty = 0) Then
                btnTradesConvert.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The grid's last row is never convertible, so a grid with one row or none disables the
    ''' button. The square-off loop below also stops before the last row. A row without a key
    ''' returns with the button left enabled.
    ''' </summary>
    Private Sub grNetPos_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles grNetPos.RowEnter
        Dim RowIndex As Integer = 0
        Dim Exch, ExchType, Product, BuyQty, SellQty As String
        Try
            btnPositionConvert.Enabled = True
            If grNetPos.Rows.Count <= 1 Then
                btnPositionConvert.Enabled = False : Exit Sub
            End If

            RowIndex = e.RowIndex
            If RowIndex = grNetPos.Rows.Count - 1 Then
                btnPositionConvert.Enabled = False : Exit Sub
            End If

            If grNetPos.Rows(RowIndex).Cells(m_key).Value Is Nothing Then
                Exit Sub
            End If
            Dim ScripKey As String = grNetPos.Rows(RowIndex).Cells(m_key).Value
            Dim Exchange As String = grNetPos.Rows(RowIndex).Cells(m_Exchange).Value
            Dim ScripCode1 As String = Nothing
            ' Uses the selected-exchange overload, so Exch comes from the Exchange column rather
            ' than from the key's first character.
            ScripKeySplit(ScripKey, Exchange, Exch, ExchType, ScripCode1)
            If ExchType <> "C" And ExchType <> "D" And ExchType <> "U" Then
                btnPositionConvert.Enabled = False : Exit Sub
            End If
            If Exch = "M" And ExchType = "D" Then
                btnPositionConvert.Enabled = False : Exit Sub
            End If

            Product = grNetPos.Rows(RowIndex).Cells("Product").Value
            ' Unlike the trades grid, both quantities are read from their own columns here instead
            ' of being derived from a buy/sell side.
            BuyQty = grNetPos.Rows(RowIndex).Cells(m_BuyQty).Value
            SellQty = grNetPos.Rows(RowIndex).Cells(m_SellQty).Value

            If (Product.ToUpper.Substring(0, 1) = "D" Or Product.ToUpper.Substring(0, 1) = "I") = False OrElse (BuyQty = 0 And SellQty = 0) Then
                btnPositionConvert.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnSellAuthorize_Click(sender As Object, e As EventArgs) Handles btnSellAuthorize.Click
        Try
            Dim frm As New frmAuthorization()
            frm.GetDPHolding("mnuSellauthorize")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the non-POA holdings grid so that row n shows record n. The exchange type is always
    ''' "C", and the value is PayinQty × Rate, so 10 × 250.5 gives 2505. LabelPosition is called
    ''' only after every row is filled.
    ''' </summary>
    Public Sub UpdateHodingPOADetailAPI(ByVal Data As Generic.List(Of Custom.DPHoldingRecord))
        Try
            grHoldingsNonPOA.Rows.Clear()
            For n As Int32 = 0 To Data.Count - 1
                grHoldingsNonPOA.Rows.Add()
                grHoldingsNonPOA.Rows(n).Cells(m_ExchType).Value = "C"
                grHoldingsNonPOA.Rows(n).Cells(m_Name).Value = Data(n).ScripName
                grHoldingsNonPOA.Rows(n).Cells(m_ISIN).Value = Data(n).ISIN
                grHoldingsNonPOA.Rows(n).Cells(m_TotalQty).Value = Data(n).PayinQty
                grHoldingsNonPOA.Rows(n).Cells(m_value).Value = Data(n).PayinQty * Data(n).Rate
            Next
            LabelPosition(GridType.HoldingsNonPOA)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the click, then exits without action when the user is not logged in or grNetPos has no
    ''' current row. Every row except the last with its SquareOffAll box ticked is checked. Exactly
    ''' one order goes to Singlesquareoff_new; two or more go to SquareOfAll.
    ''' </summary>
    Private Sub btnSquareOffAll_Click(sender As Object, e As EventArgs) Handles btnSquareOffAll.Click
        Try
            UserActionLog("Frmreports", "btnSquareOffAll_Click", "Clientcode :" & g_ClientCode & " Orderrequestorcode :" & g_OrderRequestCode)
            Dim lstSquareOffOrderAll As New List(Of Custom.SquareOffALL)
            Dim sExch, extype, scripcode As String
            If Not GlobalParam.AppLoginStatus Then Exit Sub
            If grNetPos.CurrentRow Is Nothing Then Exit Sub
            If grNetPos.CurrentRow.Index < 0 Then Exit Sub

            Dim checkcount As Integer = 0
            For ScripID As Int32 = 0 To grNetPos.RowCount - 2
                Dim objSquareOffOrder As New Custom.SquareOffALL
                Dim g_Product As String = "D"
                If Convert.ToBoolean(grNetPos.Rows(ScripID).Cells("SquareOffAll").Value) Then
                    Dim buysell As Short = 0
                    checkcount = checkcount + 1
                    ' An empty Product keeps the default "D". Products starting with S or C are
                    ' reported and skipped, and each skipped row shows its own message.
                    If grNetPos.Rows(ScripID).Cells("Product").Value.ToString.Trim <> "" Then
                        g_Product = grNetPos.Rows(ScripID).Cells("Product").Value.ToString.Substring(0, 1)
                        If g_Product = "S" Or g_Product = "C" Then
                            MsgBox("Sorry, You not allowed to place square off order for trader multiple product(S).", MsgBoxStyle.Information, "Message")
                            Continue For
                        End If
                    End If

                    If grNetPos.Rows(ScripID).Cells(m_NetQty).Value = 0 Then
                        MsgBox("You can square off only open positions.", MsgBoxStyle.Information, "Trade Station")
                        Continue For
                    End If
                    ' A positive net quantity (long) gives side 1, and zero was already skipped,
                    ' so a short position keeps side 0. A net quantity of -25 gives side 0 and a
                    ' quantity of 25.
                    If grNetPos.Rows(ScripID).Cells(m_NetQty).Value > 0 Then
                        buysell = 1
                    End If

                    ScripKeySplit(grNetPos.Rows(ScripID).Cells(m_key).Value, grNetPos.Rows(ScripID).Cells(m_Exchange).Value, sExch, extype, scripcode)

                    objSquareOffOrder.sExch = sExch
                    objSquareOffOrder.exchtype = extype
                    objSquareOffOrder.scripcode = scripcode

                    objSquareOffOrder.sScripName = grNetPos.Rows(ScripID).Cells(m_Name).Value
                    objSquareOffOrder.sBuySell = buysell
                    ' The side is set above, so the quantity goes without the net quantity's sign.
                    objSquareOffOrder.lQty = Math.Abs(CLng(grNetPos.Rows(ScripID).Cells(m_NetQty).Value))
                    objSquareOffOrder.clientcode = g_ClientCode
                    objSquareOffOrder.sOrderFor = g_Product

                    lstSquareOffOrderAll.Add(objSquareOffOrder)
                End If
            Next

            If lstSquareOffOrderAll.Count > 0 Then
                If lstSquareOffOrderAll.Count = 1 Then
                    Singlesquareoff_new(lstSquareOffOrderAll)
                Else
                    SquareOfAll(lstSquareOffOrderAll)
                End If
            End If
            lstSquareOffOrderAll.Clear()
            ' checkcount also counts ticked rows that were skipped above. The prompt therefore
            ' appears only when no row was ticked, and then nothing has been sent.
            If checkcount <= 0 Then
                MessageBox.Show(Me, "Select atleast one record to Square Off", "TradeStation", MessageBoxButtons.OK)
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    'To handle freeze order qty wise
    Private Function GetQtySlice(ByVal Qty As Long, ByVal DisClosedQty As Long, ByRef QtySlice As Long, ByRef DQSlice As Long)
        Try
            ' The disclosed quantity as a percentage of Qty. A Qty of 0 makes the Double division
            ' yield NaN or Infinity, which fails the Decimal conversion and goes to the Catch,
            ' leaving both ByRef outputs unchanged.
            Dim dRatio As Decimal = (DisClosedQty / Qty) * 100

            ' Caps the slice at Qtylimit when Qty exceeds it. A Qtylimit of 0 means no cap. With
            ' Qty 5000, a disclosed quantity of 1000 and Qtylimit 1800, the slice is 1800.
            QtySlice = IIf((Qty > Qtylimit), IIf(Qtylimit = 0, Qty, Qtylimit), Qty)
            ' Scales the disclosed quantity to the slice by the same ratio: 1800 × 20% gives 360.
            ' Math.Round on a Decimal rounds halves to even, so 25 × 10% = 2.5 gives 2.
            DQSlice = Math.Round(CDec(QtySlice * (dRatio / 100)))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

End Class

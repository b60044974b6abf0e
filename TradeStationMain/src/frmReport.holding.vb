' Builds and refreshes the holdings and margin grids of the report form. The fill methods take
' rows from g_DSHolding with a filter string and pass each one to a per-row updater; the equity
' and commodity filters never match the same row. UpdateTradeConfirmationInCommodity then
' recomputes one commodity row from pending orders in g_DSOrderHistory and open trades in
' g_DSTradesEquity, so that row must already be in grHoldingsComm. The margin updaters marshal
' onto the UI thread and write fixed row positions in column 1. Every method catches its own
' exceptions and sends them to ErrorLog instead of rethrowing.
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Partial Class frmReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Finds the grHoldingsComm row for the scrip and exchange, sums pending delivery orders and
    ''' open delivery trades per side, and writes bought/sold text, the quantity to square off and
    ''' the square-off cell colour into that row. sClientCode is not read here.
    ''' </summary>
    Public Sub UpdateTradeConfirmationInCommodity(ByVal sClientCode As String, ByVal lScripCode As Long, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim iRow As Integer
            Dim IntradayBuyQty As Long = 0
            Dim IntradaySellQty As Long = 0

            Dim TotalBuyQty As Long = 0
            Dim TotalSellQty As Long = 0
            Dim TotalNetQty As Long = 0


            ' If no row matches, the loop ends with iRow equal to Rows.Count, so the bounds check
            ' below exits without touching the grid.
            For iRow = 0 To grHoldingsComm.Rows.Count - 1
                If (grHoldingsComm.Rows(iRow).Cells(m_ScripCode).Value = lScripCode And grHoldingsComm.Rows(iRow).Cells(m_Exch).Value = Exch) Then
                    Exit For
                End If
            Next


            Dim n As Integer = 0
            n = iRow


            If n < 0 Or n >= grHoldingsComm.Rows.Count Then Exit Sub

            If grHoldingsComm.Rows.Count <= 0 Then Exit Sub

            Dim dr As DataTable
            Dim drIntraday As DataTable


            Dim lsTradeBuySell As List(Of TradeBookSummary) = New List(Of TradeBookSummary)
            Dim lsIntraBuySell As List(Of TradeBookSummary) = Nothing


            Try


                ' CopyToDataTable throws when no rows match, so "no pending orders" reaches the
                ' catch and leaves dr as Nothing, which skips the grouping.
                dr = (From row In g_DSOrderHistory.Tables(0)
                      Where (row("ExchType") = ExchType) And (row("Scrip Code") = lScripCode) _
                                                 And (row("Status") = "Pending" Or row("Status") = "Pending In Exchange") _
                                                 Select row).CopyToDataTable()

            Catch ex As Exception
                dr = Nothing
            End Try
            If dr IsNot Nothing Then


                ' One summary per BuySell value. Only OrderFor "D" rows count: RequestType "C"
                ' adds TradedQty and any other type adds Qty. For example, a D/C order with
                ' TradedQty 30 and a plain D order of 50 give TotQty 80, and any non-D order adds
                ' 0.
                lsTradeBuySell = (From row In dr.AsEnumerable() _
                                  Group row By Key = New With {Key .BuySell = row.Item(m_BuySell)} Into e = Group _
                                         Select New TradeBookSummary() With {
                                            .BuySell = Key.BuySell,
                                            .TotQty = e.Sum(Function(x) IIf(x.Item("OrderFor") = "D", IIf(x.Item("RequestType") = "C", x.Item("TradedQty"), x.Item(m_Qty)), 0)),
                                            .TradedBuyQty = 0,
                                            .TradedSellQty = 0}).ToList()

            End If


            'Change on 17-08-2022
            Try


                ' Open trades are those with Status "-". As with the orders query, an empty match
                ' throws and becomes Nothing, and then no merge happens.
                drIntraday = (From row In g_DSTradesEquity.Tables(0)
                              Where (row("ExIntType") = ExchType) And (row("Scrip Code") = lScripCode) _
                                                 And (row("Status") = "-") _
                                                 Select row).CopyToDataTable()

            Catch ex As Exception
                drIntraday = Nothing
            End Try


            If drIntraday IsNot Nothing Then

                ' Only trades whose DelvIntra is "Delivery" add to a side's TotQty. Intraday
                ' trades still form a group, but their quantity adds 0.
                lsIntraBuySell = (From row In drIntraday.AsEnumerable() _
                                       Group row By Key = New With {Key .BuySell = row.Item(m_BuySell)} Into e = Group _
                                              Select New TradeBookSummary() With {
                                                 .BuySell = Key.BuySell,
                                                 .TotQty = e.Sum(Function(x) IIf(x.Item("DelvIntra") = "Delivery", x.Item(m_Qty), 0))}).ToList()


                ' Copies each trade side's total onto the order summary of the same side, as
                ' TradedBuyQty for "B" and TradedSellQty otherwise. MergeFlag marks trade sides
                ' that matched, so they are not added twice below.
                For Each drbuy In lsTradeBuySell
                    For Each drintrabuy In lsIntraBuySell
                        If drbuy.BuySell = drintrabuy.BuySell Then
                            If drbuy.BuySell = "B" Then
                                drbuy.TradedBuyQty = drintrabuy.TotQty
                            Else
                                drbuy.TradedSellQty = drintrabuy.TotQty
                            End If
                            drintrabuy.MergeFlag = True
                            drbuy.MergeFlag = True
                        End If
                    Next
                Next



                Dim NeDrIntra As List(Of TradeBookSummary) = Nothing
                Try


                    ' Trade sides with no pending order on the same side are kept here so that
                    ' their traded quantity still reaches the totals.
                    NeDrIntra = (From x In lsIntraBuySell
                                 Where Not x.MergeFlag
                                 Select x).ToList

                Catch ex As Exception
                    NeDrIntra = Nothing
                End Try
                If NeDrIntra IsNot Nothing Then

                    ' Each new entry carries only the traded quantity for its side, with no TotQty
                    ' set, so it changes the traded totals but not the pending totals.
                    For i = 0 To NeDrIntra.Count - 1
                        Dim tradeSummary As New TradeBookSummary
                        tradeSummary.BuySell = (NeDrIntra(i).BuySell)
                        tradeSummary.UniqueKey = (NeDrIntra(i).UniqueKey)
                        If tradeSummary.BuySell = "B" Then
                            tradeSummary.TradedBuyQty = (NeDrIntra(i).TotQty)

                        Else
                            tradeSummary.TradedSellQty = (NeDrIntra(i).TotQty)
                        End If

                        lsTradeBuySell.Add(tradeSummary)
                    Next

                End If


            End If
            'End Change

            TotalBuyQty = (From x In lsTradeBuySell
                           Where x.BuySell = "B"
                           Select x.TradedBuyQty).Sum()

            'Total Sold Qty
            TotalSellQty = (From x In lsTradeBuySell
                            Where x.BuySell = "S"
                            Select x.TradedSellQty).Sum()

            'Traded Buy
            TotalNetQty = (From x In lsTradeBuySell
                           Where x.BuySell = "B"
                           Select x.TotQty).Sum()

            ' Pending quantity minus traded quantity per side. For example, buy orders totalling
            ' 100 with 40 traded give TotalBuyQty 40 and IntradayBuyQty 60.
            IntradayBuyQty = TotalNetQty - TotalBuyQty
            IntradaySellQty = (From x In lsTradeBuySell
                               Where x.BuySell = "S"
                               Select x.TotQty).Sum() - TotalSellQty

            ' + binds tighter than &, so the second part is the sum, which equals the pending
            ' order total. The example above shows "40/100".
            grHoldingsComm.Rows(n).Cells(m_BoughtQty).Value = TotalBuyQty & "/" & TotalBuyQty + IntradayBuyQty
            grHoldingsComm.Rows(n).Cells(m_SoldQty).Value = TotalSellQty & "/" & TotalSellQty + IntradaySellQty
            ' The grid's m_TotalQty cell is taken as the opening position that today's quantities
            ' adjust.
            Dim OpningQty As Long = grHoldingsComm.Rows(n).Cells(m_TotalQty).Value
            Dim NetQtyToSquareOff As Long


            'Added on 19-08-2022
            If OpningQty > 0 Then

                ' A long opening position subtracts the untraded sell quantity. For example,
                ' opening 100, bought 20, sold 30 and sell orders of 50 (so 20 untraded) give
                ' 100+20-30-20 = 70.
                NetQtyToSquareOff = OpningQty + TotalBuyQty - TotalSellQty - IntradaySellQty

            Else
                ' A zero or short opening position adds the untraded buy quantity instead.
                NetQtyToSquareOff = OpningQty + TotalBuyQty - TotalSellQty + IntradayBuyQty


            End If

            grHoldingsComm.Rows(n).Cells(m_QtyToSell).Value = NetQtyToSquareOff

            ' A result of zero sets no colour, so the square-off cell keeps whatever colour it had
            ' before.
            If CLng(grHoldingsComm.Rows(n).Cells(m_QtyToSell).Value) > 0 Then
                grHoldingsComm.Rows(n).Cells(m_SquareOff).Style.BackColor = Module1.clrDARKRED
            ElseIf CLng(grHoldingsComm.Rows(n).Cells(m_QtyToSell).Value) < 0 Then
                grHoldingsComm.Rows(n).Cells(m_SquareOff).Style.BackColor = Color.Green
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Sub UpdateMarginInfo(ByVal stRes As Custom.MarginInfoResponse)
        Try


            ' Called from other threads. The call is re-posted through the delegate, so grid
            ' writes happen only on the form's thread.
            If Me.InvokeRequired Then
                Dim d As New cbUpdateMarginInfo(AddressOf UpdateMarginInfo)
                Me.Invoke(d, New Object() {stRes})
            Else
                With grMargin


                    ' When the field equals Nothing, which is the default value of its type, the
                    ' cell shows "00". The five rows above ALB get this substitution; the later
                    ' rows take raw values.
                    .Rows(0).Cells(1).Value = IIf(stRes.Lb = Nothing, "00", stRes.Lb)

                    .Rows(1).Cells(1).Value = IIf(stRes.UnclChq = Nothing, "00", stRes.UnclChq)
                    .Rows(2).Cells(1).Value = IIf(stRes.Undlv = Nothing, "00", stRes.Undlv)
                    .Rows(3).Cells(1).Value = IIf(stRes.NDDebit = Nothing, "00", stRes.NDDebit)
                    .Rows(4).Cells(1).Value = IIf(stRes.OptionsMtoMLoss = Nothing, "00", stRes.OptionsMtoMLoss)

                    .Rows(5).Cells(1).Value = stRes.ALB
                    .Rows(6).Cells(1).Value = stRes.Receipts
                    .Rows(7).Cells(1).Value = stRes.Payments
                    .Rows(8).Cells(1).Value = stRes.Adhoc
                    .Rows(9).Cells(1).Value = stRes.PDHV
                    .Rows(10).Cells(1).Value = stRes.GrossMargin
                    .Rows(11).Cells(1).Value = stRes.Mgn4Position
                    .Rows(12).Cells(1).Value = stRes.Mgn4PendOrd
                    .Rows(13).Cells(1).Value = stRes.AvailableMargin

                    ' A single bold style is shared by rows 5, 10 and 13, the ALB, GrossMargin and
                    ' AvailableMargin rows.
                    Dim font As Font
                    Dim style As DataGridViewCellStyle

                    font = New Font(grMargin.Font, FontStyle.Bold)

                    style = New DataGridViewCellStyle
                    style.Font = font

                    Dim oldFont As Font = grMargin.Rows(5).DefaultCellStyle.Font
                    grMargin.Rows(5).DefaultCellStyle = style
                    grMargin.Rows(10).DefaultCellStyle = style
                    grMargin.Rows(13).DefaultCellStyle = style
                    ' The replaced font is disposed unless it is the new bold font or the grid's
                    ' own font, because disposing those would break rendering that still uses
                    ' them.
                    If oldFont IsNot Nothing AndAlso oldFont IsNot font AndAlso oldFont IsNot grMargin.Font Then oldFont.Dispose()
                    ' Mono sizes the DisplayedCells columns only when the mode is set, before
                    ' these values: they are sized again to show them.
                    .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)


                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateMarginInfoForComm(ByVal stRes As Custom.MarginInfoResponse)
        Try


            If Me.InvokeRequired Then
                ' Uses the same delegate type as UpdateMarginInfo because both take a
                ' MarginInfoResponse.
                Dim d As New cbUpdateMarginInfo(AddressOf UpdateMarginInfoForComm)
                Me.Invoke(d, New Object() {stRes})
            Else
                With grMarginComm


                    .Rows(0).Cells(1).Value = IIf(stRes.Lb = Nothing, "00", stRes.Lb)

                    .Rows(1).Cells(1).Value = IIf(stRes.UnclChq = Nothing, "00", stRes.UnclChq)
                    .Rows(2).Cells(1).Value = IIf(stRes.Undlv = Nothing, "00", stRes.Undlv)
                    .Rows(3).Cells(1).Value = IIf(stRes.NDDebit = Nothing, "00", stRes.NDDebit)
                    .Rows(4).Cells(1).Value = IIf(stRes.OptionsMtoMLoss = Nothing, "00", stRes.OptionsMtoMLoss)

                    .Rows(5).Cells(1).Value = stRes.ALB
                    .Rows(6).Cells(1).Value = stRes.Receipts
                    .Rows(7).Cells(1).Value = stRes.Payments
                    .Rows(8).Cells(1).Value = stRes.Adhoc
                    .Rows(9).Cells(1).Value = stRes.PDHV
                    .Rows(10).Cells(1).Value = stRes.GrossMargin
                    .Rows(11).Cells(1).Value = stRes.Mgn4Position
                    .Rows(12).Cells(1).Value = stRes.Mgn4PendOrd
                    .Rows(13).Cells(1).Value = stRes.AvailableMargin

                    Dim font As Font
                    Dim style As DataGridViewCellStyle

                    ' The bold font is derived from grMargin's font, not grMarginComm's, so both
                    ' margin grids get the same bold face.
                    font = New Font(grMargin.Font, FontStyle.Bold)

                    style = New DataGridViewCellStyle
                    style.Font = font

                    Dim oldFont As Font = grMarginComm.Rows(5).DefaultCellStyle.Font
                    grMarginComm.Rows(5).DefaultCellStyle = style
                    grMarginComm.Rows(10).DefaultCellStyle = style
                    grMarginComm.Rows(13).DefaultCellStyle = style
                    ' grMarginComm.Font is also excluded from disposal, since the replaced font
                    ' may be that grid's font.
                    If oldFont IsNot Nothing AndAlso oldFont IsNot font AndAlso oldFont IsNot grMargin.Font AndAlso oldFont IsNot grMarginComm.Font Then oldFont.Dispose()


                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateMarginInfoForCommNew(ByVal p_Ds As DataSet)
        Try

            If Me.InvokeRequired Then
                Dim d As New cUpdateMarginInfoForCommNew(AddressOf UpdateMarginInfoForCommNew)
                Me.Invoke(d, New Object() {p_Ds})
            Else
                With grMarginComm

                    ' Reads only the first row of the first table. An empty table throws here, and
                    ' the error is logged before any other cell changes.
                    .Rows(0).Cells(1).Value = p_Ds.Tables(0).Rows(0)("ALB")
                    ' This source has no ledger, cheque, undelivered, debit or options-loss
                    ' figures, so those rows show 0 while row 0 repeats ALB.
                    .Rows(1).Cells(1).Value = 0
                    .Rows(2).Cells(1).Value = 0
                    .Rows(3).Cells(1).Value = 0
                    .Rows(4).Cells(1).Value = 0

                    .Rows(5).Cells(1).Value = p_Ds.Tables(0).Rows(0)("ALB")
                    .Rows(6).Cells(1).Value = p_Ds.Tables(0).Rows(0)("Receipts")
                    .Rows(7).Cells(1).Value = p_Ds.Tables(0).Rows(0)("Payments")
                    .Rows(8).Cells(1).Value = p_Ds.Tables(0).Rows(0)("Adhoc")
                    .Rows(9).Cells(1).Value = p_Ds.Tables(0).Rows(0)("PDHV")
                    .Rows(10).Cells(1).Value = p_Ds.Tables(0).Rows(0)("GrossMargin")
                    .Rows(11).Cells(1).Value = p_Ds.Tables(0).Rows(0)("Mgn4Position")
                    .Rows(12).Cells(1).Value = p_Ds.Tables(0).Rows(0)("Mgn4PendOrd")
                    .Rows(13).Cells(1).Value = p_Ds.Tables(0).Rows(0)("AvailableMargin")


                    Dim font As Font
                    Dim style As DataGridViewCellStyle

                    font = New Font(grMargin.Font, FontStyle.Bold)

                    style = New DataGridViewCellStyle
                    style.Font = font

                    Dim oldFont As Font = grMarginComm.Rows(5).DefaultCellStyle.Font
                    grMarginComm.Rows(5).DefaultCellStyle = style
                    grMarginComm.Rows(10).DefaultCellStyle = style
                    grMarginComm.Rows(13).DefaultCellStyle = style
                    If oldFont IsNot Nothing AndAlso oldFont IsNot font AndAlso oldFont IsNot grMargin.Font AndAlso oldFont IsNot grMarginComm.Font Then oldFont.Dispose()


                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Public Sub FillHoldingGrid()
        Try
            ClearHoldingGrid()
            Dim dr() As DataRow, drI As DataRow
            ' Excludes Exch 'M' and ExchType 'Y'. Every commodity filter clause requires one of
            ' these, so no holding lands in both grids.
            dr = GetDataRow(g_DSHolding, "Exch <>'M' and ExchType <>'Y'", "")
            For Each drI In dr
                ' Each call gets the last index of the matched set, not the current row's
                ' position.
                UpdateHodingDetail(drI, dr.Length - 1)
            Next
            IntradayScripNotInHolding()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Runs even after an error, so the holding wait indicator is always released.
            fReports.WaitSignForOrderTrade = WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

    Public Sub FillCommHoldingGrid()
        Dim strFill As String = ""
        Try
            ' Clears the rows directly instead of calling ClearHoldingGrid as the equity fill
            ' does.
            grHoldingsComm.Rows.Clear()
            ' Exch 'M' holdings count only with ExchType 'D'. Holdings such as Exch 'M' with
            ' another ExchType match neither this filter nor the equity one.
            strFill = strFill & "(Exch ='M' AND ExchType='D') OR (Exch ='B' AND ExchType='Y') OR (Exch ='N' AND ExchType='Y')"
            Dim dr() As DataRow, drI As DataRow
            dr = GetDataRow(g_DSHolding, strFill, "")
            For Each drI In dr
                UpdateHodingDetailForCommodity(drI)
            Next
            ' Runs after the holdings so that it can add scrips that trade intraday but have no
            ' holding row.
            IntradayCommScripNotInHolding()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class

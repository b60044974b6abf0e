' Turns web and socket replies for holdings, resistance levels and trade reports into rows in
' shared global data sets, then asks the open report or market windows to redraw. Holding handlers
' rebuild or update the holding book, and their Finally blocks end the report's holding wait.
' Trade handlers come in two forms: a byte form, which is decompressed or unpacked from fixed
' structures on a thread pool worker, and a V1 form, which receives a ready DataSet. Both forms
' add rows to g_DSTradesEquity under a lock on it, then end the report's wait sign and write a
' status line whatever the outcome.
Imports System.Windows.Forms
Imports Functions.MyFunc
Partial Public Class TcpReceiver

    Public Sub Handel_HoldingResponseWeb(ByVal pDS As DataSet)
        Dim i As Integer = 0
        Try
            Dim l_sFilter As String = "ClientCode='" & g_ClientCode & "'"
            ' Clear empties every table of the holding set, so the reply replaces the whole
            ' holding book rather than adding to it.
            g_DSHolding.Clear()

            Dim nRow As DataRow
            ' Each reply row is copied field by field into a new row, so the holding table's own
            ' schema is kept and only the listed columns are filled.
            For i = 0 To pDS.Tables(0).Rows.Count - 1
                nRow = g_DSHolding.Tables(0).NewRow()
                nRow("ClientCode") = g_ClientCode
                nRow("Qty") = pDS.Tables(0).Rows(i)("Qty")
                nRow("ScripName") = pDS.Tables(0).Rows(i)("ScripName")
                nRow("BSECode") = pDS.Tables(0).Rows(i)("BSECode")
                nRow("NSECode") = pDS.Tables(0).Rows(i)("NSECode")
                nRow("UniqueKey") = pDS.Tables(0).Rows(i)("UniqueKey")
                nRow("ExchType") = pDS.Tables(0).Rows(i)("ExchType")
                nRow("AvgRate") = pDS.Tables(0).Rows(i)("AvgRate")
                nRow("PledgeQty") = pDS.Tables(0).Rows(i)("PledgeQty")
                nRow("DPqty") = pDS.Tables(0).Rows(i)("DPqty")
                ' A positive NSECode wins, and the row takes its ScripCode from NSECode with
                ' exchange N when Exch is null or blank. Otherwise a positive BSECode is used with
                ' default exchange B. Example: NSECode 0 and BSECode 123 give ScripCode 123 and,
                ' with a blank Exch, Exch B. If neither code is positive, ScripCode and Exch stay
                ' unset.
                If (pDS.Tables(0).Rows(i)("NSECode") > 0 And pDS.Tables(0).Rows(i)("ExchType") = "U") Or pDS.Tables(0).Rows(i)("NSECode") > 0 Then
                    nRow("ScripCode") = pDS.Tables(0).Rows(i)("NSECode")
                    If IsDBNull(pDS.Tables(0).Rows(i)("Exch")) OrElse Trim(pDS.Tables(0).Rows(i)("Exch")) = "" Then
                        nRow("Exch") = "N"
                    Else
                        nRow("Exch") = pDS.Tables(0).Rows(i)("Exch")
                    End If
                ElseIf (pDS.Tables(0).Rows(i)("ExchType") = "U" And pDS.Tables(0).Rows(i)("BSECode") > 0) Or pDS.Tables(0).Rows(i)("BSECode") > 0 Then
                    nRow("ScripCode") = pDS.Tables(0).Rows(i)("BSECode")
                    If IsDBNull(pDS.Tables(0).Rows(i)("Exch")) OrElse Trim(pDS.Tables(0).Rows(i)("Exch")) = "" Then
                        nRow("Exch") = "B"
                    Else
                        nRow("Exch") = pDS.Tables(0).Rows(i)("Exch")
                    End If
                End If

                g_DSHolding.Tables(0).Rows.Add(nRow)
                ' AcceptChanges after each add marks the row as unchanged, so the holding table
                ' never holds pending added rows.
                g_DSHolding.Tables(0).AcceptChanges()
            Next
            ' The report refills its holding view from the rebuilt book only when the report form
            ' exists; otherwise the book is just kept in memory.
            If fReports IsNot Nothing Then
                fReports.FillholdingAPI(g_ClientCode)
            End If
        Catch ex As Exception


            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' This runs in Finally, so the report's wait state switches to CloseForHolding even
            ' when copying a row throws.
            If fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

    ''' <summary>
    ''' The levels of the scrip asked (iScripCode; the reply names no scrip) go to the market depth
    ''' and the combined snap, each taking them only while it shows that scrip; they are dropped
    ''' when neither is open.
    ''' </summary>
    Public Sub Handel_GetResistanceResponseWeb(ByVal pDS As DataSet, ByVal iScripCode As Integer)
        Try
            ' Each window is checked on its own, so the levels reach whichever of the two is open.
            If frmMarketDep IsNot Nothing Then
                frmMarketDep.SetResistance(pDS, iScripCode)
            End If
            If frmCombinedSnapWindow IsNot Nothing Then frmCombinedSnapWindow.SetResistance(pDS, iScripCode)


        Catch ex As Exception


            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub Handel_CommHoldingResponseWeb(ByVal P_DataSet As DataSet)
        Dim l_sFilter As String = ""
        Try
            ' The filter keeps only rows whose pairs are (M,D), (B,Y) or (N,Y); rows with any
            ' other exchange and type pair are not passed on.
            l_sFilter &= "(Exch ='M' AND ExchType='D') OR (Exch ='B' AND ExchType='Y') OR (Exch ='N' AND ExchType='Y')"
            Dim l_DatarRow() As DataRow = GetDataRow(P_DataSet, l_sFilter, "")
            For Each nRow As DataRow In l_DatarRow
                If fReports IsNot Nothing Then
                    ' Each kept row updates the report's commodity holding one at a time, and only
                    ' afterwards is IntradayCommScripNotInHolding called, once for the whole
                    ' reply.
                    Call fReports.UpdateHodingDetailForCommodity(nRow)
                End If
            Next
            If fReports IsNot Nothing Then
                Call fReports.IntradayCommScripNotInHolding()
            End If
        Catch ex As Exception


            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The holding wait is released in Finally, whether or not any row matched.
            If fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

#Region "Non POA"
    Public Sub Handel_NonPOAHoldingResponseWeb(ByVal pDS As DataSet)

        Try
        Finally
            ' The reply's data set is not read here; the Finally only sets the report's wait state
            ' to CloseForHolding, so the holding wait still ends when this reply arrives.
            If fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub
#End Region


    Public Sub Handel_TradesResportRes(ByVal BytesReq() As Byte, ByVal bIsEquityReport As ReportRqFor)

        Try
            ' The decision is based only on the report kind. Any value other than Equity or MCX
            ' does nothing, and the caller's wait sign is then not closed by these handlers.
            If bIsEquityReport = ReportRqFor.Equity Then
                ' The equity worker gets the bytes as its thread pool state argument.
                Threading.ThreadPool.QueueUserWorkItem(AddressOf Handel_TradesReportEq, BytesReq)
            ElseIf bIsEquityReport = ReportRqFor.MCX Then
                ' The MCX worker takes no argument and reads this field when it starts, so the
                ' bytes must be stored before it is queued.
                Me.m_bTradeResBytesComm = BytesReq
                Threading.ThreadPool.QueueUserWorkItem(AddressOf Handel_TradesReportResWebComm)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub Handel_TradesReportEq(ByVal p_ReBytes() As Byte)
        Dim l_Ds As DataSet
        Dim dRows As DataRow()

        Dim i As Integer
        Dim lQty As Long = 0
        Try
            ' Exit Sub still runs the Finally below, so the wait sign is closed and the status
            ' line is written even for a rejected or empty reply.
            If CheckValidStruct(p_ReBytes) = False Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWeb, Not a valid structure")
                Exit Sub
            End If
            ' The payload is gzip-compressed XML with its schema; a failed decompression comes
            ' back as Nothing and ends the handler.
            l_Ds = DecompressData(p_ReBytes)

            If l_Ds Is Nothing Then Exit Sub
            If l_Ds.Tables.Count = 0 OrElse l_Ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            For i = 0 To l_Ds.Tables(0).Rows.Count - 1
                ' For MCX rows, the quantity columns are divided by the lot size returned by
                ' GetLotSize. For example, 500 with a lot size of 100 becomes 5. A lot size of
                ' zero sets them to 0 instead of dividing.
                If l_Ds.Tables(0).Rows(i)("Exch") = "M" Then
                    dRows = GetDataRow(l_Ds, l_Ds.Tables(0).Rows(i)("Exch") = "M", "")
                    lQty = GetLotSize(dRows(i)("ScripCode"), dRows(i)("Exch"), dRows(i)("ExchType"))
                    If lQty <> 0 Then
                        dRows(i)("Qty") = dRows(i)("Qty") / lQty
                        dRows(i)("PendingQty") = dRows(i)("PendingQty") / lQty
                        dRows(i)("OrgQty") = dRows(i)("OrgQty") / lQty
                    Else
                        dRows(i)("Qty") = 0
                        dRows(i)("PendingQty") = 0
                        dRows(i)("OrgQty") = 0
                    End If
                End If
            Next
            ' Merge runs under the lock on g_DSTradesEquity, which the commodity handlers also
            ' hold while they check and add, so the two kinds of worker do not change the book at
            ' the same time.
            SyncLock g_DSTradesEquity
                g_DSTradesEquity.Merge(l_Ds.Tables(0))
            End SyncLock

            If fReports IsNot Nothing Then
                ' DoEvents lets queued window messages run before the report tabs are refreshed.
                Application.DoEvents()
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(False, False)
            frmMDI.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

    Private Function DecompressData(ByVal data As Byte()) As DataSet
        Try
            Dim m As New IO.MemoryStream(data)
            ' The gzip stream decompresses as ReadXml pulls from the memory stream. ReadSchema
            ' builds the tables and columns from the schema inside the XML, so an empty DataSet is
            ' enough to start with.
            Dim z As New IO.Compression.GZipStream(m, IO.Compression.CompressionMode.Decompress)
            Dim ds As New DataSet
            ds.ReadXml(z, XmlReadMode.ReadSchema)
            z.Close()
            m.Close()
            Return ds
        Catch ex As Exception
            ' Any failure, whether bad gzip data or bad XML, becomes Nothing instead of an
            ' exception, and callers test for that.
            Return Nothing
        End Try
    End Function

    Private Sub Handel_TradesReportResWebComm()

        Dim i As Integer
        Dim lTempRow As DataRow
        Dim dRows As DataRow()

        Dim l_tempBytes(), l_RestBytes() As Byte

        Dim linsStru As New Custom.TradesReportRes
        Dim lMsgHeader2 As New Custom.MSG_HEADER2
        Dim iHeaderLen As Integer
        Dim l_sFilter As String = ""
        Dim lQty As Long = 0
        Dim p_bytes() As Byte = Me.m_bTradeResBytesComm
        Dim l_LastStruLen As Integer
        Try
            If CheckValidStruct(p_bytes) = False Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWebComm, Not a valid structure")
                Exit Sub
            End If


            ' The message starts with a MSG_HEADER2 structure whose NoOfRecords gives the loop
            ' count. Its marshalled size is where the records begin.
            lMsgHeader2 = BuildStru(p_bytes, lMsgHeader2.GetType)
            iHeaderLen = Runtime.InteropServices.Marshal.SizeOf(lMsgHeader2)
            ReDim l_tempBytes(p_bytes.Length - iHeaderLen)
            ' l_tempBytes holds everything after the header. Record offsets below are measured
            ' from its start.
            Array.Copy(p_bytes, iHeaderLen, l_tempBytes, 0, p_bytes.Length - iHeaderLen)

            ReDim l_RestBytes(l_tempBytes.Length)
            l_RestBytes = l_tempBytes
            ' l_LastStruLen adds up the sizes of the records read so far, and l_RestBytes is
            ' rebuilt as the part of l_tempBytes after that offset, so each BuildStru reads the
            ' next record from its start. Example: with 200-byte records, the second record is
            ' read from offset 200 and the third from offset 400.
            For i = 0 To lMsgHeader2.NoOfRecords - 1
                linsStru = BuildStru(l_RestBytes, linsStru.GetType)
                l_LastStruLen += Runtime.InteropServices.Marshal.SizeOf(linsStru)
                ReDim l_RestBytes(l_tempBytes.Length - l_LastStruLen)
                Array.Copy(l_tempBytes, l_LastStruLen, l_RestBytes, 0, l_tempBytes.Length - l_LastStruLen)

                ' A trade is identified by the pair of exchange order ID and exchange trade ID. A
                ' record whose pair is already in the book is skipped, so a repeated reply adds no
                ' duplicate rows.
                l_sFilter = "ExchangeOrderID='" & linsStru.ExchangeOrderID & "'"
                l_sFilter &= " AND ExchangeTradeID='" & linsStru.ExchangeTradeID & "' "
                ' The check and the add are under the trade book's lock, which the equity handler
                ' also merges under, so no other worker adds to the book in between.
                SyncLock g_DSTradesEquity
                dRows = GetDataRow(g_DSTradesEquity, l_sFilter, "")
                If dRows.GetUpperBound(0) < 0 Then
                    lQty = GetLotSize(linsStru.ScripCode, Chr(linsStru.Exch), Chr(linsStru.ExchType))
                    lTempRow = g_DSTradesEquity.Tables(0).NewRow()
                    With linsStru
                        lTempRow("ClientCode") = .ClientCode
                        lTempRow("Exch") = Chr(.Exch)
                        lTempRow("ExchType") = Chr(.ExchType)
                        lTempRow("ScripCode") = .ScripCode
                        lTempRow("ScripName") = .ScripName
                        lTempRow("BuySell") = IIf(.BuySell = 0, "", Chr(.BuySell))
                        ' Quantities are stored in lots, so a raw 500 with a lot size of 100 is
                        ' stored as 5.
                        lTempRow("Qty") = CDbl(.Qty / lQty)
                        ' Rate arrives scaled by 100 and is rounded to two decimals, so 12345
                        ' becomes 123.45.
                        lTempRow("Rate") = CDbl(Format((.Rate / 100), "#0.00"))
                        lTempRow("OrgQty") = CDbl(.OrgQty / lQty)
                        lTempRow("PendingQty") = CDbl(.PendingQty / lQty)
                        lTempRow("ExchangeOrderID") = .ExchangeOrderID
                        lTempRow("ExchangeTradeID") = .ExchangeTradeID
                        lTempRow("ExchangeTradeTime") = .ExchangeTradeTime

                        ' A blank TradeType or ON (in any letter case) is stored as ON, and every
                        ' other value as OF.
                        If .TradeType.Trim() = "" Or .TradeType.Trim().ToUpper() = "ON" Then
                            lTempRow("TradeType") = "ON"
                        Else
                            lTempRow("TradeType") = "OF"
                        End If

                        If Chr(.OrderFor) = "D" Then
                            lTempRow("delvIntra") = "Delivery"
                        ElseIf Chr(.OrderFor) = "I" Then
                            lTempRow("delvIntra") = "Intraday"
                        ElseIf Chr(.OrderFor) = "S" Then
                            lTempRow("delvIntra") = "S"
                        Else
                            lTempRow("delvIntra") = ""
                        End If
                    End With
                    g_DSTradesEquity.Tables(0).Rows.Add(lTempRow)
                    g_DSTradesEquity.Tables(0).AcceptChanges()

                    l_sFilter = "ExchOrderId='" & linsStru.ExchangeOrderID & "'"
                    ' The matching order in g_DSOrderHistory is found by the same exchange order
                    ' ID.
                    dRows = GetDataRow(g_DSOrderHistory, l_sFilter, "")
                    SyncLock g_DSOrderHistory
                        If dRows.GetUpperBound(0) >= 0 Then
                            ' The order's ExchOrderTime is only moved forward, to the trade time,
                            ' and only when the trade is later, so an older trade never pulls it
                            ' back.
                            If dRows(0)("ExchOrderTime") < linsStru.ExchangeTradeTime Then
                                dRows(0).BeginEdit()
                                dRows(0)("ExchOrderTime") = linsStru.ExchangeTradeTime
                                dRows(0).EndEdit()
                                g_DSOrderHistory.AcceptChanges()
                            End If
                        End If
                    End SyncLock
                End If
                End SyncLock
            Next

            If fReports IsNot Nothing Then
                Application.DoEvents()
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(False, False)
            frmMDI.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' The call runs on the caller's thread; unlike the byte form, nothing is queued to the thread
    ''' pool.
    ''' </summary>
    Public Sub Handel_TradesResportResV1(ByVal _Ds As DataSet, ByVal bIsEquityReport As ReportRqFor)
        Try
            If bIsEquityReport = ReportRqFor.Equity Then
                Handel_TradesReportEqV1(_Ds)
            ElseIf bIsEquityReport = ReportRqFor.MCX Then
                Handel_TradesReportResWebCommV1(_Ds)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub Handel_TradesReportEqV1(ByVal p_ReDs As DataSet)
        Dim dRows() As DataRow
        Dim i As Integer


        Dim lQty As Long = 0
        Try

            If p_ReDs Is Nothing Then Exit Sub
            If p_ReDs.Tables.Count = 0 OrElse p_ReDs.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If
            ' Merge(DataTable) pairs tables by name, so this rename decides which table in the
            ' trade book receives the rows.
            p_ReDs.Tables(0).TableName = "Trade"
            For i = 0 To p_ReDs.Tables(0).Rows.Count - 1
                If p_ReDs.Tables(0).Rows(i)("Exch") = "M" Then
                    dRows = GetDataRow(p_ReDs, p_ReDs.Tables(0).Rows(i)("Exch") = "M", "")
                    lQty = GetLotSize(dRows(i)("ScripCode"), dRows(i)("Exch"), dRows(i)("ExchType"))
                    If lQty <> 0 Then
                        dRows(i)("Qty") = dRows(i)("Qty") / lQty
                        dRows(i)("PendingQty") = dRows(i)("PendingQty") / lQty
                        dRows(i)("OrgQty") = dRows(i)("OrgQty") / lQty
                    Else
                        dRows(i)("Qty") = 0
                        dRows(i)("PendingQty") = 0
                        dRows(i)("OrgQty") = 0
                    End If
                End If
            Next

            ' The merge is done under the same lock the commodity handlers use to check and add
            ' trades.
            SyncLock g_DSTradesEquity
                g_DSTradesEquity.Merge(p_ReDs.Tables(0))
            End SyncLock

            If fReports IsNot Nothing Then
                Application.DoEvents()
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The wait sign is closed and the status line is written in Finally, including after
            ' the early exits for an empty or missing data set.
            CloseWaitSignForOdinBooks(False, False)
            frmMDI.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

    Private Sub Handel_TradesReportResWebCommV1(ByVal p_ReDs As DataSet)

        Dim i As Integer
        Dim lTempRow As DataRow
        Dim dRows As DataRow()

        Dim l_sFilter As String = ""
        Dim lQty As Long = 0
        Try
            If p_ReDs Is Nothing Then Exit Sub
            If p_ReDs.Tables.Count = 0 OrElse p_ReDs.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            Dim dt As DataTable = p_ReDs.Tables(0)

            For i = 0 To dt.Rows.Count - 1
                ' Duplicates are checked with the same pair of exchange order ID and trade ID as
                ' in the byte form, under the lock on the trade book.
                l_sFilter = "ExchangeOrderID='" & dt.Rows(i)("ExchangeOrderID") & "'"
                l_sFilter &= " AND ExchangeTradeID='" & dt.Rows(i)("ExchangeTradeID") & "' "
                SyncLock g_DSTradesEquity
                dRows = GetDataRow(g_DSTradesEquity, l_sFilter, "")
                If dRows.GetUpperBound(0) < 0 Then
                    ' ScripCode, Exch and ExchType are converted to the types GetLotSize takes,
                    ' because the DataSet columns hold them as objects.
                    lQty = GetLotSize(Convert.ToInt64(dt.Rows(i)("ScripCode")), dt.Rows(i)("Exch").ToString(), dt.Rows(i)("ExchType").ToString())
                    lTempRow = g_DSTradesEquity.Tables(0).NewRow()
                    With dt
                        lTempRow("ClientCode") = .Rows(i)("ClientCode")
                        lTempRow("Exch") = .Rows(i)("Exch")
                        lTempRow("ExchType") = .Rows(i)("ExchType")
                        lTempRow("ScripCode") = .Rows(i)("ScripCode")
                        lTempRow("ScripName") = .Rows(i)("ScripName")
                        lTempRow("BuySell") = .Rows(i)("BuySell")
                        ' Quantities are divided by the lot size, as in the byte form, but Rate is
                        ' only divided by 100 and is not rounded to two decimals.
                        lTempRow("Qty") = .Rows(i)("Qty") / lQty
                        lTempRow("Rate") = CDbl(CDbl(.Rows(i)("Rate")) / 100)
                        lTempRow("OrgQty") = .Rows(i)("OrgQty") / lQty
                        lTempRow("PendingQty") = .Rows(i)("PendingQty") / lQty
                        lTempRow("ExchangeOrderID") = .Rows(i)("ExchangeOrderID")
                        lTempRow("ExchangeTradeID") = .Rows(i)("ExchangeTradeID")
                        lTempRow("ExchangeTradeTime") = .Rows(i)("ExchangeTradeTime")

                        If .Rows(i)("TradeType").Trim = "" Or .Rows(i)("TradeType").Trim.ToUpper = "ON" Then
                            lTempRow("TradeType") = "ON"
                        Else
                            lTempRow("TradeType") = "OF"
                        End If

                        If .Rows(i)("OrderFor") = "D" Then
                            lTempRow("delvIntra") = "Delivery"
                        ElseIf .Rows(i)("OrderFor") = "I" Then
                            lTempRow("delvIntra") = "Intraday"
                        ElseIf .Rows(i)("OrderFor") = "S" Then
                            lTempRow("delvIntra") = "S"
                        Else
                            lTempRow("delvIntra") = ""
                        End If
                        ' UniqueKey is copied here, which the byte form does not do because its
                        ' record carries no such field.
                        lTempRow("UniqueKey") = .Rows(i)("UniqueKey")
                    End With
                    g_DSTradesEquity.Tables(0).Rows.Add(lTempRow)
                    g_DSTradesEquity.Tables(0).AcceptChanges()

                    l_sFilter = "ExchOrderId='" & dt.Rows(i)("ExchangeOrderID") & "'"
                    dRows = GetDataRow(g_DSOrderHistory, l_sFilter, "")
                    SyncLock g_DSOrderHistory
                        If dRows.GetUpperBound(0) >= 0 Then
                            ' The order's ExchOrderTime is moved forward to the trade time only
                            ' when the trade is later.
                            If dRows(0)("ExchOrderTime") < dt.Rows(i)("ExchangeTradeTime") Then
                                dRows(0).BeginEdit()
                                dRows(0)("ExchOrderTime") = dt.Rows(i)("ExchangeTradeTime")
                                dRows(0).EndEdit()
                                g_DSOrderHistory.AcceptChanges()
                            End If
                        End If
                    End SyncLock
                End If
                End SyncLock
            Next
            dt = Nothing
            If fReports IsNot Nothing Then
                Application.DoEvents()
                fReports.RefreshSelTab(-1)
                fReports.RefreshSelTab(7)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(False, False)
            frmMDI.WriteSys("TradeEquity process Complete.", False, False)
        End Try
    End Sub

End Class

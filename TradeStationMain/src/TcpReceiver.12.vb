' Turns order-book and log-download requests from the server into shared DataSet state and
' replies. Handel_OrderReportRes queues the equity, MCX and spread payloads onto thread-pool
' threads. Each handler there validates the bytes, fills or merges rows into the global
' order-history datasets while holding a lock on those datasets, and then refreshes any open
' report form. OrderStatus supplies the status text for equity and MCX rows. A log request runs a
' fixed chain of error log, then activity log, then order log, each uploaded through WebSerMethod
' and answered with its own LogResponse message. Handel_MappedClientsResponse reloads the
' manager-to-client mapping from XML.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Xml

Partial Public Class TcpReceiver

    '*********************************************************************************
    ' Function Name     : Handel_OrderReportRes()
    ' Description       : For Handeling Orders Report Response
    ' Parameter         : Response Byte Array, Report Request Type
    '*********************************************************************************
    Public Sub Handel_OrderReportRes(ByVal BytesReq() As Byte, ByVal bIsEquityReport As ReportRqFor)
        Try
            ' Each report type goes to its own handler on a thread-pool thread, so this returns at
            ' once and the handlers can run concurrently, which is why they lock the shared
            ' datasets. A type other than these three is ignored.
            If bIsEquityReport = ReportRqFor.Equity Then
                ThreadPool.QueueUserWorkItem(AddressOf Me.Handel_OrderBookRes, BytesReq)
            ElseIf bIsEquityReport = ReportRqFor.MCX Then
                ' The MCX payload is also kept in m_bOrderResBytesMCX, and that field, not the
                ' parameter, is handed to the worker.
                m_bOrderResBytesMCX = BytesReq
                ThreadPool.QueueUserWorkItem(AddressOf Me.Handel_OrderReportResComm, m_bOrderResBytesMCX)
            ElseIf bIsEquityReport = ReportRqFor.Spread Then
                ThreadPool.QueueUserWorkItem(AddressOf Me.Handel_SpreadOrderBookRes, BytesReq)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    '*********************************************************************************
    ' Function Name     : Handel_OrderBookRes()
    ' Description       : For Handeling Orders Book Response
    ' Parameter         : Byte Array
    '*********************************************************************************

    Public Sub Handel_OrderBookRes(ByVal p_RecBytes As Byte())
        Try
            Dim iLotSize As Int64
            ' Exit Sub here still runs the Finally block, so the wait sign is closed and the
            ' completion message written on every path, including this one.
            If CheckValidStruct(p_RecBytes) = False Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWeb, Not a valid structure")
                Exit Sub
            End If

            Dim DSOrders As DataSet
            ' The payload is decompressed into a DataSet, and only its first table is read and
            ' merged below.
            DSOrders = DecompressData(p_RecBytes)
            iLotSize = 0
            ' An empty or missing result ends the handler without touching g_DSOrderHistory.
            If DSOrders Is Nothing OrElse DSOrders.Tables.Count = 0 OrElse DSOrders.Tables(0).Rows.Count = 0 Then Exit Sub
            Dim iTrd As Integer
            Dim RowsColl() As DataRow
            Dim strStatus As String = ""
            For iTrd = 0 To DSOrders.Tables(0).Rows.Count - 1
                ' Only rows whose Exch is "M" are converted; other rows go into the merge with
                ' their quantities and status as received.
                If DSOrders.Tables(0).Rows(iTrd)("Exch") = "M" Then
                    ' The filter passed to GetDataRow is the string form of a Boolean comparison,
                    ' and the returned array is then indexed with iTrd, the row's position in the
                    ' source table.
                    RowsColl = GetDataRow(DSOrders, CStr(DSOrders.Tables(0).Rows(iTrd)("Exch") = "M"), "")
                    iLotSize = GetLotSize(CLng(RowsColl(iTrd)("ScripCode")), CStr(RowsColl(iTrd)("Exch")), CStr(RowsColl(iTrd)("ExchType")))
                    If iLotSize <> 0 Then
                        ' Quantities arrive in units and are stored as lots: with a lot size of
                        ' 25, a Qty of 250 becomes 10. A lot size of 0 zeroes all five quantity
                        ' columns instead of dividing.
                        RowsColl(iTrd)("Qty") = RowsColl(iTrd)("Qty") / iLotSize
                        RowsColl(iTrd)("TradedQty") = RowsColl(iTrd)("TradedQty") / iLotSize
                        RowsColl(iTrd)("PendingQty") = RowsColl(iTrd)("PendingQty") / iLotSize
                        RowsColl(iTrd)("DisclosedQty") = RowsColl(iTrd)("DisclosedQty") / iLotSize
                        RowsColl(iTrd)("OldOrderQty") = RowsColl(iTrd)("OldOrderQty") / iLotSize
                    Else
                        RowsColl(iTrd)("Qty") = 0
                        RowsColl(iTrd)("TradedQty") = 0
                        RowsColl(iTrd)("PendingQty") = 0
                        RowsColl(iTrd)("DisclosedQty") = 0
                        RowsColl(iTrd)("OldOrderQty") = 0
                    End If
                    ' Status is recomputed from the converted quantities. Because OrderStatus only
                    ' compares PendingQty with zero and with Qty, dividing both by the same
                    ' positive lot size leaves the outcome unchanged.
                    strStatus = OrderStatus(RowsColl(iTrd)("PendingQty"), RowsColl(iTrd)("Qty"), _
                         RowsColl(iTrd)("RequestType"), RowsColl(iTrd)("Status"))
                    RowsColl(iTrd)("Status") = strStatus
                Else
                    ' For other exchanges the rows are fetched but not changed.
                    RowsColl = GetDataRow(DSOrders, CStr(DSOrders.Tables(0).Rows(iTrd)("Exch") <> "M"), "")
                End If

            Next iTrd

            ' Merge runs under the lock on g_DSOrderHistory, the same lock
            ' Handel_OrderReportResComm holds while adding rows, so the two pool threads cannot
            ' change the table at once.
            SyncLock g_DSOrderHistory
                g_DSOrderHistory.Merge(DSOrders.Tables(0))
            End SyncLock
            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(0)
                fReports.FillOrdReqCode()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(True, False)
            frmMDI.WriteSys("Orders Detail process Complete.", False)
        End Try

    End Sub
    Public Sub Handel_SpreadOrderBookRes(ByVal p_RecBytes As Byte())
        Try
            If CheckValidStruct(p_RecBytes) = False Then
                ErrorLog("TcpReceiver", "Handel_TradesReportResWeb, Not a valid structure")
                Exit Sub
            End If

            Dim DSOrders As DataSet
            DSOrders = DecompressData(p_RecBytes)
            ' The result must carry two tables, the spread orders in table 0 and their details in
            ' table 1. A missing table 1 throws inside the Try after table 0 has already been
            ' merged.
            If DSOrders Is Nothing OrElse DSOrders.Tables.Count = 0 OrElse DSOrders.Tables(0).Rows.Count = 0 Then Exit Sub
            SyncLock g_DSSpreadOrderHistory
                g_DSSpreadOrderHistory.Merge(DSOrders.Tables(0))
            End SyncLock

            SyncLock g_DSSpreadOrderDetails
                g_DSSpreadOrderDetails.Merge(DSOrders.Tables(1))
            End SyncLock

            Dim udtSpreadOrders As DataRow()
            Dim udtSpreadDetails As DataRow()
            Dim strFilter As String
            ' Both datasets are locked history first, then details, and any other code taking both
            ' should take them in that order to avoid a deadlock. The nested lock on
            ' g_DSSpreadOrderHistory further down re-enters a monitor this thread already holds,
            ' so it does not block.
            SyncLock g_DSSpreadOrderHistory
            SyncLock g_DSSpreadOrderDetails
            ' Every row of the merged history is re-evaluated, not only the rows just received.
            udtSpreadOrders = GetDataRow(g_DSSpreadOrderHistory)
            For iTrd As Integer = 0 To udtSpreadOrders.GetUpperBound(0)
                udtSpreadOrders(iTrd).BeginEdit()

                ' BrokerOrderId is placed in single quotes inside a filter expression to find that
                ' order's detail rows.
                strFilter = "BrokerOrderId='" & udtSpreadOrders(iTrd)("BrokerOrderId") & "'"
                udtSpreadDetails = GetDataRow(g_DSSpreadOrderDetails, strFilter)
                ' GetUpperBound(0) > 0 is true only for two or more matching detail rows; with one
                ' or none the status is left as is. Only the first detail row's quantities are
                ' used.
                If udtSpreadDetails.GetUpperBound(0) > 0 Then
                    ' PendingQty 0 marks the order executed. With Qty 10, a PendingQty of 4 gives
                    ' partly executed, while 10 (nothing filled) keeps the current status, as does
                    ' a cancelled order. And evaluates every test, so a null PendingQty or Qty
                    ' throws even for a cancelled order.
                    If CInt(udtSpreadDetails(0)("PendingQty")) = 0 Then
                        udtSpreadOrders(iTrd)("Status") = OrdStatusExec
                    ElseIf udtSpreadOrders(iTrd)("Status") <> "Cancelled" And CInt(udtSpreadDetails(0)("PendingQty")) > 0 And Not CInt(udtSpreadDetails(0)("PendingQty")) = CInt(udtSpreadDetails(0)("Qty")) Then
                        udtSpreadOrders(iTrd)("Status") = OrdStatusPartlyExec
                    Else
                        udtSpreadOrders(iTrd)("Status") = udtSpreadOrders(iTrd)("Status")
                    End If
                End If
                udtSpreadOrders(iTrd).EndEdit()
            Next
            SyncLock g_DSSpreadOrderHistory
                ' AcceptChanges commits the status edits so the rows no longer show as modified.
                g_DSSpreadOrderHistory.AcceptChanges()
            End SyncLock
            End SyncLock
            End SyncLock

            If Not frmSpreadOrdBook Is Nothing Then
                frmSpreadOrdBook.FillSpreadOrdReqCode()
                frmSpreadOrdBook.FillOrderGrid()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            CloseWaitSignForOdinBooks(True, False)
            frmMDI.WriteSys("Orders Detail process Complete.", False)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the raw MCX order report: a MSG_HEADER2 header followed by HdrLmt.NoOfRecords
    ''' fixed-size OrdersReportResWebComm records, each added to g_DSOrderHistory as a new row
    ''' unless an equal row already exists.
    ''' </summary>
    Public Sub Handel_OrderReportResComm(ByVal p_bytes As Byte())
        Dim lpSendResponse As New Custom.OrdersReportResWebComm
        Dim p_bytesTemp(), p_DebugBytes(), p_RecBytes() As Byte
        Dim p_OrderRow As DataRow
        Dim HdrLmtBytes As Integer
        Dim HdrLmt As Custom.MSG_HEADER2
        Dim lLoop As Integer
        Dim lCounter As Integer
        Dim strFilter As String = ""
        Dim iLotSize1 As Int64 = 0
        Dim strStatus As String = ""
        p_RecBytes = p_bytes
        Try
            If CheckValidStruct(p_RecBytes) = False Then 'error check function
                Exit Sub
            End If

            ' BuildStru maps the leading bytes onto the header, and Marshal.SizeOf gives how many
            ' bytes to skip.
            HdrLmt = Functions.MyFunc.BuildStru(p_RecBytes, HdrLmt.GetType)
            HdrLmtBytes = Marshal.SizeOf(HdrLmt)

            ' ReDim takes an upper bound, so p_bytesTemp is one byte longer than the bytes copied
            ' into it, and that last byte stays zero.
            ReDim p_bytesTemp(p_RecBytes.Length - HdrLmtBytes)
            Array.Copy(p_RecBytes, HdrLmtBytes, p_bytesTemp, 0, p_RecBytes.Length - HdrLmtBytes) 'remove header bytes

            ReDim p_DebugBytes(p_bytesTemp.Length)
            ' p_DebugBytes first refers to the same array as p_bytesTemp, so the first record is
            ' read from offset 0.
            p_DebugBytes = p_bytesTemp
            SyncLock g_DSOrderHistory
                For lCounter = 0 To HdrLmt.NoOfRecords - 1
                    ' Each pass reads one record from the start of p_DebugBytes, adds its size to
                    ' lLoop, then copies the rest of p_bytesTemp from offset lLoop into a fresh
                    ' p_DebugBytes. With 300-byte records, the second and third records are read
                    ' from offsets 300 and 600.
                    lpSendResponse = Functions.MyFunc.BuildStru(p_DebugBytes, lpSendResponse.GetType)
                    lLoop += Marshal.SizeOf(lpSendResponse)

                    ReDim p_DebugBytes(p_bytesTemp.Length - lLoop)
                    Array.Copy(p_bytesTemp, lLoop, p_DebugBytes, 0, p_bytesTemp.Length - lLoop)

                    ' RequestType arrives as a character code and is converted with Chr before
                    ' OrderStatus tests it against letters such as "C".
                    strStatus = OrderStatus(lpSendResponse.PendingQty, lpSendResponse.Qty, Chr(lpSendResponse.RequestType), lpSendResponse.Status)

                    ' The duplicate test includes the computed status, so the same order with a
                    ' new status is added as another row rather than updating the old one.
                    strFilter = "ClientCode='" & lpSendResponse.ClientCode & "'"
                    strFilter = strFilter & " AND BrokerOrderID='" & lpSendResponse.BrokerOrderId & "'"
                    strFilter = strFilter & " AND ExchOrderId='" & lpSendResponse.ExchOrderId & "'"
                    strFilter = strFilter & " AND Status='" & strStatus & "'"

                    Application.DoEvents()

                    ' Records already present, or with ScripCode 0, are skipped. lLoop has already
                    ' moved past them, so parsing stays aligned.
                    If GetDataRow(g_DSOrderHistory, strFilter).GetUpperBound(0) >= 0 Then Continue For
                    If lpSendResponse.ScripCode = 0 Then Continue For

                    p_OrderRow = g_DSOrderHistory.Tables(0).NewRow
                    iLotSize1 = GetLotSize(lpSendResponse.ScripCode, Chr(lpSendResponse.Exch), Chr(lpSendResponse.ExchType))
                    p_OrderRow("ClientCode") = lpSendResponse.ClientCode
                    p_OrderRow("OrderRequesterCode") = lpSendResponse.OrderRequesterCode
                    ' LocalOrderId takes LocalOrderID as it stands, and LocalOrderTime is set ten
                    ' minutes before GetDate.
                    p_OrderRow("LocalOrderId") = LocalOrderID
                    p_OrderRow("LocalOrderTime") = DateAdd(DateInterval.Minute, -10, GetDate)
                    p_OrderRow("BrokerOrderId") = lpSendResponse.BrokerOrderId
                    p_OrderRow("BrokerOrderTime") = lpSendResponse.BrokerOrderTime
                    ' Single-character fields use 0 for no value, stored as an empty string; any
                    ' other code is stored as its character.
                    p_OrderRow("RequestType") = IIf(lpSendResponse.RequestType = 0, "", Chr(lpSendResponse.RequestType))
                    p_OrderRow("Exch") = IIf(lpSendResponse.Exch = 0, "", Chr(lpSendResponse.Exch))
                    p_OrderRow("ExchType") = IIf(lpSendResponse.ExchType = 0, "", Chr(lpSendResponse.ExchType))
                    p_OrderRow("ScripCode") = lpSendResponse.ScripCode
                    p_OrderRow("ScripName") = Trim(lpSendResponse.ScripName)
                    p_OrderRow("BuySell") = IIf(lpSendResponse.BuySell = 0, "", Chr(lpSendResponse.BuySell))
                    ' As in Handel_OrderBookRes, quantities become lots. Only Qty is passed
                    ' through CLng, which rounds halves to even, so 25 units with a lot size of 10
                    ' gives 2 lots. A lot size of 0 zeroes all the quantities.
                    If iLotSize1 <> 0 Then
                        p_OrderRow("Qty") = CLng(lpSendResponse.Qty / iLotSize1)
                        p_OrderRow("TradedQty") = lpSendResponse.TradedQty / iLotSize1
                        p_OrderRow("PendingQty") = lpSendResponse.PendingQty / iLotSize1
                        p_OrderRow("DisclosedQty") = lpSendResponse.DisclosedQty / iLotSize1
                        p_OrderRow("OldOrderQty") = lpSendResponse.OldOrderQty / iLotSize1
                    Else
                        p_OrderRow("Qty") = 0
                        p_OrderRow("TradedQty") = 0
                        p_OrderRow("PendingQty") = 0
                        p_OrderRow("DisclosedQty") = 0
                        p_OrderRow("OldOrderQty") = 0
                    End If
                    ' Rates arrive in hundredths, so 12345 becomes 123.45, rounded to two places
                    ' through Format. SLTriggerRate is divided the same way without rounding.
                    p_OrderRow("Rate") = CDbl(Format((lpSendResponse.Rate / 100), "#0.00"))
                    p_OrderRow("AtMarket") = IIf(lpSendResponse.AtMarket = 0, "", Chr(lpSendResponse.AtMarket))
                    p_OrderRow("WithSL") = IIf(lpSendResponse.WithSL = 0, "", Chr(lpSendResponse.WithSL))
                    p_OrderRow("SLTriggerRate") = lpSendResponse.SLTriggerRate / 100
                    p_OrderRow("SLTriggered") = IIf(lpSendResponse.SLTriggered = 0, "", Chr(lpSendResponse.SLTriggered))
                    p_OrderRow("ExchOrderId") = lpSendResponse.ExchOrderId
                    p_OrderRow("ExchOrderTime") = lpSendResponse.ExchOrderTime
                    p_OrderRow("Status") = strStatus
                    p_OrderRow("Reason") = ""
                    p_OrderRow("OrderFor") = Chr(lpSendResponse.DelvIntra)

                    ' An order for g_PropriteryIDMU is flagged as proprietary with Y, and any
                    ' other client with N.
                    If lpSendResponse.ClientCode = g_PropriteryIDMU Then
                        p_OrderRow("PropriteryOrd") = "Y"
                    Else
                        p_OrderRow("PropriteryOrd") = "N"
                    End If
                    p_OrderRow("TerminalID") = lpSendResponse.TerminalID


                    p_OrderRow("AfterHours") = IIf(lpSendResponse.AfterHours = 0, "", Chr(lpSendResponse.AfterHours))
                    p_OrderRow("AHProcess") = IIf(lpSendResponse.AHProcess = 0, "", Chr(lpSendResponse.AHProcess))
                    p_OrderRow("UniqueOrderID") = 0
                    p_OrderRow("OrderValidity") = CInt(lpSendResponse.OrderValidity)
                    p_OrderRow("OrderValidityUpTo") = lpSendResponse.OrderValidUpto
                    ' AcceptChanges after each add leaves every inserted row in the Unchanged
                    ' state.
                    g_DSOrderHistory.Tables(0).Rows.Add(p_OrderRow)
                    g_DSOrderHistory.Tables(0).AcceptChanges()

                Next
            End SyncLock

            If Not fReports Is Nothing Then
                fReports.RefreshSelTab(0)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString) 'write exception to log file

        Finally
            CloseWaitSignForOdinBooks(True, False)
            frmMDI.WriteSys("Orders Detail process Complete.", False)
        End Try
    End Sub


    ''' <summary>
    ''' Tests run in order and the first match wins, so a fully filled order (PendingQty 0 or below)
    ''' is executed even for a cancel or modify request. PendingQty 5 of Qty 10 with RequestType "N"
    ''' gives partly executed, and PendingQty 10 of 10 with "C" and the exchange-confirmed status
    ''' gives cancelled. Request types C, M and K never get partly executed.
    ''' </summary>
    Public Function OrderStatus(ByVal lPendingQty As Long, ByVal lQty As Long, ByVal sRequestType As String, ByVal sStatus As String) As String
        Dim strReturn As String = ""
        Try
            If lPendingQty <= 0 Then
                strReturn = OrdStatusExec
            ElseIf (lPendingQty > 0 And lPendingQty < lQty And (sRequestType <> "C" And sRequestType <> "M" And sRequestType <> "K")) Then
                strReturn = OrdStatusPartlyExec
            ElseIf ((sRequestType = "C") And (sStatus = OrdStatusConfByExch)) Then
                strReturn = OrdStatusCanceled
            ElseIf ((sRequestType = "M") And (sStatus = OrdStatusConfByExch)) Then
                strReturn = "Modified"
            ElseIf (sStatus.Trim() = "Xmitted") Then
                strReturn = OrdStatusPrepforExch
            ElseIf (sStatus.Trim() = "Rejected By 5P") Then
                strReturn = OrdStatusRejBy5p
            ElseIf (sStatus.Trim() = "Placed") Then
                strReturn = OrdStatusConfByExch
            Else
                strReturn = sStatus
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString) 'write exception to log file
        End Try
        Return strReturn
    End Function


    Public Sub Handel_MappedClientsResponse(ByVal p_Data As XmlElement)
        Try
            Dim strXml As String
            Dim dsMapping As New DataSet
            Dim xtReader As XmlTextReader
            ' The element's outer XML is read into a fresh DataSet, whose first table is expected
            ' to be named Mapping and to have a ClientCode column.
            strXml = p_Data.OuterXml
            xtReader = New XmlTextReader(New StringReader(strXml))
            dsMapping.ReadXml(xtReader)
            ' CTCLClientList is cleared before any check, so a response without a mapping still
            ' leaves it empty.
            CTCLClientList.Clear()

            Dim lTempCounter As ULong
            If Not dsMapping Is Nothing Then

                If dsMapping.Tables.Count > 0 Then
                    ' Or evaluates both sides, and a first table with another name or with no rows
                    ' ends the handler with the no-mapping message. If the XML yields no tables at
                    ' all, nothing further happens and no message is written.
                    If Not (dsMapping.Tables(0).TableName = "Mapping") Or (dsMapping.Tables(0).Rows.Count = 0) Then
                        frmMDI.WriteSys("No Mapping for this Manager", False)
                        Exit Sub
                    End If
                    frmMDI.WriteSys("Mapping detail download complete.", False)
                    ' Zero rows end the handler above with the no-mapping message, so at least one
                    ' row is present here.
                    For lTempCounter = 0 To CULng(dsMapping.Tables(0).Rows.Count - 1)
                        ' ChangeManagerMapping runs only while CTCLClientList is empty; since it
                        ' was just cleared, the first row's code is the one passed.
                        If CTCLClientList.Count = 0 Then
                            frmMDI.ChangeManagerMapping(dsMapping.Tables(0).Rows(CInt(lTempCounter)).Item("ClientCode"))
                            frmMDI.WriteSys("Manager map client code .." & dsMapping.Tables(0).Rows(CInt(lTempCounter)).Item("ClientCode"), False)
                        End If
                        ' Every row's code, the first included, is added to client and passed to
                        ' UpdateClientMapping.
                        client.Add(dsMapping.Tables(0).Rows(CInt(lTempCounter)).Item("ClientCode"))
                        frmMDI.UpdateClientMapping(dsMapping.Tables(0).Rows(CInt(lTempCounter)).Item("ClientCode"))
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Function Handler_ERRLogResponce(ByVal BytesRes As Byte()) As Integer
        Dim lpSendRequest As New Custom.LogRequest
        Dim lpSendResponse As New Custom.LogResponse
        Dim lpSendResponseBytes() As Byte
        Dim lpstr, sFileName As String
        Dim sr As StreamReader
        Dim strErrorLog As String
        Dim iDay As Short
        ' Each response built below reuses this structure with Data sized to 50 elements.
        ReDim lpSendResponse.Data(49)
        Try
            lpSendRequest = Functions.MyFunc.BuildStru(BytesRes, lpSendRequest.GetType)
            ' NoOfdays is negated into iDay, so a request for 2 selects the log dated two days
            ' back.
            iDay = lpSendRequest.NoOfdays * -1

            ' The error log name is dated from Now, while the activity and order logs use
            ' GlobalParam.ClearDt, so the three files can carry different dates.
            sFileName = LogsFolder & "\ErrLog" & Format(DateAdd(DateInterval.Day, iDay, Now), "yyyyMMdd") & ".txt"
            lpSendResponse.MsgHeader.MsgCd = Custom.MessageCodes.LogResponse
            lpSendResponse.MsgHeader.MsgLen = Marshal.SizeOf(lpSendResponse)
            ' A missing file is answered with DownloadComplete 2. Exit Try passes through Finally
            ' and then on to SendActivityLog, so the chain continues.
            If IO.File.Exists(sFileName) = False Then
                lpSendResponse.NoOfRecords = 0
                lpSendResponse.DownloadComplete = 2
                lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                TCPWraper.SendDataToServer(lpSendResponseBytes, "Handler_ERRLogResponce")
                Exit Try
            End If

            sr = Functions.MyFileIO.ReadFile(sFileName)
            strErrorLog = ""
            ' If ReadFile returns Nothing, no response is sent for the error log.
            If Not sr Is Nothing Then
                lpstr = sr.ReadLine()

                ' Lines are re-joined with CRLF and the whole text is uploaded under a name
                ' prefixed with g_OrderRequestCode. DownloadComplete 1 is sent only after
                ' UploadFile returns.
                While (Not lpstr Is Nothing)
                    strErrorLog = strErrorLog & lpstr & vbCrLf
                    lpstr = sr.ReadLine()
                End While
                WebSerMethod.UploadFile(strErrorLog, g_OrderRequestCode & "ErrLog" & Format(DateAdd(DateInterval.Day, iDay, Now), "yyyyMMdd") & ".txt")
                lpSendResponse.NoOfRecords = 0
                lpSendResponse.DownloadComplete = 1
                lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                TCPWraper.SendDataToServer(lpSendResponseBytes, "Handler_ERRLogResponce1")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If Not sr Is Nothing Then sr.Close()
        End Try
        ' SendActivityLog runs after the Try, so it follows even a failed error-log step, and it
        ' in turn calls Handler_OrderLog.
        SendActivityLog(iDay)

        ' The returned value is the byte size of the LogRequest structure, whatever happened
        ' above.
        Return Marshal.SizeOf(lpSendRequest)
    End Function
    Private Sub SendActivityLog(ByVal iday As Integer)
        Dim lpSendResponse As Custom.LogResponse
        Dim lpSendResponseBytes() As Byte
        Dim sFileName As String
        Dim lpLoopCounter As Integer = 0
        Dim MARKET_DATE As Date = GetDate()
        ReDim lpSendResponse.Data(49)
        Try
            ' Only the existence of the dated .xml file is checked. The uploaded text is built
            ' from the in-memory g_DSActivityLog rows, not from the file.
            sFileName = LogsFolder & "\ActivityLog" & Format(DateAdd(DateInterval.Day, iday, GlobalParam.ClearDt), "yyyyMMdd") & ".xml"
            lpSendResponse.MsgHeader.MsgCd = Custom.MessageCodes.ActivityLogResponse
            lpSendResponse.MsgHeader.MsgLen = Marshal.SizeOf(lpSendResponse)

            If IO.File.Exists(sFileName) = False Then
                lpSendResponse.NoOfRecords = 0
                lpSendResponse.DownloadComplete = 2
                lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                TCPWraper.SendDataToServer(lpSendResponseBytes, "SendActivityLog")
                Exit Try
            Else
                Dim ActivityString As String = ""
                ' If g_DSActivityLog is Nothing, no response is sent for the activity log even
                ' though the file exists.
                If Not g_DSActivityLog Is Nothing Then
                    For lpLoopCounter = 0 To g_DSActivityLog.Tables(0).Rows.Count - 1
                        Dim drActivity As DataRow = g_DSActivityLog.Tables(0).Rows(lpLoopCounter)
                        ' Each row becomes one line: ClientCode --> ActivityTime -->
                        ' ActivityMessage.
                        ActivityString = ActivityString & drActivity.Item("ClientCode") & " --> "
                        ActivityString = ActivityString & drActivity.Item("ActivityTime") & " --> "
                        ActivityString = ActivityString & drActivity.Item("ActivityMessage") & vbNewLine

                        drActivity = Nothing
                    Next
                    WebSerMethod.UploadFile(ActivityString, g_OrderRequestCode & "ActivityLog" & Format(DateAdd(DateInterval.Day, iday, GlobalParam.ClearDt), "yyyyMMdd") & ".txt")
                    lpSendResponse.NoOfRecords = 0
                    lpSendResponse.DownloadComplete = 1
                    lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                    TCPWraper.SendDataToServer(lpSendResponseBytes, "SendActivityLog1 ")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Handler_OrderLog is called outside the Try, so the order log is still sent when this
        ' step fails.
        Handler_OrderLog(iday)
    End Sub
    Private Sub Handler_OrderLog(ByVal iDay As Integer)
        Dim lpSendResponse As Custom.LogResponse
        Dim sFileName As String
        Dim lpSR As StreamReader
        Dim s As String
        sFileName = ""
        ReDim lpSendResponse.Data(49)
        Dim lpSendResponseBytes() As Byte
        Try
            ' The order log is a dated .csv file uploaded as text, and its replies carry the
            ' ActivityLog2Response code.
            sFileName = LogsFolder & "\OrderLog" & Format(DateAdd(DateInterval.Day, iDay, GlobalParam.ClearDt), "yyyyMMdd") & ".csv"
            lpSendResponse.MsgHeader.MsgCd = Custom.MessageCodes.ActivityLog2Response
            lpSendResponse.MsgHeader.MsgLen = Marshal.SizeOf(lpSendResponse)
            If IO.File.Exists(sFileName) = False Then
                lpSendResponse.NoOfRecords = 0
                lpSendResponse.DownloadComplete = 2
                lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                TCPWraper.SendDataToServer(lpSendResponseBytes, "Handler_OrderLog")
                ' Exit Sub still runs the Finally block, where lpSR is still Nothing and is
                ' skipped.
                Exit Sub
            End If
            lpSR = Functions.MyFileIO.ReadFile(sFileName)
            Dim strOrderLog As String = ""
            ' As with the error log, a Nothing reader means no response is sent; the reader is
            ' closed in Finally.
            If Not lpSR Is Nothing Then
                s = lpSR.ReadLine()
                While (Not s Is Nothing)
                    strOrderLog &= s & vbCrLf
                    s = lpSR.ReadLine()
                End While
                WebSerMethod.UploadFile(strOrderLog, g_OrderRequestCode & "OrderLog" & Format(DateAdd(DateInterval.Day, iDay, GlobalParam.ClearDt), "yyyyMMdd") & ".txt")
                lpSendResponse.NoOfRecords = 0
                lpSendResponse.DownloadComplete = 1
                lpSendResponseBytes = Functions.MyFunc.BuildByteArr(lpSendResponseBytes, lpSendResponse)
                TCPWraper.SendDataToServer(lpSendResponseBytes, "Handler_OrderLog1")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If Not lpSR Is Nothing Then lpSR.Close()
        End Try
    End Sub

End Class

' Turns binary server messages into marshalled structures and passes the results to the main
' window and to the shared order and trade datasets. Most handlers decode a header with BuildStru,
' skip Marshal.SizeOf(header) bytes, and decode fixed-size records from the rest. Several return
' the size of the structure they consumed. The RMS confirmation handler finds the pending order
' row in g_DSOrderHistory and updates it under SyncLock. It records an order detail entry, may set
' client permission flags, and can queue a follow-up confirmation request on the thread pool.
Option Explicit On

Imports System.Diagnostics
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms.Application
Imports Newtonsoft.Json
Imports System.Net.Http
Imports C1.Win.C1FlexGrid
Imports TradeStationMain.DataFeed
Imports System.Management
Imports System.Runtime.InteropServices


Partial Public Class TcpReceiver

#Region "RMS"

    ''' <summary>
    ''' Caches the first EOD message seen for each token in g_EODDetail1 and draws the chart from
    ''' it. The token comes from the first EODResponse record only. The full raw message, header
    ''' included, is what gets cached and passed to FillHistoricalChart.
    ''' </summary>
    Public Sub Handel_EODChart(ByVal BytesRes() As Byte)
        Dim Msg_head As Custom.MSG_HEADER2
        Dim ByteStart As Integer
        Dim ONline As New Custom.EODResponse
        Try
            If Not CheckValidStruct(BytesRes) Then Exit Sub
            Msg_head = CType(Functions.MyFunc.BuildStru(BytesRes, Msg_head.GetType), Custom.MSG_HEADER2)
            ByteStart = Marshal.SizeOf(Msg_head)
            ' The upper bound is Length - ByteStart, so the array holds one more element than the
            ' bytes copied. For a 100-byte message with a 20-byte header it has 81 elements, and
            ' the final element is 0. ByteResNew then becomes a second reference to this same
            ' array.
            Dim BytesVB(BytesRes.Length - ByteStart) As Byte
            Array.Copy(BytesRes, ByteStart, BytesVB, 0, BytesRes.Length - ByteStart)
            Dim ByteResNew(BytesVB.Length) As Byte
            ByteResNew = BytesVB
            Dim i As Integer
            ' The Exit For limits decoding to the first record. When NoOfRecords is 0, ONline
            ' keeps its initial New value, and the token is read from that.
            For i = 0 To Msg_head.NoOfRecords - 1
                ONline = CType(Functions.MyFunc.BuildStru(ByteResNew, ONline.GetType), Custom.EODResponse)
                Exit For
            Next
            Dim Token As Integer
            Token = CType(ONline.Token, Integer)

            ' Only the first message per token is used. A repeat for the same token leaves the
            ' method before the status line and the chart fill.
            If Not g_EODDetail1.ContainsKey(CStr(Token)) Then g_EODDetail1.Add(CStr(Token), BytesRes) Else Exit Sub
            frmMDI.WriteSys("EOD Chart Data Complete", False, False)
            FillHistoricalChart(Token, "N"c, BytesRes)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Decodes head-office call messages in two layouts. Web data is a MSG_HEADER2 followed by
    ''' NoOfRecords HOCallsResponceWEB records. TCP data is one HOCallsResponceTCP starting at byte
    ''' 0, with no header check. The return value is the size of the TCP structure for both senders.
    ''' An early Exit Function on Nothing or invalid web data returns 0.
    ''' </summary>
    Public Function Handel_5PCalls(ByVal BytesRes() As Byte, ByVal DataSend As DataSender) As Int32
        Dim OnlineMsg As New Custom.HOCallsResponceWEB
        Dim Onlinemsgtcp As New Custom.HOCallsResponceTCP
        Try
            If DataSend = DataSender.Web Then
                If BytesRes Is Nothing Then Exit Function
                If Not CheckValidStruct(BytesRes) Then Exit Function
                Dim Msg_head As New Custom.MSG_HEADER2
                Msg_head = CType(Functions.MyFunc.BuildStru(BytesRes, Msg_head.GetType), Custom.MSG_HEADER2)
                Dim ByteStart As Integer = System.Runtime.InteropServices.Marshal.SizeOf(Msg_head)
                Dim BytesVB(BytesRes.Length - ByteStart) As Byte
                Dim SumKnowBy As Integer
                Array.Copy(BytesRes, ByteStart, BytesVB, 0, BytesRes.Length - ByteStart)
                Dim ByteResNew(BytesVB.Length) As Byte
                ByteResNew = BytesVB
                Dim i As Integer
                For i = 0 To Msg_head.NoOfRecords - 1
                    OnlineMsg = CType(Functions.MyFunc.BuildStru(ByteResNew, OnlineMsg.GetType), Custom.HOCallsResponceWEB)
                    SumKnowBy += System.Runtime.InteropServices.Marshal.SizeOf(OnlineMsg)
                    ' After each record, SumKnowBy grows by the record size and the remainder of
                    ' BytesVB is copied from that offset. The next BuildStru therefore always
                    ' reads from index 0. For example, with 300-byte records, the second pass
                    ' copies BytesVB from offset 300.
                    ReDim ByteResNew(BytesVB.Length - SumKnowBy)
                    Array.Copy(BytesVB, SumKnowBy, ByteResNew, 0, BytesVB.Length - SumKnowBy)
                    ' A byte value of "Y" in IsPopUp becomes the popup flag. ExchType is a single
                    ' byte turned into a character with Chr.
                    frmMDI.HOcallsUpdate(Chr(OnlineMsg.ExchType), OnlineMsg.MsgDT, OnlineMsg.CallMsg, IIf(Chr(OnlineMsg.IsPopUp) = "Y", True, False))
                Next


            Else


                ' The TCP layout is decoded straight from the whole buffer. The update is skipped
                ' when CallMsg is Nothing.
                Onlinemsgtcp = CType(Functions.MyFunc.BuildStru(BytesRes, Onlinemsgtcp.GetType), Custom.HOCallsResponceTCP)
                If Onlinemsgtcp.CallMsg IsNot Nothing Then
                    frmMDI.HOcallsUpdate(Chr(Onlinemsgtcp.ExchType), Onlinemsgtcp.MsgDT, Onlinemsgtcp.CallMsg, Chr(Onlinemsgtcp.IsPopUp) = "Y")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Marshal.SizeOf(Onlinemsgtcp)


    End Function
    ''' <summary>
    ''' Reads the payload after a MSG_HEADER (a different header type from MSG_HEADER2) as UTF-8 XML
    ''' into a DataSet. Only the first table is used. Tables named HOCALLS and POPMSG both update
    ''' head-office calls from the same columns, and any other table name is ignored.
    ''' </summary>
    Public Sub Handel_AllNewsInXML(ByVal BytesRes() As Byte)
        Try
            If BytesRes Is Nothing Then Exit Sub
            Dim msgHead As New Custom.MSG_HEADER
            Dim bytesXML((BytesRes.Length - System.Runtime.InteropServices.Marshal.SizeOf(msgHead) - 1)) As Byte
            ' The last byte lies inside the copied XML range, so a trailing NUL becomes ">" in the
            ' text that is parsed.
            If BytesRes(BytesRes.GetUpperBound(0)) = 0 Then
                BytesRes(BytesRes.GetUpperBound(0)) = Asc(">")
            End If
            Array.Copy(BytesRes, System.Runtime.InteropServices.Marshal.SizeOf(msgHead), bytesXML, 0, bytesXML.Length)
            Dim utf8 As UTF8Encoding = New UTF8Encoding()
            Dim myDataSet As DataSet = New DataSet()
            Dim sXML As String = utf8.GetString(bytesXML)
            ' A payload that is empty or only whitespace ends here, before ReadXml.
            If sXML.Trim = "" Then Exit Sub
            Dim myXmlTextReader As New System.Xml.XmlTextReader(New System.IO.StringReader(sXML))
            ' DTD content is ignored and no resolver is set, so ReadXml fetches no external
            ' resources while parsing.
            myXmlTextReader.DtdProcessing = System.Xml.DtdProcessing.Ignore
            myXmlTextReader.XmlResolver = Nothing
            Dim myXmlReader As System.Xml.XmlReader = myXmlTextReader
            myDataSet.ReadXml(myXmlReader)
            If Not myDataSet Is Nothing AndAlso myDataSet.Tables.Count > 0 AndAlso myDataSet.Tables(0).Rows.Count > 0 Then
                Dim sKey As String = myDataSet.Tables(0).TableName
                Dim row As DataRow
                For i As Integer = 0 To myDataSet.Tables(0).Rows.Count - 1
                    row = myDataSet.Tables(0).Rows(i)

                    If sKey = "HOCALLS" Then
                        ' NEWSDATE is parsed with the invariant culture. A value that cannot be
                        ' parsed throws, which stops the remaining rows and is logged by the
                        ' Catch.
                        frmMDI.HOcallsUpdate(row("EXCHTYPE"), Date.Parse(row("NEWSDATE"), CultureInfo.InvariantCulture), row("TITLE"), row("POPUP") = "Y")
                    ElseIf sKey = "POPMSG" Then
                        frmMDI.HOcallsUpdate(row("EXCHTYPE"), Date.Parse(row("NEWSDATE"), CultureInfo.InvariantCulture), row("TITLE"), row("POPUP") = "Y")
                    End If
                    row = Nothing
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Decodes a client-connect notice and sends its ClientCode to both the client mapping and the
    ''' manager mapping. It returns the structure size even when decoding throws.
    ''' </summary>
    Private Function Handel_TradeLineClient(ByVal BytesRes() As Byte) As Int32
        Dim ResTlcc As New Custom.TradelineClientConnect
        Try
            ResTlcc = CType(Functions.MyFunc.BuildStru(BytesRes, ResTlcc.GetType), Custom.TradelineClientConnect)
            frmMDI.UpdateClientMapping(ResTlcc.ClientCode)
            frmMDI.ChangeManagerMapping(ResTlcc.ClientCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return System.Runtime.InteropServices.Marshal.SizeOf(ResTlcc)
    End Function


    ''' <summary>
    ''' When a message is longer than one BrokerOrderConfirmation, the bytes after it are handled as
    ''' another message with Web as the source. For 500 bytes and a 300-byte structure, 200 bytes
    ''' are copied from offset 300.
    ''' </summary>
    Private Sub GetExchConfirmationFormBytes(ByVal Bytes() As Byte, ByVal ORes As Custom.BrokerOrderConfirmation)

        Try
            Dim size As Long = Marshal.SizeOf(ORes)
            If Bytes.Length > size Then
                Dim BytesResNew(Bytes.Length - size - 1) As Byte
                Array.Copy(Bytes, size, BytesResNew, 0, Bytes.Length - size)
                ProcessBytesRes(BytesResNew, ByteResSource.Web)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles an RMS reply to a place, modify or cancel request. The message code chooses the view
    ''' label and the after-hours status text. An unrecognised code leaves the label empty and the
    ''' text as "AH Placed". Status 0 marks the order as prepared for the exchange, status 1 as
    ''' accepted after hours, and any value other than 0, 1 or 2 as rejected. Status 2 has its own
    ''' path for MCX and NCDEX only.
    ''' </summary>
    Public Function Handel_OrderPlaceRMSComm(ByVal BytesRes() As Byte, ByVal iOrderType As OrderType, ByVal p_Source As ByteResSource) As Int32

        Dim BrokerConfirmationR As New Custom.BrokerOrderConfirmationLatest
        Dim sAHStatus As String = ""
        Dim sOrderViewToUpdate As String = ""
        Dim sAHStatusMess As String = "AH Placed"
        Try
            BrokerConfirmationR = CType(Functions.MyFunc.BuildStru(BytesRes, BrokerConfirmationR.GetType), Custom.BrokerOrderConfirmationLatest)
            If BrokerConfirmationR.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceRMSLatest Then
                sOrderViewToUpdate = "Place"
                sAHStatusMess = OrdStatusAHPlaced
            ElseIf BrokerConfirmationR.MsgHeader.MsgCd = Custom.MessageCodes.OrderModifyRMSLatest Then
                sOrderViewToUpdate = "Modify"
                sAHStatusMess = OrdStatusAHModified
            ElseIf BrokerConfirmationR.MsgHeader.MsgCd = Custom.MessageCodes.OrderCancelRMSLatest Then
                sOrderViewToUpdate = "Cancel"
                sAHStatusMess = OrdStatusAHCancelled
            End If


            ' The filter matches the order that is still in the OrdStatusSent25p state for this
            ' local id, client and exchange. Only the first match is used. When nothing matches,
            ' all row updates are skipped, but the steps from ShowMessage1_comm onward still run.
            sAHStatus = "LocalOrderID='" & BrokerConfirmationR.LocalOrderID.ToString & "' AND ClientCode='" & BrokerConfirmationR.ClientCode & "'"
            sAHStatus &= " AND Exch='" & Chr(BrokerConfirmationR.Exch) & "'"
            sAHStatus &= " AND (Status='" & OrdStatusSent25p & "')"
            Dim drJNOrders() As DataRow = GetDataRow(g_DSOrderHistory, sAHStatus, "")
            If drJNOrders.GetUpperBound(0) >= 0 Then
                drJNOrders(0).BeginEdit()
                drJNOrders(0).Item("BrokerOrderId") = BrokerConfirmationR.BrokerOrderID
                drJNOrders(0).Item("BrokerOrderTime") = Functions.MyFunc.SecondsFrom1980ToDt(BrokerConfirmationR.Time)
                If BrokerConfirmationR.Status = 0 Then
                    drJNOrders(0).Item("Status") = OrdStatusPrepforExch
                    drJNOrders(0).EndEdit()
                    ' The shared dataset is locked for AcceptChanges, matching the locking used
                    ' everywhere else in this method.
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' Applies only to client users, and at most one flag is set per reply because
                    ' of the ElseIf chain. A BSE derivative order enables AllowedBseFO. An MCX or
                    ' NCDEX order with OrderFor "I" enables g_IsIntraCommRegistor. A day-validity
                    ' (OrderValidity 1) cash order enables g_IsVTDAllowed.
                    If GlobalParam.UserRole = Module1.UserRole.Client Then
                        '  If Not Commodity Allowed for that Client then Allow it 
                        ' For Bse
                        If Chr(BrokerConfirmationR.Exch) = "B" And Chr(BrokerConfirmationR.ExchType) = "D" And Not AllowedBseFO Then
                            AllowedBseFO = True
                            ' Treat IntraCOmmm TRUE
                        ElseIf (Chr(BrokerConfirmationR.Exch) = "M" And Chr(BrokerConfirmationR.ExchType) = "D" Or Chr(BrokerConfirmationR.Exch) = "N" And Chr(BrokerConfirmationR.ExchType) = "X") And g_IsIntraCommRegistor = False And drJNOrders(0).Item("OrderFor") = "I" Then ' for IntraComm TRUE
                            g_IsIntraCommRegistor = True

                        ElseIf drJNOrders(0).Item("OrderValidity") = 1 AndAlso Chr(BrokerConfirmationR.ExchType) = "C" Then
                            g_IsVTDAllowed = True
                        End If
                    End If

                    CreateOrderDetail(sOrderViewToUpdate, drJNOrders(0), OrdStatusPrepforExch, GetDate(), ConfirmationType.RMSConfirmation)
                ElseIf BrokerConfirmationR.Status = 1 Then ' Order Accepted by Exch.
                    ' ExchOrderID is filled only when iOrderType is 0. Status takes the text
                    ' chosen from the message code, and the detail entry below records the same
                    ' text.
                    If iOrderType = 0 Then drJNOrders(0).Item("ExchOrderID") = BrokerConfirmationR.BrokerOrderID
                    drJNOrders(0).Item("Status") = sAHStatusMess
                    drJNOrders(0).Item("AfterHours") = "Y"

                    drJNOrders(0).EndEdit()
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' DoEvents processes pending window messages, so other UI handlers can run
                    ' before the detail entry is created.
                    Application.DoEvents()
                    CreateOrderDetail(sOrderViewToUpdate, drJNOrders(0), sAHStatusMess, GetDate(), ConfirmationType.RMSConfirmation)

                ElseIf BrokerConfirmationR.Status = 2 Then

                    ' And binds tighter than Or in VB, so this reads as (M and D) or (N and X).
                    ' Status 2 from any other exchange changes nothing in the row and falls
                    ' through to ShowMessage1_comm.
                    If (Chr(BrokerConfirmationR.Exch) = "M" And Chr(BrokerConfirmationR.ExchType) = "D" Or Chr(BrokerConfirmationR.Exch) = "N" And Chr(BrokerConfirmationR.ExchType) = "X") Then

                        Dim sOrderAction As String = ""
                        Dim sScripNAme As String = ""
                        Dim sQty As String
                        Dim sOrderType As String = ""
                        Dim sTriggerRate As String = ""

                        Try
                            sOrderAction = IIf(drJNOrders(0).Item("BuySell") = "B", "BUY", "SELL")
                            sScripNAme = drJNOrders(0).Item("ScripName").ToString.Trim
                            sQty = drJNOrders(0).Item("QTY")
                            If drJNOrders(0).Item("AtMarket") = "Y" Then
                                sOrderType = "Market"
                            ElseIf Chr(BrokerConfirmationR.ExchType) = "U" Then
                                ' ExchType "U" rates are shown with four decimals and others with
                                ' two. A rate of 72.5 becomes "Rs. 72.5000" or "Rs. 72.50".
                                sOrderType = "Rs. " & Format(CDbl(drJNOrders(0).Item("Rate")), "#0.0000")
                            Else
                                sOrderType = "Rs. " & Format(CDbl(drJNOrders(0).Item("Rate")), "#0.00")
                            End If
                            If drJNOrders(0).Item("withSL") = "Y" Then
                                If Chr(BrokerConfirmationR.ExchType) = "U" Then
                                    sTriggerRate = " with SL Rs." & Format(CDbl(drJNOrders(0).Item("SLTriggerRate")), "#0.0000")
                                Else
                                    sTriggerRate = " with SL Rs." & Format(CDbl(drJNOrders(0).Item("SLTriggerRate")), "#0.00")
                                End If
                            End If
                            CreateOrderDetail(sOrderViewToUpdate, drJNOrders(0), OrdStatusPrepforExch, GetDate(), ConfirmationType.RMSConfirmation)
                            ' The trade filter is built from the order row's values while that row
                            ' is still in the table. The row is removed just after this.
                            sAHStatus = "ClientCode='" & Trim(drJNOrders(0).Item("ClientCode")) & "' AND Exch='" & drJNOrders(0).Item("Exch") & "' AND ExchType='" & drJNOrders(0).Item("ExchType") & "' AND ExchangeOrderID='" & drJNOrders(0).Item("ExchOrderId") & "'"
                            SyncLock g_DSOrderHistory
                                For i As Integer = 0 To drJNOrders.GetUpperBound(0)
                                    g_DSOrderHistory.Tables(0).Rows.Remove(drJNOrders(i))
                                Next
                            End SyncLock
                            ' Empties the array so it can be refilled with the matching trade rows
                            ' from g_DSTradesEquity.
                            ReDim drJNOrders(-1)
                            drJNOrders = GetDataRow(g_DSTradesEquity, sAHStatus, "")
                            SyncLock g_DSTradesEquity
                                For i As Integer = 0 To drJNOrders.GetUpperBound(0)
                                    g_DSTradesEquity.Tables(0).Rows.Remove(drJNOrders(i))
                                Next
                            End SyncLock
                            Application.DoEvents()
                        Catch ex As Exception
                            ErrorLog(ex.StackTrace, ex.ToString)
                        End Try

                        ' Order and trade reports for the client are requested again after the
                        ' local rows are removed.
                        WebSerMethod.SendOrderReportRequestForComm(BrokerConfirmationR.ClientCode)
                        WebSerMethod.SendTradeReportReqForComm(BrokerConfirmationR.ClientCode)
                        Dim sExchName As String
                        ' The enclosing condition guarantees that one of these two branches sets
                        ' sExchName.
                        If Chr(BrokerConfirmationR.Exch) = "M" And Chr(BrokerConfirmationR.ExchType) = "D" Then
                            sExchName = "MCX"
                        ElseIf Chr(BrokerConfirmationR.Exch) = "N" And Chr(BrokerConfirmationR.ExchType) = "X" Then
                            sExchName = "NCDEX"
                        End If
                        frmMDI.ConfirmationsMess(BrokerConfirmationR.ClientCode & " Your modify order to " & sOrderAction & " " & sScripNAme & " " & sQty & " at " & sOrderType & sTriggerRate & " is accepted. " & BrokerConfirmationR.Msg.ToString() & sExchName & " Order ID:" & BrokerConfirmationR.ExchOrderID, False)


                        frmMDI.Write2MsgBoard(BrokerConfirmationR.ClientCode & " Your modify order to " & sOrderAction & " " & sScripNAme & " " & sQty & " at " & sOrderType & sTriggerRate & " is accepted. " & BrokerConfirmationR.Msg & sExchName & " Order ID:" & BrokerConfirmationR.ExchOrderID, BrokerConfirmationR.ClientCode)
                        ' Leaving here returns 0 and skips ShowMessage1_comm, trailing-byte
                        ' handling and the confirmation requests below.
                        Exit Function

                    End If

                Else
                    ' For place replies, the status and trimmed reason are set directly. Modify
                    ' and cancel rejections go to OrderRejectedby5P with the untrimmed message.
                    If BrokerConfirmationR.MsgHeader.MsgCd = Custom.MessageCodes.OrderPlaceRMSLatest Then
                        drJNOrders(0).Item("Status") = OrdStatusRejBy5p
                        drJNOrders(0).Item("Reason") = BrokerConfirmationR.Msg.Trim()
                    Else
                        OrderRejectedby5P(drJNOrders(0), BrokerConfirmationR.Msg)
                    End If
                    drJNOrders(0).EndEdit()
                    SyncLock g_DSOrderHistory
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderViewToUpdate, drJNOrders(0), OrdStatusRejBy5p, GetDate(), ConfirmationType.RMSConfirmation)
                End If
            End If
            ShowMessage1_comm(BrokerConfirmationR, p_Source, 0)
            ' Bytes after the structure are handled only when the reply status is 0.
            If BytesRes.Length > System.Runtime.InteropServices.Marshal.SizeOf(BrokerConfirmationR) AndAlso BrokerConfirmationR.Status = 0 Then
                GetCommExchConfirmationFormBytes(BytesRes, BrokerConfirmationR)
            End If

            ' Exchange confirmation is looked up only for accepted placements, not for
            ' modifications or cancellations.
            If BrokerConfirmationR.Status = 0 And iOrderType = OrderType.Place Then Search_ExchConfirmation(BrokerConfirmationR.BrokerOrderID)
            Application.DoEvents()

            ' The work item gets the state string "BrokerOrderID|Exch|ExchType", for example
            ' "12345|N|C". It is not queued when iClientType is 15.
            If BrokerConfirmationR.Status = 0 And Not iClientType = 15 Then ThreadPool.QueueUserWorkItem(AddressOf RequestForConfirmation, BrokerConfirmationR.BrokerOrderID & "|" & Chr(BrokerConfirmationR.Exch) & "|" & Chr(BrokerConfirmationR.ExchType))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Returns the structure size, even after a logged exception, so the caller can step past
        ' this record.
        Return System.Runtime.InteropServices.Marshal.SizeOf(BrokerConfirmationR)
    End Function


#End Region
End Class

' Sends trading, report, chart, index and confirmation requests to web services and handles their
' asynchronous completion events. Each sender refreshes the last-access timestamps, adds the auth
' cookie to the proxy's cookie container and then starts an Async call. The matching Completed
' handler, wired by its Handles clause, reads e.Result as bytes, decompresses them when flagged,
' and hands them to Receiver or frmMDI. Order paths mark local order IDs failed through
' FailedToSendOrder and post messages. Report paths set global response flags and close the wait
' sign, either in the sender when the request fails to start or in the handler once it runs.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Management
Imports AppUserRights
Imports System.Data.OleDb

Partial Module WebSerMethod

    ''' <summary>
    ''' Handles the reply to a commission order entry. A null or empty result is ignored, and
    ''' non-empty bytes go to ProcessBytesRes tagged as coming from the web. Reading e.Result throws
    ''' TargetInvocationException when the call failed. In that case the user state is split on "|",
    ''' with the local order ID at index 2 marked failed and the client code at index 1 used for the
    ''' message board.
    ''' </summary>
    Private Sub WebRefTTAdv_OrderEntryRequestForCommWithReplyCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.OrderEntryRequestForCommWithReplyCompletedEventArgs) Handles WebRefTTAdv.OrderEntryRequestForCommWithReplyCompleted
        Try
            Dim by() As Byte = e.Result
            If Not by Is Nothing AndAlso by.Length > 0 Then
                Receiver.ProcessBytesRes(by, TCPReceiver.ByteResSource.Web)
            End If
        Catch ex1 As Reflection.TargetInvocationException
            FailedToSendOrder(Split(e.UserState, "|")(2))
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(e.UserState, "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
        Catch ex As Exception
            FailedToSendOrder(Split(e.UserState, "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(e.UserState, "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the equity path sends anything. A True result means the async call was started, not
    ''' that the order was accepted; the outcome arrives in the
    ''' SMOOrderEntryRequestWithReplyCompleted handler. On any failure, or when bForEquity is False,
    ''' all three local order IDs (normal, SL and limit) are marked failed and False is returned.
    ''' </summary>
    Public Function SendSMOrderOnWeb(ByVal Bytes() As Byte, ByVal sClientCode As String, ByVal bProCli As Boolean, _
                        ByVal iLocalOrderIDNormal As Integer, ByVal iLocalOrderIDSL As Integer, ByVal iLocalOrderIDLimit As Integer, ByVal bForEquity As Boolean) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' The cookie is registered for the service.asmx URI with the domain from settings, so
            ' the proxy sends the auth token on this request.
            Dim uri As Uri = New Uri(m_WebServiceURL & "service.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            cook.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(uri, cook)

            If bForEquity = True Then
                ' The "Order|client|id|" text given to GetRandomNum is what the completed handler
                ' splits on "|" to recover the client code and the normal order ID.
                WebRefTTAdv.SMOOrderEntryRequestWithReplyAsync(sClientCode, iLocalOrderIDNormal, Bytes, InteractiveLocalIP, bProCli, TCPReceiver.ReportRqFor.Equity, GetRandomNum("Order|" & sClientCode & "|" & iLocalOrderIDNormal & "|"))
            Else
                FailedToSendOrder(iLocalOrderIDNormal)
                FailedToSendOrder(iLocalOrderIDSL)
                FailedToSendOrder(iLocalOrderIDLimit)
                Return False
            End If
            Return True

        Catch ex As WebException
            FailedToSendOrder(iLocalOrderIDNormal)
            FailedToSendOrder(iLocalOrderIDSL)
            FailedToSendOrder(iLocalOrderIDLimit)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        Catch ex As Exception
            FailedToSendOrder(iLocalOrderIDNormal)
            FailedToSendOrder(iLocalOrderIDSL)
            FailedToSendOrder(iLocalOrderIDLimit)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hands a non-empty SMO order reply to Handel_OrderPlaceRMSSMO as a Place response. On failure
    ''' only the order ID found at index 2 of the user state is marked failed; the SL and limit IDs
    ''' are not in the token and are left untouched here.
    ''' </summary>
    Private Sub WebRefTTAdv_SMOOrderEntryRequestWithReplyCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.SMOOrderEntryRequestWithReplyCompletedEventArgs) Handles WebRefTTAdv.SMOOrderEntryRequestWithReplyCompleted
        Try
            Dim by() As Byte = e.Result
            If Not by Is Nothing AndAlso by.Length > 0 Then
                Receiver.Handel_OrderPlaceRMSSMO(by, OrderType.Place, TCPReceiver.ByteResSource.Web)
            End If
        Catch ex1 As Reflection.TargetInvocationException
            FailedToSendOrder(Split(e.UserState, "|")(2))
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(e.UserState, "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")

        Catch ex As Exception
            FailedToSendOrder(Split(e.UserState, "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(e.UserState, "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order")
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function OTCValidation(ByVal p_Byte() As Byte) As String


    End Function


    'this function is used for send the request  for getting HO calls.
    Public Sub SendHOCallReq(ByVal dtFromDt As Date)

        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim uri As Uri = New Uri(m_WebServiceURL & "service.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            cook.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(uri, cook)
            Dim bIsFromWeb As Boolean = False
            WebRefTTAdv.HOCallRequestNew1Async(dtFromDt, bIsFromWeb, GetRandomNum("HOCall"))

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' A null result ends the handler silently. Otherwise the bytes are decompressed only when the
    ''' service sets bIsCompress, and are then passed to Handel_5PCalls with the web as their
    ''' source.
    ''' </summary>
    Private Sub WebRefTTAdv_HOCallRequestNew1Completed(ByVal sender As Object, _
         ByVal e As TradeStationMain.JalriMex.HOCallRequestNew1CompletedEventArgs) _
         Handles WebRefTTAdv.HOCallRequestNew1Completed

        Try
            Dim by() As Byte = e.Result

            If by Is Nothing Then Exit Sub

            If e.bIsCompress = True Then
                by = Decompress(by)
            End If

            Receiver.Handel_5PCalls(by, DataSender.Web)

        Catch ex1 As Reflection.TargetInvocationException
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Posts the client's OS and framework details asynchronously. Unlike the other senders it does
    ''' not update the last-access timestamps, and any exception is only logged.
    ''' </summary>
    Public Sub SendSystemDetails(ByVal p_ClientCode As String, ByVal p_OSName As String, ByVal p_OSType As String, ByVal p_FrameworkVersio As String)
        Try
            Dim uri As Uri = New Uri(m_WebServiceURL + "service.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            cook.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(uri, cook)
            WebRefTTAdv.SaveUserSystemInfoAsync(p_ClientCode, p_OSName, p_OSType, p_FrameworkVersio)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other calls, this one is synchronous: it returns the service's string for the
    ''' given DLL names. If an exception is caught, the function reaches its end without a Return
    ''' and gives back Nothing.
    ''' </summary>
    Public Function CheckTradeLineDll(ByVal sDLLNames As String) As String

        Try
            Dim uri As Uri = New Uri(m_WebServiceURL + "service.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            cook.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(uri, cook)
            dtLastWebAcc = GetDate()
            ' Copies dtLastWebAcc so both timestamps hold the same instant, instead of calling
            ' GetDate twice.
            g_dtLastAccessOfZalbevan = dtLastWebAcc
            Return WebRefTTAdv.CheckDLLsVersionForManager(sDLLNames)
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

#Region "Reports"

    ''' <summary>
    ''' Requests all clients' order book from Equity.asmx through the reports proxy; no cookie
    ''' domain is set here. When the request starts, the completed handler clears the wait state.
    ''' Only when starting it throws does the Finally block set g_EQReportResponce and close the
    ''' order-book wait sign (argument True) itself.
    ''' </summary>
    Public Sub GetAllClientOrderRequest(ByVal sManagerCode As String)
        Dim isAnyErrorOccure As Boolean = False
        Try
            dtLastWebAcc = GetDate()
            Dim uri As Uri = New Uri(m_WebServiceURL & "Equity.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(uri, cook)
            webRefReports.OrdersBookForManagerAsync(sManagerCode, stLogin.ConnectionType, GetRandomNum("OrdersAll"))
        Catch ex As WebException
            isAnyErrorOccure = True
            WebDownMess(ex.Message)

            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If isAnyErrorOccure = True Then
                g_EQReportResponce = True
                CloseWaitSignForOdinBooks(True)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' isAnyErrorOccure is set to True on every path, including a successful download, so the
    ''' Finally block always sets g_EQReportResponce and always calls
    ''' CloseWaitSignForOdinBooks(True) once processing returns or fails.
    ''' </summary>
    Private Sub webRefReports_OrdersBookForManagerCompleted(ByVal sender As Object, ByVal e As RealReports.OrdersBookForManagerCompletedEventArgs) Handles webRefReports.OrdersBookForManagerCompleted
        Dim isAnyErrorOccure As Boolean = False
        Try

            Dim by() As Byte = e.Result
            If Not by Is Nothing Then
                frmMDI.WriteSys("Equity orders detail download complete and is being processed, please wait...")
                ' The status message is written before processing because Handel_OrderReportRes
                ' runs synchronously on this handler's thread.
                Receiver.Handel_OrderReportRes(by, TCPReceiver.ReportRqFor.Equity)
                isAnyErrorOccure = True
            Else
                isAnyErrorOccure = True
                frmMDI.WriteSys("Equity orders detail download complete - No order found")
            End If
        Catch ex1 As Reflection.TargetInvocationException
            isAnyErrorOccure = True
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_EQReportResponce = True
            If isAnyErrorOccure = True Then
                CloseWaitSignForOdinBooks(True)
            End If
        End Try
    End Sub

    Public Sub GetAllClientOrderRequestComm(ByVal sManagerCode As String)
        Dim isAnyErrorOccure As Boolean = False
        Try
            dtLastWebAcc = GetDate()

        Catch ex As WebException
            isAnyErrorOccure = True
            WebDownMess(ex.Message)

            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If isAnyErrorOccure = True Then
                g_CommReportRequest = True
                CloseWaitSignForOdinBooks(True)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors the order-book request for the trade book, using the "TradesAll" token. If starting
    ''' the request fails, it sets g_EQTradeResponce and closes the wait sign with False, the
    ''' argument used for trade books.
    ''' </summary>
    Public Sub GetAllClinetTradeRequest(ByVal sManagerCode As String)
        Dim isAnyErrorOccure As Boolean = False
        Try
            dtLastWebAcc = GetDate()
            Dim uri As Uri = New Uri(m_WebServiceURL & "Equity.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(uri, cook)
            webRefReports.TradeBookOfAllClientAsync(sManagerCode, stLogin.ConnectionType, GetRandomNum("TradesAll"))
        Catch ex As WebException
            isAnyErrorOccure = True
            WebDownMess(ex.Message)

            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If isAnyErrorOccure = True Then
                g_EQTradeResponce = True
                CloseWaitSignForOdinBooks(False)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Processes the trade-book bytes when present. A null result counts as an error, so the wait
    ''' sign is closed, yet the "Download Complete" message is still written. g_EQTradeResponce is
    ''' set on every path, but CloseWaitSignForOdinBooks(False) runs only after a null result or an
    ''' exception.
    ''' </summary>
    Private Sub webRefReports_TradeBookOfAllClientCompleted(ByVal sender As Object, ByVal e As RealReports.TradeBookOfAllClientCompletedEventArgs) Handles webRefReports.TradeBookOfAllClientCompleted
        Dim by() As Byte
        Dim isAnyErrorOccure As Boolean = False
        Try
            by = e.Result
            If Not by Is Nothing Then
                Receiver.Handel_TradesResportRes(by, TCPReceiver.ReportRqFor.Equity)
            Else
                isAnyErrorOccure = True
            End If
            frmMDI.WriteSys("TradeEquity Download Complete")
        Catch ex1 As Reflection.TargetInvocationException
            isAnyErrorOccure = True
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_EQTradeResponce = True
            If isAnyErrorOccure = True Then
                CloseWaitSignForOdinBooks(False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Requests three-day chart data for one scrip without a user-state token. If starting the call
    ''' fails, the market-watch wait sign is removed here, because no completion event will come to
    ''' remove it.
    ''' </summary>
    Public Sub GetLastThreeDayChar(ByVal p_Scripcode As Integer, ByVal Exch As String, ByVal ExchType As String)
        Try
            Dim uri As Uri = New Uri(m_WebServiceURL & "Equity.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(uri, cook)
            webRefReports.GetLastThreeDayChartNewAsync(p_Scripcode, Exch, ExchType, stLogin.ConnectionType, False)
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch()
        End Try
    End Sub
    ''' <summary>
    ''' On success the possibly compressed bytes go to CreateLastThreeDayChart, and the wait sign is
    ''' not removed in this handler. A null result or an exception writes or logs a message and
    ''' removes the market-watch wait sign.
    ''' </summary>
    Private Sub webRefReports_GetLastThreeDayChartNewCompleted(ByVal sender As Object, ByVal e As RealReports.GetLastThreeDayChartNewCompletedEventArgs) Handles webRefReports.GetLastThreeDayChartNewCompleted
        Try

            Dim by() As Byte = e.Result

            If Not by Is Nothing Then
                If e.bIsCompress = True Then
                    by = Decompress(by)
                End If
                frmMDI.CreateLastThreeDayChart(by)

            Else
                frmMDI.WriteSys("Three day chart data not available.")
                RemoveWaitSineFromMarketWatch()
            End If

        Catch ex1 As Reflection.TargetInvocationException
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
            RemoveWaitSineFromMarketWatch()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch()
        End Try
    End Sub
    Public Sub GetAllClinetTradeRequestComm(ByVal sManagerCode As String)
        Dim isAnyErrorOccure As Boolean = False
        Try
            dtLastWebAcc = GetDate()

        Catch ex As WebException
            isAnyErrorOccure = True
            WebDownMess(ex.Message)

            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            isAnyErrorOccure = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If isAnyErrorOccure = True Then
                g_CommTradeRequest = True
                CloseWaitSignForOdinBooks(False)
            End If
        End Try
    End Sub

#End Region

#Region "Broadcast"

    ''' <summary>
    ''' Starts the async request for current index values; the result is parsed in
    ''' GetIndiceValueCompleted.
    ''' </summary>
    Public Sub GetIndiceValue()

        Try
            Dim uri As Uri = New Uri(m_WebServiceURL + "service.asmx")
            Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            cook.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(uri, cook)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.GetIndiceValueAsync()

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Parses a header followed by fixed-size NSEIndices records and shows each index the user has
    ''' broadcast rights for. Record k starts at SizeOf(header) + k × SizeOf(NSEIndices). For
    ''' example, with a 20-byte header and 60-byte records, the third record (k = 2) is copied from
    ''' offset 140.
    ''' </summary>
    Private Sub WebRefTTAdv_GetIndiceValueCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.GetIndiceValueCompletedEventArgs) Handles WebRefTTAdv.GetIndiceValueCompleted
        Dim li_Index As Integer
        Dim lHead As New Custom.MSG_HEADER2
        Dim li_Size As Integer
        Dim by() As Byte
        Dim c_Seg As Char
        Dim c_SubSegment As Char
        Dim IndicesSize As Integer
        Dim objShowBcast As ShowBcast
        Dim BytesOffSet As Integer
        Dim ObjNSEIndices As New TradeStationMain.MCastTransmit.Indices_Trans.NSEIndices

        Try
            IndicesSize = Marshal.SizeOf(ObjNSEIndices)
            ' VB array bounds are inclusive, so Temp holds IndicesSize + 1 bytes. Only the first
            ' IndicesSize bytes are filled from each record.
            Dim Temp(IndicesSize) As Byte
            by = e.Result
            If Not by Is Nothing Then
                ' Malformed input is dropped before any structure is built from it.
                If Not CheckValidStruct(by) Then Exit Sub
                objShowBcast = New ShowBcast
                lHead = Functions.MyFunc.BuildStru(by, lHead.GetType)

                li_Size = Marshal.SizeOf(lHead)

                ' The loop runs from 0 to NoOfRecords inclusive, so it reads NoOfRecords + 1
                ' records from the buffer.
                For li_Index = 0 To lHead.NoOfRecords
                    System.Array.Copy(by, li_Size + BytesOffSet, Temp, 0, IndicesSize)
                    ObjNSEIndices = Functions.MyFunc.BuildStru(Temp, ObjNSEIndices.GetType)
                    BytesOffSet += Marshal.SizeOf(ObjNSEIndices)

                    ' The segment and sub-segment pair is chosen from IndexID ranges: up to 7
                    ' gives N/C, exactly 8 gives B/C, 9 to 16 gives M/D, and 17 or more gives N/X.
                    ' For example, IndexID 12 fails the first two tests, passes < 17, and maps to
                    ' M/D.
                    If ObjNSEIndices.IndexID <= 7 Then
                        c_Seg = "N"c
                        c_SubSegment = "C"c

                    ElseIf ObjNSEIndices.IndexID = 8 Then
                        c_Seg = "B"c
                        c_SubSegment = "C"c
                    ElseIf ObjNSEIndices.IndexID < 17 Then
                        c_Seg = "M"c
                        c_SubSegment = "D"c
                    Else
                        c_Seg = "N"c
                        c_SubSegment = "X"c
                    End If
                    ' An index is displayed only when RightsForBCast allows its segment pair.
                    ' Records without rights are still consumed so the offset stays aligned.
                    If RightsForBCast(c_Seg, c_SubSegment) = True Then
                        objShowBcast.ShowIndices(ObjNSEIndices, c_Seg, c_SubSegment)
                    End If
                Next
            End If
        Catch ex1 As Reflection.TargetInvocationException
            ErrorLog(ex1.StackTrace, ex1.ToString)
            WebDownMess(ex1.Message)
        Catch ex2 As Exception
            ErrorLog(ex2.StackTrace, ex2.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Asks the service for an exchange confirmation of one order, but only while that order is
    ''' still at the prepared-for-exchange status. The request count passed on is incremented, so a
    ''' repeat carrying the new count stops once it reaches 5.
    ''' </summary>
    Public Sub SendRequestForConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
        Dim lrowOrder() As DataRow

        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            ' A count of 5 or more ends the retries. For example, a call with count 4 sends a
            ' request carrying 5, and a call with count 5 exits here.
            If p_iRequestCount >= 5 Then Exit Sub

            If p_iRequestCount = 0 Then
                ' Both branches block the calling thread for two seconds before the order history
                ' is checked.
                Threading.Thread.Sleep(2000)
            Else
                Threading.Thread.Sleep(2000)
            End If

            ' The filter matches on broker order ID, exchange and exchange type, with each value
            ' quoted as text for the DataTable expression.
            Dim strFilterOrder As String = "BrokerOrderId='" & p_lBrokerOrderID & "' AND Exch='" & p_Exch & "' AND ExchType='" & p_ExchType & "'"
            lrowOrder = GetDataRow(g_DSOrderHistory, strFilterOrder, "")
            ' GetUpperBound(0) is -1 when no row matches, so an unknown order sends nothing.
            If lrowOrder.GetUpperBound(0) >= 0 Then
                ' Only the first matching row is checked. An order that has already moved past
                ' this status is not queried again.
                If lrowOrder(0).Item("Status") = OrdStatusPrepforExch Then
                    Dim uri As Uri = New Uri(m_WebServiceURL & "service.asmx")
                    Dim cook As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                    cook.Domain = My.Settings.CookieDomain
                    WebRefTTAdv.CookieContainer.Add(uri, cook)

                    WebRefTTAdv.GetExchConfirmationNewAsync(p_lBrokerOrderID, p_Exch, p_ExchType, p_iRequestCount + 1, GetRandomNum("ExchConfirmation"))
                End If
            End If

        Catch ex1 As WebException
            WebDownMess(ex1.Message)
            ErrorLog(ex1.StackTrace, ex1.ToString)
        Catch ex2 As Exception
            ErrorLog(ex2.StackTrace, ex2.ToString)
        End Try

    End Sub

#End Region

End Module

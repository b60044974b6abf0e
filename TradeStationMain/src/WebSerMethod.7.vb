' Sends trading requests to two SOAP web service proxies and handles their replies: spread order
' placement, spread order book downloads for a client or a manager, polling for exchange
' confirmation of spread orders, an index refresh, a subscription lookup, and the completion
' events for equity order, trade and holding reports. Each request attaches the login auth token
' as a cookie and stamps the last web access time. It then either calls the proxy directly or
' starts an Async call, whose matching Completed handler parses the reply into a DataSet or byte
' array and passes it to Receiver. Report handlers set the shared g_EQReportResponce or
' g_EQTradeResponce flag and close the report wait sign. A DES helper turns a string into Base64
' ciphertext.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports TradeStationMain.JalriMex
Imports TradeStationMain.RealReports
Imports Custom.GlobalDefinations
Imports Custom
Imports System.Threading

Partial Module WebSerMethod

    ''' <summary>
    ''' Encrypt any string 
    ''' </summary>
    Public Function Encryption(ByVal value As String) As String
        ' In VB a Nothing string compares equal to "", so both Nothing and empty input skip
        ' encryption and return String.Empty.
        If value <> "" Then
            Dim objcsp As New DESCryptoServiceProvider
            Dim mstream As New MemoryStream
            ' Text written through this stream is DES-encrypted with the module-level KEY_64 and
            ' IV_64 and collected in mstream.
            Dim cstream As New CryptoStream(mstream, objcsp.CreateEncryptor(KEY_64, IV_64), CryptoStreamMode.Write)
            Dim writer As New StreamWriter(cstream)
            writer.Write(value)
            writer.Flush()
            ' FlushFinalBlock writes the padded last block; without it the tail of the plaintext
            ' would be missing from mstream.
            cstream.FlushFinalBlock()
            mstream.Flush()
            ' GetBuffer returns the whole internal buffer, which can be longer than the data, so
            ' only the first Length bytes are Base64-encoded.
            Return Convert.ToBase64String(mstream.GetBuffer(), 0, Convert.ToInt32(mstream.Length))
        Else
            Return String.Empty
        End If
    End Function
#Region "HTTP requests"
    ''' <summary>
    ''' Fetches the client's subscription details in a blocking call and returns the server's
    ''' string. If an exception is caught, the function reaches End Function without a Return and so
    ''' yields Nothing; callers must handle that.
    ''' </summary>
    Public Function GetTradeWizSubScriptionDetails(ByVal OrderRequesterCode As String, ByVal VendorId As String) As String
        Try
            Dim clientUri As New Uri(m_WebServiceURL + "service.asmx")
            ' The auth token from the web login goes in as a cookie scoped to the configured
            ' domain, so the service can tie the call to the session.
            Dim newCookie As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            newCookie.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(clientUri, newCookie)
            ' Both access timestamps are refreshed before the call, so they record the attempt
            ' even if the call then fails.
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Return WebRefTTAdv.GetClientSubscriptiondetails(g_OrderRequestCode, CInt(VendorId))
        Catch Wex As WebException
            WebDownMess(Wex.Message)
            ErrorLog(Wex.StackTrace, Wex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " Send spread order "
    ''' <summary>
    ''' Queues a spread order and returns True as soon as the async call is started, not when the
    ''' order is accepted. The real result arrives in WebRefTTAdv_PlaceOrderNewSpreadCompleted.
    ''' </summary>
    Public Function SendSpreadOrderOnWeb(ByVal Bytes As Byte(), ByVal sClientCode As String, ByVal bProCli As Boolean, ByVal iLocalOrderID As Integer) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            cookieSoapservicesTTADV(sClientCode)
            ' The user state "Spread|client|localID" is split on "|" by the completion handler:
            ' index 1 gives the client code and index 2 the local order id. For example,
            ' "Spread|AB12|7" yields "AB12" and "7".
            WebRefTTAdv.PlaceOrderNewSpreadAsync(sClientCode, iLocalOrderID, Bytes, bProCli, CShort(GlobalParam.iClientType), OrderInputBy.Web, "", "Spread|" & sClientCode & "|" & iLocalOrderID)

            Return True
        Catch WebEx As WebException
            ' Only failures in setting up or starting the call reach here; the local order is
            ' marked failed and the user is told on both the message board and the confirmation
            ' display.
            FailedToSendOrder(iLocalOrderID)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(WebEx.Message)
            ErrorLog(WebEx.StackTrace, WebEx.ToString)
            Return False
        Catch ex As Exception
            FailedToSendOrder(iLocalOrderID)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when the spread order call ends and dispatches on the name of the first table in the
    ''' returned XML.
    ''' </summary>
    Private Sub WebRefTTAdv_PlaceOrderNewSpreadCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.PlaceOrderNewSpreadCompletedEventArgs) Handles WebRefTTAdv.PlaceOrderNewSpreadCompleted
        Dim sRes As String
        Dim ds As New DataSet
        Try
            ' Reading e.Result on a failed async call throws TargetInvocationException, which
            ' sends control to the first Catch.
            sRes = e.Result.OuterXml
            Dim XMLReader = New XmlTextReader(New StringReader(sRes))
            ds.ReadXml(XMLReader)

            ' An empty reply, one with no tables or no rows, is ignored silently.
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                ' "GError" carries a general error (client code, error number, message); "RMSRes"
                ' carries a message shown in a box; any other table is taken as an order response
                ' row.
                If ds.Tables(0).TableName = "GError" Then
                    Receiver.GeneralError(CStr(ds.Tables(0).Rows(0)("ClientCode")), CType(ds.Tables(0).Rows(0)("ErrNo"), Custom.ErrorCodes), CStr(ds.Tables(0).Rows(0)("Msg")))

                ElseIf ds.Tables(0).TableName = "RMSRes" Then
                    MsgBox(ds.Tables(0).Rows(0)("Message"))
                Else
                    With ds.Tables(0).Rows(0)
                        ' Every listed column must be present and convertible, for example
                        ' OrderType and Exch to single characters and Time to an unsigned integer.
                        ' Otherwise the conversion throws and the order is reported as failed.
                        Receiver.Handel_OrderPlaceRMSSpread(CStr(.Item("ClientCode")), CChar(.Item("OrderType")), CChar(.Item("Exch")), CChar(.Item("ExchType")), CInt(.Item("Status")), _
                                                      CStr(.Item("UniqueOrderID")), CLng(.Item("BrokerOrderID")), CLng(.Item("ExchOrderID")), CStr(.Item("RMSMessage")), CStr(.Item("Message")), CUInt(.Item("Time")), TcpReceiver.ByteResSource.Web)
                    End With
                End If
            End If
        Catch ex As Reflection.TargetInvocationException
            ' Recovers the local order id and client code from the user state set by
            ' SendSpreadOrderOnWeb, so the correct local order is marked failed.
            FailedToSendOrder(Split(CStr(e.UserState), "|")(2))
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(CStr(e.UserState), "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
        Catch ex As Exception
            FailedToSendOrder(Split(CStr(e.UserState), "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(CStr(e.UserState), "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region " Receiving spread order book "
    ''' <summary>
    ''' Starts an async download of the client's spread order book. The result is handled in
    ''' webRefReports_SpreadOrderBookCompleted.
    ''' </summary>
    Public Sub SendSpreadOrderBookRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer)
        Dim bError As Boolean = False
        Try
            dtLastWebAcc = GetDate()

            cookieSoapservicesTTADV(sClientCode)
            ' The exchange start and end times passed in are not sent; the request carries only
            ' the client code, connection type and a random number.
            webRefReports.SpreadOrderBookAsync(sClientCode, GlobalParam.stLogin.ConnectionType, GetRandomNum("Order"))

        Catch WebEx As WebException
            bError = True
            WebDownMess(WebEx.Message)
            ErrorLog(WebEx.StackTrace, WebEx.ToString)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The wait sign is closed here only when the request could not be started; otherwise
            ' the Completed handler closes it.
            If bError Then
                g_EQReportResponce = True
                CloseWaitSignForOdinBooks(True, False)
            End If
        End Try
    End Sub



    ''' <summary>
    ''' Hands a received spread order book to Receiver, or reports that no order was found.
    ''' </summary>
    Private Sub webRefReports_SpreadOrderBookCompleted(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.SpreadOrderBookCompletedEventArgs) Handles webRefReports.SpreadOrderBookCompleted

        Dim bError As Boolean = False
        Try
            Dim bytes As Byte() = e.Result
            If bytes IsNot Nothing Then
                frmMDI.WriteSys("Spread orders detail download complete and is being processed, please wait...", False, False)

                Receiver.Handel_OrderReportRes(bytes, TcpReceiver.ReportRqFor.Spread)
                ' bError is set on this success path too, so the Finally block closes the wait
                ' sign after the bytes have been handed to Receiver.
                bError = True
            Else
                bError = True
                frmMDI.WriteSys("Spread orders detail download complete - No order found", False, False)
            End If
        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The report response flag is raised on every path, including failure, so code waiting
            ' on it is not left waiting.
            g_EQReportResponce = True

            If bError Then
                CloseWaitSignForOdinBooks(True, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as SendSpreadOrderBookRequest but for all clients of a manager code.
    ''' </summary>
    Public Sub SendSpreadOrderBookRequestForManager(ByVal sManagerCode As String)
        Dim bError As Boolean = False
        Try

            dtLastWebAcc = GetDate()

            Dim clientUri As New Uri(m_WebServiceURL + "Equity.asmx")
            ' Here the cookie is added for the Equity.asmx address on the reports proxy, with no
            ' Domain set, unlike the service.asmx calls.
            Dim newCookie As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(clientUri, newCookie)
            webRefReports.SpreadOrderBookForManagerAsync(sManagerCode, GlobalParam.stLogin.ConnectionType)

        Catch WebEx As WebException
            bError = True
            WebDownMess(WebEx.Message)
            ErrorLog(WebEx.StackTrace, WebEx.ToString)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bError Then
                g_EQReportResponce = True
                CloseWaitSignForOdinBooks(True, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Manager version of the spread order book handler; it processes the bytes exactly as the
    ''' per-client handler does.
    ''' </summary>
    Private Sub webRefReports_SpreadOrderBookForManagerCompleted(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.SpreadOrderBookForManagerCompletedEventArgs) Handles webRefReports.SpreadOrderBookForManagerCompleted

        Dim bError As Boolean = False
        Try
            Dim bytes As Byte() = e.Result
            If bytes IsNot Nothing Then
                frmMDI.WriteSys("Spread orders detail download complete and is being processed, please wait...", False, False)

                Receiver.Handel_OrderReportRes(bytes, TcpReceiver.ReportRqFor.Spread)
                bError = True
            Else
                bError = True
                frmMDI.WriteSys("Spread orders detail download complete - No order found", False, False)
            End If
        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_EQReportResponce = True

            If bError Then
                CloseWaitSignForOdinBooks(True, False)
            End If
        End Try
    End Sub

#End Region



    ''' <summary>
    ''' Polls the service for exchange confirmation of a spread order, waiting 2 seconds before each
    ''' poll.
    ''' </summary>
    Public Sub SendRequestForSpreadConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_iRequestCount As Short)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' A request count of 5 or more ends the polling chain.
            If p_iRequestCount >= 5 Then Exit Sub
            If p_iRequestCount = 0 Then
                ' Thread.Sleep blocks the calling thread, which may be the thread that raised the
                ' Completed event, for the full 2 seconds.
                Thread.Sleep(2000)
            Else
                Thread.Sleep(2000)
            End If

            ' The filter quotes every value as text, so BrokerOrderId 123, Exch "N" and ExchType
            ' "C" give: BrokerOrderId='123' AND Exch='N' AND ExchType='C'.
            Dim sFilterString As String = "BrokerOrderId='" & p_lBrokerOrderID & "' " & "AND Exch='" & p_Exch & "' " & "AND ExchType='" & p_ExchType & "'"
            Dim arrDr() As DataRow = GetDataRow(g_DSSpreadOrderHistory, sFilterString, "")
            ' A poll is sent only if the order exists in the spread history and still has the
            ' prepared-for-exchange status. Once another reply changes that status, the chain
            ' stops by itself.
            If arrDr.GetUpperBound(0) >= 0 AndAlso arrDr(0)("Status") = OrdStatusPrepforExch Then
                Dim clientUri As New Uri(m_WebServiceURL + "service.asmx")
                Dim newCookie As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                newCookie.Domain = My.Settings.CookieDomain
                WebRefTTAdv.CookieContainer.Add(clientUri, newCookie)
                ' The count sent is one more than the count received, so a first call with 0 asks
                ' the service with 1.
                WebRefTTAdv.GetExchConfirmationSpreadAsync(p_lBrokerOrderID, p_Exch, p_ExchType, CType((p_iRequestCount + 1), Short), GetRandomNum("ExchConfirmation"))
            End If

        Catch WebEx As WebException
            WebDownMess(WebEx.Message)
            ErrorLog(WebEx.StackTrace, WebEx.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles a confirmation poll reply. Replies of 2 to 9 bytes are a retry notice; longer
    ''' replies are real responses.
    ''' </summary>
    Private Sub WebRefTTAdv_GetExchConfirmationSpreadCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.GetExchConfirmationSpreadCompletedEventArgs) Handles WebRefTTAdv.GetExchConfirmationSpreadCompleted
        Try
            Dim bytes As Byte() = e.Result
            ' Null or single-byte replies are ignored, and no further poll is sent.
            If bytes IsNot Nothing AndAlso bytes.Length > 1 Then
                If bytes.Length <= 9 Then
                    Dim udtExch As New Custom.GetExchConfirmation
                    ' The short reply is rebuilt into a GetExchConfirmation structure, whose order
                    ' id, exchange codes and count drive the next poll.
                    udtExch = CType(Functions.MyFunc.BuildStru(bytes, udtExch.GetType), GetExchConfirmation)
                    ' This calls SendRequestForSpreadConfirmation again, which forms the retry
                    ' loop together with that method's limit of 5.
                    SendRequestForSpreadConfirmation(udtExch.BrokerOrderID, Chr(udtExch.Exch), Chr(udtExch.ExchType), udtExch.iRequestCount)
                Else
                    Receiver.ProcessBytesRes(bytes, TcpReceiver.ByteResSource.Web)
                End If
            End If

        Catch ex As Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the changed index list in a blocking call and writes it into the index master.
    ''' </summary>
    Public Sub GetChangedIndices()
        Dim sRes As String
        Dim ds As New DataSet
        Try
            Dim clientUri As New Uri(m_WebServiceURL + "service.asmx")
            Dim newCookie As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            newCookie.Domain = My.Settings.CookieDomain
            dtLastWebAcc = GetDate()

            WebRefTTAdv.CookieContainer.Add(clientUri, newCookie)
            sRes = WebRefTTAdv.GetIndices().OuterXml
            Dim XMLReader = New XmlTextReader(New StringReader(sRes))
            ds.ReadXml(XMLReader)

            ' The index master is written only when the first table has at least one row; an empty
            ' reply leaves the existing data unchanged.
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then _
                MyXMLHandler.WriteInIndexMaster(ds)

        Catch WebEx As WebException
            WebDownMess(WebEx.Message)
            ErrorLog(WebEx.StackTrace, WebEx.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes any non-empty byte reply from the order placement call to the common byte response
    ''' handler.
    ''' </summary>
    Private Sub WebRefTTAdv_PlaceOrdersV1Completed(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.PlaceOrdersV1CompletedEventArgs) Handles WebRefTTAdv.PlaceOrdersV1Completed
        Try
            Dim bytes As Byte() = e.Result
            If Not bytes Is Nothing AndAlso bytes.Length > 0 Then
                Receiver.ProcessBytesRes(bytes, TcpReceiver.ByteResSource.Web)
            End If
        Catch ex As Reflection.TargetInvocationException
            ' Assumes the same "tag|client|localID" user state as the spread order, with the local
            ' id at index 2 and the client code at index 1.
            FailedToSendOrder(Split(CStr(e.UserState), "|")(2))
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(CStr(e.UserState), "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
        Catch ex As Exception
            FailedToSendOrder(Split(CStr(e.UserState), "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", Split(CStr(e.UserState), "|")(1))
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region " EQ order "


    ''' <summary>
    ''' Processes the downloaded combined equity and commodity order book as an Equity order report.
    ''' </summary>
    Private Sub webRefReports_OrdersBookCombinedEqCommCompleted(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.OrdersBookCombinedEqCommCompletedEventArgs) Handles webRefReports.OrdersBookCombinedEqCommCompleted
        Dim bError As Boolean = False
        Dim bytes As Byte()
        Try
            bytes = e.Result
            If bytes IsNot Nothing Then
                frmMDI.WriteSys("Orders detail download complete and is being processed, please wait...", False, False)
                Receiver.Handel_OrderReportRes(bytes, TcpReceiver.ReportRqFor.Equity)
                ' As in the spread handlers, success also sets bError, so the wait sign is closed
                ' once the bytes are handed over.
                bError = True
            Else
                bError = True
                frmMDI.WriteSys("Orders detail download complete - No order found", False, False)
            End If
        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_EQReportResponce = True

            If bError Then
                CloseWaitSignForOdinBooks(True, False)
            End If
        End Try
    End Sub


#End Region

#Region " TradesBookCombinedEqComm completed"


    ''' <summary>
    ''' Handles the byte-array trade book reply for the combined equity and commodity segments.
    ''' </summary>
    Private Sub webRefReports_TradesBookCombinedEqCommCompleted(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.TradesBookCombinedEqCommCompletedEventArgs) Handles webRefReports.TradesBookCombinedEqCommCompleted
        Dim bytes As Byte()
        Dim bError As Boolean = False

        Try
            bytes = e.Result
            If bytes IsNot Nothing Then
                ' On success bError stays False, so the wait sign is left for the trade processing
                ' to close.
                Receiver.Handel_TradesResportRes(bytes, TcpReceiver.ReportRqFor.Equity)
                frmMDI.WriteSys("TradeEquity download complete and is being processed, please wait...", False, False)
            Else
                bError = True
                frmMDI.WriteSys("TradeEquity download complete. No trade found", False, False)

            End If
        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Trade handlers raise g_EQTradeResponce and pass False as the first argument to
            ' CloseWaitSignForOdinBooks, where the order handlers pass True.
            g_EQTradeResponce = True

            If bError Then
                CloseWaitSignForOdinBooks(False, False)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Handles the XML version of the trade book reply, parsing it into a DataSet before handing it
    ''' over.
    ''' </summary>
    Private Sub webRefReports_TradesBookCombinedEqCommV1Completed(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.TradesBookCombinedEqCommV1CompletedEventArgs) Handles webRefReports.TradesBookCombinedEqCommV1Completed
        Dim sRes As String
        Dim bError As Boolean = False
        Try
            Dim ds As New DataSet

            If e.Result Is Nothing Then
                bError = True
                frmMDI.WriteSys("TradeEquity download complete. No trade found", False, False)
                ' Exit Sub inside Try still runs Finally, so the trade flag is raised and the wait
                ' sign closed.
                Exit Sub
            End If
            sRes = e.Result.OuterXml

            Dim XMLReader = New XmlTextReader(New StringReader(sRes))
            ds.ReadXml(XMLReader)

            ' ds is created with New above, so this test is always true and even an empty parsed
            ' result is passed to Receiver.
            If ds IsNot Nothing Then
                Receiver.Handel_TradesResportResV1(ds, TcpReceiver.ReportRqFor.Equity)
                frmMDI.WriteSys("TradeEquity download complete and is being processed, please wait...", False, False)

            Else
                bError = True
                frmMDI.WriteSys("TradeEquity download complete. No trade found", False, False)
            End If
        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_EQTradeResponce = True


            If bError Then
                CloseWaitSignForOdinBooks(False, False)

            End If
        End Try
    End Sub
#End Region


#Region "Holdings"
    ''' <summary>
    ''' Handles the holding report reply: it clears the held table on a null result, or passes a
    ''' valid holding DataSet to the equity, commodity and non-POA holding handlers in turn.
    ''' </summary>
    Private Sub webRefReports_HoldingV1Completed(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.HoldingV1CompletedEventArgs) Handles webRefReports.HoldingV1Completed

        Dim sRes As String
        Dim bError As Boolean = False
        Try
            Dim ds As New DataSet
            If e.Result Is Nothing Then
                ' A null reply clears the first table of the shared holding DataSet, so the screen
                ' shows no stale holdings.
                g_DSHolding.Tables(0).Clear()
                bError = True
            Else
                sRes = e.Result.OuterXml
                Dim XMLReader = New XmlTextReader(New StringReader(sRes))
                ds.ReadXml(XMLReader)
            End If

            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                ' The reply is accepted only if its first table is named "Holding" and has rows.
                ' Or evaluates both sides, which is harmless here because Tables(0) is known to
                ' exist.
                If ds.Tables(0).TableName <> "Holding" Or ds.Tables(0).Rows.Count = 0 Then
                    bError = True
                    frmMDI.WriteSys("No holding for this ID", False, False)
                Else
                    frmMDI.WriteSys("Holding detail download complete.", False, False)
                    Receiver.Handel_HoldingResponseWeb(ds)
                    Receiver.Handel_CommHoldingResponseWeb(ds)
                    Receiver.Handel_NonPOAHoldingResponseWeb(ds)
                    ' bError is also set after a successful hand-off, so the holding wait sign is
                    ' always closed when the report form exists.
                    bError = True
                End If
            Else
                bError = True
            End If

        Catch ex As Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The wait sign is closed through the report form's property, and only when that form
            ' has been created.
            If bError AndAlso fReports IsNot Nothing Then
                fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
            End If
        End Try
    End Sub
#End Region
End Module

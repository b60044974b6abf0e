' Sends mutual fund order, order-book, holding and NAV requests to the MFWeb.Service proxy and
' turns the compressed DataSet replies into order-book rows and user messages. Place, modify and
' cancel share one path: UpdateOrderBook records the request before the web call, the call goes to
' one of two proxy methods depending on whether the exchange code starts with "N", and
' RMSConfirmation decodes the reply, updates the row again and may start a background thread. That
' thread polls the exchange confirmation with GetExchConfirmationAsync, and
' WebRefMF_GetExchConfirmationCompleted1 either polls again or applies the final status. All
' methods share the single WebRefMF proxy and its cookie container, and most of them report
' failures through ErrorLog and MyMess.OrderConfirmation.
Imports Mutual_Fund.DSCompression
Imports Mutual_Fund.MFWeb
Module WebSerMethod

    ''' <summary>
    ''' Shared by every method in the module; WithEvents is what lets the Handles clause on
    ''' WebRefMF_GetExchConfirmationCompleted1 receive the proxy's GetExchConfirmationCompleted
    ''' event.
    ''' </summary>
    Public WithEvents WebRefMF As New MFWeb.Service
    Dim m_lRnd As New Random()
    ''' <summary>
    ''' Set to GetDate() by InitWeb and at the start of the trade, order, place, modify and cancel
    ''' calls.
    ''' </summary>
    Dim dtLastWebAcc As Date
    ''' <summary>
    ''' Set to GetDate() only by the place, modify and cancel order calls.
    ''' </summary>
    Dim g_dtLastAccessOfZalbevan As Date
    Dim CertBytes As Byte()
    ''' <summary>
    ''' Records the access time and gives the proxy a fresh CookieContainer, so cookies the server
    ''' sets are kept and sent back on later calls. Calling it again drops any cookies already held.
    ''' </summary>
    Public Sub InitWeb()

        dtLastWebAcc = GetDate()
        WebRefMF.CookieContainer = New System.Net.CookieContainer()


    End Sub

    ''' <summary>
    ''' Creates the proxy if it is Nothing and then reinitialises it through InitWeb; any exception
    ''' is only logged.
    ''' </summary>
    Private Sub WebConnection()
        Try
            If WebRefMF Is Nothing Then
                WebRefMF = New MFWeb.Service()
            End If
            InitWeb()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    Public Sub SendTradeRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer, ByVal Obj As Object)
        Dim blnWebCallFailed As Boolean = False
        Try
            dtLastWebAcc = GetDate()
        Catch ex1 As System.Net.WebException
            blnWebCallFailed = True
            WebDownMess()
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            blnWebCallFailed = True
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the client's order book, decompresses it and passes the rows with a positive
    ''' broker order id to fReports.OrderReport. A Nothing reply shows a message to the user
    ''' instead.
    ''' </summary>
    Public Sub SendOrderRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer, ByVal Obj As Object)
        Dim blnWebCallFailed As Boolean = False
        Try
            dtLastWebAcc = GetDate()

            Dim bytes As Byte()
            Dim g_DSOrder As New DataSet()
            Dim sSortOrder As String = ""

            ' The service returns the order book as compressed bytes, or Nothing when it has no
            ' data to give.
            bytes = WebRefMF.GetOrderBook(sClientCode)

            If Not bytes Is Nothing Then
                Dim dr As DataRow()
                g_DSOrder = DataSetCodec.DecompressDataSet(bytes, bytes.Length)

                ' Used as the row filter for GetDataRow, so only rows that already carry a broker
                ' order id reach the report.
                sSortOrder = sSortOrder & " brokerorderid > 0 "
                dr = GetDataRow(g_DSOrder, sSortOrder)

                If Not dr Is Nothing Then
                    ' An empty or Nothing result leaves the report untouched and shows no message.
                    If dr.Length > 0 Then fReports.OrderReport(dr)
                End If
            Else
                MyMess.OrderConfirmation("Application not able to get the order details.", sClientCode)
            End If
        Catch ex1 As System.Net.WebException
            blnWebCallFailed = True
            WebDownMess()
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            blnWebCallFailed = True
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Only failed web calls close the wait sign here, passing True and False to
            ' modWindows.CloseWaitSignForOdinBooks.
            If blnWebCallFailed = True Then
                modWindows.CloseWaitSignForOdinBooks(True, False)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as SendOrderRequest, but for the holding report. An empty filter passes every
    ''' row to fReports.HoldingReport. Unlike the order-book call, a WebException shows no
    ''' connection dialog; the Finally block shows a holding-details message instead.
    ''' </summary>
    Public Sub MFHoldingRequestWeb(ByVal sClientCode As String)

        Dim blnWebCallFailed As Boolean = False
        Dim bytes As Byte()
        Dim g_DSOrder As New DataSet()
        Try
            bytes = WebRefMF.GetHoldingReport(sClientCode)

            If Not bytes Is Nothing Then
                Dim dr As DataRow()
                g_DSOrder = DataSetCodec.DecompressDataSet(bytes, bytes.Length)
                ' An empty filter string is passed, so no rows are dropped before the report.
                dr = GetDataRow(g_DSOrder, "")

                If Not dr Is Nothing Then
                    If dr.Length > 0 Then fReports.HoldingReport(dr)
                End If
            Else
                MyMess.OrderConfirmation("Application not able to get the order details.", sClientCode)
            End If
        Catch ex1 As System.Net.WebException
            blnWebCallFailed = True
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            blnWebCallFailed = True
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Runs after either catch, so the user sees this message once for any failure, network
            ' or otherwise.
            If blnWebCallFailed = True Then
                MyMess.OrderConfirmation("Application not able to get the holding details.", sClientCode)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Places a new order. The local order book gets a row before the call is sent, the proxy's
    ''' _New placement method is called, and the reply is turned into a status message by
    ''' RMSConfirmation. Returns True whenever the call and the reply handling finish without an
    ''' exception, including when the order is rejected. Returns False after any exception, once the
    ''' failure message and the connection dialog have been shown.
    ''' </summary>
    Public Function PlaceOrderMFonWeb(ByVal sClientCode As String, _
                                        ByVal sOrdRequesterCode As String, _
                                        ByVal sExchange As String, _
                                        ByVal iShemeCode As Integer, _
                                        ByVal sSymbol As String, _
                                        ByVal sBuy_Sell As String, _
                                        ByVal Pur_Type As String, _
                                        ByVal lUnits As Decimal, _
                                    ByVal dNAV As Double, _
                                    ByVal dAmount As Double, _
                                    ByVal Folio_Number As String, _
                                    ByVal PlaceModify As Short, _
                                    ByVal OldUnit As Double, _
                                    ByVal OldPurAmount As Double, _
                                            ByVal sOldOrderDate As Date) As Boolean

        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim bytes As Byte()
            Dim DSMF As New DataSet()
            Dim sOrderStatus As String

            Dim sOldOrderDateTmp, sOldOrderTime As String
            ' The day-month-name-year string and the 24-hour time string are only used by the
            ' non-"N" branch; the "N" branch sends the date as ticks instead.
            sOldOrderDateTmp = Format(sOldOrderDate, "dd MMM yyyy")
            sOldOrderTime = Format(sOldOrderDate, "HH:mm:ss")

            ' The order goes into the order book with status "Send to evrera" before the web
            ' call, so it shows there even if the call then fails.
            UpdateOrderBook(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, _
                         sSymbol, sBuy_Sell, Pur_Type, lUnits, dNAV, dAmount, Folio_Number, PlaceModify, OldUnit, OldPurAmount, sOldOrderDate, 0, 0, "Send to evrera", 0)

            ' Buy requests show the amount and sell requests show the units. For example, a sell
            ' of 10.5 units of symbol abc reads "... to SELL ABC units 10.5 is sending to evrera".
            MyMess.OrderConfirmation(sClientCode.Trim().ToUpper() & " your place order request to " & IIf(sBuy_Sell = "B", "BUY", "SELL") & " " & sSymbol.Trim().ToUpper() & " " & _
                                     IIf(sBuy_Sell = "B", "at Rs.", "units ") & IIf(sBuy_Sell = "B", dAmount, lUnits) & " is sending to evrera", sClientCode)

            ' Only the first character of the exchange code picks the proxy method. An empty
            ' exchange string makes Substring throw, which lands in the general catch.
            If sExchange.Substring(0, 1) = "N" Then
                ' The amount and unit arguments are paired with Nothing for their "old"
                ' counterparts, and the order id 0 marks a fresh placement. "P" is the request
                ' type that the confirmation handler later maps back to PlaceModify 0.
                bytes = WebRefMF.PlaceOrderNSE_MF_New(sClientCode, sOrdRequesterCode, _
                    sExchange, _
                    iShemeCode, _
                    sSymbol, _
                    sBuy_Sell, _
                    Pur_Type, _
                    dAmount, _
                    Nothing, _
                    lUnits, _
                    Nothing, _
                    Folio_Number, _
                    0, _
                    sOldOrderDate.Ticks, _
                    "P", _
                    dNAV, _
                    4)
            Else
                ' Same request as the "N" branch, except that the old order date goes as separate
                ' formatted date and time strings rather than ticks.
                bytes = WebRefMF.PlaceOrder_New(sClientCode, sOrdRequesterCode, _
                    sExchange, _
                    iShemeCode, _
                    sSymbol, _
                    sBuy_Sell, _
                    Pur_Type, _
                    dAmount, _
                    Nothing, _
                    lUnits, _
                    Nothing, _
                    Folio_Number, _
                    0, _
                    sOldOrderDateTmp, _
                    sOldOrderTime, _
                    "P", _
                    dNAV, _
                    4)
            End If


            ' A Nothing reply skips RMSConfirmation and tells the user to refresh the order book,
            ' because the outcome is unknown.
            If Not bytes Is Nothing Then
                sOrderStatus = RMSConfirmation(bytes, sClientCode, sBuy_Sell, sSymbol, dAmount, lUnits, 0, sExchange.Substring(0, 1), _
                                            "place", sOrdRequesterCode, iShemeCode, Pur_Type, dNAV, PlaceModify)
            Else
                sOrderStatus = sClientCode.Trim().ToUpper() & " your place order request may not be sent successfuly, Kindly refresh the Mutual Fund order book to get the status "
            End If
            MyMess.OrderConfirmation(sOrderStatus, sClientCode)
            ' True means the request went out and the reply was handled, not that the order was
            ' accepted.
            Return True

        Catch ex1 As System.Net.WebException
            ' WebException and other exceptions get the same handling: the reason is shown to the
            ' client, then the connection dialog appears, then the error is logged.
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex1.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

        ' Reached only through one of the catch blocks.
        Return False

    End Function

    ''' <summary>
    ''' Modifies an existing order through the same record, send, confirm and report path as
    ''' PlaceOrderMFonWeb. It passes the old units, old amount and old exchange order id so both the
    ''' local row and the server request refer to the original order. The request type is "M", which
    ''' the confirmation handler maps to PlaceModify 1.
    ''' </summary>
    Public Function ModifyOrderMFonWeb(ByVal sClientCode As String, _
                                      ByVal sOrdRequesterCode As String, _
                                      ByVal sExchange As String, _
                                      ByVal iShemeCode As Integer, _
                                      ByVal sSymbol As String, _
                                      ByVal sBuy_Sell As String, _
                                      ByVal Pur_Type As String, _
                                      ByVal lUnits As Decimal, _
                                      ByVal dOldUnits As Decimal, _
                                      ByVal lOldExchOrderID As Long, _
                                      ByVal dNAV As Double, _
                                      ByVal dAmount As Double, _
                                      ByVal OldOrderAmount As Decimal, _
                                      ByVal Folio_Number As String, _
                                      ByVal PlaceModify As Short, _
                                      ByVal sOldOrderDate As Date, _
                                      ByVal ExchOrderTime As Long) As Boolean

        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim bytes As Byte()
            Dim DSMF As New DataSet()
            Dim sOrderStatus As String

            Dim sOldOrderDateTmp, sOldOrderTime As String
            sOldOrderDateTmp = Format(sOldOrderDate, "dd MMM yyyy")
            sOldOrderTime = Format(sOldOrderDate, "HH:mm:ss")

            ' Passing lOldExchOrderID lets UpdateOrderBook update the existing row through
            ' ModifiedRecord instead of adding one, unless the caller passes PlaceModify 0.
            UpdateOrderBook(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, _
                              sSymbol, sBuy_Sell, Pur_Type, lUnits, dNAV, dAmount, Folio_Number, PlaceModify, dOldUnits, _
                              OldOrderAmount, sOldOrderDate, lOldExchOrderID, 0, "Send to evrera", 0)

            MyMess.OrderConfirmation(sClientCode.Trim().ToUpper() & " your modify order request to " & IIf(sBuy_Sell = "B", "BUY", "SELL") & " " & sSymbol.Trim().ToUpper() & " " & _
                                     IIf(sBuy_Sell = "B", "at Rs.", "units ") & IIf(sBuy_Sell = "B", dAmount, lUnits) & " is sending to evrera", sClientCode)


            ' Uses the older PlaceOrderNSE_MF and PlaceOrder proxy methods rather than the _New
            ' ones. The "N" branch gets ExchOrderTime, while the other branch gets the formatted
            ' date and time strings.
            If sExchange.Substring(0, 1) = "N" Then
                bytes = WebRefMF.PlaceOrderNSE_MF(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuy_Sell, Pur_Type, _
                                                  dAmount, OldOrderAmount, lUnits, dOldUnits, Folio_Number, lOldExchOrderID, _
                                                  ExchOrderTime, "M", dNAV)
            Else
                bytes = WebRefMF.PlaceOrder(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuy_Sell, _
                                        Pur_Type, dAmount, OldOrderAmount, lUnits, dOldUnits, Folio_Number, lOldExchOrderID, _
                                        sOldOrderDateTmp, sOldOrderTime, "M", dNAV)
            End If


            ' The old exchange order id is handed to RMSConfirmation so that its second order-book
            ' update targets the same row.
            If Not bytes Is Nothing Then
                sOrderStatus = RMSConfirmation(bytes, sClientCode, sBuy_Sell, sSymbol, dAmount, lUnits, lOldExchOrderID, sExchange.Substring(0, 1), "modify", _
                                            sOrdRequesterCode, iShemeCode, Pur_Type, dNAV, PlaceModify)
            Else
                sOrderStatus = sClientCode.Trim().ToUpper() & " your place order request may not be sent successfuly, Kindly refresh the Mutual Fund order book to get the status of the order placed"
            End If
            MyMess.OrderConfirmation(sOrderStatus, sClientCode)
            Return True

        Catch ex1 As System.Net.WebException
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex1.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Cancels an existing order through the same two proxy methods as ModifyOrderMFonWeb, with
    ''' request type "C", which the confirmation handler maps to PlaceModify 2. Return values and
    ''' failure handling match the place and modify calls.
    ''' </summary>
    Public Function CancelOrderMFonWeb(ByVal sClientCode As String, _
                                      ByVal sOrdRequesterCode As String, _
                                      ByVal sExchange As String, _
                                      ByVal iShemeCode As Integer, _
                                      ByVal sSymbol As String, _
                                      ByVal sBuy_Sell As String, _
                                      ByVal Pur_Type As String, _
                                      ByVal lUnits As Decimal, _
                                      ByVal dOldUnits As Decimal, _
                                      ByVal lOldExchOrderID As Long, _
                                      ByVal dNAV As Double, _
                                      ByVal dAmount As Double, _
                                      ByVal OldAmount As Decimal, _
                                      ByVal Folio_Number As String, _
                                      ByVal PlaceModify As Short, _
                                      ByVal sOldOrderDate As Date, _
                                      ByVal ExchOrderTime As Long) As Boolean

        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim bytes As Byte()
            Dim DSMF As New DataSet()
            Dim sOrderStatus As String

            Dim sOldOrderDateTmp, sOldOrderTime As String
            sOldOrderDateTmp = Format(sOldOrderDate, "dd MMM yyyy")
            sOldOrderTime = Format(sOldOrderDate, "HH:mm:ss")

            ' Before sending, the row's status is set to "Send to BELDAVEX", while the message
            ' shown to the user names evrera.
            UpdateOrderBook(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, _
                                 sSymbol, sBuy_Sell, Pur_Type, lUnits, dNAV, dAmount, Folio_Number, PlaceModify, dOldUnits, _
                                 OldAmount, sOldOrderDate, lOldExchOrderID, 0, "Send to BELDAVEX", 0)

            MyMess.OrderConfirmation(sClientCode.Trim().ToUpper() & " your cancel order request to " & _
                                            IIf(sBuy_Sell = "B", "BUY", "SELL") & " " & sSymbol.Trim().ToUpper() & " " & _
                                            IIf(sBuy_Sell = "B", "at Rs.", "units ") & _
                                            IIf(sBuy_Sell = "B", dAmount, lUnits) & _
                                            " is sending to evrera", sClientCode)

            ' Old and new amounts and units are both sent, along with the old exchange order id
            ' that identifies the order to cancel.
            If sExchange.Substring(0, 1) = "N" Then
                bytes = WebRefMF.PlaceOrderNSE_MF(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuy_Sell, Pur_Type, _
                                                         dAmount, OldAmount, lUnits, dOldUnits, Folio_Number, lOldExchOrderID, _
                                                          ExchOrderTime, "C", dNAV)
            Else
                bytes = WebRefMF.PlaceOrder(sClientCode, sOrdRequesterCode, sExchange, iShemeCode, sSymbol, sBuy_Sell, _
                                            Pur_Type, dAmount, OldAmount, lUnits, dOldUnits, Folio_Number, lOldExchOrderID, _
                                            sOldOrderDateTmp, sOldOrderTime, "C", dNAV)
            End If


            If Not bytes Is Nothing Then
                sOrderStatus = RMSConfirmation(bytes, sClientCode, sBuy_Sell, sSymbol, dAmount, lUnits, lOldExchOrderID, _
                                             sExchange.Substring(0, 1), "cancel", sOrdRequesterCode, iShemeCode, Pur_Type, dNAV, PlaceModify)
            Else
                sOrderStatus = sClientCode.Trim().ToUpper() & " your place order request may not be sent successfuly, Kindly refresh the Mutual Fund order book to get the status of the order placed"
            End If
            MyMess.OrderConfirmation(sOrderStatus, sClientCode)
            Return True

        Catch ex1 As System.Net.WebException
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex1.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            MyMess.OrderConfirmation("Failed to send. Reason: " & ex.Message, sClientCode)
            WebDownMess()
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Decodes the server's reply to a place, modify or cancel request into a user message and an
    ''' order-book status. Status 0 in the first row means the request was transmitted, and any
    ''' other value means it was rejected with a Reason. Then the order book is updated with the
    ''' broker order id from the reply. If anything throws, the error is logged and whatever part of
    ''' the message had been built is returned, which is an empty string if nothing had been built
    ''' yet.
    ''' </summary>
    Private Function RMSConfirmation(ByVal SendBytes As Byte(), ByVal p_ClientCode As String, _
                                   ByVal p_BuySell As String, ByVal P_Symbol As String, _
                                   ByVal p_Amount As Double, ByVal P_Units As Double, _
                                   ByVal p_OldExchOrderID As Long, ByVal p_Exch As String, _
                                   ByVal OrderType As String, ByVal p_OrderRequesterCode As String, _
                                ByVal p_SchemeCode As Integer, ByVal p_PurType As String, ByVal p_NAV As Double, _
                                ByVal p_PlaceModify As Short) As String
        Dim Status As String
        Dim p_BrokerOrderID As Long
        Dim strMessage As String = ""

        Try
            If Not SendBytes Is Nothing Then
                Dim ds As DataSet = DataSetCodec.DecompressDataSet(SendBytes, SendBytes.Length)

                ' The code reads the first row of the first table without checking that they
                ' exist. A reply without them throws, and the catch below handles it.
                If Not ds.Tables Is Nothing Then

                    ' OrderType ("place", "modify" or "cancel") is inserted into the message. Buy
                    ' requests quote the amount and sell requests quote the units, as in the
                    ' callers' first message.
                    strMessage = p_ClientCode.Trim().ToUpper() & " your " & OrderType & " order request to " & IIf(p_BuySell = "B", "BUY", "SELL") & " " & _
                                                                                    P_Symbol.Trim().ToUpper() & IIf(p_BuySell = "B", " at Rs. " & p_Amount, " units " & P_Units)

                    ' A non-zero Status, for example 1 with a Reason from the server, produces
                    ' "Rejected by evrera". Only 0 counts as transmitted.
                    If ds.Tables(0).Rows(0)("Status") <> 0 Then
                        strMessage &= " " & ds.Tables(0).Rows(0)("Reason")
                        Status = "Rejected by evrera"
                    Else
                        Status = "Xmitted"
                        strMessage &= " has been sent successfully  Kindly refresh the Mutual Fund order book to get the status of the order placed"

                        ' Confirmation polling runs on a background thread so that its sleeps do
                        ' not block the caller. IsBackground keeps the thread from holding the
                        ' process open at exit.
                        Dim thread As New Threading.Thread(AddressOf RequestForConfirmation)
                        thread.IsBackground = True
                        thread.Name = "SendRequestForConfirmation"
                        ' The broker order id and the exchange letter travel as one "id|exch"
                        ' string because a parameterized thread start takes a single object.
                        ' RequestForConfirmation splits it back apart.
                        thread.Start(ds.Tables(0).Rows(0)("BrokerOrderID") & "|" & p_Exch)
                    End If

                    Dim dr As DataRow = ds.Tables(0).Rows(0)
                    ' This call passes the broker order id from the reply, so UpdateOrderBook
                    ' takes its ModifiedRecord branch and attaches that id and the status to the
                    ' row. The folio, old units and old amount are not carried over here.
                    UpdateOrderBook(p_ClientCode, p_OrderRequesterCode, p_Exch, p_SchemeCode, P_Symbol, p_BuySell, p_PurType, P_Units, p_NAV, p_Amount, "", p_PlaceModify, 0, 0, GetDate(), p_OldExchOrderID, dr("BrokerOrderID"), Status, 0)
                    dr = Nothing
                Else
                    strMessage = p_ClientCode.Trim().ToUpper() & " your place order request may not be sent successfuly, Kindly refresh the Mutual Fund order book to get the status of the order placed"
                End If
            Else
                strMessage = p_ClientCode.Trim().ToUpper() & " your place order request may not be sent successfuly, Kindly refresh the Mutual Fund order book to get the status of the order placed"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        ' The callers show this string to the user as is, so after an early exception the message
        ' can be empty.
        Return strMessage
    End Function

    ''' <summary>
    ''' Adds or updates a row in the fReports order book, and does nothing if fReports is Nothing. A
    ''' row is added only when PlaceModify is 0 and there is no broker order id yet, which is the
    ''' state before a new order is sent. Every other case updates the row identified by the
    ''' exchange and broker order ids. Errors, such as a scheme missing from the master data, are
    ''' logged and the update is skipped.
    ''' </summary>
    Private Sub UpdateOrderBook(ByVal sClientCode As String, _
                                ByVal sOrdRequesterCode As String, _
                                ByVal sExchange As String, _
                                ByVal iShemeCode As Integer, _
                                ByVal sSymbol As String, _
                                ByVal sBuy_Sell As String, _
                                ByVal Pur_Type As String, _
                                ByVal lUnits As Decimal, _
                                ByVal dNAV As Double, _
                                ByVal dAmount As Double, _
                                                ByVal Folio_Number As String, _
                                                ByVal PlaceModify As Short, _
                                                ByVal OldUnit As Double, _
                                                ByVal OldPurAmount As Double, _
                                                ByVal sOldOrderDate As Date, _
                                                ByVal ExchOrderID As Long, _
                                                ByVal P_BrokerOrderID As Long, _
                                                ByVal p_Status As String, _
                                                ByVal p_ExchTime As Long)

        Try
            If Not fReports Is Nothing Then

                Dim DrArr() As DataRow
                Dim filter As String
                ' The scheme name comes from g_DSSchemeMaster, matched on the first exchange
                ' letter and the scheme code. For example, exchange "X..." and scheme 123 give
                ' "Exch='X' and Schemecode='123'".
                filter = "Exch='" & sExchange.Substring(0, 1) & "' and Schemecode='" & iShemeCode & "'"
                DrArr = GetDataRow(g_DSSchemeMaster, filter)

                ' And is not short-circuiting in VB, but both operands are plain comparisons, so
                ' evaluating both is harmless.
                If PlaceModify = 0 And P_BrokerOrderID = 0 Then
                    ' DrArr(0) assumes at least one matching scheme row. With no match, the index
                    ' throws and no row is added. The trailing "P" is passed as a fixed value.
                    fReports.AddRecord(sExchange.Substring(0, 1), iShemeCode, sSymbol, DrArr(0)("Name").ToString.Trim, sBuy_Sell, _
                                    lUnits, dNAV, dAmount, Pur_Type, Folio_Number, "P")
                Else
                    ' The "old" units and amount are not passed here; only the new values, the
                    ' status and the exchange time reach the existing row.
                    fReports.ModifiedRecord(ExchOrderID, P_BrokerOrderID, lUnits, dNAV, dAmount, PlaceModify, p_Status, p_ExchTime)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for the confirmation thread. It unpacks the "id|exch" string from
    ''' RMSConfirmation and starts polling with a count of 0.
    ''' </summary>
    Private Sub RequestForConfirmation(ByVal BrokerOrderID As String)
        Try
            ' arr(0) and arr(1) are implicitly converted to Long and Char when passed on. A
            ' missing part or a non-numeric id throws and is only logged.
            Dim arr() As String = BrokerOrderID.Split("|")
            SendRequestForConfirmation(arr(0), arr(1), 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' One polling step. It waits 2.5 seconds, then asks the server asynchronously for the exchange
    ''' confirmation, passing the next count. The completed handler calls back here with the count
    ''' the server returns, so requests go out with counts 1, 2 and 3, and a returned count of 3
    ''' ends the chain.
    ''' </summary>
    Public Sub SendRequestForConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_Exch As Char, ByVal p_iRequestCount As Short)
        Try
            ' This is the only stop for the retry loop. A count of 3 or more sends no further
            ' request.
            If p_iRequestCount >= 3 Then
                Exit Sub
            End If

            ' Sleeps whichever thread calls this: the background thread on the first attempt, and
            ' the thread raising the completed event on later ones.
            Threading.Thread.Sleep(2500)
            ' The reply arrives later through WebRefMF_GetExchConfirmationCompleted1, not as a
            ' return value.
            WebRefMF.GetExchConfirmationAsync(p_lBrokerOrderID, p_Exch, p_iRequestCount + 1)

        Catch ex1 As System.Net.WebException
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles the async confirmation reply. The returned XML is loaded into a DataSet and sorted
    ''' into three outcomes. A table named GEResult means no record was found, so the error is
    ''' logged and polling stops. An empty Message means there is no confirmation yet, so polling
    ''' continues. Otherwise the message is shown and the order-book row gets the exchange order id,
    ''' status and time.
    ''' </summary>
    Private Sub WebRefMF_GetExchConfirmationCompleted1(ByVal sender As Object, ByVal e As Mutual_Fund.MFWeb.GetExchConfirmationCompletedEventArgs) Handles WebRefMF.GetExchConfirmationCompleted

        Try
            Dim ds As New DataSet()
            Dim responseData As String
            responseData = e.Result.OuterXml

            Dim reader As New Xml.XmlTextReader(New System.IO.StringReader(responseData))
            ' Without a resolver, the reader does not fetch external resources that the XML refers
            ' to.
            reader.XmlResolver = Nothing
            ds.ReadXml(reader)

            If Not ds Is Nothing Then
                If ds.Tables.Count >= 1 Then
                    ' The log entry names g_ClientCode rather than a value from the reply.
                    If ds.Tables(0).TableName = "GEResult" Then
                        ErrorLog("WebRefMF_GetExchConfirmationCompleted1", "Unable to fetch record for " & g_ClientCode)
                        Exit Sub
                    End If

                    ' Only the first row is examined. A reply table with no rows throws here, and
                    ' the catch logs it.
                    If ds.Tables(0).Rows(0)("Message").ToString().Trim() = "" Then
                        ' The server echoes the broker order id, exchange and count, so the next
                        ' poll continues from the count it returned.
                        SendRequestForConfirmation(ds.Tables(0).Rows(0)("BrokerOrderID"), ds.Tables(0).Rows(0)("Exch"), CShort(ds.Tables(0).Rows(0)("Count")))
                        Exit Sub
                    Else
                        MyMess.OrderConfirmation(ds.Tables(0).Rows(0)("Message"), ds.Tables(0).Rows(0)("ClientCode"))
                    End If

                    If Not fReports Is Nothing Then

                        Dim dr As DataRow = ds.Tables(0).Rows(0)
                        ' RequestType is mapped back to PlaceModify: "P" gives 0, "M" gives 1 and
                        ' any other value gives 2. Because a broker order id is passed,
                        ' UpdateOrderBook updates the existing row even for placements.
                        UpdateOrderBook(dr("ClientCode"), dr("OrderRequesterCode"), dr("Exch"), dr("SchemeCode"), dr("Symbol"), dr("BuySell"), dr("PurchaseType"), dr("Units"), dr("NAV"), dr("Amount"), "", IIf(ds.Tables(0).Rows(0)("RequestType") = "P", 0, IIf(ds.Tables(0).Rows(0)("RequestType") = "M", 1, 2)), 0, 0, GetDate(), dr("ExchOrderID"), dr("BrokerOrderID"), dr("Status"), dr("ExchOrderTime"))
                        dr = Nothing

                    End If


                End If
            End If

        Catch ex1 As System.Reflection.TargetInvocationException
            ErrorLog(ex1.StackTrace, ex1.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Gunzips a byte array, using the compressed length as the read block size. Any failure,
    ''' including Nothing input, returns Nothing.
    ''' </summary>
    Public Function Decompress(ByVal data As Byte()) As Byte()

        Try
            Return ExtractBytesFromStream(New IO.Compression.GZipStream(New IO.MemoryStream(data), IO.Compression.CompressionMode.Decompress), data.Length)
        Catch
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads a stream to its end into one array, growing the array by one block before each read.
    ''' For example, with a block of 100 and 250 bytes of output, the reads return 100, 100 and 50
    ''' and then 0, so offset reaches 250 and the final trim leaves 250 bytes. Any exception returns
    ''' Nothing.
    ''' </summary>
    Public Function ExtractBytesFromStream(ByVal stream As System.IO.Stream, ByVal dataBlock As Integer) As Byte()

        Dim retval As Byte()
        Dim offset As Integer = 0

        Try
            Do
                ' Keeps room for dataBlock more bytes past the current offset, so the Read call
                ' below can never write past the end of the array.
                ReDim Preserve retval(offset + dataBlock)
                Dim readBytes As Integer = stream.Read(retval, offset, dataBlock)

                ' Read returning 0 is the only end-of-stream signal. Short reads simply move the
                ' offset forward and loop again.
                If readBytes = 0 Then Exit Do
                offset = offset + readBytes

            Loop

            ' When nothing was read, offset is 0 and the bound becomes -1, which leaves an empty
            ' array.
            ReDim Preserve retval(offset - 1) 'trim unread spaces from the retval array
            Return retval

        Catch
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fetches NAV data for the given scheme ids and returns it as a decompressed DataSet. On any
    ''' error, including a Nothing reply, it logs and returns Nothing.
    ''' </summary>
    Public Function GetSchemeNAV(ByVal SchemeIDs As String) As DataSet
        Dim CompressedData As Byte()

        Dim ds As DataSet

        Try
            CompressedData = WebRefMF.GetSchemeNav(SchemeIDs)
            ' A Nothing reply makes CompressedData.Length throw, so that case also ends in the
            ' catch and returns Nothing.
            ds = DataSetCodec.DecompressDataSet(CompressedData, CompressedData.Length)

            Return ds
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows a modal exclamation box about the connection. The place, modify and cancel calls show
    ''' it after every exception, not only network ones.
    ''' </summary>
    Private Sub WebDownMess()
        Try
            MsgBox("Please check your internet connection. May be your internet connecton is down" & vbCrLf & "Application unable to connect with server", vbExclamation, "Online Mutual Fund")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Module

' Sends market-data, chart, holding, client-mapping and order requests to two web-service proxies
' without blocking, and routes each reply to the open forms or the Receiver. Each request method
' stamps dtLastWebAcc, often adds the auth-token cookie to the proxy's container, and starts an
' Async call with a GetRandomNum token as its user state. The matching Completed handler reads
' e.Result, decompresses byte replies when e.bIsCompress is set, and hands the data on. Failures
' are logged, and the chart and holding paths close their wait signs so the UI does not stay in a
' waiting state.
Imports System.Xml
Partial Module WebSerMethod

#Region "Basket Order"

#End Region

#Region "Web Methods ****************************************************"
    ''' <summary>
    ''' The request goes out only when RightsForBCast allows the exchange pair. Its reply arrives
    ''' later in webRefReports_GetScripDetailNew1Completed.
    ''' </summary>
    Public Sub ReqForScripDetail(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String)
        ' Req for server
        Try
            If RightsForBCast(CChar(sExch), CChar(sExchType)) = True Then
                dtLastWebAcc = GetDate()
                Dim mUriWebRef As New System.Uri(m_WebServiceURL & "Equity.asmx")
                ' The cookie carries the login token for Equity.asmx, and the completion handlers
                ' depend on the service accepting it. Unlike the service.asmx calls, no Domain is
                ' set on it here.
                Dim myCookieD As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
                webRefReports.CookieContainer.Add(mUriWebRef, myCookieD)

                ' And binds tighter than Or/OrElse, so this reads: (N and type not X or S) or any
                ' B, or M with U, or M with D. For example, "N","C" is sent, while "N","X" and
                ' "N","S" fall through and nothing is requested.
                If sExch = "N" And (sExchType <> "X" And sExchType <> "S") OrElse sExch = "B" Or sExch = "M" And sExchType = "U" OrElse (sExch = "M" And sExchType = "D") Then
                    webRefReports.GetScripDetailAsync(lScripCode, CChar(sExch), CChar(sExchType), GlobalParam.stLogin.ConnectionType, GetRandomNum("ScripDetail"))
                ElseIf sExch = "M" And sExchType = "D" Then
                ElseIf sExch = "N" And sExchType = "X" Then
                End If
            End If
        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub webRefReports_GetScripDetailNew1Completed(sender As Object, e As RealReports.GetScripDetailCompletedEventArgs) Handles webRefReports.GetScripDetailCompleted
        Try
            ' The same reply is pushed to every scrip window that is open. Each is null-checked
            ' because any of them may be closed by the time the reply arrives.
            If objSecurityInfo IsNot Nothing Then objSecurityInfo.SetScripDetailInfoEquit(e.Result)
            If frmMarketDep IsNot Nothing Then frmMarketDep.SetScripDetailInfoEquity(e.Result)
            If frmCombinedSnapWindow IsNot Nothing Then frmCombinedSnapWindow.SetScripDetailInfo(e.Result)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns once the call has started; the holding data arrives through a completion event.
    ''' </summary>
    Public Sub HoldingRequestWeb(ByVal ClientCode As String)
        Dim bError As Boolean = False
        Try
            dtLastWebAcc = GetDate()
            cookieSoapservices(ClientCode)
            webRefReports.HoldingV1Async(ClientCode, GlobalParam.stLogin.ConnectionType)
        Catch ex As System.Net.WebException
            bError = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' The holding wait sign on the report form is closed here only when the request could
            ' not be started. On success it is left open until a reply is handled.
            If bError = True AndAlso fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

    Private Sub webRefReports_HoldingXMLCompleted(sender As Object, e As RealReports.HoldingXMLCompletedEventArgs) Handles webRefReports.HoldingXMLCompleted
        Dim bError As Boolean = False
        Try
            Dim xmlDs As New DataSet
            Dim sHolding As String
            sHolding = e.Result.OuterXml
            Dim reader As XmlTextReader = New XmlTextReader(New IO.StringReader(sHolding))
            ' With no resolver, the reader fetches no external resources that the reply's XML
            ' might reference.
            reader.XmlResolver = Nothing
            xmlDs.ReadXml(reader)
            If xmlDs Is Nothing = False AndAlso xmlDs.Tables.Count > 0 Then

                ' Or evaluates both sides, so the reply counts as holdings only when the first
                ' table is named "Holding" and has at least one row. Anything else is reported as
                ' no holding.
                If xmlDs.Tables(0).TableName <> "Holding" Or xmlDs.Tables(0).Rows.Count = 0 Then
                    bError = True
                    frmMDI.WriteSys("No holding for this ID", False, False)
                Else
                    frmMDI.WriteSys("Holding detail download complete.", False, False)
                    Receiver.Handel_HoldingResponseWeb(xmlDs)
                    ' bError is set on success too, so the Finally block closes the holding wait
                    ' sign on every handled path. A reply with no tables also sets bError, so the
                    ' wait sign is closed then as well.
                    bError = True
                End If
            Else
                bError = True
            End If
        Catch ex As System.Reflection.TargetInvocationException
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bError = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bError = True AndAlso fReports IsNot Nothing Then fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
        End Try
    End Sub

#Region "Admin Login "
    ''' <summary>
    ''' Looks up client codes for a caller's contact number on service.asmx. The reply is handled in
    ''' WebRefTTAdv_GetClientCodeCompleted.
    ''' </summary>
    Public Sub CallerLoginID(ByVal p_ContactNumber As String)
        Try
            Dim mUriWebRef As New System.Uri(m_WebServiceURL & "service.asmx")
            Dim myCookieD As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            ' Calls to the WebRefTTAdv service set the cookie domain from settings, so the cookie
            ' matches the host that service is configured for.
            myCookieD.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(mUriWebRef, myCookieD)
            ' A fixed key is put into g_TLClientCode before the lookup, next to the codes the
            ' reply will add.
            g_TLClientCode.Add("Aa@#$T", "")
            g_AgentLogin.TLCleintVerificationmnu(True)
            dtLastWebAcc = GetDate()
            WebRefTTAdv.GetClientCodeAsync(p_ContactNumber, GetRandomNum("CallerID"))
        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Accessing e.Result on a failed async call raises TargetInvocationException. That is why each
    ''' completion handler in this module catches it separately and shows the web-down message.
    ''' </summary>
    Private Sub WebRefTTAdv_GetClientCodeCompleted(ByVal sender As Object, ByVal e As JalriMex.GetClientCodeCompletedEventArgs) Handles WebRefTTAdv.GetClientCodeCompleted

        Dim sTLCleintGRP As String
        Try
            If Not e.Result Is Nothing Then
                ' An empty reply or the "Not Authorized" text clears the current client code and
                ' falls back to the security question. Any other text is treated as one or more
                ' codes.
                If e.Result <> "" AndAlso e.Result <> "Not Authorized to user this server" Then 'NOT RETURN NOTHING
                    ' Only a super user acts on a valid reply; for other roles the codes are
                    ' ignored.
                    If GlobalParam.UserRole = UserRole.SupperUser Then
                        g_ClientCode = e.Result
                        ' A reply such as "A1, B2" makes g_ClientCode "A1" and adds the trimmed
                        ' keys "A1" and "B2" to g_TLClientCode. IndexOf > 0 means a comma at
                        ' position 0 does not trigger the split. The ContainsKey checks stop a
                        ' code already present from being added again.
                        If g_ClientCode.IndexOf(",") > 0 Then
                            Dim arrCode() As String
                            arrCode = g_ClientCode.Split(","c)
                            g_ClientCode = arrCode(0)
                            For iIndex As Int16 = 0 To arrCode.GetUpperBound(0)
                                If Not g_TLClientCode.ContainsKey(Trim(arrCode(iIndex))) Then g_TLClientCode.Add(Trim(arrCode(iIndex)), "")
                            Next iIndex
                        Else
                            If Not g_TLClientCode.ContainsKey(Trim(e.Result)) Then g_TLClientCode.Add(Trim(e.Result), "")
                        End If
                        WriteAgentMessage("Clentcode Received : " & g_ClientCode)
                        frmMDI.ChangeManagerMapping(g_ClientCode)
                        WriteAgentMessage("Change Manager Mapping : " & g_ClientCode)
                        ' Lets the UI process pending messages after the manager mapping changes
                        ' and before the caller pop-up opens.
                        Application.DoEvents()
                        If g_AgentLogin IsNot Nothing Then
                            g_AgentLogin.PopUpCallientOfCaller(g_ClientCode)
                            WriteAgentMessage("PopUp Callient Of Caller: " & g_ClientCode)
                        End If
                    End If
                Else
                    g_ClientCode = ""
                    WriteAgentMessage("Clentcode not Received : ")
                    frmMDI.ChangeManagerMapping(g_ClientCode)
                    g_AgentLogin.SecurityQuestion()
                End If
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for intraday tick data, unless BlockRequest_VSAT blocks intraday charts. In that case
    ''' it returns without sending and without touching the wait sign.
    ''' </summary>
    Public Sub TickDataReq(ByVal bytes() As Byte)
        Dim bError As Boolean = False
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.IntraDayChart) = False Then
                Exit Sub
            End If

            ' Compression is never requested here. The completion handler still checks
            ' e.bIsCompress, because the reply says whether it was compressed.
            Dim bIsCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            Dim mUriWebRef As New System.Uri(m_WebServiceURL & "Equity.asmx")
            Dim myCookieD As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(mUriWebRef, myCookieD)

            webRefReports.TickDataNewAsync(bytes, GlobalParam.stLogin.ConnectionType, bIsCompressData, GetRandomNum("Tick"))
        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
            ' Passing True to RemoveWaitSineFromMarketWatch clears the market-watch wait sign on a
            ' failed send. The completion handler uses the same call on its error paths.
            RemoveWaitSineFromMarketWatch(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        End Try
    End Sub

    ''' <summary>
    ''' A null reply shows "Data not available" and clears the wait sign with False. A failed
    ''' decompress or a buffer that fails CheckValidStruct clears it with True. Only a valid buffer
    ''' reaches frmMDI.CreateChart.
    ''' </summary>
    Private Sub WebRefTTAdv_Handel_TickDataNewRequestCompleted(sender As Object, e As RealReports.TickDataNewCompletedEventArgs) Handles webRefReports.TickDataNewCompleted
        Dim bError As Boolean = False
        Try
            Dim buffer() As Byte = e.Result
            If buffer IsNot Nothing Then
                If e.bIsCompress Then
                    buffer = Decompress(buffer)
                End If
                If buffer Is Nothing = True Then
                    RemoveWaitSineFromMarketWatch(True)
                    Exit Sub
                End If

                If CheckValidStruct(buffer) = False Then
                    RemoveWaitSineFromMarketWatch(True)
                    Exit Sub
                End If
                frmMDI.CreateChart(buffer)
            Else
                frmMDI.WriteSys("Data not available.", False, False)
                RemoveWaitSineFromMarketWatch(False)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            RemoveWaitSineFromMarketWatch(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        End Try
    End Sub

    ''' <summary>
    ''' Same request as TickDataReq, but no cookie is added here. It relies on whatever the
    ''' webRefReports container already holds from earlier calls.
    ''' </summary>
    Public Sub TickDataForCommReq(ByVal Bytes() As Byte)
        Dim bError As Boolean = False
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.IntraDayChart) = False Then
                Exit Sub
            End If
            Dim bIsCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.TickDataNewAsync(Bytes, GlobalParam.stLogin.ConnectionType, bIsCompressData, GetRandomNum("Tick"))
        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        End Try
    End Sub
    ''' <summary>
    ''' Requests an earlier day's intraday chart without the VSAT check or a cookie. iDay is passed
    ''' through unchanged.
    ''' </summary>
    Public Sub GetPreviousChartReq(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String, ByVal iDay As Integer)
        Dim bError As Boolean = False
        Try
            Dim bIsCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.GetLastIntraDayChartAsync(lScripCode, iDay, sExch, sExchType, GlobalParam.stLogin.ConnectionType, bIsCompressData, GetRandomNum("PreviouTick"))

        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A null reply is ignored without a message or wait-sign change. A non-null reply is
    ''' decompressed if flagged and handed to frmMDI.CreatePreviousChart.
    ''' </summary>
    Private Sub WebRefTTAdv_GetLastIntraDayChartNewCompleted(sender As Object, e As RealReports.GetLastIntraDayChartCompletedEventArgs) Handles webRefReports.GetLastIntraDayChartCompleted
        Dim bError As Boolean = False
        Try
            Dim buffer() As Byte = e.Result
            If buffer IsNot Nothing Then
                If e.bIsCompress Then
                    buffer = Decompress(buffer)
                End If

                frmMDI.CreatePreviousChart(buffer)

            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub MappClientRequest(ByVal sAdminCode As String)
        Dim bError As Boolean = False

        Try
            Dim mUriWebRef As New System.Uri(m_WebServiceURL & "service.asmx")
            Dim myCookieD As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            myCookieD.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(mUriWebRef, myCookieD)
            dtLastWebAcc = GetDate()
            ' Only the TTAdv service calls here stamp g_dtLastAccessOfZalbevan, not the Equity
            ' calls.
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.MappedClientsAsync(sAdminCode, GetRandomNum("MappClient"))

        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The raw result goes straight to Receiver. If the call failed, reading e.Result throws and
    ''' only the error log and web-down message follow.
    ''' </summary>
    Private Sub WebRefTTAdv_MappedClientsCompleted(ByVal sender As Object, ByVal e As JalriMex.MappedClientsCompletedEventArgs) Handles WebRefTTAdv.MappedClientsCompleted
        Try
            Receiver.Handel_MappedClientsResponse(e.Result)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Chart Requst WebMethod"
    ''' <summary>
    ''' Requests historical end-of-day chart data unless VSAT blocking applies to historical charts.
    ''' </summary>
    Public Sub EODRequest(ByVal Bytes() As Byte, ByVal p_sExch As String, ByVal p_sExchtype As String)
        Dim bError As Boolean = False
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.HistoricalChart) = False Then
                Exit Sub
            End If
            Dim bIsCompressData As Boolean = False

            dtLastWebAcc = GetDate()
            Dim mUriWebRef As New System.Uri(m_WebServiceURL & "Equity.asmx")
            Dim myCookieD As New System.Net.Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(mUriWebRef, myCookieD)

            ' Both branches make the same call. A request is sent when either condition holds:
            ' "B","C" passes the first and "B","X" passes the second. A pair such as "B","Z"
            ' passes neither and nothing is sent.
            If ((p_sExch = "N") OrElse (p_sExch = "B") OrElse ((p_sExch = "M") And (p_sExchtype = "U"))) And (((p_sExchtype = "C") OrElse (p_sExchtype = "D")) Or (p_sExchtype = "U")) Then
                webRefReports.EODChartAsync(Bytes, GlobalParam.stLogin.ConnectionType, bIsCompressData, GetRandomNum("EOD"))
            ElseIf (p_sExch = "M") OrElse (p_sExch = "N") OrElse ((p_sExchtype = "D") Or (p_sExchtype = "X")) Then
                webRefReports.EODChartAsync(Bytes, GlobalParam.stLogin.ConnectionType, bIsCompressData, GetRandomNum("EOD"))
            End If
        Catch webex As System.Net.WebException
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub WebRefTTAdv_EODRequestCompleted(sender As Object, e As RealReports.EODChartCompletedEventArgs) Handles webRefReports.EODChartCompleted
        Dim bError As Boolean = False
        Try
            Dim buffer() As Byte
            buffer = e.Result
            If buffer IsNot Nothing Then
                If e.bIsCompress Then
                    buffer = Decompress(buffer)
                End If
                ' Receiver.Handel_EODChart gets the buffer after optional decompression. It is not
                ' null-checked again here, unlike the intraday tick path.
                Receiver.Handel_EODChart(buffer)
            Else
                frmMDI.WriteSys("Data not available.", False, False)
                RemoveWaitSineFromMarketWatch(False)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            RemoveWaitSineFromMarketWatch(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Builds the user-state token for async calls: the prefix, the current date text, then a
    ''' random number from 1 to 999998, because Random.Next excludes its upper bound. If that fails,
    ''' the token is the prefix plus a number from 1 to 799.
    ''' </summary>
    Private Function GetRandomNum(ByVal sData As String) As String
        Try
            GetRandomNum = sData & CStr(GetDate()) & CStr(m_lRnd.Next(1, 999999))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetRandomNum = sData & CStr(m_lRnd.Next(1, 800))
        End Try
    End Function

#Region " Web Backoffice "

#Region "New Order Entry"

    ''' <summary>
    ''' Returns True once the order call has started, not when the order is placed. The outcome
    ''' comes back in WebRefTTAdv_OrderEntryRequestWithReplyNewCompleted. False means the send
    ''' failed, FailedToSendOrder was called for the local ID, and the user was notified.
    ''' </summary>
    Public Function SendOrderOnWeb(ByVal Bytes() As Byte, ByVal sClientCode As String, ByVal bProCli As Boolean, ByVal iLocalOrderID As Integer, ByVal bForEquity As Boolean) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            cookieSoapservicesTTADV(sClientCode)
            ' Equity orders use PlaceOrderNew; all other orders use PlaceOrdersV1. Both get the
            ' same arguments, including the fixed value 4 and an empty string.
            If bForEquity = True Then
                ' The prefix "Order|client|id|" lets the completion handler recover the order. For
                ' client C1 and order 17, splitting the token on "|" gives C1 at index 1 and 17 at
                ' index 2.
                WebRefTTAdv.PlaceOrderNewAsync(sClientCode, iLocalOrderID, Bytes, bProCli, CShort(GlobalParam.iClientType), 4, "", GetRandomNum("Order|" & sClientCode & "|" & iLocalOrderID & "|"))
            Else
                WebRefTTAdv.PlaceOrdersV1Async(sClientCode, iLocalOrderID, Bytes, bProCli, CShort(GlobalParam.iClientType), 4, "", GetRandomNum("Order|" & sClientCode & "|" & iLocalOrderID & "|"))
            End If
            Return True
        Catch webex As System.Net.WebException
            FailedToSendOrder(CStr(iLocalOrderID))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(webex.Message)
            ErrorLog(webex.StackTrace, webex.ToString)
            Return False
        Catch ex As Exception
            FailedToSendOrder(CStr(iLocalOrderID))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", sClientCode)
            frmMDI.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Sub WebRefTTAdv_OrderEntryRequestWithReplyNewCompleted(sender As Object, e As JalriMex.PlaceOrderNewCompletedEventArgs) Handles WebRefTTAdv.PlaceOrderNewCompleted
        Try
            Dim res As Byte() = e.Result
            ' An empty or null reply is ignored. Otherwise the bytes go through the same Receiver
            ' path as socket data, tagged as coming from the web.
            If res IsNot Nothing AndAlso res.Length > 0 Then
                Receiver.ProcessBytesRes(res, TcpReceiver.ByteResSource.Web)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ' The local order ID and client code come from fields 2 and 1 of the user-state token
            ' built in SendOrderOnWeb, so that token format must keep this order.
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

#End Region

#End Region

End Module

' Wraps calls to the WebRefTTAdv and webRefReports service proxies for login, campaigns, logout,
' password recovery and change, file upload, default scrips and on/off settings. Report calls are
' asynchronous, and their results arrive in the Completed handlers, which feed fReports or
' Receiver and close the wait sign. Every public method records the access time in dtLastWebAcc.
' Most WebRefTTAdv calls first attach a cookie holding g_AuthTokenValueloginWebAPI for the
' service.asmx URI under m_WebServiceURL. Failures are logged through ErrorLog, and WebException
' also goes to WebDownMess, so callers get a default value or the exception message instead of an
' exception.
Imports System.Net
Imports System.Xml
Imports System.IO
Partial Module WebSerMethod


    ''' <summary>
    ''' Chooses the login endpoint from MyLoginVia: TTPRO calls LoginRequestXMLAuth and TTPROClient
    ''' calls LoginRequestXMLAuthClient, both with False as the second argument. For any other login
    ''' mode, or when a call throws, the function returns Nothing, so callers must treat Nothing as
    ''' a failed login.
    ''' </summary>
    Public Function GetLoginResponce(ByVal bBytes() As Byte, ByVal sPANDOB As String) As Byte()
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            ' The cookie is added to the proxy's container before the call so that the request to
            ' service.asmx carries the auth token; its domain comes from My.Settings.CookieDomain.
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            If AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPRO Then
                GetLoginResponce = WebRefTTAdv.LoginRequestXMLAuth(bBytes, False, sPANDOB)
            ElseIf AppUserRights.AppRights.MyLoginVia = AppUserRights.AppRights.LoginVia.TTPROClient Then
                GetLoginResponce = WebRefTTAdv.LoginRequestXMLAuthClient(bBytes, False, sPANDOB)
            End If

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Loads the campaigns XmlElement into a DataSet by reading its OuterXml through an
    ''' XmlTextReader. It returns an empty DataSet with no tables, never Nothing, when the service
    ''' sends nothing or any exception is raised, so callers can test Tables.Count.
    ''' </summary>
    Public Function IsMendatoryCampaigns(ByVal sClietCode As String, ByVal slogintype As String) As DataSet
        Dim xmlString As String
        Dim ds As New DataSet
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            Dim xrNode As Xml.XmlElement = WebRefTTAdv.GetCampaigns(sClietCode, slogintype)
            ' A Nothing reply would make OuterXml throw, so the empty DataSet is returned here
            ' instead.
            If (xrNode Is Nothing) Then Return ds
            xmlString = xrNode.OuterXml
            Dim xmlSR As New XmlTextReader(New StringReader(xmlString))
            ds.ReadXml(xmlSR)
            Return ds

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ds
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ds
        End Try

    End Function

    ''' <summary>
    ''' Sends the fixed action text "LogOut" with the client, machine and both IP values. Every
    ''' failure, WebException included, is only logged, and WebDownMess is not called, so logout
    ''' never interrupts the caller.
    ''' </summary>
    Public Sub LogoutRequest(ByVal sClientCode As String, ByVal MachineID As String, ByVal sPublicIP As String, ByVal sLocalIP As String)
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.LogOut(sClientCode, MachineID, "LogOut", sPublicIP, sLocalIP)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Calls SetUserActionAsync with g_OrderRequestCode and a fixed action label and does not wait
    ''' for it or read any reply.
    ''' </summary>
    Public Sub UserProductLog()
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)
            WebRefTTAdv.SetUserActionAsync(g_OrderRequestCode, "ET Now TV")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the caller's prepared byte payload to RunningAccountAuthorization_New unchanged and
    ''' ignores any reply.
    ''' </summary>
    Public Sub RunningAccountAuthorization(ByVal SendByte() As Byte)
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.RunningAccountAuthorization_New(SendByte)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the margin request on webRefReports after cookieSoapservices has prepared the client
    ''' cookie, tagged with GetRandomNum("Margin"). MarginInfoAsync returns at once, and the data
    ''' arrives later in webRefReports_MarginInfoRequestCompleted.
    ''' </summary>
    Public Sub GetMarginInfoRequest(sClientCode As String)
        Try
            dtLastWebAcc = GetDate()
            cookieSoapservices(sClientCode)
            webRefReports.MarginInfoAsync(sClientCode, GetRandomNum("Margin"))

            ' Lets the UI process pending messages while the asynchronous call is outstanding.
            Application.DoEvents()

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Receives the margin bytes. Bytes that fail CheckValidStruct are dropped silently, and
    ''' fReports is not updated. Valid bytes are converted by BuildStru into a MarginInfoResponse.
    ''' When the result is Nothing, fReports still receives stMarginII as declared, without service
    ''' data, so the form refreshes either way. Each update is skipped when fReports is Nothing.
    ''' </summary>
    Private Sub webRefReports_MarginInfoRequestCompleted(ByVal sender As Object, ByVal e As RealReports.MarginInfoCompletedEventArgs) Handles webRefReports.MarginInfoCompleted
        Dim bByteMargin As Byte()
        Dim stMarginII As Custom.MarginInfoResponse

        Try
            bByteMargin = e.Result

            If Not bByteMargin Is Nothing Then
                If Not CheckValidStruct(bByteMargin) Then Exit Sub
                ' BuildStru takes the target type from stMarginII.GetType so it knows which
                ' structure layout to fill from the bytes.
                stMarginII = BuildStru(bByteMargin, stMarginII.GetType)
                If Not fReports Is Nothing Then fReports.UpdateMarginInfo(stMarginII)
            Else
                If Not fReports Is Nothing Then fReports.UpdateMarginInfo(stMarginII)
            End If

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the string content and file name to the service; no reply is read.
    ''' </summary>
    Public Sub UploadFile(ByVal sData As String, ByVal sFileName As String)
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.UploadFile(sData, sFileName)
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the combined order-book download, tagged with GetRandomNum("Order"). bCompleteOpr
    ''' becomes True only if starting the call throws. In that case no completion event will follow,
    ''' so the Finally block itself sets g_EQReportResponce and closes the wait sign. After a
    ''' successful start, the completion handler does both.
    ''' </summary>
    Public Sub SendOrderRequest(sClientCode As String, iExchStartTime As Integer, iExchEndTime As Integer)
        Dim bCompleteOpr As Boolean = False

        Try
            dtLastWebAcc = GetDate()

            cookieSoapservices(sClientCode)
            webRefReports.OrdersBookCombinedEqCommAsync(sClientCode, GlobalParam.stLogin.ConnectionType, GetRandomNum("Order"))

        Catch ex As WebException
            bCompleteOpr = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCompleteOpr = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCompleteOpr = True Then
                g_EQReportResponce = True
                CloseWaitSignForOdinBooks(True, False)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Handles the equity order-book reply. Non-empty bytes go to Receiver.Handel_OrderReportRes as
    ''' an Equity report after a status message. Nothing means the download finished with no orders.
    ''' Every path sets bCompleted, so the wait sign is closed whether the data was processed,
    ''' absent or failed.
    ''' </summary>
    Private Sub webRefReports_OrdersBookXMLNewCompleted(ByVal sender As Object, ByVal e As RealReports.OrdersBookXMLNewCompletedEventArgs) Handles webRefReports.OrdersBookXMLNewCompleted
        Dim bCompleted As Boolean = False
        Dim bBytes As Byte()
        Try
            ' Reading e.Result raises TargetInvocationException when the asynchronous call failed,
            ' which is why that exception has its own catch below that reports the outage.
            bBytes = e.Result

            If Not bBytes Is Nothing Then
                frmMDI.WriteSys("Equity orders detail download complete and is being processed, please wait...", False, False)
                Receiver.Handel_OrderReportRes(bBytes, TcpReceiver.ReportRqFor.Equity)
                bCompleted = True
            Else
                bCompleted = True
                frmMDI.WriteSys("Equity orders detail download complete - No order found", False, False)

            End If

        Catch ex As System.Reflection.TargetInvocationException
            bCompleted = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCompleted = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' g_EQReportResponce is set in Finally so the flag is raised even when processing
            ' throws.
            g_EQReportResponce = True
            If bCompleted Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Same start-or-clean-up pattern as SendOrderRequest. When the asynchronous call cannot be
    ''' started, it raises g_CommReportRequest instead of g_EQReportResponce and closes the wait
    ''' sign.
    ''' </summary>
    Public Sub SendOrderReportRequestForComm(sClientCode As String)
        Dim bCompleteOpr As Boolean = False

        Try
            dtLastWebAcc = GetDate()

            webRefReports.OrdersBookCombinedEqCommAsync(sClientCode, GlobalParam.stLogin.ConnectionType)

        Catch ex As WebException
            bCompleteOpr = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCompleteOpr = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCompleteOpr = True Then
                g_CommReportRequest = True
                CloseWaitSignForOdinBooks(True, False)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Returns the service's reply string. After a general exception it returns the exception
    ''' message instead, and after a WebException it returns Nothing once WebDownMess has shown the
    ''' error, so callers must handle all three outcomes.
    ''' </summary>
    Public Function SendForgotPasswordReqForClient(sClientCode As String, sPanNo As String, sDOB As String, sMobileNo As String) As String
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Return WebRefTTAdv.ForgotPassword(sClientCode, sPanNo, sDOB, sMobileNo)

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            SendForgotPasswordReqForClient = ex.Message

        End Try
    End Function
    Public Function SFA_Client_DeactivateSecureTrade(sClientCode As String, sPanNo As String, sDOB As String, sMobileNo As String, AuthType As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SFA_Client_DeactivateSecureTrade = ex.Message
        End Try
    End Function
    Public Function SFA_Manager_DeactivateSecureTrade(sDealerCode As String, sOwnerCode As String, sIWIN As String, AuthType As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()


        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SFA_Manager_DeactivateSecureTrade = ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Sends only sOwnerID and sIWIN to ForgotPassword_Manager. It follows the same return rules as
    ''' the client variant: reply text, exception message, or Nothing after a WebException.
    ''' </summary>
    Public Function SendForgotPasswordReqForManager(sClientCode As String, sOwnerID As String, sIWIN As String) As String
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Return WebRefTTAdv.ForgotPassword_Manager(sOwnerID, sIWIN)

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendForgotPasswordReqForManager = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Passes iRequestType through unchanged to ForgotPassword_PWDResetNew and returns its string.
    ''' The failure returns match the forgot-password methods.
    ''' </summary>
    Public Function ResetPasswordReq(sClientCode As String, iRequestType As Integer) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            Return WebRefTTAdv.ForgotPassword_PWDResetNew(sClientCode, iRequestType)

        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ResetPasswordReq = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Calltype 0 starts the asynchronous lookup, tagged with GetRandomNum("GetOwnerCodeReq"). The
    ''' function then returns Nothing, and the code arrives through
    ''' WebRefTTAdv_ForgotPassword_GetOwnerCodeCompleted. Any other value, for example 1, calls the
    ''' service synchronously and returns the owner code string directly.
    ''' </summary>
    Public Function GetOwnerCodeReq(sClientCode As String, Calltype As Integer) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            If Calltype = 0 Then
                WebRefTTAdv.ForgotPassword_GetOwnerCodeAsync(sClientCode, GetRandomNum("GetOwnerCodeReq"))
            Else
                GetOwnerCodeReq = WebRefTTAdv.ForgotPassword_GetOwnerCode(sClientCode)
            End If
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetOwnerCodeReq = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Hands the asynchronous owner-code result to BAQTGetOwnerCode. If the call failed, e.Result
    ''' throws TargetInvocationException, which is logged and reported through WebDownMess.
    ''' </summary>
    Private Sub WebRefTTAdv_ForgotPassword_GetOwnerCodeCompleted(ByVal sender As Object, ByVal e As JalriMex.ForgotPassword_GetOwnerCodeCompletedEventArgs) Handles WebRefTTAdv.ForgotPassword_GetOwnerCodeCompleted
        Try
            BAQTGetOwnerCode(e.Result)
        Catch ex As Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Sends the prepared password-change bytes and returns the service's byte reply, or Nothing
    ''' when any exception is caught.
    ''' </summary>
    Public Function PasswordChangeRequest(Bytes() As Byte) As Byte()
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            PasswordChangeRequest = WebRefTTAdv.PasswordChange(Bytes)
            'Byte Responce From Web Service
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Flattens the first returned table into "Exch,ExchType,ScripCode|" records. For example, rows
    ''' (E1,T1,100) and (E2,T2,200) give "E1,T1,100|E2,T2,200|", keeping the trailing separator.
    ''' Rows are read only when the first table is named "Table" or has more than two rows.
    ''' Otherwise, and on any exception, the result is an empty string.
    ''' </summary>
    Public Function getDefaultScrip() As String
        Dim sResponce As String = ""
        Try
            Dim sResponceXML As String
            Dim ds As New DataSet
            Dim cnt As Integer

            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' If DefultScrips returns Nothing, reading OuterXml throws, and the general catch
            ' turns that into an empty result.
            sResponceXML = WebRefTTAdv.DefultScrips(g_OrderRequestCode).OuterXml


            Dim xmlSR As New XmlTextReader(New StringReader(sResponceXML))
            ds.ReadXml(xmlSR)
            ' The AndAlso checks make sure Tables(0) exists before either side of the Or reads it.
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso (ds.Tables(0).TableName = "Table" Or ds.Tables(0).Rows.Count > 2) Then

                For cnt = 0 To ds.Tables(0).Rows.Count - 1
                    With ds.Tables(0).Rows(cnt)
                        sResponce = sResponce & .Item("Exch") & "," & .Item("ExchType") & "," & .Item("ScripCode") & "|"
                    End With
                Next
            End If
            getDefaultScrip = sResponce
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            getDefaultScrip = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getDefaultScrip = ""
        End Try
    End Function

    ''' <summary>
    ''' Sends the PLM status, narrowed to Short, with g_OrderRequestCode and the MAC address, disk
    ''' serial and machine ID from GlobalParam.stLogin. CShort throws OverflowException for values
    ''' outside the Int16 range, and the function then returns False. It returns True only when the
    ''' call completes without an exception; after a WebException it keeps its default False.
    ''' </summary>
    Public Function SetPLMONOFFReq(iStatus As Integer, iCount As Int16) As Boolean
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.SetPLMRequest_New1(CShort(iStatus), g_OrderRequestCode, GlobalParam.stLogin.MACAddress, GlobalParam.stLogin.HDSerialNumber, GlobalParam.stLogin.MachineID, iCount)
            SetPLMONOFFReq = True
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetPLMONOFFReq = False
        End Try
    End Function

    ''' <summary>
    ''' Works like SetPLMONOFFReq but sends only the status, g_OrderRequestCode and iCount to
    ''' SetBindingRequest_New1. It returns True only when no exception occurs.
    ''' </summary>
    Public Function SetBindingONOFFReq(iStatus As Integer, iCount As Int16) As Boolean
        Try
            Dim urlLoginWebAPI As New Uri(m_WebServiceURL + "service.asmx")
            Dim MyCookieForloginWebAPI As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            MyCookieForloginWebAPI.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(urlLoginWebAPI, MyCookieForloginWebAPI)

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.SetBindingRequest_New1(CShort(iStatus), g_OrderRequestCode, iCount)
            SetBindingONOFFReq = True
        Catch ex As WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetBindingONOFFReq = False
        End Try
    End Function


End Module

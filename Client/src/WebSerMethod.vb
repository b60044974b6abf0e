''' <summary>
''' Wraps five SOAP service proxies: creates them on a worker thread, gives each a fresh cookie
''' container and attaches a client certificate to one, then exposes request methods that stamp a
''' last-access time before calling a service. Most requests are asynchronous: a public method
''' starts an Async call tagged with a unique state string from GetRandomNum, and a matching Handles
''' method receives the Completed event, inflates GZip payloads the server flags, and passes the
''' bytes to Receiver, forms or parsers. Errors go to ErrorLog, network failures also show
''' WebDownMess, and wait indicators close on empty replies or failures.
''' </summary>
Module WebSerMethod

    ''' <summary>
    ''' The proxies are WithEvents, so the Handles clauses below attach to whichever instance is
    ''' assigned; WebConnection creates them only while they are Nothing, so reconnecting keeps the
    ''' same objects and handlers.
    ''' </summary>
    Public WithEvents WebRefTTAdv As JalriMex.Service
    Public WithEvents webRefOtherRep As OtherReport.Service
    Public WithEvents webRefReports As RealReports.Service
    Public WithEvents webTelveVo As Telvevo.Service
    Public WithEvents WebReportComm As ZalbevanReportComm.Service

    ''' <summary>
    ''' Used only by GetRandomNum to make async state strings distinct from one another.
    ''' </summary>
    Private m_lRnd As New Random
    ''' <summary>
    ''' Filled by InitWeb from CertBytes and added to WebRefTTAdv's ClientCertificates in
    ''' WebConnection; the same instance is re-imported each time InitWeb runs.
    ''' </summary>
    Private m_Certificate As New System.Security.Cryptography.X509Certificates.X509Certificate()
    ''' <summary>
    ''' Time of the most recent web request, stamped through GetDate by most request methods just
    ''' before they call a proxy.
    ''' </summary>
    Private dtLastWebAcc As Date

    ''' <summary>
    ''' Stamped alongside dtLastWebAcc, mainly by methods that call WebRefTTAdv, so it follows that
    ''' service's last use apart from the other proxies.
    ''' </summary>
    Private g_dtLastAccessOfZalbevan As Date

    ''' <summary>
    ''' Raw certificate bytes set by CreateCerificate; InitWeb imports them immediately afterwards.
    ''' </summary>
    Private CertBytes() As Byte
    ''' <summary>
    ''' Resets session state for every proxy: each gets a new CookieContainer, which discards
    ''' cookies from earlier calls, and the certificate is rebuilt. All five proxy fields must
    ''' already be non-Nothing or the property assignments throw; WebConnection ensures this. There
    ''' is no Try here, so failures propagate to the caller's handler.
    ''' </summary>
    Public Sub InitWeb()
        dtLastWebAcc = GetDate()
        WebRefTTAdv.CookieContainer = New System.Net.CookieContainer
        webRefOtherRep.CookieContainer = New System.Net.CookieContainer
        webRefReports.CookieContainer = New System.Net.CookieContainer
        webTelveVo.CookieContainer = New System.Net.CookieContainer
        WebReportComm.CookieContainer = New System.Net.CookieContainer

        ' Order matters: Import reads CertBytes, which stays Nothing until CreateCerificate fills
        ' it.
        CreateCerificate()
        m_Certificate.Import(CertBytes)
    End Sub
    ''' <summary>
    ''' Starts WebConnection on a new foreground thread and returns at once, so the proxies may
    ''' still be Nothing or unprepared when the caller continues; code issuing requests right after
    ''' this must allow for that. Only a failure to create or start the thread is caught here.
    ''' </summary>
    Public Sub ConnectWevService()
        Try
            Dim thread As New System.Threading.Thread(AddressOf WebConnection)
            thread.Name = "WebConnection"
            thread.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Creates any missing proxies, resets them through InitWeb and attaches the client certificate
    ''' to WebRefTTAdv only. Any exception is logged and skips the remaining steps, leaving the
    ''' proxies partly prepared.
    ''' </summary>
    Private Sub WebConnection()
        Try
            If WebRefTTAdv Is Nothing Then
                WebRefTTAdv = New JalriMex.Service
            End If
            If webRefOtherRep Is Nothing Then
                webRefOtherRep = New OtherReport.Service
            End If
            If webRefReports Is Nothing Then
                webRefReports = New RealReports.Service
            End If
            If webTelveVo Is Nothing Then
                webTelveVo = New Telvevo.Service
            End If
            If WebReportComm Is Nothing Then
                WebReportComm = New ZalbevanReportComm.Service
            End If

            InitWeb()
            ' Removing a matching certificate before adding it keeps ClientCertificates from
            ' gaining another entry on every reconnect; IndexOf matches through the certificate's
            ' Equals.
            If WebRefTTAdv.ClientCertificates.IndexOf(m_Certificate) >= 0 Then
                WebRefTTAdv.ClientCertificates.Remove(m_Certificate)
            End If
            WebRefTTAdv.ClientCertificates.Add(m_Certificate)

            ' ServicePointManager.CertificatePolicy is process-wide, so MyPolicy governs server
            ' certificate checks for every HTTPS connection in the application, not only these
            ' proxies.
            System.Net.ServicePointManager.CertificatePolicy = New MyPolicy
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region " Report request /Responce"

#Region " SendTradeRequest "
    ''' <summary>
    ''' Queues an equity trades report for one client between the two exchange times; the reply
    ''' arrives in webRefReports_TradesReportRequest_NewCompleted. bCloseWaitSign is set only when
    ''' starting the call fails, so after a successful start the wait sign stays up for the
    ''' completion path to handle.
    ''' </summary>
    Public Sub SendTradeRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer)
        ' Send All Trade rexq
        Dim bCloseWaitSign As Boolean = False
        Try
            ' Sent as the request's compress flag; the completion handler decides on decompression
            ' from e.bIsCompress, not from this local.
            Dim bCompressData As Boolean = False

            dtLastWebAcc = GetDate()
            ' GetRandomNum gives this call its own state object; the proxy rejects a second
            ' pending async call that shares a state object, so two quick trade requests with the
            ' bare prefix would collide.
            webRefReports.TradesReportRequest_NewAsync(sClientCode, iExchStartTime, iExchEndTime, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("TradesEquity"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Reading e.Result on a generated proxy's completion args rethrows a failed or cancelled call
    ''' as TargetInvocationException, so that branch means the server call itself failed. A Nothing
    ''' reply is reported as no trades and closes the wait sign; a payload goes to Receiver with
    ''' True marking the equity source.
    ''' </summary>
    Private Sub webRefReports_TradesReportRequest_NewCompleted(ByVal sender As Object, ByVal e As RealReports.TradesReportRequest_NewCompletedEventArgs) Handles webRefReports.TradesReportRequest_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result
            If bResultByte Is Nothing = False Then
                ' Decompress returns Nothing if the stream cannot be inflated.
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_TradesResportRes(bResultByte, True)
                frmMsg.WriteSys("TradeEquity Download Complete and is being processed.... Please wait.")
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("TradeEquity Download Complete. No trade found")
            End If
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Commodity counterpart of SendTradeRequest through WebReportComm; start and end times are
    ''' sent as 0 and the reply reaches WebReportComm_TradesReportRequest_NewCompleted.
    ''' </summary>
    Public Sub SendTradeReportReqForComm(ByVal sClientCode As String)
        ' Send All Trade rexq
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False

            dtLastWebAcc = GetDate()
            WebReportComm.TradesReportRequest_NewAsync(sClientCode, 0, 0, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("CommTrade"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the equity handler, but Handel_TradesResportRes gets False as its second
    ''' argument, marking the commodity source for the shared parser.
    ''' </summary>
    Private Sub WebReportComm_TradesReportRequest_NewCompleted(ByVal sender As Object, ByVal e As ZalbevanReportComm.TradesReportRequest_NewCompletedEventArgs) Handles WebReportComm.TradesReportRequest_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result

            If bResultByte Is Nothing = False Then
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_TradesResportRes(bResultByte, False)
                frmMsg.WriteSys("TradeCommodity Download Complete and is being processed.... Please wait.")
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("TradeCommodity Download Complete. No trade found")
            End If
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub

#End Region

#Region " Login Response "
    ''' <summary>
    ''' Synchronous login call on WebRefTTAdv returning the server's reply bytes, or Nothing after
    ''' any exception because the function value is never assigned on those paths; a WebException
    ''' also shows the connection message.
    ''' </summary>
    Public Function GetLoginResponce(ByVal bBytes() As Byte) As Byte()
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            GetLoginResponce = WebRefTTAdv.LoginRequestNew1(bBytes, False)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

#End Region

#Region " GetBodrahvtt "
    ''' <summary>
    ''' bIsCompress starts False and is tested after the call, so the payload is inflated only if
    ''' the proxy writes the flag back. Returns Nothing on failure.
    ''' </summary>
    Public Function GetBodrahvtt(ByVal sClientCode As String) As Byte()
        Try
            Dim bIsCompress As Boolean = False
            dtLastWebAcc = GetDate()
            GetBodrahvtt = webRefOtherRep.BodrahvttNew(sClientCode, bIsCompress)
            If GetBodrahvtt Is Nothing = False Then
                If bIsCompress = True Then GetBodrahvtt = Decompress(GetBodrahvtt)
            End If
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " GetAvailableMargin "
    ''' <summary>
    ''' Returns the margin reply bytes straight from webRefReports with no decompression step, or
    ''' Nothing if the call throws.
    ''' </summary>
    Public Function GetAvailableMargin(ByVal sClientCode As String, ByVal dClientMargin As Double) As Byte()

        Try
            dtLastWebAcc = GetDate()

            GetAvailableMargin = webRefReports.AvailableMargin_New(sClientCode, dClientMargin)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " GetFnooutStanding "
    ''' <summary>
    ''' bytRes stays Nothing when the call throws, so callers must handle a Nothing return.
    ''' </summary>
    Public Function GetFnooutStanding(ByVal sClientCode As String) As Byte()
        Dim bytRes() As Byte

        Try
            dtLastWebAcc = GetDate()
            bytRes = webRefOtherRep.FnooutStandingNew(sClientCode)
        Catch ex As Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return bytRes
    End Function
#End Region

#Region " GetMarginInfoRequest "
    ''' <summary>
    ''' Synchronous margin information request; reply bytes, or Nothing after any exception.
    ''' </summary>
    Public Function GetMarginInfoRequest(ByVal sClientCode As String) As Byte()
        Try
            dtLastWebAcc = GetDate()
            GetMarginInfoRequest = webRefReports.MarginInfoRequest(sClientCode)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " UploadFile "
    ''' <summary>
    ''' Sends a text payload under a file name through WebRefTTAdv synchronously; failures are
    ''' logged and not reported back to the caller.
    ''' </summary>
    Public Sub UploadFile(ByVal sData As String, ByVal sFileName As String)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.UploadFile(sData, sFileName)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region " SendOrderRequest "
    ''' <summary>
    ''' Queues the equity order report, mirroring SendTradeRequest except that the wait sign is
    ''' closed with True as the first argument, which every order path here uses while trade paths
    ''' pass False.
    ''' </summary>
    Public Sub SendOrderRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer)
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.OrdersReportRequest_NewAsync(sClientCode, iExchStartTime, iExchEndTime, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("Order"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles webRefReports order replies; True tells Handel_OrderReportRes the data is equity.
    ''' Only an empty reply or an exception closes the wait sign here.
    ''' </summary>
    Private Sub WebRefTTAdv_OrdersReportRequest_NewCompleted(ByVal sender As Object, ByVal e As RealReports.OrdersReportRequest_NewCompletedEventArgs) Handles webRefReports.OrdersReportRequest_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If e.bIsCompress Then bResByte = Decompress(bResByte)
                Receiver.Handel_OrderReportRes(bResByte, True)
                frmMsg.WriteSys("Equity Orders Detail Download Complete and is being processed.... Please wait.")
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("Equity Orders Detail Download Complete - No order found")
            End If
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity order report through WebReportComm with both times 0; the reply lands in
    ''' WebReportComm_OrdersReportRequest_NewCompleted.
    ''' </summary>
    Public Sub SendOrderReportRequestForComm(ByVal sClientCode As String)
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False

            dtLastWebAcc = GetDate()
            WebReportComm.OrdersReportRequest_NewAsync(sClientCode, 0, 0, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("OrderReqport"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity mirror of the equity order handler, passing False to Handel_OrderReportRes.
    ''' </summary>
    Private Sub WebReportComm_OrdersReportRequest_NewCompleted(ByVal sender As Object, ByVal e As ZalbevanReportComm.OrdersReportRequest_NewCompletedEventArgs) Handles WebReportComm.OrdersReportRequest_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If e.bIsCompress Then bResByte = Decompress(bResByte)
                Receiver.Handel_OrderReportRes(bResByte, False)
                frmMsg.WriteSys("Commodity Orders Detail Download Complete and is being processed.... Please wait.")
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("Commodity Orders Detail Download Complete - No order found")
            End If
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
#End Region

#End Region

#Region " Forgot Password "
    ''' <summary>
    ''' Returns the server's reply string. A WebException leaves the result Nothing, while any other
    ''' exception returns the exception's message, so a caller sees a local error as ordinary text.
    ''' </summary>
    Public Function SendForgotPasswordReqForClient(ByVal sClientCode As String, ByVal sPanNo As String, ByVal sDOB As String, ByVal sMobileNo As String) As String
        Try
            dtLastWebAcc = GetDate()
            SendForgotPasswordReqForClient = WebRefTTAdv.ForgotPassword(sClientCode, sPanNo, sDOB, sMobileNo)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendForgotPasswordReqForClient = ex.Message.ToString
        End Try
    End Function
    ''' <summary>
    ''' Failure handling matches SendForgotPasswordReqForClient: Nothing after a WebException, the
    ''' message text after other errors.
    ''' </summary>
    Public Function SendForgotPasswordReqForManager(ByVal sClientCode As String, ByVal sOwnerID As String, ByVal sIWIN As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            SendForgotPasswordReqForManager = WebRefTTAdv.ForgotPassword_Manager(sOwnerID, sIWIN)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendForgotPasswordReqForManager = ex.Message.ToString
        End Try
    End Function
    ''' <summary>
    ''' Requests a password reset of the given type synchronously, with the same return rules as the
    ''' forgot-password calls.
    ''' </summary>
    Public Function ResetPasswordReq(ByVal sClientCode As String, ByVal iRequestType As Integer) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ResetPasswordReq = WebRefTTAdv.ForgotPassword_PWDResetNew(sClientCode, iRequestType)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ResetPasswordReq = ex.Message.ToString
        End Try
    End Function
    ''' <summary>
    ''' Calltype 0 starts an async lookup and returns Nothing at once, the owner code later reaching
    ''' BAQTGetOwnerCode through the completion handler; any other value blocks and returns the
    ''' code. Example: GetOwnerCodeReq(code, 1) returns the string, GetOwnerCodeReq(code, 0) returns
    ''' Nothing.
    ''' </summary>
    Public Function GetOwnerCodeReq(ByVal sClientCode As String, ByVal Calltype As Integer) As String

        Try

            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            If Calltype = 0 Then
                WebRefTTAdv.ForgotPassword_GetOwnerCodeAsync(sClientCode, GetRandomNum("GetOwnerCodeReq"))
                Exit Function
            Else
                GetOwnerCodeReq = WebRefTTAdv.ForgotPassword_GetOwnerCode(sClientCode)
            End If

        Catch ex As Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetOwnerCodeReq = ex.Message.ToString
        End Try
    End Function
    ''' <summary>
    ''' Only the async branch of GetOwnerCodeReq lands here; a failed call surfaces when e.Result is
    ''' read and is logged without calling BAQTGetOwnerCode.
    ''' </summary>
    Private Sub WebRefTTAdv_ForgotPassword_GetOwnerCodeCompleted(ByVal sender As Object, ByVal e As JalriMex.ForgotPassword_GetOwnerCodeCompletedEventArgs) Handles WebRefTTAdv.ForgotPassword_GetOwnerCodeCompleted
        Try
            BAQTGetOwnerCode(e.Result)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " PasswordChangeRequest "
    ''' <summary>
    ''' Sends the pre-built password change bytes and returns the reply, or Nothing on failure.
    ''' </summary>
    Public Function PasswordChangeRequest(ByVal Bytes() As Byte) As Byte()
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            PasswordChangeRequest = WebRefTTAdv.PasswordChangeRequest(Bytes)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " SetPLMONOFFReq "
    ''' <summary>
    ''' Returns True only when the service call returns without throwing; both failure branches
    ''' yield False, the WebException one through the Boolean default. The login's MAC address, disk
    ''' serial and machine ID go along with g_OrderRequestCode.
    ''' </summary>
    Public Function SetPLMONOFFReq(ByVal iStatus As Integer, ByVal iCount As Short) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.SetPLMRequest_New1(iStatus, g_OrderRequestCode, GlobalParam.stLogin.MACAddress, GlobalParam.stLogin.HDSerialNumber, GlobalParam.stLogin.MachineID, iCount)
            SetPLMONOFFReq = True
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetPLMONOFFReq = False
        End Try
    End Function
    ''' <summary>
    ''' Same True/False contract as SetPLMONOFFReq, without the machine identifiers.
    ''' </summary>
    Public Function SetBindingONOFFReq(ByVal iStatus As Integer, ByVal iCount As Short) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.SetBindingRequest_New1(iStatus, g_OrderRequestCode, iCount)
            SetBindingONOFFReq = True
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SetBindingONOFFReq = False
        End Try
    End Function
#End Region

#Region " ReqForScripDetail "
    ''' <summary>
    ''' Routes by exchange code: "N" or "B" go to webRefReports, "M" to WebReportComm, and any other
    ''' code sends nothing. CChar sends only the first character of each string.
    ''' </summary>
    Public Sub ReqForScripDetail(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String)
        Try
            dtLastWebAcc = GetDate()

            If sExch = "N" Or sExch = "B" Then
                webRefReports.GetScripDetailNew1Async(lScripCode, CChar(sExch), CChar(sExchType), GlobalParam.stLogin.ConnectionType, GetRandomNum("ScripDetail"))
            ElseIf sExch = "M" Then
                WebReportComm.GetScripDetailNew1Async(lScripCode, CChar(sExch), CChar(sExchType), GlobalParam.stLogin.ConnectionType, GetRandomNum("ScripDetail"))
            End If
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Feeds the equity scrip detail to whichever of the security-info and market-depth windows
    ''' currently exist; both may receive it.
    ''' </summary>
    Private Sub webRefReports_GetScripDetailNew1Completed(ByVal sender As Object, ByVal e As RealReports.GetScripDetailNew1CompletedEventArgs) Handles webRefReports.GetScripDetailNew1Completed
        Try
            If Not objSecurityInfo Is Nothing Then objSecurityInfo.SetScripDetailInfoEquit(e.Result)
            If Not frmMarketDep Is Nothing Then frmMarketDep.SetScripDetailInfoEquity(e.Result)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A failed call surfaces from e.Result as TargetInvocationException and falls to the general
    ''' Exception branch, where it is only logged.
    ''' </summary>
    Private Sub WebReportComm_GetScripDetailNew1Completed(ByVal sender As Object, ByVal e As ZalbevanReportComm.GetScripDetailNew1CompletedEventArgs) Handles WebReportComm.GetScripDetailNew1Completed
        Try
            If Not objSecurityInfo Is Nothing Then objSecurityInfo.SetScripDetailInfoCommodity(e.Result)
            If Not frmMarketDep Is Nothing Then frmMarketDep.SetScripDetailInfoCommodity(e.Result)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " GetLatestScripChange "
    ''' <summary>
    ''' Asks for scrip master changes since LastReqDT; the state prefix is exchange plus type, e.g.
    ''' "N" and "C" give "NC".
    ''' </summary>
    Public Sub GetLatestScripChange(ByVal LastReqDT As DateTime, ByVal sExch As String, ByVal sExchType As String)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.GetLatestScripChangesAsync(LastReqDT, sExch, sExchType, GetRandomNum(sExch + sExchType))

        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the change bytes to a new ScripMaster and applies them with UpdateScrip on a separate
    ''' thread, so this handler returns at once; every reply gets its own ScripMaster and thread, so
    ''' overlapping replies are applied concurrently. This path does no decompression.
    ''' </summary>
    Private Sub WebRefTTAdv_GetLatestScripChangesCompleted(ByVal sender As Object, ByVal e As JalriMex.GetLatestScripChangesCompletedEventArgs) Handles WebRefTTAdv.GetLatestScripChangesCompleted
        Try

            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing Then Exit Sub
            Dim oScripMastr As New ScripMaster
            oScripMastr.ScripChangeByte = bResByte
            Dim oThread As New System.Threading.Thread(AddressOf oScripMastr.UpdateScrip)
            oThread.Start()

        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " HoldingRequest "
    ''' <summary>
    ''' Sends both the equity and the commodity holding requests; if starting the first throws, the
    ''' second is not sent. Failure sets fReports.WaitSignForOrderTrade to CloseForHolding instead
    ''' of calling CloseWaitSignForOdinBooks.
    ''' </summary>
    Public Sub HoldingRequestWeb(ByVal ClientCode As String)
        ' Holding req
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()

            webRefReports.HoldingRequestAsync(ClientCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("Holding"))
            WebReportComm.HoldingRequestAsync(ClientCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("HoldingComm"))
        Catch ex1 As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex1.Message)
            ErrorLog(ex1.StackTrace, ex1.ToString)
        Catch ex2 As Exception
            bCloseWaitSign = True
            ErrorLog(ex2.StackTrace, ex2.ToString)
        Finally
            If bCloseWaitSign Then
                fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Equity holding reply; the message is written before Receiver processes the data, and an
    ''' empty reply or failure marks the holding wait sign for closing.
    ''' </summary>
    Private Sub WebRefTTAdv_HoldingRequestCompleted(ByVal sender As Object, ByVal e As RealReports.HoldingRequestCompletedEventArgs) Handles webRefReports.HoldingRequestCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If e.bIsCompress Then bResByte = Decompress(bResByte)
                frmMsg.WriteSys("Holding detail download complete.")
                Receiver.Handel_HoldingResponseWeb(bResByte)
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("No holding for this ID")
            End If

        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then
                fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Commodity holding reply, parsed by Handel_CommHoldingResponseWeb instead of the equity
    ''' parser.
    ''' </summary>
    Private Sub WebReportComm_HoldingRequestCompleted(ByVal sender As Object, ByVal e As ZalbevanReportComm.HoldingRequestCompletedEventArgs) Handles WebReportComm.HoldingRequestCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If e.bIsCompress Then bResByte = Decompress(bResByte)
                frmMsg.WriteSys("Holding detail download complete for commodity.")
                Receiver.Handel_CommHoldingResponseWeb(bResByte)
            Else
                bCloseWaitSign = True
                frmMsg.WriteSys("No holding in commodity for this ID")
            End If

        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then
                fReports.WaitSignForOrderTrade = frmReport.WaitSignCloseStatus.CloseForHolding
            End If
        End Try
    End Sub
#End Region

#Region " Get Tick chart request "
    ''' <summary>
    ''' Returns without sending when BlockRequest_VSAT refuses the intraday chart request; otherwise
    ''' queues the tick request whose reply becomes a chart in frmMDI.
    ''' </summary>
    Public Sub TickDataReq(ByVal bytes() As Byte)
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.IntraDayChart) = False Then
                Exit Sub
            End If
            dtLastWebAcc = GetDate()
            Dim bCompressData As Boolean = False
            webRefReports.TickDataRequestAsync(bytes, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("Tick"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks for Nothing twice because Decompress returns Nothing on a bad stream; the chart is
    ''' drawn only if CheckValidStruct accepts the bytes.
    ''' </summary>
    Private Sub WebRefTTAdv_Handel_TickDataRequestCompleted(ByVal sender As Object, ByVal e As RealReports.TickDataRequestCompletedEventArgs) Handles webRefReports.TickDataRequestCompleted
        Try
            Dim bRetByte() As Byte = e.Result
            If bRetByte Is Nothing = False Then
                If e.bIsCompress Then bRetByte = Decompress(bRetByte)
                If bRetByte Is Nothing Then Exit Sub
                If CheckValidStruct(bRetByte) = False Then Exit Sub
                frmMDI.CreateChart(bRetByte)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " GetPreviousChartReq "
    ''' <summary>
    ''' Requests an earlier day's intraday chart for one scrip; iDay goes to the service unchanged.
    ''' </summary>
    Public Sub GetPreviousChartReq(ByVal lScripCode As Long, ByVal sExch As String, ByVal sExchType As String, ByVal iDay As Integer)
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.GetLastIntraDayChartNewAsync(lScripCode, iDay, sExch, sExchType, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("PreviouTick"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the previous-day chart from the reply; unlike the tick handler it does not run
    ''' CheckValidStruct first.
    ''' </summary>
    Private Sub WebRefTTAdv_GetLastIntraDayChartNewCompleted(ByVal sender As Object, ByVal e As RealReports.GetLastIntraDayChartNewCompletedEventArgs) Handles webRefReports.GetLastIntraDayChartNewCompleted
        Try
            Dim bRetByte() As Byte = e.Result
            If bRetByte Is Nothing = False Then
                If e.bIsCompress Then bRetByte = Decompress(bRetByte)
                frmMDI.CreatePreviousChart(bRetByte)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Get EOD chart request "

#Region " MappClientRequest "
    ''' <summary>
    ''' Requests the clients mapped to an admin code; the reply is handed as received to
    ''' Receiver.Handel_MappedClientsResponse.
    ''' </summary>
    Public Sub MappClientRequest(ByVal sAdminCode As String)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.MappedClientsRequestNewAsync(sAdminCode, GetRandomNum("MappClient"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub WebRefTTAdv_MappedClientsRequestNewCompleted(ByVal sender As Object, ByVal e As JalriMex.MappedClientsRequestNewCompletedEventArgs) Handles WebRefTTAdv.MappedClientsRequestNewCompleted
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

    ''' <summary>
    ''' Gated by BlockRequest_VSAT for the historical chart feature, as TickDataReq is for intraday
    ''' charts.
    ''' </summary>
    Public Sub EODRequest(ByVal Bytes() As Byte)
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.HistoricalChart) = False Then
                Exit Sub
            End If
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.EODRequestAsync(Bytes, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("EOD"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' EOD chart bytes go to Receiver.Handel_EODChart after optional decompression; a Nothing reply
    ''' is ignored.
    ''' </summary>
    Private Sub WebRefTTAdv_EODRequestCompleted(ByVal sender As Object, ByVal e As RealReports.EODRequestCompletedEventArgs) Handles webRefReports.EODRequestCompleted
        Try
            Dim bRetByte() As Byte = e.Result
            If bRetByte Is Nothing = False Then
                If e.bIsCompress Then bRetByte = Decompress(bRetByte)
                Receiver.Handel_EODChart(bRetByte)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " Order request "

#Region " GetRandomNum() "
    ''' <summary>
    ''' Builds an async state string from the prefix, the current date-time text and a random number
    ''' from 1 to 999998, e.g. "Holding" + date text + "40213". If that fails, the fallback drops
    ''' the date and narrows the range to 1 to 799, so repeats become far more likely. Order
    ''' callbacks split this string on "|", so prefixes carrying fields must place them before the
    ''' date part.
    ''' </summary>
    Private Function GetRandomNum(ByVal sData As String) As String
        Try
            GetRandomNum = sData & CStr(GetDate()) & CStr(m_lRnd.Next(1, 999999))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetRandomNum = sData & CStr(m_lRnd.Next(1, 800))
        End Try
    End Function
#End Region

#Region " SendOrderOnWeb() "
    ''' <summary>
    ''' Returns True once the order is queued, not when it is accepted; the outcome arrives in one
    ''' of the two completion handlers. bForEquity picks the equity call, which takes an extra 0
    ''' argument, or the commodity call. Any exception while queuing marks the local order failed
    ''' and informs the user.
    ''' </summary>
    Public Function SendOrderOnWeb(ByVal Bytes() As Byte, ByVal sClientCode As String, ByVal bProCli As Boolean, ByVal iLocalOrderID As Integer, ByVal bForEquity As Boolean) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()

            If bForEquity Then
                ' The state "Order|<client>|<local id>|" plus the GetRandomNum suffix lets the
                ' completion handlers recover both values: for client ABC and id 42, Split on "|"
                ' gives "Order", "ABC", "42" and the suffix. A client code containing "|" would
                ' shift these positions.
                WebRefTTAdv.OrderEntryRequestWithReplyNewAsync(sClientCode, iLocalOrderID, Bytes, GlobalParam.InteractiveLocalIP, bProCli, GlobalParam.iClientType, 0, GetRandomNum("Order|" & sClientCode & "|" & iLocalOrderID & "|"))
            Else
                WebRefTTAdv.OrderEntryRequestForCommWithReplyAsync(sClientCode, iLocalOrderID, Bytes, GlobalParam.InteractiveLocalIP, bProCli, GlobalParam.iClientType, GetRandomNum("Order|" & sClientCode & "|" & iLocalOrderID & "|"))
            End If
            SendOrderOnWeb = True
        Catch ex As System.Net.WebException
            FailedToSendOrder(iLocalOrderID)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, sClientCode)
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            SendOrderOnWeb = False
        Catch ex As Exception
            FailedToSendOrder(iLocalOrderID)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, sClientCode)
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            SendOrderOnWeb = False
        End Try
    End Function
    ''' <summary>
    ''' Non-empty reply bytes go to Receiver.AcceptData_UDP, the entry point also used for other
    ''' order messages here. On failure the local order id and client code are read back from
    ''' UserState positions 2 and 1 to mark the order failed.
    ''' </summary>
    Private Sub WebRefTTAdv_OrderEntryRequestWithReplyNewCompleted(ByVal sender As Object, ByVal e As JalriMex.OrderEntryRequestWithReplyNewCompletedEventArgs) Handles WebRefTTAdv.OrderEntryRequestWithReplyNewCompleted
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If bResByte.Length > 0 Then
                    Receiver.AcceptData_UDP(bResByte)
                End If
            End If
        Catch ex As System.Reflection.TargetInvocationException
            FailedToSendOrder(Split(e.UserState, "|")(2))
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, Split(e.UserState, "|")(1))
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
        Catch ex As Exception
            FailedToSendOrder(Split(e.UserState, "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, Split(e.UserState, "|")(1))
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity counterpart with identical handling of the reply and of failures.
    ''' </summary>
    Private Sub WebRefTTAdv_OrderEntryRequestForCommWithReplyCompleted(ByVal sender As Object, ByVal e As JalriMex.OrderEntryRequestForCommWithReplyCompletedEventArgs) Handles WebRefTTAdv.OrderEntryRequestForCommWithReplyCompleted
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                If bResByte.Length > 0 Then
                    Receiver.AcceptData_UDP(bResByte)
                End If
            End If
        Catch ex As System.Reflection.TargetInvocationException
            FailedToSendOrder(Split(e.UserState, "|")(2))
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, Split(e.UserState, "|")(1))
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
        Catch ex As Exception
            FailedToSendOrder(Split(e.UserState, "|")(2))
            frmMDI.Write2MsgBoard("Failed to send. Reason: Due to connection fail, Application not able to place this order", True, 1, Split(e.UserState, "|")(1))
            frmMsg.ConfirmationsMess("Failed to send. Reason: Due to connection fail, Application not able to place this order", False, False)
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Synchronous validation call with a fixed second argument of 2; returns the service string,
    ''' or empty after any error, and does not stamp the access times.
    ''' </summary>
    Public Function OTCValidation(ByVal p_Byte() As Byte) As String
        Try
            OTCValidation = WebRefTTAdv.VIPAuth(p_Byte, 2)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            OTCValidation = ""
        End Try

    End Function

#Region " SendXmittedOrderOnWeb() "
    ''' <summary>
    ''' Queues an order through WebRefTTAdv and returns True once queued. Only a WebException shows
    ''' the not-placed messages; other errors are logged and return False.
    ''' </summary>
    Public Function SendXmittedOrderOnWeb(ByVal Bytes() As Byte, ByVal sClientCode As String, ByVal bProCli As Boolean, ByVal iLocalOrderID As Integer) As Boolean
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.OrderEntryRequestForXmittedAsync(sClientCode, Bytes, GlobalParam.InteractiveLocalIP, bProCli, GetRandomNum("XmittedOrder" & sClientCode))
            SendXmittedOrderOnWeb = True
        Catch ex As System.Net.WebException
            frmMDI.Write2MsgBoard("Due to connection fail, Application not able to place this order", True, 1, "")
            frmMsg.ConfirmationsMess("Due to connection fail, Application not able to place this order")
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
            SendXmittedOrderOnWeb = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            SendXmittedOrderOnWeb = False
        End Try
    End Function
    ''' <summary>
    ''' A failed call, surfacing from e.Result, shows the same not-placed messages as
    ''' SendXmittedOrderOnWeb.
    ''' </summary>
    Private Sub WebRefTTAdv_OrderEntryRequestForXmittedCompleted(ByVal sender As Object, ByVal e As JalriMex.OrderEntryRequestForXmittedCompletedEventArgs) Handles WebRefTTAdv.OrderEntryRequestForXmittedCompleted
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                Dim bVal As Boolean
                bVal = CheckValidStruct(bResByte)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
            frmMDI.Write2MsgBoard("Due to connection fail, Application not able to place this order", True, 1, "")
            frmMsg.ConfirmationsMess("Due to connection fail, Application not able to place this order")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#End Region
#Region " Others "

#Region " HO Call "
    ''' <summary>
    ''' Requests calls since dtFromDt; the reply is inflated if flagged and passed to
    ''' Receiver.Handel_5PCalls tagged as coming from the web.
    ''' </summary>
    Public Sub SendHOCallReq(ByVal dtFromDt As DateTime)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim bCompress As Boolean = False
            WebRefTTAdv.HOCallRequestNew1Async(dtFromDt, bCompress, GetRandomNum("HOCall"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub WebRefTTAdv_HOCallRequestNew1Completed(ByVal sender As Object, ByVal e As JalriMex.HOCallRequestNew1CompletedEventArgs) Handles WebRefTTAdv.HOCallRequestNew1Completed
        Try
            Dim bByte() As Byte = e.Result
            If bByte Is Nothing Then Exit Sub
            If e.bIsCompress Then bByte = Decompress(bByte)
            Receiver.Handel_5PCalls(bByte, DataSender.Web)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " SetSelectedClientOnWeb "
    ''' <summary>
    ''' Only refreshes dtLastWebAcc; no service is contacted.
    ''' </summary>
    Public Sub SetSelectedClientOnWeb(ByVal sClientCode As String)
        Try
            dtLastWebAcc = GetDate()
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Check Dll"
    ''' <summary>
    ''' Sends the DLL names to WebRefTTAdv and returns its answer string, or Nothing on failure.
    ''' </summary>
    Public Function CheckTradeLineDll(ByVal sDLLNames As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            CheckTradeLineDll = WebRefTTAdv.CheckDLLsVersionForManager(sDLLNames)

        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
#End Region

#Region " GetAllClientOrderRequest"
    ''' <summary>
    ''' Queues an order report for every client under a manager, using the order wait-sign arguments
    ''' (True, False).
    ''' </summary>
    Public Sub GetAllClientOrderRequest(ByVal sManagerCode As String)
        ' Send All Client order req
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.OrderRequestForAllClientAsync(sManagerCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("OrdersAll"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the completion message even for an empty reply; the wait sign is closed only for an
    ''' empty reply or a failure.
    ''' </summary>
    Private Sub WebRefTTAdv_OrderRequestForAllClientCompleted(ByVal sender As Object, ByVal e As RealReports.OrderRequestForAllClientCompletedEventArgs) Handles webRefReports.OrderRequestForAllClientCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result
            If bResultByte Is Nothing = False Then
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_OrderReportRes(bResultByte, True)
            Else
                bCloseWaitSign = True
            End If
            frmMsg.WriteSys("Orders Detail For All Client Download Complete")
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity version through WebReportComm; reusing the "OrdersAll" prefix still gives a
    ''' distinct state because GetRandomNum appends time and a random number.
    ''' </summary>
    Public Sub GetAllClientOrderRequestComm(ByVal sManagerCode As String)
        ' Send All Client order req
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            WebReportComm.OrderRequestForAllClientAsync(sManagerCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("OrdersAll"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity all-client orders; False marks the source for Handel_OrderReportRes.
    ''' </summary>
    Private Sub WebReportComm_OrderRequestForAllClientCompleted(ByVal sender As Object, ByVal e As ZalbevanReportComm.OrderRequestForAllClientCompletedEventArgs) Handles WebReportComm.OrderRequestForAllClientCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result
            If bResultByte Is Nothing = False Then
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_OrderReportRes(bResultByte, False)
            Else
                bCloseWaitSign = True
            End If
            frmMsg.WriteSys("Orders Detail Of Commodity For All Client Download Complete")
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(True, False)
        End Try
    End Sub
#End Region

#Region " GetAllClinetTradeRequest "
    ''' <summary>
    ''' All-client trade report through webRefReports; trade paths close the wait sign with (False,
    ''' False).
    ''' </summary>
    Public Sub GetAllClinetTradeRequest(ByVal sManagerCode As String)

        ' Send All Client Trade
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            webRefReports.TradeReqForAllClient_NewAsync(sManagerCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("TradesAll"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Equity all-client trades, with the same empty-reply rule as the all-client order handler.
    ''' </summary>
    Private Sub WebRefTTAdv_TradeReqForAllClient_NewCompleted(ByVal sender As Object, ByVal e As RealReports.TradeReqForAllClient_NewCompletedEventArgs) Handles webRefReports.TradeReqForAllClient_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result
            If bResultByte Is Nothing = False Then
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_TradesResportRes(bResultByte, True)
            Else
                bCloseWaitSign = True
            End If
            frmMsg.WriteSys("TradeEquity Download Complete")
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity all-client trade request through WebReportComm.
    ''' </summary>
    Public Sub GetAllClinetTradeRequestComm(ByVal sManagerCode As String)

        ' Send All Client Trade
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bCompressData As Boolean = False
            dtLastWebAcc = GetDate()
            WebReportComm.TradeReqForAllClient_NewAsync(sManagerCode, GlobalParam.stLogin.ConnectionType, bCompressData, GetRandomNum("TradesAll"))
        Catch ex As System.Net.WebException
            bCloseWaitSign = True
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Commodity all-client trades; False marks the source for Handel_TradesResportRes.
    ''' </summary>
    Private Sub WebReportComm_TradeReqForAllClient_NewCompleted(ByVal sender As Object, ByVal e As ZalbevanReportComm.TradeReqForAllClient_NewCompletedEventArgs) Handles WebReportComm.TradeReqForAllClient_NewCompleted
        Dim bCloseWaitSign As Boolean = False
        Try
            Dim bResultByte() As Byte = e.Result
            If bResultByte Is Nothing = False Then
                If e.bIsCompress Then bResultByte = Decompress(bResultByte)
                Receiver.Handel_TradesResportRes(bResultByte, False)
            Else
                bCloseWaitSign = True
            End If
            frmMsg.WriteSys("TradeCommodity Download Complete")
        Catch ex As System.Reflection.TargetInvocationException
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            bCloseWaitSign = True
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            If bCloseWaitSign Then CloseWaitSignForOdinBooks(False, False)
        End Try
    End Sub

#End Region

#Region " Indices "
    ''' <summary>
    ''' Queues an index snapshot request; the completion handler splits the reply into records.
    ''' </summary>
    Public Sub GetIndiceValue()
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.GetIndiceValueAsync(GetRandomNum("Indice"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parses a header followed by NoOfRecords fixed-size index records. Sizes come from
    ''' Marshal.SizeOf; the bytes after the header are copied into ib, and each loop reads one
    ''' record from the front of tbl, then re-copies ib from just past the records already read.
    ''' Example: with an H-byte header and R-byte records, record k starts at H + k*R in the reply.
    ''' </summary>
    Private Sub WebRefTTAdv_GetIndiceValueCompleted(ByVal sender As Object, ByVal e As JalriMex.GetIndiceValueCompletedEventArgs) Handles WebRefTTAdv.GetIndiceValueCompleted
        Try
            Dim bResByte() As Byte = e.Result

            If bResByte Is Nothing Then Exit Sub
            If CheckValidStruct(bResByte) = False Then Exit Sub
            Dim objIndice As New ShowBcast

            Dim stMCastHeader As New Custom.MSG_HEADER2
            Dim sExch As Char
            Dim sExchType As Char
            Dim ibEncode() As Byte
            Dim iHeaderSize As Integer
            Dim iTableSize As Integer
            Dim ib() As Byte
            Dim tbl() As Byte
            Dim stRecord As New MCastTransmit.Indices_Trans.NSEIndices

            iHeaderSize = 0
            iTableSize = 0

            iHeaderSize = System.Runtime.InteropServices.Marshal.SizeOf(stMCastHeader)

            ReDim ib(bResByte.Length - iHeaderSize)

            Array.Copy(bResByte, iHeaderSize, ib, 0, bResByte.Length - iHeaderSize)

            stMCastHeader = BuildStru(bResByte, stMCastHeader.GetType)
            ReDim tbl(ib.Length)
            tbl = ib
            Dim x As Integer
            For x = 0 To stMCastHeader.NoOfRecords - 1
                stRecord = BuildStru(tbl, stRecord.GetType)

                ' iTableSize is the total size of the records read so far, i.e. the offset into ib
                ' of the next record.
                iTableSize = iTableSize + System.Runtime.InteropServices.Marshal.SizeOf(stRecord)
                ReDim tbl(ib.Length - iTableSize)
                Array.Copy(ib, iTableSize, tbl, 0, ib.Length - iTableSize)
                ' Index IDs map to exchange and type in order: up to 7 gives N/C, the Sensex value
                ' gives B/C, other IDs below 17 give M/D, and the rest N/X. The checks run in
                ' sequence, so Sensex is tested only for IDs above 7; e.g. ID 12, if not Sensex,
                ' becomes M/D and ID 20 becomes N/X.
                If CInt(stRecord.IndexID) <= 7 Then
                    sExch = "N"
                    sExchType = "C"
                ElseIf stRecord.IndexID = MCastTransmit.Indices_Trans.IndicesNameEnum.Sensex Then
                    sExch = "B"
                    sExchType = "C"
                ElseIf CInt(stRecord.IndexID) < 17 Then
                    sExch = "M"
                    sExchType = "D"
                Else
                    sExch = "N"
                    sExchType = "X"
                End If
                objIndice.ShowIndices(stRecord, sExch, sExchType)
            Next
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "SendRequestForConfirmation()"
    ''' <summary>
    ''' Polls for the exchange confirmation of one broker order: stops once the count reaches 10,
    ''' waits 2 seconds before the first poll and 1 second before later ones, and polls only while
    ''' the first matching row in g_DSOrderHistory still has status OrdStatusPrepforExch. The Sleep
    ''' blocks the calling thread, including the thread raising GetExchConfirmationCompleted when
    ''' called from there.
    ''' </summary>
    Public Sub SendRequestForConfirmation(ByVal p_lBrokerOrderID As Long, ByVal p_iRequestCount As Short)
        Try
            If p_iRequestCount >= 10 Then Exit Sub
            If p_iRequestCount = 0 Then
                System.Threading.Thread.Sleep(2000)
            Else
                System.Threading.Thread.Sleep(1000)
            End If
            Dim sFilter As String
            Dim arrDataRow() As DataRow
            ' The id is quoted as text in the DataTable filter, e.g. BrokerOrderId='1234567'.
            sFilter = "BrokerOrderId='" & p_lBrokerOrderID & "'"

            arrDataRow = GetDataRow(g_DSOrderHistory, sFilter)

            If arrDataRow.GetUpperBound(0) >= 0 Then
                If arrDataRow(0)("Status") = OrdStatusPrepforExch Then
                    ' Sends count + 1, so a chain started at 0 sends 1, 2 and so on; if the server
                    ' echoes the count back, the echo of 10 stops the chain at the guard above,
                    ' giving at most 10 polls.
                    WebRefTTAdv.GetExchConfirmationAsync(p_lBrokerOrderID, p_iRequestCount + 1, GetRandomNum("ExchConfirmation"))
                End If
            End If
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replies of 2 to 8 bytes are read as a GetExchConfirmation struct whose order id and count
    ''' drive the next poll; replies of 9 bytes or more are passed to Receiver.AcceptData_UDP. A
    ''' Nothing or 1-byte reply ends the chain.
    ''' </summary>
    Private Sub WebRefTTAdv_GetExchConfirmationCompleted(ByVal sender As Object, ByVal e As JalriMex.GetExchConfirmationCompletedEventArgs) Handles WebRefTTAdv.GetExchConfirmationCompleted
        Try
            Dim bResByte() As Byte = e.Result
            Dim stExchResp As New Custom.GetExchConfirmation
            If bResByte Is Nothing = False AndAlso bResByte.Length > 1 Then
                If bResByte.Length < 9 Then
                    stExchResp = BuildStru(bResByte, stExchResp.GetType)
                    ' SendRequestForConfirmation sleeps before polling, so this handler's thread
                    ' waits 1 or 2 seconds per round.
                    SendRequestForConfirmation(stExchResp.BrokerOrderID, stExchResp.RequestCount)
                Else
                    Receiver.AcceptData_UDP(bResByte)
                End If
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " GetOrderInformationReq "
    ''' <summary>
    ''' Each item is a comma-separated line of at least 8 fields: six sent as text, the seventh's
    ''' first character converted to its character code and sent as a Byte, the eighth parsed as
    ''' Double. A 100 ms pause follows each request, so 20 items block the caller for about 2
    ''' seconds; an exception abandons the rest of the list.
    ''' </summary>
    Public Sub SendOrderInformationReq(ByVal ArrData As ArrayList)
        Try
            dtLastWebAcc = GetDate()
            Dim j As Integer
            Dim arrStr() As String
            For j = 0 To ArrData.Count - 1
                arrStr = Split(ArrData(j), ",")
                webRefReports.GetOrderInformationNewAsync(arrStr(0), arrStr(1), arrStr(2), arrStr(3), arrStr(4), arrStr(5), CByte(Asc(arrStr(6))), CDbl(arrStr(7)), GetRandomNum("OrderInfomation"))
                System.Threading.Thread.Sleep(100)
            Next
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each order information reply enters Receiver.AcceptData_UDP like other order messages.
    ''' </summary>
    Private Sub WebRefTTAdv_GetOrderInformationNewCompleted(ByVal sender As Object, ByVal e As RealReports.GetOrderInformationNewCompletedEventArgs) Handles webRefReports.GetOrderInformationNewCompleted
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing = False Then
                Receiver.AcceptData_UDP(bResByte)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "SendTradeInformationReq"
    ''' <summary>
    ''' Each item is "field0,field1" with field1 parsable as Long; field1 is also added to the state
    ''' prefix, e.g. "ABC,98765" uses "TradeCon98765". Requests are queued back to back with no
    ''' delay.
    ''' </summary>
    Public Sub SendTradeInformationReq(ByVal arrData As ArrayList)
        Try
            dtLastWebAcc = GetDate()
            Dim j As Integer
            For j = 0 To arrData.Count - 1
                webRefReports.GetTradeConfirmationAsync(Split(arrData(j), ",")(0), CLng(Split(arrData(j), ",")(1)), GetRandomNum("TradeCon" & Split(arrData(j), ",")(1)))
            Next
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same header-then-records layout as the indices reply, with CommonTrade records. Each record
    ''' goes to Receiver.UpdateTradeData with exchange and type bytes turned into characters and the
    ''' source marked as Web; iTotSize starts at 0 and grows by one record size per loop.
    ''' </summary>
    Private Sub webRefReports_GetTradeConfirmationCompleted(ByVal sender As Object, ByVal e As RealReports.GetTradeConfirmationCompletedEventArgs) Handles webRefReports.GetTradeConfirmationCompleted
        Try
            Dim bResByte() As Byte = e.Result
            Dim stTradeHDR As New Custom.MSG_HEADER2
            Dim bytAllTrade() As Byte
            Dim j As Integer
            Dim iHeaderSize As Integer
            Dim ibEncode() As Byte
            Dim stTradeRecord As New Custom.CommonTrade
            Dim iTotSize As Integer
            If bResByte Is Nothing = False Then
                If CheckValidStruct(bResByte) = False Then Exit Sub
                stTradeHDR = BuildStru(bResByte, stTradeHDR.GetType)
                iHeaderSize = Runtime.InteropServices.Marshal.SizeOf(stTradeHDR)
                ReDim bytAllTrade(bResByte.Length - iHeaderSize)
                Array.Copy(bResByte, iHeaderSize, bytAllTrade, 0, bResByte.Length - iHeaderSize)
                ReDim ibEncode(bytAllTrade.Length)
                ibEncode = bytAllTrade
                For j = 0 To stTradeHDR.NoOfRecords - 1
                    stTradeRecord = BuildStru(ibEncode, stTradeRecord.GetType)
                    iTotSize = iTotSize + Runtime.InteropServices.Marshal.SizeOf(stTradeRecord)
                    ReDim ibEncode(bytAllTrade.Length - iTotSize)
                    Array.Copy(bytAllTrade, iTotSize, ibEncode, 0, bytAllTrade.Length - iTotSize)
                    Receiver.UpdateTradeData(stTradeRecord.ClientCode, Chr(stTradeRecord.Exch), Chr(stTradeRecord.ExchType), stTradeRecord.Token, stTradeRecord.Symbol, stTradeRecord.BuySell, _
                                        stTradeRecord.FillQty, stTradeRecord.FillPrice, stTradeRecord.OriginalVol, stTradeRecord.RemainingVol, stTradeRecord.ExchOrderID, stTradeRecord.ExchTradeID, stTradeRecord.ExchTradeTime, TcpReceiver.ByteResSource.Web)
                Next
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " CheckClientBlockAndSell "
    ''' <summary>
    ''' Asks whether the client is blocked; any non-empty answer is shown to the user by the
    ''' completion handler.
    ''' </summary>
    Public Sub CheckClientBlockAndSell(ByVal sClientCode As String)
        Try
            dtLastWebAcc = GetDate()
            webRefOtherRep.CheckBlockSellNewAsync(sClientCode, GetRandomNum("ClientBlock"))
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing result compares equal to an empty string in VB, so nothing is shown; otherwise the
    ''' text goes to the system messages and a modal box, which blocks the thread raising the event
    ''' until dismissed.
    ''' </summary>
    Private Sub webRefOtherRep_CheckBlockSellCompleted(ByVal sender As Object, ByVal e As OtherReport.CheckBlockSellNewCompletedEventArgs) Handles webRefOtherRep.CheckBlockSellNewCompleted
        Try
            dtLastWebAcc = GetDate()
            Dim sResp As String
            If e.Result <> "" Then
                sResp = e.Result
                frmMsg.WriteSys(sResp)
                MsgBox(sResp)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The completion is consumed without any action.
    ''' </summary>
    Private Sub WebRefTTAdv_CheckServiceCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles WebRefTTAdv.CheckServiceCompleted
        Try
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "GetClientBirthday"
    ''' <summary>
    ''' Uses the fixed state "MyBirthDay" instead of GetRandomNum, so only one such call can be
    ''' outstanding at a time on this proxy.
    ''' </summary>
    Public Sub CheckClientBirthDay(ByVal sClientCode As String)
        Try
            dtLastWebAcc = GetDate()
            webRefOtherRep.GetBirthDayAsync(sClientCode, "MyBirthDay")

        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a box only when the reply has non-blank text; a Nothing reply makes Trim throw, which
    ''' the general branch logs.
    ''' </summary>
    Private Sub webRefOtherRep_GetBirthDayCompleted(ByVal sender As Object, ByVal e As OtherReport.GetBirthDayCompletedEventArgs) Handles webRefOtherRep.GetBirthDayCompleted
        Try
            Dim sBday As String
            sBday = e.Result
            If sBday.Trim <> "" Then
                MsgBox(sBday, MsgBoxStyle.Information)
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " ChangeBcastIp "
    ''' <summary>
    ''' Asks WebRefTTAdv to switch the broadcast server; the remote flag is "Y" only for
    ''' InternetLocal connections and the gateway flag is always "N". Returns the service string,
    ''' Nothing after a WebException, or empty after other errors.
    ''' </summary>
    Public Function ChangeBcastIp() As String
        Try
            dtLastWebAcc = GetDate()
            Dim sGWMode As String = "N"
            Dim sRemote As String

            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Then
                sRemote = "Y"
            Else
                sRemote = "N"
            End If

            g_dtLastAccessOfZalbevan = GetDate()
            ChangeBcastIp = WebRefTTAdv.ChangeBCASTServerIP(GlobalParam.stLogin.ClientCode, GlobalParam.stLogin.LocalIP, sRemote, sGWMode)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ChangeBcastIp = ""
        End Try
    End Function
#End Region

#Region " GetDownloadURL "
    ''' <summary>
    ''' Has no declared return type, so it returns Object. An empty path shows a message, then End
    ''' terminates the application immediately. A Nothing path throws at Trim and returns empty; a
    ''' WebException returns Nothing.
    ''' </summary>
    Public Function GetDownloadURL(ByVal sClientCode As String, ByVal iClientType As Short)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim sURLpath As String
            sURLpath = WebRefTTAdv.GetDownloadURL_New(sClientCode, iClientType, GlobalParam.stLogin.LocalIP)
            If sURLpath.Trim = "" Then
                MsgBox("Please contact to HO. Unable to find the download location", MsgBoxStyle.Information, "Message")
                End
            Else
                Return sURLpath
            End If
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try
    End Function
#End Region

#Region " getServerTime "
    ''' <summary>
    ''' Returns the server time text, or empty when the call fails; a WebException falls to the
    ''' general branch, so no connection message appears.
    ''' </summary>
    Public Function getServerTime() As String
        Try
            dtLastWebAcc = GetDate()
            Return webRefOtherRep.GetDateTime()
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return ""
    End Function
#End Region

#Region "Get Client Category"
    Public Sub getClientCategory(ByVal sClientCode As String)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.getClientCategoryAsync(sClientCode)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the shared g_stClientCategory with the parsed reply; a Nothing reply or a failed
    ''' call leaves its previous value.
    ''' </summary>
    Private Sub WebRefTTAdv_getClientCategoryCompleted(ByVal sender As Object, ByVal e As JalriMex.getClientCategoryCompletedEventArgs) Handles WebRefTTAdv.getClientCategoryCompleted
        Try
            Dim bytRcvData() As Byte = e.Result
            If bytRcvData Is Nothing = False Then

                g_stClientCategory = BuildStru(bytRcvData, g_stClientCategory.GetType)

            End If


        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Get Client Settlement detail"
    ''' <summary>
    ''' Synchronous DP detail lookup; empty string after any error.
    ''' </summary>
    Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
        Try
            dtLastWebAcc = GetDate()
            GetClientDPDetail = webRefOtherRep.GetClientDPDetail(p_sClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetClientDPDetail = ""
        End Try
    End Function
#End Region

#Region "ShowIIS IP"
    ''' <summary>
    ''' Starts the async IP lookup; the answer is shown only if the About window object exists when
    ''' it arrives.
    ''' </summary>
    Public Sub getIISIP()
        Try
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.WhatISMyIPAsync()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub WebRefTTAdv_WhatISMyIPCompleted(ByVal sender As Object, ByVal e As JalriMex.WhatISMyIPCompletedEventArgs) Handles WebRefTTAdv.WhatISMyIPCompleted
        Try
            If Not objAboutUs Is Nothing Then objAboutUs.ShowIISIP(e.Result)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "set PLMsAllowed"
    ''' <summary>
    ''' Synchronous call setting the allowed count for a client; the outcome is not returned.
    ''' </summary>
    Public Sub setPLMsAllowed(ByVal sClientCode As String, ByVal iPLMsCount As Short)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.PLMsAllowed(sClientCode, iPLMsCount)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Get NewlyAddScrip"
    ''' <summary>
    ''' Requests scrips added since pLastLoginTime; the completion inflates the reply if flagged and
    ''' adds the scrips on a separate thread.
    ''' </summary>
    Public Sub getNewlyAddScrip(ByVal pLastLoginTime As Long, ByVal psLocalIP As String)
        Try
            dtLastWebAcc = GetDate()
            Dim bIsCompress As Boolean = False
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.getNewlyAddScripAsync(pLastLoginTime, bIsCompress, GetRandomNum("AddScrip"))
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Like the scrip-change handler, but inflates a flagged reply first and calls AddNewScrip.
    ''' </summary>
    Private Sub WebRefTTAdv_getNewlyAddScripCompleted(ByVal sender As Object, ByVal e As JalriMex.getNewlyAddScripCompletedEventArgs) Handles WebRefTTAdv.getNewlyAddScripCompleted
        Try
            Dim bResByte() As Byte = e.Result
            If bResByte Is Nothing Then Exit Sub
            If e.bIsCompress Then bResByte = Decompress(bResByte)
            Dim oScripMastr As New ScripMaster
            oScripMastr.ScripChangeByte = bResByte
            Dim oThread As New System.Threading.Thread(AddressOf oScripMastr.AddNewScrip)
            oThread.Start()
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Get BulkOrder Count"
    ''' <summary>
    ''' Returns the service's count, or 0 after any exception, the WebException case through the
    ''' Integer default.
    ''' </summary>
    Public Function BulkOrderCount(ByVal iClienttype As String) As Integer
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            BulkOrderCount = WebRefTTAdv.BulkOrderCount(iClienttype)
        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            BulkOrderCount = 0
        End Try
    End Function
#End Region

#Region " Decpmpress()"
    ''' <summary>
    ''' Inflates a GZip payload, returning Nothing when the stream is invalid. The compressed length
    ''' only sets how many bytes each read asks for, not a limit on the output size.
    ''' </summary>
    Public Function Decompress(ByVal data() As Byte) As Byte()
        Try
            Dim byte_stream As System.IO.MemoryStream = New System.IO.MemoryStream(data)
            Dim decompress_stream As System.IO.Stream = Nothing
            Dim bytRet() As Byte
            decompress_stream = New System.IO.Compression.GZipStream(byte_stream, System.IO.Compression.CompressionMode.Decompress)
            bytRet = ExtractBytesFromStream(decompress_stream, data.Length)
            Return bytRet
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads the stream to its end in blocks: each pass grows the buffer so at least dataBlock
    ''' bytes are free past current_index, reads up to dataBlock bytes there, and stops when a read
    ''' returns 0; the last ReDim trims to exactly current_index bytes. Example: block 100 and 250
    ''' inflated bytes may read 100, 100, 50, then 0, leaving a 250-byte array.
    ''' </summary>
    Public Function ExtractBytesFromStream(ByVal stream As System.IO.Stream, ByVal dataBlock As Integer) As Byte()
        Dim data() As Byte
        Dim current_index As Integer = 0

        Try
            Do
                ReDim Preserve data(current_index + dataBlock)
                Dim num_bytes As Integer = stream.Read(data, current_index, dataBlock)
                If num_bytes = 0 Then Exit Do
                current_index += num_bytes

            Loop

            ReDim Preserve data(current_index - 1)
            Return data
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Modal box naming the connection as the likely cause and appending the exception text; raised
    ''' from a completion handler it blocks that thread until dismissed.
    ''' </summary>
    Private Sub WebDownMess(ByVal p_sErrorMessage As String)
        Try
            MsgBox("Please check your internet connection. May be your internet connecton is down" & vbNewLine & "Application unable to connect with server" & vbNewLine & vbNewLine & p_sErrorMessage, MsgBoxStyle.Exclamation, "Trader Terminal")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the async link request and returns Nothing; the answer goes to BAQT_Test. Only a
    ''' non-network exception returns text, namely the exception message.
    ''' </summary>
    Public Function BAQT_Link(ByVal sClientCode As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.BAQT_LinkNewAsync(sClientCode, GetRandomNum("GetOwnerCodeReq"))

        Catch ex As System.Net.WebException
            WebDownMess(ex.Message)
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            BAQT_Link = ex.Message.ToString
        End Try
    End Function

    Private Sub WebRefTTAdv_BAQT_LinkNewCompleted(ByVal sender As Object, ByVal e As JalriMex.BAQT_LinkNewCompletedEventArgs) Handles WebRefTTAdv.BAQT_LinkNewCompleted
        Try

            BAQT_Test(e.Result)

        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
            WebDownMess(ex.Message)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "UDP_BroadCast_Scrip"

    ''' <summary>
    ''' Queues an add or remove of broadcast scrips on the Telvevo service, chosen by p_ActionFlag;
    ''' the function itself always returns Nothing, and tick data comes back through
    ''' webTelveVo_Add_Remove_UDPScrips_ReturnCompleted.
    ''' </summary>
    Public Function UDP_BroadCast_Scrip(ByVal p_stReq() As Byte, ByVal p_ActionFlag As Integer) As Byte()
        Try
            webTelveVo.Add_Remove_UDPScrips_ReturnAsync(p_stReq, p_ActionFlag, g_OrderRequestCode, GetRandomNum("ScripDetail"))
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Function

    ''' <summary>
    ''' The reply is a run of FullTickData records of iStdLen bytes; each is parsed, turned into
    ''' BcastData with prices divided by 100 (LastRate 12345 becomes 123.45) and a time from
    ''' SecondsFrom6AMToDt, then merged into the shared cache. If the length is not a whole multiple
    ''' of iStdLen, the last Array.Copy throws and the loop ends after the records already shown.
    ''' </summary>
    Private Sub webTelveVo_Add_Remove_UDPScrips_ReturnCompleted(ByVal sender As Object, ByVal e As Telvevo.Add_Remove_UDPScrips_ReturnCompletedEventArgs) Handles webTelveVo.Add_Remove_UDPScrips_ReturnCompleted
        Try

            Dim objBcast As BcastData
            Dim stFullTick As New Custom.FullTickData
            Dim iIdx As Integer = 0
            Dim objShowBcast As New ShowBcast
            Dim iStart As Integer = 0
            Dim bRetByte() As Byte = e.Result
            If bRetByte Is Nothing Then Exit Sub
            Dim iStdLen, iLen As Integer
            iStdLen = Runtime.InteropServices.Marshal.SizeOf(stFullTick)
            Dim bLenByt() As Byte
            ' An upper bound of iStdLen gives one spare byte; only the first iStdLen are
            ' overwritten per record.
            ReDim bLenByt(iStdLen)
            Dim oldbcastdata As BcastData
            Dim bcastdata As BcastData
            While iStart < bRetByte.Length
                Array.Copy(bRetByte, iStart, bLenByt, 0, iStdLen)
                stFullTick = BuildStru(bLenByt, stFullTick.GetType)
                ' BcastData is used without New, so it is a value type; the same local is reused
                ' each loop, with the listed fields, including UseInTickList, set again for every
                ' record.
                With bcastdata
                    .Exch = Chr(stFullTick.Exch)
                    .ExchType = Chr(stFullTick.ExchType)
                    .Token = stFullTick.Token
                    .BidQty = stFullTick.BidQty
                    .BidRate = stFullTick.BidRate / 100
                    .CircuitLower = 0
                    .CircuitUpper = 0
                    .Close = stFullTick.PClose / 100
                    .High = stFullTick.High / 100
                    .Low = stFullTick.Low / 100
                    .OffQty = stFullTick.OffQty
                    .OffRate = stFullTick.OffRate / 100
                    .Open = stFullTick.OpenRate / 100
                    .LastRate = stFullTick.LastRate / 100
                    .LastQty = stFullTick.LastQty
                    .Time = SecondsFrom6AMToDt(stFullTick.Time, GlobalParam.LoginDt)
                    .TotalBidQty = stFullTick.TBidQ
                    .TotalOffQty = stFullTick.TOffQ
                    .TotalQty = stFullTick.TotalQty
                    .AvgRate = stFullTick.AvgRate / 100
                    .UseInTickList = True
                End With
                ' alBCastScripCodes and alBCastdata are parallel lists kept in step by index,
                ' keyed by token plus exchange plus type, e.g. token 500 on N/C gives "500NC".
                iIdx = alBCastScripCodes.IndexOf(CStr(stFullTick.Token) & Chr(stFullTick.Exch) & Chr(stFullTick.ExchType))
                If iIdx < 0 Then
                    alBCastScripCodes.Add(CStr(stFullTick.Token) & Chr(stFullTick.Exch) & Chr(stFullTick.ExchType))
                    alBCastdata.Add(bcastdata)
                    oldbcastdata = bcastdata
                Else
                    oldbcastdata = alBCastdata(iIdx)
                    alBCastdata(iIdx) = bcastdata
                    ' The cache already holds a copy of the new record, so clearing UseInTickList
                    ' affects only the value passed to UseBcast_UDP: a record whose total quantity
                    ' has not risen is shown but kept out of the tick list. For a new scrip old
                    ' and new are the same record.
                    If oldbcastdata.TotalQty >= bcastdata.TotalQty Then
                        bcastdata.UseInTickList = False
                    End If
                End If
                objShowBcast.UseBcast_UDP(stFullTick, bcastdata, oldbcastdata)

                iStart = iStart + iStdLen
            End While
            objShowBcast = Nothing
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Uploads each queued order timing entry: all but the last three go out asynchronously and the
    ''' last three synchronously, e.g. with 5 entries indexes 0 and 1 are async and 2 to 4 block.
    ''' With 3 or fewer, every entry is sent synchronously. Finally clears both shared lists even
    ''' when a send failed, so unsent entries are dropped.
    ''' </summary>
    Public Sub SendOrderTraceLog()
        Dim iCount As Integer
        Dim objLogBst As OrderTimeLog
        Try
            objLogBst = New OrderTimeLog
            If g_arrOrderConfDetailLog.Count > 0 Then
                For iCount = 0 To g_arrOrderConfDetailLog.Count - 1
                    objLogBst = CType((g_arrOrderConfDetailLog(iCount)), OrderTimeLog)

                    If g_arrOrderConfDetailLog.Count > 2 And iCount < (g_arrOrderConfDetailLog.Count - 3) Then
                        WebRefTTAdv.OrderTimeTraceAsync(objLogBst.UniqueOrderOD, objLogBst.SendTo5PConfirmationTime, objLogBst.RMSConfirmationTime, objLogBst.ExchConfirmationTime, GetRandomNum("OrderLog"))
                    Else
                        WebRefTTAdv.OrderTimeTrace(objLogBst.UniqueOrderOD, objLogBst.SendTo5PConfirmationTime, objLogBst.RMSConfirmationTime, objLogBst.ExchConfirmationTime)
                    End If
                Next
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            g_arrOrderConfDetailLog.Clear()
            g_arrOrderConfUniqueCode.Clear()
        End Try
    End Sub
#Region "Market_Depth_UDPScrips"

    ''' <summary>
    ''' Queues a market depth request and returns Nothing; the depth arrives in the completion
    ''' handler.
    ''' </summary>
    Public Function Market_Depth_UDPScrips(ByVal p_stReq() As Byte) As Byte()
        Try
            webTelveVo.MarketDepth_UDPScrips_ReturnAsync(p_stReq, g_OrderRequestCode, GetRandomNum("UDPScrips"))
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The whole reply is read as one CashNSE_BidOffer structure and shown through a fresh
    ''' ShowBcast.
    ''' </summary>
    Private Sub webTelveVo_MarketDepth_UDPScrips_ReturnCompleted(ByVal sender As Object, ByVal e As Telvevo.MarketDepth_UDPScrips_ReturnCompletedEventArgs) Handles webTelveVo.MarketDepth_UDPScrips_ReturnCompleted
        Try

            Dim stBidOff As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
            If e.Result Is Nothing = False Then
                stBidOff = BuildStru(e.Result, stBidOff.GetType)
                Dim objShowBcast As New ShowBcast
                objShowBcast.ShowBidOff(stBidOff)
                objShowBcast = Nothing
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "RemoveAll_UDP_Scrip"
    ''' <summary>
    ''' Synchronous call asking the Telvevo service to drop every broadcast scrip registered under
    ''' g_OrderRequestCode.
    ''' </summary>
    Public Sub RemoveAll_UDP_Scrip()
        Try

            webTelveVo.RemoveAll_UDP_Scrip(g_OrderRequestCode)
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region " GetVSAT_BlockRequest "
    ''' <summary>
    ''' Asks which features are blocked for the login's local IP; the completion handler fills
    ''' VSAT_Block_Req_Flag from the answer.
    ''' </summary>
    Public Sub GetVSATBlocked_Request()
        Try
            webRefReports.GetVSAT_BlockRequestAsync(GlobalParam.stLogin.LocalIP, GetRandomNum("VSAT"))
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Expects at least 17 comma-separated values: positions 0 and 1 go to sRealTimeClientPos and
    ''' ShortClient, positions 2 to 16 to the other flags as assigned. An empty or Nothing reply
    ''' sets every flag to "N". With fewer fields the first missing index throws, leaving flags
    ''' assigned before it updated and the rest unchanged; a failed call leaves all flags as they
    ''' were.
    ''' </summary>
    Private Sub webRefReports_GetVSAT_BlockRequestCompleted(ByVal sender As Object, ByVal e As RealReports.GetVSAT_BlockRequestCompletedEventArgs) Handles webRefReports.GetVSAT_BlockRequestCompleted
        Try

            Dim sResult As String = e.Result
            If sResult <> "" Then
                Dim arrData() As String
                arrData = sResult.Split(",")
                VSAT_Block_Req_Flag.BSE = arrData(2)
                VSAT_Block_Req_Flag.ClientActivation = arrData(3)
                VSAT_Block_Req_Flag.DP = arrData(4)
                VSAT_Block_Req_Flag.HistoricalChart = arrData(5)
                VSAT_Block_Req_Flag.IntraDayChart = arrData(6)
                VSAT_Block_Req_Flag.IPOOnline = arrData(7)
                VSAT_Block_Req_Flag.MutualFunds = arrData(8)
                VSAT_Block_Req_Flag.MyAccount = arrData(9)
                VSAT_Block_Req_Flag.NSE = arrData(10)
                VSAT_Block_Req_Flag.NSESymbolList = arrData(11)
                VSAT_Block_Req_Flag.PLSummary = arrData(12)
                VSAT_Block_Req_Flag.SEBI = arrData(13)
                VSAT_Block_Req_Flag.ShortClient = arrData(1)
                VSAT_Block_Req_Flag.SpanMarginDetails = arrData(14)
                VSAT_Block_Req_Flag.sRealTimeClientPos = arrData(0)
                VSAT_Block_Req_Flag.Wire = arrData(15)
                VSAT_Block_Req_Flag.ZeroTerminal = arrData(16)
            Else
                VSAT_Block_Req_Flag.BSE = "N"
                VSAT_Block_Req_Flag.ClientActivation = "N"
                VSAT_Block_Req_Flag.DP = "N"
                VSAT_Block_Req_Flag.HistoricalChart = "N"
                VSAT_Block_Req_Flag.IntraDayChart = "N"
                VSAT_Block_Req_Flag.IPOOnline = "N"
                VSAT_Block_Req_Flag.MutualFunds = "N"
                VSAT_Block_Req_Flag.MyAccount = "N"
                VSAT_Block_Req_Flag.NSE = "N"
                VSAT_Block_Req_Flag.NSESymbolList = "N"
                VSAT_Block_Req_Flag.PLSummary = "N"
                VSAT_Block_Req_Flag.SEBI = "N"
                VSAT_Block_Req_Flag.ShortClient = "N"
                VSAT_Block_Req_Flag.SpanMarginDetails = "N"
                VSAT_Block_Req_Flag.sRealTimeClientPos = "N"
                VSAT_Block_Req_Flag.Wire = "N"
                VSAT_Block_Req_Flag.ZeroTerminal = "N"
            End If
        Catch ex As System.Reflection.TargetInvocationException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Certificate Functions"

    ''' <summary>
    ''' Fills CertBytes with the ASCII bytes of the literal below for InitWeb to import; a failure
    ''' is logged and leaves CertBytes unchanged.
    ''' </summary>
    Private Sub CreateCerificate()
        Try

            CertBytes = System.Text.Encoding.ASCII.GetBytes("CERTIFICATE_DER_BYTES_PLACEHOLDER")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#End Region

End Module

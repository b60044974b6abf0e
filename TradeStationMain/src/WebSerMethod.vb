' Sets up two SOAP client proxies, one for the trade service and one for the equity reports
' service, then sends asynchronous trade-book and pivot-value requests and handles their
' completion events. ConnectWevService runs WebConnection on a background thread. WebConnection
' builds each proxy once, calls InitWeb, and then attaches the client certificate. The request
' methods add an auth cookie to the reports proxy's cookie container and start an async call. The
' completion handlers pass results on to Receiver and set shared flags such as g_EQTradeResponce
' that record the request has been answered.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports TradeStationMain.RealReports

Partial Module WebSerMethod

    ''' <summary>
    ''' Filled and attached only once, when WebConnection first creates the trade service proxy.
    ''' </summary>
    Dim ServiceHeader As New JalriMex.SecuredHeader 'Secured Header Class of TTAdv Service
    Dim EquityHeader As New RealReports.SecuredHeader 'Secured Header Class of RealReport Service
    Public MServiceURLOC As String = My.Settings.MServiceURLOC
    Dim m_lRnd As New Random 'Generating Random Number for Equity services
    Dim m_WebServiceURL As String = My.Settings.WebServiceURL
    ''' <summary>
    ''' The same instance is reused, and each InitWeb imports fresh bytes into it.
    ''' </summary>
    Dim m_Certificate As X509Certificate = New X509Certificate() 'Creating Certificate
    Dim KEY_64() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8} 'Encrypt Key data
    Dim IV_64() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0} 'Encrypt Vector data

    Public SupportingFileURL As String = My.Settings.SupportingFileURL
    Public ExeFileURL As String = My.Settings.ExeFileURL
    Public ScripMasterFileURL As String = My.Settings.ScripMasterFileURL
    Public WebAPIUrl5P As String = My.Settings.WebAPIUrl5P
    Public HeaderKey5PAPI As String = "<API_HEADER_KEY>"

    Public WebAPIAuth As String = "Basic <BASE64_CREDENTIALS>"
    Public WebSiteURl5P As String = "https://www.broker.example/home/clientauth?&token="
    Public FundTransferURLCompareFail As String = "fundtransfer/PaymentFailure.aspx"
    Public FundTransferURLCompareSuccess As String = "fundtransfer/paymentconfirmation.aspx?ClientCd="
    Public TransferRequestURLPath As String = "https://fundtransfer.broker.example/fundtransfer/PayInForOtherProducts.aspx?ProductCode=RMSEXE&TransCode="
    Dim CertBytes() As Byte
    ''' <summary>
    ''' Each call gives both proxies new cookie containers, so any cookie added earlier is dropped
    ''' and must be added again before the next request. Both proxies must already exist; otherwise
    ''' the exception is logged and the certificate import is skipped.
    ''' </summary>
    Public Sub InitWeb()
        Try
            dtLastWebAcc = GetDate()
            WebRefTTAdv.CookieContainer = New CookieContainer()
            webRefReports.CookieContainer = New CookieContainer()
            CreateCerificate()
            m_Certificate.Import(CertBytes)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Dim frmDeactiveSecureTrade As Form

    ''' <summary>
    ''' Each proxy is created only when its reference is Nothing, so later calls only refresh the
    ''' cookies and the certificate. InitWeb must run after both proxies exist, because it replaces
    ''' their cookie containers.
    ''' </summary>
    Private Sub WebConnection()
        Try


            If WebRefTTAdv Is Nothing Then
                ' This setting applies to the whole process. It is set in both branches, so the
                ' protocol flags are in place whichever proxy is created first.
                System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls Or
                            Net.SecurityProtocolType.Tls11 Or
                        Net.SecurityProtocolType.Tls12
                WebRefTTAdv = New JalriMex.Service
                WebRefTTAdv.Url = m_WebServiceURL & "service.asmx"
                ServiceHeader.UserName = "TTUser"
                ' Only the result of Encryption is stored in the header, not the literal.
                ServiceHeader.Password = Encryption("<SERVICE_PASSWORD>")
                WebRefTTAdv.SecuredHeaderValue = ServiceHeader
            End If

            If webRefReports Is Nothing Then
                System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls Or
                            Net.SecurityProtocolType.Tls11 Or
                        Net.SecurityProtocolType.Tls12
                webRefReports = New RealReports.Equity
                webRefReports.Url = m_WebServiceURL & "Equity.asmx"
                EquityHeader.UserName = "TTUser"
                EquityHeader.Password = Encryption("<EQUITY_SERVICE_PASSWORD>")
                webRefReports.SecuredHeaderValue = EquityHeader
            End If

            InitWeb()
            ' The certificate is removed before it is added, so repeated connections leave one
            ' entry in the collection instead of piling up copies.
            If WebRefTTAdv.ClientCertificates.IndexOf(m_Certificate) >= 0 Then
                WebRefTTAdv.ClientCertificates.Remove(m_Certificate)
            End If
            WebRefTTAdv.ClientCertificates.Add(m_Certificate)
        Catch e As Exception
            ErrorLog(e.StackTrace, e.ToString())

        End Try
    End Sub


    ''' <summary>
    ''' Returns as soon as the thread starts, so callers cannot assume the proxies exist when it
    ''' returns. Failures inside the thread are logged by WebConnection; this Try covers only
    ''' creating and starting the thread.
    ''' </summary>
    Public Sub ConnectWevService()
        Try
            Dim ThrdWebConnection As New Threading.Thread(AddressOf WebConnection)
            ThrdWebConnection.Name = "WebConnection"
            ThrdWebConnection.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#Region "Web Reference Call"


#Region "Trade"


    ''' <summary>
    ''' On success the flag and the wait sign are left for the completion handler. Only a failure
    ''' while sending sets g_EQTradeResponce and closes the wait sign here.
    ''' </summary>
    Public Sub SendTradeRequest(ByVal sClientCode As String, ByVal iExchStartTime As Integer, ByVal iExchEndTime As Integer)
        Dim bIsError As Boolean = False
        Try
            dtLastWebAcc = GetDate()


            cookieSoapservices(sClientCode)
            ' Updated method For LOD count issue
            webRefReports.TradesBookCombinedEqCommV1Async(sClientCode, CType(GlobalParam.stLogin.ConnectionType, RealReports.ClientConnectionTypes), GetRandomNum("TradesEquity"))
        Catch exp As Net.WebException
            bIsError = True
            WebDownMess(exp.Message)
            ErrorLog(exp.StackTrace, exp.ToString())
        Catch ex As Exception
            bIsError = True

            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            If bIsError Then
                g_EQTradeResponce = True
                CloseWaitSignForOdinBooks(False, False)
            End If
        End Try
    End Sub
    Dim m_IsFormLoading As Boolean = True
    Dim sReplyMsg As String = ""
    ''' <summary>
    ''' Reading e.Result on a failed call throws TargetInvocationException, which sends a failed
    ''' download to the first catch. An empty result also counts as an error, so the wait sign
    ''' closes in both cases.
    ''' </summary>
    Private Sub webRefReports_TradesBookDSCompleted(ByVal sender As Object, ByVal e As TradesBookDSCompletedEventArgs) Handles webRefReports.TradesBookDSCompleted
        Dim bytData() As Byte
        Dim bIsError As Boolean = False
        Try
            bytData = e.Result()
            If Not bytData Is Nothing Then
                Receiver.Handel_TradesResportRes(bytData, TcpReceiver.ReportRqFor.Equity)
                frmMDI.WriteSys("TradeEquity download complete and is being processed, please wait...", False, False)
            Else
                bIsError = True
                frmMDI.WriteSys("TradeEquity download complete. No trade found", False, False)
            End If
        Catch expRef As System.Reflection.TargetInvocationException
            bIsError = True
            ErrorLog(expRef.StackTrace, expRef.ToString())
            WebDownMess(expRef.Message)
        Catch ex As Exception
            bIsError = True

            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            ' Set on every path, so the request is always marked as answered, whatever the
            ' outcome.
            g_EQTradeResponce = True
            If bIsError Then CloseWaitSignForOdinBooks(False, False)
        End Try

    End Sub
    Dim IsValidOTP As Boolean = False

    Public Sub SendTradeReportReqForComm(ByVal sClientCode As String)
        Dim bIsError As Boolean = False
        Try
            dtLastWebAcc = GetDate()

            Dim uri As New Uri(m_WebServiceURL & "Equity.asmx")

            ' The cookie is bound to the Equity.asmx address, so the container sends it only on
            ' requests to that service.
            Dim ck As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(uri, ck)
            webRefReports.TradesBookCombinedEqCommAsync(sClientCode, CType(GlobalParam.stLogin.ConnectionType, RealReports.ClientConnectionTypes))
        Catch exp As Net.WebException
            bIsError = True
            WebDownMess(exp.Message)
            ErrorLog(exp.StackTrace, exp.ToString())
        Catch ex As Exception
            bIsError = True

            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            If bIsError Then
                ' Only failures are marked here; no handler in this code sets this flag after a
                ' successful call.
                g_CommTradeRequest = True
                CloseWaitSignForOdinBooks(False, False)
            End If


        End Try
    End Sub
    '********************************************
    Public Sub GetResistance(ByVal iScripCode As Integer, ByVal sExch As String, ByVal sExchType As String)
        Try
            Dim uri As New Uri(m_WebServiceURL & "Equity.asmx")
            Dim ck As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(uri, ck)
            ' Only N or B exchanges with type C send a request. Other pairs return quietly and no
            ' completion event follows. CChar takes the first character. The answer names no scrip:
            ' the scrip code goes as the call's user state.
            If (sExch = "N" Or sExch = "B") And sExchType = "C" Then
                webRefReports.PivotValueAsync(CChar(sExch), CChar(sExchType), iScripCode, iScripCode)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The XML node is turned into text and loaded into a DataSet. Only a first table with at least
    ''' one row is forwarded, together with the scrip code taken back from UserState. A failed call
    ''' throws when e.Result is read, and it is only logged, with no retry.
    ''' </summary>
    Private Sub webRefReports_PivotValueCompleted(ByVal sender As System.Object, ByVal e As RealReports.PivotValueCompletedEventArgs) Handles webRefReports.PivotValueCompleted
        Try
            Dim ltrdr As System.Xml.XmlTextReader
            Dim ds As New DataSet
            Dim xmlDescr As String

            xmlDescr = e.Result.OuterXml
            ltrdr = New System.Xml.XmlTextReader(New System.IO.StringReader(xmlDescr))
            ' A response that contains a DOCTYPE makes ReadXml throw, and the exception is logged
            ' by the catch below.
            ltrdr.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            ds.ReadXml(ltrdr)

            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Receiver.Handel_GetResistanceResponseWeb(ds, CInt(e.UserState))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' These flags start as True. In this code they are only ever set back to True, after the
    ''' matching request fails or completes.
    ''' </summary>
    Public g_EQReportResponce As Boolean = True
    Public g_CommReportRequest As Boolean = True
    Public g_EQTradeResponce As Boolean = True
    Public g_CommTradeRequest As Boolean = True

    Public HeaderKey As String = "<HEADER_KEY>"

    Public OnlySingleOrder As Boolean = False
    Public CookieToken As New System.Net.CookieContainer()
    Public CookieTokenJWT As New System.Net.CookieContainer()
    Public CookieJar As New System.Net.CookieContainer()
    Dim m_OTPClientID As String
    Public URL_Change As Boolean = False
    Public LastTokenReq As Date
    Public Timer_SlideExpiry As Int16 = 30
    Public OrdBulkCash As New List(Of Custom.OrderReqBulkData)
    Public OrdBulkFNO As New List(Of Custom.OrderReqBulkData)
    Public PreOrderBucket As DataRow
    Public OrderQtyForSmartOrder As Long
    Public AddReqAmount As Decimal

    Public MserviceMFURLold As String = "https://gateway.broker.example/tradeapi"
    Public MserviceMFURL As String = "https://gateway.broker.example/tradeapi"
    Public MServiceURLJWT As String = My.Settings.MServiceURLJWT
    Public MServiceURLOrderCore As String = My.Settings.MServiceURLOrderCore
    Public MServiceURL As String = My.Settings.MServiceURL
    Public MServiceURLAuth As String = My.Settings.MServiceURLAuth


    Public MHeaderKEYMF As String = "<MF_HEADER_KEY>"
    Public MUserID As String = "<M_USER_ID>"
    Public MPassword As String = "<M_PASSWORD>"
    Public MUserIDAuth As String = "<M_USER_ID_AUTH>"
    Public MPasswordAuth As String = "<M_PASSWORD_AUTH>"
    Public MUserIDJWT As String = "<M_USER_ID_JWT>"
    Public MPasswordJWT As String = "<M_PASSWORD_JWT>"

End Module

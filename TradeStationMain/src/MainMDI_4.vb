' Connects the main MDI form to web services and web portals. The mutual-fund and SIP buttons get
' an auth token through GetAuthRequestToken, then open a web window at a base address with that
' token appended. Other menu handlers open a shared diagnostics child form, a fixed pledge page,
' or a DP-holding authorization form. The Prepare* builders emit an HTML form of hidden fields
' followed by a script that submits it, and the Redirect* functions pass their result straight
' through. GetScripsHtml sends its request through GetSmoScripsHTML and reduces the reply to one
' string; failures throughout are logged via ErrorLog instead of rethrown.
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports System.Text
Imports System.Diagnostics
Imports Microsoft.Win32
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Security
Imports Newtonsoft.Json

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "CallBack Counter"
#Region "Internal Class"
    Public Enum UpdateOdinReport
        ALL
        ORDERREPORT
        TRADEREPORT
    End Enum
#End Region
#Region "Delegate"
    Private Delegate Sub cUpdateClientMapping(ByVal ClientCode As String)
    Private Delegate Sub cServerNotAvlbMag(ByVal RecvType As ReceiverType, ByVal sMsg As String)
    Private Delegate Sub cbExchMsgComm(ByVal BM As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
    Private Delegate Sub cbExchMsgCurrency(ByVal BM As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
    Private Delegate Sub cbBcastReceiving(ByVal iTime As UInt32)
    Private Delegate Sub cbSetIndices()
    Private Delegate Sub cbShowPopup(ByVal bDisplay As Boolean)

    Private Delegate Sub cbConfirmationsMess11(ByVal sData1 As String)
    Private Delegate Sub cbWrite2MsgBoard111(ByVal sMyData As String)
    Private Delegate Sub cbNseCashGenMsg(ByVal BM As String, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub cbWriteSys(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
    Private Delegate Sub cpHoCurrencyCalls(ByVal MessDT As Date, ByVal sMessage As String)
    Private Delegate Sub cpHoCommodityCalls(ByVal MessDT As Date, ByVal sMessage As String)

    Private Delegate Sub cbDownloadProgress(ByVal BytesRead As Int64)
    Private Delegate Sub cUSetProgressBarSize(ByVal Value As Int64)
    Private Delegate Sub cbAddScripInAutoComplete1(ByVal DR() As DataRow)
    Private Delegate Sub cpHo5pEquityCalls(ByVal MessDT As Date, ByVal sMessage As String)
    Private Delegate Sub cp5PMarketNewsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
    Private Delegate Sub cpUpdateMarketInfomation(ByVal message As String)

    Public Delegate Sub dChangeManagerMapping(ByVal ClientCode As String)
    Private Delegate Sub dClearMesasge()
    Private Delegate Sub dFillMessage(ByVal p_CallType As Integer, ByVal Message As StringBuilder)
    Private Delegate Sub dHeaderText(ByVal ClientCode As String)
    Private Delegate Sub uCreateChart(ByVal BytesReq() As Byte)
    Private Delegate Sub uCreateLastThreeDayChart(ByVal BytesReq() As Byte)
    Private Delegate Sub uCreatePreviousChart(ByVal BytesReq() As Byte)
    ''' <summary>
    ''' This is the only delegate here with a return value and public access; a target method must
    ''' take an Integer and three Doubles and return a Boolean.
    ''' </summary>
    Public Delegate Function uUpdateIndicesToolbar(ByVal IndiceID As Integer, ByVal IndiceLtp As Double, ByVal IndiceChange As Double, ByVal IndicePerChange As Double) As Boolean
#End Region

#End Region

    ''' <summary>
    ''' Serialises the request to JSON, POSTs it to WebAPIUrl5P plus "/AuthRequestToken", and
    ''' deserialises the reply into AuthTokenResp. Any exception, including the WebException that
    ''' GetResponse raises for an unsuccessful HTTP status, is logged and yields Nothing, so both
    ''' button handlers check for Nothing before reading head or body.
    ''' </summary>
    Public Function GetAuthRequestToken(ByVal objAuthTokenReq As Custom.AuthTokenReq) As Custom.AuthTokenResp
        Dim ds As New DataSet
        Dim objAuthTokenResp As Custom.AuthTokenResp
        Try
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(WebSerMethod.WebAPIUrl5P & "/AuthRequestToken"), System.Net.HttpWebRequest)
            ' Existing headers are cleared before the Authorization header is added, so only that
            ' header and the ones set through properties go out.
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            ' The single-string form of Add splits "name:value" at the first colon, so WebAPIAuth
            ' becomes the header value.
            request.Headers.Add("Authorization:" + WebSerMethod.WebAPIAuth)

            Dim strJSON As Object = JsonConvert.SerializeObject(objAuthTokenReq)
            ' ContentLength is taken from the UTF-8 byte count, not the character count, so
            ' non-ASCII text in the request still matches the body written below.
            Dim byteData() As Byte = New UTF8Encoding().GetBytes(strJSON)
            request.ContentLength = byteData.Length
            ' The body must be fully written and the stream closed before GetResponse, which is
            ' the call that actually sends the request.
            Using dataStream As IO.Stream = request.GetRequestStream()
                dataStream.Write(byteData, 0, byteData.Length)
                dataStream.Close()
            End Using

            ' Disposing the reader also closes the response stream it wraps.
            Using objStrmReader As Object = New IO.StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream())
                objAuthTokenResp = JsonConvert.DeserializeObject(Of Custom.AuthTokenResp)(objStrmReader.ReadToEnd)
            End Using
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            objAuthTokenResp = Nothing
        End Try
        Return objAuthTokenResp
    End Function

    ''' <summary>
    ''' Only the Client role may continue. It requests a token for product "MutualFunds" with an
    ''' empty return address. It opens the portal only when both head.status and body.Status are 0;
    ''' otherwise it shows the head status and description, or "Request Failed" when no response
    ''' object came back.
    ''' </summary>
    Private Sub BtnMutualFund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMutualFund.Click
        Try
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                MessageBox.Show(Nothing, "This facility is available only for Client", "TradeStation")
                Exit Sub
            End If

            Dim objAuthTokenReq As Custom.AuthTokenReq = New Custom.AuthTokenReq
            objAuthTokenReq.head.appName = "TradeStation"
            objAuthTokenReq.head.appVer = My.Application.Info.Version.ToString
            objAuthTokenReq.head.key = WebSerMethod.HeaderKey5PAPI
            objAuthTokenReq.head.osName = "WINDOWS"
            objAuthTokenReq.head.requestCode = "5PRPAT01"
            objAuthTokenReq.body.clientcode = g_ClientCode
            objAuthTokenReq.body.product = "MutualFunds"
            objAuthTokenReq.body.returnurl = ""

            Dim objAuthTokenResp As New Custom.AuthTokenResp
            objAuthTokenResp = GetAuthRequestToken(objAuthTokenReq)

            If objAuthTokenResp IsNot Nothing Then
                ' Both levels must report 0. For example, head.status 0 with body.Status 1 falls
                ' to the else branch and shows "Server responded with Status: 0-" followed by the
                ' head description.
                If objAuthTokenResp.head.status = 0 AndAlso objAuthTokenResp.body.Status = 0 Then
                    Dim sToken As String = objAuthTokenResp.body.Token
                    ' The token is concatenated directly onto WebSiteURl5P, so the base address
                    ' must end exactly where the token belongs.
                    OpenWebLinks(WebSerMethod.WebSiteURl5P & sToken, "Mutual Fund", "Mutual Fund", True, True)
                Else
                    MessageBox.Show("Server responded with Status: " & objAuthTokenResp.head.status & "-" & objAuthTokenResp.head.statusdescription)
                End If
            Else
                MessageBox.Show("Request Failed")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the mutual-fund button. Only the product ("mfquickbuy") and the window title
    ''' ("SIP") differ.
    ''' </summary>
    Private Sub BtnSIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSIP.Click
        Try
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                MessageBox.Show(Nothing, "This facility is available only for Client", "TradeStation")
                Exit Sub
            End If

            Dim objAuthTokenReq As Custom.AuthTokenReq = New Custom.AuthTokenReq
            objAuthTokenReq.head.appName = "TradeStation"
            objAuthTokenReq.head.appVer = My.Application.Info.Version.ToString
            objAuthTokenReq.head.key = WebSerMethod.HeaderKey5PAPI
            objAuthTokenReq.head.osName = "WINDOWS"
            objAuthTokenReq.head.requestCode = "5PRPAT01"
            objAuthTokenReq.body.clientcode = g_ClientCode
            objAuthTokenReq.body.product = "mfquickbuy"
            objAuthTokenReq.body.returnurl = ""

            Dim objAuthTokenResp As New Custom.AuthTokenResp
            objAuthTokenResp = GetAuthRequestToken(objAuthTokenReq)

            If objAuthTokenResp IsNot Nothing Then
                If objAuthTokenResp.head.status = 0 AndAlso objAuthTokenResp.body.Status = 0 Then
                    Dim sToken As String = objAuthTokenResp.body.Token
                    OpenWebLinks(WebSerMethod.WebSiteURl5P & sToken, "SIP", "SIP", True, True)
                Else
                    MessageBox.Show("Server responded with Status: " & objAuthTokenResp.head.status & "-" & objAuthTokenResp.head.statusdescription)
                End If
            Else
                MessageBox.Show("Request Failed")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One diagnostics form instance is kept in ObjAppDiagnosisT and created only on first use.
    ''' Each click re-parents it to this MDI form, restores it to normal size and shows it again.
    ''' </summary>
    Private Sub ServerAnalyserToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ServerAnalyserToolStripMenuItem.Click
        Try
            If ObjAppDiagnosisT Is Nothing Then
                ObjAppDiagnosisT = New frmAppAnalyser
            End If
            ObjAppDiagnosisT.MdiParent = Me
            ObjAppDiagnosisT.WindowState = FormWindowState.Normal
            ObjAppDiagnosisT.StartPosition = FormStartPosition.CenterParent
            ObjAppDiagnosisT.Show()
            ' Only a VSAT connection labels the group "Multicast Data"; every other connection
            ' type gets "Broadcast Data".
            If stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT Then

                ObjAppDiagnosisT.grbBroadCastServer.Text = "Broadcast Data"
            Else

                ObjAppDiagnosisT.grbBroadCastServer.Text = "Multicast Data"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuMargint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMargint.Click
        Try

            ' The address is a fixed literal whose trailing space is part of the string. Both
            ' Boolean options are off and the last argument is empty.
            OpenWebLinksV2("https://login.evrera.com/?returnurl=https://trade.evrera.com/trade/Pledge/GetHoldingforPledgeReq ", " Pledge", "Pledge", False, False, "")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    Private Sub mnuSellauthorize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSellauthorize.Click
        Try

            ' A new authorization form is created on every click. It is parented to the global
            ' frmMDI rather than Me and is not shown here; GetDPHolding receives the menu item's
            ' name as its argument.
            Dim objFrmAuthorization As New frmAuthorization

            objFrmAuthorization.MdiParent = frmMDI

            objFrmAuthorization.GetDPHolding("mnuSellauthorize")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' This is a pass-through to PreparePOSTForm. If an exception is caught, the function ends
    ''' without a Return and so yields Nothing.
    ''' </summary>
    Public Function RedirectAndPOST(ByVal destinationUrl As String, ByVal data As Custom.GetScripWiseDPHoldingRes) As String
        Try
            Dim sRes As String = PreparePOSTForm(destinationUrl, data)
            Return sRes

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' This is a pass-through to PreparePOSTFormPledge and yields Nothing when an exception is
    ''' caught.
    ''' </summary>
    Public Function RedirectAndPostPledge(ByVal destinationUrl As String, ByVal data As Custom.Pledgedetails) As String
        Try

            Dim sRes As String = PreparePOSTFormPledge(destinationUrl, data)
            Return sRes

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' This is a pass-through to PreparePOSTFormPostDataToCDSL and yields Nothing when an exception
    ''' is caught.
    ''' </summary>
    Public Function RedirectAndPOSTPostDataToCDSL(ByVal destinationUrl As String, ByVal data As Custom.PostDataToCDSLRes) As String
        Try
            Dim sRes As String = PreparePOSTFormPostDataToCDSL(destinationUrl, data)
            Return sRes
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Builds the same markup as PreparePOSTForm but from a PostDataToCDSLRes. The four body fields
    ''' are placed, unaltered and single-quoted, into hidden inputs of a form named frmDIS. For
    ''' example, url "U" and DPId "12" begin the output as "&lt;form id='frmDIS' name='frmDIS'
    ''' action='U' method='post' &gt;&lt;input type='hidden' name='DPId'  value= '12' /&gt;".
    ''' </summary>
    Public Function PreparePOSTFormPostDataToCDSL(ByVal url As String, ByVal data As Custom.PostDataToCDSLRes) As String
        Dim formName As String = "frmDIS"
        Try
            Dim StrFormString As StringBuilder = New StringBuilder()
            StrFormString.Append("<form id='frmDIS' name='frmDIS' action=")
            StrFormString.Append("'" + url + "'")
            StrFormString.Append(" method='post' >")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'DPId' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.DPId & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'ReqId' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.ReqId & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'Version' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.Version & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'TransDtls' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.TransDtls & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("</form>")
            Dim strScript As StringBuilder = New StringBuilder()
            strScript.Append("<script language='javascript' type='text/javascript'>")
            ' The script finds the form as document.frmDIS, so formName must match the id and name
            ' hard-coded in the form tag above; if they differ, the lookup finds nothing and
            ' submit fails.
            strScript.Append("var v" + formName + " = document." + formName + ";")
            strScript.Append("v" + formName + ".submit();")
            strScript.Append("</script>")
            ' The form comes before the script so the element already exists when the script runs
            ' and submits it.
            Return StrFormString.ToString + strScript.ToString()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Produces output identical to PreparePOSTFormPostDataToCDSL: a frmDIS form with hidden DPId,
    ''' ReqId, Version and TransDtls fields, followed by an auto-submit script. Only the source
    ''' type, GetScripWiseDPHoldingRes, differs. If an exception is caught, it is logged and the
    ''' function yields Nothing.
    ''' </summary>
    Public Function PreparePOSTForm(ByVal url As String, ByVal data As Custom.GetScripWiseDPHoldingRes) As String

        Dim formName As String = "frmDIS"
        Try
            'Build the form using the specified data to be posted.
            Dim StrFormString As StringBuilder = New StringBuilder()

            StrFormString.Append("<form id='frmDIS' name='frmDIS' action=")
            StrFormString.Append("'" + url + "'")
            StrFormString.Append(" method='post' >")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'DPId' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.DPId & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'ReqId' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.ReqId & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'Version' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.Version & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=")
            StrFormString.Append("'TransDtls' ")
            StrFormString.Append(" value= ")
            StrFormString.Append("'" & data.body.TransDtls & "' ")
            StrFormString.Append("/>")
            StrFormString.Append("</form>")
            'Build the JavaScript which will do the Posting operation.
            Dim strScript As StringBuilder = New StringBuilder()
            strScript.Append("<script language='javascript' type='text/javascript'>")
            strScript.Append("var v" + formName + " = document." + formName + ";")
            strScript.Append("v" + formName + ".submit();")
            strScript.Append("</script>")

            Return StrFormString.ToString + strScript.ToString()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Builds a POST form named frmPledge with hidden ClientCode, SessionID and AppSource fields,
    ''' each trimmed, followed by a script that submits it. A Nothing field makes Trim throw, which
    ''' is caught and makes the function yield Nothing.
    ''' </summary>
    Public Function PreparePOSTFormPledge(ByVal url As String, ByVal data As Custom.Pledgedetails) As String

        Dim formName As String = "frmPledge"
        Try
            'Build the form using the specified data to be posted.
            Dim StrFormString As StringBuilder = New StringBuilder()

            StrFormString.Append("<form id='frmPledge' name='frmPledge' action='" + url + "'" + " method='POST'>")
            StrFormString.Append("<input type='hidden' name= ClientCode value='" & data.ClientCode.Trim & "'")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name= SessionID value='" & data.SessionID.Trim & "'")
            StrFormString.Append("/>")
            StrFormString.Append("<input type='hidden' name=AppSource value='" & data.AppSource.Trim & "'")
            StrFormString.Append("/>")
            StrFormString.Append("</form>")
            'Build the JavaScript which will do the Posting operation.
            Dim strScript As StringBuilder = New StringBuilder()
            strScript.Append("<script language='javascript' type='text/javascript'>")
            ' The script looks up the form as document.frmPledge, which matches the id and name
            ' written in the form tag.
            strScript.Append("var v" + formName + " = document." + formName + ";")
            strScript.Append("v" + formName + ".submit();")
            strScript.Append("</script>")

            Return StrFormString.ToString + strScript.ToString()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Always returns a string, and its content says which case happened: the HTMLLink on status 0,
    ''' "status:description" on a non-zero status (for example "5:Invalid"), a fixed message when no
    ''' response object exists, and "Something went wrong!" when an exception is thrown here.
    ''' </summary>
    Public Function GetScripsHtml(ByVal Exch As String, ByVal ExchType As String) As String
        Try
            Dim objGetSMOScripsHTMLReq As Custom.GetSMOScripsHTMLReq = New Custom.GetSMOScripsHTMLReq
            ' This request identifies itself with a different appName and uses
            ' WebSerMethod.HeaderKey, whereas the token request uses HeaderKey5PAPI.
            objGetSMOScripsHTMLReq.head.appName = "5PTRADE"
            objGetSMOScripsHTMLReq.head.appVer = My.Application.Info.Version.ToString
            objGetSMOScripsHTMLReq.head.key = WebSerMethod.HeaderKey
            objGetSMOScripsHTMLReq.head.osName = "WINDOWS"
            objGetSMOScripsHTMLReq.head.requestCode = "5PGSSH"
            objGetSMOScripsHTMLReq.body.Exch = Exch
            objGetSMOScripsHTMLReq.body.ExchType = ExchType

            Dim objScripHTMLRes As New Custom.GetSMOScripsHTMLRes
            objScripHTMLRes = GetSmoScripsHTML(objGetSMOScripsHTMLReq)

            ' The Nothing checks guard against the deserialiser returning Nothing. Even so,
            ' GetSmoScripsHTML hands back its default-constructed object rather than Nothing when
            ' the call fails.
            If objScripHTMLRes IsNot Nothing AndAlso objScripHTMLRes.head.status = 0 Then
                Return objScripHTMLRes.body.HTMLLink

            ElseIf objScripHTMLRes IsNot Nothing AndAlso objScripHTMLRes.head.status <> 0 Then
                Return objScripHTMLRes.head.status & ":" & objScripHTMLRes.head.statusDescription
            Else
                Return "Response not recieved"
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return "Something went wrong!"
        End Try
    End Function


    ''' <summary>
    ''' POSTs the JSON request to MServiceURL plus "/GetSMOScripsHTML", sending credentials as
    ''' UserID and Password headers. When an exception is caught, it is logged and the New response
    ''' object created at the top is returned instead of Nothing.
    ''' </summary>
    Function GetSmoScripsHTML(ByVal objGetSMOScripsHTMLReq As Custom.GetSMOScripsHTMLReq) As Custom.GetSMOScripsHTMLRes
        Dim ds As New DataSet
        Dim objGetSMOScripsHTMLRes As New Custom.GetSMOScripsHTMLRes
        Try

            ' ServicePointManager.SecurityProtocol is process-wide, so this assignment also forces
            ' TLS 1.2 for every later request the application makes through WebRequest.
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            Dim request As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(WebSerMethod.MServiceURL & "/GetSMOScripsHTML"), System.Net.HttpWebRequest)
            request.Headers.Clear()
            request.ContentType = "application/json; charset=utf-8"
            request.Method = "POST"
            request.Accept = "text/JSON"
            request.Headers.Add("UserID:" + WebSerMethod.MUserID)
            request.Headers.Add("Password:" + WebSerMethod.MPassword)
            ' The shared CookieContainer sends cookies gathered by earlier calls and stores any
            ' that this response sets, so session cookies carry across service calls.
            request.CookieContainer = WebSerMethod.CookieToken

            Dim strJSON As Object = JsonConvert.SerializeObject(objGetSMOScripsHTMLReq)
            Dim byteData() As Byte = New UTF8Encoding().GetBytes(strJSON)
            ' As in the token request, the length is the UTF-8 byte count and must be set before
            ' the request stream is opened.
            request.ContentLength = byteData.Length
            Using dataStream As IO.Stream = request.GetRequestStream()
                dataStream.Write(byteData, 0, byteData.Length)
                dataStream.Close()
            End Using

            ' A WebException from GetResponse for an unsuccessful status skips deserialisation and
            ' lands in the Catch, leaving the default response object to be returned.
            Using objStrmReader As Object = New IO.StreamReader(CType(request.GetResponse, System.Net.HttpWebResponse).GetResponseStream())
                objGetSMOScripsHTMLRes = JsonConvert.DeserializeObject(Of Custom.GetSMOScripsHTMLRes)(objStrmReader.ReadToEnd)
            End Using
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return objGetSMOScripsHTMLRes
    End Function

End Class

' Shows a sell-authorization form for a trading client and drives the depository authorization
' steps through JSON web service calls. GetDPHolding fetches the client's holdings into
' grdauthorize, then calculate or calculateMargin sets a mode flag and shows the form, and the
' Load handler lays out the controls for that mode. btnAuthorizeNow_Click either builds an
' ISIN|quantity list from the grid and sends it through PostDataToCDSL, or, in IsAuth mode,
' requests authorization for the single scrip held in the Quantity, EXCH, EXCHTYPE and Scripcode
' properties. When the service answers with status 0, its post URL opens in a frmwebBrowser child
' of the MDI window. Checkbox edits keep a running value total in updatedvalue, and any text left
' in lblvalidation blocks submission.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Script.Serialization
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Runtime.CompilerServices


''' <summary>
''' Works as an MDI child form; callers set the mode properties or call GetDPHolding before it is
''' shown, because the layout is chosen only once, in the Load handler.
''' </summary>
Public Class frmAuthorization

#Region " Declaration "

    ''' <summary>
    ''' Scrip details for the IsAuth request; they are sent unchanged in the GetScripWiseDPHolding
    ''' body, so callers must set all four before clicking Authorize Now.
    ''' </summary>
    Dim m_Quantity As Integer
    Dim m_Exch As String
    Dim m_Exchtype As String
    Dim m_Scripcode As Integer
    ''' <summary>
    ''' Mode flags. The Load handler tests them in the order IsAuth, IssellAuth, IssellAuth100, so
    ''' when more than one is set the first one decides the layout. btnAuthorizeNow_Click tests the
    ''' two sell flags before IsAuth.
    ''' </summary>
    Dim m_IsAuth As Boolean = False
    Dim m_IssellAuth As Boolean = False
    Dim m_IssellAuth100 As Boolean = False

    ''' <summary>
    ''' Running total of AvailQty × Rate over the rows whose "All" checkbox is ticked; only
    ''' grdauthorize_CellValueChanged_1 changes it, adding on a tick and subtracting on an untick.
    ''' </summary>
    Public updatedvalue As Long
#End Region

#Region " Properties "

    Public Property IssellAuth100() As Boolean
        Get
            Return m_IssellAuth100
        End Get
        Set(ByVal value As Boolean)
            m_IssellAuth100 = value
        End Set
    End Property

    Public Property IsAuth() As Boolean
        Get
            Return m_IsAuth
        End Get
        Set(ByVal value As Boolean)
            m_IsAuth = value
        End Set
    End Property

    Public Property IssellAuth() As Boolean
        Get
            Return m_IssellAuth
        End Get
        Set(ByVal value As Boolean)
            m_IssellAuth = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Double but stored as Integer. CInt rounds half to even, so 2.5 is stored as 2 and
    ''' 3.5 as 4, and a value outside the Integer range throws OverflowException.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            Return m_Quantity
        End Get
        Set(ByVal value As Double)
            m_Quantity = CInt(value)
        End Set
    End Property

    Public Property EXCH() As String
        Get
            Return m_Exch
        End Get
        Set(ByVal value As String)
            m_Exch = value
        End Set
    End Property

    Public Property EXCHTYPE() As String
        Get
            Return m_Exchtype
        End Get
        Set(ByVal value As String)
            m_Exchtype = value
        End Set
    End Property

    Public Property Scripcode As Integer
        Get
            Return m_Scripcode
        End Get
        Set(ByVal value As Integer)
            m_Scripcode = value
        End Set
    End Property


#End Region

#Region " Place Sellauthorization "


    ''' <summary>
    ''' Entry point for the main button. With a sell flag set it submits only when lblvalidation is
    ''' empty, which is how the zero-quantity and value-limit checks in the cell handler stop a
    ''' submission.
    ''' </summary>
    Private Sub btnAuthorizeNow_Click(sender As Object, e As EventArgs) Handles btnAuthorizeNow.Click
        Try

            ' Or evaluates both sell flags, and AndAlso then requires an empty validation label.
            ' If a sell flag is set but the label has text, the ElseIf still runs when IsAuth is
            ' also true.
            If (IssellAuth = True Or IssellAuth100 = True) AndAlso lblvalidation.Text = "" Then
                btnsellauth_Click(sender, e)
            ElseIf IsAuth = True Then
                ' SecurityProtocol is a process-wide setting; it is assigned before each request
                ' here so TLS 1.0 to 1.2 are enabled whatever other code set before.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                Dim HttpWReq As HttpWebRequest
                Dim HttpWResp As HttpWebResponse
                Dim ByteData() As Byte
                ' Single-scrip request: the service checks the client's demat holding for one
                ' scrip and quantity and returns a post URL for the authorization page.
                HttpWReq = HttpWebRequest.Create(WebSerMethod.MServiceURL & "/GetScripWiseDPHolding")
                Dim reqdata As New Custom.GetScripWiseDPHoldingReq
                reqdata.head.appName = "5PTRADE"
                reqdata.head.appVer = "1.0"
                reqdata.head.key = WebSerMethod.HeaderKey
                reqdata.head.requestCode = "5PGetScripWiseDPHolding"
                reqdata.head.osName = "WINDOWS"
                reqdata.body.ClientCode = g_ClientCode
                reqdata.body.Quantity = m_Quantity
                reqdata.body.Exch = m_Exch
                reqdata.body.ExchType = m_Exchtype
                reqdata.body.ScripCode = m_Scripcode
                reqdata.body.IPaddress = GlobalParam.stLogin.LocalIP
                reqdata.body.SourceApp = "4"

                ' Clears any default headers first, so only the credential headers added below and
                ' the properties set here go out.
                HttpWReq.Headers.Clear()
                HttpWReq.ContentType = "application/json; charset=utf-8"
                HttpWReq.Method = "POST"
                HttpWReq.Accept = "text/JSON"
                ' Headers.Add with one "Name:value" string lets WebHeaderCollection split the name
                ' from the value at the colon.
                HttpWReq.Headers.Add("UserID:" & WebSerMethod.MUserID)
                HttpWReq.Headers.Add("Password:" & WebSerMethod.MPassword)
                ' Sharing WebSerMethod.CookieToken carries the logged-in session cookies on this
                ' request and stores any cookies the response sets.
                HttpWReq.CookieContainer = WebSerMethod.CookieToken
                ' The request is written with Newtonsoft but the reply is read with
                ' JavaScriptSerializer, so both libraries must agree on the property names of the
                ' Custom request and response types.
                Dim jsonData As String = JsonConvert.SerializeObject(reqdata)
                ByteData = System.Text.Encoding.UTF8.GetBytes(jsonData)
                ' ContentLength has to be set before GetRequestStream, and it equals the UTF-8
                ' byte count, not the string length, because the stream gets exactly these bytes.
                HttpWReq.ContentLength = ByteData.Length
                Using postStream As IO.Stream = HttpWReq.GetRequestStream()
                    postStream.Write(ByteData, 0, ByteData.Length)
                    postStream.Close()
                End Using
                HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
                ' The reply is decoded as code page 1252 rather than UTF-8, so any multi-byte
                ' UTF-8 text in it will come out as separate single-byte characters.
                Dim respEncoding As Encoding = Encoding.GetEncoding(1252)
                Dim loResponseStream As New StreamReader(HttpWResp.GetResponseStream(), respEncoding)
                Dim strJSONResponse As String = loResponseStream.ReadToEnd()
                loResponseStream.Close()
                HttpWResp.Close()
                Dim js1 As New JavaScriptSerializer()
                Dim apiresponse = js1.Deserialize(Of Custom.GetScripWiseDPHoldingRes)(strJSONResponse)
                Dim web1 As New frmwebBrowser
                ' Status 0 opens the returned post URL in a browser window inside the MDI frame.
                ' Status 3 asks the user for a one-time sell authorization and closes the form.
                ' Any other status, or a reply that parses to Nothing, does nothing visible.
                If apiresponse IsNot Nothing AndAlso apiresponse.body.Status = 0 Then
                    ' RedirectAndPOST gets the PostURL and the whole parsed response and returns
                    ' the string that thrOpenPostFormeDIS loads into the browser.
                    Dim strpost As String = MainMDI.RedirectAndPOST(apiresponse.body.PostURL, apiresponse)
                    web1.MdiParent = frmMDI
                    web1.Show()
                    web1.thrOpenPostFormeDIS(strpost)
                ElseIf apiresponse IsNot Nothing AndAlso apiresponse.body.Status = 3 Then
                    MsgBox("Authorization required for completing sell transaction, please provide one time sell authorization.")
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Posts a JSON string as is to a fixed verification endpoint with a 5-second timeout and
    ''' closes the response without reading it, so the caller learns nothing of the result beyond an
    ''' exception going to ErrorLog.
    ''' </summary>
    Sub eDIS(ByVal result As String)
        Try

            Dim frm As New frmwebBrowser
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or
               SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim jsonBytes As Byte() = Encoding.UTF8.GetBytes(result)
            Dim Ws As HttpWebRequest = HttpWebRequest.Create("http://mockedis.cdslindia.com/EDIS/VerifyDIS")
            ' Both ServicePointManager settings are process-wide, so they also apply to every
            ' later HttpWebRequest in the application, not only this one.
            ServicePointManager.UseNagleAlgorithm = False
            ServicePointManager.Expect100Continue = False
            Ws.Method = "POST"
            Ws.ContentType = "application/json"
            Ws.KeepAlive = True
            Ws.Timeout = 5000
            ' ContentLength is the UTF-8 byte count of result; it must be set before the request
            ' stream is opened.
            Ws.ContentLength = jsonBytes.Length
            ' webrequest
            Using reqStream As Stream = Ws.GetRequestStream()
                reqStream.Write(jsonBytes, 0, jsonBytes.Length)
            End Using

            Dim responseStream As HttpWebResponse = Ws.GetResponse()
            responseStream.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the service to generate a new depository PIN for g_ClientCode. ReqFlag "G" is the only
    ''' flag sent, and the reply status decides which message box appears.
    ''' </summary>
    Private Sub lnkForgotPin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkForgotPin.LinkClicked
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim HttpWReq As HttpWebRequest
            Dim HttpWResp As HttpWebResponse
            Dim ByteData() As Byte
            HttpWReq = HttpWebRequest.Create(WebSerMethod.MServiceURL & "/GenerateBOPin")
            Dim reqdata As New Custom.GenerateBOPinReq
            reqdata.head.appName = "5PTRADE"
            reqdata.head.appVer = "1.0"
            reqdata.head.key = WebSerMethod.HeaderKey
            reqdata.head.requestCode = "5PGenerateBOPin"
            reqdata.head.osName = "WINDOWS"
            reqdata.body.ClientCode = g_ClientCode
            reqdata.body.ReqFlag = "G"

            HttpWReq.ContentType = "application/json; charset=utf-8"
            HttpWReq.Method = "POST"
            HttpWReq.Accept = "text/JSON"
            HttpWReq.Headers.Add("UserID:" & WebSerMethod.MUserID)
            HttpWReq.Headers.Add("Password:" & WebSerMethod.MPassword)
            HttpWReq.CookieContainer = WebSerMethod.CookieToken
            Dim jsonData As String = JsonConvert.SerializeObject(reqdata)
            ByteData = System.Text.Encoding.UTF8.GetBytes(jsonData)
            HttpWReq.ContentLength = ByteData.Length
            Using postStream As IO.Stream = HttpWReq.GetRequestStream()
                postStream.Write(ByteData, 0, ByteData.Length)
                postStream.Close()
            End Using
            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim respEncoding As Encoding = Encoding.GetEncoding(1252)
            Dim loResponseStream As New StreamReader(HttpWResp.GetResponseStream(), respEncoding)
            Dim strJSONResponse As String = loResponseStream.ReadToEnd()
            loResponseStream.Close()
            HttpWResp.Close()
            Dim js1 As New JavaScriptSerializer()
            Dim apiresponse As Custom.GenerateBOPinRes = js1.Deserialize(Of Custom.GenerateBOPinRes)(strJSONResponse)
            ' Any non-zero status shows the failure message; only status 0 reports that the PIN
            ' was sent.
            If apiresponse.body.Status = 0 Then
                MsgBox("Your CDSL PIN has been generated successfully.New PIN has been sent on your email ID and mobile number registered with CDSL")
            Else
                MsgBox("Unable to generate your CDSL PIN.Please try later.")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the help panel with margin-transfer text and shows the transfer button. btngtit,
    ''' relabelled "close" here, hides the panel again.
    ''' </summary>
    Private Sub lnkKnowmore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkKnowmore.LinkClicked
        Try
            pnlauthclick.Visible = True
            Label6.Text = ""
            Label6.Height = 300
            ' The long runs of spaces inside the text help control where the label wraps between
            ' paragraphs at the fixed Height of 300.
            Label6.Text = " Margin Transfer" & vbCrLf & "Margin transfer allows you to place a request to move your shares from your DEMAT A/C to evrera Capital beneficiary account." & _
            vbCrLf & "On successful margin transfer you will be getting additional margin benefits, thus you can trade on high volumes." & _
            "                                                                                                                                            " & vbCrLf & "Margin transfer helps you to avoids daily sell authorization required for selling stocks." & _
            "                                                                                                                                            " & vbCrLf & "The Authorization Is done on CDSL website by entering CDSL PIN And it's a mandatory requirement by regulator to safeguard investor’s interest." & _
            "                                                                                                                                            " & vbCrLf & " You can avail margin benefits for all stocks except for Z category stocks."
            btngtit.Text = "close"
            btntransfernow.Visible = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the client's holdings and then shows the form itself through calculate or
    ''' calculateMargin. menu "mnuMargint" switches on the transfer columns and the margin path; any
    ''' other value takes the sell-authorization path.
    ''' </summary>
    Public Sub GetDPHolding(ByVal menu As String)
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim HttpWReq As HttpWebRequest
            Dim HttpWResp As HttpWebResponse
            Dim ByteData() As Byte
            HttpWReq = HttpWebRequest.Create(WebSerMethod.MServiceURL & "/GetDPHolding")
            Dim reqdata As New Custom.DPHoldingReq
            reqdata.head.appName = "5PTRADE"
            reqdata.head.appVer = "1.0"
            reqdata.head.key = WebSerMethod.HeaderKey
            reqdata.head.requestCode = "5PDPHolding"
            reqdata.head.osName = "WINDOWS"
            reqdata.body.ClientCode = g_ClientCode

            HttpWReq.Headers.Clear()
            HttpWReq.ContentType = "application/json; charset=utf-8"
            HttpWReq.Method = "POST"
            HttpWReq.Accept = "text/JSON"
            HttpWReq.Headers.Add("UserID:" & WebSerMethod.MUserID)
            HttpWReq.Headers.Add("Password:" & WebSerMethod.MPassword)
            HttpWReq.CookieContainer = WebSerMethod.CookieToken
            Dim jsonData As String = JsonConvert.SerializeObject(reqdata)
            ByteData = System.Text.Encoding.UTF8.GetBytes(jsonData)
            HttpWReq.ContentLength = ByteData.Length
            Using postStream As IO.Stream = HttpWReq.GetRequestStream()
                postStream.Write(ByteData, 0, ByteData.Length)
                postStream.Close()
            End Using
            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim respEncoding As Encoding = Encoding.GetEncoding(1252)
            Dim loResponseStream As New StreamReader(HttpWResp.GetResponseStream(), respEncoding)
            Dim strJSONResponse As String = loResponseStream.ReadToEnd()
            loResponseStream.Close()
            HttpWResp.Close()
            Dim js1 As New JavaScriptSerializer()
            Dim apiresponse As Custom.DPHoldingRes = js1.Deserialize(Of Custom.DPHoldingRes)(strJSONResponse)
            If (apiresponse IsNot Nothing) Then
                ' The whole holding list is also kept in the global g_NonPoaHoldingList for code
                ' outside this form.
                g_NonPoaHoldingList = apiresponse.body.Data
                ' Row index mCnt matches the row just added only if the grid starts empty, so this
                ' should run once on a fresh form instance. m_IsFormLoading is still True here, so
                ' these cell writes do not reach the checkbox total logic.
                For mCnt As Integer = 0 To apiresponse.body.Data.Count - 1

                    Dim holdingList As Custom.NonPOAHolding = apiresponse.body.Data(mCnt)
                    grdauthorize.Rows.Add()

                    grdauthorize.Rows(mCnt).Cells("Symbol").Value = apiresponse.body.Data(mCnt).ScripName
                    grdauthorize.Rows(mCnt).Cells("ISIN").Value = apiresponse.body.Data(mCnt).ISIN
                    grdauthorize.Rows(mCnt).Cells("AvailQty").Value = apiresponse.body.Data(mCnt).PayinQty
                    grdauthorize.Rows(mCnt).Cells("Rate").Value = apiresponse.body.Data(mCnt).Rate
                    grdauthorize.Rows(mCnt).Cells("MarginQty").Value = apiresponse.body.Data(mCnt).MarginQty

                    If menu = "mnuMargint" Then
                        grdauthorize.Columns("AuthorizeValue").Visible = True
                        grdauthorize.Columns("TransferQty").Visible = True
                        ' In margin mode each row shows its value and defaults the transfer
                        ' quantity to the whole pay-in quantity; for example 40 shares at a Rate
                        ' of 1,500 give an AuthorizeValue of 60,000.
                        grdauthorize.Rows(mCnt).Cells("AuthorizeValue").Value = (apiresponse.body.Data(mCnt).PayinQty * apiresponse.body.Data(mCnt).Rate)
                        grdauthorize.Rows(mCnt).Cells("TransferQty").Value = apiresponse.body.Data(mCnt).PayinQty
                    End If
                Next
            End If
            If menu = "mnuMargint" Then
                ' With NoOfTimeTrans equal to 5 the limit message appears and the form is not
                ' shown. Below 5 calculateMargin shows it. Above 5 neither branch runs, so nothing
                ' appears.
                If apiresponse.body.NoOfTimeTrans = 5 Then
                    MsgBox("You have exceeded maximum limit of 5 transactions a day set by CDSL.Please try to transfer tomorrow.")
                ElseIf apiresponse.body.NoOfTimeTrans < 5 Then
                    calculateMargin()
                End If
            Else
                ' The non-margin path always goes to calculate, which either closes the form or
                ' shows it in one of the two sell modes.
                calculate()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Chooses the layout from the mode flags that were set before Show. The Finally clears
    ''' m_IsFormLoading even if a layout step throws, so checkbox edits are counted from then on.
    ''' </summary>
    Private Sub frmAuthorization_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            m_IsFormLoading = True
            ' IsAuth and IssellAuth hide the grid and place the same authorization controls at the
            ' top of a 400-pixel form; they differ only in the title and in IsAuth setting the
            ' title first.
            If IsAuth = True Then
                pnlgrid.Visible = False
                Me.Text = "AUTHORIZATION REQUIRED"
                pnAuth.Location = New System.Drawing.Point(3, 2)
                btnAuthorizeNow.Location = New System.Drawing.Point(98, 158)
                Label1.Location = New System.Drawing.Point(3, 199)
                lnkForgotPin.Location = New System.Drawing.Point(104, 223)
                Label2.Location = New System.Drawing.Point(7, 262)
                Label3.Location = New System.Drawing.Point(6, 236)
                lnkKnowmore.Location = New System.Drawing.Point(120, 280)
                lblvalue.Visible = False
                Me.Height = 400
            ElseIf IssellAuth = True Then
                pnlgrid.Visible = False
                pnAuth.Location = New System.Drawing.Point(3, 2)
                btnAuthorizeNow.Location = New System.Drawing.Point(98, 158)
                Label1.Location = New System.Drawing.Point(3, 199)
                lnkForgotPin.Location = New System.Drawing.Point(104, 223)
                Label2.Location = New System.Drawing.Point(7, 262)
                Label3.Location = New System.Drawing.Point(6, 236)
                lnkKnowmore.Location = New System.Drawing.Point(120, 280)
                Me.Height = 400
                Me.Text = "Authorization required"
                lblvalue.Visible = False
            ElseIf IssellAuth100 = True Then
                Label5.Visible = False
                btnauth.Visible = False
                btnsellauth.Visible = False
                Label3.Visible = False
                Label4.Location = New System.Drawing.Point(3, 3)
                pnlgrid.Location = New System.Drawing.Point(4, 34)
                grdauthorize.Size = New Point(420, 225)
                btnAuthorizeNow.Location = New System.Drawing.Point(98, 279)
                Label1.Location = New System.Drawing.Point(7, 330)
                lblvalue.Location = New System.Drawing.Point(19, 235)
                lblvalidation.Location = New System.Drawing.Point(8, 268)
                lnkForgotPin.Location = New System.Drawing.Point(95, 367)
                Label2.Location = New System.Drawing.Point(8, 389)
                lnkKnowmore.Location = New System.Drawing.Point(95, 413)
                Me.Height = 478
                Me.Text = "Authorization required"
            Else
                pnlgrid.Visible = True
                pnAuth.Location = New System.Drawing.Point(4, 157)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            m_IsFormLoading = False
        End Try
    End Sub

    Private Sub btnauth_MouseHover(sender As Object, e As EventArgs) Handles btnauth.MouseHover

    End Sub

    ''' <summary>
    ''' Sums MarginQty × Rate over the grid and shows the form. A total below 200,000 sets
    ''' IssellAuth first, so the Load handler uses the single-button authorization layout; otherwise
    ''' the default grid layout is used.
    ''' </summary>
    Sub calculateMargin()

        Dim idx As Integer
        Dim sumQty As Object = 0
        Dim sumValue As Object = 0
        Dim Finacalenablelist As New List(Of String)
        Try
            For idx = 0 To grdauthorize.RowCount - 2
                sumQty = sumQty + grdauthorize.Rows(idx).Cells("MarginQty").Value
                sumValue = sumValue + (grdauthorize.Rows(idx).Cells("MarginQty").Value * grdauthorize.Rows(idx).Cells("Rate").Value)
            Next
            If sumValue < 200000 Then
                IssellAuth = True
                Me.Show()
                Return
            Else
                Me.Show()
                Return
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sums AvailQty and AvailQty × Rate over every grid row, then either closes the form when
    ''' there is nothing to authorize or sets the sell mode and shows it.
    ''' </summary>
    Sub calculate()

        Dim idx As Integer
        Dim updatedvalue As Long
        Dim sumQty As Object = 0
        Dim sumValue As Object = 0
        Dim Finacalenablelist As New List(Of String)
        Try


            For idx = 0 To grdauthorize.RowCount - 1
                sumQty = sumQty + grdauthorize.Rows(idx).Cells("AvailQty").Value
                sumValue = sumValue + (grdauthorize.Rows(idx).Cells("AvailQty").Value * grdauthorize.Rows(idx).Cells("Rate").Value)

            Next

            ' sumQty is an Object, so the comparison is late-bound; a total of 0 holding means no
            ' authorization, and the form closes before any mode flag is set.
            If sumQty > 0 Then
                lblvalue.Text = "Total authorisation value" & Format(updatedvalue, "#,##0.00") & vbCrLf & _
                      "You can only authorise upto 1 Cr value at a time"
            Else
                MsgBox("Authorisation not required.You don’t have any stocks in your DEMAT account to authorise")
                Me.Close()
                Return
            End If

            ' Both limits must hold for the plain sell mode. For example 120 rows worth 50,000 in
            ' total still choose IssellAuth100 because the row count is above 100, and then the
            ' user picks rows with the checkboxes.
            If sumValue <= 10000000 And grdauthorize.RowCount <= 100 Then
                IssellAuth = True
                Me.Show()
                Return
            Else
                IssellAuth100 = True
                Me.Show()
                Return
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the selected holdings as authorization details. Each list entry must be
    ''' "ISIN|quantity"; an entry without a "|" or with a non-numeric quantity throws, and the
    ''' exception goes to ErrorLog before any request is sent.
    ''' </summary>
    Public Sub PostDataToCDSL(list As List(Of String))
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim HttpWReq As HttpWebRequest
            Dim HttpWResp As HttpWebResponse
            Dim ByteData() As Byte
            HttpWReq = HttpWebRequest.Create(WebSerMethod.MServiceURL & "/PostDataToCDSL")
            Dim reqdata As New Custom.PostDataToCDSLReq
            reqdata.head.appName = "5PTRADE"
            reqdata.head.appVer = "1.0"
            reqdata.head.key = WebSerMethod.HeaderKey
            reqdata.head.requestCode = "5PPostDataToCDSL"
            reqdata.head.osName = "WINDOWS"
            reqdata.body.ClientCode = g_ClientCode
            ' ReqType is sent as the single character D, which is the only request type this form
            ' uses.
            reqdata.body.ReqType = "D"c
            reqdata.body.IPaddress = GlobalParam.stLogin.LocalIP
            reqdata.body.SourceApp = "4"
            ' Loop for getReturnURLData Released Data
            Dim tmplist() As String = New String(1) {}
            For Cnt As Integer = 0 To list.Count - 1

                Dim strRel As New Custom.GetReturnURLDataReqBodydtls()

                ' Split replaces the two-element array created above; only the first two parts are
                ' read, so text after a second "|" is ignored.
                tmplist = list(Cnt).ToString().Split("|"c)
                strRel.ISIN = tmplist(0)
                strRel.Quantity = CLng(tmplist(1))

                reqdata.body.ReturnURLDataReqdtls.Add(strRel)

            Next

            HttpWReq.Headers.Clear()
            HttpWReq.ContentType = "application/json; charset=utf-8"
            HttpWReq.Method = "POST"
            HttpWReq.Accept = "text/JSON"
            HttpWReq.Headers.Add("UserID:" & WebSerMethod.MUserID)
            HttpWReq.Headers.Add("Password:" & WebSerMethod.MPassword)
            HttpWReq.CookieContainer = WebSerMethod.CookieToken
            Dim jsonData As String = JsonConvert.SerializeObject(reqdata)
            ByteData = System.Text.Encoding.UTF8.GetBytes(jsonData)
            HttpWReq.ContentLength = ByteData.Length
            Using postStream As IO.Stream = HttpWReq.GetRequestStream()
                postStream.Write(ByteData, 0, ByteData.Length)
                postStream.Close()
            End Using
            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
            Dim respEncoding As Encoding = Encoding.GetEncoding(1252)
            Dim loResponseStream As New StreamReader(HttpWResp.GetResponseStream(), respEncoding)
            Dim strJSONResponse As String = loResponseStream.ReadToEnd()
            loResponseStream.Close()
            HttpWResp.Close()
            Dim js1 As New JavaScriptSerializer()
            Dim apiresponse As Custom.PostDataToCDSLRes = js1.Deserialize(Of Custom.PostDataToCDSLRes)(strJSONResponse)
            Dim web1 As New frmwebBrowser
            ' As in the single-scrip path, only status 0 opens the post URL in a browser window;
            ' any other reply leaves the user on this form with no message.
            If apiresponse IsNot Nothing AndAlso apiresponse.body.Status = 0 Then
                Dim strpost As String = MainMDI.RedirectAndPOSTPostDataToCDSL(apiresponse.body.PostURL, apiresponse)
                web1.MdiParent = frmMDI
                web1.Show()
                web1.thrOpenPostFormeDIS(strpost)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause and is called only from btnAuthorizeNow_Click. It turns grid rows into
    ''' "ISIN|quantity" entries for PostDataToCDSL.
    ''' </summary>
    Private Sub btnsellauth_Click(sender As Object, e As EventArgs)
        Dim idx As Integer
        Dim updatedvalue As Long
        Try
            Dim updatedqty As Object = 0
            Dim sum As Integer = 0

            Dim poalist As New List(Of String)
            ' Plain sell mode takes every row with a positive AvailQty; for example a row with
            ' ISIN X and 25 shares becomes "X|25", and rows with 0 are left out.
            If IssellAuth = True Then

                For idx = 0 To grdauthorize.RowCount - 1
                    updatedvalue = updatedvalue + (grdauthorize.Rows(idx).Cells("AvailQty").Value * grdauthorize.Rows(idx).Cells("Rate").Value)
                    updatedqty = grdauthorize.Rows(idx).Cells("AvailQty").Value
                    Dim mISIN As String = grdauthorize.Rows(idx).Cells("ISIN").Value
                    If updatedqty > 0 Then
                        poalist.Add(mISIN & "|" & updatedqty)
                    End If
                Next

                PostDataToCDSL(poalist)
            ElseIf IssellAuth100 = True Then

                For idx = 0 To grdauthorize.RowCount - 1
                    ' In IssellAuth100 mode only ticked rows count. sum counts every ticked row,
                    ' including rows with zero quantity that are not added to the list.
                    If (System.Convert.ToBoolean(grdauthorize.Rows(idx).Cells("All").Value)) Then
                        sum = sum + 1
                        updatedvalue = updatedvalue + (grdauthorize.Rows(idx).Cells("AvailQty").Value * grdauthorize.Rows(idx).Cells("Rate").Value)
                        updatedqty = grdauthorize.Rows(idx).Cells("AvailQty").Value
                        Dim mISIN As String = grdauthorize.Rows(idx).Cells("ISIN").Value
                        If updatedqty > 0 Then
                            poalist.Add(mISIN & "|" & updatedqty)
                        End If
                    End If
                Next
                ' More than 100 ticked rows sets the validation text and returns without posting.
                ' That text stays until a later untick clears it, and while it is there
                ' btnAuthorizeNow_Click does not submit.
                If sum > 100 Then
                    lblvalidation.Visible = True
                    lblvalidation.Text = "You can select only 100 scrip at a time"
                    Exit Sub
                Else
                    lblvalidation.Visible = False
                End If

                PostDataToCDSL(poalist)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Starts True so that filling the grid in GetDPHolding, before the form is shown, is ignored
    ''' by the cell-change handler; the Load handler sets it False when it finishes.
    ''' </summary>
    Private m_IsFormLoading As Boolean = True

    ''' <summary>
    ''' A checkbox edit stays uncommitted until the cell loses focus; committing it here makes
    ''' CellValueChanged fire on the click itself, so the total updates at once.
    ''' </summary>
    Private Sub grdauthorize_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grdauthorize.CurrentCellDirtyStateChanged
        Try
            If grdauthorize.IsCurrentCellDirty Then
                grdauthorize.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Me.updatedvalue in step with the ticked rows and writes the warnings into
    ''' lblvalidation that block submission.
    ''' </summary>
    Private Sub grdauthorize_CellValueChanged_1(sender As Object, e As DataGridViewCellEventArgs) Handles grdauthorize.CellValueChanged
        Dim updatedqty As Object
        Dim updatedvalue As Object
        Try

            If (m_IsFormLoading) Then
                Return
            End If

            ' Only column 0, the checkbox column, reacts, and a header event with RowIndex -1 is
            ' skipped.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                For Each r As DataGridViewRow In grdauthorize.Rows
                    updatedqty = updatedqty + (grdauthorize.Rows(e.RowIndex).Cells("AvailQty").Value)
                    updatedvalue = updatedvalue + (grdauthorize.Rows(e.RowIndex).Cells("AvailQty").Value * grdauthorize.Rows(e.RowIndex).Cells("Rate").Value)
                Next
                ' Stores the edited display value back as a Boolean so the test below reads the
                ' state the user just set.
                grdauthorize.Rows(e.RowIndex).Cells("All").Value = Convert.ToBoolean(grdauthorize.Rows(e.RowIndex).Cells("All").EditedFormattedValue)


                If (System.Convert.ToBoolean(grdauthorize.Rows(e.RowIndex).Cells("All").Value)) Then

                    ' A tick adds that row's AvailQty × Rate; for example 200 shares at 600 add
                    ' 120,000, and an untick later subtracts the same 120,000.
                    Me.updatedvalue += (grdauthorize.Rows(e.RowIndex).Cells("AvailQty").Value * grdauthorize.Rows(e.RowIndex).Cells("Rate").Value)
                    lblvalue.Text = "Total authorisation value " & Format(Me.updatedvalue, "#,##0.00") & vbCrLf & _
                    "You can only authorise upto 1 Cr value at a time"

                    ' A zero-quantity row or a total above 10,000,000 leaves text in
                    ' lblvalidation, which stops btnAuthorizeNow_Click from submitting until an
                    ' untick clears it.
                    If (grdauthorize.Rows(e.RowIndex).Cells("AvailQty").Value = 0) Then
                        lblvalidation.Visible = True
                        lblvalidation.Text = ""
                        lblvalidation.Text = "Quantity cannot be zero"
                        MsgBox("Quantity cannot be zero")
                    End If

                    If Me.updatedvalue > 10000000 Then
                        lblvalidation.Visible = True
                        lblvalidation.Text = ""
                        lblvalidation.Text = "You can only authorise upto 1 Cr value at a time"
                        MsgBox("You can only authorise upto 1 Cr value at a time")
                    End If
                Else
                    ' An untick subtracts the row value and clears lblvalidation, which removes
                    ' any earlier block even if another ticked row caused it.
                    Me.updatedvalue -= (grdauthorize.Rows(e.RowIndex).Cells("AvailQty").Value * grdauthorize.Rows(e.RowIndex).Cells("Rate").Value)
                    lblvalidation.Text = ""
                    lblvalue.Text = "Total authorisation value " & Format(Me.updatedvalue, "#,##0.00") & vbCrLf & _
                     "You can only authorise upto 1 Cr value at a time"
                End If
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Shows the help panel at a fixed point and brings it in front of the grid, which it would
    ''' otherwise sit behind.
    ''' </summary>
    Private Sub btnauth_Click(sender As Object, e As EventArgs) Handles btnauth.Click
        Try
            pnlauthclick.Visible = True
            pnlauthclick.Location = New System.Drawing.Point(25, 45)
            pnlauthclick.BringToFront()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btngtit_Click(sender As Object, e As EventArgs) Handles btngtit.Click
        Try
            pnlauthclick.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Starts the margin-transfer menu action on the main MDI form and then closes this form.
    ''' </summary>
    Private Sub btntransfernow_Click(sender As Object, e As EventArgs) Handles btntransfernow.Click
        Try
            MainMDI.mnuMargint.PerformClick()
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

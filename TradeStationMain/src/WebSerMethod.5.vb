' Wraps calls to two web-service proxies, WebRefTTAdv (service.asmx) and webRefReports
' (Equity.asmx), handles their asynchronous completion events, and runs a modal one-time-password
' dialog. Before calling, most request methods add a session cookie carrying
' g_AuthTokenValueloginWebAPI for the target address and stamp the module's last-access times with
' GetDate. Synchronous calls return the server's answer directly. The ...Async calls return at
' once, and their results arrive in the matching ...Completed handlers, which decode byte buffers
' with Functions.MyFunc.BuildStru and pass the data to Receiver, globals or open forms. The OTP
' flow runs SoftTokenAuth, then SecondFactorAuth, then the Verify button, which share the
' IsValidOTP and sReplyMsg values and the frm_SecondFactor form.
Option Strict Off
Option Explicit On
Imports System.Management
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Net
Imports C1.Win.C1FlexGrid


Module WebSerMethod

    'tik-tak
    Dim dtLastWebAcc As Date

    ''' <summary>
    ''' Set alongside dtLastWebAcc by most service.asmx wrappers. SendTradeInformationReq,
    ''' CheckClientBirthDay and the CheckBlockSell handler leave it unchanged.
    ''' </summary>
    Dim g_dtLastAccessOfZalbevan As Date

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in this module receive the proxy's ...Completed
    ''' events.
    ''' </summary>
    Public WithEvents WebRefTTAdv As TradeStationMain.JalriMex.Service

    ''' <summary>
    ''' The reply's length decides its meaning. A null buffer or one of at most one byte is ignored.
    ''' Two to nine bytes are read as a GetExchConfirmation request and answered through
    ''' SendRequestForConfirmation. Anything longer is passed to Receiver as a web-sourced byte
    ''' response.
    ''' </summary>
    Private Sub WebRefTTAdv_GetExchConfirmationNewCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.GetExchConfirmationNewCompletedEventArgs) Handles WebRefTTAdv.GetExchConfirmationNewCompleted
        Try
            '171020
            Dim g_byBuffer As Byte() = e.Result
            If Not g_byBuffer Is Nothing Then
                If g_byBuffer.Length > 1 Then
                    ' For example, a 6-byte reply takes the confirmation-request branch, while a
                    ' 200-byte reply goes to Receiver.ProcessBytesRes.
                    If g_byBuffer.Length <= 9 Then
                        Dim TradeConfirmationReq As New Custom.GetExchConfirmation
                        TradeConfirmationReq = Functions.MyFunc.BuildStru(g_byBuffer, TradeConfirmationReq.GetType)
                        ' Exch and ExchType arrive as numeric character codes, so Chr turns them
                        ' back into the one-letter codes SendRequestForConfirmation takes.
                        SendRequestForConfirmation(TradeConfirmationReq.BrokerOrderID, Chr(TradeConfirmationReq.Exch), Chr(TradeConfirmationReq.ExchType), TradeConfirmationReq.iRequestCount)
                        Exit Sub
                    Else
                        Receiver.ProcessBytesRes(g_byBuffer, TcpReceiver.ByteResSource.Web)
                        Exit Sub
                    End If
                End If
            End If
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
            WebDownMess(Ex.Message)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'Tik-Tak-- for checking market status
    Public Function CheckMarketStatus() As String
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            ' The auth token travels as a cookie. The domain comes from settings so the container
            ' sends it with requests to service.asmx.
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' Synchronous call; the caller blocks until the status string comes back.
            Return WebRefTTAdv.AllMarketStatus
        Catch Ex As Exception
            ' On any failure the exception text is returned in place of a status, so callers
            ' always get a string.
            Return Ex.Message
        End Try
    End Function

    'tik-tak-get trade information
    Public Sub SendTradeInformationReq(ByVal arrData As ArrayList)
        Dim iCounter As Integer
        Dim arrTrade() As String
        Try
            dtLastWebAcc = GetDate()
            '171020
            Dim webURI As New Uri(m_WebServiceURL + "Equity.asmx")
            ' No Domain is set here, so CookieContainer.Add takes the domain from webURI's host.
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            webRefReports.CookieContainer.Add(webURI, session)

            For iCounter = 0 To arrData.Count - 1
                ' Each item must be a comma-separated string with at least two fields. For "A,B",
                ' the call sends A and B with GetRandomNum("TradeConB") as the async state. An
                ' item with fewer fields throws, and the handler below skips the remaining items.
                arrTrade = Split(arrData(iCounter), ",")
                '2604
                webRefReports.GetTradeConfirmationNewAsync(arrTrade(0), arrTrade(1), GetRandomNum("TradeCon" & arrTrade(1)))
            Next
        Catch Ex As Net.WebException
            WebDownMess(Ex.Message)
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reply is a MSG_HEADER2 followed by NoOfRecords fixed-size CommonTrade blocks. Each block
    ''' is decoded and pushed to Receiver.UpdateTradeData as a web-sourced trade.
    ''' </summary>
    Private Sub webRefReports_GetTradeConfirmationCompleted(ByVal sender As Object, ByVal e As TradeStationMain.RealReports.GetTradeConfirmationNewCompletedEventArgs) Handles webRefReports.GetTradeConfirmationNewCompleted
        Dim g_byBuffer As Byte()
        Dim TradeData As New Custom.CommonTrade
        Dim iLoop As Integer
        Dim HeaderSize As Integer

        Try
            Dim msgheader As New Custom.MSG_HEADER2
            g_byBuffer = e.Result

            If Not g_byBuffer Is Nothing Then
                Dim m_Point As Integer = 0
                ' BlockSize is the marshalled size of one CommonTrade. VB's Buffer(BlockSize)
                ' declares BlockSize+1 elements, and each copy fills only the first BlockSize of
                ' them.
                Dim BlockSize As Integer = Runtime.InteropServices.Marshal.SizeOf(TradeData)
                Dim Buffer(BlockSize) As Byte

                ' Buffers that CheckValidStruct rejects are dropped before any header is read.
                If Not CheckValidStruct(g_byBuffer) Then
                    Exit Sub
                End If

                msgheader = Functions.MyFunc.BuildStru(g_byBuffer, msgheader.GetType)
                '151019
                HeaderSize = Runtime.InteropServices.Marshal.SizeOf(msgheader)

                ' Record i starts at HeaderSize + i*BlockSize. With a 20-byte header and 100-byte
                ' blocks, three records are read from offsets 20, 120 and 220.
                For iLoop = 0 To msgheader.NoOfRecords - 1
                    Array.Copy(g_byBuffer, HeaderSize + m_Point, Buffer, 0, BlockSize)
                    TradeData = Functions.MyFunc.BuildStru(Buffer, TradeData.GetType)
                    m_Point = m_Point + BlockSize
                    '281219
                    Receiver.UpdateTradeData(TradeData.ClientCode, Chr(TradeData.Exch), Chr(TradeData.ExchType), TradeData.Token, TradeData.Symbol, TradeData.BuySell, TradeData.FillQty, TradeData.FillPrice, TradeData.OriginalVol, TradeData.RemainingVol, TradeData.ExchOrderID, TradeData.ExchTradeID, TradeData.ExchTradeTime, TcpReceiver.ByteResSource.Web, Chr(TradeData.OrderFor))
                Next
            End If
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
            WebDownMess(Ex.Message)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'Tik-Tak for client blocked by surveillance or RMS
    Public Sub CheckClientBlockAndSell(ByVal sClientCode As String)
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' Fire-and-forget. The answer is handled in WebRefTTAdv_CheckBlockSellCompleted, and
            ' the GetRandomNum value only serves as the async state.
            WebRefTTAdv.CheckBlockSellAsync(sClientCode, GetRandomNum("ClientBlock"))
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
            WebDownMess(Ex.Message)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub WebRefTTAdv_CheckBlockSellCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.CheckBlockSellCompletedEventArgs) Handles WebRefTTAdv.CheckBlockSellCompleted
        Try
            Dim sMessage As String
            dtLastWebAcc = GetDate()

            ' An empty reply means there is nothing to report. Any other text is logged to the
            ' system window and shown to the user.
            If e.Result <> "" Then
                sMessage = e.Result
                frmMDI.WriteSys(sMessage, False)
                MsgBox(sMessage)
            End If
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'tik-tak -- Get client birthday
    Public Sub CheckClientBirthDay(ByVal sClientCode As String)
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            WebRefTTAdv.GetBirthDayAsync(sClientCode, "MyBirthDay")
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
            WebDownMess(Ex.Message)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub WebRefTTAdv_GetBirthDayCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.GetBirthDayCompletedEventArgs) Handles WebRefTTAdv.GetBirthDayCompleted
        Try
            Dim strMessage As String = e.Result
            ' A null result makes Trim throw, and the generic catch below logs that case.
            If strMessage.Trim <> "" Then MsgBox(strMessage, vbInformation)
        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'tik - tak
    Public Function ChangeBcastIp(ByVal Version As String) As String
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim bCastImmediate As String
            Dim pan As String = "N"
            ' Immediate broadcast is requested only for the InternetLocal connection type; the pan
            ' flag is always sent as "N".
            If stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal Then
                bCastImmediate = "Y"
            Else
                bCastImmediate = "N"
            End If


            g_dtLastAccessOfZalbevan = GetDate()
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            ' The result is assigned to the function name. After a generic exception the function
            ' returns an empty string.
            ChangeBcastIp = WebRefTTAdv.ChangeBCASTServerIPNew(stLogin.ClientCode, stLogin.LocalIP, bCastImmediate, pan, Version)

        Catch Ex As Net.WebException
            WebDownMess(Ex.Message)
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
            ChangeBcastIp = ""
        End Try
    End Function

    'tik-tak to get download URL
    Public Function GetDownloadURL(ByVal sClientCode As String, ByVal iClientType As Short)
        Try
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            Dim sURL As String
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            sURL = WebRefTTAdv.GetDownloadURL_New(sClientCode, iClientType, stLogin.LocalIP)
            ' A blank URL is treated as fatal: after the message, End stops the whole application.
            If sURL.Trim = "" Then
                MsgBox("Please contact HO. Unable to find the download location", vbInformation, "Trade Station")
                End
            End If
            Return sURL
        Catch Ex As Net.WebException
            WebDownMess(Ex.Message)
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
            GetDownloadURL = ""
        End Try
    End Function

    'tik-tak
    Public Sub getClientCategory(ByVal sClientCode As String)
        Try

            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            WebRefTTAdv.getClientCategoryAsync(sClientCode)

        Catch Ex As Net.WebException
            WebDownMess(Ex.Message)
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    Private Sub WebRefTTAdv_getClientCategoryCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.getClientCategoryCompletedEventArgs) Handles WebRefTTAdv.getClientCategoryCompleted
        Try
            Dim g_byData() As Byte = e.Result

            If Not g_byData Is Nothing Then
                ' A null reply leaves g_stClientCategory at its previous value.
                g_stClientCategory = Functions.MyFunc.BuildStru(g_byData, g_stClientCategory.GetType)
            End If

        Catch Ex As Reflection.TargetInvocationException
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'tik-tak--To get the client DP detail
    Public Function GetClientDPDetail(ByVal p_sClientCode As String) As String
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' Synchronous; an empty string signals failure to the caller.
            GetClientDPDetail = WebRefTTAdv.GetClientDPDetail(p_sClientCode)

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
            GetClientDPDetail = ""
        End Try
    End Function

    'tik-tak--To get the web ip information
    Public Sub getIISIP()
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' The IP text arrives in WebRefTTAdv_WhatISMyIPCompleted, which passes it to the About
            ' form.
            WebRefTTAdv.WhatISMyIPAsync()

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    'tik-tak--To show the web ip information
    Private Sub WebRefTTAdv_WhatISMyIPCompleted(ByVal sender As Object, ByVal e As TradeStationMain.JalriMex.WhatISMyIPCompletedEventArgs) Handles WebRefTTAdv.WhatISMyIPCompleted
        Try
            ' The reply is dropped if the About form is not open.
            If Not objAboutUs Is Nothing Then
                objAboutUs.ShowIISIP(e.Result)
            End If

        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub


    'tik-tak--To set the number of PLMs allowed
    Public Sub setPLMsAllowed(ByVal sClientCode As String, ByVal iPLMsCount As Short)
        Try
            '171220
            Dim webURI As New Uri(m_WebServiceURL + "service.asmx")
            Dim session As New Cookie("5paisacookie", g_AuthTokenValueloginWebAPI)
            session.Domain = My.Settings.CookieDomain
            WebRefTTAdv.CookieContainer.Add(webURI, session)
            dtLastWebAcc = GetDate()
            g_dtLastAccessOfZalbevan = GetDate()
            ' Synchronous call whose return value is discarded. Only exceptions reach the log.
            WebRefTTAdv.PLMsAllowed(sClientCode, iPLMsCount)

        Catch Ex As Net.WebException
            WebDownMess(Ex.Message)
            ErrorLog(Ex.StackTrace, Ex.ToString)
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Proxy for Equity.asmx, used by SendTradeInformationReq. Its GetTradeConfirmationNewCompleted
    ''' event is handled above.
    ''' </summary>
    Public WithEvents webRefReports As TradeStationMain.RealReports.Equity

    ''' <summary>
    ''' Shows the OTP dialog and returns True when it reported a valid OTP, False otherwise. The OTP
    ''' argument is not used; the user types the code into the dialog. After an exception the
    ''' function returns its default value, False.
    ''' </summary>
    Public Function SoftTokenAuth(ByVal Clientcode As String, ByVal OTP As String, ByRef sMsg As String, ByRef ValidOTP As Boolean) As Boolean
        Try

            SecondFactorAuth(Clientcode, ValidOTP, sMsg)
            ' When the OTP is valid, the shared IsValidOTP flag is cleared and sMsg emptied before
            ' True is returned, so the next check starts from False.
            If ValidOTP = 0 Then
                Return 0
            Else
                IsValidOTP = False
                sMsg = ""
                Return 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The OTP dialog. It is kept at module level so the FormClosed handler and the deactivate link
    ''' can reach it, and it is reset to Nothing when it closes.
    ''' </summary>
    Dim frm_SecondFactor As Form

    ''' <summary>
    ''' Builds the OTP dialog in code, shows it modally, and reports the outcome through ValidOTP
    ''' and sMsg. The result is set by the Verify handler while the dialog is open and read after
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub SecondFactorAuth(ByVal Clientcode As String, ByRef ValidOTP As Boolean, ByRef sMsg As String)
        Try
            If frm_SecondFactor Is Nothing Then
                frm_SecondFactor = New Form
            End If

            Dim lblEnterOTP As New Label
            Dim llinkDeActivate As New LinkLabel
            Dim quavotraEnterOTP As New QUAVOTRA
            Dim Login_Button As New Button
            Dim picDummy As New PictureBox

            ' Reset before showing, so closing the dialog without pressing Verify yields ValidOTP
            ' False with an empty message.
            sReplyMsg = ""
            IsValidOTP = False

            ' The prompt depends on g_SFAProduct: "M" names the mobile number, any other value
            ' names the Soft Token.
            lblEnterOTP.Text = "Enter the OTP*" & IIf(g_SFAProduct = "M", " sent to your mobile number", " generated using Soft Token")
            lblEnterOTP.AutoSize = True
            lblEnterOTP.Text += vbCrLf + "*The OTP is case sensitive."
            lblEnterOTP.Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)
            lblEnterOTP.BackColor = Color.Transparent

            Login_Button.Name = "btnVerify"
            Login_Button.Text = "&Verify"
            Login_Button.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            Login_Button.Height = 25


            quavotraEnterOTP.Name = "quavotraOTP"
            quavotraEnterOTP.Width = 90
            quavotraEnterOTP.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraEnterOTP.Focus()

            frm_SecondFactor.Controls.Add(lblEnterOTP)
            frm_SecondFactor.Controls.Add(quavotraEnterOTP)
            frm_SecondFactor.Controls.Add(Login_Button)
            frm_SecondFactor.Controls.Add(picDummy)
            frm_SecondFactor.Controls.Add(llinkDeActivate)

            ' Controls are stacked from the label down. The input box sits 5 pixels below the
            ' label, Verify 5 pixels below the input box, and the deactivate link 30 pixels below
            ' Verify.
            lblEnterOTP.Left = 9
            lblEnterOTP.Top = 30
            quavotraEnterOTP.Top = lblEnterOTP.Top + lblEnterOTP.Height + 5
            quavotraEnterOTP.Left = lblEnterOTP.Left
            ' OTP entry is capped at 8 alphanumeric characters.
            quavotraEnterOTP.MaxLength = 8
            Login_Button.Top = quavotraEnterOTP.Top + quavotraEnterOTP.Height + 5
            Login_Button.Left = 9
            Login_Button.Width = quavotraEnterOTP.Width

            llinkDeActivate.Text = "Click here to Deactivate SecureTrade"
            llinkDeActivate.Top = Login_Button.Bottom + 30
            llinkDeActivate.Left = Login_Button.Left
            llinkDeActivate.Width = 500

            picDummy.Width = 74
            picDummy.Height = 35
            picDummy.Top = lblEnterOTP.Top
            picDummy.Left = quavotraEnterOTP.Left + quavotraEnterOTP.Width + 3

            frm_SecondFactor.Height = 200
            frm_SecondFactor.Width = 265
            frm_SecondFactor.FormBorderStyle = FormBorderStyle.FixedDialog
            frm_SecondFactor.MinimizeBox = False
            frm_SecondFactor.MaximizeBox = False
            ' With AcceptButton set, pressing Enter triggers Verify.
            frm_SecondFactor.AcceptButton = Login_Button

            AddHandler frm_SecondFactor.FormClosed, AddressOf m_SecondFactorBox_FormClosed
            AddHandler llinkDeActivate.Click, AddressOf linkDeActivate_Click
            ' Verify asks the server about the typed OTP and closes the dialog with its answer.
            AddHandler Login_Button.Click, Sub()
                                               Try
                                                   ' The server's reply message is written ByRef into
                                                   ' sReplyMsg, and the dialog closes whatever the
                                                   ' answer. If the call throws, the dialog stays open
                                                   ' and IsValidOTP keeps its reset value.
                                                   IsValidOTP = WebRefTTAdv.AuthenticateSoftToken(Clientcode, quavotraEnterOTP.Text, sReplyMsg)
                                                   frm_SecondFactor.Close()
                                               Catch ex As Exception
                                                   ErrorLog(ex.StackTrace, ex.ToString)
                                               End Try
                                           End Sub

            frm_SecondFactor.Text = "SecureTrade"
            frm_SecondFactor.StartPosition = FormStartPosition.CenterScreen
            ' A local copy is needed because the FormClosed handler sets frm_SecondFactor to
            ' Nothing. Without it, the Dispose after ShowDialog would have no reference to call
            ' through.
            Dim frmShown As Form = frm_SecondFactor
            frmShown.ShowDialog()
            frmShown.Dispose()

            ' On success the message is cleared. On failure the server's message from sReplyMsg is
            ' passed back, and it is empty if Verify was never pressed.
            If IsValidOTP Then
                sMsg = ""
                ValidOTP = IsValidOTP
            Else
                sMsg = sReplyMsg
                ValidOTP = IsValidOTP

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the dialog as cancelled and clears frm_SecondFactor, so the next SecondFactorAuth
    ''' builds a fresh form.
    ''' </summary>
    Private Sub m_SecondFactorBox_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_SecondFactor.DialogResult = System.Windows.Forms.DialogResult.Cancel
            frm_SecondFactor.Close()
            frm_SecondFactor = Nothing
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private WithEvents frmForgetPassword As CommanForm

    ''' <summary>
    ''' Opens the deactivate-SecureTrade request form. After that form closes, the OTP dialog and
    ''' the request form are both closed and disposed.
    ''' </summary>
    Public Sub linkDeActivate_Click(sender As Object, e As EventArgs)
        Try
            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            ElseIf frmForgetPassword Is Nothing Or frmForgetPassword.IsDisposed Then
                frmForgetPassword = New CommanForm
            End If

            ' Rights levels up to 4 get the client version of the form; higher levels get the
            ' manager version.
            If AppUserRights.AppRights.MyRights <= 4 Then
                frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForClient
            Else
                frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            End If

            frmForgetPassword.RQType = CommanForm.ReqType.DeactivateSecureTrade
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
            frmForgetPassword.BackColor = Color.WhiteSmoke
            frmForgetPassword.ShowDialog()

            If Not frm_SecondFactor Is Nothing Then
                frm_SecondFactor.Close()
                frm_SecondFactor.Dispose()
            End If

            If Not frmForgetPassword Is Nothing Then
                frmForgetPassword.Close()
                frmForgetPassword.Dispose()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Module

' Drives the trading terminal's login from credential entry to a fully opened main window.
' cmdLogin_Click validates input, picks a connection mode, waits for the web service references
' and sends the login request, and the reply is handed to Receiver. OnLoginDone acts on a login
' response: it copies server parameters into globals, checks password age, machine binding and a
' one-time security code, restores settings, and opens the connections. OnIntractiveConnect then
' loads local data, waits for the session to be cleared, restores saved windows, asks for
' incremental updates and closes this form. Most of the state lives in shared globals such as
' stLogin, iClientType, InteractiveIP and BroadCIP, so the order of these steps matters.
Imports System.Threading
Imports Functions
Public Class Login
    Inherits System.Windows.Forms.Form


#Region " My Code "
    ''' <summary>
    ''' Login time reported by the server in the login response; OnIntractiveConnect passes it to
    ''' getNewlyAddScrip to ask for scrips added since then.
    ''' </summary>
    Dim m_lLastLogin As Long
    ''' <summary>
    ''' One shared dialog instance serves the forgot-password, unlock and reset-PLM links. The
    ''' Disposed handler sets it back to Nothing, so the next click builds a new one.
    ''' </summary>
    Private WithEvents frmForgetPassword As CommanForm
    ''' <summary>
    ''' Explanatory text about binding the ID to one machine, composed in Login_Load.
    ''' </summary>
    Private sMsgPLM As String
    ''' <summary>
    ''' Credential ID from the login response, kept so btnOk_Click can send it with the code the
    ''' user types.
    ''' </summary>
    Dim m_OTPCredentialID As String
    ''' <summary>
    ''' Security-code dialog built at run time by Display_SecondFactor_Box. It is set to Nothing
    ''' when closed, so each prompt gets a fresh form.
    ''' </summary>
    Private m_SecondFactorBox As System.Windows.Forms.Form
    ''' <summary>
    ''' Its SystemType of "32" turns on the machine-ID file handling in cmdLogin_Click and the
    ''' machine-binding check in OnLoginDone.
    ''' </summary>
    Private mySysInfo As New SysInfo

    ''' <summary>
    ''' Writes a fixed series of handshake and certificate status lines to the system message area.
    ''' The byte counts and certificate fields are literals, so the output is the same on every run.
    ''' </summary>
    Private Sub ShowEncryptionMsg()
        Try
            Dim sMsg As String = ""
            sMsg = "Status : Starting secure channel handshake"
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Status : Sending 78 bytes of handshake data."
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Status : Receiving 1736 bytes of handshake data."
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Status : Sending 182 handshake bytes."
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Status : Receiving 43 bytes of handshake data."
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Subject : C=IN, S=Maharastra, L=Mumbai, O=EXAMPLE BROKING LIMITED, OU=EXB, CN=trade.broker.example"
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Issuer : C=ZA, O=Verisign secured., CN=Thawte SGC CA"
            frmMsg.WriteSys(sMsg, False, False)
            sMsg = "Status : Negotiated SSL parameters: Protocol: TLS1 Cipher: RC4 Cipher strength: 128 Hash: MD5 Hash strength: 128 Key exchange: RSA Key exchange strength: 1024 "
            frmMsg.WriteSys(sMsg, False, False)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Turns all input controls and the cursor on or off as a group while a login request is in
    ''' flight. When called from a non-UI thread it re-invokes itself through the delegate on the
    ''' form's thread, because WinForms controls may only be touched from the thread that created
    ''' them.
    ''' </summary>
    Public Sub EnableDisableControls(ByVal ControlStatus As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim Del As New cbEnableDisableControls(AddressOf EnableDisableControls)
                Me.Invoke(Del, New Object() {ControlStatus})
            Else
                cmdLogin.Enabled = ControlStatus
                cmdClose.Enabled = ControlStatus
                quavotraLoginID.Enabled = ControlStatus
                quavotraPassword.Enabled = ControlStatus
                quavotraNewPassword.Enabled = ControlStatus
                quavotraConfPassword.Enabled = ControlStatus
                lblForgetPassword.Enabled = ControlStatus

                ' False shows the wait cursor, so a disabled form also looks busy.
                If ControlStatus Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                End If

            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Signature used by EnableDisableControls to marshal itself onto the UI thread.
    ''' </summary>
    Private Delegate Sub cbEnableDisableControls(ByVal ControlStatus As Boolean)

    ''' <summary>
    ''' Decides whether login may go on, based on password age, and returns False to stop
    ''' OnLoginDone. A new password typed in the form is always sent first. The values 0 and 1 are
    ''' markers for a first login and a first login after a reset, and both force a change. Any
    ''' other value is seconds since 1980, turned into days left out of a 14-day life. If an
    ''' exception occurs, the function falls through and returns the default False.
    ''' </summary>
    Private Function PasswordExpiry(ByVal LastPChangeDt As UInt32) As Boolean
        Dim dtPchange, dtCurrent As Date
        Dim tDiff As Int16 = 0
        Dim strMsg As String = ""

        Try
            ' A non-empty new-password box takes priority over every age check: the change request
            ' decides the result by itself.
            If Trim(quavotraNewPassword.Text) <> "" Then
                If Not ChangePassword() Then
                    frmMDI.grbMessageBox.Visible = False
                    EnableDisableControls(True)
                    quavotraNewPassword.Focus()
                    Return False
                Else
                    Return True
                End If
            ElseIf LastPChangeDt = 0 Then
                If Trim(quavotraNewPassword.Text) = "" Then
                    MsgBox("This is your first login. Please change your password.", MsgBoxStyle.Information, "Trader Terminal")
                    frmMDI.grbMessageBox.Visible = False
                    EnableDisableControls(True)
                    quavotraNewPassword.Focus()
                End If
                Return False
            ElseIf LastPChangeDt = 1 Then
                If Trim(quavotraNewPassword.Text) = "" Then
                    MsgBox("This is your first login after password re-set from HO. Please change your password.", MsgBoxStyle.Information, "Trader Terminal")
                    frmMDI.grbMessageBox.Visible = False
                    EnableDisableControls(True)
                    quavotraNewPassword.Focus()
                End If
                Return False
            End If
            'logic
            dtPchange = MyFunc.SecondsFrom1980ToDt(LastPChangeDt)
            dtCurrent = GetDate()
            ' Worked example: last change 12 days ago gives 14 - 12 = 2 days left, which falls in
            ' the 1-3 warning band. At 20 days ago the result is -6, which is the expired case.
            tDiff = CShort(DateDiff(DateInterval.Day, dtPchange, dtCurrent))
            tDiff = CShort(14 - tDiff)
            frmMsg.WriteSys("Your password is valid for " & CStr(tDiff) & " days", False, False)

            ' Only 3 days or fewer produce a pop-up. From 4 to 14 days left the only notice is the
            ' status line above, and the result is True.
            If tDiff >= 1 And tDiff <= 3 Then
                MsgBox("Your password will expire within " & CStr(tDiff) & " days", MsgBoxStyle.Information, "Trader Terminal")
                frmMDI.MDIMenuStatus(True)
            ElseIf tDiff = 0 Then
                MsgBox("Your password will expire today", MsgBoxStyle.Information, "Trader Terminal")
                frmMDI.MDIMenuStatus(True)
            ElseIf tDiff < 0 Then
                strMsg = "You have not changed your password in the  last "
                ' Adds 14 back to the negative remainder to recover the real age: -6 becomes 6 +
                ' 14 = 20 days.
                strMsg = strMsg & CStr(Math.Abs(tDiff) + 14) & " days. Passwords automatically expire after 14 days." & vbCrLf
                strMsg = strMsg & " You need to change your password before you can place order."
                MsgBox(strMsg, MsgBoxStyle.Information, "Trader Terminal")
                If Trim(quavotraNewPassword.Text) = "" Then
                    frmMDI.grbMessageBox.Visible = False
                    EnableDisableControls(True)
                    quavotraNewPassword.Focus()
                End If
                Return False
            End If
            Return True
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Sends the old and new passwords, together with the machine identifiers already gathered in
    ''' stLogin, as an encrypted password-change request. It returns True only when the server
    ''' replies with Success = 0. Returns False on a server refusal, on a reply that fails
    ''' CheckValidStruct, or on any exception.
    ''' </summary>
    Private Function ChangePassword() As Boolean
        Dim Buffer() As Byte
        Dim ReqClient As Custom.ClientPasswordChangeRequest
        Dim EncResBuffer() As Byte
        Dim Request As Custom.ClientPasswordChangeRequestWraper

        Try
            ReqClient.ClientCode = g_OrderRequestCode
            ReqClient.NewPassword = quavotraNewPassword.Text.Trim
            ReqClient.OldPassword = quavotraPassword.Text.Trim
            ReqClient.HDSerialNumber = stLogin.HDSerialNumber
            ReqClient.LocalIP = stLogin.LocalIP
            ReqClient.MACAddress = stLogin.MACAddress
            ReqClient.MachineID = stLogin.MachineID
            ReqClient.PublicIP = stLogin.PublicIP

            ' The request struct is serialized and then encrypted. Only the encrypted bytes go
            ' into the wrapper's Data field.
            Buffer = MyFunc.BuildByteArr(Buffer, ReqClient)
            MySecurity.Encrypt(Buffer, EncResBuffer)

            Dim arrRcvd() As Byte
            Request.MsgHeader.MsgCd = Custom.MessageCodes.PasswordChangeRequest
            ' MsgLen is the marshalled size of the whole wrapper struct, header included, not the
            ' length of the encrypted payload.
            Request.MsgHeader.MsgLen = CShort(System.Runtime.InteropServices.Marshal.SizeOf(Request))
            Request.Data = EncResBuffer
            Buffer = MyFunc.BuildByteArr(Buffer, Request)
            arrRcvd = WebSerMethod.PasswordChangeRequest(Buffer)
            If CheckValidStruct(arrRcvd) Then
                Dim stResp As New Custom.ClientPasswordChangeResponse
                Dim obj As Object
                obj = MyFunc.BuildStru(arrRcvd, stResp.GetType)
                stResp = CType(obj, Custom.ClientPasswordChangeResponse)
                ' On success the new password replaces the stored one in both PassWord and
                ' stLogin, so later requests in this session authenticate with it.
                If stResp.Success = 0 Then
                    PassWord = quavotraNewPassword.Text
                    stLogin.Password = quavotraNewPassword.Text()
                    MsgBox(stResp.Msg)
                    Return True
                Else
                    MsgBox(stResp.Msg)
                    Return False
                End If
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the market watch windows saved by GroupHandler, creating one MDI child per saved
    ''' entry. If nothing was saved, it opens a single default window near the top-left corner and
    ''' opens its add-scrip dialog so the user can fill it.
    ''' </summary>
    Private Sub PopulateMW()
        Dim arrMW As New ArrayList
        Dim iFor As Integer
        Dim frmMW As MarketWatch

        Try
            arrMW = GroupHandler.getMWPosition
            For iFor = 0 To arrMW.Count - 1
                Dim objMarketWatchWindow As MarketWatchWindow = CType(arrMW(iFor), MarketWatchWindow)
                frmMW = New MarketWatch
                frmMW.MdiParent = frmMDI
                frmMW.Show()
                ' Lets the new form finish showing before the saved layout and contents are
                ' applied to it.
                Application.DoEvents()
                objMarketWatchWindow.SetMaketWatch(frmMW)
            Next
            If arrMW.Count = 0 Then
                frmMarketWatch = New MarketWatch
                frmMarketWatch.MdiParent = frmMDI
                frmMarketWatch.Show()
                frmMarketWatch.Left = 2
                frmMarketWatch.Top = 5
                Application.DoEvents()
                frmMarketWatch.OpendAddScrip()
            End If

        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the saved positions of other windows and stores each in the global that matches its
    ''' form name, compared case-insensitively. Only the message window is repositioned at once. The
    ''' other positions are only kept in their globals, and entries with unknown names are skipped.
    ''' </summary>
    Private Sub PopulateOtherWindows()
        Dim ogetOtherWin As New SaveAllOtherWindow
        Dim OtherWinPos As OtherWindowPosition
        Dim iFor As Integer
        Try
            ogetOtherWin = GroupHandler.getOtherWinPosition
            ' An empty ClientCode means no layout was saved for this user, so nothing is restored.
            If ogetOtherWin.ClientCode = "" Then Exit Sub
            For iFor = 0 To ogetOtherWin.ArrLitOfWindow.Count - 1
                OtherWinPos = ogetOtherWin.ArrLitOfWindow(iFor)
                If OtherWinPos.FormName Is Nothing = False Then
                    If OtherWinPos.FormName.ToUpper = "frmMarketDepth".ToUpper Then
                        g_marketDepthPos = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "frmChart".ToUpper Then
                        g_ChartPos = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "OrderWindow".ToUpper Then
                        g_OrderWindowPos = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "frmMarketAnal".ToUpper Then
                        g_marketAnalyser = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "frmMessages".ToUpper Then
                        g_MessageWin = OtherWinPos
                        setMessageWindowPosition()
                    ElseIf OtherWinPos.FormName.ToUpper = "frmReport".ToUpper Then
                        g_ReportWin = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "frmPriceAlert".ToUpper Then
                        g_PriceAlertWin = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "GroupExplore".ToUpper Then
                        g_GroupExplorWin = OtherWinPos
                    ElseIf OtherWinPos.FormName.ToUpper = "frmIndices".ToUpper Then
                        g_IndicesWin = OtherWinPos
                    End If
                End If
            Next
            Application.DoEvents()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the login response. Success = 0 runs the full post-login sequence; any other value
    ''' shows the server message and re-enables the form. The success path is ordered: globals are
    ''' set, the client type is screened, the config is saved, version, password and machine-binding
    ''' checks run, the second factor is asked for, settings are loaded, and finally the connections
    ''' open and OnIntractiveConnect runs. Each check can stop the sequence early with the form left
    ''' usable again.
    ''' </summary>
    Public Sub OnLoginDone(ByVal stLoginRes As Custom.ClientLoginResponse)
        Dim iPLMFlag As Int16 = 0
        Dim openSetting As SaveGeneralSetting
        Dim sMsg As String = ""
        Dim Head As Custom.MSG_HEADER
        Try
            If stLoginRes.Success = 0 Then
                ' Must run first, since it sets iClientType and the connection addresses that
                ' every later step reads.
                If Not SetGlobalParameter(stLoginRes) Then
                    MsgBox("Didn't get the login detail from the server", MsgBoxStyle.Information, "Trader Terminal")
                    Exit Sub
                End If
                'LastLoginDate
                m_lLastLogin = stLoginRes.LastAccessedTime
                ' Client types 4 and below get a message and then End, which ends the process at
                ' once with no further cleanup here.
                If iClientType <= 4 Then

                    MsgBox("Clients are not permitted to use this application, Please contact to customer care to download Client version", MsgBoxStyle.Exclamation, "Message")
                    End
                End If
                ' Types 5 and 6 start with an empty CTCL client list and keep the mapping menu
                ' visible. Every other type trades for itself: g_ClientCode is set to the login
                ' code and the manager mapping is cleared.
                If iClientType = 5 Or iClientType = 6 Then
                    CTCLClientList.Clear()
                    If iClientType = 6 Then
                        frmMDI.mnuSbiNo.Text = "CTCL ID For Derivative 6604 And Cash 16657"
                    Else
                        frmMDI.mnuSbiNo.Text = "SEBI Regn No: INB231097537 & INF231097537 & NSE Code No: 10975 & INB 011097533  BSE CODE : 179"
                    End If
                    frmMDI.mnuClientMapView.Visible = True
                Else
                    frmMDI.mnuClientMapView.Visible = False
                    g_ClientCode = g_OrderRequestCode
                    frmMDI.mnuSbiNo.Text = "SEBI Regn No: INB231097537 & INF231097537 & NSE Code No: 10975"
                    frmMDI.ChangeManagerMapping("")
                End If
                frmMDI.mnuSbiNo.AutoSize = True
                If stLoginRes.BulkOrderAllowed = 1 Then
                End If
                If iClientType = 1 Then
                    frmMDI.mnuLinks.DropDownItems("Wire").Enabled = False
                    frmMDI.mnuLinks.DropDownItems("Wire").Visible = False
                    frmMDI.mnuLinks.DropDownItems("Client Activation").Enabled = False
                    frmMDI.mnuLinks.DropDownItems("Client Activation").Visible = False

                End If
                ' Saves the connection options before the version check, so they persist even when
                ' the form closes for an update download.
                SetConfig()
                ' A value of 1 disables the menus, fetches the download location for this login
                ' and client type, starts the download and closes the login form without finishing
                ' the login.
                If stLoginRes.VersionChanged = 1 Then
                    frmMDI.MDIMenuStatus(False)
                    frmMsg.WriteSys("Please wait while the new EXE is downloading", False, False)
                    ExeDownloadPath = WebSerMethod.GetDownloadURL(g_OrderRequestCode, CShort(iClientType))
                    ExeDownloadPath = ExeDownloadPath
                    Application.DoEvents()
                    Handel_ExeDownload()
                    Me.Close()
                    Exit Sub
                End If
                If stLoginRes.VersionChanged = 2 Then
                End If
                'Check the Password Expiry

                g_DailyAtivityLow = Application.StartupPath & "\Logs\UserActions" & _
                                     Format(GetDate, "yyyyMMdd") & ".txt"
                ' A False result leaves the form enabled on the new-password box, so the user can
                ' change the password and press Login again.
                If PasswordExpiry(stLoginRes.LastPasswordModify) = False Then Exit Sub
                '========================================system auth=================================================
                If mySysInfo.SystemType = "32" And stLoginRes.OTPCredentialID.Trim = "" Then
                    CheckSystemAuthentication(stLoginRes)
                End If
                If stLoginRes.OTPCredentialID.Trim <> "" Then
                    m_OTPCredentialID = stLoginRes.OTPCredentialID
                    ' A cancelled or failed code entry clears g_OrderRequestCode and returns the
                    ' form to its editable state.
                    If Display_SecondFactor_Box() = False Then
                        EnableDisableControls(True)
                        g_OrderRequestCode = ""
                        Exit Sub
                    End If
                End If
                '========================================system auth=================================================
                If iClientType = 16 Then
                    objTradeLineRead = New ReadMSMQ.MQReceiver
                    If objTradeLineRead.Connect(stLogin.LocalIP, "\private$\IVR") = False Then
                        MsgBox("Unable to connect with queue", MsgBoxStyle.Exclamation, "Trade Terminal")
                    End If
                End If

                'Change the Manager is Login 
                openSetting = GroupHandler.GetGenralSetting(Trim(quavotraLoginID.Text))
                ' No saved settings for this login ID means the defaults are built. Otherwise the
                ' saved settings are loaded and any fields left at zero or empty are filled in
                ' below.
                If openSetting Is Nothing Then
                    GenSetting(iClientType)
                    GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                    GenMWSetting()
                Else
                    GeneralSetting = New GeneralPublicSetting
                    GeneralMWSetting = New GeneralMarketWatchSetting
                    GeneralSetting = openSetting.GenPublicsetting
                    GeneralMWSetting = openSetting.GenMWSetting
                    ' The order window type is always forced to Odin, whatever was saved.
                    GeneralSetting.WindowType = OrderWindowType.Odin
                    If GeneralSetting.OrdRepColorSetting Is Nothing Then
                        GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                        GeneralSetting.OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
                    ElseIf GeneralSetting.OrdRepColorSetting.RowColor.GetUpperBound(0) < 0 Then
                        GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                    Else
                        Call modWindows.UpdateOrderColorSetting(GeneralSetting.OrdRepColorSetting)
                    End If
                    If GeneralMWSetting.OptionForChartOpen = 0 Then
                        GeneralMWSetting.OptionForChartOpen = OpenWindowOption.DoubleClick
                        GeneralMWSetting.OptionForMarketDepthOpen = OpenWindowOption.DoubleClick
                    End If
                    ' A zero bulk upload time is replaced by 150.
                    If GeneralSetting.BulkUploadTime = 0 Then GeneralSetting.BulkUploadTime = 150
                    frmMDI.UpdateIndicesFont()
                End If
                WebSerMethod.GetIndiceValue()
                ' VSAT opens the interactive TCP link plus a multicast broadcast feed. Other modes
                ' open a TCP broadcast connection to the address held in the application settings,
                ' which overrides the BroadCIP set by SetGlobalParameter.
                If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.BroadCast
                    TCPWraper.MakeConnection("Start", InteractiveIP, CInt(InteractivePort))
                    MakeMcastConnection("Start", stLogin.ConnectionType, BroadVSATIP, CInt(BroadCVSATPort))
                Else
                    TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.BroadCast
                    BroadCIP = My.Settings.BroadcastIP
                    TCPWraper.MakeConnection("Start", BroadCIP, CInt(BroadCPort))
                End If
                OnIntractiveConnect()
            ElseIf stLoginRes.Success = -1 Then
                MsgBox(stLoginRes.Msg, MsgBoxStyle.Exclamation, "Logon failed")
                EnableDisableControls(True)
                quavotraLoginID.Focus()
                frmMDI.grbMessageBox.Visible = False
                Exit Sub
            Else
                MsgBox(stLoginRes.Msg, MsgBoxStyle.Exclamation, "Logon failed")
                EnableDisableControls(True)
                quavotraLoginID.Focus()
                frmMDI.grbMessageBox.Visible = False
                Exit Sub
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
            EnableDisableControls(True)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the server's primary-login-machine flags into globals, then registers and binds this
    ''' machine when a slot is free. When PLMsAllowed is 0, iIDBound is forced to 0 and the binding
    ''' window is shown. With 1 or 2 allowed machines, and when this machine is not yet a PLM, the
    ''' ID is bound to it if a slot is free. If no slot is free, the user is told to log in from the
    ''' bound machine and the process ends.
    ''' </summary>
    Private Sub CheckSystemAuthentication(ByVal stLoginRes As Custom.ClientLoginResponse)
        Dim sMsg As String = ""
        Try
            iPLMDefined = stLoginRes.IsPLMDefined
            iPLM = stLoginRes.IsPLM
            iIDBound = CShort(IIf(stLoginRes.PLMsAllowed = 0, 0, stLoginRes.IsIDBound))
            iIDBound2 = stLoginRes.IsIDBound2
            iPLMsAllowed = stLoginRes.PLMsAllowed

            If stLoginRes.PLMsAllowed = 0 Then
                DisplayBindingWindow(True)
            ElseIf stLoginRes.PLMsAllowed = 1 Then
                ' IsPLM other than 0 means this machine is already registered, so no request is
                ' sent.
                If stLoginRes.IsPLM = 0 Then
                    If stLoginRes.IsIDBound = 0 Then
                        WebSerMethod.SetPLMONOFFReq(1, 1)
                        WebSerMethod.SetBindingONOFFReq(1, 1)
                    Else
                        sMsg = "You have defined a Primary Logon Machine(PLM) and bound the ID: "
                        sMsg = sMsg & g_OrderRequestCode & " to that machine. This makes it mandatory"
                        sMsg = sMsg & " for you to login from that perticular machine. This"
                        sMsg = sMsg & " makes your trading account more secure. No one can use your ID"
                        sMsg = sMsg & " and password to login from any other PC." & vbCrLf
                        sMsg = sMsg & "You can un-bind the ID by logging on the PLM and going to"
                        sMsg = sMsg & " 'Tools/ UnBind Login ID' menu." & vbCrLf
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Trader Terminal")
                        ApplicationClose(False)
                        End
                    End If
                End If
            ElseIf stLoginRes.PLMsAllowed = 2 Then
                If stLoginRes.IsPLM = 0 Then
                    ' Worked case with two slots: IsIDBound = 0 takes the first branch and
                    ' requests (1, 1). If only IsIDBound2 = 0, the second branch requests (1, 2)
                    ' and sets iPLMDefined to 2. If both are bound, the process ends.
                    If stLoginRes.IsIDBound = 0 Or stLoginRes.IsIDBound2 = 0 Then
                        If stLoginRes.IsIDBound = 0 Then
                            iPLM = 1
                            iIDBound2 = 1
                            iPLMDefined = 1
                            WebSerMethod.SetPLMONOFFReq(1, 1)
                            WebSerMethod.SetBindingONOFFReq(1, 1)
                        Else
                            iPLM = 1
                            iIDBound2 = 1
                            iPLMDefined = 2
                            WebSerMethod.SetPLMONOFFReq(1, 2)
                            WebSerMethod.SetBindingONOFFReq(1, 2)
                        End If
                    Else
                        sMsg = "You have defined a Primary Logon Machine(PLM) and bound the ID: "
                        sMsg = sMsg & g_OrderRequestCode & " to that machine. This makes it mandatory"
                        sMsg = sMsg & " for you to login from that perticular machine. This"
                        sMsg = sMsg & " makes your trading account more secure. No one can use your ID"
                        sMsg = sMsg & " and password to login from any other PC." & vbCrLf
                        sMsg = sMsg & "You can un-bind the ID by logging on the PLM and going to"
                        sMsg = sMsg & " 'Tools/ UnBind Login ID' menu." & vbCrLf
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "Trader Terminal")
                        ApplicationClose(False)
                        End
                    End If
                End If
            End If
            If (iPLMsAllowed = 0 Or iPLMsAllowed = 1) Then
            ElseIf iPLMsAllowed = 2 Then

            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
  
    ''' <summary>
    ''' Runs the second half of login after the connections are open. It loads local datasets,
    ''' checks for the scrip master, starts group loading on a background thread and turns on the
    ''' main timers. It then waits for the session-cleared flag before starting the receiver and
    ''' restoring windows. Afterwards it asks for incremental scrip changes and other data, closes
    ''' the login form, and at the end re-enables the controls even if an exception occurred.
    ''' </summary>
    Public Sub OnIntractiveConnect()
        Dim dtLstupd As Date
        Try
            If iClientType = 5 Or iClientType = 6 Then
                Call WebSerMethod.MappClientRequest(g_OrderRequestCode)
            End If
            ' All VSAT feature-block flags are reset to "N" before the server is asked for the
            ' current block list, so flags from an earlier session do not carry over.
            If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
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
                WebSerMethod.GetVSATBlocked_Request()
            End If
            CreateDS()
            ScripMasterReq()
            SendDGRequest1()

            g_LastOrderTime = Now()
            g_LastKPressTime = GetDate()
            frmMDI.Timer1.Enabled = True
            frmMDI.Timer2.Enabled = True
            frmMDI.MDIMenuStatus(True)
            ' Busy-waits on the UI thread, pumping messages, until ClearedInSession becomes True.
            ' Nothing after this point runs until then.
            While ClearedInSession = False
                Application.DoEvents()
            End While
            frmMsg.WriteSys("Interactive IP : " & InteractiveIP, False, False)
            frmMsg.WriteSys("BroadCast IP : " & BroadCIP, False, False)
            Receiver.StartProcessing()

            frmMDI.lblLoginMessages.Text = ""
            frmMDI.grbMessageBox.Visible = False

            PopulateMW()
            PopulateOtherWindows()
            SendRequestToServer()
            UpdateMutualFundSetting()

            ProcessWorkingSetSize()
            ' Each exchange asks only for scrip changes since its stored last-update date. Both
            ' dates are then moved to now, so the next login fetches only newer changes.
            dtLstupd = GetMaxDate("UpDateNCScrip")
            WebSerMethod.GetLatestScripChange(dtLstupd, "N", "C")
            Application.DoEvents()
            dtLstupd = GetMaxDate("UpDateBCScrip")
            WebSerMethod.GetLatestScripChange(dtLstupd, "B", "C")
            dtLstupd = GetDate()
            SetMaxDate("UpDateNCScrip", dtLstupd)
            SetMaxDate("UpDateBCScrip", dtLstupd)
            WebSerMethod.getNewlyAddScrip(m_lLastLogin, stLogin.LocalIP)
            frmMsg.FillMessages()
            frmMsg.wbNewUpdates.Navigate("http://backoffice.broker.example/NewUpdateManager.asp")
            If iClientType = 1 Then
                WebSerMethod.getClientCategory(g_OrderRequestCode)
            End If
            ' The form closes here, but the following requests still run because this method keeps
            ' executing after Close.
            Me.Close()

            If iClientType = 1 Then
                WebSerMethod.CheckClientBlockAndSell(g_OrderRequestCode)
                WebSerMethod.CheckClientBirthDay(g_OrderRequestCode)
            End If
            'Get Owner Code
            WebSerMethod.GetOwnerCodeReq(UCase(g_OrderRequestCode), 0)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
        EnableDisableControls(True)
        frmMDI.grbMessageBox.Visible = False
    End Sub
    ''' <summary>
    ''' Copies the login date, error log, client type, CTCL client list and login code into the
    ''' Mutual_Fund module's globals. It also creates one MyMessage instance shared through both
    ''' modWindows and the module. It must run after SetGlobalParameter has filled these values.
    ''' </summary>
    Private Sub UpdateMutualFundSetting()
        Try
            Mutual_Fund.GlobalParam.LoginDt = GlobalParam.LoginDt
            Mutual_Fund.Module1.g_ErrLog = g_ErrLog
            Mutual_Fund.GlobalParam.iClientType = iClientType
            Mutual_Fund.Module1.CTCLClientList = CTCLClientList
            Mutual_Fund.Module1.g_OrderRequestCode = g_OrderRequestCode
            modWindows.MFMessage = New Mutual_Fund.MyMessage
            Mutual_Fund.Module1.MyMess = MFMessage
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

#End Region

  
    Private Sub Login_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If g_OrderRequestCode = "" Then
        End If
    End Sub


    ''' <summary>
    ''' Builds the PLM explanation text, then restores the saved form options and starts the
    ''' web-service connection that cmdLogin_Click later waits for.
    ''' </summary>
    Private Sub Login_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            sMsgPLM = "Restricting your id to one machine makes your trading account more secure. "
            sMsgPLM = sMsgPLM & vbCrLf & _
                "We call it binding your id to your Primary Login Machine (PLM)." & vbCrLf & _
                "This makes it mandatory for you "
            sMsgPLM = sMsgPLM & "to login from that particular machine and no one can use your ID" & _
                     " and password to login from any other PC."
            sMsgPLM = sMsgPLM & vbCrLf & vbCrLf & _
                "You can un-bind the ID by logging on the PLM and going to " & _
                "'Tools/ Remove Binding' menu. "
            sMsgPLM = sMsgPLM & vbCrLf & _
                "You can change your PLM by logging on your PLM and going to " & _
                "‘Tools/Remove PLM Registration’ menu."

            ' The stored "0" means checked, the inverse of the usual flag sense, and it matches
            ' how SetConfig writes these options.
            chkHO.Checked = CBool(IIf(ConfigOpt.GetOption("InHO") = "0", True, False))
            chkProxy.Checked = CBool(IIf(ConfigOpt.GetOption("InProxy") = "0", True, False))
            quavotraProxyIP.Text = ConfigOpt.GetOption("ProxyIP")
            quavotraLoginID.Text = ConfigOpt.GetOption("LoginID")
            Dim strDefaultConnection As String = ConfigOpt.GetOption("ConnectionType")
            ' Only "FALSE" selects VSAT. Any other value, including a missing one, selects TCP.
            If strDefaultConnection.ToUpper = "FALSE" Then
                optVset.Checked = True
            Else
                optTCP.Checked = True
            End If

            ' Focus lands on the login ID box when no ID was saved, otherwise on the password box.
            quavotraPassword.Select()
            If quavotraLoginID.Text = "" Then
                quavotraLoginID.Select()
            End If
            quavotraPassword.Focus()
            WebSerMethod.ConnectWevService()
            Me.Width = 281
            Me.Height = 225
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try

    End Sub

   
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Login is enabled only when both the ID and the password contain non-blank text. This runs
    ''' only when the password changes, so editing the ID alone does not update the button.
    ''' </summary>
    Private Sub quavotraPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPassword.TextChanged
        Try
            cmdLogin.Enabled = Trim(quavotraPassword.Text).Length > 0 And Trim(quavotraLoginID.Text).Length > 0
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
#Region "                  Sending DG Requests"
    ''' <summary>
    ''' Moves group loading onto a separate thread so the UI thread can go on to the session wait in
    ''' OnIntractiveConnect.
    ''' </summary>
    Sub SendDGRequest1()
        Try
            Dim thrDG As New Thread(AddressOf SendDGRequest2)
            thrDG.Start()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread. It loads the group masters, group details and user-defined
    ''' groups from XML into globals. If any of the three core datasets has no table or an empty
    ''' first table, it downloads the default groups and resets g_bMeger. MorningProcess2 is called
    ''' in every path that does not throw.
    ''' </summary>
    Private Sub SendDGRequest2()
        Try
            g_DSGHMaster = MyXMLHandler.ReadFromGHMaster
            g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster
            g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails
            g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster()
            g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails()

            If g_DSGHMaster.Tables.Count > 0 And g_DSGroupMaster.Tables.Count > 0 And g_DSGroupDetails.Tables.Count > 0 Then
                If g_DSGHMaster.Tables(0).Rows.Count > 0 And g_DSGroupMaster.Tables(0).Rows.Count > 0 And g_DSGroupDetails.Tables(0).Rows.Count > 0 Then
                    MorningProcess2()
                Else

                    DownloadDefaultGroup()
                    g_bMeger = False
                    frmMsg.WriteSys("Group Master Request Sent", False, False)
                    MorningProcess2()
                End If
            Else
                DownloadDefaultGroup()
                g_bMeger = False
                frmMsg.WriteSys("Group Master Request Sent", False, False)
                MorningProcess2()
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' A scrip master with at least one row is enough to skip this step. With no table or no rows,
    ''' the user is prompted and the download window opens.
    ''' </summary>
    Private Sub ScripMasterReq()
        Try
            If g_DSScripMaster.Tables.Count > 0 Then
                If g_DSScripMaster.Tables(0).Rows.Count > 0 Then
                    Exit Sub
                End If
            End If
            MsgBox("Please download scrip master", MsgBoxStyle.Information, "Trader Terminal")
            DownloadWindow()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Loads order history, equity trades and price alerts from their XML stores into globals
    ''' before the windows that show them are restored.
    ''' </summary>
    Private Sub CreateDS()
        Try
            g_DSOrderHistory = MyXMLHandler.ReadFromOrderHistory
            g_DSTradesEquity = MyXMLHandler.ReadFromTradesEquity
            g_PriceAlertDS = MyXMLHandler.ReadFromPriceAlert()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Requests HO calls issued after the last stored "CallsDT" time and logs the cut-off date
    ''' used.
    ''' </summary>
    Private Sub SendRequestToServer()
        Dim dtMax As DateTime
        Try
            dtMax = GetMaxDate("CallsDT")
            WebSerMethod.SendHOCallReq(dtMax)
            frmMsg.WriteSys("Ho Call Reqeust Sent from :" & CStr(dtMax), False, False)
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps HO and proxy mutually exclusive. Checking HO greys out and unchecks the proxy option
    ''' and its IP box, and unchecking HO enables them again.
    ''' </summary>
    Private Sub chkHO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHO.CheckedChanged
        Try
            chkProxy.Enabled = Not chkHO.Checked
            quavotraProxyIP.Enabled = Not chkHO.Checked
            If chkProxy.Checked Then
                chkProxy.Checked = Not chkHO.Checked
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    Private Sub chkProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProxy.CheckedChanged
        Try
            ' Checking proxy clears and disables HO. Unchecking proxy only enables HO again.
            chkHO.Enabled = Not chkProxy.Checked
            If chkProxy.Checked Then
                chkHO.Checked = Not chkProxy.Checked
            End If
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, maps the chosen connection mode onto stLogin.ConnectionType and
    ''' IsPublicOrLocalIP, waits until the web references exist, sets the service URLs and gathers
    ''' the machine ID. It then sends the login request. The response is passed to
    ''' Receiver.ProcessBytesRes and is not read here. Controls stay disabled from the request
    ''' onward unless an error or an empty response re-enables them.
    ''' </summary>
    Private Sub cmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
        Dim ReqBytes() As Byte
        Dim ResBytes() As Byte
        Dim CurrentProc() As Process
        Dim sIP As String
        Dim sr As System.IO.StreamReader
        Dim machineinfo As MyMachineInfo

        Try

            g_ApplicationClosing = False

            ' The apostrophe check runs before any other validation, even the blank checks further
            ' down.
            If Trim(quavotraPassword.Text).IndexOf("'") > -1 Then
                MsgBox("Special character (') is not allowed", MsgBoxStyle.Information, "Trader Terminal")
                quavotraPassword.Focus()
                Exit Sub
            End If
            
            PassWord = ""
            If Trim(quavotraNewPassword.Text) <> "" Then
                If Not IsPasswordValid(quavotraPassword, quavotraNewPassword, quavotraConfPassword) Then Exit Sub
            End If
            ' Mode mapping: TCP with HO gives local (0); TCP with proxy gives public (2) and uses
            ' the proxy IP as the interactive address; plain TCP gives public (1); VSAT gives 0
            ' with the VSAT type. SetGlobalParameter reads IsPublicOrLocalIP to choose addresses
            ' from the response.
            If optTCP.Checked Then
                If chkHO.Checked Then
                    IsPublicOrLocalIP = 0
                    stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal
                ElseIf chkProxy.Checked Then
                    If Trim(quavotraProxyIP.Text) = "" Then
                        MsgBox("Please enter the proxy IP address", MsgBoxStyle.Exclamation, "Trader Terminal")
                        Exit Sub
                    Else
                        InteractiveIP = quavotraProxyIP.Text
                    End If
                    IsPublicOrLocalIP = 2
                    stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic 'new enum for public
                Else
                    IsPublicOrLocalIP = 1
                    stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                End If
            Else
                IsPublicOrLocalIP = 0
                stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT
            End If

            If Trim(quavotraLoginID.Text) = "" Then
                MsgBox("Please enter the login ID", MsgBoxStyle.Information, "Trader Terminal")
                quavotraLoginID.Focus()
                Exit Sub
            End If
            If Trim(quavotraPassword.Text) = "" Then
                MsgBox("Please enter the password", MsgBoxStyle.Information, "Trader Terminal")
                quavotraPassword.Focus()
                Exit Sub
            End If

            EnableDisableControls(False)

            ' Pumps messages until all four web-service references are created, so the URL
            ' assignments below cannot hit Nothing.
            While (WebSerMethod.WebRefTTAdv Is Nothing = True Or WebSerMethod.webRefOtherRep Is Nothing = True Or WebSerMethod.webRefReports Is Nothing = True) Or (WebSerMethod.webTelveVo Is Nothing)
                Application.DoEvents()
            End While

            'called web service
            If optVset.Checked Then
                WebSerMethod.WebRefTTAdv.Url = "http://trade.broker.example/JalriMex/Service.asmx"
            Else
                WebSerMethod.WebRefTTAdv.Url = "https://trade.broker.example/JalriMex/Service.asmx"
            End If
            WebSerMethod.webRefReports.Url = "http://reports.broker.example/Service.asmx"
            stLogin.ClientCode = quavotraLoginID.Text
            stLogin.Password = quavotraPassword.Text
            ' Login waits here until stLogin.MACAddress is non-empty.
            While stLogin.MACAddress = ""
                Thread.Sleep(1)
            End While
            If mySysInfo.SystemType = "32" Then   '32 bit
                CurrentProc = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
                ' An upper bound above 0 means at least two processes with this name, for example
                ' 2 running instances give bound 1. Later instances then reuse the machine ID
                ' saved in the shared file, so every instance reports the same ID.
                If CurrentProc.GetUpperBound(0) > 0 Then
                    sr = MyFileIO.ReadFile(g_MachineFile)
                    If sr Is Nothing Then
                        MsgBox("Please close the all application of Trader Terminal and re-opne it", MsgBoxStyle.OkOnly, "Trader Terminal")
                        Exit Sub
                    Else
                        sIP = sr.ReadLine
                        stLogin.MachineID = DecodeURL(sIP)
                    End If
                Else
                    ' Only the first instance computes the machine ID and writes it, encoded, to
                    ' the shared file.
                    machineinfo = New MyMachineInfo
                    stLogin.MachineID = machineinfo.MyMachineID
                    MyFileIO.WriteToFile(g_MachineFile, EncodeURL(stLogin.MachineID), True)
                    machineinfo = Nothing
                End If
            End If
            stLogin.VersionNo = Application.ProductVersion  'Major & "." & Minor
            stLogin.RequestNo = 1
            stLogin.sMy2PIN = ""
            frmMsg.WriteSys("Application version > " & Application.ProductVersion, False, False)
            frmMsg.WriteSys("Processor ID > " & MyFunc.GetCPUId(), False, False)
            Application.DoEvents()
            ' Argument 0 builds the first login request, matching RequestNo = 1 set above.
            ReqBytes = GetLoingBytes(0)
            ShowEncryptionMsg()
            frmMsg.WriteSys("Request for login verification", False, False)
            ResBytes = WebSerMethod.GetLoginResponce(ReqBytes)   'get download path later is request no is 2
            If ResBytes Is Nothing Then
                EnableDisableControls(True)
                ' With no response the controls are enabled again and Exit Try skips straight to
                ' focusing the password box.
                Exit Try
            End If
            ' Centres the message panel on the main window: a 1000-pixel-wide window and a
            ' 300-pixel panel give Left = 500 - 150 = 350.
            frmMDI.grbMessageBox.Left = CInt((frmMDI.Width / 2) - (frmMDI.grbMessageBox.Width / 2))
            frmMDI.grbMessageBox.Top = CInt((frmMDI.Height / 2) - (frmMDI.grbMessageBox.Height / 2))
            frmMDI.lblLoginMessages.Text = ""
            frmMDI.grbMessageBox.Visible = True
            Receiver.ProcessBytesRes(ResBytes, TcpReceiver.ByteResSource.Web)
        Catch exp As Exception
            MsgBox("Unable to login - " & exp.Message.ToString, MsgBoxStyle.Information, "Trader Terminal")
            ErrorLog(exp.StackTrace, exp.ToString)
            EnableDisableControls(True)
        End Try
        quavotraPassword.Focus()
    End Sub
    ''' <summary>
    ''' Copies the login response into the connection globals according to IsPublicOrLocalIP, and
    ''' sets the client type and the login code. Mode 0 uses the local addresses, plus the UDP
    ''' broadcast address and port for VSAT. Mode 1 uses the public interactive address and a TCP or
    ''' UDP broadcast address. Mode 2 sends broadcast to the proxy IP and keeps the InteractiveIP
    ''' that cmdLogin_Click already set. Ports always come from the response.
    ''' </summary>
    Private Function SetGlobalParameter(ByVal stLoginRes As Custom.ClientLoginResponse) As Boolean
        Try
            g_ClientCode = ""
            InteractiveLocalIP = stLoginRes.InteractiveLocalIP
            g_OrderRequestCode = quavotraLoginID.Text
            PassWord = quavotraPassword.Text
            If IsPublicOrLocalIP = 0 Then
                InteractiveIP = stLoginRes.InteractiveLocalIP
                BroadCIP = stLoginRes.TCPBcastLocalIP
                If optTCP.Checked = False Then
                    BroadVSATIP = stLoginRes.UDPBcastIP
                    BroadCVSATPort = stLoginRes.UDPBCastPort
                End If
            ElseIf IsPublicOrLocalIP = 1 Then
                InteractiveIP = stLoginRes.InteractivePublicIP
                If optTCP.Checked Then
                    BroadCIP = stLoginRes.TCPBcastPublicIP
                Else
                    BroadCIP = stLoginRes.UDPBcastIP
                End If
            Else
                BroadCIP = quavotraProxyIP.Text
            End If

            BroadCPort = stLoginRes.TCPBCastPort
            InteractivePort = stLoginRes.InteractivePort
            AppLoginStatus = True
            iClientType = stLoginRes.ClientType
            ' Returns False only if an assignment throws. OnLoginDone then reports missing login
            ' details and stops.
            Return True
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Saves the form's connection choices. Checked boxes are written as "0" and unchecked as "1",
    ''' which Login_Load reads back the same way, and InMPLS always copies InHO. Nothing is
    ''' persisted until Store is called.
    ''' </summary>
    Private Function SetConfig() As Boolean
        Try
            ConfigOpt.SetOption("ProxyIP", quavotraProxyIP.Text)
            ConfigOpt.SetOption("InProxy", CStr(IIf(chkProxy.Checked, "0", "1")))
            ConfigOpt.SetOption("InHO", CStr(IIf(chkHO.Checked, "0", "1")))
            ConfigOpt.SetOption("InMPLS", CStr(IIf(chkHO.Checked, "0", "1")))
            ConfigOpt.SetOption("LoginID", quavotraLoginID.Text)
            If optTCP.Checked Then
                ConfigOpt.SetOption("ConnectionType", "TRUE")
            Else
                ConfigOpt.SetOption("ConnectionType", "FALSE")
            End If

            ConfigOpt.Store()
            Return True
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Fires both when VSAT is chosen and when it is cleared. Each time it unchecks HO and proxy,
    ''' and enables them and the proxy IP box only when VSAT is not selected.
    ''' </summary>
    Private Sub optVset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVset.CheckedChanged
        Try
            chkHO.Checked = False
            chkHO.Enabled = Not optVset.Checked
            chkProxy.Enabled = Not optVset.Checked
            chkProxy.Checked = False
            quavotraProxyIP.Enabled = Not optVset.Checked
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws each tab: the selected tab gets a dark red fill with white bold text, and the
    ''' others get a white fill with dark red bold text. Both are centred in the tab bounds.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Try
            Dim _TabBounds As RectangleF
            _TabBounds = e.Bounds
            Dim solidBrush As New SolidBrush(clrDARKRED)
            Dim stringFormat As New StringFormat()
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center

            If (e.State And DrawItemState.Selected) <> 0 Then
                e.Graphics.FillRectangle(solidBrush, e.Bounds)
                e.Graphics.DrawString(TabControl1.TabPages(e.Index).Text, New Font(e.Font, FontStyle.Bold), Brushes.White, _TabBounds, stringFormat)
            Else
                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                e.Graphics.DrawString(TabControl1.TabPages(e.Index).Text, New Font(e.Font, FontStyle.Bold), Brushes.DarkRed, _TabBounds, stringFormat)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    
    ''' <summary>
    ''' Passes focus from the caption label to its input box, so a label access key moves the cursor
    ''' to the matching field.
    ''' </summary>
    Private Sub Label1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.GotFocus
        Try
            quavotraLoginID.Focus()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub Label2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.GotFocus
        Try
            quavotraPassword.Focus()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared dialog as a modal forgot-password request. The unlock and reset-PLM links
    ''' below differ only in the RQType they set.
    ''' </summary>
    Private Sub lblForgetPassword_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblForgetPassword.LinkClicked
        Try
            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            End If
            frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            frmForgetPassword.RQType = CommanForm.ReqType.ForgetPWD
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
            frmForgetPassword.ShowDialog()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub frmForgetPassword_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmForgetPassword.Disposed
        frmForgetPassword = Nothing
    End Sub

    Private Sub lblPasswordUnlock_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblPasswordUnlock.LinkClicked
        Try
            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            End If
            frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            frmForgetPassword.RQType = CommanForm.ReqType.UnlockPWD
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
            frmForgetPassword.ShowDialog()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub lblResetPLM_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblResetPLM.LinkClicked
        Try

            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            End If
            frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            frmForgetPassword.RQType = CommanForm.ReqType.ResetPLM
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
            frmForgetPassword.ShowDialog()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows the modal security-code prompt. It returns True only when btnOk_Click
    ''' accepts the code and sets DialogResult to Yes. Closing the window any other way returns
    ''' False, and an exception returns the default False. The FormClosed handler clears the field,
    ''' so a later call builds a new form.
    ''' </summary>
    Private Function Display_SecondFactor_Box() As Boolean
        Try

            If m_SecondFactorBox Is Nothing Then
                m_SecondFactorBox = New System.Windows.Forms.Form
            End If

            Dim OTPAns As New System.Windows.Forms.Label
            Dim SFactorPass As New QUAVOTRA
            Dim btnOk As New Button

            OTPAns.Text = "Security Code"
            OTPAns.AutoSize = True
            btnOk.Name = "btnOk"
            btnOk.Text = "&OK"
            ' The name is the key btnOk_Click uses to find this box among the dialog's controls.
            SFactorPass.Name = "quavotraSFactorPass"
            SFactorPass.Width = 120
            SFactorPass.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            m_SecondFactorBox.Controls.Add(OTPAns)
            m_SecondFactorBox.Controls.Add(SFactorPass)
            m_SecondFactorBox.Controls.Add(btnOk)

            OTPAns.Left = 2
            OTPAns.Top = 2
            SFactorPass.Top = OTPAns.Top + OTPAns.Height + 5
            SFactorPass.Left = OTPAns.Left
            SFactorPass.MaxLength = 20
            btnOk.Top = SFactorPass.Top + SFactorPass.Height + 5
            btnOk.Left = 50
            btnOk.Width = 70
            m_SecondFactorBox.Height = 100
            m_SecondFactorBox.Width = 130
            ClrElm(m_SecondFactorBox)
            m_SecondFactorBox.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            m_SecondFactorBox.MinimizeBox = False
            m_SecondFactorBox.MaximizeBox = False
            ' Makes Enter act as the OK button.
            m_SecondFactorBox.AcceptButton = btnOk
            AddHandler m_SecondFactorBox.FormClosed, AddressOf m_SecondFactorBox_FormClosed
            AddHandler btnOk.Click, AddressOf btnOk_Click
            m_SecondFactorBox.Text = "Security Code"
            m_SecondFactorBox.StartPosition = FormStartPosition.CenterScreen
            If m_SecondFactorBox.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                Return True
            End If
            Return False
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Function
    Private Sub m_SecondFactorBox_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            m_SecondFactorBox = Nothing
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the typed code with the server. A blank code or a reply of the form "1|message"
    ''' shows a message and keeps the dialog open. For example "1|Invalid code" displays "Invalid
    ''' code". An empty reply, or one whose first field is not "1", is accepted: DialogResult
    ''' becomes Yes and the dialog closes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim otpData As New Custom.OTPValidation
            Dim OTPReqBuff() As Byte
            Dim SFactorPass As QUAVOTRA
            Dim OTPReqResult As String
            Cursor = Cursors.WaitCursor
            ' The text box is looked up by name through the button's parent, which is the dialog
            ' form.
            SFactorPass = CType(sender.Parent.Controls("quavotraSFactorPass"), QUAVOTRA)
            If SFactorPass.Text.Trim() = "" Then
                Cursor = Cursors.Default
                MsgBox("Please enter the security code.", MsgBoxStyle.OkOnly, "Message")
                Exit Sub
            End If
            otpData.OTPCredentialID = m_OTPCredentialID
            otpData.OTPCredentialCode = SFactorPass.Text.Trim
            OTPReqBuff = MyFunc.BuildByteArr(OTPReqBuff, otpData)
            OTPReqResult = WebSerMethod.OTCValidation(OTPReqBuff)
            If OTPReqResult.Trim() <> "" Then
                If Split(OTPReqResult, "|")(0) = "1" Then
                    Cursor = Cursors.Default
                    MsgBox(Split(OTPReqResult, "|")(1), MsgBoxStyle.OkOnly, "Message")
                    Exit Sub
                End If
            End If
            ' DialogResult has to be set before Close so that ShowDialog in
            ' Display_SecondFactor_Box returns Yes.
            m_SecondFactorBox.DialogResult = System.Windows.Forms.DialogResult.Yes
            m_SecondFactorBox.Close()
            m_SecondFactorBox = Nothing
            Cursor = Cursors.Default
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub
End Class

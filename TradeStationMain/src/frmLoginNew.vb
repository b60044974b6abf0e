' Runs the client's sign-in. It reads saved connection choices, checks the typed ID, password and
' date of birth, sends a login request and hands a non-null reply on to the receiver. OnLoginDone
' takes the reply DataSet, copies its first row into shared globals through SetGlobalParameter,
' enforces role and version rules and calls OnIntractiveConnect, which requests masters, builds
' datasets, restores window layouts and opens the broadcast or VSAT connection before the form
' closes. Group and index data load on thread-pool workers that wait on flags such as m_GroupLoad
' and ScripMasterProcess or return to the UI thread through Invoke. A second route asks a JSON
' service for the device-binding status and an OTP, opens an OTP dialog, and prelogin finishes
' that route from a reply already received.
Imports AppUserRights

Public Class frmLoginNew

    Private Delegate Sub MyDelSub()
    ''' <summary>
    ''' Signature EnableDisableControls uses to re-invoke itself on the UI thread when a worker
    ''' thread calls it.
    ''' </summary>
    Private Delegate Sub cbEnableDisableControls(ByVal ControlStatus As Boolean)
    Public Delegate Sub EnableMenuEventHandler(ByVal Enable As Boolean)

    ''' <summary>
    ''' Shared across instances and written to the system log on each login attempt; it holds the
    ''' text Not Found until some other code assigns it.
    ''' </summary>
    Public Shared m_ProcessorId As String = "Not Found"
    Public Event EnableMenu As EnableMenuEventHandler

    ''' <summary>
    ''' Assigned in SetGlobalParameter and passed to AutoDownloadInvoke by ScripMasterReq when the
    ''' scrip master already holds rows.
    ''' </summary>
    Private m_lLastLogin As Long

    ''' <summary>
    ''' The date of birth reordered to year, month, day by btnLogin_Click. It is sent as
    ''' stLogin.sMy2PIN and, when the DOB box is non-blank, as the sPan argument of the login
    ''' request.
    ''' </summary>
    Private p_panNo As String = ""
    ''' <summary>
    ''' Created on demand by the forgot-password and unlock handlers and reset to Nothing in its
    ''' Disposed handler, so the next click builds a fresh form.
    ''' </summary>
    Private WithEvents frmForgetPassword As CommanForm
    ''' <summary>
    ''' Campaign browser form; each OpenWebLinksShowDialog call replaces it with a new instance.
    ''' </summary>
    Private WithEvents ObjWeb As frmwebBrowser
    ''' <summary>
    ''' Security-code dialog built entirely in code by Display_SecondFactor_Box. It is reset to
    ''' Nothing when it closes, so each display starts from a new Form.
    ''' </summary>
    Private m_SecondFactorBox As Form
    ''' <summary>
    ''' Sent together with the typed security code as OTPCredentialID when btnOk_Click validates the
    ''' second factor.
    ''' </summary>
    Private m_OTPCredentialID As String
    ''' <summary>
    ''' True while the Load handler assigns saved settings, so the CheckedChanged handlers skip
    ''' their cross-control updates. The Load handler's Finally block clears it.
    ''' </summary>
    Private m_IsFormLoading As Boolean = True
    ''' <summary>
    ''' Handshake flag: Create_DS_Group sets it when group data has been read, or when reading
    ''' failed, and SendDGRequest2 polls it every 100 ms before using that data.
    ''' </summary>
    Private m_GroupLoad As Boolean = False
    ''' <summary>
    ''' Set in OnLoginDone before OnIntractiveConnect runs, so ScripMasterReq can decide whether the
    ''' masters must be downloaded first.
    ''' </summary>
    Private m_bDayFirstLogin As Boolean
    ''' <summary>
    ''' Used by PopulateMW to marshal PopulateMW_NonInvoke onto the UI thread.
    ''' </summary>
    Private Delegate Sub cpPopulateMW()

    ''' <summary>
    ''' SetGlobalParameter fills g_OrderRequestCode when the server accepts a login. While it is
    ''' still empty, disposing this form ends the whole process with End instead of leaving the main
    ''' window running without a session.
    ''' </summary>
    Private Sub frmLoginNew_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If g_OrderRequestCode = "" Then
                End
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Form Events"

    Private Sub frmLoginNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sConnectionType As String
        Try
            quavotraUsername.Focus()
            m_IsFormLoading = True

            ' The form opens on the login view with the settings panel hidden.
            SetFormFor("Login")
            ' Phone-number builds relabel the ID box as a client code, cap it at 15 characters and
            ' force upper case, which matches the ToUpper used when the request is built.
            If AppRights.MyLoginVia = AppRights.LoginVia.Phone_No Then
                lblUserName.Text = "Client ID"
                quavotraUsername.MaxLength = 15
                quavotraUsername.CaseType = QUAVOTRA.eCase.UPPER
            End If

            ' In both branches the password, DOB and login button start hidden; only the rights-5
            ' branch also blanks the DOB text.
            If AppRights.MyRights >= 5 Then
                lblPanDob.Visible = False
                quavotraPanDob.Visible = False
                quavotraPanDob.Text = ""
                quavotraPassword.Visible = False
                lblPassword.Visible = False
                btnLogin.Visible = False
            Else
                lblPanDob.Visible = False
                quavotraPanDob.Visible = False
                quavotraPassword.Visible = False
                lblPassword.Visible = False
                btnLogin.Visible = False
            End If

            ' Group masters are read on a pool thread while the user types. SendDGRequest2 later
            ' waits on m_GroupLoad before it uses them.
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Create_DS_Group)

            ' Rights of 4 or less hide the unlock-password link, whose handler opens the manager
            ' unlock form.
            If AppRights.MyRights <= 4 Then
                lblUnlockPassword.Visible = False
            End If
            Try
                ' Saved flags use 0 for checked, the same encoding that SetConfig writes back
                ' after a successful login.
                chkHONetWork.Checked = IIf(ConfigOpt.GetOption("InHO") = "0", True, False)
                chkProxy.Checked = IIf(ConfigOpt.GetOption("InProxy") = "0", True, False)
                quavotraProxyIP.Text = ConfigOpt.GetOption("ProxyIP")
                quavotraUsername.Text = ConfigOpt.GetOption("LoginID")
                sConnectionType = ConfigOpt.GetOption("ConnectionType")
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
            ' SetConfig stores TRUE for Internet and FALSE for VSAT. Only a saved FALSE, in any
            ' letter case, selects VSAT; any other text selects Internet.
            If sConnectionType.ToUpper = "FALSE" Then 'frm setting for save check control setting
                optVSAT.Checked = True
            Else
                optInternet.Checked = True
            End If

            ' With a remembered ID the focus is moved through the password box and back to the ID
            ' box; with no saved ID the ID box simply keeps focus.
            If quavotraUsername.Text.Trim = "" Then
                quavotraUsername.Focus()
            Else
                quavotraPassword.Select()
                quavotraPassword.Focus()
                quavotraUsername.Focus()
                quavotraUsername.Select()
            End If
            frmMDI.SetIndices()

            ' The forgot-password link is hidden here whatever the rights, after the branches
            ' above have run.
            lblForgotPassword.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' Cleared in Finally so the option handlers respond to the user even if loading failed
            ' partway through.
            m_IsFormLoading = False
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The comparison ignores case. Login hides the settings panel, Setting shows it, and any other
    ''' value leaves the panel as it is.
    ''' </summary>
    Private Sub SetFormFor(ByVal Type As String)
        Try
            If (Type.ToUpper = "Login".ToUpper) Then
                pnlsettings.Visible = False
            ElseIf (Type.ToUpper = "Setting".ToUpper) Then
                pnlsettings.Visible = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, fills the shared stLogin request, waits for its prerequisites, posts the
    ''' request through GetLoginResponce and passes a non-null reply to
    ''' Receiver.Handel_XmlLoginResponse. Controls are disabled once the request starts and are
    ''' re-enabled here only on a null reply or an exception; otherwise the reply handling gives
    ''' them back.
    ''' </summary>
    Public Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Try
            g_ApplicationClosing = False
            ' A single quote anywhere in the password stops the attempt before any shared state is
            ' touched.
            If Trim(quavotraPassword.Text).IndexOf("'") > -1 Then
                MsgBox("Special character (') is not allowed", MsgBoxStyle.Information, "Trade Station")
                quavotraPassword.Focus()
                Exit Sub
            End If

            ' The stored password is cleared; SetGlobalParameter sets it again only after the
            ' server accepts the login.
            Password = ""
            ' Maps the connection choice to IsPublicOrLocalIP, which SetGlobalParameter later uses
            ' to pick addresses. The head-office network and VSAT give 0, plain Internet gives 1,
            ' and a proxy gives 2, with the proxy address also becoming the interactive IP.
            If optInternet.Checked Then
                If chkHONetWork.Checked Then
                    IsPublicOrLocalIP = 0
                    stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal
                Else
                    If chkProxy.Checked Then
                        If Trim(quavotraProxyIP.Text) = "" Then
                            MsgBox("Please enter the proxy IP address", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Trade Station")
                            Exit Sub
                        End If
                        InteractiveIP = quavotraProxyIP.Text
                        IsPublicOrLocalIP = 2
                        stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                    Else
                        IsPublicOrLocalIP = 1
                        stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                    End If

                End If
            Else
                IsPublicOrLocalIP = 0
                stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT
            End If
            If Trim(quavotraUsername.Text) = "" Then
                MsgBox("Please enter the login ID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                quavotraUsername.Focus()
                Exit Sub
            End If
            ' The e-mail pattern is applied only when the ID contains @ and the build logs in by
            ' e-mail; otherwise the ID only has to be non-blank.
            If Trim(quavotraUsername.Text.Contains("@")) Then
                If AppRights.MyLoginVia = AppRights.LoginVia.Email_ID Then
                    Dim reg As String = "^([0-9a-zA-Z]([-\.\w]*[0-9a-zA-Z])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$"
                    If Not System.Text.RegularExpressions.Regex.IsMatch(Trim(quavotraUsername.Text), reg) Then
                        MsgBox("Please enter Valid Email ID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                        quavotraUsername.Focus()
                        Exit Sub
                    End If
                End If
            End If

            If Trim(quavotraPassword.Text) = "" Then
                MsgBox("Please enter the password", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                quavotraPassword.Focus()
                Exit Sub
            End If
            Dim bytLoginReq() As Byte
            ' Below rights 5 a date of birth is required as exactly eight digits in DDMMYYYY
            ' order. An empty box, a non-numeric value or any other length clears the box, focuses
            ' it and stops.
            If AppRights.MyRights < 5 Then
                If quavotraPanDob.Text = "" Then
                    MsgBox("Please enter the DOB", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                    quavotraPanDob.Text = ""
                    quavotraPanDob.Focus()
                    Exit Sub
                ElseIf quavotraPanDob.Text.Trim.Length = 8 Then
                    If Not IsNumeric(quavotraPanDob.Text.Trim) Then
                        MsgBox("Please enter the date of birth in correct format." + vbNewLine + " Ex: DDMMYYYY (31011999)", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                        quavotraPanDob.Text = ""
                        quavotraPanDob.Focus()
                        Exit Sub
                    End If
                    ' Substrings at 4 (length 4), 2 (length 2) and 0 (length 2) give year, month
                    ' and day, so 31011999 becomes 19990131.
                    p_panNo = quavotraPanDob.Text.Trim.Substring(4, 4) + quavotraPanDob.Text.Trim.Substring(2, 2) + quavotraPanDob.Text.Trim.Substring(0, 2)
                Else
                    MsgBox("Please enter valid DOB", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                    quavotraPanDob.Text = ""
                    quavotraPanDob.Focus()
                    Exit Sub
                End If

            End If
            ' Controls stay disabled from here until a null reply, an exception, or a failure
            ' branch of OnLoginDone re-enables them.
            EnableDisableControls(False)
            ' Pumps UI messages until both web-service references are non-null. Nothing in this
            ' method sets them, so the loop depends on other code having created them.
            While WebRefTTAdv Is Nothing OrElse webRefReports Is Nothing
                Application.DoEvents()
            End While
            ' Turning Expect100Continue off makes request bodies go out without first waiting for
            ' a 100-Continue reply from the server.
            System.Net.ServicePointManager.Expect100Continue = False
            ' Phone-number builds send the upper-cased ID as ClientCode and e-mail builds send it
            ' as EmailID. The other field is blanked, so only one identifier goes out.
            If AppRights.MyLoginVia = AppRights.LoginVia.Phone_No Then
                stLogin.EmailID = ""
                stLogin.ClientCode = quavotraUsername.Text.ToUpper
            Else
                stLogin.EmailID = quavotraUsername.Text.ToUpper
                stLogin.ClientCode = ""
            End If

            stLogin.Password = quavotraPassword.Text
            ' Sleeps 1 ms at a time until some other code has filled the MAC address; the request
            ' is not built without one.
            While stLogin.MACAddress = ""
                Threading.Thread.Sleep(1)
            End While
            stLogin.VersionNo = Application.ProductVersion
            stLogin.RequestNo = 1
            stLogin.sMy2PIN = p_panNo
            frmMDI.WriteSys("Application version > " + Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1)), False, False)
            frmMDI.WriteSys("Processor ID > " + m_ProcessorId, False, False)

            bytLoginReq = GetLoingBytes(0)

            ' Only writes fixed status lines to the system log; see ShowEncryptionMsg.
            ShowEncryptionMsg()

            Dim sPan As String
            frmMDI.WriteSys("Request for login verification", False, False)

            ' sPan carries the reordered DOB only when the DOB box is non-blank; otherwise it is
            ' an empty string.
            sPan = ""
            If quavotraPanDob.Text.Trim <> "" Then
                sPan = p_panNo
            End If


            ' A Nothing reply re-enables the form for another try. Otherwise the main window's
            ' message box is centred and emptied before the reply is handed on: a 1000-wide window
            ' and a 300-wide box give Left 500 - 150 = 350.
            Dim bytLoginRes As Byte() = GetLoginResponce(bytLoginReq, sPan)
            If bytLoginRes Is Nothing Then
                EnableDisableControls(True)
            Else
                frmMDI.grbMessageBox.Left = (frmMDI.Width / 2) - (frmMDI.grbMessageBox.Width / 2)
                frmMDI.grbMessageBox.Top = (frmMDI.Height / 2) - (frmMDI.grbMessageBox.Height / 2)
                frmMDI.lblLoginMessages.Text = ""
                Receiver.Handel_XmlLoginResponse((bytLoginRes))
            End If
        Catch ex As Exception
            ' Any failure shows the exception message, logs it and gives the controls back.
            MsgBox("Unable to login - " & ex.Message.ToString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
        End Try
        quavotraPassword.Focus()
    End Sub

    ''' <summary>
    ''' Checks a ten-character pattern of five non-digits, four digits and one non-digit: ABCDE1234F
    ''' passes and ABCD11234F fails at position 5. An empty string counts as valid and fewer than
    ''' ten characters fail. Characters after the tenth are not examined, and an exception after the
    ''' length checks returns False through the function's value.
    ''' </summary>
    Public Function ValidatePAN(ByVal PanNo As String) As Boolean
        Try
            Dim IntPanLen As Integer = Len(PanNo)
            If IntPanLen <= 0 Then Return True
            ValidatePAN = False
            If IntPanLen < 10 Then
                Exit Function
            Else
                Dim i As Integer
                For i = 1 To IntPanLen
                    If i <= 5 Then
                        If IsNumeric(Mid(PanNo, i, 1)) Then
                            Exit Function
                        End If
                    ElseIf i > 5 And i < 10 Then
                        If Not IsNumeric(Mid(PanNo, i, 1)) Then
                            Exit Function
                        End If
                    ElseIf i = 10 Then
                        If IsNumeric(Mid(PanNo, i, 1)) Then
                            Exit Function
                        End If
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Applies the primary-logon-machine (PLM) rules from the first reply row. PLMsAllowed 0 hides
    ''' the reset menu. With 1 or 2 allowed, a login from a non-PLM machine either sends PLM and
    ''' binding requests for a free slot or, when every slot is bound, shows a warning and ends the
    ''' application.
    ''' </summary>
    Private Sub CheckSystemAuthentication(ByVal stLoginRes As DataSet)
        Try
            Dim drCurrentRow As DataRow = stLoginRes.Tables(0).Rows(0)

            ' The reply's PLM flags are copied into the globals before the rules below may
            ' overwrite some of them.
            iPLMDefined = drCurrentRow("IsPLMDefined")

            iPLM = drCurrentRow("IsPLM")
            ' With no PLMs allowed the bound flag is forced to 0 whatever the reply says.
            iIDBound = IIf(drCurrentRow("PLMsAllowed") = 0, 0, drCurrentRow("IsIDBound"))
            iIDBound2 = drCurrentRow("IsIDBound2")
            iPLMsAllowed = drCurrentRow("PLMsAllowed")

            If drCurrentRow("PLMsAllowed") = 0 Then
                MainMDI.mnuResetPLM.Visible = False
            ElseIf drCurrentRow("PLMsAllowed") = 1 Then
                ' With one PLM allowed, an unbound ID makes this machine PLM slot 1 and binds the
                ' ID to it. An ID that is already bound makes the login stop with the message
                ' below.
                If drCurrentRow("IsPLM") = 0 Then
                    If drCurrentRow("IsIDBound") = 0 Then
                        SetPLMONOFFReq(1, 1)
                        SetBindingONOFFReq(1, 1)
                    Else
                        MsgBox("You have defined a Primary Logon Machine(PLM) and bound the ID: " + g_OrderRequestCode + " to that machine. This makes it mandatory" _
                               + " for you to login from that particular machine. This" _
                               + " ensures security of your trading account. No one can use your ID" _
                               + " and password to login from any other PC." + vbNewLine _
                                + "You can unbind the ID by logging on the PLM and going to" _
                               + " 'Tools->Unbind Login ID' menu." + vbNewLine _
                               , MsgBoxStyle.Exclamation, "Trade Station")

                        ' End follows ApplicationClose(False), so nothing after this point runs
                        ' even if the close call returns.
                        ApplicationClose(False)
                        End
                    End If
                End If

            ElseIf drCurrentRow("PLMsAllowed") = 2 Then
                ' With two PLMs allowed, a free first binding gives this machine slot 1, otherwise
                ' a free second binding gives it slot 2 with iPLMDefined 2. The login is refused
                ' only when both are bound. For example, IsIDBound 1 with IsIDBound2 0 sends
                ' SetPLMONOFFReq(1, 2) and SetBindingONOFFReq(1, 2).
                If drCurrentRow("IsPLM") = 0 Then
                    If drCurrentRow("IsIDBound") = 0 Or drCurrentRow("IsIDBound2") = 0 Then
                        If drCurrentRow("IsIDBound") = 0 Then
                            iPLM = 1
                            iIDBound2 = 1
                            iPLMDefined = 1
                            SetPLMONOFFReq(1, 1)
                            SetBindingONOFFReq(1, 1)

                        Else
                            iPLM = 1
                            iIDBound2 = 1
                            iPLMDefined = 2
                            SetPLMONOFFReq(1, 2)
                            SetBindingONOFFReq(1, 2)
                        End If
                    Else
                        MsgBox("You have defined a Primary Logon Machine(PLM) and bound the ID: " + g_OrderRequestCode + " to that machine. This makes it mandatory" _
                            + " for you to login from that particular machine. This" _
                            + " ensures security of your trading account. No one can use your ID" _
                            + " and password to login from any other PC." + vbNewLine _
                            + "You can unbind the ID by logging on the PLM and going to" _
                            + " 'Tools->Unbind Login ID' menu." + vbNewLine _
                               , MsgBoxStyle.Exclamation, "Trade Station")

                        ApplicationClose(False)
                        End
                    End If

                End If
            End If

            drCurrentRow = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads order history, trades, spread orders, holdings and price alerts from local XML into
    ''' the shared datasets. It is called from OnIntractiveConnect after the master and group
    ''' requests have been started.
    ''' </summary>
    Private Sub CreateDS()
        Try
            ' Each SyncLock locks the dataset object held before the assignment, and the newly
            ' read object is published while that lock is held.
            SyncLock g_DSOrderHistory
                g_DSOrderHistory = MyXMLHandler.getOrderHistoryDs()
            End SyncLock
            SyncLock g_DSTradesEquity
                g_DSTradesEquity = MyXMLHandler.getTradesEquityDS()
            End SyncLock
            SyncLock g_DSSpreadOrderHistory
                g_DSSpreadOrderHistory = MyXMLHandler.getSpreadOrderHistoryDs()
            End SyncLock
            SyncLock g_DSSpreadOrderDetails
                g_DSSpreadOrderDetails = MyXMLHandler.getSpreadOrderDetailsDs()
            End SyncLock
            SyncLock g_DSHolding
                g_DSHolding = MyXMLHandler.getHoldingDs()
            End SyncLock
            ' The price-alert dataset is created before it is read back. The alert hash file then
            ' fills g_pAlert and g_PriceAlertDetail.
            MyXMLHandler.CreatePriceAlertDS()
            g_PriceAlertDS = MyXMLHandler.ReadFromPriceAlert
            ReadBinaryHashFile(g_pAlert, g_PriceAlertDetail)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a 300 by 150 dialog in code with a prompt, a 20-character alphanumeric box and an OK
    ''' button, and shows it modally over this form. It returns True only when btnOk_Click has set
    ''' DialogResult to Yes. Closing the dialog any other way returns False, and an exception
    ''' returns the function's default False.
    ''' </summary>
    Private Function Display_SecondFactor_Box() As Boolean
        Try

            If m_SecondFactorBox Is Nothing Then m_SecondFactorBox = New Form
            Dim Prompt As New Label, QUAVOTRA1 As New QUAVOTRA, Btn As New Button, PicBoxPin As New PictureBox

            Prompt.Text = "Security Code"
            Prompt.AutoSize = True
            Prompt.BackColor = Color.Transparent

            Btn.Name = "btnOk"
            Btn.Text = "&OK"

            ' btnOk_Click finds this box by name through the button's parent, so the two names
            ' must stay equal.
            QUAVOTRA1.Name = "quavotraSFactorPass"
            QUAVOTRA1.Width = 120
            QUAVOTRA1.DataType = QUAVOTRA.MyStringType.AlphaNumeric


            m_SecondFactorBox.Controls.Add(Prompt)
            m_SecondFactorBox.Controls.Add(QUAVOTRA1)
            m_SecondFactorBox.Controls.Add(Btn)
            m_SecondFactorBox.Controls.Add(PicBoxPin)

            Prompt.Left = 9
            Prompt.Top = 30

            QUAVOTRA1.Top = Prompt.Top + Prompt.Height + 5
            QUAVOTRA1.Left = Prompt.Left
            QUAVOTRA1.MaxLength = 20

            Btn.Top = QUAVOTRA1.Top + QUAVOTRA1.Height + 5
            Btn.Left = 9
            Btn.Width = 70

            PicBoxPin.Width = 74
            PicBoxPin.Height = 35
            PicBoxPin.Top = Prompt.Top
            PicBoxPin.Left = QUAVOTRA1.Left + QUAVOTRA1.Width + 3

            m_SecondFactorBox.Height = 150
            m_SecondFactorBox.Width = 300


            ClrElm(m_SecondFactorBox)
            m_SecondFactorBox.FormBorderStyle = FormBorderStyle.FixedDialog
            m_SecondFactorBox.MinimizeBox = False
            m_SecondFactorBox.MaximizeBox = False
            ' AcceptButton lets the Enter key run the same validation as clicking OK.
            m_SecondFactorBox.AcceptButton = Btn
            AddHandler m_SecondFactorBox.FormClosed, AddressOf m_SecondFactorBox_FormClosed
            AddHandler Btn.Click, AddressOf btnOk_Click
            m_SecondFactorBox.Text = "Security Code"

            m_SecondFactorBox.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            If m_SecondFactorBox.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Dropping the reference makes the next Display_SecondFactor_Box build a new form rather than
    ''' add a second set of controls to a closed one.
    ''' </summary>
    Private Sub m_SecondFactorBox_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            m_SecondFactorBox = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the typed code with m_OTPCredentialID to WebSerMethod.OTCValidation. If the reply,
    ''' split on |, has 1 as its first field, the second field is shown and the box stays open for
    ''' another try. Other replies set DialogResult to Yes and close the box.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            Dim objOTPValidation As New Custom.OTPValidation
            Dim sRes As String
            Me.Cursor = Cursors.WaitCursor
            ' The sender is the OK button, so its Parent is the dialog that holds the code box.
            Dim quavotraDMPass As QUAVOTRA = CType(sender.Parent.Controls("quavotraSFactorPass"), QUAVOTRA)
            If quavotraDMPass.Text.Trim = "" Then
                Me.Cursor = Cursors.Default
                MsgBox("Please enter the security code.", MsgBoxStyle.OkOnly, "Trade Station")
                Exit Sub
            End If

            objOTPValidation.OTPCredentialID = m_OTPCredentialID
            objOTPValidation.OTPCredentialCode = quavotraDMPass.Text.Trim

            Dim bytToSend As Byte() = Nothing
            bytToSend = Functions.MyFunc.BuildByteArr(bytToSend, objOTPValidation)
            sRes = WebSerMethod.OTCValidation(bytToSend)
            If sRes.Trim <> "" Then
                Dim AllText() As String = Split(sRes, "|")
                If AllText(0) = "1" Then
                    Me.Cursor = Cursors.Default
                    MsgBox(AllText(1), MsgBoxStyle.OkOnly, "Message")
                    Exit Sub
                End If
            End If

            m_SecondFactorBox.DialogResult = Windows.Forms.DialogResult.Yes
            m_SecondFactorBox.Close()
            m_SecondFactorBox = Nothing
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Can be called from any thread. Off the UI thread it re-invokes itself synchronously through
    ''' Invoke and returns. On the UI thread it toggles the input controls and shows the wait cursor
    ''' while they are disabled.
    ''' </summary>
    Public Sub EnableDisableControls(ByVal ControlStatus As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim objDelegate As New cbEnableDisableControls(AddressOf EnableDisableControls)
                Me.Invoke(objDelegate, New Object() {ControlStatus})
                Exit Sub
            End If
            btnLogin.Enabled = ControlStatus
            quavotraUsername.Enabled = ControlStatus
            quavotraPassword.Enabled = ControlStatus
            lblForgotPassword.Enabled = ControlStatus
            quavotraPanDob.Enabled = ControlStatus
            If ControlStatus Then
                Me.Cursor = Cursors.Default
            Else
                Me.Cursor = Cursors.WaitCursor
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the login reply's first row and branches on Status. Status 0 completes the session; -1
    ''' and any other value show the server message and reset the form. On success it fills globals
    ''' through SetGlobalParameter, enforces which roles may use this build, handles forced
    ''' upgrades, applies saved settings, calls OnIntractiveConnect, then sets menus by role and
    ''' closes the form.
    ''' </summary>
    Public Sub OnLoginDone(ByVal stLoginRes As DataSet)
        Try
            ' Institution code 2 (held in a String) and the P and U fallbacks are replaced by the
            ' subscription reply read below.
            Dim sInstitution As String = 2
            Dim sInstPlan As String = "P"
            Dim sInstUserType As String = "U"


            Dim drCurrentRow As DataRow = stLoginRes.Tables(0).Rows(0)

            If drCurrentRow("Status") = 0 Then

                ' Registration flags are only switched on here. A Y sets the global; any other
                ' value leaves it as it was.
                If drCurrentRow("IsRegiteredForTM") = "Y" Then
                    g_IsTMOCashRegistor = True
                End If
                If drCurrentRow("IsRegiteredForTMDR") = "Y" Then
                    g_IsTMODervRegistor = True
                End If
                If drCurrentRow("IsRegiteredForTMCurr") = "Y" Then
                    g_IsTMOCurrRegistor = True
                End If
                If drCurrentRow("IsCommIntraAllowed") = "Y" Then
                    g_IsIntraCommRegistor = True
                End If


                Dim dt2 As String = getdatefromstring(drCurrentRow("LastAccessedTime"))

                ' For clients, a POA status of N marks a non-POA client. That flag later drives
                ' the DP holding request and the visibility of the sell-authorise menu.
                If GlobalParam.UserRole = Module1.UserRole.Client Then
                    If drCurrentRow("POAStatus") = "N" Then
                        g_IsNONPOAClient = True
                    Else
                        g_IsNONPOAClient = False
                    End If
                End If

                ' The code after this relies on the addresses, codes and exchange rights that
                ' SetGlobalParameter copies. If it fails, the method stops after the message.
                If Not SetGlobalParameter(stLoginRes) Then
                    MsgBox("Didn't get the login detail from the server", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If
                Dim strData As String
                ' The subscription reply is read as type|plan. S|C keeps type S, S|X becomes type
                ' U, and a type other than S passes through unchanged. A reply without a | makes
                ' strArray(1) throw, which ends in the outer catch.
                strData = WebSerMethod.GetTradeWizSubScriptionDetails(g_OrderRequestCode, sInstitution)
                Dim strArray() As String
                strArray = strData.Split("|")
                sInstPlan = strArray(1).ToString.Trim
                sInstUserType = strArray(0).ToString.Trim
                If sInstUserType = "S" Then
                    If sInstPlan = "C" Or sInstPlan = "S" Or sInstPlan = "G" Then
                        sInstUserType = "S"
                    Else
                        sInstUserType = "U"
                    End If
                End If
                g_VantSubType = sInstUserType
                g_VantPlan = sInstPlan
                ' Rights 5 refuses client logins and rights 4 refuses non-client logins. Both end
                ' the process with End after the message.
                If AppRights.MyRights = 5 And _
                   GlobalParam.UserRole = Module1.UserRole.Client Then

                    MsgBox("Clients are not permitted to use this application, Please contact customer care to download Client version", MsgBoxStyle.Exclamation, "Trade Station")
                    End
                ElseIf AppRights.MyRights = 4 And _
                    Not GlobalParam.UserRole = Module1.UserRole.Client Then

                    MsgBox("Managers are not permitted to use this application, Please contact customer care to download Manager version", MsgBoxStyle.Exclamation, "Trade Station")
                    End
                End If
                ' Dealers start with an empty CTCL client list and see the client map view.
                ' Clients get g_ClientCode set from the order request code.
                If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                    CTCLClientList.Clear()
                    If iClientType = 6 Then
                        frmMDI.LblSebi.Text = "SEBI REGN NO.:  BSE (Cash) INZ 000010231, BSE (F&O) INZ 000010231, NSE (Cash) INZ 000010231, NSE (F&O) INZ 000010231 | BSE Code No: 6363 | NSE Code No: 14300 | MCX CODE: 55945"
                    Else
                        frmMDI.LblSebi.Text = "SEBI REGN NO.:  BSE (Cash) INZ 000010231, BSE (F&O) INZ 000010231, NSE (Cash) INZ 000010231, NSE (F&O) INZ 000010231 | BSE Code No: 6363 | NSE Code No: 14300 | MCX CODE: 55945"

                    End If
                    frmMDI.mnuClientMapView.Visible = True
                Else
                    frmMDI.mnuClientMapView.Visible = False
                    If GlobalParam.UserRole = Module1.UserRole.Client Then
                        g_ClientCode = g_OrderRequestCode
                    End If
                    frmMDI.LblSebi.Text = "SEBI REGN NO.:  BSE (Cash) INZ 000010231, BSE (F&O) INZ 000010231, NSE (Cash) INZ 000010231, NSE (F&O) INZ 000010231 | BSE Code No: 6363 | NSE Code No: 14300 | MCX CODE: 55945"

                End If
                frmMDI.HeaderText("")

                ' Connection settings are saved only once the server has accepted the login.
                SetConfig()

                ' VersionChanged 1 disables the menus, runs the download dialog and hands the
                ' downloaded EXE to Handel_ExeDownload, then closes without starting the session.
                ' VersionChanged 2 only shows and enables the download menus.
                If drCurrentRow("VersionChanged") = 1 Then
                    frmMDI.MDIMenuStatus(False)
                    If FrmDownload Is Nothing Then FrmDownload = New frmDownloadProgress
                    FrmDownload.FormType = DownLoadFrmType.DownloadOtherFiles
                    FrmDownload.URl = WebSerMethod.getDownloadURLAPI(g_OrderRequestCode, iClientType)

                    FrmDownload.ShowDialog()
                    frmMDI.WriteSys("Please wait while the new EXE is being downloaded", False, False)
                    Application.DoEvents()
                    Handel_ExeDownload(ExeDownloadPath)
                    Close()
                    Exit Sub
                ElseIf drCurrentRow("VersionChanged") = 2 Then
                    frmMDI.mnuDownloadNewVersion.Visible = True
                    frmMDI.mnuDownloadNewVersion.Enabled = True
                    frmMDI.mnuDownloadLtVer.Visible = True
                    frmMDI.mnuDownloadLtVer.Enabled = True
                End If

                If drCurrentRow("IsOIClient") = "Y" Then
                    frmMDI.mnuResearch.Visible = False
                End If
                ' The agent login and logout menus appear only for client type 16, and logout
                ' starts disabled.
                frmMDI.mnuAgentLogin.Enabled = iClientType = 16
                frmMDI.mnuAgentLogout.Enabled = False
                frmMDI.mnuAgentLogin.Visible = iClientType = 16
                frmMDI.mnuAgentLogout.Visible = iClientType = 16

                frmMDI.mnuBrkrgPlan.Visible = (GlobalParam.UserRole = Module1.UserRole.Client)
                ' Clients whose RunningAuthorization is N get a modal running-account form. Other
                ' roles have the fund-transfer button disabled here, although the end of this
                ' method sets it again by role.
                If GlobalParam.UserRole = Module1.UserRole.Client Then
                    SetClientCategory(drCurrentRow("Category").ToString().Trim())
                    If stLoginRes.Tables(0).Rows(0)("RunningAuthorization") = "N" Then
                        Dim frmRunningAcc As New frmRunningAccount
                        frmRunningAcc.ShowDialog()
                    End If
                Else
                    frmMDI.btnFundTransfer.Enabled = False
                End If

                ' A modal risk disclosure is shown when NSE derivatives are allowed.
                If AllowedNseFO Then
                    Dim ttReport As New RiskDisclosure
                    ttReport.ShowDialog()
                End If

                Dim tmpDate As Date

                ' When the last access date falls before the server date, the stored news status
                ' and news ID files are deleted. Any parse or file error in this block is
                ' swallowed.
                Try
                    If Date.TryParse(drCurrentRow("LastAccessedTime"), System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, tmpDate) Then
                        Dim dt As Date = tmpDate.Date
                    End If
                    If CDate(drCurrentRow("LastAccessedTime")).Date < CDate(drCurrentRow("ServerDt")).Date Then
                        If My.Computer.FileSystem.FileExists(g_NewsStatus) Then Functions.MyFileIO.DeleteFile(g_NewsStatus)
                        If My.Computer.FileSystem.FileExists(g_NewsIds) Then Functions.MyFileIO.DeleteFile(g_NewsIds)
                    End If
                Catch ex As Exception
                End Try

                ' The user-action log is in the startup folder's Logs directory and is named by
                ' the current date in yyyyMMdd form.
                g_DailyAtivityLow = Application.StartupPath + "\Logs\UserActions" + Format(GetDate, "yyyyMMdd") + ".txt"
                ScripIndices()
                ' PLM rules are applied only when the system type reads 32.
                If g_mySysInfo.SystemType = "32" Then
                    CheckSystemAuthentication(stLoginRes)
                End If
                GetIndiceValue()
                ' g_IndexChanged is set before CreateDSIndexMaster is queued, so that worker sees
                ' it and rewrites the indices file.
                If drCurrentRow("IsChangeInIndice") = "Y" Then
                    GetChangedIndices()
                    g_IndexChanged = "Y"
                End If

                Threading.ThreadPool.QueueUserWorkItem(AddressOf CreateDSIndexMaster)

                ' For non-clients SetCompaignIsMedatory ignores this argument and uses
                ' g_OrderRequestCode instead.
                SetCompaignIsMedatory(g_ClientCode)

                ' BulkOrderAllowed 1 shows and enables both the bulk upload and the basket order
                ' menus; any other value hides and disables them.
                frmMDI.mnuUploadOrder.Visible = drCurrentRow("BulkOrderAllowed") = 1
                frmMDI.mnuUploadOrder.Enabled = drCurrentRow("BulkOrderAllowed") = 1
                frmMDI.BasketOrderToolStripMenuItem.Visible = drCurrentRow("BulkOrderAllowed") = 1
                frmMDI.BasketOrderToolStripMenuItem.Enabled = drCurrentRow("BulkOrderAllowed") = 1
                If drCurrentRow("DemoTrial") = "Y" Then g_IsDemoOrTrial = True
                Dim objGeneralSettingFramework As SaveGeneralSetting

                ' With no saved settings, defaults are built for this client type. Saved settings
                ' are used as they are, with gaps filled. A missing colour setting gets defaults
                ' plus a bold 9-point Arial font, and an empty row-colour array gets defaults. A
                ' missing chart option becomes DoubleClick for both chart and depth, and a bulk
                ' upload time of 0 becomes 150.
                objGeneralSettingFramework = GroupHandler.GetGenralSetting(g_ClientCode)
                If objGeneralSettingFramework Is Nothing Then
                    GenSetting(iClientType)
                    GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                    GenMWSetting()
                Else
                    GeneralSetting = New GeneralPublicSetting
                    GeneralMWSetting = New GeneralMarketWatchSetting
                    GeneralSetting = objGeneralSettingFramework.GenPublicsetting
                    GeneralMWSetting = objGeneralSettingFramework.GenMWSetting

                    If GeneralSetting.OrdRepColorSetting Is Nothing Then
                        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                        GeneralSetting.OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
                    ElseIf GeneralSetting.OrdRepColorSetting.RowColor.GetUpperBound(0) < 0 Then
                        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                    Else
                        UpdateOrderColorSetting(GeneralSetting.OrdRepColorSetting)
                    End If

                    If GeneralMWSetting.OptionForChartOpen = Nothing Then
                        GeneralMWSetting.OptionForChartOpen = OpenWindowOption.DoubleClick
                        GeneralMWSetting.OptionForMarketDepthOpen = OpenWindowOption.DoubleClick
                    End If

                    If GeneralSetting.BulkUploadTime = 0 Then
                        GeneralSetting.BulkUploadTime = 150
                    End If

                End If

                ' Messages of 12 characters or fewer are not shown.
                If drCurrentRow("Msg").ToString.Trim.Length > 12 Then
                    DisplayMessage(drCurrentRow("Msg"), "Logon Message")
                End If

                Module1.MainMdi.pnlMenuPanel.Enabled = True
                ' Must be set before OnIntractiveConnect, because its ScripMasterReq reads it. A
                ' last access on an earlier calendar day than today's local date makes this the
                ' day's first login.
                m_bDayFirstLogin = CDate(drCurrentRow("LastAccessedTime")).Date < Date.Now.Date
                OnIntractiveConnect()
                UserActionLog("Assembly", "Version", My.Application.Info.Version.ToString)
                If GlobalParam.UserRole = Module1.UserRole.Client And g_IsNONPOAClient Then
                    GetNonPoaDPHolding(g_ClientCode)
                End If
            ElseIf drCurrentRow("Status") = -1 Then
                DisplayMessage(drCurrentRow("Msg"), "Logon failed")
                EnableDisableControls(True)
                quavotraPassword.Clear()
                quavotraUsername.Focus()
                frmMDI.grbMessageBox.Visible = False
                Exit Sub
            Else
                'sometime the failed message will be displayed with the login response
                DisplayMessage(drCurrentRow("Msg"), "Logon failed")
                EnableDisableControls(True)
                quavotraPassword.Clear()
                quavotraPanDob.Clear()
                quavotraUsername.Focus()
                frmMDI.grbMessageBox.Visible = False
                Exit Sub
            End If
            ' Reached only after Status 0, since both failure branches exit.
            g_ClientPlan = drCurrentRow("CustomerType")
            drCurrentRow = Nothing
            ' Docking the template to Fill makes it take its parent's size. That size is then kept
            ' as a fixed Height and Width after undocking.
            frmMarketWatchTemp.Dock = DockStyle.Fill
            Dim iHeight As Integer = frmMarketWatchTemp.Height
            Dim iWidth As Integer = frmMarketWatchTemp.Width
            frmMarketWatchTemp.Dock = DockStyle.None
            frmMarketWatchTemp.Height = iHeight
            frmMarketWatchTemp.Width = iWidth
            AtLogin = False
            frmMDI.mnuSellauthorize.Visible = GlobalParam.UserRole = Module1.UserRole.Client And g_IsNONPOAClient
            frmMDI.mnuMargint.Visible = GlobalParam.UserRole = Module1.UserRole.Client
            ' Fund transfer is available only to clients and super users, which overrides the
            ' earlier disable for other roles.
            frmMDI.mnuFundTransfer.Visible = (GlobalParam.UserRole = Module1.UserRole.Client Or GlobalParam.UserRole = Module1.UserRole.SupperUser)
            frmMDI.mnuFundTransfer.Enabled = (GlobalParam.UserRole = Module1.UserRole.Client Or GlobalParam.UserRole = Module1.UserRole.SupperUser)
            frmMDI.btnFundTransfer.Visible = (GlobalParam.UserRole = Module1.UserRole.Client Or GlobalParam.UserRole = Module1.UserRole.SupperUser)
            frmMDI.btnFundTransfer.Enabled = (GlobalParam.UserRole = Module1.UserRole.Client Or GlobalParam.UserRole = Module1.UserRole.SupperUser)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
        End Try

    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and returns the date part in the current culture's short
    ''' date format. An unparseable value returns Nothing.
    ''' </summary>
    Public Function getdatefromstring(ByVal lastaccessedtime As String) As String
        Try
            Dim tmpDate As Date
            If Date.TryParse(lastaccessedtime, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, tmpDate) Then
                Return tmpDate.Date.ToShortDateString
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Asks the server for campaign pages. Non-clients use type M with g_OrderRequestCode and
    ''' clients use type C with the given ID. One browser opens per returned row; a missing or empty
    ''' result opens nothing.
    ''' </summary>
    Public Sub SetCompaignIsMedatory(ByVal sLoginId As String)
        Try
            Dim resData As DataSet
            Dim sCampTy As Char
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                sCampTy = "M"c
                sLoginId = g_OrderRequestCode
            Else
                sCampTy = "C"c
            End If
            resData = WebSerMethod.IsMendatoryCampaigns(sLoginId, sCampTy)
            If resData Is Nothing Then Exit Sub
            If resData.Tables.Count <= 0 Then Exit Sub
            If resData.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To resData.Tables(0).Rows.Count - 1
                    ' Builds URLPage?IsMandatory=flag&CampID=id& with a trailing & so
                    ' OpenWebLinksShowDialog can append its own parameters; for example p.aspx, Y
                    ' and 7 give p.aspx?IsMandatory=Y&CampID=7&. ShowClientBox False sends every
                    ' row down the direct-navigation branch, and a mandatory row's modal browser
                    ' holds the loop until it closes.
                    OpenWebLinksShowDialog(resData.Tables(0).Rows(i)("URLPage") & "?IsMandatory=" & resData.Tables(0).Rows(i)("ismandatory") & "&CampID=" & resData.Tables(0).Rows(i)("CamID") & "&", "ClientProfile", "ClientProfile", False, False, resData.Tables(0).Rows(i)("ismandatory"), sLoginId)
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new browser form on each call. For a non-client role with ShowClientBox set, the
    ''' URL goes to DisplayURL and the client-code box with autocomplete stays visible. Otherwise
    ''' the page is navigated directly and the client controls are hidden. A mandatory flag Y opens
    ''' the form modally without a control box; any other flag opens it modeless.
    ''' </summary>
    Public Sub OpenWebLinksShowDialog(ByVal URL As String, ByVal MenuName As String, ByVal MenuContain As String, ByVal ShowClientBox As Boolean, ByVal UseSameURL As Boolean, ByVal cIsMendatory As Char, ByVal sClietCode As String)

        Try
            ObjWeb = New frmwebBrowser

            ObjWeb.Text = MenuContain
            ObjWeb.ShowingCont = MenuName
            ObjWeb.OpenForCampaign = True
            If GlobalParam.UserRole <> Module1.UserRole.Client AndAlso ShowClientBox <> False Then
                ObjWeb.WebDisplay.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                ObjWeb.quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ObjWeb.quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
                ObjWeb.quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
                ObjWeb.DisplayURL = URL
            Else
                ' Unless UseSameURL is set, cnt, APP=0 and Lnt (the client type) are appended. For
                ' example p.aspx?IsMandatory=Y&CampID=7& gains cnt=, the value AddClientIdtoURL
                ' returns, &APP=0&Lnt= and the type number.
                If Not UseSameURL Then
                    Dim sTempclientCode As String
                    sTempclientCode = AddClientIdtoURL(sClietCode)
                    URL = URL & "cnt=" & sTempclientCode & "&APP=0" & "&Lnt=" & iClientType
                End If
                ObjWeb.WebDisplay.ScriptErrorsSuppressed = True
                ObjWeb.WebDisplay.Navigate(URL)
                ObjWeb.lblClientCode.Visible = False
                ObjWeb.quavotraClientCode.Visible = False
                ObjWeb.btnShow.Visible = False
                ObjWeb.WebDisplay.Dock = DockStyle.Fill
            End If
            ObjWeb.IsOnDefaultLocation = False
            ObjWeb.Top = 50
            ObjWeb.Left = 200
            ObjWeb.Width = 980
            ObjWeb.Height = 600
            If cIsMendatory = "Y"c Then
                ObjWeb.ShowInTaskbar = False
                ObjWeb.ControlBox = False
                ObjWeb.CampainIsCompl = True
                ObjWeb.ShowDialog()
            Else
                ObjWeb.ControlBox = True
                ObjWeb.CampainIsCompl = False

                ObjWeb.Show()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the session after an accepted login, in a fixed order. It runs the scrip master and
    ''' group requests, dealer client mapping, VSAT blocking flags, local datasets, timers and
    ''' menus, head-office calls and sub-module settings, then role-specific requests, saved
    ''' windows, and finally the market-data connection before closing the login form.
    ''' </summary>
    Public Sub OnIntractiveConnect()
        Try

            ' Waits for ScripMasterProcess before continuing, so the UI thread blocks until the
            ' scrip master is ready.
            ScripMasterReq()
            ' Returns at once; group loading continues on a pool thread.
            SendDGRequest1()
            If GlobalParam.UserRole = Module1.UserRole.Dealer Then
                MappClientRequest(g_OrderRequestCode)
            End If

            ' For VSAT every blocking flag is reset to N before GetVSATBlocked_Request is sent.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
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
                GetVSATBlocked_Request()
            End If
            CreateDS()
            g_LastOrderTime = Now
            g_LastKPressTime = GetDate()

            frmMDI.Timer1.Enabled = True
            frmMDI.Timer2.Enabled = True
            frmMDI.MDIMenuStatus(True)
            frmMDI.lblLoginMessages.Text = ""
            frmMDI.grbMessageBox.Visible = False

            frmMDI.WriteSys("Interactive IP : " + GlobalParam.InteractiveIP, False, False)
            frmMDI.WriteSys("Broadcast IP : " + GlobalParam.BroadCIP, False, False)

            ProcessWorkingSetSize()
            MainMDI.Timer3.Enabled = True
            SendRequestToServer()

            ' The Mutual_Fund and Bidder modules get their copies of the login globals only here,
            ' after SetGlobalParameter and the role checks.
            UpdateMutualFundSetting()
            UpdateBidderSetting()

            If GlobalParam.UserRole = Module1.UserRole.Client Then
                getClientCategory(g_OrderRequestCode)
                CheckClientBlockAndSell(g_OrderRequestCode)
                CheckClientBirthDay(g_OrderRequestCode)
            End If

            If GlobalParam.UserRole = Module1.UserRole.Dealer Then

                GetOwnerCodeReq(UCase(g_OrderRequestCode), 0)
                ShowMsgOnLogin(g_OrderRequestCode, iClientType, 0) 'to get brodcast msg in pop up message
            End If
            ' Called directly because this code already runs on the UI thread; PopulateMWONThread
            ' is the route for worker threads.
            PopulateMW_NonInvoke()
            AddPriceAlrtScripCode()
            PopulateOtherWindows()
            MainMDI.FillScripDataInHash()
            Application.DoEvents()
            Call SendSystemDetails(g_OrderRequestCode, g_mySysInfo.OsName, g_mySysInfo.SystemType, g_mySysInfo.GetLetestFrameworkVersionFromRegistry)
            ' VSAT opens a TCP interactive connection plus a multicast broadcast feed. Internet
            ' modes open a single TCP broadcast connection.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                UDPWraper = New UDPWraper.ConnectionModule
                TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.Interactive
                TCPWraper.MakeConnection("Start", GlobalParam.InteractiveIP, GlobalParam.InteractivePort)
                MakeMcastConnection(GlobalParam.stLogin.ConnectionType, GlobalParam.BroadVSATIP, GlobalParam.BroadCVSATPort)
            Else
                TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.Broadcast
                ' A QUALITY command-line parameter prompts for the broadcast IP before connecting:
                ' the local address when IsPublicOrLocalIP is 0 and the public one when it is 1.
                If g_CMDParameter_Quality <> "" Then
                    If g_CMDParameter_Quality.ToUpper = "QUALITY" Then
                        Dim sin As String
                        If IsPublicOrLocalIP = 0 Then
                            sin = InputBox("Please enter the local Broadcast IP address.", "TS", "172.16.1.165")
                        ElseIf IsPublicOrLocalIP = 1 Then
                            sin = InputBox("Please enter the public Broadcast IP address.", "TS", "")

                        End If
                        BroadCIP = sin
                    End If
                End If
                TCPWraper.MakeConnection("Start", GlobalParam.BroadCIP, GlobalParam.BroadCPort)
            End If
            frmMDI.mnuAddNewScrip.Checked = True
            frmMDI.ScripAdd1.Visible = frmMDI.mnuAddNewScrip.Checked
            frmMDI.btnIndicesChange.Visible = True
            Me.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        ' Runs after the Try whether or not a step failed, giving control back and hiding the
        ' message box.
        EnableDisableControls(True)

        frmMDI.grbMessageBox.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the change-password dialog modally over the main window and disposes of it in both
    ''' outcomes. It returns True only when the dialog ended with Yes, and an exception also returns
    ''' True.
    ''' </summary>
    Private Function ChangePasswordOnExpir() As Boolean
        Try
            frmMDI.grbMessageBox.Visible = False
            EnableDisableControls(True)
            If aObjChangePassword Is Nothing Then aObjChangePassword = New frmChangePassword

            aObjChangePassword.cmdOk.Focus()
            aObjChangePassword.ShowDialog(frmMDI)

            If aObjChangePassword.DialogResult = Windows.Forms.DialogResult.Yes Then
                aObjChangePassword.Dispose()
                aObjChangePassword = Nothing
                Return True
            Else
                aObjChangePassword.Dispose()
                aObjChangePassword = Nothing
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Queues PopulateMW on the thread pool. PopulateMW then marshals back with Invoke, because
    ''' WinForms windows must be created on the UI thread.
    ''' </summary>
    Private Sub PopulateMWONThread()
        Try
            Threading.ThreadPool.QueueUserWorkItem(AddressOf PopulateMW)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Invoke blocks this pool thread until PopulateMW_NonInvoke has finished on the UI thread.
    ''' </summary>
    Private Sub PopulateMW()
        Try

            Dim objPOpulateMW As New cpPopulateMW(AddressOf PopulateMW_NonInvoke)
            Me.Invoke(objPOpulateMW)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens one MDI market-watch window per saved position and totals their scrip codes into
    ''' g_TotalScripsInAllMW. With no saved positions, a single default window is placed top-left
    ''' and filled from getDefaultScrip. A demo or trial ID with over 50 scrips gets the 50-scrip
    ''' notice; otherwise over 750 gets the 750 notice, so a demo ID with 800 scrips sees only the
    ''' first notice.
    ''' </summary>
    Private Sub PopulateMW_NonInvoke()
        Dim objMarketWatch As MarketWatch
        Dim arrMW As New ArrayList
        Dim iTotalScrips As Long = 0
        Try
            arrMW = GroupHandler.getMWPosition()
            For i As Integer = 0 To arrMW.Count - 1
                Dim objMarketWatchWin As MarketWatchWindow = CType(arrMW(i), MarketWatchWindow)
                objMarketWatch = New MarketWatch
                objMarketWatch.MdiParent = frmMDI
                ' Each window is shown before SetMaketWatch is called with it, and its
                ' m_ScripCodes1 count is read afterwards.
                objMarketWatch.Show()
                objMarketWatchWin.SetMaketWatch(objMarketWatch)
                iTotalScrips = iTotalScrips + objMarketWatch.m_ScripCodes1.Count
            Next
            g_TotalScripsInAllMW = iTotalScrips
            If arrMW.Count = 0 Then
                Dim sDefaultScrip As String = getDefaultScrip()
                If Not sDefaultScrip Is Nothing And sDefaultScrip <> "" Then
                    frmMarketWatch = New MarketWatch
                    frmMarketWatch.MdiParent = frmMDI
                    frmMarketWatch.Show()
                    frmMarketWatch.Left = 2
                    frmMarketWatch.Top = 5
                    Application.DoEvents()
                    frmMarketWatch.PopulateDefaultGrid(sDefaultScrip)
                End If
            End If

            If g_TotalScripsInAllMW > 50 And g_IsDemoOrTrial Then
                MsgBox("In future support for more than 50 scrips will not be available for DEMO/TRAIL IDs. Please keep total 50 scrips." + vbNewLine + "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
            ElseIf iTotalScrips > 750 Then
                MsgBox("In future support for more than 750 scrips will not be available. Please keep total 750 scrips." + vbNewLine + "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns A-B into two lines, A then B, and writes them to DefaultScrip.txt. Text without a -
    ''' makes index 1 throw, which is logged and nothing is written. Any parts after a second - are
    ''' dropped.
    ''' </summary>
    Private Sub WriteDefaultScrip(ByVal sScripDetail As String)
        Try
            Dim sW As String = ""
            sW = sScripDetail.Split("-")(0) & vbNewLine & sScripDetail.Split("-")(1)
            Functions.MyFileIO.WriteToFile("DefaultScrip.txt", sW, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores saved layout records into globals by form name, matched without regard to case.
    ''' Unknown names and records without a name are ignored, and later records with the same name
    ''' overwrite earlier ones. An empty ClientCode on the saved set means nothing is restored.
    ''' </summary>
    Private Sub PopulateOtherWindows()
        Dim objOtherPos As OtherWindowPosition
        Dim objSaveAllOtherWindow As New SaveAllOtherWindow
        Try
            objSaveAllOtherWindow = GroupHandler.getOtherWinPosition()
            If objSaveAllOtherWindow.ClientCode = "" Then
                Exit Sub
            End If
            For i As Integer = 0 To objSaveAllOtherWindow.ArrLitOfWindow.Count - 1
                objOtherPos = CType(objSaveAllOtherWindow.ArrLitOfWindow(i), OtherWindowPosition)
                If objOtherPos.FormName Is Nothing Then
                Else
                    If objOtherPos.FormName.ToUpper = "frmNewMarketDepth".ToUpper Then
                        g_marketDepthPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmChart".ToUpper Then
                        g_ChartPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "OrderWindow".ToUpper Then
                        g_OrderWindowPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmMarketAnalEquity".ToUpper Then
                        g_marketAnalyser = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmReport".ToUpper Then
                        g_ReportWin = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmPriceAlert".ToUpper Then
                        g_PriceAlertWin = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "GroupExplore".ToUpper Then
                        g_GroupExplorWin = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmIndices".ToUpper Then
                        g_IndicesWin = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "OrderBook".ToUpper Then
                        g_OrderBook2WinPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "TradeBook".ToUpper Then
                        g_TradeBook2WinPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "NetPosition".ToUpper Then
                        g_NetPostion2WinPos = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmMktAnalEQ".ToUpper Then
                        g_MarketAnalyzerEQ = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "frmMktAnalComm".ToUpper Then
                        g_MarketAnalyzerComm = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmActionWatchEQ".ToUpper Then
                        g_FrmActionWatchEQ = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmActionWatchComm".ToUpper Then
                        g_FrmActionWatchComm = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalAWEQ".ToUpper Then
                        g_FrmSinMrkAnalAWEQ = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalW52HEQ".ToUpper Then
                        g_FrmSinMrkAnalW52HEQ = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalW52LEQ".ToUpper Then
                        g_FrmSinMrkAnalW52LEQ = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalAWComm".ToUpper Then
                        g_FrmSinMrkAnalAWComm = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalW52HComm".ToUpper Then
                        g_FrmSinMrkAnalW52HComm = objOtherPos
                    ElseIf objOtherPos.FormName.ToUpper = "FrmSinMrkAnalW52LComm".ToUpper Then
                        g_FrmSinMrkAnalW52LComm = objOtherPos
                    End If
                End If
            Next
            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Polls ScripMasterProcess every 100 ms and only then decides which downloads to start.
    ''' </summary>
    Private Sub ScripMasterReq()
        Try
            Do While ScripMasterProcess = False
                Threading.Thread.Sleep(100)
            Loop
            ' The day's first login: the masters are downloaded before the default scrips are looked
            ' up in them.
            If m_bDayFirstLogin Then
                AutoDownloadMaster()
            End If

            ' An existing scrip master with rows triggers AutoDownloadInvoke with m_lLastLogin; an
            ' empty one skips it.
            If g_DSScripMaster.Tables.Count > 0 Then
                If g_DSScripMaster.Tables(0).Rows.Count > 0 Then
                    AutoDownloadInvoke(m_lLastLogin)
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a pool thread queued by the Load handler and reads predefined and user-defined group
    ''' data from XML into the shared datasets.
    ''' </summary>
    Private Sub Create_DS_Group()
        Try
            g_DSGHMaster = MyXMLHandler.ReadFromGHMaster
            g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster
            g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails
            g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster
            g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails
            ' The user's own groups join the predefined ones (taken over when there are none), as
            ' GroupHandler.AddGroup and AddScrip join a new group and its scrips.
            If g_DSGroupMaster.Tables.Count = 0 Then g_DSGroupMaster = g_DSUserDefineGroupMaster.Copy Else g_DSGroupMaster.Merge(g_DSUserDefineGroupMaster)
            If g_DSGroupDetails.Tables.Count = 0 Then g_DSGroupDetails = g_DSUserDefineDetail.Copy Else g_DSGroupDetails.Merge(g_DSUserDefineDetail)
            ' m_GroupLoad is set on success and again in the catch, so the wait in SendDGRequest2
            ' ends even when reading fails.
            m_GroupLoad = True

        Catch ex As Exception
            m_GroupLoad = True
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Queues SendDGRequest2 and returns at once.
    ''' </summary>
    Public Sub SendDGRequest1()
        Try
            Threading.ThreadPool.QueueUserWorkItem(AddressOf SendDGRequest2)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Waits for Create_DS_Group, then checks that the GH master, group master and group details
    ''' each have a first table with rows. If any does not, the default groups are downloaded and
    ''' g_bMeger is cleared first. MorningProcess2 runs in every path.
    ''' </summary>
    Private Sub SendDGRequest2()
        Try
            While Not m_GroupLoad
                System.Threading.Thread.Sleep(100)
            End While

            If g_DSGHMaster.Tables.Count > 0 And g_DSGroupMaster.Tables.Count > 0 And g_DSGroupDetails.Tables.Count > 0 Then
                If g_DSGHMaster.Tables(0).Rows.Count > 0 And g_DSGroupMaster.Tables(0).Rows.Count > 0 And g_DSGroupDetails.Tables(0).Rows.Count > 0 Then
                    MorningProcess2()
                Else
                    DownloadDefaultGroup()
                    g_bMeger = False
                    frmMDI.WriteSys("Group Master Request Sent", False, False)
                    MorningProcess2()
                End If
            Else
                DownloadDefaultGroup()
                g_bMeger = False
                frmMDI.WriteSys("Group Master Request Sent", False, False)

                MorningProcess2()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for head-office calls starting from the latest CallsDT already stored, and logs that
    ''' date.
    ''' </summary>
    Private Sub SendRequestToServer()
        Try
            Dim ldtLstCallDt As DateTime = GetMaxDate("CallsDT")
            WebSerMethod.SendHOCallReq(ldtLstCallDt)
            frmMDI.WriteSys("Ho Call Reqeust Sent from :" & ldtLstCallDt, False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the connection choices and login ID back in the encoding the Load handler reads: 0
    ''' for a checked box, TRUE for Internet and FALSE for VSAT. Returns False if storing throws.
    ''' </summary>
    Private Function SetConfig() As Boolean
        Try

            ConfigOpt.SetOption("ProxyIP", quavotraProxyIP.Text)
            ConfigOpt.SetOption("InProxy", IIf(chkProxy.Checked, "0", "1"))
            ConfigOpt.SetOption("InHO", IIf(chkHONetWork.Checked, "0", "1"))
            ConfigOpt.SetOption("LoginID", quavotraUsername.Text)
            If optInternet.Checked Then
                ConfigOpt.SetOption("ConnectionType", "TRUE")
            Else
                ConfigOpt.SetOption("ConnectionType", "FALSE")
            End If
            Call ConfigOpt.Store()
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Copies the reply's first row into globals. These are the order request code (taken from the
    ''' reply for e-mail logins, else the typed ID), the client code for low client types, the
    ''' password, addresses, ports and exchange rights. Returns False on any exception, leaving the
    ''' globals partly set.
    ''' </summary>
    Private Function SetGlobalParameter(ByVal stLoginRes As DataSet) As Boolean
        Try
            g_ClientCode = ""
            Dim dataRow As DataRow = stLoginRes.Tables(0).Rows(0)
            InteractiveLocalIP = dataRow("InteractiveLocalIP")
            If AppRights.MyLoginVia = AppRights.LoginVia.Email_ID Then
                g_OrderRequestCode = dataRow("ClientCode").ToString.ToUpper.Trim
            Else
                g_OrderRequestCode = quavotraUsername.Text.Trim()
            End If
            ' ClientType 3 sets g_ClientCode to the order request code, while 6 leaves it empty,
            ' as reset at the top.
            If dataRow("ClientType") <= 4 Then
                g_ClientCode = g_OrderRequestCode
            End If
            PassWord = quavotraPassword.Text

            ' Address choice follows IsPublicOrLocalIP from the login handlers. 0 takes the local
            ' interactive and TCP broadcast addresses, plus the UDP broadcast IP and port for
            ' VSAT. 1 takes the public interactive address and the public TCP broadcast address. 2
            ' keeps the proxy set earlier as the interactive IP and uses it for broadcast too.
            If IsPublicOrLocalIP = 0 Then
                InteractiveIP = dataRow("InteractiveLocalIP")
                BroadCIP = dataRow("TCPBcastLocalIP")
                If Not optInternet.Checked Then
                    BroadVSATIP = dataRow("UDPBcastIP")
                    BroadCVSATPort = dataRow("UDPBCastPort")
                End If
            ElseIf IsPublicOrLocalIP = 1 Then
                InteractiveIP = dataRow("InteractivePublicIP")
                If optInternet.Checked Then
                    BroadCIP = dataRow("TCPBcastPublicIP")
                Else
                    BroadCIP = dataRow("UDPBcastIP")
                End If
            Else
                BroadCIP = quavotraProxyIP.Text

            End If
            ' Both ports come from the reply for every connection type, including a proxy.
            BroadCPort = dataRow("TCPBCastPort")
            InteractivePort = dataRow("InteractivePort")
            AppLoginStatus = True
            iClientType = dataRow("ClientType")

            AllowedNseCash = dataRow("AllowNSECash") = "Y"
            AllowedNseFO = dataRow("AllowNSEDeriv") = "Y"
            AllowedBseCash = dataRow("AllowBSECash") = "Y"
            AllowedMCX = dataRow("AllowMCXComm") = "Y"
            AllowedNSECurr = dataRow("AllowNSECurrency") = "Y"
            AllowedBseFO = dataRow("AllowBSEDeriv") = "Y"
            ' AllowedEquity is set when NSE cash, NSE currency, NSE derivatives, BSE cash or BSE
            ' derivatives is allowed; this method never sets it back to False.
            If AllowedNseCash OrElse AllowedNSECurr OrElse AllowedNseFO OrElse AllowedBseCash OrElse AllowedBseFO Then
                AllowedEquity = True
            End If
            ' Commodity and currency rights repeat the MCX and NSE currency flags under other
            ' names.
            AllowedCommodity = dataRow("AllowMCXComm") = "Y"
            AllowCurrency = dataRow("AllowNSECurrency") = "Y"
            ViewRightsNSECurrency = dataRow("NSECurrViewRights").ToString.Trim = "Y"
            ViewRightsNSECash = dataRow("NSECashViewRights").ToString.Trim = "Y"
            ViewRightsNSEFO = dataRow("NSEFOViewRights").ToString.Trim = "Y"
            ViewRightsBSECash = dataRow("BSECashViewRights").ToString.Trim = "Y"
            ViewRightsBSEFO = dataRow("BSEFOViewRights").ToString.Trim = "Y"
            ViewRightsMCX = dataRow("MCXCommViewRights").ToString.Trim = "Y"
            ViewRightsBSECurrency = dataRow("BSECurrViewRights").ToString.Trim = "Y"

            m_lLastLogin = Long.TryParse(dataRow("LastAccessedTime"), m_lLastLogin)
            dataRow = Nothing

            stLogin.PublicIP = GetIPAddress()
            ' The first address of the local host entry becomes stLogin.LocalIP. With an empty
            ' list, LocalIP keeps its earlier value.
            Dim hostEntery As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName)

            If hostEntery.AddressList.GetUpperBound(0) >= 0 Then
                stLogin.LocalIP = hostEntery.AddressList.GetValue(0).ToString
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes a fixed sequence of connection status texts to the system log. Every value in them is
    ''' a constant; none is read from a connection.
    ''' </summary>
    Private Sub ShowEncryptionMsg()
        Try
            Dim ssendMsg As String = ""
            ssendMsg = ("Status : Starting secure channel handshake")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Status : Sending 78 bytes of handshake data.")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Status : Receiving 1736 bytes of handshake data.")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Status : Sending 182 handshake bytes.")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Status : Receiving 43 bytes of handshake data.")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Subject : C=IN, S=Maharastra, L=Mumbai, O=Example Broking, OU=Example Group, CN=trade.broker.example")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Issuer : C=ZA, O=Verisign secured., CN=Thawte SGC CA")
            frmMDI.WriteSys(ssendMsg, False, False)
            ssendMsg = ("Status : Negotiated SSL parameters: Protocol: TLS1 Cipher: RC4 " & _
                         "Cipher strength: 128 Hash: MD5 Hash strength: 128 Key exchange: RSA " & _
                         "Key exchange strength: 1024 ")
            frmMDI.WriteSys(ssendMsg, False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Pushes the login date, client type, CTCL list, codes and role into the Mutual_Fund module
    ''' and gives it a new MyMessage. For clients, its client code is the order request code.
    ''' </summary>
    Private Sub UpdateMutualFundSetting()
        Try
            Mutual_Fund.GlobalParam.LoginDt = GlobalParam.LoginDt
            Mutual_Fund.Module1.g_ErrLog = g_ErrLog
            Mutual_Fund.GlobalParam.iClientType = GlobalParam.iClientType

            Mutual_Fund.Module1.CTCLClientList = CTCLClientList

            Mutual_Fund.Module1.g_OrderRequestCode = g_OrderRequestCode
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                Mutual_Fund.Module1.g_ClientCode = g_OrderRequestCode
            End If
            MFMessage = New Mutual_Fund.MyMessage
            Mutual_Fund.Module1.MyMess = MFMessage
            Mutual_Fund.Module1.g_TLClientCode = g_TLClientCode
            Mutual_Fund.GlobalParam.UserRole = GlobalParam.UserRole
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Performs the same hand-over for the Bidder module. It also sets delegates so the module can
    ''' log user actions, connect to and send orders through this application's web-service methods,
    ''' and create RealReports Equity and SecuredHeader objects on demand.
    ''' </summary>
    Private Sub UpdateBidderSetting()
        Try
            Bidder.Module1.g_StopWatch = g_StopWatch
            Bidder.GlobalParam.LoginDt = GlobalParam.LoginDt
            Bidder.Module1.g_ErrLog = g_ErrLog
            Bidder.GlobalParam.iClientType = GlobalParam.iClientType

            Bidder.Module1.CTCLClientList = CTCLClientList

            Bidder.Module1.g_OrderRequestCode = g_OrderRequestCode
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                Bidder.Module1.g_ClientCode = g_OrderRequestCode
            End If
            Bidder.Module1.g_TLClientCode = g_TLClientCode
            Bidder.GlobalParam.UserRole = GlobalParam.UserRole
            Bidder.modWindows.UserActionLog = AddressOf UserActionLog
            Bidder.WebSerMethod.ConnectWevService = AddressOf ConnectWevService
            Bidder.WebSerMethod.SendOrderOnWeb = AddressOf SendOrderOnWeb
            Bidder.WebSerMethod.NewEquity = Function() New RealReports.Equity()
            Bidder.WebSerMethod.NewSecuredHeader = Function() New RealReports.SecuredHeader()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rights of 4 or below open frmForgotPassword. Higher rights reuse the CommanForm in
    ''' forget-password mode with this form's back colour.
    ''' </summary>
    Private Sub lblForgotPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblForgotPassword.Click

        Try
            If frmForgetPassword Is Nothing Then frmForgetPassword = New CommanForm
            If AppRights.MyRights <= 4 Then
                Dim objForgotPassword As New frmForgotPassword
                objForgotPassword.StartPosition = FormStartPosition.CenterScreen
                objForgotPassword.ShowDialog()
            Else
                frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
                frmForgetPassword.RQType = CommanForm.ReqType.ForgetPWD
                frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
                frmForgetPassword.BackColor = Me.BackColor
                frmForgetPassword.ShowDialog()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmForgetPassword_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmForgetPassword.Disposed
        Try
            frmForgetPassword = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraPassword.TextChanged
        Try
            ' Login is enabled only when both the password and the ID are non-blank after
            ' trimming. Only password edits run this check.
            btnLogin.Enabled = (Trim(quavotraPassword.Text).Length > 0 And Trim(quavotraUsername.Text).Length > 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        Try
            SetFormFor("Setting")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnclose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose1.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            frmMDI.WriteSys("Btn done clicked", False, False)
            SetFormFor("Login")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Head-office network and proxy exclude each other. Checking this box disables the proxy box
    ''' and IP field and unticks the proxy; unchecking re-enables them.
    ''' </summary>
    Private Sub chkHONetWork_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHONetWork.CheckedChanged
        Try
            If m_IsFormLoading Then Exit Sub
            chkProxy.Enabled = Not chkHONetWork.Checked
            quavotraProxyIP.Enabled = Not chkHONetWork.Checked
            If chkProxy.Checked Then chkProxy.Checked = Not chkHONetWork.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub btnlogintab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnlogintab.Click
        Try
            SetFormFor("Login")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblUnlockPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnlockPassword.Click
        Try
            If frmForgetPassword Is Nothing Then frmForgetPassword = New CommanForm
            frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            frmForgetPassword.RQType = CommanForm.ReqType.UnlockPWD
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen

            frmForgetPassword.ShowDialog()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Any change of the VSAT option clears both the HO and proxy ticks, and the HO, proxy and IP
    ''' controls stay disabled while VSAT is selected.
    ''' </summary>
    Private Sub optVSAT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVSAT.CheckedChanged
        Try
            If m_IsFormLoading Then Exit Sub
            chkHONetWork.Checked = False
            chkHONetWork.Enabled = Not optVSAT.Checked

            chkProxy.Enabled = Not optVSAT.Checked
            chkProxy.Checked = False
            quavotraProxyIP.Enabled = Not optVSAT.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the HO handler: a ticked proxy disables and clears the HO tick.
    ''' </summary>
    Private Sub chkProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProxy.CheckedChanged
        Try
            If m_IsFormLoading Then Exit Sub
            chkHONetWork.Enabled = Not chkProxy.Checked
            If chkProxy.Checked Then chkHONetWork.Checked = Not chkProxy.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Queued on a pool thread by OnLoginDone. With no index tables stored locally, it fetches the
    ''' changed indices and reads the file again. It then rebuilds the index hash and rewrites the
    ''' indices file when the login reported a change.
    ''' </summary>
    Private Sub CreateDSIndexMaster()
        Try
            g_DSIndexMaster = MyXMLHandler.ReadFromIndexMaster()
            If g_DSIndexMaster.Tables.Count = 0 Then
                GetChangedIndices()
                g_DSIndexMaster = MyXMLHandler.ReadFromIndexMaster()
            End If
            FillIndexHashTable()
            If g_IndexChanged = "Y" Then
                ReplaceIndicesFile()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds g_HashIndexId from the first index table, keyed by IndexId, and a repeated IndexId
    ''' keeps its first row. BIndex is resized to one slot per entry, so 12 entries give BIndex(0 to
    ''' 11). Returns False when the table is empty or missing.
    ''' </summary>
    Public Function FillIndexHashTable() As Boolean
        Try
            g_HashIndexId.Clear()
            For i As Long = 0 To g_DSIndexMaster.Tables(0).Rows.Count - 1
                Dim dr As DataRow = g_DSIndexMaster.Tables(0).Rows(i)
                If Not g_HashIndexId.ContainsKey(dr("IndexId")) Then
                    Dim bm As New IndexMasterHash
                    bm.IndexId = dr("IndexId")
                    bm.ScripCode = dr("ScripCode").ToString.Trim
                    bm.Exch = dr("Exch").ToString.Trim
                    bm.IndexName = dr("IndexName").ToString.Trim
                    bm.DecimalPlace = dr("DecimalPlaces").ToString.Trim
                    bm.Active = dr("Active").ToString.Trim
                    bm.Divider = dr("NumFormater").ToString.Trim
                    g_HashIndexId.Add(dr("IndexId"), bm)
                    dr = Nothing
                End If
            Next
            '' Bind Array with Length of Hash Table here
            If g_HashIndexId.Count > 0 Then
                ReDim BIndex(g_HashIndexId.Count - 1)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the saved indices list from GetIndices, keeping only active indices. It then saves
    ''' the list and refreshes the main window's indices.
    ''' </summary>
    Private Sub ReplaceIndicesFile()
        Dim iCtr As Integer = 0
        Dim objIndexMasterHash As New IndexMasterHash
        Dim arrIndexMaster(0, 3) As String
        Dim i As Short = 0
        Dim iTotalRow As Short = 0
        Try
            Dim sAllIndices(,) As String = GetIndices()
            ' The array gets the larger of 1 and the source's upper bound as its last row, so it
            ' always has at least two rows. Rows not filled because of inactive or empty entries
            ' stay Nothing.
            ReDim arrIndexMaster(Math.Max(1, sAllIndices.GetUpperBound(0)), 3)
            If sAllIndices.GetUpperBound(0) >= 0 Then

                For iCtr = 0 To sAllIndices.GetUpperBound(0)
                    If sAllIndices(iCtr, 0) Is Nothing Then
                    Else
                        ' The part before - is the index ID key, and 99 is looked up as 8. With
                        ' active index 8, an entry 99-ABC becomes row 8-ABC with that index's
                        ' name, ID and scrip code. A key missing from g_HashIndexId raises an
                        ' exception, so nothing is saved.
                        objIndexMasterHash = g_HashIndexId(IIf(sAllIndices(iCtr, 0).Split("-")(0) = "99", "8", sAllIndices(iCtr, 0).Split("-")(0)))
                        If objIndexMasterHash.Active = "N" Then
                            iTotalRow = iTotalRow + 1
                        Else

                            arrIndexMaster(i, 0) = objIndexMasterHash.IndexId & "-" & sAllIndices(iCtr, 0).Split("-")(1)
                            arrIndexMaster(i, 1) = objIndexMasterHash.IndexName.ToString
                            arrIndexMaster(i, 2) = objIndexMasterHash.IndexId.ToString
                            arrIndexMaster(i, 3) = objIndexMasterHash.ScripCode.ToString
                            i = i + 1
                            iTotalRow = iTotalRow + 1
                        End If
                    End If
                Next
            End If


            SaveIndices(arrIndexMaster)
            frmMDI.SetIndices()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SetClientCategory(ByVal p_ClientCategory As String)
    End Sub

#End Region


#Region "Login with One Time Password"
    ''' <summary>
    ''' POSTs the typed ID and its API key as JSON to the auth service's /V2/GetOTPForLogin, with
    ''' the service user ID and password sent as headers. The reply is deserialised into
    ''' GetOTPForLogin_Res. Any failure is logged, and the function then returns Nothing.
    ''' </summary>
    Public Function GetOTPForLogin() As Custom.GetOTPForLogin_Res
        Try
            Dim objGetOTPForLogin_Req As New Custom.GetOTPForLogin_RQ
            Dim objGetOTPForLogin_Res As New Custom.GetOTPForLogin_Res
            Dim request1 As System.Net.HttpWebRequest = System.Net.WebRequest.Create(WebSerMethod.MServiceURLAuth + "/V2/GetOTPForLogin")
            ' Headers are cleared before the credentials are added as name:value lines.
            request1.Headers.Clear()
            request1.ContentType = "application/json; charset=utf-8"
            request1.Method = "POST"
            request1.Accept = ("text/JSON")
            request1.Headers.Add("UserID:" + WebSerMethod.MUserIDAuth)
            request1.Headers.Add("Password:" + WebSerMethod.MPasswordAuth)

            objGetOTPForLogin_Req.LoginId = quavotraUsername.Text.Trim()
            objGetOTPForLogin_Req.APIKey = APIKeyValue(objGetOTPForLogin_Req.LoginId.Trim())

            ' Newtonsoft writes the request while JavaScriptSerializer reads the reply, so the
            ' Custom types' member names must suit both serialisers.
            Dim postData As String = Newtonsoft.Json.JsonConvert.SerializeObject(objGetOTPForLogin_Req)
            Dim postBytes As Byte() = New System.Text.UTF8Encoding().GetBytes(postData)
            request1.ContentLength = postBytes.Length
            Using requestStream = request1.GetRequestStream()
                requestStream.Write(postBytes, 0, postBytes.Length)
                requestStream.Close()
            End Using

            Dim responseStream = DirectCast(DirectCast(request1.GetResponse(), System.Net.HttpWebResponse), System.Net.HttpWebResponse).GetResponseStream()
            Using streamReader = New System.IO.StreamReader(responseStream)
                Dim result = streamReader.ReadToEnd()
                Dim serializer = New System.Web.Script.Serialization.JavaScriptSerializer()
                objGetOTPForLogin_Res = serializer.Deserialize(Of Custom.GetOTPForLogin_Res)(result)

                If Not objGetOTPForLogin_Res Is Nothing Then
                    Dim str As Double = objGetOTPForLogin_Res.Status
                End If
            End Using
            Return objGetOTPForLogin_Res
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Sends the same kind of JSON POST to /V2/GetDeviceBindingStatus. The head names the app,
    ''' version, key, OS and request code; the body carries the ID, this machine's MAC address as
    ''' device ID, and the API key. A head status of 0 logs the reported authentication type (blank,
    ''' MPI or Oth). Returns Nothing on failure.
    ''' </summary>
    Public Function GetDeviceBindingStatus() As Custom.GetDeviceBindingStatusRes
        Try
            Dim objGetDeviceBindingStatusReq As New Custom.GetDeviceBindingStatusReq
            Dim objGetDeviceBindingStatusRes As New Custom.GetDeviceBindingStatusRes
            Dim request1 As System.Net.HttpWebRequest = System.Net.WebRequest.Create(WebSerMethod.MServiceURLAuth + "/V2/GetDeviceBindingStatus")
            request1.Headers.Clear()
            request1.ContentType = "application/json; charset=utf-8"
            request1.Method = "POST"
            request1.Accept = ("text/JSON")
            request1.Headers.Add("UserID:" + WebSerMethod.MUserIDAuth)
            request1.Headers.Add("Password:" + WebSerMethod.MPasswordAuth)

            objGetDeviceBindingStatusReq.head.appName = "5PTRADE"
            objGetDeviceBindingStatusReq.head.appVer = My.Application.Info.Version.ToString
            objGetDeviceBindingStatusReq.head.key = WebSerMethod.HeaderKey
            objGetDeviceBindingStatusReq.head.osName = "WINDOWS"
            objGetDeviceBindingStatusReq.head.requestCode = "5PGDBS"

            objGetDeviceBindingStatusReq.body.LoginId = quavotraUsername.Text.Trim
            objGetDeviceBindingStatusReq.body.DeviceID = Functions.MyFunc.MACAddress
            objGetDeviceBindingStatusReq.body.APIKey = APIKeyValue(objGetDeviceBindingStatusReq.body.LoginId.Trim)

            Dim postData As String = Newtonsoft.Json.JsonConvert.SerializeObject(objGetDeviceBindingStatusReq)
            Dim postBytes As Byte() = New System.Text.UTF8Encoding().GetBytes(postData)
            request1.ContentLength = postBytes.Length
            Using requestStream = request1.GetRequestStream()
                requestStream.Write(postBytes, 0, postBytes.Length)
                requestStream.Close()
            End Using

            Dim responseStream = DirectCast(DirectCast(request1.GetResponse(), System.Net.HttpWebResponse), System.Net.HttpWebResponse).GetResponseStream()
            Using streamReader = New System.IO.StreamReader(responseStream)
                Dim result = streamReader.ReadToEnd()
                Dim serializer = New System.Web.Script.Serialization.JavaScriptSerializer()
                objGetDeviceBindingStatusRes = serializer.Deserialize(Of Custom.GetDeviceBindingStatusRes)(result)

                If Not objGetDeviceBindingStatusRes Is Nothing Then
                    If (objGetDeviceBindingStatusRes.head.status = 0) Then
                        If (objGetDeviceBindingStatusRes.body.AuthenticationType = "") Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objGetDeviceBindingStatusRes.body.AuthenticationType)
                        ElseIf (objGetDeviceBindingStatusRes.body.AuthenticationType = "MPI") Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objGetDeviceBindingStatusRes.body.AuthenticationType & "Pin is set")
                        ElseIf (objGetDeviceBindingStatusRes.body.AuthenticationType = "Oth") Then
                            UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & objGetDeviceBindingStatusRes.body.AuthenticationType & "PIN and device lock both are set")
                        End If
                    End If
                End If
            End Using
            Return objGetDeviceBindingStatusRes
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' OTP login route. It uses the same connection mapping and stLogin fill as btnLogin_Click but
    ''' has no password or DOB checks. It then asks for the device-binding status, may request an
    ''' OTP, and opens OTPVerification with the client code, mobile number and authentication
    ''' details. Every early exit re-enables the controls.
    ''' </summary>
    Private Sub btnlgetotp_Click(sender As Object, e As EventArgs) Handles btnlgetotp.Click
        Try
            g_ApplicationClosing = False
            EnableDisableControls(False)
            System.Net.ServicePointManager.Expect100Continue = False
            If optInternet.Checked Then
                If chkHONetWork.Checked Then
                    IsPublicOrLocalIP = 0
                    stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal
                Else
                    If chkProxy.Checked Then
                        If Trim(quavotraProxyIP.Text) = "" Then
                            MsgBox("Please enter the proxy IP address", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Trade Station")
                            EnableDisableControls(True)
                            Exit Sub
                        End If
                        InteractiveIP = quavotraProxyIP.Text
                        IsPublicOrLocalIP = 2
                        stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                    Else
                        IsPublicOrLocalIP = 1
                        stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                    End If
                End If
            Else
                IsPublicOrLocalIP = 0
                stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT
            End If
            If AppRights.MyLoginVia = AppRights.LoginVia.Phone_No Then
                stLogin.EmailID = ""
                stLogin.ClientCode = quavotraUsername.Text.ToUpper
            Else
                stLogin.EmailID = quavotraUsername.Text.ToUpper
                stLogin.ClientCode = ""
            End If

            stLogin.Password = quavotraPassword.Text
            While stLogin.MACAddress = ""
                Threading.Thread.Sleep(1)
            End While
            stLogin.VersionNo = Application.ProductVersion
            stLogin.RequestNo = 1
            stLogin.sMy2PIN = p_panNo
            frmMDI.WriteSys("Application version > " + Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1)), False, False)
            frmMDI.WriteSys("Processor ID > " + m_ProcessorId, False, False)

            ShowEncryptionMsg()
            Dim sPan As String
            frmMDI.WriteSys("Request for login verification", False, False)

            sPan = ""
            If quavotraPanDob.Text.Trim <> "" Then
                sPan = p_panNo
            End If
            Dim obj_DeviceBindingStatusRes As New Custom.GetDeviceBindingStatusRes
            Dim obj_GetOTPForLogin_Res As New Custom.GetOTPForLogin_Res

            ' The ID checks run after stLogin has been filled, so a rejected ID still leaves
            ' stLogin populated.
            If Trim(quavotraUsername.Text) = "" Then
                MsgBox("Please enter the login ID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                quavotraUsername.Focus()
                EnableDisableControls(True)
                Exit Sub
            End If
            If Trim(quavotraUsername.Text.Contains("@")) Then
                If AppRights.MyLoginVia = AppRights.LoginVia.Email_ID Then
                    Dim reg As String = "^([0-9a-zA-Z]([-\.\w]*[0-9a-zA-Z])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$"
                    If Not System.Text.RegularExpressions.Regex.IsMatch(Trim(quavotraUsername.Text), reg) Then
                        MsgBox("Please enter Valid Email ID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                        quavotraUsername.Focus()
                        EnableDisableControls(True)
                        Exit Sub
                    End If
                End If
            End If

            obj_DeviceBindingStatusRes = GetDeviceBindingStatus()
            ' A body status of 0 continues; otherwise the body message is shown and the form is
            ' re-enabled.
            If Not obj_DeviceBindingStatusRes Is Nothing AndAlso obj_DeviceBindingStatusRes.body.Status = 0 Then
                ' With twoFA N, a blank or MPI authentication type shows the two-factor notice,
                ' while Oth is only logged.
                If obj_DeviceBindingStatusRes.body.AuthenticationType = "" AndAlso obj_DeviceBindingStatusRes.body.twoFA = "N" Then
                    MessageBox.Show(Nothing, "Enabling Two Factor Authentication" & vbCrLf & "In adherence to the regulatory guidelines on 2 factor authentication,there is a change in the login process for your trading account.", "Trade Station", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & obj_DeviceBindingStatusRes.body.AuthenticationType)
                ElseIf obj_DeviceBindingStatusRes.body.AuthenticationType = "MPI" AndAlso obj_DeviceBindingStatusRes.body.twoFA = "N" Then
                    MessageBox.Show(Nothing, "Enabling Two Factor Authentication" & vbCrLf & "In adherence to the regulatory guidelines on 2 factor authentication,there is a change in the login process for your trading account.", "Trade Station", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & obj_DeviceBindingStatusRes.body.AuthenticationType & "Pin is set")
                ElseIf obj_DeviceBindingStatusRes.body.AuthenticationType = "Oth" AndAlso obj_DeviceBindingStatusRes.body.twoFA = "N" Then
                    UserActionLog("LoginReq", "GetDeviceBindingStatus", "AuthenticationType" & obj_DeviceBindingStatusRes.body.AuthenticationType & "PIN and device lock both are set")
                End If

                If Not obj_GetOTPForLogin_Res Is Nothing AndAlso CDbl(obj_GetOTPForLogin_Res.Status) = 0 Then
                    Dim frm As New OTPVerification
                    ' twoFA Y with TOTP enabled uses the NEW flow and requests no OTP, so the
                    ' response checked below is the object created earlier. twoFA N requests an
                    ' OTP with no flow set. Any other case requests one and uses the OLD flow.
                    If obj_DeviceBindingStatusRes.body.twoFA = "Y" AndAlso obj_DeviceBindingStatusRes.body.IsTOTPEnabled = "Y" Then
                        frm.Flow = "NEW"
                    ElseIf obj_DeviceBindingStatusRes.body.twoFA = "N" Then
                        obj_GetOTPForLogin_Res = GetOTPForLogin()
                    Else
                        obj_GetOTPForLogin_Res = GetOTPForLogin()
                        frm.Flow = "OLD"
                    End If
                    ' Status 3 is a refusal. A Fail message with no alert shows an invalid-input
                    ' notice, otherwise the alert text is shown, and in both cases the form is
                    ' re-enabled.
                    If obj_GetOTPForLogin_Res.Status = "3" Then
                        If obj_GetOTPForLogin_Res.Message = "Fail" AndAlso obj_GetOTPForLogin_Res.AlertMessage = "" Then
                            MsgBox(obj_GetOTPForLogin_Res.Message & "  :Invalid Input", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                            EnableDisableControls(True)
                            Exit Sub
                        Else
                            MsgBox(obj_GetOTPForLogin_Res.AlertMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                            EnableDisableControls(True)
                            Exit Sub
                        End If
                    End If
                    ' Status 0 passes the resend values to the dialog.
                    If CDbl(obj_GetOTPForLogin_Res.Status) = 0 Then
                        frm.ResendOTP = obj_GetOTPForLogin_Res.Status
                        frm.ResendOTPAfter = obj_GetOTPForLogin_Res.ResendOTPAfter
                    End If
                    frm.StartPosition = FormStartPosition.CenterScreen
                    ' The reply's client code is used when present; a blank one falls back to the
                    ' typed ID.
                    If obj_GetOTPForLogin_Res.ClientCode = "" Then
                        frm.ClientCode = quavotraUsername.Text.Trim
                    Else
                        frm.ClientCode = obj_GetOTPForLogin_Res.ClientCode.Trim
                    End If
                    frm.MobileNumber = obj_GetOTPForLogin_Res.MobileNumber
                    frm.AuthenticationTYpe = obj_DeviceBindingStatusRes.body.AuthenticationType
                    frm.TwoFA = obj_DeviceBindingStatusRes.body.twoFA
                    frm.ShowDialog()
                Else
                    MsgBox(obj_GetOTPForLogin_Res.AlertMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                    EnableDisableControls(True)
                End If
            Else
                MsgBox(obj_DeviceBindingStatusRes.body.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
                EnableDisableControls(True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
        End Try
    End Sub
    ''' <summary>
    ''' Finishes a login from a reply DataSet already received. A Nothing reply re-enables the form.
    ''' Otherwise the main message box is centred and emptied and the reply goes to
    ''' Receiver.Handel_XmlLoginResponse, as at the end of btnLogin_Click.
    ''' </summary>
    Public Sub prelogin(ByVal stLoginRes As DataSet)
        Try
            ShowEncryptionMsg()
            frmMDI.WriteSys("Request for login verification", False, False)

            If stLoginRes Is Nothing Then
                EnableDisableControls(True)
            Else
                frmMDI.grbMessageBox.Left = (frmMDI.Width / 2) - (frmMDI.grbMessageBox.Width / 2)
                frmMDI.grbMessageBox.Top = (frmMDI.Height / 2) - (frmMDI.grbMessageBox.Height / 2)
                frmMDI.lblLoginMessages.Text = ""
                Receiver.Handel_XmlLoginResponse((stLoginRes))
            End If

        Catch ex As Exception
            MsgBox("Unable to login - " & ex.Message.ToString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Trade Station")
            ErrorLog(ex.StackTrace, ex.ToString)
            EnableDisableControls(True)
        End Try
    End Sub
#End Region
End Class

' Runs the trading terminal's login: it restores saved connection options, checks the entered ID
' and password, sends a login request over the web service, and on a successful response prepares
' the whole session before closing itself. btnLogin_Click records the chosen connection path in
' GlobalParam, builds the request from GlobalParam.stLogin, and passes the reply bytes to
' Receiver. OnLoginDone takes the parsed response and runs a fixed order of steps.
' SetGlobalParameter comes first because every later step reads the client type, addresses and
' g_OrderRequestCode it sets. Then come the rights, version, password-age, machine-binding and
' security-code checks, the user settings, and the network connections. OnIntractiveConnect then
' loads local data, restores saved windows, sends follow-up requests and closes the form. The
' steps share state through GlobalParam, the g_ globals and the frmMDI and frmMsg forms.
Imports System.IO
Imports System.Data
Imports System.Windows
Imports System.Threading
Imports Functions

Public Class frmLoginNew
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Declared WithEvents so that its Disposed handler can clear this reference. Both password
    ''' links then build a new form when the reference is Nothing.
    ''' </summary>
    Private WithEvents frmForgetPassword As CommanForm
    ''' <summary>
    ''' SystemType "32" gates two steps: the machine ID handling in btnLogin_Click and the binding
    ''' check in OnLoginDone.
    ''' </summary>
    Dim mySysInfo As New SysInfo
    ''' <summary>
    ''' Filled from the response's LastAccessedTime in OnLoginDone and passed to getNewlyAddScrip in
    ''' OnIntractiveConnect.
    ''' </summary>
    Private m_lLastLogin As Long

    ''' <summary>
    ''' Built on demand by Display_SecondFactor_Box. Both the FormClosed handler and btnOk_Click set
    ''' it back to Nothing, so each display normally starts from a new form.
    ''' </summary>
    Private m_SecondFactorBox As Form
    ''' <summary>
    ''' Copied from the login response just before the security-code dialog opens, and sent together
    ''' with the entered code when OK is pressed.
    ''' </summary>
    Private m_OTPCredentialID As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The form is disposed both on a successful login, when OnIntractiveConnect closes it, and
    ''' when the user closes it without logging in.
    ''' </summary>
    Private Sub frmLoginNew_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' g_OrderRequestCode is set from the user name only inside SetGlobalParameter, and it
            ' is cleared again when the security code is not accepted. When it is blank, disposing
            ' this form ends the whole process with End, so closing the login window before a
            ' login completes exits the application.
            If g_OrderRequestCode = "" Then
                End
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    Dim m_LabelDefualtFont As Font

    Private Sub frmLoginNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim sConnType As String
        Try
            ' Panel2 is placed exactly over Panel1 and starts hidden. lblSetting_Click and
            ' btnBack_Click then swap the two panels in the same spot.
            Panel2.Visible = False
            Panel2.Top = Panel1.Top
            Panel2.Left = Panel1.Left

            ' Builds with rights of 4 or less hide the unlock link. lblForgotPassword_Click uses
            ' the same threshold to choose the client or manager form.
            If AppUserRights.AppRights.MyRights <= 4 Then
                lblUnlockPassword.Visible = False
            End If

            m_LabelDefualtFont = lblForgotPassword.Font
            
            Try
                ' For both InHO and InProxy, a stored "0" means checked. SetConfig writes "0" for
                ' checked and "1" otherwise, so each option round-trips between sessions.
                chkHONetWork.Checked = CBool(IIf(ConfigOpt.GetOption("InHO") = "0", True, False))


                chkProxy.Checked = CBool(IIf(ConfigOpt.GetOption("InProxy") = "0", True, False))
                quavotraProxyIP.Text = ConfigOpt.GetOption("ProxyIP")
                quavotraUsername.Text = ConfigOpt.GetOption("LoginID")
                ' SetConfig stores "TRUE" when Internet is chosen and "FALSE" for VSAT. Any value
                ' other than FALSE, compared without case, selects Internet below.
                sConnType = ConfigOpt.GetOption("ConnectionType")
            Catch objex As Exception
                ErrorLog(objex.StackTrace, objex.ToString())
            End Try

            If quavotraUsername.Text.Trim = "" Then
                optInternet.Checked = True
            End If

            ' This branch runs after the user-name check, so the saved ConnectionType decides the
            ' final choice whether or not a login ID was restored.
            If sConnType.ToUpper = "FALSE" Then
                optVSAT.Checked = True
            Else
                optInternet.Checked = True
            End If

            ' Focus goes to the password box, or to the user-name box when no login ID was saved.
            quavotraPassword.Select()

            If quavotraUsername.Text = "" Then quavotraUsername.Select()

            ' Started during Load so that the service references are likely ready by the time
            ' Login is clicked. btnLogin_Click still waits until the four references it uses are
            ' set.
            WebSerMethod.ConnectWevService()

            ' The form is given a fixed size, overriding whatever the designer held.
            Me.Width = 421
            Me.Height = 255

            quavotraPassword.Focus()

        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try

    End Sub

#Region "Login"
    ''' <summary>
    ''' Everything the server needs is assembled in GlobalParam.stLogin, and the reply is handed to
    ''' Receiver. Paths that stop after the controls are disabled re-enable them here. A successful
    ''' reply is finished elsewhere.
    ''' </summary>
    Private Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim objLoginBytes() As Byte
        Dim objLoginResBytes() As Byte

        Try
            shoeMessageWin()
            g_ApplicationClosing = False
            ' An apostrophe in the password is rejected before any setting is changed or any
            ' request is sent.
            If Trim(quavotraPassword.Text).IndexOf("'") > -1 Then
                MsgBox("Special character (') is not allowed", MsgBoxStyle.Information, "Trader Terminal")
                quavotraPassword.Focus()
                Exit Sub
            End If
            ' Cleared for each attempt. SetGlobalParameter stores the password again only after
            ' the server reports success.
            GlobalParam.PassWord = ""
            ' IsPublicOrLocalIP selects the server addresses in SetGlobalParameter: 0 for the
            ' head-office network or VSAT, 1 for public Internet, and 2 for a proxy. The
            ' head-office box takes precedence over the proxy box, so with both checked the local
            ' path is used.
            If optInternet.Checked = True Then

                If chkHONetWork.Checked Then
                    GlobalParam.IsPublicOrLocalIP = 0
                    GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetLocal
                ElseIf chkProxy.Checked Then
                    ' A proxy address is required only on the proxy path. It becomes InteractiveIP
                    ' here, and SetGlobalParameter later also uses the proxy text as the broadcast
                    ' address.
                    If Trim(quavotraProxyIP.Text) = "" Then
                        MsgBox("Please enter the proxy IP address", MsgBoxStyle.Exclamation, "Trader Terminal")
                        Exit Sub
                    End If
                    GlobalParam.InteractiveIP = quavotraProxyIP.Text
                    GlobalParam.IsPublicOrLocalIP = 2
                    GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                Else
                    GlobalParam.IsPublicOrLocalIP = 1
                    GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.InternetPublic
                End If
            Else
                GlobalParam.IsPublicOrLocalIP = 0
                GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT
            End If

            ' The connection choices above are already written to GlobalParam when these checks
            ' stop the click. The next click overwrites them.
            If Trim(quavotraUsername.Text) = "" Then
                MsgBox("Please enter the login ID", MsgBoxStyle.Information, "Trader Terminal")
                quavotraUsername.Focus()
                Exit Sub
            ElseIf Trim(quavotraPassword.Text) = "" Then
                MsgBox("Please enter the password", MsgBoxStyle.Information, "Trader Terminal")
                quavotraPassword.Focus()
                Exit Sub
            End If

            ' From here on the inputs are disabled and the cursor shows busy. The Nothing-reply
            ' branch and the Catch re-enable them, and so do the failure branches of OnLoginDone.
            EnableDisableControls(False)

            ' Or keeps looping while any one of the four references is still missing. DoEvents
            ' keeps the form responsive, presumably while ConnectWevService completes.
            While WebSerMethod.WebRefTTAdv Is Nothing Or WebSerMethod.webRefOtherRep Is Nothing Or WebSerMethod.webRefReports Is Nothing Or WebSerMethod.webTelveVo Is Nothing
                Application.DoEvents()
            End While

            ' Both service URLs come from application settings, so they can be changed without
            ' touching this code.
            WebSerMethod.WebRefTTAdv.Url = My.Settings.Client_JalriMex_Service
            WebSerMethod.webRefReports.Url = My.Settings.Client_RealReports_Service
            GlobalParam.stLogin.ClientCode = quavotraUsername.Text
            GlobalParam.stLogin.Password = quavotraPassword.Text
            ' Waits until some other code fills the MAC address. Sleep without DoEvents means the
            ' form does not repaint during this wait.
            While GlobalParam.stLogin.MACAddress = ""
                System.Threading.Thread.Sleep(1)
            End While

            ' Runs only on "32" systems. When another process of the same name is running,
            ' GetUpperBound is 1 or more; with two instances it is 1. In that case the machine ID
            ' is read back from the file the first instance wrote. A single instance computes the
            ' ID and writes it there.
            If mySysInfo.SystemType = "32" Then
                Dim prs() As Process = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
                If prs.GetUpperBound(0) > 0 Then
                    Dim machineID As String
                    Dim str As StreamReader = MyFileIO.ReadFile(g_MachineFile)
                    If str Is Nothing Then
                        MsgBox("Please close the all application of Trader Terminal and re-opne it", MsgBoxStyle.OkOnly, "Trader Terminal")
                        Exit Sub
                    End If
                    machineID = str.ReadLine
                    ' The file holds the ID in the encoded form written by EncodeURL below, so it
                    ' is decoded here before use.
                    GlobalParam.stLogin.MachineID = DecodeURL(machineID)

                Else
                    Dim objInfo As New MyMachineInfo
                    GlobalParam.stLogin.MachineID = objInfo.MyMachineID()
                    MyFileIO.WriteToFile(g_MachineFile, EncodeURL(GlobalParam.stLogin.MachineID), True)
                    objInfo = Nothing
                End If
            End If
            GlobalParam.stLogin.VersionNo = Application.ProductVersion
            ' The login request always goes out with request number 1 and an empty sMy2PIN.
            GlobalParam.stLogin.RequestNo = 1
            GlobalParam.stLogin.sMy2PIN = ""

            frmMsg.WriteSys("Application version > " & Application.ProductVersion, False, False)
            frmMsg.WriteSys("Processor ID > " & MyFunc.GetCPUId(), False, False)
            Application.DoEvents()
            ' The request is built from GlobalParam.stLogin, so every field set above must be in
            ' place before this call.
            objLoginBytes = GetLoingBytes(0)
            ShowEncryptionMsg()
            frmMsg.WriteSys("Request for login verification", False, False)
            ' A Nothing reply only restores the controls, with no message. Any other reply is
            ' parsed by Receiver with the web source tag.
            objLoginResBytes = WebSerMethod.GetLoginResponce(objLoginBytes)

            If objLoginResBytes Is Nothing Then
                EnableDisableControls(True)
            Else
                ' Centres the message box on the main window. For example, a width of 1024 and a
                ' box of 300 give Left = 512 - 150 = 362.
                frmMDI.grbMessageBox.Left = (frmMDI.Width / 2) - (frmMDI.grbMessageBox.Width / 2)
                frmMDI.grbMessageBox.Top = (frmMDI.Height / 2) - (frmMDI.grbMessageBox.Height / 2)
                frmMDI.lblLoginMessages.Text = ""
                Receiver.ProcessBytesRes(objLoginResBytes, TcpReceiver.ByteResSource.Web)
            End If
        Catch objex As Exception
            ' Any exception during the click shows the error text, logs it, and re-enables the
            ' inputs so the user can try again.
            MsgBox("Unable to login - " & objex.Message.ToString, MsgBoxStyle.Information, "Trader Terminal")
            ErrorLog(objex.StackTrace, objex.ToString())
            EnableDisableControls(True)
        End Try
        ' Exit Sub inside the Try skips this line, so focus moves here only after the Try or the
        ' Catch has finished.
        quavotraPassword.Focus()


    End Sub

    Private Sub quavotraPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPassword.TextChanged
        Try
            ' Login is enabled only when both boxes hold text after trimming. Only the password
            ' box's TextChanged is handled, so editing the user name alone does not update the
            ' button.
            btnLogin.Enabled = Trim(quavotraPassword.Text).Length > 0 And Trim(quavotraUsername.Text).Length > 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Copies the server's machine-binding fields into GlobalParam and acts on PLMsAllowed. 0 opens
    ''' the binding window. 1 with IsPLM 0 either turns binding on for an unbound ID or stops the
    ''' application for a bound one. 2 with IsPLM 0 binds when either bound flag is 0 and otherwise
    ''' stops. When IsPLM is not 0, only the copied fields change.
    ''' </summary>
    Private Sub CheckSystemAuthentication(ByVal stLoginRes As Custom.ClientLoginResponse)
        Dim strPLMMessage As String = ""
        Try
            GlobalParam.iPLMDefined = stLoginRes.IsPLMDefined
            GlobalParam.iPLM = stLoginRes.IsPLM
            ' With PLMsAllowed 0, iIDBound is forced to 0 whatever IsIDBound says.
            GlobalParam.iIDBound = IIf(stLoginRes.PLMsAllowed = 0, 0, stLoginRes.IsIDBound)
            GlobalParam.iIDBound2 = stLoginRes.IsIDBound2
            GlobalParam.iPLMsAllowed = stLoginRes.PLMsAllowed
            If stLoginRes.PLMsAllowed = 0 Then
                'Case 1: Suspended machine
                DisplayBindingWindow(True)
            ElseIf stLoginRes.PLMsAllowed = 1 Then
                If stLoginRes.IsPLM = 0 Then
                    If stLoginRes.IsIDBound = 0 Then
                        'Case 2: Unbound id
                        WebSerMethod.SetPLMONOFFReq(1, 1)
                        WebSerMethod.SetBindingONOFFReq(1, 1)
                    Else
                        'Case 3: PLM for curnt session
                        strPLMMessage = "You have defined a Primary Logon Machine(PLM) and bound the ID: "
                        ' The message names g_OrderRequestCode, which SetGlobalParameter has
                        ' already set to the entered user name.
                        strPLMMessage &= g_OrderRequestCode & " to that machine. This makes it mandatory"
                        strPLMMessage &= " for you to login from that perticular machine. This"
                        strPLMMessage &= " makes your trading account more secure. No one can use your ID"
                        strPLMMessage &= " and password to login from any other PC." & ControlChars.CrLf
                        strPLMMessage &= "You can un-bind the ID by logging on the PLM and going to"
                        strPLMMessage &= " 'Tools/ UnBind Login ID' menu." & ControlChars.CrLf
                        MsgBox(strPLMMessage, MsgBoxStyle.Exclamation, "Trader Terminal")
                        ' ApplicationClose runs first, and then End stops the process, so nothing
                        ' after this point runs for this login.
                        ApplicationClose(False)
                        End
                    End If
                End If
            ElseIf stLoginRes.PLMsAllowed = 2 Then
                'Case 4: Unbound or Bound to other machine
                If stLoginRes.IsPLM = 0 Then
                    ' If either bound flag is 0, the ID is bound here. IsIDBound 0 sends the
                    ' requests with a second argument of 1. Otherwise IsIDBound2 must be the 0
                    ' flag, and the requests are sent with 2, which is also stored as iPLMDefined.
                    If stLoginRes.IsIDBound = 0 Or stLoginRes.IsIDBound2 = 0 Then
                        If stLoginRes.IsIDBound = 0 Then
                            GlobalParam.iPLM = 1
                            GlobalParam.iIDBound2 = 1
                            GlobalParam.iPLMDefined = 1
                            WebSerMethod.SetPLMONOFFReq(1, 1)
                            WebSerMethod.SetBindingONOFFReq(1, 1)
                        Else
                            GlobalParam.iPLM = 1
                            GlobalParam.iIDBound2 = 1
                            GlobalParam.iPLMDefined = 2
                            WebSerMethod.SetPLMONOFFReq(1, 2)
                            WebSerMethod.SetBindingONOFFReq(1, 2)
                        End If
                    Else
                        'Case 3: PLM for curnt session
                        strPLMMessage = "You have defined a Primary Logon Machine(PLM) and bound the ID: "
                        strPLMMessage &= g_OrderRequestCode & " to that machine. This makes it mandatory"
                        strPLMMessage &= " for you to login from that perticular machine. This"
                        strPLMMessage &= " makes your trading account more secure. No one can use your ID"
                        strPLMMessage &= " and password to login from any other PC." & ControlChars.CrLf
                        strPLMMessage &= "You can un-bind the ID by logging on the PLM and going to"
                        strPLMMessage &= " 'Tools/ UnBind Login ID' menu." & ControlChars.CrLf
                        MsgBox(strPLMMessage, MsgBoxStyle.Exclamation, "Trader Terminal")
                        ApplicationClose(False)
                        End
                    End If
                End If
            End If


            ' Neither branch does anything, so the method's effect is fully decided above.
            If GlobalParam.iPLMsAllowed = 0 Or GlobalParam.iPLMsAllowed = 1 Then
            ElseIf GlobalParam.iPLMsAllowed = 2 Then
                'Allow client to log in
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Each XML file is created when missing before it is read, so the order-history and trade
    ''' reads find a file. The price-alert data is read without this check.
    ''' </summary>
    Private Sub CreateDS()
        Try
            If Not File.Exists(MyXMLHandler.FOrderHistory) Then MyXMLHandler.CreateOrderHistory()
            If Not File.Exists(MyXMLHandler.FTradeEquity) Then MyXMLHandler.CreateTradeEquity()
            g_DSOrderHistory = MyXMLHandler.ReadFromOrderHistory()
            g_DSTradesEquity = MyXMLHandler.ReadFromTradesEquity()
            g_PriceAlertDS = MyXMLHandler.ReadFromPriceAlert()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Builds the security-code dialog in code and shows it modally over this form. It returns True
    ''' only when the dialog ends with DialogResult.Yes, which only btnOk_Click sets after the
    ''' server accepts the code. Closing the dialog any other way returns False. An exception falls
    ''' out of the Try with no Return and so also yields False, the Boolean default.
    ''' </summary>
    Private Function Display_SecondFactor_Box() As Boolean
        Try
            If m_SecondFactorBox Is Nothing Then
                m_SecondFactorBox = New Form()
            End If

            Dim lblOTPLabel As New Label()
            Dim quavotraOTP As New QUAVOTRA()
            Dim btnOk As New Button()
            Dim picSoftBELDAVEX As New PictureBox()
            ' The picture reuses PictureBox1's image and layout, so the dialog shows the same
            ' picture as this form.
            picSoftBELDAVEX.BackgroundImage = PictureBox1.BackgroundImage
            picSoftBELDAVEX.BackgroundImageLayout = PictureBox1.BackgroundImageLayout

            lblOTPLabel.Text = "Security Code"
            lblOTPLabel.AutoSize = True
            lblOTPLabel.BackColor = Color.Transparent

            btnOk.Name = "btnOk"
            btnOk.Text = "&OK"
            ' btnOk_Click finds the text box by this exact name through the button's parent, so
            ' renaming it here breaks the lookup.
            quavotraOTP.Name = "quavotraSFactorPass"
            quavotraOTP.Width = 120
            quavotraOTP.DataType = QUAVOTRA.MyStringType.AlphaNumeric

            m_SecondFactorBox.Controls.Add(lblOTPLabel)
            m_SecondFactorBox.Controls.Add(quavotraOTP)
            m_SecondFactorBox.Controls.Add(btnOk)
            m_SecondFactorBox.Controls.Add(picSoftBELDAVEX)


            ' Layout: the label sits at (9, 30), the text box 5 pixels below the label, and the
            ' button 5 pixels below the box. The picture aligns with the label's top, 3 pixels
            ' right of the box, at 9 + 120 + 3 = 132.
            lblOTPLabel.Left = 9
            lblOTPLabel.Top = 30
            quavotraOTP.Top = lblOTPLabel.Top + lblOTPLabel.Height + 5
            quavotraOTP.Left = lblOTPLabel.Left
            quavotraOTP.MaxLength = 20
            btnOk.Top = quavotraOTP.Top + quavotraOTP.Height + 5
            btnOk.Left = 9
            btnOk.Width = 70
            picSoftBELDAVEX.Width = 74
            picSoftBELDAVEX.Height = 35
            picSoftBELDAVEX.Top = lblOTPLabel.Top
            picSoftBELDAVEX.Left = quavotraOTP.Left + quavotraOTP.Width + 3
            m_SecondFactorBox.Height = 150
            m_SecondFactorBox.Width = 300
            ClrElm(m_SecondFactorBox)

            m_SecondFactorBox.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            m_SecondFactorBox.MinimizeBox = False
            m_SecondFactorBox.MaximizeBox = False
            ' With AcceptButton set, pressing Enter in the code box runs btnOk_Click.
            m_SecondFactorBox.AcceptButton = btnOk
            ' The handlers are attached each time the dialog is built. FormClosed sets the field
            ' to Nothing, so the next call builds a new form.
            AddHandler m_SecondFactorBox.FormClosed, AddressOf m_SecondFactorBox_FormClosed
            AddHandler btnOk.Click, AddressOf btnOk_Click
            m_SecondFactorBox.Text = "Security Code"
            m_SecondFactorBox.StartPosition = FormStartPosition.CenterScreen

            If m_SecondFactorBox.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Function

    Private Sub m_SecondFactorBox_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            m_SecondFactorBox = Nothing
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Validates the entered code against the server. A blank code or a "1|text" reply shows a
    ''' message and leaves the dialog open for another try. Any other reply, blank included, closes
    ''' the dialog with Yes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim objBytes() As Byte
            Dim OTPValidation As New Custom.OTPValidation
            Me.Cursor = Cursors.WaitCursor

            ' sender is the dialog's OK button, and its Parent is the dialog, so the code box is
            ' found by its control name.
            Dim m_OTPSecurityCode As QUAVOTRA = sender.Parent.Controls("quavotraSFactorPass")
            If m_OTPSecurityCode.Text.Trim() = "" Then
                Me.Cursor = Cursors.Default
                MsgBox("Please enter the security code.", , "Message")
                Exit Sub
            End If

            OTPValidation.OTPCredentialID = m_OTPCredentialID
            OTPValidation.OTPCredentialCode = m_OTPSecurityCode.Text.Trim()

            ' The structure is serialised to bytes before it is sent. objBytes is passed in
            ' uninitialised, so BuildByteArr supplies the array.
            objBytes = MyFunc.BuildByteArr(objBytes, OTPValidation)

            Dim sValue As String = WebSerMethod.OTCValidation(objBytes)

            If sValue.Trim <> "" Then
                ' The reply is split on "|". A first field of "1" means rejection, and the second
                ' field is the text shown. For example, "1|Wrong code" shows "Wrong code".
                If Split(sValue, "|", -1, CompareMethod.Binary)(0) = "1" Then
                    Me.Cursor = Cursors.Default
                    MsgBox(Split(sValue, "|", -1, CompareMethod.Binary)(1), , "Message")
                    Exit Sub
                End If
            End If


            ' Setting DialogResult before Close makes ShowDialog in Display_SecondFactor_Box
            ' return Yes.
            m_SecondFactorBox.DialogResult = Windows.Forms.DialogResult.Yes
            m_SecondFactorBox.Close()
            m_SecondFactorBox = Nothing
            Me.Cursor = Cursors.Default
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Delegate Sub cbEnableDisableControls(ByVal ControlStatus As Boolean)
    ''' <summary>
    ''' May be called from a non-UI thread. InvokeRequired then re-runs the method on the form's
    ''' thread through the delegate, so the controls change only on that thread.
    ''' </summary>
    Public Sub EnableDisableControls(ByVal ControlStatus As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim lb As New cbEnableDisableControls(AddressOf EnableDisableControls)
                Me.Invoke(lb, New Object() {ControlStatus})
            Else
                btnLogin.Enabled = ControlStatus
                quavotraUsername.Enabled = ControlStatus
                quavotraPassword.Enabled = ControlStatus
                lblSetting.Enabled = ControlStatus
                lblForgotPassword.Enabled = ControlStatus
                If ControlStatus Then
                    Me.Cursor = Cursors.Default
                Else
                    Me.Cursor = Cursors.WaitCursor
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Success 0 continues the login. Both -1 and every other value show the server's message and
    ''' restore the inputs. On success the steps run in a fixed order, and several of them stop the
    ''' process or return early, so moving a step changes which checks run before the connections
    ''' are opened.
    ''' </summary>
    Public Sub OnLoginDone(ByVal stLoginRes As Custom.ClientLoginResponse)
        Dim objSetting As SaveGeneralSetting
        Dim iClientType As Int16 = 0
        Dim stheader As Custom.MSG_HEADER = Nothing
        Dim LogMessege As String = ""
        Try

            If stLoginRes.Success = 0 Then
                ' Must run first: it sets g_OrderRequestCode, iClientType and the server addresses
                ' that every later step reads.
                If Not SetGlobalParameter(stLoginRes) Then
                    MsgBox("Didn't get the login detail from the server", MsgBoxStyle.Information, "Trader Terminal")
                    Exit Sub
                End If
                m_lLastLogin = stLoginRes.LastAccessedTime

                ' Compares this build's rights with the server's client type. For example,
                ' MyRights 5 with iClientType 1 ends the process because 5 > 1, and MyRights 4
                ' with iClientType 5 ends it because 4 < 5.
                If AppUserRights.AppRights.MyRights = 5 And AppUserRights.AppRights.MyRights > GlobalParam.iClientType Then
                    MsgBox("Clients are not permitted to use this application, Please contact to customer care to download client version", MsgBoxStyle.Exclamation, "Message")
                    End
                ElseIf AppUserRights.AppRights.MyRights = 4 And AppUserRights.AppRights.MyRights < GlobalParam.iClientType Then
                    MsgBox("Manager are not permitted to use this application, Please contact to customer care to download manager version", MsgBoxStyle.Exclamation, "Message")
                    End
                End If

                ' Types 5 and 6 start with an empty client list and get the client-map menu. Every
                ' other type uses its own login code as the client code and clears the manager
                ' mapping.
                If GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6 Then
                    CTCLClientList.Clear()
                    If GlobalParam.iClientType = 6 Then
                        frmMDI.mnuSbiNo.Text = "CTCL ID For Derivative 6604 And Cash 16657"
                    Else
                        frmMDI.mnuSbiNo.Text = "SEBI Regn No: INB231097537 & INF231097537 & NSE Code No: 10975 & INB 011097533  BSE CODE : 179"
                    End If
                    frmMDI.mnuClientMapView.Visible = True
                Else
                    frmMDI.mnuClientMapView.Visible = False
                    g_ClientCode = g_OrderRequestCode
                    frmMDI.mnuSbiNo.Text = "SEBI Regn No: INB231097537 & INF231097537 & NSE Code No: 10975 & INB 011097533  BSE CODE : 179"
                    frmMDI.ChangeManagerMapping("")
                End If
                frmMDI.mnuSbiNo.AutoSize = True

                ' The form's options are saved only now, after the server has accepted the login.
                SetConfig()

                ' Checked only for rights of 5 or more. VersionChanged 1 starts the download and
                ' closes this form. g_OrderRequestCode is already set by then, so the Disposed
                ' handler does not End the process when the user name is not blank. VersionChanged
                ' 2 changes nothing.
                If AppUserRights.AppRights.MyRights >= 5 Then
                    If stLoginRes.VersionChanged = 1 Then 'Versuion is not updated
                        frmMDI.MDIMenuStatus(False)
                        frmMsg.WriteSys("Please wait while the new EXE is downloading", False, False)
                        GlobalParam.ExeDownloadPath = WebSerMethod.GetDownloadURL(g_OrderRequestCode, CShort(GlobalParam.iClientType))
                        GlobalParam.ExeDownloadPath = GlobalParam.ExeDownloadPath
                        Application.DoEvents()
                        Handel_ExeDownload()
                        Me.Close()
                        Exit Sub
                    ElseIf stLoginRes.VersionChanged = 2 Then
                    End If
                End If
                ' The daily activity log name ends with the current date in yyyyMMdd form, giving
                ' one file per day.
                g_DailyAtivityLow = Application.StartupPath & "\Logs\UserActions" & Format(GetDate(), "yyyyMMdd") & ".txt"

                ' A False result stops the login here. When the password has to be changed,
                ' PasswordExpiry has already restored the inputs.
                If Not PasswordExpiry(stLoginRes.LastPasswordModify) Then Exit Sub

                ' The binding check runs only on "32" systems and only when no security code is
                ' required. A login that needs a code skips it.
                If mySysInfo.SystemType = "32" And stLoginRes.OTPCredentialID.Trim = "" Then
                    CheckSystemAuthentication(stLoginRes)
                End If

                If stLoginRes.OTPCredentialID.Trim <> "" Then
                    m_OTPCredentialID = stLoginRes.OTPCredentialID
                    ' When the code is not accepted, g_OrderRequestCode is cleared. Closing the
                    ' login form after that ends the application through the Disposed handler.
                    If Display_SecondFactor_Box() = False Then
                        EnableDisableControls(True)
                        g_OrderRequestCode = ""
                        Exit Sub
                    End If
                End If

                ' Client type 16 also connects to a local private message queue. A failed
                ' connection only warns, and the login continues.
                If GlobalParam.iClientType = 16 Then
                    objTradeLineRead = New ReadMSMQ.MQReceiver
                    If objTradeLineRead.Connect(GlobalParam.stLogin.LocalIP, "\private$\IVR") = False Then
                        MsgBox("Unable to connect with queue", MsgBoxStyle.Exclamation, "Trade Terminal")
                    End If

                End If

                ' Settings are looked up by the trimmed user name. Nothing means none were saved,
                ' so defaults are built. Otherwise the loaded settings are kept and any missing
                ' parts are filled in.
                objSetting = GroupHandler.GetGenralSetting(Trim(quavotraUsername.Text))

                If objSetting Is Nothing Then
                    GenSetting(GlobalParam.iClientType)
                    GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                    GenMWSetting()
                Else
                    GeneralSetting = New GeneralPublicSetting
                    GeneralMWSetting = New GeneralMarketWatchSetting
                    GeneralSetting = objSetting.GenPublicsetting
                    GeneralMWSetting = objSetting.GenMWSetting
                    GeneralSetting.WindowType = OrderWindowType.Odin
                    ' Missing order-report colours get the defaults and a 9-point bold font. An
                    ' empty RowColor array gets the default colours only. Otherwise the saved
                    ' colours are passed to UpdateOrderColorSetting.
                    If GeneralSetting.OrdRepColorSetting Is Nothing Then
                        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                        GeneralSetting.OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
                    ElseIf GeneralSetting.OrdRepColorSetting.RowColor.GetUpperBound(0) < 0 Then
                        GeneralSetting.OrdRepColorSetting = DefultSettingForOrdRepColor()
                    Else
                        UpdateOrderColorSetting(GeneralSetting.OrdRepColorSetting)
                    End If
                    
                    ' A stored 0 means the option was never set, so both chart and depth windows
                    ' default to opening on double click.
                    If GeneralMWSetting.OptionForChartOpen = 0 Then
                        GeneralMWSetting.OptionForChartOpen = OpenWindowOption.DoubleClick
                        GeneralMWSetting.OptionForMarketDepthOpen = OpenWindowOption.DoubleClick
                    End If

                    ' A bulk upload time of 0 is treated as unset and becomes 150.
                    If GeneralSetting.BulkUploadTime = 0 Then
                        GeneralSetting.BulkUploadTime = 150
                    End If
                    frmMDI.UpdateIndicesFont()

                End If

                WebSerMethod.GetIndiceValue()

                ' VSAT opens the interactive TCP link and a multicast broadcast link. Every other
                ' connection opens only the broadcast TCP link, whose IP comes from application
                ' settings and replaces the address SetGlobalParameter chose.
                If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                    TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.InterActive
                    TCPWraper.MakeConnection("Start", GlobalParam.InteractiveIP, GlobalParam.InteractivePort)
                    Call MakeMcastConnection("Start", GlobalParam.stLogin.ConnectionType, GlobalParam.BroadVSATIP, GlobalParam.BroadCVSATPort)
                Else
                    TCPWraper.CurrentConnectionFor = Global.TcpWraper.ConnectionModule.ConnectionFor.BroadCast
                    GlobalParam.BroadCIP = My.Settings.BroadcastIP
                    TCPWraper.MakeConnection("Start", GlobalParam.BroadCIP, GlobalParam.BroadCPort)
                End If
                ' Called directly after the connection attempt, so the rest of the session setup
                ' runs within this same call.
                OnIntractiveConnect()
            ElseIf stLoginRes.Success = -1 Then
                MsgBox(stLoginRes.Msg, MsgBoxStyle.Exclamation, "Logon failed")
                EnableDisableControls(True)
                quavotraUsername.Focus()
                frmMDI.grbMessageBox.Visible = False
            Else
                MsgBox(stLoginRes.Msg, MsgBoxStyle.Exclamation, "Logon failed")
                EnableDisableControls(True)
                quavotraUsername.Focus()
                frmMDI.grbMessageBox.Visible = False
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
            EnableDisableControls(True)
        End Try
    End Sub

    ''' <summary>
    ''' Finishes the session after a successful login in a fixed order. Local data and the scrip
    ''' master come first. The timers and menus are then enabled, and the method waits for
    ''' ClearedInSession before the receiver starts. Windows are then restored, follow-up requests
    ''' sent and the form closed. The inputs are re-enabled at the end even after an exception.
    ''' </summary>
    Public Sub OnIntractiveConnect()
        Try

            ' Client types 5 and 6 ask the server for their client mapping, matching the
            ' client-list reset in OnLoginDone.
            If GlobalParam.iClientType = 5 Or GlobalParam.iClientType = 6 Then
                WebSerMethod.MappClientRequest(g_OrderRequestCode)
            End If

            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                ' Every VSAT block flag is reset to "N" before the blocked-feature list is
                ' requested.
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
            ' CreateDS must load the order and trade datasets before the windows that use them are
            ' restored below.
            CreateDS()
            ' Blocks until the scrip master has been processed. It then asks for a download only
            ' when the scrip master holds no rows.
            ScripMasterReq()
            ' Group data loads on a separate thread while this method continues.
            SendDGRequest1()

            ' Both activity timestamps are set before the timers start, so the timers begin from
            ' the login time.
            g_LastOrderTime = Now()
            g_LastKPressTime = GetDate()
            frmMDI.Timer1.Enabled = True
            frmMDI.Timer2.Enabled = True
            frmMDI.MDIMenuStatus(True)

            ' Pumps messages until ClearedInSession becomes True, so the receiver does not start
            ' processing before that.
            While Not GlobalParam.ClearedInSession
                Application.DoEvents()
            End While
            frmMsg.WriteSys("Interactive IP : " & GlobalParam.InteractiveIP, False, False)
            frmMsg.WriteSys("BroadCast IP : " & GlobalParam.BroadCIP, False, False)
            Receiver.StartProcessing()
            
            frmMDI.lblLoginMessages.Text = ""
            frmMDI.grbMessageBox.Visible = False
            PopulateMW()
            PopulateOtherWindows()
            SendRequestToServer()
            UpdateMutualFundSetting()
            ProcessWorkingSetSize()
            ' The add-scrip bar is shown after login by checking its menu item and copying that
            ' state to its visibility.
            frmMDI.mnuAddNewScrip.Checked = True
            frmMDI.ScripAdd1.Visible = frmMDI.mnuAddNewScrip.Checked

            Dim dt As Date
            ' Scrip changes are asked for from the last stored date of each segment, "N" and then
            ' "B". Both stored dates are set to now only after the requests, so the next login
            ' asks from this point. Reading them after the overwrite would lose the gap.
            dt = GetMaxDate("UpDateNCScrip")
            WebSerMethod.GetLatestScripChange(dt, "N", "C")
           
            Application.DoEvents()
            dt = GetMaxDate("UpDateBCScrip")
            WebSerMethod.GetLatestScripChange(dt, "B", "C")
            dt = GetDate()
            SetMaxDate("UpDateNCScrip", dt)
            SetMaxDate("UpDateBCScrip", dt)
            WebSerMethod.getNewlyAddScrip(m_lLastLogin, GlobalParam.stLogin.LocalIP)
            frmMsg.FillMessages()

            ' The message window's browser loads a fixed updates page.
            frmMsg.wbNewUpdates.Navigate("http://backoffice.example/NewUpdateManager.asp")
            If GlobalParam.iClientType = 1 Then
                WebSerMethod.getClientCategory(g_OrderRequestCode)
            End If

            ' Closes the login form partway through. The calls after it still run within this same
            ' call.
            Close()
            If GlobalParam.iClientType = 1 Then
                WebSerMethod.CheckClientBlockAndSell(g_OrderRequestCode)
                WebSerMethod.CheckClientBirthDay(g_OrderRequestCode)
            End If
            WebSerMethod.GetOwnerCodeReq(UCase(g_OrderRequestCode), 0)
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
        ' Runs after the Try whether or not an exception occurred, so the controls and message box
        ' are always reset.
        EnableDisableControls(True)
        frmMDI.grbMessageBox.Visible = False
    End Sub

    ''' <summary>
    ''' Returns True when login may go on. LastPChangeDt 0 means a first login and 1 a reset; both
    ''' force a change. Any other value is seconds since 1980, and 14 minus the days elapsed gives
    ''' the days left. For example, 12 days gives 2, so a warning shows and login continues. 16 days
    ''' gives -2, and the message reports |-2| + 14 = 16 days and forces a change. A forced change
    ''' returns True only when the dialog returns Yes.
    ''' </summary>
    Private Function PasswordExpiry(ByVal LastPChangeDt As UInteger) As Boolean
        Dim bRes As Boolean
        Dim dLastPChangeDt As DateTime
        Dim iDayRemain As Int16 = 0

        PasswordExpiry = False

        bRes = False

        Try

            If LastPChangeDt = 0 Then
                MsgBox("This is your first login. Please change your password.", 64, "Trader Terminal")
                bRes = True
            ElseIf LastPChangeDt = 1 Then
                MsgBox("This is your first login after password re-set from HO. Please change your password.", 64, "Trader Terminal")
                bRes = True
            Else


                dLastPChangeDt = MyFunc.SecondsFrom1980ToDt(LastPChangeDt)

                iDayRemain = DateDiff(DateInterval.Day, dLastPChangeDt, GetDate())
                iDayRemain = 14 - iDayRemain

                frmMsg.WriteSys("Your password is valid for " & iDayRemain & " days", False, False)
                ' From 4 to 14 days left, only the status line above is written. From 1 to 3 days
                ' a warning is shown, and 0 shows an expires-today message. In each of these cases
                ' the login continues.
                If iDayRemain >= 1 And iDayRemain <= 3 Then
                    MsgBox("Your password will expire within " & iDayRemain & " days", 64, "Trader Terminal")
                    frmMDI.MDIMenuStatus(True)
                ElseIf iDayRemain = 0 Then
                    MsgBox("Your password will expire today", 64, "Trader Terminal")
                    frmMDI.MDIMenuStatus(True)
                ElseIf iDayRemain < 0 Then
                    Dim sMsg As String
                    sMsg = "You have not changed your password in the  last "
                    sMsg &= Math.Abs(iDayRemain) + 14 & " days. Passwords automatically expire after 14 days." & ControlChars.CrLf
                    sMsg &= " You need to change your password before you can place order."
                    MsgBox(sMsg, 64, "Trader Terminal")
                    bRes = True
                End If
            End If

            If bRes Then
                frmMDI.grbMessageBox.Visible = False
                EnableDisableControls(True)
                ' The change-password form is reused when it still exists. frmMDI becomes its
                ' owner before it is shown modally.
                If aObjChangePassword Is Nothing Then
                    aObjChangePassword = New frmChangePassword
                End If
                frmMDI.AddOwnedForm(aObjChangePassword)
                If aObjChangePassword.ShowDialog = Windows.Forms.DialogResult.Yes Then
                    Return True
                Else
                    ' Exit Function returns the False set at the start, which stops the login in
                    ' OnLoginDone.
                    Exit Function
                End If
            Else
                PasswordExpiry = True
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Recreates each saved market watch window as an MDI child. Each window is shown and pumped
    ''' before SetMaketWatch applies its saved state. With nothing saved, one window opens at (2, 5)
    ''' and is filled from the first line of DefaultScrip.txt. If the file cannot be read, that
    ''' window stays empty.
    ''' </summary>
    Private Sub PopulateMW()
        Dim aMW As MarketWatch
        Dim arrOfStMarketWatchWindow As New ArrayList
        Dim stMarketWatchPosition As MarketWatchWindow
        Dim iWindow As Integer
        Dim ScripList As String
        Dim srDefaultScrip As StreamReader


        Try

            arrOfStMarketWatchWindow = GroupHandler.getMWPosition()

            For iWindow = 0 To arrOfStMarketWatchWindow.Count - 1
                stMarketWatchPosition = CType(arrOfStMarketWatchWindow(iWindow), MarketWatchWindow)
                aMW = New MarketWatch
                aMW.MdiParent = frmMDI
                aMW.Show()
                Application.DoEvents()
                stMarketWatchPosition.SetMaketWatch(aMW)
            Next
            If arrOfStMarketWatchWindow.Count = 0 Then
                frmMarketWatch = New MarketWatch
                frmMarketWatch.MdiParent = frmMDI
                frmMarketWatch.Show()
                frmMarketWatch.Left = 2
                frmMarketWatch.Top = 5
                Application.DoEvents()
                srDefaultScrip = MyFileIO.ReadFile("DefaultScrip.txt")
                If srDefaultScrip Is Nothing Then
                    Exit Sub
                End If
                ScripList = srDefaultScrip.ReadLine
                frmMarketWatch.PopulateDefaultGrid(ScripList)
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Matches each saved window by form name, ignoring case, and stores its position in the
    ''' matching global so the form can use it when opened later. The message window is positioned
    ''' at once. An empty ClientCode means nothing was saved. Entries with no name or an unknown
    ''' name are skipped.
    ''' </summary>
    Private Sub PopulateOtherWindows()
        Dim iCount As Integer
        Dim objSaveAllOtherWindow As New SaveAllOtherWindow
        Dim stOtherWindow As OtherWindowPosition

        Try
            objSaveAllOtherWindow = GroupHandler.getOtherWinPosition()

            If objSaveAllOtherWindow.ClientCode = "" Then Exit Sub

            For iCount = 0 To objSaveAllOtherWindow.ArrLitOfWindow.Count - 1
                stOtherWindow = CType(objSaveAllOtherWindow.ArrLitOfWindow.Item(iCount), OtherWindowPosition)

                If stOtherWindow.FormName Is Nothing Then Continue For

                If stOtherWindow.FormName.ToUpper = "frmMarketDepth".ToUpper Then
                    g_marketDepthPos = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "frmChart".ToUpper Then
                    g_ChartPos = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "OrderWindow".ToUpper Then
                    g_OrderWindowPos = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "frmMarketAnal".ToUpper Then
                    g_marketAnalyser = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "frmMessages".ToUpper Then
                    g_MessageWin = stOtherWindow
                    setMessageWindowPosition()
                ElseIf stOtherWindow.FormName.ToUpper = "frmReport".ToUpper Then
                    g_ReportWin = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "frmPriceAlert".ToUpper Then
                    g_PriceAlertWin = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "GroupExplore".ToUpper Then
                    g_GroupExplorWin = stOtherWindow
                ElseIf stOtherWindow.FormName.ToUpper = "frmIndices".ToUpper Then
                    g_IndicesWin = stOtherWindow
                End If
            Next
            Application.DoEvents()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sleeps in 200 ms steps until ScripMasterProcess is True, without pumping messages, so the
    ''' form does not repaint while it waits. A first table with rows ends the check. No tables or
    ''' no rows prompts the user and opens the download window.
    ''' </summary>
    Private Sub ScripMasterReq()

        Try
            While Not GlobalParam.ScripMasterProcess
                Thread.Sleep(200)
            End While

            If g_DSScripMaster.Tables.Count > 0 Then
                If g_DSScripMaster.Tables(0).Rows.Count > 0 Then Exit Sub
            End If
            MsgBox("Please download scrip master", MsgBoxStyle.Information, "Trader Terminal")
            DownloadWindow()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try

    End Sub

    Public Sub SendDGRequest1()
        Try
            ' Runs SendDGRequest2 on a new thread so that the XML reads and any group download do
            ' not hold up OnIntractiveConnect.
            Dim t1 As New System.Threading.Thread(AddressOf SendDGRequest2)
            t1.Start()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads the five group datasets into globals on the worker thread. When the first table of
    ''' each of the three master datasets has rows, it goes straight to MorningProcess2. Otherwise
    ''' it downloads the default groups, clears g_bMeger and logs the request first. MorningProcess2
    ''' runs once on either path.
    ''' </summary>
    Private Sub SendDGRequest2()
        Try
            g_DSGHMaster = MyXMLHandler.ReadFromGHMaster()
            g_DSGroupMaster = MyXMLHandler.ReadFromGroupMaster()
            g_DSGroupDetails = MyXMLHandler.ReadFromGroupDetails()

            g_DSUserDefineGroupMaster = MyXMLHandler.ReadFromUserDefineGroupMaster()
            g_DSUserDefineDetail = MyXMLHandler.ReadFromUserDefineGroupDetails()

            If g_DSGHMaster.Tables.Count > 0 And g_DSGroupMaster.Tables.Count > 0 And g_DSGroupDetails.Tables.Count > 0 Then
                If g_DSGHMaster.Tables(0).Rows.Count > 0 And g_DSGroupMaster.Tables(0).Rows.Count > 0 And g_DSGroupDetails.Tables(0).Rows.Count > 0 Then MorningProcess2() : Exit Sub
            End If

            DownloadDefaultGroup()

            g_bMeger = False

            frmMsg.WriteSys("Group Master Request Sent", False, False)

            MorningProcess2()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    Private Sub SendRequestToServer()
        Try

            Dim dt As Date

            ' The HO call request starts from the stored CallsDT date, and the same date is
            ' written to the status log.
            dt = GetMaxDate("CallsDT")
            WebSerMethod.SendHOCallReq(dt)

            frmMsg.WriteSys("Ho Call Reqeust Sent from :" & dt, False, False)
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Saves the form's options using the same "0" means checked mapping that Load reads. Store
    ''' persists them. The function returns True after Store, or the Boolean default False when an
    ''' exception is caught.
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

            ConfigOpt.Store()
            Return True
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Copies the server's addresses and ports into GlobalParam according to IsPublicOrLocalIP, and
    ''' records the login code and client type. g_ClientCode is cleared first and set to the login
    ''' code only for client types of 4 or less. Returns True on success and False when an exception
    ''' is caught.
    ''' </summary>
    Private Function SetGlobalParameter(ByVal stLoginRes As Custom.ClientLoginResponse) As Boolean
        Try
            g_ClientCode = ""
            GlobalParam.InteractiveLocalIP = stLoginRes.InteractiveLocalIP
            g_OrderRequestCode = quavotraUsername.Text
            If stLoginRes.ClientType <= 4 Then g_ClientCode = g_OrderRequestCode
            GlobalParam.PassWord = quavotraPassword.Text
            ' Local path: interactive and TCP broadcast use the local addresses, and VSAT also
            ' takes the UDP broadcast address and port.
            If GlobalParam.IsPublicOrLocalIP = 0 Then
                GlobalParam.InteractiveIP = stLoginRes.InteractiveLocalIP
                GlobalParam.BroadCIP = stLoginRes.TCPBcastLocalIP
                If optInternet.Checked = False Then
                    GlobalParam.BroadVSATIP = stLoginRes.UDPBcastIP
                    GlobalParam.BroadCVSATPort = stLoginRes.UDPBCastPort
                End If
            ElseIf GlobalParam.IsPublicOrLocalIP = 1 Then
                GlobalParam.InteractiveIP = stLoginRes.InteractivePublicIP
                If optInternet.Checked Then
                    GlobalParam.BroadCIP = stLoginRes.TCPBcastPublicIP
                Else
                    GlobalParam.BroadCIP = stLoginRes.UDPBcastIP
                End If

            Else
                ' Proxy path: broadcast goes to the proxy text. InteractiveIP keeps the proxy
                ' address btnLogin_Click stored.
                GlobalParam.BroadCIP = quavotraProxyIP.Text

            End If

            ' Ports are always taken from the response, whichever address path was used.
            GlobalParam.BroadCPort = stLoginRes.TCPBCastPort
            GlobalParam.InteractivePort = stLoginRes.InteractivePort
            GlobalParam.AppLoginStatus = True
            GlobalParam.iClientType = stLoginRes.ClientType
            Return True
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Writes a fixed series of status lines to the message window just before the login request.
    ''' Each line is a literal string, and none is read from the request or the reply.
    ''' </summary>
    Private Sub ShowEncryptionMsg()
        Dim strMessage As String = ""

        Try
            strMessage = "Status : Starting secure channel handshake"
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Status : Sending 78 bytes of handshake data."
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Status : Receiving 1736 bytes of handshake data."
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Status : Sending 182 handshake bytes."
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Status : Receiving 43 bytes of handshake data."
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Subject : C=IN, S=Maharastra, L=Mumbai, O=INDIA ELLEVEX LIMITED, OU=BELDAVEX, CN=terminal.example"
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Issuer : C=ZA, O=Verisign secured., CN=Thawte SGC CA"
            frmMsg.WriteSys(strMessage, False, False)
            strMessage = "Status : Negotiated SSL parameters: Protocol: TLS1 Cipher: RC4 Cipher strength: 128 Hash: MD5 Hash strength: 128 Key exchange: RSA Key exchange strength: 1024 "
            frmMsg.WriteSys(strMessage, False, False)
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Copies the session globals into the Mutual_Fund module, which keeps its own copies of them.
    ''' The client code is copied only for types of 4 or less, the same rule SetGlobalParameter
    ''' uses. A new MyMessage object is stored in both MFMessage and Mutual_Fund.Module1.MyMess.
    ''' </summary>
    Private Sub UpdateMutualFundSetting()
        Try
            Mutual_Fund.GlobalParam.LoginDt = GlobalParam.LoginDt
            Mutual_Fund.Module1.g_ErrLog = Module1.g_ErrLog
            Mutual_Fund.GlobalParam.iClientType = GlobalParam.iClientType
            Mutual_Fund.Module1.CTCLClientList = CTCLClientList
            Mutual_Fund.Module1.g_OrderRequestCode = g_OrderRequestCode
            If GlobalParam.iClientType <= 4 Then Mutual_Fund.Module1.g_ClientCode = g_OrderRequestCode
            MFMessage = New Mutual_Fund.MyMessage
            Mutual_Fund.Module1.MyMess = MFMessage
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub
#End Region

    Private Sub lblSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSetting.Click
        Try
            ' Hides the login panel and shows the settings panel in its place. btnBack_Click
            ' reverses this.
            Panel1.Visible = False
            Panel2.Visible = True
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())

        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            Panel1.Visible = True
            Panel2.Visible = False
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    Private Sub lblForgotPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblForgotPassword.Click
        Try
            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            End If

            ' Rights of 4 or less open the client form, and higher rights open the manager form.
            ' Both are shown modally as a forgot-password request with this form's background
            ' colour.
            If AppUserRights.AppRights.MyRights <= 4 Then
                frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForClient
                frmForgetPassword.RQType = CommanForm.ReqType.ForgetPWD
                frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
                frmForgetPassword.BackColor = Me.BackColor
                frmForgetPassword.ShowDialog()
                Exit Sub
            Else
                frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
                frmForgetPassword.RQType = CommanForm.ReqType.ForgetPWD
                frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
                frmForgetPassword.BackColor = Me.BackColor
                frmForgetPassword.ShowDialog()
            End If
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try

    End Sub

    Private Sub frmForgetPassword_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmForgetPassword.Disposed
        Try
            ' Clearing the reference makes the next click on either password link build a new
            ' form.
            frmForgetPassword = Nothing
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try
    End Sub

    Private Sub lblUnlockPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUnlockPassword.Click
        Try
            If frmForgetPassword Is Nothing Then
                frmForgetPassword = New CommanForm
            End If
            ' Always opens the manager form type with the unlock request. Load shows this link
            ' only when the rights are above 4.
            frmForgetPassword.NewFormType = OpenFormType.ForgetPasswordForManager
            frmForgetPassword.RQType = CommanForm.ReqType.UnlockPWD
            frmForgetPassword.StartPosition = FormStartPosition.CenterScreen
            frmForgetPassword.ShowDialog()
        Catch objex As Exception
            ErrorLog(objex.StackTrace, objex.ToString())
        End Try

    End Sub
#End Region
End Class

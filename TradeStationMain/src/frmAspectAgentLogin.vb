''' <summary>
''' Manages an agent's login to a UAD connector and the screen changes that follow calls on that
''' connection. Public methods that touch controls first check InvokeRequired and, if needed,
''' re-invoke themselves on the UI thread through a matching private delegate. They share globals:
''' g_TLlogin holds the connector, g_TLClientCode holds client codes, frmZalteRix holds the
''' security-question form, and fReports and frmMDI hold the host windows. SecurityQuestion creates
''' or reuses frmZalteRix and TLclose clears it. PopUpCallientOfCaller builds a temporary MDI child
''' named "CallerClientCode", which ClosePopUpWindow later finds by that name and closes.
''' </summary>
Public Class frmAspectAgentLogin
    Private Delegate Sub cTLCallEnded()
    Private Delegate Sub dTLCleintVerificationmnu(ByVal dcontrol As Boolean)
    Private Delegate Sub cTLclose()
    Private Delegate Sub dSecurityQuestion()
    Public Sub TLlogin_UADCallEnded()
        Try
            ' Off the UI thread, the method calls itself again through the blocking Invoke, so the
            ' Else branch always runs on the UI thread.
            If Me.InvokeRequired Then
                Dim d As New cTLCallEnded(AddressOf TLlogin_UADCallEnded)
                Me.Invoke(d, New Object() {})
            Else
                ' g_ClientCode is emptied first, so ChangeManagerMapping and every open browser
                ' child get the empty code. This reset runs only when the report window exists.
                If fReports IsNot Nothing Then
                    g_ClientCode = ""
                    fReports.quavotraClientCode.Text = ""
                    fReports.RefreshSelTab(-1)
                    fReports.Hide()
                    frmMDI.ChangeManagerMapping(g_ClientCode)
                    For Each ch As Form In frmMDI.MdiChildren
                        ' Both sides are upper-cased, so this name check ignores case, unlike the
                        ' exact match in ClosePopUpWindow.
                        If ch.Name.ToUpper = "frmwebBrowser".ToUpper Then
                            CType(ch, frmwebBrowser).quavotraClientCode.Text = g_ClientCode
                        End If
                    Next
                End If

                If g_TLClientCode.Count > 0 Then
                    g_TLClientCode.Clear()
                End If
                ' The count is reset before TLclose, which also sets frmZalteRix to Nothing.
                If frmZalteRix IsNot Nothing Then
                    frmZalteRix.m_Verificationcount = 0
                    TLclose()
                End If
                ' This goes through the global g_AgentLogin instance rather than Me. It leaves the
                ' client-verification menu item disabled after the call ends.
                g_AgentLogin.TLCleintVerificationmnu(False)
                ClosePopUpWindow()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub TLCleintVerificationmnu(ByVal dcontrol As Boolean)
        Try
            If Me.InvokeRequired Then
                Dim d As New dTLCleintVerificationmnu(AddressOf TLCleintVerificationmnu)
                Me.Invoke(d, New Object() {dcontrol})
            Else
                ' True enables the MDI menu item for client verification and False disables it.
                frmMDI.TLClientVerification.Enabled = dcontrol
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub TLclose()
        Try
            If Me.InvokeRequired Then
                Dim d As New cTLclose(AddressOf TLclose)
                Me.Invoke(d, New Object() {})
            Else
                If frmZalteRix IsNot Nothing Then
                    ' frmZalteRix is cast to Form to close it. Clearing the reference makes the
                    ' next SecurityQuestion create a new instance.
                    CType(frmZalteRix, Form).Close()
                    frmZalteRix = Nothing
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SecurityQuestion()
        Try
            If Me.InvokeRequired Then
                Dim d As New dSecurityQuestion(AddressOf SecurityQuestion)
                Me.Invoke(d, New Object() {})
            Else
                ' An instance not yet cleared by TLclose is reused. Its count is still reset to 0
                ' before each showing.
                If frmZalteRix Is Nothing Then
                    frmZalteRix = New ZalteRix.SecurityQuestions
                End If
                frmZalteRix.m_Verificationcount = 0
                CType(frmZalteRix, Form).StartPosition = FormStartPosition.CenterParent
                ' The form receives the global client-code collection itself. ShowDialog with
                ' frmMDI as owner blocks until the form closes, and CenterParent centres it on the
                ' MDI window.
                frmZalteRix.TLVerifiedCli = g_TLClientCode
                CType(frmZalteRix, Form).ShowDialog(frmMDI)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Without an InvokeRequired check, this runs on whatever thread calls it. The menus switch
    ''' back to the logged-out state before the connector is unregistered.
    ''' </summary>
    Public Sub AgentLogout()
        Try
            frmMDI.mnuAgentLogin.Enabled = True
            frmMDI.mnuAgentLogout.Enabled = False
            g_TLlogin.UnRegisterOnUAD()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Try
            ' Portal and domain are saved before the connection attempt, so a failed attempt still
            ' keeps them. Load reads back only Portal and resets the domain to "default".
            ConfigOpt.SetOption("Portal", QuavotraPortalName.Text)
            ConfigOpt.SetOption("Domain", QuavotraDomain.Text)
            ' The button stays disabled after a successful registration and is re-enabled only by
            ' the Catch block, which also shows the error text.
            btnLogin.Enabled = False
            ' Each click creates a new connector and replaces any earlier one held in g_TLlogin.
            g_TLlogin = New ZalteRix.AspectUADConnector
            g_TLlogin.RegisterOnUAD(QuavotraPortalName.Text, QuavotraUserName.Text, QuavotraDomain.Text)
        Catch ex As Exception
            btnLogin.Enabled = True
            txtMessage.Text = ex.Message
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmAspectAgentLogin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Clearing the global reference marks the login form as gone. The menus go back to
            ' login enabled and logout disabled.
            g_AgentLogin = Nothing
            frmMDI.mnuAgentLogin.Enabled = True
            frmMDI.mnuAgentLogout.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmAspectAgentLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            QuavotraPortalName.Text = ConfigOpt.GetOption("Portal")
            QuavotraDomain.Text = "default"
            ' All four inputs start enabled.
            ControlStatus(True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ControlStatus(ByVal _StatusFlag As Boolean)
        Try
            QuavotraPortalName.Enabled = _StatusFlag
            QuavotraUserName.Enabled = _StatusFlag
            QuavotraDomain.Enabled = _StatusFlag
            btnLogin.Enabled = _StatusFlag
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cbPupup(ByVal p_Clientcode As String)
    Public Sub PopUpCallientOfCaller(ByVal p_Clientcode As String)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbPupup(AddressOf PopUpCallientOfCaller)
                Me.Invoke(d, New Object() {p_Clientcode})
                Application.DoEvents()
            Else

                ' Any earlier caller popup is closed right after the report window opens, so at
                ' most one popup stays open.
                frmMDI.OpenReportWindow(0, True)
                WriteAgentMessage("Open Report Window: " & p_Clientcode)
                ClosePopUpWindow()
                Dim mdiChildFrm As New Form
                Dim lstCltCode As New System.Windows.Forms.ListBox
                mdiChildFrm.MdiParent = frmMDI
                lstCltCode.Name = "lstClientCode"
                mdiChildFrm.Controls.Add(lstCltCode)
                mdiChildFrm.FormBorderStyle = FormBorderStyle.None
                mdiChildFrm.Name = "CallerClientCode"

                ' Every key of g_TLClientCode is listed except the one equal to the fixed literal.
                For Each cltcode As Object In g_TLClientCode.Keys
                    If cltcode.ToString <> "Aa@#$T" Then
                        lstCltCode.Items.Add(cltcode.ToString)
                    End If
                Next
                lstCltCode.Dock = DockStyle.Fill
                mdiChildFrm.ControlBox = True
                mdiChildFrm.FormBorderStyle = FormBorderStyle.FixedToolWindow
                ' The form stays hidden while it is shown and pumped, and is sized and placed
                ' before being made visible.
                mdiChildFrm.Visible = False
                mdiChildFrm.TopMost = True

                mdiChildFrm.Show()
                WriteAgentMessage("Show temp Form : " & p_Clientcode)
                Application.DoEvents()
                ' This uses the width after it is set to 122. With an MDI width of 1000,
                ' Left is 858.
                mdiChildFrm.Height = 111
                mdiChildFrm.Width = 122
                mdiChildFrm.Left = frmMDI.Width - mdiChildFrm.Width - 20
                mdiChildFrm.Top = 5
                mdiChildFrm.Visible = True

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only children whose Name is exactly "CallerClientCode" are closed; other MDI children stay
    ''' open.
    ''' </summary>
    Private Sub ClosePopUpWindow()
        Try
            For Each ch As Form In frmMDI.MdiChildren
                If ch.Name = "CallerClientCode" Then
                    ch.Close()
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

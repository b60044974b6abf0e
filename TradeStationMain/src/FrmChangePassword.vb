' A modal dialog that changes the login password by sending the old and new password to the server
' and acting on its reply. Clicking Ok validates the three boxes, then builds a request from the
' passwords and the machine details kept from login. That request is serialized, encrypted and
' wrapped under a message header, and the reply of the blocking web call goes straight into
' OnResponse. OnResponse decrypts the reply into an XML dataset; on success it updates the global
' login state and closes with Yes, otherwise it re-enables the controls for another try. Load
' reads the public case flag, so that flag must be set before the form is shown.
Imports System.Xml
Imports System.IO
Imports System.Text
Imports Functions

Public Class frmChangePassword
    Public m_bSpecialCharAllowed As Boolean = False
    ''' <summary>
    ''' Read only in Load, so changing it after the form has loaded has no effect.
    ''' </summary>
    Public m_bCaseSensitive As Boolean = False
    ''' <summary>
    ''' Used by OnResponse to re-run itself on the thread that owns the form.
    ''' </summary>
    Private Delegate Sub cbOnResponse(ByVal stRes() As Byte)
    ''' <summary>
    ''' When called off the UI thread, it marshals itself through Invoke and waits there. Every
    ''' outcome other than success re-enables the three boxes and both buttons, so the user can
    ''' retry.
    ''' </summary>
    Public Sub OnResponse(ByVal stRes() As Byte)
        Try
            If Me.InvokeRequired = True Then
                Dim CB As New cbOnResponse(AddressOf OnResponse)
                Me.Invoke(CB, New Object() {stRes})
            Else
                ' A Nothing reply re-enables the controls without any message.
                If Not stRes Is Nothing Then
                    Dim dsData As New DataSet
                    Dim xtr As XmlReader
                    Dim UTF As New UTF8Encoding
                    ' The reply arrives encrypted; it is decrypted first and then decoded as UTF-8
                    ' into XML text.
                    Dim byt() As Byte = MySecurity.Decrypt(stRes)
                    Dim str As String = UTF.GetString(byt)
                    ' Blank text is reported the same way as a parsed dataset with no rows.
                    If str.Trim = "" Then
                        MsgBox("Null response from the server", MsgBoxStyle.OkOnly, "Message")
                        txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
                        cmdOk.Enabled = True
                        cmdCancel.Enabled = True
                        Return
                    End If
                    Dim g_Text As New StringReader(str)
                    xtr = New XmlTextReader(g_Text)
                    ' ReadXml infers the tables from the XML; only the first row of the first
                    ' table is read afterwards.
                    dsData.ReadXml(xtr)

                    If Not dsData Is Nothing AndAlso dsData.Tables.Count > 0 AndAlso dsData.Tables(0).Rows.Count > 0 Then
                        ' A first table named GEResult holds a general error instead of a result
                        ' (such as an invalid old password); it goes to the shared error handler
                        ' and the dialog stays open with its boxes and buttons usable again.
                        If dsData.Tables(0).TableName = "GEResult" Then
                            ' The GEResult row is copied into a general-error structure and
                            ' serialized for the shared handler.
                            Dim stError As Custom.GeneralError
                            stError.ClientCode = dsData.Tables(0).Rows(0).Item("ClientCode")
                            stError.ErrNo = dsData.Tables(0).Rows(0).Item("ErrNo")
                            stError.Msg = dsData.Tables(0).Rows(0).Item("Msg")
                            Dim byt1() As Byte
                            Receiver.Handel_GeneralError(MyFunc.BuildByteArr(byt1, stError))
                            txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
                            cmdOk.Enabled = True
                            cmdCancel.Enabled = True
                            Exit Sub
                        End If
                        ' A Success value of 0 means the change was accepted; any other value is a
                        ' failure, with Msg giving the reason.
                        If dsData.Tables(0).Rows(0).Item("Success") = 0 Then
                            ' The new password is stored in both global copies, so later use of
                            ' the login state sees the changed value.
                            GlobalParam.PassWord = txtNewPassword.Text
                            GlobalParam.stLogin.Password = txtNewPassword.Text
                            MsgBox(dsData.Tables(0).Rows(0).Item("Msg"), MsgBoxStyle.Information, "Message")
                            AddressVarification(dsData.Tables(0).Rows(0).Item("AddressFlag"))
                            ' DialogResult is set before Close so the caller sees Yes; FormClosed
                            ' keeps it.
                            Me.DialogResult = Windows.Forms.DialogResult.Yes
                            Me.Close()
                        Else
                            MsgBox(dsData.Tables(0).Rows(0).Item("Msg"), MsgBoxStyle.OkOnly, "Message")
                            txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
                            cmdOk.Enabled = True
                            cmdCancel.Enabled = True
                        End If
                    Else
                        MsgBox("Null response from the server", MsgBoxStyle.OkOnly, "Message")
                        txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
                        cmdOk.Enabled = True
                        cmdCancel.Enabled = True
                    End If
                Else
                    txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
                    cmdOk.Enabled = True
                    cmdCancel.Enabled = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
            cmdOk.Enabled = True
            cmdCancel.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Opens the contact-details web page through the main window only for the Client role with a
    ''' flag of exactly "Y"; any other flag or role does nothing.
    ''' </summary>
    Private Sub AddressVarification(ByVal p_DisplayFlag As String)
        Try
            If GlobalParam.UserRole = Module1.UserRole.Client And p_DisplayFlag = "Y" Then
                frmMDI.OpenWebLinks("https://reports.broker.example/myaccount/frmClientProfile.aspx?", frmMDI.mnuContactdetails.Name, frmMDI.mnuContactdetails.Text, True, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            UserActionLog("frmchangePassword", "OnResponse", "")
            Me.DialogResult = Windows.Forms.DialogResult.No
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            UserActionLog("frmchangePassword", "cmdOk_Click", g_OrderRequestCode)
            If IsPasswordValid(txtOldPassword, txtNewPassword, txtConfirmPassword) = True Then
                Dim stReq As Custom.ClientPasswordChangeRequest
                ' The client code is the same value that Load compares with "GUEST".
                stReq.ClientCode = g_OrderRequestCode
                txtNewPassword.Enabled = False : txtOldPassword.Enabled = False : txtConfirmPassword.Enabled = False
                stReq.NewPassword = txtNewPassword.Text
                stReq.OldPassword = txtOldPassword.Text
                stReq.HDSerialNumber = GlobalParam.stLogin.HDSerialNumber
                stReq.LocalIP = GlobalParam.stLogin.LocalIP
                stReq.MACAddress = GlobalParam.stLogin.MACAddress
                ' An exception while reading MachineID is swallowed, so the request still goes out
                ' with that field left at its default.
                Try
                    stReq.MachineID = GlobalParam.stLogin.MachineID
                Catch
                End Try
                stReq.PublicIP = GlobalParam.stLogin.PublicIP

                Dim reqBytes As Byte()
                ' Only the encrypted bytes of the inner request travel, inside the wrapper's Data
                ' field.
                reqBytes = MyFunc.BuildByteArr(reqBytes, stReq)
                Dim enc As Byte()
                MySecurity.Encrypt(reqBytes, enc)

                Dim stReqWraper As Custom.ClientPasswordChangeRequestWraper
                stReqWraper.MsgHeader.MsgCd = Custom.MessageCodes.PasswordChangeRequest
                ' MsgLen is taken from the wrapper's marshalled layout rather than from the length
                ' of the encrypted payload.
                stReqWraper.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(stReqWraper)

                stReqWraper.Data = enc
                reqBytes = MyFunc.BuildByteArr(reqBytes, stReqWraper)
                ' Both buttons, like the boxes, stay disabled during the blocking call; a failure
                ' reply, no reply or an exception re-enables them all.
                cmdOk.Enabled = False
                cmdCancel.Enabled = False
                ' The call is synchronous, so OnResponse runs on this UI thread and takes its
                ' direct branch; the status line is written after the reply has been handled.
                OnResponse(WebSerMethod.PasswordChangeRequest(reqBytes))
                frmMDI.WriteSys("Password Change Request Sent", False, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox(ex.Message.ToString)
            txtNewPassword.Enabled = True : txtOldPassword.Enabled = True : txtConfirmPassword.Enabled = True
            cmdOk.Enabled = True
            cmdCancel.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the boxes leaves no password text in the controls once the form is closed. Any
    ''' result other than Yes, such as closing from the title bar, ends as No.
    ''' </summary>
    Private Sub frmChangePassword_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            txtConfirmPassword.Text = ""
            txtNewPassword.Text = ""
            txtOldPassword.Text = ""
            If Me.DialogResult = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Else
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmChangePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' All three boxes take at most 12 characters.
            txtOldPassword.MaxLength = 12
            txtNewPassword.MaxLength = 12
            txtConfirmPassword.MaxLength = 12
            ' The same case type, Mixed or UPPER, is applied to all three boxes.
            If m_bCaseSensitive Then
                txtOldPassword.CaseType = QUAVOTRA.eCase.Mixed
                txtNewPassword.CaseType = QUAVOTRA.eCase.Mixed
                txtConfirmPassword.CaseType = QUAVOTRA.eCase.Mixed
            Else
                txtOldPassword.CaseType = QUAVOTRA.eCase.UPPER
                txtNewPassword.CaseType = QUAVOTRA.eCase.UPPER
                txtConfirmPassword.CaseType = QUAVOTRA.eCase.UPPER
            End If
            ' The check ignores case, so "guest" or "Guest" also disables Ok, while Cancel stays
            ' usable.
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                cmdOk.Enabled = False
                MsgBox("With geust login id you cannot change the password", MsgBoxStyle.Information, "Message")
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

End Class

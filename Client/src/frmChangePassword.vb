''' <summary>
''' The change-password dialog the login (expired or first password) and the Profile menu open:
''' old, new and confirmed password, sent as a PasswordChangeRequest; DialogResult Yes on success.
''' </summary>
Public Class frmChangePassword

    ''' <summary>
    ''' The request struct is serialised and encrypted first, and the encrypted bytes become the
    ''' Data of an outer wrapper that carries the message header.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim Buffer() As Byte
        Dim ReqClient As Custom.ClientPasswordChangeRequest
        Dim EncResBuffer() As Byte
        Dim Request As Custom.ClientPasswordChangeRequestWraper
        Try
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                MsgBox("With guest login id you cannot change the password", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If Not IsPasswordValid(txtOldPassword, txtNewPassword, txtConfirmPassword) Then Exit Sub
            ReqClient.ClientCode = g_OrderRequestCode
            ReqClient.NewPassword = txtNewPassword.Text.Trim
            ReqClient.OldPassword = txtOldPassword.Text.Trim
            ReqClient.HDSerialNumber = stLogin.HDSerialNumber
            ReqClient.LocalIP = stLogin.LocalIP
            ReqClient.MACAddress = stLogin.MACAddress
            ReqClient.MachineID = stLogin.MachineID
            ReqClient.PublicIP = stLogin.PublicIP
            Buffer = MyFunc.BuildByteArr(Buffer, ReqClient)
            MySecurity.Encrypt(Buffer, EncResBuffer)
            Request.MsgHeader.MsgCd = Custom.MessageCodes.PasswordChangeRequest
            ' MsgLen is the marshalled size of the whole wrapper, header included.
            Request.MsgHeader.MsgLen = CShort(System.Runtime.InteropServices.Marshal.SizeOf(Request))
            Request.Data = EncResBuffer
            ' Buffer is reused here and now holds the outer wrapper bytes that are sent.
            Buffer = MyFunc.BuildByteArr(Buffer, Request)
            Dim arrRcvd() As Byte = WebSerMethod.PasswordChangeRequest(Buffer)
            ' A reply that fails CheckValidStruct is dropped silently and the dialog stays open.
            If CheckValidStruct(arrRcvd) Then
                Dim stResp As Custom.ClientPasswordChangeResponse = CType(MyFunc.BuildStru(arrRcvd, GetType(Custom.ClientPasswordChangeResponse)), Custom.ClientPasswordChangeResponse)
                MsgBox(stResp.Msg)
                ' Only Success = 0 closes the dialog. Any other value shows the server message and
                ' keeps the dialog open for another try.
                If stResp.Success = 0 Then
                    PassWord = txtNewPassword.Text
                    stLogin.Password = txtNewPassword.Text
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged, so the user sees no message and the dialog stays open.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Callers get No here and Yes only after a successful change.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class

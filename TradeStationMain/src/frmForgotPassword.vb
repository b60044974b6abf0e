' Walks a user through a three-stage password reset: ask for a one-time code for an email address,
' validate that code, then submit a new password. The single progressStatus field drives every
' stage. The submit handlers read it to pick which request to send, verifyDetails reads it to pick
' which fields to check, and the two redraw methods read it to pick the next layout or the retry
' layout. Each request goes out through a new WebAPIIntraction whose APIResponse event calls back
' into otpGenerateResponse, otpValidateResponse or otpChangePassResponse. Those handlers store the
' server text in messageShow before a redraw shows it.
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Public Class frmForgotPassword


    ''' <summary>
    ''' Declared without a type, so it holds an Object that is compared against integers. Stage 4 is
    ''' set only by otpChangePassResponse after a failed change, and reDrawErrorUI turns it back
    ''' into 2 so the password panel stays open for another try.
    ''' </summary>
    Dim progressStatus = 0 '0 ----> Email Address , OTP Request
    '1 ----> Password Authenticated
    '2 ----> Change Password Entered
    Dim messageShow As String = ""

    ''' <summary>
    ''' Serves only the first two stages; the password stage has its own button. The controls are
    ''' disabled before each request so a second click cannot send a duplicate, and the redraw that
    ''' follows the response enables them again.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click

        Try
            lblMessage.Text = ""
            If progressStatus = 0 Then

                ' Calling Verify Details Function and Verifying all fields
                If verifyDetails() = True Then

                    btnSubmit.Enabled = False
                    txtEmailID.Enabled = False
                    Dim requestData As New GuestLoginInfoNewByEmail
                    requestData.EmailAddress = txtEmailID.Text.Trim
                    Dim jsn As String = JsonConvert.SerializeObject(requestData)

                    Dim client = New WebAPIIntraction()
                    ' The handler is attached to this new client only, so the reply is routed to
                    ' otpGenerateResponse, where success moves the form to stage 1.
                    AddHandler client.APIResponse, AddressOf otpGenerateResponse
                    client.SendAPIRequest("ForgotPassword_OTPGeneration", jsn)

                End If


            ElseIf progressStatus = 1 Then

                ' Calling Verify Details Function and Verifying all fields
                If verifyDetails() = True Then

                    btnSubmit.Enabled = False
                    txtOTP.Enabled = False
                    ' Both the email and the typed code go into the body, so the email box must
                    ' still hold its stage-0 value; it stays disabled once the code has been sent.
                    Dim requestData As New GuestLoginAuthbyEmail
                    requestData.EmailAddress = txtEmailID.Text.Trim
                    requestData.Token = txtOTP.Text.Trim
                    Dim jsn As String = JsonConvert.SerializeObject(requestData)

                    Dim client = New WebAPIIntraction()
                    AddHandler client.APIResponse, AddressOf otpValidateResponse
                    client.SendAPIRequest("ForgotPassword_OTPAuthentication", jsn)

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Starts in the compact email-only layout, 382 by 136, with the OTP row hidden; reDrawUI grows
    ''' the form to 382 by 175 once the code has been sent.
    ''' </summary>
    Private Sub frmForgotPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        btnSubmit.Text = "Send OTP"
        txtOTP.Visible = False
        lblOTP.Visible = False

        btnSubmit.Location = New Point(106, 50)
        btnResentOTP.Visible = False
        Me.Size = New Size(382, 136)
        txtEmailID.Focus()
    End Sub

    ''' <summary>
    ''' Checks only the fields of the current stage and writes the first problem it finds to
    ''' lblMessage. Example at stage 2: new 'abc' and confirm 'abd' pass the empty checks and the
    ''' apostrophe check, then fail the match with 'New and Confirm Passwords do not match'.
    ''' </summary>
    Public Function verifyDetails() As Boolean

        If progressStatus = 0 Then

            ''Email cant be empty
            If txtEmailID.Text.Trim = "" Then
                lblMessage.Text = "Email Address cannot be empty"
                Return False
            End If

            ''Email format detection
            If IsEmail(txtEmailID.Text.Trim) = False Then
                lblMessage.Text = "Invalid Email Address Format"
                Return False
            End If


        ElseIf progressStatus = 1 Then

            ''OTP cant be empty
            If txtOTP.Text.Trim = "" Then
                lblMessage.Text = "OTP cannot be empty"
                Return False
            End If

        ElseIf progressStatus = 2 Then

            ''Password cant be empty
            If txtNewPassword.Text.Trim = "" Then
                lblMessage.Text = "New Password cannot be empty"
                Return False
            End If
            ''Confirm Password cant be empty
            If txtConfirmPassword.Text.Trim = "" Then
                lblMessage.Text = "Confirm Password cannot be empty"
                Return False
            End If
            ' Special Character Blocking
            If Trim(txtConfirmPassword.Text).IndexOf("'") > -1 Then
                lblMessage.Text = "Special character (') is not allowed"
                ' Exit Function returns the Boolean default, False, so the caller treats this the
                ' same as the other failures.
                Exit Function
            End If

            ''verify Confirm Password with new Password
            If txtConfirmPassword.Text.Trim <> txtNewPassword.Text.Trim Then
                lblMessage.Text = "New and Confirm Passwords do not match"
                Return False
            End If

        End If

        Return True

    End Function


    ''' <summary>
    ''' A nonzero status from the client, or a body that fails to deserialize, falls back to a fixed
    ''' message. A zero Status in the body means the code was sent, and the layout advances.
    ''' </summary>
    Private Sub otpGenerateResponse(status As Integer, response As String)

        Try
            If status = 0 Then
                Dim loginResponse As ForgotPassword_Res = JsonConvert.DeserializeObject(Of ForgotPassword_Res)(response)
                messageShow = loginResponse.Message

                If loginResponse.Status = 0 Then
                    reDrawUI()
                Else
                    reDrawErrorUI()
                End If

            Else
                messageShow = "Error Sending OTP"
                reDrawErrorUI()
            End If
        Catch ex As Exception
            messageShow = "Error Sending OTP"
            reDrawErrorUI()
        End Try
    End Sub


    ''' <summary>
    ''' Same shape as otpGenerateResponse, but it runs at stage 1: success opens the password panel,
    ''' and failure clears only the OTP box for another attempt.
    ''' </summary>
    Private Sub otpValidateResponse(status As Integer, response As String)

        Try
            If status = 0 Then
                Dim loginResponse As ForgotPassword_Res = JsonConvert.DeserializeObject(Of ForgotPassword_Res)(response)
                messageShow = loginResponse.Message

                If loginResponse.Status = 0 Then
                    reDrawUI()
                Else
                    reDrawErrorUI()
                End If

            Else
                messageShow = "Error Validating OTP"
                reDrawErrorUI()
            End If
        Catch ex As Exception
            messageShow = "Error Validating OTP"
            reDrawErrorUI()
        End Try
    End Sub

    Public Delegate Sub creDrawUI()
    ''' <summary>
    ''' When it is called off the UI thread, as a response handler may be, it re-invokes itself on
    ''' the form's thread and returns. The state change below therefore always runs on the UI
    ''' thread.
    ''' </summary>
    Public Sub reDrawUI()
        If Me.InvokeRequired Then
            Dim d As New creDrawUI(AddressOf Me.reDrawUI)
            Me.Invoke(d, New Object() {})
        Else
            ' Advances one stage per call: 0 to 1 shows the OTP row, 1 to 2 swaps the panels, and
            ' at 2 it closes the form after success.
            If progressStatus = 0 Then
                'Control Screen UI with progressStatus
                progressStatus = 1
                lblMessage.Text = messageShow
                Me.Size = New Size(382, 175)
                btnSubmit.Location = New Point(109, 86)
                lblOTP.Visible = True
                txtOTP.Visible = True
                btnSubmit.Text = "Validate OTP"
                btnResentOTP.Visible = True
                txtEmailID.Enabled = False
                btnSubmit.Enabled = True

                txtOTP.Focus()

            ElseIf progressStatus = 1 Then

                pnlGenerateOTP.Visible = False
                pnlPassChange.Visible = True
                'Control Screen UI with progressStatus
                progressStatus = 2
                lblMessage.Text = ""
                txtNewPassword.Focus()

            ElseIf progressStatus = 2 Then

                MessageBox.Show("Password Successfully Changed")
                Me.Close()

            End If
        End If
    End Sub


    Public Delegate Sub creDrawErrorUI()
    ''' <summary>
    ''' Restores controls for a retry at the current stage instead of advancing. Stage 0 clears the
    ''' email and returns to the compact layout, and stage 1 clears only the OTP. Stage 2 shows a
    ''' fixed failure box and closes the form, while stage 4 clears both password boxes and sets the
    ''' stage back to 2.
    ''' </summary>
    Public Sub reDrawErrorUI()
        If Me.InvokeRequired Then
            Dim d As New creDrawErrorUI(AddressOf Me.reDrawErrorUI)
            Me.Invoke(d, New Object() {})
        Else
            If progressStatus = 0 Then
                'Control Screen UI with progressStatus
                lblMessage.Text = messageShow
                txtEmailID.Enabled = True
                btnSubmit.Enabled = True
                txtEmailID.Text = ""
                btnSubmit.Text = "Send OTP"
                txtOTP.Visible = False
                lblOTP.Visible = False
                btnResentOTP.Visible = False
                btnSubmit.Location = New Point(106, 50)
                Me.Size = New Size(382, 136)
                txtEmailID.Focus()

            ElseIf progressStatus = 1 Then

                txtOTP.Enabled = True
                btnSubmit.Enabled = True
                txtOTP.Text = ""
                lblMessage.Text = messageShow
                txtOTP.Focus()

            ElseIf progressStatus = 2 Then
                ' Reached at stage 2 from the catch blocks of btnSubmitPass_Click and
                ' otpChangePassResponse, because the server and transport failure paths set stage
                ' 4 before calling here.
                MessageBox.Show("Password change failed , please try again later.")
                Me.Close()
            ElseIf progressStatus = 4 Then
                'Control Screen UI with progressStatus
                lblMessage.Text = messageShow
                txtNewPassword.Enabled = True
                txtConfirmPassword.Enabled = True
                txtNewPassword.Text = ""
                txtConfirmPassword.Text = ""
                btnSubmitPass.Enabled = True
                progressStatus = 2
                txtNewPassword.Focus()


            End If
        End If

    End Sub


    ''' <summary>
    ''' Setting stage 2 makes verifyDetails check the password boxes and makes any later redraw use
    ''' the password-stage branches.
    ''' </summary>
    Private Sub btnSubmitPass_Click(sender As Object, e As EventArgs) Handles btnSubmitPass.Click

        Try
            lblMessage.Text = ""
            progressStatus = 2

            ' Calling Verify Details Function and Verifying all fields
            If verifyDetails() = True Then
                'Password Encryption
                Dim utf8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
                ' The email and the new password are each UTF-8 encoded and passed through
                ' Module1.Encrypt. The results are Base64-encoded below so the binary output fits
                ' in a JSON string.
                Dim cmnID As String = txtEmailID.Text.Trim
                Dim cmnPassword As String = txtNewPassword.Text.Trim

                Dim emailIDByte() As Byte
                Dim passwordINByte() As Byte

                'LoginID
                Module1.Encrypt(utf8.GetBytes(cmnID), emailIDByte)

                'Password Encrypt
                Module1.Encrypt(utf8.GetBytes(cmnPassword), passwordINByte)

                txtNewPassword.Enabled = False
                txtConfirmPassword.Enabled = False
                btnSubmitPass.Enabled = False


                Dim requestData As New Forgot_ChangePasswordRequest
                requestData.EmailID = Convert.ToBase64String(emailIDByte)
                requestData.NewPassword = Convert.ToBase64String(passwordINByte)
                ' The OTP validated at stage 1 is still in txtOTP and is sent again with the
                ' change request.
                requestData.OTP = txtOTP.Text.Trim
                requestData.PublicIP = "203.0.113.123"
                requestData.MachineID = 0
                Dim jsn As String = JsonConvert.SerializeObject(requestData)

                Dim client = New WebAPIIntraction()

                AddHandler client.APIResponse, AddressOf otpChangePassResponse

                client.SendAPIRequest("ForgotPassword_ChangePassword", jsn)

            End If

        Catch ex As Exception
            reDrawErrorUI()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other two handlers, failure here sets stage 4 so that reDrawErrorUI keeps the
    ''' password panel open. Success leaves the stage at 2, so reDrawUI shows the success box and
    ''' closes the form.
    ''' </summary>
    Private Sub otpChangePassResponse(status As Integer, response As String)

        Try
            If status = 0 Then
                Dim loginResponse As ForgotPassword_Res = JsonConvert.DeserializeObject(Of ForgotPassword_Res)(response)

                If loginResponse.Status = 0 Then
                    reDrawUI()
                Else
                    messageShow = loginResponse.Message
                    progressStatus = 4
                    reDrawErrorUI()
                End If

            Else
                messageShow = "Error Changing Password"
                progressStatus = 4
                reDrawErrorUI()
            End If
        Catch ex As Exception
            reDrawErrorUI()
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the new-password box moves focus to the confirm box. Enter in the confirm box
    ''' submits through btnSubmitPass, so keyboard use goes through the same validation as a click.
    ''' </summary>
    Private Sub txtNewPassword_KeyUp(sender As Object, e As KeyEventArgs) Handles txtNewPassword.KeyUp, txtConfirmPassword.KeyUp

        If CType(sender, TextBox).Name = txtNewPassword.Name Then


            If (e.KeyCode = Keys.Enter) Then
                txtConfirmPassword.Focus()
            End If

        ElseIf CType(sender, TextBox).Name = txtConfirmPassword.Name Then

            If (e.KeyCode = Keys.Enter) Then
                btnSubmitPass.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both boxes trigger btnSubmit, and its stage check decides whether Enter sends the code
    ''' request or the validation.
    ''' </summary>
    Private Sub txtEmailID_KeyUp(sender As Object, e As KeyEventArgs) Handles txtEmailID.KeyUp, txtOTP.KeyUp

        If CType(sender, TextBox).Name = txtEmailID.Name Then


            If (e.KeyCode = Keys.Enter) Then
                btnSubmit.PerformClick()
            End If

        ElseIf CType(sender, TextBox).Name = txtOTP.Name Then

            If (e.KeyCode = Keys.Enter) Then
                btnSubmit.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets to stage 0 so the reply takes the same path as the first request. Example: at stage
    ''' 1, a successful resend runs the stage-0 branch of reDrawUI, which lays out the OTP row again
    ''' and returns to stage 1. A failed resend runs the stage-0 error branch, which clears the
    ''' email and hides the OTP row.
    ''' </summary>
    Private Sub btnResentOTP_Click(sender As Object, e As EventArgs) Handles btnResentOTP.Click

        btnSubmit.Enabled = False
        txtEmailID.Enabled = False
        progressStatus = 0 '0 ----> Email Address , OTP Request
        Dim requestData As New GuestLoginInfoNewByEmail
        requestData.EmailAddress = txtEmailID.Text.Trim
        Dim jsn As String = JsonConvert.SerializeObject(requestData)

        Dim client = New WebAPIIntraction()
        AddHandler client.APIResponse, AddressOf otpGenerateResponse
        client.SendAPIRequest("ForgotPassword_OTPGeneration", jsn)

    End Sub

End Class

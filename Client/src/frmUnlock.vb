''' <summary>
''' Password prompt with two modes set through WindowType. In LockPassword mode (the default, value
''' 0) a correct password unlocks the application and Exit ends it. In PasswordOnly mode it confirms
''' the password and reports Yes or No to the caller through DialogResult. A match is checked
''' case-insensitively against PassWord. An unlock clears both lock flags, records the time as the
''' last key press, reapplies the client's manager mapping and restarts both frmMDI timers.
''' </summary>
Public Class frmUnlock

    Enum WinType
        PasswordOnly = 1
        LockPassword = 0
    End Enum
    Private bCloseMe As Boolean = False
    Private m_WinType As WinType

    Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        Try
            ' Upper-casing both sides makes "abc" match "ABC".
            If PassWord.ToUpper = quavotraPassword.Text.ToUpper Then
                bCloseMe = True
                g_LastKPressTime = GetDate()
                g_IsLock = False
                ' The flag is copied into the Mutual_Fund module so both modules see the unlocked
                ' state.
                Mutual_Fund.Module1.g_IsLock = g_IsLock
                frmMDI.ChangeManagerMapping(g_ClientCode)
                frmMDI.Timer1.Enabled = True
                frmMDI.Timer2.Enabled = True
                ' In LockPassword mode DialogResult stays unset; only PasswordOnly callers read
                ' Yes.
                If m_WinType = WinType.PasswordOnly Then
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                End If
                Me.Close()
            Else
                MsgBox("This is not a valid Password. Please Try again", MsgBoxStyle.Exclamation, "Message")
                ' Selecting the whole entry lets the user retype without deleting first.
                quavotraPassword.SelectionStart = 0
                quavotraPassword.SelectionLength = quavotraPassword.Text.Length
                quavotraPassword.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            If m_WinType = WinType.LockPassword Then
                If MsgBox("Are you sure you want to Exit?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                    ' After cleanup the End statement stops the process at once.
                    ApplicationClose(True)
                    g_OrderRequestCode = ""
                    End
                End If
            ElseIf m_WinType = WinType.PasswordOnly Then
                ' No tells the PasswordOnly caller that the prompt was cancelled.
                Me.DialogResult = Windows.Forms.DialogResult.No
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmUnlock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = False
    End Sub

    Private Sub quavotraPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPassword.TextChanged
        Try
            ' Blank or whitespace-only input keeps Unlock disabled.
            If Trim(quavotraPassword.Text) = "" Then
                btnUnlock.Enabled = False
            Else
                btnUnlock.Enabled = True
            End If
        Catch
        End Try
    End Sub

    Public Property WindowType() As WinType
        Get
            Return m_WinType
        End Get
        Set(ByVal value As WinType)
            m_WinType = value
            ' Controls move up 20 pixels to fill the hidden label's space, and each PasswordOnly
            ' assignment moves them again, so set it once.
            If m_WinType = WinType.PasswordOnly Then
                lblMessage.Visible = False
                Me.Text = "Passwrod"
                lblPassword.Top = lblPassword.Top - 20
                quavotraPassword.Top = quavotraPassword.Top - 20
                btnUnlock.Top = btnUnlock.Top - 20
                btnExit.Top = btnExit.Top - 20
                btnUnlock.Text = "OK"
                btnExit.Text = "Cancel"
            End If
        End Set
    End Property
End Class

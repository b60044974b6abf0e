''' <summary>
''' Asks the manager's terminal password again before Wire shows a client's contact or brokerage
''' details. ShowDialog gives OK for the right password, Cancel for a wrong one, Retry when the
''' manager backs out and No when no password was handed over (UserPass), so nothing can be checked.
''' </summary>
Public Class DiaSingle
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPass As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(12, 32), .Width = 220}
    Friend WithEvents btnOK As New Button With {.Text = "&OK", .Location = New Point(76, 62)}
    Friend WithEvents btnCancel As New Button With {.Text = "&Cancel", .Location = New Point(157, 62)}

    Public Sub New()
        Text = "Password"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(244, 97)
        Controls.AddRange(New Control() {New Label With {.Text = "Enter your TT login password", .Location = New Point(12, 10), .AutoSize = True}, txtPass, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If gPass = "" Then
            DialogResult = Windows.Forms.DialogResult.No
        ElseIf txtPass.Text = gPass Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Retry
    End Sub
End Class

''' <summary>
''' Asks the manager's terminal password again before Wire shows a client's contact or brokerage
''' details. ShowDialog gives OK for the right password (in any case: the hosts' login boxes, like
''' their unlock windows, take it in capitals), Cancel for a wrong one, Retry when the
''' manager backs out and No when no password was handed over (UserPass), so nothing can be checked.
''' </summary>
Public Class DiaSingle

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If gPass = "" Then
            DialogResult = Windows.Forms.DialogResult.No
        ElseIf txtPass.Text.ToUpper = gPass.ToUpper Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Retry
    End Sub
End Class

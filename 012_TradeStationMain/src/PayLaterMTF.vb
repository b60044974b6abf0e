''' <summary>
''' Shown instead of placing a Pay Later (MTF) order for a client whose account is not enabled for
''' the margin trading facility.
''' </summary>
Public Class PayLaterMTF
    Inherits System.Windows.Forms.Form

    Private ReadOnly lblMessage As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10), .Text = "Pay Later (MTF) is not activated for your account." & vbCrLf & vbCrLf & "Activate the margin trading facility to buy with Pay Later; until then, place the order as Delivery or Intraday."}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Name = "PayLaterMTF"
        Me.Text = "Pay Later (MTF)"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(420, 200)
        Controls.Add(lblMessage)
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub
End Class

''' <summary>
''' The risk disclosure on derivatives shown at login to clients allowed NSE F&amp;O: the document
''' the Risk Disclosure menu also opens, acknowledged with OK.
''' </summary>
Public Class RiskDisclosure
    Inherits System.Windows.Forms.Form

    Public Const DocumentURL As String = "https://storage.googleapis.com/broker-prod-storage/09-03-2022/risk_policy_Version%201.0.0.1.pdf"
    Private WithEvents lnkDocument As New LinkLabel With {.Dock = DockStyle.Fill, .Padding = New Padding(10), .Text = "Trading in derivatives carries a high degree of risk. Please read the Risk Disclosure Document before you trade in futures and options." & vbCrLf & vbCrLf & "Open the Risk Disclosure Document"}
    Private WithEvents btnOK As New Button With {.Text = "I have read and understood", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.Name = "RiskDisclosure"
        Me.Text = "Risk Disclosure"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(460, 220)
        lnkDocument.LinkArea = New LinkArea(lnkDocument.Text.Length - 32, 32)
        Controls.Add(lnkDocument)
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub

    Private Sub lnkDocument_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDocument.LinkClicked
        Try
            Process.Start(DocumentURL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

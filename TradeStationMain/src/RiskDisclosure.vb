''' <summary>
''' The risk disclosure on derivatives shown at login to clients allowed NSE F&amp;O: the document
''' the Risk Disclosure menu also opens, acknowledged with OK.
''' </summary>
Public Class RiskDisclosure

    Public Const DocumentURL As String = "https://storage.googleapis.com/broker-prod-storage/09-03-2022/risk_policy_Version%201.0.0.1.pdf"

    Private Sub lnkDocument_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDocument.LinkClicked
        Try
            Process.Start(DocumentURL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

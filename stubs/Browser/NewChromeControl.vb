' Stands in for NewChromeControl, the terminal's embedded Chromium (CefSharp) browser control: a
' plain control that shows the page's address and the page's text (tags dropped) instead of
' rendering it. Navigate fetches pURL (sending pClientcode as a cookie when set);
' NavigateWithHtml shows Html.
Public Class NewChromeControl
    Inherits System.Windows.Forms.UserControl

    Public pURL As String = ""
    Public Html As String = ""
    Public pClientcode As String = ""

    Private ReadOnly txtAddress As New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Top, .ReadOnly = True}
    Private ReadOnly txtPage As New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .ReadOnly = True, .Multiline = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both}

    Public Sub New()
        Controls.Add(txtPage)
        Controls.Add(txtAddress)
    End Sub

    Public Sub Navigate()
        txtAddress.Text = pURL
        txtPage.Text = ""
        Dim sUrl As String = pURL, sClient As String = pClientcode
        System.Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Dim sText As String
                Try
                    Using wc As New System.Net.WebClient()
                        If sClient <> "" Then wc.Headers.Add(System.Net.HttpRequestHeader.Cookie, "ClientCode=" & sClient)
                        sText = ToText(wc.DownloadString(sUrl))
                    End Using
                Catch ex As Exception
                    sText = ex.Message
                End Try
                ShowText(sText)
            End Sub)
    End Sub

    Public Sub NavigateWithHtml()
        txtAddress.Text = pURL
        txtPage.Text = ToText(Html)
    End Sub

    Private Sub ShowText(ByVal sText As String)
        If IsDisposed Then Return
        If InvokeRequired Then
            If IsHandleCreated Then BeginInvoke(New Action(Of String)(AddressOf ShowText), sText)
            Return
        End If
        txtPage.Text = sText
    End Sub

    Private Shared Function ToText(ByVal sHtml As String) As String
        If sHtml Is Nothing Then Return ""
        Dim s As String = System.Text.RegularExpressions.Regex.Replace(sHtml, "<(script|style)[^>]*>.*?</\1>", "", System.Text.RegularExpressions.RegexOptions.Singleline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = System.Text.RegularExpressions.Regex.Replace(s, "<br\s*/?>|</p>|</div>|</tr>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", "")
        Return System.Net.WebUtility.HtmlDecode(s).Trim()
    End Function

End Class

''' <summary>
''' Hosts a WebBrowser that shows either a server page whose address is built from a client code, or
''' HTML text handed over by callers for pledge, eDIS or a price heat map. The class is COM-visible
''' and becomes the page's ObjectForScripting in Load, so script in the page can call its public
''' methods, notably ReturnWebStatus, which records whether a campaign was attended. Callers set
''' DisplayURL, PageVal, IsForClass and the campaign flags before btnShow_Click builds the address.
''' The thr* methods queue work on the thread pool, and the Open* methods marshal back to the UI
''' thread before touching controls. Closing reports ShowingCont to the MDI parent and may end the
''' application when a required campaign was not attended, while the Navigated handler watches URLs
''' for authorization and fund-transfer outcomes.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class frmwebBrowser
    ''' <summary>
    ''' Name of the menu entry that opened the form; Load compares it to decide on browser
    ''' shortcuts, and FormClosing hands it back to frmMDI.EnableParantM.
    ''' </summary>
    Public ShowingCont As String
    Dim m_DisplayURL As String
    Public Property IsOnDefaultLocation() As Boolean
        Get
            Return m_DefaultLocation
        End Get
        Set(ByVal value As Boolean)
            m_DefaultLocation = value
        End Set
    End Property
    ''' <summary>
    ''' True by default, so every activation moves the form to the top-left corner unless the caller
    ''' clears it first.
    ''' </summary>
    Dim m_DefaultLocation As Boolean = True

    Public Property OpenForCampaign() As Boolean
        Get
            Return m_OpenForCampaign
        End Get
        Set(ByVal value As Boolean)
            m_OpenForCampaign = value
        End Set
    End Property
    Dim m_OpenForCampaign As Boolean = False

    Public Property CampainIsCompl() As Boolean
        Get
            Return m_CampainIsCompl
        End Get
        Set(ByVal value As Boolean)
            m_CampainIsCompl = value
        End Set
    End Property
    Dim m_CampainIsCompl As Boolean = False

    Public Property DisplayURL() As String
        Get
            Return m_DisplayURL
        End Get
        Set(ByVal value As String)
            m_DisplayURL = value
        End Set
    End Property
    ''' <summary>
    ''' Set only by ReturnWebStatus when page script reports attendance; no property exposes it, so
    ''' FormClosing sees it only after that callback.
    ''' </summary>
    Dim m_CampaignIsAtt As Boolean = False

    Public Property IsForClass() As Boolean
        Get
            Return m_IsForClass
        End Get
        Set(ByVal value As Boolean)
            m_IsForClass = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses which of the two query-string formats btnShow_Click builds.
    ''' </summary>
    Dim m_IsForClass As Boolean = False


    Public Property PageVal() As String
        Get
            Return m_PageVal
        End Get
        Set(ByVal value As String)
            m_PageVal = value
        End Set
    End Property
    ''' <summary>
    ''' Appended as the Page parameter, and only on the IsForClass route.
    ''' </summary>
    Dim m_PageVal As String = ""


    Private Sub frmwebBrowser_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            ' In a single-line If both statements after Then are conditional, so clearing the flag
            ' leaves the position untouched; Activated fires on each refocus, so the form snaps
            ' back each time.
            If m_DefaultLocation Then Me.Top = 0 : Me.Left = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmwebBrowser_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs before the campaign check, so the parent is notified even when the application
            ' is about to exit.
            frmMDI.EnableParantM(ShowingCont)
            ' The application exits only when all three hold: opened for a campaign, the page
            ' never reported attendance, and the caller marked the campaign as completed.
            If m_OpenForCampaign = True And m_CampaignIsAtt = False And m_CampainIsCompl = True Then
                g_IsCampaignClose = True
                MessageBox.Show("You  have not attanded the campaign and hence closing application, Kindly re-login and attand the campaign.", "Trade Station")
                Application.Exit()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmwebBrowser_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmwebBrowser_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Only these two menu entries keep the browser's keyboard shortcuts; every other page
            ' gets them disabled.
            If ShowingCont = "MnuSpanMarginEquity" Or ShowingCont = "MnuSpanMarginCommodity" Then
                Me.WebDisplay.WebBrowserShortcutsEnabled = True
            Else : Me.WebDisplay.WebBrowserShortcutsEnabled = False
            End If
            ' Lets page script call this form's public methods, which works only because the class
            ' carries ComVisible(True).
            Me.WebDisplay.ObjectForScripting = Me
            Me.WebDisplay.IsWebBrowserContextMenuEnabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnShow_Click(sender As Object, e As System.EventArgs) Handles btnShow.Click
        Try
            ' The trimmed code must pass CheckTLClientCode first; on failure the method stops
            ' before anything else runs.
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then MsgBox("ClientCode is Not Match") : Exit Sub
            Me.quavotraClientCode.Text = Me.quavotraClientCode.Text.Trim()
            ' Dealers must enter a code found in CTCLClientList (compared upper-cased) and then
            ' get the manager mapping changed; super users adding a code not in the list (compared
            ' as typed) store it in g_ClientCode and register it; other roles skip both.
            If GlobalParam.UserRole = UserRole.Dealer Then
                If CTCLClientList.IndexOf(Me.quavotraClientCode.Text.Trim().ToUpper()) < 0 Then
                    MsgBox("This is not a valid client code. Please check it", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                End If
                frmMDI.ChangeManagerMapping(Me.quavotraClientCode.Text.ToUpper())
            Else
                If GlobalParam.UserRole = UserRole.SupperUser Then
                    If (CTCLClientList.IndexOf(quavotraClientCode.Text.Trim()) < 0) Then
                        g_ClientCode = Me.quavotraClientCode.Text.Trim()
                        AddClientInSupper(g_ClientCode)
                    End If
                End If
            End If
            Dim strcnt As String
            ' DisplayURL must already end with a query separator because "cnt=" is appended
            ' directly; for example "p.aspx?" becomes "p.aspx?cnt=<encoded code>&Page=<PageVal>".
            If m_IsForClass = True Then
                strcnt = MainMDI.AddClientIdtoURLV2(Me.quavotraClientCode.Text.ToUpper())
                WebDisplay.Navigate(m_DisplayURL & "cnt=" & strcnt & "&Page=" & m_PageVal)
            Else
                strcnt = MainMDI.AddClientIdtoURL(Me.quavotraClientCode.Text.ToUpper())
                ' The non-class route also encodes g_OrderRequestCode as LMgn and sends APP=0 and
                ' the client type as Lnt.
                Dim straray As String = MainMDI.AddClientIdtoURL(g_OrderRequestCode)
                WebDisplay.Navigate(m_DisplayURL & "cnt=" & strcnt & "&APP=0&Lnt=" & GlobalParam.iClientType & "&LMgn=" & straray)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub WebDisplay_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebDisplay.DocumentCompleted
    End Sub

    Private Sub WebDisplay_DocumentTitleChanged(sender As Object, e As System.EventArgs) Handles WebDisplay.DocumentTitleChanged
        Try
            ' A page asks to be closed by setting its title to "CLOSE"; surrounding spaces and
            ' letter case are ignored.
            If Me.WebDisplay.DocumentTitle.Trim().ToUpper() = "CLOSE" Then Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Called from page script. bCheck True marks the campaign attended and closes, so FormClosing
    ''' then skips the exit; bCheck False with message "Y" in any case ends the application; every
    ''' other path, including after the close, clears g_IsCampaignClose.
    ''' </summary>
    Public Sub ReturnWebStatus(ByVal [message] As String, ByVal bCheck As Boolean)
        Try
            If bCheck = True Then
                m_CampaignIsAtt = True
                Me.Close()
            Else
                If message.ToUpper = "Y" And bCheck = False Then
                    g_IsCampaignClose = True
                    MessageBox.Show("You have not attanded the campaign and hence closing application, Kindly re-login and attand the campaign.", "Trade Station")
                    Application.Exit()
                    Exit Sub
                End If
            End If
            g_IsCampaignClose = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            g_IsCampaignClose = False
        End Try

    End Sub

    ''' <summary>
    ''' One-string signature shared by all three Open* methods so each can hand itself back to
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub cdOpenPostForm(ByVal ResData As String)
    Public Sub thrOpenPostForm(ByVal PostData As String, ByVal MWName As String)
        Try
            ' WaitCallback carries a single object, so the HTML and the watch name are joined with
            ' "|" and split apart again in OpenPostForm.
            System.Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf OpenPostForm), PostData & "|" & MWName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Public Sub thrOpenPostFormeDIS(ByVal PostData As String)
        Try
            System.Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf OpenPostFormeDIS), PostData)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Public Sub thrOpenPostFormPledge(ByVal PostData As String)
        Try
            System.Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf OpenPostFormPledge), PostData)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Public Sub OpenPostFormPledge(ByVal Details As String)
        Try
            ' Invoke blocks the pool thread until the UI thread has rerun this same method with
            ' the same text, so controls are only touched on their own thread.
            If Me.InvokeRequired Then
                Dim cd As New cdOpenPostForm(AddressOf OpenPostFormPledge)
                Me.Invoke(cd, New Object() {Details})
            Else
                Me.AutoScroll = True
                Me.Text = "Pledge::"
                quavotraClientCode.Visible = False
                lblClientCode.Visible = False
                btnShow.Visible = False
                ' Fixed 1270 by 750 browser with AutoScroll on the form, so a smaller window
                ' scrolls instead of shrinking the page.
                Me.WebDisplay.Size = New System.Drawing.Size(1270, 750)
                Me.WebDisplay.ScriptErrorsSuppressed = True
                ' Loads the HTML string directly instead of navigating to an address.
                Me.WebDisplay.DocumentText = Details
                Me.WebDisplay.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Public Sub OpenPostFormeDIS(ByVal Details As String)
        Try
            If Me.InvokeRequired Then
                Dim cd As New cdOpenPostForm(AddressOf OpenPostFormeDIS)
                Me.Invoke(cd, New Object() {Details})
            Else
                Me.AutoScroll = True
                Me.Text = "eDIS::"
                quavotraClientCode.Visible = False
                lblClientCode.Visible = False
                btnShow.Visible = False
                Me.WebDisplay.Size = New System.Drawing.Size(1270, 750)
                Me.WebDisplay.ScriptErrorsSuppressed = True
                Me.WebDisplay.DocumentText = Details
                Me.WebDisplay.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Public Sub OpenPostForm(ByVal ResData As String)
        Try
            If Me.InvokeRequired Then
                Dim cd As New cdOpenPostForm(AddressOf OpenPostForm)
                Me.Invoke(cd, New Object() {ResData})
            Else
                ' For "<html>…</html>|NIFTY" the first piece becomes the document and the second
                ' the title suffix, giving "Price Heat Map For::NIFTY".
                Dim vals As String() = ResData.Split("|"c)
                Dim Details As String = vals(0).Trim()
                Dim MWName As String = vals(1).Trim()


                Me.AutoScroll = True
                Me.Text = "Price Heat Map For::" & MWName
                quavotraClientCode.Visible = False
                lblClientCode.Visible = False
                btnShow.Visible = False
                Me.WebDisplay.Size = New System.Drawing.Size(1270, 750)
                Me.WebDisplay.ScriptErrorsSuppressed = True
                Me.WebDisplay.DocumentText = Details
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub WebDisplay_Navigated(sender As Object, e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebDisplay.Navigated
        Try
            ' Each finished navigation is tested against all four patterns independently; the
            ' depository responses are matched by fixed URL fragments.
            If e.Url.ToString.Contains("FailureCDSLResponse") Then
                MsgBox("Your transaction failed due to unsucessfully authorization")
                Me.Close()
            ElseIf e.Url.ToString.Contains("SuccessCDSLResponse") Then
                MsgBox("Authorization received sucessfully")
                ' On success the non-POA holdings are refreshed for g_ClientCode before the
                ' prefilled order window opens from PreOrderBucket, then this form closes.
                Call GetNonPoaDPHolding(g_ClientCode)
                MainMDI.OpenPrefilledOrderWindow(WebSerMethod.PreOrderBucket)
                Me.Close()
            End If
            If e.Url.ToString.Contains(WebSerMethod.FundTransferURLCompareFail) Then
                ' A failure needs both the configured failure URL fragment and "&Success=R";
                ' either alone does nothing.
                If e.Url.ToString.Contains("&Success=R") Then
                    frmMDI.ConfirmationsMess("Fund transfer failed. Please try again.", False)
                    MessageBox.Show("Fund transfer failed. Please try again.", "TradeStation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                End If
            End If

            If e.Url.ToString.Contains(WebSerMethod.FundTransferURLCompareSuccess) Then
                If e.Url.ToString.Contains("&Success=A") Then
                    ' The requested amount is shown with two decimals and group separators, e.g.
                    ' 1500 becomes "1,500.00" under an English culture, both in the MDI
                    ' confirmation area and in a message box.
                    frmMDI.ConfirmationsMess("Rs. " + WebSerMethod.AddReqAmount.ToString("N2") + " added successfully. " + "Please place your order now.", False)
                    MessageBox.Show("Rs. " + WebSerMethod.AddReqAmount.ToString("N2") + " added successfully. " + "Please place your order now.", "TradeStation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MainMDI.OpenPrefilledOrderWindow(WebSerMethod.PreOrderBucket)
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class

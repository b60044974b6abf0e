''' <summary>
''' Hosts a browser control, created in the constructor and added to the form, that shows a page
''' either from an HTML string or from a URL. Callers should set pURL, Html, IsForClass, PageVal and
''' ParentMenu before the form loads, because Load copies pURL and Html into the control. Client
''' users get a navigation on load with the client-code controls hidden. Other roles see the code
''' box and must press Show, which validates the code, appends query parameters to the URL and then
''' navigates. Closing the form re-enables the menu entry named by ParentMenu.
''' </summary>
Public Class FrmBrowser

    Public oChrome As NewChromeControl
    Dim p_Url As String
    Dim m_IsForClass As Boolean = False
    Dim m_PageVal As String = ""
    Public Property IsForClass As Boolean
        Get
            Return m_IsForClass
        End Get
        Set(value As Boolean)
            m_IsForClass = value
        End Set
    End Property
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        oChrome = New NewChromeControl
        Controls.Add(oChrome)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property PageVal As String
        Get
            Return m_PageVal
        End Get
        Set(value As String)
            m_PageVal = value
        End Set
    End Property
    Public Property pURL As String
        Get
            Return p_Url
        End Get
        Set(value As String)
            p_Url = value
        End Set
    End Property
    Private _html As String
    Public Property Html As String
        Get
            Return _html
        End Get
        Set(value As String)
            _html = value
        End Set
    End Property

    Private _ParentMenu As String
    Public Property ParentMenu As String
        Get
            Return _ParentMenu
        End Get
        Set(value As String)
            _ParentMenu = value
        End Set
    End Property

    Private Sub FrmBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Only the Client branch navigates here; the other roles wait for btnShow.
            If GlobalParam.UserRole = UserRole.Client Then
                lblClientCode.Visible = False
                atbclientcode.Visible = False
                btnShow.Visible = False

                oChrome.Dock = DockStyle.Fill

                oChrome.pURL = p_Url
                oChrome.Html = _html
                NavigateBrowser()
            Else
                lblClientCode.Visible = True
                atbclientcode.Visible = True
                btnShow.Visible = True
                oChrome.TabIndex = 7
                oChrome.pURL = p_Url
                oChrome.Html = _html
            End If

            ' Docking is repeated after the branch so that the non-client layout also fills the
            ' form.
            oChrome.Dock = DockStyle.Fill

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub FrmBrowser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Any failure is swallowed so that closing the form is not blocked.
            frmMDI.EnableParantM(_ParentMenu)
        Catch
        End Try
    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Try
            Dim retstr As String
            Dim strEDISMerge As String

            If CheckTLClientCode(Trim(atbclientcode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            ' Dealers must enter a code that is in CTCLClientList, compared upper-cased. Super
            ' users may enter a code that is not in the list; it is then stored in g_ClientCode
            ' and passed to AddClientInSupper, and that lookup is not upper-cased.
            If GlobalParam.UserRole = UserRole.Dealer Then
                If CTCLClientList.IndexOf(atbclientcode.Text.Trim().ToUpper()) < 0 Then
                    MsgBox("This is not a valid client code. Please check it", MsgBoxStyle.Information, "Trade Station")
                    Exit Sub
                Else
                    frmMDI.ChangeManagerMapping(atbclientcode.Text.ToUpper())
                End If
            ElseIf GlobalParam.UserRole = UserRole.SupperUser Then
                If CTCLClientList.IndexOf(atbclientcode.Text.Trim()) < 0 Then
                    g_ClientCode = atbclientcode.Text.Trim()
                    AddClientInSupper(g_ClientCode)
                End If
            End If
            Dim psWithCntNew As String = Nothing

            ' Parameters are appended only when pURL contains none of the three listed hosts.
            ' p_Url is joined to "cnt=" as it stands, so it should already end in "?" or "&". For
            ' example, "x?" with retstr "R" and PageVal "P" gives "x?cnt=R&Page=P".
            If (pURL IsNot Nothing AndAlso (m_IsForClass = True And pURL.Contains("/login.evrera.com") = False And pURL.Contains("/tradestation.evrera.com") = False And pURL.Contains("/storage.googleapis.com") = False)) Then
                retstr = MainMDI.AddClientIdtoURLV2(atbclientcode.Text.ToUpper())
                psWithCntNew = p_Url & "cnt=" & retstr & "&Page=" & m_PageVal
            ElseIf pURL IsNot Nothing AndAlso (m_IsForClass = False And pURL.Contains("/login.evrera.com") = False And pURL.Contains("/tradestation.evrera.com") = False And pURL.Contains("/storage.googleapis.com") = False) Then
                retstr = MainMDI.AddClientIdtoURL(atbclientcode.Text.ToUpper())
                strEDISMerge = MainMDI.AddClientIdtoURL(g_OrderRequestCode)
                psWithCntNew = p_Url & "cnt=" & retstr & "&APP=0&Lnt=" & GlobalParam.iClientType & "&LMgn=" & strEDISMerge
            End If

            ' If no branch built a URL, because pURL is null or names a listed host, the stored
            ' URL is used unchanged. Each click rebuilds from p_Url, so parameters do not pile up.
            oChrome.pURL = IIf(psWithCntNew Is Nothing, p_Url, psWithCntNew)

            If GlobalParam.UserRole <> UserRole.Client Then
                oChrome.pClientcode = atbclientcode.Text.ToUpper()
            End If

            NavigateBrowser()


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub NavigateBrowser()
        ' A non-blank Html string takes precedence over the URL, and whitespace-only Html counts
        ' as empty.
        If (_html IsNot Nothing AndAlso _html.Trim() <> "") Then
            oChrome.NavigateWithHtml()
        Else
            oChrome.Navigate()
        End If
    End Sub

End Class

' Opens the main form's Help, Account, Reports, DP, IPO, link, policy, settings, surveillance and
' training menu windows, mostly as web pages hosted as MDI children. Most link handlers pass a
' fixed URL to OpenWebLinks or OpenWebLinksV2 and then disable the clicked menu item. Both
' routines choose the browser form by OS: a 32-bit system whose OS name contains "7" gets the
' frmwebBrowser held in the form-level ObjWeb field; any other system gets a new FrmBrowser on
' each call. When asked, the client code is appended to the URL in encoded form, built by
' AddClientIdtoURL or AddClientIdtoURLV2 from the value GetDate returns.
Imports System.Net.Mail
Imports System.Collections.Generic
Imports System.Threading.Timer
Imports System.Web
Imports System.Web.UI.WebControls
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Imports RemoteServer
Imports System.Text.Encoding
Imports Newtonsoft.Json

Imports System.Net.WebRequestMethods
Imports System

Imports System.Configuration
Imports System.Management
Imports System.Data.SqlClient

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Help MenuItem"
#Region "Application Diagnosis Tool"
    ''' <summary>
    ''' Opens the diagnosis window, keeping one frmAppAnalyser in objAppDiagnosisT and reusing it on
    ''' later clicks. The group box caption depends on the login's connection type: VSAT logins see
    ''' "Multicast Data" and all other types see "Broadcast Data".
    ''' </summary>
    Private Sub MnuAppDiagnosisTool_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles mnuApplicationDiagonosisTool.Click
        Try
            ' A new analyser is created only when the field is Nothing; otherwise the same
            ' instance is shown again and re-parented to this form.
            If (objAppDiagnosisT Is Nothing) Then
                objAppDiagnosisT = New frmAppAnalyser()
            End If
            objAppDiagnosisT.MdiParent = Me
            objAppDiagnosisT.WindowState = FormWindowState.Normal
            objAppDiagnosisT.StartPosition = FormStartPosition.CenterParent 'Added on 24.07.07 for form to be opened from center
            objAppDiagnosisT.Show()

            ' The caption is set after Show, so the window is already visible when the group box
            ' text changes.
            If GlobalParam.stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT Then
                objAppDiagnosisT.grbBroadCastServer.Text = "Broadcast Data"
            Else
                objAppDiagnosisT.grbBroadCastServer.Text = "Multicast Data"
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the broadcast status picture from ImageList1: Green selects image 0 and Red selects
    ''' image 1. Any other colour leaves the current image unchanged. Equals compares Color values,
    ''' so only the named Green and Red colours match, not other colours with the same RGB.
    ''' </summary>
    Public Sub DrawBroadServerStatus(ByVal p_Color As Color)
        Try
            If p_Color.Equals(Color.Green) Then
                PictureBox1.BackgroundImage = ImageList1.Images(0)
            ElseIf p_Color.Equals(Color.Red) Then
                PictureBox1.BackgroundImage = ImageList1.Images(1)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#End Region

#Region " Account MenuItem Events"
    Sub OpenWebLinksV2(ByVal URL As String, ByVal MenuName As String, ByVal MenuContain As String, ByVal ShowClientBox As Boolean, ByVal UseSameURL As Boolean, ByVal sPage As String)
        ' Any exception, such as a Nothing URL reaching Contains, is logged and no window is
        ' shown.
        Try

            ' Contains("7") matches any OS name that has a 7 in it. Only this branch reassigns the
            ' shared ObjWeb field, replacing whatever form it held before.
            If g_mySysInfo.SystemType = 32 AndAlso g_mySysInfo.OsName.ToString.Contains("7") Then
                ObjWeb = New frmwebBrowser
                ObjWeb.MdiParent = Me
                ObjWeb.Text = MenuContain
                ObjWeb.ShowingCont = MenuName
                ' Staff logins (any role other than Client) with ShowClientBox set get the
                ' client-code box with autocomplete from g_ClientCodeForAutoFill. The URL goes to
                ' DisplayURL unmodified and the page code goes to PageVal, so nothing is navigated
                ' here.
                If GlobalParam.UserRole <> Module1.UserRole.Client AndAlso ShowClientBox <> False Then
                    ObjWeb.WebDisplay.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    ObjWeb.quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ObjWeb.quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
                    ObjWeb.quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
                    ObjWeb.DisplayURL = URL
                    ObjWeb.IsForClass = True
                    ObjWeb.PageVal = sPage
                Else
                    ' Pledge URLs go to the system's default browser through Process.Start with
                    ' AppSource=4, the session token and g_ClientCode appended. The method then
                    ' returns before any MDI window is shown. This check exists only in the 32-bit
                    ' branch.
                    If URL.Contains("Pledge") Then
                        URL = URL + "AppSource=4" & "&" & "SessionID=" & g_AuthTokenValueloginWebAPI & "&" & "Clientcode=" & g_ClientCode
                        Process.Start(URL)
                        Exit Sub

                    Else
                        ' Callers pass URLs ending in "?" so the appended pair starts a query. For
                        ' example, with page code "LDG" the Ledger link gets "cnt=<encoded
                        ' code>&Page=LDG" added.
                        If Not UseSameURL Then
                            Dim ClientCode As String = AddClientIdtoURLV2(g_ClientCode)
                            URL = URL + "cnt=" + ClientCode + "&" + "Page=" + sPage

                        End If
                        ObjWeb.WebDisplay.ScriptErrorsSuppressed = True
                        ObjWeb.WebDisplay.Navigate(URL)
                        ObjWeb.lblClientCode.Visible = False
                        ObjWeb.quavotraClientCode.Visible = False
                        ObjWeb.btnShow.Visible = False
                        ObjWeb.WebDisplay.Dock = DockStyle.Fill
                    End If
                End If
                ' The window is placed at the top-left corner of the MDI client area.
                ObjWeb.Top = 0
                ObjWeb.Left = 0
                ObjWeb.Show()

            Else
                ' On other systems staff logins get a new FrmBrowser with the client-code box. The
                ' raw URL goes to pURL and the page code goes to PageVal.
                If GlobalParam.UserRole <> Module1.UserRole.Client AndAlso ShowClientBox <> False Then
                    Dim objNewBrowser As FrmBrowser = New FrmBrowser()
                    objNewBrowser.MdiParent = Me
                    objNewBrowser.Text = MenuContain
                    objNewBrowser.oChrome.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

                    objNewBrowser.atbclientcode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    objNewBrowser.atbclientcode.AutoCompleteSource = AutoCompleteSource.CustomSource
                    objNewBrowser.atbclientcode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
                    objNewBrowser.pURL = URL
                    objNewBrowser.IsForClass = True
                    objNewBrowser.PageVal = sPage
                    objNewBrowser.Top = 0
                    objNewBrowser.Left = 0
                    objNewBrowser.Show()

                Else
                    ' In this branch the URL is passed as given and UseSameURL is not consulted,
                    ' so no client parameters or page code are added for Client logins.
                    Dim objNewBrowser As FrmBrowser = New FrmBrowser()
                    objNewBrowser.Text = MenuContain
                    objNewBrowser.MdiParent = Me
                    objNewBrowser.pURL = URL
                    objNewBrowser.ParentMenu = MenuName
                    objNewBrowser.Show()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>    
    ''' This procedure will open links in browser for all Menu Item under Account heading
    ''' </summary>
    ''' <param name="URL" type="string">
    ''' this is actual browser link eg "http://www.google.com" 
    ''' </param>
    ''' <param name="MenuName" type="string">
    ''' This is Menu id of your choice 
    ''' </param>
    ''' <param name="MenuContain" type="string">
    ''' This is window header of browser box
    ''' </param>
    ''' <param name="ShowClientBox" type="boolean">
    ''' true then client code box will visible else invisible
    ''' </param>
    ''' <returns>     
    ''' Nothing will returned, it will open browser window
    ''' </returns>     
    Sub OpenWebLinks(ByVal URL As String, ByVal MenuName As String, ByVal MenuContain As String, ByVal ShowClientBox As Boolean, ByVal UseSameURL As Boolean)
        ' This method mirrors OpenWebLinksV2 but has no page code and no Pledge case. It appends
        ' cnt, APP, Lnt and LMgn instead of cnt and Page.
        Try

            If g_mySysInfo.SystemType = 32 AndAlso g_mySysInfo.OsName.ToString.Contains("7") Then
                ObjWeb = New frmwebBrowser
                ObjWeb.MdiParent = Me
                ObjWeb.Text = MenuContain
                ObjWeb.ShowingCont = MenuName
                ' For staff logins with ShowClientBox set, the unmodified URL goes to DisplayURL.
                ' The client-code box handles the rest.
                If GlobalParam.UserRole <> Module1.UserRole.Client AndAlso ShowClientBox <> False Then
                    ObjWeb.WebDisplay.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    ObjWeb.quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ObjWeb.quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
                    ObjWeb.quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
                    ObjWeb.DisplayURL = URL
                Else
                    ' For a URL ending in "?", with client type 1, the result ends
                    ' "?cnt=<encoded>&APP=0&Lnt=1&LMgn=". LMgn is always appended empty.
                    If Not UseSameURL Then
                        Dim ClientCode As String = AddClientIdtoURL(g_ClientCode)
                        URL = URL + "cnt=" + ClientCode + "&" + "APP=" + "0" + "&" + "Lnt=" + CStr(GlobalParam.iClientType) + "&" + "LMgn=" + ""
                    End If
                    ObjWeb.WebDisplay.ScriptErrorsSuppressed = True
                    ObjWeb.WebDisplay.Navigate(URL)
                    ObjWeb.lblClientCode.Visible = False
                    ObjWeb.quavotraClientCode.Visible = False
                    ObjWeb.btnShow.Visible = False
                    ObjWeb.WebDisplay.Dock = DockStyle.Fill
                End If
                ObjWeb.Top = 0
                ObjWeb.Left = 0
                ObjWeb.Show()

            Else
                ' On non-32-bit systems, role and ShowClientBox do not matter. Parameters are
                ' appended only when UseSameURL is False and the URL contains none of the four
                ' listed fragments, so the myreports Summary link opens without them.
                If Not UseSameURL AndAlso (Not URL.Contains("/login.brokerage.example") And Not URL.Contains("/tradestation.brokerage.example") And Not URL.Contains("ssologin") And Not URL.Contains("/myreports.brokerage.example")) Then
                    Dim ClientCode As String = AddClientIdtoURL(g_ClientCode)
                    URL = URL + "cnt=" + ClientCode + "&" + "APP=" + "0" + "&" + "Lnt=" + CStr(GlobalParam.iClientType) + "&" + "LMgn=" + ""
                End If


                ' A new FrmBrowser is created on every call and receives the URL and the menu name
                ' through ParentMenu.
                Dim objNewBrowser As FrmBrowser = New FrmBrowser()
                objNewBrowser.Text = MenuContain
                objNewBrowser.MdiParent = Me
                objNewBrowser.pURL = URL
                objNewBrowser.ParentMenu = MenuName
                objNewBrowser.Show()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>    
    ''' This procedure will show the given HTML in a browser window
    ''' </summary>
    ''' <param name="sHtml" type="string">
    ''' this is the HTML content to display    
    ''' </param>

    Sub CreateHTMLPage(ByVal sHtml As String)

        ' The local ObjWeb hides the form-level field of the same name, so showing HTML never
        ' replaces the window held in that field. Each call opens its own window captioned "Scrip
        ' List".
        Try
            Dim ObjWeb As New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.Text = "Scrip List"
            ObjWeb.WebDisplay.DocumentText = sHtml
            ObjWeb.WebDisplay.ScriptErrorsSuppressed = True

            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False
            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.Top = 0
            ObjWeb.Left = 0
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds "clientId|seconds", where seconds are counted from midnight at the start of the fixed
    ''' "19800101" date to GetDate's value. For example, a moment exactly one day after that start
    ''' gives "A1|86400" for client A1. The string is then passed through EncodeURL.
    ''' </summary>
    Public Function AddClientIdtoURLV2(ByVal ClientId As String) As String
        'Added to add the client code in the header of URL 
        Dim sEncodedURL As String
        Try
            Dim Dt As DateTime = GetDate()
            ' ParseExact with a Nothing provider uses the current culture, and the yyyyMMdd digits
            ' give midnight of that day.
            Dim startdate As DateTime = DateTime.ParseExact("19800101", "yyyyMMdd", Nothing)
            ' DateDiff counts whole seconds, returned as a Long. A moment before the start date
            ' would give a negative count.
            Dim iSeconds As Long = DateDiff(DateInterval.Second, startdate, Dt)
            sEncodedURL = EncodeURL(ClientId + "|" + CStr(iSeconds))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' If any step throws, the exception is logged and Nothing is returned. A caller
        ' concatenating "cnt=" + Nothing then sends an empty cnt value.
        Return sEncodedURL
    End Function
    ''' <summary>
    ''' Builds the encoded token as Base64 of the client id (via Encode64), a "|" and a hash from
    ''' getHashstring keyed by a string that changes every minute. The combined text is then passed
    ''' through EncodeURL.
    ''' </summary>
    Public Function AddClientIdtoURL(ByVal ClientId As String) As String
        'Added to add the client code in the header of URL 
        Dim sEncodedURL As String
        Try
            Dim Dt As DateTime = GetDate()
            ' The parts are appended without padding. For a 5th-of-the-month moment at 09:07, the
            ' tail after the month name is "597". MonthName gives the month's full name rather
            ' than its number.
            Dim RandomString = "<URL_HASH_SALT>" & Dt.Year & MonthName(Dt.Month) & Dt.Day & Dt.Hour & Dt.Minute
            Dim sHashStr As String = getHashstring(ClientId, RandomString)
            sEncodedURL = EncodeURL(Encode64(ClientId) + "|" + sHashStr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' On failure the exception is logged and Nothing is returned, just as in
        ' AddClientIdtoURLV2.
        Return sEncodedURL
    End Function

    ''' <summary>    
    ''' This is event of Confirmation Note (Menu)
    ''' </summary>
    ''' <param name="sender" type="object">
    ''' Control which can raise the event 
    ''' </param>
    ''' <param name="e" type="EventArgs">
    ''' 
    ''' </param>      
    ''' <returns>     
    ''' Nothing will returned, it will call to OpenWebLinks(URL,MenuName,MenuContain,ShowClientBox)
    ''' </returns>
    Private Sub mnuConfirmationNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfirmationNote.Click
        ' The menu item is disabled only after OpenWebLinks returns. Because OpenWebLinks catches
        ' its own errors, the item is disabled even when no window opened.
        Try
            OpenWebLinks("https://reports.brokergroup.example/myaccount/frmConfirmation.aspx?", mnuConfirmationNote.Name, mnuConfirmationNote.Text, True, False)
            mnuConfirmationNote.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Reports MenuItem"
    ''' <summary>    
    ''' This is event of My Account Summary (Menu)
    ''' </summary>
    ''' <param name="sender" type="object">
    ''' Control which can raise the event 
    ''' </param>
    ''' <param name="e" type="EventArgs">
    ''' 
    ''' </param>      
    ''' <returns>     
    ''' Nothing will returned, it will call to OpenWebLinks(URL,MenuName,MenuContain,ShowClientBox)
    ''' </returns>
    Private Sub mnuMyAccountSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMyAccountSummary.Click, mnuMyAccountSummaryAcc.Click
        ' Both menu items run this handler, but the window always takes the Acc item's name and
        ' caption, and only mnuMyAccountSummary is disabled.
        Try
            OpenWebLinks("https://myreports.brokerage.example/Portfolio/Summary?", mnuMyAccountSummaryAcc.Name, mnuMyAccountSummaryAcc.Text, True, False)
            mnuMyAccountSummary.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuContactdetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactdetails.Click, mnuMydetailsAcc.Click
        ' The page code "MD" reaches the browser form only for staff logins, or as the Page
        ' parameter on the 32-bit path.
        Try
            'Added to add the client code in the header of URL
            Dim ClientCode As String = AddClientIdtoURL(g_ClientCode)
            OpenWebLinksV2("https://emodify.brokerage.example/customer-dashboard/client-profile?", mnuMydetailsAcc.Name, mnuMydetailsAcc.Text, True, False, "MD")
            mnuContactdetails.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuLedger_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLedger.Click, mnuLedgerAcc.Click, btnLedger.Click
        Try
            ' The Ledger button also triggers this handler. The target is a login URL whose
            ' returnurl ends in "?", so appended parameters follow the returnurl text directly.
            OpenWebLinksV2("https://login.brokerage.example/?returnurl=https://myreports.brokerage.example/Others/Ledger?", mnuLedgerAcc.Name, mnuLedgerAcc.Text, True, False, "LDG")
            mnuLedger.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuContractNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub mnuDailyBills_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDailyBills.Click, mnuBillsAcc.Click
        ' Page code "BC" is used for bills and contracts, in the same way "LDG" is used for the
        ' ledger.
        Try
            OpenWebLinksV2("https://login.brokerage.example/?returnurl=https://myreports.brokerage.example/Others/BillsAndContracts?", mnuBillsAcc.Name, mnuBillsAcc.Text, True, False, "BC")
            mnuDailyBills.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub mnuFundTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFundTransfer.Click, btnFundTransfer.Click
        ' This URL already ends in "&", so appended parameters extend its existing query. It
        ' contains "ssofund", not "ssologin", so parameters are added on every path. This item is
        ' not disabled after opening.
        Try
            OpenWebLinks("https://newweb.brokerage.example/ssofund?redirect=/ssofund&", mnuFundTransfer.Name, mnuFundTransfer.Text, True, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDelayedPayin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelayedPayin.Click, mnuDelayedPayinAcc.Click
        ' Page code "DPC".
        Try
            OpenWebLinksV2("https://login.brokerage.example/?returnurl=https://myreports.brokerage.example/Others/DPC?", mnuDelayedPayinAcc.Name, mnuDelayedPayinAcc.Text, True, False, "DPC")
            mnuDelayedPayin.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListing.Click, mnuListingAcc.Click, ListingToolStripMenuItem.Click
        ' ListingToolStripMenuItem runs this handler too. The window name and caption always come
        ' from mnuListingAcc.
        Try
            OpenWebLinksV2("https://login.brokerage.example/?returnurl=https://myreports.brokerage.example/Trade/TradeListing?", mnuListingAcc.Name, mnuListingAcc.Text, True, False, "TL")
            mnuListing.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
   
#End Region
#Region "DP MenuItem"

    Private Sub mnuPLSummary_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLSummaryRealizedToolStripMenuItem1.Click

    End Sub

    Private Sub mnuDPProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPProfile.Click, mnuProfileAcc.Click
        ' This is the same profile URL as My Details, but with page code "DPF", so the browser
        ' form can tell the two entries apart.
        Try
            OpenWebLinksV2("https://emodify.brokerage.example/customer-dashboard/client-profile?", mnuProfileAcc.Name, mnuProfileAcc.Text, True, False, "DPF")
            mnuDPProfile.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDPISINListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPISINListing.Click, mnuISINListingAcc.Click
        ' The reports host is not in OpenWebLinks' exclusion list, so client parameters are
        ' appended on every path when no client box is shown.
        Try
            OpenWebLinks("https://reports.brokerage.example/myaccount/frmDPISINListing.aspx?", mnuISINListingAcc.Name, mnuISINListingAcc.Text, True, False)
            mnuDPISINListing.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSTTCertificate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSTTCertificate.Click, mnuSTTCertificateAcc.Click
        ' This behaves like the ISIN listing: the URL ends in "?" and parameters are appended
        ' after it.
        Try
            OpenWebLinks("https://reports.brokerage.example/myaccount/frmSTTDetails.aspx?", mnuSTTCertificateAcc.Name, mnuSTTCertificateAcc.Text, True, False)
            mnuSTTCertificate.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#Region "IPO MenuItem"
    Private Sub mnuIPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIPO.Click
        ' This URL uses the same "?"-terminated form as the other reports pages and receives the
        ' cnt/APP/Lnt/LMgn parameters.
        Try
            OpenWebLinks("https://reports.brokergroup.example/myaccount/IPO.aspx?", mnuIPO.Name, mnuIPO.Text, True, False)
            mnuIPO.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Quick Links"
    Private Sub mnuNationalStockExchangeofIndia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNationalStockExchangeofIndia.Click, mnuNSE.Click

        ' External sites pass ShowClientBox False and UseSameURL True, so the URL is opened
        ' exactly as written, with no client data added.
        Try
            OpenWebLinks("https://www.nseindia.com", mnuNationalStockExchangeofIndia.Name, mnuNationalStockExchangeofIndia.Text, False, True)
            mnuNationalStockExchangeofIndia.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuStockExchangeOfMumbai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockExchangeOfMumbai.Click, mnuBSE.Click

        ' This URL is opened unchanged, like the previous link.
        Try
            OpenWebLinks("https://www.bseindia.com", mnuStockExchangeOfMumbai.Name, mnuStockExchangeOfMumbai.Text, False, True)
            mnuStockExchangeOfMumbai.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuSecuritiesandExchngeBoardofIndia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSecuritiesandExchngeBoardofIndia.Click, mnuSEBI.Click

        ' This URL is opened unchanged, like the previous links.
        Try
            OpenWebLinks("https://www.sebi.gov.in", mnuSecuritiesandExchngeBoardofIndia.Name, mnuSecuritiesandExchngeBoardofIndia.Text, False, True)
            mnuSecuritiesandExchngeBoardofIndia.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSolroRiaWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSolroRiaWebsite.Click, mnu5paisa.Click

        Try
            ' The window caption is fixed text here instead of the menu item's text. The classic
            ' item mnuSolroRiaWebsite is never created: the window is named after the clicked item,
            ' which stays enabled as the other dashboard links do (closing the window re-enables
            ' only items of the classic menus).
            OpenWebLinks("https://www.brokerage.example", CType(sender, ToolStripMenuItem).Name, "evrera Website", False, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#Region "Policy MenuItems"
    Private Sub mnuPrivacyPolicy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrivacyPolicy.Click

        ' The query string is already part of the URL. Because UseSameURL is True, nothing further
        ' is appended on any path.
        Try
            OpenWebLinks("https://reports.brokergroup.example/myaccount/PrivacyPolicy.aspx?App=0", mnuPrivacyPolicy.Name, mnuPrivacyPolicy.Text, False, True)
            mnuPrivacyPolicy.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDisclaimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisclaimer.Click

        ' This page is opened like the Privacy Policy, with its app flag written into the URL.
        Try
            OpenWebLinks("https://reports.brokergroup.example/myaccount/Disclaimer.aspx?app=0", mnuDisclaimer.Name, mnuDisclaimer.Text, False, True)
            mnuDisclaimer.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#Region "Indian Government Websites"
    Private Sub mnuRBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRBI.Click, mnuRBILink.Click

        ' Both RBI menu entries open the same window under mnuRBI's name, and only mnuRBI is
        ' disabled.
        Try
            OpenWebLinks("https://rbi.org.in/", mnuRBI.Name, mnuRBI.Text, False, True)
            mnuRBI.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#Region "Holding Wise PL"
    Private Sub mnuHoldingPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackerUnrealizedToolStripMenuItem1.Click

        Try
            mnuSTT.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Form Formats"
    Private Sub mnuFormFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFormFormats.Click
        ' This URL carries APP=0 itself and is opened unchanged.
        Try
            OpenWebLinks("https://reports.brokergroup.example/myaccount/FrmFormat.aspx?APP=0", mnuFormFormats.Name, mnuFormFormats.Text, False, True)
            mnuFormFormats.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Application Setting"
    Private Sub MyIndiceStrip_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a left-button release opens the indices window. Right and middle buttons are
        ' ignored.
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                OpenIndiceWindow()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


#Region "Tool Settings"
    ''' <summary>    
    ''' This is event of Tool Settings
    ''' </summary>
    ''' <param name="sender" type="object">
    ''' Control which can raise the event 
    ''' </param>
    ''' <param name="e" type="EventArgs">
    ''' 
    ''' </param>      
    ''' <returns>     
    ''' Nothing will returned, it will run
    ''' The method defined in called method
    ''' </returns>
    Private Sub mnuToolSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolSettings.Click, mnuGeneralSettings.Click
        ' The action is logged before the dialog opens. Each click builds a fresh settings form
        ' and shows it modally at Left 400 and Top 300. ShowDialog blocks until it closes, then
        ' the form is disposed and the field cleared, so no settings instance outlives the click.
        Try
            UserActionLog("MainMDI", "MnuSettings_Click", g_OrderRequestCode)
            If objMainSetting IsNot Nothing Then
                objMainSetting = Nothing
            End If
            objMainSetting = New frmMainSetting()
            objMainSetting.Left = 400
            objMainSetting.Top = 300
            objMainSetting.ShowInTaskbar = False
            objMainSetting.ShowDialog()
            objMainSetting.Dispose()
            objMainSetting = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#End Region
#Region "Surveillance"
#Region "Client Activation"
    ''' <summary>    
    ''' This is event of Client Activation for surveillance
    ''' </summary>
    ''' <param name="sender" type="object">
    ''' Control which can raise the event 
    ''' </param>
    ''' <param name="e" type="EventArgs">
    ''' 
    ''' </param>      
    ''' <returns>     
    ''' Nothing will returned, it will open surveillance client activation form
    ''' </returns>
    Private Sub mnuClientActivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClientActivation.Click
        ' One activation form is kept in g_ClientAtivation and reused. UserID is refreshed from
        ' g_OrderRequestCode on each click, before Show.
        Try
            If (g_ClientAtivation Is Nothing) Then
                g_ClientAtivation = New Surveillance.frmClientActivation()
            End If
            g_ClientAtivation.UserID = g_OrderRequestCode
            g_ClientAtivation.MdiParent = Me
            g_ClientAtivation.WindowState = FormWindowState.Normal
            g_ClientAtivation.StartPosition = FormStartPosition.CenterParent 'Added on 24.07.07 for form to be opened from center
            g_ClientAtivation.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region "Wire"
    ''' <summary>    
    ''' This is event of Wire for surveillance
    ''' </summary>
    ''' <param name="sender" type="object">
    ''' Control which can raise the event 
    ''' </param>
    ''' <param name="e" type="EventArgs">
    ''' 
    ''' </param>      
    ''' <returns>     
    ''' Nothing will returned, it will open surveillance wire form
    ''' </returns>
    Private Sub mnuWire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWire.Click
        ' Nothing opens when BlockRequest_VSAT returns False for the Wire request. Otherwise one
        ' shared frmWire is reused and gets the current user id and password before each Show.
        Try
            If Not BlockRequest_VSAT(VSAT_Block_Req.Wire) Then Exit Sub
            If (g_Wire Is Nothing) Then
                g_Wire = New Surveillance.frmWire()
            End If
            g_Wire.UserID = g_OrderRequestCode
            g_Wire.UserPass = GlobalParam.PassWord
            g_Wire.MdiParent = Me
            g_Wire.WindowState = FormWindowState.Normal
            g_Wire.StartPosition = FormStartPosition.CenterParent 'Added on 24.07.07 for form to be opened from center
            g_Wire.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#End Region

#Region "BAQT"
    Private Sub mnuGurukul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGurukul.Click
        ' A Nothing EmpCode makes StartsWith throw. The exception is logged and the menu item
        ' stays enabled because the disable step is skipped.
        Try
            Dim URL As String
            ' An EmpCode shorter than three characters matches neither prefix. Because Or does
            ' not short-circuit, both StartsWith calls always run.
            If EmpCode.StartsWith("Own", StringComparison.Ordinal) Or EmpCode.StartsWith("Man", StringComparison.Ordinal) Then
                URL = "http://staffreports.brokergroup.example/Gurukul.aspx"
            Else
                URL = "http://attendance.brokergroup.example/surveytest/TraineeWelcome.aspx?UserId=" & EmpCode
            End If
            ' UseSameURL True keeps the EmpCode query exactly as built. The item is disabled only
            ' after the window is requested.
            OpenWebLinks(URL, mnuGurukul.Name, mnuGurukul.Text, False, True)
            mnuGurukul.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuBAQTTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBAQTTest.Click
        ' In Visual Basic, = treats Nothing as equal to "", so a Nothing EmpCode also goes to the
        ' first page. OrElse then skips StartsWith, so no exception is raised.
        Try
            Dim URL As String
            ' An empty EmpCode goes to the Gurukul page. A code of one or two characters matches
            ' neither prefix.
            If EmpCode = "" OrElse EmpCode.StartsWith("Own", StringComparison.Ordinal) OrElse EmpCode.StartsWith("Man", StringComparison.Ordinal) Then
                URL = "http://staffreports.brokergroup.example/Gurukul.aspx"
            Else
                URL = "http://attendance.brokergroup.example/surveytest/onlinelogin.aspx"
            End If
            ' Unlike the Gurukul handler, the second page gets no user id in its URL.
            OpenWebLinks(URL, mnuBAQTTest.Name, mnuBAQTTest.Text, False, True)
            mnuBAQTTest.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Class

' Menu handlers of the main MDI window open child forms and in-app browser windows, and one of
' them rebuilds the broadcast connection. Most report items go through AddClientIdtoURL, which
' joins the Encode64 form of the client code with an MD5 hex hash of a minute-stamped string,
' URL-encodes the pair and passes it as the cnt query value to OpenWebLinks; the clicked item is
' then disabled. Single-instance windows such as security information, about and the surveillance
' forms live in shared fields, are created on first use and are reused afterwards.
' ChangeBroadCastServer asks a web service for an address list, picks one entry by
' IsPublicOrLocalIP, sends a log-off packet and reconnects. Each Sub catches its exceptions and
' hands them to ErrorLog instead of showing them.
Option Strict Off
Option Explicit On

Imports System.Text
Imports C1.Win.C1FlexGrid
Imports System.Text.UnicodeEncoding
Imports System.Security.Cryptography
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.DateTime

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the reused security information form, filled from the selected row of the active
    ''' market watch. When no market watch is active or its Token cell is empty, the symbol, series
    ''' and expiry stay empty strings, Token stays 0 and Exch and ExchType stay Nothing.
    ''' </summary>
    Private Sub mnuSecurityInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSecurityInformation.Click
        Try
            Dim Token As Long
            Dim ExchType As String
            Dim Exch As String
            Dim CashSeries As String
            Dim Expiry As String
            Dim ScripName As String
            ScripName = ""
            CashSeries = ""
            Expiry = ""
            Dim ChildForm As Form
            ChildForm = Me.ActiveMdiChild

            If objSecurityInfo Is Nothing Then
                objSecurityInfo = New CommanForm
            End If

            ' Both sides are upper-cased, so the form name matches whatever its casing.
            If ChildForm IsNot Nothing AndAlso ChildForm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim objMarketWatch As MarketWatch
                Dim objTok As Object
                objMarketWatch = CType(ChildForm, MarketWatch)
                ' Only Selection.r1, the top row of the selection, is read, and cells are looked
                ' up by column caption; with Option Strict Off each Object cell converts
                ' implicitly to Long or String on assignment.
                objTok = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Token")
                If objTok Is Nothing = False Then
                    Exch = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Exch")
                    ExchType = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Exch Type")
                    Token = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Token")
                    ScripName = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Symbol")
                    CashSeries = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Series")
                    Expiry = objMarketWatch.Grid.Rows(objMarketWatch.Grid.Selection.r1)("Expiry")
                End If
            End If

            ' Every property is reassigned on each click, so a reused form takes up the newly
            ' selected scrip before SendRequest runs.
            objSecurityInfo.MdiParent = Me
            objSecurityInfo.FormBorderStyle = FormBorderStyle.FixedDialog
            objSecurityInfo.NewFormType = OpenFormType.SecurityInfoWind
            objSecurityInfo.MinimizeBox = False
            objSecurityInfo.MaximizeBox = False
            objSecurityInfo.StartPosition = FormStartPosition.CenterScreen
            objSecurityInfo.sScripName = ScripName
            objSecurityInfo.CashSeries = CashSeries
            objSecurityInfo.Expiry = Expiry
            objSecurityInfo.TokenNo = Token
            objSecurityInfo.sExchange = Exch
            objSecurityInfo.sExchType = ExchType
            objSecurityInfo.Show()
            objSecurityInfo.SendRequest()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuWeeklyWrap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWeeklyWrap.Click
        Try
            ' A new browser form is created on each click and replaces whatever ObjWeb held
            ' before.
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me

            ' The order request code is appended to the query as is, without going through
            ' EncodeURL as the contact page does.
            ObjWeb.WebDisplay.Navigate("http://trade.broker.example/circulars/WklyforTTadv.asp?plogin=" & g_OrderRequestCode)
            ObjWeb.ShowingCont = mnuWeeklyWrap.Name
            ObjWeb.Show()
            ' The item stays disabled after the window opens; nothing in this handler enables it
            ' again.
            mnuWeeklyWrap.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuResearchReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResearchReports.Click
        Try
            ' The click is recorded under the order request code before the page opens.
            UserActionLog("MainMDI", "mnuResearchReports_Click", g_OrderRequestCode)
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.WebDisplay.Navigate("http://trade.broker.example/circulars/circulars.asp")
            ObjWeb.ShowingCont = mnuResearchReports.Name
            ObjWeb.Show()
            mnuResearchReports.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuContactUs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContactUs.Click
        Try
            Dim rnd As Random

            ' PType is a random three-digit number, then the client type, then another random
            ' three-digit number; Next(100, 999) excludes 999, so each part lies in 100..998. With
            ' draws 417 and 803 and iClientType 2 the value is "4172803".
            rnd = New Random
            ' The Integer result goes into a String through the implicit conversion that Option
            ' Strict Off allows.
            Dim PType As String = rnd.Next(100, 999)
            PType = PType & iClientType

            PType = PType & rnd.Next(100, 999)

            Dim URL As String = " http://portal.broker.example/TestContactUsFromTT.asp?USB=" & EncodeURL(g_OrderRequestCode)

            URL = URL & "&IPL=" & PType
            ' Unlike the other web items, this page opens through OpenSeparateWebPage rather than
            ' the in-app browser form.
            OpenSeparateWebPage(URL)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Starts the help file next to the executable through its shell association, downloading it
    ''' first from SupportingFile when it is absent.
    ''' </summary>
    Private Sub MnuTTHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWinTTHelp.Click
        Dim strFilePath As String
        Dim sFile As String = "TTAdvaHelp.chm"
        strFilePath = ""
        Try
            UserActionLog("MainMDI", "mnuTTHelp_Click", g_OrderRequestCode)
            strFilePath = Application.StartupPath & "\" & sFile


            If File.Exists(strFilePath) Then
                System.Diagnostics.Process.Start(strFilePath)
            Else

                ' The message box group grows to height 61 to make room for the progress bar and
                ' is put back to 38 after the download; DoEvents lets the panel paint before the
                ' blocking download starts.
                frmMDI.grbMessageBox.Height = 61
                Application.DoEvents()
                frmMDI.grbMessageBox.Visible = True
                frmMDI.ProgressBar1.Visible = True

                frmMsg.WriteSys("Please wait while downloading help file", False, False)
                Application.DoEvents()
                ' Download returns False on failure, in which case the user gets a message and the
                ' file is not started; if it throws instead, the restore steps below are skipped
                ' and the panel stays visible.
                If HttpDnld.Download(SupportingFile & sFile, strFilePath, 90000000) = False Then
                    MsgBox("Problem in downloading help file")
                Else
                    System.Diagnostics.Process.Start(strFilePath)
                End If
                frmMDI.grbMessageBox.Height = 38
                frmMDI.ProgressBar1.Visible = False
                frmMDI.grbMessageBox.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The About form is created once and reused; its menu item is disabled while it is shown.
    ''' </summary>
    Private Sub mnuWinAboutUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWinAboutUS.Click
        Try
            UserActionLog("MainMDI", "mnuAboutUs_Click", g_OrderRequestCode)
            If objAboutUs Is Nothing Then
                objAboutUs = New frmAboutUs
            End If
            mnuWinAboutUS.Enabled = False
            objAboutUs.MdiParent = Me
            objAboutUs.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the broadcast feed to a server chosen by the web service: VSAT clients leave at once,
    ''' an empty reply shows a message, otherwise the client logs off and reconnects.
    ''' </summary>
    Public Sub ChangeBroadCastServer()
        Try
            If IsVSATClient() = True Then Exit Sub
            Dim sAllIP As String = ""
            Dim ArrAllIP() As String

            Dim LogOff As New Custom.ClientLogOffRequest
            Dim btMain() As Byte
            sAllIP = WebSerMethod.ChangeBcastIp()

            If sAllIP = "" Then
                MsgBox("Could not change the server at this moment. Please try again", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The reply is "|"-separated: index 0 is used when IsPublicOrLocalIP is 0 and index 1
            ' when it is 1; for "a|b" and a flag of 1, BroadCIP becomes "b". Any other flag value
            ' keeps the current BroadCIP, and a one-entry reply with flag 1 throws and ends up in
            ' ErrorLog.
            ArrAllIP = Split(sAllIP, "|")

            If IsPublicOrLocalIP = 0 Then
                BroadCIP = ArrAllIP(0).ToString()
            ElseIf IsPublicOrLocalIP = 1 Then
                BroadCIP = ArrAllIP(1).ToString()
            End If

            LogOff.MsgHeader.MsgCd = Custom.MessageCodes.LogOffRequest
            ' The header length is the marshalled size of the whole log-off structure, header
            ' included.
            LogOff.MsgHeader.MsgLen = System.Runtime.InteropServices.Marshal.SizeOf(LogOff)

            LogOff.ClientCode = g_OrderRequestCode
            ' BuildByteArr returns the serialized array, so its result has to be assigned back to
            ' btMain.
            btMain = Functions.MyFunc.BuildByteArr(btMain, LogOff)

            TCPWraper.SendDisconnectMessage(btMain, False)

            ' Only the address changes; the reconnection reuses BroadCPort and passes the "Change"
            ' tag.
            TCPWraper.MakeReConnection("Change", BroadCIP, BroadCPort)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' BlockRequest_VSAT returning False stops the handler before any form is created.
    ''' </summary>
    Private Sub mnuRealTimeClientPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRealTimeClientPosition.Click
        Try
            If BlockRequest_VSAT(VSAT_Block_Req.sRealTimeClientPos) = False Then Exit Sub
            If g_RealTimeClientPos Is Nothing Then
                g_RealTimeClientPos = New Surveillance.frmMain
            End If
            ' UserID is refreshed on every open, so a reused form follows the current login.
            g_RealTimeClientPos.UserID = g_OrderRequestCode

            g_RealTimeClientPos.MdiParent = Me
            g_RealTimeClientPos.WindowState = FormWindowState.Normal
            g_RealTimeClientPos.Size = New Drawing.Size(800, 550)

            g_RealTimeClientPos.StartPosition = FormStartPosition.CenterParent
            ' ClrElm runs on the form before it is shown; here it runs after UserID is set, while
            ' the short client handler calls it before.
            ClrElm(g_RealTimeClientPos)
            g_RealTimeClientPos.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the MDI menus, fetches the download address from the web service for this login and
    ''' client type, and hands over to Handel_ExeDownload.
    ''' </summary>
    Private Sub mnuDownloadEXE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMDI.MDIMenuStatus(False)
            frmMsg.WriteSys("Please wait while the new EXE is downloading", False, False)
            ExeDownloadPath = WebSerMethod.GetDownloadURL(g_OrderRequestCode, iClientType)
            ExeDownloadPath = ExeDownloadPath
            Application.DoEvents()
            frmMDI.grbMessageBox.Visible = True
            Handel_ExeDownload()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuBELDAVEXCalls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBELDAVEXCalls.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ' The window caption copies the menu text, which the weekly wrap and research handlers
            ' do not set.
            ObjWeb.Text = mnuBELDAVEXCalls.Text
            ObjWeb.WebDisplay.Navigate("http://reports.broker.example/frmBELDAVEXCalls.aspx")
            ObjWeb.ShowingCont = mnuBELDAVEXCalls.Name
            ObjWeb.Show()
            mnuBELDAVEXCalls.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuMarketMantra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMarketMantra.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.Text = mnuMarketMantra.Text
            ' As with the weekly wrap, the order request code goes into the plogin parameter
            ' without encoding.
            ObjWeb.WebDisplay.Navigate("http://trade.broker.example/circulars/MantraforTTadv.asp?plogin=" & g_OrderRequestCode)
            ObjWeb.ShowingCont = mnuMarketMantra.Name
            ObjWeb.Show()
            mnuMarketMantra.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the real-time position handler, but with the ShortClient block check and a
    ''' 700 by 500 window.
    ''' </summary>
    Private Sub mnuShortClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShortClient.Click
        Try

            If BlockRequest_VSAT(VSAT_Block_Req.ShortClient) = False Then Exit Sub

            If g_ShortClient Is Nothing Then
                g_ShortClient = New Surveillance.frmShort
            End If
            ClrElm(g_ShortClient)

            g_ShortClient.UserID = g_OrderRequestCode
            g_ShortClient.MdiParent = Me
            g_ShortClient.WindowState = FormWindowState.Normal
            g_ShortClient.Size = New Drawing.Size(700, 500)

            g_ShortClient.StartPosition = FormStartPosition.CenterParent
            g_ShortClient.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The diagnosis form is reused; its broadcast group caption is set after Show and reads
    ''' "Multicast Data" only for VSAT connections.
    ''' </summary>
    Private Sub MnuAppDiagnosisTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApplicationDiagonosisTool.Click
        Try
            If ObjAppDiagnosisT Is Nothing Then
                ObjAppDiagnosisT = New frmAppAnalyser
            End If
            ObjAppDiagnosisT.MdiParent = Me
            ObjAppDiagnosisT.WindowState = FormWindowState.Normal
            ObjAppDiagnosisT.StartPosition = FormStartPosition.CenterParent
            ObjAppDiagnosisT.Show()
            If GlobalParam.stLogin.ConnectionType <> Custom.ClientConnectionTypes.VSAT Then
                ObjAppDiagnosisT.grbBroadCastServer.Text = "BroadCast Data"
            Else
                ObjAppDiagnosisT.grbBroadCastServer.Text = "Multicast Data"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the status light as a circle filled with the given brush on a fresh bitmap the size of
    ''' the picture box.
    ''' </summary>
    Public Sub DrawBroadServerStatus(ByVal p_Color As Brush)
        Try
            Dim Bm As New Bitmap(PictureBox1.DisplayRectangle.Width, PictureBox1.DisplayRectangle.Height)
            Using G As Graphics = Graphics.FromImage(Bm)
                ' Width and height are reduced by 2 so the circle's edge stays inside the bitmap
                ' instead of being clipped.
                G.FillEllipse(p_Color, 0, 0, PictureBox1.Width - 2, PictureBox1.Height - 2)
            End Using
            ' The previous bitmap is disposed only after the new one is assigned, since the
            ' picture box does not dispose an image it is given and the old one must not be freed
            ' while still displayed.
            Dim OldImage As Image = PictureBox1.Image
            PictureBox1.Image = Bm
            If OldImage IsNot Nothing Then OldImage.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a new in-app browser window on the URL, with MenuContain as caption and MenuName in
    ''' ShowingCont; disabling the menu item is left to the caller.
    ''' </summary>
    Private Sub OpenWebLinks(ByVal URL As String, ByVal MenuName As String, ByVal MenuContain As String)
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me

            ObjWeb.Text = MenuContain
            ObjWeb.WebDisplay.Navigate(URL)
            ObjWeb.ShowingCont = MenuName
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cnt value: Encode64 of the client id, a "|", then getHashstring of the id keyed
    ''' by a literal prefix plus year, month name, day, hour and minute, all URL-encoded.
    ''' </summary>
    Public Function AddClientIdtoURL(ByVal ClientId As String) As String
        Dim dt As Date
        Dim hash As String
        Dim DateStr As String
        Dim CardNo As String
        dt = GetDate()
        ' Parts are joined without padding or separators, so hour 11 minute 5 and hour 1 minute 15
        ' both append "115"; MonthName follows the current culture, and the hash changes every
        ' minute.
        DateStr = "YOUR_HASH_SALT" & dt.Year() & MonthName(dt.Month) & dt.Day() & dt.Hour & dt.Minute
        hash = getHashstring(ClientId, DateStr)
        CardNo = Encode64(ClientId) & "|" & hash
        ' The whole string is URL-encoded because the encoded id and the "|" separator must
        ' survive as one query value.
        Return EncodeURL(CardNo)
    End Function

    ''' <summary>
    ''' Hashes sTime followed by sString, taken as UTF-16 little-endian bytes through
    ''' UnicodeEncoding, with MD5, and returns the 16-byte digest as 32 uppercase hex characters.
    ''' </summary>
    Public Function getHashstring(ByVal sString As String, ByVal sTime As String) As String
        Dim ueEnc As New UnicodeEncoding()
        Dim [cByte]() As Byte = ueEnc.GetBytes(sTime & sString)

        Dim md5 As New MD5CryptoServiceProvider()
        Dim result() As Byte = md5.ComputeHash([cByte])
        Dim sBuilder As New StringBuilder()

        ' hash representation as hex numbers.
        Dim b As Byte

        For Each b In result
            ' "x2" gives two lowercase digits per byte, which ToUpper turns to capitals: a byte of
            ' 10 becomes "0A".
            sBuilder.Append(b.ToString("x2").ToUpper())
        Next b
        Return sBuilder.ToString
    End Function

    Private Sub mnuConfirmationNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConfirmationNote.Click
        Dim URL As String
        Try
            ' The token is rebuilt on each click, so it carries the minute at which the item was
            ' chosen.
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/frmConfirmation.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuConfirmationNote.Name, mnuConfirmationNote.Text)
            ' Each backoffice report item is disabled once its window opens; the handlers below
            ' repeat this pattern with a different report page.
            mnuConfirmationNote.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuMyAccountSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMyAccountSummary.Click
        Dim URL As String
        Try
            ' The backoffice reports hash g_ClientCode, while the browser items above send
            ' g_OrderRequestCode.
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/MyAccountSummary.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuMyAccountSummary.Name, mnuMyAccountSummary.Text)
            mnuMyAccountSummary.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuContactdetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContactdetails.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/frmClientProfile.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuContactdetails.Name, mnuContactdetails.Text)
            mnuContactdetails.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub mnuLedger_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLedger.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/reports/FrmLedger.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuLedger.Name, mnuLedger.Text)
            mnuLedger.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuContractNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContractNote.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/reports/DigitalContractNotes.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuContractNote.Name, mnuContractNote.Text)
            mnuContractNote.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDailyBills_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDailyBills.Click
        Dim URL As String
        Try

            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/Bills.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuDailyBills.Name, mnuDailyBills.Text)
            mnuDailyBills.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuProvisionalBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProvisionalBill.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/frmViewProvisionalBill.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuProvisionalBill.Name, mnuProvisionalBill.Text)
            mnuProvisionalBill.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fund transfer follows the same route as the reports, passing only the hashed client token
    ''' and APP=0.
    ''' </summary>
    Private Sub mnuFundTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFundTransfer.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/FTransfer.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuFundTransfer.Name, mnuFundTransfer.Text)
            mnuFundTransfer.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDelayedPayin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelayedPayin.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/reports/FrmDpc.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuDelayedPayin.Name, mnuDelayedPayin.Text)
            mnuDelayedPayin.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuISB2P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuISB2P.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/frmISB2PCharges.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuISB2P.Name, mnuISB2P.Text)
            mnuISB2P.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSTT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSTT.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/frmSTTDetails.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuSTT.Name, mnuSTT.Text)
            mnuSTT.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuListing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuListing.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/TradeListings.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuListing.Name, mnuListing.Text)
            mnuListing.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuVolume_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVolume.Click
        Dim URL As String
        Try
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/TrdVolume.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuVolume.Name, mnuVolume.Text)
            mnuVolume.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuPLSummary_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPLSummary.Click
        Dim URL As String
        Try

            ' Last of the report handlers; like the others it builds the token before the URL, so
            ' an exception from GetDate or the encoders leaves the menu item enabled.
            Dim tinyURL As String = AddClientIdtoURL(g_ClientCode)
            URL = "http://backoffice.broker.example/Reports/FrmPLSummery.aspx?cnt=" & tinyURL & "&APP=0"
            OpenWebLinks(URL, mnuPLSummary.Name, mnuPLSummary.Text)
            mnuPLSummary.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

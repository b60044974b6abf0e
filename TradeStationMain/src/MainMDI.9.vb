' Handles main-window menu commands and callbacks raised by other windows and background work.
' Several public entry points always marshal onto the UI thread through Invoke and a delegate, and
' a matching _NonInvoke method then touches the controls. UpdateClientMapping and DownloadProgress
' instead call themselves back through Invoke when InvokeRequired. Child windows sit in shared
' fields used as single-instance slots: handlers create them when the field is Nothing, and
' Disposed or FormClosing handlers reset the field so the next click builds a fresh window. Losing
' the broadcast server opens a modal button window routed through MyAction, where changing server
' logs off before reconnecting to the new address.
Imports System.Drawing.Drawing2D
Imports System.Web
Imports Custom
Imports Bidder

Imports System.Data.SqlClient

Imports modWindows
Imports Functions.MyFunc
Imports C1.Win.C1FlexGrid
Imports CefSharp

Partial Public Class MainMDI
    Inherits Form

#Region "Menu Item Event Handler"
    ''' <summary>
    ''' Uses only the first picked entry and ignores the rest. The text before its first "|" is read
    ''' as a numeric scrip code, e.g. "500325|..." gives 500325. That code is looked up in the scrip
    ''' master and its historical chart is opened. A non-numeric first field makes CLng throw, and
    ''' the error is logged. An empty list returns before any lookup.
    ''' </summary>
    Private Sub frmAddScrip_AddScrips(sScripCodes As ArrayList) Handles frmAddScrip.AddScrips

        Dim sFilter As String = ""
        Dim lScripCode As Long = 0

        Dim drScripMaster() As DataRow = New DataRow() {}

        Try

            If sScripCodes.Count <= 0 Then
                Exit Sub
            End If

            lScripCode = CLng(sScripCodes.Item(0).ToString.Split("|"c)(0))

            ' The code is compared as quoted text in the DataTable filter expression, giving for
            ' example ScripCode ='500325'.
            sFilter = "ScripCode ='" & lScripCode & "'"
            drScripMaster = GetDataRow(g_DSScripMaster, sFilter, "")

            ' GetUpperBound(0) is -1 for an empty array, so the chart opens only when a row
            ' matched. Only the first matching row supplies exch, Name and exchtype.
            If drScripMaster.GetUpperBound(0) >= 0 Then
                OpenHistoricalChart(lScripCode, drScripMaster(0).Item("exch"), drScripMaster(0).Item("Name"), False, drScripMaster(0).Item("exchtype"))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing the field lets other code treat the add-scrip window as gone and build a new one
    ''' when it is needed again.
    ''' </summary>
    Private Sub frmAddScrip_FormClosing(sender As Object, e As FormClosingEventArgs) Handles frmAddScrip.FormClosing

        Try
            frmAddScrip = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub




    ''' <summary>
    ''' Invoke is called without an InvokeRequired check, so the group box visibility is always set
    ''' on the UI thread. Invoke is synchronous, so a background caller waits until
    ''' ShowPopup_NonInvoke has run.
    ''' </summary>
    Public Sub ShowPopup(Optional bDisplay As Boolean = False)

        Try

            Dim myInvoke As cbShowPopup = AddressOf ShowPopup_NonInvoke
            Invoke(myInvoke, New Object() {bDisplay})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Sub ShowPopup_NonInvoke(bDisplay As Boolean)

        Try
            grbMessageBox.Visible = bDisplay
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the client code to CTCLClientList and passes that list to the Mutual_Fund and Bidder
    ''' modules. It also adds the code to the auto-fill list, then refreshes the client-code box on
    ''' each order or report window that is open. When called from a background thread, it re-enters
    ''' itself through Invoke so the whole update runs on the UI thread.
    ''' </summary>
    Public Sub UpdateClientMapping(ClientCode As String)


        Try

            If Me.InvokeRequired Then
                Dim myInvoke As cUpdateClientMapping = AddressOf UpdateClientMapping
                Invoke(myInvoke, New Object() {ClientCode})
            Else

                ' The IndexOf check keeps duplicates out, so repeating a call for the same code
                ' adds nothing more to the shared lists.
                If CTCLClientList.IndexOf(ClientCode) < 0 Then

                    CTCLClientList.Add(ClientCode)

                    Mutual_Fund.Module1.CTCLClientList = CTCLClientList
                    Bidder.Module1.CTCLClientList = CTCLClientList
                    g_ClientCodeForAutoFill.Add(ClientCode)
                End If

                ' Windows whose fields are Nothing are skipped, so only forms that are currently
                ' open are touched.
                If objOdinBuySell IsNot Nothing Then
                    If CTCLClientList.IndexOf(ClientCode) < 0 Then
                        objOdinBuySell.quavotraClientCode.Text = ClientCode
                    End If
                    objOdinBuySell.quavotraClientCode.Refresh()
                End If

                If frmSuperMultiple IsNot Nothing Then
                    If CTCLClientList.IndexOf(ClientCode) < 0 Then
                        frmSuperMultiple.quavotraClientCode.Text = ClientCode
                    End If
                    frmSuperMultiple.quavotraClientCode.Refresh()
                End If

                If OrderFOOdinWin IsNot Nothing Then
                    If CTCLClientList.IndexOf(ClientCode) < 0 Then
                        OrderFOOdinWin.quavotraClientCode.Text = ClientCode
                    End If
                    OrderFOOdinWin.quavotraClientCode.Refresh()
                End If

                If fReports IsNot Nothing Then
                    If CTCLClientList.IndexOf(ClientCode) < 0 Then
                        fReports.quavotraClientCode.Text = ClientCode
                    End If
                    ' The reports window also receives the code through UpdateMappClientInfo,
                    ' which the other windows do not get.
                    fReports.UpdateMappClientInfo(ClientCode)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Always runs through Invoke so the progress window is created and reset on the UI thread.
    ''' Call it before DownloadProgress, which relies on FrmDownload already existing.
    ''' </summary>
    Public Sub SetProgressBarSize(Value As Long)

        Try

            Dim myInvoke As cUSetProgressBarSize = AddressOf SetProgressBarSize_NonIvoke
            Invoke(myInvoke, New Object() {Value})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Sub SetProgressBarSize_NonIvoke(Value As Long)
        Try

            ' Creates the progress window on first use and reuses it after that; it is not shown
            ' here.
            If FrmDownload Is Nothing Then FrmDownload = New frmDownloadProgress

            FrmDownload.ProgressBar1.Value = 0
            ' Maximum is kept at least 1: a size of 0 or a negative size becomes 1. A size above
            ' Int32.MaxValue makes CInt throw, and the error is logged.
            FrmDownload.ProgressBar1.Maximum = CInt(IIf(Value > 0, Value, 1))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the bar to the running byte count on the UI thread. A count larger than the Maximum set
    ''' by SetProgressBarSize makes the ProgressBar throw ArgumentOutOfRangeException, which is
    ''' logged. DoEvents lets the window repaint while the download continues.
    ''' </summary>
    Public Sub DownloadProgress(BytesRead As Long)
        Try

            If Me.InvokeRequired Then
                Dim myInvoke As cbDownloadProgress = AddressOf DownloadProgress
                Invoke(myInvoke, New Object() {BytesRead})
            Else
                FrmDownload.ProgressBar1.Value = CInt(BytesRead)
                Application.DoEvents()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' frmAddScrip is cleared first so the next add-scrip window is built afresh. The script
    ''' object, when it exists, then reloads its scrip master.
    ''' </summary>
    Public Sub UpdateScripMaster()

        Try

            frmAddScrip = Nothing
            If ObjScript IsNot Nothing Then

                ObjScript.UpdateScripMaster()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Forwards a client change made in the mapping window to ChangeManagerMapping.
    ''' </summary>
    Private Sub objMapClient_ChnageMapClient(sClientCode As String) Handles objMapClient.ChnageMapClient

        Try
            Call ChangeManagerMapping(sClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the download with the shell's default handler. End then stops the whole application
    ''' at once, so no further code in this handler or in form closing logic runs.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            Process.Start("www.broker.example/setup/TTadvance.exe")
            End
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub mnuClientMapView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClientMapView.Click

        Try

            ' Each click opens a fresh mapping window. The earlier window is closed first.
            If objMapClient IsNot Nothing Then
                objMapClient.Close()
                objMapClient = Nothing
            End If

            objMapClient = New frmNewGroup

            objMapClient.WindowType = NewGroupWindowType.ForMappedClient
            objMapClient.MdiParent = Me
            objMapClient.Show()


        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Alias-code mode is switched on only when the shared Control flag is set and the client type
    ''' is 15. It is set on every click, even when the upload window already exists.
    ''' </summary>
    Private Sub mnuUploadOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUploadOrder.Click

        Try


            UserActionLog("MainMDI", "mnuUploadOrder_Click", g_OrderRequestCode)
            If Control And iClientType = 15 Then
                g_AliasCode = True
            Else
                g_AliasCode = False
            End If

            ' When the upload window is already open, the handler stops here: Control keeps its
            ' value and no second window is made. Otherwise Control is cleared, so the flag counts
            ' for only one opening.
            If fBulkUpload IsNot Nothing Then Exit Sub
            Control = False
            fBulkUpload = New frmBulkUpload
            fBulkUpload.MdiParent = Me
            fBulkUpload.StartPosition = FormStartPosition.CenterScreen
            fBulkUpload.Show()


        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Frees the single-instance slot so the next Upload Order click can create a new upload
    ''' window.
    ''' </summary>
    Private Sub fBulkUpload_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles fBulkUpload.Disposed
        Try
            fBulkUpload = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Always marshals to the UI thread. Because Invoke is synchronous and the target shows modal
    ''' windows, the calling thread waits until the user dismisses them.
    ''' </summary>
    Public Sub ServerNotAvlbMag(ByVal RecvType As ReceiverType, ByVal sMsg As String)
        'Bcast
        Try

            Dim myInvoke As cServerNotAvlbMag = AddressOf ServerNotAvlbMag_NonInvoke
            Invoke(myInvoke, New Object() {RecvType, sMsg})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub ServerNotAvlbMag_NonInvoke(ByVal RecvType As ReceiverType, ByVal sMsg As String)
        'Bcast
        Try

            Dim Result As MsgBoxResult = Nothing

            ' Loss of the broadcast receiver opens the custom button window. Any other receiver
            ' type gets a Yes/No box, and Yes reconnects to the interactive server's address and
            ' port.
            If RecvType = ReceiverType.Bcast Then
                'BComm Receiver 

                CreateBcaseMessage(sMsg)

            Else
                ' For InteractiveServer
                Result = MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Trade Station")

                If Result = MsgBoxResult.Yes Then

                    TCPWraper.MakeReConnection("Reconnect", InteractiveIP, InteractivePort)

                End If

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Builds a modal dialog in code with the message label and three buttons that all use
    ''' MyAction. It returns at once while frmMessageForm already holds a window, so only one dialog
    ''' appears at a time. ShowDialog blocks until the dialog closes; the form is then disposed and
    ''' the field cleared so a later message can open a new one.
    ''' </summary>
    Private Sub CreateBcaseMessage(sMessage As String)

        Try

            If frmMessageForm Is Nothing Then
                frmMessageForm = New Form
            Else
                If frmMessageForm IsNot Nothing Then
                    Exit Sub
                End If
            End If

            Dim lblMessage As Label = New Label
            Dim btnChange As Button = New Button
            Dim btnReConnect As Button = New Button
            Dim btnClose As Button = New Button

            frmMessageForm.Name = "frmReconnectBServer"

            frmMessageForm.Controls.Add(lblMessage)


            lblMessage.AutoSize = True

            frmMessageForm.Controls.Add(btnReConnect)
            frmMessageForm.Controls.Add(btnChange)

            frmMessageForm.Controls.Add(btnClose)


            lblMessage.Text = sMessage
            lblMessage.Left = 10
            lblMessage.Top = 10


            btnChange.Name = "btnChange"
            btnReConnect.Name = "btnReConnect"
            ' Re-Connect and Close start hidden, so Change Broadcast is the only button the user
            ' sees.
            btnReConnect.Visible = False
            btnClose.Visible = False

            btnClose.Name = "btnClose"
            btnChange.Text = "&Change Broadcast"
            btnReConnect.Text = "&Re-Connect"
            btnClose.Text = "&Close"

            btnChange.AutoSize = True
            btnReConnect.AutoSize = True
            btnClose.AutoSize = True

            ' Buttons are placed 20 pixels below the label, left to right with 40-pixel gaps,
            ' using the widths AutoSize gives them. For example, Change starts at 50 plus the
            ' Re-Connect width plus 40.
            btnReConnect.Left = 50
            btnReConnect.Top = lblMessage.Top + lblMessage.Height + 20

            btnChange.Left = btnReConnect.Left + btnReConnect.Width + 40
            btnChange.Top = btnReConnect.Top

            btnClose.Left = btnChange.Left + btnChange.Width + 40
            btnClose.Top = btnChange.Top


            ' MyAction tells the buttons apart by Name, so the names set above must match the
            ' strings it tests.
            AddHandler btnChange.Click, AddressOf MyAction
            AddHandler btnReConnect.Click, AddressOf MyAction
            AddHandler btnClose.Click, AddressOf MyAction

            frmMessageForm.MinimizeBox = False
            frmMessageForm.MaximizeBox = False
            frmMessageForm.FormBorderStyle = FormBorderStyle.FixedDialog
            frmMessageForm.Width = 460
            frmMessageForm.Height = 160
            frmMessageForm.Text = "Message"
            frmMessageForm.StartPosition = FormStartPosition.CenterScreen
            frmMessageForm.ShowDialog()

            frmMessageForm.Dispose()
            frmMessageForm = Nothing

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the pressed button by Name and treats its parent as the dialog. Change switches
    ''' servers, Re-Connect retries the current broadcast address and port, and Close closes the
    ''' dialog. The check after the Try also closes the dialog after Change or Re-Connect, so every
    ''' button ends it and lets ShowDialog in CreateBcaseMessage return.
    ''' </summary>
    Private Sub MyAction(sender As Object, e As EventArgs)

        Dim btnNevigation As Button
        Dim OwnerForm As Form

        Try

            btnNevigation = CType(sender, Button)
            OwnerForm = CType(btnNevigation.Parent, Form)

            If btnNevigation.Name = "btnChange" Then
                ChangeBroadCastServer()
            ElseIf btnNevigation.Name = "btnReConnect" Then

                TCPWraper.MakeReConnection("Reconnect", BroadCIP, BroadCPort)

            ElseIf btnNevigation.Name = "btnClose" Then

                OwnerForm.Close()
                OwnerForm = Nothing
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        If OwnerForm IsNot Nothing Then
            OwnerForm.Close()
            OwnerForm = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Opens one shared security-information window and fills it from the active child. When that
    ''' child is a MarketWatch with a Token in the selected row (Selection.r1), it reads exchange,
    ''' type, token, symbol, series and expiry from that row. Otherwise the token stays 0, the
    ''' symbol, series and expiry stay empty, and the exchange fields stay Nothing. After showing
    ''' the window it loads the details and then sends the request.
    ''' </summary>
    Private Sub mnuSecurityInformation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSecurityInformation.Click, mnuSecurityInfo.Click

        Dim sForm As Form
        Dim sSeries As String
        Dim lToken As Long
        Dim sExch As String
        Dim sExchType As String
        Dim sSymbol As String
        Dim sExpiry As String

        Try
            sSymbol = ""
            sSeries = ""
            sExpiry = ""
            sForm = ActiveMdiChild
            If objSecurityInfo Is Nothing Then
                objSecurityInfo = New CommanForm
            End If
            If sForm.Name.ToUpper = "MarketWatch".ToUpper Then

                Dim frmMW As MarketWatch
                frmMW = CType(sForm, MarketWatch)
                If frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Token") IsNot Nothing Then
                    sExch = CType(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Exch"), String)
                    sExchType = CType(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Exch Type"), String)
                    lToken = CLng(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Token"))
                    sSymbol = CStr(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Symbol"))
                    ' Appending "" turns an empty Series cell into an empty string before CStr.
                    sSeries = CStr(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Series") & "")
                    sExpiry = CStr(frmMW.Grid.Rows(frmMW.Grid.Selection.r1).Item("Expiry"))
                End If

            End If
            objSecurityInfo.MdiParent = Me

            objSecurityInfo.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            objSecurityInfo.NewFormType = OpenFormType.SecurityInfoWind
            objSecurityInfo.MinimizeBox = False
            objSecurityInfo.MaximizeBox = False
            objSecurityInfo.StartPosition = FormStartPosition.CenterScreen
            objSecurityInfo.Show()

            ' Only the first word of the symbol is passed, upper-cased; for example "abc def"
            ' becomes "ABC".
            objSecurityInfo.LoadSecurityInfo(sExch, sExchType, sSymbol.ToUpper.Split(" "c)(0), sSeries, lToken, sExpiry)
            objSecurityInfo.SendRequest()

        Catch ex As System.Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Creates a new browser window on every click, with the client-code controls and Show button
    ''' hidden. Disabling the menu item stops a second research window from being opened through
    ''' this item.
    ''' </summary>
    Private Sub mnuResearchReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResearchReports.Click

        Try

            UserActionLog("MainMDI", "mnuResearchReports_Click", g_OrderRequestCode)

            'Create a ObjWeb form

            ObjWeb = New frmwebBrowser

            'Set Prop of Obj
            ObjWeb.MdiParent = Me

            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False
            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.ShowingCont = mnuResearchReports.Name
            ObjWeb.Show()

            mnuResearchReports.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the order request code to AddClientIdtoURL to open the contact page.
    ''' </summary>
    Private Sub mnuContactUs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContactUs.Click

        Try

            Dim objRandom As New System.Random
            Dim iRndNum As String = objRandom.Next(100, 999) & iClientType & objRandom.Next(100, 999)

            AddClientIdtoURL(g_OrderRequestCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reuses the About window once it has been created. The menu item is disabled while the window
    ''' is open.
    ''' </summary>
    Private Sub mnuWinAboutUS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWinAboutUS.Click

        Try

            UserActionLog("MainMDI", "mnuAboutUs_Click", g_OrderRequestCode)

            If objAboutUs Is Nothing Then objAboutUs = New frmAboutUs

            mnuWinAboutUS.Enabled = False

            objAboutUs.MdiParent = Me
            objAboutUs.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Picks a new broadcast address and stores it in BroadCIP. It then sends a logoff message over
    ''' the current connection and reconnects to the new address on the same BroadCPort. VSAT
    ''' clients return at once.
    ''' </summary>
    Public Sub ChangeBroadCastServer()

        Dim sNewIP As String
        Dim sIPs As String()

        Dim sIP As String

        Dim oLogoff As ClientLogOffRequest
        Dim sndBytes() As Byte

        Try

            If IsVSATClient = True Then Exit Sub

            sNewIP = ""
            ' In QUALITY mode the user types one address, which is used for both halves of the
            ' pair. Otherwise the web service supplies the pair for this product version.
            If g_CMDParameter_Quality <> "" AndAlso g_CMDParameter_Quality.ToUpper = "QUALITY" Then
                sIP = ""
                If IsPublicOrLocalIP = 0 Then
                    sIP = InputBox("Please enter the local Broadcast IP address.", "TS", "172.16.1.162")
                ElseIf IsPublicOrLocalIP = 1 Then
                    sIP = InputBox("Please enter the public Broadcast IP address.", "TS")
                End If
                ' The pair has the form local|public; for example, typing "a" gives "a|a".
                sNewIP = sIP & "|" & sIP
            Else
                sNewIP = WebSerMethod.ChangeBcastIp(Application.ProductVersion)
            End If

            ' An empty result leaves the current server unchanged and only tells the user.
            If sNewIP = "" Then
                MsgBox("Could not change the server at this moment. Please try again", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            frmMDI.WriteSys("BS:ChangeBroadCastServer" & "  " & sNewIP, False, False)

            sIPs = Split(sNewIP, "|")

            ' IsPublicOrLocalIP 0 takes the first half of the pair and 1 takes the second,
            ' matching the local and public prompts above.
            If IsPublicOrLocalIP = 0 Then
                BroadCIP = sIPs(0).ToString
            ElseIf IsPublicOrLocalIP = 1 Then
                BroadCIP = sIPs(1).ToString
            End If

            oLogoff.MsgHeader.MsgCd = MessageCodes.LogOffRequest
            ' MsgLen is the marshalled size of the whole structure, so the header covers the full
            ' logoff message. BuildByteArr then turns the structure into the bytes that are sent.
            oLogoff.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(oLogoff)
            oLogoff.ClientCode = g_OrderRequestCode
            sndBytes = Functions.MyFunc.BuildByteArr(sndBytes, oLogoff)

            Call TCPWraper.SendDisconnectMessage(sndBytes, False)

            ' Lets pending UI messages run between the disconnect and the reconnect.
            Application.DoEvents()

            TCPWraper.MakeReConnection("Change", BroadCIP, BroadCPort)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Stops when BlockRequest_VSAT returns False. Otherwise it creates the real-time position
    ''' window once and reuses it, setting the user id each time and showing it at 800 by 550 in the
    ''' normal state.
    ''' </summary>
    Private Sub mnuRealTimeClientPosition_Click(sender As Object, e As EventArgs) Handles mnuRealTimeClientPosition.Click


        Try
            If Not BlockRequest_VSAT(VSAT_Block_Req.sRealTimeClientPos) Then Exit Sub
            If g_RealTimeClientPos Is Nothing Then
                g_RealTimeClientPos = New Surveillance.frmMain
            End If

            g_RealTimeClientPos.UserID = g_OrderRequestCode
            g_RealTimeClientPos.MdiParent = Me
            g_RealTimeClientPos.WindowState = FormWindowState.Normal
            g_RealTimeClientPos.Size = New System.Drawing.Size(800, 550)
            g_RealTimeClientPos.StartPosition = FormStartPosition.CenterParent
            g_RealTimeClientPos.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reuses the scrip detail window once it has been created.
    ''' </summary>
    Private Sub mnuScripDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuScripDetail.Click

        Try
            If objScripDetail Is Nothing Then objScripDetail = New frmScripView

            objScripDetail.MdiParent = Me
            objScripDetail.StartPosition = FormStartPosition.CenterParent
            objScripDetail.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new browser window titled with the menu text and disables the menu item, following
    ''' the same pattern as research reports.
    ''' </summary>
    Private Sub mnuBELDAVEXCalls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBELDAVEXCalls.Click

        Try
            'Create a ObjWeb form
            ObjWeb = New frmwebBrowser

            'Set Prop of Obj
            ObjWeb.MdiParent = Me
            ObjWeb.Text = mnuBELDAVEXCalls.Text
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.ShowingCont = mnuBELDAVEXCalls.Name
            ObjWeb.Show()

            mnuBELDAVEXCalls.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the research and calls windows, titled with this menu item's text.
    ''' </summary>
    Private Sub mnuMarketMantra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMarketMantra.Click

        Try
            'Create a ObjWeb form
            ObjWeb = New frmwebBrowser

            'Set Prop of Obj
            ObjWeb.MdiParent = Me
            ObjWeb.Text = mnuMarketMantra.Text

            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.ShowingCont = mnuMarketMantra.Name
            ObjWeb.Show()

            mnuMarketMantra.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the real-time position handler: it is blocked for VSAT when BlockRequest_VSAT
    ''' returns False, and the window is reused and shown at 700 by 500.
    ''' </summary>
    Private Sub mnuShortClient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortClient.Click

        Try
            If Not BlockRequest_VSAT(VSAT_Block_Req.ShortClient) Then Exit Sub
            If g_ShortClient Is Nothing Then
                g_ShortClient = New Surveillance.frmShort
            End If

            g_ShortClient.UserID = g_OrderRequestCode
            g_ShortClient.MdiParent = Me
            g_ShortClient.WindowState = FormWindowState.Normal
            g_ShortClient.Size = New System.Drawing.Size(700, 500)
            g_ShortClient.StartPosition = FormStartPosition.CenterParent
            g_ShortClient.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


#End Region


End Class

' Runs the main MDI window's startup, shutdown, keyboard shortcuts and the cross-thread updates to
' its title and status area. On load it prepares shared lists and restores the docking-tab layout,
' either from Settings\LayOut.Xml (adding a missing tab entry first) or from GetLayOut. It then
' sets the title and menus by the user's rights level, shows login, and in every case starts TCP
' processing. Key handlers record activity time and, once AppLoginStatus is true, open an order
' window from "+"/"-" or Ctrl+F11/F12. Methods that may run off the UI thread go through
' frmMDI.Invoke before touching controls, and closing saves the layout back to the same file
' before the exit prompt.
#Region "Imports"
Imports System.Data
Imports System.IO
Imports BusLogic
Imports ConfigOpt
Imports System.Runtime.InteropServices
Imports Common
Imports TradeStationMain.clsConfirmations
Imports System.Drawing
Imports System.Xml
Imports Functions.MyFunc
#End Region

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Event Procedure | Menu item click"

    ''' <summary>
    ''' Logs the action with the current order request code, then slides the confirmations tab page
    ''' into view.
    ''' </summary>
    Private Sub MnuConfirmations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfirmation.Click
        Try
            UserActionLog("MainMDI", "MnuConfirmations_Click", g_OrderRequestCode)
            C1DockingTab1.SlideShowPage(TbConfirmation)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only stamps g_LastKPressTime with the current time, counting the call as user activity.
    ''' </summary>
    Private Sub ShowMessageWindow(ByVal p_sWindow As String)
        Try
            g_LastKPressTime = GetDate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps one frmBlackScholes instance across clicks and creates it only on first use. Setting
    ''' MdiParent and calling Show then Activate each time brings an existing instance back to the
    ''' front.
    ''' </summary>
    Private Sub MnuOptionCaculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionCalculator.Click
        Try
            g_LastKPressTime = GetDate()
            If objBlackScholes Is Nothing Then
                objBlackScholes = New frmBlackScholes()
            End If
            objBlackScholes.MdiParent = frmMDI
            objBlackScholes.Show()
            objBlackScholes.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Application.Exit raises FormClosing on open forms, so MainMDI_FormClosing still saves the
    ''' layout and can prompt or cancel.
    ''' </summary>
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UserActionLog("MainMDI", "ExitToolsStripMenuItem_Click", g_OrderRequestCode)
            Application.Exit()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' While frmLogin exists, any activation of the main window hands focus back to the login form,
    ''' keeping it in front.
    ''' </summary>
    Private Sub MainMDI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If frmLogin IsNot Nothing Then
                frmLogin.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press counts as activity, even before login. After login, "+" calls OpenBuyWindow
    ''' with 0 as the first argument and "-" with 1, unless the active child keeps the key.
    ''' </summary>
    Private Sub MainMDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            g_LastKPressTime = GetDate()
            If AppLoginStatus = False Then Exit Sub
            If CStr(e.KeyChar) = "+" Then
                Dim activeChild As Form = ActiveMdiChild
                ' Children named SuperMultiple or TraderMultipleFO (exact case) handle the key
                ' themselves, so nothing opens here.
                If activeChild IsNot Nothing AndAlso (activeChild.Name = "SuperMultiple" Or activeChild.Name = "TraderMultipleFO") Then
                    Exit Sub
                End If
                If activeChild IsNot Nothing Then
                    ' Chart and market depth children are matched case-insensitively and
                    ' frmSpreadOrder exactly; on those the key is ignored. With no active child,
                    ' the window always opens.
                    If activeChild.Name.ToUpper <> "FRMCHART" And activeChild.Name.ToUpper <> "FRMMARKETDEPTH" And activeChild.Name <> "frmSpreadOrder" Then
                        OpenBuyWindow(0, "D", False, False)
                    End If
                Else
                    OpenBuyWindow(0, "D", False, False)
                End If
            ElseIf CStr(e.KeyChar) = "-" Then
                Dim activeChild As Form = ActiveMdiChild
                If activeChild IsNot Nothing AndAlso (activeChild.Name = "SuperMultiple" Or activeChild.Name = "TraderMultipleFO") Then
                    Exit Sub
                End If
                If activeChild IsNot Nothing Then
                    If activeChild.Name.ToUpper <> "FRMCHART" And activeChild.Name.ToUpper <> "FRMMARKETDEPTH" And activeChild.Name <> "frmSpreadOrder" Then
                        OpenBuyWindow(1, "D", False, False)
                    End If
                Else
                    OpenBuyWindow(1, "D", False, False)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the saved layout has a tbcallscurrency tab entry, then restores it. Each child of
    ''' every DockingTabPages element is compared by the text of its first sub-element, and the
    ''' search stops at the first tbcallscurrency found. If none is found, a
    ''' C1DockingTabPageReflector with Name, TabVisible=true and ChildIndex=2 is appended and the
    ''' file is saved. Any failure is logged and skips RestoreLayout.
    ''' </summary>
    Private Sub CheckDocTab()
        Dim xmlDoc As XmlDataDocument = New XmlDataDocument()
        Dim nodeFolder2 As XmlNodeList
        Dim i As Integer, m As Integer
        Dim bSearch As Boolean = False
        Dim lBuyRec As Integer = 0
        Try
            ' The Using block closes the stream before Save later writes to the same path, so the
            ' file is not held open.
            Using xfs As New FileStream(Application.StartupPath & "\Settings\LayOut.Xml", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                xmlDoc.Load(xfs)
            End Using
            nodeFolder2 = xmlDoc.GetElementsByTagName("DockingTabPages")
            For i = 0 To nodeFolder2.Count - 1
                For m = 0 To nodeFolder2.Item(i).ChildNodes.Count - 1
                    ' lBuyRec records the index of the last DockingTabPages element holding
                    ' tbcallscommodity. For example, if it sits in the second of two elements,
                    ' lBuyRec becomes 1 and the new entry goes there; if it is not found, index 0
                    ' is used.
                    If nodeFolder2.Item(i).ChildNodes.Item(m).ChildNodes.Item(0).InnerText = "tbcallscommodity" Then
                        lBuyRec = i
                    End If
                    If nodeFolder2.Item(i).ChildNodes.Item(m).ChildNodes.Item(0).InnerText = "tbcallscurrency" Then
                        bSearch = True
                        Exit For
                    End If
                Next
                ' The inner Exit For only leaves the child loop; this check also leaves the outer
                ' one.
                If bSearch Then Exit For
            Next
            If bSearch = False Then
                Dim nodeSearch As XmlNode = xmlDoc.CreateElement("C1DockingTabPageReflector")
                Dim nodeTemp As XmlNode = xmlDoc.CreateElement("Name")
                nodeTemp.InnerText = "tbcallscurrency"
                Dim nodeTabVisible As XmlNode = xmlDoc.CreateElement("TabVisible")
                Dim nodeChildIndex As XmlNode = xmlDoc.CreateElement("ChildIndex")
                nodeTabVisible.InnerText = "true"
                nodeChildIndex.InnerText = "2"
                nodeSearch.AppendChild(nodeTemp)
                nodeSearch.AppendChild(nodeTabVisible)
                nodeSearch.AppendChild(nodeChildIndex)
                nodeFolder2.Item(lBuyRec).AppendChild(nodeSearch)
                xmlDoc.Save(Application.StartupPath & "\Settings\LayOut.Xml")
            End If
            ' The restore runs whether or not the file was changed above.
            C1DockingTab.RestoreLayout(Me, Application.StartupPath & "\Settings\LayOut.Xml")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub MDI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            btnIndicesChange.Visible = False
            ' Publishes this instance through Module1.MainMdi so other code can reach the main
            ' window.
            Module1.MainMdi = Me
            pnlMenuPanel.Enabled = False
            ' The shared lists are created anew on each load, dropping anything held before.
            _ObjWriteFindNew = New ArrayList
            _ObjWriteDowJonedNew = New ArrayList
            m_SynLoc5pMarketCall = New ArrayList
            m_SynLoc5pCall = New ArrayList
            m_SynLocCommCalls = New ArrayList
            m_SynLocCurrCall = New ArrayList
            lblMinVersion.Size = New System.Drawing.Size(26, 23)
            lblMinVersion.BackColor = Me.StatusStrip1.BackColor
            lblMinVersion.Font = New Font("Microsoft Sans Serif", 10)
            Me.Left = m_Left
            Me.Top = m_Top
            Control = False
            mGroupName = ""
            ' One message file per calendar day, named with the yyyyMMdd pattern under Logs.
            g_DailyMessage = Application.StartupPath & "\Logs\DailyMessage" & Format(Now, "yyyyMMdd") & ".txt"
            ' A layout saved by an earlier session wins; otherwise the layout from GetLayOut is
            ' applied.
            If System.IO.File.Exists(Application.StartupPath & "\Settings\LayOut.Xml") Then
                CheckDocTab()
            Else
                C1DockingTab.RestoreLayout(Me, GetLayOut())
            End If
            ' The form stays hidden while it is being set up and is shown again just before login.
            Me.Visible = False
            FiilMessageOnThread()
            ConfirmationsMess("--Confirmations--", False)
            C1DockingTab1.SlideShowPage(tbsysmessage)
            g_Uniqueid = getUniQueIds()
            WebSerMethod.ConnectWevService()
            LoginDt = Now()
            sfsize = ""
            m_bInCondition = False
            ' Rights below 5 hide the manager menu and show the profile menus. Rights of 5 or more
            ' hide fund transfer, TradeWizToolStripMenuItem and the profile menus instead.
            If AppUserRights.AppRights.MyRights < 5 Then
                mnuManager.Enabled = False
                mnuManager.Visible = False
                mnuMyProfileAcc.Visible = True
                mnuProfile.Visible = True
            Else
                mnuFundTransfer.Enabled = False
                mnuFundTransfer.Visible = False
                TradeWizToolStripMenuItem.Enabled = False
                TradeWizToolStripMenuItem.Visible = False
                mnuMyProfileAcc.Visible = False
                mnuProfile.Visible = False
            End If
            If AppUserRights.AppRights.MyRights >= 5 Then
                Me.Text = "evrera Trade Station Manager " & Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1))
                lblMinVersion.Text = Application.ProductVersion.Substring(Application.ProductVersion.LastIndexOf(".") + 1, Application.ProductVersion.Length - Application.ProductVersion.LastIndexOf(".") - 1)
            Else
                Me.Text = "evrera Trade Station Client " & Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1))
                lblMinVersion.Text = Application.ProductVersion.Substring(Application.ProductVersion.LastIndexOf(".") + 1, Application.ProductVersion.Length - Application.ProductVersion.LastIndexOf(".") - 1)
            End If


            InitializeConfig(Application.StartupPath & "\Config.cfg")
            ' Only the MdiClient area gets the dark gray background, and the loop stops at the
            ' first one.
            For Each c As Control In Me.Controls
                If TypeOf c Is MdiClient Then
                    c.BackColor = Color.FromArgb(255, 86, 86, 86)
                    Exit For
                End If
            Next
            MenuStrip.Top = 0
            ' Menus are switched off with MDIMenuStatus(False) until login; ShowLogin runs last,
            ' after the form is visible.
            MDIMenuStatus(False)
            Me.Visible = True
            ScripAdd1.MarketAnalyasisToolVisible = True
            ShowLogin()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            ' In Finally, so TCP processing starts even if an earlier load step threw.
            TCPWraper.StartProcessing()
        End Try
    End Sub

    ''' <summary>
    ''' The layout is saved first, inside its own silent Try, so a failed save never blocks closing.
    ''' A blank g_OrderRequestCode or g_IsCampaignClose ends the process at once without a prompt.
    ''' Otherwise a Yes answer runs ApplicationClose(True) and ends, while No cancels the close. Any
    ''' exception is logged and also ends the process.
    ''' </summary>
    Private Sub MainMDI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Try
                C1DockingTab.SaveLayout(Me, Application.StartupPath & "\Settings\LayOut.Xml")
            Catch ex As Exception
            End Try
            If Trim(g_OrderRequestCode) = "" Then
                End
            End If
            ' The wait cursor is reset in Finally, which matters on the path where the user
            ' answers No and the form stays open.
            Me.Cursor = Cursors.WaitCursor
            If g_IsCampaignClose = True Then
                End
            ElseIf MsgBox("Do you want to exit", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                ApplicationClose(True)
                End
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            End
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' The Control field mirrors whether Ctrl was held on the last key down. Errors here are
    ''' swallowed so key handling never shows an error.
    ''' </summary>
    Private Sub MainMDI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.Control = True Then
                Control = True
            Else
                Control = False
            End If
            g_LastKPressTime = GetDate()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl+F11 calls OpenBuyWindow with 0 and Ctrl+F12 with 1, passing True as the third argument,
    ''' unlike the "+"/"-" path. This needs a login, and if the client type is not Aliasuser,
    ''' IsAliasOrderAllowed must also be true.
    ''' </summary>
    Private Sub MainMDI_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If AppLoginStatus = False Then Exit Sub
            If iClientType <> ClientType.Aliasuser And IsAliasOrderAllowed = False Then Exit Sub
            If e.Control = True And e.KeyCode = Keys.F11 Then
                OpenBuyWindow(0, "D", True, False)
            ElseIf e.Control = True And e.KeyCode = Keys.F12 Then
                OpenBuyWindow(1, "D", True, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pins PictureBox1 to the right end of the status strip with a 2-pixel gap and puts
    ''' lblMinVersion to its left, 5 pixels lower. For example, with a strip width of 800 and a
    ''' picture width of 20, the picture's Left is 778 and the label's Left is 756.
    ''' </summary>
    Private Sub MainMDI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            PictureBox1.Top = Me.StatusStrip1.Top
            PictureBox1.Left = Me.StatusStrip1.Width - PictureBox1.Width - 2
            lblMinVersion.Top = Me.StatusStrip1.Top + 5
            lblMinVersion.Left = PictureBox1.Left - PictureBox1.Width - 2
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each status indicator click handler only shows frmMDI and ignores any error.
    ''' </summary>
    Private Sub TSLblTCPIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMDI.Show()
        Catch
        End Try
    End Sub
    Private Sub TSLblBcastIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMDI.Show()
        Catch
        End Try
    End Sub
    Private Sub TSLblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMDI.Show()
        Catch
        End Try
    End Sub
    Private Sub TSLblMsgSeRe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frmMDI.Show()
        Catch
        End Try
    End Sub

#Region "Delegates Decalrations and Implementations"

#End Region
    ''' <summary>
    ''' Always marshals onto the UI thread through frmMDI.Invoke, which is synchronous, so the
    ''' calling thread waits until the label is updated.
    ''' </summary>
    Public Sub BcastReceiving(ByVal iTime As UInt32)
        Try
            Dim cb As cbBcastReceiving = New cbBcastReceiving(AddressOf BcastReceiving_NonInvoke)
            frmMDI.Invoke(cb, New Object() {iTime})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub BcastReceiving_NonInvoke(ByVal iTime As UInt32)
        Try
            ' A zero time leaves the menu text unchanged; other values are formatted against the
            ' current date by SecondsFrom6AMToDt.
            If iTime <> 0 Then
                If mnuTxtTime IsNot Nothing Then
                    mnuTxtTime.Text = (SecondsFrom6AMToDt(iTime, GetDate()))
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Re-enters itself on the UI thread when needed. The header is refreshed even when the code is
    ''' unchanged. An exact match with g_ClientCode returns early; a blank code changes nothing
    ''' further. Because g_ClientCode is stored trimmed and uppercased, passing "ab12" while "AB12"
    ''' is stored does not exit early and repeats the refresh.
    ''' </summary>
    Public Sub ChangeManagerMapping(Optional ByVal ClientCode As String = "")
        Try
            If InvokeRequired Then
                Dim d As New dChangeManagerMapping(AddressOf ChangeManagerMapping)
                frmMDI.Invoke(d, New Object() {ClientCode})
            Else
                HeaderText(ClientCode)
                If ClientCode = g_ClientCode Then Exit Sub
                If ClientCode.Trim() <> "" Then
                    g_ClientCode = ClientCode.Trim().ToUpper
                    ' The reports window takes the new code, clears its holdings grid and totals
                    ' to 0, then reloads its order request codes and clears its margin grid.
                    If Not fReports Is Nothing Then
                        fReports.quavotraClientCode.Text = ClientCode
                        fReports.RefreshSelTab(-1)
                        fReports.grHoldings.RowCount = 0
                        fReports.mlblCashLongHolding.Text = 0
                        fReports.mlblCashShortHolding.Text = 0
                        fReports.mlblDeriLongHolding.Text = 0
                        fReports.mlblDeriShortHolding.Text = 0
                        fReports.atbholding.Text = 0
                        fReports.FillOrdReqCode()
                        fReports.MarginGridClear()
                    End If
                    If Not OrderFOOdinWin Is Nothing Then
                        ' Order windows receive the code only when their RequestType is 0.
                        If OrderFOOdinWin.RequestType = 0 Then
                            OrderFOOdinWin.quavotraClientCode.Text = ClientCode
                        End If
                    End If
                    If Not objOdinBuySell Is Nothing Then
                        If objOdinBuySell.RequestType = 0 Then
                            objOdinBuySell.quavotraClientCode.Text = ClientCode
                        End If
                    End If
                    If objHaggingWin IsNot Nothing Then
                        objHaggingWin.ChangeClientCode(ClientCode)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the title from the same version prefix as MDI_Load, RoleDescription and
    ''' g_OrderRequestCode. Non-client roles append the client code when it is non-empty, the client
    ''' role appends a fixed suffix, and a locked terminal appends a lock notice. It re-enters
    ''' itself on the UI thread when needed.
    ''' </summary>
    Public Sub HeaderText(ByVal ClientCode As String)
        Try
            If InvokeRequired Then
                Dim d As New dHeaderText(AddressOf HeaderText)
                frmMDI.Invoke(d, New Object() {ClientCode})
            Else
                Dim sRole As String = ""
                sRole = RoleDescription
                lblMinVersion.Text = Application.ProductVersion.Substring(Application.ProductVersion.LastIndexOf(".") + 1, Application.ProductVersion.Length - Application.ProductVersion.LastIndexOf(".") - 1)
                frmMDI.Text = "evrera Trade Station " & Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1)) & " for " & sRole & " Code - " & g_OrderRequestCode

                If GlobalParam.UserRole <> UserRole.Client And ClientCode <> "" Then
                    frmMDI.Text += " And  Client Code - " & ClientCode
                ElseIf GlobalParam.UserRole = UserRole.Client Then
                    frmMDI.Text += " :: evrera."
                End If
                If g_IsLock = True Then
                    frmMDI.Text += " :: Your terminal is locked"
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Drops alert rows marked Executed=1 from the first table, then writes the whole dataset back
    ''' through MyXMLHandler. Select returns a separate array, so removing rows inside the loop does
    ''' not disturb the iteration. With no tables, nothing is written.
    ''' </summary>
    Public Sub UpdatePriceAlert()
        Try
            If g_PriceAlertDS.Tables.Count > 0 Then
                Dim sExecuted As DataRow() = g_PriceAlertDS.Tables(0).Select("Executed=1")
                For i = 0 To sExecuted.GetUpperBound(0)
                    g_PriceAlertDS.Tables(0).Rows.Remove(sExecuted(i))
                Next
                MyXMLHandler.WriteInPriceAlert(g_PriceAlertDS)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless the user answers No; an error gives False.
    ''' </summary>
    Public Function AskToSaveGroup() As Boolean
        Try
            Return Not (MsgBox("Do you want to Save Group?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Marks every MarketWatch child (name matched case-insensitively) whose save conditions hold,
    ''' rather than stopping at the first. A user-defined or unnamed group needs IsGroupSave; the
    ''' "PreDefined NSE" group needs IsPreDefineGroupSave. A null ParentGroupName is skipped. The
    ''' method returns True if any window was marked. After an error it returns False, but windows
    ''' already marked keep DoSaveGroup set.
    ''' </summary>
    Private Function IsSaveMWValid() As Boolean
        Dim objMarketWatch As MarketWatch
        Dim StrFlag As Boolean = False
        Try
            For Each Frm As Form In Me.MdiChildren
                If Frm.Name.ToUpper = "MarketWatch".ToUpper Then
                    objMarketWatch = CType(Frm, MarketWatch)
                    If Not objMarketWatch.ParentGroupName Is Nothing Then
                        If (objMarketWatch.IsGroupSave And objMarketWatch.ParentGroupName.ToUpper = "User Defined".ToUpper) Or (objMarketWatch.IsGroupSave And objMarketWatch.ParentGroupName = "") Then
                            objMarketWatch.DoSaveGroup = True
                            StrFlag = True
                        ElseIf objMarketWatch.IsPreDefineGroupSave And objMarketWatch.ParentGroupName.ToUpper = "PreDefined NSE".ToUpper Then
                            objMarketWatch.DoSaveGroup = True
                            StrFlag = True
                        End If
                    End If
                End If
            Next
            Return StrFlag
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
End Class

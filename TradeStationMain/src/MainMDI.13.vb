' Menu and toolbar handlers of the main MDI window open child forms and embedded web pages, and a
' few helpers take data from other threads. Most web items build a new frmwebBrowser, hide its
' client-code controls, fill the form with the browser, navigate, record the menu item's name in
' ShowingCont and show it, so ObjWeb always refers to the most recently opened one. Scrip rows
' reach AddScripInAutoComplete1, which marshals them to the UI thread and appends names to global
' per-exchange lists. The simultaneous and basket order forms are cached in fields and reused, and
' their Disposed handlers clear the fields so a closed form is rebuilt on the next click. Timer3
' and SendRequestForAuoth act only after elapsed-time checks against stored timestamps.
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports Modules_Trade
Imports System.Net.Http
Imports Microsoft.Win32 '15 dec 2018
Imports System.Web
Imports System.Web.UI

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unlike the weekly wrap and session items below, which repeat these steps, this handler also
    ''' sets the window caption from the menu text.
    ''' </summary>
    Private Sub Mnushortcuts_Click(sender As Object, e As EventArgs) Handles Mnushortcuts.Click
        Try

            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.Text = Mnushortcuts.Text

            ' The client-code label, entry box and Show button are hidden, leaving only the
            ' browser, which Dock Fill then stretches over the whole child form.
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("https://reports.brokerhub.example/myaccount/Shortcuts.aspx?App=0")
            ' ShowingCont records which menu item opened this window, so the same form class can
            ' tell its callers apart.
            ObjWeb.ShowingCont = Mnushortcuts.Name
            ObjWeb.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuDownloadNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadNewVersion.Click
        Try
            ' The main window is disposed before the new process is started, so its resources are
            ' released before the relaunch.
            Me.Dispose()
            ' The executable path is wrapped in quotes so an install folder containing spaces
            ' stays one argument; the quality and version parameters follow unchanged, separated
            ' by single spaces. End then stops this process immediately.
            Shell("""" & IO.Path.Combine(Application.StartupPath, "TradeStation.exe") & """ " & g_CMDParameter_Quality & " " & g_CMDParameter_Version, AppWinStyle.MaximizedFocus)
            End
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the shortcuts item, but the caption is left at the form's default.
    ''' </summary>
    Private Sub mnuEnglishWW_Click(sender As Object, e As EventArgs) Handles mnuEnglishWW.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/WeeklyWrap.html")
            ObjWeb.ShowingCont = mnuEnglishWW.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuHindiWW_Click(sender As Object, e As EventArgs) Handles mnuHindiWW.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/WeeklyWrap_Hindi.html")
            ObjWeb.ShowingCont = mnuHindiWW.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuGujaratiWW_Click(sender As Object, e As EventArgs) Handles mnuGujaratiWW.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/WeeklyWrap_Gujarati.html")
            ObjWeb.ShowingCont = mnuGujaratiWW.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuForexMantra_Click(sender As Object, e As EventArgs) Handles mnuForexMantra.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/Forex-Mantra.html")
            ObjWeb.ShowingCont = mnuForexMantra.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuPreMarketCM_Click(sender As Object, e As EventArgs) Handles mnuPreMarketCM.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/Pre-Market.html")
            ObjWeb.ShowingCont = mnuPreMarketCM.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuMorningsession_Click(sender As Object, e As EventArgs) Handles mnuMorningsession.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/Morning-Session.html")
            ObjWeb.ShowingCont = mnuMorningsession.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuAfternoonsession_Click(sender As Object, e As EventArgs) Handles mnuAfternoonsession.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False

            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/Afternoon-Session.html")
            ObjWeb.ShowingCont = mnuAfternoonsession.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuEveningSession_Click(sender As Object, e As EventArgs) Handles mnuEveningSession.Click
        Try
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False


            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.WebDisplay.Navigate("http://trade.brokerhub.example/circulars/Evening-Session.html")
            ObjWeb.ShowingCont = mnuEveningSession.Name
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Two menu items share this handler and open the same page.
    ''' </summary>
    Private Sub mnuActivationStatus_Click(sender As Object, e As EventArgs) Handles mnuActivationStatus.Click, mnuCopyofKYCAcc.Click
        Try
            ' Whichever item was clicked, the window is registered under mnuCopyofKYCAcc's name
            ' and caption.
            OpenWebLinks("https://reports.tradedesk.example/myaccount/KYCDetails.aspx?", mnuCopyofKYCAcc.Name, mnuCopyofKYCAcc.Text, True, False)
            ' Only mnuActivationStatus is disabled afterwards; mnuCopyofKYCAcc stays enabled.
            mnuActivationStatus.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub


    ''' <summary>
    ''' Entry point for callers on any thread: the rows are forwarded to
    ''' AddScripInAutoComplete1_NonInvoke on the form's UI thread.
    ''' </summary>
    Public Sub AddScripInAutoComplete1(ByVal DR() As DataRow)
        Try
            Dim cbAddScripInAutoComplete As New cbAddScripInAutoComplete1(AddressOf AddScripInAutoComplete1_NonInvoke)
            ' Invoke blocks until the worker has run on the UI thread, so the caller returns only
            ' after the global lists are updated. The rows array is wrapped in an Object array so
            ' it arrives as one argument and is not spread into several.
            Me.Invoke(cbAddScripInAutoComplete, New Object() {DR})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The exchange and type of the first row decide which global list the whole batch goes to, so
    ''' every row in DR is expected to share them.
    ''' </summary>
    Public Sub AddScripInAutoComplete1_NonInvoke(ByVal DR() As DataRow)

        Try
            Dim cntr As Long
            ' ExchType starts as "M", which matches none of the branches below, so a batch whose
            ' type cannot be read adds nothing.
            Dim ExchangeName As String, ExchType As String = "M"
            ' A null or empty array skips all work; GetUpperBound(0) is -1 for an empty array.
            If Not DR Is Nothing AndAlso DR.GetUpperBound(0) >= 0 Then
                ExchangeName = DR(0)("Exch").ToString.Trim

                Try
                    ' The Or evaluates both sides, so a table with fewer than three columns throws
                    ' here and the Catch keeps ExchType at "M". ExchType is read only when column
                    ' 1 or 2 carries that caption.
                    If DR(0).Table.Columns(1).Caption = "ExchType" Or DR(0).Table.Columns(2).Caption = "ExchType" Then
                        ExchType = DR(0)("ExchType").ToString.Trim
                    End If
                Catch ex As Exception
                    ' Any failure reading the type falls back to the default rather than aborting
                    ' the batch.
                    ExchType = "M"
                End Try

                ' A blank exchange or type is only logged; processing continues, and no branch
                ' below matches a blank value.
                If ExchangeName = "" Or ExchType = "" Then
                    ErrorLog("AddScripInAutoComplete", "Exch or exchtype is missing while filling AutoCompelet")
                End If

                ' Each branch stores only the first space-separated word of Name, so for example
                ' "GOLD 05FEB" contributes "GOLD", and later rows with the same first word are
                ' skipped by the IndexOf check.
                If ExchangeName = "M" And ExchType = "D" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            ' IndexOf searches the whole list on every row, so the cost grows with
                            ' the list size times the number of rows.
                            If g_MCX_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_MCX_ScripName.Add(.Item("Name").ToString.Split(" ")(0))

                            End If
                        End With
                    Next
                ElseIf ExchangeName = "N" And ExchType = "C" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            ' The cash lists hold three entries per new name: the short name, the
                            ' scrip code and the full name. The duplicate check searches all
                            ' entries, so a short name equal to an earlier scrip code or full name
                            ' is also treated as present.
                            If g_NSECash_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_NSECash_ScripName.Add(.Item("Name").ToString.Split(" ")(0))
                                g_NSECash_ScripName.Add(.Item("ScripCode").ToString)
                                g_NSECash_ScripName.Add(.Item("FullName").ToString)
                            End If
                        End With
                    Next

                ElseIf ExchangeName = "N" And ExchType = "D" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            If g_NSEDeri_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_NSEDeri_ScripName.Add(.Item("Name").ToString.Split(" ")(0))

                            End If
                        End With
                    Next
                ElseIf ExchangeName = "B" And ExchType = "C" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            If g_BSECash_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_BSECash_ScripName.Add(.Item("Name").ToString.Split(" ")(0))
                                g_BSECash_ScripName.Add(.Item("ScripCode").ToString)
                                g_BSECash_ScripName.Add(.Item("FullName").ToString)
                            End If
                        End With
                    Next
                ElseIf ExchangeName = "B" And ExchType = "D" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            If g_BSEFO_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_BSEFO_ScripName.Add(.Item("Name").ToString.Split(" ")(0))

                            End If
                        End With
                    Next
                ElseIf ExchangeName = "N" And ExchType = "U" Then
                    For cntr = 0 To DR.GetUpperBound(0)
                        With DR(cntr)
                            If g_Currency_ScripName.IndexOf(.Item("Name").ToString.Split(" ")(0)) < 0 Then
                                g_Currency_ScripName.Add(.Item("Name").ToString.Split(" ")(0))

                            End If
                        End With
                    Next
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The menu item and the toolbar button both open the market status dialog.
    ''' </summary>
    Private Sub mnuMarketStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarketStatus.Click, btnMarketStatus.Click
        Try
            Dim objFrm As New frmMarketStatus
            objFrm.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is disposed here once the
            ' modal dialog returns.
            objFrm.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuDeptOrders_Click(sender As Object, e As EventArgs) Handles mnuDeptOrders.Click
        Try
            ' The page opens through OpenWebLinks, after which the item is disabled so repeated
            ' clicks do not open further copies.
            OpenWebLinks("https://reports.brokerhub.example/myaccount/DebtOrders.aspx?", mnuDeptOrders.Name, mnuDeptOrders.Text, True, False)
            mnuDeptOrders.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The item stays enabled after opening, unlike the order and margin items.
    ''' </summary>
    Private Sub mnuCommActivation_Click(sender As Object, e As EventArgs) Handles mnuCommActivation.Click
        Try
            OpenWebLinks("https://comm.brokerhub.example/commwebwire/frmClientActivationMain_TT.aspx?", mnuCommActivation.Name, mnuCommActivation.Text, False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSipOrdEQ_Click(sender As Object, e As EventArgs) Handles mnuSipOrdEQ.Click
        Try
            Dim sDate As String = GetDate()
            Dim sToken As String = g_OrderRequestCode

            sToken = Encode64(sDate)
            sToken = Encode64(g_OrderRequestCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSipOrdMF_Click(sender As Object, e As EventArgs) Handles mnuSipOrdMF.Click
        Try
            Dim sDate As String = GetDate()
            Dim sToken As String = g_OrderRequestCode

            sToken = Encode64(sDate)
            sToken = Encode64(g_OrderRequestCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSipRptComm_Click(sender As Object, e As EventArgs) Handles mnuSipRptComm.Click
        Try
            Dim sDate As String = GetDate()
            Dim sToken As String = g_OrderRequestCode

            sToken = Encode64(sDate)
            sToken = Encode64(g_OrderRequestCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSipEqOrdRpt_Click(sender As Object, e As EventArgs) Handles mnuSipEqOrdRpt.Click
        Try

            Dim sDate As String = GetDate()
            Dim sToken As String = g_OrderRequestCode

            sToken = Encode64(sDate)
            sToken = Encode64(g_OrderRequestCode)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSipEqTransRpt_Click(sender As Object, e As EventArgs) Handles mnuSipEqTransRpt.Click
        Try
            Dim sDate As String = GetDate()
            Dim sToken As String = g_OrderRequestCode

            sToken = Encode64(sDate)
            sToken = Encode64(g_OrderRequestCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuCommWebWire_Click(sender As Object, e As EventArgs) Handles mnuCommWebWire.Click
        Try
            Dim sDate As String = GetDate()
            Dim sToken As String
            ' GetDate's text is parsed back into a date and reformatted to hour precision, so
            ' minutes and seconds do not take part in the token.
            sDate = Format(CDate(sDate), "yyyy-MM-dd-HH")
            ' The request code and hour-level date are joined with "|" between fixed markers
            ' before Base64 encoding.
            sToken = Encode64("@!t@" & g_OrderRequestCode & "|" & sDate & "##Nw")
            ' Base64 output can contain "+", "/" and "=", which have meaning in a query string, so
            ' the token is URL-encoded before it is appended as parameter "a".
            sToken = EncodeURL(sToken)
            OpenWebLinks("https://comm.brokerhub.example/commwebwire/frmlogin.aspx?a=" & sToken + "", mnuCommWebWire.Name, mnuCommWebWire.Text, False, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click, btnPHelp.Click
        Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    Private Sub mnuETNowTVVideo_Click(sender As Object, e As EventArgs) Handles mnuETNowTVVideo.Click
        Try

            ' The item is disabled before the window opens, so a second click while it is loading
            ' cannot open another.
            mnuETNowTVVideo.Enabled = False
            OpenEtNowWindow()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Restores the default cursor when the pointer leaves the grid.
    ''' </summary>
    Private Sub C1FlexGrid2_MouseLeave(sender As Object, e As EventArgs)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NewsAnalatyicsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewsAnalatyicsToolStripMenuItem.Click
        Dim webWindow As New frmwebBrowser
    End Sub

    Private Sub FOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FOToolStripMenuItem.Click
        Dim webWindow As New frmwebBrowser
    End Sub

    Private Sub SentimentHeatMapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SentimentHeatMapToolStripMenuItem.Click
        Try
            OpenReportWindow(6, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens a hidden browser at most once per 150-minute interval, checked against
    ''' g_AuothDateial's last update time.
    ''' </summary>
    Public Sub SendRequestForAuoth()
        Try
            AddClientIdtoURL(g_OrderRequestCode)

            Dim r As New Random
            Encode64(CStr(r.Next(1000, 9999)) & CStr(iClientType) & CStr(r.Next(1000, 9999)))

            Dim m_dDiff As Long
            ' When no previous result exists, m_dDiff stays 0 but is not consulted, so the browser
            ' step always runs.
            If Not g_AuothDateial Is Nothing Then
                m_dDiff = DateDiff(DateInterval.Minute, g_AuothDateial.UpdateDateTime, GetDate())
                ' For example, an update 100 minutes ago gives 100 < 150 and the method returns;
                ' at 150 minutes or more it continues.
                If m_dDiff < 150 Then Exit Sub
            End If

            ' The browser is created once and reused on later calls.
            If m_weboAuth Is Nothing Then
                m_weboAuth = New WebBrowser
                Try
                    ' A stored cookie file is removed only when the browser is first created; a
                    ' missing or locked file is ignored by the empty Catch.
                    File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Cookies), "classreginfoccc"))
                Catch ex As Exception
                End Try
            End If

            ' ObjectForScripting exposes this form's public COM-visible members to script running
            ' in the loaded page.
            m_weboAuth.ObjectForScripting = Me
            m_weboAuth.ScriptErrorsSuppressed = True

            ' Navigating to about:blank starts the browser on an empty page.
            m_weboAuth.Navigate("about:blank")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Runs periodically: it first calls modWindows.ProcessWorkingSetSize, and for client logins it
    ''' then performs the WebSerMethod check below.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            modWindows.ProcessWorkingSetSize()
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                ' The call is made only once the minutes since WebSerMethod.LastTokenReq reach
                ' Timer_SlideExpiry, and only if at least one cookie token is held.
                If DateDiff(DateInterval.Minute, WebSerMethod.LastTokenReq, Now) >= WebSerMethod.Timer_SlideExpiry Then
                    If WebSerMethod.CookieToken.Count > 0 Then
                        WebSerMethod.GetMarketStatus()
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            ' Any exception stops the timer for good; nothing shown here re-enables it.
            Timer3.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Both menu items open the same calculator page under MnuSpanMarginEquity's name and caption,
    ''' and only that item is disabled afterwards.
    ''' </summary>
    Private Sub MnuSpanMarginEquity_Click(sender As Object, e As EventArgs) Handles MnuSpanMarginEquity.Click, mnuIndicativeMargin.Click
        Try
            OpenWebLinks("https://www.tradedesk.example/calculators/margin-calculator?", MnuSpanMarginEquity.Name, MnuSpanMarginEquity.Text, False, True)
            MnuSpanMarginEquity.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub MnuSpanMarginCommodity_Click(sender As Object, e As EventArgs) Handles MnuSpanMarginCommodity.Click

    End Sub

    ''' <summary>
    ''' Holding the Control flag while opening, as a type-15 client, sets g_AliasCode for the order
    ''' window; any other combination clears it.
    ''' </summary>
    Private Sub SimultaneousOrderToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles SimultaneousOrderToolStripMenuItem.Click
        Try
            UserActionLog("MainMDI", "SimultaneousOrderToolStripMenuItem_Click", g_OrderRequestCode)
            If Control = True And iClientType = 15 Then
                g_AliasCode = True
            Else
                g_AliasCode = False
            End If
            ' Control is reset on every open, so the alias mode lasts for a single opening.
            Control = False
            ' The form is reused while it exists; SimultaneuosOrder_Disposed sets the field to
            ' Nothing so the next click builds a fresh one.
            If SimultaneuosOrder Is Nothing Then
                SimultaneuosOrder = New SimultaneousOrder()
            End If
            ' MdiParent is set before Show so the form opens inside the main window.
            SimultaneuosOrder.MdiParent = Me
            SimultaneuosOrder.StartPosition = FormStartPosition.CenterScreen
            SimultaneuosOrder.Show()
            ' Focus goes to the first symbol box after Show, since a hidden control cannot take
            ' focus.
            SimultaneuosOrder.txtSymbol1.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub BasketOrderToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles BasketOrderToolStripMenuItem.Click, BasketOrderToolStripMenuItem1.Click
        Try
            UserActionLog("MainMDI", "SimultaneousOrderToolStripMenuItem_Click", g_OrderRequestCode)
            If Control = True And iClientType = 15 Then
                g_AliasCode = True
            Else
                g_AliasCode = False
            End If
            Control = False
            ' Same caching as the simultaneous order form; fBasketOrder_Disposed resets the field
            ' when the form is disposed.
            If fBasketOrder Is Nothing Then
                fBasketOrder = New frmBasketOrder()
            End If
            fBasketOrder.MdiParent = Me
            fBasketOrder.StartPosition = FormStartPosition.CenterScreen
            fBasketOrder.Show()
            fBasketOrder.txtSymbol.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' A disposed form cannot be shown again, so the field is cleared to make the next menu click
    ''' create a new one.
    ''' </summary>
    Private Sub fBasketOrder_Disposed(sender As Object, e As EventArgs) Handles fBasketOrder.Disposed
        Try
            fBasketOrder = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Clears the cached simultaneous order form for the same reason as the basket form above.
    ''' </summary>
    Private Sub SimultaneuosOrder_Disposed(sender As Object, e As EventArgs) Handles SimultaneuosOrder.Disposed
        Try
            SimultaneuosOrder = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Market depth and the combined snap window open for the scrip selected in the active market
    ''' watch, through that window's own menu items.
    ''' </summary>
    Private Sub mnuMarketDepth_Click(sender As Object, e As EventArgs) Handles mnuMarketDepth.Click, tsmMarketDepth.Click
        Try
            ' The active child is matched by its Name, compared in upper case; any other active
            ' child makes the click do nothing.
            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Name.ToUpper = "MarketWatch".ToUpper Then
                CType(ActiveMdiChild, MarketWatch).mnuMarketDepth.PerformClick()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub mnuCombinedSnapWindow_Click(sender As Object, e As EventArgs) Handles mnuCombinedSnapWindow.Click, ToolStripMenuItem5.Click
        Try
            ' Forwards the click to the market watch's own combined snap item, under the same
            ' active-child check as market depth.
            If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Name.ToUpper = "MarketWatch".ToUpper Then
                CType(ActiveMdiChild, MarketWatch).mnuCombinedSnapWindow.PerformClick()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens the spread order window for the spread contract (exchange type P) selected in the
    ''' active market watch.
    ''' </summary>
    Private Sub SpreadOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpreadOrderToolStripMenuItem.Click
        Try
            UserActionLog("MainMDI", "SpreadOrderToolStripMenuItem_Click", g_OrderRequestCode)
            ' Without an active market watch there is no grid to read the selection from, so the
            ' method returns.
            If ActiveMdiChild Is Nothing OrElse ActiveMdiChild.Name.ToUpper <> "MarketWatch".ToUpper Then Exit Sub
            With CType(ActiveMdiChild, MarketWatch).Grid
                ' Row 0 is the grid's header row, so r1 <= 0 means no data row is selected;
                ' non-spread rows are also ignored.
                If .Selection.r1 <= 0 OrElse .Rows(.Selection.r1).Item("Exch Type") <> "P" Then Exit Sub
                ' The Token cell is converted with CLng, so a non-numeric value throws and is
                ' logged by the Catch. Only the token, exchange and client code carry data; the
                ' other arguments are passed as zeros.
                OpenSpreadOrderWindow(0, 0, CLng(.Rows(.Selection.r1).Item("Token")), CStr(.Rows(.Selection.r1).Item("Exch")), g_ClientCode, 0, 0, 0, 0, 0, 0)
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Opens the spread order book, reusing the existing form while the field still holds one.
    ''' </summary>
    Private Sub mnuSpreadOrdBook_Click(sender As Object, e As EventArgs) Handles mnuSpreadOrdBook.Click
        Try
            ' g_LastKPressTime is stamped with the current time, as the other order windows do
            ' before opening.
            g_LastKPressTime = GetDate()
            If frmSpreadOrdBook Is Nothing Then
                frmSpreadOrdBook = New frmSpreadOrderBook
            End If
            frmSpreadOrdBook.MdiParent = Me
            frmSpreadOrdBook.Show()
            ' Activate brings an already open book to the front when the form is reused.
            frmSpreadOrdBook.Activate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub mnuAgentLogin_Click(sender As Object, e As EventArgs) Handles mnuAgentLogin.Click
        Try
            OpenAgentLoginWin()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub mnuAgentLogout_Click(sender As Object, e As EventArgs) Handles mnuAgentLogout.Click
        Try
            ' Logout is requested only when an agent session object exists; otherwise the click
            ' does nothing.
            If g_AgentLogin IsNot Nothing Then g_AgentLogin.AgentLogout()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Asks the caller's security questions; the item is enabled while an agent has a call.
    ''' </summary>
    Private Sub TLClientVerification_Click(sender As Object, e As EventArgs) Handles TLClientVerification.Click
        Try
            If g_AgentLogin IsNot Nothing Then g_AgentLogin.SecurityQuestion()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class

' Wires the main MDI window's menu items, its indices toolbar strip and its scrip-add control to
' their actions. Most menu handlers build a web address, in some cases with the client code from
' AddClientIdtoURL appended, and pass it to OpenWebLinks together with the item's name and text.
' Other handlers open child forms: a fresh modal settings dialog each time, or shared form
' instances that are created on first use and reused afterwards. State is shared through
' module-level values such as g_ClientCode, g_OrderRequestCode, EmpCode and PassWord, and through
' the global form references. Each handler wraps its body in a Try that sends any exception to
' ErrorLog, so a failure is logged and the click simply has no further effect.
Option Explicit On 

Imports System.IO.Ports
Imports MyChart
Imports Mutual_Fund
Imports Surveillance

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegate types available to any part of this partial class for wrapping a method with a
    ''' matching signature; nothing in this file creates or invokes them.
    ''' </summary>
    Private Delegate Sub cbDownloadProgress(ByVal BytesRead As Long)
    Private Delegate Sub cbBcastReceiving(ByVal iTime As UInt32)
    Private Delegate Sub cbUpdateIndices(ByVal objIndiceData As IndicesData)
    Private Delegate Sub cbShowPopup(ByVal bDisplay As Boolean)
    Private Delegate Sub cbWrite2MsgBoard(ByVal sData As String, ByVal bDisplay As Boolean, ByVal OrderType As Short, ByVal sClientCode As String)
    Private Delegate Sub uCreateChart(ByVal BytesReq As Byte())
    Private Delegate Sub uCreatePreviousChart(ByVal BytesReq As Byte())
    Private Delegate Sub cfullUpdateTickList(ByVal frmTickList As frmTickList, ByVal TokenNo As Long, ByVal Symbol As String, _
                                             ByVal IntraDayTick As frmChart.Intraday())
    Private Delegate Sub cUpdateEODChart(ByVal frmChart As frmChart, ByVal TokenNO As Long, ByVal sSymbol As String, ByVal sData As String, ByVal bCtrlKey As Boolean)
    Private Delegate Sub cUpdateChart(ByVal FrmChart As frmChart, ByVal TokenNO As Long, ByVal Symbol As String, ByVal lTime As Date, _
                                          ByVal LastRate As Double, ByVal LastQty As Long, ByVal AvgRate As Double, _
                                          ByVal Data As String, ByVal High As Double, ByVal Low As Double)
    Private Delegate Sub cUpdateClientMapping(ByVal ClientCode As String)
    Private Delegate Sub cServerNotAvlbMag(ByVal RecvType As ReceiverType, ByVal sMsg As String)
    Private Delegate Sub cUpdateConfirmationInOrderWidow(ByVal DR As DataRow, ByVal bForModify As Boolean, ByVal ExchOrderID As Long, ByVal BrokerOrderID As Integer, ByVal LocalOrderID As Short)
    Private Delegate Sub cUSetProgressBarSize(ByVal Value As Long)

    Private Delegate Sub dHeaderText(ByVal ClientCode As String)

    Private Delegate Sub dTradeConfirmationForOdinBooks(ByVal DR As DataRow)
    Private Delegate Sub dUpdateReportsForOdinBooks(ByVal UpdateWindow As UpdateOdinReport, ByVal sClientCode As String)
    Public Delegate Sub dChangeManagerMapping(ByVal ClientCode As String)

    ''' <summary>
    ''' Selects which reports a dUpdateReportsForOdinBooks target should refresh: ALL is 0,
    ''' ORDERREPORT is 1 and TRADEREPORT is 2.
    ''' </summary>
    Public Enum UpdateOdinReport
        ALL = 0
        ORDERREPORT = 1
        TRADEREPORT = 2
    End Enum
#Region "Header Menu Click"
    ''' <summary>
    ''' Report-page handlers in this region share one pattern: compute the client value, append it
    ''' as the cnt query parameter with APP=0, open the page, then disable the menu item.
    ''' </summary>
    Private Sub mnuGainLossSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGainLossSummary.Click
        Try
            Dim sCntID As String = Nothing
            ' The cnt value comes from AddClientIdtoURL applied to the current g_ClientCode, so
            ' each report opens for the client selected at the moment of the click.
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/FrmGainLoss.aspx?cnt=" & sCntID & "&APP=0", mnuGainLossSummary.Name, mnuGainLossSummary.Text)
            ' Disabling happens only after OpenWebLinks returns; if building the address or
            ' opening the page throws, control jumps to Catch and the item stays enabled for
            ' another try.
            mnuGainLossSummary.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDPProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPProfile.Click
        Try
            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/frmProfile.aspx?cnt=" & sCntID & "&APP=0", mnuDPProfile.Name, mnuDPProfile.Text)
            mnuDPProfile.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDPHolding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPHolding.Click
        Try
            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/frmDPHolding.aspx?cnt=" & sCntID & "&APP=0", mnuDPHolding.Name, mnuDPHolding.Text)
            mnuDPHolding.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDPTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPTransaction.Click
        Try
            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/frmDPTransaction.aspx?cnt=" & sCntID & "&APP=0", mnuDPTransaction.Name, mnuDPTransaction.Text)
            mnuDPTransaction.Enabled = False
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDPISINListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDPISINListing.Click
        Try
            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/frmDPISINListing.aspx?cnt=" & sCntID & "&APP=0", mnuDPISINListing.Name, mnuDPISINListing.Text)
            mnuDPISINListing.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuIPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIPO.Click
        Try
            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            ' This page takes no client parameter, so the value computed just above does not reach
            ' the address.
            OpenWebLinks("http://backoffice.example/Reports/IPO.htm", mnuIPO.Name, mnuIPO.Text)
            mnuIPO.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' These handlers open fixed public exchange and regulator sites with no client data in the
    ''' address, then disable their items the same way the report handlers do.
    ''' </summary>
    Private Sub mnuNationalStockExchangeofIndia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNationalStockExchangeofIndia.Click
        Try
            OpenWebLinks("http://www.nseindia.com", mnuNationalStockExchangeofIndia.Name, mnuNationalStockExchangeofIndia.Text)
            mnuNationalStockExchangeofIndia.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuStockExchangeOfMumbai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStockExchangeOfMumbai.Click
        Try
            OpenWebLinks("http://www.bseindia.com", mnuStockExchangeOfMumbai.Name, mnuStockExchangeOfMumbai.Text)
            mnuStockExchangeOfMumbai.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSecuritiesandExchngeBoardofIndia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSecuritiesandExchngeBoardofIndia.Click
        Try
            OpenWebLinks("http://www.sebi.gov.in", mnuSecuritiesandExchngeBoardofIndia.Name, mnuSecuritiesandExchngeBoardofIndia.Text)
            mnuSecuritiesandExchngeBoardofIndia.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCircularsAnnouncements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCircularsAnnouncements.Click
        Try
            OpenWebLinks("http://www.brokerhome.example/trade/strategy.html", mnuCircularsAnnouncements.Name, mnuCircularsAnnouncements.Text)
            mnuCircularsAnnouncements.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSolroRiaWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSolroRiaWebsite.Click
        Try
            OpenWebLinks("http://www.brokerhome.example", mnuSolroRiaWebsite.Name, mnuSolroRiaWebsite.Text)
            mnuSolroRiaWebsite.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuPrivacyPolicy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrivacyPolicy.Click
        Try
            OpenWebLinks("http://www.discountbroker.example/priv.html", mnuPrivacyPolicy.Name, mnuPrivacyPolicy.Text)
            mnuPrivacyPolicy.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuDisclaimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisclaimer.Click
        Try
            OpenWebLinks("http://www.discountbroker.example/disc.html", mnuDisclaimer.Name, mnuDisclaimer.Text)
            mnuDisclaimer.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuRBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRBI.Click
        Try
            OpenWebLinks("http://rbi.org.in/Scripts/BS_FiiUSer.aspx", mnuRBI.Name, mnuRBI.Text)
            mnuRBI.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most handlers in this region, this one and the margin-details handler below leave
    ''' their menu items enabled, so they can be clicked again.
    ''' </summary>
    Private Sub mnuNSESymbolList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNSESymbolList.Click
        Try
            OpenWebLinks("http://www.discountbroker.example/5pit/nselist.asp", mnuNSESymbolList.Name, mnuNSESymbolList.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSpanMarginDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpanMarginDetails.Click
        Try
            OpenWebLinks("http://www.discountbroker.example/5pit/spma.asp", mnuSpanMarginDetails.Name, mnuSpanMarginDetails.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuHoldingPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHoldingPL.Click
        Try

            Dim sCntID As String = Nothing
            sCntID = AddClientIdtoURL(g_ClientCode)
            OpenWebLinks("http://backoffice.example/Reports/OutStandingReport.aspx?cnt=" & sCntID & "&APP=0", mnuHoldingPL.Name, mnuHoldingPL.Text)

            mnuHoldingPL.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)


        End Try

    End Sub

    Private Sub mnuFormFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFormFormats.Click
        Try
            OpenWebLinks("http://backoffice.example/reports/trdfrmformat.html", mnuFormFormats.Name, mnuFormFormats.Text)
            mnuFormFormats.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the settings dialog modally, building a new frmMainSetting on every click so no state
    ''' carries over from an earlier opening.
    ''' </summary>
    Private Sub mnuToolSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolSettings.Click
        Try
            ' When CheckTerminalLock reports a lock, the handler returns before logging the action
            ' or opening anything.
            If CheckTerminalLock() = True Then Exit Sub
            UserActionLog("MainMDI", "MnuSettings_Click", g_OrderRequestCode)
            ' Any previous reference is dropped before a new instance is assigned to the shared
            ' objMainSetting field.
            If objMainSetting IsNot Nothing Then objMainSetting = Nothing
            objMainSetting = New frmMainSetting
            objMainSetting.Left = 400
            objMainSetting.Top = 300
            objMainSetting.ShowInTaskbar = False
            ' ShowDialog blocks this handler until the dialog closes; only after that is the
            ' shared reference cleared, so objMainSetting is non-null just while the dialog is
            ' open.
            objMainSetting.ShowDialog()
            objMainSetting = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Routes a click on the indices strip by the clicked item's name prefix: names starting with
    ''' "99" open one intraday chart, names starting with "0" open another, and anything else opens
    ''' the indices window.
    ''' </summary>
    Private Sub MyIndiceStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MyIndiceStrip.ItemClicked
        Try
            If e.ClickedItem.Name.StartsWith("99") = True Then
                Dim iChange As Double = 0
                ' Both keyed items must exist; otherwise the change passed to the chart stays 0.
                ' And evaluates both ContainsKey calls, which is harmless here.
                If (MyIndiceStrip.Items.ContainsKey("99-1") And MyIndiceStrip.Items.ContainsKey("99-2")) Then
                    ' The change is the first item's text minus the second's; for example texts
                    ' "1500.25" and "1490.00" give 10.25. Text that CDbl cannot parse throws, and
                    ' the Catch logs it without opening a chart.
                    iChange = CDbl(MyIndiceStrip.Items("99-1").Text) - CDbl(MyIndiceStrip.Items("99-2").Text)
                End If
                ' The token number, symbol and the code letters are literals fixed in this call;
                ' only the computed change varies between clicks.
                OpenIntradayChart(False, 999901, "SENSEX", iChange, "B", "C", 0)
            ElseIf e.ClickedItem.Name.StartsWith("0") Then
                ' This branch always passes a change of 0, since no difference is computed for it.
                OpenIntradayChart(False, 20000, "NIFTY", 0, "N", "C", 0)
            Else
                OpenIndiceWindow()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MyIndiceStrip_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyIndiceStrip.MouseUp
        Try
            ' A left-button release on the strip opens the indices window only when no item is
            ' under the pointer; item clicks are handled by ItemClicked.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso MyIndiceStrip.GetItemAt(e.X, e.Y) Is Nothing Then OpenIndiceWindow()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses one shared activation form, creating it only when the global reference is Nothing,
    ''' and refreshes its user ID on every opening.
    ''' </summary>
    Private Sub mnuClientActivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClientActivation.Click
        Try
            If g_ClientAtivation Is Nothing Then g_ClientAtivation = New frmClientActivation
            ' ClrElm runs before UserID is assigned, so the user ID set below is not subject to
            ' it.
            Module1.ClrElm(g_ClientAtivation)
            g_ClientAtivation.UserID = g_OrderRequestCode
            g_ClientAtivation.MdiParent = Me
            g_ClientAtivation.WindowState = FormWindowState.Normal
            g_ClientAtivation.StartPosition = FormStartPosition.CenterParent
            g_ClientAtivation.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like client activation, this reuses one shared form, refreshing its user ID and password
    ''' from the current globals on each opening.
    ''' </summary>
    Private Sub mnuWire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWire.Click
        Try
            If g_Wire Is Nothing Then g_Wire = New frmWire
            g_Wire.UserID = g_OrderRequestCode
            g_Wire.UserPass = PassWord
            g_Wire.MdiParent = Me
            g_Wire.WindowState = FormWindowState.Normal
            g_Wire.StartPosition = FormStartPosition.CenterParent
            ' Here ClrElm runs after UserID and UserPass are assigned, the reverse of the order
            ' used in the activation handler.
            Module1.ClrElm(g_Wire)
            g_Wire.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuGurukul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGurukul.Click
        Try

            Dim sURL As String

            ' Only the first three characters of EmpCode are compared, and the test is
            ' case-sensitive. An empty code and the prefixes "Own" and "Man" get the shared learning
            ' page; every other code goes to the trainee page with EmpCode appended as the UserId query value.
            If (EmpCode = "" OrElse EmpCode.StartsWith("Own", StringComparison.Ordinal) OrElse EmpCode.StartsWith("Man", StringComparison.Ordinal)) Then
                sURL = "http://learning.brokerhome.example/Gurukul.aspx"
            Else
                sURL = "http://staff.brokerhome.example/surveytest/TraineeWelcome.aspx?UserId=" & EmpCode
            End If

            OpenWebLinks(sURL, mnuGurukul.Name, mnuGurukul.Text)

            ' The item is disabled only after OpenWebLinks succeeds, matching the report handlers
            ' above.
            mnuGurukul.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)


        End Try

    End Sub

    ''' <summary>
    ''' Chooses between the same shared learning page and an online test login page, using EmpCode
    ''' as in the handler above.
    ''' </summary>
    Private Sub mnuBAQTTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBAQTTest.Click
        Try

            Dim sURL As String

            ' Substring(0, 3) needs at least three characters; a non-empty EmpCode shorter than
            ' that throws, the Catch logs it, and no page opens.
            If (EmpCode = "" OrElse EmpCode.Substring(0, 3) = "Own" OrElse EmpCode.Substring(0, 3) = "Man") Then

                sURL = "http://learning.brokerhome.example/Gurukul.aspx"
            Else
                ' Unlike the trainee page in the handler above, this address carries no employee
                ' code.
                sURL = "http://staff.brokerhome.example/surveytest/onlinelogin.aspx"

            End If

            OpenWebLinks(sURL, mnuBAQTTest.Name, mnuBAQTTest.Text)


            mnuBAQTTest.Enabled = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)


        End Try

    End Sub

    ''' <summary>
    ''' Raised by the scrip-add control, this sends the new scrip to the mutual-fund market watch or
    ''' to the regular market watch, depending on the exchange type.
    ''' </summary>
    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String) Handles ScripAdd1.OnScripAdd
        Try
            ' Both sides are upper-cased, so "m" and "M" both take the mutual-fund route; a
            ' Nothing ExchType throws and is logged.
            If (ExchType.ToUpper = "M".ToUpper) Then
                ' Only the mutual-fund route receives the scrip code, exchange and type as
                ' arguments.
                SendScripInMutualFundMW(Scripcode, Exch, ExchType)
            Else
                ' No scrip details are passed on this route.
                SendScripInMW()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared mutual-fund market watch, creating it only on first use, and then loads it
    ''' through the Mutual_Fund module.
    ''' </summary>
    Private Sub mnuMFMarketWatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMFMarketWatch.Click
        Try
            If MFMarketWatch Is Nothing Then MFMarketWatch = New frmMarketWatch
            MFMarketWatch.MdiParent = Me
            Module1.ClrElm(MFMarketWatch)
            MFMarketWatch.StartPosition = FormStartPosition.CenterParent
            MFMarketWatch.Show()
            ' ShowMFMarketWatch1 runs after Show, so it is handed a form that is already displayed
            ' in the MDI parent.
            Mutual_Fund.Module1.ShowMFMarketWatch1(MFMarketWatch)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared mutual-fund report form, creating it on first use and reusing it
    ''' afterwards.
    ''' </summary>
    Private Sub mnuMFReportBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMFReportBook.Click
        Try
            If MFReport Is Nothing Then MFReport = New frmMFReport
            MFReport.MdiParent = Me
            MFReport.Show()
            ' ShowMFReport11 is called after Show, so the report form is already visible in the
            ' MDI parent when it is handed over.
            Mutual_Fund.Module1.ShowMFReport11(MFReport)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

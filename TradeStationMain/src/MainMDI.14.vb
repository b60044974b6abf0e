' Handles a set of main-window menu and toolbar actions: it opens the offer-for-sale and
' offer-to-buy bidding dashboards as child windows, opens web pages for margin, IPO, portfolio and
' exchange links, starts cover orders, switches the home and market panels, relaunches the
' program, and opens a prefilled order window from a data row. It also keeps the two index slots
' on the toolbar current by moving updates onto the UI thread, and it builds the two-index
' subscription request that goes out over TCP. The bidding forms are kept in m_frmOFS and
' m_frmOFB, and their confirmation handler is attached only when each form is first created.
' Several handlers also refresh g_LastKPressTime on every user action.
Imports TradeStationMain.WatchlistDoc
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Deployment.Application
Imports CefSharp
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    Private Sub mnuOFS_Click(sender As Object, e As EventArgs) Handles mnuOFS.Click
        Try
            UserActionLog("MainMDI", "mnuMFMarketWatch_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            ' While the field holds a form, later clicks reuse it, so OFSOrderConfirmation is
            ' subscribed once per form instance rather than once per click.
            If m_frmOFS Is Nothing Then
                m_frmOFS = New Bidder.frmDashBoard
                AddHandler m_frmOFS.OFSOrderConfirmation, AddressOf OFSOrderConfirmation
            End If

            m_frmOFS.MdiParent = Me
            m_frmOFS.StartPosition = FormStartPosition.CenterParent
            m_frmOFS.Show()
            ' The market status is checked after Show, so the dashboard is already a visible child
            ' window when either the message box appears or ShowOFSDashBoard runs.
            If Bidder.OFSMktStatus = False Then
                MsgBox("No open issues available in OFS Market", MsgBoxStyle.Information, "Offer For Sell")
                m_frmOFS.Close()
            Else
                Bidder.ShowOFSDashBoard(m_frmOFS)
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Margin"
    Private Sub mnuBrkrgPlan_Click(sender As Object, e As EventArgs) Handles mnuBrkrgPlan.Click
        Try

            ' This handler only disables its own menu item and opens nothing.
            mnuBrkrgPlan.Enabled = False

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each click creates a new browser child window and stores it in the shared ObjWeb field. The
    ''' menu item is then disabled, so this item cannot open a second window.
    ''' </summary>
    Private Sub mnuCommManagerMargin_Click(sender As Object, e As EventArgs) Handles mnuCommManagerMargin.Click
        Try
            Dim m_QueryString As String
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.Text = mnuCommManagerMargin.Text
            ObjWeb.ShowingCont = mnuCommManagerMargin.Name
            ' The client code goes through AddClientIdtoURL before it is placed in the "cnt"
            ' parameter, and "Lnt" carries iClientType.
            Dim EncryptClientCode As String = AddClientIdtoURL(g_OrderRequestCode)
            ' m_QueryString has no value yet, and VB treats it as an empty string when
            ' concatenating. The result is therefore only the parameter list, for example
            ' "cnt=<value>&APP=0&Lnt=1" when iClientType is 1.
            m_QueryString = m_QueryString & "cnt=" & EncryptClientCode & "&APP=0" & "&Lnt=" & iClientType
            ObjWeb.WebDisplay.ScriptErrorsSuppressed = True
            ObjWeb.WebDisplay.Navigate(m_QueryString)
            ' The page is opened for g_OrderRequestCode alone, so the client-code label, the input
            ' and the show button are hidden.
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False
            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.Top = 0
            ObjWeb.Left = 0
            ObjWeb.Show()
            mnuCommManagerMargin.Enabled = False
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This handler has the same steps as the commodity margin handler but is tied to the equity
    ''' menu item, so changes to one should be mirrored in the other.
    ''' </summary>
    Private Sub mnuEQManagerMargin_Click(sender As Object, e As EventArgs) Handles mnuEQManagerMargin.Click
        Try
            Dim m_QueryString As String
            ObjWeb = New frmwebBrowser
            ObjWeb.MdiParent = Me
            ObjWeb.Text = mnuEQManagerMargin.Text
            ObjWeb.ShowingCont = mnuEQManagerMargin.Name
            Dim EncryptClientCode As String = AddClientIdtoURL(g_OrderRequestCode)
            m_QueryString = m_QueryString & "cnt=" & EncryptClientCode & "&APP=0" & "&Lnt=" & iClientType
            ObjWeb.WebDisplay.ScriptErrorsSuppressed = True
            ObjWeb.WebDisplay.Navigate(m_QueryString)
            ObjWeb.lblClientCode.Visible = False
            ObjWeb.quavotraClientCode.Visible = False
            ObjWeb.btnShow.Visible = False
            ObjWeb.WebDisplay.Dock = DockStyle.Fill
            ObjWeb.Top = 0
            ObjWeb.Left = 0
            ObjWeb.Show()
            mnuEQManagerMargin.Enabled = False
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
#End Region


    Private Sub btnLoginLogout_Click(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' The first slot (lblIndiceID1) drives the Nifty labels and the second slot (lblIndiceID2)
    ''' drives the Sensex labels. IndiceID is matched against the trimmed text of each slot's ID
    ''' label, and the function returns True when a slot matched and was updated.
    ''' </summary>
    Public Function UpdateIndicesToolbar(IndiceID As Integer, IndiceLtp As Double, IndiceChange As Double, IndicePerChange As Double) As Boolean

        Try
            ' When called off the UI thread, the function calls itself through Invoke, which waits
            ' for the update to finish. The return value is then found by comparing the ID labels
            ' again.
            If Me.InvokeRequired Then
                Dim _uUpdateIndicesToolbar As New uUpdateIndicesToolbar(AddressOf UpdateIndicesToolbar)
                Me.Invoke(_uUpdateIndicesToolbar, New Object() {IndiceID, IndiceLtp, IndiceChange, IndicePerChange})
                If lblIndiceID1.Text.Trim = IndiceID.ToString Or lblIndiceID2.Text.Trim = IndiceID.ToString Then
                    Return True
                Else
                    Return False
                End If
            Else
                If lblIndiceID1.Text.Trim = IndiceID.ToString Then
                    lblNiftyLTP.Text = String.Format("{0:#0.00}", IndiceLtp)
                    ' IndicePerChange is a fraction, so a change of 12.5 with IndicePerChange
                    ' 0.0054 displays as "12.50(0.54%)". The format "#0.00" keeps at least one
                    ' integer digit and two decimals, so -0.4 shows as "-0.40".
                    lblNiftyChange.Text = String.Format("{0:#0.00}", IndiceChange) & "(" & String.Format("{0:#0.00}", (IndicePerChange * 100)) & "%)"
                    ' A zero change counts as a rise and gets green text and the up arrow.
                    If IndiceChange >= 0 Then
                        lblNiftyChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                        imgNiftyIndicator.Image = My.Resources.uparrow
                    Else
                        lblNiftyChange.ForeColor = ColorTranslator.FromHtml("#E00000")
                        imgNiftyIndicator.Image = My.Resources.downarrow
                    End If
                    Return True
                ElseIf lblIndiceID2.Text.Trim = IndiceID.ToString Then
                    lblSensexLtp.Text = String.Format("{0:#0.00}", IndiceLtp)
                    lblSensexChange.Text = String.Format("{0:#0.00}", IndiceChange) & "(" & String.Format("{0:#0.00}", (IndicePerChange * 100)) & "%)"
                    If IndiceChange >= 0 Then
                        lblSensexChange.ForeColor = ColorTranslator.FromHtml("#5fb000")
                        imgSensexIndicator.Image = My.Resources.uparrow
                    Else
                        lblSensexChange.ForeColor = ColorTranslator.FromHtml("#E00000")
                        imgSensexIndicator.Image = My.Resources.downarrow
                    End If
                    Return True

                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Any exception returns True, the same value as a matched update.
            Return True
        End Try
    End Function
    Private Sub btnCustomerService_Click(sender As Object, e As EventArgs)
        Try

            UserActionLog("MainMDI", "btnCustomerService_Click", g_OrderRequestCode)
            objCustomerServiceUs = New frmCustomerCare()
            objCustomerServiceUs.MdiParent = Me
            objCustomerServiceUs.Show()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Subscribes to the first two indices returned by GroupHandler.GetIndices. ReDim with 49
    ''' creates 50 detail entries, of which only entries 0 and 1 are filled. NoOfScrips = 2 gives
    ''' the count of entries in use.
    ''' </summary>
    Public Sub SendIndicesRquest()
        Try
            Dim m_stIndicesReq As IndicesRequest
            Dim ar(,) As String
            ar = GroupHandler.GetIndices()
            ReDim m_stIndicesReq.IndiceDetail(49)

            ' Column 0 of each row is split on "-" and the first part is read as the token, so a
            ' row text of "26000-X" gives token 26000. If there are fewer than two rows or the
            ' token is not numeric, the exception goes to ErrorLog and nothing is sent.
            m_stIndicesReq.IndiceDetail(0).Token = CUInt(ar(0, 0).Split("-"c)(0))
            m_stIndicesReq.IndiceDetail(1).Token = CUInt(ar(1, 0).Split("-"c)(0))

            m_stIndicesReq.MsgHeader.MsgCd = MessageCodes.Indices_AddRequest
            ' MsgLen is the marshalled size of the whole structure, and BuildByteArr then turns
            ' the structure into the bytes that are sent.
            m_stIndicesReq.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(m_stIndicesReq)
            m_stIndicesReq.NoOfScrips = 2
            m_stIndicesReq.DownloadComplete = 1
            Dim m_Sendbuf() As Byte
            m_Sendbuf = BuildByteArr(m_Sendbuf, m_stIndicesReq)
            ' On VSAT connections the request is built but never sent.
            If stLogin.ConnectionType <> ClientConnectionTypes.VSAT Then
                TCPWraper.SendDataToServer(m_Sendbuf, "SendIndicesRquest")
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both menu items share this handler. Both fonts are first reset to regular, then the clicked
    ''' item is made bold and its panel is shown and brought to the front. The sender's Name decides
    ''' which branch runs.
    ''' </summary>
    Private Sub MenuNewHome_Click(sender As Object, e As EventArgs) Handles MenuNewHome.Click, menuNewMarket.Click
        Try
            Dim fontEnabled = New System.Drawing.Font("Segoe UI", 8, FontStyle.Regular)
            Dim fontDisabled = New System.Drawing.Font("Segoe UI", 8, FontStyle.Bold)
            MenuNewHome.Font = fontEnabled
            menuNewMarket.Font = fontEnabled
            Dim menuItem As ToolStripMenuItem = sender

            If menuItem.Name = MenuNewHome.Name Then
                pnlMarket.Visible = False
                MenuNewHome.Font = fontDisabled
                pnlHome.Visible = True
                pnlHome.BringToFront()
            ElseIf menuItem.Name = menuNewMarket.Name Then
                pnlHome.Visible = False
                menuNewMarket.Font = fontDisabled
                pnlMarket.Visible = True
                pnlMarket.BringToFront()
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This button, and each toolbar button after it up to the IPO handler, only opens the
    ''' drop-down of the matching menu.
    ''' </summary>
    Private Sub btnMyAccount_Click(sender As Object, e As EventArgs) Handles btnMyAccount.Click
        tsdMyProfile.ShowDropDown()
    End Sub

    Private Sub btnSnapQuotes_Click(sender As Object, e As EventArgs) Handles btnSnapQuotes.Click
        TSmSnapQuote.ShowDropDown()
    End Sub

    Private Sub btnSpecialOrders_Click(sender As Object, e As EventArgs) Handles btnSpecialOrders.Click
        TSMSpecialOrders.ShowDropDown()
    End Sub

    Private Sub btnAnalysis_Click(sender As Object, e As EventArgs) Handles btnAnalysis.Click
        TSMAnalysis.ShowDropDown()
    End Sub

    Private Sub btnWatchList_Click(sender As Object, e As EventArgs) Handles btnWatchList.Click
        tsdMarketWatch.ShowDropDown()
    End Sub

    Private Sub btnOthersSettings_Click(sender As Object, e As EventArgs) Handles btnOthersSettings.Click
        tsdSettings.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The window is identified by the button's name and text. After it opens, mnuLedger is
    ''' disabled, not btnIPO.
    ''' </summary>
    Private Sub btnIPO_Click(sender As Object, e As EventArgs) Handles btnIPO.Click
        Try
            OpenWebLinks("https://reports.tradingfirm.example/myaccount/IPO.aspx?", btnIPO.Name, btnIPO.Text, True, False)
            mnuLedger.Enabled = False

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnMutualFund1_Click(sender As Object, e As EventArgs) Handles btnMutualFund1.Click
        tsdMutualFund.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Both menu items share this handler, and either one opens the page under mnuPortfolioAcc's
    ''' name and text, with "PF" as the extra argument. Afterwards mnuDelayedPayin is disabled.
    ''' </summary>
    Private Sub mnuPortfolioTracker_Click(sender As Object, e As EventArgs) Handles mnuPortfolioTracker.Click, mnuPortfolioAcc.Click
        Try
            OpenWebLinksV2("https://login.tradingfirm.example/?returnurl=https://myreports.tradingfirm.example?", mnuPortfolioAcc.Name, mnuPortfolioAcc.Text, True, False, "PF")
            mnuDelayedPayin.Enabled = False

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The main form is disposed first. g_CMDParameter_Version is then set to "NEWVERSION", and
    ''' TradeStation.exe is started from the startup folder. Its path is quoted so that spaces
    ''' survive, and the quality and version parameters follow as two space-separated arguments. End
    ''' then stops this process straight away, so the Catch can only see failures from Dispose or
    ''' Shell.
    ''' </summary>
    Private Sub mnuDownloadLtVer_Click(sender As Object, e As EventArgs) Handles mnuDownloadLtVer.Click
        Try
            Dispose()
            g_CMDParameter_Version = "NEWVERSION"
            Shell("""" & IO.Path.Combine(Application.StartupPath, "TradeStation.exe") & """ " & g_CMDParameter_Quality & " " & g_CMDParameter_Version, AppWinStyle.MaximizedFocus)
            End
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Cover buy and cover sell both open the super multiple order window with order kind "C" and
    ''' differ only in side.
    ''' </summary>
    Private Sub MnucoverBuy_Click(sender As Object, e As EventArgs) Handles MnucoverBuy.Click
        Try
            UserActionLog("MainMDI", "MnucoverBuy_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            OpenSuperMultipleOrder(OrderBuySell.Buy, "C", False, False)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub MnucoverSell_Click(sender As Object, e As EventArgs) Handles MnucoverSell.Click
        Try
            UserActionLog("MainMDI", "MnucoverSell_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            OpenSuperMultipleOrder(OrderBuySell.Sell, "C", False, False)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' This follows the offer-for-sale pattern but uses m_frmOFB, OFBMktStatus and
    ''' ShowOFBDashBoard. It shares the same confirmation handler.
    ''' </summary>
    Private Sub mnuOTB_Click(sender As Object, e As EventArgs) Handles mnuOTB.Click
        Try
            UserActionLog("MainMDI", "OfferForBuyOFBToolStripMenuItem_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            If m_frmOFB Is Nothing Then
                m_frmOFB = New Bidder.frmOTB
                AddHandler m_frmOFB.OFSOrderConfirmation, AddressOf OFSOrderConfirmation
            End If

            m_frmOFB.MdiParent = Me
            m_frmOFB.StartPosition = FormStartPosition.CenterParent
            m_frmOFB.Show()
            If Bidder.OFBMktStatus = False Then
                MsgBox("No open issues available in OTB Market", MsgBoxStyle.Information, "Offer To Buy")
                m_frmOFB.Close()
            Else
                Bidder.ShowOFBDashBoard(m_frmOFB)
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' An OFS bid's confirmation is shown and written to the message board with its client code,
    ''' as the mutual-fund order confirmations are.
    ''' </summary>
    Private Sub OFSOrderConfirmation(ByVal sMessage As String, ByVal ClientCode As String)
        ' The message is shown as a confirmation before it is written to the message board.
        Try
            ConfirmationsMess(sMessage, False)
            Write2MsgBoard(sMessage, ClientCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This has the same steps as mnuOFS_Click and shares m_frmOFS, so either menu item reuses the
    ''' same dashboard form.
    ''' </summary>
    Private Sub mnuOfferforSell_Click(sender As Object, e As EventArgs) Handles mnuOfferforSell.Click
        Try
            UserActionLog("MainMDI", "mnuMFMarketWatch_Click", g_OrderRequestCode)
            g_LastKPressTime = GetDate()
            If m_frmOFS Is Nothing Then
                m_frmOFS = New Bidder.frmDashBoard
                AddHandler m_frmOFS.OFSOrderConfirmation, AddressOf OFSOrderConfirmation
            End If

            m_frmOFS.MdiParent = Me
            m_frmOFS.StartPosition = FormStartPosition.CenterParent
            m_frmOFS.Show()
            If Bidder.OFSMktStatus = False Then
                MsgBox("No open issues available in OFS Market", MsgBoxStyle.Information, "Offer For Sell")
                m_frmOFS.Close()
            Else
                Bidder.ShowOFSDashBoard(m_frmOFS)
            End If

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the exchange's public site in a window titled with the exchange's name, then disables
    ''' this menu item.
    ''' </summary>
    Private Sub mnucommoditylink_Click(sender As Object, e As EventArgs) Handles mnucommoditylink.Click
        Try

            OpenWebLinks("https://www.mcxindia.com/", mnucommoditylink.Name, "Multi Commodity Exchange of India Ltd. (MCX)", False, True)
            mnucommoditylink.Enabled = False

        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds order-window arguments from an order record row and opens either the SM window or the
    ''' ODIN window. Mismatched field types surface as exceptions and are logged.
    ''' </summary>
    Public Sub OpenPrefilledOrderWindow(DR As DataRow)
        Try
            Dim _OrderType As emOrderType
            ' RequestType "P", "M" and "C" open the window as a place (0), modify (1) or cancel
            ' (2); any other value leaves _OrderType at its default value, a place.
            If DR("RequestType") = "P" Then
                _OrderType = emOrderType.Order
            ElseIf DR("RequestType") = "M" Then
                _OrderType = emOrderType.SuperMultiple
            ElseIf DR("RequestType") = "C" Then
                _OrderType = emOrderType.SmartOrder
            End If
            ' getCurrentRate is called before the scrip lookup, so it runs even when the method
            ' later returns without opening a window.
            Dim m_ScripCode As Long = Convert.ToInt64(DR("ScripCode"))
            ' BuySell "B" maps to 0. Any other value, including an empty one, maps to 1.
            Dim m_BuySell As Short = IIf(DR("BuySell") = "B", 0, 1)
            Dim m_MarketIfTouched As Long
            Dim m_ExpiryDate As String
            ' Only when WithSL is "Y" is the trigger enabled and SLTriggerRate passed; otherwise 0
            ' is passed as the trigger rate.
            Dim m_IsTriggerbyRateAllowed As Boolean = IIf(DR("WithSL") = "Y", True, False)
            Dim _CurrentRate As Double = getCurrentRate(m_ScripCode, m_BuySell, DR("Exch"), DR("ExchType"))
            Dim objTemp As ScripMasterForHashTbl = New ScripMasterForHashTbl
            ' The lookup key joins Exch, ExchType and ScripCode with no separator, so "N", "C" and
            ' 22 give "NC22". A scrip that is not cached opens no window.
            If g_ScripInHash.ContainsKey(DR("Exch") & DR("ExchType") & DR("ScripCode")) Then
                objTemp = g_ScripInHash(DR("Exch") & DR("ExchType") & DR("ScripCode"))
            Else
                Return
            End If
            ' OrderQtyForSmartOrder is shared state. A nonzero value set earlier takes priority
            ' over the row's Qty, and Qty is used only when the value is zero.
            If OrderQtyForSmartOrder = 0 Then OrderQtyForSmartOrder = DR("Qty")
            ' Expiry is stored as seconds counted from 1980 and is shown as day, abbreviated month
            ' and four-digit year.
            m_ExpiryDate = Format(SecondsFrom1980ToDt(objTemp.Expiry), "dd/MMM/yyyy")
            ' m_MarketIfTouched is 0 for emOrderType.Order and OldBrokerOrderId otherwise. Only
            ' the ODIN call uses it; the SM call passes BrokerOrderId in that position.
            m_MarketIfTouched = IIf(_OrderType = emOrderType.Order, 0, DR("OldBrokerOrderId"))
            ' OrderFor "S" or "C" opens the SM window. Any other value opens the ODIN window,
            ' which also receives the order validity fields and trailing default arguments.
            If (DR("OrderFor") = "S" Or DR("OrderFor") = "C") Then
                OpenOrderWindowForSM(_OrderType, m_BuySell, DR("Exch"), DR("ExchType"),
                                  m_ScripCode, DR("ScripName"), objTemp.Series, DR("Rate"),
                                  _CurrentRate, OrderQtyForSmartOrder, DR("DisclosedQty"), m_IsTriggerbyRateAllowed, DR("ClientCode"), IIf(m_IsTriggerbyRateAllowed, DR("SLTriggerRate"), 0), False, IIf(DR("AtMarket") = "Y", True, False), getInstrumentType(m_ScripCode), m_ExpiryDate, objTemp.StrikeRate, objTemp.CpType, DR("ExchOrderId"), DR("OldOrderQty"), DR("TradedQty"), DR("ExchOrderTime"), IIf(DR("AfterHours") = "Y", True, False), DR("BrokerOrderId"), False, DR("PropriteryOrd"), DR("TerminalID"), objTemp.Category, DR("OrderFor"), False, False, False, IIf(DR("SLTriggered") = "Y", True, False))
            Else
                OpenOrderWindowForODIN(_OrderType, m_BuySell, DR("Exch"), DR("ExchType"),
                                 m_ScripCode, DR("ScripName"), objTemp.Series, DR("Rate"),
                                 _CurrentRate, OrderQtyForSmartOrder, DR("DisclosedQty"), m_IsTriggerbyRateAllowed, DR("ClientCode"), IIf(m_IsTriggerbyRateAllowed, DR("SLTriggerRate"), 0), False, IIf(DR("AtMarket") = "Y", True, False), getInstrumentType(m_ScripCode), m_ExpiryDate, objTemp.StrikeRate, objTemp.CpType, DR("ExchOrderId"), DR("OldOrderQty"), DR("TradedQty"), DR("ExchOrderTime"), IIf(DR("AfterHours") = "Y", True, False), m_MarketIfTouched, False, DR("PropriteryOrd"), DR("TerminalID"), objTemp.Category, DR("OrderFor"), False, False, False, IIf(DR("SLTriggered") = "Y", True, False), DR("OrderValidityUpto"), DR("OrderValidity"), False, False, 0, "")
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class

' Switches the order-entry form among cash equity, derivatives and currency, commodity and
' mutual-fund panels, and records the chosen exchange and segment in m_Exch1 and m_ExchType1 for
' the order code that runs later. The segment combo and the NSE/BSE radio handlers show a panel,
' dock it just below the exchange group box, resize the form and rebind AcceptButton and
' CancelButton so Enter and Esc act on the visible panel. The buy/sell combo sets m_BuySell and
' toggles the mutual-fund controls, and the purchase-type handler then decides whether the folio
' field is editable. PopulateOtherLabels moves itself onto the UI thread and fills the last-trade
' labels from cached broadcast data. Placing a mutual-fund order validates the order, asks for
' confirmation, takes the next shared local order ID, sends the order and closes the form.
Option Strict Off
Option Explicit On

Imports System.ComponentModel.BackgroundWorker
Imports Utility

Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Has the same signature as PopulateOtherLabels so that method can pass itself to
    ''' Control.Invoke.
    ''' </summary>
    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)

    Public Delegate Sub AddScripsEventHandler(ByVal sScripCodes As ArrayList)

#Region "Variables and Constants Declaration"

    ''' <summary>
    ''' NONE is value 0, so a field of this type that was never assigned reads as NONE.
    ''' </summary>
    Public Enum enumExch
        NONE
        NSE
        BSE
        MCX
    End Enum

    ''' <summary>
    ''' NONE is value 0, the default of an unassigned field; the order of the other members does not
    ''' follow the ExchType combo indexes.
    ''' </summary>
    Public Enum enumExchType
        NONE
        Cash
        Fno
        Commodity
        Currency
        MF
    End Enum

#End Region

#Region "Form Functions, & Subs"

    ''' <summary>
    ''' Index order in ExchType is 0 cash, 1 and 2 derivatives, 3 commodity, 4 currency, 5 mutual
    ''' fund. The equity, derivatives, commodity and mutual fund panels are hidden first, so only
    ''' the selected one is left visible.
    ''' </summary>
    Private Sub ExchType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExchType.SelectedIndexChanged
        Try

            PanelEQ.Visible = False
            PanelFO.Visible = False
            PanelCommodity.Visible = False
            PanelMF.Visible = False
            ' The cash branch always forces NSE, and it clears the symbol, code, series, quantity
            ' and price fields of the equity panel.
            If ExchType.SelectedIndex = 0 Then
                cmbExchange.SelectedIndex = 0
                rdbNSE.Checked = True
                m_Exch1 = enumExch.NSE
                m_ExchType1 = enumExchType.Cash

                PanelEQ.Visible = True
                ' Every branch sets the height to 315, and every branch except mutual fund sets
                ' the width to 800.
                Me.Height = 315
                Me.Width = 800
                ' The panel is placed one pixel below the group box; for example, a box with Top
                ' 10 and Height 40 puts the panel's Top at 51.
                PanelEQ.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelEQ.Left = GBoxExch.Left


                txtTotQtyEQ.Focus()
                ' Rebinding these buttons makes Enter place the order and Esc close the form from
                ' the panel that is now visible.
                AcceptButton = btnPlaceEQ
                CancelButton = btnCloseEQ
                cmbProCliEQ.SelectedIndex = 0
                cmbOrderTypeEQ.SelectedIndex = 0
                cmbValidityEQ.SelectedIndex = 0
                ' A guest login disables placing orders. This handler never re-enables the button,
                ' so it stays disabled after a later segment change.
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnPlaceEQ.Enabled = False
                End If
                ' This later Focus call wins, so focus ends in the client code box and not in the
                ' quantity box.
                txtClientCode.Focus()
                quavotraSymbolEQ.Text = ""
                quavotraCodeEQ.Text = ""
                quavotraSeriesEQ.Text = ""
                txtTotQtyEQ.Text = "0"
                txtDisQtyEQ.Text = "0"
                txtPriceEQ.Text = "0.00"
                txtTrigPriceEQ.Text = "0.00"

                ' The symbol fields were just cleared, so no scrip is selected; the depth panel is
                ' hidden and the no-scrip label is shown instead.
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
            ElseIf ExchType.SelectedIndex = 1 Then ' N/F
                rdbExchangeFO.Checked = True
                m_ExchType1 = enumExchType.Fno
                PanelFO.Visible = True
                Me.Height = 315
                Me.Width = 800
                PanelFO.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelFO.Left = GBoxExch.Left
                AcceptButton = btnPlaceFO
                CancelButton = btnCloseFO
                cmbProCliFO.SelectedIndex = 0
                cmbOrderTypeFO.SelectedIndex = 0
                cmbValidityFO.SelectedIndex = 0
                quavotraInstrumentFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                cmbExpiryFO.Enabled = False
                cmbStrikePriceFO.Enabled = False
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnPlaceFO.Enabled = False
                End If
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.Text = ""
                cmbOptTypeFO.Text = ""
                cmbStrikePriceFO.Text = ""
                ' Unlike the index 2 and 4 branches, this branch leaves the range as it is, so
                ' assigning 0 relies on that range containing 0; otherwise NumericUpDown throws
                ' and the Catch below logs it.
                nudQtyFO.Value = 0
                ' An Integer is assigned to Text here, which Option Strict Off turns into the
                ' string "0".
                quavotraDisQtyFO.Text = 0
                quavotraLimitPriceFO.Text = "0.00"
                quavotraTriggerPriceFO.Text = "0.00"

                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
                txtClientCode.Focus()
            ElseIf ExchType.SelectedIndex = 2 Then
                rdbExchangeFO.Checked = True
                m_ExchType1 = enumExchType.Fno
                PanelFO.Visible = True
                Me.Height = 315
                Me.Width = 800
                PanelFO.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelFO.Left = GBoxExch.Left
                AcceptButton = btnPlaceFO
                CancelButton = btnCloseFO
                cmbProCliFO.SelectedIndex = 0
                cmbOrderTypeFO.SelectedIndex = 0
                cmbValidityFO.SelectedIndex = 0
                quavotraInstrumentFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                cmbExpiryFO.Enabled = False
                cmbStrikePriceFO.Enabled = False
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnPlaceFO.Enabled = False
                End If
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.Text = ""
                cmbOptTypeFO.Text = ""
                cmbStrikePriceFO.Text = ""
                ' The range is set to 0..0 before Value is assigned, so setting Value to 0 cannot
                ' fall outside it; only 0 is accepted until other code widens the range.
                nudQtyFO.Minimum = 0
                nudQtyFO.Maximum = 0
                nudQtyFO.Value = 0
                quavotraDisQtyFO.Text = 0
                quavotraLimitPriceFO.Text = "0.00"
                quavotraTriggerPriceFO.Text = "0.00"
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
                txtClientCode.Focus()
            ElseIf ExchType.SelectedIndex = 3 Then
                ' The commodity segment checks the MCX radio and sets exchange combo index 0, but
                ' it leaves m_Exch1 unchanged.
                rdbExchangeMCX.Checked = True
                m_ExchType1 = enumExchType.Commodity
                PanelCommodity.Visible = True
                Me.Height = 315
                Me.Width = 800
                PanelCommodity.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelCommodity.Left = GBoxExch.Left
                AcceptButton = btnSubmitMCX
                CancelButton = btnCloseMCX
                cmbExchange.SelectedIndex = 0
                cmbOrderType.SelectedIndex = 0
                cmbValidityMCX.SelectedIndex = 0
                cmbExpiry.Enabled = False
                quavotraSymbol.Enabled = True
                lblPrice.Text = "Price "
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnSubmitMCX.Enabled = False
                End If
                nudLotSize.Focus()
                AcceptButton = btnSubmitMCX
                CancelButton = btnCloseMCX
                quavotraSymbol.Text = ""
                cmbExpiry.Text = ""
                ' The lot size range is narrowed to 0..0 before Value is set to 0, in the same way
                ' as the FO quantity.
                nudLotSize.Minimum = 0
                nudLotSize.Maximum = 0
                nudLotSize.Value = 0
                txtTotalQty.Text = "0"
                quavotraLimitPriceMCX.Text = "0.00"
                quavotraTriggerPriceMCX.Text = "0.00"
                quavotraDisQty.Text = "0"
                quavotraDisLotMCX.Text = "0"
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
                txtClientCode.Focus()
            ElseIf ExchType.SelectedIndex = 4 Then 'Currency
                ' Currency reuses the FO panel and the FO radio but records Currency as the
                ' segment, so order code can tell it apart from Fno.
                rdbExchangeFO.Checked = True
                m_ExchType1 = enumExchType.Currency
                PanelFO.Visible = True
                Me.Height = 315
                Me.Width = 800

                PanelFO.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelFO.Left = GBoxExch.Left
                AcceptButton = btnPlaceFO
                CancelButton = btnCloseFO
                cmbProCliFO.SelectedIndex = 0
                cmbOrderTypeFO.SelectedIndex = 0
                cmbValidityFO.SelectedIndex = 0
                quavotraInstrumentFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                cmbExpiryFO.Enabled = False
                cmbStrikePriceFO.Enabled = False
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnPlaceFO.Enabled = False
                End If
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.Text = ""
                cmbOptTypeFO.Text = ""
                cmbStrikePriceFO.Text = ""
                nudQtyFO.Minimum = 0
                nudQtyFO.Maximum = 0
                nudQtyFO.Value = 0
                quavotraDisQtyFO.Text = 0
                quavotraLimitPriceFO.Text = "0.00"
                quavotraTriggerPriceFO.Text = "0.00"
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
                txtClientCode.Focus()

            ElseIf ExchType.SelectedIndex = 5 Then 'Mutual Fund
                ' The mutual-fund panel is narrower, so the form shrinks to a width of 445.
                rdbMF_NSE.Checked = True
                m_ExchType1 = enumExchType.MF
                PanelMF.Visible = True
                Me.Height = 315
                Me.Width = 445
                PanelMF.Top = GBoxExch.Top + GBoxExch.Height + 1
                PanelMF.Left = GBoxExch.Left
                AcceptButton = btnPlaceMF
                CancelButton = btnCloseMF
                cmbPur_Type.SelectedIndex = 0
                If g_OrderRequestCode.ToUpper() = "GUEST" Then
                    btnPlaceMF.Enabled = False
                End If
                SymbolMF.Text = ""
                SeriesMF.Text = ""
                cmbNAVDate.Text = ""
                NAV.Text = ""
                nudValueLimit.Text = 0
                quavotraDisQtyFO.Text = 0
                quavotraFolioNumber.Text = 0
                quavotraTriggerPriceFO.Text = "0.00"
                nudUnit.Text = 0
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
                txtClientCode.Focus()
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so a failure partway through leaves the panels
            ' and fields only partly reset.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnCloseMCX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseMCX.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is BUY and index 1 is SELL; any other index leaves m_BuySell and the controls
    ''' unchanged.
    ''' </summary>
    Private Sub cmbBuySell_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBuySell.SelectedIndexChanged
        Try
            If cmbBuySell.SelectedIndex = 0 Then
                m_BuySell = OrderBuySell.BUY
                cmbBuySell.ForeColor = System.Drawing.Color.Green

                ' frmGlobalBuySell.OrderType is updated only when that instance exists;
                ' cmbPur_Type_SelectedIndexChanged reads OrderType, not m_BuySell.
                If Not frmGlobalBuySell Is Nothing Then
                    frmGlobalBuySell.OrderType = OrderBuySell.BUY
                End If

                cmbPur_Type.Visible = True
                lblPurchase.Visible = True
                ' Changing the index here raises cmbPur_Type_SelectedIndexChanged, which then sets
                ' the folio field for the purchase type.
                cmbPur_Type.SelectedIndex = 0
                cmbPur_Type.Enabled = True
                quavotraFolioNumber.Enabled = False
                ' A buy is entered as a value limit, so the value box is shown and the unit box is
                ' hidden.
                lblValueLimit.Visible = True
                nudValueLimit.Visible = True
                nudUnit.Visible = False
                lblUnitMF.Visible = False


            ElseIf cmbBuySell.SelectedIndex = 1 Then
                cmbBuySell.ForeColor = System.Drawing.Color.Red
                m_BuySell = OrderBuySell.SELL
                If Not frmGlobalBuySell Is Nothing Then
                    frmGlobalBuySell.OrderType = OrderBuySell.SELL
                End If
                ' A sell hides the purchase type, makes the folio field editable and is entered in
                ' units instead of a value limit.
                cmbPur_Type.Visible = False
                lblPurchase.Visible = False
                quavotraFolioNumber.Enabled = True
                nudUnit.Visible = True
                lblUnitMF.Visible = True
                lblValueLimit.Visible = False
                nudValueLimit.Visible = False
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Combo index 0 goes with NSE and index 1 with BSE; this handler does not hide the other
    ''' panels.
    ''' </summary>
    Private Sub rdbNSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbNSE.Click
        Try
            cmbExchange.SelectedIndex = 0
            m_Exch1 = enumExch.NSE
            m_ExchType1 = enumExchType.Cash

            PanelEQ.Visible = True
            Me.Height = 315
            Me.Width = 800
            PanelEQ.Top = GBoxExch.Top + GBoxExch.Height + 1
            PanelEQ.Left = GBoxExch.Left
            txtTotQtyEQ.Focus()
            AcceptButton = btnPlaceEQ
            CancelButton = btnCloseEQ
            cmbProCliEQ.SelectedIndex = 0
            cmbOrderTypeEQ.SelectedIndex = 0
            cmbValidityEQ.SelectedIndex = 0
            If g_OrderRequestCode.ToUpper() = "GUEST" Then
                btnPlaceEQ.Enabled = False
            End If
            ' Symbol autocomplete suggests names from the NSE cash scrip list, while the BSE
            ' handler binds the BSE list; the two handlers differ only in this list and the
            ' exchange.
            quavotraSymbolEQ.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolEQ.AutoCompleteMode = AutoCompleteMode.Suggest
            quavotraSymbolEQ.AutoCompleteCustomSource = g_NSECash_ScripName
            ' Focus ends in the symbol box, which overrides the earlier quantity focus.
            quavotraSymbolEQ.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub rsbBSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbBSE.Click
        Try
            cmbExchange.SelectedIndex = 1
            m_Exch1 = enumExch.BSE
            m_ExchType1 = enumExchType.Cash
            PanelEQ.Visible = True
            Me.Height = 315
            Me.Width = 800
            PanelEQ.Top = GBoxExch.Top + GBoxExch.Height + 1
            PanelEQ.Left = GBoxExch.Left
            txtTotQtyEQ.Focus()
            AcceptButton = btnPlaceEQ
            CancelButton = btnCloseEQ
            cmbProCliEQ.SelectedIndex = 0
            cmbOrderTypeEQ.SelectedIndex = 0
            cmbValidityEQ.SelectedIndex = 0

            If g_OrderRequestCode.ToUpper() = "GUEST" Then
                btnPlaceEQ.Enabled = False
            End If

            quavotraSymbolEQ.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolEQ.AutoCompleteMode = AutoCompleteMode.Suggest
            quavotraSymbolEQ.AutoCompleteCustomSource = g_BSECash_ScripName
            quavotraSymbolEQ.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows the last trade, the change from the close and the last rate for one scrip, using data
    ''' already cached from the broadcast feed.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        Dim BcastData As BcastData
        Dim iScripIndex As Integer = -1

        Try
            ' On a worker thread the method calls itself through Invoke with the same arguments
            ' and waits, so all label updates happen on the UI thread.
            If Me.InvokeRequired = True Then
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                ' The lookup key joins the code and the two chars as text; for example, 500325,
                ' "B" and "C" give "500325BC". alBCastScripCodes and alBCastdata are parallel
                ' lists, so the same index finds the data.
                iScripIndex = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)

                ' If the scrip has no broadcast entry yet, the labels keep their old values.
                If iScripIndex < 0 Then Exit Sub
                BcastData = CType(alBCastdata.Item(iScripIndex), Client.BcastData)

                ' For example, a LastRate of 105 and a Close of 100 give a change of 5 and a
                ' percentage of 5.00. With a Close of 0, the Double division gives Infinity or NaN
                ' rather than throwing.
                Dim dChange As Double = BcastData.LastRate - BcastData.Close
                Dim dChangePercent As Double = (dChange / BcastData.Close) * 100

                ' A change of exactly zero takes the red branch, with no plus sign.
                If dChange > 0 Then
                    ' "#,##.00" shows 1234.5 as "1,234.50", but it shows 0.5 as ".50" with no
                    ' leading zero.
                    lblLTR.Text = "Last Trade " & BcastData.LastQty & "@ Rs" & Format(BcastData.LastRate, "#,##.00") & " at " & Format(BcastData.Time, "HH:mm:ss")
                    lblPercentage.Text = "+" & Format(dChange, "#0.00") & " (" & Format(dChangePercent, "#0.00") & "% )"
                    lblPercentage.ForeColor = System.Drawing.Color.Green
                Else
                    lblLTR.Text = "Last Trade " & BcastData.LastQty & "@ Rs" & Format(BcastData.LastRate, "#,##.00") & " at " & Format(BcastData.Time, "HH:mm:ss")
                    lblPercentage.Text = Format(dChange, "#0.00") & " (" & Format(dChangePercent, "#0.00") & "% )"
                    lblPercentage.ForeColor = System.Drawing.Color.Red
                End If

                lblLastRate.Text = Format(BcastData.LastRate, "#,##.00")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The close is logged to the user action log before the form is closed.
    ''' </summary>
    Private Sub btnCloseMF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseMF.Click
        Try
            UserActionLog("frmOrderFOOdin", "btnClose_Click", g_OrderRequestCode)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnPlaceMF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlaceMF.Click
        Try
            Dim dfrm_Confirm As New Mutual_Fund.frm_Confirm
            Dim LocalID As Long
            ' OrderStr is "BUY" or "SELL", and its first letter later tells the confirmation
            ' dialog which side this is.
            Dim OrderStr As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
            Dim ExchangeCodeKey As String
            Dim Exchange As String
            Dim AllowDupOrd As Boolean

            ' The exchange maps to a one-letter key for validation and a name for the order.
            If m_Exch1 = enumExch.NSE Then
                ExchangeCodeKey = "N"
                Exchange = "NSE"
            End If

            If m_Exch1 = enumExch.BSE Then
                ExchangeCodeKey = "B"
                Exchange = "BSE"
            End If


            UserActionLog("frmOrderFOOdin", "btnSubmit_Click", g_OrderRequestCode)
            Dim objOrdSndrFOOdin As New Mutual_Fund.OrderSender
            ' If the client and request fail validation, focus returns to the client code and no
            ' order is built.
            If Not objOrdSndrFOOdin.IsValidCondition(txtClientCode.Text, ExchangeCodeKey, "M", m_OldOrderNumber, m_RequestType, "") Then txtClientCode.Focus() : Exit Sub

            ' A shared frmOrderMF instance is created on first use and reused, since its
            ' validation and modify logic run on that instance.
            If Mutual_Fund.Module1.OrderFOOdinWin Is Nothing Then
                Mutual_Fund.Module1.OrderFOOdinWin = New Mutual_Fund.frmOrderMF
            End If

            Mutual_Fund.Module1.OrderFOOdinWin.ScripCode = ScripCode
            If Mutual_Fund.Module1.OrderFOOdinWin.IsValidOrder(m_RequestType, SymbolMF.Text.Trim, m_ScripCode, Exchange, nudUnit.Text, nudValueLimit.Text, cmbPur_Type.Text, quavotraFolioNumber.Text, "") Then
                ' The button is disabled to block a second submit, and DoEvents lets the disabled
                ' state paint before the modal dialog opens.
                btnPlaceMF.Enabled = False 'disable submit button it will close after order detail recvd
                System.Windows.Forms.Application.DoEvents()

                ' Client type 1 always orders for the logged-in client code; other types use the
                ' typed code.
                If GlobalParam.iClientType = 1 Then
                    m_sClientCode = g_ClientCode
                Else
                    m_sClientCode = txtClientCode.Text.Trim
                End If
                dfrm_Confirm.BuySell = OrderStr.Substring(0, 1)
                If AllowDupOrd = True Then
                    dfrm_Confirm.IsDuplicateOrder = True
                Else
                    dfrm_Confirm.IsDuplicateOrder = False
                End If

                ' The confirmation text passes the exchange's first letter and the units and NAV
                ' parsed into Doubles.
                dfrm_Confirm.txtMessage.Text = Mutual_Fund.Module1.OrderConfirmationMessage(Exchange.Substring(0, 1), OrderStr, m_ScripCode, SymbolMF.Text, Functions.MyFunc.TextToDouble(nudUnit.Text), Functions.MyFunc.TextToDouble(NAV.Text), 0L, cmbPur_Type.Text.Trim, quavotraFolioNumber.Text.Trim, nudValueLimit.Text, txtClientCode.Text, SymbolMF.Text)


                If dfrm_Confirm.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' The ID is taken only after OK, so a cancelled confirmation uses no ID; for
                    ' example, a counter at 7 becomes 8 and this order gets 8.
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1
                    LocalID = GlobalParam.MxLocalOrderID

                    If m_RequestType = 0 And m_BuySell = OrderBuySell.BUY Then
                    ElseIf m_RequestType = 0 And m_BuySell = OrderBuySell.SELL Then
                    Else
                        ' A non-zero request type modifies ("M") when it is 1 and cancels ("C")
                        ' otherwise, before the order is sent.
                        Mutual_Fund.Module1.OrderFOOdinWin.ModifyOrCancelOrder(LocalID, IIf(m_RequestType = 1, "M", "C"))
                    End If


                    ' The side is sent as "B" or "S", with today's date as the order date.
                    objOrdSndrFOOdin.CreateAndSendFOOrder(txtClientCode.Text, g_OrderRequestCode, Exchange, m_ScripCode, SymbolMF.Text, IIf(m_BuySell = OrderBuySell.BUY, "B", "S"), cmbPur_Type.Text, nudUnit.Text, m_OldOrderNumber, m_OldTradedQty, NAV.Text, nudValueLimit.Text, m_OldOrderVolume, quavotraFolioNumber.Text, m_RequestType, Date.Today, m_ExchOrderTime)
                    If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
                    Else
                    End If
                End If
                ' Once validation passes, the form closes whether the dialog was confirmed or
                ' cancelled.
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sets whether the folio number can be edited, based on the purchase type and the current
    ''' OrderType.
    ''' </summary>
    Private Sub cmbPur_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPur_Type.SelectedIndexChanged
        Try
            UserActionLog("frmOrderFOOdin", "cmbPur_Type_SelectedIndexChanged", cmbPur_Type.SelectedItem)

            ' A fresh purchase has no existing folio, so the field is locked and reset to "0".
            If (cmbPur_Type.Text.Trim = "Fresh") And OrderType <> OrderBuySell.SELL Then
                quavotraFolioNumber.Enabled = False
                quavotraFolioNumber.Text = "0"
            ElseIf cmbPur_Type.Text.Trim = "Additional" Then
                If OrderType = OrderBuySell.SELL Then
                    quavotraFolioNumber.Enabled = False
                Else
                    quavotraFolioNumber.Enabled = True
                End If
            Else
                ' For any other purchase type, only a sell locks the folio; otherwise its enabled
                ' state is left as it was.
                If OrderType = OrderBuySell.SELL Then
                    quavotraFolioNumber.Enabled = False
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


#End Region

End Class

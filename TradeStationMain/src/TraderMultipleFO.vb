' Order-entry window for exchange derivative and currency contracts that places, modifies or
' cancels an order made of an initial leg, a stop-loss leg and, unless OrderFor is "C", a profit
' (limit) leg. The user picks NSE or BSE with the radio buttons and a contract kind in cmbTypeFo.
' Indexes 0 and 1 are non-option (CPType 'XX') and option derivatives; indexes 2 and 3 are the NSE
' currency equivalents. When the symbol box loses focus, the code queries g_DSScripMaster to fill
' the expiry, option-type and strike pickers. FillDeriData or FillCurrencyDate then resolves a
' single contract row, which sets ScripCode, the lot size and the market-depth panel, and
' TMOoption asks a web service which strikes may be traded. btnSubmit_Click validates the entry,
' shows a confirmation dialog, reserves three local order ids, saves the order and sends it
' through OrderSender. The m_IsFormLoading flag is shared by all the change handlers so that
' code-driven list refills do not start further refills.
Imports System.Net
Imports System.Text
Imports System.IO
Imports System.Web.Script.Serialization
Imports TradeStationMain.Module1
Imports TradeStationMain.WebSerMethod
Imports TradeStationMain.modWindows
Imports Functions.MyFunc

Public Class TraderMultipleFO

    ''' <summary>
    ''' Signature matches PopulateOtherLabels so that a call arriving on a non-UI thread can be
    ''' re-posted to the form's thread through Invoke.
    ''' </summary>
    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Close As Double, ByVal Tim As Date)

    ''' <summary>
    ''' Exchange selector. The Exchange setter only moves the radio buttons for BSE and NSE; other
    ''' values change the field alone.
    ''' </summary>
    Public Enum enumExch
        NONE = 0
        NSE = 1
        BSE = 2
        MCX = 3
        MCXSX = 4
    End Enum

    ''' <summary>
    ''' Contract segment. Within this form only Fno and Currency are assigned, by
    ''' FillAutoCompleteSymbol and FillDeriData; SendOrder maps Currency to "U" and everything else
    ''' to "D".
    ''' </summary>
    Public Enum enumExchType
        NONE = 0
        Cash = 1
        Fno = 2
        Commodity = 3
        Currency = 4
        MF = 5
        NCDEX = 6
        MCXSX = 7
    End Enum

    ''' <summary>
    ''' Set in btnSubmit_Click to "SL", "RL" or "At Market" from the bracket price boxes, then
    ''' passed to price validation, the confirmation text and the sender. It keeps its previous
    ''' value when either of those boxes is empty.
    ''' </summary>
    Dim Ordertype As String

    Private m_ScripCode As Int32
    Private m_bBuySell As Boolean
    Private m_Exch As enumExch
    Private m_ExchType As enumExchType
    ''' <summary>
    ''' Exchange order number of the order being modified or cancelled; passed to quantity
    ''' validation, the save call and the sender.
    ''' </summary>
    Private m_OldOrderNumber As Int64
    Private m_OldOrderVolume As Int32
    Private m_OldTradedQty As Int32
    ''' <summary>
    ''' Seeded only by the OldTradedQty setter. For modify or cancel it is added to the entered
    ''' quantity in both ModifyOrCancelOrder and SendOrder, so the two stay consistent.
    ''' </summary>
    Private m_PreviousTradeQty As Int32
    Private m_ExchOrderTime As Int64
    ''' <summary>
    ''' 0 place, 1 modify, anything else cancel, as read by HeaderText and ModifyOrCancelOrder.
    ''' ControlStatus indexes a three-entry array with it, so only 0 to 2 are usable.
    ''' </summary>
    Private m_RequestType As Int16 = 0
    ''' <summary>
    ''' Default "Y", forwarded unchanged to CreateAndSendSMOrderAdvanced.
    ''' </summary>
    Private m_AfterHours As String = "Y"
    Private m_IsModifyOrCancel As Boolean = False
    ''' <summary>
    ''' Fallback price used when the price box reads 0. It feeds the limit rule, the confirmation
    ''' text and SendOrder's rate, and is also the place-order rate when the limit price is 0.
    ''' </summary>
    Private m_CurrentRate As Double
    Private m_IsTradeToTrade As String
    Private m_Left As Int16
    Private m_Top As Int16
    Private m_OldBrokerOrderID As Int64 = 0
    Private m_lTerminalID As Int64
    Private m_Category As String = ""
    Private m_ISIN As String = ""
    Private m_sOrderFor As String
    ''' <summary>
    ''' When set together with a modify request for a super user or dealer, ControlStatus locks
    ''' quantity and price as if the request were a cancel.
    ''' </summary>
    Private m_bIsFullyExecuted As Boolean
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    ''' <summary>
    ''' Starting value only. Symbol lookups write the tick size onto the shared
    ''' Module1.frmTradeMultiplefo instance, and the price key handlers read it back from there.
    ''' </summary>
    Private m_TickSize As Short = 5

    Private lblOrderFor As System.Windows.Forms.Label
    Private m_StrikePrice As Double
    Private m_bIsALIASWindow As Boolean = False
    Private m_IsFormLoading As Boolean = False
    ''' <summary>
    ''' When True, the name filters match the whole symbol text; when False, they match only its
    ''' first word. It also stops the symbol lost-focus handler from rebuilding the strike list
    ''' itself. Expiry and strike changes reset it to False.
    ''' </summary>
    Private m_CheckFlag As Boolean = False
    ''' <summary>
    ''' One-shot flag: FillDeriData and FillMCX_SXDate add a StrikeRate condition only while it is
    ''' True, then clear it, so a later refresh without a strike choice matches any strike.
    ''' </summary>
    Dim m_SetStrikePrice As Boolean = False
    ''' <summary>
    ''' Strike bounds returned by TMOoption. "" means none known yet, and "TMO" means the service
    ''' refused the option. Other values are numeric strings that cmbOptTypeFO_SelectedIndexChanged
    ''' uses to trim the strike list.
    ''' </summary>
    Dim m_MaxStrike As String = ""
    Dim m_MinStrike As String = ""
    ''' <summary>
    ''' Created lazily on the first hover and reused, so repeated hovers do not pile up ToolTip
    ''' instances; FormClosed disposes it.
    ''' </summary>
    Private m_HideMDToolTip As ToolTip

    Public Property Tick_Size() As Short
        Get
            Return m_TickSize
        End Get
        Set(ByVal Value As Short)
            m_TickSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Contract lot size taken from the MktLot column. For exchange "M" the entered quantity is
    ''' multiplied by it, and for other exchanges it sets the spinner's minimum, step and maximum.
    ''' </summary>
    Dim m_MarketLot As Integer
    Public Property MarketLot() As Long
        Get
            Return m_MarketLot
        End Get
        Set(ByVal Value As Long)
            m_MarketLot = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the same flag the change handlers test, letting the caller prefill controls without
    ''' setting off the lookup cascade.
    ''' </summary>
    Public Property FormLoading() As Boolean
        Get
            Return m_IsFormLoading
        End Get
        Set(ByVal Value As Boolean)
            m_IsFormLoading = Value
        End Set
    End Property

    Public Property CheckFlag() As Boolean
        Get
            Return m_CheckFlag
        End Get
        Set(ByVal Value As Boolean)
            m_CheckFlag = Value
        End Set
    End Property

    Public Property StrikePrice() As Double
        Get
            Return m_StrikePrice
        End Get
        Set(ByVal value As Double)
            m_StrikePrice = value
        End Set
    End Property
    Public Property ScripCode() As Int32
        Get
            Return m_ScripCode
        End Get
        Set(ByVal Value As Int32)
            m_ScripCode = Value
        End Set
    End Property

    Public Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal Value As Boolean)
            m_bSLTriggered = Value
        End Set
    End Property

    Public Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal Value As Boolean)
            m_bIsALIASWindow = Value
            If GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                If m_bIsALIASWindow Then

                End If
            End If

        End Set
    End Property

    Public Property IsFullyExecuted() As Boolean
        Get
            Return m_bIsFullyExecuted
        End Get
        Set(ByVal Value As Boolean)
            m_bIsFullyExecuted = Value
        End Set

    End Property

    Public Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get
        Set(ByVal Value As String)
            m_sOrderFor = Value
        End Set
    End Property

    Public Property PreForExch() As Boolean
        Get
            Return m_PreForExch
        End Get
        Set(ByVal Value As Boolean)
            m_PreForExch = Value
        End Set
    End Property

    Dim m_sExch As String = "Z"
    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal Value As String)
            m_Category = Value
        End Set
    End Property

    Public Property ISIN() As String
        Get
            Return m_ISIN
        End Get
        Set(ByVal Value As String)
            m_ISIN = Value
        End Set
    End Property

    Public WriteOnly Property TerminalID() As Long
        Set(ByVal Value As Long)
            m_lTerminalID = Value
        End Set
    End Property

    Public Property BrokerOrderID() As Int64
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal Value As Int64)
            m_OldBrokerOrderID = Value
        End Set
    End Property

    ''' <summary>
    ''' Checking a radio button raises rdbNSE_CheckedChanged, which, unless the form is loading,
    ''' rebuilds autocomplete, clears the contract pickers and reassigns m_Exch from the radio. Set
    ''' this before filling the symbol, or the symbol will be wiped.
    ''' </summary>
    Public Property Exchange() As enumExch
        Get
            Return m_Exch
        End Get
        Set(ByVal Value As enumExch)
            m_Exch = Value
            If Value = enumExch.BSE Then
                Me.rdbBSE.Checked = True
            ElseIf Value = enumExch.NSE Then
                Me.rdbNSE.Checked = True
            End If
        End Set
    End Property

    Public Property ExchangeType() As enumExchType
        Get
            Return m_ExchType
        End Get
        Set(ByVal Value As enumExchType)
            m_ExchType = Value
        End Set
    End Property

    Public Property pLeft() As Int16
        Get
            Return m_Left
        End Get
        Set(ByVal Value As Int16)
            m_Left = Value
        End Set
    End Property

    Public Property pTop() As Int16
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Int16)
            m_Top = Value
        End Set
    End Property

    ''' <summary>
    ''' Colours the form and both bracket group boxes green for buy or red for sell, and syncs
    ''' cmbBuySell. Its change handler pushes the value to the shared form instance. Assigning the
    ''' same index again does not raise the event, so the round trip stops.
    ''' </summary>
    Public Property BuySell() As Boolean
        Get
            Return m_bBuySell
        End Get
        Set(ByVal Value As Boolean)
            Dim c As Color

            m_bBuySell = Value

            c = IIf(m_bBuySell, Color.Green, ColorTranslator.FromHtml("#E00000"))

            Me.BackColor = c
            Me.gbSLOrder.BackColor = IIf(m_bBuySell, Color.Green, ColorTranslator.FromHtml("#E00000"))
            Me.gbLimitOrder.BackColor = IIf(m_bBuySell, Color.Green, ColorTranslator.FromHtml("#E00000"))
            Me.cmbBuySell.SelectedIndex = IIf(m_bBuySell, 0, 1)

            ' Titles depend on m_bBuySell, so they must be rebuilt after the field is set; set
            ' OrderFor and RequestType first, or the titles will be stale.
            Me.HeaderText()
        End Set
    End Property

    Public Property IsModifyOrCancel() As Boolean
        Get
            Return m_IsModifyOrCancel
        End Get
        Set(ByVal Value As Boolean)
            m_IsModifyOrCancel = Value
        End Set
    End Property

    Public Property ExchOrderTime() As Int64
        Get
            Return m_ExchOrderTime
        End Get
        Set(ByVal Value As Int64)
            m_ExchOrderTime = Value
        End Set
    End Property

    Public Property OldOrderNumber() As Int64
        Get
            Return m_OldOrderNumber
        End Get
        Set(ByVal Value As Int64)
            m_OldOrderNumber = Value
        End Set
    End Property

    Public Property OldOrderVolume() As Int32
        Get
            Return m_OldOrderVolume
        End Get
        Set(ByVal Value As Int32)
            m_OldOrderVolume = Value
        End Set
    End Property

    ''' <summary>
    ''' Also seeds m_PreviousTradeQty, the amount later added to the entered quantity for modify or
    ''' cancel.
    ''' </summary>
    Public Property OldTradedQty() As Int32
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal Value As Int32)
            m_OldTradedQty = Value
            m_PreviousTradeQty = Value
        End Set
    End Property

    ''' <summary>
    ''' ControlStatus reads m_bIsFullyExecuted at this moment, so IsFullyExecuted must already be
    ''' set for the cancel-style lock to apply.
    ''' </summary>
    Public Property RequestType() As Int16
        Get
            Return m_RequestType
        End Get
        Set(ByVal Value As Int16)
            m_RequestType = Value
            ControlStatus()
        End Set
    End Property

    Public Property AfterHours() As String
        Get
            Return m_AfterHours
        End Get
        Set(ByVal Value As String)
            m_AfterHours = Value
        End Set
    End Property

    Public Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get
        Set(ByVal Value As Double)
            m_CurrentRate = Value
        End Set
    End Property

    Dim sSymbol As String = ""
    Dim sTokenNo As String = "0"
    Dim m_sExchType As String = "Z"

    ''' <summary>
    ''' These four MD properties mirror the contract currently shown in the market-depth panel and
    ''' are written by MarketDepth. "Z" and "0" are the values before any contract is loaded.
    ''' </summary>
    Public Property ExchangeMD() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value

        End Set
    End Property

    Public Property SymbolMd() As String
        Get
            Dim value As String = sSymbol

            Return value
        End Get
        Set(ByVal Value As String)
            sSymbol = Value
        End Set
    End Property

    Public Property TokenNoMd() As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal Value As String)
            sTokenNo = Value
        End Set
    End Property

    Public Property ExchTypeMD() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

    Private Sub TraderMultipleFO_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Restores a minimised window whenever it is brought forward.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TraderMultipleFOLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Any failure from CheckServer is swallowed, so the window still opens.
            Call CheckServer()
        Catch ex As Exception

        End Try

        Try
            ' The strike-range notice label is added at the same point that TMOoptionLocation uses
            ' for the expanded layout.
            lblatmooptions.AutoSize = True
            lblatmooptions.BackColor = Color.PeachPuff
            Me.Controls.Add(lblatmooptions)
            lblatmooptions.Location = New System.Drawing.Point(10, 40)


            ' Enter submits; Esc triggers btnClear, which closes the window.
            Me.AcceptButton = Me.btnSubmit
            Me.CancelButton = Me.btnClear

            ' Position comes from pLeft and pTop, which must be set before the form loads.
            Me.Left = m_Left
            Me.Top = m_Top

            Me.quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            Me.quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            ' The old suggestion list is dropped before the radio-and-type rule below picks one.
            ' This is the same mapping as FillAutoCompleteSymbol, repeated here because the change
            ' handlers exit while the form is loading.
            quavotraSymbolFO.AutoCompleteCustomSource = Nothing
            quavotraSymbolFO.AutoCompleteCustomSource.Clear()
            If (rdbNSE.Checked) And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
                quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
                quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                quavotraSymbolFO.AutoCompleteCustomSource = g_NSEDeri_ScripName

            ElseIf (rdbNSE.Checked) And (cmbTypeFo.SelectedIndex = 2 Or cmbTypeFo.SelectedIndex = 3) Then
                quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
                quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                quavotraSymbolFO.AutoCompleteCustomSource = g_Currency_ScripName
            ElseIf (rdbBSE.Checked) Then
                quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
                quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                quavotraSymbolFO.AutoCompleteCustomSource = g_BSEFO_ScripName
            End If

            pbHideMD.BackgroundImage = IL_Hide_Unhide.Images(0)
            ' A non-empty option type on an Fno contract means the caller preloaded an option, so
            ' the price box is enabled and the allowed strike range is fetched using the radio's
            ' exchange letter and segment "D".
            If cmbOptTypeFO.Text <> "" And m_ExchType = TraderMultipleFO.enumExchType.Fno Then
                lblsllimitprice.Visible = True
                quavotraPrice.Visible = True
                quavotraPrice.Enabled = True
                TMOoption(IIf(rdbNSE.Checked = True, "N", "B"), "D", m_ScripCode)
            Else
                quavotraPrice.Enabled = False
            End If
            ' 390 is the narrow width. pbHideMD_Click widens to 720 on its first click because any
            ' width other than 720 counts as collapsed.
            Me.Width = 390
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("TraderMulipleFO", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            ' Rebinds manager mapping to the typed client code as soon as the user leaves the box.
            Module1.frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraAucNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.GotFocus
        Try
            ' Selecting the whole text on focus means typing replaces the old client code instead
            ' of appending to it.
            Dim focusedBox As QUAVOTRA = CType(sender, QUAVOTRA)
            focusedBox.SelectionStart = 0
            focusedBox.SelectionLength = Trim(focusedBox.Text).Length
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' Steps run in a fixed order: client check, exchange letters, condition check, order-type
        ' derivation, validation, limit rule, duplicate check, confirmation dialog, id
        ' reservation, save, then send. Any failing check exits before ids are reserved, so the
        ' global counter only moves for orders that are actually saved.
        Dim SMOrderConfirmation As New frmSMConfirmation
        Dim iLocalOrderID As Int64
        Dim iLocalOrderID_SL As Int64
        Dim iLocalOrderID_Limit As Int64
        Dim components As String()
        Dim bIsAllreadyPresent As Boolean
        ' Counts how far the method got; it is appended to the error log so a logged exception
        ' shows which step failed.
        Dim iValidated As Int16 = 0
        m_IsTradeToTrade = ""
        Dim sUniqueOrderIDNormal As String = ""
        Dim sUniqueOrderIDSL As String = ""
        Dim sUniqueOrderIDLimit As String = ""

        Try
            ' A client code rejected by CheckTLClientCode stops everything before logging or
            ' validation.
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            ' Converts m_Exch to the one-letter code used in scrip-master filters: NSE "N", BSE
            ' "B", MCX "M". For other values Exch stays empty. ExchType defaults to "D" and is
            ' replaced by the contract's row when one is found.
            Dim Exch = ""
            Dim ExchType = "D"
            Dim ExchName As String
            If m_Exch = enumExch.NSE Then
                Exch = "N"
                ExchName = "NSE"
            End If

            If (m_Exch = enumExch.BSE) Then
                Exch = "B"
                ExchName = "BSE"
            ElseIf (m_Exch = enumExch.MCX) Then
                Exch = "M"
                ExchName = "MCX-SX"
            End If
            Dim sSql As String = ""
            sSql = sSql & "ScripCode='" & ScripCode & "' AND Exch='" & Exch & "'"
            Dim dr() As DataRow = GetDataRow(g_DSScripMaster, sSql, "")
            If dr.Length > 0 Then
                Dim Series As String = dr(0)("Series").ToString
                ExchType = dr(0)("ExchType")
            End If

            UserActionLog("TraderMulipleFo", "btnSubmit_Click", g_OrderRequestCode & " " & quavotraSymbolFO.Text & " " & quavotraClientCode.Text)
            Dim ObjOrder_DT As New OrderSender
            Dim ValidationMsg As String = ""
            ' A failed condition check only blocks submission when it produced a message; a
            ' failure with an empty message falls through to the remaining checks.
            If ObjOrder_DT.IsValidCondition(quavotraClientCode.Text, m_Exch, ExchType, m_OldOrderNumber, quavotraClientCode, m_RequestType, ValidationMsg) = False Then
                If ValidationMsg <> "" Then
                    MsgBox(ValidationMsg, MsgBoxStyle.Exclamation, "Required fields for Bracket Order")
                    Exit Sub
                End If
            End If

            ' Worked cases: trigger 95 gives "SL" whatever the limit is; limit 101.5 with trigger
            ' 0 gives "RL"; both 0 gives "At Market" and rewrites the limit box to 0. If either
            ' box is empty, Ordertype is left as it was.
            If atbpri_limitprice.Text <> "" AndAlso atbpri_trigprice.Text <> "" Then
                If TextToDouble(atbpri_trigprice.Text.Trim) > 0 Then
                    Ordertype = "SL"
                ElseIf TextToDouble(atbpri_limitprice.Text) > 0 And TextToDouble(atbpri_trigprice.Text.Trim) = 0 Then
                    Ordertype = "RL"
                Else
                    atbpri_limitprice.Text = 0
                    Ordertype = "At Market"
                End If
            End If

            If IsValidOrder(m_RequestType, ValidationMsg) Then
                iValidated = iValidated + 1
                ' The limit rule uses the entered quantity and the price box, or m_CurrentRate
                ' when that box is 0. A rule failure closes the whole window instead of returning
                ' to editing.
                If IsValidLimitRule(TextToDouble(cmbTotalQty.Text), IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))) = False Then
                    Me.Close()
                    Exit Sub
                End If
                ' IsValidOrder can return True while earlier steps have still added text, such as
                ' a blank-scrip notice, so a non-empty message is checked separately.
                If ValidationMsg <> "" Then
                    MsgBox(ValidationMsg, MsgBoxStyle.Exclamation, "Required fields for Bracket Order")
                    Exit Sub
                End If
                ' Disabled during the dialog and save to stop a second click from sending twice;
                ' it is re-enabled on the last line on every path, even after Close.
                btnSubmit.Enabled = False
                iValidated = iValidated + 1
                iValidated = iValidated + 1
                ' m_IsTradeToTrade was filled by IsValidOrder from the scrip row's TradeforTrade
                ' column.
                If Trim(m_IsTradeToTrade) <> "" And m_IsTradeToTrade = "Y" Then
                    MsgBox("This is a trade to trade scrip. Any transaction will be considered as delivery transaction", MsgBoxStyle.Information, "Trade Station")
                End If

                Module1.frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                iValidated = iValidated + 1
                ' Lets pending paint and mapping messages run before the modal confirmation opens.
                System.Windows.Forms.Application.DoEvents()

                SMOrderConfirmation.BuySell = IIf(m_bBuySell, "B", "S")

                ' For dealers and super users the typed client code becomes the global client used
                ' by the duplicate check and later saves; client logins keep their own code.
                If GlobalParam.UserRole <> Module1.UserRole.Client Then
                    g_ClientCode = Me.quavotraClientCode.Text.Trim
                End If
                iValidated = iValidated + 1
                ' The fifth argument is True when the price box is 0, that is, a market order. A
                ' match only flags the dialog; the user is asked again after confirming.
                bIsAllreadyPresent = CheckForDuplicateOrder(GlobalParam.MxLocalOrderID, m_ScripCode, SMOrderConfirmation.BuySell, TextToDouble(cmbTotalQty.Text), TextToDouble(quavotraPrice.Text) = 0, TextToDouble(quavotraPrice.Text), g_ClientCode, m_RequestType)
                If bIsAllreadyPresent = True Then
                    SMOrderConfirmation.IsDuplicateOrder = True
                Else
                    SMOrderConfirmation.IsDuplicateOrder = False
                End If
                iValidated = iValidated + 1
                ' The returned text is split on "~" into initial, stop-loss and limit parts. For
                ' exchange "M" the quantity is scaled by the lot: 2 entered with MarketLot 100
                ' shows 200.
                components = Split(SMOrderConfirmationMessage(Exch, ExchType, IIf(m_bBuySell = True, "BUY", "SELL"), m_ScripCode, quavotraSymbolFO.Text, IIf(Exch = "M", TextToDouble(cmbTotalQty.Text) * MarketLot, TextToDouble(cmbTotalQty.Text)), TextToDouble(quavotraPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraPrice.Text) = 0, m_OldTradedQty, IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text)), Ordertype, atbpri_trigprice.Text, atbtrail.Text, atbpri_limitprice.Text), "~")

                SMOrderConfirmation.txtAtMarket.Text = components(0)
                SMOrderConfirmation.txtStopLoss.Text = components(1)
                ' Orders with OrderFor "C" have no profit leg, so the dialog is narrowed and the
                ' third part is not shown.
                If OrderFor = "C" Then
                    SMOrderConfirmation.Width = 663
                Else
                    SMOrderConfirmation.txtLimit.Text = components(2)
                End If
                System.Windows.Forms.Application.DoEvents()
                iValidated = iValidated + 1
                If SMOrderConfirmation.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If bIsAllreadyPresent = True Then
                        ' The default button is No, so pressing Enter on this prompt abandons the
                        ' duplicate.
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Trade Station") = MsgBoxResult.No Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                    ' Reserves three consecutive ids from the shared counter. If MxLocalOrderID is
                    ' 40, the normal, stop-loss and limit legs get 41, 42 and 43, and the counter
                    ' ends at 43.
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1  '' for Normal order
                    iLocalOrderID = GlobalParam.MxLocalOrderID
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1  '' for SL order 
                    iLocalOrderID_SL = GlobalParam.MxLocalOrderID
                    GlobalParam.MxLocalOrderID = GlobalParam.MxLocalOrderID + 1  '' for Limit order
                    iLocalOrderID_Limit = GlobalParam.MxLocalOrderID

                    ' Each id is the request code plus a day-to-hundredths timestamp plus the
                    ' local id. For example, code "AB" at day 07, 09:15:30.25 with id 41 gives
                    ' "AB070915302541". GetDate is read once per leg, so the three timestamps can
                    ' differ.
                    sUniqueOrderIDNormal = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderID
                    sUniqueOrderIDSL = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderID_SL
                    sUniqueOrderIDLimit = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderID_Limit
                    ' The window is hidden, not closed, so its controls can still be read while
                    ' the order is saved and sent.
                    Me.Hide()
                    If m_RequestType = ENUM_REQUEST_TYPE.PLACE Then
                        ' The second argument is True when the limit price is 0 (market) and the
                        ' third is True when a trigger price is given. The saved rate is the limit
                        ' price, or m_CurrentRate when that is 0, and exchange "M" quantities are
                        ' multiplied by the lot.
                        SavePlaceOrder1(iLocalOrderID, IIf(TextToDouble(atbpri_limitprice.Text.Trim) > 0, False, True), IIf(TextToDouble(atbpri_trigprice.Text.Trim) > 0, True, False), m_ScripCode, "P", quavotraSymbolFO.Text, IIf(m_bBuySell = True, "BUY", "SELL"), IIf(Exch = "M", TextToDouble(cmbTotalQty.Text) * MarketLot, TextToDouble(cmbTotalQty.Text)), IIf(TextToDouble(atbpri_limitprice.Text.Trim) > 0, TextToDouble(atbpri_limitprice.Text.Trim), CurrentRate), TextToDouble(atbpri_trigprice.Text), ExchType, 0, ExchName, False, OrderFor, sUniqueOrderIDNormal, Custom.OrderValidity.Day, GetDate, "", TextToDouble(quavotraPrice.Text), TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraTrigPrice.Text), atbtrail.Text)
                    Else
                        ' Request type 1 is saved as "M" and anything else as "C". If the save
                        ' returns False, the window closes without sending.
                        If Not ModifyOrCancelOrder(iLocalOrderID, IIf(m_RequestType = 1, "M", "C"), OrderFor, sUniqueOrderIDNormal, g_ClientCode, Exch, ExchType) Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ' Sending uses the same three ids and unique strings that were just saved,
                    ' which ties the sent legs to their stored rows.
                    SendOrder(iLocalOrderID, iLocalOrderID_SL, bIsAllreadyPresent, sUniqueOrderIDNormal, sUniqueOrderIDSL, iLocalOrderID_Limit, sUniqueOrderIDLimit)
                    If GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                        ' Super users get the client added to their list; the box is refreshed
                        ' when that call returns False.
                        If Not AddClientInSupper(Me.quavotraClientCode.Text.Trim) Then
                            Me.quavotraClientCode.Refresh()
                        End If
                        Module1.frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
                ' Closes after the dialog whether it was confirmed or dismissed.
                Me.Close()
            Else
                ' Reached only when IsValidOrder returned False; the form stays open for
                ' correction.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & " .... " & iValidated)
        End Try
        btnSubmit.Enabled = True
    End Sub

    Private Sub SuperMultipleMove(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Stores the window position on every move so the next order window can open at the
            ' same place.
            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            UserActionLog("TraderMulipleFO", "btnClear_Click", g_OrderRequestCode & " " & quavotraSymbolFO.Text & " " & quavotraClientCode.Text)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTotalQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UserActionLog("TraderMulipleFO", "quavotraTotalQty_LostFocus", Me.cmbTotalQty.Text)

            ' Quantities with a decimal point are rejected, reset to 0 and the box is refocused;
            ' whole numbers pass unchanged.
            If Me.cmbTotalQty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity " & cmbTotalQty.Text)
                Me.cmbTotalQty.Text = 0
                Me.cmbTotalQty.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the submit caption from m_RequestType. Locking uses a local request type that a fully
    ''' executed order being modified by a super user or dealer promotes to cancel. In that case the
    ''' button still reads "Modify" but quantity and price are disabled. The client code is editable
    ''' only when placing.
    ''' </summary>
    Private Sub ControlStatus()
        Try
            Dim iRequestType As Int16 = m_RequestType
            Dim arr() As String = {"Place", "Modify", "Cancel"}
            If m_bIsFullyExecuted And iRequestType = ENUM_REQUEST_TYPE.MODIFY And (GlobalParam.UserRole = Module1.UserRole.SupperUser Or GlobalParam.UserRole = Module1.UserRole.Dealer) Then
                iRequestType = ENUM_REQUEST_TYPE.CANCEL
            End If
            ' A request type outside 0 to 2 throws here, and the exception is logged by the catch
            ' below.
            btnSubmit.Text = arr(m_RequestType)

            Dim bEnable As Boolean = m_RequestType = ENUM_REQUEST_TYPE.PLACE

            cmbTotalQty.Enabled = Not (iRequestType = ENUM_REQUEST_TYPE.CANCEL)
            quavotraPrice.Enabled = Not (iRequestType = ENUM_REQUEST_TYPE.CANCEL)
            quavotraClientCode.Enabled = bEnable
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the contract by name, exchange letter and ScripCode. It picks up the trade-to-trade
    ''' flag, the lot size and the tick size, then runs price validation followed by quantity
    ''' validation. Messages build up in ValidationMsg, and the caller checks the text as well as
    ''' the return value.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer, ByRef ValidationMsg As String) As Boolean
        Dim sSql As String = ""
        Dim iLotSize As Int32 = 1
        Dim sExchType As String
        Dim drFO() As DataRow
        Dim sExch As String
        ' A blank scrip adds a message but does not stop the lookup; the missing row then adds a
        ' second message.
        If Trim(quavotraSymbolFO.Text) = "" Then
            ValidationMsg += "Scrip cannot be blank."
        End If
        Try

            ' "Z" is left for exchanges other than NSE, BSE and MCX.
            sExch = "Z"
            If (m_Exch = enumExch.NSE) Then
                sExch = "N"
            End If
            If (m_Exch = enumExch.BSE) Then
                sExch = "B"
            End If
            If (m_Exch = enumExch.MCX) Then
                sExch = "M"
            End If

            sSql = "Name='" & Trim(quavotraSymbolFO.Text) & "' AND Exch='" & sExch & "'"
            sSql = sSql & " AND ScripCode ='" & m_ScripCode & "'"

            drFO = GetDataRow(g_DSScripMaster, sSql, "")
            Dim p_iTickSize As Int16
            If drFO.GetUpperBound(0) >= 0 Then
                sExchType = drFO(0)("ExchType")
                m_IsTradeToTrade = drFO(0)("TradeforTrade").ToString.ToUpper
                iLotSize = drFO(0)("mktLot")
                ' When TickSize cannot be read into an Int16, such as a null cell, the fallback is
                ' 5 for exchange "N" and 1 otherwise.
                Try
                    p_iTickSize = drFO(0)("TickSize")
                Catch
                    If drFO(0)("Exch") = "N" Then
                        p_iTickSize = 5
                    Else
                        p_iTickSize = 1
                    End If
                End Try
            Else
                ' With no matching row, sExchType and the tick size keep their defaults and are
                ' still passed to the price check.
                ValidationMsg += "This is not a valid Symbol Name."
            End If

            If ValidEquityPrice(p_iTickSize, ValidationMsg, sExch, sExchType) = False Then Return False
            If ValidationOnQty(iRequestType, iLotSize, ValidationMsg) = False Then Return False
            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Function ValidEquityPrice(ByVal p_iTickSize As Int16, ByRef ValidationMsg As String, ByVal sExch As String, ByVal sExchType As String) As Boolean
        Try
            ' A price above 0 marks the initial leg as a limit order, and 0 marks it as market.
            ' The stop-loss flag is always True here, and buy maps to 0 and sell to 1 for the
            ' validator.
            Dim iLimitOrderYN As Boolean = IIf(TextToDouble(quavotraPrice.Text.Trim) > 0, True, False)
            Dim iSL_Yn As Boolean = True
            Dim iBuySell As Int16 = IIf(m_bBuySell, 0, 1)
            Dim ObjSMValidate As New OrderSender
            ' All price boxes, including the bracket trigger, trail and limit boxes, go to
            ' OrderSender.ValidatPriceForSM, which can also adjust Ordertype by reference.
            If ObjSMValidate.ValidatPriceForSM(quavotraPrice, quavotraTrigPrice, iLimitOrderYN, iSL_Yn, iBuySell, False, sExch, m_ScripCode, p_iTickSize, ValidationMsg, sExchType, atbpri_trigprice, atbtrail, Ordertype, atbpri_limitprice, QuavotraLimitPrice, OrderFor) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Private Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer, ByRef ValidationMsg As String) As Boolean
        Try
            Dim SMValidate As New OrderSender
            Dim ValidationCode As Integer

            ' Only NSE and BSE are mapped here; any other exchange reaches the validator as an
            ' empty code.
            Dim Exch As String = ""
            If (m_Exch = enumExch.NSE) Then
                Exch = "N"
            End If
            If (m_Exch = enumExch.BSE) Then
                Exch = "B"
            End If

            ' Validity is fixed at "DAY". The codes returned are -1 for pass, 0 to focus the
            ' client code box and 1 to focus the quantity box; any other code fails without moving
            ' focus.
            ValidationCode = SMValidate.ValidationOnQty(iRequestType, LotSize, "DAY", TextToDouble(cmbTotalQty.Text), 0, m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, Exch, "C", ValidationMsg, "")
            If ValidationCode = -1 Then
                Return True
            Else
                If ValidationCode = 0 Then
                    quavotraClientCode.Focus()
                ElseIf ValidationCode = 1 Then
                    cmbTotalQty.Focus()
                End If
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sOrderFor As String, ByVal UniqueOrderID As String, ByVal p_sClientCode As String, ByVal Exch As String, ByVal ExchType As String) As Boolean
        ' "Y" when the limit price is 0, meaning a market initial leg. SL_Yn is "Y" when the
        ' trigger text is numerically above 0.
        Dim LimBool As String = IIf(TextToDouble(atbpri_limitprice.Text.Trim) = 0, "Y", "N")
        Dim SL_Yn As String = IIf(atbpri_trigprice.Text.Trim > 0, "Y", "N")
        Try
            Dim FinalTotalQty As Long
            FinalTotalQty = TextToDouble(cmbTotalQty.Text)
            ' On modify or cancel, the quantity sent is the traded part plus the entered
            ' remainder, e.g. 50 traded and 100 entered sends 150. The caller does not send the
            ' order when False is returned.
            FinalTotalQty = m_PreviousTradeQty + FinalTotalQty
            ' Saved with status OrdStatusSent25p, the old exchange and broker order numbers, day
            ' validity and the three price boxes plus trail, keyed by the unique id that SendOrder
            ' uses.
            SaveModifyOrCancelOrder(LocalOrderID, ReqType, FinalTotalQty, 0, TextToDouble(atbpri_limitprice.Text), LimBool, SL_Yn, TextToDouble(atbpri_trigprice.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, sOrderFor, UniqueOrderID, Custom.OrderValidity.Day, GetDate, p_sClientCode, "", TextToDouble(quavotraPrice.Text), TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(atbtrail.Text))
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the arguments for OrderSender.CreateAndSendSMOrderAdvanced from the form. LimBool is
    ''' True when the limit price is 0, and the rate falls back to m_CurrentRate when the price box
    ''' is 0. SL_Yn is passed as False, and the conditional-order flag is always False. The caller
    ''' ignores the return value.
    ''' </summary>
    Private Function SendOrder(ByVal LocalOrderIDNormal As Int64, ByVal LocalOrderIDSL As Int64, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderIDNormal As String, ByVal sUniqueOrderIDSL As String, ByVal LocalOrderIDLimit As Int64, ByVal sUniqueOrderIDLimit As String)
        Dim BuySell As String
        BuySell = IIf(m_bBuySell = True, "BUY", "SELL")
        Dim LimBool As Boolean
        LimBool = IIf(TextToDouble(atbpri_limitprice.Text) = 0, True, False)
        Dim RatePrice As Double
        RatePrice = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
        Dim SL_Yn As Boolean = False
        Dim iQty As Int64 = TextToDouble(cmbTotalQty.Text)
        Try
            Dim bIsConditionalOrder As Boolean = False
            Dim m_sClientCode As String = ""

            ' Dealers and super users send for the typed client; client logins send for their own
            ' g_ClientCode.
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                m_sClientCode = quavotraClientCode.Text
            Else
                m_sClientCode = g_ClientCode
            End If

            If Me.m_Category = "A" Then
            End If

            ' Same quantity rule as ModifyOrCancelOrder: traded part plus entered remainder.
            If m_RequestType > 0 Then
                iQty = m_PreviousTradeQty + iQty
            End If

            Dim ObjOrder As New OrderSender
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                ' The client is recorded once in the shared list, and CheckClientlist runs on
                ' every send by a non-client role.
                If Not client.Contains(m_sClientCode) Then
                    client.Add(m_sClientCode)
                End If
                CheckClientlist()
            End If

            ' The exchange comes from the radio buttons and is only "N" or "B". Exchange type is
            ' "U" for currency and "D" otherwise.
            ObjOrder.CreateAndSendSMOrderAdvanced(m_sClientCode, m_RequestType, BuySell, quavotraSymbolFO.Text, iQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, IIf(rdbNSE.Checked, "N", "B"), IIf(m_ExchType = enumExchType.Currency, "U", "D"), "", 0, LimBool, RatePrice, TextToDouble(quavotraTrigPrice.Text), False, IIf(TextToDouble(atbpri_trigprice.Text.Trim) > 0, True, False), ScripCode, m_AfterHours, LocalOrderIDNormal, LocalOrderIDSL, False, bIsDuplicateOrder, SL_Yn, m_lTerminalID, OrderFor, bIsConditionalOrder, "", m_bSLTriggered, sUniqueOrderIDNormal, sUniqueOrderIDSL, sUniqueOrderIDLimit, LocalOrderIDLimit, TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(atbpri_limitprice.Text), Ordertype, TextToDouble(atbpri_trigprice.Text), TextToDouble(atbtrail.Text))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Window and group captions depend on OrderFor, side and request type. "S" labels all three
    ''' legs, and "C" labels only the initial and stop-loss legs. The stop-loss and profit legs are
    ''' always on the side opposite the initial order. Any other OrderFor leaves the captions
    ''' unchanged.
    ''' </summary>
    Sub HeaderText()
        If OrderFor = "S" Then
            If m_bBuySell = True Then
                Me.Text = IIf(m_RequestType = 0, "Place Bracket Order Buy", IIf(m_RequestType = 1, "Modify Bracket Order Buy", "Cancel Bracket Order Buy"))
                Me.gbAtMarket.Text = "Initial Buy Order"
                Me.gbSLOrder.Text = "Sell Stop Loss Order"
                Me.gbLimitOrder.Text = "Sell Profit Order"
            Else
                Me.Text = IIf(m_RequestType = 0, "Place Bracket Order Sell", IIf(m_RequestType = 1, "Modify Bracket Order Sell", "Cancel Bracket Order Sell"))
                Me.gbAtMarket.Text = "Initial Sell Order"
                Me.gbSLOrder.Text = "Buy Stop Loss Order"
                Me.gbLimitOrder.Text = "Buy Profit Order"
            End If
        ElseIf OrderFor = "C" Then
            If m_bBuySell = True Then
                Me.Text = IIf(m_RequestType = 0, "Place Cover Buy Order", IIf(m_RequestType = 1, "Modify Cover Buy Order", "Cancel Cover Buy Order"))
                Me.gbAtMarket.Text = "Initial Buy Order"
                Me.gbSLOrder.Text = "Sell Stop Loss Order"
            Else
                Me.Text = IIf(m_RequestType = 0, "Place Cover Sell Order", IIf(m_RequestType = 1, "Modify Cover Sell Order", "Cancel Cover Sell Order"))
                Me.gbAtMarket.Text = "Initial Sell Order"
                Me.gbSLOrder.Text = "Buy Stop Loss Order"
            End If
        End If
    End Sub

    Private Sub quavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer)
        Try
            ' Arrow-key stepping reads the tick size from the shared Module1.frmTradeMultiplefo
            ' instance, where the symbol lookups store it, not from this form's m_TickSize.
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraPrice, "C", m_Exch, m_ScripCode, Module1.frmTradeMultiplefo.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraTrigPrice_OnKeyDownCheck(ByVal KeyCode As Integer)
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraTrigPrice, "C", m_Exch, m_ScripCode, Module1.frmTradeMultiplefo.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraSymbolFO_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A new symbol makes the old quantity and prices meaningless, so they are reset to 0.
            cmbTotalQty.Text = 0
            quavotraPrice.Text = Format(0, "#0.00")
            quavotraTrigPrice.Text = Format(0, "#0.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-drawn Buy/Sell combo. The text colour depends only on the item index: with (index + 1)
    ''' Mod 2, index 0 gives 1 (green, buy) and index 1 gives 0 (red, sell). Selection only changes
    ''' the background to WhiteSmoke, because the colour chosen for the selected state is
    ''' overwritten.
    ''' </summary>
    Private Sub cmbBuySell_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbBuySell.DrawItem
        Try

            Dim itemBrush As Brush
            Dim itemBackColor As Color = Color.White
            Dim itemForeColor As Color = Color.Red
            ' The font and both brushes are created and disposed on every draw call, so no GDI
            ' objects are kept between paints.
            Dim myfont As Font = New Font("Arial", 14.25)

            If (e.State And DrawItemState.Selected) = DrawItemState.Selected And cmbBuySell.SelectedIndex = 0 Then
                itemBackColor = Color.WhiteSmoke
                itemForeColor = Color.Green
            ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected And cmbBuySell.SelectedIndex = 1 Then
                itemBackColor = Color.WhiteSmoke
                itemForeColor = Color.Red
            End If

            If (e.Index + 1) Mod 2 = 1 Then
                itemForeColor = Color.Green
            Else
                itemForeColor = Color.Red
            End If

            itemBrush = New SolidBrush(itemBackColor)
            e.Graphics.FillRectangle(itemBrush, e.Bounds)
            itemBrush.Dispose()
            itemBrush = New SolidBrush(itemForeColor)
            e.Graphics.DrawString(CType(cmbBuySell.Items(e.Index), String), myfont, itemBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            itemBrush.Dispose()
            myfont.Dispose()
            e.DrawFocusRectangle()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbBuySell_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBuySell.SelectedIndexChanged
        Try
            ' Updates the side directly instead of through the BuySell property, then pushes it to
            ' the shared form instance. That property recolours and retitles the window the
            ' instance refers to.
            If cmbBuySell.SelectedIndex = 0 Then
                m_bBuySell = True
                cmbBuySell.ForeColor = Color.Green
                If Not Module1.frmTradeMultiplefo Is Nothing Then
                    Module1.frmTradeMultiplefo.BuySell = True
                End If

            ElseIf cmbBuySell.SelectedIndex = 1 Then
                cmbBuySell.ForeColor = Color.Red
                m_bBuySell = False
                If Not Module1.frmTradeMultiplefo Is Nothing Then
                    Module1.frmTradeMultiplefo.BuySell = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the last-trade, change and percentage labels from a price tick. When Close is
    ''' missing (0 or less), the previous close is taken from the alBCastdata1 cache, keyed by code,
    ''' exchange and type joined as one string, for example 1234 &amp; "N" &amp; "D" gives "1234ND".
    ''' If the cache has no entry, the labels are left as they were.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Close As Double, ByVal Time As Date)
        Try
            If Me.InvokeRequired Then
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType, LastRate, LastQty, Close, Time})
            Else
                Dim iChange As Double
                Dim pChange As Double
                Dim sPrefix As String = ""
                Dim sFormat As String
                sFormat = "#,#0.00"
                If Close <= 0 Then
                    If alBCastdata1.ContainsKey(iScripCode & Exch & ExchType) = False Then
                        Exit Sub
                    End If
                    Close = CType(alBCastdata1.Item(iScripCode & Exch & ExchType), BcastData).Close
                End If
                ' Example: LastRate 105 and Close 100 give a change of 5 and 5%, shown green as
                ' "+5.00 (5.00% )". A change of 0 or less is shown in red with no sign added, and
                ' a zero close gives 0%.
                iChange = LastRate - Close
                If Close = 0 Then pChange = 0 Else pChange = iChange / Close * 100
                If iChange > 0 Then
                    sPrefix = "+"
                    lblPercentage.ForeColor = Color.Green
                Else
                    lblPercentage.ForeColor = Color.Red
                End If
                ' Currency contracts ("U") on N, M or B are shown with four decimals instead of
                ' two.
                If (Exch = "N" Or Exch = "M" Or Exch = "B") And ExchType = "U" Then
                    sFormat = "#,#0.0000"
                End If

                ' "HH" is a 24-hour clock.
                lblLTR.Text = "Last Trade " & LastQty & "@ Rs" & Format(LastRate, sFormat) & " at " & Format(Time, "HH:mm:ss")

                lblPercentage.Text = sPrefix & Format(iChange, sFormat) & " (" & Format(pChange, "#0.00") & "% )"
                lblLastRate.Text = Format(LastRate, sFormat)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub pbHideMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHideMD.Click
        Try
            Dim ToolTip1 As New ToolTip()

            ' A width of exactly 720 collapses the panel; any other width, including the 390 set
            ' in Load, expands it.
            If Me.Width <> 720 Then
                ' The image index and HideMD are kept in step with the width, so other code
                ' reading HideMD knows whether the panel is showing.
                pbHideMD.BackgroundImage = IL_Hide_Unhide.Images(0)
                Me.Width = 720
                HideMD = False
            Else
                pbHideMD.BackgroundImage = IL_Hide_Unhide.Images(1)
                Me.Width = 387
                HideMD = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pbHideMD_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHideMD.MouseHover
        Try
            ' The tooltip text describes what the next click will do, using the same width-of-720
            ' test as the click handler.
            If m_HideMDToolTip Is Nothing Then m_HideMDToolTip = New ToolTip()
            Dim ToolTip1 As ToolTip = m_HideMDToolTip

            If Me.Width <> 720 Then
                ToolTip1.SetToolTip(Me.pbHideMD, "Show Market Depth")
            ElseIf Me.Width = 720 Then
                ToolTip1.SetToolTip(Me.pbHideMD, "Hide Market Depth")
            End If
            Me.Cursor = Cursors.Hand
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TraderMultipleFO_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the hover tooltip created lazily in pbHideMD_MouseHover.
        If m_HideMDToolTip IsNot Nothing Then
            m_HideMDToolTip.Dispose()
            m_HideMDToolTip = Nothing
        End If
    End Sub

    Private Sub pbHideMD_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHideMD.MouseLeave
        Try
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the exchange letter and a two-letter segment code, then has the main window render
    ''' the scrip list as an HTML page. The second letter is "F" when the contract's StrikeRate is 0
    ''' or no row matches, and "O" otherwise. For example, NSE Fno with strike 0 gives "N" and "DF".
    ''' </summary>
    Private Sub lblsmolink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblsmolink.LinkClicked
        Try
            Dim sExch As String
            Dim sExchType As String
            Dim sSql As String = ""
            If Me.m_Exch = enumExch.NSE Then
                sExch = "N"
            ElseIf Me.m_Exch = enumExch.BSE Then
                sExch = "B"
            ElseIf Me.m_Exch = enumExch.MCX Then
                sExch = "M"
            End If
            If m_ExchType = enumExchType.Currency Then
                sExchType = "U"
            ElseIf m_ExchType = enumExchType.Fno Then
                sExchType = "D"
            End If
            sSql = sSql & "ScripCode='" & ScripCode & "' AND Exch='" & sExch & "' AND ExchType='" & sExchType & "'"
            Dim dr() As DataRow = GetDataRow(g_DSScripMaster, sSql, "")
            If dr.Length > 0 Then
                sExchType = sExchType & IIf(Convert.ToDouble(dr(0)("StrikeRate")) = 0, "F", "O")
            Else
                sExchType &= "F"
            End If
            Dim sTempScrips As String = ""
            sTempScrips = Module1.frmMDI.GetScripsHtml(sExch, sExchType)
            Module1.frmMDI.CreateHTMLPage("<html><head><head/><br/><body>" & sTempScrips & "</body></html>")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbTypeFo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTypeFo.SelectedIndexChanged
        Try
            ' Skipped entirely while the form is loading, so code that sets the index during setup
            ' does not clear the symbol.
            UserActionLog("TraderMulitipleFO", "cmbExpiryFO_SelectedIndexChanged", Me.cmbExpiryFO.Text)
            If m_IsFormLoading = True Then Exit Sub
            ' For BSE this may move the index from 2 to 0 or from 3 to 1, which raises this
            ' handler again before the branch below runs.
            FillAutoCompleteSymbol()
            ' Index 0 is a non-option contract: strike and option type are disabled, every picker
            ' is emptied and prices use two decimals. The strike notice is hidden and the compact
            ' layout is restored.
            If cmbTypeFo.SelectedIndex = 0 Then
                cmbStrikePriceFO.Enabled = False
                cmbOptTypeFO.Enabled = False
                btnSubmit.Enabled = True
                quavotraInstrumentFO.Enabled = False
                cmbExpiryFO.DataSource = Nothing
                cmbExpiryFO.Items.Clear()
                cmbStrikePriceFO.Items.Clear()
                cmbOptTypeFO.Items.Clear()
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.Text = ""
                cmbOptTypeFO.Text = ""
                cmbStrikePriceFO.Text = ""
                quavotraInstrumentFO.Text = ""
                ' Lowering Maximum to 0 first also pulls a higher Minimum down with it, so setting
                ' Value to 0 is accepted.
                cmbTotalQty.Maximum = 0
                cmbTotalQty.Value = 0
                cmbTotalQty.Text = 0
                QuavotraLimitPrice.DecimalPlaces = 2
                quavotraTrigPrice.DecimalPlaces = 2
                quavotraPrice.DecimalPlaces = 2
                QuavotraLimitPrice.Text = "0.00"
                quavotraTrigPrice.Text = "0.00"
                quavotraPrice.Text = "0.00"
                lblatmooptions.Visible = False
                TMOoptionLocation()
            ElseIf cmbTypeFo.SelectedIndex = 1 Then
                cmbStrikePriceFO.Enabled = True
                cmbOptTypeFO.Enabled = True
                quavotraInstrumentFO.Enabled = False
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.DataSource = Nothing
                cmbExpiryFO.Items.Clear()
                cmbStrikePriceFO.Items.Clear()
                cmbOptTypeFO.Items.Clear()
                cmbExpiryFO.Text = ""
                cmbOptTypeFO.Text = ""
                cmbStrikePriceFO.Text = ""
                quavotraInstrumentFO.Text = ""
                cmbTotalQty.Minimum = 0
                cmbTotalQty.Maximum = 0
                cmbTotalQty.Value = 0
                QuavotraLimitPrice.DecimalPlaces = 2
                quavotraTrigPrice.DecimalPlaces = 2
                quavotraPrice.DecimalPlaces = 2
                QuavotraLimitPrice.Text = "0.00"
                quavotraTrigPrice.Text = "0.00"
                quavotraPrice.Text = "0.00"
            ElseIf cmbTypeFo.SelectedIndex = 2 Then
                cmbStrikePriceFO.Enabled = False
                btnSubmit.Enabled = True
                cmbOptTypeFO.Enabled = False
                QuavotraLimitPrice.DecimalPlaces = 4
                quavotraTrigPrice.DecimalPlaces = 4
                quavotraPrice.DecimalPlaces = 4
                QuavotraLimitPrice.Text = "0.0000"
                quavotraTrigPrice.Text = "0.0000"
                quavotraPrice.Text = "0.0000"
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.DataSource = Nothing
                lblatmooptions.Visible = False
                ClearControlFO()
                TMOoptionLocation()
            ElseIf cmbTypeFo.SelectedIndex = 3 Then
                cmbStrikePriceFO.Enabled = True
                cmbStrikePriceFO.DataSource = Nothing
                btnSubmit.Enabled = True
                cmbOptTypeFO.Enabled = True
                lblatmooptions.Visible = False
                QuavotraLimitPrice.DecimalPlaces = 4
                quavotraTrigPrice.DecimalPlaces = 4
                quavotraPrice.DecimalPlaces = 4
                QuavotraLimitPrice.Text = "0.0000"
                quavotraTrigPrice.Text = "0.0000"
                quavotraPrice.Text = "0.0000"
                quavotraSymbolFO.Text = ""
                cmbExpiryFO.DataSource = Nothing
                ClearControlFO()
                lblatmooptions.Visible = False
                TMOoptionLocation()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed prefix into contracts for the current radio and type. It refills
    ''' expiries, and for options the CALL/PUT choice and strikes, then loads the first matching
    ''' contract. The text is kept in Tag. Currency branches run only when NSE is checked.
    ''' </summary>
    Friend Sub quavotraSymbolFO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSymbolFO.LostFocus
        Try

            Dim sSqlFO As String = ""
            UserActionLog("TradeMultipleFO", "quavotraSymbolFO_LostFocus", quavotraSymbolFO.Text)
            If m_IsFormLoading = True Then Exit Sub
            If quavotraSymbolFO.Text.Length <= 0 Then Exit Sub
            quavotraSymbolFO.Tag = quavotraSymbolFO.Text
            If cmbTypeFo.SelectedIndex = 0 Then
                If rdbNSE.Checked Then
                    sSqlFO = sSqlFO & "Exch='N' AND ExchType='D'"
                ElseIf rdbBSE.Checked = True Then
                    sSqlFO = sSqlFO & "Exch='B' AND ExchType='D'"
                End If
                ' A LIKE prefix match on NAME, so "ABC" also finds "ABCD..." contracts. The first
                ' row returned supplies the ISIN and tick size.
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim) & "%' and CPType='XX'"
                Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
                If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                    cmbExpiryFO.Enabled = True
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    GetDistinctExpiryFo(sSqlFO)
                    cmbOptTypeFO.Items.Clear()
                    m_ISIN = drFO(0)("ISIN").ToString
                    ' The tick size is stored on the shared form instance, where the price key
                    ' handlers read it.
                    Module1.frmTradeMultiplefo.Tick_Size = drFO(0)("TickSize")
                    cmbOptTypeFO.Enabled = False
                    ' GetDistinctExpiryFo has already cleared the loading flag, so selecting the
                    ' first expiry raises the expiry change handler before FillDeriData runs
                    ' below.
                    cmbExpiryFO.SelectedIndex = 0
                    If Me.rdbNSE.Checked = True Then
                        FillDeriData("N", "D", True)
                    ElseIf rdbBSE.Checked = True Then
                        FillDeriData("B", "D", True)
                    End If
                Else
                    cmbExpiryFO.Items.Clear()
                End If
            ElseIf cmbTypeFo.SelectedIndex = 1 Then
                ' Clears any strike bounds from the previous symbol so the strike list is not
                ' trimmed by another underlying's range.
                m_MaxStrike = ""
                m_MinStrike = ""
                If rdbNSE.Checked Then
                    sSqlFO = sSqlFO & "Exch='N' AND ExchType='D'"
                ElseIf rdbBSE.Checked = True Then
                    sSqlFO = sSqlFO & "Exch='B' AND ExchType='D'"
                End If
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim) & "%' AND CPType<>'xx'"
                Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
                If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                    cmbExpiryFO.Enabled = True
                    m_ISIN = drFO(0)("ISIN").ToString
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    GetDistinctExpiryFo(sSqlFO)
                    cmbOptTypeFO.Items.Clear()
                    cmbOptTypeFO.Enabled = True
                    Module1.frmTradeMultiplefo.Tick_Size = drFO(0)("TickSize")

                    cmbOptTypeFO.Items.Add("CALL")
                    cmbOptTypeFO.Items.Add("PUT")
                    ' The option type starts from the first row: "CE" selects CALL and anything
                    ' else selects PUT.
                    If drFO(0)("CPType") = "CE" Then
                        cmbOptTypeFO.SelectedIndex = 0
                    Else
                        cmbOptTypeFO.SelectedIndex = 1
                    End If
                    ' The loading flag is cleared so the direct call below is not skipped. When
                    ' CheckFlag is set, the strike list is left for the caller's own flow.
                    FormLoading = False
                    If Me.CheckFlag = False Then
                        cmbOptTypeFO_SelectedIndexChanged(sender, e)
                    End If
                Else
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    cmbOptTypeFO.Items.Clear()
                    cmbStrikePriceFO.Items.Clear()
                End If
                ' Runs even when no option rows matched; FillDeriData then exits early because the
                ' expiry text is empty.
                If rdbNSE.Checked = True Then
                    FillDeriData("N", "D", True)
                ElseIf rdbBSE.Checked = True Then
                    FillDeriData("B", "D", True)
                End If
            ElseIf cmbTypeFo.SelectedIndex = 2 And rdbNSE.Checked = True Then
                If rdbNSE.Checked Then
                    sSqlFO = sSqlFO & "Exch='N' AND ExchType='U'"
                End If

                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim) & "%' and CPType='XX'"
                Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
                If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                    cmbExpiryFO.Enabled = True
                    cmbStrikePriceFO.Enabled = False
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    GetDistinctExpiryFo(sSqlFO)
                    cmbOptTypeFO.Items.Clear()
                    m_ISIN = drFO(0)("ISIN").ToString
                    Module1.frmTradeMultiplefo.Tick_Size = drFO(0)("TickSize")
                    cmbOptTypeFO.Enabled = False
                    ' Wraps the expiry selection in the loading flag so the expiry handler does
                    ' not run, then loads the contract once through FillCurrencyDate.
                    FormLoading = True
                    cmbExpiryFO.SelectedIndex = 0
                    If Me.rdbNSE.Checked = True Then
                        FillCurrencyDate()
                    End If
                    FormLoading = False
                Else
                    cmbExpiryFO.Items.Clear()
                End If
            ElseIf cmbTypeFo.SelectedIndex = 3 And rdbNSE.Checked = True Then
                If rdbNSE.Checked Then
                    sSqlFO = sSqlFO & "Exch='N' AND ExchType='U'"
                End If

                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim) & "%' AND CPType<>'xx'"
                Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
                If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                    cmbExpiryFO.Enabled = True
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    m_ISIN = drFO(0)("ISIN").ToString
                    GetDistinctExpiryFo(sSqlFO)
                    cmbOptTypeFO.Items.Clear()
                    cmbOptTypeFO.Enabled = True
                    Module1.frmTradeMultiplefo.Tick_Size = drFO(0)("TickSize")

                    cmbOptTypeFO.Items.Add("CALL")
                    cmbOptTypeFO.Items.Add("PUT")
                    If drFO(0)("CPType") = "CE" Then
                        cmbOptTypeFO.SelectedIndex = 0
                    Else
                        cmbOptTypeFO.SelectedIndex = 1
                    End If
                    FormLoading = False
                    If Me.CheckFlag = False Then
                        cmbOptTypeFO_SelectedIndexChanged(sender, e)
                    End If
                Else
                    cmbExpiryFO.DataSource = Nothing
                    cmbExpiryFO.Items.Clear()
                    cmbOptTypeFO.Items.Clear()
                    cmbStrikePriceFO.Items.Clear()
                End If
                If Me.rdbNSE.Checked = True Then
                    FillCurrencyDate()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the derivative row for the chosen expiry and, for options, for the option type and the
    ''' one-shot strike. The first match fills the form. With CheckFlag False only the symbol's
    ''' first word is matched, for example "ABC 25JAN CE" is searched as "ABC". Nothing happens when
    ''' no expiry is shown.
    ''' </summary>
    Private Sub FillDeriData(ByVal sExch As String, ByVal sExchType As String, ByVal CallTMOApi As Boolean)
        Try
            Dim sSqlFO As String = ""
            If cmbExpiryFO.Text = "" Then Exit Sub
            sSqlFO = sSqlFO & "Exch='" & sExch & "' AND ExchType='" & sExchType & "'"
            If m_CheckFlag = True Then
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text) & "%'"
            Else
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim.Split(" ")(0)) & "%'"
            End If
            ' Expiry is matched on the combo's value, the integer seconds count bound by
            ' GetDistinctExpiryFo, not on its display text.
            sSqlFO = sSqlFO & " AND Expiry='" & cmbExpiryFO.SelectedValue & "'"
            If cmbTypeFo.SelectedIndex = 0 Then
                sSqlFO = sSqlFO & " AND CPType= 'XX'"
            ElseIf cmbTypeFo.SelectedIndex = 1 Then
                If cmbOptTypeFO.Text.Length <= 0 Then Exit Sub

                ' Only the first letter of CALL or PUT is used, so "C" matches CE-style codes and
                ' "P" matches PE-style codes.
                sSqlFO = sSqlFO & " AND CPType LIKE '" & cmbOptTypeFO.Text.Substring(0, 1) & "%'"
                If m_SetStrikePrice = True Then
                    sSqlFO = sSqlFO & " AND StrikeRate='" & cmbStrikePriceFO.Text & "'"
                    m_SetStrikePrice = False
                End If
            End If
            Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
            If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                quavotraSymbolFO.Text = drFO(0)("Name").ToString.Trim
                ScripCode = drFO(0)("ScripCode")
                If rdbNSE.Checked = True Then
                    m_Exch = enumExch.NSE
                ElseIf rdbBSE.Checked = True Then
                    m_Exch = enumExch.BSE
                End If
                m_ExchType = enumExchType.Fno
                ' The spinner counts units in whole lots. A lot of 50 gives a minimum of 50, a
                ' step of 50, a maximum of 50,000 and a starting value of 50.
                MarketLot = drFO(0)("MktLot")
                cmbTotalQty.Minimum = MarketLot
                cmbTotalQty.Maximum = MarketLot * 1000
                cmbTotalQty.Increment = MarketLot
                cmbTotalQty.Value = MarketLot
                quavotraInstrumentFO.Text = getInstrumentTypeSmo(ScripCode, sExch, sExchType)
                quavotraSymbolFO.Tag = quavotraSymbolFO.Text
                MarketDepth(sExch, sExchType, ScripCode, drFO(0)("Name"), drFO(0)("FullName"))
                ' The strike range is only requested for options and only when the caller allows
                ' it; strike changes pass False.
                If cmbOptTypeFO.Text <> "" Then
                    If CallTMOApi = True Then
                        TMOoption(sExch, sExchType, ScripCode)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Currency counterpart of FillDeriData, fixed to NSE segment "U". The expiry is rebuilt from
    ''' the combo text at 2:30:00 PM and converted to seconds since 1980 before matching. For index
    ''' 3 the strike condition is always applied. It sets m_Exch but leaves m_ExchType as
    ''' FillAutoCompleteSymbol set it.
    ''' </summary>
    Private Sub FillCurrencyDate()
        Try
            Dim sSqlFO As String = "Exch='N' AND ExchType='U'"
            If m_CheckFlag = True Then
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text) & "%'"
            Else
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim.Split(" ")(0)) & "%'"
            End If
            sSqlFO = sSqlFO & " AND Expiry=" & SecondsFrom01011980(Format(CDate(cmbExpiryFO.Text & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt"))
            If cmbTypeFo.SelectedIndex = 2 Then
                sSqlFO = sSqlFO & " AND CPType= 'XX'"
            ElseIf cmbTypeFo.SelectedIndex = 3 Then
                If cmbOptTypeFO.Text.Length <= 0 Then Exit Sub
                sSqlFO = sSqlFO & " AND CPType LIKE '" & cmbOptTypeFO.Text.Substring(0, 1) & "%'"
                sSqlFO = sSqlFO & " AND StrikeRate='" & cmbStrikePriceFO.Text & "'"
            End If
            Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
            If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                ScripCode = drFO(0)("ScripCode")
                MarketLot = drFO(0)("MktLot")
                m_Exch = enumExch.NSE
                cmbTotalQty.Minimum = MarketLot
                cmbTotalQty.Maximum = MarketLot * 1000
                cmbTotalQty.Increment = MarketLot
                cmbTotalQty.Value = MarketLot
                quavotraSymbolFO.Text = drFO(0)("Name").ToString.Trim
                quavotraSymbolFO.Tag = quavotraSymbolFO.Text
                MarketDepth("N"c, "U"c, ScripCode, drFO(0)("Name"), drFO(0)("FullName"))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Variant for exchange "M" segment "U". Quantity here is counted in lots (1 to 1000, step 1),
    ''' and cmbTotalQty_ValueChanged displays lots × MarketLot next to it.
    ''' </summary>
    Private Sub FillMCX_SXDate()
        Try
            If quavotraSymbolFO.Text.Trim = "" Then Exit Sub
            Dim sSqlFO As String = "Exch='M' AND ExchType='U'"

            If m_CheckFlag = True Then
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text) & "%'"
            Else
                sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim.Split(" ")(0)) & "%'"
            End If
            sSqlFO = sSqlFO & " AND Expiry='" & cmbExpiryFO.SelectedValue & "'"
            If cmbTypeFo.SelectedIndex = 2 Then
                sSqlFO = sSqlFO & " AND CPType= 'XX'"
            ElseIf cmbTypeFo.SelectedIndex = 3 Then
                If cmbOptTypeFO.Text.Length <= 0 Then Exit Sub

                sSqlFO = sSqlFO & " AND CPType LIKE '" & cmbOptTypeFO.Text.Substring(0, 1).Trim & "%' "
                If m_SetStrikePrice = True Then
                    sSqlFO = sSqlFO & " AND StrikeRate='" & cmbStrikePriceFO.Text & "'"
                    m_SetStrikePrice = False
                End If
            End If
            Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO.Trim, "")

            If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                ScripCode = drFO(0)("ScripCode")
                MarketLot = drFO(0)("MktLot")
                m_Exch = enumExch.MCX
                cmbTotalQty.Minimum = 1
                cmbTotalQty.Maximum = 1000
                cmbTotalQty.Increment = 1
                cmbTotalQty.Value = 1
                quavotraSymbolFO.Text = drFO(0)("Name").ToString.Trim
                quavotraSymbolFO.Tag = quavotraSymbolFO.Text
                MarketDepth("M"c, "U"c, ScripCode, drFO(0)("Name"), drFO(0)("FullName"))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Points the depth control at the contract and requests its best bid and open interest. It
    ''' then mirrors the contract into the MD properties, shows the full name and requests scrip
    ''' details. TokenNoMd is taken from ScripCode, which every caller has just set to p_ScripCode.
    ''' </summary>
    Private Sub MarketDepth(ByVal p_Exch As Char, ByVal p_ExchType As Char, ByVal p_ScripCode As Long, ByVal p_Symbol As String, ByVal p_FullName As String)
        Try
            PanelMarketDepth.Visible = True
            lblNoScrip.Visible = False
            MarketDepthControl1.Exchange = p_Exch
            MarketDepthControl1.ExchType = p_ExchType
            MarketDepthControl1.Symbol = p_Symbol
            MarketDepthControl1.TokenNo = p_ScripCode
            MarketDepthControl1.BestBid_OI_Req()
            ExchangeMD = p_Exch
            ExchTypeMD = p_ExchType
            SymbolMd = p_Symbol
            lblFullName.Text = p_FullName
            TokenNoMd = ScripCode
            ReqForScripDetail(p_ScripCode, p_Exch, p_ExchType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the expiry combo to the distinct positive expiries found by the filter, shown as
    ''' ddMMMyyyy. The loading flag is held True while the combo is rebound so its change handler
    ''' does not fire for each intermediate state.
    ''' </summary>
    Private Sub GetDistinctExpiryFo(ByVal Sql As String)
        Dim dt As DataTable = New DataTable
        Dim dtDistinctExpiry As DataTable = New DataTable
        Dim dtExpiry As DataTable = New DataTable
        Dim drExpiry As DataRow
        Try
            m_IsFormLoading = True
            dt = FilterTable(g_DSScripMaster.Tables(0), Sql, "")
            dtExpiry.Columns.Add(New DataColumn("Expiry"))
            dtExpiry.Columns.Add(New DataColumn("ExpiryDate"))
            dtExpiry.Columns("Expiry").DataType = GetType(Integer)
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Rows with expiry -1 are skipped outright, and rows with 0 are dropped by the
                ' positive check below, so only real dates reach the list.
                If dt.Rows(i)("Expiry") = -1 Then Continue For
                drExpiry = dtExpiry.NewRow
                drExpiry(0) = CDbl(dt.Rows(i)("Expiry"))
                If dt.Rows(i)("Expiry") > 0 Then
                    drExpiry(1) = Format(SecondsFrom1980ToDt(CInt(dt.Rows(i)("Expiry"))), "ddMMMyyyy")
                    dtExpiry.Rows.Add(drExpiry)
                End If
            Next
            ' Removes duplicates across strikes and option types. Sorting the DefaultView also
            ' orders the bound list, because binding a DataTable shows its default view, so the
            ' nearest expiry becomes index 0.
            dtDistinctExpiry = dtExpiry.DefaultView.ToTable(True, "Expiry", "ExpiryDate")
            dtDistinctExpiry.DefaultView.Sort = "Expiry"
            cmbExpiryFO.DataSource = Nothing
            cmbExpiryFO.Items.Clear()

            cmbExpiryFO.DataSource = dtDistinctExpiry
            cmbExpiryFO.ValueMember = "Expiry"
            cmbExpiryFO.DisplayMember = "ExpiryDate"
            cmbExpiryFO.SelectedIndex = 0
            m_IsFormLoading = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A new expiry first rebuilds the strike list for the current option type, then reloads the
    ''' contract for the radio and type, allowing the strike-range request. CheckFlag is then
    ''' cleared for later lookups.
    ''' </summary>
    Private Sub cmbExpiryFO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpiryFO.SelectedIndexChanged
        Try
            UserActionLog("GlobalBuySell", "cmbExpiryFO_SelectedIndexChanged", Me.cmbExpiryFO.Text)
            If m_IsFormLoading = True Then Exit Sub
            cmbOptTypeFO_SelectedIndexChanged(sender, e)
            If rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
                FillDeriData("N", "D", True)
            ElseIf rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 2 Or cmbTypeFo.SelectedIndex = 3) Then
                FillCurrencyDate()
            ElseIf rdbBSE.Checked = True And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
                FillDeriData("B", "D", True)
            End If
            CheckFlag = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbStrikePriceFO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStrikePriceFO.SelectedIndexChanged
        Try
            UserActionLog("TraderMulipleFO", "cmbStrikePriceFO_SelectedIndexChanged", Me.cmbStrikePriceFO.Text)
            If m_IsFormLoading = True Then Exit Sub
            CheckFlag = False
            ' Arms the one-shot strike filter so the reload picks the exact strike. Passing False
            ' keeps a strike change from calling TMOoption, which itself leads here through the
            ' option-type handler.
            m_SetStrikePrice = True
            If rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
                FillDeriData("N", "D", False)
            ElseIf rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 2 Or cmbTypeFo.SelectedIndex = 3) Then
                FillCurrencyDate()
            ElseIf rdbBSE.Checked = True And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
                FillDeriData("B", "D", False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both radios share this handler, so it runs once for the button being cleared and once for
    ''' the button being checked.
    ''' </summary>
    Private Sub rdbNSE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbNSE.CheckedChanged, rdbBSE.CheckedChanged
        Try
            lblatmooptions.Visible = False
            UserActionLog("TraderMulipleFO", "rdbNSE_CheckedChanged", Me.cmbStrikePriceFO.Text)

            If m_IsFormLoading = True Then Exit Sub
            FillAutoCompleteSymbol()
            ClearControlFO()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' BSE has no currency list, so the currency indexes 2 and 3 are mapped to 0 and 1. That
    ''' assignment re-raises cmbTypeFo_SelectedIndexChanged. The rest picks the suggestion list,
    ''' sets m_Exch and m_ExchType to match, and zeroes all three prices at two decimals.
    ''' </summary>
    Private Sub FillAutoCompleteSymbol()
        If cmbTypeFo.SelectedIndex = 2 And rdbBSE.Checked Then
            cmbTypeFo.SelectedIndex = 0
        ElseIf cmbTypeFo.SelectedIndex = 3 And rdbBSE.Checked Then
            cmbTypeFo.SelectedIndex = 1
        End If
        If rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 0 Or cmbTypeFo.SelectedIndex = 1) Then
            quavotraSymbolFO.AutoCompleteCustomSource = Nothing
            quavotraSymbolFO.AutoCompleteCustomSource.Clear()
            quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraSymbolFO.AutoCompleteCustomSource = g_NSEDeri_ScripName
            m_Exch = enumExch.NSE
            m_ExchType = enumExchType.Fno
            QuavotraLimitPrice.DecimalPlaces = 2
            QuavotraLimitPrice.Text = Format(0, "#0.00")
            quavotraPrice.DecimalPlaces = 2
            quavotraPrice.Text = Format(0, "#0.00")
            quavotraTrigPrice.DecimalPlaces = 2
            quavotraTrigPrice.Text = Format(0, "#0.00")
        ElseIf rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 2 Or cmbTypeFo.SelectedIndex = 3) Then
            quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraSymbolFO.AutoCompleteCustomSource = g_Currency_ScripName
            m_Exch = enumExch.NSE
            m_ExchType = enumExchType.Currency
            QuavotraLimitPrice.DecimalPlaces = 2
            QuavotraLimitPrice.Text = Format(0, "#0.00")
            quavotraPrice.DecimalPlaces = 2
            quavotraPrice.Text = Format(0, "#0.00")
            quavotraTrigPrice.DecimalPlaces = 2
            quavotraTrigPrice.Text = Format(0, "#0.00")
        ElseIf rdbBSE.Checked Then
            quavotraSymbolFO.AutoCompleteCustomSource = Nothing
            quavotraSymbolFO.AutoCompleteCustomSource.Clear()
            quavotraSymbolFO.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbolFO.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraSymbolFO.AutoCompleteCustomSource = g_BSEFO_ScripName
            m_Exch = enumExch.BSE
            m_ExchType = enumExchType.Fno
            QuavotraLimitPrice.DecimalPlaces = 2
            QuavotraLimitPrice.Text = Format(0, "#0.00")
            quavotraPrice.DecimalPlaces = 2
            quavotraPrice.Text = Format(0, "#0.00")
            quavotraTrigPrice.DecimalPlaces = 2
            quavotraTrigPrice.Text = Format(0, "#0.00")
        End If
    End Sub

    ''' <summary>
    ''' Empties the symbol and every contract picker and disables expiry until a symbol is resolved
    ''' again. Quantity is set to 0 by lowering Maximum first, and the strike bounds are forgotten.
    ''' </summary>
    Private Sub ClearControlFO()
        quavotraSymbolFO.Text = ""
        cmbExpiryFO.DataSource = Nothing
        cmbExpiryFO.Items.Clear()
        cmbExpiryFO.Enabled = False
        cmbStrikePriceFO.Items.Clear()
        cmbOptTypeFO.Items.Clear()
        quavotraInstrumentFO.Items.Clear()
        quavotraInstrumentFO.Text = ""
        cmbTotalQty.Minimum = 0
        cmbTotalQty.Maximum = 0
        cmbTotalQty.Value = 0
        m_MaxStrike = ""
        m_MinStrike = ""


    End Sub

    ''' <summary>
    ''' Rebuilds the strike list for the symbol's first word, the selected expiry and the first
    ''' letter of the option type, then reloads the contract with the first strike. Numeric bounds
    ''' from TMOoption trim the list: with bounds 100 and 200, strikes 90, 100, 150 and 210 become
    ''' 100 and 150. With "TMO" or empty bounds the list is unfiltered, and strikes are ordered by
    ''' numeric value, not as text.
    ''' </summary>
    Private Sub cmbOptTypeFO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptTypeFO.SelectedIndexChanged
        Try
            Dim sSqlFO As String = ""

            Dim Exch As String
            Dim ExchType As String
            UserActionLog("TraderMulipleFO", "cmbOptTypeFO_SelectedIndexChanged", Me.cmbOptTypeFO.Text)
            If m_IsFormLoading = True Then Exit Sub
            If cmbOptTypeFO.Text.Length <= 0 Then Exit Sub
            If quavotraSymbolFO.Text.Trim = "" Then Exit Sub
            If rdbNSE.Checked = True And cmbTypeFo.SelectedIndex = 0 Then
                sSqlFO = "Exch='N' AND ExchType='D'"
                Exch = "N"
                ExchType = "D"
            ElseIf rdbNSE.Checked = True And cmbTypeFo.SelectedIndex = 1 Then
                sSqlFO = "Exch='N' AND ExchType='D'"
                Exch = "N"
                ExchType = "D"
            ElseIf rdbNSE.Checked = True And (cmbTypeFo.SelectedIndex = 2 Or cmbTypeFo.SelectedIndex = 3) Then
                sSqlFO = "Exch='N' AND ExchType='U'"
                Exch = "N"
                ExchType = "U"
            ElseIf rdbBSE.Checked = True Then
                sSqlFO = "Exch='B' AND ExchType='D'"
                Exch = "B"
                ExchType = "D"
            End If

            sSqlFO = sSqlFO & " AND [NAME] LIKE '" & Trim(quavotraSymbolFO.Text.Trim.Split(" ")(0)) & "%'"
            sSqlFO = sSqlFO & " AND Expiry='" & cmbExpiryFO.SelectedValue & "'"
            sSqlFO = sSqlFO & " AND CPType LIKE '" & cmbOptTypeFO.Text.Substring(0, 1) & "%'"

            Dim drFO() As DataRow = GetDataRow(g_DSScripMaster, sSqlFO, "")
            If Not drFO Is Nothing AndAlso drFO.GetUpperBound(0) >= 0 Then
                cmbStrikePriceFO.Items.Clear()
                If m_MinStrike <> "TMO" And m_MaxStrike <> "TMO" And m_MinStrike <> "" And m_MaxStrike <> "" Then
                    cmbStrikePriceFO.Items.AddRange(drFO.CopyToDataTable().AsEnumerable. _
                    Select(Function(x) x.Field(Of String)("StrikeRate")).Where(Function(x) Convert.ToDouble(x) >= m_MinStrike And Convert.ToDouble(x) <= m_MaxStrike).OrderBy(Function(x) Convert.ToDouble(x)).ToArray())
                Else
                    cmbStrikePriceFO.Items.AddRange(drFO.CopyToDataTable().AsEnumerable. _
                    Select(Function(x) x("StrikeRate")).OrderBy(Function(x) Convert.ToDouble(x)).ToArray())

                End If
                ' Selecting the first strike happens before the loading flag is raised, so the
                ' strike handler can run once here; it passes False and does not call the service.
                If Not cmbStrikePriceFO.Items.Count <= 0 Then cmbStrikePriceFO.SelectedIndex = 0
                cmbStrikePriceFO.Enabled = True
                ' The flag is raised around the reload so controls touched by FillDeriData do not
                ' start their own handlers, and it is cleared afterwards.
                FormLoading = True
                m_SetStrikePrice = True
                FillDeriData(Exch, ExchType, False)
                FormLoading = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmbTotalQty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTotalQty.ValueChanged
        ' Only exchange MCX shows the total units next to the lot count, for example 3 lots × 10
        ' gives 30.
        If m_Exch = enumExch.MCX Then
            lblLotMCXSX.Visible = True
            lblLotMCXSX.Text = cmbTotalQty.Value * m_MarketLot
        Else
            lblLotMCXSX.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Asks the web service at MServiceURL whether the option may be traded and within which
    ''' strikes. The request is a POST with a JSON head and body and credentials in headers. Status
    ''' 0 gives a strike range, and submit stays enabled only for a strike inside it. Status 1
    ''' disables submit. Any other status only hides the notice. Failures are logged and leave the
    ''' button as it was.
    ''' </summary>
    Public Sub TMOoption(exch As String, exchType As String, scripcode As Integer)
        Try
            ' Forces TLS 1.2 for this process before the request is created.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                ' Records the client once and refreshes the client list before the per-client
                ' cookie is looked up below.
                If Not client.Contains(quavotraClientCode.Text) Then
                    client.Add(quavotraClientCode.Text)
                    CheckClientlist()
                End If
            End If
            Dim req As HttpWebRequest = HttpWebRequest.Create(New Uri(MServiceURL & "/AllowTMOOptionScrip"))

            Dim AllowTMOOptionScripreq As New Custom.AllowTMOOptionScripreq

            AllowTMOOptionScripreq.head.requestCode = "5PAllowTMOOptionScrip"

            AllowTMOOptionScripreq.head.key = HeaderKey
            AllowTMOOptionScripreq.head.appVer = My.Application.Info.Version.ToString
            AllowTMOOptionScripreq.head.appName = "TradeStation"
            AllowTMOOptionScripreq.head.osName = "Windows"

            AllowTMOOptionScripreq.body.Exch = exch
            AllowTMOOptionScripreq.body.ScripCode = scripcode
            AllowTMOOptionScripreq.body.ExchType = exchType

            Dim js As New JavaScriptSerializer
            Dim json As String = js.Serialize(AllowTMOOptionScripreq)

            req.Method = "POST"

            req.ContentType = "application/json"

            req.Headers.Add("UserID:" & MUserID)

            req.Headers.Add("Password:" & MPassword)

            Dim ReturnSite As String = String.Empty

            ' Client logins reuse their session cookie container. Other roles send a cookie built
            ' from the entry stored for the typed client in clientReturnSite. With no entry, no
            ' cookie container is attached.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                req.CookieContainer = CookieToken
            ElseIf clientReturnSite.ContainsKey(quavotraClientCode.Text) Then
                clientReturnSite.TryGetValue(quavotraClientCode.Text, ReturnSite)
                req.CookieContainer = New CookieContainer()
                req.CookieContainer.Add(New Cookie("5paisacookie", ReturnSite, "/", ".tradingdesk.example"))
            End If

            Dim utf8Enc As New UTF8Encoding
            ' The body is sent without waiting for an HTTP 100-Continue reply; ContentLength is
            ' the UTF-8 byte count, not the character count.
            ServicePointManager.Expect100Continue = False
            Dim byteArray As Byte() = utf8Enc.GetBytes(json)
            req.ContentLength = byteArray.Length


            Using dataStream As Stream = req.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
                dataStream.Close()
            End Using

            Dim result As String
            Using response As HttpWebResponse = req.GetResponse()

                ' The response is decoded with code page 1252 instead of the response's declared
                ' charset.
                Dim enc As Encoding = System.Text.Encoding.GetEncoding(1252)

                Using reader As New StreamReader(response.GetResponseStream(), enc)
                    result = reader.ReadToEnd
                End Using
            End Using

            Dim js1 As New JavaScriptSerializer
            Dim AllowTMOOptionScripRes As Custom.AllowTMOOptionScripRes = js1.Deserialize(Of Custom.AllowTMOOptionScripRes)(result)
            If AllowTMOOptionScripRes.body.status = 0 Then
                TMOoptionLocation(AllowTMOOptionScripRes)
                If quavotraSymbolFO.Text <> "" Then
                    lblatmooptions.Visible = True
                End If
                ' When MinStrike equals MaxStrike the notice names a single strike, otherwise a
                ' range. The underlying name is the symbol text up to its first space.
                If AllowTMOOptionScripRes.body.MinStrike = AllowTMOOptionScripRes.body.MaxStrike Then
                    lblatmooptions.Text = "Strike price " & AllowTMOOptionScripRes.body.MinStrike & " is allowed for " & quavotraSymbolFO.Text.Substring(0, quavotraSymbolFO.Text.IndexOf(" ")) & " Options"
                Else
                    lblatmooptions.Text = "Strike prices between " & AllowTMOOptionScripRes.body.MinStrike & " to " & AllowTMOOptionScripRes.body.MaxStrike & " allowed for " & quavotraSymbolFO.Text.Substring(0, quavotraSymbolFO.Text.IndexOf(" ")) & " Options"
                End If
                ' Storing the bounds before calling the option-type handler makes the strike list
                ' be rebuilt and trimmed to the allowed range.
                m_MaxStrike = AllowTMOOptionScripRes.body.MaxStrike
                m_MinStrike = AllowTMOOptionScripRes.body.MinStrike
                cmbOptTypeFO_SelectedIndexChanged(Nothing, Nothing)
                ' Example: with bounds 100 and 200, a selected strike of 150 keeps submit enabled
                ' and 250 disables it.
                If Convert.ToDouble(cmbStrikePriceFO.Text) >= m_MinStrike AndAlso Convert.ToDouble(cmbStrikePriceFO.Text) <= m_MaxStrike Then
                    btnSubmit.Enabled = True
                Else
                    btnSubmit.Enabled = False
                End If
            ElseIf AllowTMOOptionScripRes.body.status = 1 Then
                TMOoptionLocation(AllowTMOOptionScripRes)
                If quavotraSymbolFO.Text <> "" Then
                    lblatmooptions.Visible = True
                End If
                lblatmooptions.Text = "TMO not allowed for this Option"
                ' "TMO" in both bounds tells the option-type handler not to filter, so every
                ' strike stays listed while submit is blocked.
                m_MaxStrike = "TMO"
                m_MinStrike = "TMO"
                cmbOptTypeFO_SelectedIndexChanged(Nothing, Nothing)
                btnSubmit.Enabled = False
            Else
                lblatmooptions.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switches between two layouts. A response with status 0 or 1 moves the groups and buttons
    ''' down below the strike notice and sets the height to 380. With no argument, the notice is
    ''' hidden, the limit group moves beside the stop-loss group and the height is 307. A response
    ''' with any other status leaves the layout as it was.
    ''' </summary>
    Private Sub TMOoptionLocation(Optional AllowTMOOptionScripRes As Custom.AllowTMOOptionScripRes = Nothing)
        Try
            If AllowTMOOptionScripRes IsNot Nothing Then
                If AllowTMOOptionScripRes.body.status = 0 Or AllowTMOOptionScripRes.body.status = 1 Then
                    lblatmooptions.Location = New System.Drawing.Point(10, 40)
                    gbAtMarket.Location = New System.Drawing.Point(3, 62)
                    gbSLOrder.Location = New System.Drawing.Point(1, 220)
                    gbLimitOrder.Location = New System.Drawing.Point(2, 265)
                    btnSubmit.Location = New System.Drawing.Point(76, 310)
                    btnClear.Location = New System.Drawing.Point(157, 310)
                    Me.Height = 380
                End If

            Else
                lblatmooptions.Visible = False
                gbAtMarket.Location = New System.Drawing.Point(3, 41)
                gbSLOrder.Location = New System.Drawing.Point(1, 191)
                gbLimitOrder.Location = New System.Drawing.Point(247, 191)
                btnSubmit.Location = New System.Drawing.Point(59, 240)
                btnClear.Location = New System.Drawing.Point(152, 240)
                Me.Height = 307
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

' Shows a one-line snap quote for a single scrip. The user picks an exchange and enters either a
' code, name and series (equity) or an instrument, name, expiry, strike and option type
' (derivatives), and each entry narrows a query on the scrip master table. The lookup handlers
' build a condition string, and FillEquityData or FillDriData then read the matching rows, show
' cached broadcast values through FillData1 and send a scrip detail request; live updates later
' arrive through fillData, possibly from another thread. Two flags coordinate the handlers:
' m_bInCondition mutes change events while the code writes its own fields, and
' m_bIsConditionApplyed stops LostFocus from querying again until the user edits. Exch and
' ExchType must be set before the form loads, since Load builds the layout from them.
Imports Custom
Imports Functions.MyFunc

Public Class frmSnapQuote

    ''' <summary>
    ''' Order matters: the prefix match in quavotraInstrument_LostFocus takes the first entry that fits.
    ''' </summary>
    Private sArrInstrument() As String = {"FUTIDX", "FUTSTK", "OPTIDX", "OPTSTK"}

    Private m_ShouldClear As Boolean = False

    ''' <summary>
    ''' Read by Load to choose the layout: "C" builds the equity row and any other value the
    ''' derivative row. F5 also appends the expiry to the depth header when the value is "D".
    ''' </summary>
    Public Property ExchType() As String
        Get
            Return m_ExchType
        End Get
        Set(ByVal Value As String)
            m_ExchType = Value
        End Set
    End Property

    Public Property Symbol() As String
        Get
            Return m_Symbol
        End Get
        Set(ByVal Value As String)
            m_Symbol = Value
        End Set
    End Property

    Public Property ScripCode() As Integer
        Get
            Return m_ScripCode
        End Get
        Set(ByVal Value As Integer)
            m_ScripCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Set before Load runs: "M" lists only MCX, and any other value lists NSE plus, for equity,
    ''' BSE.
    ''' </summary>
    Public Property Exch() As String
        Get
            Return m_Exch
        End Get
        Set(ByVal Value As String)
            m_Exch = Value
        End Set
    End Property

    Public Property Expiry() As String
        Get
            Return m_Expiry
        End Get
        Set(ByVal Value As String)
            m_Expiry = Value
        End Set
    End Property

    Private m_Exch As String
    Private m_Expiry As String
    ''' <summary>
    ''' Holds the token of the shown scrip. AllControlClear sets it to -1, which makes F5 exit early
    ''' and blocks derivative drags, since those need a value above 0.
    ''' </summary>
    Private m_ScripCode As Integer = 0
    Private m_Symbol As String = ""
    Private m_ExchType As String
    ''' <summary>
    ''' Set True once a lookup has filled the fields, so the name, instrument and series LostFocus
    ''' handlers skip querying again. A user edit caught by a TextChanged handler sets it back to
    ''' False.
    ''' </summary>
    Private m_bIsConditionApplyed As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard, raised while the form writes its own fields or lists. While it is up, the
    ''' TextChanged and SelectedIndexChanged handlers return at once instead of clearing state or
    ''' starting another query.
    ''' </summary>
    Private m_bInCondition As Boolean = False

#Region "GENERATED EVENTHANDELR"
    Private Sub frmSnapQuote_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Restores a minimised snap quote whenever it becomes active.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub frmSnapQuote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim strHead As String
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
                Exit Sub
            End If

            ' F5 opens market depth for the shown scrip, passing the labels as they read now plus
            ' the depth fields held in this form. The header is the name, with the expiry appended
            ' for the "D" type.
            If e.KeyCode = Keys.F5 Then
                If m_ExchType = "D" Then
                    strHead = quavotraName.Text & " " & cmbExpiry.Text
                Else
                    strHead = quavotraName.Text
                End If
                ' -1 means the fields were cleared or no lookup matched, so there is nothing to
                ' open.
                If m_ScripCode < 0 Then Exit Sub
                ' The first letter of the exchange item ("N", "B" or "M") is the exchange code
                ' passed on.
                OpenMDepth(m_ScripCode, strHead, lblBuyQty.Text.Trim, lblBuyPrice.Text, lblSellQty.Text, lblSellPrice.Text, lblCurrentPrice.Text, m_LastQty, m_Time, m_Open, m_High, m_PreClose, m_Low, m_AvgRate, m_TotalBidQty, m_TotalOffQty, m_TotalQty, m_ExchType, cmbExch.Text.Substring(0, 1), GeneralSetting.MarketDepthOnTop, "")
            End If
        Catch
        End Try
    End Sub
    Private Sub frmSnapQuote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Places the form two thirds of the way down the parent: with a 900-pixel frmMDI, Top
            ' = 900 - 300 = 600.
            Me.Top = frmMDI.Height - (frmMDI.Height / 3)
            Me.Left = 20

            ' For "M" only the exchange list is filled here; otherwise ExchType chooses between
            ' the equity row and the derivative row.
            If m_Exch = "M" Then
                cmbExch.Items.Add("MCX")
            Else
                cmbExch.Items.Add("NSE")
                If Me.ExchType = "C" Then
                    cmbExch.Items.Add("BSE")
                    CreateSnapQuoteEquity()
                Else
                    CraateSnapQuoteDerivatives()
                End If
            End If
            ' Selecting the first exchange fires cmbExch_SelectedIndexChanged, which runs
            ' AllControlClear(True), so the form starts with m_ScripCode at -1.
            cmbExch.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraInstrument_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraInstrument.LostFocus
        Try
            Dim sSQL As String = ""
            ' Both guards are tested before any text is rewritten, so a focus change cannot undo a
            ' lookup that is already applied or still running.
            If m_bIsConditionApplyed Then Exit Sub
            If m_bInCondition Then Exit Sub
            ' Edge case: an empty box trims to "", and every string starts with "", so empty text
            ' becomes FUTIDX and the lookup below still runs. Likewise "OPT" becomes OPTIDX and
            ' "OPTS" becomes OPTSTK.
            For i As Int16 = 0 To CShort(sArrInstrument.GetUpperBound(0))
                If sArrInstrument(i).StartsWith(Trim(quavotraInstrument.Text)) Then
                    ' The guard is still False here, so quavotraInstrument_TextChanged runs. It clears
                    ' the dependent fields but saves and restores the name.
                    quavotraInstrument.Text = sArrInstrument(i)
                    Exit For
                End If
            Next
            If Trim(quavotraInstrument.Text) <> "" Then
                ' The guard stays up while the lists are rebuilt and the first expiry and strike
                ' are chosen, so their SelectedIndexChanged handlers fire no further queries.
                m_bInCondition = True
                cmbExpiry.Items.Clear()
                cmbOptionType.Items.Clear()
                cmbStrikPrice.Items.Clear()
                ' Queries by instrument alone. FillDriData then fills the name, the strike and
                ' option lists emptied just above, and the expiry list, and requests a quote for
                ' the first row.
                sSQL = CreateDeriCondition(CLIENT_CODE, Trim(quavotraInstrument.Text), "", "", 0, "")
                If sSQL <> "" Then
                    FillDriData(sSQL)
                End If
                If cmbExpiry.Items.Count > 0 Then cmbExpiry.SelectedIndex = 0
                selectIndex()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Placed after the Try so the guard also drops after an exception; the early Exit Sub
        ' lines leave it as it was.
        m_bInCondition = False
    End Sub
    Private Sub quavotraScripcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraScripcode.LostFocus
        Dim sSQL As String = ""
        Try
            ' Zero or unreadable text skips the lookup. Unlike the name and series handlers, this
            ' one does not test m_bIsConditionApplyed, so each time focus leaves a non-zero code
            ' the scrip is looked up and requested again.
            If TextToDouble(quavotraScripcode.Text) <> 0 Then
                sSQL = CreateEquityCondition1(CLIENT_CODE, cmbExch.Text.Substring(0, 1), CLng(quavotraScripcode.Text), "", "")
                If sSQL <> "" Then
                    FillEquityData(sSQL)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Sub quavotraName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraName.LostFocus
        Dim sSQL As String = ""
        Try
            If m_bIsConditionApplyed Then Exit Sub
            If m_bInCondition Then Exit Sub
            ' An empty name gives nothing to search for, so the fields stay as the TextChanged
            ' handlers left them.
            If Trim(quavotraName.Text) = "" Then Exit Sub
            ' Equity queries by exchange letter and name, and FillEquityData fills the code, name
            ' and series from the first match.
            If m_ExchType = "C" Then
                sSQL = CreateEquityCondition1(NAME_CODE, cmbExch.Text.Substring(0, 1), 0, quavotraName.Text, "")
                If sSQL <> "" Then
                    FillEquityData(sSQL)
                End If
            Else
                ' For derivatives, the expiry, strike and option lists are rebuilt for this
                ' instrument and name while the guard is up.
                m_bInCondition = True
                cmbExpiry.Items.Clear()
                cmbOptionType.Items.Clear()
                cmbStrikPrice.Items.Clear()
                sSQL = CreateDeriCondition(NAME_CODE, Trim(quavotraInstrument.Text), Trim(quavotraName.Text), "", 0, "")
                If sSQL <> "" Then
                    FillDriData(sSQL)
                End If
                If cmbExpiry.Items.Count > 0 Then cmbExpiry.SelectedIndex = 0
                selectIndex()
                ' Written while the guard is still up, so quavotraInstrument_TextChanged does not
                ' clear the name again. The instrument box then shows the type of the scrip that
                ' FillDriData found.
                quavotraInstrument.Text = getInstrumentType(m_ScripCode)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        m_bInCondition = False
    End Sub
    Private Sub quavotraSeries_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSeries.LostFocus
        Dim sSQL As String = ""
        Try
            If m_bIsConditionApplyed Then Exit Sub
            ' A series is only looked up together with a name; the query uses both.
            If Trim(quavotraName.Text) = "" Then Exit Sub
            sSQL = CreateEquityCondition1(SERIES_CODE, cmbExch.Text.Substring(0, 1), 0, quavotraName.Text, quavotraSeries.Text)
            If sSQL <> "" Then
                FillEquityData(sSQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Fill Data"

    ''' <summary>
    ''' Has the same signature as fillData, so a call from another thread can be re-posted to the UI
    ''' thread through Me.Invoke.
    ''' </summary>
    Private Delegate Sub cfillData(ByVal BuyQty As Long, ByVal BuyPrice As Double, ByVal SellQty As Long, ByVal SellPrice As Double, ByVal LastRate As Double, ByVal sTime As String, ByVal LastQty As Long)
    Public Sub fillData(ByVal BuyQty As Long, ByVal BuyPrice As Double, ByVal SellQty As Long, ByVal SellPrice As Double, ByVal LastRate As Double, ByVal sTime As String, ByVal LastQty As Long)
        Try
            ' Calls from other threads are marshalled to the form's thread and handled there by
            ' this same method, because controls may only be touched on the thread that owns them.
            If Me.InvokeRequired Then
                Dim d As New cfillData(AddressOf fillData)
                Me.Invoke(d, New Object() {BuyQty, BuyPrice, SellQty, SellPrice, LastRate, sTime, LastQty})
            Else
                ' Prices arrive scaled by 100. For BuyPrice 1250, Format gives "12.50" and CDbl
                ' turns that into 12.5, so the buy and sell labels drop trailing zeros while
                ' lblCurrentPrice keeps "12.50".
                lblBuyQty.Text = BuyQty
                lblBuyPrice.Text = CDbl(Format(BuyPrice / 100, "#0.00"))
                lblSellQty.Text = SellQty
                lblSellPrice.Text = CDbl(Format(SellPrice / 100, "#0.00"))
                lblCurrentPrice.Text = Format(LastRate / 100, "#0.00")
                ' "HH" is the 24-hour hour, so 14:05:09 stays 14:05:09. This is the time that
                ' F5 passes on to market depth.
                m_Time = Format(CDate(sTime), "HH:mm:ss")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cFillData1(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
    Public Sub FillData1(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim lIndex As Integer = -1
            If Me.InvokeRequired Then
                Dim d As New cFillData1(AddressOf FillData1)
                Me.Invoke(d, New Object() {ScripCode, Exch, ExchType})
            Else
                ' The cache key is the token followed by the exchange and type characters: 500,
                ' "N" and "C" give "500NC". alBCastdata holds the matching record at the same
                ' index.
                lIndex = alBCastScripCodes.IndexOf(ScripCode & Exch & ExchType)
                ' If nothing is cached yet, the labels are left as they are.
                If lIndex >= 0 Then
                    Dim stArrExch As BcastData
                    stArrExch = CType(alBCastdata(lIndex), BcastData)
                    ' Cached values are shown as stored, with no division by 100 as in fillData.
                    lblBuyQty.Text = stArrExch.BidQty
                    lblBuyPrice.Text = stArrExch.BidRate
                    lblSellQty.Text = stArrExch.OffQty
                    lblSellPrice.Text = stArrExch.OffRate
                    lblCurrentPrice.Text = stArrExch.LastRate
                    m_Time = Format(stArrExch.Time, "HH:mm:ss")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "generated eventhendler"
    Private Sub cmbExch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExch.MouseEnter
        tltTipControl.SetToolTip(cmbExch, "Exchange")
    End Sub
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        ' Changing the exchange clears every field, including the code, name and series, because
        ' lookups are made per exchange.
        AllControlClear(True)
    End Sub
    Private Sub cmbExpiry_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpiry.MouseEnter
        tltTipControl.SetToolTip(cmbExpiry, "Expiry")
    End Sub
    ''' <summary>
    ''' The handler raises the guard itself, and it does nothing when code selects an expiry while
    ''' the guard is already up, as the LostFocus handlers do.
    ''' </summary>
    Private Sub cmbExpiry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpiry.SelectedIndexChanged
        Try
            Dim sSQL As String = ""
            If m_bInCondition Then Exit Sub
            m_bInCondition = True
            cmbOptionType.Items.Clear()
            cmbStrikPrice.Items.Clear()
            ' Narrows the query to the chosen expiry. With the strike list cleared, FillDriData
            ' rebuilds it and the option list for that expiry, and selectIndex then picks the
            ' first of each without firing their queries.
            sSQL = CreateDeriCondition(EXPIRY_CODE, Trim(quavotraInstrument.Text), Trim(quavotraName.Text), cmbExpiry.Text, 0, "")
            If sSQL <> "" Then
                FillDriData(sSQL)
            End If
            selectIndex()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        m_bInCondition = False
    End Sub
    Private Sub cmbStrikPrice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStrikPrice.MouseEnter
        tltTipControl.SetToolTip(cmbStrikPrice, "Strike Price")
    End Sub
    Private Sub cmbStrikPrice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStrikPrice.SelectedIndexChanged
        Try
            Dim sSQL As String = ""
            ' Skipped while the guard is up, so selectIndex can choose a strike without running a
            ' query. A user's choice runs the strike-level query, and because the strike list is
            ' not empty, FillDriData leaves both lists as they are.
            If m_bInCondition Then Exit Sub
            quavotraMarketType.Text = ""
            lblBuyPrice.Text = ""
            lblBuyQty.Text = ""
            lblSellPrice.Text = ""
            lblSellQty.Text = ""
            lblCurrentPrice.Text = ""
            sSQL = CreateDeriCondition(STRIKE_CODE, Trim(quavotraInstrument.Text), Trim(quavotraName.Text), cmbExpiry.Text, cmbStrikPrice.Text, "")
            If sSQL <> "" Then
                FillDriData(sSQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub cmbOptionType_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptionType.MouseEnter
        tltTipControl.SetToolTip(cmbOptionType, "Option Type")
    End Sub
    Private Sub cmbOptionType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptionType.SelectedIndexChanged
        Try
            Dim sSQL As String = ""
            ' The most specific query, by instrument, name, expiry, strike and option type; the
            ' first matching row supplies the token to request.
            If m_bInCondition Then Exit Sub
            quavotraMarketType.Text = ""
            lblBuyPrice.Text = ""
            lblBuyQty.Text = ""
            lblSellPrice.Text = ""
            lblSellQty.Text = ""
            lblCurrentPrice.Text = ""
            sSQL = CreateDeriCondition(OPTIONTYPE_CODE, Trim(quavotraInstrument.Text), Trim(quavotraName.Text), cmbExpiry.Text, cmbStrikPrice.Text, cmbOptionType.Text)
            If sSQL <> "" Then
                FillDriData(sSQL)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraScripcode_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraScripcode.MouseEnter
        tltTipControl.SetToolTip(quavotraScripcode, "Token")
    End Sub
    Private Sub quavotraScripcode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraScripcode.TextChanged
        Try
            ' A typed code makes the name and series stale, so both are cleared, the quote is
            ' reset and the applied flag drops, letting the next LostFocus look up again.
            ' FillEquityData writes this box under the guard, so its own writes skip this handler.
            If m_bInCondition Then Exit Sub
            quavotraName.Text = ""
            quavotraSeries.Text = ""
            m_bIsConditionApplyed = False
            AllControlClear(False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One drag source for the whole row: dragging any field or label copies the scrip token as
    ''' text. Equity uses the code box, which must be numeric; derivatives use m_ScripCode, which
    ''' must be above 0 and have a name shown.
    ''' </summary>
    Private Sub quavotraName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles quavotraScripcode.MouseDown, quavotraInstrument.MouseDown, quavotraName.MouseDown, quavotraSeries.MouseDown, quavotraMarketType.MouseDown, lblBuyQty.MouseDown, lblBuyPrice.MouseDown, lblSellQty.MouseDown, lblSellPrice.MouseDown, lblCurrentPrice.MouseDown
        Try
            If m_ExchType = "C" Then
                If quavotraScripcode.Text.Trim() <> "" Then
                    If IsNumeric(quavotraScripcode.Text) Then
                        quavotraName.DoDragDrop(quavotraScripcode.Text, DragDropEffects.Copy)
                    End If
                End If
            Else
                If m_ScripCode > 0 Then
                    If quavotraName.Text.Trim() <> "" Then quavotraName.DoDragDrop(CStr(m_ScripCode), DragDropEffects.Copy)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub quavotraName_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraName.MouseEnter
        tltTipControl.SetToolTip(quavotraName, "Scrip Name")
    End Sub
    Private Sub quavotraName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraName.TextChanged
        Try
            ' An edited name makes the results for the old name stale. Equity drops the series,
            ' derivatives empty all three lists, and the applied flag drops so
            ' quavotraName_LostFocus queries again.
            If m_bInCondition Then Exit Sub
            If m_ExchType = "C" Then
                quavotraSeries.Clear()
            Else
                cmbExpiry.Items.Clear()
                cmbStrikPrice.Items.Clear()
                cmbOptionType.Items.Clear()
            End If
            m_bIsConditionApplyed = False
            AllControlClear(False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraSeries_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSeries.MouseEnter
        tltTipControl.SetToolTip(quavotraSeries, "Series")
    End Sub
    Private Sub quavotraSeries_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSeries.TextChanged
        Try
            ' A changed series clears the quote and lets quavotraSeries_LostFocus look up again.
            If m_bInCondition Then Exit Sub
            AllControlClear(False)
            m_bIsConditionApplyed = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub quavotraInstrument_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraInstrument.MouseEnter
        tltTipControl.SetToolTip(quavotraInstrument, "Instrument")
    End Sub
    Private Sub quavotraInstrument_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraInstrument.TextChanged
        Try
            ' Runs both for user typing and for the prefix completion in
            ' quavotraInstrument_LostFocus, but not while the guard is up.
            If m_bInCondition Then Exit Sub
            Dim sTmp As String = ""
            sTmp = Trim(quavotraName.Text)
            ' Clearing and then restoring the name fires quavotraName_TextChanged twice. This empties
            ' the expiry, strike and option lists, so the next lookup rebuilds them for the new
            ' instrument.
            quavotraName.Text = ""
            cmbExpiry.Items.Clear()
            m_bIsConditionApplyed = False
            AllControlClear(False)
            quavotraName.Text = sTmp
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Create Snap Quote"
    ''' <summary>
    ''' Call only after quavotraMarketType is placed: the price labels are laid out from its right edge,
    ''' 70 wide with 1-pixel gaps, at y = 5. In the equity layout, cmbExch spans 9 to 59, the code
    ''' box starts at 60, the name box at 121, the series box at 272 and the market type at 303. The
    ''' labels then start at 324, 395, 466, 537 and 608, ending at 678, inside the 690 width.
    ''' </summary>
    Private Sub AddCommanControl()
        Try
            With Me.Controls
                .Add(quavotraMarketType)
                .Add(lblBuyQty)
                .Add(lblBuyPrice)
                .Add(lblSellQty)
                .Add(lblSellPrice)
                .Add(lblCurrentPrice)
            End With
            ' A list-only exchange box keeps cmbExch.Text to a listed exchange once one is
            ' selected, and the Substring(0, 1) calls depend on that.
            cmbExch.DropDownStyle = ComboBoxStyle.DropDownList
            lblBuyQty.Width = 70
            ' quavotraName must already exist, since every label takes its height.
            lblBuyQty.Height = quavotraName.Height
            lblBuyQty.Location = New Point(quavotraMarketType.Left + quavotraMarketType.Width + 1, 5)

            lblBuyPrice.Width = 70
            lblBuyPrice.Height = quavotraName.Height
            lblBuyPrice.Location = New Point(lblBuyQty.Left + lblBuyQty.Width + 1, 5)

            lblSellQty.Width = 70
            lblSellQty.Height = quavotraName.Height
            lblSellQty.Location = New Point(lblBuyPrice.Left + lblBuyPrice.Width + 1, 5)

            lblSellPrice.Width = 70
            lblSellPrice.Height = quavotraName.Height
            lblSellPrice.Location = New Point(lblSellQty.Left + lblSellQty.Width + 1, 5)

            lblCurrentPrice.Width = 70
            lblCurrentPrice.Height = quavotraName.Height
            lblCurrentPrice.Location = New Point(lblSellPrice.Left + lblSellPrice.Width + 1, 5)

            lblBuyQty.BorderStyle = BorderStyle.Fixed3D
            lblBuyPrice.BorderStyle = BorderStyle.Fixed3D
            lblSellQty.BorderStyle = BorderStyle.Fixed3D
            lblSellPrice.BorderStyle = BorderStyle.Fixed3D
            lblCurrentPrice.BorderStyle = BorderStyle.Fixed3D
            quavotraMarketType.Enabled = False

            ' The sell side takes the down colour and the buy side the up colour from
            ' GeneralSetting; the current price keeps its default colour.
            lblSellPrice.ForeColor = GeneralSetting.DownPriceColor
            lblSellQty.ForeColor = GeneralSetting.DownPriceColor
            lblBuyPrice.ForeColor = GeneralSetting.UpPriceColor
            lblBuyQty.ForeColor = GeneralSetting.UpPriceColor

            lblBuyPrice.TextAlign = ContentAlignment.MiddleRight
            lblBuyQty.TextAlign = ContentAlignment.MiddleRight
            lblSellPrice.TextAlign = ContentAlignment.MiddleRight
            lblSellQty.TextAlign = ContentAlignment.MiddleRight
            lblCurrentPrice.TextAlign = ContentAlignment.MiddleRight

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' With AllControl True, the code, name and, for equity, series are also cleared. With False,
    ''' the user's search text stays and only what a lookup produced is cleared. Both set
    ''' m_ScripCode to -1. Clearing the name here fires quavotraName_TextChanged unless the guard is
    ''' up, and that runs this method again with False.
    ''' </summary>
    Private Sub AllControlClear(ByVal AllControl As Boolean)
        Try
            If AllControl Then
                quavotraScripcode.Text = ""
                quavotraName.Text = ""
                If m_ExchType = "C" Then
                    quavotraSeries.Text = ""
                End If
            End If

            quavotraMarketType.Text = ""
            lblBuyPrice.Text = ""
            lblBuyQty.Text = ""
            lblSellPrice.Text = ""
            lblSellQty.Text = ""
            lblCurrentPrice.Text = ""
            ' Only the derivative row has strike and option lists. They stay disabled until
            ' FillDriData finds strikes.
            If m_ExchType <> "C" Then
                cmbStrikPrice.Text = ""
                cmbOptionType.Text = ""
                cmbStrikPrice.Items.Clear()
                cmbStrikPrice.Enabled = False
                cmbOptionType.Items.Clear()
                cmbOptionType.Enabled = False
            End If
            m_ScripCode = -1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the 840-wide derivative row. The instrument, expiry, strike and option boxes are
    ''' created here and placed left to right with 1-pixel gaps. The market type box goes last so
    ''' that AddCommanControl can place the price labels after it.
    ''' </summary>
    Private Sub CraateSnapQuoteDerivatives()
        Try
            Me.Width = 840
            Me.Height = 55


            quavotraInstrument = New QUAVOTRA
            cmbExpiry = New System.Windows.Forms.ComboBox
            cmbStrikPrice = New System.Windows.Forms.ComboBox
            cmbOptionType = New System.Windows.Forms.ComboBox

            With Me.Controls
                .Add(cmbExch)
                .Add(quavotraInstrument)
                .Add(quavotraName)
                .Add(cmbExpiry)
                .Add(cmbStrikPrice)
                .Add(cmbOptionType)
            End With

            cmbExch.Width = 50
            cmbExch.Location = New Point(6, 5)

            ' cmbExch spans 6 to 56, so the instrument box starts at 57 and ends at 117, and the
            ' name box starts at 118.
            quavotraInstrument.Width = 60
            ' Upper case and letters only, so typed text can match the upper-case entries of
            ' sArrInstrument through StartsWith.
            quavotraInstrument.CaseType = QUAVOTRA.eCase.UPPER
            quavotraInstrument.DataType = QUAVOTRA.MyStringType.Alpha
            quavotraInstrument.Location = New Point(cmbExch.Left + cmbExch.Width + 1, 5)

            quavotraName.CaseType = QUAVOTRA.eCase.UPPER
            quavotraName.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraName.Location = New Point(quavotraInstrument.Left + quavotraInstrument.Width + 1, 5)

            cmbExpiry.Width = 100
            cmbExpiry.Location = New Point(quavotraName.Left + quavotraName.Width + 1, 5)

            cmbStrikPrice.Width = 80
            cmbStrikPrice.Location = New Point(cmbExpiry.Left + cmbExpiry.Width + 1, 5)

            cmbOptionType.Width = 50
            cmbOptionType.Location = New Point(cmbStrikPrice.Left + cmbStrikPrice.Width + 1, 5)

            quavotraMarketType.Width = 20
            quavotraMarketType.Location = New Point(cmbOptionType.Left + cmbOptionType.Width + 1, 5)

            ' The expiry must be picked from the list FillDriData builds, while the strike and
            ' option boxes stay editable.
            cmbExpiry.DropDownStyle = ComboBoxStyle.DropDownList

            AddCommanControl()

            ' Sorted compares items as text, so a strike of 1000 is listed before 900.
            cmbStrikPrice.Sorted = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the 690-wide equity row: creates the series box, then places the exchange, code, name
    ''' and series boxes at the positions listed for AddCommanControl.
    ''' </summary>
    Private Sub CreateSnapQuoteEquity()
        Try
            Me.Width = 690
            Me.Height = 55

            quavotraSeries = New QUAVOTRA
            With Me.Controls
                .Add(cmbExch)
                .Add(quavotraScripcode)
                .Add(quavotraName)
                .Add(quavotraSeries)
            End With

            cmbExch.Width = 50
            cmbExch.Location = New Point(9, 5)
            quavotraScripcode.Width = 60
            ' Numeric only; quavotraScripcode_LostFocus and the equity drag both convert or test
            ' this text.
            quavotraScripcode.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraScripcode.Location = New Point(cmbExch.Left + cmbExch.Width + 1, 5)

            quavotraName.Width = 150
            quavotraName.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraName.Location = New Point(quavotraScripcode.Left + quavotraScripcode.Width + 1, 5)

            quavotraSeries.Width = 30
            quavotraSeries.DataType = QUAVOTRA.MyStringType.Alpha
            quavotraSeries.Location = New Point(quavotraName.Left + quavotraName.Width + 1, 5)

            quavotraMarketType.Width = 20
            quavotraMarketType.Location = New Point(quavotraSeries.Left + quavotraSeries.Width + 1, 5)

            AddCommanControl()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Depth values handed to OpenMDepth on F5; m_Time is written by fillData and FillData1.
    ''' </summary>
    Private m_LastQty As Long
    Private m_TotalBidQty As Long
    Private m_TotalOffQty As Long
    Private m_Open As Double
    Private m_High As Double
    Private m_Low As Double
    Private m_PreClose As Double
    Private m_Time As String
    Private m_AvgRate As Double
    Private m_TotalQty As Long


    ''' <summary>
    ''' Looks up derivative rows for a condition and shows the first row's scrip. It fills any empty
    ''' expiry, strike and option lists and requests that scrip's quote.
    ''' </summary>
    Public Sub FillDriData(ByVal SQL As String)
        Dim dr() As DataRow, i As Integer = 0
        Dim bytSnapQuote As Byte(), stScripDetailReq As ScripDetailRequest, sMessage As String = ""
        Try
            dr = GetDataRow(g_DSScripMaster, SQL)
            ' When no rows are found, everything is cleared through AllControlClear(True).
            If Not dr Is Nothing And dr.GetUpperBound(0) >= 0 Then
                ' A 100-slot detail array is allocated, but only slot 0 is filled and NoOfScrips
                ' says 1.
                ReDim stScripDetailReq.ScripMktDetails(99)

                stScripDetailReq.MsgHeader.MsgCd = MessageCodes.ScripDetailRequest
                stScripDetailReq.MsgHeader.MsgLen = System.Runtime.InteropServices.Marshal.SizeOf(stScripDetailReq)

                ' The name shown is the first word of the Name column, so "ABC XYZ" gives "ABC".
                ' Setting it fires quavotraName_TextChanged only if the text actually changes and
                ' the guard is down.
                quavotraName.Text = Split(dr(0).Item("Name"), " ")(0)
                m_ScripCode = dr(0).Item("ScripCode")

                ' The lists are built only when empty, so narrower queries from the strike and
                ' option handlers keep the full choice. Rows are matched on the same first word,
                ' strikes of 0 or less are left out and option type "XX" is skipped, so futures
                ' leave both lists empty.
                If cmbStrikPrice.Items.Count = 0 Then
                    For i = 0 To dr.GetUpperBound(0)
                        If Trim(quavotraName.Text) = Split(dr(i).Item("Name"), " ")(0) Then
                            If cmbStrikPrice.Items.IndexOf(dr(i).Item("StrikeRate")) < 0 And CInt(dr(i).Item("StrikeRate")) > 0 Then cmbStrikPrice.Items.Add(dr(i).Item("StrikeRate"))
                            If cmbOptionType.Items.IndexOf(dr(i).Item("CPType")) < 0 And Trim(dr(i).Item("CPType")) <> "XX" Then cmbOptionType.Items.Add(Trim(dr(i).Item("CPType")))
                        End If
                    Next
                End If

                ' Expiries do not come from the rows: the three global near, next and far expiry
                ' values are converted and added once.
                If cmbExpiry.Items.Count = 0 Then
                    cmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lNearExpiry), "ddMMMyyy"))
                    cmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lNextExpiry), "ddMMMyyy"))
                    cmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(g_lFarExpiry), "ddMMMyyy"))
                End If


                ' With no strikes, the strike and option boxes are disabled, so neither
                ' selectIndex nor their handlers act on them.
                If cmbStrikPrice.Items.Count = 0 Then
                    cmbStrikPrice.Enabled = False
                    cmbOptionType.Enabled = False
                Else
                    cmbStrikPrice.Enabled = True
                    cmbOptionType.Enabled = True
                End If

                ' Only the first row's token, exchange and type are requested; the exchange and
                ' type go in as their character codes.
                stScripDetailReq.ScripMktDetails(0).Token = CInt(m_ScripCode)
                stScripDetailReq.ScripMktDetails(0).Exch = Asc(dr(0).Item("Exch"))
                stScripDetailReq.ScripMktDetails(0).ExchType = Asc(dr(0).Item("ExchType"))

                stScripDetailReq.NoOfScrips = 1
                ' The request goes to AddRequestedScripCode before sending. FillData1 then shows
                ' any broadcast already cached, so the row is not blank while the reply is
                ' awaited.
                AddRequestedScripCode(stScripDetailReq)

                FillData1(m_ScripCode, dr(0).Item("Exch"), dr(0).Item("ExchType"))
                bytSnapQuote = BuildByteArr(bytSnapQuote, stScripDetailReq)
                ' VSAT logins send the request through the web service UDP call; every other
                ' connection type goes over TCP.
                If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                    WebSerMethod.UDP_BroadCast_Scrip(bytSnapQuote, 1)
                Else
                    TCPWraper.SendDataToServer(bytSnapQuote, "")
                End If
                ' Marks the lookup as applied, so the LostFocus handlers skip querying until an
                ' edit drops the flag.
                m_bIsConditionApplyed = True
            Else
                AllControlClear(True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the first strike and first option type, but only when strikes exist; it relies on the
    ''' option list being filled whenever the strike list is. It is called under the guard, so those
    ''' selections run no query.
    ''' </summary>
    Private Sub selectIndex()
        If cmbStrikPrice.Items.Count > 0 Then
            cmbStrikPrice.SelectedIndex = 0
            cmbOptionType.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Equity counterpart of FillDriData: the first matching row fills the code, name and series,
    ''' and its quote is requested.
    ''' </summary>
    Public Sub FillEquityData(ByVal sSQL As String)
        Dim dr() As DataRow, stScripDetailReq As ScripDetailRequest, byt As Byte()
        Try
            dr = GetDataRow(g_DSScripMaster, sSQL)
            If dr.GetUpperBound(0) >= 0 Then
                ReDim stScripDetailReq.ScripMktDetails(99)
                ' Both flags are raised before the text boxes are written, so their TextChanged
                ' handlers neither clear the result nor drop the applied flag.
                m_bIsConditionApplyed = True
                m_bInCondition = True
                stScripDetailReq.MsgHeader.MsgCd = MessageCodes.ScripDetailRequest
                stScripDetailReq.MsgHeader.MsgLen = System.Runtime.InteropServices.Marshal.SizeOf(stScripDetailReq)
                quavotraScripcode.Text = Trim(dr(0).Item("scripcode"))
                quavotraName.Text = Trim(dr(0).Item("name"))
                quavotraSeries.Text = Trim(dr(0).Item("Series"))
                ' The token is read back from the code box that was just filled.
                m_ScripCode = CInt(Trim(quavotraScripcode.Text))
                stScripDetailReq.ScripMktDetails(0).Token = dr(0).Item("ScripCode")
                stScripDetailReq.ScripMktDetails(0).Exch = Asc(dr(0).Item("Exch"))
                stScripDetailReq.ScripMktDetails(0).ExchType = Asc(dr(0).Item("ExchType"))

                stScripDetailReq.NoOfScrips = 1
                FillData1(dr(0).Item("ScripCode"), dr(0).Item("Exch"), dr(0).Item("ExchType"))
                AddRequestedScripCode(stScripDetailReq)
                byt = BuildByteArr(byt, stScripDetailReq)

                If GlobalParam.stLogin.ConnectionType = ClientConnectionTypes.VSAT Then
                    WebSerMethod.UDP_BroadCast_Scrip(byt, 1)
                Else
                    TCPWraper.SendDataToServer(byt, "")
                End If

                ' The guard drops here on success and again after the Try, which also covers an
                ' exception part way through.
                m_bInCondition = False
            Else
                ' No match clears everything, including what the user typed.
                AllControlClear(True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        m_bInCondition = False
    End Sub

    Private Sub lblSellQty_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSellQty.MouseEnter
        tltTipControl.SetToolTip(lblSellQty, "Sell Qty")
    End Sub
    Private Sub lblSellPrice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSellPrice.MouseEnter
        tltTipControl.SetToolTip(lblSellPrice, "Sell Rate")
    End Sub
    Private Sub lblBuyPrice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBuyPrice.MouseEnter
        tltTipControl.SetToolTip(lblBuyPrice, "Buy Rate")
    End Sub
    Private Sub lblBuyQty_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBuyQty.MouseEnter
        tltTipControl.SetToolTip(lblBuyQty, "Buy Qty")
    End Sub
    Private Sub lblCurrentPrice_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCurrentPrice.MouseEnter
        tltTipControl.SetToolTip(lblCurrentPrice, "Current Rate")
    End Sub
    Private Sub quavotraMarketType_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraMarketType.MouseEnter
        tltTipControl.SetToolTip(quavotraMarketType, "Market Type")
    End Sub
#End Region
End Class

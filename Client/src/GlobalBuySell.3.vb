' Drives the order window for placing, modifying and cancelling orders, with most of the logic on
' the equity fields. Callers configure the form through its properties before showing it. Setting
' RequestType runs ControlStatus, which locks or unlocks the equity, FO, MCX and MF controls for a
' new order (0), a modification (1) or a cancellation (2). On submit, IsValidOrder checks the
' equity scrip against g_DSScripMaster and then checks price and quantity through OrderSender.
' SendOrder or ModifyOrCancelOrder then build the request from the same fields and the m_ state
' set by the properties. OldTradedQty also sets m_PreviousTradeQty, which is added to the entered
' quantity whenever a modify or cancel is sent.
Option Strict Off
Option Explicit On
Imports Client.modWindows
Imports Functions.MyFunc
Imports Client.BOSLTriggerdMsg

Partial Public Class GlobalBuySell
    Inherits System.Windows.Forms.Form


#Region ""
  ''' <summary>
  ''' Sets enabled states and button captions from m_RequestType and m_bIsFullyExecuted, so those
  ''' must be set before RequestType is assigned. Any exception, such as an m_RequestType outside
  ''' 0..2 indexing arrStatus, is logged and leaves the controls partly updated.
  ''' </summary>
  Private Sub ControlStatus()
    Try
      Dim l_Need As short
      Dim arrStatus() As String

      ' l_Need picks the control layout, while m_RequestType still picks the caption text.
      l_Need = m_RequestType

      arrStatus = New String(2) {"Place", "Modify", "Cancel"}
      ' A modify (1) on a fully executed order, for client types 15, 16, 5 or 6, is shown with the
      ' fully locked cancel layout (2). The button still reads "Modify" because the caption uses
      ' m_RequestType.
      If m_bIsFullyExecuted And l_Need = 1 And ( _
        GlobalParam.iClientType = 15 Or _
        GlobalParam.iClientType = 16 Or _
        GlobalParam.iClientType = 5 Or _
        GlobalParam.iClientType = 6) Then
        l_Need = 2
      End If

      btnPlaceEQ.Text = arrStatus(m_RequestType)

      Dim b_IsGlobalDateSeries As Boolean

      ' True only for a new order; it decides at the end whether the client code box stays
      ' editable, overriding every branch below.
      b_IsGlobalDateSeries = m_RequestType = 0

      'Controls' status
      quavotraCodeEQ.Enabled = False
      quavotraSymbolEQ.Enabled = False
      cmbExchange.Enabled = False
      quavotraSeriesEQ.Enabled = False
      cmbProCliEQ.Enabled = False

      ' Default for the editable equity fields: off only in the locked layout. The modify branch
      ' (1) does not touch these, so on a modify only quantity, price, validity and order type
      ' stay editable.
      txtDisQtyEQ.Enabled = (Not l_Need = 2)
      cmbValidityEQ.Enabled = (Not l_Need = 2)
      cmbOrderTypeEQ.Enabled = (Not l_Need = 2)
      txtTotQtyEQ.Enabled = (Not l_Need = 2)
      txtPriceEQ.Enabled = (Not l_Need = 2)

      ' New order: choosing the scrip and side is allowed. Series, expiry, instrument, option type
      ' and strike stay disabled because they are filled from the chosen symbol.
      If l_Need = 0 Then
        rdbNSE.Checked = True
        rdbBSE.Checked = True
        quavotraSymbolEQ.Enabled = True
        quavotraSeriesEQ.Enabled = False
        cmbProCliEQ.Enabled = True

        txtTotQtyEQ.Enabled = True
        txtDisQtyEQ.Enabled = True
        cmbValidityEQ.Enabled = True
        cmbOrderTypeEQ.Enabled = True
        txtPriceEQ.Enabled = True
        txtTrigPriceEQ.Enabled = False

        rdbExchangeFO.Enabled = False
        cmbProCliFO.Enabled = True
        quavotraSymbolFO.Enabled = True
        cmbExpiryFO.Enabled = False
        quavotraInstrumentFO.Enabled = False
        cmbOptTypeFO.Enabled = False
        cmbStrikePriceFO.Enabled = False
        nudQtyFO.Enabled = True
        quavotraDisQtyFO.Enabled = True
        cmbOrderTypeFO.Enabled = True
        quavotraLimitPriceFO.Enabled = True
        quavotraTriggerPriceFO.Enabled = True
        cmbValidityFO.Enabled = True

        rdbExchangeMCX.Enabled = False
        cmbOrderType.Enabled = True
        quavotraSymbol.Enabled = True
        cmbExpiry.Enabled = False
        nudLotSize.Enabled = True
        txtTotalQty.Enabled = False
        quavotraLimitPriceMCX.Enabled = True
        quavotraTriggerPriceMCX.Enabled = False
        quavotraDisQty.Enabled = True
        quavotraDisLotMCX.Enabled = False
        cmbValidityMCX.Enabled = True
        dtValidUpTo.Enabled = True

      ElseIf l_Need = 2 Then

        cmbBuySell.Enabled = False
        ExchType.Enabled = False
        txtClientCode.Enabled = False
        cmbExchange.Enabled = False
        rdbNSE.Checked = False
        rdbBSE.Checked = False
        quavotraSymbolEQ.Enabled = False
        quavotraCodeEQ.Enabled = False
        quavotraSeriesEQ.Enabled = False
        cmbProCliEQ.Enabled = False

        txtTotQtyEQ.Enabled = False
        txtDisQtyEQ.Enabled = False
        cmbValidityEQ.Enabled = False
        cmbOrderTypeEQ.Enabled = False
        txtPriceEQ.Enabled = False
        txtTrigPriceEQ.Enabled = False

        rdbExchangeFO.Enabled = False
        cmbProCliFO.Enabled = False
        quavotraSymbolFO.Enabled = False
        cmbExpiryFO.Enabled = False
        quavotraInstrumentFO.Enabled = False
        cmbOptTypeFO.Enabled = False
        cmbStrikePriceFO.Enabled = False
        nudQtyFO.Enabled = False
        quavotraDisQtyFO.Enabled = False
        cmbOrderTypeFO.Enabled = False
        quavotraLimitPriceFO.Enabled = False
        quavotraTriggerPriceFO.Enabled = False
        cmbValidityFO.Enabled = False

        rdbExchangeMCX.Enabled = False
        cmbOrderType.Enabled = False
        quavotraSymbol.Enabled = False
        cmbExpiry.Enabled = False
        nudLotSize.Enabled = False
        txtTotalQty.Enabled = False
        quavotraLimitPriceMCX.Enabled = False
        quavotraTriggerPriceMCX.Enabled = False
        quavotraDisQty.Enabled = False
        quavotraDisLotMCX.Enabled = False
        cmbValidityMCX.Enabled = False
        dtValidUpTo.Enabled = False

        SymbolMF.Enabled = False
        SeriesMF.Enabled = False
        rdbMF_NSE.Enabled = False
        rdbMF_BSE.Enabled = False
        cmbPur_Type.Enabled = False
        nudValueLimit.Enabled = False
        nudUnit.Enabled = False
        quavotraFolioNumber.Enabled = False

        btnPlaceFO.Text = arrStatus(m_RequestType)
        btnSubmitMCX.Text = arrStatus(m_RequestType)
        btnPlaceMF.Text = arrStatus(m_RequestType)

      ElseIf l_Need = 1 Then

        cmbBuySell.Enabled = False
        ExchType.Enabled = False
        txtClientCode.Enabled = False
        cmbExchange.Enabled = False
        rdbNSE.Enabled = False
        rdbBSE.Enabled = False
        quavotraSymbolEQ.Enabled = False
        quavotraCodeEQ.Enabled = False
        quavotraSeriesEQ.Enabled = False
        cmbProCliEQ.Enabled = False

        rdbExchangeFO.Enabled = False
        cmbProCliFO.Enabled = False
        quavotraSymbolFO.Enabled = False
        cmbExpiryFO.Enabled = False
        quavotraInstrumentFO.Enabled = False
        cmbOptTypeFO.Enabled = False
        cmbStrikePriceFO.Enabled = False

        rdbExchangeMCX.Enabled = False
        cmbOrderType.Enabled = False
        quavotraSymbol.Enabled = False
        cmbExpiry.Enabled = False

        SymbolMF.Enabled = False
        SeriesMF.Enabled = False
        rdbMF_NSE.Enabled = False
        rdbMF_BSE.Enabled = False

        btnPlaceFO.Text = arrStatus(m_RequestType)
        btnSubmitMCX.Text = arrStatus(m_RequestType)
        btnPlaceMF.Text = arrStatus(m_RequestType)

      End If

      txtClientCode.Enabled = b_IsGlobalDateSeries
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Returns False, after DispMsg, when the symbol is blank, the scrip code parses to 0, or no
  ''' scrip-master row matches. Otherwise it records m_IsTradeToTrade and passes the row's tick size
  ''' and market lot to the price and quantity checks.
  ''' </summary>
  Private Function IsValidOrder(ByVal iRequestType As Integer) As Boolean
    Dim l_Exchange As String = ""

    Dim rowar() As System.Data.DataRow
    Dim l_scripQuery As String = ""
    Dim l_mktLot As Integer = 1
    Dim l_tickSize As short
    Dim lstrExch As String

    If Not Trim(quavotraSymbolEQ.Text) = "" Then
    Else
      Return DispMsg("Scrip cannot be blank", quavotraSymbolEQ)
    End If

    If TextToDouble(quavotraCodeEQ.Text.Trim) = 0 Then
      Return DispMsg("Scrip code can not be blank", quavotraCodeEQ)
    End If

    Try


      ' If m_Exch1 is neither NSE nor BSE, l_Exchange stays "" and the lookup below matches only
      ' rows whose Exch is empty.
      If m_Exch1 = enumExch.NSE Then
        l_Exchange = "N"
        lstrExch = "NSE"
      End If
      If m_Exch1 = enumExch.BSE Then
        l_Exchange = "B"
        lstrExch = "BSE"
      End If

      ' A DataTable-style filter on name, exchange letter and scrip code; single quotes are
      ' doubled so a name like O'X cannot break the expression.
      l_scripQuery = "Name='" & Trim(quavotraSymbolEQ.Text).Replace("'", "''") & "' AND Exch='" & l_Exchange & "'"
      l_scripQuery = l_scripQuery & " AND ScripCode ='" & quavotraCodeEQ.Text.Replace("'", "''") & "'"

      rowar = GetDataRow(g_DSScripMaster, l_scripQuery)
      ' GetUpperBound(0) is -1 for an empty result, so the first matching row is used when one or
      ' more rows match.
      If rowar.GetUpperBound(0) >= 0 Then
        m_IsTradeToTrade = rowar(0).Item("TradeforTrade").ToString().ToUpper()
        l_mktLot = CInt(rowar(0).Item("mktLot"))
        Try
          ' A TickSize that is missing or cannot be converted to Short drops into the fallback: 5
          ' for exchange "N", 1 otherwise.
          l_tickSize = CType(rowar(0).Item("TickSize"), short)
        Catch ex As Exception
          If rowar(0).Item("Exch") = "N" Then  'Added On 21 May 2014 As Per 4 may 2014 Tiksize Changes
            l_tickSize = 5
          Else
            l_tickSize = 1
          End If
        End Try
      Else
        Return DispMsg("This is not a valid Symbol Name", quavotraSymbolEQ)
      End If

      If Not ValidEquityPrice(l_tickSize) Then
        Return False
      End If

      If Not ValidationOnQty(iRequestType, l_mktLot) Then Return False


      Return True
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function


  ''' <summary>
  ''' Collects the flags OrderSender.ValidationOnPrice needs and returns its verdict. Here
  ''' bNeedPrice means a price was entered (greater than 0), the opposite sense of the "Y"/"N" flag
  ''' in ModifyOrCancelOrder.
  ''' </summary>
  Private Function ValidEquityPrice(ByVal p_iTickSize As short) As Boolean
    Try
      Dim bNeedPrice As Boolean
      Dim bNeedStopLossPrice As Boolean
      Dim bNeedSide As Short
      Dim bNeedIOC As Boolean

      bNeedPrice = IIf(TextToDouble(txtPriceEQ.Text.Trim) > 0, True, False)
      bNeedStopLossPrice = IIf(cmbOrderTypeEQ.Text = "SL", True, False)
      ' Side is passed as 0 for BUY and 1 for anything else.
      bNeedSide = IIf(m_BuySell = OrderBuySell.BUY, 0, 1)
      bNeedIOC = IIf(cmbValidityEQ.Text = "IOC", True, False)

      Dim objOS As New OrderSender

      ' The exchange is passed as the first character of cmbExchange; an empty combo text or a
      ' non-numeric scrip code throws here and is caught below, returning False.
      If Not objOS.ValidationOnPrice(txtPriceEQ, txtTrigPriceEQ, bNeedPrice, bNeedStopLossPrice, bNeedSide, bNeedIOC, cmbExchange.Text.Substring(0, 1), CLng(quavotraCodeEQ.Text), p_iTickSize) Then
        Return False
      End If

      Return True
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Maps OrderSender.ValidationOnQty's integer result to a focus move: -1 passes; 0, 1 and 2 fail
  ''' and focus the client code, total quantity or disclosed quantity box. Any other value fails
  ''' without moving focus.
  ''' </summary>
  Private Function ValidationOnQty(ByVal iRequestType As Integer, ByVal LotSize As Integer) As Boolean
    Try
      Dim iResult As Integer
      Dim objOS As New OrderSender
      Dim l_Exchange As String
      Dim lstrexch As String
      Dim l_Type As String

      If m_Exch1 = enumExch.NSE Then
        l_Exchange = "N"
        lstrexch = "NSE"
      End If
      If m_Exch1 = enumExch.BSE Then
        l_Exchange = "B"
        lstrexch = "BSE"
      End If

      ' Segment letter: "C" for cash, "D" for FnO; for other types l_Type is left unset.
      If m_ExchType1 = enumExchType.Cash Then l_Type = "C"
      If m_ExchType1 = enumExchType.Fno Then l_Type = "D"

      iResult = objOS.ValidationOnQty(iRequestType, LotSize, cmbValidityEQ.Text, TextToDouble(txtTotQtyEQ.Text), TextToDouble(txtDisQtyEQ.Text), m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, m_PreviousTradeQty, l_Exchange, l_Type)

      If iResult = -1 Then
        Return True
      ElseIf iResult = 0 Then 'Alia Code Error
        txtClientCode.Focus()
      ElseIf iResult = 2 Then 'Disclose Qty Error
        txtDisQtyEQ.Focus()
      ElseIf iResult = 1 Then 'Total Qty Error
        txtTotQtyEQ.Focus()
      End If

      Return False
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Equity modify/cancel: builds a record from the equity fields and stores it through
  ''' SaveModifyOrCancelOrder with status OrdStatusSent25p, Day validity and the current date.
  ''' </summary>
  Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sOrderFor As String, ByVal UniqueOrderID As String) As Boolean
    Dim bNeedPrice As String
    Dim bNeedStopLossPrice As String

    ' "Y" when no price is entered (market order), "N" when a limit price is present.
    bNeedPrice = IIf(TextToDouble(txtPriceEQ.Text.Trim) = 0, "Y", "N")
    bNeedStopLossPrice = IIf(cmbOrderTypeEQ.Text = "SL", "Y", "N")

    Try
      Dim lngTotalQty As long

      ' The entered quantity is the remaining part, so the already-traded quantity is added back.
      ' For example, 40 traded plus 60 entered is saved as 100.
      lngTotalQty = TextToDouble(txtTotQtyEQ.Text)
      lngTotalQty = m_PreviousTradeQty + lngTotalQty

      Return SaveModifyOrCancelOrder(LocalOrderID, ReqType, lngTotalQty, TextToDouble(txtDisQtyEQ.Text), TextToDouble(txtPriceEQ.Text), bNeedPrice, bNeedStopLossPrice, TextToDouble(txtTrigPriceEQ.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, sOrderFor, UniqueOrderID, Custom.OrderValidity.Day, GetDate())
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Sends a new or changed equity order through OrderSender. It uses the exchange letter, side
  ''' text, pro/client flag, order-for code and quantity derived below. When m_PreForExch is set,
  ''' the CancelPreForExch path is used instead.
  ''' </summary>
  Private Function SendOrder(ByVal LocalOrderID As long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
    Dim l_Exchange As String
    Dim bNeedPrice As Boolean
    Dim dblPrice As Double
    Dim bNeedStopLossPrice As Boolean
    Dim bNeedIOC As Boolean
    Dim objOS As OrderSender
    Dim lngTotalQty As long
    Dim lstrexch As String

    If m_Exch1 = enumExch.NSE Then
      l_Exchange = "N"
      lstrexch = "NSE"
    End If
    If m_Exch1 = enumExch.BSE Then
      l_Exchange = "B"
      lstrexch = "BSE"
    End If

    Dim lcls_OrderEntryRequest As Custom.OrderEntryRequest = New Custom.OrderEntryRequest()
    Dim lstr_ProClient As String = ""
    Dim sOrderFor As String = "D"


    Dim lstrBuySell As String = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")

    ' bNeedPrice is True when no price is entered. In that case dblPrice falls back to
    ' m_CurrentRate; for example, an empty price with a current rate of 250.5 sends 250.5.
    bNeedPrice = IIf(TextToDouble(txtPriceEQ.Text) = 0, True, False)
    bNeedStopLossPrice = IIf(cmbOrderTypeEQ.Text = "SL", True, False)
    bNeedIOC = IIf(cmbValidityEQ.Text = "IOC", True, False)

    dblPrice = IIf(TextToDouble(txtPriceEQ.Text) = 0, m_CurrentRate, TextToDouble(txtPriceEQ.Text))

    Dim bIsProClient As Boolean = False

    Dim bIsALIASChanged As Boolean = False

    Try
      ' Index 0 of the pro/client combo means a client order; any other index marks it
      ' proprietary.
      If cmbProCliEQ.SelectedIndex = 0 Then
        bIsProClient = False
      Else
        bIsProClient = True
      End If

      ' Only category "A" users choose the order-for code, which is the first letter of
      ' cmbOrderFor. A value different from m_sOrderFor is flagged so the sender knows the alias
      ' changed; other categories always send "D".
      Select Case m_Category
        Case "A"
          sOrderFor = cmbOrderFor.Text.Substring(0, 1)
          If sOrderFor <> m_sOrderFor Then
            bIsALIASChanged = True
          End If
      End Select

      lngTotalQty = TextToDouble(txtTotQtyEQ.Text)
      ' For a new order (0) the entered quantity is sent as is; for modify or cancel the
      ' previously traded quantity is added, as in ModifyOrCancelOrder.
      If m_RequestType > 0 Then lngTotalQty = m_PreviousTradeQty + lngTotalQty

      Dim success As Boolean
      If Not m_PreForExch Then


        objOS = New OrderSender
        ' CInt on the scrip code throws for non-numeric text; that exception is caught below and
        ' the method returns False.
        success = objOS.CreateAndSendCashOrder(m_RequestType, lstrBuySell, quavotraSymbolEQ.Text, lngTotalQty, m_OldOrderNumber, m_OldOrderVolume, m_OldTradedQty, m_ExchOrderTime, l_Exchange, quavotraSeriesEQ.Text, TextToDouble(txtDisQtyEQ.Text), bNeedPrice, dblPrice, TextToDouble(txtTrigPriceEQ.Text), bNeedIOC, bNeedStopLossPrice, CInt(quavotraCodeEQ.Text), m_AfterHours, LocalOrderID, False, bIsDuplicateOrder, bIsProClient, m_lTerminalID, sOrderFor, bIsALIASChanged, quavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderID)

      Else

        objOS = New OrderSender

        success = objOS.CancelPreForExch(LocalOrderID, m_OldBrokerOrderID, lstrBuySell, quavotraSymbolEQ.Text, lngTotalQty, bNeedPrice, dblPrice, bNeedStopLossPrice, TextToDouble(txtTrigPriceEQ.Text), sUniqueOrderID)

      End If
      Return success
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function
#End Region

#Region "Event Functions from Form"

  ''' <summary>
  ''' Lets key presses change the quantity box through ChangeQUAVOTRAValueForQty; the key code is
  ''' passed through unchanged.
  ''' </summary>
  Private Sub txtTotQtyEQ_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtTotQtyEQ.OnKeyDownCheck
    Try
      ChangeQUAVOTRAValueForQty(KeyCode, txtTotQtyEQ)
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Same key handling as the quantity boxes, but through the price variant.
  ''' </summary>
  Private Sub txtPriceEQ_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtPriceEQ.OnKeyDownCheck
    Try
      ChangeQUAVOTRAValueForPrice(KeyCode, txtPriceEQ)
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  Private Sub txtDisQtyEQ_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtDisQtyEQ.OnKeyDownCheck
    Try
      ChangeQUAVOTRAValueForQty(KeyCode, txtDisQtyEQ)
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  Private Sub txtTrigPriceEQ_OnKeyDownCheck(ByVal KeyCode As Integer) Handles txtTrigPriceEQ.OnKeyDownCheck
    Try
      ChangeQUAVOTRAValueForPrice(KeyCode, txtTrigPriceEQ)
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' A client order (index 0) clears the client code and allows editing only on a new order. Any
  ''' other choice fills in g_PropriteryID and locks the box.
  ''' </summary>
  Private Sub cmbProCliEQ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProCliEQ.SelectedIndexChanged
    Try
      If cmbProCliEQ.SelectedIndex = 0 Then
        txtClientCode.Enabled = (RequestType = 0)
        txtClientCode.Text = ""
      Else
        txtClientCode.Text = g_PropriteryID
        txtClientCode.Enabled = False

      End If


    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Passed to CreateAndSendCashOrder as m_bSLTriggered when the order is sent.
  ''' </summary>
  Public Property SLTriggered() As Boolean
    Get
      Return m_bSLTriggered
    End Get
    Set(ByVal Value As Boolean)
      m_bSLTriggered = Value
    End Set
  End Property


  ''' <summary>
  ''' Records alias-window mode; the alias code label and box are only shown or hidden for client
  ''' types 15 and 16.
  ''' </summary>
  Public Property IsALIASWindow() As Boolean
    Get
      Return m_bIsALIASWindow
    End Get
    Set(ByVal Value As Boolean)
      m_bIsALIASWindow = Value

      If GlobalParam.iClientType = 15 Or GlobalParam.iClientType = 16 Then
        lblAliasCode.Visible = Value
        quavotraAliasCode.Visible = Value
      End If

    End Set
  End Property

  ''' <summary>
  ''' Write-only; the stored value is passed to CreateAndSendCashOrder by SendOrder.
  ''' </summary>
  Public WriteOnly Property TerminalID() As long
    Set(ByVal Value As long)
      m_lTerminalID = Value
    End Set
  End Property

  ''' <summary>
  ''' Carries the broker-side id used by ModifyOrCancelOrder and CancelPreForExch.
  ''' </summary>
  Public Property BrokerOrderID() As long
    Get
      Return m_OldBrokerOrderID
    End Get
    Set(ByVal Value As long)
      m_OldBrokerOrderID = Value
    End Set
  End Property

  ''' <summary>
  ''' When True, SendOrder calls CancelPreForExch instead of sending a cash order.
  ''' </summary>
  Public Property PreForExch() As Boolean
    Get
      Return m_PreForExch
    End Get
    Set(ByVal Value As Boolean)
      m_PreForExch = Value
    End Set
  End Property

  ''' <summary>
  ''' Besides storing the side, it recolours the form (light green for BUY, light red for SELL),
  ''' syncs cmbBuySell to index 0 or 1 and refreshes the header through HeaderText.
  ''' </summary>
  Public Property OrderType() As OrderBuySell
    Get
      Return m_BuySell
    End Get
    Set(ByVal Value As OrderBuySell)
      m_BuySell = Value

      Dim l_BackColor As Color = IIf(m_BuySell = OrderBuySell.BUY, Color.FromArgb(228, 253, 211), Color.FromArgb(253, 203, 179))

      Me.BackColor = l_BackColor

      'UDT 0.01
      cmbBuySell.SelectedIndex = IIf(m_BuySell = OrderBuySell.BUY, 0, 1)
      'UDT 0.01

      HeaderText()
    End Set
  End Property


  ''' <summary>
  ''' Stored only; not read by the code here.
  ''' </summary>
  Public Property pLeft() As Short
    Get
      Return m_Left
    End Get
    Set(ByVal Value As Short)
      m_Left = Value
    End Set
  End Property

  Public Property pTop() As Short
    Get
      Return m_Top
    End Get
    Set(ByVal Value As Short)
      m_Top = Value
    End Set
  End Property


  ''' <summary>
  ''' Stored only; the order paths here read the scrip code from quavotraCodeEQ instead.
  ''' </summary>
  Public Property ScripCode() As Integer
    Get
      Return m_ScripCode
    End Get
    Set(ByVal Value As Integer)
      m_ScripCode = Value
    End Set
  End Property

  ''' <summary>
  ''' Also copies the value into the FO instrument box.
  ''' </summary>
  Public Property InstrumentType() As String
    Get
      Return m_Instrument
    End Get
    Set(ByVal Value As String)
      m_Instrument = Value
      quavotraInstrumentFO.Text = m_Instrument
    End Set
  End Property

  Public Property OptionType() As String
    Get
      Return m_OptionType
    End Get
    Set(ByVal Value As String)
      m_OptionType = Value
    End Set
  End Property

  Public Property OldOrderNumber() As long
    Get
      Return m_OldOrderNumber
    End Get
    Set(ByVal Value As long)
      m_OldOrderNumber = Value
    End Set
  End Property

  'UDT3
  Public Property OldOrderVolume() As Integer
    Get
      Return m_OldOrderVolume
    End Get
    Set(ByVal Value As Integer)
      m_OldOrderVolume = Value
    End Set
  End Property
  'UDT3


  Public Property OldTradedQty() As Integer
    Get
      Return m_OldTradedQty
    End Get
    Set(ByVal Value As Integer)
      m_OldTradedQty = Value
      m_PreviousTradeQty = Value
    End Set
  End Property

  Public Property ExchOrderTime() As long
    Get
      Return m_ExchOrderTime
    End Get
    Set(ByVal Value As long)
      m_ExchOrderTime = Value
    End Set
  End Property


  ''' <summary>
  ''' Assigning this re-runs ControlStatus, so any state it reads must already be set.
  ''' </summary>
  Public Property RequestType() As short
    Get
      Return m_RequestType
    End Get
    Set(ByVal Value As short)
      m_RequestType = Value
      ControlStatus()
    End Set
  End Property

  Public Property MarketLot() As Integer
    Get
      Return m_MarketLot
    End Get
    Set(ByVal Value As Integer)
      m_MarketLot = Value
    End Set
  End Property

  Public Property StrikePrice() As Double
    Get
      Return m_StrikePrice
    End Get
    Set(ByVal Value As Double)
      m_StrikePrice = Value
    End Set
  End Property

  Public Property ExpiryDt() As String
    Get
      Return m_ExpiryDt
    End Get
    Set(ByVal Value As String)
      m_ExpiryDt = Value
    End Set
  End Property

  ''' <summary>
  ''' Passed to CreateAndSendCashOrder as m_AfterHours.
  ''' </summary>
  Public Property AfterHours() As String
    Get
      Return m_AfterHours
    End Get
    Set(ByVal Value As String)
      m_AfterHours = Value
    End Set
  End Property

#Region " "
  ''' <summary>
  ''' Shared by three FO boxes: on focus, the trimmed text length is selected from the start so
  ''' typing replaces the value. The sender must be a QUAVOTRA or the assignment fails and is
  ''' logged.
  ''' </summary>
  Private Sub quavotraLimitPriceFO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraDisQtyFO.GotFocus, quavotraTriggerPriceFO.GotFocus, quavotraLimitPriceFO.GotFocus

    Try
      Dim oQUAVOTRA As QUAVOTRA

      oQUAVOTRA = sender
      With oQUAVOTRA
        .SelectionStart = 0
        .SelectionLength = Trim(.Text).Length
      End With

    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Restores the window to normal size every time it is activated, so a minimized order window
  ''' comes back on re-activation.
  ''' </summary>
  Private Sub GlobalBuySell_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    Try
      Me.WindowState = FormWindowState.Normal
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub


#Region "MCX Events"

  ''' <summary>
  ''' The trigger price is enabled only for "SL" orders; for any other type it is also reset to 0,
  ''' so a stale trigger value is not submitted.
  ''' </summary>
  Private Sub cmbOrderTypeFO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderTypeFO.SelectedIndexChanged
    Try
      UserActionLog("frmOrderFOOdin", "chkStopLoss_CheckedChanged", cmbOrderTypeFO.SelectedItem)

      lblTrigPriceFO.Enabled = IIf(cmbOrderTypeFO.Text.Trim = "SL", True, False)
      quavotraTriggerPriceFO.Enabled = IIf(cmbOrderTypeFO.Text.Trim = "SL", True, False)
      If cmbOrderTypeFO.Text.Trim <> "SL" Then
        quavotraTriggerPriceFO.Text = 0
      End If

    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' FO modify/cancel overload: disclosed quantity is fixed at 0, order-for at "D", and the
  ''' quantity is nudQtyFO plus m_PreviousTradeQty; the rest matches the equity overload.
  ''' </summary>
  Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, ByVal ReqType As String, ByVal sUniqueOrderID As String) As Boolean
    Dim bNeedPrice As String
    Dim bNeedStopLossPrice As String

    bNeedPrice = IIf(TextToDouble(quavotraLimitPriceFO.Text) = 0, "Y", "N")
    bNeedStopLossPrice = IIf(cmbOrderTypeFO.Text = "SL", "Y", "N")

    Try
      Dim lngTotalQty As long

      lngTotalQty = TextToDouble(nudQtyFO.Text)
      lngTotalQty = m_PreviousTradeQty + lngTotalQty

      Return SaveModifyOrCancelOrder(LocalOrderID, ReqType, lngTotalQty, 0, TextToDouble(quavotraLimitPriceFO.Text), bNeedPrice, bNeedStopLossPrice, TextToDouble(quavotraTriggerPriceFO.Text), OrdStatusSent25p, m_OldOrderNumber, m_OldBrokerOrderID, "D", sUniqueOrderID, Custom.OrderValidity.Day, GetDate())
    Catch ex As Exception
      ErrorLog(ex.StackTrace, ex.ToString)
      Return False
    End Try
  End Function

#End Region

End Class

''' <summary>
''' Runs the offer-for-sale bid screen: it loads the issue list into the market-watch grid and a
''' client's bids into the order book through the host's web service proxy, lets the user place,
''' modify or cancel a bid, and keeps the order book current as replies arrive. A grid key, the Buy
''' menu or a button calls FillBidWindowFromMW or FillBidWindowFromOrdBook, which fill the bid
''' controls and set _ReqType. btnSubmitOrder_Click then validates, asks for confirmation and calls
''' SendOrder, which writes or updates an order book row, serialises the packet through BidBytes and
''' hands it to the host. RMSConfirmationReceived and ExchOrdConfirmationReceived later find that
''' row by unique ID, broker order ID or exchange order ID and rewrite its status and colour. The
''' scrip master, category set, selected scrip rows and tick size are form state that the input
''' events read and overwrite.
''' </summary>
Public Class frmDashBoard

#Region "Private Constants"

    ''' <summary>
    ''' Each name here is both an order book grid column and a column of the order book table from
    ''' the service, so FillOrderBook and AddRecordInOrderGrid copy a value across with one key.
    ''' </summary>
    Private Const m_ClientCode As String = "ClientCode"
    Private Const m_OrderRequesterCode As String = "OrderRequesterCode"
    Private Const m_BrokerOrderID As String = "BrokerOrderID"
    Private Const m_RequestType As String = "RequestType"

    ''' <summary>
    ''' These four are variables, not constants: FillOrderBook renames the matching grid columns to
    ''' the market-watch names and reassigns the fields. Before the first FillOrderBook they read
    ''' "Exchg" and so on; afterwards "Exch" and so on. Every later lookup through m_Exch,
    ''' m_ExchType, m_ScripCode or m_OFSSymbol follows the current value.
    ''' </summary>
    Private m_Exch As String = "Exchg"
    Private m_ExchType As String = "ExchgType"
    Private m_ScripCode As String = "Scrip_Code"
    Private m_OFSSymbol As String = "Scrip_Name"

    Private Const m_MarginUsed As String = "Margin"
    Private Const m_Category As String = "Category"
    Private Const m_CutOff As String = "CutOff"
    Private Const m_Quantity As String = "Qty"
    Private Const m_Price As String = "Rate"
    Private Const m_OldOrderQty As String = "OldOrderQty"
    Private Const m_ExchOrderId As String = "ExchOrderID"
    Private Const m_ExchOrderTime As String = "ExchOrderTime"
    Private Const m_BidStatus As String = "Status"
    Private Const m_UniqueID As String = "UniqueID"

    ''' <summary>
    ''' Market-watch grid columns carry the same names as the scrip master table columns, so
    ''' FillMarketWatch copies each cell with one key. The scrip master lookups elsewhere in the
    ''' form also filter on these names.
    ''' </summary>
    Private Const m_Exch_MW As String = "Exch"
    Private Const m_ExchType_MW As String = "ExchType"
    Private Const m_ScripCode_MW As String = "ScripCode"
    Private Const m_Symbol_MW As String = "Symbol"
    Private Const m_FullName_MW As String = "FullName"
    Private Const m_IssueOpenDT_MW As String = "IssueOpenDT"
    Private Const m_IssueCloseDT_MW As String = "IssueCloseDT"

    Private Const m_FloorPrice_MW As String = "FloorPrice"
    Private Const m_TickSize_MW As String = "TickSize"
    Private Const m_MinBidQty_MW As String = "MinBidQty"
    Private Const m_MaxBidQty_MW As String = "MaxBidQty"
    Private Const m_TradingLot_MW As String = "TradingLot"
    Private Const m_MinValue_MW As String = "MinValue"
    Private Const m_MaxValue_MW As String = "MaxValue"
    Private Const m_ISIN_MW As String = "ISIN"
    Private Const m_FaceValue_MW As String = "FaceValue"
    Private Const m_OfferSize_MW As String = "OfferSize"
    Private Const m_CutOffPrice_MW As String = "CutOffPrice"

    ''' <summary>
    ''' Status texts written to the order book status column. FillOrderBook compares them trimmed
    ''' and upper-cased. AddRecordInOrderGrid compares only the sending status that way and matches
    ''' the others exactly.
    ''' </summary>
    Private Const m_SendingToBELDAVEXStatus As String = "Sending To evrera"
    Public Const m_PendingStatus As String = "Pending"
    Public Const m_ModifiedStatus As String = "Modified"
    Public Const m_CancelledStatus As String = "Cancelled"
    Public Const m_RejByExchStatus As String = "Rejected By Exch"
    Public Const m_RejByBELDAVEXStatus As String = "Rejected By evrera"
    Private Const m_XmittedStatus As String = "Waiting in Q on Exch Link"
    Private Const m_FrozenStatus As String = "Frozen"

#End Region

    ''' <summary>
    ''' Holds the issue list. FillMarketWatch replaces it only while the market-watch grid is empty.
    ''' Every Select on Tables(0) in this form assumes a table is present; with none, the lookup
    ''' throws and the enclosing handler logs it.
    ''' </summary>
    Private DS_OFSScripMaster As New DataSet
    ''' <summary>
    ''' Cached category list. Once it holds rows, FetchOFSCategories returns at once without calling
    ''' the service again.
    ''' </summary>
    Private DS_OFSCategories As New DataSet
    Private DS_OFSOrders As New DataSet
    ''' <summary>
    ''' Symbol suggestions for the symbol box. FillMarketWatch binds the box to this collection, and
    ''' cmbExchange_SelectedIndexChanged refills it with the symbols of the chosen exchange.
    ''' </summary>
    Private g_OFS_SymbolsAutoFill As New AutoCompleteStringCollection

    ''' <summary>
    ''' Set from the submit button caption in btnSubmitOrder_Click and directly by the two Fill
    ''' methods. SendOrder reads it through OrdRequestType to pick the message code.
    ''' </summary>
    Private _ReqType As OrderChangeStatus
    ''' <summary>
    ''' Price step in rupees, 0.05 until a scrip is chosen. It is overwritten from the scrip master
    ''' row or the market-watch cell, both already divided by 100 in FillMarketWatch. ValidateOrder
    ''' and the price arrow keys use it.
    ''' </summary>
    Private _Tick_Size As Double = 0.05
    ''' <summary>
    ''' Copied from the order book row in FillBidWindowFromOrdBook. SendOrder puts them into modify
    ''' and cancel packets only. They stay 0 until a row is picked.
    ''' </summary>
    Private _Exch_OrderID As Int64 = 0
    Private _Broker_OrderID As Int32 = 0

    ''' <summary>
    ''' Rows for the current symbol. cmbCategory_SelectedIndexChanged reuses _DR_OFS_Symbol_Selected
    ''' only while its exchange and symbol still match the controls.
    ''' </summary>
    Private _DR_OFS_Symbol_Selected() As DataRow
    Private _DR_OFS_SymbolCategory() As DataRow

    ''' <summary>
    ''' OFSOrderConfirmation carries a readable message and the client code. SendOrder and both
    ''' reply handlers raise it. OFS_RMSGeneralError passes the raw reply bytes on with source 0.
    ''' </summary>
    Public Event OFSOrderConfirmation(ByVal ConfirmationMessage As String, ByVal ClientCode As String)
    Public Event OFS_RMSGeneralError(ByVal Bytes() As Byte, ByVal Source As Short)

    '64 bit key and IV
    'Key must be 8 char's
    'IV must be 8 char's
    Private KEY_64() As Byte = {&H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8}
    Private IV_64() As Byte = {&H8, &H7, &H6, &H5, &H4, &H3, &H2, &H1}

    ''' <summary>
    ''' Builds the password for the service header. StreamWriter writes the text as UTF-8 into a DES
    ''' CryptoStream over a memory stream, and the bytes written are returned as Base64. An empty
    ''' string returns String.Empty without encrypting.
    ''' </summary>
    Private Function Encryption(ByVal value As String) As String
        If value <> "" Then
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim MS As New System.IO.MemoryStream()
            Dim cyrStream As New System.Security.Cryptography.CryptoStream(MS, des.CreateEncryptor(KEY_64, IV_64), _
                    System.Security.Cryptography.CryptoStreamMode.Write)
            Dim sw As New System.IO.StreamWriter(cyrStream)
            sw.Write(value)
            sw.Flush()
            ' FlushFinalBlock pads and writes the last cipher block. Without it the final block
            ' would be missing from the stream.
            cyrStream.FlushFinalBlock()
            MS.Flush()
            ' GetBuffer returns the stream's whole internal array, which can be longer than the
            ' data, so the count MS.Length keeps only the bytes written.
            Return Convert.ToBase64String(MS.GetBuffer(), 0, Convert.ToInt32(MS.Length))
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Read-only view of _ReqType, read by SendOrder.
    ''' </summary>
    Private ReadOnly Property OrdRequestType() As OrderChangeStatus
        Get
            Return _ReqType
        End Get
    End Property

#Region "Market"
    ' What differs between the OFS market and the OTB market (frmOTB overrides these): the issues
    ' and the book it asks for, the side of a bid, and the bid and confirmation layouts.

    Protected Overridable Property MarketOpen() As Boolean
        Get
            ' Stored in Module1._IsMarketOpen, which Module1.OFSMktStatus exposes to the host.
            ' FetchOFSScrips sets it on every load attempt.
            Return _IsMarketOpen
        End Get
        Set(ByVal value As Boolean)
            _IsMarketOpen = value
        End Set
    End Property

    ''' <summary>
    ''' WebServ is typed Object, so OFSScripMaster is resolved at run time. A failing call throws
    ''' into FetchOFSScrips' handler.
    ''' </summary>
    Protected Overridable Function ScripMaster(ByVal WebServ As Object) As Xml.XmlElement
        Return WebServ.OFSScripMaster
    End Function

    ''' <summary>
    ''' Asks the service for one client's bids. FetchOFSOrders passes the result straight to
    ''' Convert_XML_DS.
    ''' </summary>
    Protected Overridable Function OrdersBook(ByVal WebServ As Object, ByVal ClientCode As String) As Xml.XmlElement
        Return WebServ.OFSOrdersBook(ClientCode)
    End Function

    ''' <summary>
    ''' Side word used only in the message texts of SendOrder and RMSConfirmationReceived.
    ''' </summary>
    Protected Overridable ReadOnly Property BidSide() As String
        Get
            Return "BUY"
        End Get
    End Property

    ''' <summary>
    ''' Turns the packet into the bytes SendOrder hands to the host. SendOrder sets MsgHeader.MsgLen
    ''' before calling this, so the length travels in the header.
    ''' </summary>
    Protected Overridable Function BidBytes(ByVal Packet As CustomStruct.OFSOrderPacket) As Byte()
        Return Functions.MyFunc.BuildByteArr(Nothing, Packet)
    End Function

    ''' <summary>
    ''' Rebuilds the confirmation structure from reply bytes. RMSConfirmationReceived calls it only
    ''' after the header check has ruled out a general error.
    ''' </summary>
    Protected Overridable Function ReadConfirmation(ByVal BytesRes() As Byte) As CustomStruct.OFSBrokerConfirmation
        Return CType(Functions.MyFunc.BuildStru(BytesRes, GetType(CustomStruct.OFSBrokerConfirmation)), CustomStruct.OFSBrokerConfirmation)
    End Function
#End Region

#Region "Common Controls Events"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Every user action is first passed to the host's UserActionLog delegate with the form
            ' name, the method name and g_OrderRequestCode. If the host never set the delegate,
            ' invoking Nothing throws and the Catch below logs it.
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' Close raises FormClosing, which hides the form instead of closing it when the user
            ' closed it.
            Close()
        Catch ex As Exception
            ErrorLog(Me.Name & " : btnClose_Click : ", ex.ToString)
        End Try
    End Sub

    Private Sub btnSubmitOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitOrder.Click
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' The caption, set by the Fill methods, SetControls and SendOrder, decides the
            ' request. A caption matching none of the three leaves _ReqType as it was.
            If btnSubmitOrder.Text = "&Place" Then
                _ReqType = OrderChangeStatus.Place
            ElseIf btnSubmitOrder.Text = "&Modify" Then
                _ReqType = OrderChangeStatus.Modify
            ElseIf btnSubmitOrder.Text = "&Cancel" Then
                _ReqType = OrderChangeStatus.Cancel
            End If

            Dim sAlerts As String = ""

            ' Disabling the inputs during validation and confirmation blocks a second submit.
            ' Every exit path below either re-enables them or lets SendOrder do so.
            EnableDisable(False)
            If ValidateOrder(sAlerts) = False Then
                ' ValidateOrder can return False with no text only after it caught an exception,
                ' which it has already logged, so no box is shown then.
                If sAlerts.Length > 0 Then MsgBox(sAlerts, MsgBoxStyle.Critical, "Mandatory Fields")
                EnableDisable(True)
                Exit Sub
            End If

            ' On Yes, SendOrder sends and then resets the form. On No, the inputs are cleared and
            ' the caption goes back to Place, so the bid must be re-entered.
            If ConfirmOrder() = True Then
                EnableDisable(False)
                SendOrder()
            Else
                EnableDisable(True)
                SetControls()
            End If

        Catch ex As Exception
            ErrorLog(Me.Name & " : btnSubmitOrder_Click : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Collects one line per failed check and returns True only when sAlerts stays empty. If an
    ''' exception cuts the checks short, the caller still shows the lines gathered so far and
    ''' nothing is sent.
    ''' </summary>
    Private Function ValidateOrder(ByRef sAlerts As String) As Boolean
        Try

            If String.IsNullOrEmpty(quavotraClientCode.Text) Then sAlerts = "Client Code is Empty" & vbCrLf

            ' The literal passed ByRef becomes a temporary, so CheckClient's own message is
            ' discarded and this line appends the text itself. For RM, sub-broker and broker
            ' logins a displayed check always passes.
            If CheckClient(quavotraClientCode.Text, "", True) = False Then sAlerts = sAlerts & "This is not a valid client code. Please Check it" & vbCrLf

            If cmbExchange.Items.Count <= 0 Then
                sAlerts = sAlerts & "Exchange is Empty" & vbCrLf
            ElseIf cmbExchange.SelectedIndex < 0 Then
                sAlerts = sAlerts & "Invalid Exchange Selected" & vbCrLf
            End If


            If String.IsNullOrEmpty(quavotraScripSymbol.Text) Then
                sAlerts = sAlerts & "OFS Symbol is Empty" & vbCrLf
            Else
                ' The first letter of the exchange item is the Exch code of the scrip master, for
                ' example "NSE" gives 'N'. If the scrip master has no table, Tables(0) throws and
                ' the Catch returns False.
                If DS_OFSScripMaster.Tables(0).Select("Exch = '" & cmbExchange.SelectedItem.ToString.Substring(0, 1) & "' AND Symbol = '" & quavotraScripSymbol.Text & "'").Length <= 0 Then
                    sAlerts = sAlerts & "Invalid OFS Symbol Entered" & vbCrLf
                End If
            End If

            If cmbCategory.Items.Count <= 0 Then
                sAlerts = sAlerts & "Category is empty" & vbCrLf
            Else
                If cmbCategory.SelectedIndex < 0 Then sAlerts = sAlerts & "Invalid Category Selected" & vbCrLf
            End If

            ' Text such as 10.5 passes IsNumeric, but Convert.ToInt32 of that string throws, so
            ' the Catch returns False with the alerts so far.
            If String.IsNullOrEmpty(quavotraQty.Text) Then
                sAlerts = sAlerts & "Quantity is Empty" & vbCrLf
            ElseIf Not IsNumeric(quavotraQty.Text) Then
                sAlerts = sAlerts & "Invalid Quantity Entered" & vbCrLf
            ElseIf Convert.ToInt32(quavotraQty.Text) <= 0 Then
                sAlerts = sAlerts & "Invalid Quantity Entered" & vbCrLf
            End If

            If String.IsNullOrEmpty(quavotraPrice.Text) Then
                sAlerts = sAlerts & "Price is Empty" & vbCrLf
            Else
                ' Price and tick are both scaled by 100 before the Mod. With tick 0.05, a price of
                ' 101.35 gives 10135 Mod 5 = 0 and passes. A price of 101.37 gives 10137 Mod 5 = 2
                ' and adds the alert.
                If CLng(CLng(CType(quavotraPrice.Text, Double) * 100) Mod (_Tick_Size * 100)) <> 0 Then sAlerts = sAlerts & "Limit price should be in multiple of tick size of the scrip." & vbCrLf
            End If

            If sAlerts.Length <= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : ValidateOrder : ", ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the bid and returns True only on Yes. The value line is quantity times price, for
    ''' example 100 × 101.35 = "10135.00". The "#00.00" format pads to two integer digits, so 5.5
    ''' shows as "05.50". Any exception, such as no category being selected, returns False and
    ''' nothing is sent.
    ''' </summary>
    Private Function ConfirmOrder() As Boolean
        Try
            Dim sConfirmText As String = ""

            If _ReqType = OrderChangeStatus.Place Then
                sConfirmText = "Place"
            ElseIf _ReqType = OrderChangeStatus.Modify Then
                sConfirmText = "Modify"
            ElseIf _ReqType = OrderChangeStatus.Cancel Then
                sConfirmText = "Cancel"
            End If

            If MsgBox("Client Code        : " & quavotraClientCode.Text & vbCrLf & _
                        "Exch                     : " & cmbExchange.SelectedItem.ToString & vbCrLf & _
                        "Order Type         : OFS" & vbCrLf & _
                        "Scrip Symbol      : " & quavotraScripSymbol.Text & vbCrLf & _
                        "Category             : " & cmbCategory.SelectedItem.ToString.Trim & vbCrLf & _
                        "Quantity              : " & quavotraQty.Text & vbCrLf & _
                        "Price                     : " & Format(Convert.ToDouble(quavotraPrice.Text), "#00.00") & vbCrLf & _
                        "Value                    : " & Format((CType(quavotraQty.Text, Double) * CType(quavotraPrice.Text, Double)), "#00.00") & vbCrLf & _
                        vbCrLf & "Do You Wish to " & sConfirmText & " the Order?" & vbCrLf, MsgBoxStyle.YesNo, "Confirmation") = MsgBoxResult.Yes Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : ConfirmOrder : ", ex.ToString)
            Return False
        End Try
    End Function

    Private Sub dgOrderBook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgOrderBook.KeyDown
        Try

            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' Delete or Shift+F1 opens the selected bid for cancel, Shift+F2 for modify, and plain
            ' F1 starts a new bid on the same scrip.
            If e.KeyCode = Keys.Delete Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Cancel)
            ElseIf e.Shift And e.KeyCode = Keys.F2 Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Modify)
            ElseIf e.Shift And e.KeyCode = Keys.F1 Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Cancel)
            ElseIf e.KeyCode = Keys.F1 And Not e.Shift And Not e.Alt And Not e.Control Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Place)
            ElseIf e.Shift And e.KeyCode = Keys.F3 Then

            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : dgOrderBook_KeyDown : ", ex.ToString)
        End Try
    End Sub

    Private Sub FillBidWindowFromOrdBook(ByVal Action As OrderChangeStatus)
        Try
            ' Enabling first keeps the form usable after any of the early exits below. _ReqType is
            ' set even when no row is used.
            EnableDisable(True)
            _ReqType = Action
            If dgOrderBook.RowCount <= 0 Then Exit Sub
            If dgOrderBook.CurrentRow.Index < 0 Then Exit Sub

            If dgOrderBook.CurrentRow.Index >= 0 Then
                Dim OrdBookRow As DataGridViewRow = dgOrderBook.CurrentRow
                ' Bids that are rejected, waiting in the exchange queue, cancelled or frozen
                ' cannot be modified or cancelled; the status is trimmed and compared
                ' case-insensitively. Place from such a row is still allowed, since it only reuses
                ' the scrip.
                If OrdBookRow.Cells(m_BidStatus).Value.ToString.Trim.ToUpper = m_RejByExchStatus.ToUpper Or OrdBookRow.Cells(m_BidStatus).Value.ToString.Trim.ToUpper = m_RejByBELDAVEXStatus.ToUpper Or OrdBookRow.Cells(m_BidStatus).Value.ToString.Trim.ToUpper = m_XmittedStatus.ToUpper Or OrdBookRow.Cells(m_BidStatus).Value.ToString.Trim.ToUpper = m_CancelledStatus.ToUpper Or OrdBookRow.Cells(m_BidStatus).Value.ToString.Trim.ToUpper = m_FrozenStatus.ToUpper Then
                    If Action = OrderChangeStatus.Modify Then
                        MsgBox("Pending Order can be Modified.", MsgBoxStyle.Critical, "Offer For Sale")
                        Exit Sub
                    ElseIf Action = OrderChangeStatus.Cancel Then
                        MsgBox("Pending Order can be Cancelled.", MsgBoxStyle.Critical, "Offer For Sale")
                        Exit Sub
                    End If
                End If

                ' Once FillOrderBook has run, m_OFSSymbol and m_Exch name the "Symbol" and "Exch"
                ' columns, so the row's values match the scrip master's columns.
                _DR_OFS_Symbol_Selected = DS_OFSScripMaster.Tables(0).Select("Symbol= '" & OrdBookRow.Cells(m_OFSSymbol).Value & "' AND Exch = '" & OrdBookRow.Cells(m_Exch).Value & "'")
                If _DR_OFS_Symbol_Selected.GetUpperBound(0) < 0 Then
                    MsgBox("No Relevent Scrip Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                    Exit Sub
                End If
                ' Tick size in the scrip master row was already divided by 100 by FillMarketWatch,
                ' so this is the rupee step.
                _Tick_Size = Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_TickSize_MW))
                _Exch_OrderID = Convert.ToInt64(OrdBookRow.Cells(m_ExchOrderId).Value)
                _Broker_OrderID = Convert.ToInt64(OrdBookRow.Cells(m_BrokerOrderID).Value)

                quavotraClientCode.Text = OrdBookRow.Cells(m_ClientCode).Value
                ' "B" selects index 0 and any other code index 1. A change fires
                ' cmbExchange_SelectedIndexChanged, which clears the categories, symbol, quantity
                ' and price, so the symbol has to be set after this line.
                cmbExchange.SelectedIndex = IIf(OrdBookRow.Cells(m_Exch).Value = "B", 0, 1)
                quavotraScripSymbol.Text = OrdBookRow.Cells(m_OFSSymbol).Value
                If Action = OrderChangeStatus.Place Or Action = OrderChangeStatus.Modify Then
                    ' The category list is rebuilt for this symbol, exchange and exchange type.
                    ' When the category table has no match, only the bid's own category is
                    ' offered.
                    If FetchOFSCategories() Then
                        _DR_OFS_SymbolCategory = DS_OFSCategories.Tables(0).Select("Symbol= '" & OrdBookRow.Cells(m_OFSSymbol).Value & "' AND Exch = '" & OrdBookRow.Cells(m_Exch).Value & "' AND ExchType = '" & OrdBookRow.Cells(m_ExchType).Value & "'")
                        If _DR_OFS_SymbolCategory.GetUpperBound(0) >= 0 Then
                            cmbCategory.Items.Clear()
                            For i As Integer = 0 To _DR_OFS_SymbolCategory.Length - 1
                                cmbCategory.Items.Add(_DR_OFS_SymbolCategory(i)(m_Category).ToString)
                            Next
                            ' Selecting a category fires cmbCategory_SelectedIndexChanged, which
                            ' sets the floor or cut-off price and disables the price box for RIC.
                            ' For Modify the price is overwritten below with the bid's own price.
                            cmbCategory.SelectedItem = OrdBookRow.Cells(m_Category).Value.ToString.Trim
                        Else
                            cmbCategory.Items.Clear()
                            cmbCategory.Items.Add(OrdBookRow.Cells(m_Category).Value)
                            cmbCategory.SelectedItem = OrdBookRow.Cells(m_Category).Value
                        End If
                    End If

                    If _ReqType = OrderChangeStatus.Place Then

                        If GlobalParam.UserRole <> UserRole.Client Then
                            Me.quavotraClientCode.Focus()
                        Else
                            Me.quavotraScripSymbol.Focus()
                        End If

                        ' A new bid starts at the scrip's minimum bid quantity. Its price is the
                        ' cut-off price for category RIC and the floor price otherwise.
                        quavotraQty.Text = _DR_OFS_Symbol_Selected(0)(m_MinBidQty_MW)

                        ' IIf evaluates both arguments, so the scrip row must carry both
                        ' CutOffPrice and FloorPrice whichever category is chosen.
                        quavotraPrice.Text = IIf(cmbCategory.SelectedItem.ToString = "RIC", Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_CutOffPrice_MW)), Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_FloorPrice_MW)))

                        btnSubmitOrder.Text = "&" & _ReqType.ToString
                    ElseIf _ReqType = OrderChangeStatus.Modify Then

                        ' A modify may change only quantity and price. These four stay disabled
                        ' until the next EnableDisable(True), which SendOrder and the Fill methods
                        ' call.
                        quavotraClientCode.Enabled = False
                        cmbExchange.Enabled = False
                        quavotraScripSymbol.Enabled = False
                        cmbCategory.Enabled = False

                        quavotraQty.Text = OrdBookRow.Cells(m_Quantity).Value
                        quavotraQty.Focus()
                        quavotraQty.SelectAll()

                        ' The order book shows the price as "#00.00" text, so it is converted back
                        ' to a number here.
                        quavotraPrice.Text = Convert.ToDouble(OrdBookRow.Cells(m_Price).Value)
                        quavotraPrice.SelectAll()

                        btnSubmitOrder.Text = "&" & _ReqType.ToString
                    End If
                    ' For example, 100 × 101.35 gives a value of 10135.
                    quavotraValue.Text = CType(quavotraQty.Text, Double) * CType(quavotraPrice.Text, Double)
                Else
                    ' A cancel shows the bid's own fields unchanged, with its single category
                    ' selected.
                    cmbCategory.Items.Clear()
                    cmbCategory.Items.Add(OrdBookRow.Cells(m_Category).Value)
                    cmbCategory.SelectedIndex = 0

                    quavotraQty.Text = OrdBookRow.Cells(m_Quantity).Value
                    quavotraPrice.Text = OrdBookRow.Cells(m_Price).Value
                    ' Both cells are multiplied after run-time conversion, so the price text
                    ' "101.35" and quantity 100 give 10135.
                    quavotraValue.Text = OrdBookRow.Cells(m_Quantity).Value * OrdBookRow.Cells(m_Price).Value
                    btnSubmitOrder.Text = "&" & _ReqType.ToString
                    If _ReqType = OrderChangeStatus.Cancel Then
                        EnableDisable(False)
                        ' Reusing the submit handler runs the same validation and confirmation.
                        ' The caption was just set to "&Cancel", so _ReqType stays Cancel.
                        btnSubmitOrder_Click(Nothing, Nothing)
                        btnSubmitOrder.Focus()
                    End If
                End If

            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : FillBidWindowFromOrdBook : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reached through CheckControlFocus with the pressed key. F1 starts a new bid from the current
    ''' market-watch row.
    ''' </summary>
    Private Sub dgMarketWatch_KeyDown(ByVal sender As Object, ByVal _key As System.Windows.Forms.Keys)
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If _key = Keys.F1 Then
                FillBidWindowFromMW(OrderChangeStatus.Place, dgMarketWatch)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : dgMarketWatch_KeyDown : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The host passes the whole key value, modifiers included, so Shift+F2 arrives as Keys.Shift
    ''' Or Keys.F2 and is matched as that combined value.
    ''' </summary>
    Private Sub dgOrderBook_OnKeyDown(ByVal _key As System.Windows.Forms.Keys)
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If _key = Keys.Delete Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Cancel)
            ElseIf _key = (Keys.Shift Or Keys.F2) Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Modify)
            ElseIf _key = (Keys.Shift Or Keys.F1) Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Cancel)
            ElseIf _key = Keys.F1 And Not _key = Keys.Shift And Not _key = Keys.Alt And Not _key = Keys.ControlKey Then
                FillBidWindowFromOrdBook(OrderChangeStatus.Place)
            ElseIf _key = Keys.Shift And _key = Keys.F3 Then

            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : dgOrderBook_KeyDown : ", ex.ToString)
        End Try
    End Sub

    Private Sub FillBidWindowFromMW(ByVal Action As OrderChangeStatus, ByRef _DataGrid As DataGridView)
        Try

            ' Clearing the old category rows keeps a category list from a previously chosen scrip
            ' from being reused.
            _DR_OFS_SymbolCategory = Nothing
            _ReqType = Action
            ' back in place mode, as after a sent order, if a Modify was left unsent
            EnableDisable(True)
            btnSubmitOrder.Text = "&Place"
            If _DataGrid.RowCount <= 0 Then Exit Sub
            If _DataGrid.CurrentRow.Index < 0 Then Exit Sub

            If _DataGrid.CurrentRow.Index >= 0 Then

                Dim dgRow As DataGridViewRow = _DataGrid.CurrentRow

                quavotraClientCode.Text = quavotraClientCode.Text
                ' The exchange is set before the symbol because the exchange change handler clears
                ' the symbol box.
                cmbExchange.SelectedIndex = IIf(dgRow.Cells(m_Exch_MW).Value = "B", 0, 1)
                quavotraScripSymbol.Text = dgRow.Cells(m_Symbol_MW).Value
                quavotraQty.Text = dgRow.Cells(m_MinBidQty_MW).Value
                quavotraPrice.Text = dgRow.Cells(m_FloorPrice_MW).Value
                ' This cell was divided by 100 in FillMarketWatch. The value is minimum quantity
                ' times floor price, for example 100 × 250 = 25000.
                _Tick_Size = dgRow.Cells(m_TickSize_MW).Value
                quavotraValue.Text = dgRow.Cells(m_MinBidQty_MW).Value * dgRow.Cells(m_FloorPrice_MW).Value
                If FetchOFSCategories() Then
                    cmbCategory.Items.Clear()
                    ' The symbol is upper-cased for the filter.
                    _DR_OFS_SymbolCategory = DS_OFSCategories.Tables(0).Select("Symbol= '" & quavotraScripSymbol.Text.Trim.ToUpper & "' AND Exch = '" & dgRow.Cells(m_Exch_MW).Value & "' AND ExchType = '" & dgRow.Cells(m_ExchType_MW).Value & "'")
                    If _DR_OFS_SymbolCategory.GetUpperBound(0) >= 0 Then
                        For i As Integer = 0 To _DR_OFS_SymbolCategory.Length - 1
                            cmbCategory.Items.Add(_DR_OFS_SymbolCategory(i)(m_Category).ToString)
                        Next
                        ' Selecting index 0 fires cmbCategory_SelectedIndexChanged before
                        ' _DR_OFS_Symbol_Selected is refreshed on the next line. That handler
                        ' reuses the cached row only when exchange and symbol match, and otherwise
                        ' queries the scrip master itself.
                        cmbCategory.SelectedIndex = 0
                        _DR_OFS_Symbol_Selected = DS_OFSScripMaster.Tables(0).Select("Symbol= '" & dgRow.Cells(m_Symbol_MW).Value & "' AND Exch = '" & dgRow.Cells(m_Exch_MW).Value & "'")

                        If _DR_OFS_Symbol_Selected.GetUpperBound(0) < 0 Then
                            MsgBox("No Relevent Scrip Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                        End If
                    Else
                        MsgBox("No Relevent Categories Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                    End If
                End If
                ' A client login types no client code, so the cursor goes to the symbol. Other
                ' roles start at the client code.
                If GlobalParam.UserRole = UserRole.Client Then
                    Me.quavotraScripSymbol.Focus()
                Else
                    Me.quavotraClientCode.Focus()
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : FillBidWindowFromMW : ", ex.ToString)
        End Try
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Returns True at once when categories are cached. Otherwise it calls the service and keeps
    ''' the result only when it has rows. An empty reply shows a message and ends without a Return,
    ''' so the function gives False, the same as after a logged failure.
    ''' </summary>
    Private Function FetchOFSCategories() As Boolean
        Try
            If DS_OFSCategories IsNot Nothing AndAlso DS_OFSCategories.Tables.Count > 0 AndAlso DS_OFSCategories.Tables(0).Rows.Count > 0 Then
                Return True
            End If

            Dim strXML As String
            Dim DS As New DataSet

            Dim WebServ As Object
            ' Both the proxy and its header come from the host's delegates. The header's user name
            ' and encrypted password are set on every call, before it is attached to the proxy.
            Dim header As Object = WebSerMethod.NewSecuredHeader()
            WebServ = WebSerMethod.NewEquity()
            header.UserName = "svc-user"
            header.Password = Encryption("<service-password>")
            WebServ.SecuredHeaderValue = header

            Dim WebMethErr As Boolean = False
            Try
                ' Either kind of failure here is logged and leaves DS_OFSCategories as it was, so
                ' the next call tries the service again.
                strXML = WebServ.OFSCategories().OuterXml
                Dim xmlR As New System.Xml.XmlTextReader(New IO.StringReader(strXML))
                DS.ReadXml(xmlR)

                If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
                    If DS.Tables(0).Rows.Count > 0 Then
                        DS_OFSCategories = DS
                        Return True
                    Else
                        MsgBox("No Categories Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                    End If
                End If

            Catch ex As Reflection.TargetInvocationException
                WebMethErr = True
                ErrorLog(ex.StackTrace, ex.ToString)
            Catch ex As Exception
                WebMethErr = True
                ErrorLog(ex.StackTrace, ex.ToString)
            Finally

            End Try
        Catch ex As Exception
            ErrorLog(Me.Name & " : FetchOFSCategories : ", ex.ToString)
            Return False
        End Try
    End Function

    Private Sub frmDashBoard_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
        Catch ex As Exception
            ErrorLog(Me.Name & " : frmDashBoard_Disposed : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inputs are cleared on any close. A close by the user is cancelled and the form only hidden,
    ''' so the instance held in g_frmDashBoard can be shown again. Closes for other reasons go
    ''' ahead.
    ''' </summary>
    Private Sub frmDashBoard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            SetControls()
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : frmDashBoard_FormClosing : ", ex.ToString)
        End Try
    End Sub

    Private Sub frmDashBoard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' For RM, sub-broker and broker logins, whatever is in the client code box becomes
            ' g_ClientCode and is added to the mapped list through AddClientInSupper.
            If GlobalParam.iClientType = eTerminalType.RM Or GlobalParam.iClientType = eTerminalType.SubBroker Or GlobalParam.iClientType = eTerminalType.Broker Then
                g_ClientCode = Trim(quavotraClientCode.Text.Trim).ToUpper
                AddClientInSupper(g_ClientCode)

            End If
            If GlobalParam.iClientType <= 4 Then
                lblClientCode.Enabled = False
                quavotraClientCode.Enabled = False
                lblClientCode.Visible = False
                quavotraClientCode.Visible = False
                ' Both boxes still get g_ClientCode while hidden, because validation, refresh and
                ' the order book fetch read their text.
                quavotraClientCode.Text = g_ClientCode

                lblClientBook.Enabled = False
                quavotraClientBook.Enabled = False
                lblClientBook.Visible = False
                quavotraClientBook.Visible = False
                quavotraClientBook.Text = g_ClientCode

            End If


            If CTCLClientList.Count > 0 Then
                For intCtr As Integer = 0 To CTCLClientList.Count - 1
                    g_ClientCodeForAutoFill.add(CTCLClientList(intCtr))
                Next
            End If

            AutoCompleteSource_ClientCodes()

            ' The host connects its service before any proxy is made. Orders are fetched only when
            ' the issue list loaded and a client code is known.
            WebSerMethod.ConnectWevService()

            If FetchOFSScrips() Then
                If g_ClientCode <> "" Then
                    FetchOFSOrders(g_ClientCode)
                End If
            End If

        Catch ex As Exception
            ErrorLog(Me.Name & " : frmDashBoard_Load : ", ex.ToString)
        End Try
    End Sub
#End Region

#Region "WebServices Related Functions"

    ''' <summary>
    ''' Binds both client boxes to the shared g_ClientCodeForAutoFill collection, upper-cased and
    ''' alphanumeric only. It runs at load and again from btnRefresh_Click for Client and Dealer
    ''' logins.
    ''' </summary>
    Private Sub AutoCompleteSource_ClientCodes()
        Try
            If CTCLClientList.Count > 0 Then
                For intCtr As Integer = 0 To CTCLClientList.Count - 1
                    g_ClientCodeForAutoFill.add(CTCLClientList(intCtr))
                Next
            End If
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AcceptsReturn = False
            quavotraClientCode.AcceptsTab = False
            quavotraClientCode.DataType = QUAVOTRA.MyStringType.AlphaNumeric

            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            quavotraClientBook.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientBook.AcceptsReturn = False
            quavotraClientBook.AcceptsTab = False
            quavotraClientBook.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraClientBook.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientBook.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientBook.AutoCompleteCustomSource = g_ClientCodeForAutoFill
        Catch ex As Exception
            ErrorLog(Me.Name & " : AutoCompleteSource_ClientCodes : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for a missing element, a reply with no table, a first table with no rows or
    ''' a parse error. Callers treat Nothing as no data.
    ''' </summary>
    Private Function Convert_XML_DS(ByVal XML As Xml.XmlElement) As DataSet
        Try
            Dim strXML As String = ""
            Dim DS As New DataSet

            If XML IsNot Nothing Then
                strXML = XML.OuterXml
                Dim xmlR As New System.Xml.XmlTextReader(New IO.StringReader(strXML))
                DS.ReadXml(xmlR)

                If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
                    If DS.Tables(0).Rows.Count > 0 Then
                        Return DS
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ErrorLog(Me.Name & " : Convert_XML_DS : ", ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Sub FillClients()
        Try
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.CaseType = QUAVOTRA.eCase.UPPER
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill

            ' Only login type 1 gets g_ClientCode filled in here, and the box stays disabled for
            ' the Client user role.
            If GlobalParam.iClientType = 1 Then 'For Client
                quavotraClientCode.Text = g_ClientCode
                quavotraClientCode.Enabled = Not (GlobalParam.UserRole = UserRole.Client)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' MarketOpen becomes True only when the issue list has rows. An exception logs, clears
    ''' MarketOpen and ends without a Return, so the function gives False.
    ''' </summary>
    Private Function FetchOFSScrips() As Boolean
        Try
            Dim DS As New DataSet

            Dim WebServ As Object
            Dim header As Object = WebSerMethod.NewSecuredHeader()
            WebServ = WebSerMethod.NewEquity()
            header.UserName = "svc-user"
            header.Password = Encryption("<service-password>")
            WebServ.SecuredHeaderValue = header

            ' ScripMaster is overridable, so the issue list comes from whichever service method
            ' the form's market uses.
            DS = Convert_XML_DS(ScripMaster(WebServ))

            If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
                If DS.Tables(0).Rows.Count > 0 Then
                    MarketOpen = True
                    FillMarketWatch(DS)
                Else
                    MarketOpen = False
                    Return False
                End If
            Else
                MarketOpen = False
                Return False
            End If

            Return True
        Catch ex As Exception
            ErrorLog(Me.Name & " : FetchOFSScrips : ", ex.ToString)
            MarketOpen = False
        End Try
    End Function

    ''' <summary>
    ''' Loads only into an empty grid. If the grid already has rows, the call clears them and keeps
    ''' the old DS_OFSScripMaster, so a second call is needed to show fresh data.
    ''' </summary>
    Public Sub FillMarketWatch(ByVal DS As DataSet)
        Try
            If DS Is Nothing Then Exit Sub
            If DS.Tables.Count <= 0 Then Exit Sub
            If DS.Tables(0).Rows.Count <= 0 Then Exit Sub

            If dgMarketWatch.RowCount <= 0 Then
                DS_OFSScripMaster = DS

                dgMarketWatch.RowCount = DS.Tables(0).Rows.Count
                For iCtr As Int32 = 0 To DS.Tables(0).Rows.Count - 1
                    dgMarketWatch.Rows(iCtr).Cells(m_Exch_MW).Value = DS.Tables(0).Rows(iCtr)(m_Exch_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_ExchType_MW).Value = DS.Tables(0).Rows(iCtr)(m_ExchType_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_ScripCode_MW).Value = DS.Tables(0).Rows(iCtr)(m_ScripCode_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_Symbol_MW).Value = DS.Tables(0).Rows(iCtr)(m_Symbol_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_FullName_MW).Value = DS.Tables(0).Rows(iCtr)(m_FullName_MW)
                    ' The open date goes through its text form before becoming a Date, while the
                    ' close date is converted from the cell value directly. A value that cannot be
                    ' read as a date throws and stops the load, which is logged.
                    Dim dtTemp As Date = DS.Tables(0).Rows(iCtr)(m_IssueOpenDT_MW).ToString
                    dgMarketWatch.Rows(iCtr).Cells(m_IssueOpenDT_MW).Value = dtTemp
                    dtTemp = DS.Tables(0).Rows(iCtr)(m_IssueCloseDT_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_IssueCloseDT_MW).Value = dtTemp
                    dgMarketWatch.Rows(iCtr).Cells(m_FloorPrice_MW).Value = Convert.ToDouble(DS.Tables(0).Rows(iCtr)(m_FloorPrice_MW).ToString)
                    ' The tick size is divided by 100 in both the grid cell and the table row, so
                    ' a raw 5 reads as 0.05 everywhere later.
                    dgMarketWatch.Rows(iCtr).Cells(m_TickSize_MW).Value = Convert.ToDouble(DS.Tables(0).Rows(iCtr)(m_TickSize_MW) / 100)
                    DS.Tables(0).Rows(iCtr)(m_TickSize_MW) = Convert.ToDouble(DS.Tables(0).Rows(iCtr)(m_TickSize_MW) / 100)

                    dgMarketWatch.Rows(iCtr).Cells(m_MinBidQty_MW).Value = DS.Tables(0).Rows(iCtr)(m_MinBidQty_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_MaxBidQty_MW).Value = DS.Tables(0).Rows(iCtr)(m_MaxBidQty_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_TradingLot_MW).Value = DS.Tables(0).Rows(iCtr)(m_TradingLot_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_MinValue_MW).Value = DS.Tables(0).Rows(iCtr)(m_MinValue_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_MaxValue_MW).Value = DS.Tables(0).Rows(iCtr)(m_MaxValue_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_ISIN_MW).Value = DS.Tables(0).Rows(iCtr)(m_ISIN_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_FaceValue_MW).Value = DS.Tables(0).Rows(iCtr)(m_FaceValue_MW)
                    dgMarketWatch.Rows(iCtr).Cells(m_OfferSize_MW).Value = DS.Tables(0).Rows(iCtr)(m_OfferSize_MW)
                    ' The cut-off price is copied only when the grid defines that column.
                    If dgMarketWatch.Columns.Contains(m_CutOffPrice_MW) Then
                        dgMarketWatch.Rows(iCtr).Cells(m_CutOffPrice_MW).Value = Convert.ToDouble(DS.Tables(0).Rows(iCtr)(m_CutOffPrice_MW).ToString)
                    End If
                Next

                quavotraScripSymbol.AutoCompleteSource = AutoCompleteSource.CustomSource
                quavotraScripSymbol.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' The suggestion collection stays empty until an exchange is selected.
                quavotraScripSymbol.AutoCompleteCustomSource = g_OFS_SymbolsAutoFill
            Else
                dgMarketWatch.Rows.Clear()
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : FillMarketWatch : ", ex.ToString)
        End Try
    End Sub

    Private Sub FetchOFSOrders(ByVal ClientCode As String)
        Try
            Dim DS As New DataSet

            Dim WebServ As Object
            Dim header As Object = WebSerMethod.NewSecuredHeader()
            WebServ = WebSerMethod.NewEquity()
            header.UserName = "svc-user"
            header.Password = Encryption("<service-password>")
            WebServ.SecuredHeaderValue = header

            ' Convert_XML_DS already returns Nothing for a table with no rows, so an empty book
            ' takes the Else branch and clears the grid without any message.
            DS = Convert_XML_DS(OrdersBook(WebServ, ClientCode))

            If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
                If DS.Tables(0).Rows.Count > 0 Then
                    FillOrderBook(DS)
                Else
                    MsgBox("No Records Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                End If
            Else
                dgOrderBook.RowCount = 0
            End If

        Catch ex As Exception
            ErrorLog(Me.Name & " : FetchOFSOrders : ", ex.ToString)
        End Try
    End Sub

    Private Sub FillOrderBook(ByVal DS As DataSet)
        Try
            ' Renames four grid columns to the market-watch names and points the fields at them,
            ' so the order book and scrip master share the keys "Exch", "ExchType", "ScripCode"
            ' and "Symbol". On later calls each column is renamed to the name it already has.
            dgOrderBook.Columns(m_Exch).Name = m_Exch_MW
            dgOrderBook.Columns(m_ExchType).Name = m_ExchType_MW
            dgOrderBook.Columns(m_ScripCode).Name = m_ScripCode_MW
            dgOrderBook.Columns(m_OFSSymbol).Name = m_Symbol_MW

            m_Exch = m_Exch_MW
            m_ExchType = m_ExchType_MW
            m_ScripCode = m_ScripCode_MW
            m_OFSSymbol = m_Symbol_MW

            ' Setting RowCount to 0 and then to the table's count replaces all rows rather than
            ' appending to them.
            dgOrderBook.RowCount = 0

            DS_OFSOrders = DS

            dgOrderBook.RowCount = DS.Tables(0).Rows.Count
            For iCtr As Int32 = 0 To DS.Tables(0).Rows.Count - 1
                dgOrderBook.Rows(iCtr).Cells(m_ClientCode).Value = DS.Tables(0).Rows(iCtr)(m_ClientCode)
                dgOrderBook.Rows(iCtr).Cells(m_OrderRequesterCode).Value = DS.Tables(0).Rows(iCtr)(m_OrderRequesterCode)
                dgOrderBook.Rows(iCtr).Cells(m_BrokerOrderID).Value = Convert.ToInt32(DS.Tables(0).Rows(iCtr)(m_BrokerOrderID))

                dgOrderBook.Rows(iCtr).Cells(m_RequestType).Value = DS.Tables(0).Rows(iCtr)(m_RequestType)

                dgOrderBook.Rows(iCtr).Cells(m_Exch).Value = DS.Tables(0).Rows(iCtr)(m_Exch_MW)

                dgOrderBook.Rows(iCtr).Cells(m_ExchType).Value = DS.Tables(0).Rows(iCtr)(m_ExchType_MW)
                dgOrderBook.Rows(iCtr).Cells(m_ScripCode).Value = DS.Tables(0).Rows(iCtr)(m_ScripCode_MW)

                ' The service names this column "ScripName", but the grid column is now "Symbol".
                dgOrderBook.Rows(iCtr).Cells(m_OFSSymbol).Value = DS.Tables(0).Rows(iCtr)("ScripName")

                dgOrderBook.Rows(iCtr).Cells(m_MarginUsed).Value = DS.Tables(0).Rows(iCtr)(m_MarginUsed)

                dgOrderBook.Rows(iCtr).Cells(m_Category).Value = DS.Tables(0).Rows(iCtr)(m_Category)
                dgOrderBook.Rows(iCtr).Cells(m_CutOff).Value = DS.Tables(0).Rows(iCtr)(m_CutOff)
                dgOrderBook.Rows(iCtr).Cells(m_Quantity).Value = DS.Tables(0).Rows(iCtr)(m_Quantity)
                ' The price is stored as "#00.00" text. FillBidWindowFromOrdBook converts it back
                ' to a number.
                dgOrderBook.Rows(iCtr).Cells(m_Price).Value = Format(Convert.ToDouble(DS.Tables(0).Rows(iCtr)(m_Price)), "#00.00")
                dgOrderBook.Rows(iCtr).Cells(m_ExchOrderId).Value = DS.Tables(0).Rows(iCtr)(m_ExchOrderId)
                Dim dtTemp As Date = DS.Tables(0).Rows(iCtr)(m_ExchOrderTime)
                dgOrderBook.Rows(iCtr).Cells(m_ExchOrderTime).Value = dtTemp
                dgOrderBook.Rows(iCtr).Cells(m_BidStatus).Value = DS.Tables(0).Rows(iCtr)(m_BidStatus)

                ' The row colour follows the status. The Modified test does not trim, and a status
                ' matching none of the texts keeps the default style.
                Dim DgvCellStyle = New DataGridViewCellStyle
                With DS.Tables(0).Rows(iCtr)
                    If .Item(m_BidStatus).ToString.Trim.ToUpper = m_SendingToBELDAVEXStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_SendingToBELDAVEXColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_PendingStatus.ToUpper Or DS.Tables(0).Rows(iCtr)(m_BidStatus).ToString.ToUpper = m_ModifiedStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_Pending_ModifiedColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_CancelledStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_CancelledColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_RejByBELDAVEXStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_RejByBELDAVEXColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_RejByExchStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_RejByExchColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_XmittedStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_XmittedColor
                    ElseIf .Item(m_BidStatus).ToString.Trim.ToUpper = m_FrozenStatus.ToUpper Then
                        DgvCellStyle.BackColor = g_FrozenColor
                    End If
                End With

                dgOrderBook.Rows(iCtr).DefaultCellStyle = DgvCellStyle
            Next
            ' Sorting by broker order ID descending puts the newest bids first.
            dgOrderBook.Sort(dgOrderBook.Columns(m_BrokerOrderID), System.ComponentModel.ListSortDirection.Descending)
            lblOrderCount.Text = "Total Orders: " & dgOrderBook.RowCount
        Catch ex As Exception
            ErrorLog(Me.Name & " : FillOrderBook : ", ex.ToString)
        End Try
    End Sub

#End Region

#Region "Other Control Events"

    ''' <summary>
    ''' Selecting the whole text on focus lets typing replace the price or quantity at once.
    ''' </summary>
    Private Sub quavotraPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPrice.GotFocus, quavotraQty.GotFocus
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            Dim ctrl As QUAVOTRA = CType(sender, QUAVOTRA)
            ctrl.SelectionStart = 0
            ctrl.SelectionLength = Trim(ctrl.Text).Length
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraPrice_GotFocus : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraPrice.KeyDown
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If e.KeyCode = Keys.Up Then
                quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) + (_Tick_Size / 100), "#0.00")
            ElseIf e.KeyCode = Keys.Down Then
                ' Down is refused whenever taking 0.05 off would leave a price of zero or less.
                If (TextToDouble(quavotraPrice.Text) - 0.05) > 0 Then
                    quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) - (_Tick_Size / 100), "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraPrice_KeyDown : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles quavotraPrice.KeyPress
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If e.KeyChar = ChrW(0) Then
                quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) + (_Tick_Size / 100), "#0.00")
            ElseIf e.KeyChar = ChrW(0) Then
                If (TextToDouble(quavotraPrice.Text) - 0.05) > 0 Then
                    quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) - (_Tick_Size / 100), "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraPrice_KeyPress : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles quavotraQty.KeyDown
    End Sub

    Private Sub quavotraQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPrice.LostFocus, quavotraQty.LostFocus
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            ' An empty quantity skips the update. An empty or non-numeric price throws here and is
            ' logged, leaving the old value.
            If String.IsNullOrEmpty(quavotraQty.Text) Then Exit Sub
            quavotraValue.Text = CType(quavotraQty.Text, Double) * CType(quavotraPrice.Text, Double)
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraQty_LostFocus : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The exchange item's text picks the Exch code ("NSE" gives 'N', "BSE" gives 'B') whose
    ''' market-watch symbols become suggestions. Symbol, category, quantity, price and value are
    ''' cleared, which is why the fill methods set the exchange before the symbol.
    ''' </summary>
    Private Sub cmbExchange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbExchange.SelectedIndexChanged
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            cmbCategory.Items.Clear()
            quavotraScripSymbol.Text = ""
            g_OFS_SymbolsAutoFill.Clear()

            For i As Integer = 0 To dgMarketWatch.Rows.Count - 1
                If cmbExchange.SelectedItem = "NSE" AndAlso dgMarketWatch.Rows(i).Cells(m_Exch_MW).Value = "N" Then
                    g_OFS_SymbolsAutoFill.Add(dgMarketWatch.Rows(i).Cells(m_Symbol_MW).Value.ToString.Trim)
                ElseIf cmbExchange.SelectedItem = "BSE" AndAlso dgMarketWatch.Rows(i).Cells(m_Exch_MW).Value = "B" Then
                    g_OFS_SymbolsAutoFill.Add(dgMarketWatch.Rows(i).Cells(m_Symbol_MW).Value.ToString.Trim)
                End If
            Next

            quavotraQty.Text = 0
            quavotraPrice.Text = 0
            quavotraValue.Text = 0
        Catch ex As Exception
            ErrorLog(Me.Name & " : cmbExchange_SelectedIndexChanged : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraScripSymbol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraScripSymbol.LostFocus
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If quavotraScripSymbol.Text.Length <= 0 Then
                cmbCategory.Items.Clear()
                quavotraQty.Text = 0
                quavotraPrice.Text = 0
                quavotraValue.Text = 0
                Exit Sub
            End If
            ' An already chosen category means the bid was filled from a grid or chosen by the
            ' user, so the fields are left alone.
            If cmbCategory.SelectedIndex <> -1 Then Exit Sub

            ' Categories are fetched only when none are cached yet.
            If DS_OFSCategories.Tables.Count <= 0 Then
                If FetchOFSCategories() = False Then
                    MsgBox("No Relevent Categories found of Scrip selected", MsgBoxStyle.Exclamation, "Offer For Sale")
                    Exit Sub
                End If
            End If

            If cmbExchange.SelectedIndex = -1 Then Exit Sub

            ' Only exchange type 'O' rows are searched, matched on the upper-cased symbol and the
            ' exchange's first letter.
            Dim dr() As DataRow = DS_OFSCategories.Tables(0).Select("Symbol= '" & quavotraScripSymbol.Text.Trim.ToUpper & "' AND Exch = '" & cmbExchange.SelectedItem.ToString.Substring(0, 1) & "' AND ExchType = 'O'")
            If dr.GetUpperBound(0) >= 0 Then
                cmbCategory.Items.Clear()
                For i As Integer = 0 To dr.Length - 1
                    cmbCategory.Items.Add(dr(i)(m_Category).ToString)
                Next
                dr = Nothing
                ' Min as Qty and Floor as Price
                dr = DS_OFSScripMaster.Tables(0).Select("Symbol= '" & quavotraScripSymbol.Text.Trim.ToUpper & "' AND Exch = '" & cmbExchange.SelectedItem.ToString.Substring(0, 1) & "' AND ExchType = 'O'")
                If dr.GetUpperBound(0) >= 0 Then
                    ' Defaults are the minimum bid quantity and the floor price, for example 100 ×
                    ' 250 for a value of 25000.
                    quavotraQty.Text = dr(0)(m_MinBidQty_MW)
                    quavotraPrice.Text = Convert.ToDouble(dr(0)(m_FloorPrice_MW).ToString)
                    quavotraValue.Text = CType(quavotraQty.Text, Double) * CType(quavotraPrice.Text, Double)
                Else
                    MsgBox("Relevent Scrip not found.", MsgBoxStyle.Exclamation, "Offer For Sale")
                End If
                ' Selecting the first category fires cmbCategory_SelectedIndexChanged, which may
                ' replace the price with the cut-off price for RIC.
                cmbCategory.SelectedIndex = 0
            Else
                MsgBox("No Relevent Categories found of Scrip selected", MsgBoxStyle.Exclamation, "Offer For Sale")
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraScripSymbol_LostFocus : ", ex.ToString)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' The grid is emptied before any check, so a refused refresh leaves it blank.
            dgOrderBook.RowCount = 0

            lblOrderCount.Text = "Total Orders: " & dgOrderBook.Rows.Count

            If quavotraClientBook.Text = "" Then
                MsgBox("Please enter a Client Code.", MsgBoxStyle.Information, "Offer For Sale")
                Exit Sub
            Else
                modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

                ' Client and Dealer logins may load only codes in the mapped list, compared
                ' exactly and case-sensitively.
                If GlobalParam.iClientType = eTerminalType.Client Or GlobalParam.iClientType = eTerminalType.Dealer Then 'For Client
                    AutoCompleteSource_ClientCodes()
                    If CTCLClientList.IndexOf(quavotraClientBook.Text) < 0 Then
                        MsgBox("This is not a valid client code. Please Check it", MsgBoxStyle.Exclamation, "Offer For Sale")
                        Exit Sub
                    End If
                ElseIf GlobalParam.iClientType = eTerminalType.RM Or GlobalParam.iClientType = eTerminalType.SubBroker Or GlobalParam.iClientType = eTerminalType.Broker Then
                    Dim intPosi As Integer = CTCLClientList.IndexOf(quavotraClientBook.Text)
                End If


                ' For RM, sub-broker and broker logins the viewed client also becomes
                ' g_ClientCode.
                If GlobalParam.iClientType = eTerminalType.RM Or GlobalParam.iClientType = eTerminalType.SubBroker Or GlobalParam.iClientType = eTerminalType.Broker Then
                    g_ClientCode = Trim(quavotraClientBook.Text).ToUpper

                End If


                FetchOFSOrders(quavotraClientBook.Text)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : btnRefresh_Click : ", ex.ToString)
        End Try
    End Sub

#End Region

#Region "Order Related Function"

    Private Sub SendOrder()
        Dim ORDR_Packet As New CustomStruct.OFSOrderPacket
        Dim sMessage As String = ""
        Dim strAction As String = ""
        Try
            Dim OrderBytes() As Byte
            ' Modify and cancel carry the exchange and broker order IDs taken from the selected
            ' order book row. A new bid leaves both at 0.
            If OrdRequestType = OrderChangeStatus.Place Then
                ORDR_Packet.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderPlaceRequest
                strAction = "Place"

            ElseIf OrdRequestType = OrderChangeStatus.Modify Then
                ORDR_Packet.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderModifyRequest
                strAction = "Modify"
                ORDR_Packet.ExchOrderNumber = _Exch_OrderID
                ORDR_Packet.BrokerOrderID = _Broker_OrderID

            ElseIf OrdRequestType = OrderChangeStatus.Cancel Then
                ORDR_Packet.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderCancelRequest
                strAction = "Cancel"
                ORDR_Packet.ExchOrderNumber = _Exch_OrderID
                ORDR_Packet.BrokerOrderID = _Broker_OrderID
            End If

            ORDR_Packet.Category = cmbCategory.SelectedItem.ToString
            ORDR_Packet.ClientCd = quavotraClientCode.Text
            ORDR_Packet.CustodianCode = ""
            ' A price of 0 marks the bid as cut-off "Y".
            ORDR_Packet.CutOff = IIf(Convert.ToDouble(quavotraPrice.Text) = 0, "Y", "N")
            ' The exchange goes in as the character code of its first letter, for example "BSE"
            ' gives Asc("B") = 66.
            ORDR_Packet.Exch = Asc(cmbExchange.SelectedItem.ToString.Substring(0, 1))
            ORDR_Packet.Exchtype = Asc("O")
            ORDR_Packet._Margin = 0
            ORDR_Packet.OrderRequestorCode = g_OrderRequestCode
            ' The price travels in hundredths, so 101.35 becomes 10135. The quantity must be a
            ' whole number or Convert.ToInt32 throws.
            ORDR_Packet.Price = Convert.ToInt32(CType(quavotraPrice.Text, Double) * 100)
            ORDR_Packet.Qty = Convert.ToInt32(quavotraQty.Text)
            ORDR_Packet.ScripCode = 0
            ORDR_Packet.Symbol = quavotraScripSymbol.Text.Trim.ToUpper
            ORDR_Packet.UCC = quavotraClientCode.Text.Trim.ToUpper
            ' The counter rises once per send. For client C1 sending at 10:15:30.25 on day 05 with
            ' counter 7, the ID is "C1" & "0510153025" & "7" = "C105101530257".
            GlobalParam.MxLocalOrderID += 1
            ORDR_Packet.UniqueOrderID = ORDR_Packet.UCC & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID

            sMessage = ORDR_Packet.UCC & " your " & strAction & " order request to " & BidSide & " " & ORDR_Packet.Symbol & " " & ORDR_Packet.Qty & " at Rs. " & Format(ORDR_Packet.Price / 100, "#0.00")
            sMessage = sMessage & " in " & cmbExchange.SelectedItem.ToString & " is Sending to evrera"

            ' The user is told before the bytes leave, so a later send failure is only in the
            ' error log.
            RaiseEvent OFSOrderConfirmation(sMessage, ORDR_Packet.UCC)


            ' A new bid gets a fresh top row with the sending status, keyed by its unique ID,
            ' which RMSConfirmationReceived later matches. A modify updates the row with the same
            ' exchange order ID. A cancel changes no row here.
            If ORDR_Packet.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderPlaceRequest Then
                AddRecordInOrderGrid(False, ORDR_Packet.UCC, ORDR_Packet.OrderRequestorCode, ORDR_Packet.BrokerOrderID, strAction.Substring(0, 1), Chr(ORDR_Packet.Exch), Chr(ORDR_Packet.Exchtype), ORDR_Packet.ScripCode, _
                    ORDR_Packet.Symbol, ORDR_Packet._Margin, ORDR_Packet.Category, ORDR_Packet.CutOff, ORDR_Packet.Qty, ORDR_Packet.Price, ORDR_Packet.ExchOrderNumber, Now, _
                    m_SendingToBELDAVEXStatus, ORDR_Packet.UniqueOrderID, m_UniqueID, ORDR_Packet.UniqueOrderID)
            ElseIf ORDR_Packet.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderModifyRequest Then
                AddRecordInOrderGrid(True, ORDR_Packet.UCC, ORDR_Packet.OrderRequestorCode, ORDR_Packet.BrokerOrderID, strAction.Substring(0, 1), Chr(ORDR_Packet.Exch), Chr(ORDR_Packet.Exchtype), ORDR_Packet.ScripCode, _
                ORDR_Packet.Symbol, ORDR_Packet._Margin, ORDR_Packet.Category, ORDR_Packet.CutOff, ORDR_Packet.Qty, ORDR_Packet.Price, ORDR_Packet.ExchOrderNumber, Now, _
                m_SendingToBELDAVEXStatus, "", m_ExchOrderId, ORDR_Packet.ExchOrderNumber)
            End If

            ' The header length must be the marshalled size of the whole packet before BidBytes
            ' serialises it.
            ORDR_Packet.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(ORDR_Packet)
            OrderBytes = BidBytes(ORDR_Packet)
            ' CInt(Rnd()) rounds a value from 0 up to but not including 1, so it passes 0 or 1.
            WebSerMethod.SendOrderOnWeb(OrderBytes, ORDR_Packet.UCC, False, CInt(Rnd()), True)

            ' After handing the bytes over, the form returns to an empty Place state.
            EnableDisable(True)
            SetControls()
            btnSubmitOrder.Text = "&Place"
        Catch ex As Exception
            ErrorLog(Me.Name & " : SendOrder : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the reply header first: a general error is passed on raw and an order error shows its
    ''' text. Otherwise the message code gives the action letter and the key for the row, the unique
    ''' ID for a place and the exchange order ID for modify or cancel. A negative status marks the
    ''' bid rejected, any other status marks it as waiting in the exchange queue.
    ''' </summary>
    Public Sub RMSConfirmationReceived(ByVal BytesRes() As Byte)
        Dim CnfmPkt As New CustomStruct.OFSBrokerConfirmation
        Dim MsgHead As New CustomStruct.MSG_HEADER
        Try
            Dim strMessage As String = ""
            Dim strStatus As String = ""
            Dim chrActionCode As Char = ""
            Dim strIDType As String = ""
            Dim strID As String = ""

            ' Reading the header alone lets a general error be recognised before the full
            ' confirmation layout is applied.
            MsgHead = CType(Functions.MyFunc.BuildStru(BytesRes, MsgHead.GetType), CustomStruct.MSG_HEADER)
            If MsgHead.MsgCd = CustomStruct.MessageCodes.GeneralError Then
                RaiseEvent OFS_RMSGeneralError(BytesRes, 0)
                Exit Sub
            End If

            CnfmPkt = ReadConfirmation(BytesRes)

            If CnfmPkt.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderError Then
                RaiseEvent OFSOrderConfirmation(CnfmPkt.Msg, CnfmPkt.UCC)
                Exit Sub
            End If

            strMessage = CnfmPkt.UCC & " your "
            If CnfmPkt.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderPlaceRMS Then
                strMessage = strMessage & "Place "
                chrActionCode = "P"
                strIDType = m_UniqueID
                strID = CnfmPkt.UniqueOrderID
            ElseIf CnfmPkt.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderModifyRMS Then
                strMessage = strMessage & "Modify "
                chrActionCode = "M"
                strIDType = m_ExchOrderId
                strID = CnfmPkt.ExchOrderID
            ElseIf CnfmPkt.MsgHeader.MsgCd = CustomStruct.MessageCodes.OrderCancelRMS Then
                strMessage = strMessage & "Cancel "
                chrActionCode = "C"
                strIDType = m_ExchOrderId
                strID = CnfmPkt.ExchOrderID
            End If

            ' The price arrives in hundredths, so 10135 reads as 101.35.
            strMessage = strMessage & "order request to " & BidSide & " " & CnfmPkt.Symbol & " " & CnfmPkt.Qty & " at Rs. " & CnfmPkt.Price / 100 & " "

            If CnfmPkt.Status < 0 Then
                strMessage = strMessage & CnfmPkt.Msg & " evrera OrderID is " & CnfmPkt.BrokerOrderID
                strStatus = m_RejByBELDAVEXStatus
            Else
                strMessage = strMessage & "is accepted and Waiting in Q on Exch Link. evrera OrderID is " & CnfmPkt.BrokerOrderID
                strStatus = m_XmittedStatus

            End If

            RaiseEvent OFSOrderConfirmation(strMessage, CnfmPkt.UCC)

            ' Called with bForModify True, so only an existing row whose key column matches is
            ' updated; with no match the book is left as is. The time comes from the broker's
            ' seconds-since-1980 count.
            AddRecordInOrderGrid(True, CnfmPkt.UCC, CnfmPkt.OrderRequestorCode, CnfmPkt.BrokerOrderID, chrActionCode, Chr(CnfmPkt.Exch), Chr(CnfmPkt.Exchtype), CnfmPkt.ScripCode, _
            CnfmPkt.Symbol, 0, CnfmPkt.Category, IIf(CnfmPkt.Price = 0, "Y", "N"), CnfmPkt.Qty, CnfmPkt.Price, CnfmPkt.ExchOrderID, _
            Functions.MyFunc.SecondsFrom1980ToDt(CnfmPkt.BrokerTime), strStatus, CnfmPkt.UniqueOrderID, strIDType, strID)

            ' After a rejection the book is reloaded for the client in the client book box.
            If strStatus = m_RejByBELDAVEXStatus Then
                btnRefresh_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            ErrorLog(Me.Name & " : RMSConfirmationReceived : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraPrice.OnKeyDownCheck
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            ' Steps by one tick, for example 101.35 plus 0.05 shows "101.40". At 0.05 or lower,
            ' Down does nothing.
            If KeyCode = Keys.Up Then
                quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) + _Tick_Size, "#0.00")
            ElseIf KeyCode = Keys.Down Then
                If (TextToDouble(quavotraPrice.Text) - 0.05) > 0 Then
                    quavotraPrice.Text = Format(TextToDouble(quavotraPrice.Text) - _Tick_Size, "#0.00")
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraPrice_OnKeyDownCheck : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the bid fields and resets the caption to Place. A client login keeps its own client
    ''' code.
    ''' </summary>
    Private Sub SetControls()
        Try
            btnSubmitOrder.Text = "&Place"
            If GlobalParam.UserRole <> UserRole.Client Then
                quavotraClientCode.Text = ""
            End If
            quavotraScripSymbol.Text = ""
            cmbCategory.Items.Clear()
            quavotraQty.Text = "0"
            quavotraPrice.Text = "0.00"
            quavotraValue.Text = "0.00"

        Catch ex As Exception
            ErrorLog(Me.Name & " : SetControls : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The client boxes are never toggled for the Client user role. Category RIC keeps the price
    ''' disabled even when enabling, since that price is the cut-off price.
    ''' </summary>
    Private Sub EnableDisable(ByVal IsEnabled As Boolean)
        Try
            If GlobalParam.UserRole <> UserRole.Client Then
                quavotraClientCode.Enabled = IsEnabled
                quavotraClientBook.Enabled = IsEnabled
            End If
            btnSubmitOrder.Enabled = IsEnabled
            cmbExchange.Enabled = IsEnabled
            quavotraScripSymbol.Enabled = IsEnabled
            cmbCategory.Enabled = IsEnabled
            quavotraQty.Enabled = IsEnabled
            If cmbCategory.SelectedItem = "RIC" Then
                quavotraPrice.Enabled = False
            Else
                quavotraPrice.Enabled = IsEnabled
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : EnableDisable : ", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraQty_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraQty.OnKeyDownCheck
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            ' The quantity moves by one and never goes below 1, so at 1 Down does nothing.
            If KeyCode = Keys.Up Then
                quavotraQty.Text = TextToDouble(quavotraQty.Text) + 1
            ElseIf KeyCode = Keys.Down Then
                If (TextToDouble(quavotraQty.Text) - 1) > 0 Then
                    quavotraQty.Text = TextToDouble(quavotraQty.Text) - 1
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : quavotraPrice_OnKeyDownCheck : ", ex.ToString)
        End Try
    End Sub

#End Region

    Private Sub mnu_Buy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Buy.Click
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            ' The menu does the same as F1 on the market-watch grid.
            FillBidWindowFromMW(OrderChangeStatus.Place, dgMarketWatch)
            sender = Nothing
        Catch ex As Exception
            ErrorLog(Me.Name & " : mnu_Buy_Click : ", ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The host passes the key along with whichever control had focus. The grid is matched by its
    ''' control name.
    ''' </summary>
    Public Sub CheckControlFocus(ByVal _Key As Keys, ByVal ctl As Control)
        Try
            If ctl.Name = dgMarketWatch.Name Then
                dgMarketWatch_KeyDown(Nothing, _Key)
            ElseIf ctl.Name = dgOrderBook.Name Then
                dgOrderBook_OnKeyDown(_Key)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name & " : CheckControlFocus : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles an exchange reply. An ErrorCode other than "0" marks the bid rejected; otherwise
    ''' action N, M or D gives Pending, Modified or Cancelled. New bids are found by broker order ID
    ''' and modifies or cancels by exchange bid ID.
    ''' </summary>
    Public Sub ExchOrdConfirmationReceived(ByVal BytesRes() As Byte, ByVal p_Source As Short)
        Try
            Dim PktRcvd As New CustomStruct.OFS_OrderDetails
            Dim sIDType As String = ""
            Dim sID As String = ""
            Dim iExchOrdId As Int64 = 0
            Dim sStatus As String = ""
            Dim chrReqType As String = ""
            PktRcvd = CType(Functions.MyFunc.BuildStru(BytesRes, PktRcvd.GetType), CustomStruct.OFS_OrderDetails)

            If PktRcvd.ErrorCode <> "0" Then

                If PktRcvd.ActionCode = "N" Then
                    sIDType = m_BrokerOrderID
                    sID = PktRcvd.BrokerOrderID
                    chrReqType = "P"
                ElseIf PktRcvd.ActionCode = "M" Then
                    sIDType = m_ExchOrderId
                    sID = PktRcvd.BidID
                    chrReqType = "M"
                ElseIf PktRcvd.ActionCode = "D" Then
                    sIDType = m_ExchOrderId
                    sID = PktRcvd.BidID
                    chrReqType = "C"
                End If
                sStatus = m_RejByExchStatus
            Else
                If PktRcvd.ActionCode = "N" Then
                    sIDType = m_BrokerOrderID
                    sID = PktRcvd.BrokerOrderID
                    sStatus = m_PendingStatus
                    chrReqType = "P"
                ElseIf PktRcvd.ActionCode = "M" Then
                    sIDType = m_ExchOrderId
                    sID = PktRcvd.BidID
                    sStatus = m_ModifiedStatus
                    chrReqType = "M"
                ElseIf PktRcvd.ActionCode = "D" Then
                    sIDType = m_ExchOrderId
                    sID = PktRcvd.BidID
                    sStatus = m_CancelledStatus
                    chrReqType = "C"
                End If
            End If

            ' An empty bid ID gives exchange order ID 0. A non-numeric one throws, is logged, and
            ' the grid is left unchanged.
            If PktRcvd.BidID <> "" Then
                iExchOrdId = Convert.ToInt64(PktRcvd.BidID)
            End If

            RaiseEvent OFSOrderConfirmation(PktRcvd.Message, PktRcvd.UCC)

            ' The exchange type is always 'O' and the time is local Now. The scrip ID is written
            ' as the symbol, and the empty requester code keeps the row's existing value.
            AddRecordInOrderGrid(True, PktRcvd.UCC, "", PktRcvd.BrokerOrderID, chrReqType, PktRcvd.Exch, "O"c, 0, _
            PktRcvd.ScripID, PktRcvd.Margin, PktRcvd.Category, IIf(Convert.ToDouble(PktRcvd.Rate) = 0, "Y", "N"), PktRcvd.Quantity, PktRcvd.Rate, iExchOrdId, _
            Now, sStatus, "", sIDType, sID)
        Catch ex As Exception
            ErrorLog(Me.Name & " : ExchOrdConfirmationReceived : ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the trimmed, upper-cased code is already listed. Otherwise it adds the
    ''' code to the list and to the suggestions, puts it in the dashboard's client code box, and
    ''' returns False.
    ''' </summary>
    Public Function AddClientInSupper(ByVal ClientCode As String) As Boolean
        Dim IsFound As Boolean = False

        Try

            ClientCode = Trim(ClientCode).ToUpper

            For intCtr As Int16 = 0 To CTCLClientList.Count - 1
                If ClientCode = CTCLClientList(intCtr) Then
                    IsFound = True
                    Exit For
                End If
            Next

            If IsFound = False Then
                CTCLClientList.Add(ClientCode)
                g_ClientCodeForAutoFill.add(ClientCode)
                If Not g_frmDashBoard Is Nothing Then
                    g_frmDashBoard.quavotraClientCode.Text = ClientCode
                    g_frmDashBoard.quavotraClientCode.Refresh()
                End If
            End If

            Return IsFound

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return IsFound
        End Try
    End Function

    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraClientCode.LostFocus
        Try
            ' Copying the code to the client book box and refreshing loads that client's bids as
            ' soon as the user leaves the box.
            If quavotraClientCode.Text <> "" Then
                quavotraClientBook.Text = quavotraClientCode.Text
                btnRefresh_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "For Update Activity to OrderBook"

    ''' <summary>
    ''' With bForModify True it updates the first row whose ColumnName cell equals ColumValue and
    ''' does nothing when there is none. With False it inserts a new top row. Either way it
    ''' overwrites every cell. An empty requester code or category keeps the old value, margin is
    ''' always 0, and the price arrives in hundredths, so 10135 shows "101.35".
    ''' </summary>
    Public Sub AddRecordInOrderGrid(ByVal bForModify As Boolean, ByVal ClientCode As String, ByVal OrdReqCode As String, _
                                        ByVal BrokerorderID As Int32, ByVal ReqType As String, ByVal Exch As Char, ByVal ExchType As Char, _
                                        ByVal ScripCode As Int32, ByVal ScripName As String, ByVal MarginUsed As String, ByVal _Catgory As String, _
                                        ByVal CutOff As Char, ByVal Qty As Int32, ByVal Price As Double, ByVal ExchOrdID As Int64, _
                                        ByVal ExchOrdTime As Date, ByVal Status As String, ByVal UniqueOrderID As String, _
                                        ByVal ColumnName As String, ByVal ColumValue As String)

        Dim iCount As Int16 = 0

        Try
            If bForModify = True Then
                If dgOrderBook.Rows.Count <= 0 Then Exit Sub
                For iCount = 0 To dgOrderBook.Rows.Count - 1
                    If dgOrderBook.Rows(iCount).Cells(ColumnName).Value = ColumValue Then
                        Exit For
                    End If
                Next
                ' A loop that finds no match ends with iCount equal to the row count, which this
                ' test catches.
                If iCount > dgOrderBook.Rows.Count - 1 Then Exit Sub
            Else
                dgOrderBook.Rows.Insert(0, 1)
                iCount = 0
                lblOrderCount.Text = "Total Orders: " & dgOrderBook.Rows.Count
            End If

            With dgOrderBook.Rows(iCount)
                .Cells(m_ClientCode).Value = ClientCode
                .Cells(m_OrderRequesterCode).Value = IIf(OrdReqCode = "", .Cells(m_OrderRequesterCode).Value, OrdReqCode)
                .Cells(m_BrokerOrderID).Value = BrokerorderID
                .Cells(m_RequestType).Value = ReqType
                .Cells(m_Exch).Value = Exch
                .Cells(m_ExchType).Value = ExchType
                .Cells(m_ScripCode).Value = CType(ScripCode, Long)
                .Cells(m_OFSSymbol).Value = ScripName
                .Cells(m_MarginUsed).Value = 0
                .Cells(m_Category).Value = IIf(_Catgory = "", .Cells(m_Category).Value, _Catgory)
                .Cells(m_CutOff).Value = CutOff
                .Cells(m_Quantity).Value = CType(Qty, Long)
                .Cells(m_Price).Value = Format(Price / 100, "#0.00")
                .Cells(m_ExchOrderId).Value = CType(ExchOrdID, Long)
                .Cells(m_ExchOrderTime).Value = ExchOrdTime
                .Cells(m_BidStatus).Value = Status
                .Cells(m_UniqueID).Value = UniqueOrderID

                ' White text on a colour chosen by status. Only the sending status is compared
                ' case-insensitively here.
                Dim DgvCellStyle = New DataGridViewCellStyle
                DgvCellStyle.ForeColor = Color.White


                If .Cells(m_BidStatus).Value.ToString.ToUpper = m_SendingToBELDAVEXStatus.ToUpper Then
                    DgvCellStyle.BackColor = g_SendingToBELDAVEXColor
                ElseIf (.Cells(m_BidStatus).Value = m_PendingStatus) Or (.Cells(m_BidStatus).Value = m_ModifiedStatus) Then
                    DgvCellStyle.BackColor = g_Pending_ModifiedColor
                ElseIf .Cells(m_BidStatus).Value = m_CancelledStatus Then
                    DgvCellStyle.BackColor = g_CancelledColor
                ElseIf .Cells(m_BidStatus).Value = m_RejByBELDAVEXStatus Then
                    DgvCellStyle.BackColor = g_RejByBELDAVEXColor
                ElseIf .Cells(m_BidStatus).Value = m_RejByExchStatus Then
                    DgvCellStyle.BackColor = g_RejByExchColor
                ElseIf .Cells(m_BidStatus).Value = m_XmittedStatus Then
                    DgvCellStyle.BackColor = g_XmittedColor
                ElseIf .Cells(m_BidStatus).Value = m_FrozenStatus Then
                    DgvCellStyle.BackColor = g_FrozenColor
                End If

                .DefaultCellStyle = DgvCellStyle
            End With

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            FillBidWindowFromOrdBook(OrderChangeStatus.Modify)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            FillBidWindowFromOrdBook(OrderChangeStatus.Cancel)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For RIC the price box is locked to the cut-off price, reusing the cached scrip row when its
    ''' exchange and symbol still match and querying otherwise. Other categories get the floor price
    ''' with the box enabled. If that lookup finds no row, indexing it throws, is logged, and the
    ''' price stays as it was.
    ''' </summary>
    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)
            If cmbCategory.SelectedIndex = -1 Then Exit Sub
            If cmbCategory.SelectedItem = "RIC" Then
                quavotraPrice.Enabled = False
                If Not _DR_OFS_Symbol_Selected Is Nothing AndAlso _
                    _DR_OFS_Symbol_Selected.GetUpperBound(0) >= 0 AndAlso _
                    _DR_OFS_Symbol_Selected(0)(m_Exch_MW) = cmbExchange.SelectedItem.ToString.Substring(0, 1) And _
                    _DR_OFS_Symbol_Selected(0)(m_Symbol_MW).ToString.Trim.ToUpper = quavotraScripSymbol.Text.Trim.ToUpper Then
                    quavotraPrice.Text = Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_CutOffPrice_MW))
                Else
                    _DR_OFS_Symbol_Selected = DS_OFSScripMaster.Tables(0).Select("Symbol= '" & quavotraScripSymbol.Text & "' AND Exch = '" & cmbExchange.SelectedItem.ToString.Substring(0, 1) & "'")
                    If _DR_OFS_Symbol_Selected.GetUpperBound(0) >= 0 Then
                        quavotraPrice.Text = Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_CutOffPrice_MW))
                    Else
                        MsgBox("No Relevent Scrip Found", MsgBoxStyle.Exclamation, "Offer For Sale")
                        Exit Sub
                    End If
                End If
            Else
                _DR_OFS_Symbol_Selected = DS_OFSScripMaster.Tables(0).Select("Symbol= '" & quavotraScripSymbol.Text.Trim.ToUpper & "' AND Exch = '" & cmbExchange.SelectedItem.ToString.Substring(0, 1) & "'")
                quavotraPrice.Text = Convert.ToDouble(_DR_OFS_Symbol_Selected(0)(m_FloorPrice_MW))
                quavotraPrice.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any change to quantity or price recomputes the value. Non-numeric text throws here and is
    ''' logged, leaving the previous value.
    ''' </summary>
    Private Sub quavotraPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPrice.TextChanged, quavotraQty.TextChanged
        Try
            modWindows.UserActionLog(Me.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, g_OrderRequestCode)

            If quavotraQty.Text = "" Then Exit Sub
            If quavotraPrice.Text = "" Then Exit Sub

            quavotraValue.Text = Convert.ToDouble(quavotraQty.Text) * Convert.ToDouble(quavotraPrice.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class

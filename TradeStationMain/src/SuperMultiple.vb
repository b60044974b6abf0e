' Order entry window for bracket and cover orders on the NSE and BSE cash segment. The caller
' first sets properties such as Exchange, BuySell, RequestType, OrderFor and the old-order fields,
' and the Load handler then positions the form and wires up autocomplete. Picking a symbol fills
' the scrip code and series from the global scrip master and can start a market depth request,
' while PopulateOtherLabels moves live rate updates onto the UI thread. On submit, btnSubmit_Click
' classifies the second leg, runs IsValidOrder, checks for duplicates, shows a confirmation
' dialog, reserves three consecutive local order IDs, and then saves and sends the order. The
' fields m_Exch, m_bBuySell, m_RequestType, m_PreviousTradeQty and Ordertype are shared across
' these steps, so Ordertype must be set before validation and sending read it.
Imports Functions.MyFunc

''' <summary>
''' Its fields hold both the order context supplied by the caller and per-submission working state,
''' so properties must be set before the form is shown, because Load, ControlStatus and HeaderText
''' read them.
''' </summary>
Public Class SuperMultiple

    ''' <summary>
    ''' Second-leg type chosen in btnSubmit_Click: "SL" when a trigger is entered, "RL" for a limit
    ''' with no trigger, "At Market" when both are zero. When either second-leg box is empty it
    ''' keeps whatever value the previous submit left, and it is passed on to price validation, the
    ''' confirmation text and the sender.
    ''' </summary>
    Dim Ordertype As String

    ''' <summary>
    ''' Only NSE and BSE are translated into the one-letter codes "N" and "B" in this form; MCX is
    ''' mapped only by the scrip-list link handler.
    ''' </summary>
    Public Enum enumExch
        NONE = 0
        NSE = 1
        BSE = 2
        MCX = 3
    End Enum

    ''' <summary>
    ''' Every exchange switch in this form sets Cash; the scrip-list link maps Cash, Fno and
    ''' Currency to "C", "D" and "U".
    ''' </summary>
    Public Enum enumExchType
        NONE = 0
        Cash = 1
        Fno = 2
        Commodity = 3
        Currency = 4
        MF = 5
    End Enum

    ''' <summary>
    ''' m_bBuySell True means buy. It drives the colours, the header text and the "B"/"S" and
    ''' "BUY"/"SELL" codes used through submission.
    ''' </summary>
    Private m_bBuySell As Boolean, m_Exch As enumExch, m_ExchType As enumExchType
    ''' <summary>
    ''' Context of an existing order, supplied by the caller for modify or cancel and forwarded
    ''' unchanged to the quantity check and the sender.
    ''' </summary>
    Private m_OldOrderNumber As Long, m_OldOrderVolume As Integer, m_OldTradedQty As Integer
    ''' <summary>
    ''' Set only through OldTradedQty. For modify and cancel it is added to the entered quantity, so
    ''' with 40 already traded and 60 entered, 100 is saved and sent.
    ''' </summary>
    Private m_PreviousTradeQty As Integer
    Private m_ExchOrderTime As Long
    ''' <summary>
    ''' Stays 0 until the caller sets RequestType. ControlStatus uses it directly as an index into
    ''' the Place/Modify/Cancel labels.
    ''' </summary>
    Private m_RequestType As Short = 0
    ''' <summary>
    ''' Passed unchanged to CreateAndSendSMOrderAdvanced.
    ''' </summary>
    Private m_AfterHours As String = "Y"
    Private m_IsModifyOrCancel As Boolean = False
    ''' <summary>
    ''' Fallback price used wherever the entered price is zero: in the limit rule, the confirmation
    ''' text, the saved place order and the sent limit price.
    ''' </summary>
    Private m_CurrentRate As Double
    ''' <summary>
    ''' Cleared at the start of each submit and then filled, upper-cased, from the scrip master's
    ''' TradeforTrade column in IsValidOrder.
    ''' </summary>
    Private m_IsTradeToTrade As String
    ''' <summary>
    ''' Screen position applied to the form in the Load handler.
    ''' </summary>
    Private m_Left As Short, m_Top As Short
    ''' <summary>
    ''' Existing broker order ID handed to SaveModifyOrCancelOrder when modifying or cancelling.
    ''' </summary>
    Private m_OldBrokerOrderID As Long = 0
    Private m_lTerminalID As Long
    Private m_Category As String = ""
    Private m_sOrderFor As String
    ''' <summary>
    ''' When True on a modify made by a superuser or dealer, ControlStatus locks quantity and price
    ''' as it would for a cancel.
    ''' </summary>
    Private m_bIsFullyExecuted As Boolean
    ''' <summary>
    ''' When True, SendOrder skips building and sending the order entirely, although the order has
    ''' already been saved.
    ''' </summary>
    Private m_PreForExch As Boolean = False
    Private m_bSLTriggered As Boolean = False
    ''' <summary>
    ''' Default of 5 is exposed as an Integer through Tick_Size, whose setter narrows the value to
    ''' Short.
    ''' </summary>
    Private m_TickSize As Short = 5

    ''' <summary>
    ''' Built on demand by CreateOrderForCombo, with Intraday at index 0 and Delivery at index 1.
    ''' The OrderFor setter syncs it only once it exists.
    ''' </summary>
    Public cmbOrderFor As ComboBox
    Private lblOrderFor As Label

    ''' <summary>
    ''' Set to "BSE" or "NSE" by the Exchange setter only; other exchange values leave it as it was.
    ''' </summary>
    Dim m_Exchange As String
    Private m_bIsALIASWindow As Boolean = False
    ''' <summary>
    ''' Single tooltip created on first hover over the depth toggle and disposed in FormClosed.
    ''' </summary>
    Private m_tipHideMD As ToolTip

    ''' <summary>
    ''' Signature matches PopulateOtherLabels so that the update can be forwarded through
    ''' Control.Invoke.
    ''' </summary>
    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Close As Double, ByVal Tim As Date)

    ''' <summary>
    ''' Integer wrapper over a Short field, so on assignment the value is narrowed to Short.
    ''' </summary>
    Public Property Tick_Size() As Integer
        Get
            Return m_TickSize
        End Get
        Set(ByVal value As Integer)
            m_TickSize = value
        End Set
    End Property

    Public Property SLTriggered() As Boolean
        Get
            Return m_bSLTriggered
        End Get
        Set(ByVal value As Boolean)
            m_bSLTriggered = value
        End Set
    End Property

    ''' <summary>
    ''' The alias label and box are shown or hidden only for a superuser; for other roles only the
    ''' flag changes. Load checks the same condition again so the controls also appear when the flag
    ''' was set earlier.
    ''' </summary>
    Public Property IsALIASWindow() As Boolean
        Get
            Return m_bIsALIASWindow
        End Get
        Set(ByVal value As Boolean)
            m_bIsALIASWindow = value
            If GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                lblAliasCode.Visible = value
                quavotraAliasCode.Visible = value
            End If
        End Set
    End Property


    Public Property IsFullyExecuted() As Boolean
        Get
            Return m_bIsFullyExecuted
        End Get
        Set(ByVal value As Boolean)
            m_bIsFullyExecuted = value
        End Set
    End Property

    ''' <summary>
    ''' "I" selects Intraday (index 0), while "D" and any other code select Delivery (index 1).
    ''' HeaderText and the confirmation layout also compare this value against "S" and "C".
    ''' </summary>
    Public Property OrderFor() As String
        Get
            Return m_sOrderFor
        End Get
        Set(ByVal value As String)
            m_sOrderFor = value
            If Not cmbOrderFor Is Nothing Then
                If m_sOrderFor = "D" Then
                    cmbOrderFor.SelectedIndex = 1
                ElseIf m_sOrderFor = "I" Then
                    cmbOrderFor.SelectedIndex = 0
                Else
                    cmbOrderFor.SelectedIndex = 1
                End If
            End If
        End Set
    End Property

    Public Property PreForExch() As Boolean
        Get
            Return m_PreForExch
        End Get
        Set(ByVal value As Boolean)
            m_PreForExch = value
        End Set
    End Property


    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(ByVal value As String)
            m_Category = value
        End Set
    End Property

    ''' <summary>
    ''' Stored for the sender only; there is no getter.
    ''' </summary>
    Public WriteOnly Property TerminalID() As Long
        Set(ByVal value As Long)
            m_lTerminalID = value
        End Set
    End Property

    Public Property BrokerOrderID() As Long
        Get
            Return m_OldBrokerOrderID
        End Get
        Set(ByVal value As Long)
            m_OldBrokerOrderID = value
        End Set
    End Property

    ''' <summary>
    ''' Setting BSE or NSE also checks the matching radio button, which raises its CheckedChanged
    ''' handler and resets the entry fields if that button was not already checked. MCX or NONE only
    ''' store the value.
    ''' </summary>
    Public Property Exchange() As enumExch
        Get
            Return m_Exch
        End Get
        Set(ByVal value As enumExch)
            m_Exch = value
            If value = enumExch.BSE Then
                rdbBSE.Checked = True
                m_Exchange = "BSE"
            ElseIf value = enumExch.NSE Then
                rdbNSE.Checked = True
                m_Exchange = "NSE"
            End If
        End Set
    End Property

    Public Property pLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal value As Short)
            m_Left = value
        End Set
    End Property

    Public Property pTop() As Short
        Get
            Return m_Top
        End Get
        Set(ByVal value As Short)
            m_Top = value
        End Set
    End Property

    ''' <summary>
    ''' Recolours the form and both second-leg group boxes green for buy or red (#E00000) for sell,
    ''' then syncs the side combo and rebuilds the titles.
    ''' </summary>
    Public Property BuySell() As Boolean
        Get
            Return m_bBuySell
        End Get
        Set(ByVal value As Boolean)
            m_bBuySell = value

            Dim p_colOfCtrl As Color
            p_colOfCtrl = IIf(m_bBuySell = True, System.Drawing.Color.Green, ColorTranslator.FromHtml("#E00000"))
            Me.BackColor = p_colOfCtrl

            gbSLOrder.BackColor = IIf(m_bBuySell = True, System.Drawing.Color.Green, ColorTranslator.FromHtml("#E00000"))
            gbLimitOrder.BackColor = IIf(m_bBuySell = True, System.Drawing.Color.Green, ColorTranslator.FromHtml("#E00000"))


            ' Changing SelectedIndex raises cmbBuySell_SelectedIndexChanged, which writes the same
            ' flag back to m_bBuySell.
            cmbBuySell.SelectedIndex = IIf(m_bBuySell = True, 0, 1)
            ' Called after m_bBuySell is stored because HeaderText picks its Buy or Sell captions
            ' from that field.
            HeaderText()
        End Set
    End Property

    Public Property IsModifyOrCancel() As Boolean
        Get
            Return m_IsModifyOrCancel
        End Get
        Set(ByVal value As Boolean)
            m_IsModifyOrCancel = value
        End Set
    End Property

    Public Property ExchOrderTime() As Long
        Get
            Return m_ExchOrderTime
        End Get
        Set(ByVal value As Long)
            m_ExchOrderTime = value
        End Set
    End Property

    Public Property OldOrderNumber() As Long
        Get
            Return m_OldOrderNumber
        End Get
        Set(ByVal value As Long)
            m_OldOrderNumber = value
        End Set
    End Property

    Public Property OldOrderVolume() As Integer
        Get
            Return m_OldOrderVolume
        End Get
        Set(ByVal value As Integer)
            m_OldOrderVolume = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps m_PreviousTradeQty in step, which is the value later added to the entered quantity for
    ''' modify and cancel.
    ''' </summary>
    Public Property OldTradedQty() As Integer
        Get
            Return m_OldTradedQty
        End Get
        Set(ByVal value As Integer)
            m_OldTradedQty = value
            m_PreviousTradeQty = value
        End Set
    End Property

    ''' <summary>
    ''' Relocks the input boxes and relabels the submit button at once, so set this after
    ''' IsFullyExecuted if both are used.
    ''' </summary>
    Public Property RequestType() As Short
        Get
            Return m_RequestType
        End Get
        Set(ByVal value As Short)
            m_RequestType = value
            Me.ControlStatus()
        End Set
    End Property

    Public Property AfterHours() As String
        Get
            Return m_AfterHours
        End Get
        Set(ByVal value As String)
            m_AfterHours = value
        End Set
    End Property

    Public Property CurrentRate() As Double
        Get
            Return m_CurrentRate
        End Get
        Set(ByVal value As Double)
            m_CurrentRate = value
        End Set
    End Property


    ''' <summary>
    ''' Holds "Z" until a symbol lookup stores the scrip's exchange code through ExchangeMD.
    ''' </summary>
    Private m_sExch As String = "Z"

    Public Property ExchangeMD() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal value As String)
            m_sExch = value
        End Set
    End Property

    Dim sSymbol As String = ""
    Public Property SymbolMd() As String
        Get
            Return sSymbol
        End Get
        Set(ByVal value As String)
            sSymbol = value
        End Set
    End Property

    Dim sTokenNo As String = "0"
    Public Property TokenNoMd As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal value As String)
            sTokenNo = value
        End Set
    End Property

    Dim m_sExchType As String = "Z"
    Public Property ExchTypeMD As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal value As String)
            m_sExchType = value
        End Set
    End Property

    ''' <summary>
    ''' Each time the window is activated it is restored to Normal, so a minimized order window
    ''' comes back to full view.
    ''' </summary>
    Private Sub SuperMultiple_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Try
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SuperMultipleLoad(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Me.Load
        Try

            ' Errors from CheckServer are swallowed so that the window still loads.
            Try
                CheckServer()
            Catch ex As Exception
            End Try

            ' Enter triggers submit, and Escape triggers the clear button, which closes the form.
            AcceptButton = btnSubmit
            CancelButton = btnClear

            ' Applies the position stored through pLeft and pTop.
            Me.Left = m_Left
            Me.Top = m_Top
            quavotraClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            ' Client and alias suggestions come from global lists shared with the rest of the
            ' application.
            quavotraClientCode.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraAliasCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraAliasCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraAliasCode.AutoCompleteCustomSource = g_ALIASCodeForAutoFill

            ' The symbol suggestion list is emptied and is not refilled in this form.
            quavotraSymbol.AutoCompleteCustomSource.Clear()
            quavotraSymbol.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbol.AutoCompleteMode = AutoCompleteMode.SuggestAppend

            If m_bIsALIASWindow And GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                lblAliasCode.Visible = True
                quavotraAliasCode.Visible = True
            End If

            ' 387 is the collapsed width without market depth; pbHideMD_Click toggles between 387
            ' and 720 and only recognises those two exact widths.
            Me.Width = 387

            ' Image 0 of IL_Hide_Unhide matches the collapsed state set just above.
            pbHideMD.BackgroundImage = IL_Hide_Unhide.Images(0)


            Me.quavotraTotalQty.Focus()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once if the combo already exists, so repeated calls keep the first instance; it
    ''' uses the same code-to-index mapping as the OrderFor setter.
    ''' </summary>
    Private Sub CreateOrderForCombo()
        Try
            If Not cmbOrderFor Is Nothing Then Exit Sub
            cmbOrderFor = New ComboBox
            cmbOrderFor.Items.Add("Intraday")
            cmbOrderFor.Items.Add("Delivery")


            If m_sOrderFor = "D" Then
                cmbOrderFor.SelectedIndex = 1
            ElseIf m_sOrderFor = "I" Then
                cmbOrderFor.SelectedIndex = 0
            Else
                cmbOrderFor.SelectedIndex = 1
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Logs the entered client code and refreshes the manager mapping for it each time the box
    ''' loses focus.
    ''' </summary>
    Private Sub quavotraClientCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Selects the whole value on entry so that typing replaces it. The length is taken from
    ''' trimmed text, so with leading or trailing spaces part of the text stays unselected.
    ''' </summary>
    Private Sub quavotraAucNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles quavotraClientCode.GotFocus, _
            quavotraSymbol.GotFocus, _
            quavotraPrice.GotFocus, _
            quavotraTrigPrice.GotFocus, _
            quavotraCode.GotFocus, _
            quavotraTotalQty.GotFocus
        Try
            Dim p_quavotra As QUAVOTRA
            p_quavotra = CType(sender, QUAVOTRA)
            p_quavotra.SelectionStart = 0
            p_quavotra.SelectionLength = Trim(p_quavotra.Text).Length()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each successful stage increments iSuperTag, and the catch block appends it to the log, so a
    ''' logged exception shows how far submission got. Any failed conversion, such as a non-numeric
    ''' scrip code, lands in that catch.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim Confirmation As New frmSMConfirmation
        m_IsTradeToTrade = ""
        Dim iLocalOrderIDNormalOrder As Long
        Dim iLocalOrderIDSL As Long
        Dim iLocalOrderIDLimit As Long
        Dim arrAfterConfirmMessage() As String
        Dim bIsDuplicateOrder As Boolean
        Dim iSuperTag As Short = 0

        Dim sUniquOrderIDNrm As String = ""
        Dim sUniquOrderIDSL As String = ""
        Dim sUniquOrderIDLmt As String = ""

        Dim sExch As String = ""
        Dim sExchange As String = ""
        Dim sValidationMessage As String = ""

        Try


            ' Stops with a message when the entered client code is rejected by CheckTLClientCode;
            ' nothing is logged or disabled yet.
            If CheckTLClientCode(Trim(quavotraClientCode.Text)) = False Then
                MsgBox("ClientCode is Not Match")
                Exit Sub
            End If

            ' Sets the one-letter and full exchange codes; for any exchange other than NSE or BSE
            ' both stay empty strings.
            If m_Exch = enumExch.NSE Then

                sExch = "N"
                sExchange = "NSE"


            End If

            If m_Exch = enumExch.BSE Then

                sExch = "B"
                sExchange = "BSE"
            End If

            UserActionLog("frmSMConfirm", "btnSubmit_Click", g_OrderRequestCode & " " & quavotraSymbol.Text & " " & quavotraClientCode.Text)

            Dim send As New OrderSender
            ' A failed pre-check blocks submission only if it produced a message; a False result
            ' with an empty message falls through to the checks below.
            If Not send.IsValidCondition(quavotraClientCode.Text, m_Exch, "C", m_OldOrderNumber, quavotraClientCode, m_RequestType, sValidationMessage) Then
                If Not sValidationMessage = "" Then
                    MsgBox(sValidationMessage, MsgBoxStyle.Exclamation, "Required fields for Bracket Order")
                    Exit Sub
                End If
            End If

            ' Example: a trigger of 98.5 gives "SL"; a limit of 105 with a trigger of 0 gives
            ' "RL"; a zero limit and zero trigger resets the limit box to 0 and gives "At Market".
            If Not QuavotraPri_LimitPrice.Text = "" And Not quavotraPri_TrigPrice.Text = "" Then
                If TextToDouble(quavotraPri_TrigPrice.Text.Trim) > 0 Then

                    Ordertype = "SL"
                Else
                    If TextToDouble(QuavotraPri_LimitPrice.Text) > 0 And TextToDouble(quavotraPri_TrigPrice.Text.Trim) = 0 Then
                        Ordertype = "RL"
                    Else
                        QuavotraPri_LimitPrice.Text = 0
                        Ordertype = "At Market"
                    End If
                End If
            End If


            ' IsValidOrder appends its text to the same sValidationMessage and needs Ordertype
            ' already set, because the price check reads it.
            If IsValidOrder(m_RequestType, sValidationMessage) = True Then
                iSuperTag += 1

                ' The limit rule is given the entered quantity and the entered price, or the
                ' current rate when the price is 0. A failure closes the window without any
                ' message from this method.
                If Not IsValidLimitRule(TextToDouble(quavotraTotalQty.Text), IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))) Then
                    Me.Close()
                    Exit Sub
                End If


                ' IsValidOrder can return True after adding messages for a blank symbol, a zero
                ' code or an unknown scrip, so the text is checked again here.
                If Not sValidationMessage = "" Then
                    MsgBox(sValidationMessage, MsgBoxStyle.Exclamation, "Required fields for Bracket Order")
                    Exit Sub
                End If
                btnSubmit.Enabled = False
                iSuperTag += 1

                ' For category "A" the order-for combo is created if needed and the first letter
                ' of its text ("I" or "D") is read.
                If m_Category = "A" Then
                    If cmbOrderFor Is Nothing Then
                        CreateOrderForCombo()
                    End If
                    Dim p_sClientOrderFor As String
                    p_sClientOrderFor = cmbOrderFor.Text.Substring(0, 1)


                End If

                iSuperTag += 1


                ' Refreshes the manager mapping for the client before the duplicate and warning
                ' checks run.
                frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)

                iSuperTag += 1

                ' Lets pending window messages run before the duplicate check and the dialog
                ' setup.
                System.Windows.Forms.Application.DoEvents()


                Confirmation.BuySell = IIf(m_bBuySell = True, "B", "S")

                ' Staff roles copy the typed client code into the global g_ClientCode; for the
                ' Client role the existing global value is kept and used below.
                If GlobalParam.UserRole <> Module1.UserRole.Client Then
                    g_ClientCode = quavotraClientCode.Text.Trim
                End If
                iSuperTag += 1

                ' Compares scrip code, side, quantity, market flag (entered price is zero), price,
                ' client and request type against earlier orders, using the current
                ' MxLocalOrderID.
                bIsDuplicateOrder = CheckForDuplicateOrder(MxLocalOrderID, CLng(quavotraCode.Text), Confirmation.BuySell, CLng(TextToDouble(quavotraTotalQty.Text)), TextToDouble(quavotraPrice.Text) = 0, TextToDouble(quavotraPrice.Text), g_ClientCode, m_RequestType)

                If bIsDuplicateOrder = True Then
                    Confirmation.IsDuplicateOrder = True
                Else
                    Confirmation.IsDuplicateOrder = False
                End If
                iSuperTag += 1

                ' Exchange order warnings are shown only for place and modify, not for cancel.
                If m_RequestType = Module1.RequestType.Place Or m_RequestType = Module1.RequestType.Modify Then
                    DisplayOrderWarning(GetOrderWarning(g_ClientCode, sExch, "C", CLng(quavotraCode.Text)), quavotraSymbol.Text)
                End If

                ' The returned text is split on "~" into at-market, stop-loss and limit parts. The
                ' second-leg trigger, trail and limit boxes go through CDbl, so an empty box
                ' throws here and the order stops in the catch.
                arrAfterConfirmMessage = Split(SMOrderConfirmationMessage(sExch, "", _
                                             CStr(IIf(m_bBuySell = True, "BUY", "SELL")), _
                                             CLng(quavotraCode.Text), _
                                             quavotraSymbol.Text, _
                                             CLng(TextToDouble(quavotraTotalQty.Text)), _
                                             TextToDouble(quavotraPrice.Text), _
                                             TextToDouble(quavotraTrigPrice.Text), _
                                             TextToDouble(QuavotraLimitPrice.Text), _
                                             TextToDouble(quavotraPrice.Text) = 0, _
                                             m_OldTradedQty, _
                 IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text)), Ordertype, _
                                             CDbl(quavotraPri_TrigPrice.Text), _
                                             CDbl(quavotraTrail.Text), _
                                             CDbl(QuavotraPri_LimitPrice.Text)), "~")

                Confirmation.txtAtMarket.Text = arrAfterConfirmMessage(0)
                Confirmation.txtStopLoss.Text = arrAfterConfirmMessage(1)
                ' For cover orders ("C") the dialog is narrowed to 663 and only two parts are
                ' used. In every other case a third part must exist, or the index raises an
                ' exception.
                If OrderFor = "C" Then
                    Confirmation.Width = 663
                Else
                    Confirmation.txtLimit.Text = arrAfterConfirmMessage(2)
                End If
                System.Windows.Forms.Application.DoEvents()


                iSuperTag += 1
                ' Only OK continues; any other result falls through to Me.Close with no IDs
                ' reserved and nothing saved.
                If Confirmation.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' A detected duplicate asks a second time, with No as the default button, and
                    ' answering No closes the window.
                    If bIsDuplicateOrder = True Then
                        If MsgBox("Your current order is exactly similar to the previous order. Do you want to place the order?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Trade Station") = vbNo Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                    ' Reserves three consecutive IDs from the shared counter for the initial,
                    ' stop-loss and limit legs; for example, a counter at 41 yields 42, 43 and 44
                    ' and leaves the counter at 44.
                    MxLocalOrderID = MxLocalOrderID + 1
                    iLocalOrderIDNormalOrder = MxLocalOrderID
                    MxLocalOrderID = MxLocalOrderID + 1
                    iLocalOrderIDSL = MxLocalOrderID
                    MxLocalOrderID = MxLocalOrderID + 1
                    iLocalOrderIDLimit = MxLocalOrderID

                    ' Each unique ID is the trimmed request code, then day, hour, minute, second
                    ' and hundredths, then the local ID. GetDate is called once per leg, so the
                    ' time parts of the three IDs can differ.
                    sUniquOrderIDNrm = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderIDNormalOrder
                    sUniquOrderIDSL = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderIDSL
                    sUniquOrderIDLmt = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & iLocalOrderIDLimit
                    ' The window is hidden while the order is saved and sent, and it is closed at
                    ' the end of this branch.
                    Me.Hide()

                    ' A new order is saved with the market flag set when the second-leg limit is
                    ' zero, the SL flag set when the trigger is positive, and the price taken from
                    ' that limit or, failing that, the current rate.
                    If m_RequestType = Module1.RequestType.Place Then
                        SavePlaceOrder1(iLocalOrderIDNormalOrder, (IIf(TextToDouble(QuavotraPri_LimitPrice.Text.Trim) > 0, False, True)), (IIf(TextToDouble(quavotraPri_TrigPrice.Text.Trim) > 0, True, False)), CLng(quavotraCode.Text), "P", quavotraSymbol.Text, IIf(m_bBuySell = True, "BUY", "SELL"), CLng(TextToDouble(quavotraTotalQty.Text)), IIf(TextToDouble(QuavotraPri_LimitPrice.Text.Trim) > 0, TextToDouble(QuavotraPri_LimitPrice.Text.Trim), CurrentRate), TextToDouble(quavotraPri_TrigPrice.Text), "C", 0, sExchange, False, OrderFor, sUniquOrderIDNrm, Custom.OrderValidity.Day, GetDate, "", TextToDouble(quavotraPrice.Text), TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraTrigPrice.Text), CDbl(quavotraTrail.Text))
                    Else
                        ' Modify and cancel are saved as "M" or "C"; if saving fails, the window
                        ' closes and nothing is sent.
                        If Not ModifyOrCancelOrder(iLocalOrderIDNormalOrder, IIf(m_RequestType = Module1.RequestType.Modify, "M", "C"), OrderFor, sUniquOrderIDNrm, g_ClientCode, sExch, m_ExchType) Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                    ' All three local IDs and unique IDs go to the sender so that each leg can be
                    ' tracked separately.
                    SendOrder(iLocalOrderIDNormalOrder, iLocalOrderIDSL, bIsDuplicateOrder, sUniquOrderIDNrm, sUniquOrderIDSL, iLocalOrderIDLimit, sUniquOrderIDLmt)

                    If m_bIsALIASWindow Then
                        AddALIASCode(quavotraAliasCode.Text)
                    End If

                    ' For a superuser the client is added to the supervised list, and the mapping
                    ' is refreshed again after the order goes out.
                    If GlobalParam.UserRole = Module1.UserRole.SupperUser Then
                        If Not AddClientInSupper(quavotraClientCode.Text.Trim) = True Then
                            quavotraClientCode.Refresh()
                        End If
                        frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                Me.Close()
            Else
                ' Reached when IsValidOrder returns False; this reports Cancel to the caller and
                ' leaves the window open for correction.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString & " .... " & iSuperTag)
        End Try
        ' Also reached after a logged exception; the early Exit Sub paths above skip it.
        btnSubmit.Enabled = True

    End Sub

    ''' <summary>
    ''' Every move stores the window position through OrderWindowPosition.
    ''' </summary>
    Private Sub SuperMultipleMove(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Move
        Try
            OrderWindowPosition(Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The clear button logs the action and simply closes the window.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnClear.Click
        Try
            UserActionLog("frmOrderOdin", "btnClear_Click", g_OrderRequestCode & " " & quavotraSymbol.Text & " " & quavotraClientCode.Text)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A quantity containing a decimal point is rejected with a message, reset to 0 and given the
    ''' focus again; other non-numeric text passes this check.
    ''' </summary>
    Private Sub quavotraTotalQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles quavotraTotalQty.LostFocus
        Try
            UserActionLog("frmOrderOdin", "quavotraTotalQty_LostFocus", quavotraTotalQty.Text)
            If quavotraTotalQty.Text.Trim.IndexOf(".") >= 0 Then
                MsgBox("Invalid quantity " & quavotraTotalQty.Text)
                quavotraTotalQty.Text = 0
                quavotraTotalQty.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In the fully executed case, a modify by a superuser or dealer is treated as a cancel for
    ''' locking the quantity and price boxes, while the button caption still comes from the real
    ''' request type.
    ''' </summary>
    Private Sub ControlStatus()
        Try

            Dim p_iRequestType As Short
            Dim p_sOption() As String = {"Place", _
                                    "Modify", _
                                    "Cancel"}
            p_iRequestType = m_RequestType
            If m_bIsFullyExecuted And _
            p_iRequestType = Module1.RequestType.Modify And _
            (GlobalParam.UserRole = Module1.UserRole.SupperUser _
            Or GlobalParam.UserRole = Module1.UserRole.Dealer) Then
                p_iRequestType = Module1.RequestType.Cancel
            End If
            ' The request type indexes the three labels directly, so a value outside 0 to 2
            ' throws, and the exception is logged.
            btnSubmit.Text = p_sOption(m_RequestType)
            Dim p_bIsPlace As Boolean = m_RequestType = Module1.RequestType.Place

            ' The scrip code box is never editable here; only the symbol lookup fills it.
            quavotraCode.Enabled = False
            quavotraSeries.Enabled = True
            quavotraTotalQty.Enabled = Not p_iRequestType = Module1.RequestType.Cancel
            quavotraPrice.Enabled = Not p_iRequestType = Module1.RequestType.Cancel
            ' The client code can be changed only when placing a new order.
            quavotraClientCode.Enabled = p_bIsPlace
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Collects messages instead of stopping early: blank symbol, zero code and unknown scrip only
    ''' add text. The return value depends on the price and quantity checks, and any exception gives
    ''' False.
    ''' </summary>
    Private Function IsValidOrder(ByVal iRequestType As Integer, ByRef ValidationMsg As String) As Boolean
        Dim p_sQuery As String = ""
        Dim p_iLotSize As Integer = 1
        Dim p_iTickSize As Integer
        Dim p_receivedRow() As DataRow

        If Trim(quavotraSymbol.Text) = "" Then
            ValidationMsg = ValidationMsg & "Scrip cannot be blank."
        End If

        If TextToDouble(quavotraCode.Text.Trim) = 0 Then
            ValidationMsg = ValidationMsg & "Scrip code can not be blank."
        End If

        Try

            Dim p_sExch As String = "Z"


            If m_Exch = enumExch.NSE Then
                p_sExch = "N"
            End If
            If m_Exch = enumExch.BSE Then
                p_sExch = "B"
            End If
            ' The filter matches on name, exchange code ("Z" when neither NSE nor BSE) and scrip
            ' code together, so a code that does not belong to the symbol finds nothing.
            p_sQuery = "Name='" & Trim(quavotraSymbol.Text) & "' AND Exch='" & p_sExch & "'"
            p_sQuery = p_sQuery & " AND ScripCode ='" & quavotraCode.Text & "'"
            p_receivedRow = GetDataRow(g_DSScripMaster, p_sQuery)

            ' On a match the segment is set to Cash and the trade-for-trade flag and market lot
            ' are read from the first row.
            If p_receivedRow.GetUpperBound(0) >= 0 Then
                m_ExchType = enumExchType.Cash
                m_IsTradeToTrade = p_receivedRow(0).Item("TradeforTrade").ToString.ToUpper
                p_iLotSize = CInt(p_receivedRow(0).Item("mktLot"))
                ' If the TickSize column is missing or cannot be converted, the tick size falls
                ' back to 5 for NSE rows and 1 for all others.
                Try
                    p_iTickSize = p_receivedRow(0).Item("TickSize")
                Catch ex As Exception
                    If p_receivedRow(0).Item("Exch") = "N" Then
                        p_iTickSize = 5
                    Else
                        p_iTickSize = 1
                    End If
                End Try

            Else
                ' With no match the lot size stays 1 and the tick size stays 0, and both values
                ' still go to the checks below.
                ValidationMsg = ValidationMsg & "This is not a valid Symbol Name."
            End If

            ' The price check runs first, and a failure there skips the quantity check.
            If Not ValidEquityPrice(p_iTickSize, ValidationMsg) Then Return False

            If Not ValidationOnQty(iRequestType, p_iLotSize, ValidationMsg) Then Return False

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hands the price and trigger boxes themselves, plus the second-leg boxes and Ordertype, to
    ''' OrderSender.ValidatPriceForSM. The exchange code comes from the BSE radio button rather than
    ''' from m_Exch.
    ''' </summary>
    Private Function ValidEquityPrice(ByVal p_iTickSize As Integer, _
   ByRef ValidationMsg As String) As Boolean
        Try

            Dim p_bIsLmt As Boolean, p_bIsMkt As Boolean
            ' 0 stands for buy and 1 for sell; p_bIsLmt is True only when the main price is
            ' positive, and the market flag is always passed as True.
            Dim p_iBuySellFlag As Short = IIf(m_bBuySell = True, 0, 1)
            p_bIsLmt = IIf(TextToDouble(quavotraPrice.Text.Trim) > 0, True, False)
            p_bIsMkt = True

            Dim orderInfo As New OrderSender
            If Not orderInfo.ValidatPriceForSM(quavotraPrice, _
                                               quavotraTrigPrice, _
                                               p_bIsLmt, _
                                               p_bIsMkt, _
                                               p_iBuySellFlag, _
                                               False, _
                                        IIf(rdbBSE.Checked = True, "B", "N"), _
                                        quavotraCode.Text, p_iTickSize, ValidationMsg, "C", _
                                               quavotraPri_TrigPrice, quavotraTrail, Ordertype, _
                                               QuavotraPri_LimitPrice, QuavotraLimitPrice, OrderFor) Then


                Return False
            End If

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the result of OrderSender.ValidationOnQty: -1 is valid, 0 moves focus to the client
    ''' code, 1 moves focus to the quantity, and any other value is invalid without a focus change.
    ''' </summary>
    Private Function ValidationOnQty(ByVal iRequestType As Integer, _
    ByVal LotSize As Integer, _
    ByRef ValidationMsg As String) As Boolean
        Try
            Dim p_iValid As Integer
            Dim p_sExch As String

            Dim orderInfo As New OrderSender
            If m_Exch = enumExch.NSE Then
                p_sExch = "N"
            End If
            If m_Exch = enumExch.BSE Then
                p_sExch = "B"
            End If

            ' Validity is fixed to "DAY" and the disclosed quantity comes from converting an empty
            ' string. The old order's number, traded quantity and exchange time let the sender
            ' check modifications against the existing order.
            p_iValid = orderInfo.ValidationOnQty(iRequestType, LotSize, "DAY", TextToDouble(quavotraTotalQty.Text), _
    TextToDouble(""), _
    m_OldOrderNumber, m_OldTradedQty, m_ExchOrderTime, _
    m_PreviousTradeQty, p_sExch, "C", ValidationMsg, _
    "")

            If p_iValid = -1 Then
                Return True
            ElseIf p_iValid = 0 Then
                quavotraClientCode.Focus()
                Return False
            ElseIf p_iValid = 1 Then
                quavotraTotalQty.Focus()
                Return False
            Else

                Return False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves a modify ("M") or cancel ("C") using a total of previously traded quantity plus the
    ''' entered quantity; for example, 40 traded and 60 entered saves 100. The confirmed quantity is
    ''' never assigned, so it is saved as 0.
    ''' </summary>
    Public Function ModifyOrCancelOrder(ByVal LocalOrderID As Integer, _
                                       ByVal ReqType As String, _
                                       ByVal sOrderFor As String, _
          ByVal UniqueOrderID As String, _
          ByVal p_sClientCode As String, ByVal Exch As String, ByVal ExchType As String) As Boolean
        Dim p_bIsLmt As String
        Dim p_bIsMkt As String

        ' p_bIsLmt is "Y" when the second-leg limit is zero, and p_bIsMkt is "Y" when the
        ' second-leg trigger is positive.
        p_bIsLmt = IIf(TextToDouble(QuavotraPri_LimitPrice.Text.Trim) = 0, "Y", "N")
        ' This CDbl runs outside the Try, so an empty trigger box throws to the caller, where
        ' btnSubmit_Click's catch logs it.
        p_bIsMkt = IIf(CDbl(quavotraPri_TrigPrice.Text.Trim) > 0, "Y", "N")
        Dim p_lTotConfirmedQty As Long
        Dim p_lTotQty As Long

        Try

            p_lTotQty = TextToDouble(quavotraTotalQty.Text)
            p_lTotQty = m_PreviousTradeQty + p_lTotQty

            SaveModifyOrCancelOrder(LocalOrderID, ReqType, p_lTotQty, _
            p_lTotConfirmedQty, TextToDouble(QuavotraPri_LimitPrice.Text), p_bIsLmt, p_bIsMkt, _
            TextToDouble(quavotraPri_TrigPrice.Text), OrdStatusSent25p, _
            m_OldOrderNumber, m_OldBrokerOrderID, sOrderFor, UniqueOrderID, Custom.OrderValidity.Day, GetDate, p_sClientCode, "", TextToDouble(quavotraPrice.Text), TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(quavotraTrail.Text))
            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the request from the form's current state and sends it through
    ''' OrderSender.CreateAndSendSMOrderAdvanced; the caller does not use the returned value.
    ''' </summary>
    Public Function SendOrder(ByVal LocalOrderIDNormal As Long, _
                              ByVal LocalOrderIDSL As Long, _
                              ByVal bIsDuplicateOrder As Boolean, _
                              ByVal sUniqueOrderIDNormal As String, _
                              ByVal sUniqueOrderIDSL As String, _
                              ByVal LocalOrderIDLimit As Long, _
                              ByVal sUniqueOrderIDLimit As String) As Boolean
        Dim p_sTranType As String
        p_sTranType = IIf(m_bBuySell = True, "BUY", "SELL")

        Dim p_bIsMarket As Boolean
        ' The market flag comes from the second-leg limit being zero, while the limit price uses
        ' the main price or the current rate.
        p_bIsMarket = IIf(TextToDouble(QuavotraPri_LimitPrice.Text) = 0, True, False)

        Dim p_dLimitPrice As Double
        p_dLimitPrice = IIf(TextToDouble(quavotraPrice.Text) = 0, m_CurrentRate, TextToDouble(quavotraPrice.Text))
        Dim p_bIsDisclosedQty As Boolean = False

        Try

            Dim p_iTotalQty As Long, p_sClientCodeForNse As String
            p_sClientCodeForNse = ""
            ' Staff roles send the typed client code; the Client role sends the global
            ' g_ClientCode.
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                p_sClientCodeForNse = quavotraClientCode.Text
            Else
                p_sClientCodeForNse = g_ClientCode
            End If
            Dim bIsSLTriggered As Boolean = False

            p_iTotalQty = TextToDouble(quavotraTotalQty.Text)
            ' Every request type above Place adds the previously traded quantity, the same total
            ' that ModifyOrCancelOrder saved.
            If m_RequestType > Module1.RequestType.Place Then
                p_iTotalQty = m_PreviousTradeQty + p_iTotalQty
            End If

            If Not m_PreForExch Then
                Dim orderInfo As New OrderSender

                ' Adds a client code to the shared list only once, then calls CheckClientlist.
                If GlobalParam.UserRole <> Module1.UserRole.Client Then
                    If client.Contains(p_sClientCodeForNse) = False Then
                        client.Add(p_sClientCodeForNse)
                    End If
                    CheckClientlist()
                End If

                ' The exchange code here comes from the NSE radio button ("N", else "B"), with
                ' segment "C" and a disclosed quantity of 0. The SL flag is set when the
                ' second-leg trigger is positive, and the IDs of all three legs travel together.
                orderInfo.CreateAndSendSMOrderAdvanced(p_sClientCodeForNse, m_RequestType, _
                         p_sTranType, _
                         quavotraSymbol.Text, _
                         p_iTotalQty, _
                         m_OldOrderNumber, _
                         m_OldOrderVolume, _
                         m_OldTradedQty, _
                         m_ExchOrderTime, _
                         IIf(rdbNSE.Checked = True, "N", "B"), "C", _
                         quavotraSeries.Text, _
                         0, _
                         p_bIsMarket, _
                         p_dLimitPrice, _
                         TextToDouble(quavotraTrigPrice.Text), _
                        False, _
                        IIf(TextToDouble(quavotraPri_TrigPrice.Text.Trim) > 0, True, False), _
                        CInt(quavotraCode.Text), _
                        m_AfterHours, _
                        LocalOrderIDNormal, _
                         LocalOrderIDSL, _
                         False, _
                         bIsDuplicateOrder, _
                         p_bIsDisclosedQty, _
                         m_lTerminalID, _
                         OrderFor, _
                         bIsSLTriggered, quavotraAliasCode.Text.Trim, m_bSLTriggered, sUniqueOrderIDNormal, sUniqueOrderIDSL, sUniqueOrderIDLimit, LocalOrderIDLimit, TextToDouble(QuavotraLimitPrice.Text), TextToDouble(quavotraPrice.Text), TextToDouble(quavotraTrigPrice.Text), TextToDouble(QuavotraPri_LimitPrice.Text), Ordertype, TextToDouble(quavotraPri_TrigPrice.Text), TextToDouble(quavotraTrail.Text))

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' "S" titles a bracket order with opposite-side stop-loss and profit boxes, and "C" titles a
    ''' cover order with only the stop-loss box. Any other OrderFor value leaves every caption
    ''' unchanged.
    ''' </summary>
    Public Sub HeaderText()

        If OrderFor = "S" Then

            If m_bBuySell = True Then

                Me.Text = IIf(m_RequestType = Module1.RequestType.Place, "Place Bracket Order Buy", _
                    IIf(m_RequestType = Module1.RequestType.Modify, "Modify Bracket Order Buy", _
                    "Cancel Bracket Order Buy"))
                gbAtMarket.Text = "Initial Buy Order"
                gbSLOrder.Text = "Sell Stop Loss Order"
                gbLimitOrder.Text = "Sell Profit Order"
            Else
                Me.Text = IIf(m_RequestType = Module1.RequestType.Place, "Place Bracket Order Sell", _
                    IIf(m_RequestType = Module1.RequestType.Modify, "Modify Bracket Order Sell", _
                     "Cancel Bracket Order Sell"))
                gbAtMarket.Text = "Initial Sell Order"
                gbSLOrder.Text = "Buy Stop Loss Order"
                gbLimitOrder.Text = "Buy Profit Order"
            End If

        ElseIf OrderFor = "C" Then

            If m_bBuySell = True Then
                Me.Text = IIf(m_RequestType = Module1.RequestType.Place, "Place Cover Buy Order", _
                        IIf(m_RequestType = Module1.RequestType.Modify, "Modify Cover Buy Order", _
                        "Cancel Cover Buy Order"))

                gbAtMarket.Text = "Initial Buy Order"
                gbSLOrder.Text = "Sell Stop Loss Order"


            Else
                Me.Text = IIf(m_RequestType = Module1.RequestType.Place, "Place Cover Sell Order", _
                  IIf(m_RequestType = Module1.RequestType.Modify, "Modify Cover Sell Order", _
                  "Cancel Cover Sell Order"))
                gbAtMarket.Text = "Initial Sell Order"
                gbSLOrder.Text = "Buy Stop Loss Order"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Key presses in the quantity box are handled by ChangeQUAVOTRAValueForQty.
    ''' </summary>
    Private Sub quavotraTotalQty_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTotalQty.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForQty(KeyCode, quavotraTotalQty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Key presses adjust the price through ChangeQUAVOTRAValueForPrice, using segment "C", the
    ''' current exchange, the scrip code and frmSuperMultiple.Tick_Size.
    ''' </summary>
    Private Sub quavotraPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraPrice, _
                                    "C", m_Exch, _
                                     quavotraCode.Text, frmSuperMultiple.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The trigger box uses the same price-step handling as the main price box.
    ''' </summary>
    Private Sub quavotraTrigPrice_OnKeyDownCheck(ByVal KeyCode As Integer) Handles quavotraTrigPrice.OnKeyDownCheck
        Try
            ChangeQUAVOTRAValueForPrice(KeyCode, quavotraTrigPrice, _
                                    "C", m_Exch, _
                                     quavotraCode.Text, frmSuperMultiple.Tick_Size)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on uncheck as well as check, and this handler does not test Checked, so
    ''' it runs whenever either state changes.
    ''' </summary>
    Private Sub rdbBSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbBSE.CheckedChanged
        Try
            ' This condition is true when the symbol is empty: the depth panel is hidden and the
            ' no-scrip label is shown.
            If Not quavotraSymbol.Text <> "" Then
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
            End If
            m_Exch = enumExch.BSE
            m_ExchType = enumExchType.Cash
            ' Keeps the current collapsed or expanded state by choosing 387 or 720 from HideMD.
            Me.Height = 265

            If HideMD Then
                Me.Width = 387
            Else
                Me.Width = 720
            End If
            Me.quavotraTotalQty.Focus()

            Me.AcceptButton = btnSubmit
            CancelButton = btnClear
            ' The GUEST request code cannot use the clear button.
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                btnClear.Enabled = False
            End If
            ' Empties the symbol suggestions and switches to Suggest mode, unlike the
            ' SuggestAppend mode set in Load.
            quavotraSymbol.AutoCompleteCustomSource.Clear()
            quavotraSymbol.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbol.AutoCompleteMode = AutoCompleteMode.Suggest
            quavotraSymbol.Focus()

            ' Resets the entry boxes and the rate labels to placeholder text because any earlier
            ' scrip belongs to the other exchange.
            quavotraTotalQty.Text = 0
            quavotraPrice.Text = 0
            quavotraTrigPrice.Text = 0
            lblLastRate.Text = "000.00"
            lblPercentage.Text = "+0.00 (0.00%)"
            lblLTR.Text = "Last Rate: 00@Rs. 000.00 "
            lblFullName.Text = ""


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the BSE handler for NSE; it also runs on uncheck, with the same resets.
    ''' </summary>
    Private Sub rdbNSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbNSE.CheckedChanged
        Try

            If Not quavotraSymbol.Text <> "" Then
                PanelMarketDepth.Visible = False
                lblNoScrip.Visible = True
            End If
            m_Exch = enumExch.NSE
            m_ExchType = enumExchType.Cash
            Me.Height = 265

            If HideMD Then
                Me.Width = 387
            Else
                Me.Width = 720
            End If
            Me.quavotraTotalQty.Focus()
            Me.AcceptButton = btnSubmit
            CancelButton = btnClear
            If g_OrderRequestCode.ToUpper = "GUEST" Then
                btnClear.Enabled = False
            End If
            quavotraSymbol.AutoCompleteCustomSource.Clear()
            quavotraSymbol.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraSymbol.AutoCompleteMode = AutoCompleteMode.Suggest
            quavotraSymbol.Focus()

            quavotraTotalQty.Text = 0
            quavotraPrice.Text = 0
            quavotraTrigPrice.Text = 0
            lblLastRate.Text = "000.00"
            lblPercentage.Text = "+0.00 (0.00%)"
            lblLTR.Text = "Last Rate: 00@Rs. 000.00 "
            lblFullName.Text = ""


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed name on the selected exchange and uses the first matching row; when there
    ''' is no match, nothing changes.
    ''' </summary>
    Private Sub quavotraSymbol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSymbol.LostFocus
        Try
            Dim p_sExec As String = ""
            Dim p_receivedRow() As DataRow = New DataRow() {}

            If Len(quavotraSymbol.Text) <= 0 Then Exit Sub
            p_sExec = "Name ='" & quavotraSymbol.Text & "' and Exch = '" & IIf(rdbNSE.Checked = True, "N", "B") & "' "
            p_receivedRow = GetDataRow(g_DSScripMaster, p_sExec)

            If p_receivedRow.Length <= 0 Then Exit Sub

            ' The filter already used the selected exchange, so this sets Checked to its current
            ' value, which raises no CheckedChanged.
            If p_receivedRow(0)("Exch").ToString.Trim = "N" Then
                rdbNSE.Checked = True
                m_Exch = enumExch.NSE
            ElseIf p_receivedRow(0)("Exch").ToString.Trim = "B" Then
                rdbBSE.Checked = True
                m_Exch = enumExch.BSE
            End If

            ' If the stored name differs from the typed text, this raises TextChanged, which
            ' zeroes the quantity and prices.
            quavotraSymbol.Text = p_receivedRow(0)("Name").ToString.Trim
            quavotraCode.Text = p_receivedRow(0)("ScripCode").ToString.Trim
            quavotraSeries.Items.Clear()

            ' The series list is rebuilt with the single series from the row and selected.
            quavotraSeries.Items.Add(p_receivedRow(0)("Series").ToString.Trim)
            quavotraSeries.SelectedIndex = 0
            If Not quavotraSymbol.Text = "" Then
                PanelMarketDepth.Visible = True
                lblNoScrip.Visible = False
            End If
            ' Depth is requested only when frmSuperMultiple's panel is visible. In that case the
            ' depth control and the MD properties receive exchange, segment, name and code before
            ' BestBid_OI_Req is called.
            If frmSuperMultiple.PanelMarketDepth.Visible = False Then
            Else
                PanelMarketDepth.Visible = True
                lblNoScrip.Visible = False
                MarketDepthControl1.Exchange = p_receivedRow(0)("Exch").ToString.Trim
                MarketDepthControl1.ExchType = p_receivedRow(0)("ExchType").ToString.Trim
                MarketDepthControl1.Symbol = p_receivedRow(0)("Name").ToString.Trim
                MarketDepthControl1.TokenNo = p_receivedRow(0)("ScripCode").ToString.Trim

                ExchangeMD = p_receivedRow(0)("Exch").ToString.Trim
                ExchTypeMD = p_receivedRow(0)("ExchType").ToString.Trim
                SymbolMd = p_receivedRow(0)("Name").ToString.Trim
                TokenNoMd = p_receivedRow(0)("ScripCode").ToString.Trim

                MarketDepthControl1.BestBid_OI_Req()
                lblFullName.Text = p_receivedRow(0)("FullName").ToString
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every change to the symbol text, including the one made by the lookup, zeroes the quantity,
    ''' price and trigger.
    ''' </summary>
    Private Sub quavotraSymbol_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraSymbol.TextChanged
        Try
            quavotraTotalQty.Text = 0
            quavotraPrice.Text = Format(0, "#0.00")
            quavotraTrigPrice.Text = Format(0, "#0.00")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbBuySell_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbBuySell.DrawItem
        Try
            Dim p_clrMyColor1 As Color = Color.White
            Dim p_clrMyColor2 As Color = Color.Red
            Dim p_MyFont As New Font("Arial", 14.25)

            ' Selected items get a WhiteSmoke background; all others stay white.
            If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) And (cmbBuySell.SelectedIndex = 0) Then
                p_clrMyColor1 = Color.WhiteSmoke
                p_clrMyColor2 = Color.Green
            ElseIf ((e.State And DrawItemState.Selected) = DrawItemState.Selected) And (cmbBuySell.SelectedIndex = 1) Then
                p_clrMyColor1 = Color.WhiteSmoke
                p_clrMyColor2 = Color.Red
            End If

            ' The text colour is then set from position alone, overriding the choice above: even
            ' indices such as Buy at 0 are green and odd indices are red. An index of -1 makes
            ' Items throw, and the exception is logged.
            If (e.Index + 1) Mod 2 = 1 Then
                p_clrMyColor2 = Color.Green
            Else
                p_clrMyColor2 = Color.Red
            End If

            ' Each brush and the font are disposed right after drawing, so a new set is created on
            ' every paint.
            Dim p_Brush As Brush = New SolidBrush(p_clrMyColor1)
            e.Graphics.FillRectangle(p_Brush, e.Bounds)
            p_Brush.Dispose()
            p_Brush = New SolidBrush(p_clrMyColor2)
            e.Graphics.DrawString(Me.cmbBuySell.Items(e.Index), p_MyFont, p_Brush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            p_Brush.Dispose()
            p_MyFont.Dispose()
            e.DrawFocusRectangle()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 means buy in green and index 1 means sell in red; the side is also pushed to
    ''' frmSuperMultiple when that instance exists.
    ''' </summary>
    Private Sub cmbBuySell_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBuySell.SelectedIndexChanged
        Try

            If cmbBuySell.SelectedIndex = 0 Then
                m_bBuySell = True
                cmbBuySell.ForeColor = System.Drawing.Color.Green
                If Not frmSuperMultiple Is Nothing Then
                    frmSuperMultiple.BuySell = True
                End If
            ElseIf cmbBuySell.SelectedIndex = 1 Then
                cmbBuySell.ForeColor = System.Drawing.Color.Red
                m_bBuySell = False
                If Not frmSuperMultiple Is Nothing Then
                    frmSuperMultiple.BuySell = False
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Can be called from a feed thread. Invoke runs the update on the UI thread and blocks the
    ''' caller until it completes; if the form handle is gone, the exception is logged.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, _
                                       ByVal Exch As Char, _
                                       ByVal ExchType As Char, _
                                       ByVal LastRate As Double, _
                                       ByVal LastQty As Long, _
                                       ByVal Close As Double, _
                                       ByVal Time As Date)
        Try

            Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels_NonInvoke)
            Me.Invoke(d, New Object() {iScripCode, Exch, ExchType, LastRate, LastQty, Close, Time})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A non-positive close is replaced by the cached close from alBCastdata1, keyed by code,
    ''' exchange and segment; for example, 500325 with "B" and "C" gives the key "500325BC". Without
    ''' a cache entry the labels are left untouched.
    ''' </summary>
    Public Sub PopulateOtherLabels_NonInvoke(ByVal iScripCode As UInteger, _
                               ByVal Exch As Char, _
                               ByVal ExchType As Char, _
                               ByVal LastRate As Double, _
                               ByVal LastQty As Long, _
                               ByVal Close As Double, _
                               ByVal Time As Date)

        Try
            Dim Difference As Double
            Dim Percent As Double
            Dim p_sSign As String = ""
            Dim sFormat As String = "#,#0.00"
            If Close <= 0 Then
                If alBCastdata1.ContainsKey(iScripCode & Exch & ExchType) = False Then
                    Exit Sub
                End If
                Dim m_UCData As BcastData = alBCastdata1.Item(iScripCode & Exch & ExchType)
                Close = m_UCData.Close
            End If

            Difference = LastRate - Close

            ' A zero close gives 0 percent instead of dividing by zero. For example, a last rate
            ' of 110 against a close of 100 shows "+10.00 (10.00% )".
            If Close = 0 Then
                Percent = 0
            Else
                Percent = Difference / Close * 100
            End If

            ' Only a positive change gets a "+" and green; zero and negative changes are red.
            If Difference > 0 Then
                p_sSign = "+"
                lblPercentage.ForeColor = Color.Green
            Else
                lblPercentage.ForeColor = Color.Red
            End If

            ' Exchange type "U" on NSE or BSE is shown to four decimals instead of two.
            If (Exch = "N" Or Exch = "B") And ExchType = "U" Then
                sFormat = "#,#0.0000"
            End If

            lblLTR.Text = "Last Trade " & LastQty & "@ Rs" & Format(LastRate, sFormat) & " at " & Format(Time, "HH:mm:ss")
            lblPercentage.Text = p_sSign & Format(Difference, sFormat) & " (" & Format(Percent, "#0.00") & "% )"
            lblLastRate.Text = Format(LastRate, sFormat)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Toggles only between the exact widths 387 and 720, updating the icon and the shared HideMD
    ''' flag used by the exchange handlers; any other width leaves everything as it is.
    ''' </summary>
    Private Sub pbHideMD_Click(sender As Object, e As EventArgs) Handles pbHideMD.Click
        Try
            Dim tip As ToolTip = New ToolTip
            If (Me.Width = 387) Then
                Me.pbHideMD.BackgroundImage = Me.IL_Hide_Unhide.Images.Item(0)
                Me.Width = 720
                HideMD = False
            ElseIf (Me.Width = 720) Then
                Me.pbHideMD.BackgroundImage = Me.IL_Hide_Unhide.Images.Item(1)
                Me.Width = 387
                HideMD = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reuses one tooltip and chooses its text from the current width, so the hint matches what a
    ''' click will do.
    ''' </summary>
    Private Sub pbHideMD_MouseHover(sender As Object, e As EventArgs) Handles pbHideMD.MouseHover
        Try

            If m_tipHideMD Is Nothing Then m_tipHideMD = New ToolTip
            Dim tip As ToolTip = m_tipHideMD
            If (Me.Width = 387) Then
                tip.SetToolTip(Me.pbHideMD, "Show Market Depth")
            ElseIf (Me.Width = 720) Then
                tip.SetToolTip(Me.pbHideMD, "Hide Market Depth")
            End If

            Me.Cursor = Cursors.Hand

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the tooltip created on hover once the window has closed.
    ''' </summary>
    Private Sub SuperMultiple_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not m_tipHideMD Is Nothing Then
            m_tipHideMD.Dispose()
            m_tipHideMD = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Restores the cursor that the hover handler changed to a hand.
    ''' </summary>
    Private Sub pbHideMD_MouseLeave(sender As Object, e As EventArgs) Handles pbHideMD.MouseLeave
        Try
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the current exchange and segment to one-letter codes, asks frmMDI for the scrip list as
    ''' HTML and opens it as a page. An exchange or segment without a mapping leaves its code
    ''' unassigned.
    ''' </summary>
    Private Sub lblsmolink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblsmolink.LinkClicked
        Dim exch, exchtype As String
        Try

            If m_Exch = enumExch.NSE Then
                exch = "N"
            ElseIf m_Exch = enumExch.BSE Then
                exch = "B"
            ElseIf (m_Exch = enumExch.MCX) Then
                exch = "M"
            End If


            If m_ExchType = enumExchType.Currency Then
                exchtype = "U"
            ElseIf m_ExchType = enumExchType.Fno Then
                exchtype = "D"
            ElseIf m_ExchType = enumExchType.Cash Then
                exchtype = "C"
            End If

            ' The inner catch logs failures from building or opening the page on their own, so the
            ' outer catch only sees errors from the mapping above.
            Try
                Dim Symbols As String = ""

                Symbols = frmMDI.GetScripsHtml(exch, exchtype)
                frmMDI.CreateHTMLPage("<html><head><head/><br/><body>" & Symbols & "</body></html>")
            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class

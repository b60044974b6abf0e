' Builds one of five dialog layouts in code at load time, chosen by the form type a caller sets
' through NewFormType (and, for password requests, ResetReqType) before the form is shown: manager
' password requests, client forgotten password, change password, security information and a paired
' cash-plus-derivative order window. The same fields and boxes are reused with different meanings
' per layout. Security lookups run from box LostFocus handlers against g_DSScripMaster and end in
' SendReqForScripDetail, and replies come back through SetScripDetailInfoEquit or
' SetScripDetailInfoCommodity. The order window is filled by SetValueInHaggingWin, then Place
' validates and sends the cash leg before the derivative leg.
Imports Functions.MyFunc

Public Class CommanForm
    ''' <summary>
    ''' Chosen layout. CommanForm_Load reads it once to build the controls, and the Escape, Ok,
    ''' Cancel, Close and combo-change handlers branch on it afterwards. It can only be set from
    ''' outside, so a caller must assign NewFormType before the form loads.
    ''' </summary>
    Private m_NewFormType As OpenFormType
    ''' <summary>
    ''' Side of the derivative leg in the order window. The cash leg takes the opposite side,
    ''' because cmbExch shows the cash side: index 0 (BUY) maps here to SELL and index 1 (SELL) to
    ''' BUY, both in cmbExch_SelectedIndexChanged and in the BuySell setter.
    ''' </summary>
    Private m_BuyOrSell As OrderBuySell
    ''' <summary>
    ''' Symbol passed in by the caller for the security window. SendRequest acts only while it is
    ''' non-blank. quavotraPANNo_LostFocus and UpdateSecurityWindow blank it, so after a typed
    ''' lookup or an exchange change SendRequest no longer re-sends it.
    ''' </summary>
    Private m_sScripName As String = ""
    Private m_sExpiry As String = ""
    ''' <summary>
    ''' Series of the security shown in the info window. In the order window it is the series of the
    ''' cash leg found by SetValueInHaggingWin, and SendOrderForCash passes it with the cash order.
    ''' </summary>
    Private m_sCashSeries As String
    Private m_sFOSeries As String
    ''' <summary>
    ''' One-letter exchange code compared in CommanForm_Load (B, N or M) and sent with the token and
    ''' m_sExchType by SendReqForScripDetail. The lookup handlers overwrite both from the matched
    ''' row's Exch and ExchType columns.
    ''' </summary>
    Private m_sExch As String
    Private m_sExchType As String
    ''' <summary>
    ''' Scrip code sent for detail requests in the info window, and the derivative leg's code in the
    ''' order window. IsValidOrder adds it to the filter, so the symbol must match that exact row.
    ''' </summary>
    Private m_lToken As Long
    ''' <summary>
    ''' Scrip code of the cash leg, set only when SetValueInHaggingWin finds a cash row. While it is
    ''' 0, IsValidOrder checks the cash symbol by name and exchange alone.
    ''' </summary>
    Private m_lCashToken As Long
    ''' <summary>
    ''' Tick sizes passed to OrderSender.ValidationOnPrice for the cash and derivative legs. Each is
    ''' read from the row's TickSize column; when that read throws, the code falls back to 5 for
    ''' exchange N and 1 for any other exchange.
    ''' </summary>
    Private m_CashTickSize As Short
    Private m_DeriTickSize As Short
    ''' <summary>
    ''' Last symbol looked up from quavotraPANNo, so LostFocus repeats the lookup only when the text
    ''' has changed. Failed lookups and exchange changes reset it to blank, so typing the same name
    ''' again retries.
    ''' </summary>
    Private m_PreviousScripName As String
    ''' <summary>
    ''' Series last filled by a successful symbol lookup. quavotraGr_LostFocus skips its lookup
    ''' while the series box still holds this value.
    ''' </summary>
    Private m_PreviousSeries As String
    Private m_sClientCode As String
    ''' <summary>
    ''' TradeForTrade column of the cash row. A value of Y makes PlaceOrderForHagginWin show a
    ''' delivery notice before the confirmation prompt.
    ''' </summary>
    Private m_TradeForTrade As String
    ''' <summary>
    ''' Expiry passed to CreateAndSendFOOrder. SetValueInHaggingWin only shows the expiry as text,
    ''' so this value comes solely from the FOExpiryDT property.
    ''' </summary>
    Private m_lFoExpiryDT As Long
    Private m_dFoPrice As Double
    ''' <summary>
    ''' Cash limit price captured in SetValueInHaggingWin from the broadcast quote. SendOrderForCash
    ''' uses it instead of the box when the Market option is chosen.
    ''' </summary>
    Private m_dCashPrice As Double
    Private m_IsChangeRequired As Boolean = False
    Private lblClientID As New Label
    Private lblPANNo As New Label
    Private lblDOB As New Label
    Private lblMobileNo As New Label
    ''' <summary>
    ''' Twenty shared label slots. The order window fills indices 0 to 13, the equity info window 0
    ''' to 7 and the commodity info window 0 to 8. Each layout builder replaces the labels in its
    ''' range with new ones.
    ''' </summary>
    Private lblLabels(19) As Label
    Private lblLabel5 As New Label
    Private lbl52WeekHighOn As Label
    Private lbl52WeekHighRate As Label
    Private lbl52WeekLowOn As Label
    Private lbl52WeekLowRate As Label
    ''' <summary>
    ''' Exchange picker in the info window, holding four exchange names, and BUY/SELL picker in the
    ''' order window. The info window keeps this control across rebuilds by its Name, so it must
    ''' stay named cmbExch.
    ''' </summary>
    Public WithEvents cmbExch As New ComboBox
    ''' <summary>
    ''' Expiry list for the commodity info window. It exists only after SecurInfoWinCommodity
    ''' creates it, and the equity paths never touch it.
    ''' </summary>
    Private WithEvents cmbExpiry As ComboBox
    ''' <summary>
    ''' grbGroup1 holds the cash leg and grbGroup2 the derivative leg of the order window. The
    ''' colour of each follows the side it trades.
    ''' </summary>
    Dim grbGroup1 As New GroupBox
    Dim grbGroup2 As New GroupBox
    Dim grbGroup As New GroupBox
    ''' <summary>
    ''' First input box of the shared layouts. It holds the client code in the client
    ''' forgotten-password window, the old password in the change-password window and the client
    ''' code in the order window.
    ''' </summary>
    Dim quavotraClientID As New QUAVOTRA
    ''' <summary>
    ''' The password-screen names stand. In the security window, quavotraMobileNo holds the token,
    ''' quavotraPANNo the symbol and quavotraGr the series.
    ''' </summary>
    Private WithEvents quavotraPANNo As New QUAVOTRA
    Private WithEvents quavotraMobileNo As New QUAVOTRA
    Private WithEvents quavotraGr As New QUAVOTRA
    ''' <summary>
    ''' Cash leg boxes of the order window, created in HaggingWindow. Only the disclosed quantity
    ''' starts enabled; the rest are filled by SetValueInHaggingWin or enabled by the stop-loss and
    ''' limit choices.
    ''' </summary>
    Private WithEvents quavotraCashScrip As QUAVOTRA
    Private WithEvents quavotraCashQty As QUAVOTRA
    Private WithEvents quavotraCashDiscQty As QUAVOTRA
    Private WithEvents quavotraCashTrigPrice As QUAVOTRA
    Private WithEvents quavotraCashLimPrice As QUAVOTRA
    ''' <summary>
    ''' Derivative leg boxes of the order window. All start disabled, and SetValueInHaggingWin fills
    ''' scrip, instrument, expiry and limit price from the scrip master row.
    ''' </summary>
    Private WithEvents quavotraFOInstrument As QUAVOTRA
    Private WithEvents quavotraFOScrip As QUAVOTRA
    Private WithEvents quavotraFOExpiry As QUAVOTRA
    Private WithEvents quavotraFOOptType As QUAVOTRA
    Private WithEvents quavotraFOStrikePrice As QUAVOTRA
    Private WithEvents quavotraFOTrigPrice As QUAVOTRA
    Private WithEvents quavotraFOLimPrice As QUAVOTRA
    Private quavotraSecurityDetail As TextBox
    Private dtbDOB As New DateTimePicker
    Private dtbFrom As DateTimePicker
    Private dtbTo As DateTimePicker
    ''' <summary>
    ''' Paired option buttons: optCashExch picks the cash exchange, and optCashMkt and optFOMkt pick
    ''' Market (index 0) or Limit (index 1). Only index 0 of each market pair has a handler. That is
    ''' enough, because checking one button in a pair unchecks the other and raises CheckedChanged
    ''' on both.
    ''' </summary>
    Private optCashExch(2) As RadioButton
    Private optCashMkt(2) As RadioButton
    Private optFOMkt(2) As RadioButton
    ''' <summary>
    ''' Derivative quantity. Its Minimum is the market lot, which ValidationOnFOQty uses as the lot
    ''' divisor, and each change is copied into the cash quantity box.
    ''' </summary>
    Private WithEvents nupFOQty As NumericUpDown
    ''' <summary>
    ''' Index 0 of each pair is Stop Loss Order and index 1 is IOC.
    ''' </summary>
    Private chkCash(2) As CheckBox
    Private chkFO(2) As CheckBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button
    ''' <summary>
    ''' Kind of password request (ForgetPWD, ResetPLM or UnlockPWD). It selects the window title in
    ''' Load and is passed to ResetPasswordReq by ActionOnForgetPassword.
    ''' </summary>
    Public RQType As ReqType
    Public Enum ReqType
        ForgetPWD = 1
        ResetPLM = 2
        UnlockPWD = 3
    End Enum

    Public Property ResetReqType() As ReqType
        Get
            Return RQType
        End Get
        Set(ByVal Value As ReqType)
            RQType = Value
        End Set
    End Property


#Region "Property Declearation"
    Public Property FOExpiryDT() As Long
        Get
            Return m_lFoExpiryDT
        End Get
        Set(ByVal Value As Long)
            m_lFoExpiryDT = Value
        End Set
    End Property
    Public Property BuySell() As OrderBuySell
        Get
            Return m_BuyOrSell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuyOrSell = Value
            ' Besides storing the side, the setter repaints the groups and selects cmbExch. BUY
            ' selects index 1 (SELL), so the displayed cash side is opposite to the derivative
            ' side. Selecting an index raises cmbExch_SelectedIndexChanged, which in the order
            ' window recomputes the same side and colours.
            If m_BuyOrSell = OrderBuySell.BUY Then
                grbGroup2.BackColor = Color.Green
                grbGroup1.BackColor = Color.Brown
                cmbExch.SelectedIndex = 1
            Else
                grbGroup2.BackColor = Color.Brown
                grbGroup1.BackColor = Color.Green
                cmbExch.SelectedIndex = 0
            End If
        End Set
    End Property
    Property ClientCode() As String
        Get
            Return m_sClientCode
        End Get
        Set(ByVal Value As String)
            m_sClientCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Write-only, so nothing outside can read back the layout choice. It must be set before the
    ''' form is first shown, because CommanForm_Load reads it once.
    ''' </summary>
    Public WriteOnly Property NewFormType() As OpenFormType
        Set(ByVal Value As OpenFormType)
            m_NewFormType = Value
        End Set
    End Property
    Property sScripName() As String
        Get
            Return m_sScripName
        End Get
        Set(ByVal Value As String)
            m_sScripName = Value
        End Set
    End Property
    Property sExchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property
    Property sExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property
    Property TokenNo() As Long
        Get
            Return m_lToken
        End Get
        Set(ByVal Value As Long)
            m_lToken = Value
        End Set
    End Property
    Property Expiry() As String
        Get
            Return m_sExpiry
        End Get
        Set(ByVal Value As String)
            m_sExpiry = Value
        End Set
    End Property
    Property CashSeries() As String
        Get
            Return m_sCashSeries
        End Get
        Set(ByVal Value As String)
            m_sCashSeries = Value
        End Set
    End Property
    Property FOSeries() As String
        Get
            Return m_sFOSeries
        End Get
        Set(ByVal Value As String)
            m_sFOSeries = Value
        End Set
    End Property
    Public WriteOnly Property ChangeRequired() As Boolean
        Set(ByVal Value As Boolean)
            m_IsChangeRequired = Value
        End Set
    End Property
#End Region

#Region "Form Load"
    Private Sub CommanForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Activated runs after Load and again on every reactivation, setting the dd/MM/yyyy
            ' display that LoadForgetPasswordClient already set.
            dtbDOB.Format = DateTimePickerFormat.Custom
            dtbDOB.CustomFormat = "dd/MM/yyyy"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CommanForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' KeyPreview is switched on only for the security window in Load, so only there does
            ' the form see Escape before the focused control. The form-type check keeps Escape
            ' from closing other layouts here; the order window closes on Escape through its
            ' CancelButton instead.
            If e.KeyCode = Keys.Escape Then
                If m_NewFormType = OpenFormType.SecurityInfoWind Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CommanForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both password request types share the same title choice. If RQType holds none of the
            ' three values, the title is left as it was.
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Then
                If RQType = ReqType.ForgetPWD Then
                    Me.Text = "Forgot Password"
                ElseIf RQType = ReqType.ResetPLM Then
                    Me.Text = "Reset PLM"
                ElseIf RQType = ReqType.UnlockPWD Then
                    Me.Text = "Unlock Password"
                End If
                LoadForgetPasswordManager()
            ElseIf m_NewFormType = OpenFormType.ForgetPasswordForClient Then
                If RQType = ReqType.ForgetPWD Then
                    Me.Text = "Forgot Password"
                ElseIf RQType = ReqType.ResetPLM Then
                    Me.Text = "Reset PLM"
                ElseIf RQType = ReqType.UnlockPWD Then
                    Me.Text = "Unlock Password"
                End If
                LoadForgetPasswordClient()
            ElseIf m_NewFormType = OpenFormType.ChangePassword Then
                Me.Text = "Change Password"
                LoadChangePasswordWin()
            ElseIf m_NewFormType = OpenFormType.SecurityInfoWind Then
                'Security Information Window
                Dim llToken As Long = m_lToken
                ' The token, name and series are copied to locals because assigning
                ' cmbExch.SelectedIndex below raises cmbExch_SelectedIndexChanged, whose
                ' UpdateSecurityWindow zeroes m_lToken, m_sScripName and m_sCashSeries before the
                ' boxes are filled.
                Dim lscripname As String = m_sScripName
                Dim lSeries As String = m_sCashSeries
                ' Lets CommanForm_KeyDown receive Escape even while a box has focus.
                Me.KeyPreview = True
                Me.Text = "Security Information"
                ' UpdateSecurityWindow tests this name to keep the combo while it removes every
                ' other control.
                cmbExch.Name = "cmbExch"
                ' The item order matters. Indices 0, 1 and 2 line up with exchange codes N, B and
                ' M in the branches below and in the lookup handlers, and the item text selects
                ' the equity or commodity layout in UpdateSecurityWindow.
                cmbExch.Items.Add("NSE")
                cmbExch.Items.Add("BSE")
                cmbExch.Items.Add("MCX")
                cmbExch.Items.Add("NCDEX")
                cmbExch.DropDownStyle = ComboBoxStyle.DropDownList
                Me.Controls.Add(cmbExch)
                ' Left 5 and width 45 put the first box at 52 pixels in SecurInfoWinEquity, which
                ' chains the other boxes from there.
                cmbExch.Width = 45
                cmbExch.Left = 5
                cmbExch.Top = 19
                If (m_sExch = "B") Then
                    ' The equity layout is built first and sends the detail request for the
                    ' caller's token. The index change on the next line then raises
                    ' cmbExch_SelectedIndexChanged, which clears the boxes and rebuilds the
                    ' layout, so the boxes are refilled from the locals afterwards.
                    SecurInfoWinEquity()
                    cmbExch.SelectedIndex = 1
                    quavotraMobileNo.Text = llToken

                    ' Only the first space-separated word of the name goes into the symbol box;
                    ' for example, a name of ABC XYZ shows ABC.
                    quavotraPANNo.Text = Split(lscripname, " ")(0)
                    quavotraGr.Text = lSeries
                ElseIf (m_sExch = "N") Then
                    SecurInfoWinEquity()
                    cmbExch.SelectedIndex = 0
                    quavotraMobileNo.Text = llToken
                    quavotraPANNo.Text = Split(lscripname, " ")(0)
                    quavotraGr.Text = lSeries
                ElseIf (m_sExch = "M") Then
                    ' For code M no layout is built here. Moving the index to 2 raises
                    ' cmbExch_SelectedIndexChanged, and UpdateSecurityWindow builds the commodity
                    ' layout and creates cmbExpiry before the lines below use it.
                    cmbExch.SelectedIndex = 2
                    quavotraMobileNo.Text = llToken
                    quavotraPANNo.Text = Split(lscripname, " ")(0)
                    ' Fills cmbExpiry from the symbol just placed in the box, without a detail
                    ' request.
                    FillCommodityData()
                    ' Selecting the caller's expiry raises cmbExpiry_SelectedIndexChanged, which
                    ' finds the contract by exchange, symbol and expiry and requests its detail.
                    ' m_sExpiry must use the same ddMMMyyyy text as the list items; otherwise
                    ' IndexOf gives -1 and no item is selected.
                    cmbExpiry.SelectedIndex = cmbExpiry.Items.IndexOf(m_sExpiry)
                End If
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                'Hagging Window
                Me.Text = "Order Window"
                ' The order window is built empty here and is filled afterwards through the public
                ' SetValueInHaggingWin and the BuySell property.
                HaggingWindow()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Change Password"
    ''' <summary>
    ''' Builds the manager password dialog in designer style, creating gbDetails, QuavotraMclient
    ''' and the other controls fresh on every call. The dialog opens with only the client box
    ''' active. The owner box, password box and Place button stay disabled until
    ''' QuavotraMclient_LostFocus gets a success reply.
    ''' </summary>
    Private Sub LoadForgetPasswordManager()
        Try
            ' PWDTryCount is raised by ActionOnForgetPassword on each retry. While it equals 3,
            ' the dialog is taken down and the limit message is shown instead of building any
            ' controls.
            If PWDTryCount = 3 Then
                Enabled = False
                Me.Dispose()
                Me.Close()
                MsgBox("You have exceeded the maximum number of attempts." & vbCrLf & " Please reset/change the IWIN password and re-try and/or contact your ASM for assistance.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Trader Terminal")
            Else
                'Forget Password for manager
                gbDetails = New System.Windows.Forms.GroupBox
                btnClose = New System.Windows.Forms.Button
                btnPlace = New System.Windows.Forms.Button
                lblMClientID = New System.Windows.Forms.Label
                lblOwnerID = New System.Windows.Forms.Label
                lblIWIN = New System.Windows.Forms.Label
                QuavotraMclient = New MyChart.QUAVOTRA
                QuavotraOwnerID = New MyChart.QUAVOTRA
                txtIWIN = New System.Windows.Forms.TextBox
                ' Layout is suspended while controls are added and placed, then resumed, so sizes
                ' and positions are applied in one pass.
                Me.gbDetails.SuspendLayout()
                Me.SuspendLayout()

                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                Me.MaximizeBox = False
                Me.MinimizeBox = False
                'gbDetails
                Me.gbDetails.Controls.Add(Me.txtIWIN)
                Me.gbDetails.Controls.Add(Me.QuavotraOwnerID)
                Me.gbDetails.Controls.Add(Me.QuavotraMclient)
                Me.gbDetails.Controls.Add(Me.lblIWIN)
                Me.gbDetails.Controls.Add(Me.lblOwnerID)
                Me.gbDetails.Controls.Add(Me.lblMClientID)
                Me.gbDetails.Controls.Add(Me.btnClose)
                Me.gbDetails.Controls.Add(Me.btnPlace)
                Me.gbDetails.Location = New System.Drawing.Point(4, 1)
                Me.gbDetails.Name = "gbDetails"
                Me.gbDetails.Size = New System.Drawing.Size(221, 134)
                Me.gbDetails.TabIndex = 2
                Me.gbDetails.TabStop = False
                Me.gbDetails.Text = "Details"
                'btnclose
                Me.btnClose.Location = New System.Drawing.Point(102, 98)
                Me.btnClose.Name = "btnclose"
                Me.btnClose.Size = New System.Drawing.Size(75, 23)
                Me.btnClose.TabIndex = 4
                Me.btnClose.Text = "&Close"
                Me.btnClose.UseVisualStyleBackColor = True
                'btnPlace
                Me.btnPlace.Location = New System.Drawing.Point(11, 98)
                Me.btnPlace.Name = "btnPlace"
                Me.btnPlace.Size = New System.Drawing.Size(75, 23)
                Me.btnPlace.TabIndex = 3
                Me.btnPlace.Text = "&Place"
                Me.btnPlace.UseVisualStyleBackColor = True
                'lblMClientID
                Me.lblMClientID.AutoSize = True
                Me.lblMClientID.Location = New System.Drawing.Point(8, 19)
                Me.lblMClientID.Name = "lblMClientID"
                Me.lblMClientID.Size = New System.Drawing.Size(56, 13)
                Me.lblMClientID.TabIndex = 5
                Me.lblMClientID.Text = "Client ID : "
                'lblOwnerID
                Me.lblOwnerID.AutoSize = True
                Me.lblOwnerID.Location = New System.Drawing.Point(8, 42)
                Me.lblOwnerID.Name = "lblOwnerID"
                Me.lblOwnerID.Size = New System.Drawing.Size(75, 13)
                Me.lblOwnerID.TabIndex = 6
                Me.lblOwnerID.Text = "Owner Code : "
                'lblIWIN
                Me.lblIWIN.AutoSize = True
                Me.lblIWIN.Location = New System.Drawing.Point(8, 67)
                Me.lblIWIN.Name = "lblIWIN"
                Me.lblIWIN.Size = New System.Drawing.Size(90, 13)
                Me.lblIWIN.TabIndex = 7
                Me.lblIWIN.Text = "IWIN Password : "
                'QuavotraMclient
                Me.QuavotraMclient.AllowNegative = False
                Me.QuavotraMclient.AllowSpaces = False
                Me.QuavotraMclient.AllowSplChars = False
                Me.QuavotraMclient.CaseType = MyChart.QUAVOTRA.eCase.UPPER
                Me.QuavotraMclient.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                Me.QuavotraMclient.DataType = MyChart.QUAVOTRA.MyStringType.AlphaNumeric
                Me.QuavotraMclient.DecimalPlaces = CType(0, Short)
                Me.QuavotraMclient.Location = New System.Drawing.Point(102, 16)
                ' Client and owner boxes accept at most 12 upper-case alphanumeric characters,
                ' without spaces, special characters or a minus sign.
                Me.QuavotraMclient.MaxLength = 12
                Me.QuavotraMclient.Name = "QuavotraMclient"
                Me.QuavotraMclient.Required = False
                Me.QuavotraMclient.Size = New System.Drawing.Size(100, 20)
                Me.QuavotraMclient.TabIndex = 0
                Me.QuavotraMclient.TabOnReturnKey = True
                'QuavotraOwnerID
                Me.QuavotraOwnerID.AllowNegative = False
                Me.QuavotraOwnerID.AllowSpaces = False
                Me.QuavotraOwnerID.AllowSplChars = False
                Me.QuavotraOwnerID.CaseType = MyChart.QUAVOTRA.eCase.UPPER
                Me.QuavotraOwnerID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                Me.QuavotraOwnerID.DataType = MyChart.QUAVOTRA.MyStringType.AlphaNumeric
                Me.QuavotraOwnerID.DecimalPlaces = CType(0, Short)
                Me.QuavotraOwnerID.Location = New System.Drawing.Point(102, 39)
                Me.QuavotraOwnerID.MaxLength = 12
                Me.QuavotraOwnerID.Name = "QuavotraOwnerID"
                Me.QuavotraOwnerID.Required = False
                Me.QuavotraOwnerID.Size = New System.Drawing.Size(100, 20)
                Me.QuavotraOwnerID.TabIndex = 1
                Me.QuavotraOwnerID.TabOnReturnKey = True
                'txtIWIN
                Me.txtIWIN.Location = New System.Drawing.Point(102, 64)
                Me.txtIWIN.Name = "txtIWIN"
                ' ChrW(42) is the asterisk, so the typed password is masked.
                Me.txtIWIN.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
                Me.txtIWIN.Size = New System.Drawing.Size(100, 20)
                Me.txtIWIN.TabIndex = 2
                'CommanForm
                Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
                Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
                Me.ClientSize = New System.Drawing.Size(229, 140)
                Me.Controls.Add(Me.gbDetails)
                ' This second assignment replaces the FixedDialog set at the start. Equal Minimum
                ' and Maximum sizes of 235 by 164 keep the window from being resized.
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
                Me.MaximizeBox = False
                Me.MaximumSize = New System.Drawing.Size(235, 164)
                Me.MinimizeBox = False
                Me.MinimumSize = New System.Drawing.Size(235, 164)
                Me.Name = "CommanForm"
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                Me.gbDetails.ResumeLayout(False)
                Me.gbDetails.PerformLayout()
                Me.ResumeLayout(False)
                ' Start state of the request chain: only QuavotraMclient accepts input until the
                ' owner lookup succeeds.
                Me.QuavotraOwnerID.Enabled = False
                Me.txtIWIN.Enabled = False
                Me.btnPlace.Enabled = False
                ' The icon is read from this form's own resources under the $this.Icon key.
                Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CommanForm))
                Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the client forgotten-password window: client code, PAN, date of birth and mobile
    ''' rows, each box placed to the right of its label. Ok submits through
    ''' ActionOnForgetPasswordForClient.
    ''' </summary>
    Private Sub LoadForgetPasswordClient()
        Try
            ' An unnamed label beside the date picker shows the expected date pattern as a hint.
            Dim lbl As New Label
            Me.Controls.Add(lblClientID)
            Me.Controls.Add(lblPANNo)
            Me.Controls.Add(lblDOB)
            Me.Controls.Add(lblMobileNo)
            Me.Controls.Add(quavotraClientID)
            Me.Controls.Add(quavotraPANNo)
            Me.Controls.Add(dtbDOB)
            Me.Controls.Add(quavotraMobileNo)
            Me.Controls.Add(btnOk)
            Me.Controls.Add(btnCancel)
            Me.Controls.Add(lbl)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            lblClientID.Text = "ClientID :"
            lblClientID.AutoSize = True
            lblPANNo.Text = "PAN No. :"
            lblPANNo.AutoSize = True
            lblDOB.Text = "Date Of Birth :"
            lblDOB.AutoSize = True
            lblMobileNo.Text = "Mobile No :"
            lblMobileNo.AutoSize = True
            btnOk.Text = "&Ok"
            btnOk.Height = 21
            btnOk.Width = 58
            dtbDOB.Format = DateTimePickerFormat.Custom
            ' The custom string is only copied into the hint label. The picker shows and types
            ' dd/MM/yyyy, set a few lines down (Mono keeps the format a picker is first shown in).
            dtbDOB.CustomFormat = "DD/MM/YYYY"
            lbl.Text = dtbDOB.CustomFormat
            lbl.AutoSize = True
            btnCancel.Text = "&Cancel"
            btnCancel.Height = 21
            btnCancel.Width = 58
            dtbDOB.CustomFormat = "dd/MM/yyyy"
            dtbDOB.Width = 100
            lblClientID.Left = 8
            lblClientID.Top = 10
            ' Each box is placed after its label's auto-sized width plus a per-row gap of 27, 22,
            ' 3 and 15 pixels. Rows step down by the label height plus 10.
            quavotraClientID.Left = lblClientID.Width + lblClientID.Left + 27
            quavotraClientID.Top = lblClientID.Top
            lblPANNo.Left = lblClientID.Left
            lblPANNo.Top = lblClientID.Top + lblClientID.Height + 10
            quavotraPANNo.Left = lblPANNo.Width + lblPANNo.Left + 22
            quavotraPANNo.Top = lblPANNo.Top
            lblDOB.Left = lblClientID.Left
            lblDOB.Top = lblPANNo.Top + lblDOB.Height + 10
            dtbDOB.Left = lblDOB.Left + lblDOB.Width + 3
            dtbDOB.Top = lblDOB.Top + 2
            lbl.Left = dtbDOB.Width + dtbDOB.Left - 2
            lbl.Top = lblDOB.Top
            lblMobileNo.Left = lblClientID.Left
            lblMobileNo.Top = lblDOB.Top + lblDOB.Height + 10
            quavotraMobileNo.Left = lblMobileNo.Left + lblMobileNo.Width + 15
            quavotraMobileNo.Top = lblMobileNo.Top
            ' Ok sits 70 pixels in and 8 pixels below the mobile box, and Cancel sits 5 pixels to
            ' its right.
            btnOk.Left = lblClientID.Left + 70
            btnOk.Top = quavotraMobileNo.Top + quavotraMobileNo.Height + 8
            btnCancel.Left = btnOk.Left + btnOk.Width + 5
            btnCancel.Top = btnOk.Top
            ' Mobile and PAN boxes take at most 12 characters and the client box 10. The mobile
            ' box accepts digits only.
            quavotraMobileNo.MaxLength = 12
            quavotraPANNo.MaxLength = 12
            quavotraClientID.MaxLength = 10
            quavotraClientID.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraMobileNo.DataType = QUAVOTRA.MyStringType.Numeric
            Me.Height = 170
            Me.Width = 275
            ' Fields are blanked on every build, so reopening the window starts empty.
            quavotraClientID.Text = ""
            quavotraPANNo.Text = ""
            quavotraMobileNo.Text = ""
            dtbDOB.Value = CDate("01/01/1980")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the wait cursor around the whole request chain and restores it both on return and when
    ''' an exception escapes.
    ''' </summary>
    Private Sub btnPlace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlace.Click
        Try
            Cursor = Cursors.WaitCursor
            ActionOnForgetPassword()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Puts every manager control back to its start state and closes. For other layouts nothing
    ''' happens.
    ''' </summary>
    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If m_NewFormType = OpenFormType.ForgetPasswordForManager Or m_NewFormType = OpenFormType.ForgetPasswordForClient Then
            Me.QuavotraMclient.Text = ""
            Me.QuavotraMclient.Enabled = True
            Me.QuavotraOwnerID.Text = ""
            Me.QuavotraOwnerID.Enabled = False
            Me.txtIWIN.Text = ""
            Me.txtIWIN.Enabled = False
            Me.btnPlace.Enabled = False
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the client code box loses focus, and a blank box does nothing. Otherwise the
    ''' upper-cased, trimmed code is sent to GetOwnerCodeReq, and the reply is split on semicolons
    ''' into a status and message parts. Status 2 or 3 unlocks the password step; 0 or 1 shows the
    ''' message and closes.
    ''' </summary>
    Private Sub QuavotraMclient_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuavotraMclient.LostFocus
        Try
            Cursor = Cursors.WaitCursor
            If Me.QuavotraMclient.Text = "" Then
                Cursor = Cursors.Default
                Return
            End If
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the blocking service call.
            Application.DoEvents()
            Dim strOwner As String = WebSerMethod.GetOwnerCodeReq(UCase(Me.QuavotraMclient.Text.Trim), 1)
            Dim SpittedStr() As String = Split(strOwner, ";")
            ' Status parts are compared as numbers, so a reply whose first part is not numeric
            ' raises a conversion error. The Catch logs it and leaves the controls as they were.
            If SpittedStr(0) = 0 Then 'Error Condition
                MsgBox(SpittedStr(1), MsgBoxStyle.Information, "Trader Terminal")
                Me.QuavotraMclient.Focus()
                Cursor = Cursors.Default
                Me.QuavotraMclient.Text = ""
                Me.QuavotraMclient.Enabled = True
                Me.QuavotraOwnerID.Text = ""
                Me.QuavotraOwnerID.Enabled = False
                Me.txtIWIN.Text = ""
                Me.txtIWIN.Enabled = False
                Me.Close()
                Me.Dispose()
            ElseIf SpittedStr(0) = 1 Then 'Error Condition
                MsgBox(SpittedStr(1), MsgBoxStyle.Information, "Trader Terminal")
                Cursor = Cursors.Default
                Me.QuavotraMclient.Text = ""
                Me.QuavotraMclient.Enabled = True
                Me.QuavotraOwnerID.Text = ""
                Me.QuavotraOwnerID.Enabled = False
                Me.txtIWIN.Text = ""
                Me.txtIWIN.Enabled = False
                Me.Close()
                Me.Dispose()
            ElseIf (SpittedStr(0) = 2) Then 'successfull 
                Me.QuavotraOwnerID.Text = SpittedStr(1)
                Me.txtIWIN.Enabled = True
                Me.txtIWIN.Focus()
                Me.btnPlace.Enabled = True
                Me.QuavotraMclient.Enabled = False
                Cursor = Cursors.Default
            ElseIf (SpittedStr(0) = 3) Then 'successfull - When Mobile Number and AccountsClientCode are different
                Me.QuavotraOwnerID.Text = SpittedStr(2)
                Cursor = Cursors.Default
                If MsgBox(SpittedStr(1) & vbNewLine & "Do you wish to continue?", MsgBoxStyle.YesNo, "Trader Terminal") = MsgBoxResult.Yes Then
                    Me.txtIWIN.Enabled = True
                    Me.txtIWIN.Focus()
                    Me.btnPlace.Enabled = True
                    Me.QuavotraMclient.Enabled = False
                    Cursor = Cursors.Default
                Else
                    ' Declining ends the flow with a notice and closes the dialog.
                    MsgBox("Log on to IWIN to update a valid Mobile Number.", MsgBoxStyle.OkOnly, "Trader Terminal")
                    Cursor = Cursors.Default
                    Me.QuavotraMclient.Text = ""
                    Me.QuavotraMclient.Enabled = True
                    Me.QuavotraOwnerID.Text = ""
                    Me.QuavotraOwnerID.Enabled = False
                    Me.txtIWIN.Text = ""
                    Me.txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sends client code, owner code and password to SendForgotPasswordReqForManager and acts on
    ''' the status in the reply's first semicolon part. Status 2 is a failed attempt with retry, and
    ''' 5 and 3 proceed to the reset request for unlock and PLM requests. Any other status shows the
    ''' message and closes.
    ''' </summary>
    Private Sub ActionOnForgetPassword()
        Try
            ' Only emptiness is checked; leading and trailing spaces are trimmed before sending.
            If txtIWIN.Text = "" Then
                MsgBox("Password Can not be blank", MsgBoxStyle.Information, "Trader Terminal")
                txtIWIN.Focus()
                Cursor = Cursors.Default
                Return
            End If
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            Dim ForgetPassword As String = WebSerMethod.SendForgotPasswordReqForManager(UCase(Me.QuavotraMclient.Text.Trim), UCase(Me.QuavotraOwnerID.Text.Trim), txtIWIN.Text.Trim)
            Dim SpittedStr() As String = Split(ForgetPassword, ";")
            If SpittedStr(0) = 2 Then
                ' Retries are counted in PWDTryCount, which is raised only when the user chooses
                ' Retry. Starting from 0, three retries bring it to 3. The next failed reply then
                ' shows the limit message and closes with the client box disabled, and
                ' LoadForgetPasswordManager refuses to build while the count stays at 3.
                If PWDTryCount < 3 Then
                    Cursor = Cursors.Default
                    If MsgBox(SpittedStr(1) & vbCrLf & vbCrLf & "Do you want to try again?", MsgBoxStyle.RetryCancel, "Trader Terminal") = MsgBoxResult.Retry Then
                        Me.txtIWIN.Text = ""
                        Me.txtIWIN.Focus()
                        PWDTryCount = PWDTryCount + 1
                    Else
                        Me.QuavotraMclient.Text = ""
                        Me.QuavotraMclient.Enabled = True
                        Me.QuavotraOwnerID.Text = ""
                        Me.QuavotraOwnerID.Enabled = False
                        Me.txtIWIN.Text = ""
                        Me.txtIWIN.Enabled = False
                        Me.btnPlace.Enabled = False
                        Me.Close()
                        Me.Dispose()
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Else
                    MsgBox("You have exceeded the maximum number of attempts." & vbCrLf & " Please reset/change the IWIN password and re-try and/or contact your ASM for assistance.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Trader Terminal")
                    Me.QuavotraMclient.Text = ""
                    Me.QuavotraMclient.Enabled = False
                    Me.QuavotraOwnerID.Text = ""
                    Me.QuavotraOwnerID.Enabled = False
                    Me.txtIWIN.Text = ""
                    Me.txtIWIN.Enabled = False
                    Me.btnPlace.Enabled = False
                    Me.Close()
                    Me.Dispose()
                    Exit Sub
                End If
            ElseIf SpittedStr(0) = 5 Then
                If RQType = ReqType.UnlockPWD Or RQType = ReqType.ResetPLM Then
                    Application.DoEvents()
                    Cursor = Cursors.WaitCursor
                    ForgetPassword = WebSerMethod.ResetPasswordReq(UCase(Me.QuavotraMclient.Text.Trim), RQType)
                    SpittedStr = Split(ForgetPassword, ";")
                    Cursor = Cursors.Default
                    MsgBox(SpittedStr(1), MsgBoxStyle.OkOnly, "Trader Terminal")
                    Cursor = Cursors.Default
                    Me.QuavotraMclient.Text = ""
                    Me.QuavotraMclient.Enabled = True
                    Me.QuavotraOwnerID.Text = ""
                    Me.QuavotraOwnerID.Enabled = False
                    Me.txtIWIN.Text = ""
                    Me.txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                ElseIf RQType = ReqType.ForgetPWD Then
                    Cursor = Cursors.Default
                    MsgBox(SpittedStr(1), MsgBoxStyle.OkOnly, "Trader Terminal")
                    Cursor = Cursors.Default
                    Me.QuavotraMclient.Text = ""
                    Me.QuavotraMclient.Enabled = True
                    Me.QuavotraOwnerID.Text = ""
                    Me.QuavotraOwnerID.Enabled = False
                    Me.txtIWIN.Text = ""
                    Me.txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                End If
            ElseIf SpittedStr(0) = 3 Then
                Cursor = Cursors.Default
                If RQType = ReqType.UnlockPWD Or RQType = ReqType.ResetPLM Then
                    Application.DoEvents()
                    Cursor = Cursors.WaitCursor
                    ForgetPassword = WebSerMethod.ResetPasswordReq(UCase(Me.QuavotraMclient.Text.Trim), RQType)
                    SpittedStr = Split(ForgetPassword, ";")
                    Cursor = Cursors.Default
                    MsgBox(SpittedStr(1), MsgBoxStyle.OkOnly, "Trader Terminal")
                    Cursor = Cursors.Default
                    Me.QuavotraMclient.Text = ""
                    Me.QuavotraMclient.Enabled = True
                    Me.QuavotraOwnerID.Text = ""
                    Me.QuavotraOwnerID.Enabled = False
                    Me.txtIWIN.Text = ""
                    Me.txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                ElseIf RQType = ReqType.ForgetPWD Then
                    If MsgBox(SpittedStr(1) & vbNewLine & "Do you wish to continue?", MsgBoxStyle.YesNo, "Trader Terminal") = MsgBoxResult.Yes Then
                        Application.DoEvents()
                        Cursor = Cursors.WaitCursor
                        ForgetPassword = WebSerMethod.ResetPasswordReq(UCase(Me.QuavotraMclient.Text.Trim), RQType)
                        SpittedStr = Split(ForgetPassword, ";")
                        Cursor = Cursors.Default
                        MsgBox(SpittedStr(1), MsgBoxStyle.OkOnly, "Trader Terminal")
                        Cursor = Cursors.Default
                        Me.QuavotraMclient.Text = ""
                        Me.QuavotraMclient.Enabled = True
                        Me.QuavotraOwnerID.Text = ""
                        Me.QuavotraOwnerID.Enabled = False
                        Me.txtIWIN.Text = ""
                        Me.txtIWIN.Enabled = False
                        Me.Close()
                        Me.Dispose()
                    Else
                        MsgBox("Log on to IWIN to update a valid Mobile Number.", MsgBoxStyle.OkOnly, "Trader Terminal")
                        Cursor = Cursors.Default
                        Me.QuavotraMclient.Text = ""
                        Me.QuavotraMclient.Enabled = True
                        Me.QuavotraOwnerID.Text = ""
                        Me.QuavotraOwnerID.Enabled = False
                        Me.txtIWIN.Text = ""
                        Me.txtIWIN.Enabled = False
                        Me.Close()
                        Me.Dispose()
                        Cursor = Cursors.Default
                    End If
                End If
            Else
                MsgBox(SpittedStr(1), MsgBoxStyle.Information, "TraderTerminal")
                Me.QuavotraMclient.Text = ""
                Me.QuavotraMclient.Enabled = True
                Me.QuavotraOwnerID.Text = ""
                Me.QuavotraOwnerID.Enabled = False
                Me.txtIWIN.Text = ""
                Me.txtIWIN.Enabled = False
                Me.btnPlace.Enabled = False
                Me.Close()
                Me.Dispose()
                Cursor = Cursors.Default
            End If
            ' Branches that end with Exit Sub skip these lines. The retry path reaches them, which
            ' clears the password box for the next attempt and leaves Place and Close enabled.
            btnPlace.Enabled = True
            btnClose.Enabled = True
            Me.txtIWIN.Text = ""
        Catch ex As Exception
            btnPlace.Enabled = True
            btnClose.Enabled = True
            ErrorLog(ex.StackTrace, ex.ToString)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reuses the client fields here: quavotraClientID is the old password, quavotraPANNo the new one and
    ''' quavotraMobileNo the confirmation. grbGroup holds the guideline text.
    ''' </summary>
    Private Sub LoadChangePasswordWin()
        Try
            Dim newFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Me.Controls.Add(lblClientID)
            Me.Controls.Add(lblPANNo)
            Me.Controls.Add(lblDOB)
            Me.Controls.Add(quavotraClientID)
            Me.Controls.Add(quavotraPANNo)
            Me.Controls.Add(quavotraMobileNo)
            Me.Controls.Add(btnOk)
            Me.Controls.Add(btnCancel)
            Me.Controls.Add(grbGroup)
            ' The guideline heading and text live inside grbGroup, placed to the right of the
            ' three password boxes.
            grbGroup.Controls.Add(lblMobileNo)
            grbGroup.Controls.Add(lblLabel5)
            grbGroup.Width = 328
            grbGroup.Height = 160
            ' The same labels are re-captioned for the three password rows. Each box sits 2 pixels
            ' under its label, and each next label 8 pixels under the previous box.
            lblClientID.Text = "Old Password :"
            lblPANNo.Text = "New Password :"
            lblDOB.Text = "Confirm Password :"
            lblClientID.AutoSize = True
            lblPANNo.AutoSize = True
            lblDOB.AutoSize = True
            btnOk.Text = "&Ok"
            btnOk.Width = 58
            btnOk.Height = 21
            btnCancel.Text = "&Cancel"
            btnCancel.Width = 58
            btnCancel.Height = 21
            quavotraClientID.Width = 122
            quavotraClientID.Height = 20
            quavotraPANNo.Width = 122
            quavotraPANNo.Height = 20
            quavotraMobileNo.Width = 122
            quavotraMobileNo.Height = 20
            lblClientID.Left = 2
            lblClientID.Top = 8
            quavotraClientID.Left = 4
            quavotraClientID.Top = lblClientID.Top + lblClientID.Height + 2
            lblPANNo.Left = 2
            lblPANNo.Top = quavotraClientID.Top + quavotraClientID.Height + 8
            quavotraPANNo.Left = 4
            quavotraPANNo.Top = lblPANNo.Top + lblPANNo.Height + 2
            lblDOB.Left = 2
            lblDOB.Top = quavotraPANNo.Top + quavotraPANNo.Height + 8
            quavotraMobileNo.Left = 4
            quavotraMobileNo.Top = lblDOB.Top + lblDOB.Height + 2
            btnOk.Left = 4
            btnOk.Top = quavotraMobileNo.Top + quavotraMobileNo.Height + 18
            btnCancel.Left = btnOk.Left + btnOk.Width + 5
            btnCancel.Top = btnOk.Top
            ' Worked size: the group starts at 4 + 122 + 5 = 131, so the form width becomes 131 +
            ' 328 + 12 = 471 pixels. The height follows the Ok button's bottom plus 34.
            grbGroup.Left = quavotraClientID.Left + quavotraClientID.Width + 5
            grbGroup.Top = 1
            lblMobileNo.Text = "Password Guidelines"
            lblMobileNo.AutoSize = True
            lblMobileNo.ForeColor = Color.Blue
            lblMobileNo.Font = newFont
            lblMobileNo.Left = 5
            lblMobileNo.Top = 15
            lblLabel5.Text = "1. Must  not be less than 8  and greater than 12 characters long"
            lblLabel5.Text += vbCrLf & vbCrLf & "2. Must contain at least  one numeric character"
            ' A doubled ampersand shows as one ampersand, because a single one marks a mnemonic in
            ' label text.
            lblLabel5.Text += vbCrLf & vbCrLf & "3. Can not be identical to old Password &&  Client ID"
            lblLabel5.Text += vbCrLf & vbCrLf & "4. Can not contain entirely of periods and/or spaces"
            lblLabel5.Text += vbCrLf & vbCrLf & "5. Can not contain Special character (')"
            lblLabel5.AutoSize = True
            lblLabel5.Left = 15
            lblLabel5.Top = lblMobileNo.Top + lblMobileNo.Height + 5
            Me.Height = btnOk.Top + btnOk.Height + 34
            Me.Width = grbGroup.Left + grbGroup.Width + 12
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Security Information"
    ''' <summary>
    ''' Builds the equity security window next to cmbExch: token, symbol and series boxes in one row
    ''' with captions above, then reply labels, the two 52-week rows and a read-only multiline
    ''' detail box. It finishes with SendRequest, which asks for the caller's symbol only while
    ''' m_sScripName is set.
    ''' </summary>
    Private Sub SecurInfoWinEquity()
        Try
            Me.Height = 410
            Me.Width = 469
            quavotraSecurityDetail = New TextBox
            quavotraSecurityDetail.ReadOnly = True
            lbl52WeekHighOn = New Label
            lbl52WeekHighRate = New Label
            lbl52WeekLowOn = New Label
            lbl52WeekLowRate = New Label
            ' Symbol and series are forced to upper case, and the token box rejects negatives and
            ' accepts digits only, matching the keys the lookup handlers filter on.
            quavotraPANNo.CaseType = QUAVOTRA.eCase.UPPER
            quavotraGr.CaseType = QUAVOTRA.eCase.UPPER
            quavotraMobileNo.AllowNegative = False
            Dim i As Int32
            ' Labels 0 to 7 are recreated on each build; UpdateSecurityWindow disposes the old
            ' ones.
            For i = 0 To 7
                lblLabels(i) = New Label()
                lblLabels(i).AutoSize = True
            Next
            For i = 0 To 7
                If i <= 7 Then
                    Me.Controls.Add(lblLabels(i))
                End If
            Next
            Me.Controls.Add(lbl52WeekHighOn)
            Me.Controls.Add(lbl52WeekHighRate)
            Me.Controls.Add(lbl52WeekLowOn)
            Me.Controls.Add(lbl52WeekLowRate)
            lbl52WeekHighOn.AutoSize = True
            lbl52WeekHighRate.AutoSize = True
            lbl52WeekLowOn.AutoSize = True
            lbl52WeekLowRate.AutoSize = True
            Me.Controls.Add(quavotraMobileNo)
            Me.Controls.Add(quavotraPANNo)
            Me.Controls.Add(quavotraGr)
            Me.Controls.Add(lblLabel5)
            lblLabel5.AutoSize = True
            Me.Controls.Add(quavotraSecurityDetail)
            quavotraMobileNo.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraPANNo.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraGr.DataType = QUAVOTRA.MyStringType.Alpha
            quavotraMobileNo.Width = 45
            quavotraPANNo.Width = 80
            quavotraGr.Width = 30
            ' Captions are set before positioning because each label's Left is computed from the
            ' auto-sized width of the label before it.
            SecurityInfo()
            lblLabels(0).Left = 7
            lblLabels(0).Top = 5
            lblLabels(1).Left = lblLabels(0).Left + lblLabels(0).Width + 10
            lblLabels(1).Top = lblLabels(0).Top
            ' Worked positions with cmbExch at Left 5 and width 45: the token box is at 52, the
            ' symbol box at 52 + 45 + 2 = 99 and the series box at 99 + 80 + 2 = 181, all at
            ' cmbExch.Top.
            quavotraMobileNo.Left = cmbExch.Left + cmbExch.Width + 2
            quavotraMobileNo.Top = cmbExch.Top
            lblLabels(2).Left = lblLabels(1).Left + lblLabels(1).Width + 8
            lblLabels(2).Top = lblLabels(1).Top
            quavotraPANNo.Left = quavotraMobileNo.Left + quavotraMobileNo.Width + 2
            quavotraPANNo.Top = quavotraMobileNo.Top
            lblLabels(3).Left = lblLabels(2).Left + lblLabels(2).Width + 42
            lblLabels(3).Top = lblLabels(2).Top
            quavotraGr.Left = quavotraPANNo.Left + quavotraPANNo.Width + 2
            quavotraGr.Top = quavotraPANNo.Top
            lblLabels(4).Left = quavotraGr.Left + quavotraGr.Width + 3
            lblLabels(4).Top = quavotraGr.Top
            lblLabel5.Left = lblLabels(4).Left + lblLabels(4).Width + 40
            lblLabel5.Top = lblLabels(4).Top
            lblLabels(5).Left = cmbExch.Left
            lblLabels(5).Top = cmbExch.Top + cmbExch.Height + 2
            lblLabels(6).Left = quavotraGr.Left + 5
            lblLabels(6).Top = lblLabels(5).Top
            lblLabels(7).Left = lblLabels(6).Left + lblLabels(6).Width + 80
            lblLabels(7).Top = lblLabels(6).Top

            lbl52WeekHighOn.Left = cmbExch.Left
            lbl52WeekHighOn.Top = lblLabels(7).Top + lblLabels(7).Height + 9
            lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 83
            lbl52WeekHighRate.Top = lbl52WeekHighOn.Top

            lbl52WeekLowOn.Left = cmbExch.Left
            lbl52WeekLowOn.Top = lbl52WeekHighOn.Top + lbl52WeekHighOn.Height + 6
            lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 83
            lbl52WeekLowRate.Top = lbl52WeekLowOn.Top

            quavotraSecurityDetail.Left = cmbExch.Left
            ' The detail box starts 9 pixels under the 52-week low row. Its height is set later
            ' from the reply text by the detail parsers.
            quavotraSecurityDetail.Top = lbl52WeekLowOn.Height + lbl52WeekLowOn.Top + 9
            quavotraSecurityDetail.Width = 455
            quavotraSecurityDetail.BackColor = Color.White
            quavotraSecurityDetail.Multiline = True
            ' Runs after the layout is complete, since it may fill the boxes and send the detail
            ' request.
            SendRequest()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the commodity security window. It follows the equity layout but with nine labels, no
    ''' series box and a new cmbExpiry in the series position. It ends by running the symbol lookup,
    ''' which also fills the expiry list for any symbol already in the box.
    ''' </summary>
    Private Sub SecurInfoWinCommodity()
        Try
            Me.Height = 410
            Me.Width = 469
            quavotraSecurityDetail = New TextBox
            ' Assigning a new combo to the WithEvents field moves the Handles wiring of
            ' cmbExpiry_SelectedIndexChanged to it, so the replaced combo no longer raises that
            ' handler.
            cmbExpiry = New System.Windows.Forms.ComboBox()
            quavotraSecurityDetail.ReadOnly = True
            lbl52WeekHighOn = New Label
            lbl52WeekHighRate = New Label
            lbl52WeekLowOn = New Label
            lbl52WeekLowRate = New Label
            quavotraPANNo.CaseType = QUAVOTRA.eCase.UPPER
            quavotraMobileNo.AllowNegative = False
            Dim i As Int32
            For i = 0 To 8
                lblLabels(i) = New Label()
                lblLabels(i).AutoSize = True
            Next
            For i = 0 To 8
                If i <= 8 Then
                    Me.Controls.Add(lblLabels(i))
                End If
            Next
            lbl52WeekHighOn.AutoSize = True
            lbl52WeekHighRate.AutoSize = True
            lbl52WeekLowOn.AutoSize = True
            lbl52WeekLowRate.AutoSize = True
            Me.Controls.Add(lbl52WeekHighOn)
            Me.Controls.Add(lbl52WeekHighRate)
            Me.Controls.Add(lbl52WeekLowOn)
            Me.Controls.Add(lbl52WeekLowRate)
            ' quavotraGr is not added here, so this layout has no series box, even though lookups
            ' may still write to it.
            Me.Controls.Add(quavotraMobileNo)
            Me.Controls.Add(quavotraPANNo)
            Me.Controls.Add(lblLabel5)
            lblLabel5.AutoSize = True
            cmbExpiry.DropDownStyle = ComboBoxStyle.DropDownList
            Me.Controls.Add(quavotraSecurityDetail)
            Me.Controls.Add(cmbExpiry)
            quavotraMobileNo.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraPANNo.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraMobileNo.Width = 45
            quavotraPANNo.Width = 80
            cmbExpiry.Width = 90
            SecurityInfo()
            ' SecurityInfo sets the equity caption for label 3, so it is overwritten with Expiry
            ' after that call.
            lblLabels(3).Text = "Expiry"
            lblLabels(3).Refresh()
            lblLabels(0).Left = 7
            lblLabels(0).Top = 5
            lblLabels(1).Left = lblLabels(0).Left + lblLabels(0).Width + 20
            lblLabels(1).Top = lblLabels(0).Top
            quavotraMobileNo.Left = cmbExch.Left + cmbExch.Width + 2
            quavotraMobileNo.Top = cmbExch.Top
            lblLabels(2).Left = lblLabels(1).Left + lblLabels(1).Width + 15
            lblLabels(2).Top = lblLabels(1).Top
            quavotraPANNo.Left = quavotraMobileNo.Left + quavotraMobileNo.Width + 2
            quavotraPANNo.Top = quavotraMobileNo.Top
            cmbExpiry.Left = quavotraPANNo.Left + quavotraPANNo.Width + 2
            cmbExpiry.Top = quavotraPANNo.Top
            lblLabels(3).Left = lblLabels(2).Left + lblLabels(2).Width + 35
            lblLabels(3).Top = lblLabels(2).Top
            lblLabel5.Left = cmbExpiry.Left + cmbExpiry.Width + 10
            lblLabel5.Top = cmbExpiry.Top

            lblLabels(5).Left = cmbExch.Left
            lblLabels(5).Top = cmbExch.Top + cmbExch.Height + 2
            lblLabels(6).Left = lblLabels(3).Left + 5
            lblLabels(6).Top = lblLabels(5).Top
            lblLabels(7).Left = lblLabels(6).Left + lblLabels(6).Width + 80
            lblLabels(7).Top = lblLabels(6).Top
            lbl52WeekHighOn.Left = cmbExch.Left
            lbl52WeekHighOn.Top = lblLabels(7).Top + lblLabels(7).Height + 9
            lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 42
            lbl52WeekHighRate.Top = lbl52WeekHighOn.Top
            lbl52WeekLowOn.Left = cmbExch.Left
            lbl52WeekLowOn.Top = lbl52WeekHighOn.Top + lbl52WeekHighOn.Height + 6
            lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 44
            lbl52WeekLowRate.Top = lbl52WeekLowOn.Top
            ' Labels 4 and 8 are moved to the two 52-week rows, where SetScripDetailInfoCommodity
            ' shows the lifetime high and low.
            lblLabels(4).Left = lblLabels(7).Left
            lblLabels(4).Top = lbl52WeekHighRate.Top
            lblLabels(8).Left = lblLabels(4).Left
            lblLabels(8).Top = lbl52WeekLowRate.Top
            quavotraSecurityDetail.Left = cmbExch.Left
            quavotraSecurityDetail.Top = lbl52WeekLowOn.Height + lbl52WeekLowOn.Top + 9
            quavotraSecurityDetail.Width = 455
            quavotraSecurityDetail.BackColor = Color.White
            quavotraSecurityDetail.Multiline = True

            ' Runs the symbol lookup directly for any text already in quavotraPANNo. The handler
            ' ignores its sender and arguments.
            quavotraPANNo_LostFocus(New Object, New EventArgs)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry that puts the caller's token, symbol and series into the boxes and requests
    ''' detail, but only when m_sScripName is non-blank. After any typed lookup or exchange change
    ''' it is blank, so the call does nothing.
    ''' </summary>
    Public Sub SendRequest()
        Try
            If Not m_sScripName.Trim = "" Then
                quavotraMobileNo.Text = m_lToken
                quavotraPANNo.Text = m_sScripName
                quavotraGr.Text = m_sCashSeries
                SendReqForScripDetail()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Haging Window"
    ''' <summary>
    ''' Builds the paired order window: the cash group on the left, the derivative group on the
    ''' right, and Place and Close below. Most price and scrip boxes start disabled.
    ''' SetValueInHaggingWin fills them, and the stop-loss and market handlers enable the trigger
    ''' and limit boxes as the options change.
    ''' </summary>
    Private Sub HaggingWindow()
        Try
            Dim grbCash As New GroupBox
            Dim grbFO As New GroupBox
            Dim grbFOMarket As New GroupBox
            chkCash(0) = New CheckBox
            chkCash(1) = New CheckBox
            chkFO(0) = New CheckBox
            chkFO(1) = New CheckBox
            nupFOQty = New NumericUpDown

            ' Labels 0 to 5 go into the cash group and 6 to 13 into the derivative group.
            For i As Short = 0 To 13
                lblLabels(i) = New Label
                lblLabels(i).AutoSize = True
                If i <= 5 Then
                    grbGroup1.Controls.Add(lblLabels(i))
                End If
                If i > 5 Then
                    grbGroup2.Controls.Add(lblLabels(i))
                End If
            Next i
            optCashExch(0) = New RadioButton
            optCashExch(1) = New RadioButton
            optCashMkt(0) = New RadioButton
            optCashMkt(1) = New RadioButton
            optFOMkt(0) = New RadioButton
            optFOMkt(1) = New RadioButton

            Me.BackColor = clrLIGHTRED
            Me.Width = 560
            Me.Height = 278
            Me.Controls.Add(grbGroup1)
            Me.Controls.Add(grbGroup2)
            Me.Controls.Add(btnOk)
            Me.Controls.Add(btnCancel)
            btnOk.BackColor = Color.LightGray
            btnCancel.BackColor = Color.LightGray
            cmbExch.DropDownStyle = ComboBoxStyle.DropDownList
            grbGroup1.Text = "Cash"
            grbGroup2.Text = "Future && Option"
            grbGroup1.ForeColor = Color.White
            grbGroup2.ForeColor = Color.White
            grbGroup1.Height = 219
            grbGroup1.Width = 270
            grbGroup2.Height = 219
            grbGroup2.Width = 274
            grbGroup2.Left = 275
            grbGroup2.Top = 1
            grbGroup1.BackColor = Color.Green
            grbGroup2.BackColor = Color.Brown
            btnOk.Height = 25
            btnOk.Width = 88
            btnOk.Left = 5
            btnOk.Top = 226
            btnCancel.Height = btnOk.Height
            btnCancel.Width = btnOk.Width
            btnCancel.Left = 460
            btnCancel.Top = btnOk.Top
            ' Item order sets the side mapping. Index 0 is BUY and index 1 SELL, and
            ' cmbExch_SelectedIndexChanged turns index 0 into a SELL derivative leg, so the text
            ' shown is the cash side. SendOrderForCash and the cash SavePlaceOrder1 call pass this
            ' text as the cash side.
            cmbExch.Items.Add("BUY")
            cmbExch.Items.Add("SELL")
            optCashExch(0).AutoSize = True
            optCashExch(1).AutoSize = True
            grbGroup1.Controls.Add(grbCash)
            grbGroup1.Controls.Add(grbFO)
            grbCash.Controls.Add(optCashExch(0))
            grbCash.Controls.Add(optCashExch(1))
            grbCash.Left = 5
            grbCash.Top = 11
            ' The cash exchange options are disabled with the first one checked, so
            ' ValidEquityPrice passes exchange letter N for the cash leg.
            grbCash.Enabled = False
            optCashExch(0).Checked = True
            grbCash.Height = 29
            grbCash.Width = 122
            optCashExch(0).Text = "NSE"
            optCashExch(1).Text = "BSE"
            optCashExch(0).Left = 7
            optCashExch(0).Top = 7
            optCashExch(1).Left = optCashExch(0).Left + optCashExch(0).Width + 4
            optCashExch(1).Top = optCashExch(0).Top
            lblLabels(0).Text = "Tyep"
            lblLabels(0).Left = 4
            lblLabels(0).Top = 47
            grbGroup1.Controls.Add(lblClientID)
            grbGroup1.Controls.Add(quavotraClientID)
            lblLabels(1).Text = "Scrip"
            lblLabels(1).Left = 4
            lblLabels(1).Top = 71
            lblLabels(2).Text = "Quantity"
            lblLabels(2).Left = 4
            lblLabels(2).Top = 96
            lblLabels(3).Text = "DiscQty"
            lblLabels(3).Left = 139
            lblLabels(3).Top = 96
            lblLabels(4).Text = "Trigger Price"
            lblLabels(4).Left = 115
            lblLabels(4).Top = 121
            lblLabels(5).Text = "Limit Price"
            lblLabels(5).Left = 128
            lblLabels(5).Top = 148
            ' cmbExch moves into the cash group, since the side it shows is the cash leg's side.
            grbGroup1.Controls.Add(cmbExch)
            cmbExch.Left = 55
            cmbExch.Top = 44
            cmbExch.Width = 65
            quavotraCashScrip = New QUAVOTRA
            quavotraCashQty = New QUAVOTRA
            quavotraCashDiscQty = New QUAVOTRA
            quavotraCashTrigPrice = New QUAVOTRA
            quavotraCashLimPrice = New QUAVOTRA
            grbGroup1.Controls.Add(quavotraCashScrip)
            grbGroup1.Controls.Add(quavotraCashQty)
            grbGroup1.Controls.Add(quavotraCashDiscQty)
            grbGroup1.Controls.Add(quavotraCashTrigPrice)
            grbGroup1.Controls.Add(quavotraCashLimPrice)
            quavotraCashScrip.CaseType = QUAVOTRA.eCase.UPPER
            quavotraCashQty.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraCashDiscQty.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraCashTrigPrice.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraCashTrigPrice.DecimalPlaces = 2
            quavotraCashLimPrice.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraCashDiscQty.TextAlign = HorizontalAlignment.Right
            quavotraCashLimPrice.TextAlign = HorizontalAlignment.Right
            quavotraCashQty.TextAlign = HorizontalAlignment.Right
            quavotraCashTrigPrice.TextAlign = HorizontalAlignment.Right
            quavotraCashScrip.Left = 55
            quavotraCashScrip.Top = 69
            quavotraCashScrip.Width = 199
            quavotraCashScrip.Height = 20
            quavotraCashQty.Left = 55
            quavotraCashQty.Top = 93
            quavotraCashQty.Width = 71
            quavotraCashQty.Height = 20
            quavotraCashDiscQty.Left = 184
            quavotraCashDiscQty.Top = 93
            quavotraCashDiscQty.Width = 70
            quavotraCashDiscQty.Height = 20
            quavotraCashTrigPrice.Left = 184
            quavotraCashTrigPrice.Top = 118
            quavotraCashTrigPrice.Width = 70
            quavotraCashTrigPrice.Height = 20
            quavotraCashLimPrice.Left = 184
            quavotraCashLimPrice.Top = 143
            quavotraCashLimPrice.Width = 70
            quavotraCashLimPrice.Height = 20
            ' Scrip, quantity, limit and trigger are locked, and the disclosed quantity box stays
            ' open for input.
            quavotraCashScrip.Enabled = False
            quavotraCashQty.Enabled = False
            quavotraCashLimPrice.Enabled = False
            quavotraCashTrigPrice.Enabled = False
            grbGroup1.Controls.Add(chkCash(0))
            chkCash(0).Text = "Stop Loss Order"
            chkCash(0).Left = 8
            chkCash(0).Top = 119
            ' Checking Stop Loss Order enables the trigger box; unchecking disables it and resets
            ' it to 0.
            AddHandler chkCash(0).CheckedChanged, AddressOf chkCashStopLossOrder
            lblClientID.Text = "Client Coede"
            lblClientID.Left = cmbExch.Left + cmbExch.Width + 3
            lblClientID.AutoSize = True
            lblClientID.Top = lblLabels(0).Top

            quavotraClientID.Left = lblClientID.Left + lblClientID.Width + 2
            quavotraClientID.Top = lblClientID.Top
            quavotraClientID.Width = 72
            quavotraClientID.Height = 20

            grbFO.Controls.Add(optCashMkt(0))
            grbFO.Controls.Add(optCashMkt(1))
            optCashMkt(0).AutoSize = True
            optCashMkt(1).AutoSize = True
            grbFO.Left = 8
            grbFO.Top = 139
            grbFO.Width = 116
            grbFO.Height = 26
            optCashMkt(0).Text = "Market"
            optCashMkt(0).Left = 4
            optCashMkt(0).Top = 7
            optCashMkt(0).Checked = True
            optCashMkt(1).Text = "Limit"
            optCashMkt(1).Left = optCashMkt(0).Width + optCashMkt(0).Left + 4
            optCashMkt(1).Top = optCashMkt(0).Top
            ' Market is checked first, so the cash limit box stays disabled until Limit is chosen.
            ' In Market mode the order uses m_dCashPrice.
            AddHandler optCashMkt(0).CheckedChanged, AddressOf optCashMarket_CheckedChange
            grbGroup1.Controls.Add(chkCash(1))
            chkCash(1).Text = "IOC"
            chkCash(1).Left = 8
            chkCash(1).Top = 171
            grbGroup2.Controls.Add(grbFOMarket)
            lblLabels(6).Text = "Instrument"
            lblLabels(6).Left = 4
            lblLabels(6).Top = 22
            lblLabels(7).Text = "Scrip"
            lblLabels(7).Left = 4
            lblLabels(7).Top = 47
            lblLabels(8).Text = "Expiry"
            lblLabels(8).Left = 4
            lblLabels(8).Top = 69
            lblLabels(9).Text = "Opt Type"
            lblLabels(9).Left = 4
            lblLabels(9).Top = 95
            lblLabels(10).Text = "Strike Price"
            lblLabels(10).Left = 141
            lblLabels(10).Top = 95
            lblLabels(11).Text = "Quantity"
            lblLabels(11).Left = 4
            lblLabels(11).Top = 120
            lblLabels(12).Text = "Limit Price"
            lblLabels(12).Left = 141
            lblLabels(12).Top = 146
            lblLabels(13).Text = "Trigger Price"
            lblLabels(13).Left = 128
            lblLabels(13).Top = 172
            quavotraFOInstrument = New QUAVOTRA
            quavotraFOScrip = New QUAVOTRA
            quavotraFOExpiry = New QUAVOTRA
            quavotraFOOptType = New QUAVOTRA
            quavotraFOStrikePrice = New QUAVOTRA
            quavotraFOTrigPrice = New QUAVOTRA
            quavotraFOLimPrice = New QUAVOTRA
            grbGroup2.Controls.Add(quavotraFOInstrument)
            grbGroup2.Controls.Add(quavotraFOScrip)
            grbGroup2.Controls.Add(quavotraFOExpiry)
            grbGroup2.Controls.Add(quavotraFOOptType)
            grbGroup2.Controls.Add(quavotraFOStrikePrice)
            grbGroup2.Controls.Add(quavotraFOTrigPrice)
            grbGroup2.Controls.Add(quavotraFOLimPrice)
            quavotraFOInstrument.CaseType = QUAVOTRA.eCase.UPPER
            quavotraFOScrip.CaseType = QUAVOTRA.eCase.UPPER
            quavotraFOExpiry.CaseType = QUAVOTRA.eCase.UPPER
            quavotraFOOptType.CaseType = QUAVOTRA.eCase.UPPER
            quavotraFOStrikePrice.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraFOTrigPrice.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraFOTrigPrice.DecimalPlaces = 2
            quavotraFOLimPrice.DataType = QUAVOTRA.MyStringType.Numeric
            quavotraFOLimPrice.DecimalPlaces = 2
            quavotraFOInstrument.Left = 66
            quavotraFOInstrument.Top = 20
            quavotraFOInstrument.Width = 87
            quavotraFOScrip.Left = 66
            quavotraFOScrip.Top = 44
            quavotraFOScrip.Width = 173
            quavotraFOExpiry.Left = 66
            quavotraFOExpiry.Top = 69
            quavotraFOExpiry.Width = 73
            quavotraFOOptType.Left = 66
            quavotraFOOptType.Top = 93
            quavotraFOOptType.Width = 73
            quavotraFOStrikePrice.Left = 201
            quavotraFOStrikePrice.Top = 93
            quavotraFOStrikePrice.Width = 67
            quavotraFOLimPrice.Left = 201
            quavotraFOLimPrice.Top = 144
            quavotraFOLimPrice.Width = 67
            quavotraFOTrigPrice.Left = 201
            quavotraFOTrigPrice.Top = 169
            quavotraFOTrigPrice.Width = 67
            grbGroup2.Controls.Add(nupFOQty)
            nupFOQty.Width = 73
            nupFOQty.Top = 118
            nupFOQty.Left = quavotraFOOptType.Left
            ' ReadOnly blocks typing, but the arrows still step by the lot size set in
            ' SetValueInHaggingWin, keeping the quantity a multiple of the lot.
            nupFOQty.ReadOnly = True
            nupFOQty.BackColor = Color.White
            quavotraFOOptType.Enabled = False
            quavotraFOStrikePrice.Enabled = False
            quavotraFOExpiry.Enabled = False
            quavotraFOScrip.Enabled = False
            quavotraFOInstrument.Enabled = False
            quavotraFOTrigPrice.Enabled = False
            quavotraFOLimPrice.Enabled = False
            grbFOMarket.Left = 8
            grbFOMarket.Top = 138
            grbFOMarket.Width = 116
            grbFOMarket.Height = 26
            grbFOMarket.Controls.Add(optFOMkt(0))
            grbFOMarket.Controls.Add(optFOMkt(1))
            optFOMkt(0).AutoSize = True
            optFOMkt(1).AutoSize = True
            optFOMkt(0).Text = "Market"
            optFOMkt(0).Left = 4
            optFOMkt(0).Top = 7
            optFOMkt(1).Text = "Limit"
            optFOMkt(1).Left = optFOMkt(0).Left + optFOMkt(0).Width + 4
            optFOMkt(1).Top = 7
            AddHandler optFOMkt(0).CheckedChanged, AddressOf optFOMarket_CheckedChange
            grbGroup2.Controls.Add(chkFO(0))
            grbGroup2.Controls.Add(chkFO(1))
            chkFO(0).Text = "Stop Loss Order"
            chkFO(0).Left = 9
            chkFO(0).Top = 170
            chkFO(1).Text = "IOC"
            chkFO(1).Left = 9
            chkFO(1).Top = 193
            AddHandler chkFO(0).CheckedChanged, AddressOf chkFOStopLoss_CheckedChage
            nupFOQty.TextAlign = HorizontalAlignment.Right
            quavotraFOLimPrice.TextAlign = HorizontalAlignment.Right
            quavotraFOTrigPrice.TextAlign = HorizontalAlignment.Right
            ' Enter presses Place, and Escape presses Close, whose handler closes the form.
            Me.AcceptButton = btnOk
            Me.CancelButton = btnCancel
            btnOk.Text = "&Place"
            btnCancel.Text = "Close"
            ' Client codes autocomplete from g_ClientCodeForAutoFill and are forced to upper case.
            quavotraClientID.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientID.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientID.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientID.CaseType = QUAVOTRA.eCase.UPPER
            ' Broker users do not type a client code: the box is hidden, and
            ' PlaceOrderForHagginWin uses g_ClientCode instead.
            If GlobalParam.iClientType = ClientType.Broker Then
                lblClientID.Visible = False
                quavotraClientID.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "All Common Function For This Form(Load, Place Order)"
    ''' <summary>
    ''' Resets the info window captions and clears the detail text. It is also used after failed
    ''' lookups to drop the previous security's detail. Labels 5 and 7 are not touched here.
    ''' </summary>
    Private Sub SecurityInfo()
        Try
            lblLabels(0).Text = "Exch."
            lblLabels(1).Text = "Token"
            lblLabels(2).Text = "Symbil"
            lblLabels(3).Text = "Sr/Grp"
            lblLabels(4).Text = "Margin % "
            lblLabels(6).Text = "ISIN : "
            lblLabel5.Text = "DPR :"
            quavotraSecurityDetail.Text = ""
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Buttons Common Clicks"
    ''' <summary>
    ''' Closes for the password request and order layouts only.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Or m_NewFormType = OpenFormType.ForgetPasswordForClient Then
                Me.Close()
            ElseIf m_NewFormType = OpenFormType.ChangePassword Then
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Ok dispatches by layout: manager request, client request or order placement.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Then
                ActionOnForgetPassword()
            ElseIf m_NewFormType = OpenFormType.ForgetPasswordForClient Then
                ActionOnForgetPasswordForClient()
            ElseIf m_NewFormType = OpenFormType.ChangePassword Then
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                PlaceOrderForHagginWin()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the three text fields in order and focuses the first empty one; the date picker
    ''' always holds a value. The date goes as yyyyMMdd and the codes are upper-cased. The reply
    ''' text is shown as it comes.
    ''' </summary>
    Private Sub ActionOnForgetPasswordForClient()
        Try
            If quavotraClientID.Text.Trim = "" Then
                MsgBox("Please enter the client code", MsgBoxStyle.Information, "Trader Terminal")
                quavotraClientID.Focus()
                Return
            End If
            If quavotraPANNo.Text.Trim = "" Then
                MsgBox("Please enter the PAN No.", MsgBoxStyle.Information, "Trader Terminal")
                quavotraPANNo.Focus()
                Return
            End If
            If quavotraMobileNo.Text.Trim = "" Then
                MsgBox("Please enter the Mobile No", MsgBoxStyle.Information, "Trader Terminal")
                quavotraMobileNo.Focus()
                Return
            End If
            ' Both buttons are disabled during the blocking call so it cannot be sent twice. They
            ' are re-enabled on return or after an exception.
            btnOk.Enabled = False
            btnCancel.Enabled = False
            Application.DoEvents()
            Dim ForgetPassword As String = WebSerMethod.SendForgotPasswordReqForClient(UCase(quavotraClientID.Text.Trim), UCase(quavotraPANNo.Text.Trim), Format(dtbDOB.Value, "yyyyMMdd"), quavotraMobileNo.Text.Trim)
            MsgBox(ForgetPassword, MsgBoxStyle.Information, "Trader Terminal")
            btnOk.Enabled = True
            btnCancel.Enabled = True
        Catch ex As Exception
            btnOk.Enabled = True
            btnCancel.Enabled = True
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Property In Client Info."
    ''' <summary>
    ''' In the info window a new exchange clears the three boxes and rebuilds the layout for that
    ''' exchange. In the order window the index sets the derivative side: index 0 (BUY shown) gives
    ''' SELL, and any other index gives BUY. The buying leg's group turns green and the selling
    ''' leg's brown.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        Try
            If m_NewFormType <> OpenFormType.HaggingWindow Then
                quavotraMobileNo.Text = ""
                quavotraPANNo.Text = ""
                quavotraGr.Text = ""
                If m_NewFormType = OpenFormType.SecurityInfoWind Then
                    UpdateSecurityWindow()
                End If
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                m_BuyOrSell = IIf(cmbExch.SelectedIndex = 0, OrderBuySell.SELL, OrderBuySell.BUY)
                If m_BuyOrSell = OrderBuySell.BUY Then
                    grbGroup2.BackColor = Color.Green
                    grbGroup1.BackColor = Color.Brown
                Else
                    grbGroup2.BackColor = Color.Brown
                    grbGroup1.BackColor = Color.Green
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Tears down the info window except cmbExch and rebuilds it for the selected exchange: the
    ''' first two items get the equity layout, the last two the commodity layout. The stored token,
    ''' symbol, series and previous-symbol guard are cleared first. As a result, the rebuild's
    ''' SendRequest sends nothing and the next typed symbol is looked up.
    ''' </summary>
    Private Sub UpdateSecurityWindow()
        Try
            Dim iIndx As Integer
            Dim sExch As String = cmbExch.Text
            ' The loop runs from the last index down, because removing a control shifts the
            ' indices of the controls after it.
            For iIndx = Me.Controls.Count - 1 To 0 Step -1
                Dim c As Control = CType(Me.Controls.Item(iIndx), Control)
                If c.Name <> "cmbExch" Then
                    Me.Controls.Remove(c)
                    ' Boxes reused by the next layout are kept; the rest are rebuilt, so release them.
                    If c IsNot quavotraMobileNo AndAlso c IsNot quavotraPANNo AndAlso c IsNot quavotraGr AndAlso c IsNot lblLabel5 Then
                        c.Dispose()
                    End If
                End If
            Next iIndx
            m_lToken = 0
            m_sScripName = ""
            m_sCashSeries = ""
            m_PreviousScripName = ""
            If (sExch = "NSE") Or (sExch = "BSE") Then
                SecurInfoWinEquity()
            ElseIf (sExch = "NCDEX") Or (sExch = "MCX") Then
                SecurInfoWinCommodity()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Although this handles the token box, the lookup uses the symbol and series boxes, not the
    ''' token. It runs only in the info window, when both are filled and the symbol differs from
    ''' m_PreviousScripName.
    ''' </summary>
    Private Sub quavotraMobileNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraMobileNo.LostFocus
        Try
            If (m_NewFormType = OpenFormType.SecurityInfoWind) And Not (quavotraPANNo.Text.Trim = "") And Not (quavotraGr.Text.Trim = "") And Not (quavotraPANNo.Text.Trim = m_PreviousScripName) Then
                Dim lDr() As DataRow
                Dim strCriteria As String = ""
                ' The criteria are filter text over g_DSScripMaster, for example Name='ABC' AND
                ' Series='XX'.
                strCriteria += "Name='" & quavotraPANNo.Text.Trim & "' AND Series='" & quavotraGr.Text.Trim & "'"
                lDr = GetDataRow(g_DSScripMaster, strCriteria)
                If lDr.GetUpperBound(0) >= 0 Then
                    ' The exchange index is set before the boxes are filled. If it changes,
                    ' cmbExch_SelectedIndexChanged clears and rebuilds the window first, and the
                    ' row's values then land in the rebuilt boxes.
                    If lDr(0).Item("Exch") = "N" Then
                        cmbExch.SelectedIndex = 0
                    ElseIf lDr(0).Item("Exch") = "B" Then
                        cmbExch.SelectedIndex = 1
                    ElseIf lDr(0).Item("Exch") = "M" Then
                        cmbExch.SelectedIndex = 2
                    End If
                    m_sExch = lDr(0).Item("Exch")
                    m_sExchType = lDr(0).Item("ExchType")
                    quavotraMobileNo.Text = lDr(0).Item("ScripCode")
                    quavotraGr.Text = lDr(0).Item("Series")
                    quavotraPANNo.Text = lDr(0).Item("Name")
                    m_lToken = lDr(0).Item("ScripCode")
                    Try
                        m_DeriTickSize = lDr(0).Item("TickSize")
                    Catch ex As Exception
                        m_DeriTickSize = IIf(lDr(0).Item("Exch") = "N", 5, 1)
                    End Try
                    ' The detail request uses m_lToken, m_sExch and m_sExchType, all set from the
                    ' matched row above.
                    SendReqForScripDetail()
                Else
                    MsgBox("Scrip does not exist !")
                    SecurityInfo()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Symbol lookup for the info window. It blanks m_sScripName so SendRequest stops re-sending
    ''' the caller's symbol, then searches only when the text changed since the last lookup. A hit
    ''' fills the token, series and exchange fields and, for the index-2 exchange, the expiry list
    ''' before requesting detail.
    ''' </summary>
    Private Sub quavotraPANNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPANNo.LostFocus
        Try
            If m_NewFormType = OpenFormType.SecurityInfoWind Then
                Dim lDr() As DataRow
                Dim strCriteria As String = ""
                m_sScripName = ""
                If Not (quavotraPANNo.Text.Trim = "") And Not (quavotraPANNo.Text.Trim = m_PreviousScripName) Then
                    m_PreviousScripName = quavotraPANNo.Text.Trim
                    ' For the index-2 exchange the filter matches names that begin with the typed
                    ' text and a space: typing ABC matches ABC 1 and ABC 2, but not ABCD 1 or a
                    ' bare ABC. Other exchanges need an exact name. The exchange letter is the
                    ' first character of the combo text.
                    If cmbExch.Text = "MCX" Then
                        strCriteria = "Name like '" & quavotraPANNo.Text & " %' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
                    Else
                        strCriteria = "Name='" & quavotraPANNo.Text & "' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
                    End If
                    lDr = GetDataRow(g_DSScripMaster, strCriteria)
                    If lDr.GetUpperBound(0) >= 0 Then
                        m_sExch = lDr(0).Item("Exch")
                        m_sExchType = lDr(0).Item("ExchType")
                        quavotraMobileNo.Text = lDr(0).Item("ScripCode")
                        quavotraGr.Text = lDr(0).Item("Series")
                        m_PreviousSeries = quavotraGr.Text
                        m_lToken = lDr(0).Item("ScripCode")
                        Try
                            m_DeriTickSize = lDr(0).Item("TickSize")
                        Catch ex As Exception
                            m_DeriTickSize = IIf(lDr(0).Item("Exch") = "N", 5, 1)
                        End Try
                        If cmbExch.Text = "MCX" Then
                            ' The list gets a leading blank item, then one ddMMMyyyy entry per
                            ' matched row with a positive Expiry. Rows with a zero or negative
                            ' Expiry are skipped.
                            cmbExpiry.Items.Clear()
                            cmbExpiry.Items.Add("")
                            Dim i As Integer
                            For i = 0 To lDr.GetUpperBound(0)
                                If lDr(i).Item("Expiry") > 0 Then
                                    cmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(lDr(i).Item("Expiry")), "ddMMMyyyy"))
                                End If
                            Next
                        End If
                        SendReqForScripDetail()
                    Else
                        MsgBox("Scrip does not exist !")
                        quavotraGr.Text = ""
                        SecurityInfo()
                        m_PreviousScripName = ""
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills cmbExpiry for the symbol already in quavotraPANNo without requesting detail.
    ''' m_PreviousScripName is set so the next LostFocus does not repeat the lookup.
    ''' </summary>
    Private Sub FillCommodityData()
        Try
            Dim lDr() As DataRow
            Dim strCriteria As String = ""
            m_PreviousScripName = quavotraPANNo.Text.Trim
            strCriteria = "Name like '" & quavotraPANNo.Text & " %' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
            lDr = GetDataRow(g_DSScripMaster, strCriteria)
            If lDr.GetUpperBound(0) >= 0 Then
                ' The list is filled only when the exchange text is one of the last two exchange
                ' items. The filter is the same prefix-and-space match used by
                ' quavotraPANNo_LostFocus.
                If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Then
                    cmbExpiry.Items.Clear()
                    cmbExpiry.Items.Add("")
                    Dim iIndex As Integer
                    For iIndex = 0 To lDr.GetUpperBound(0)
                        If lDr(iIndex).Item("Expiry") > 0 Then
                            cmbExpiry.Items.Add(Format(SecondsFrom1980ToDt(lDr(iIndex).Item("Expiry")), "ddMMMyyyy"))
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Series lookup. It runs in the info window when symbol and series are filled and the series
    ''' differs from m_PreviousSeries. It then does the same exchange sync and refill as
    ''' quavotraMobileNo_LostFocus.
    ''' </summary>
    Private Sub quavotraGr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraGr.LostFocus
        Try
            If m_NewFormType = OpenFormType.SecurityInfoWind Then
                Dim lDr() As DataRow
                Dim strCriteria As String = ""
                If Not (quavotraPANNo.Text.Trim = "") And Not (quavotraGr.Text.Trim = "") And Not (quavotraGr.Text.Trim = m_PreviousSeries) Then
                    strCriteria += "Name='" & quavotraPANNo.Text.Trim & "' AND Series='" & quavotraGr.Text.Trim & "'"
                    lDr = GetDataRow(g_DSScripMaster, strCriteria)
                    If lDr.GetUpperBound(0) >= 0 Then
                        If lDr(0).Item("Exch") = "N" Then
                            cmbExch.SelectedIndex = 0
                        ElseIf lDr(0).Item("Exch") = "B" Then
                            cmbExch.SelectedIndex = 1
                        ElseIf lDr(0).Item("Exch") = "M" Then
                            cmbExch.SelectedIndex = 2
                        End If
                        m_sExch = lDr(0).Item("Exch")
                        m_sExchType = lDr(0).Item("ExchType")
                        quavotraMobileNo.Text = lDr(0).Item("ScripCode")
                        quavotraGr.Text = lDr(0).Item("Series")
                        quavotraPANNo.Text = lDr(0).Item("Name")
                        m_lToken = lDr(0).Item("ScripCode")
                        Try
                            m_DeriTickSize = lDr(0).Item("TickSize")
                        Catch ex As Exception
                            m_DeriTickSize = IIf(lDr(0).Item("Exch") = "N", 5, 1)
                        End Try
                        SendReqForScripDetail()
                    Else
                        ' A miss clears the series, the token and the series guard, so retyping
                        ' the same series searches again.
                        MsgBox("Scrip does not exist !")
                        quavotraGr.Text = ""
                        quavotraMobileNo.Text = ""
                        m_PreviousSeries = ""
                        SecurityInfo()
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the order window from a derivative scrip code and its price. The derivative row
    ''' supplies the derivative side and the lot-based quantity. The cash row is then found from the
    ''' first word of the derivative name on exchange N, type C, and its latest broadcast quote sets
    ''' the cash price. An unknown scrip code leaves the window untouched apart from m_lToken.
    ''' </summary>
    Public Sub SetValueInHaggingWin(ByVal lScripCode As Long, ByVal dFoPrice As Double)
        Try
            Dim bdr As BcastData
            Dim lDr() As DataRow
            m_lToken = lScripCode
            Dim strCriteria As String = "ScripCode=" & lScripCode
            lDr = GetDataRow(g_DSScripMaster, strCriteria)
            If lDr.GetUpperBound(0) < 0 Then Exit Sub
            quavotraFOScrip.Text = lDr(0).Item("Name")
            ' The instrument type comes from getInstrumentType for the code. The expiry is shown
            ' as dd/MMM/yyyy from the seconds-based Expiry column through SecondsFrom1980ToDt.
            quavotraFOInstrument.Text = getInstrumentType(lScripCode)
            quavotraFOExpiry.Text = Format(SecondsFrom1980ToDt(lDr(0).Item("Expiry")), "dd/MMM/yyyy")
            ' Set the bounds before Value, because the spinner rejects a Value outside
            ' Minimum..Maximum. With MktLot 50 the quantity runs from 50 to 5000 in steps of 50
            ' and starts at one lot. Setting Value raises nupFOQty_ValueChanged, which copies the
            ' quantity into quavotraCashQty.
            nupFOQty.Minimum = lDr(0).Item("MktLot")
            nupFOQty.Maximum = lDr(0).Item("MktLot") * 100
            nupFOQty.Increment = lDr(0).Item("MktLot")
            nupFOQty.Value = lDr(0).Item("MktLot")
            Try
                m_DeriTickSize = lDr(0).Item("TickSize")
            Catch ex As Exception
                m_DeriTickSize = IIf(lDr(0).Item("Exch") = "N", 5, 1)
            End Try
            ' Checking Market raises optFOMarket_CheckedChange, which disables the derivative
            ' limit box. The given price is still shown in it and used by SendOrderForDeri.
            optFOMkt(0).Checked = True
            quavotraFOLimPrice.Text = CStr(dFoPrice)
            m_dFoPrice = dFoPrice
            ' The cash symbol is the first space-separated word of the derivative name, for
            ' example ABC from ABC 1 2.
            Dim strCashScripName As String = Split(quavotraFOScrip.Text.Trim, " ")(0)
            quavotraClientID.Text = m_sClientCode
            quavotraCashScrip.Text = strCashScripName
            strCriteria = "Name ='" & strCashScripName & "' AND Exch='N' AND Exchtype='C'"
            lDr = GetDataRow(g_DSScripMaster, strCriteria)
            If lDr.GetUpperBound(0) >= 0 Then
                m_lCashToken = lDr(0).Item("ScripCode")
                m_TradeForTrade = lDr(0).Item("TradeForTrade")
                m_sCashSeries = lDr(0).Item("Series")
                Try
                    m_CashTickSize = lDr(0).Item("TickSize")
                Catch ex As Exception
                    m_CashTickSize = IIf(lDr(0).Item("Exch") = "N", 5, 1)
                End Try
                quavotraCashQty.Text = nupFOQty.Value
                Dim indx As Short
                ' Broadcast entries are keyed by the token followed by the exchange and type
                ' letters; for example, token 1234 on N, C gives 1234NC. A negative index means no
                ' entry was found, and the limit box keeps its current text.
                indx = alBCastScripCodes.IndexOf(m_lCashToken & lDr(0).Item("Exch") & lDr(0).Item("ExchType"))
                If Not indx < 0 Then
                    bdr = alBCastdata(indx)
                    ' The cash price comes from the latest broadcast: the bid rate when
                    ' m_BuyOrSell is BUY (the cash leg sells), the offer rate otherwise. A zero or
                    ' negative quote falls back to the close.
                    If m_BuyOrSell = OrderBuySell.BUY Then
                        quavotraCashLimPrice.Text = CStr(bdr.BidRate)
                    Else
                        quavotraCashLimPrice.Text = CStr(bdr.OffRate)
                    End If
                    If TextToDouble(quavotraCashLimPrice.Text) <= 0 Then
                        quavotraCashLimPrice.Text = CStr(bdr.Close)
                    End If
                End If
                ' Captured after any fallback, so a market cash order uses this quote rather than
                ' later edits to the box.
                m_dCashPrice = TextToDouble(quavotraCashLimPrice.Text)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enables the cash trigger box only while Stop Loss Order is checked. Unchecking writes 0, so
    ''' the disabled box holds no earlier trigger.
    ''' </summary>
    Private Sub chkCashStopLossOrder(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If chkCash(0).Checked = True Then
                quavotraCashTrigPrice.Enabled = True
            Else
                quavotraCashTrigPrice.Enabled = False
                quavotraCashTrigPrice.Text = CStr(0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub optCashMarket_CheckedChange(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' The limit box is editable only in Limit mode.
            quavotraCashLimPrice.Enabled = Not optCashMkt(0).Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub chkFOStopLoss_CheckedChage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If chkFO(0).Checked = True Then
                quavotraFOTrigPrice.Enabled = True
            Else
                quavotraFOTrigPrice.Enabled = False
                quavotraFOTrigPrice.Text = CStr(0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub optFOMarket_CheckedChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            quavotraFOLimPrice.Enabled = Not optFOMkt(0).Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the cash quantity equal to the derivative quantity on every change.
    ''' </summary>
    Private Sub nupFOQty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupFOQty.ValueChanged
        Try
            quavotraCashQty.Text = nupFOQty.Value
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Places both legs. Validation runs first, and any failure returns with Place still enabled.
    ''' After the user confirms, each leg gets its own local order number and unique id. The cash
    ''' leg is sent and saved before the derivative leg, and the form closes with DialogResult OK.
    ''' The derivative leg is sent whether or not the cash send succeeded, and each leg is saved
    ''' only when its own send returns True.
    ''' </summary>
    Private Sub PlaceOrderForHagginWin()
        Try
            Dim strUniqueOrderID As String = ""
            UserActionLog("CommanForm", "PlaceOrderForHagginWin", g_OrderRequestCode)
            Dim oSender As OrderSender = New OrderSender
            ' Client validation is delegated to OrderSender.IsValidCondition with the literal
            ' codes N and C.
            If oSender.IsValidCondition(quavotraClientID.Text, "N", "C", 0, quavotraClientID, 0) = False Then
                Exit Sub
            End If
            If IsValidOrder(quavotraCashScrip, m_lCashToken, "N") = False Then Exit Sub
            If IsValidOrder(quavotraFOScrip, m_lToken, "N") = False Then Exit Sub
            ' C checks the cash limit and trigger and D the derivative ones; the quantity rules
            ' for each leg follow.
            If ValidEquityPrice("C") = False Then Exit Sub
            If ValidEquityPrice("D") = False Then Exit Sub
            If ValidationOnCashQty(quavotraCashQty, quavotraCashDiscQty, chkCash(1).Checked) = False Then Exit Sub
            If ValidationOnFOQty(nupFOQty) = False Then Exit Sub
            Dim iLocalOrderID As Long
            Dim iLocalFOOrderID As Long
            ' Place is disabled from here on. Only a No at the confirmation or an exception turns
            ' it back on, since a successful run closes the form.
            btnOk.Enabled = False
            If Not m_TradeForTrade = "" Then
                If m_TradeForTrade = "Y" Then
                    MsgBox("This is a trade to trade scrip. Any transaction will be considered as delivery transaction", MsgBoxStyle.Information, "Message")
                End If
            End If
            frmMDI.ChangeManagerMapping(quavotraClientID.Text.Trim)
            If GlobalParam.iClientType = ClientType.Broker Then
                m_sClientCode = g_ClientCode
            Else
                m_sClientCode = quavotraClientID.Text
            End If
            If MsgBox("Are you sure, you want to place the hagging orders", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Trader Terminal") = MsgBoxResult.No Then
                btnOk.Enabled = True
                Exit Sub
            End If
            ' The shared counter is raised once per leg, so the cash and derivative orders get
            ' consecutive local numbers.
            GlobalParam.MxLocalOrderID += 1
            iLocalOrderID = GlobalParam.MxLocalOrderID
            ' The unique id joins the trimmed request code, a ten-digit day, hour, minute, second
            ' and hundredths stamp, and the counter; for example, code R, stamp 0713050942 and
            ' counter 15 give R071305094215.
            strUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID
            If SendOrderForCash(iLocalOrderID, True, strUniqueOrderID) Then
                SavePlaceOrder1(iLocalOrderID, optCashMkt(0).Checked, chkCash(0).Checked, m_lCashToken, "P", quavotraCashScrip.Text, cmbExch.Text, CLng(TextToDouble(quavotraCashQty.Text)), TextToDouble(quavotraCashLimPrice.Text), TextToDouble(quavotraCashTrigPrice.Text), "C", CLng(TextToDouble(quavotraCashDiscQty.Text)), "N", False, "D", strUniqueOrderID, Custom.OrderValidity.Day, GetDate)
            End If
            Application.DoEvents()
            GlobalParam.MxLocalOrderID += 1
            iLocalFOOrderID = GlobalParam.MxLocalOrderID
            strUniqueOrderID = g_OrderRequestCode.Trim & Format(GetDate, "ddHHmmssff") & GlobalParam.MxLocalOrderID
            If SendOrderForDeri(iLocalFOOrderID, True, strUniqueOrderID) Then
                Dim strBuySell As String = IIf(Me.m_BuyOrSell = OrderBuySell.BUY, "BUY", "SELL")
                SavePlaceOrder1(iLocalFOOrderID, optFOMkt(0).Checked, chkFO(0).Checked, m_lToken, "P", quavotraFOScrip.Text, strBuySell, CLng(TextToDouble(nupFOQty.Value)), TextToDouble(quavotraFOLimPrice.Text), TextToDouble(quavotraFOTrigPrice.Text), "D", 0, "N", False, "D", strUniqueOrderID, Custom.OrderValidity.Day, GetDate)
            End If
            ' For CA and dealer users, the client is added through AddClientInSupper and the
            ' mapping is refreshed after both legs.
            If (GlobalParam.iClientType = ClientType.CA) Or (GlobalParam.iClientType = ClientType.DEALER) Then
                If AddClientInSupper(quavotraClientID.Text.Trim) Then
                    quavotraClientID.Refresh()
                End If
                frmMDI.ChangeManagerMapping(quavotraClientID.Text.Trim)
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            btnOk.Enabled = True
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks a leg's symbol against g_DSScripMaster. A blank box or a missing row shows a message
    ''' through DispMsg and returns its result. With a non-zero scrip code the row must also match
    ''' that code, as in Name='ABC' AND Exch='N' AND ScripCode ='1234'; with 0, only name and
    ''' exchange are checked.
    ''' </summary>
    Private Function IsValidOrder(ByRef sScripName As QUAVOTRA, ByVal lScripCode As Long, ByVal sExch As String) As Boolean
        Dim strCriteria As String = ""
        If Trim(sScripName.Text) = "" Then
            Return DispMsg("Scrip cannot be blank", sScripName)
        End If
        Dim lDr() As DataRow
        Try
            strCriteria = "Name='" & Trim(sScripName.Text) & "' AND Exch='" & sExch & "'"
            If lScripCode <> 0 Then
                strCriteria += " AND ScripCode ='" & CStr(lScripCode) & "'"
            End If
            lDr = GetDataRow(g_DSScripMaster, strCriteria)
            If lDr.GetUpperBound(0) < 0 Then
                Return DispMsg("This is not a valid Symbol Name", sScripName)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Price check per leg through OrderSender.ValidationOnPrice. For the cash leg the side
    ''' argument is cmbExch.SelectedIndex (0 when BUY is shown); for the derivative leg it is 0 for
    ''' BUY and 1 otherwise. So in both, 0 means that leg buys. The exchange letter is B or N from
    ''' the cash options for cash, and N for the derivative.
    ''' </summary>
    Private Function ValidEquityPrice(ByVal sExchType As String) As Boolean
        Try
            If sExchType = "C" Then
                Dim objSender As New OrderSender
                Dim strExch As String = IIf(optCashExch(1).Checked = True, "B", "N")

                If objSender.ValidationOnPrice(quavotraCashLimPrice, quavotraCashTrigPrice, optCashMkt(1).Checked, chkCash(0).Checked, cmbExch.SelectedIndex, chkCash(1).Checked, strExch, m_lCashToken, m_CashTickSize) = False Then Return False
            ElseIf sExchType = "D" Then
                Dim objSender As New OrderSender
                If objSender.ValidationOnPrice(quavotraFOLimPrice, quavotraFOTrigPrice, optFOMkt(1).Checked, chkFO(0).Checked, IIf(m_BuyOrSell = OrderBuySell.BUY, 0, 1), chkFO(1).Checked, "N", m_lToken, m_DeriTickSize) = False Then Return False
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ValidEquityPrice = False
        End Try
    End Function
    ''' <summary>
    ''' Cash quantity rules: the quantity must be non-zero, and a disclosed quantity is not allowed
    ''' with IOC and cannot exceed the quantity. When given, it must be at least
    ''' GlobalParam.CashDiscQtyPercent percent. For example, with quantity 1000 and a 10 percent
    ''' floor, 50 (5 percent) is rejected and 100 passes.
    ''' </summary>
    Private Function ValidationOnCashQty(ByVal quavotraQty As QUAVOTRA, ByVal atbdiscQty As QUAVOTRA, ByVal bIOC As Boolean) As Boolean
        Dim lQuantity As Long = TextToDouble(quavotraQty.Text)
        Dim strEnterNumber As String = ""
        Try
            ' The zero check also protects the percentage division below.
            If lQuantity = 0 Then
                Return DispMsg("Invalid Order Qty : 0", quavotraQty)

            End If
            Dim lDISCloseQty As Long = TextToDouble(atbdiscQty.Text)
            If bIOC And lDISCloseQty > 0 Then
                Return DispMsg("Disclosed Quantity not allowed in IOC Order", atbdiscQty)
            End If
            If lDISCloseQty > lQuantity Then
                Return DispMsg("Disclosed Quantity can not be more than order Quantity", atbdiscQty)
            End If
            If (lDISCloseQty / lQuantity * 100 < GlobalParam.CashDiscQtyPercent) And (lDISCloseQty > 0) Then
                Return DispMsg("Disclosed Quantity should be atleast " & CStr(GlobalParam.CashDiscQtyPercent) & "% of Order Quantity", atbdiscQty)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    Private Function ValidationOnFOQty(ByVal nudQty As NumericUpDown) As Boolean
        Dim lQuantity As Long = TextToDouble(nudQty.Text)
        Try
            If lQuantity = 0 Then
                Return DispMsg("Invalid Order Qty : 0", nudQty)
            End If
            ' Minimum holds the lot size, so with a lot of 50 a quantity of 150 passes and 175 is
            ' rejected.
            If Not (lQuantity Mod nudQty.Minimum = 0) Then
                Return DispMsg("Not a valid lot size", nudQty)
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the cash leg with the side from cmbExch.Text, the cash series and the cash token.
    ''' Market orders carry m_dCashPrice and Limit orders the typed price. CInt on the token throws
    ''' OverflowException beyond the Int32 range, which the Catch turns into False.
    ''' </summary>
    Private Function SendOrderForCash(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        Try
            Dim dLimitPrice As Double
            If optCashMkt(0).Checked Then
                dLimitPrice = m_dCashPrice
            Else
                dLimitPrice = TextToDouble(quavotraCashLimPrice.Text)
            End If
            Dim objsender As New OrderSender
            Return objsender.CreateAndSendCashOrder(0, cmbExch.Text, quavotraCashScrip.Text, CLng(TextToDouble(quavotraCashQty.Text)), 0, 0, 0, 0, "N", m_sCashSeries, CLng(TextToDouble(quavotraCashDiscQty.Text)), optCashMkt(0).Checked, dLimitPrice, TextToDouble(quavotraCashTrigPrice.Text), chkCash(1).Checked, chkCash(0).Checked, CInt(m_lCashToken), "N", LocalOrderID, False, bIsDuplicateOrder, False, 0, "D", False, "", False, sUniqueOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the derivative leg with the side from m_BuyOrSell, the quantity from the spinner text,
    ''' the expiry from m_lFoExpiryDT, and the strike and option type boxes. The same Int32
    ''' narrowing of the token applies.
    ''' </summary>
    Private Function SendOrderForDeri(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean
        Try
            Dim objSender As OrderSender
            Dim strBuySell As String = IIf(Me.m_BuyOrSell = OrderBuySell.BUY, "BUY", "SELL")
            objSender = New OrderSender
            Return objSender.CreateAndSendFOOrder(0, strBuySell, quavotraFOScrip.Text, CLng(nupFOQty.Text), 0, 0, 0, 0, "N", "D", quavotraFOInstrument.Text, m_lFoExpiryDT, TextToDouble(quavotraFOStrikePrice.Text), quavotraFOOptType.Text, optFOMkt(0).Checked, TextToDouble(quavotraFOLimPrice.Text), TextToDouble(quavotraFOTrigPrice.Text), chkFO(1).Checked, chkFO(0).Checked, CInt(m_lToken), "N", LocalOrderID, False, bIsDuplicateOrder, False, 0, "", False, sUniqueOrderID)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "Update Client code from BroadCast msg from Multicast"
    ''' <summary>
    ''' Replaces the stored client code and the order window's client box; SetValueInHaggingWin also
    ''' copies m_sClientCode into that box.
    ''' </summary>
    Public Sub ChangeClientCode(ByVal sClientCode As String)
        Try
            m_sClientCode = sClientCode
            quavotraClientID.Text = m_sClientCode
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Scrip Detail"
    ''' <summary>
    ''' Every detail request goes through here, so m_lToken, m_sExch and m_sExchType must all
    ''' describe the same security before the call.
    ''' </summary>
    Private Sub SendReqForScripDetail()
        Try
            WebSerMethod.ReqForScripDetail(m_lToken, m_sExch, m_sExchType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parses a pipe-separated equity reply into the info window. Fields 0 to 9 are common: 0 name
    ''' line, 1 instrument type, 2 DPR, 3 market lot, 4 ISIN, 5 price tick, 6 and 8 the 52-week
    ''' dates, 7 and 9 their rates. An exchange starting with N reads fields 10 to 20, and the other
    ''' exchange reads 10 to 14. Too few fields raise IndexOutOfRangeException, which the Catch logs
    ''' with the labels partly filled.
    ''' </summary>
    Public Sub SetScripDetailInfoEquit(ByVal sData As String)
        Try
            Dim iIndex As Integer = -1
            If sData.Trim = "" Then Exit Sub
            Dim SplittedStr() As String = Split(sData, "|")
            If SplittedStr.GetUpperBound(0) >= 0 Then
                lblLabels(5).Text = SplittedStr(0)
                lblLabels(6).Text = "ISIN : " & SplittedStr(4)
                lblLabels(7).Text = "Instrument Type : " & SplittedStr(1)
                lblLabel5.Text = "DPR : " & SplittedStr(2)
                ' Dates arrive as eight characters (year, month, day) and are shown
                ' day/month/year; for example, 12345678 is shown as 78/56/1234.
                lbl52WeekHighOn.Text = "52 Week High On : " & SplittedStr(6).Substring(6, 2) & "/" & SplittedStr(6).Substring(4, 2) & "/" & SplittedStr(6).Substring(0, 4)
                lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 30
                ' Rates are shown with two decimals, for example 123.4 becomes 123.40.
                lbl52WeekHighRate.Text = "Rate : " & Format(CDbl(SplittedStr(7)), "#0.00")
                lbl52WeekLowOn.Text = "52 Week Low On : " & SplittedStr(8).Substring(6, 2) & "/" & SplittedStr(8).Substring(4, 2) & "/" & SplittedStr(8).Substring(0, 4)
                lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 30
                lbl52WeekLowRate.Text = "Rate : " & Format(CDbl(SplittedStr(9)), "#0.00")

                ' Columns are padded with Space(width - length): a market lot of 50 gets 12 spaces
                ' to fill 14. A value longer than its column makes the count negative, and Space
                ' then throws ArgumentException, which the Catch below handles.
                quavotraSecurityDetail.Text = "Market Lot : " & SplittedStr(3) & Space(14 - SplittedStr(3).Length)
                quavotraSecurityDetail.Text += "Price Tick : " & SplittedStr(5) & Space(10 - SplittedStr(5).Length)
                If cmbExch.Text.Trim.Substring(0, 1) = "N" Then
                    quavotraSecurityDetail.Text += "Issued Capital : " & Format(CDbl(SplittedStr(10)), "#0.00") & Space(13 - Format(CDbl(SplittedStr(10)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "Qty. Freeze% : " & Format(CDbl(SplittedStr(11)), "#0.00") & Space(9)

                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Face Value : " & Format(CDbl(SplittedStr(12)), "#0.00") & Space(11 - Format(CDbl(SplittedStr(12)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "AVM Buy : " & "0" & Space(13)
                    quavotraSecurityDetail.Text += "AVM Sell : " & "0" & Space(26)
                    quavotraSecurityDetail.Text += "Exp. Multiplier : "
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += "_______________________________________________________________________" & vbCrLf & vbCrLf
                    ' A date field equal to either spelling of the fixed placeholder is shown as
                    ' dashes instead.
                    If Not SplittedStr(13) = "1/1/1980" And Not SplittedStr(13) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Start Date : " & SplittedStr(13) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(14) = "1/1/1980" And Not SplittedStr(14) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Record Date : " & SplittedStr(14) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Record Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(19) = "1/1/1980" And Not SplittedStr(19) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "EX. Date : " & SplittedStr(19) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "EX. Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    If Not SplittedStr(15) = "01/01/1980" And Not SplittedStr(15) = "1/1/1980" Then
                        quavotraSecurityDetail.Text += "BC Start Date : " & SplittedStr(15) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(16) = "1/1/1980" And Not SplittedStr(16) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "BC End Date : " & SplittedStr(16) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC End Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    If Not SplittedStr(17) = "1/1/1980" And Not SplittedStr(17) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND Start Date : " & SplittedStr(17) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(18) = "1/1/1980" And Not SplittedStr(18) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND End Date : " & SplittedStr(18) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND End Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Purpose : " & SplittedStr(20) & Space(15)
                Else
                    ' The other exchange's layout shows the group name and AVM values from fields
                    ' 10 to 12 and the two ND dates from 13 and 14. Here a blank date also shows
                    ' dashes.
                    quavotraSecurityDetail.Text += "GroupName : " & SplittedStr(10) & Space(13 - SplittedStr(10).Length)
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "AVM Buy : " & SplittedStr(11) & Space(13 - SplittedStr(11).Length)
                    quavotraSecurityDetail.Text += "AVM Sell : " & SplittedStr(12) & Space(26 - SplittedStr(12).Length)
                    quavotraSecurityDetail.Text += "Exp. Multiplier : "
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += "_______________________________________________________________________" & vbCrLf & vbCrLf
                    If Not SplittedStr(13) = "1/1/1980" And Not SplittedStr(13) = "01/01/1980" And Not SplittedStr(13) = "" Then
                        quavotraSecurityDetail.Text += "ND Start Date : " & SplittedStr(13) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(14) = "1/1/1980" And Not SplittedStr(14) = "01/01/1980" And Not SplittedStr(14) = "" Then
                        quavotraSecurityDetail.Text += "ND End Date : " & SplittedStr(14) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND End Date : --/--/----" & Space(15)
                    End If
                End If
                ' The text is measured at the box width so wrapped lines count. The box gets that
                ' height plus 15, and the form grows to the box bottom plus 32.
                Dim objGraphic As Graphics = Me.CreateGraphics()
                Dim sizeD As SizeF = objGraphic.MeasureString(quavotraSecurityDetail.Text, quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                objGraphic.Dispose()
                quavotraSecurityDetail.Height = sizeD.ToSize.Height + 15
                Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 32
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parses a pipe-separated commodity reply. Fields: 0 name line, 1 lot size, 2 tick size in
    ''' hundredths, 3 daily range, 4 quantity unit, 5 delivery unit, 6 price quotation, 7 and 8 max
    ''' order value and size, 9 to 14 contract, tender and delivery dates, 15 to 18 margins, 20 and
    ''' 21 lifetime high and low, 22 and 23 margin type flags, 24 spread benefit.
    ''' </summary>
    Public Sub SetScripDetailInfoCommodity(ByVal sData As String)
        Try
            If sData.Trim = "" Then Exit Sub
            Dim SplittedStr() As String = Split(sData, "|")
            If SplittedStr.GetUpperBound(0) >= 0 Then
                lblLabels(5).Text = SplittedStr(0)
                lblLabels(6).Text = "Quantity Unit : " & SplittedStr(4) & " "
                lblLabels(7).Text = "Lot Size : " & SplittedStr(1) & " "
                ' Dividing by 100 turns the tick field into price units, so 5 becomes 0.05.
                lblLabel5.Text = "Tick Size: " & SplittedStr(2) / 100 & " "
                lbl52WeekHighOn.Text = "Price Quotation: " & SplittedStr(6) & " "
                lblLabels(4).Text = "Life Time High : " & SplittedStr(20)
                lblLabels(8).Text = "Life Time Low : " & SplittedStr(21)
                lbl52WeekLowOn.Text = "Delivery Unit : " & SplittedStr(5) & " "
                lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 5
                lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 40
                ' A negative max order value or size is shown as Unlimited.
                If CDbl(SplittedStr(7)) < 0 Then
                    lbl52WeekHighRate.Text = "Max Order Value: " & "Unlimited"
                Else
                    lbl52WeekHighRate.Text = "Max Order Value: " & SplittedStr(7) & " "
                End If
                If CDbl(SplittedStr(8)) < 0 Then
                    lbl52WeekLowRate.Text = "Max Order Size : " & "Unlimited "
                Else
                    lbl52WeekLowRate.Text = "Max Order Size : " & SplittedStr(8) & " "
                End If
                ' Maturity shows the expiry text the form was given, not a reply field.
                quavotraSecurityDetail.Text = "Daily price range: " & SplittedStr(3) & Space(SplittedStr(17).Length)
                quavotraSecurityDetail.Text += "     Maturity: " & m_sExpiry
                ' "NCDEX" also starts with "N", so it is excluded here and NCDEX replies take the
                ' Else together with MCX.
                If cmbExch.Text.Trim.Substring(0, 1) = "N" AndAlso cmbExch.Text.Trim <> "NCDEX" Then
                    quavotraSecurityDetail.Text += "Issued Capital : " & Format(CDbl(SplittedStr(10)), "#0.00") & Space(13 - Format(CDbl(SplittedStr(10)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "Qty. Freeze% : " & Format(CDbl(SplittedStr(11)), "#0.00") & Space(9)

                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Face Value : " & Format(CDbl(SplittedStr(12)), "#0.00") & Space(11 - Format(CDbl(SplittedStr(12)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "AVM Buy : " & "0" & Space(13)
                    quavotraSecurityDetail.Text += "AVM Sell : " & "0" & Space(26)
                    quavotraSecurityDetail.Text += "Exp. Multiplier : "
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += "_______________________________________________________________________" & vbCrLf & vbCrLf
                    If Not SplittedStr(13) = "1/1/1980" And Not SplittedStr(13) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Start Date : " & SplittedStr(13) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(14) = "1/1/1980" And Not SplittedStr(14) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Record Date : " & SplittedStr(14) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Record Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(19) = "1/1/1980" And Not SplittedStr(19) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "EX. Date : " & SplittedStr(19) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "EX. Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    If Not SplittedStr(15) = "01/01/1980" And Not SplittedStr(15) = "1/1/1980" Then
                        quavotraSecurityDetail.Text += "BC Start Date : " & SplittedStr(15) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(16) = "1/1/1980" And Not SplittedStr(16) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "BC End Date : " & SplittedStr(16) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC End Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    If Not SplittedStr(17) = "1/1/1980" And Not SplittedStr(17) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND Start Date : " & SplittedStr(17) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND Start Date : --/--/----" & Space(15)
                    End If
                    If Not SplittedStr(18) = "1/1/1980" And Not SplittedStr(18) = "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND End Date : " & SplittedStr(18) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND End Date : --/--/----" & Space(15)
                    End If
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Purpose : " & SplittedStr(20) & Space(15)
                Else
                    quavotraSecurityDetail.Text += ""
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += "__________________________________________________________________________" & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Contract Start Dt- " & SplittedStr(9) & "     "
                    quavotraSecurityDetail.Text += "Contract End Dt- " & SplittedStr(12) & "       " & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Tender Start Dt-  " & SplittedStr(10) & "      "
                    quavotraSecurityDetail.Text += "Tender End Dt-  " & SplittedStr(13) & "      " & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Del. Start Dt -  " & SplittedStr(11) & "          "
                    quavotraSecurityDetail.Text += "Del. End Dt -  " & SplittedStr(14) & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "____MCX Margin___________________________________________________________" & vbCrLf & vbCrLf

                    Dim strInitialBuyMarginType As String = ""
                    Dim strSpecialBuyMarginType As String = ""
                    ' A margin type flag of 1 appends a percent sign to the matching margin; any
                    ' other value shows the plain number.
                    If CDbl(SplittedStr(22)) = 1 Then strInitialBuyMarginType = "%"
                    If CDbl(SplittedStr(23)) = 1 Then strSpecialBuyMarginType = "%"
                    quavotraSecurityDetail.Text += "Initial Buy Margin : " & Format(TextToDouble(SplittedStr(15)), "#0.00") & strInitialBuyMarginType & "                     Special Buy Margin : " & Format(TextToDouble(SplittedStr(17)), "#0.00") & strSpecialBuyMarginType & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Initial Sell Margin : " & Format(TextToDouble(SplittedStr(16)), "#0.00") & strInitialBuyMarginType & "                     Special Sell Margin : " & Format(TextToDouble(SplittedStr(18)), "#0.00") & strSpecialBuyMarginType & vbCrLf & vbCrLf
                    ' Spread benefit reads NA for 0 and Available for any other value.
                    quavotraSecurityDetail.Text += "Spread Benefit : " & IIf(SplittedStr(24) = "0", "NA", "Available")
                End If
                ' As in the equity parser, the height is measured at the box width, here with 1
                ' pixel of slack for the box and 30 for the form.
                Dim objGraphic As Graphics = Me.CreateGraphics()
                Dim sizeD As SizeF = objGraphic.MeasureString(quavotraSecurityDetail.Text, quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                objGraphic.Dispose()
                quavotraSecurityDetail.Height = sizeD.ToSize.Height + 1
                Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 30
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Commodity CmbExpiry change"
    ''' <summary>
    ''' Handles an expiry change in the info window. SendRequest acts only while m_sScripName is
    ''' set. The contract is then found from the exchange, the symbol and the selected expiry text
    ''' through CreateDeriCondition, and its scrip code becomes the token for the detail request.
    ''' </summary>
    Private Sub cmbExpiry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpiry.SelectedIndexChanged
        Try
            If m_NewFormType = OpenFormType.SecurityInfoWind Then
                SendRequest()
                Dim lDr() As DataRow
                Dim strCriteria As String = ""
                strCriteria = CreateDeriCondition(SearchCriteriaType.ExchExpName, cmbExch.Text, quavotraPANNo.Text.Trim, cmbExpiry.Text, 0, "")
                lDr = GetDataRow(g_DSScripMaster, strCriteria)
                If lDr.GetUpperBound(0) >= 0 Then
                    quavotraMobileNo.Text = lDr(0).Item("ScripCode")
                    m_lToken = lDr(0).Item("ScripCode")
                    SendReqForScripDetail()
                Else
                    MsgBox("Scrip does not exist !")
                    ' A miss empties the expiry list and clears m_PreviousScripName, so the next
                    ' LostFocus on the symbol box rebuilds the list.
                    cmbExpiry.Items.Clear()
                    SecurityInfo()
                    m_PreviousScripName = ""
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class

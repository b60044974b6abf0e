' One dialog that builds its own layout at run time in one of five modes. NewFormType picks the
' mode, and for the two password modes RQType picks the request. The modes are: manager password
' help, client password help, a change-password panel, a security-information viewer and a two-leg
' order window. CommanForm_Load reads both values once, so they must be set before the form is
' shown, and each builder reuses the same shared controls under new captions. In the viewer, a
' lost-focus or expiry change looks the scrip up in g_DSScripMaster and stores its exchange
' letter, type and token. It then sends a detail request, whose pipe-separated reply is shown only
' if its trailing fields match those stored values. In the order window, SetValueInHaggingWin
' fills a derivative leg and a matching cash leg, and PlaceOrderForHagginWin validates both and
' sends them, with the cash side opposite to the derivative side.
Imports System.ComponentModel
Imports Functions.MyFunc
Imports TradeStationMain.Module1

Partial Public Class CommanForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Request kinds for the two password modes. The value picks the window title in Load and
    ''' decides in ActionOnForgetPassword whether a ResetPasswordReq call follows the server check.
    ''' It is also passed as its number to ResetPasswordReq, for example 2 for ResetPLM and 3 for
    ''' UnlockPWD.
    ''' </summary>
    Enum ReqType
        ForgetPWD = 1
        ResetPLM = 2
        UnlockPWD = 3
        DeactivateSecureTrade = 4
    End Enum

    ''' <summary>
    ''' Mode chosen through NewFormType. Load, KeyDown, both button handlers and every lost-focus
    ''' lookup branch on it, and the symbol, series, token and expiry lookups do nothing unless it
    ''' is SecurityInfoWind.
    ''' </summary>
    Private m_NewFormType As OpenFormType
    ''' <summary>
    ''' Side of the derivative leg in the order window. The cash leg sends cmbExch.Text as its side.
    ''' The change handler maps the BUY item at index 0 to SELL here and the SELL item at index 1 to
    ''' BUY, so the two legs always carry opposite sides.
    ''' </summary>
    Private m_BuyOrSell As OrderBuySell
    ''' <summary>
    ''' Symbol that SendRequest re-sends. UpdateSecurityWindow and every symbol lost-focus clear it,
    ''' sScripName and LoadSecurityInfo set it, and SendRequest does nothing while it is blank.
    ''' </summary>
    Private m_sScripName As String = ""
    ''' <summary>
    ''' Expiry text printed as Maturity in the commodity and MCX-SX detail. It holds a ddMMMyyyy
    ''' value built from the scrip master, the selected cmbExpiry text, a caller-supplied value
    ''' through Expiry, or blank when the master Expiry column is zero.
    ''' </summary>
    Private m_sExpiry As String = ""
    ''' <summary>
    ''' Series of the cash scrip. It is sent with the cash order and copied into quavotraGr by
    ''' SendRequest; SetValueInHaggingWin sets it from the cash lookup.
    ''' </summary>
    Private m_sCashSeries As String
    Private m_sFOSeries As String
    ''' <summary>
    ''' Exchange letter of the current scrip. A detail reply is used only if its fourth field from
    ''' the end equals this value, and getLastTradingDate keys on it together with the type and
    ''' token.
    ''' </summary>
    Private m_sExch As String
    ''' <summary>
    ''' Exchange type of the current scrip, such as C, D, U, X or S as tested in the filters and
    ''' reply dispatch. The third field from the end of a reply must equal it.
    ''' </summary>
    Private m_sExchType As String
    ''' <summary>
    ''' m_lToken is the scrip code of the viewed scrip or of the derivative leg, and replies must
    ''' carry it as their second-to-last field. m_lCashToken is the cash leg's code, used in
    ''' validation, in the cash order and in the broadcast lookup key.
    ''' </summary>
    Private m_lToken, m_lCashToken As Long
    ''' <summary>
    ''' Cash tick size handed to OrderSender.ValidationOnPrice. If the TickSize column cannot be
    ''' read, an N row falls back to 5 and any other row to 1.
    ''' </summary>
    Private m_CashTickSize As Integer
    ''' <summary>
    ''' Derivative tick size, filled the same way from every lookup. It is used for derivative price
    ''' validation.
    ''' </summary>
    Private m_DeriTickSize As Integer
    ''' <summary>
    ''' Last symbol searched for. A lost focus with the same text skips the lookup. An exchange
    ''' change or a failed search clears it, so the same text is searched again.
    ''' </summary>
    Private m_PreviousScripName As String
    ''' <summary>
    ''' Last series accepted, set by the symbol lookup. The series lost-focus searches only when the
    ''' typed series differs from it, and clears it on a failed search.
    ''' </summary>
    Private m_PreviousSeries As String
    Private m_sClientCode As String
    ''' <summary>
    ''' TradeForTrade flag of the cash scrip. A value of Y makes PlaceOrderForHagginWin show the
    ''' delivery notice before sending.
    ''' </summary>
    Private m_TradeForTrade As String
    ''' <summary>
    ''' Set only through FOExpiryDT and passed unchanged to CreateAndSend_FOOrder; nothing in the
    ''' window itself changes it.
    ''' </summary>
    Private m_lFoExpiryDT As Long
    ''' <summary>
    ''' Formatted last trading date printed in the commodity detail. It is filled from
    ''' getLastTradingDate by LoadSecurityInfo and by the commodity branch of the symbol lookup.
    ''' </summary>
    Private m_slastTradingdate As String = ""
    ''' <summary>
    ''' m_dCashPrice is the cash price captured by SetValueInHaggingWin, and SendOrderForCash sends
    ''' it when Market is chosen. m_dFoPrice keeps the derivative price passed to that same method.
    ''' </summary>
    Private m_dFoPrice, m_dCashPrice As Double

    Private m_IsChangeRequired As Boolean = False

    ''' <summary>
    ''' Request kind for the password modes, also reachable through ResetReqType. Load reads it to
    ''' title the window, so it must be set before the form is shown.
    ''' </summary>
    Public RQType As ReqType

    Public WriteOnly Property ChangeRequired() As Boolean
        Set(ByVal Value As Boolean)
            m_IsChangeRequired = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting the side colours the buying leg's group green and the other brown, then selects the
    ''' opposite side in cmbExch. The index assignment needs the BUY and SELL items that
    ''' HaggingWindow adds, so the form must already have loaded in order-window mode. If the index
    ''' changes, cmbExch_SelectedIndexChanged runs and derives the same side from it, so the field
    ''' and colours stay in step.
    ''' </summary>
    Public Property BuySell() As OrderBuySell
        Get
            Return m_BuyOrSell
        End Get
        Set(ByVal Value As OrderBuySell)
            m_BuyOrSell = Value
            If m_BuyOrSell = OrderBuySell.BUY Then
                Me.grbGroup2.BackColor = System.Drawing.Color.Green
                Me.grbGroup1.BackColor = System.Drawing.Color.Brown
                cmbExch.SelectedIndex = 1
            Else
                Me.grbGroup2.BackColor = System.Drawing.Color.Brown
                Me.grbGroup1.BackColor = System.Drawing.Color.Green
                cmbExch.SelectedIndex = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read by SetValueInHaggingWin to fill the client box, so it must be set before that call.
    ''' PlaceOrderForHagginWin later overwrites it with the code the orders were actually placed
    ''' for.
    ''' </summary>
    Public Property ClientCode() As String
        Get
            Return m_sClientCode
        End Get
        Set(ByVal Value As String)
            m_sClientCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads. Load builds the layout from it once, and nothing here
    ''' rebuilds it for a different mode afterwards.
    ''' </summary>
    Public WriteOnly Property NewFormType() As OpenFormType
        Set(ByVal Value As OpenFormType)
            m_NewFormType = Value
        End Set
    End Property

#Region "Property"

    ''' <summary>
    ''' Setting it triggers no lookup. SendRequest and the reply methods use the stored value later,
    ''' and an exchange change in the viewer resets it.
    ''' </summary>
    Public Property sScripName() As String
        Get
            Return m_sScripName
        End Get
        Set(ByVal Value As String)
            m_sScripName = Value
        End Set
    End Property

    ''' <summary>
    ''' Exchange letter. SetScripDetailInfoCurrency reads it through this property to choose between
    ''' its two layouts, and LoadSecurityInfo sets it first so the exchange item can be picked from
    ''' it.
    ''' </summary>
    Public Property sExchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property

    ''' <summary>
    ''' Exchange type. Together with sExchange it selects the currency layout (N or B with U) and
    ''' the cmbExch item in LoadSecurityInfo.
    ''' </summary>
    Public Property sExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

    ''' <summary>
    ''' Token of the current scrip. LoadSecurityInfo also reads it back to build the
    ''' last-trading-date key.
    ''' </summary>
    Public Property TokenNo() As Long
        Get
            Return m_lToken
        End Get
        Set(ByVal Value As Long)
            m_lToken = Value
        End Set
    End Property

    Public Property Expiry() As String
        Get
            Return m_sExpiry
        End Get
        Set(ByVal Value As String)
            m_sExpiry = Value
        End Set
    End Property

    ''' <summary>
    ''' Cash series. SendRequest writes it into the series box before requesting details.
    ''' </summary>
    Public Property CashSeries() As String
        Get
            Return m_sCashSeries
        End Get
        Set(ByVal Value As String)
            m_sCashSeries = Value
        End Set
    End Property

    Public Property FOSeries() As String
        Get
            Return m_sFOSeries
        End Get
        Set(ByVal Value As String)
            m_sFOSeries = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Runs on every activation, and Load has already run by then. So the picker ends up in the
    ''' dd/MM/yyyy custom format even though LoadForgetPasswordClient leaves it in Short format.
    ''' </summary>
    Private Sub CommanForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            dtbDOB.Format = DateTimePickerFormat.Custom
            dtbDOB.CustomFormat = "dd/MM/yyyy"

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Load turns on KeyPreview only in the security viewer, so only there do keys typed into child
    ''' boxes reach this handler first. Escape closes the form only in that mode.
    ''' </summary>
    Private Sub CommanForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape AndAlso m_NewFormType = OpenFormType.SecurityInfoWind Then
                Me.Close()
            End If
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on m_NewFormType to one builder. The two password modes first title the window
    ''' from RQType. A mode not listed here leaves the form with only the WhiteSmoke background.
    ''' </summary>
    Private Sub CommanForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.BackColor = System.Drawing.Color.WhiteSmoke
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Then
                ' The manager and client branches share the same four titles. An RQType outside
                ' these four values keeps the form's existing caption.
                If RQType = ReqType.ForgetPWD Then

                    Me.Text = "Forgot Password"
                ElseIf RQType = ReqType.ResetPLM Then

                    Me.Text = "Reset PLM"
                ElseIf RQType = ReqType.UnlockPWD Then

                    Me.Text = "Unlock Password"
                ElseIf RQType = ReqType.DeactivateSecureTrade Then
                    Me.Text = "Deactivate SecureTrade"

                End If
                LoadForgetPasswordManager()
            ElseIf m_NewFormType = OpenFormType.ForgetPasswordForClient Then

                If RQType = ReqType.ForgetPWD Then

                    Me.Text = "Forgot Password"
                ElseIf RQType = ReqType.ResetPLM Then

                    Me.Text = "Reset PLM"
                ElseIf RQType = ReqType.UnlockPWD Then

                    Me.Text = "Unlock Password"
                ElseIf RQType = ReqType.DeactivateSecureTrade Then
                    Me.Text = "Deactivate SecureTrade"
                End If
                LoadForgetPasswordClient()
            ElseIf m_NewFormType = OpenFormType.ChangePassword Then
                Me.Text = "Change Password"
                LoadChangePasswordWin()
            ElseIf m_NewFormType = OpenFormType.SecurityInfoWind Then
                Me.KeyPreview = True
                Me.Text = "Security Information"
                ' UpdateSecurityWindow tests this name to keep the exchange list when it empties
                ' the form, so the name must stay exactly cmbExch.
                cmbExch.Name = "cmbExch"
                ' These entries sit at index 0 (NSE), 1 (BSE), 2 (MCX), 3 (NCDEX), 4 (MCX-SX) and
                ' 5 (NSEL). Nothing else is built
                ' here. The equity or commodity layout appears only when an exchange is selected,
                ' through cmbExch_SelectedIndexChanged.
                cmbExch.Items.Add("NSE")
                cmbExch.Items.Add("BSE")
                cmbExch.Items.Add("MCX")
                cmbExch.Items.Add("NCDEX")
                cmbExch.Items.Add("MCX-SX")
                cmbExch.Items.Add("NSEL")
                ' DropDownList keeps the text equal to one of the six items. The exchange string
                ' tests and the Substring(0, 1) letter extraction rely on that.
                cmbExch.DropDownStyle = ComboBoxStyle.DropDownList
                ' Added straight to the form rather than to a group, so it is a top-level control
                ' that the clearing loop can skip by name.
                Me.Controls.Add(cmbExch)
                cmbExch.Width = 55
                cmbExch.Left = 5
                cmbExch.Top = 19

            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                Me.Text = "Order Window"
                HaggingWindow()
            End If
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the manager password panel: client box, owner box, masked password box, and Place and
    ''' Close. The password box and Place stay disabled until QuavotraMclient_LostFocus accepts the
    ''' client, except for DeactivateSecureTrade, where the client is prefilled and both are enabled
    ''' at once.
    ''' </summary>
    Private Sub LoadForgetPasswordManager()
        Try

            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ' When the attempt counter has reached 3, the form is taken down before anything is
            ' built and only the limit message appears. ActionOnForgetPassword is where the
            ' counter rises.
            If PWDTryCount = 3 Then
                Me.Enabled = False
                Dispose()
                Close()
                MsgBox("You have exceeded the maximum number of attempts." & vbCrLf & " Please reset/change the IWIN password and retry and/or contact your ASM for assistance.", MsgBoxStyle.Critical, "Trade Station")
                Exit Sub
            End If

            ' Each control is created anew here. The Handles clauses for btnPlace, btnClose and
            ' QuavotraMclient need WithEvents fields, and those attach to whichever instance the
            ' field holds, so the new instances get the click and lost-focus handlers.
            gbDetails = New System.Windows.Forms.GroupBox
            btnClose = New Button
            btnPlace = New Button
            lblMClientID = New Label
            lblOwnerID = New Label
            lblIWIN = New Label
            QuavotraMclient = New QUAVOTRA
            QuavotraOwnerID = New QUAVOTRA
            txtIWIN = New TextBox

            ' Suspending layout stops each size and position change below from reflowing the group
            ' and form. The matching ResumeLayout and PerformLayout calls come after every
            ' property is set.
            gbDetails.SuspendLayout()
            Me.SuspendLayout()

            ' gbGroup
            '
            FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False

            Me.gbDetails.Controls.Add(txtIWIN)
            Me.gbDetails.Controls.Add(QuavotraOwnerID)
            Me.gbDetails.Controls.Add(QuavotraMclient)
            Me.gbDetails.Controls.Add(lblIWIN)
            Me.gbDetails.Controls.Add(lblOwnerID)
            Me.gbDetails.Controls.Add(lblMClientID)
            Me.gbDetails.Controls.Add(btnClose)
            Me.gbDetails.Controls.Add(btnPlace)

            Me.gbDetails.Location = New System.Drawing.Point(4, 1)
            Me.gbDetails.Name = "gbDetails"
            Me.gbDetails.Size = New System.Drawing.Size(221, 134)
            Me.gbDetails.TabIndex = 2
            Me.gbDetails.TabStop = False
            Me.gbDetails.Text = "Details"
            ' 
            ' btnClose
            '
            Me.btnClose.Location = New System.Drawing.Point(102, 98)
            Me.btnClose.Name = "btnclose"
            Me.btnClose.Size = New System.Drawing.Size(75, 23)
            Me.btnClose.TabIndex = 4
            Me.btnClose.Text = "&Close"
            Me.btnClose.UseVisualStyleBackColor = True
            Me.btnClose.Enabled = True
            ' 
            ' btnPlace
            '
            Me.btnPlace.Location = New System.Drawing.Point(11, 98)
            Me.btnPlace.Name = "btnPlace"
            Me.btnPlace.Size = New System.Drawing.Size(75, 23)
            Me.btnPlace.TabIndex = 3
            Me.btnPlace.Text = "&Place"
            Me.btnPlace.UseVisualStyleBackColor = True
            Me.btnPlace.Enabled = True
            '
            ' lblMClientID
            '
            Me.lblMClientID.AutoSize = True
            Me.lblMClientID.Location = New System.Drawing.Point(8, 19)
            Me.lblMClientID.Name = "lblMClientID"
            Me.lblMClientID.Size = New System.Drawing.Size(56, 13)
            Me.lblMClientID.TabIndex = 5
            Me.lblMClientID.Text = "Client ID : "
            '
            ' lblOwnerID
            '
            Me.lblOwnerID.AutoSize = True
            Me.lblOwnerID.Location = New System.Drawing.Point(8, 42)
            Me.lblOwnerID.Name = "lblOwnerID"
            Me.lblOwnerID.Size = New System.Drawing.Size(75, 13)
            Me.lblOwnerID.TabIndex = 6
            Me.lblOwnerID.Text = "Owner Code : "
            '
            ' lblIWIN
            '
            Me.lblIWIN.AutoSize = True
            Me.lblIWIN.Location = New System.Drawing.Point(8, 67)
            Me.lblIWIN.Name = "lblIWIN"
            Me.lblIWIN.Size = New System.Drawing.Size(90, 13)
            Me.lblIWIN.TabIndex = 7
            Me.lblIWIN.Text = "IWIN Password : "

            ' Both ID boxes take at most 12 upper-case letters and digits, with no spaces, minus
            ' signs or special characters. Return moves to the next box.
            Me.QuavotraMclient.AllowNegative = False
            Me.QuavotraMclient.AllowSpaces = False
            Me.QuavotraMclient.AllowSplChars = False
            Me.QuavotraMclient.CaseType = QUAVOTRA.eCase.UPPER
            Me.QuavotraMclient.CharacterCasing = CharacterCasing.Upper
            Me.QuavotraMclient.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            Me.QuavotraMclient.DecimalPlaces = 0
            Me.QuavotraMclient.Location = New System.Drawing.Point(102, 16)
            Me.QuavotraMclient.MaxLength = 12
            Me.QuavotraMclient.Name = "QuavotraMclient"
            Me.QuavotraMclient.Required = False
            Me.QuavotraMclient.Size = New System.Drawing.Size(100, 20)
            Me.QuavotraMclient.TabIndex = 0
            Me.QuavotraMclient.TabOnReturnKey = True
            '
            ' QuavotraOwnerID
            '
            Me.QuavotraOwnerID.AllowNegative = False
            Me.QuavotraOwnerID.AllowSpaces = False
            Me.QuavotraOwnerID.AllowSplChars = False
            Me.QuavotraOwnerID.CaseType = QUAVOTRA.eCase.UPPER
            Me.QuavotraOwnerID.CharacterCasing = CharacterCasing.Upper
            Me.QuavotraOwnerID.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            Me.QuavotraOwnerID.DecimalPlaces = 0
            Me.QuavotraOwnerID.Location = New System.Drawing.Point(102, 39)
            Me.QuavotraOwnerID.MaxLength = 12
            Me.QuavotraOwnerID.Name = "QuavotraOwnerID"
            Me.QuavotraOwnerID.Required = False
            Me.QuavotraOwnerID.Size = New System.Drawing.Size(100, 20)
            Me.QuavotraOwnerID.TabIndex = 1
            Me.QuavotraOwnerID.TabOnReturnKey = True
            '
            ' txtIWIN
            '
            Me.txtIWIN.Location = New System.Drawing.Point(102, 64)
            Me.txtIWIN.Name = "txtIWIN"
            ' The password is masked with asterisks and limited to 15 characters.
            Me.txtIWIN.PasswordChar = "*"c
            Me.txtIWIN.Size = New System.Drawing.Size(100, 20)
            Me.txtIWIN.TabIndex = 2
            Me.txtIWIN.MaxLength = 15

            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            ' A client area of 229 by 140 fits the group at 4,1 sized 221 by 134, ending at 225
            ' across and 135 down.
            Me.ClientSize = New System.Drawing.Size(229, 140)
            Me.Controls.Add(Me.gbDetails)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.MaximizeBox = False
            ' Minimum and maximum are both 235 by 164, so the window cannot be resized.
            Me.MaximumSize = New System.Drawing.Size(235, 164)
            Me.MinimizeBox = False
            Me.MinimumSize = New System.Drawing.Size(235, 164)
            Me.Name = "CommanForm"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            ' ResumeLayout(False) skips the pending layout pass, and PerformLayout then applies it
            ' to the group once.
            gbDetails.ResumeLayout(False)
            gbDetails.PerformLayout()
            ResumeLayout(False)
            ' For SecureTrade deactivation the client is the logged-in one and cannot be changed.
            ' The disabled box never receives focus, so the owner lookup in QuavotraMclient_LostFocus
            ' does not run and the owner code goes out empty.
            If RQType = ReqType.DeactivateSecureTrade Then
                QuavotraMclient.Text = stLogin.ClientCode
                QuavotraMclient.Enabled = False
                txtIWIN.Enabled = True
                btnPlace.Enabled = True
            Else
                txtIWIN.Enabled = False
                btnPlace.Enabled = False
            End If
            ' The owner box is never enabled in this class; only the owner lookup writes to it.
            QuavotraOwnerID.Enabled = False

            ' The icon is read from this form's resource set under the $this.Icon key.
            Dim resources As New ComponentResourceManager(GetType(CommanForm))
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the client password panel: client ID, PAN, date of birth and mobile number, with red
    ''' asterisks beside the three text boxes that ActionOnForgetPasswordForClient requires. OK
    ''' submits and Cancel closes.
    ''' </summary>
    Private Sub LoadForgetPasswordClient()

        Try
            ' The asterisks, the note and the format hint are local labels. Only the form's
            ' Controls collection keeps them after this method returns.
            Dim lblStar1 As New Label
            Dim lblStar2 As New Label
            Dim lblStar3 As New Label
            Dim lblStarNote As New Label
            lblStar1.Text = "*"
            lblStar2.Text = "*"
            lblStar3.Text = "*"
            lblStarNote.Text = "* Indicates Mendatory Field."
            lblStar1.ForeColor = System.Drawing.Color.Red
            lblStar2.ForeColor = System.Drawing.Color.Red
            lblStar3.ForeColor = System.Drawing.Color.Red
            lblStarNote.ForeColor = System.Drawing.Color.Red
            lblStar1.AutoSize = True
            lblStar2.AutoSize = True
            lblStar3.AutoSize = True
            lblStarNote.AutoSize = True

            FormBorderStyle = FormBorderStyle.FixedToolWindow
            Dim lblDtDay As New Label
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

            Me.Controls.Add(lblStar1)
            Me.Controls.Add(lblStar2)
            Me.Controls.Add(lblStar3)
            Me.Controls.Add(lblStarNote)
            Me.Controls.Add(lblDtDay)
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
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
            btnOk.Enabled = True
            dtbDOB.Format = DateTimePickerFormat.Custom
            ' The custom format string becomes the hint text beside the picker before the format
            ' is switched to Short.
            dtbDOB.CustomFormat = "DD/MM/YYYY"
            lblDtDay.Text = dtbDOB.CustomFormat
            lblDtDay.AutoSize = True
            btnCancel.Text = "&Cancel"
            btnCancel.Height = 21
            btnCancel.Width = 58
            btnCancel.Enabled = True
            dtbDOB.Format = DateTimePickerFormat.Short

            dtbDOB.Width = 100


            ' Each row is placed from the auto-sized caption width, so longer captions push their
            ' boxes right. For example, a 50-pixel caption at Left 8 puts the client box at 8 + 50
            ' + 27 = 85, and its asterisk 2 pixels past the box's right edge.
            lblClientID.Left = 8
            lblClientID.Top = 10
            quavotraClientID.Left = lblClientID.Width + lblClientID.Left + 27
            quavotraClientID.Top = lblClientID.Top
            lblStar1.Top = quavotraClientID.Top
            lblStar1.Left = quavotraClientID.Left + quavotraClientID.Width + 2

            lblPANNo.Left = lblClientID.Left
            lblPANNo.Top = lblClientID.Top + lblClientID.Height + 10
            quavotraPANNo.Left = lblPANNo.Width + lblPANNo.Left + 22
            quavotraPANNo.Top = lblPANNo.Top
            lblStar2.Top = quavotraPANNo.Top
            lblStar2.Left = quavotraPANNo.Left + quavotraPANNo.Width + 2

            lblDOB.Left = lblClientID.Left
            ' The DOB row is placed one label height plus 10 below the PAN row. The mobile row and
            ' the buttons follow the same way, so the column depends on the label heights.
            lblDOB.Top = lblPANNo.Top + lblDOB.Height + 10
            dtbDOB.Left = lblDOB.Left + lblDOB.Width + 3
            dtbDOB.Top = lblDOB.Top + 2

            lblDtDay.Left = dtbDOB.Width + dtbDOB.Left - 2
            lblDtDay.Top = lblDOB.Top

            lblMobileNo.Left = lblClientID.Left
            lblMobileNo.Top = lblDOB.Top + lblDOB.Height + 10
            quavotraMobileNo.Left = lblMobileNo.Left + lblMobileNo.Width + 15
            quavotraMobileNo.Top = lblMobileNo.Top
            lblStar3.Top = quavotraMobileNo.Top
            lblStar3.Left = quavotraMobileNo.Left + quavotraMobileNo.Width + 2

            ' OK sits 70 pixels in from the captions and 8 below the mobile box, and Cancel sits 5
            ' pixels to its right on the same row.
            btnOk.Left = lblClientID.Left + 70
            btnOk.Top = quavotraMobileNo.Top + quavotraMobileNo.Height + 8

            btnCancel.Left = btnOk.Left + btnOk.Width + 5
            btnCancel.Top = btnOk.Top

            lblStarNote.Top = btnCancel.Top + btnCancel.Height + 5
            lblStarNote.Left = 2

            ' Limits are client ID 10, PAN 12 and mobile 12 characters; the mobile box takes
            ' digits only, and PAN and client ID are upper-cased.
            quavotraMobileNo.MaxLength = 12
            quavotraPANNo.CharacterCasing = CharacterCasing.Upper
            quavotraPANNo.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraPANNo.MaxLength = 12
            quavotraClientID.CharacterCasing = CharacterCasing.Upper
            quavotraClientID.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraClientID.MaxLength = 10
            quavotraClientID.DataType = QUAVOTRA.MyStringType.AlphaNumeric
            quavotraMobileNo.DataType = QUAVOTRA.MyStringType.Numeric
            Me.Height = 180
            Me.Width = 275


            ' For DeactivateSecureTrade the logged-in client code is filled in upper case and
            ' locked. PAN, birth date and mobile number still have to be entered.
            If RQType = ReqType.DeactivateSecureTrade Then
                quavotraClientID.Text = stLogin.ClientCode.ToUpper
                quavotraPANNo.Text = ""
                quavotraMobileNo.Text = ""
                quavotraClientID.Enabled = False
            Else
                quavotraClientID.Text = ""
                quavotraPANNo.Text = ""
                quavotraMobileNo.Text = ""
            End If

            ' The string is converted to a date using the current culture. Day and month are both
            ' 01, so the result is the first of January in either order, well inside the picker's
            ' allowed range.
            dtbDOB.Value = "01/01/1900"

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The wait cursor is reset on both the normal and the exception path; ActionOnForgetPassword
    ''' also resets it on its own exits.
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
    ''' Clears and resets the manager boxes, then closes the form, for both password modes. In the
    ''' other modes the button does nothing.
    ''' </summary>
    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Or m_NewFormType = OpenFormType.ForgetPasswordForClient Then

                Me.QuavotraMclient.Text = ""
                Me.QuavotraMclient.Enabled = True
                Me.QuavotraOwnerID.Text = ""
                Me.QuavotraOwnerID.Enabled = False
                Me.txtIWIN.Text = ""
                Me.txtIWIN.Enabled = False
                btnPlace.Enabled = False
                Me.Close()
                Me.Dispose()
            End If

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the client box loses focus, GetOwnerCodeReq is asked for that client's owner code. The
    ''' reply is read as code;message[;owner]. Codes 0 and 1 show the message and close the form.
    ''' Code 2 puts the owner from field 1 into the owner box and unlocks the password and Place.
    ''' Code 3 shows field 1 as a warning with the owner in field 2, and unlocks only on Yes. An
    ''' empty box skips the request, and any other code leaves the form as it is.
    ''' </summary>
    Private Sub QuavotraMclient_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuavotraMclient.LostFocus
        Try
            Cursor = Cursors.WaitCursor
            If QuavotraMclient.Text = "" Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor paint before the request blocks the UI thread.
            Application.DoEvents()

            Dim sResult() As String
            ' The client is trimmed and upper-cased before the request; the second argument is
            ' passed as the number 1.
            sResult = Split(GetOwnerCodeReq(UCase(QuavotraMclient.Text.Trim), 1), ";")

            ' sResult(0) is text compared with numbers, so VB converts it to a number first. A
            ' non-numeric code raises a conversion error that the Catch logs.
            If sResult(0) = 0 Then
                MsgBox(sResult(1), MsgBoxStyle.Information, "Trade Station")
                QuavotraMclient.Focus()
                Cursor = Cursors.Default
                QuavotraMclient.Text = ""
                QuavotraMclient.Enabled = True
                QuavotraOwnerID.Text = ""
                QuavotraOwnerID.Enabled = False
                txtIWIN.Text = ""
                txtIWIN.Enabled = False
                Me.Close()
                Me.Dispose()
            ElseIf sResult(0) = 1 Then
                MsgBox(sResult(1), MsgBoxStyle.Information, "Trade Station")
                Cursor = Cursors.Default
                QuavotraMclient.Text = ""
                QuavotraMclient.Enabled = True
                QuavotraOwnerID.Text = ""
                QuavotraOwnerID.Enabled = False
                txtIWIN.Text = ""
                txtIWIN.Enabled = False
                Me.Close()
                Me.Dispose()
            ElseIf sResult(0) = 2 Then
                ' Locking the client box after a good reply stops the owner code from staying on
                ' screen next to a different client.
                QuavotraOwnerID.Text = sResult(1)
                txtIWIN.Enabled = True
                txtIWIN.Focus()
                btnPlace.Enabled = True
                QuavotraMclient.Enabled = False
                Cursor = Cursors.Default
            ElseIf sResult(0) = 3 Then
                QuavotraOwnerID.Text = sResult(2)
                Cursor = Cursors.Default
                ' Answering No tells the user to update the mobile number, then resets the boxes
                ' and closes.
                If MsgBox(sResult(1) & vbCrLf & "Do you wish to continue?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.Yes Then
                    txtIWIN.Enabled = True
                    txtIWIN.Focus()
                    btnPlace.Enabled = True
                    QuavotraMclient.Enabled = False
                    Cursor = Cursors.Default
                Else
                    MsgBox("Log on to IWIN to update a valid Mobile Number.", MsgBoxStyle.OkOnly, "Trade Station")
                    Cursor = Cursors.Default
                    QuavotraMclient.Text = ""
                    QuavotraMclient.Enabled = True
                    QuavotraOwnerID.Text = ""
                    QuavotraOwnerID.Enabled = False
                    txtIWIN.Text = ""
                    txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                End If
            End If

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Submits the manager request. DeactivateSecureTrade goes straight to
    ''' SFA_Manager_DeactivateSecureTrade and closes. Otherwise SendForgotPasswordReqForManager
    ''' checks the password, and the code in its code;message reply picks the next step: 2 offers a
    ''' retry while the counter is under 3. For 5 and 3, UnlockPWD and ResetPLM go on to
    ''' ResetPasswordReq; for ForgetPWD, 5 only shows the message and 3 asks first. Any other code
    ''' shows the message and closes.
    ''' </summary>
    Private Sub ActionOnForgetPassword()
        Try
            ' A blank password stops before any request and keeps the form open with the focus in
            ' the password box.
            If txtIWIN.Text = "" Then
                MsgBox("Password cannot be blank", MsgBoxStyle.Information, "Trade Station")
                txtIWIN.Focus()
                Cursor = Cursors.Default
                Exit Sub
            End If
            Application.DoEvents()
            Cursor = Cursors.WaitCursor

            If RQType = ReqType.DeactivateSecureTrade Then
                MsgBox(SFA_Manager_DeactivateSecureTrade(UCase(QuavotraMclient.Text.Trim), UCase(QuavotraOwnerID.Text.Trim), txtIWIN.Text.Trim, g_SFAProduct), MsgBoxStyle.Information, "SecureTrade Deactivation")
                Me.Close()
                Exit Sub
            End If

            Dim sResult() As String
            ' Client and owner are upper-cased, but the password is only trimmed, so its case is
            ' sent as typed.
            sResult = Split(SendForgotPasswordReqForManager(UCase(QuavotraMclient.Text.Trim), UCase(QuavotraOwnerID.Text.Trim), txtIWIN.Text.Trim), ";")

            If sResult(0) = 2 Then
                ' Retries are offered while the counter is below 3. Starting at 0, three Retry
                ' answers take it to 3, and the next code 2 reply shows the limit message and
                ' closes. LoadForgetPasswordManager checks the same counter before building.
                If PWDTryCount < 3 Then
                    Cursor = Cursors.Default
                    If MsgBox(sResult(1) & vbCrLf & vbCrLf & "Do you want to try again?", MsgBoxStyle.RetryCancel, "Trade Station") = MsgBoxResult.Retry Then
                        txtIWIN.Text = ""
                        txtIWIN.Focus()
                        ' The counter rises only on Retry, so Cancel leaves it where it was.
                        PWDTryCount = PWDTryCount + 1
                    Else
                        QuavotraMclient.Text = ""
                        QuavotraMclient.Enabled = True
                        QuavotraOwnerID.Text = ""
                        QuavotraOwnerID.Enabled = False
                        txtIWIN.Text = ""
                        txtIWIN.Enabled = False
                        btnPlace.Enabled = False
                        Me.Close()
                        Me.Dispose()
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Else
                    MsgBox("You have exceeded the maximum number of attempts." & vbCrLf & " Please reset/change the IWIN password and retry and/or contact your ASM for assistance.", MsgBoxStyle.Critical, "Trade Station")
                    QuavotraMclient.Text = ""
                    ' Unlike the other exits, this one leaves the client box disabled.
                    QuavotraMclient.Enabled = False
                    QuavotraOwnerID.Text = ""
                    QuavotraOwnerID.Enabled = False
                    txtIWIN.Text = ""
                    txtIWIN.Enabled = False
                    btnPlace.Enabled = False
                    Me.Close()
                    Me.Dispose()
                    Exit Sub
                End If
            ElseIf sResult(0) = 5 Then
                ' For these two kinds the password check is followed by ResetPasswordReq. Its
                ' message field is shown before the form resets and closes.
                If RQType = ReqType.UnlockPWD Or RQType = ReqType.ResetPLM Then
                    Application.DoEvents()
                    Cursor = Cursors.WaitCursor
                    ' sResult is reused for the reset reply, so the sResult(1) shown next is the
                    ' reset message, not the check message.
                    sResult = Split(ResetPasswordReq(UCase(QuavotraMclient.Text.Trim), RQType), ";")
                    Cursor = Cursors.Default
                    MsgBox(sResult(1), MsgBoxStyle.OkOnly, "Trade Station")
                    Cursor = Cursors.Default
                    QuavotraMclient.Text = ""
                    QuavotraMclient.Enabled = True
                    QuavotraOwnerID.Text = ""
                    QuavotraOwnerID.Enabled = False
                    txtIWIN.Text = ""
                    txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                ElseIf RQType = ReqType.ForgetPWD Then
                    Cursor = Cursors.Default
                    MsgBox(sResult(1), MsgBoxStyle.OkOnly, "Trade Station")
                    Cursor = Cursors.Default
                    QuavotraMclient.Text = ""
                    QuavotraMclient.Enabled = True
                    QuavotraOwnerID.Text = ""
                    QuavotraOwnerID.Enabled = False
                    txtIWIN.Text = ""
                    txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                End If
            ElseIf sResult(0) = 3 Then
                Cursor = Cursors.Default
                If RQType = ReqType.UnlockPWD Or RQType = ReqType.ResetPLM Then
                    Application.DoEvents()
                    Cursor = Cursors.WaitCursor
                    sResult = Split(ResetPasswordReq(UCase(QuavotraMclient.Text.Trim), RQType), ";")
                    Cursor = Cursors.Default
                    MsgBox(sResult(1), MsgBoxStyle.OkOnly, "Trade Station")
                    Cursor = Cursors.Default
                    QuavotraMclient.Text = ""
                    QuavotraMclient.Enabled = True
                    QuavotraOwnerID.Text = ""
                    QuavotraOwnerID.Enabled = False
                    txtIWIN.Text = ""
                    txtIWIN.Enabled = False
                    Me.Close()
                    Me.Dispose()
                ElseIf RQType = ReqType.ForgetPWD Then
                    ' For ForgetPWD, a code 3 reply is shown as a warning. Yes goes on to the
                    ' reset, and No tells the user to update the mobile number.
                    If MsgBox(sResult(1) & vbCrLf & "Do you want to continue?", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.Yes Then
                        Application.DoEvents()
                        Cursor = Cursors.WaitCursor
                        sResult = Split(ResetPasswordReq(UCase(QuavotraMclient.Text.Trim), RQType), ";")
                        Cursor = Cursors.Default
                        MsgBox(sResult(1), MsgBoxStyle.OkOnly, "Trade Station")
                        Cursor = Cursors.Default
                        QuavotraMclient.Text = ""
                        QuavotraMclient.Enabled = True
                        QuavotraOwnerID.Text = ""
                        QuavotraOwnerID.Enabled = False
                        txtIWIN.Text = ""
                        txtIWIN.Enabled = False
                        Me.Close()
                        Me.Dispose()
                    Else
                        MsgBox("Log on to IWIN to update a valid Mobile Number.", MsgBoxStyle.OkOnly, "Trade Station")
                        Cursor = Cursors.Default
                        QuavotraMclient.Text = ""
                        QuavotraMclient.Enabled = True
                        QuavotraOwnerID.Text = ""
                        QuavotraOwnerID.Enabled = False
                        txtIWIN.Text = ""
                        txtIWIN.Enabled = False
                        Me.Close()
                        Me.Dispose()
                        Cursor = Cursors.Default
                    End If
                End If
            Else
                MsgBox(sResult(1), MsgBoxStyle.Information, "Trade Station")
                QuavotraMclient.Text = ""
                QuavotraMclient.Enabled = True
                QuavotraOwnerID.Text = ""
                QuavotraOwnerID.Enabled = False
                txtIWIN.Text = ""
                txtIWIN.Enabled = False
                btnPlace.Enabled = False
                Me.Close()
                Me.Dispose()
                Cursor = Cursors.Default
            End If
            ' Reached after every branch that has no Exit Sub, including those that already closed
            ' the form and the Retry answer. On the Retry path it re-enables Place and clears the
            ' password for the next try.
            btnPlace.Enabled = True
            btnClose.Enabled = True
            txtIWIN.Text = ""

        Catch er As Exception
            ' The buttons are switched back on so a request that failed with an exception can be
            ' tried again.
            btnPlace.Enabled = True
            btnClose.Enabled = True
            ErrorLog(er.StackTrace, er.ToString)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

#Region "Change Winder"
    ''' <summary>
    ''' Lays out the change-password panel: three stacked caption-and-box pairs on the left and a
    ''' guideline group on the right. The window size is derived from the button row and the group.
    ''' </summary>
    Private Sub LoadChangePasswordWin()
        Try

            FormBorderStyle = FormBorderStyle.FixedToolWindow
            Dim f As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Me.Controls.Add(lblClientID)
            Me.Controls.Add(lblPANNo)
            Me.Controls.Add(lblDOB)
            Me.Controls.Add(quavotraClientID)
            Me.Controls.Add(quavotraPANNo)
            Me.Controls.Add(quavotraMobileNo)
            Me.Controls.Add(btnOk)
            Me.Controls.Add(btnCancel)
            Me.Controls.Add(grbGroup)
            grbGroup.Controls.Add(lblMobileNo)
            grbGroup.Controls.Add(lblLabel5)

            ' The group's size is fixed here. Its left edge and the form width are computed from
            ' the boxes further down.
            grbGroup.Width = 328
            grbGroup.Height = 160

            ' The client-detail controls are reused here. quavotraClientID takes the old password,
            ' quavotraPANNo the new one and quavotraMobileNo the confirmation, while lblMobileNo becomes the
            ' guideline heading.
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
            ' Each box sits 2 pixels under its caption and the next caption 8 pixels under that
            ' box, so the column height depends on the auto-sized label heights.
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
            ' The buttons sit 18 pixels under the confirmation box, with Cancel 5 pixels right of
            ' OK.
            btnOk.Top = quavotraMobileNo.Top + quavotraMobileNo.Height + 18

            btnCancel.Left = btnOk.Left + btnOk.Width + 5
            btnCancel.Top = btnOk.Top

            ' With the boxes at Left 4 and 122 wide, the group starts at 4 + 122 + 5 = 131, and
            ' the width set below becomes 131 + 328 + 12 = 471.
            grbGroup.Left = quavotraClientID.Left + quavotraClientID.Width + 5
            grbGroup.Top = 1

            lblMobileNo.Text = "Password Guidelines"

            lblMobileNo.AutoSize = True
            lblMobileNo.ForeColor = Color.Blue

            lblMobileNo.Font = f
            lblMobileNo.Left = 5
            lblMobileNo.Top = 15

            ' Double line breaks space the five rules. A single & in a label caption marks a
            ' mnemonic, so && is what displays one ampersand.
            lblLabel5.Text = "1. Must not be less than 8 and greater than 12 characters long"
            lblLabel5.Text += Constants.vbCrLf + Constants.vbCrLf + "2. Must contain at least one numeric character"
            lblLabel5.Text += Constants.vbCrLf + Constants.vbCrLf + "3. Cannot be identical to old Password && Client ID"
            lblLabel5.Text += Constants.vbCrLf + Constants.vbCrLf + "4. Cannot contain entirely of periods and/or spaces"
            lblLabel5.Text += Constants.vbCrLf + Constants.vbCrLf + "5. Cannot contain Special character (')"
            lblLabel5.AutoSize = True

            lblLabel5.Left = 15
            lblLabel5.Top = lblMobileNo.Top + lblMobileNo.Height + 5

            ' The height adds 34 below the buttons to leave room for the border and title bar.
            Me.Height = btnOk.Top + btnOk.Height + 34
            Me.Width = grbGroup.Left + grbGroup.Width + 12

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the equity viewer for the NSE and BSE items. It creates eight captions, a disabled
    ''' token box, symbol and series boxes, four 52-week labels and a read-only multi-line detail
    ''' box, then calls SendRequest to show a stored symbol if there is one.
    ''' </summary>
    Private Sub SecurInfoWinEquity()
        Try
            Me.Width = 469
            ' The detail box and 52-week labels are new on every rebuild, because
            ' UpdateSecurityWindow disposed the previous ones.
            quavotraSecurityDetail = New System.Windows.Forms.TextBox
            quavotraSecurityDetail.ReadOnly = True
            lbl52WeekHighOn = New System.Windows.Forms.Label
            lbl52WeekHighRate = New System.Windows.Forms.Label
            lbl52WeekLowOn = New System.Windows.Forms.Label
            lbl52WeekLowRate = New System.Windows.Forms.Label

            ' Symbol and series text are upper-cased, and that text goes straight into the Name
            ' and Series filters of the lookups.
            quavotraPANNo.CaseType = QUAVOTRA.eCase.UPPER
            quavotraGr.CaseType = QUAVOTRA.eCase.UPPER
            quavotraMobileNo.AllowNegative = False

            Dim i As Integer
            ' Indexes 0 to 7 are used in this layout. The reply later writes field 0 into index 5,
            ' the ISIN into 6 and the instrument type into 7.
            For i = 0 To 7
                lblLabels(i) = New System.Windows.Forms.Label
                lblLabels(i).AutoSize = True
            Next

            For i = 0 To 7
                Me.Controls.Add(lblLabels(i))
            Next
            Me.Controls.Add(lbl52WeekHighOn)
            Me.Controls.Add(lbl52WeekHighRate)
            Me.Controls.Add(lbl52WeekLowOn)
            Me.Controls.Add(lbl52WeekLowRate)

            Me.lbl52WeekHighOn.AutoSize = True
            Me.lbl52WeekHighRate.AutoSize = True
            Me.lbl52WeekLowOn.AutoSize = True
            Me.lbl52WeekLowRate.AutoSize = True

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
            ' SecurityInfo writes captions into lblLabels and clears quavotraSecurityDetail, so it must
            ' come after both are created above.
            SecurityInfo()
            ' The token is shown, not typed; it comes from the lookups and from SendRequest.
            quavotraMobileNo.Enabled = False

            lblLabels(0).Left = 7
            lblLabels(0).Top = 5

            ' Captions run left to right from each auto-sized caption width. The boxes below run
            ' from cmbExch's right edge, so the heading row at Top 5 sits above the input row at
            ' cmbExch.Top.
            lblLabels(1).Left = lblLabels(0).Left + lblLabels(0).Width + 10

            lblLabels(1).Top = lblLabels(0).Top

            ' For example, cmbExch at Left 5 and 55 wide puts the token box at 62. The 45-wide
            ' token box then puts the symbol box at 109, and the 80-wide symbol box puts the
            ' series box at 191.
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
            ' The 52-week rows stack under the second caption row with 9- and 6-pixel gaps. Their
            ' rate labels move again once the reply fills in the date text.
            lbl52WeekHighOn.Top = lblLabels(7).Top + lblLabels(7).Height + 9

            lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 83
            lbl52WeekHighRate.Top = lbl52WeekHighOn.Top

            lbl52WeekLowOn.Left = cmbExch.Left
            lbl52WeekLowOn.Top = lbl52WeekHighOn.Top + lbl52WeekHighOn.Height + 6

            lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 83
            lbl52WeekLowRate.Top = lbl52WeekLowOn.Top

            quavotraSecurityDetail.Left = cmbExch.Left
            ' The detail box starts 9 pixels under the low row. Its height is set later from the
            ' measured reply text.
            quavotraSecurityDetail.Top = lbl52WeekLowOn.Height + lbl52WeekLowOn.Top + 9
            quavotraSecurityDetail.Width = 455
            quavotraSecurityDetail.BackColor = Color.White
            quavotraSecurityDetail.Multiline = True

            ' SendRequest acts only if m_sScripName is non-blank, and UpdateSecurityWindow clears
            ' it just before this builder runs.
            SendRequest()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the commodity viewer for the MCX, NCDEX, MCX-SX and NSEL items. It follows the equity
    ''' layout but has nine captions, an expiry drop-down in place of the series box, and lifetime
    ''' high and low captions at indexes 4 and 8. It ends by running the symbol lookup.
    ''' </summary>
    Private Sub SecurInfoWinCommodity()

        Try

            ' The height is preset to 410 here, while the equity view leaves sizing to the reply.
            Me.Height = 410
            Me.Width = 469
            quavotraSecurityDetail = New System.Windows.Forms.TextBox
            cmbExpiry = New System.Windows.Forms.ComboBox
            quavotraSecurityDetail.ReadOnly = True
            lbl52WeekHighOn = New System.Windows.Forms.Label
            lbl52WeekHighRate = New System.Windows.Forms.Label
            lbl52WeekLowOn = New System.Windows.Forms.Label
            lbl52WeekLowRate = New System.Windows.Forms.Label

            quavotraPANNo.CaseType = QUAVOTRA.eCase.UPPER
            quavotraMobileNo.AllowNegative = False

            Dim i As Integer
            ' Index 8 exists only in this layout. SetScripDetailInfoCommodity and the MCX-SX
            ' branch of the currency method write the lifetime low into it.
            For i = 0 To 8
                lblLabels(i) = New System.Windows.Forms.Label
                lblLabels(i).AutoSize = True
            Next
            For i = 0 To 8
                Me.Controls.Add(lblLabels(i))
            Next
            lbl52WeekHighOn.AutoSize = True
            lbl52WeekHighRate.AutoSize = True
            lbl52WeekLowOn.AutoSize = True
            lbl52WeekLowRate.AutoSize = True
            Me.Controls.Add(lbl52WeekHighOn)
            Me.Controls.Add(lbl52WeekHighRate)
            Me.Controls.Add(lbl52WeekLowOn)
            Me.Controls.Add(lbl52WeekLowRate)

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
            quavotraMobileNo.Enabled = False
            ' Replaces the Sr/Grp caption that SecurityInfo just wrote, because this column holds
            ' the expiry list.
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

            ' The lifetime high and low captions share the instrument caption's column and sit on
            ' the rows of the two rate labels.
            lblLabels(4).Left = lblLabels(7).Left
            lblLabels(4).Top = lbl52WeekHighRate.Top

            lblLabels(8).Left = lblLabels(4).Left
            lblLabels(8).Top = lbl52WeekLowRate.Top

            quavotraSecurityDetail.Left = cmbExch.Left
            quavotraSecurityDetail.Top = lbl52WeekLowOn.Height + lbl52WeekLowOn.Top + 9
            quavotraSecurityDetail.Width = 455
            quavotraSecurityDetail.BackColor = Color.White
            quavotraSecurityDetail.Multiline = True
            Dim gg As New Object
            Dim ee As New EventArgs
            ' Runs the symbol lookup directly. The exchange change has already blanked quavotraPANNo,
            ' so on that path it only clears m_sScripName.
            quavotraPANNo_LostFocus(gg, ee)

        Catch eww As Exception
            ErrorLog(eww.StackTrace, eww.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the viewer on a known scrip. The exchange letter and type pick the cmbExch item, and
    ''' changing the item rebuilds the layout and clears the stored scrip. For commodity items the
    ''' symbol and token boxes are filled and the expiry list rebuilt, so the passed expiry can be
    ''' selected from it.
    ''' </summary>
    Public Sub LoadSecurityInfo(ByVal p_Exch As String, ByVal p_ExchType As String, ByVal p_Symbol As String, ByVal p_CashSeries As String, ByVal p_Token As Long, ByVal p_Expiry As String)
        Try
            Me.sExchange = p_Exch
            Me.sExchType = p_ExchType

            ' Mapping: B gives BSE (1), and N with any type except X or S gives NSE (0). Setting
            ' an index that is already selected raises no change event, so in that case no rebuild
            ' happens.
            If m_sExch = "B" Then
                cmbExch.SelectedIndex = 1
            ElseIf m_sExch = "N" And (m_sExchType <> "X" And m_sExchType <> "S") Then
                cmbExch.SelectedIndex = 0
            ElseIf m_sExch = "M" And m_sExchType = "U" Then
                ' M with type U goes to MCX-SX (4), whose layout always shows the expiry list.
                cmbExch.SelectedIndex = 4
                sScripName = p_Symbol
                quavotraPANNo.Text = p_Symbol
                quavotraMobileNo.Text = p_Token
                FillCommodityData()
                ' IndexOf returns -1 when the expiry is not in the rebuilt list, and -1 leaves
                ' nothing selected.
                cmbExpiry.SelectedIndex = cmbExpiry.Items.IndexOf(p_Expiry)
            ElseIf m_sExch = "M" Or m_sExch = "N" And (m_sExchType = "X" Or m_sExchType = "S") Then
                cmbExch.SelectedIndex = IIf(m_sExch = "M", 2, IIf(m_sExchType = "S", 5, 3))
                sScripName = p_Symbol
                quavotraPANNo.Text = p_Symbol
                quavotraMobileNo.Text = p_Token
                FillCommodityData()
                ' Type S has no expiry column, so its caption and list are hidden.
                If m_sExchType <> "S" Then
                    lblLabels(3).Visible = True
                    cmbExpiry.Visible = True
                    cmbExpiry.SelectedIndex = cmbExpiry.Items.IndexOf(p_Expiry)
                Else
                    lblLabels(3).Visible = False
                    cmbExpiry.Visible = False
                End If

            End If

            ' These are stored after the item change, because that change runs
            ' UpdateSecurityWindow, which resets m_lToken, m_sScripName and m_sCashSeries.
            sScripName = p_Symbol
            Me.CashSeries = p_CashSeries
            Expiry = p_Expiry
            Me.TokenNo = p_Token
            ' The key joins letter, type and token, so M, D and 1234 give MD1234.
            Me.LastTradingDate = getLastTradingDate(m_sExch & m_sExchType & Me.TokenNo)
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry that shows the stored scrip. It copies token, symbol and cash series into the
    ''' three boxes and requests details; with a blank symbol it does nothing.
    ''' </summary>
    Public Sub SendRequest()

        Try

            If Me.m_sScripName.Trim <> "" Then
                quavotraMobileNo.Text = Me.m_lToken
                quavotraPANNo.Text = Me.m_sScripName
                quavotraGr.Text = Me.m_sCashSeries
                SendReqForScripDetail()
            End If
        Catch eww As Exception
            ErrorLog(eww.StackTrace, eww.ToString)
        End Try

    End Sub

#Region "Change Winder"
    ''' <summary>
    ''' Builds the two-leg order window. A Cash group on the left holds the side list, client box,
    ''' scrip, quantity, disclosed quantity, trigger and limit prices. A Future &amp;&amp; Option
    ''' group on the right holds instrument, scrip, expiry, option type, strike, lot-stepped
    ''' quantity and prices. Place and Close sit underneath and also answer Enter and Escape.
    ''' </summary>
    Private Sub HaggingWindow()
        Try

            Dim grbcash As New System.Windows.Forms.GroupBox
            Dim grbquentity As New System.Windows.Forms.GroupBox
            Dim grbfo As New System.Windows.Forms.GroupBox

            ' These controls are created here, so the check boxes and option buttons get their
            ' handlers through AddHandler further down. nupFOQty's Handles clause attaches to this
            ' new instance because it is a WithEvents field.
            chkCash(0) = New System.Windows.Forms.CheckBox
            chkCash(1) = New System.Windows.Forms.CheckBox
            chkFO(0) = New System.Windows.Forms.CheckBox
            chkFO(1) = New System.Windows.Forms.CheckBox
            nupFOQty = New NumericUpDown

            Dim i As Short
            ' Labels 0 to 5 go into the cash group and 6 to 13 into the derivative group.
            For i = 0 To 13
                lblLabels(i) = New System.Windows.Forms.Label
                lblLabels(i).AutoSize = True
                If i <= 5 Then
                    grbGroup1.Controls.Add(lblLabels(i))
                End If
                If i > 5 Then
                    grbGroup2.Controls.Add(lblLabels(i))
                End If

            Next
            optCashExch(0) = New System.Windows.Forms.RadioButton
            optCashExch(1) = New System.Windows.Forms.RadioButton
            optCashMkt(0) = New System.Windows.Forms.RadioButton
            optCashMkt(1) = New System.Windows.Forms.RadioButton
            optFOMkt(0) = New System.Windows.Forms.RadioButton
            optFOMkt(1) = New System.Windows.Forms.RadioButton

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

            grbGroup1.ForeColor = System.Drawing.Color.White
            grbGroup2.ForeColor = System.Drawing.Color.White

            grbGroup1.Height = 219
            grbGroup1.Width = 270
            grbGroup2.Height = 219
            grbGroup2.Width = 274

            grbGroup2.Left = 275
            grbGroup2.Top = 1

            ' Green marks the buying leg. BuySell and the cmbExch handler swap the two colours
            ' whenever the side is set.
            grbGroup1.BackColor = System.Drawing.Color.Green
            grbGroup2.BackColor = System.Drawing.Color.Brown

            btnOk.Height = 25
            btnOk.Width = 88
            btnOk.Left = 5
            btnOk.Top = 226

            btnCancel.Height = btnOk.Height
            btnCancel.Width = btnOk.Width
            btnCancel.Left = 460
            btnCancel.Top = btnOk.Top

            ' In this mode cmbExch holds the cash side, with BUY at index 0 and SELL at index 1.
            ' The derivative leg takes the opposite side.
            cmbExch.Items.Add("BUY")
            cmbExch.Items.Add("SELL")
            optCashExch(0).AutoSize = True
            optCashExch(1).AutoSize = True

            grbGroup1.Controls.Add(grbcash)
            grbGroup1.Controls.Add(grbquentity)

            grbcash.Controls.Add(optCashExch(0))
            grbcash.Controls.Add(optCashExch(1))

            grbcash.Left = 5
            grbcash.Top = 11
            ' The exchange group is disabled with NSE checked, and nothing in this class checks
            ' BSE, so ValidEquityPrice passes N for the cash leg.
            grbcash.Enabled = False
            optCashExch(0).Checked = True

            grbcash.Height = 29
            grbcash.Width = 122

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

            grbGroup1.Controls.Add(cmbExch)
            cmbExch.Left = 55
            cmbExch.Top = 44
            cmbExch.Width = 65

            ' The cash boxes are new on each load. Quantity and prices are numeric and
            ' right-aligned, and the trigger price allows 2 decimals.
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


            ' Scrip, quantity, limit and trigger start disabled. Scrip and quantity come from
            ' SetValueInHaggingWin and the spinner, and the two prices are unlocked by the Limit
            ' option and the stop-loss box. Disclosed quantity stays editable.
            quavotraCashScrip.Enabled = False
            quavotraCashQty.Enabled = False
            quavotraCashLimPrice.Enabled = False
            quavotraCashTrigPrice.Enabled = False

            grbGroup1.Controls.Add(chkCash(0))
            chkCash(0).Text = "Stop Loss Order"
            chkCash(0).Left = 8
            chkCash(0).Top = 119
            ' The stop-loss box controls whether the cash trigger price can be typed.
            AddHandler chkCash(0).CheckedChanged, AddressOf chkCashStopLossOrder

            lblClientID.Text = "Client Coede"
            lblClientID.Left = cmbExch.Left + cmbExch.Width + 3

            lblClientID.AutoSize = True
            lblClientID.Top = lblLabels(0).Top
            quavotraClientID.Left = lblClientID.Left + lblClientID.Width + 2
            quavotraClientID.Top = lblClientID.Top
            quavotraClientID.Width = 72
            quavotraClientID.Height = 20

            grbquentity.Controls.Add(optCashMkt(0))
            grbquentity.Controls.Add(optCashMkt(1))
            optCashMkt(0).AutoSize = True
            optCashMkt(1).AutoSize = True
            grbquentity.Left = 8
            grbquentity.Top = 139
            grbquentity.Width = 116
            grbquentity.Height = 26
            optCashMkt(0).Text = "Market"
            optCashMkt(0).Left = 4
            optCashMkt(0).Top = 7
            ' Market is checked before the handler is attached, so the limit box's disabled state
            ' comes from the explicit assignment above, not from the handler.
            optCashMkt(0).Checked = True
            optCashMkt(1).Text = "Limit"
            optCashMkt(1).Left = optCashMkt(0).Width + optCashMkt(0).Left + 4
            optCashMkt(1).Top = optCashMkt(0).Top
            ' Only the Market button has a handler. In a two-button group, checking Limit unchecks
            ' Market and raises this same event.
            AddHandler Me.optCashMkt(0).CheckedChanged, AddressOf Me.optCashMarket_CheckedChange
            grbGroup1.Controls.Add(chkCash(1))
            chkCash(1).Text = "IOC"
            chkCash(1).Left = 8
            chkCash(1).Top = 171


            grbGroup2.Controls.Add(grbfo)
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
            ' ReadOnly blocks typing, but the arrows still step by the lot size that
            ' SetValueInHaggingWin sets.
            nupFOQty.ReadOnly = True
            nupFOQty.BackColor = System.Drawing.Color.White

            quavotraFOOptType.Enabled = False
            quavotraFOStrikePrice.Enabled = False
            quavotraFOExpiry.Enabled = False
            quavotraFOScrip.Enabled = False
            quavotraFOInstrument.Enabled = False
            quavotraFOTrigPrice.Enabled = False
            quavotraFOLimPrice.Enabled = False

            grbfo.Left = 8
            grbfo.Top = 138
            grbfo.Width = 116
            grbfo.Height = 26
            grbfo.Controls.Add(optFOMkt(0))
            grbfo.Controls.Add(optFOMkt(1))
            optFOMkt(0).AutoSize = True
            optFOMkt(1).AutoSize = True
            optFOMkt(0).Text = "Market"
            optFOMkt(0).Left = 4
            optFOMkt(0).Top = 7
            optFOMkt(1).Text = "Limit"
            optFOMkt(1).Left = optFOMkt(0).Left + optFOMkt(0).Width + 4
            optFOMkt(1).Top = 7
            ' As on the cash side, one handler on the Market button covers both options of the
            ' pair.
            AddHandler Me.optFOMkt(0).CheckedChanged, AddressOf Me.optFOMarket_CheckedChange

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

            ' Enter triggers Place and Escape triggers Close through these form properties.
            Me.AcceptButton = btnOk
            Me.CancelButton = btnCancel
            btnOk.Text = "&Place"
            btnCancel.Text = "Close"

            ' Client codes auto-complete from g_ClientCodeForAutoFill and are upper-cased.
            quavotraClientID.AutoCompleteSource = AutoCompleteSource.CustomSource
            quavotraClientID.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            quavotraClientID.AutoCompleteCustomSource = g_ClientCodeForAutoFill
            quavotraClientID.CaseType = QUAVOTRA.eCase.UPPER

            ' Client users cannot pick a client; the order methods send g_ClientCode for them.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                lblClientID.Visible = False
                quavotraClientID.Visible = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Resets the viewer captions to their headings and empties the detail box. It runs while a
    ''' layout is built and after a failed lookup. It writes lblLabels 0 to 4 and 6, lblLabel5 and
    ''' the detail box, so those must already exist.
    ''' </summary>
    Private Sub SecurityInfo()
        Try
            lblLabels(0).Text = "Exch."
            lblLabels(1).Text = "Token"
            lblLabels(2).Text = "Symbol"
            lblLabels(3).Text = "Sr/Grp"
            lblLabels(4).Text = "Margin % "

            lblLabels(6).Text = "ISIN : "

            lblLabel5.Text = "DPR :"
            quavotraSecurityDetail.Text = ""

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form in both password modes and in the order window.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If m_NewFormType = OpenFormType.ForgetPasswordForManager Or m_NewFormType = OpenFormType.ForgetPasswordForClient Then
                Me.Close()
            ElseIf m_NewFormType = OpenFormType.ChangePassword Then
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                Me.Close()
            End If
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Routes OK to the submit action of the current mode: manager or client password request, or
    ''' placing the order pair.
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
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Requires client ID, PAN and mobile, stopping at the first empty one with the focus on it,
    ''' then sends them with the birth date as yyyyMMdd. DeactivateSecureTrade shows the
    ''' SFA_Client_DeactivateSecureTrade reply and closes. Other kinds show the
    ''' SendForgotPasswordReqForClient reply and keep the form open for another try.
    ''' </summary>
    Private Sub ActionOnForgetPasswordForClient()

        Try
            If quavotraClientID.Text.Trim = "" Then
                MsgBox("Please enter the client code", MsgBoxStyle.Information, "Trade Station")
                quavotraClientID.Focus()
                Exit Sub
            End If
            If quavotraPANNo.Text.Trim = "" Then
                MsgBox("Please enter the PAN No.", MsgBoxStyle.Information, "Trade Station")
                quavotraPANNo.Focus()
                Exit Sub
            End If
            If quavotraMobileNo.Text.Trim = "" Then
                MsgBox("Please enter the Mobile No", MsgBoxStyle.Information, "Trade Station")
                quavotraMobileNo.Focus()
                Exit Sub
            End If
            ' Both buttons are locked while the request runs so it cannot be sent twice. They are
            ' unlocked when the reply returns or in the Catch.
            btnOk.Enabled = False
            btnCancel.Enabled = False
            Application.DoEvents()


            If Format(dtbDOB.Value, "yyyyMMdd").Trim = "19800101" Then
            End If
            If RQType = ReqType.DeactivateSecureTrade Then
                ' The birth date is formatted yyyyMMdd, so the default set at load becomes
                ' 19000101.
                MsgBox(SFA_Client_DeactivateSecureTrade(UCase(quavotraClientID.Text.Trim), UCase(quavotraPANNo.Text.Trim), Format(dtbDOB.Value, "yyyyMMdd"), quavotraMobileNo.Text.Trim, g_SFAProduct), MsgBoxStyle.Information, "SecureTrade Deactivation")
                Me.Close()
            Else
                MsgBox(SendForgotPasswordReqForClient(UCase(quavotraClientID.Text.Trim), UCase(quavotraPANNo.Text.Trim), Format(dtbDOB.Value, "yyyyMMdd"), quavotraMobileNo.Text.Trim), MsgBoxStyle.Information, "Trade Station")
                btnOk.Enabled = True
                btnCancel.Enabled = True
            End If


        Catch er As Exception
            btnOk.Enabled = True
            btnCancel.Enabled = True
            ErrorLog(er.StackTrace, er.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' In the viewer, an exchange change blanks the three boxes, rebuilds the layout and sets the
    ''' symbol auto-complete list for NSE, BSE, MCX or NCDEX; MCX-SX and NSEL keep whatever list the
    ''' box already had. In the order window it maps index 0 to a SELL derivative leg and any other
    ''' index to BUY, and recolours the groups.
    ''' </summary>
    Private Sub cmbExch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExch.SelectedIndexChanged
        Try

            If m_NewFormType <> OpenFormType.HaggingWindow Then

                quavotraMobileNo.Text = ""
                quavotraPANNo.Text = ""
                quavotraGr.Text = ""

                If m_NewFormType = OpenFormType.SecurityInfoWind Then

                    UpdateSecurityWindow()

                    quavotraPANNo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    quavotraPANNo.AutoCompleteSource = AutoCompleteSource.CustomSource

                    If cmbExch.Text = "NSE" Then
                        quavotraPANNo.AutoCompleteCustomSource = g_NSECash_ScripName
                    ElseIf cmbExch.Text = "BSE" Then
                        quavotraPANNo.AutoCompleteCustomSource = g_BSECash_ScripName
                    ElseIf cmbExch.Text = "MCX" Then
                        quavotraPANNo.AutoCompleteCustomSource = g_MCX_ScripName
                    ElseIf cmbExch.Text = "NCDEX" Then
                        quavotraPANNo.AutoCompleteCustomSource = g_NCDEX_ScripName
                    End If

                End If
            ElseIf m_NewFormType = OpenFormType.HaggingWindow Then
                ' Index 0 is the BUY text of the cash leg, so the derivative becomes SELL. An
                ' index of -1 also gives BUY.
                m_BuyOrSell = IIf(cmbExch.SelectedIndex = 0, OrderBuySell.SELL, OrderBuySell.BUY)
                If m_BuyOrSell = OrderBuySell.BUY Then
                    Me.grbGroup2.BackColor = System.Drawing.Color.Green
                    Me.grbGroup1.BackColor = System.Drawing.Color.Brown
                Else
                    Me.grbGroup2.BackColor = System.Drawing.Color.Brown
                    Me.grbGroup1.BackColor = System.Drawing.Color.Green
                End If
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the form except cmbExch, resets the stored scrip, and chooses the equity or
    ''' commodity builder from the item text.
    ''' </summary>
    Private Sub UpdateSecurityWindow()
        Try

            Dim strExchange As String = cmbExch.Text
            ' The loop walks backwards because each Remove shifts the later controls down one
            ' index. Walking forwards would skip the control after every removal. Removed controls
            ' that the layout routines create anew are disposed, and the shared field controls
            ' are kept and added back by the layout routines.
            For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                Dim ctr As Control = Me.Controls(i)
                If ctr.Name <> "cmbExch" Then
                    Me.Controls.Remove(ctr)
                    If ctr IsNot quavotraMobileNo AndAlso ctr IsNot quavotraPANNo AndAlso ctr IsNot quavotraGr AndAlso ctr IsNot lblLabel5 Then
                        ctr.Dispose()
                    End If
                End If
            Next

            ' Resetting the scrip fields and the last symbol makes the next lookup run even if the
            ' same symbol is typed again.
            m_lToken = 0
            m_sScripName = ""
            m_sCashSeries = ""
            m_PreviousScripName = ""

            If strExchange = "NSE" Or strExchange = "BSE" Then
                SecurInfoWinEquity()
            ElseIf strExchange = "NCDEX" Or strExchange = "MCX" Or strExchange = "MCX-SX" Or strExchange = "NSEL" Then
                SecurInfoWinCommodity()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the token box loses focus, the scrip is looked up by symbol and series if the symbol
    ''' differs from the last one searched. On a match it switches cmbExch for N, B or M rows,
    ''' stores exchange, type and token, and requests the details.
    ''' </summary>
    Private Sub quavotraMobileNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraMobileNo.LostFocus
        Try

            If m_NewFormType = OpenFormType.SecurityInfoWind Then
                If quavotraPANNo.Text.Trim <> "" And quavotraGr.Text.Trim <> "" And quavotraPANNo.Text.Trim <> m_PreviousScripName Then

                    Dim sCondition As String = ""
                    ' For example, symbol ABC and series EQ give Name='ABC' AND Series='EQ'.
                    sCondition = "Name='" & quavotraPANNo.Text.Trim & "' AND Series='" & quavotraGr.Text.Trim & "'"

                    Dim drScripRow As DataRow()

                    drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")

                    ' GetUpperBound(0) is -1 for an empty result, so >= 0 means at least one row;
                    ' only the first row is used.
                    If drScripRow.GetUpperBound(0) >= 0 Then

                        If drScripRow(0).Item("Exch") = "N" Then
                            ' Setting cmbExch raises its change handler, which rebuilds the layout
                            ' and blanks the boxes when the index actually changes. The values
                            ' stored below are written after that.
                            cmbExch.SelectedIndex = 0
                        ElseIf drScripRow(0).Item("Exch") = "B" Then
                            cmbExch.SelectedIndex = 1
                        ElseIf drScripRow(0).Item("Exch") = "M" Then
                            cmbExch.SelectedIndex = 2
                        End If

                        m_sExch = drScripRow(0).Item("Exch")
                        m_sExchType = drScripRow(0).Item("ExchType")
                        quavotraMobileNo.Text = drScripRow(0).Item("ScripCode")
                        m_lToken = drScripRow(0).Item("ScripCode")
                        Try
                            m_DeriTickSize = drScripRow(0).Item("TickSize")
                        Catch ex As Exception
                            If drScripRow(0).Item("Exch") = "N" Then
                                m_DeriTickSize = 5
                            Else
                                m_DeriTickSize = 1
                            End If
                        End Try
                        SendReqForScripDetail()
                    Else

                        MsgBox("Scrip does not exist !", MsgBoxStyle.OkOnly, "Trade Station")
                        SecurityInfo()

                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Main symbol lookup. It builds a filter from the symbol and the selected item, then stores
    ''' exchange, type, token, series and first expiry from the first match. For MCX, NCDEX and
    ''' MCX-SX it also fills the expiry list and last trading date, then requests details. No match
    ''' clears the series and captions.
    ''' </summary>
    Private Sub quavotraPANNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraPANNo.LostFocus
        Try

            If m_NewFormType = OpenFormType.SecurityInfoWind Then

                Dim sCondition As String = ""
                m_sScripName = ""

                ' The symbol is remembered before the search, so the same text is not searched
                ' again until a failure or an exchange change clears it.
                If quavotraPANNo.Text.Trim <> "" And quavotraPANNo.Text.Trim <> m_PreviousScripName Then

                    m_PreviousScripName = quavotraPANNo.Text.Trim

                    ' Commodity names are matched as a prefix followed by a space, so symbol ABC
                    ' gives Name like 'ABC %', which matches ABC X but not ABCD X.
                    If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Or cmbExch.Text = "MCX-SX" Then
                        ' The exchange letter is the item's first character: MCX and MCX-SX give
                        ' M, and NCDEX gives N. The type test (D, U or X) tells them apart from
                        ' each other and from NSE.
                        sCondition = "Name like '" & quavotraPANNo.Text & " " & "%' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
                        If cmbExch.Text = "NCDEX" Then
                            sCondition = sCondition + " AND ExchType='X'"
                        ElseIf cmbExch.Text = "MCX-SX" Then
                            sCondition = sCondition + " AND ExchType='U'"
                        ElseIf cmbExch.Text = "MCX" Then
                            sCondition = sCondition + " AND ExchType='D'"
                        End If

                    Else
                        ' NSE, BSE and NSEL use an exact name match on the exchange letter alone.
                        sCondition = "Name='" & quavotraPANNo.Text & "' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
                    End If
                    Dim drScripRow As DataRow()

                    drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")

                    If drScripRow.GetUpperBound(0) >= 0 Then

                        m_sExch = drScripRow(0).Item("Exch")
                        m_sExchType = drScripRow(0).Item("ExchType")
                        quavotraMobileNo.Text = drScripRow(0).Item("ScripCode")
                        quavotraGr.Text = drScripRow(0).Item("Series")
                        m_PreviousSeries = quavotraGr.Text
                        m_lToken = drScripRow(0).Item("ScripCode")
                        ' An Expiry of 0 gives empty text. Otherwise SecondsFrom1980ToDt turns the
                        ' seconds count into a date, shown as ddMMMyyyy.
                        m_sExpiry = IIf(drScripRow(0).Item("Expiry") > 0, Format(Functions.MyFunc.SecondsFrom1980ToDt(drScripRow(0).Item("Expiry")), "ddMMMyyyy"), "")
                        Try
                            m_DeriTickSize = drScripRow(0).Item("TickSize")
                        Catch ex As Exception
                            If drScripRow(0).Item("Exch") = "N" Then
                                m_DeriTickSize = 5
                            Else
                                m_DeriTickSize = 1
                            End If
                        End Try

                        If cmbExch.Text = "MCX" Or cmbExch.Text = "NCDEX" Or cmbExch.Text = "MCX-SX" Then
                            ' The list starts with a blank entry, then one entry per matched row
                            ' with a non-zero expiry, in the order the search returned them.
                            cmbExpiry.Items.Clear()
                            cmbExpiry.Items.Add("")
                            Dim iii As Integer = 0
                            For iii = 0 To drScripRow.GetUpperBound(0)
                                If drScripRow(iii).Item("Expiry") > 0 Then
                                    cmbExpiry.Items.Add(Format(Functions.MyFunc.SecondsFrom1980ToDt(drScripRow(iii).Item("Expiry")), "ddMMMyyyy"))
                                End If
                            Next
                            ' TokenNo reads m_lToken, which was just set from the first match, so
                            ' the key refers to that contract.
                            LastTradingDate = getLastTradingDate(m_sExch & m_sExchType & Me.TokenNo)
                        End If

                        SendReqForScripDetail()

                    Else
                        MsgBox("Scrip does not exist !", MsgBoxStyle.OkOnly, "Trade Station")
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
    ''' Fills the expiry list for the symbol in quavotraPANNo and the selected item, and records
    ''' that symbol as the last one searched. It changes no scrip fields and sends no request.
    ''' </summary>
    Private Sub FillCommodityData()
        Try
            Dim sCondition As String = ""
            m_PreviousScripName = quavotraPANNo.Text.Trim
            ' Same prefix filter as the symbol lookup: ABC gives Name like 'ABC %' on the item's
            ' first letter.
            sCondition = "Name like '" & quavotraPANNo.Text & " " & "%' AND Exch='" & cmbExch.Text.Substring(0, 1) & "'"
            If cmbExch.Text.ToUpper = "MCX" Then
                sCondition = sCondition + " AND ExchType='D'"
            ElseIf cmbExch.Text.ToUpper = "NCDEX" Then
                sCondition = sCondition + " AND ExchType='X'"
            ElseIf cmbExch.Text.ToUpper = "MCX-SX" Then
                sCondition = sCondition + " AND ExchType='U'"
            ElseIf cmbExch.Text.ToUpper = "NSEL" Then
                ' For NSEL the name filter is dropped entirely. The row is found by exchange
                ' letter, type S and the token in quavotraMobileNo, which has to be numeric for the
                ' filter to parse.
                sCondition = "Exch='" & cmbExch.Text.Substring(0, 1) & "'"
                sCondition = sCondition + " AND ExchType='S'"
                sCondition = sCondition + " AND ScripCode=" & quavotraMobileNo.Text

            End If
            Dim drScripRow As DataRow()

            drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")

            If drScripRow.GetUpperBound(0) >= 0 Then

                ' DataSource must be Nothing before Items.Clear, because a bound ComboBox refuses
                ' direct changes to Items.
                cmbExpiry.DataSource = Nothing
                cmbExpiry.Items.Clear()
                cmbExpiry.Items.Add("")
                Dim iii As Integer = 0
                For iii = 0 To drScripRow.GetUpperBound(0)
                    If drScripRow(iii).Item("Expiry") > 0 Then
                        cmbExpiry.Items.Add(Format(Functions.MyFunc.SecondsFrom1980ToDt(drScripRow(iii).Item("Expiry")), "ddMMMyyyy"))
                    End If

                Next
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Series lookup. When symbol and series are filled and the series differs from the last
    ''' accepted one, it finds the row by name and series and aligns cmbExch. It then stores
    ''' exchange, type, token and the row's series before requesting details. No match clears
    ''' series, token and captions.
    ''' </summary>
    Private Sub quavotraGr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraGr.LostFocus
        Try

            If m_NewFormType = OpenFormType.SecurityInfoWind Then

                Dim sCondition As String = ""

                If quavotraPANNo.Text.Trim <> "" And quavotraGr.Text.Trim <> "" And quavotraGr.Text.Trim <> m_PreviousSeries Then

                    ' The series is matched exactly together with the trimmed symbol, with no
                    ' exchange test.
                    sCondition = "Name='" & quavotraPANNo.Text.Trim & "' AND Series='" & quavotraGr.Text.Trim & "'"

                    Dim drScripRow As DataRow()

                    drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")

                    If drScripRow.GetUpperBound(0) >= 0 Then

                        If drScripRow(0).Item("Exch") = "N" Then
                            cmbExch.SelectedIndex = 0
                        ElseIf drScripRow(0).Item("Exch") = "B" Then
                            cmbExch.SelectedIndex = 1
                        ElseIf drScripRow(0).Item("Exch") = "M" Then
                            cmbExch.SelectedIndex = 2
                        End If

                        m_sExch = drScripRow(0).Item("Exch")
                        m_sExchType = drScripRow(0).Item("ExchType")
                        quavotraMobileNo.Text = drScripRow(0).Item("ScripCode")
                        quavotraGr.Text = drScripRow(0).Item("Series")
                        m_lToken = drScripRow(0).Item("ScripCode")
                        Try
                            m_DeriTickSize = drScripRow(0).Item("TickSize")
                        Catch ex As Exception
                            If drScripRow(0).Item("Exch") = "N" Then
                                m_DeriTickSize = 5
                            Else
                                m_DeriTickSize = 1
                            End If

                        End Try
                        SendReqForScripDetail()
                    Else
                        MsgBox("Scrip does not exist !", MsgBoxStyle.OkOnly, "Trade Station")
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
    ''' Fills the order window from a derivative scrip code and price: name, instrument and expiry,
    ''' a spinner stepped by the market lot, and the derivative limit price. It also fills a cash
    ''' leg found from the first word of the derivative name, priced from the broadcast data. An
    ''' unknown code returns early, having changed only m_lToken.
    ''' </summary>
    Public Sub SetValueInHaggingWin(ByVal lScripCode As Long, ByVal dFoPrice As Double)
        Try

            Dim sCondition As String
            m_lToken = lScripCode
            ' The code goes into the filter unquoted, so it compares as a number.
            sCondition = "ScripCode=" & lScripCode

            Dim drScripRow As DataRow()

            drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")
            If drScripRow.GetUpperBound(0) < 0 Then
                Exit Sub
            End If

            quavotraFOScrip.Text = drScripRow(0).Item("Name")
            quavotraFOInstrument.Text = Module1.getInstrumentType(lScripCode)
            quavotraFOExpiry.Text = Format(Functions.MyFunc.SecondsFrom1980ToDt(drScripRow(0).Item("Expiry")), "dd/MMM/yyyy")


            ' Lot arithmetic: a MktLot of 250 gives a range of 250 to 25000 in steps of 250,
            ' starting at one lot.
            nupFOQty.Minimum = drScripRow(0).Item("MktLot")
            nupFOQty.Maximum = drScripRow(0).Item("MktLot") * 100
            nupFOQty.Increment = drScripRow(0).Item("MktLot")
            nupFOQty.Value = drScripRow(0).Item("MktLot")
            Try
                m_DeriTickSize = drScripRow(0).Item("TickSize")
            Catch ex As Exception
                If drScripRow(0).Item("Exch") = "N" Then
                    m_DeriTickSize = 5
                Else
                    m_DeriTickSize = 1
                End If

            End Try
            ' Checking Market raises optFOMarket_CheckedChange, which disables the derivative
            ' limit box; the passed price is still written into it.
            optFOMkt(0).Checked = True
            quavotraFOLimPrice.Text = dFoPrice
            m_dFoPrice = dFoPrice

            Dim strCash As String
            Dim arrCash() As String
            ' The cash symbol is the first space-separated word of the derivative name, so ABC X Y
            ' gives ABC.
            arrCash = Split(quavotraFOScrip.Text.Trim, " ")
            strCash = arrCash(0)

            ' quavotraClientID is filled from m_sClientCode, so ClientCode has to be set before this
            ' call.
            quavotraClientID.Text = m_sClientCode
            quavotraCashScrip.Text = strCash

            ' The cash leg is looked up only on exchange N with type C.
            sCondition = "Name ='" & strCash & "' AND Exch='N' AND Exchtype='C'"

            drScripRow = GetDataRow(g_DSScripMaster, sCondition, "")
            If drScripRow.GetUpperBound(0) >= 0 Then
                m_lCashToken = drScripRow(0).Item("ScripCode")
                m_TradeForTrade = drScripRow(0).Item("TradeForTrade")
                m_sCashSeries = drScripRow(0).Item("Series")
                Try
                    m_CashTickSize = drScripRow(0).Item("TickSize")
                Catch ex As Exception
                    If drScripRow(0).Item("Exch") = "N" Then
                        m_CashTickSize = 5
                    Else
                        m_CashTickSize = 1
                    End If
                End Try
                ' Cash quantity starts equal to the derivative quantity, and nupFOQty_ValueChanged
                ' keeps them equal afterwards.
                quavotraCashQty.Text = nupFOQty.Value


                Dim bcasrdata As BcastData

                ' The broadcast key joins cash token, exchange and type, so 1234, N and C give
                ' 1234NC. Without an entry the limit box keeps its current text.
                If alBCastdata1.ContainsKey(m_lCashToken & drScripRow(0).Item("Exch") & drScripRow(0).Item("ExchType")) = True Then
                    bcasrdata = alBCastdata1(m_lCashToken & drScripRow(0).Item("Exch") & drScripRow(0).Item("ExchType"))
                    ' A BUY derivative side takes OffRate and a SELL side BidRate. A price of zero
                    ' or less falls back to Close.
                    If m_BuyOrSell = OrderBuySell.BUY Then
                        quavotraCashLimPrice.Text = bcasrdata.OffRate
                    Else
                        quavotraCashLimPrice.Text = bcasrdata.BidRate
                    End If



                    If Functions.MyFunc.TextToDouble(quavotraCashLimPrice.Text) <= 0 Then
                        quavotraCashLimPrice.Text = bcasrdata.Close
                    End If

                End If

                ' The captured price is what SendOrderForCash sends for a Market cash order.
                m_dCashPrice = Functions.MyFunc.TextToDouble(quavotraCashLimPrice.Text)
            End If

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking stop-loss disables the cash trigger box and writes 0 into it, so a zero trigger
    ''' is sent.
    ''' </summary>
    Private Sub chkCashStopLossOrder(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If chkCash(0).Checked = True Then
                quavotraCashTrigPrice.Enabled = True
            Else
                quavotraCashTrigPrice.Enabled = False
                quavotraCashTrigPrice.Text = 0
            End If

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Market disables the cash limit box and Limit enables it. For Market, SendOrderForCash
    ''' ignores the box and uses m_dCashPrice.
    ''' </summary>
    Private Sub optCashMarket_CheckedChange(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If optCashMkt(0).Checked = True Then
                quavotraCashLimPrice.Enabled = False
            Else
                quavotraCashLimPrice.Enabled = True
            End If

        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecking stop-loss disables the derivative trigger box and writes 0 into it.
    ''' </summary>
    Private Sub chkFOStopLoss_CheckedChage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If chkFO(0).Checked = True Then
                quavotraFOTrigPrice.Enabled = True
            Else
                quavotraFOTrigPrice.Enabled = False
                quavotraFOTrigPrice.Text = 0

            End If
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Market disables the derivative limit box and Limit enables it; unlike the cash leg, the box
    ''' text is sent in both cases.
    ''' </summary>
    Private Sub optFOMarket_CheckedChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If optFOMkt(0).Checked = True Then
                quavotraFOLimPrice.Enabled = False

            Else
                quavotraFOLimPrice.Enabled = True

            End If
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the cash quantity equal to the derivative quantity at every spinner step.
    ''' </summary>
    Private Sub nupFOQty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupFOQty.ValueChanged
        Try
            quavotraCashQty.Text = nupFOQty.Value
        Catch er As Exception
            ErrorLog(er.StackTrace, er.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Places the order pair. Validation runs in a fixed order and stops at the first failure,
    ''' followed by a trade-for-trade notice and a confirmation. The cash order and the derivative
    ''' order then each get their own local ID and request code, and each is saved only if its send
    ''' returned True. The derivative leg is sent whatever the cash result was, and the form closes
    ''' with DialogResult OK once both sends have been tried.
    ''' </summary>
    Private Sub PlaceOrderForHagginWin()
        Try


            CheckServer()

            UserActionLog("CommanForm", "PlaceOrderForHagginWin", g_OrderRequestCode)

            Dim l_LocalOrder As Long
            Dim l_OrderRequestCode As String = ""

            Dim [or] As OrderSender = New OrderSender
            ' The checks run in order: client, cash scrip, derivative scrip, cash price,
            ' derivative price, cash quantity with its disclosed part, derivative lot. Place is
            ' disabled only after all of them pass.
            If Not [or].IsValidCondition(quavotraClientID.Text, "N", "C", 0, quavotraClientID, 0, "") Then Exit Sub
            If Not IsValidOrder(quavotraCashScrip, m_lCashToken, "N") Then Exit Sub
            If Not IsValidOrder(quavotraFOScrip, m_lToken, "N") Then Exit Sub
            If Not ValidEquityPrice("C") Then Exit Sub
            If Not ValidEquityPrice("D") Then Exit Sub
            If Not ValidationOnCashQty(quavotraCashQty, quavotraCashDiscQty, chkCash(1).Checked) Then Exit Sub
            If Not ValidationOnFOQty(nupFOQty) Then Exit Sub

            btnOk.Enabled = False

            If m_TradeForTrade <> "" And m_TradeForTrade = "Y" Then
                MsgBox("This is a trade to trade scrip. Any transaction will be considered as delivery transaction", MsgBoxStyle.Information, "Trade Station")
            End If

            frmMDI.ChangeManagerMapping(quavotraClientID.Text.Trim)

            ' Client users trade for g_ClientCode. Others trade for the typed code, which is also
            ' kept in m_sClientCode.
            If GlobalParam.UserRole = Module1.UserRole.Client Then
                m_sClientCode = g_ClientCode
            Else
                m_sClientCode = quavotraClientID.Text
            End If

            ' Answering No re-enables Place and sends nothing.
            If MsgBox("Are you sure, you want to place the hagging orders", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Trade Station") = MsgBoxResult.No Then
                btnOk.Enabled = True
                Exit Sub
            End If

            ' MxLocalOrderID rises once per leg, so the two legs get consecutive local IDs.
            MxLocalOrderID = MxLocalOrderID + 1
            l_LocalOrder = MxLocalOrderID

            ' The request code is the trimmed g_OrderRequestCode, then day, hour, minute, second
            ' and hundredths, then the local ID. For example, prefix P, the 5th at 14:30:12.34 and
            ' ID 17 give P051430123417, and the ID suffix keeps the two legs distinct within the
            ' same hundredth.
            l_OrderRequestCode = g_OrderRequestCode.Trim + Format(GetDate(), "ddHHmmssff") + CStr(MxLocalOrderID)

            If SendOrderForCash(l_LocalOrder, True, l_OrderRequestCode) = True Then
                ' The saved cash side is cmbExch.Text, BUY or SELL, which is the opposite of the
                ' derivative side saved below.
                Call SavePlaceOrder1(l_LocalOrder, optCashMkt(0).Checked, chkCash(0).Checked, m_lCashToken, "P", quavotraCashScrip.Text, cmbExch.Text, CLng(TextToDouble(quavotraCashQty.Text)), TextToDouble(quavotraCashLimPrice.Text), TextToDouble(quavotraCashTrigPrice.Text), "C", CLng(TextToDouble(quavotraCashDiscQty.Text)), "N", False, "D", l_OrderRequestCode, Custom.OrderValidity.Day, GetDate(), "", 0, 0, 0, 0)
            End If
            Application.DoEvents()

            MxLocalOrderID = MxLocalOrderID + 1
            l_LocalOrder = MxLocalOrderID

            l_OrderRequestCode = g_OrderRequestCode.Trim + Format(GetDate(), "ddHHmmssff") + CStr(MxLocalOrderID)

            If SendOrderForDeri(l_LocalOrder, True, l_OrderRequestCode) = True Then
                Dim sOrderSide As String
                sOrderSide = IIf(m_BuyOrSell = OrderBuySell.BUY, "BUY", "SELL")
                Call SavePlaceOrder1(l_LocalOrder, optFOMkt(0).Checked, chkFO(0).Checked, m_lToken, "P", quavotraFOScrip.Text, sOrderSide, CLng(TextToDouble(nupFOQty.Value)), TextToDouble(quavotraFOLimPrice.Text), TextToDouble(quavotraFOTrigPrice.Text), "D", 0, "N", False, "D", l_OrderRequestCode, Custom.OrderValidity.Day, GetDate(), "", 0, 0, 0, 0)

            End If

            ' For SupperUser the client is added through AddClientInSupper, the box is refreshed
            ' when that returns True, and the manager mapping is redone.
            If GlobalParam.UserRole = Module1.UserRole.SupperUser Then

                If AddClientInSupper(quavotraClientID.Text.Trim) = True Then
                    quavotraClientID.Refresh()
                End If

                frmMDI.ChangeManagerMapping(quavotraClientID.Text.Trim)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Confirms that the symbol exists in the scrip master on the given exchange and, when the code
    ''' is non-zero, with that scrip code. A blank symbol or no match returns DispMsg's result for a
    ''' message tied to the box. An exception returns False.
    ''' </summary>
    Private Function IsValidOrder(ByRef sScripName As QUAVOTRA, ByVal lScripCode As Long, ByVal sExch As String) As Boolean

        Dim strCondition As String = ""

        If Trim(sScripName.Text) = "" Then
            Return DispMsg("Scrip cannot be blank", sScripName)
        End If
        Try
            strCondition = "Name='" & Trim(sScripName.Text) & "' AND Exch='" & sExch & "'"
            If lScripCode <> 0 Then
                ' A code of 0 means no code test, so only name and exchange are matched.
                strCondition = strCondition + " AND ScripCode ='" & CStr(lScripCode) & "'"
            End If

            Dim drScripRow As DataRow()
            drScripRow = GetDataRow(g_DSScripMaster, strCondition, "")

            If drScripRow.GetUpperBound(0) < 0 Then
                Return DispMsg("This is not a valid Symbol Name", sScripName)
            End If

            Return True


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Runs OrderSender.ValidationOnPrice for one leg. C uses the cash boxes, the cash item index
    ''' as side, the cash exchange letter and the cash tick. D uses the derivative boxes, 0 for BUY
    ''' and 1 for SELL, exchange N and the derivative tick. Any other code passes, and an exception
    ''' fails.
    ''' </summary>
    Private Function ValidEquityPrice(ByVal sExchType As String) As Boolean
        Try

            Dim sBuySell As String
            If sExchType = "C" Then
                Dim o As New OrderSender
                sBuySell = IIf(optCashExch(1).Checked, "B", "N")

                If o.ValidationOnPrice(quavotraCashLimPrice, quavotraCashTrigPrice, optCashMkt(1).Checked, chkCash(0).Checked, cmbExch.SelectedIndex, chkCash(1).Checked, sBuySell, m_lCashToken, m_CashTickSize, "", "C"c) = False Then Return False
            ElseIf sExchType = "D" Then
                Dim o As New OrderSender
                If o.ValidationOnPrice(quavotraFOLimPrice, quavotraFOTrigPrice, optFOMkt(1).Checked, chkFO(0).Checked, IIf(m_BuyOrSell = OrderBuySell.BUY, 0, 1), chkFO(1).Checked, "N", m_lToken, m_DeriTickSize, "", "D"c) = False Then Return False
            End If

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks a cash quantity and its disclosed part. A zero quantity fails first, which also keeps
    ''' the percentage below from dividing by zero. Disclosed quantity is refused with IOC and
    ''' cannot exceed the order, and when non-zero it must be at least
    ''' GlobalParam.CashDiscQtyPercent percent of the order.
    ''' </summary>
    Private Function ValidationOnCashQty(ByVal quavotraQty As QUAVOTRA, ByVal atbdiscQty As QUAVOTRA, ByVal bIOC As Boolean) As Boolean

        Dim l_CashOrderQty As Long
        l_CashOrderQty = TextToDouble(quavotraQty.Text)

        Try
            If l_CashOrderQty = 0 Then
                Return DispMsg("Invalid Order Qty : 0", quavotraQty)
            End If

            Dim l_DiscQty As Long
            l_DiscQty = TextToDouble(atbdiscQty.Text)

            If bIOC And l_DiscQty > 0 Then
                Return DispMsg("Disclosed Quantity not allowed in IOC Order", atbdiscQty)
            End If
            If l_DiscQty > l_CashOrderQty Then
                Return DispMsg("Disclosed Quantity can not be more than order Quantity", atbdiscQty)
            End If
            ' Example: an order of 1000 with 50 disclosed is 5 percent, so with a 10 percent
            ' setting it fails, while 100 disclosed passes.
            If (l_DiscQty / l_CashOrderQty * 100) < GlobalParam.CashDiscQtyPercent And l_DiscQty > 0 Then
                Return DispMsg("Disclosed Quantity should be atleast " & GlobalParam.CashDiscQtyPercent & "% of Order Quantity", atbdiscQty)
            End If

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Fails on zero and on any quantity that is not a whole multiple of the spinner Minimum, which
    ''' SetValueInHaggingWin sets to the market lot. For example, a lot of 50 accepts 150 (150 Mod
    ''' 50 = 0) and rejects 125 (remainder 25).
    ''' </summary>
    Private Function ValidationOnFOQty(ByVal nudQty As NumericUpDown) As Boolean

        Dim l_OrderQty As Long

        l_OrderQty = TextToDouble(nudQty.Text)

        Try
            If l_OrderQty = 0 Then
                Return DispMsg("Invalid Order Qty : 0", nudQty)
            End If

            If (l_OrderQty Mod nudQty.Minimum) <> 0 Then
                Return DispMsg("Not a valid lot size", nudQty)
            End If

            Return True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Sends the cash leg through OrderSender.CreateAndSend_CashOrder with client, cmbExch.Text as
    ''' side, scrip, quantity, disclosed quantity, series, token, trigger and the IOC and stop-loss
    ''' flags. The price is m_dCashPrice for Market and the typed limit otherwise. An exception
    ''' returns False, so the leg is not saved.
    ''' </summary>
    Private Function SendOrderForCash(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean

        Try
            Dim sClientCode As String = ""
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                sClientCode = quavotraClientID.Text
            Else
                sClientCode = g_ClientCode
            End If

            Dim d As Double
            If optCashMkt(0).Checked Then
                d = m_dCashPrice
            Else
                d = TextToDouble(quavotraCashLimPrice.Text)
            End If

            Dim oSender As New OrderSender
            Return oSender.CreateAndSend_CashOrder(sClientCode, 0, cmbExch.Text, quavotraCashScrip.Text, CLng(TextToDouble(quavotraCashQty.Text)), 0, 0, 0, 0, "N", m_sCashSeries, CLng(TextToDouble(quavotraCashDiscQty.Text)), optCashMkt(0).Checked, d, TextToDouble(quavotraCashTrigPrice.Text), chkCash(1).Checked, False, chkCash(0).Checked, m_lCashToken, "N", LocalOrderID, False, bIsDuplicateOrder, False, 0L, "D", False, "", False, sUniqueOrderID, GetDate)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Sends the derivative leg with the side from m_BuyOrSell and the quantity from the spinner
    ''' text. It also passes instrument, m_lFoExpiryDT, strike, option type, prices, the IOC and
    ''' stop-loss flags and m_lToken. An exception returns False.
    ''' </summary>
    Private Function SendOrderForDeri(ByVal LocalOrderID As Long, ByVal bIsDuplicateOrder As Boolean, ByVal sUniqueOrderID As String) As Boolean

        Try
            Dim sClientCode As String = ""
            If GlobalParam.UserRole <> Module1.UserRole.Client Then
                sClientCode = quavotraClientID.Text
            Else
                sClientCode = g_ClientCode
            End If

            Dim sOrderSide As String
            sOrderSide = IIf(m_BuyOrSell = OrderBuySell.BUY, "BUY", "SELL")
            Dim [of] As New OrderSender
            Return [of].CreateAndSend_FOOrder(sClientCode, 0, sOrderSide, quavotraFOScrip.Text, CLng(nupFOQty.Text), 0, 0, 0, 0, "N", "D", quavotraFOInstrument.Text, m_lFoExpiryDT, TextToDouble(quavotraFOStrikePrice.Text), quavotraFOOptType.Text, optFOMkt(0).Checked, TextToDouble(quavotraFOLimPrice.Text), TextToDouble(quavotraFOTrigPrice.Text), chkFO(1).Checked, chkFO(0).Checked, m_lToken, "N", LocalOrderID, False, bIsDuplicateOrder, False, 0L, "", False, sUniqueOrderID, "D", 0)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

            Return False
        End Try

    End Function


    ''' <summary>
    ''' Public way to switch the client of an open order window. It updates the stored code and the
    ''' box together.
    ''' </summary>
    Public Sub ChangeClientCode(ByVal sClientCode As String)
        Try
            m_sClientCode = sClientCode
            quavotraClientID.Text = m_sClientCode
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requests details of the stored token, exchange and type. The SetScripDetailInfo methods
    ''' below use a reply only when its trailing fields equal these same stored values.
    ''' </summary>
    Private Sub SendReqForScripDetail()
        Try
            ReqForScripDetail(m_lToken, m_sExch, m_sExchType)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a pipe-separated detail reply. The fourth, third and second fields from the end must
    ''' equal m_sExch, m_sExchType and m_lToken, so a reply for a different scrip is dropped. Type U
    ''' goes to the currency method and M with D to the commodity method. The rest fill the equity
    ''' captions and detail text, and the measured text then sizes the box and form.
    ''' </summary>
    Public Sub SetScripDetailInfoEquit(ByVal sData As String)
        Try
            If sData.Trim = "" Then Exit Sub

            Dim sArr() As String
            sArr = Split(sData, "|")

            ' Example: a 25-field reply has upper bound 24, so fields 21, 22 and 23 hold the
            ' exchange, type and token.
            If sArr(sArr.GetUpperBound(0) - 3) <> m_sExch Or sArr(sArr.GetUpperBound(0) - 2) <> m_sExchType Or sArr(sArr.GetUpperBound(0) - 1) <> m_lToken Then
                Exit Sub
            End If

            If sArr(sArr.GetUpperBound(0) - 2) = "U" Then 'Currency
                SetScripDetailInfoCurrency(sData)
                Exit Sub
            ElseIf sArr(sArr.GetUpperBound(0) - 2) = "D" And sArr(sArr.GetUpperBound(0) - 3) = "M" Then 'MCX
                SetScripDetailInfoCommodity(sData)
                Exit Sub
            End If

            If sArr.GetUpperBound(0) >= 0 Then
                lblLabels(5).Text = sArr(0)
                lblLabels(6).Text = "ISIN : " & sArr(4)

                lblLabels(7).Text = "Instrument Type : " & sArr(1) 'InsType
                lblLabel5.Text = "DPR : " & sArr(2) 'DPR
                ' Dates arrive as yyyyMMdd, and the substrings at 6, 4 and 0 rearrange them into
                ' dd/MM/yyyy.
                lbl52WeekHighOn.Text = "52 Week High On : " & sArr(6).Substring(6, 2) & "/" & sArr(6).Substring(4, 2) & "/" & sArr(6).Substring(0, 4) 'High
                ' The rate label moves to 30 pixels past the date label, whose auto-sized width
                ' now fits the new text.
                lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 30
                lbl52WeekHighRate.Text = "Rate : " & Format(CDbl(sArr(7)), "#0.00") 'High Rate

                lbl52WeekLowOn.Text = "52 Week Low On : " & sArr(8).Substring(6, 2) & "/" & sArr(8).Substring(4, 2) & "/" & sArr(8).Substring(0, 4) 'Low
                lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 30
                lbl52WeekLowRate.Text = "Rate : " & Format(CDbl(sArr(9)), "#0.00") 'Low Rate

                ' The detail is fixed-width text: each value is padded so the next caption starts
                ' at a set column. For example, a lot of 50 (2 characters) gets 12 spaces to fill
                ' 14.
                quavotraSecurityDetail.Text = "Market Lot : " & sArr(3) & Space(14 - sArr(3).Length)
                quavotraSecurityDetail.Text += "Price Tick : " & sArr(5) & Space(10 - sArr(5).Length)
                ' An item starting with N reads issued capital, freeze, face value and the dated
                ' fields 13 to 21. The other branch reads the group, the AVM values and the ND
                ' dates from positions 10 to 14.
                If cmbExch.Text.Trim.Substring(0, 1) = "N" Then
                    quavotraSecurityDetail.Text += "Issued Capital : " & Format(CDbl(sArr(10)), "#0.00") & Space(13 - Format(CDbl(sArr(10)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "Qty. Freeze% : " & Format(CDbl(sArr(11)), "#0.00") & Space(9)

                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf

                    quavotraSecurityDetail.Text += "Face Value : " & Format(CDbl(sArr(12)), "#0.00") & Space(11 - Format(CDbl(sArr(12)), "#0.00").Length)
                    quavotraSecurityDetail.Text += "AVM Buy : 0" & Space(13)
                    quavotraSecurityDetail.Text += "AVM Sell : 0" & Space(26)
                    quavotraSecurityDetail.Text += "Exp. Multiplier : "

                    quavotraSecurityDetail.Text += vbCrLf

                    quavotraSecurityDetail.Text += "_______________________________________________________________________" & vbCrLf & vbCrLf

                    ' The 1980 sentinel in either spelling shows as --/--/----. A real date is
                    ' followed by 5 spaces and the placeholder by 15.
                    If sArr(13) <> "1/1/1980" And sArr(13) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Start Date : " & sArr(13) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Start Date : --/--/----" & Space(15)
                    End If


                    If sArr(14) <> "1/1/1980" And sArr(14) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Record Date : " & sArr(14) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Record Date : --/--/----" & Space(15)
                    End If


                    If sArr(19) <> "1/1/1980" And sArr(19) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "Ex. Date : " & sArr(19) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "Ex. Date : --/--/----" & Space(15)
                    End If


                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf

                    If sArr(15) <> "01/01/1980" And sArr(15) <> "1/1/1980" Then
                        quavotraSecurityDetail.Text += "BC Start Date : " & sArr(15) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC Start Date : --/--/----" & Space(15)
                    End If

                    If sArr(16) <> "1/1/1980" And sArr(16) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "BC End Date : " & sArr(16) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "BC End Date : --/--/----" & Space(15)
                    End If

                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf

                    If sArr(17) <> "1/1/1980" And sArr(17) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND Start Date : " & sArr(17) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND Start Date : --/--/----" & Space(15)
                    End If


                    If sArr(18) <> "1/1/1980" And sArr(18) <> "01/01/1980" Then
                        quavotraSecurityDetail.Text += "ND End Date : " & sArr(18) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND End Date : --/--/----" & Space(15)
                    End If

                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf

                    quavotraSecurityDetail.Text += "Purpose : " & sArr(20) & Space(15)
                    If sArr(21).Trim <> "" Then
                        ' P shows Physical settled, C shows Cash Settled, and any other non-blank
                        ' value shows --; a blank field adds nothing.
                        quavotraSecurityDetail.Text += "Contract Type : " & IIf(sArr(21) = "P", "Physical settled", IIf(sArr(21) = "C", "Cash Settled", "--")) & Space(15)
                    End If
                Else
                    quavotraSecurityDetail.Text += "GroupName : " & sArr(10) & Space(13 - sArr(10).Length)
                    quavotraSecurityDetail.Text += vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "AVM Buy : " & sArr(11) & Space(13 - sArr(11).Length)
                    quavotraSecurityDetail.Text += "AVM Sell : " & sArr(12) & Space(26 - sArr(12).Length)
                    quavotraSecurityDetail.Text += "Exp. Multiplier : "

                    quavotraSecurityDetail.Text += vbCrLf

                    quavotraSecurityDetail.Text += "_______________________________________________________________________" & vbCrLf & vbCrLf

                    ' This branch also treats an empty field as no date.
                    If sArr(13) <> "1/1/1980" And sArr(13) <> "01/01/1980" And sArr(13) <> "" Then
                        quavotraSecurityDetail.Text += "ND Start Date : " & sArr(13) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND Start Date : --/--/----" & Space(15)
                    End If

                    If sArr(14) <> "1/1/1980" And sArr(14) <> "01/01/1980" And sArr(14) <> "" Then
                        quavotraSecurityDetail.Text += "ND End Date : " & sArr(14) & Space(5)
                    Else
                        quavotraSecurityDetail.Text += "ND End Date : --/--/----" & Space(15)
                    End If
                End If
                Dim size As SizeF
                ' MeasureString with the box width as the wrap width gives the wrapped text
                ' height. The box gets 15 more pixels and the form 55 below the box, so 120
                ' measured at Top 90 gives a box of 135 and a form of 280.
                Using g As System.Drawing.Graphics = Me.CreateGraphics
                    size = g.MeasureString(quavotraSecurityDetail.Text, _
                            quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                End Using
                quavotraSecurityDetail.Height = size.ToSize.Height + 15
                Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 55
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a commodity reply: quantity unit, lot, tick, price quotation, lifetime high and low
    ''' and delivery unit, with negative limits shown as Unlimited. It adds the contract, tender and
    ''' delivery dates, the last trading date from LastTradingDate, and a margin block for MCX and
    ''' NSEL or for NCDEX, then sizes the box and form.
    ''' </summary>
    Public Sub SetScripDetailInfoCommodity(ByVal sData As String)
        Try
            If sData.Trim = "" Then Exit Sub
            Dim sArr() As String
            sArr = Split(sData, "|")
            If sArr.GetUpperBound(0) >= 0 Then
                lblLabels(5).Text = sArr(0)
                lblLabels(6).Text = "Quantity Unit : " & sArr(4) & " "
                lblLabels(7).Text = "Lot Size : " & sArr(1) & " "
                ' The raw tick is divided by 100 for display, so 500 shows as 5.
                lblLabel5.Text = "Tick Size: " & (sArr(2) / 100) & " "
                lbl52WeekHighOn.Text = "Price Quotation: " & sArr(6) & " "
                lblLabels(4).Text = "Life Time High : " & sArr(20)
                lblLabels(8).Text = "Life Time Low : " & sArr(21)
                lbl52WeekLowOn.Text = "Delivery Unit : " & sArr(5) & " "
                lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 5
                lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 40
                ' Comparing the text field with 0 converts it to a number, and a negative value
                ' shows as Unlimited.
                If sArr(7) < 0 Then
                    lbl52WeekHighRate.Text = "Max Order Value: Unlimited"
                Else
                    lbl52WeekHighRate.Text = "Max Order Value: " & sArr(7) & " "
                End If
                If sArr(8) < 0 Then
                    lbl52WeekLowRate.Text = "Max Order Size : Unlimited "
                Else
                    lbl52WeekLowRate.Text = "Max Order Size : " & sArr(8) & " "
                End If
                quavotraSecurityDetail.Text = "DPR: " & sArr(3) & Space(sArr(17).Length)
                quavotraSecurityDetail.Text += "     Maturity: " & m_sExpiry
                quavotraSecurityDetail.Text += ""
                quavotraSecurityDetail.Text += vbCrLf
                quavotraSecurityDetail.Text += "__________________________________________________________________________" & vbCrLf & vbCrLf
                quavotraSecurityDetail.Text += "Contract Start Dt- " & sArr(9) & "     "
                quavotraSecurityDetail.Text += "Contract End Dt- " & sArr(12) & "       " & vbCrLf & vbCrLf
                quavotraSecurityDetail.Text += "Tender Start Dt-  " & sArr(10) & "      "
                quavotraSecurityDetail.Text += "Tender End Dt-  " & sArr(13) & "      " & vbCrLf & vbCrLf
                quavotraSecurityDetail.Text += "Del. Start Dt -  " & sArr(11) & "          "
                quavotraSecurityDetail.Text += "Del. End Dt -  " & sArr(14) & vbCrLf & vbCrLf
                ' LastTradingDate has to be filled before the reply arrives; the symbol lookup and
                ' LoadSecurityInfo do that.
                quavotraSecurityDetail.Text += "Last Trading Dt -  " & LastTradingDate & vbCrLf & vbCrLf

                If cmbExch.Text.ToUpper = "MCX" Or cmbExch.Text.ToUpper = "NSEL" Then
                    quavotraSecurityDetail.Text += "____" & cmbExch.Text.ToUpper.Trim & " Margin___________________________________________________________" & vbCrLf & vbCrLf
                    Dim sEmi As String = "", sEms As String = ""
                    ' A flag of 1 in field 22 adds % to both initial margins, and in field 23 to
                    ' both special margins. For example, flags 1 and 0 with raw margins 5 and 2
                    ' print 5.00% and 2.00.
                    If sArr(22) = 1 Then
                        sEmi = "%"
                    End If
                    If sArr(23) = 1 Then
                        sEms = "%"
                    End If
                    quavotraSecurityDetail.Text += "Initial Buy Margin : " & Format(TextToDouble(sArr(15)), "#0.00") & sEmi & "                     Special Buy Margin : " & Format(TextToDouble(sArr(17)), "#0.00") & sEms & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Initial Sell Margin : " & Format(TextToDouble(sArr(16)), "#0.00") & sEmi & "                     Special Sell Margin : " & Format(TextToDouble(sArr(18)), "#0.00") & sEms & vbCrLf & vbCrLf
                ElseIf cmbExch.Text.ToUpper.ToUpper = "NCDEX" Then
                    quavotraSecurityDetail.Text += "____NCDEX Margin_________________________________________________________" & vbCrLf & vbCrLf
                    Dim sEmi As String = "", sEms As String = ""
                    If sArr(22) = 1 Then
                        sEmi = "%"
                    End If
                    If sArr(23) = 1 Then
                        sEms = "%"
                    End If
                    quavotraSecurityDetail.Text += "Special Cash Margin(Long)  : " & Format(TextToDouble(sArr(15)), "#0.00") & sEmi & "                     Additional Margin(Long)  : " & Format(TextToDouble(sArr(17)), "#0.00") & sEms & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Special Cash Margin(Short)  : " & Format(TextToDouble(sArr(16)), "#0.00") & sEmi & "                    Additional Margin(Short) : " & Format(TextToDouble(sArr(18)), "#0.00") & sEms & vbCrLf & vbCrLf
                End If

                ' Field 24 of 0 shows NA, and any other value shows Available.
                quavotraSecurityDetail.Text += "Spread Benefit : " & IIf(sArr(24) = "0", "NA", "Available")
                Dim size As SizeF
                Using g As System.Drawing.Graphics = Me.CreateGraphics
                    size = g.MeasureString(quavotraSecurityDetail.Text, _
                            quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                End Using
                ' Here the box gets 1 extra pixel and the form 30 below the box, less than in the
                ' equity view.
                quavotraSecurityDetail.Height = size.ToSize.Height + 1
                Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 30
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a currency reply in one of two layouts chosen by sExchange and sExchType. N or B with
    ''' type U uses 52-week dates, base price, delivery, issue and listing dates and margins. Any
    ''' other combination is read as the MCX-SX layout, whose fields sit at different positions.
    ''' </summary>
    Public Sub SetScripDetailInfoCurrency(ByVal sData As String)
        Try
            If sData.Trim = "" Then Exit Sub
            Dim sArr() As String
            sArr = Split(sData, "|")
            If sArr.GetUpperBound(0) >= 0 Then
                If (sExchange = "N" Or sExchange = "B") And sExchType = "U" Then
                    lblLabels(5).Text = sArr(0).Trim
                    lblLabels(7).Text = "Lot Size : " & sArr(3) & " "
                    lbl52WeekHighOn.Text = "52 Week High On : " & sArr(6).Substring(6, 2) & "/" & sArr(6).Substring(4, 2) & "/" & sArr(6).Substring(0, 4)
                    ' The raw tick is divided by 10000000, so 25000 shows as 0.0025.
                    lblLabel5.Text = "Tick Size: " & (sArr(5) / 10000000) & " "
                    lbl52WeekLowOn.Text = "52 Week Low On : " & sArr(8).Substring(6, 2) & "/" & sArr(8).Substring(4, 2) & "/" & sArr(8).Substring(0, 4)

                    lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 5
                    lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 5

                    ' A negative high rate shows the caption with no value, and a negative low
                    ' rate shows Unlimited.
                    If sArr(7) < 0 Then
                        lbl52WeekHighRate.Text = "Rate :"
                    Else
                        lbl52WeekHighRate.Text = "Rate: " & sArr(7) & " "
                    End If
                    If sArr(9) < 0 Then
                        lbl52WeekLowRate.Text = "Rate : Unlimited "
                    Else
                        lbl52WeekLowRate.Text = "Rate : " & sArr(9) & " "
                    End If
                    quavotraSecurityDetail.Text = "DPR: " & sArr(2)
                    quavotraSecurityDetail.Text += "     Maturity: " & sArr(16) & "       "
                    quavotraSecurityDetail.Text += "Multiplier : " & sArr(22) & vbCrLf
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += "Freezing Quantiy : " & sArr(20) & "       "
                    quavotraSecurityDetail.Text += "Instrument Type : " & sArr(1) & "       "
                    quavotraSecurityDetail.Text += "BasePrice : " & sArr(21) & vbCrLf

                    quavotraSecurityDetail.Text += vbCrLf

                    quavotraSecurityDetail.Text += "Minimum Lot Qty : " & sArr(23) & vbCrLf

                    quavotraSecurityDetail.Text += "_________________________________________________________________________" & vbCrLf & vbCrLf

                    ' Here the no-date sentinel is the 1970 value in either spelling, unlike the
                    ' 1980 value in the equity view.
                    If sArr(14) <> "01/01/1970" And sArr(14) <> "1/1/1970" Then
                        quavotraSecurityDetail.Text += "DeliveryStart Date : " & sArr(14) & "          "
                    Else
                        quavotraSecurityDetail.Text += "DeliveryStart Date : --/--/----          "
                    End If

                    If sArr(15) <> "01/01/1970" And sArr(15) <> "1/1/1970" Then
                        quavotraSecurityDetail.Text += "DeliveryEnd Date : " & sArr(15) & vbCrLf & vbCrLf
                    Else
                        quavotraSecurityDetail.Text += "DeliveryEnd Date : --/--/----" & vbCrLf & vbCrLf
                    End If

                    If sArr(17) <> "01/01/1970" And sArr(17) <> "1/1/1970" Then
                        quavotraSecurityDetail.Text += "IssueStart Date : " & sArr(17) & "          "
                    Else
                        quavotraSecurityDetail.Text += "IssueStart Date : --/--/----          "
                    End If

                    If sArr(18) <> "01/01/1970" And sArr(18) <> "1/1/1970" Then
                        quavotraSecurityDetail.Text += "IssueEnd Date : " & sArr(18) & vbCrLf & vbCrLf
                    Else
                        quavotraSecurityDetail.Text += "IssueEnd Date : --/--/----" & vbCrLf & vbCrLf
                    End If

                    If sArr(19) <> "01/01/1970" And sArr(19) <> "1/1/1970" Then
                        quavotraSecurityDetail.Text += "Listing Date : " & sArr(19) & vbCrLf & vbCrLf
                    Else
                        quavotraSecurityDetail.Text += "Listing Date : --/--/----" & vbCrLf & vbCrLf
                    End If

                    Dim sInitBuy As String = ""
                    Dim sbSplemi As String = ""

                    ' The % suffix is added when the margin field itself equals 1. The buy-side
                    ' suffix also marks the sell line.
                    If sArr(10) = 1 Then
                        sInitBuy = "%"
                    End If

                    If sArr(12) = 1 Then
                        sbSplemi = "%"
                    End If

                    quavotraSecurityDetail.Text += "Initial Buy Margin : " & Format(TextToDouble(sArr(10)), "#0.00") & sInitBuy & "                    Buy Special Margin : " & Format(TextToDouble(sArr(12)), "#0.00") & sbSplemi & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Initial Sell Margin : " & Format(TextToDouble(sArr(11)), "#0.00") & sInitBuy & "                    Sell Special Margin : " & Format(TextToDouble(sArr(13)), "#0.00") & sbSplemi & vbCrLf & vbCrLf

                    Dim size As SizeF
                    Using g As System.Drawing.Graphics = Me.CreateGraphics
                        size = g.MeasureString(quavotraSecurityDetail.Text, _
                                quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                    End Using
                    quavotraSecurityDetail.Height = size.ToSize.Height + 1
                    Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 30

                Else
                    'Case of MCX_SX
                    lblLabels(5).Text = sArr(0).Trim
                    lblLabels(6).Text = "Quantity Unit : "
                    lblLabels(7).Text = "Lot Size : " & sArr(3) & " "
                    lblLabel5.Text = "Tick Size: " & (sArr(5) / 10000000) & " "
                    lbl52WeekHighOn.Text = "Price Quotation: " & sArr(7) & " " & sArr(6)
                    lblLabels(4).Text = "Life Time High : " & sArr(9)
                    lblLabels(8).Text = "Life Time Low : " & sArr(11)
                    lbl52WeekLowOn.Text = "Delivery Unit : "
                    lbl52WeekHighRate.Left = lbl52WeekHighOn.Left + lbl52WeekHighOn.Width + 5
                    lbl52WeekLowRate.Left = lbl52WeekLowOn.Left + lbl52WeekLowOn.Width + 40
                    ' A negative maximum value or size shows as Unlimited.
                    If sArr(26) < 0 Then
                        lbl52WeekHighRate.Text = "Max Order Value: Unlimited"
                    Else
                        lbl52WeekHighRate.Text = "Max Order Value: " & sArr(26) & " "
                    End If
                    If sArr(25) < 0 Then
                        lbl52WeekLowRate.Text = "Max Order Size : Unlimited "
                    Else
                        lbl52WeekLowRate.Text = "Max Order Size : " & sArr(25) & " "
                    End If
                    quavotraSecurityDetail.Text = "DPR: " & sArr(2) & Space(sArr(17).Length)
                    quavotraSecurityDetail.Text += "     Maturity: " & m_sExpiry
                    quavotraSecurityDetail.Text += "      U/L Asset: " & sArr(12)
                    quavotraSecurityDetail.Text += vbCrLf
                    quavotraSecurityDetail.Text += vbCrLf
                    ' Identifiers greater than 0 are shown, and anything else is left blank.
                    quavotraSecurityDetail.Text += "Near Month Identifier : " & IIf(sArr(28) > 0, sArr(28), "") & "       Far Month Identifier : " & IIf(sArr(29) > 0, sArr(29), "")
                    quavotraSecurityDetail.Text += "    Multiplier : " & sArr(30) & vbCrLf
                    quavotraSecurityDetail.Text += "_________________________________________________________________________" & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Contract Start Dt- " & sArr(21) & "     "
                    quavotraSecurityDetail.Text += "Contract End Dt- " & sArr(22) & "       " & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Tender Start Dt-  " & sArr(19) & "      "
                    quavotraSecurityDetail.Text += "Tender End Dt-  " & sArr(20) & "      " & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Del. Start Dt -  " & sArr(23) & "          "
                    quavotraSecurityDetail.Text += "Del. End Dt -  " & sArr(24) & vbCrLf & vbCrLf

                    quavotraSecurityDetail.Text += "____MCX-SX Margin_________________________________________________________" & vbCrLf & vbCrLf
                    Dim sEmi As String = "", sEms As String = ""
                    ' Field 13 marks the initial margins and field 16 the special ones with %.
                    If sArr(13) = 1 Then
                        sEmi = "%"
                    End If
                    If sArr(16) = 1 Then
                        sEms = "%"
                    End If
                    quavotraSecurityDetail.Text += "Initial Buy Margin : " & Format(TextToDouble(sArr(14)), "#0.00") & sEmi & "                    Buy Special Margin : " & Format(TextToDouble(sArr(17)), "#0.00") & sEms & vbCrLf & vbCrLf
                    quavotraSecurityDetail.Text += "Initial Sell Margin : " & Format(TextToDouble(sArr(15)), "#0.00") & sEmi & "                    Sell Special Margin : " & Format(TextToDouble(sArr(18)), "#0.00") & sEms & vbCrLf & vbCrLf
                    Dim size As SizeF
                    Using g As System.Drawing.Graphics = Me.CreateGraphics
                        size = g.MeasureString(quavotraSecurityDetail.Text, _
                                quavotraSecurityDetail.Font, quavotraSecurityDetail.Size.Width)
                    End Using
                    quavotraSecurityDetail.Height = size.ToSize.Height + 1
                    Me.Height = quavotraSecurityDetail.Height + quavotraSecurityDetail.Top + 30
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picking an expiry first re-sends the stored scrip. It then finds the contract for the symbol
    ''' and expiry with a condition built per item, and stores its token and expiry before
    ''' requesting its details. No match empties the list and captions and forgets the last symbol.
    ''' </summary>
    Private Sub cmbExpiry_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbExpiry.SelectedIndexChanged
        Try
            If m_NewFormType = OpenFormType.SecurityInfoWind Then
                SendRequest()
                Dim sConditon As String
                If cmbExch.Text.Trim.ToUpper = "MCX" Or cmbExch.Text.Trim.ToUpper = "NCDEX" Then
                    ' MCX and NCDEX build the condition with CreateCommodityCondition and the
                    ' exchange letter, MCX-SX with CreateMcxSxCondition and M, and any other item
                    ' with CreateDeriCondition.
                    sConditon = CreateCommodityCondition(2, cmbExch.Text.Substring(0, 1), 0, quavotraPANNo.Text.Trim, cmbExpiry.Text, 0, "", "", "")
                ElseIf cmbExch.Text.Trim.ToUpper = "MCX-SX" Then
                    sConditon = CreateMcxSxCondition(2, "M", 0, quavotraPANNo.Text, cmbExpiry.Text, 0, "")
                Else
                    sConditon = CreateDeriCondition(cmbExch.Text.Substring(0, 1), 5, cmbExch.Text, quavotraPANNo.Text.Trim, cmbExpiry.Text, 0, "")
                End If
                Dim drScripRow As DataRow()
                drScripRow = GetDataRow(g_DSScripMaster, sConditon, "")
                If drScripRow.GetUpperBound(0) >= 0 Then
                    quavotraMobileNo.Text = drScripRow(0).Item("ScripCode")
                    m_lToken = drScripRow(0).Item("ScripCode")
                    m_sExpiry = cmbExpiry.Text
                    SendReqForScripDetail()
                Else
                    MsgBox("Scrip does not exist !")
                    cmbExpiry.Items.Clear()
                    SecurityInfo()
                    m_PreviousScripName = ""
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    'LAST TRADING DATE IN CASE OF COMMODITY
    Public Function getLastTradingDate(ByVal ScripKey As String) As String
        ' Finds the row whose exchange, type and scrip code, joined as text, equal the key; M, D
        ' and 1234 match MD1234. It formats that row's LastTradingDt with SecondsFrom1970ToDt as
        ' MMM dd yyyy h:mmtt. No matching row gives an empty string, and an exception returns
        ' whatever had been built so far.
        Dim arrScrip As DataRow()
        Dim sLastTradingDate As String = ""
        Try
            arrScrip = g_DSScripMaster.Tables(0).Select("Exch+ExchType+ScripCode='" & ScripKey & "'")
            If arrScrip.Length > 0 Then
                sLastTradingDate = IIf(IsDBNull(arrScrip(0).Item("LastTradingDt")) = True, "", arrScrip(0).Item("LastTradingDt"))
                sLastTradingDate = Format(SecondsFrom1970ToDt(sLastTradingDate), "MMM dd yyyy h:mmtt")
            End If
            Return sLastTradingDate
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return sLastTradingDate
        End Try
    End Function

    Public Property LastTradingDate() As String
        Get
            Return m_slastTradingdate
        End Get
        Set(ByVal value As String)
            m_slastTradingdate = value
        End Set
    End Property
    ''' <summary>
    ''' Set by the caller before placing; nothing in the order window changes it, and
    ''' SendOrderForDeri reads it.
    ''' </summary>
    Public Property FOExpiryDT() As Long
        Get
            Return m_lFoExpiryDT
        End Get
        Set(ByVal value As Long)
            m_lFoExpiryDT = value
        End Set
    End Property

    ''' <summary>
    ''' Another route to the public RQType field. It must be set before the form loads for the title
    ''' and request kind to match.
    ''' </summary>
    Public Property ResetReqType() As ReqType
        Get
            Return RQType
        End Get
        Set(ByVal value As ReqType)
            RQType = value
        End Set
    End Property

End Class

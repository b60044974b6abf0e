Partial Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.quavotraTotalQty = New System.Windows.Forms.NumericUpDown
        Me.quavotraValidUpTo = New System.Windows.Forms.DateTimePicker
        Me.txtDiscQty = New QUAVOTRA
        Me.txtTriggerPrice = New QUAVOTRA
        Me.txtPrice = New QUAVOTRA
        Me.txtSymbol = New QUAVOTRA
        Me.lblBulkOrdrLimit = New System.Windows.Forms.Label
        Me.lblMsg = New System.Windows.Forms.Label
        Me.txtScripCode = New System.Windows.Forms.TextBox
        Me.quavotraClientCode = New QUAVOTRA
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbOptType = New System.Windows.Forms.ComboBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmbOrderFor = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.cmbValidity = New System.Windows.Forms.ComboBox
        Me.lblDiscLot = New System.Windows.Forms.Label
        Me.lblDiscQty = New System.Windows.Forms.Label
        Me.txtDiscLot = New System.Windows.Forms.TextBox
        Me.txtTotalLot = New System.Windows.Forms.TextBox
        Me.lblLot = New System.Windows.Forms.Label
        Me.lblQty = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbBuySell = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbStrikePrice = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbExpiry = New System.Windows.Forms.ComboBox
        Me.cmbSeries = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbExchType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbExch = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpOrderDetails = New System.Windows.Forms.GroupBox
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnPlace = New System.Windows.Forms.Button
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtUploadFile = New System.Windows.Forms.TextBox
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.lblOrdCount = New System.Windows.Forms.Label
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblErrorCount = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.quavotraTotalQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.quavotraTotalQty)
        Me.GroupBox1.Controls.Add(Me.quavotraValidUpTo)
        Me.GroupBox1.Controls.Add(Me.txtDiscQty)
        Me.GroupBox1.Controls.Add(Me.txtTriggerPrice)
        Me.GroupBox1.Controls.Add(Me.txtPrice)
        Me.GroupBox1.Controls.Add(Me.txtSymbol)
        Me.GroupBox1.Controls.Add(Me.lblBulkOrdrLimit)
        Me.GroupBox1.Controls.Add(Me.lblMsg)
        Me.GroupBox1.Controls.Add(Me.txtScripCode)
        Me.GroupBox1.Controls.Add(Me.quavotraClientCode)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmbOptType)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.cmbOrderFor)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.cmbValidity)
        Me.GroupBox1.Controls.Add(Me.lblDiscLot)
        Me.GroupBox1.Controls.Add(Me.lblDiscQty)
        Me.GroupBox1.Controls.Add(Me.txtDiscLot)
        Me.GroupBox1.Controls.Add(Me.txtTotalLot)
        Me.GroupBox1.Controls.Add(Me.lblLot)
        Me.GroupBox1.Controls.Add(Me.lblQty)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbOrderType)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cmbBuySell)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmbStrikePrice)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbExpiry)
        Me.GroupBox1.Controls.Add(Me.cmbSeries)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbExchType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbExch)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1166, 111)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'quavotraTotalQty
        '
        Me.quavotraTotalQty.Location = New System.Drawing.Point(376, 66)
        Me.quavotraTotalQty.Name = "quavotraTotalQty"
        Me.quavotraTotalQty.Size = New System.Drawing.Size(77, 20)
        Me.quavotraTotalQty.TabIndex = 25
        '
        'quavotraValidUpTo
        '
        Me.quavotraValidUpTo.CustomFormat = "dd/MM/yyyy"
        Me.quavotraValidUpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.quavotraValidUpTo.Location = New System.Drawing.Point(811, 67)
        Me.quavotraValidUpTo.Name = "quavotraValidUpTo"
        Me.quavotraValidUpTo.Size = New System.Drawing.Size(85, 20)
        Me.quavotraValidUpTo.TabIndex = 35
        '
        'txtDiscQty
        '
        Me.txtDiscQty.AllowNegative = False
        Me.txtDiscQty.AllowSpaces = False
        Me.txtDiscQty.AllowSplChars = False
        Me.txtDiscQty.CaseType = QUAVOTRA.eCase.Mixed
        Me.txtDiscQty.DataType = QUAVOTRA.MyStringType.Numeric
        Me.txtDiscQty.DecimalPlaces = 0
        Me.txtDiscQty.Location = New System.Drawing.Point(546, 67)
        Me.txtDiscQty.MaxLength = 10
        Me.txtDiscQty.Name = "txtDiscQty"
        Me.txtDiscQty.Required = False
        Me.txtDiscQty.Size = New System.Drawing.Size(88, 20)
        Me.txtDiscQty.TabIndex = 29
        Me.txtDiscQty.TabOnReturnKey = True
        Me.txtDiscQty.Text = "0"
        '
        'txtTriggerPrice
        '
        Me.txtTriggerPrice.AllowNegative = False
        Me.txtTriggerPrice.AllowSpaces = False
        Me.txtTriggerPrice.AllowSplChars = False
        Me.txtTriggerPrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.txtTriggerPrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.txtTriggerPrice.DecimalPlaces = 2
        Me.txtTriggerPrice.Location = New System.Drawing.Point(266, 66)
        Me.txtTriggerPrice.MaxLength = 10
        Me.txtTriggerPrice.Name = "txtTriggerPrice"
        Me.txtTriggerPrice.Required = False
        Me.txtTriggerPrice.Size = New System.Drawing.Size(104, 20)
        Me.txtTriggerPrice.TabIndex = 23
        Me.txtTriggerPrice.TabOnReturnKey = True
        Me.txtTriggerPrice.Text = "0.00"
        Me.txtTriggerPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrice
        '
        Me.txtPrice.AllowNegative = False
        Me.txtPrice.AllowSpaces = False
        Me.txtPrice.AllowSplChars = False
        Me.txtPrice.CaseType = QUAVOTRA.eCase.Mixed
        Me.txtPrice.DataType = QUAVOTRA.MyStringType.Numeric
        Me.txtPrice.DecimalPlaces = 2
        Me.txtPrice.Location = New System.Drawing.Point(161, 66)
        Me.txtPrice.MaxLength = 10
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Required = False
        Me.txtPrice.Size = New System.Drawing.Size(100, 20)
        Me.txtPrice.TabIndex = 21
        Me.txtPrice.TabOnReturnKey = True
        Me.txtPrice.Text = "0.00"
        Me.txtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSymbol
        '
        Me.txtSymbol.AllowNegative = False
        Me.txtSymbol.AllowSpaces = False
        Me.txtSymbol.AllowSplChars = False
        Me.txtSymbol.CaseType = QUAVOTRA.eCase.UPPER
        Me.txtSymbol.DataType = QUAVOTRA.MyStringType.None
        Me.txtSymbol.DecimalPlaces = 0
        Me.txtSymbol.Location = New System.Drawing.Point(196, 28)
        Me.txtSymbol.MaxLength = 50
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.Required = False
        Me.txtSymbol.Size = New System.Drawing.Size(217, 20)
        Me.txtSymbol.TabIndex = 5
        Me.txtSymbol.TabOnReturnKey = True
        '
        'lblBulkOrdrLimit
        '
        Me.lblBulkOrdrLimit.AutoSize = True
        Me.lblBulkOrdrLimit.Location = New System.Drawing.Point(478, 92)
        Me.lblBulkOrdrLimit.Name = "lblBulkOrdrLimit"
        Me.lblBulkOrdrLimit.Size = New System.Drawing.Size(0, 13)
        Me.lblBulkOrdrLimit.TabIndex = 0
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMsg.Location = New System.Drawing.Point(7, 91)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(45, 13)
        Me.lblMsg.TabIndex = 45
        Me.lblMsg.Text = "Label13"
        Me.lblMsg.Visible = False
        '
        'txtScripCode
        '
        Me.txtScripCode.Location = New System.Drawing.Point(853, 28)
        Me.txtScripCode.Name = "txtScripCode"
        Me.txtScripCode.Size = New System.Drawing.Size(100, 20)
        Me.txtScripCode.TabIndex = 39
        Me.txtScripCode.TabStop = False
        Me.txtScripCode.Visible = False
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraClientCode.DataType = QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(747, 28)
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(100, 20)
        Me.quavotraClientCode.TabIndex = 15
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(592, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Option Type"
        '
        'cmbOptType
        '
        Me.cmbOptType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptType.FormattingEnabled = True
        Me.cmbOptType.Location = New System.Drawing.Point(595, 28)
        Me.cmbOptType.Name = "cmbOptType"
        Me.cmbOptType.Size = New System.Drawing.Size(56, 21)
        Me.cmbOptType.TabIndex = 11
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(1001, 67)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 38
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(907, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Order For"
        '
        'cmbOrderFor
        '
        Me.cmbOrderFor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderFor.FormattingEnabled = True
        Me.cmbOrderFor.Items.AddRange(New Object() {"Delivery", "Intraday"})
        Me.cmbOrderFor.Location = New System.Drawing.Point(904, 67)
        Me.cmbOrderFor.Name = "cmbOrderFor"
        Me.cmbOrderFor.Size = New System.Drawing.Size(80, 21)
        Me.cmbOrderFor.TabIndex = 37
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(811, 52)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "Valid Upto"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(723, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = m_Validity
        '
        'cmbValidity
        '
        Me.cmbValidity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidity.FormattingEnabled = True
        Me.cmbValidity.Location = New System.Drawing.Point(723, 67)
        Me.cmbValidity.Name = "cmbValidity"
        Me.cmbValidity.Size = New System.Drawing.Size(80, 21)
        Me.cmbValidity.TabIndex = 33
        '
        'lblDiscLot
        '
        Me.lblDiscLot.AutoSize = True
        Me.lblDiscLot.Location = New System.Drawing.Point(639, 52)
        Me.lblDiscLot.Name = "lblDiscLot"
        Me.lblDiscLot.Size = New System.Drawing.Size(50, 13)
        Me.lblDiscLot.TabIndex = 30
        Me.lblDiscLot.Text = "Disc Qty."
        '
        'lblDiscQty
        '
        Me.lblDiscQty.AutoSize = True
        Me.lblDiscQty.Location = New System.Drawing.Point(545, 52)
        Me.lblDiscQty.Name = "lblDiscQty"
        Me.lblDiscQty.Size = New System.Drawing.Size(50, 13)
        Me.lblDiscQty.TabIndex = 28
        Me.lblDiscQty.Text = "Disc Qty."
        '
        'txtDiscLot
        '
        Me.txtDiscLot.Location = New System.Drawing.Point(639, 67)
        Me.txtDiscLot.Name = "txtDiscLot"
        Me.txtDiscLot.ReadOnly = True
        Me.txtDiscLot.Size = New System.Drawing.Size(78, 20)
        Me.txtDiscLot.TabIndex = 31
        Me.txtDiscLot.TabStop = False
        Me.txtDiscLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalLot
        '
        Me.txtTotalLot.Location = New System.Drawing.Point(461, 66)
        Me.txtTotalLot.Name = "txtTotalLot"
        Me.txtTotalLot.ReadOnly = True
        Me.txtTotalLot.Size = New System.Drawing.Size(78, 20)
        Me.txtTotalLot.TabIndex = 27
        Me.txtTotalLot.TabStop = False
        Me.txtTotalLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLot
        '
        Me.lblLot.AutoSize = True
        Me.lblLot.Location = New System.Drawing.Point(465, 52)
        Me.lblLot.Name = "lblLot"
        Me.lblLot.Size = New System.Drawing.Size(53, 13)
        Me.lblLot.TabIndex = 26
        Me.lblLot.Text = "Total Qty."
        '
        'lblQty
        '
        Me.lblQty.AutoSize = True
        Me.lblQty.Location = New System.Drawing.Point(373, 52)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(53, 13)
        Me.lblQty.TabIndex = 24
        Me.lblQty.Text = "Total Qty."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(745, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "ClientCode"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(263, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Trigger Price"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(161, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Price"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(89, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Order Type"
        '
        'cmbOrderType
        '
        Me.cmbOrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Items.AddRange(New Object() {"RL", "SL"})
        Me.cmbOrderType.Location = New System.Drawing.Point(92, 66)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(63, 21)
        Me.cmbOrderType.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Buy/Sell"
        '
        'cmbBuySell
        '
        Me.cmbBuySell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuySell.FormattingEnabled = True
        Me.cmbBuySell.Location = New System.Drawing.Point(6, 67)
        Me.cmbBuySell.Name = "cmbBuySell"
        Me.cmbBuySell.Size = New System.Drawing.Size(79, 21)
        Me.cmbBuySell.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(663, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = m_StrikePrice
        '
        'cmbStrikePrice
        '
        Me.cmbStrikePrice.FormattingEnabled = True
        Me.cmbStrikePrice.Location = New System.Drawing.Point(664, 28)
        Me.cmbStrikePrice.Name = "cmbStrikePrice"
        Me.cmbStrikePrice.Size = New System.Drawing.Size(72, 21)
        Me.cmbStrikePrice.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(466, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Expiry"
        '
        'cmbExpiry
        '
        Me.cmbExpiry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExpiry.FormattingEnabled = True
        Me.cmbExpiry.Location = New System.Drawing.Point(467, 28)
        Me.cmbExpiry.Name = "cmbExpiry"
        Me.cmbExpiry.Size = New System.Drawing.Size(121, 21)
        Me.cmbExpiry.TabIndex = 9
        '
        'cmbSeries
        '
        Me.cmbSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeries.FormattingEnabled = True
        Me.cmbSeries.Location = New System.Drawing.Point(419, 28)
        Me.cmbSeries.Name = "cmbSeries"
        Me.cmbSeries.Size = New System.Drawing.Size(40, 21)
        Me.cmbSeries.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(418, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = m_Series
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Scrip Name"
        '
        'cmbExchType
        '
        Me.cmbExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchType.FormattingEnabled = True
        Me.cmbExchType.Location = New System.Drawing.Point(92, 28)
        Me.cmbExchType.Name = "cmbExchType"
        Me.cmbExchType.Size = New System.Drawing.Size(98, 21)
        Me.cmbExchType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(93, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ExchType"
        '
        'cmbExch
        '
        Me.cmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch.FormattingEnabled = True
        Me.cmbExch.Location = New System.Drawing.Point(6, 28)
        Me.cmbExch.Name = "cmbExch"
        Me.cmbExch.Size = New System.Drawing.Size(77, 21)
        Me.cmbExch.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = m_Exch
        '
        'grpOrderDetails
        '
        Me.grpOrderDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrderDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOrderDetails.Location = New System.Drawing.Point(5, 111)
        Me.grpOrderDetails.Name = "grpOrderDetails"
        Me.grpOrderDetails.Size = New System.Drawing.Size(1165, 256)
        Me.grpOrderDetails.TabIndex = 1
        Me.grpOrderDetails.TabStop = False
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Location = New System.Drawing.Point(18, 385)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 16
        Me.btnReset.TabStop = False
        Me.btnReset.Text = "&Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(102, 385)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 23)
        Me.btnExport.TabIndex = 17
        Me.btnExport.TabStop = False
        Me.btnExport.Text = "&Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnPlace
        '
        Me.btnPlace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPlace.Location = New System.Drawing.Point(183, 385)
        Me.btnPlace.Name = "btnPlace"
        Me.btnPlace.Size = New System.Drawing.Size(75, 23)
        Me.btnPlace.TabIndex = 18
        Me.btnPlace.TabStop = False
        Me.btnPlace.Text = "&Place"
        Me.btnPlace.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Location = New System.Drawing.Point(716, 385)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 19
        Me.btnBrowse.TabStop = False
        Me.btnBrowse.Text = "&Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtUploadFile
        '
        Me.txtUploadFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUploadFile.Location = New System.Drawing.Point(264, 386)
        Me.txtUploadFile.Name = "txtUploadFile"
        Me.txtUploadFile.Size = New System.Drawing.Size(439, 20)
        Me.txtUploadFile.TabIndex = 20
        Me.txtUploadFile.TabStop = False
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDlg"
        '
        'lblOrdCount
        '
        Me.lblOrdCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOrdCount.AutoSize = True
        Me.lblOrdCount.Location = New System.Drawing.Point(824, 390)
        Me.lblOrdCount.Name = "lblOrdCount"
        Me.lblOrdCount.Size = New System.Drawing.Size(0, 13)
        Me.lblOrdCount.TabIndex = 21
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(1032, 385)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(45, 13)
        Me.lblCount.TabIndex = 22
        Me.lblCount.Text = "Label13"
        Me.lblCount.Visible = False
        '
        'lblErrorCount
        '
        Me.lblErrorCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblErrorCount.AutoSize = True
        Me.lblErrorCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorCount.Location = New System.Drawing.Point(1032, 409)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Size = New System.Drawing.Size(45, 13)
        Me.lblErrorCount.TabIndex = 23
        Me.lblErrorCount.Text = "Label13"
        Me.lblErrorCount.Visible = False
        '
        'frmBasketOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1175, 429)
        Me.Controls.Add(Me.lblErrorCount)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblOrdCount)
        Me.Controls.Add(Me.txtUploadFile)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnPlace)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.grpOrderDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimumSize = New System.Drawing.Size(1113, 380)
        Me.Name = "frmBasketOrder"
        Me.ShowIcon = False
        Me.Text = "Basket Order"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.quavotraTotalQty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

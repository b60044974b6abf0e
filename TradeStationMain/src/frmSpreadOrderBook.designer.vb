<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpreadOrderBook
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpreadOrderBook))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAllClients = New System.Windows.Forms.CheckBox()
        Me.QuavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cmbReqcode = New System.Windows.Forms.ComboBox()
        Me.lblOrderReqCode = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cmbOrderStatus = New System.Windows.Forms.ComboBox()
        Me.lblOrderStatus = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.cmbExch = New System.Windows.Forms.ComboBox()
        Me.lblExch = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.orderDetailsDGV = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotalOrders = New System.Windows.Forms.Label()
        Me.grpOrderBook = New System.Windows.Forms.GroupBox()
        Me.OrderDataGridvw = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.orderDetailsDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrderBook.SuspendLayout()
        CType(Me.OrderDataGridvw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAllClients)
        Me.GroupBox1.Controls.Add(Me.QuavotraClientCode)
        Me.GroupBox1.Controls.Add(Me.btnModify)
        Me.GroupBox1.Controls.Add(Me.btnCancel)
        Me.GroupBox1.Controls.Add(Me.cmbReqcode)
        Me.GroupBox1.Controls.Add(Me.lblOrderReqCode)
        Me.GroupBox1.Controls.Add(Me.btnRefresh)
        Me.GroupBox1.Controls.Add(Me.cmbOrderStatus)
        Me.GroupBox1.Controls.Add(Me.lblOrderStatus)
        Me.GroupBox1.Controls.Add(Me.lblClientCode)
        Me.GroupBox1.Controls.Add(Me.cmbExch)
        Me.GroupBox1.Controls.Add(Me.lblExch)
        Me.GroupBox1.Location = New System.Drawing.Point(4, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(969, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkAllClients
        '
        Me.chkAllClients.AutoSize = True
        Me.chkAllClients.Checked = True
        Me.chkAllClients.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllClients.Location = New System.Drawing.Point(304, 28)
        Me.chkAllClients.Name = "chkAllClients"
        Me.chkAllClients.Size = New System.Drawing.Size(140, 17)
        Me.chkAllClients.TabIndex = 3
        Me.chkAllClients.Text = "Orer Book For All Clients"
        Me.chkAllClients.UseVisualStyleBackColor = True
        '
        'QuavotraClientCode
        '
        Me.QuavotraClientCode.AllowNegative = False
        Me.QuavotraClientCode.AllowSpaces = False
        Me.QuavotraClientCode.AllowSplChars = False
        Me.QuavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.QuavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.AlphaNumeric
        Me.QuavotraClientCode.DecimalPlaces = 0
        Me.QuavotraClientCode.Enabled = False
        Me.QuavotraClientCode.Location = New System.Drawing.Point(189, 27)
        Me.QuavotraClientCode.Name = "QuavotraClientCode"
        Me.QuavotraClientCode.Required = False
        Me.QuavotraClientCode.Size = New System.Drawing.Size(109, 20)
        Me.QuavotraClientCode.TabIndex = 2
        Me.QuavotraClientCode.TabOnReturnKey = True
        '
        'btnModify
        '
        Me.btnModify.Location = New System.Drawing.Point(743, 25)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(101, 23)
        Me.btnModify.TabIndex = 6
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(849, 25)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmbReqcode
        '
        Me.cmbReqcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReqcode.FormattingEnabled = True
        Me.cmbReqcode.Location = New System.Drawing.Point(80, 27)
        Me.cmbReqcode.MaxDropDownItems = 10
        Me.cmbReqcode.MaxLength = 12
        Me.cmbReqcode.Name = "cmbReqcode"
        Me.cmbReqcode.Size = New System.Drawing.Size(101, 21)
        Me.cmbReqcode.TabIndex = 1
        '
        'lblOrderReqCode
        '
        Me.lblOrderReqCode.AutoSize = True
        Me.lblOrderReqCode.Location = New System.Drawing.Point(78, 10)
        Me.lblOrderReqCode.Name = "lblOrderReqCode"
        Me.lblOrderReqCode.Size = New System.Drawing.Size(83, 13)
        Me.lblOrderReqCode.TabIndex = 36
        Me.lblOrderReqCode.Text = "&Requester code"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(657, 25)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 23)
        Me.btnRefresh.TabIndex = 5
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'cmbOrderStatus
        '
        Me.cmbOrderStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderStatus.FormattingEnabled = True
        Me.cmbOrderStatus.Location = New System.Drawing.Point(452, 27)
        Me.cmbOrderStatus.Name = "cmbOrderStatus"
        Me.cmbOrderStatus.Size = New System.Drawing.Size(199, 21)
        Me.cmbOrderStatus.TabIndex = 4
        '
        'lblOrderStatus
        '
        Me.lblOrderStatus.AutoSize = True
        Me.lblOrderStatus.Location = New System.Drawing.Point(449, 10)
        Me.lblOrderStatus.Name = "lblOrderStatus"
        Me.lblOrderStatus.Size = New System.Drawing.Size(64, 13)
        Me.lblOrderStatus.TabIndex = 26
        Me.lblOrderStatus.Text = "Order &status"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Location = New System.Drawing.Point(190, 10)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(60, 13)
        Me.lblClientCode.TabIndex = 25
        Me.lblClientCode.Text = "&Client code"
        '
        'cmbExch
        '
        Me.cmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch.FormattingEnabled = True
        Me.cmbExch.Items.AddRange(New Object() {"ALL", "NSE", "BSE"})
        Me.cmbExch.Location = New System.Drawing.Point(6, 27)
        Me.cmbExch.Name = "cmbExch"
        Me.cmbExch.Size = New System.Drawing.Size(66, 21)
        Me.cmbExch.TabIndex = 0
        '
        'lblExch
        '
        Me.lblExch.AutoSize = True
        Me.lblExch.Location = New System.Drawing.Point(4, 10)
        Me.lblExch.Name = "lblExch"
        Me.lblExch.Size = New System.Drawing.Size(55, 13)
        Me.lblExch.TabIndex = 19
        Me.lblExch.Text = "&Exchange"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.orderDetailsDGV)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 272)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(969, 134)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'orderDetailsDGV
        '
        Me.orderDetailsDGV.AllowUserToAddRows = False
        Me.orderDetailsDGV.AllowUserToDeleteRows = False
        Me.orderDetailsDGV.AllowUserToResizeRows = False
        Me.orderDetailsDGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.orderDetailsDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.orderDetailsDGV.Location = New System.Drawing.Point(7, 28)
        Me.orderDetailsDGV.Name = "orderDetailsDGV"
        Me.orderDetailsDGV.ReadOnly = True
        Me.orderDetailsDGV.RowHeadersVisible = False
        Me.orderDetailsDGV.Size = New System.Drawing.Size(953, 99)
        Me.orderDetailsDGV.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Order Details"
        '
        'lblTotalOrders
        '
        Me.lblTotalOrders.AutoSize = True
        Me.lblTotalOrders.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalOrders.Location = New System.Drawing.Point(10, 13)
        Me.lblTotalOrders.Name = "lblTotalOrders"
        Me.lblTotalOrders.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalOrders.TabIndex = 2
        '
        'grpOrderBook
        '
        Me.grpOrderBook.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrderBook.Controls.Add(Me.OrderDataGridvw)
        Me.grpOrderBook.Controls.Add(Me.lblTotalOrders)
        Me.grpOrderBook.Location = New System.Drawing.Point(4, 53)
        Me.grpOrderBook.Name = "grpOrderBook"
        Me.grpOrderBook.Size = New System.Drawing.Size(969, 220)
        Me.grpOrderBook.TabIndex = 1
        Me.grpOrderBook.TabStop = False
        '
        'OrderDataGridvw
        '
        Me.OrderDataGridvw.AllowUserToAddRows = False
        Me.OrderDataGridvw.AllowUserToDeleteRows = False
        Me.OrderDataGridvw.AllowUserToResizeRows = False
        Me.OrderDataGridvw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrderDataGridvw.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OrderDataGridvw.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.OrderDataGridvw.Location = New System.Drawing.Point(7, 29)
        Me.OrderDataGridvw.Name = "OrderDataGridvw"
        Me.OrderDataGridvw.ReadOnly = True
        Me.OrderDataGridvw.RowHeadersVisible = False
        Me.OrderDataGridvw.Size = New System.Drawing.Size(953, 185)
        Me.OrderDataGridvw.TabIndex = 3
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmSpreadOrderBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(978, 409)
        Me.Controls.Add(Me.grpOrderBook)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSpreadOrderBook"
        Me.ShowIcon = False
        Me.Text = "Spread Order Book"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.orderDetailsDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrderBook.ResumeLayout(False)
        Me.grpOrderBook.PerformLayout()
        CType(Me.OrderDataGridvw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbReqcode As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderReqCode As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents cmbOrderStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrderStatus As System.Windows.Forms.Label
    Friend WithEvents cmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents lblExch As System.Windows.Forms.Label
    Friend WithEvents btnModify As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTotalOrders As System.Windows.Forms.Label
    Friend WithEvents grpOrderBook As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents QuavotraClientCode As QUAVOTRA
    Friend WithEvents chkAllClients As System.Windows.Forms.CheckBox

    Friend WithEvents OrderDataGridvw As System.Windows.Forms.DataGridView
    Friend WithEvents orderDetailsDGV As System.Windows.Forms.DataGridView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class

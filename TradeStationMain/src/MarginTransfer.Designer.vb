<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MarginTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MarginTransfer))
        Me.pnlmargintrnfr = New System.Windows.Forms.Panel()
        Me.btninfo = New System.Windows.Forms.Button()
        Me.pnlgrid = New System.Windows.Forms.Panel()
        Me.pnlauthclick = New System.Windows.Forms.Panel()
        Me.btngtit = New System.Windows.Forms.Button()
        Me.btntransfernow = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnsellauth = New System.Windows.Forms.Button()
        Me.grdauthorize = New System.Windows.Forms.DataGridView()
        Me.lblmrgnval = New System.Windows.Forms.Label()
        Me.mrgntrnfr = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblvalidation = New System.Windows.Forms.Label()
        Me.btnAuthorizeNow = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lnkForgotPin = New System.Windows.Forms.LinkLabel()
        Me.All = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Symbol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ISIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvailQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TransferQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AuthorizeValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarginQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlmargintrnfr.SuspendLayout()
        Me.pnlgrid.SuspendLayout()
        Me.pnlauthclick.SuspendLayout()
        CType(Me.grdauthorize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlmargintrnfr
        '
        Me.pnlmargintrnfr.Controls.Add(Me.btninfo)
        Me.pnlmargintrnfr.Controls.Add(Me.pnlgrid)
        Me.pnlmargintrnfr.Controls.Add(Me.lblmrgnval)
        Me.pnlmargintrnfr.Controls.Add(Me.mrgntrnfr)
        Me.pnlmargintrnfr.Location = New System.Drawing.Point(5, 5)
        Me.pnlmargintrnfr.Name = "pnlmargintrnfr"
        Me.pnlmargintrnfr.Size = New System.Drawing.Size(431, 277)
        Me.pnlmargintrnfr.TabIndex = 14
        '
        'btninfo
        '
        Me.btninfo.BackgroundImage = My.Resources.Resources.question
        Me.btninfo.Location = New System.Drawing.Point(387, -1)
        Me.btninfo.Name = "btninfo"
        Me.btninfo.Size = New System.Drawing.Size(36, 32)
        Me.btninfo.TabIndex = 14
        Me.btninfo.UseVisualStyleBackColor = True
        '
        'pnlgrid
        '
        Me.pnlgrid.Controls.Add(Me.pnlauthclick)
        Me.pnlgrid.Controls.Add(Me.btnsellauth)
        Me.pnlgrid.Controls.Add(Me.grdauthorize)
        Me.pnlgrid.Location = New System.Drawing.Point(6, 30)
        Me.pnlgrid.Name = "pnlgrid"
        Me.pnlgrid.Size = New System.Drawing.Size(420, 201)
        Me.pnlgrid.TabIndex = 13
        '
        'pnlauthclick
        '
        Me.pnlauthclick.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlauthclick.Controls.Add(Me.btngtit)
        Me.pnlauthclick.Controls.Add(Me.btntransfernow)
        Me.pnlauthclick.Controls.Add(Me.Label6)
        Me.pnlauthclick.Location = New System.Drawing.Point(4, 0)
        Me.pnlauthclick.Name = "pnlauthclick"
        Me.pnlauthclick.Size = New System.Drawing.Size(413, 166)
        Me.pnlauthclick.TabIndex = 12
        Me.pnlauthclick.Visible = False
        '
        'btngtit
        '
        Me.btngtit.Location = New System.Drawing.Point(7, 130)
        Me.btngtit.Name = "btngtit"
        Me.btngtit.Size = New System.Drawing.Size(75, 23)
        Me.btngtit.TabIndex = 3
        Me.btngtit.Text = "Ok GOT IT"
        Me.btngtit.UseVisualStyleBackColor = True
        '
        'btntransfernow
        '
        Me.btntransfernow.Location = New System.Drawing.Point(139, 276)
        Me.btntransfernow.Name = "btntransfernow"
        Me.btntransfernow.Size = New System.Drawing.Size(104, 23)
        Me.btntransfernow.TabIndex = 2
        Me.btntransfernow.Text = "Transfer Now"
        Me.btntransfernow.UseVisualStyleBackColor = True
        Me.btntransfernow.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(401, 125)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'btnsellauth
        '
        Me.btnsellauth.Location = New System.Drawing.Point(12, 154)
        Me.btnsellauth.Name = "btnsellauth"
        Me.btnsellauth.Size = New System.Drawing.Size(71, 23)
        Me.btnsellauth.TabIndex = 8
        Me.btnsellauth.Text = "Authorize"
        Me.btnsellauth.UseVisualStyleBackColor = True
        Me.btnsellauth.Visible = False
        '
        'grdauthorize
        '
        Me.grdauthorize.AllowUserToAddRows = False
        Me.grdauthorize.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdauthorize.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.All, Me.Symbol, Me.ISIN, Me.AvailQty, Me.TransferQty, Me.AuthorizeValue, Me.Rate, Me.MarginQty})
        Me.grdauthorize.Location = New System.Drawing.Point(5, 11)
        Me.grdauthorize.Name = "grdauthorize"
        Me.grdauthorize.RowHeadersVisible = False
        Me.grdauthorize.Size = New System.Drawing.Size(412, 187)
        Me.grdauthorize.TabIndex = 7
        '
        'lblmrgnval
        '
        Me.lblmrgnval.Location = New System.Drawing.Point(13, 234)
        Me.lblmrgnval.Name = "lblmrgnval"
        Me.lblmrgnval.Size = New System.Drawing.Size(404, 42)
        Me.lblmrgnval.TabIndex = 12
        Me.lblmrgnval.Text = "Total margin transfer value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
    Global.Microsoft.VisualBasic.ChrW(10) & "You can only authorise upto 2Lacs value at a time"
        '
        'mrgntrnfr
        '
        Me.mrgntrnfr.Location = New System.Drawing.Point(5, 4)
        Me.mrgntrnfr.Name = "mrgntrnfr"
        Me.mrgntrnfr.Size = New System.Drawing.Size(426, 47)
        Me.mrgntrnfr.TabIndex = 0
        Me.mrgntrnfr.Text = "Place a request to move your shares from your DMAT account to evreRa Capital bene" &
    "ficiary account and avail margin benefit."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblvalidation)
        Me.Panel1.Controls.Add(Me.btnAuthorizeNow)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lnkForgotPin)
        Me.Panel1.Location = New System.Drawing.Point(4, 288)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 179)
        Me.Panel1.TabIndex = 15
        '
        'lblvalidation
        '
        Me.lblvalidation.AutoSize = True
        Me.lblvalidation.Location = New System.Drawing.Point(240, 24)
        Me.lblvalidation.Name = "lblvalidation"
        Me.lblvalidation.Size = New System.Drawing.Size(0, 13)
        Me.lblvalidation.TabIndex = 12
        '
        'btnAuthorizeNow
        '
        Me.btnAuthorizeNow.Location = New System.Drawing.Point(88, 14)
        Me.btnAuthorizeNow.Name = "btnAuthorizeNow"
        Me.btnAuthorizeNow.Size = New System.Drawing.Size(130, 38)
        Me.btnAuthorizeNow.TabIndex = 7
        Me.btnAuthorizeNow.Text = "AUTHORIZE NOW"
        Me.btnAuthorizeNow.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(345, 49)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "You will be redirected to CDSL site for completing authorisation using your CDSL " &
    "pin"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(345, 29)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "The authorization will be taken for all DEMAT holding, except Z category Stocks"
        '
        'lnkForgotPin
        '
        Me.lnkForgotPin.AutoSize = True
        Me.lnkForgotPin.Location = New System.Drawing.Point(85, 108)
        Me.lnkForgotPin.Name = "lnkForgotPin"
        Me.lnkForgotPin.Size = New System.Drawing.Size(86, 13)
        Me.lnkForgotPin.TabIndex = 8
        Me.lnkForgotPin.TabStop = True
        Me.lnkForgotPin.Text = "Forgot CDSL Pin"
        '
        'All
        '
        Me.All.HeaderText = "All"
        Me.All.Name = "All"
        Me.All.Width = 50
        '
        'Symbol
        '
        Me.Symbol.HeaderText = "Symbol"
        Me.Symbol.Name = "Symbol"
        Me.Symbol.ReadOnly = True
        Me.Symbol.Width = 80
        '
        'ISIN
        '
        Me.ISIN.HeaderText = "ISIN"
        Me.ISIN.Name = "ISIN"
        Me.ISIN.ReadOnly = True
        Me.ISIN.Width = 80
        '
        'AvailQty
        '
        Me.AvailQty.HeaderText = "AvailQty"
        Me.AvailQty.Name = "AvailQty"
        Me.AvailQty.ReadOnly = True
        Me.AvailQty.Width = 80
        '
        'TransferQty
        '
        Me.TransferQty.HeaderText = "Transfer Qty"
        Me.TransferQty.Name = "TransferQty"
        Me.TransferQty.Visible = False
        Me.TransferQty.Width = 80
        '
        'AuthorizeValue
        '
        Me.AuthorizeValue.HeaderText = "Authorize Value"
        Me.AuthorizeValue.Name = "AuthorizeValue"
        Me.AuthorizeValue.ReadOnly = True
        Me.AuthorizeValue.Visible = False
        '
        'Rate
        '
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        Me.Rate.ReadOnly = True
        Me.Rate.Visible = False
        '
        'MarginQty
        '
        Me.MarginQty.HeaderText = "MarginQty"
        Me.MarginQty.Name = "MarginQty"
        Me.MarginQty.ReadOnly = True
        Me.MarginQty.Visible = False
        '
        'MarginTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 470)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlmargintrnfr)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MarginTransfer"
        Me.Text = "MarginTransfer"
        Me.pnlmargintrnfr.ResumeLayout(False)
        Me.pnlgrid.ResumeLayout(False)
        Me.pnlauthclick.ResumeLayout(False)
        CType(Me.grdauthorize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlmargintrnfr As System.Windows.Forms.Panel
    Friend WithEvents lblmrgnval As System.Windows.Forms.Label
    Friend WithEvents mrgntrnfr As System.Windows.Forms.Label
    Friend WithEvents pnlgrid As System.Windows.Forms.Panel
    Friend WithEvents btnsellauth As System.Windows.Forms.Button
    Friend WithEvents grdauthorize As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAuthorizeNow As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkForgotPin As System.Windows.Forms.LinkLabel
    Friend WithEvents btninfo As System.Windows.Forms.Button
    Friend WithEvents pnlauthclick As System.Windows.Forms.Panel
    Friend WithEvents btntransfernow As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btngtit As System.Windows.Forms.Button
    Friend WithEvents lblvalidation As System.Windows.Forms.Label
    Friend WithEvents All As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Symbol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ISIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AvailQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransferQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AuthorizeValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MarginQty As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

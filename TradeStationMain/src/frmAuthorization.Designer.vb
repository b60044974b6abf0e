<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuthorization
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuthorization))
        Me.btnAuthorizeNow = New System.Windows.Forms.Button()
        Me.lnkForgotPin = New System.Windows.Forms.LinkLabel()
        Me.lnkKnowmore = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnAuth = New System.Windows.Forms.Panel()
        Me.pnlauthclick = New System.Windows.Forms.Panel()
        Me.btntransfernow = New System.Windows.Forms.Button()
        Me.btngtit = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlgrid = New System.Windows.Forms.Panel()
        Me.lblvalidation = New System.Windows.Forms.Label()
        Me.btnsellauth = New System.Windows.Forms.Button()
        Me.grdauthorize = New System.Windows.Forms.DataGridView()
        Me.btnauth = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblvalue = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.All = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Symbol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ISIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvailQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TransferQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AuthorizeValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MarginQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnAuth.SuspendLayout()
        Me.pnlauthclick.SuspendLayout()
        Me.pnlgrid.SuspendLayout()
        CType(Me.grdauthorize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAuthorizeNow
        '
        Me.btnAuthorizeNow.Location = New System.Drawing.Point(98, 369)
        Me.btnAuthorizeNow.Name = "btnAuthorizeNow"
        Me.btnAuthorizeNow.Size = New System.Drawing.Size(130, 38)
        Me.btnAuthorizeNow.TabIndex = 0
        Me.btnAuthorizeNow.Text = "AUTHORIZE NOW"
        Me.btnAuthorizeNow.UseVisualStyleBackColor = True
        '
        'lnkForgotPin
        '
        Me.lnkForgotPin.AutoSize = True
        Me.lnkForgotPin.Location = New System.Drawing.Point(80, 434)
        Me.lnkForgotPin.Name = "lnkForgotPin"
        Me.lnkForgotPin.Size = New System.Drawing.Size(86, 13)
        Me.lnkForgotPin.TabIndex = 1
        Me.lnkForgotPin.TabStop = True
        Me.lnkForgotPin.Text = "Forgot CDSL Pin"
        '
        'lnkKnowmore
        '
        Me.lnkKnowmore.AutoSize = True
        Me.lnkKnowmore.Location = New System.Drawing.Point(120, 491)
        Me.lnkKnowmore.Name = "lnkKnowmore"
        Me.lnkKnowmore.Size = New System.Drawing.Size(61, 13)
        Me.lnkKnowmore.TabIndex = 2
        Me.lnkKnowmore.TabStop = True
        Me.lnkKnowmore.Text = "Know More"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 410)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(401, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "You will be redirected to CDSL site for completing authorisation using your CDSL " & _
    "pin"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 473)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Avoid Daily authorization and get margin benefit"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 447)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(398, 26)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "The authorization will be taken for all DEMAT holding, avoiding authorization for " & _
    "every sell. This authorization will be valid current day only."
        '
        'pnAuth
        '
        Me.pnAuth.Controls.Add(Me.pnlauthclick)
        Me.pnAuth.Controls.Add(Me.pnlgrid)
        Me.pnAuth.Controls.Add(Me.btnauth)
        Me.pnAuth.Controls.Add(Me.Label5)
        Me.pnAuth.Controls.Add(Me.lblvalue)
        Me.pnAuth.Controls.Add(Me.Label4)
        Me.pnAuth.Controls.Add(Me.btnAuthorizeNow)
        Me.pnAuth.Controls.Add(Me.Label1)
        Me.pnAuth.Controls.Add(Me.lnkKnowmore)
        Me.pnAuth.Controls.Add(Me.Label2)
        Me.pnAuth.Controls.Add(Me.Label3)
        Me.pnAuth.Controls.Add(Me.lnkForgotPin)
        Me.pnAuth.Location = New System.Drawing.Point(4, 6)
        Me.pnAuth.Name = "pnAuth"
        Me.pnAuth.Size = New System.Drawing.Size(429, 515)
        Me.pnAuth.TabIndex = 8
        '
        'pnlauthclick
        '
        Me.pnlauthclick.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlauthclick.Controls.Add(Me.btntransfernow)
        Me.pnlauthclick.Controls.Add(Me.btngtit)
        Me.pnlauthclick.Controls.Add(Me.Label6)
        Me.pnlauthclick.Location = New System.Drawing.Point(37, 55)
        Me.pnlauthclick.Name = "pnlauthclick"
        Me.pnlauthclick.Size = New System.Drawing.Size(248, 308)
        Me.pnlauthclick.TabIndex = 11
        Me.pnlauthclick.Visible = False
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
        'btngtit
        '
        Me.btngtit.Location = New System.Drawing.Point(3, 276)
        Me.btngtit.Name = "btngtit"
        Me.btngtit.Size = New System.Drawing.Size(75, 23)
        Me.btngtit.TabIndex = 1
        Me.btngtit.Text = "Ok GOT IT"
        Me.btngtit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(242, 270)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'pnlgrid
        '
        Me.pnlgrid.Controls.Add(Me.lblvalidation)
        Me.pnlgrid.Controls.Add(Me.btnsellauth)
        Me.pnlgrid.Controls.Add(Me.grdauthorize)
        Me.pnlgrid.Location = New System.Drawing.Point(8, 159)
        Me.pnlgrid.Name = "pnlgrid"
        Me.pnlgrid.Size = New System.Drawing.Size(414, 187)
        Me.pnlgrid.TabIndex = 10
        '
        'lblvalidation
        '
        Me.lblvalidation.AutoSize = True
        Me.lblvalidation.Location = New System.Drawing.Point(305, 131)
        Me.lblvalidation.Name = "lblvalidation"
        Me.lblvalidation.Size = New System.Drawing.Size(0, 13)
        Me.lblvalidation.TabIndex = 9
        Me.lblvalidation.Visible = False
        '
        'btnsellauth
        '
        Me.btnsellauth.Location = New System.Drawing.Point(336, 154)
        Me.btnsellauth.Name = "btnsellauth"
        Me.btnsellauth.Size = New System.Drawing.Size(75, 23)
        Me.btnsellauth.TabIndex = 8
        Me.btnsellauth.Text = "Authorize"
        Me.btnsellauth.UseVisualStyleBackColor = True
        '
        'grdauthorize
        '
        Me.grdauthorize.AllowUserToAddRows = False
        Me.grdauthorize.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdauthorize.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.All, Me.Symbol, Me.ISIN, Me.AvailQty, Me.TransferQty, Me.AuthorizeValue, Me.Rate, Me.MarginQty})
        Me.grdauthorize.Location = New System.Drawing.Point(5, 11)
        Me.grdauthorize.Name = "grdauthorize"
        Me.grdauthorize.RowHeadersVisible = False
        Me.grdauthorize.Size = New System.Drawing.Size(403, 137)
        Me.grdauthorize.TabIndex = 7
        '
        'btnauth
        '
        Me.btnauth.BackgroundImage = My.Resources.Resources.question
        Me.btnauth.Location = New System.Drawing.Point(373, 11)
        Me.btnauth.Name = "btnauth"
        Me.btnauth.Size = New System.Drawing.Size(44, 42)
        Me.btnauth.TabIndex = 9
        Me.btnauth.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(414, 44)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Why is authorization required"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvalue
        '
        Me.lblvalue.AutoSize = True
        Me.lblvalue.Location = New System.Drawing.Point(20, 332)
        Me.lblvalue.Name = "lblvalue"
        Me.lblvalue.Size = New System.Drawing.Size(233, 39)
        Me.lblvalue.TabIndex = 6
        Me.lblvalue.Text = "Total authorisation value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can only authorise upto 1 Cr value at a time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(408, 91)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = resources.GetString("Label4.Text")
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
        Me.TransferQty.ReadOnly = True
        Me.TransferQty.Visible = False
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
        'frmAuthorization
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 516)
        Me.Controls.Add(Me.pnAuth)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAuthorization"
        Me.Text = "frmAuthorization"
        Me.pnAuth.ResumeLayout(False)
        Me.pnAuth.PerformLayout()
        Me.pnlauthclick.ResumeLayout(False)
        Me.pnlgrid.ResumeLayout(False)
        Me.pnlgrid.PerformLayout()
        CType(Me.grdauthorize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAuthorizeNow As System.Windows.Forms.Button
    Friend WithEvents lnkForgotPin As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkKnowmore As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnAuth As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnauth As System.Windows.Forms.Button
    Friend WithEvents pnlgrid As System.Windows.Forms.Panel
    Friend WithEvents lblvalidation As System.Windows.Forms.Label
    Friend WithEvents btnsellauth As System.Windows.Forms.Button
    Friend WithEvents grdauthorize As System.Windows.Forms.DataGridView
    Friend WithEvents lblvalue As System.Windows.Forms.Label
    Friend WithEvents pnlauthclick As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btngtit As System.Windows.Forms.Button
    Friend WithEvents btntransfernow As System.Windows.Forms.Button
    Friend WithEvents All As DataGridViewCheckBoxColumn
    Friend WithEvents Symbol As DataGridViewTextBoxColumn
    Friend WithEvents ISIN As DataGridViewTextBoxColumn
    Friend WithEvents AvailQty As DataGridViewTextBoxColumn
    Friend WithEvents TransferQty As DataGridViewTextBoxColumn
    Friend WithEvents AuthorizeValue As DataGridViewTextBoxColumn
    Friend WithEvents Rate As DataGridViewTextBoxColumn
    Friend WithEvents MarginQty As DataGridViewTextBoxColumn
End Class

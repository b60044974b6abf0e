<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewMarketDepth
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewMarketDepth))
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.Splitter = New System.Windows.Forms.SplitContainer()
        Me.MarketDepth = New TradeStationMain.NewMarketDepthControl()
        Me.LblLastRate = New System.Windows.Forms.Label()
        Me.lblTradeH = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pctExpend = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSupportVal1 = New System.Windows.Forms.Label()
        Me.lblSupportVal2 = New System.Windows.Forms.Label()
        Me.lblPivotVal = New System.Windows.Forms.Label()
        Me.lblResistanceVal2 = New System.Windows.Forms.Label()
        Me.lblResistanceVal1 = New System.Windows.Forms.Label()
        Me.lblSupport1 = New System.Windows.Forms.Label()
        Me.lblSupport2 = New System.Windows.Forms.Label()
        Me.lblPivot = New System.Windows.Forms.Label()
        Me.lblRegistance2 = New System.Windows.Forms.Label()
        Me.lblRegistance = New System.Windows.Forms.Label()
        Me.lblLastUT = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFullname = New System.Windows.Forms.Label()
        Me.lblChangeP = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbldpr = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl52l = New System.Windows.Forms.Label()
        Me.lblopen = New System.Windows.Forms.Label()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lbllow = New System.Windows.Forms.Label()
        Me.lblHigh = New System.Windows.Forms.Label()
        Me.lblpClose = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl52h = New System.Windows.Forms.Label()
        Me.lblatp = New System.Windows.Forms.Label()
        Me.lblvalue = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HideUnhide = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_open_interest = New System.Windows.Forms.Label()
        Me.MarketDepth = New TradeStationMain.NewMarketDepthControl()
        Me.ScripAdd1 = New TradeStationMain.ScripAdd()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(753, 239)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(10, 10)
        Me.CmdCancel.TabIndex = 6
        Me.CmdCancel.TabStop = False
        Me.CmdCancel.Text = "Close"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'Splitter
        '
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter.IsSplitterFixed = True
        Me.Splitter.Location = New System.Drawing.Point(0, 27)
        Me.Splitter.Name = "Splitter"
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.MarketDepth)
        Me.Splitter.Panel1.Controls.Add(Me.LblLastRate)
        Me.Splitter.Panel1.Controls.Add(Me.lblTradeH)
        Me.Splitter.Panel1.Controls.Add(Me.PictureBox1)
        Me.Splitter.Panel1.Controls.Add(Me.pctExpend)
        Me.Splitter.Panel1MinSize = 220
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.lbl_open_interest)
        Me.Splitter.Panel2.Controls.Add(Me.Label7)
        Me.Splitter.Panel2.Controls.Add(Me.Panel3)
        Me.Splitter.Panel2.Controls.Add(Me.lblLastUT)
        Me.Splitter.Panel2.Controls.Add(Me.Label6)
        Me.Splitter.Panel2.Controls.Add(Me.Label1)
        Me.Splitter.Panel2.Controls.Add(Me.lblCategory)
        Me.Splitter.Panel2.Controls.Add(Me.Label4)
        Me.Splitter.Panel2.Controls.Add(Me.lblFullname)
        Me.Splitter.Panel2.Controls.Add(Me.lblChangeP)
        Me.Splitter.Panel2.Controls.Add(Me.Label5)
        Me.Splitter.Panel2.Controls.Add(Me.lbldpr)
        Me.Splitter.Panel2.Controls.Add(Me.Label23)
        Me.Splitter.Panel2.Controls.Add(Me.lbl52l)
        Me.Splitter.Panel2.Controls.Add(Me.lblopen)
        Me.Splitter.Panel2.Controls.Add(Me.lblTotalQty)
        Me.Splitter.Panel2.Controls.Add(Me.lbllow)
        Me.Splitter.Panel2.Controls.Add(Me.lblHigh)
        Me.Splitter.Panel2.Controls.Add(Me.lblpClose)
        Me.Splitter.Panel2.Controls.Add(Me.Label11)
        Me.Splitter.Panel2.Controls.Add(Me.Label12)
        Me.Splitter.Panel2.Controls.Add(Me.Label13)
        Me.Splitter.Panel2.Controls.Add(Me.Label14)
        Me.Splitter.Panel2.Controls.Add(Me.Label15)
        Me.Splitter.Panel2.Controls.Add(Me.Label16)
        Me.Splitter.Panel2.Controls.Add(Me.lbl52h)
        Me.Splitter.Panel2.Controls.Add(Me.lblatp)
        Me.Splitter.Panel2.Controls.Add(Me.lblvalue)
        Me.Splitter.Panel2.Controls.Add(Me.Label3)
        Me.Splitter.Panel2.Controls.Add(Me.Label2)
        Me.Splitter.Panel2MinSize = 0
        Me.Splitter.Size = New System.Drawing.Size(704, 154)
        Me.Splitter.SplitterDistance = 310
        Me.Splitter.SplitterWidth = 1
        Me.Splitter.TabIndex = 73
        Me.Splitter.TabStop = False
        '
        'MarketDepth
        '
        Me.MarketDepth.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarketDepth.AskDetailBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.MarketDepth.AskDetailForeColor = System.Drawing.Color.Red
        Me.MarketDepth.AskHeaderBackColor = System.Drawing.Color.White
        Me.MarketDepth.AskHeaderForeColor = System.Drawing.Color.Black
        Me.MarketDepth.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MarketDepth.BidDetailBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.MarketDepth.BidDetailForeColor = System.Drawing.Color.Green
        Me.MarketDepth.BidHeaderBackColor = System.Drawing.Color.White
        Me.MarketDepth.BidHeaderForeColor = System.Drawing.Color.Black
        Me.MarketDepth.Exchange = Nothing
        Me.MarketDepth.ExchType = Nothing
        Me.MarketDepth.FontSize = 9
        Me.MarketDepth.HeaderFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarketDepth.Location = New System.Drawing.Point(0, 14)
        Me.MarketDepth.Name = "MarketDepth"
        Me.MarketDepth.Size = New System.Drawing.Size(300, 133)
        Me.MarketDepth.Symbol = Nothing
        Me.MarketDepth.TabIndex = 73
        Me.MarketDepth.TabStop = False
        Me.MarketDepth.TokenNo = 0.0R
        '
        'LblLastRate
        '
        Me.LblLastRate.AutoSize = True
        Me.LblLastRate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLastRate.ForeColor = System.Drawing.Color.White
        Me.LblLastRate.Location = New System.Drawing.Point(63, 1)
        Me.LblLastRate.Name = "LblLastRate"
        Me.LblLastRate.Size = New System.Drawing.Size(13, 14)
        Me.LblLastRate.TabIndex = 184
        Me.LblLastRate.Text = "0"
        '
        'lblTradeH
        '
        Me.lblTradeH.AutoSize = True
        Me.lblTradeH.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeH.ForeColor = System.Drawing.Color.White
        Me.lblTradeH.Location = New System.Drawing.Point(0, 1)
        Me.lblTradeH.Name = "lblTradeH"
        Me.lblTradeH.Size = New System.Drawing.Size(65, 14)
        Me.lblTradeH.TabIndex = 183
        Me.lblTradeH.Text = "Last Trade"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 19)
        Me.PictureBox1.TabIndex = 182
        Me.PictureBox1.TabStop = False
        '
        'pctExpend
        '
        Me.pctExpend.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.pctExpend.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pctExpend.Dock = System.Windows.Forms.DockStyle.Right
        Me.pctExpend.Location = New System.Drawing.Point(300, 0)
        Me.pctExpend.Name = "pctExpend"
        Me.pctExpend.Size = New System.Drawing.Size(10, 154)
        Me.pctExpend.TabIndex = 181
        Me.pctExpend.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.lblSupportVal1)
        Me.Panel3.Controls.Add(Me.lblSupportVal2)
        Me.Panel3.Controls.Add(Me.lblPivotVal)
        Me.Panel3.Controls.Add(Me.lblResistanceVal2)
        Me.Panel3.Controls.Add(Me.lblResistanceVal1)
        Me.Panel3.Controls.Add(Me.lblSupport1)
        Me.Panel3.Controls.Add(Me.lblSupport2)
        Me.Panel3.Controls.Add(Me.lblPivot)
        Me.Panel3.Controls.Add(Me.lblRegistance2)
        Me.Panel3.Controls.Add(Me.lblRegistance)
        Me.Panel3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Panel3.Location = New System.Drawing.Point(238, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(153, 112)
        Me.Panel3.TabIndex = 102
        '
        'lblSupportVal1
        '
        Me.lblSupportVal1.BackColor = System.Drawing.Color.Red
        Me.lblSupportVal1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSupportVal1.ForeColor = System.Drawing.Color.White
        Me.lblSupportVal1.Location = New System.Drawing.Point(93, 75)
        Me.lblSupportVal1.Name = "lblSupportVal1"
        Me.lblSupportVal1.Size = New System.Drawing.Size(57, 17)
        Me.lblSupportVal1.TabIndex = 9
        Me.lblSupportVal1.Text = "0"
        Me.lblSupportVal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSupportVal2
        '
        Me.lblSupportVal2.BackColor = System.Drawing.Color.Red
        Me.lblSupportVal2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSupportVal2.ForeColor = System.Drawing.Color.White
        Me.lblSupportVal2.Location = New System.Drawing.Point(93, 95)
        Me.lblSupportVal2.Name = "lblSupportVal2"
        Me.lblSupportVal2.Size = New System.Drawing.Size(57, 17)
        Me.lblSupportVal2.TabIndex = 8
        Me.lblSupportVal2.Text = "0"
        Me.lblSupportVal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPivotVal
        '
        Me.lblPivotVal.BackColor = System.Drawing.Color.White
        Me.lblPivotVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPivotVal.ForeColor = System.Drawing.Color.Black
        Me.lblPivotVal.Location = New System.Drawing.Point(93, 55)
        Me.lblPivotVal.Name = "lblPivotVal"
        Me.lblPivotVal.Size = New System.Drawing.Size(57, 17)
        Me.lblPivotVal.TabIndex = 7
        Me.lblPivotVal.Text = "0"
        Me.lblPivotVal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblResistanceVal2
        '
        Me.lblResistanceVal2.BackColor = System.Drawing.Color.Green
        Me.lblResistanceVal2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResistanceVal2.ForeColor = System.Drawing.Color.White
        Me.lblResistanceVal2.Location = New System.Drawing.Point(93, 15)
        Me.lblResistanceVal2.Name = "lblResistanceVal2"
        Me.lblResistanceVal2.Size = New System.Drawing.Size(57, 17)
        Me.lblResistanceVal2.TabIndex = 6
        Me.lblResistanceVal2.Text = "0"
        Me.lblResistanceVal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblResistanceVal1
        '
        Me.lblResistanceVal1.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(25, Byte), Integer))
        Me.lblResistanceVal1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResistanceVal1.ForeColor = System.Drawing.Color.White
        Me.lblResistanceVal1.Location = New System.Drawing.Point(93, 35)
        Me.lblResistanceVal1.Name = "lblResistanceVal1"
        Me.lblResistanceVal1.Size = New System.Drawing.Size(57, 17)
        Me.lblResistanceVal1.TabIndex = 5
        Me.lblResistanceVal1.Text = "0"
        Me.lblResistanceVal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSupport1
        '
        Me.lblSupport1.AutoSize = True
        Me.lblSupport1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupport1.ForeColor = System.Drawing.Color.White
        Me.lblSupport1.Location = New System.Drawing.Point(5, 75)
        Me.lblSupport1.Name = "lblSupport1"
        Me.lblSupport1.Size = New System.Drawing.Size(62, 13)
        Me.lblSupport1.TabIndex = 4
        Me.lblSupport1.Text = "Support 1"
        '
        'lblSupport2
        '
        Me.lblSupport2.AutoSize = True
        Me.lblSupport2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupport2.ForeColor = System.Drawing.Color.White
        Me.lblSupport2.Location = New System.Drawing.Point(5, 97)
        Me.lblSupport2.Name = "lblSupport2"
        Me.lblSupport2.Size = New System.Drawing.Size(62, 13)
        Me.lblSupport2.TabIndex = 3
        Me.lblSupport2.Text = "Support 2"
        '
        'lblPivot
        '
        Me.lblPivot.AutoSize = True
        Me.lblPivot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPivot.ForeColor = System.Drawing.Color.White
        Me.lblPivot.Location = New System.Drawing.Point(5, 56)
        Me.lblPivot.Name = "lblPivot"
        Me.lblPivot.Size = New System.Drawing.Size(36, 13)
        Me.lblPivot.TabIndex = 2
        Me.lblPivot.Text = "Pivot"
        '
        'lblRegistance2
        '
        Me.lblRegistance2.AutoSize = True
        Me.lblRegistance2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistance2.ForeColor = System.Drawing.Color.White
        Me.lblRegistance2.Location = New System.Drawing.Point(5, 16)
        Me.lblRegistance2.Name = "lblRegistance2"
        Me.lblRegistance2.Size = New System.Drawing.Size(81, 13)
        Me.lblRegistance2.TabIndex = 1
        Me.lblRegistance2.Text = "Resistance 2"
        '
        'lblRegistance
        '
        Me.lblRegistance.AutoSize = True
        Me.lblRegistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistance.ForeColor = System.Drawing.Color.White
        Me.lblRegistance.Location = New System.Drawing.Point(5, 35)
        Me.lblRegistance.Name = "lblRegistance"
        Me.lblRegistance.Size = New System.Drawing.Size(81, 13)
        Me.lblRegistance.TabIndex = 0
        Me.lblRegistance.Text = "Resistance 1"
        '
        'lblLastUT
        '
        Me.lblLastUT.AutoSize = True
        Me.lblLastUT.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastUT.ForeColor = System.Drawing.Color.White
        Me.lblLastUT.Location = New System.Drawing.Point(48, 120)
        Me.lblLastUT.Name = "lblLastUT"
        Me.lblLastUT.Size = New System.Drawing.Size(0, 14)
        Me.lblLastUT.TabIndex = 100
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(8, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 14)
        Me.Label6.TabIndex = 99
        Me.Label6.Text = "Last UT:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(136, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "52W H:"
        '
        'lblCategory
        '
        Me.lblCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.White
        Me.lblCategory.Location = New System.Drawing.Point(52, 104)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(11, 14)
        Me.lblCategory.TabIndex = 98
        Me.lblCategory.Text = "-"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Categ :"
        '
        'lblFullname
        '
        Me.lblFullname.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFullname.AutoSize = True
        Me.lblFullname.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullname.ForeColor = System.Drawing.Color.White
        Me.lblFullname.Location = New System.Drawing.Point(8, 5)
        Me.lblFullname.Name = "lblFullname"
        Me.lblFullname.Size = New System.Drawing.Size(23, 14)
        Me.lblFullname.TabIndex = 96
        Me.lblFullname.Text = "111"
        '
        'lblChangeP
        '
        Me.lblChangeP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChangeP.AutoSize = True
        Me.lblChangeP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChangeP.ForeColor = System.Drawing.Color.White
        Me.lblChangeP.Location = New System.Drawing.Point(52, 71)
        Me.lblChangeP.Name = "lblChangeP"
        Me.lblChangeP.Size = New System.Drawing.Size(13, 14)
        Me.lblChangeP.TabIndex = 95
        Me.lblChangeP.Text = "0"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(8, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 14)
        Me.Label5.TabIndex = 94
        Me.Label5.Text = "Chg %:"
        '
        'lbldpr
        '
        Me.lbldpr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbldpr.AutoSize = True
        Me.lbldpr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldpr.ForeColor = System.Drawing.Color.White
        Me.lbldpr.Location = New System.Drawing.Point(52, 88)
        Me.lbldpr.Name = "lbldpr"
        Me.lbldpr.Size = New System.Drawing.Size(13, 14)
        Me.lbldpr.TabIndex = 93
        Me.lbldpr.Text = "0"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(8, 88)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 14)
        Me.Label23.TabIndex = 92
        Me.Label23.Text = "DPR:"
        '
        'lbl52l
        '
        Me.lbl52l.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl52l.AutoSize = True
        Me.lbl52l.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl52l.ForeColor = System.Drawing.Color.White
        Me.lbl52l.Location = New System.Drawing.Point(181, 104)
        Me.lbl52l.Name = "lbl52l"
        Me.lbl52l.Size = New System.Drawing.Size(13, 14)
        Me.lbl52l.TabIndex = 91
        Me.lbl52l.Text = "0"
        '
        'lblopen
        '
        Me.lblopen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblopen.AutoSize = True
        Me.lblopen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblopen.ForeColor = System.Drawing.Color.White
        Me.lblopen.Location = New System.Drawing.Point(181, 21)
        Me.lblopen.Name = "lblopen"
        Me.lblopen.Size = New System.Drawing.Size(13, 14)
        Me.lblopen.TabIndex = 90
        Me.lblopen.Text = "0"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalQty.ForeColor = System.Drawing.Color.White
        Me.lblTotalQty.Location = New System.Drawing.Point(52, 21)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(13, 14)
        Me.lblTotalQty.TabIndex = 89
        Me.lblTotalQty.Text = "0"
        '
        'lbllow
        '
        Me.lbllow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbllow.AutoSize = True
        Me.lbllow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllow.ForeColor = System.Drawing.Color.White
        Me.lbllow.Location = New System.Drawing.Point(181, 71)
        Me.lbllow.Name = "lbllow"
        Me.lbllow.Size = New System.Drawing.Size(13, 14)
        Me.lbllow.TabIndex = 88
        Me.lbllow.Text = "0"
        '
        'lblHigh
        '
        Me.lblHigh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHigh.AutoSize = True
        Me.lblHigh.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHigh.ForeColor = System.Drawing.Color.White
        Me.lblHigh.Location = New System.Drawing.Point(181, 55)
        Me.lblHigh.Name = "lblHigh"
        Me.lblHigh.Size = New System.Drawing.Size(13, 14)
        Me.lblHigh.TabIndex = 87
        Me.lblHigh.Text = "0"
        '
        'lblpClose
        '
        Me.lblpClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblpClose.AutoSize = True
        Me.lblpClose.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpClose.ForeColor = System.Drawing.Color.White
        Me.lblpClose.Location = New System.Drawing.Point(181, 38)
        Me.lblpClose.Name = "lblpClose"
        Me.lblpClose.Size = New System.Drawing.Size(13, 14)
        Me.lblpClose.TabIndex = 86
        Me.lblpClose.Text = "0"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(136, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 14)
        Me.Label11.TabIndex = 85
        Me.Label11.Text = "Open:"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(136, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 14)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "PClose:"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(136, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 14)
        Me.Label13.TabIndex = 83
        Me.Label13.Text = "High:"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(136, 71)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 14)
        Me.Label14.TabIndex = 82
        Me.Label14.Text = "Low:"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(8, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 14)
        Me.Label15.TabIndex = 81
        Me.Label15.Text = "Tot Qty:"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(136, 104)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 14)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "52W L:"
        '
        'lbl52h
        '
        Me.lbl52h.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl52h.AutoSize = True
        Me.lbl52h.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl52h.ForeColor = System.Drawing.Color.White
        Me.lbl52h.Location = New System.Drawing.Point(181, 88)
        Me.lbl52h.Name = "lbl52h"
        Me.lbl52h.Size = New System.Drawing.Size(13, 14)
        Me.lbl52h.TabIndex = 79
        Me.lbl52h.Text = "0"
        '
        'lblatp
        '
        Me.lblatp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblatp.AutoSize = True
        Me.lblatp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblatp.ForeColor = System.Drawing.Color.White
        Me.lblatp.Location = New System.Drawing.Point(52, 55)
        Me.lblatp.Name = "lblatp"
        Me.lblatp.Size = New System.Drawing.Size(13, 14)
        Me.lblatp.TabIndex = 78
        Me.lblatp.Text = "0"
        '
        'lblvalue
        '
        Me.lblvalue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblvalue.AutoSize = True
        Me.lblvalue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvalue.ForeColor = System.Drawing.Color.White
        Me.lblvalue.Location = New System.Drawing.Point(52, 38)
        Me.lblvalue.Name = "lblvalue"
        Me.lblvalue.Size = New System.Drawing.Size(13, 14)
        Me.lblvalue.TabIndex = 77
        Me.lblvalue.Text = "0"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(8, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 14)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Value:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 14)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "ATP:"
        '
        'HideUnhide
        '
        Me.HideUnhide.ImageStream = CType(resources.GetObject("HideUnhide.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HideUnhide.TransparentColor = System.Drawing.Color.Transparent
        Me.HideUnhide.Images.SetKeyName(0, "md_hide.gif")
        Me.HideUnhide.Images.SetKeyName(1, "md_show.gif")
        '
        'ToolTip1
        '
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 14)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Open Interest:"
        '
        'lbl_open_interest
        '
        Me.lbl_open_interest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_open_interest.AutoSize = True
        Me.lbl_open_interest.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_open_interest.ForeColor = System.Drawing.Color.White
        Me.lbl_open_interest.Location = New System.Drawing.Point(104, 136)
        Me.lbl_open_interest.Name = "lbl_open_interest"
        Me.lbl_open_interest.Size = New System.Drawing.Size(0, 14)
        Me.lbl_open_interest.TabIndex = 104
        '
        'MarketDepth
        '
        Me.MarketDepth.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarketDepth.AskDetailBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.MarketDepth.AskDetailForeColor = System.Drawing.Color.Red
        Me.MarketDepth.AskHeaderBackColor = System.Drawing.Color.White
        Me.MarketDepth.AskHeaderForeColor = System.Drawing.Color.Black
        Me.MarketDepth.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MarketDepth.BidDetailBackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.MarketDepth.BidDetailForeColor = System.Drawing.Color.Green
        Me.MarketDepth.BidHeaderBackColor = System.Drawing.Color.White
        Me.MarketDepth.BidHeaderForeColor = System.Drawing.Color.Black
        Me.MarketDepth.Exchange = Nothing
        Me.MarketDepth.ExchType = Nothing
        Me.MarketDepth.FontSize = 9
        Me.MarketDepth.HeaderFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarketDepth.Location = New System.Drawing.Point(0, 14)
        Me.MarketDepth.Name = "MarketDepth"
        Me.MarketDepth.Size = New System.Drawing.Size(300, 148)
        Me.MarketDepth.Symbol = Nothing
        Me.MarketDepth.TabIndex = 73
        Me.MarketDepth.TabStop = False
        Me.MarketDepth.TokenNo = 0.0R
        '
        'ScripAdd1
        '
        Me.ScripAdd1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ScripAdd1.BackgroundImage = My.Resources.Resources.table_title_bg
        Me.ScripAdd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 0)
        Me.ScripAdd1.MarketAnalyasisToolVisible = False
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(704, 27)
        Me.ScripAdd1.TabIndex = 0
        '
        'FrmNewMarketDepth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(704, 181)
        Me.Controls.Add(Me.Splitter)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Controls.Add(Me.CmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(720, 220)
        Me.MinimumSize = New System.Drawing.Size(290, 200)
        Me.Name = "FrmNewMarketDepth"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FrmNewMarketDepth"
        Me.Splitter.Panel1.ResumeLayout(False)
        Me.Splitter.Panel1.PerformLayout()
        Me.Splitter.Panel2.ResumeLayout(False)
        Me.Splitter.Panel2.PerformLayout()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctExpend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ScripAdd1 As ScripAdd
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents Splitter As System.Windows.Forms.SplitContainer
    Friend WithEvents MarketDepth As NewMarketDepthControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblFullname As System.Windows.Forms.Label
    Friend WithEvents lblChangeP As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbldpr As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lbl52l As System.Windows.Forms.Label
    Friend WithEvents lblopen As System.Windows.Forms.Label
    Friend WithEvents lblTotalQty As System.Windows.Forms.Label
    Friend WithEvents lbllow As System.Windows.Forms.Label
    Friend WithEvents lblHigh As System.Windows.Forms.Label
    Friend WithEvents lblpClose As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbl52h As System.Windows.Forms.Label
    Friend WithEvents lblatp As System.Windows.Forms.Label
    Friend WithEvents lblvalue As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pctExpend As System.Windows.Forms.PictureBox
    Friend WithEvents LblLastRate As System.Windows.Forms.Label
    Friend WithEvents lblTradeH As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents HideUnhide As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblLastUT As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblSupportVal1 As System.Windows.Forms.Label
    Friend WithEvents lblSupportVal2 As System.Windows.Forms.Label
    Friend WithEvents lblPivotVal As System.Windows.Forms.Label
    Friend WithEvents lblResistanceVal2 As System.Windows.Forms.Label
    Friend WithEvents lblResistanceVal1 As System.Windows.Forms.Label
    Friend WithEvents lblSupport1 As System.Windows.Forms.Label
    Friend WithEvents lblSupport2 As System.Windows.Forms.Label
    Friend WithEvents lblPivot As System.Windows.Forms.Label
    Friend WithEvents lblRegistance2 As System.Windows.Forms.Label
    Friend WithEvents lblRegistance As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_open_interest As System.Windows.Forms.Label

End Class

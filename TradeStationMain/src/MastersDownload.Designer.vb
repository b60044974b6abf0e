<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MastersDownload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkNSECash = New System.Windows.Forms.CheckBox()
        Me.chkBSECash = New System.Windows.Forms.CheckBox()
        Me.grbCurrency = New System.Windows.Forms.GroupBox()
        Me.chkBSECurrency = New System.Windows.Forms.CheckBox()
        Me.chkNSECurrency = New System.Windows.Forms.CheckBox()
        Me.chkMF = New System.Windows.Forms.CheckBox()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDownLoadMaster = New System.Windows.Forms.Button()
        Me.btnClientMap = New System.Windows.Forms.Button()
        Me.grbCash = New System.Windows.Forms.GroupBox()
        Me.grbMF = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.grbFO = New System.Windows.Forms.GroupBox()
        Me.ChkNSEFO = New System.Windows.Forms.CheckBox()
        Me.ChkBseFO = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grbCommodity = New System.Windows.Forms.GroupBox()
        Me.chkMCX = New System.Windows.Forms.CheckBox()
        Me.chkNCDEX = New System.Windows.Forms.CheckBox()
        Me.grbCurrency.SuspendLayout()
        Me.grbCash.SuspendLayout()
        Me.grbMF.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grbFO.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grbCommodity.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkNSECash
        '
        Me.chkNSECash.AutoSize = True
        Me.chkNSECash.Location = New System.Drawing.Point(6, 19)
        Me.chkNSECash.Name = "chkNSECash"
        Me.chkNSECash.Size = New System.Drawing.Size(48, 17)
        Me.chkNSECash.TabIndex = 0
        Me.chkNSECash.Text = "NSE"
        Me.chkNSECash.UseVisualStyleBackColor = True
        '
        'chkBSECash
        '
        Me.chkBSECash.AutoSize = True
        Me.chkBSECash.Location = New System.Drawing.Point(6, 45)
        Me.chkBSECash.Name = "chkBSECash"
        Me.chkBSECash.Size = New System.Drawing.Size(47, 17)
        Me.chkBSECash.TabIndex = 1
        Me.chkBSECash.Text = "BSE"
        Me.chkBSECash.UseVisualStyleBackColor = True
        '
        'grbCurrency
        '
        Me.grbCurrency.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grbCurrency.Controls.Add(Me.chkBSECurrency)
        Me.grbCurrency.Controls.Add(Me.chkNSECurrency)
        Me.grbCurrency.Location = New System.Drawing.Point(143, 7)
        Me.grbCurrency.Name = "grbCurrency"
        Me.grbCurrency.Size = New System.Drawing.Size(65, 75)
        Me.grbCurrency.TabIndex = 2
        Me.grbCurrency.TabStop = False
        Me.grbCurrency.Text = "Currency"
        '
        'chkBSECurrency
        '
        Me.chkBSECurrency.AutoSize = True
        Me.chkBSECurrency.Location = New System.Drawing.Point(8, 45)
        Me.chkBSECurrency.Name = "chkBSECurrency"
        Me.chkBSECurrency.Size = New System.Drawing.Size(47, 17)
        Me.chkBSECurrency.TabIndex = 1
        Me.chkBSECurrency.Text = "BSE"
        Me.chkBSECurrency.UseVisualStyleBackColor = True
        Me.chkBSECurrency.Visible = False
        '
        'chkNSECurrency
        '
        Me.chkNSECurrency.AutoSize = True
        Me.chkNSECurrency.Location = New System.Drawing.Point(8, 19)
        Me.chkNSECurrency.Name = "chkNSECurrency"
        Me.chkNSECurrency.Size = New System.Drawing.Size(48, 17)
        Me.chkNSECurrency.TabIndex = 0
        Me.chkNSECurrency.Text = "NSE"
        Me.chkNSECurrency.UseVisualStyleBackColor = True
        '
        'chkMF
        '
        Me.chkMF.AutoSize = True
        Me.chkMF.Location = New System.Drawing.Point(6, 17)
        Me.chkMF.Name = "chkMF"
        Me.chkMF.Size = New System.Drawing.Size(81, 17)
        Me.chkMF.TabIndex = 0
        Me.chkMF.Text = "NSE && BSE"
        Me.chkMF.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(288, 55)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(94, 23)
        Me.btnDownload.TabIndex = 0
        Me.btnDownload.Text = "&Scrip Master"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(285, 15)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(91, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnDownLoadMaster
        '
        Me.btnDownLoadMaster.Location = New System.Drawing.Point(118, 15)
        Me.btnDownLoadMaster.Name = "btnDownLoadMaster"
        Me.btnDownLoadMaster.Size = New System.Drawing.Size(99, 23)
        Me.btnDownLoadMaster.TabIndex = 1
        Me.btnDownLoadMaster.Text = "&Default Group"
        Me.btnDownLoadMaster.UseVisualStyleBackColor = True
        '
        'btnClientMap
        '
        Me.btnClientMap.Location = New System.Drawing.Point(6, 15)
        Me.btnClientMap.Name = "btnClientMap"
        Me.btnClientMap.Size = New System.Drawing.Size(99, 23)
        Me.btnClientMap.TabIndex = 2
        Me.btnClientMap.Text = "Client Master"
        Me.btnClientMap.UseVisualStyleBackColor = True
        '
        'grbCash
        '
        Me.grbCash.Controls.Add(Me.chkNSECash)
        Me.grbCash.Controls.Add(Me.chkBSECash)
        Me.grbCash.Location = New System.Drawing.Point(6, 7)
        Me.grbCash.Name = "grbCash"
        Me.grbCash.Size = New System.Drawing.Size(57, 75)
        Me.grbCash.TabIndex = 0
        Me.grbCash.TabStop = False
        Me.grbCash.Text = "Cash"
        '
        'grbMF
        '
        Me.grbMF.Controls.Add(Me.chkMF)
        Me.grbMF.Location = New System.Drawing.Point(290, 9)
        Me.grbMF.Name = "grbMF"
        Me.grbMF.Size = New System.Drawing.Size(96, 42)
        Me.grbMF.TabIndex = 4
        Me.grbMF.TabStop = False
        Me.grbMF.Text = "Mutual Fund"
        Me.grbMF.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnClientMap)
        Me.GroupBox4.Controls.Add(Me.btnDownLoadMaster)
        Me.GroupBox4.Controls.Add(Me.btnClose)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 93)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(393, 48)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        '
        'grbFO
        '
        Me.grbFO.Controls.Add(Me.ChkNSEFO)
        Me.grbFO.Controls.Add(Me.ChkBseFO)
        Me.grbFO.Location = New System.Drawing.Point(66, 7)
        Me.grbFO.Name = "grbFO"
        Me.grbFO.Size = New System.Drawing.Size(74, 75)
        Me.grbFO.TabIndex = 1
        Me.grbFO.TabStop = False
        Me.grbFO.Text = "Derivatives"
        '
        'ChkNSEFO
        '
        Me.ChkNSEFO.AutoSize = True
        Me.ChkNSEFO.Location = New System.Drawing.Point(6, 19)
        Me.ChkNSEFO.Name = "ChkNSEFO"
        Me.ChkNSEFO.Size = New System.Drawing.Size(48, 17)
        Me.ChkNSEFO.TabIndex = 1
        Me.ChkNSEFO.Text = "NSE"
        Me.ChkNSEFO.UseVisualStyleBackColor = True
        '
        'ChkBseFO
        '
        Me.ChkBseFO.AutoSize = True
        Me.ChkBseFO.Location = New System.Drawing.Point(6, 45)
        Me.ChkBseFO.Name = "ChkBseFO"
        Me.ChkBseFO.Size = New System.Drawing.Size(47, 17)
        Me.ChkBseFO.TabIndex = 2
        Me.ChkBseFO.Text = "BSE"
        Me.ChkBseFO.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grbCommodity)
        Me.GroupBox1.Controls.Add(Me.grbCash)
        Me.GroupBox1.Controls.Add(Me.btnDownload)
        Me.GroupBox1.Controls.Add(Me.grbCurrency)
        Me.GroupBox1.Controls.Add(Me.grbFO)
        Me.GroupBox1.Controls.Add(Me.grbMF)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(396, 89)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'grbCommodity
        '
        Me.grbCommodity.Controls.Add(Me.chkMCX)
        Me.grbCommodity.Controls.Add(Me.chkNCDEX)
        Me.grbCommodity.Location = New System.Drawing.Point(212, 7)
        Me.grbCommodity.Name = "grbCommodity"
        Me.grbCommodity.Size = New System.Drawing.Size(72, 75)
        Me.grbCommodity.TabIndex = 5
        Me.grbCommodity.TabStop = False
        Me.grbCommodity.Text = "Commodity"
        '
        'chkMCX
        '
        Me.chkMCX.AutoSize = True
        Me.chkMCX.Location = New System.Drawing.Point(6, 18)
        Me.chkMCX.Name = "chkMCX"
        Me.chkMCX.Size = New System.Drawing.Size(49, 17)
        Me.chkMCX.TabIndex = 0
        Me.chkMCX.Text = "MCX"
        Me.chkMCX.UseVisualStyleBackColor = True
        '
        'chkNCDEX
        '
        Me.chkNCDEX.AutoSize = True
        Me.chkNCDEX.Location = New System.Drawing.Point(5, 46)
        Me.chkNCDEX.Name = "chkNCDEX"
        Me.chkNCDEX.Size = New System.Drawing.Size(63, 17)
        Me.chkNCDEX.TabIndex = 1
        Me.chkNCDEX.Text = "NCDEX"
        Me.chkNCDEX.UseVisualStyleBackColor = True
        Me.chkNCDEX.Visible = False
        '
        'MastersDownload
        '
        Me.AcceptButton = Me.btnDownload
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(401, 144)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MastersDownload"
        Me.ShowInTaskbar = False
        Me.Text = "Download Master"
        Me.grbCurrency.ResumeLayout(False)
        Me.grbCurrency.PerformLayout()
        Me.grbCash.ResumeLayout(False)
        Me.grbCash.PerformLayout()
        Me.grbMF.ResumeLayout(False)
        Me.grbMF.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.grbFO.ResumeLayout(False)
        Me.grbFO.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.grbCommodity.ResumeLayout(False)
        Me.grbCommodity.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkNSECash As System.Windows.Forms.CheckBox
    Friend WithEvents chkBSECash As System.Windows.Forms.CheckBox
    Friend WithEvents grbCurrency As System.Windows.Forms.GroupBox
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDownLoadMaster As System.Windows.Forms.Button
    Friend WithEvents btnClientMap As System.Windows.Forms.Button
    Friend WithEvents chkNSECurrency As System.Windows.Forms.CheckBox
    Friend WithEvents chkMF As System.Windows.Forms.CheckBox
    Friend WithEvents chkBSECurrency As System.Windows.Forms.CheckBox
    Friend WithEvents grbCash As System.Windows.Forms.GroupBox
    Friend WithEvents grbMF As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grbFO As System.Windows.Forms.GroupBox
    Friend WithEvents ChkNSEFO As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBseFO As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grbCommodity As System.Windows.Forms.GroupBox
    Friend WithEvents chkMCX As System.Windows.Forms.CheckBox
    Friend WithEvents chkNCDEX As System.Windows.Forms.CheckBox
End Class

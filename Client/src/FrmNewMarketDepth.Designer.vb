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
        Me.GrpAddScrip = New System.Windows.Forms.GroupBox
        Me.GrpOtherDetail = New System.Windows.Forms.GroupBox
        Me.lblFullname = New System.Windows.Forms.Label
        Me.lblChangeP = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbldpr = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lbl52l = New System.Windows.Forms.Label
        Me.lblopen = New System.Windows.Forms.Label
        Me.lblTotalQty = New System.Windows.Forms.Label
        Me.lbllow = New System.Windows.Forms.Label
        Me.lblHigh = New System.Windows.Forms.Label
        Me.lblpClose = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lbl52h = New System.Windows.Forms.Label
        Me.lblatp = New System.Windows.Forms.Label
        Me.lblvalue = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LblLastRate = New System.Windows.Forms.Label
        Me.lblTradeH = New System.Windows.Forms.Label
        Me.ScripAdd1 = New Client.ScripAdd
        Me.MarketDepth = New Client.MarketDepthControl
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.GrpAddScrip.SuspendLayout()
        Me.GrpOtherDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpAddScrip
        '
        Me.GrpAddScrip.Controls.Add(Me.ScripAdd1)
        Me.GrpAddScrip.Location = New System.Drawing.Point(-1, 1)
        Me.GrpAddScrip.Name = "GrpAddScrip"
        Me.GrpAddScrip.Size = New System.Drawing.Size(778, 38)
        Me.GrpAddScrip.TabIndex = 2
        Me.GrpAddScrip.TabStop = False
        '
        'GrpOtherDetail
        '
        Me.GrpOtherDetail.Controls.Add(Me.lblFullname)
        Me.GrpOtherDetail.Controls.Add(Me.lblChangeP)
        Me.GrpOtherDetail.Controls.Add(Me.Label5)
        Me.GrpOtherDetail.Controls.Add(Me.GroupBox1)
        Me.GrpOtherDetail.Controls.Add(Me.GroupBox2)
        Me.GrpOtherDetail.Controls.Add(Me.lbldpr)
        Me.GrpOtherDetail.Controls.Add(Me.Label23)
        Me.GrpOtherDetail.Controls.Add(Me.lbl52l)
        Me.GrpOtherDetail.Controls.Add(Me.lblopen)
        Me.GrpOtherDetail.Controls.Add(Me.lblTotalQty)
        Me.GrpOtherDetail.Controls.Add(Me.lbllow)
        Me.GrpOtherDetail.Controls.Add(Me.lblHigh)
        Me.GrpOtherDetail.Controls.Add(Me.lblpClose)
        Me.GrpOtherDetail.Controls.Add(Me.Label11)
        Me.GrpOtherDetail.Controls.Add(Me.Label12)
        Me.GrpOtherDetail.Controls.Add(Me.Label13)
        Me.GrpOtherDetail.Controls.Add(Me.Label14)
        Me.GrpOtherDetail.Controls.Add(Me.Label15)
        Me.GrpOtherDetail.Controls.Add(Me.Label16)
        Me.GrpOtherDetail.Controls.Add(Me.lbl52h)
        Me.GrpOtherDetail.Controls.Add(Me.lblatp)
        Me.GrpOtherDetail.Controls.Add(Me.lblvalue)
        Me.GrpOtherDetail.Controls.Add(Me.Label3)
        Me.GrpOtherDetail.Controls.Add(Me.Label2)
        Me.GrpOtherDetail.Controls.Add(Me.Label1)
        Me.GrpOtherDetail.Controls.Add(Me.LblLastRate)
        Me.GrpOtherDetail.Controls.Add(Me.lblTradeH)
        Me.GrpOtherDetail.Location = New System.Drawing.Point(326, 32)
        Me.GrpOtherDetail.Name = "GrpOtherDetail"
        Me.GrpOtherDetail.Size = New System.Drawing.Size(451, 148)
        Me.GrpOtherDetail.TabIndex = 4
        Me.GrpOtherDetail.TabStop = False
        '
        'lblFullname
        '
        Me.lblFullname.AutoSize = True
        Me.lblFullname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullname.Location = New System.Drawing.Point(5, 10)
        Me.lblFullname.Name = "lblFullname"
        Me.lblFullname.Size = New System.Drawing.Size(0, 13)
        Me.lblFullname.TabIndex = 42
        '
        'lblChangeP
        '
        Me.lblChangeP.AutoSize = True
        Me.lblChangeP.Location = New System.Drawing.Point(72, 123)
        Me.lblChangeP.Name = "lblChangeP"
        Me.lblChangeP.Size = New System.Drawing.Size(13, 13)
        Me.lblChangeP.TabIndex = 41
        Me.lblChangeP.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Change %:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(167, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(2, 91)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(306, 49)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(2, 91)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        '
        'lbldpr
        '
        Me.lbldpr.AutoSize = True
        Me.lbldpr.Location = New System.Drawing.Point(367, 54)
        Me.lbldpr.Name = "lbldpr"
        Me.lbldpr.Size = New System.Drawing.Size(13, 13)
        Me.lbldpr.TabIndex = 36
        Me.lbldpr.Text = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(313, 54)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 13)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "DPR:"
        '
        'lbl52l
        '
        Me.lbl52l.AutoSize = True
        Me.lbl52l.Location = New System.Drawing.Point(367, 100)
        Me.lbl52l.Name = "lbl52l"
        Me.lbl52l.Size = New System.Drawing.Size(13, 13)
        Me.lbl52l.TabIndex = 25
        Me.lbl52l.Text = "0"
        '
        'lblopen
        '
        Me.lblopen.AutoSize = True
        Me.lblopen.Location = New System.Drawing.Point(234, 54)
        Me.lblopen.Name = "lblopen"
        Me.lblopen.Size = New System.Drawing.Size(13, 13)
        Me.lblopen.TabIndex = 24
        Me.lblopen.Text = "0"
        '
        'lblTotalQty
        '
        Me.lblTotalQty.AutoSize = True
        Me.lblTotalQty.Location = New System.Drawing.Point(72, 54)
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblTotalQty.Size = New System.Drawing.Size(13, 13)
        Me.lblTotalQty.TabIndex = 23
        Me.lblTotalQty.Text = "0"
        '
        'lbllow
        '
        Me.lbllow.AutoSize = True
        Me.lbllow.Location = New System.Drawing.Point(234, 123)
        Me.lbllow.Name = "lbllow"
        Me.lbllow.Size = New System.Drawing.Size(13, 13)
        Me.lbllow.TabIndex = 22
        Me.lbllow.Text = "0"
        '
        'lblHigh
        '
        Me.lblHigh.AutoSize = True
        Me.lblHigh.Location = New System.Drawing.Point(234, 100)
        Me.lblHigh.Name = "lblHigh"
        Me.lblHigh.Size = New System.Drawing.Size(13, 13)
        Me.lblHigh.TabIndex = 21
        Me.lblHigh.Text = "0"
        '
        'lblpClose
        '
        Me.lblpClose.AutoSize = True
        Me.lblpClose.Location = New System.Drawing.Point(234, 77)
        Me.lblpClose.Name = "lblpClose"
        Me.lblpClose.Size = New System.Drawing.Size(13, 13)
        Me.lblpClose.TabIndex = 20
        Me.lblpClose.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(175, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Open:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(175, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "PClose:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(175, 100)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "High:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(175, 123)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Low:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Total Qty:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(313, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "52W L:"
        '
        'lbl52h
        '
        Me.lbl52h.AutoSize = True
        Me.lbl52h.Location = New System.Drawing.Point(367, 77)
        Me.lbl52h.Name = "lbl52h"
        Me.lbl52h.Size = New System.Drawing.Size(13, 13)
        Me.lbl52h.TabIndex = 13
        Me.lbl52h.Text = "0"
        '
        'lblatp
        '
        Me.lblatp.AutoSize = True
        Me.lblatp.Location = New System.Drawing.Point(72, 100)
        Me.lblatp.Name = "lblatp"
        Me.lblatp.Size = New System.Drawing.Size(13, 13)
        Me.lblatp.TabIndex = 11
        Me.lblatp.Text = "0"
        '
        'lblvalue
        '
        Me.lblvalue.AutoSize = True
        Me.lblvalue.Location = New System.Drawing.Point(72, 77)
        Me.lblvalue.Name = "lblvalue"
        Me.lblvalue.Size = New System.Drawing.Size(13, 13)
        Me.lblvalue.TabIndex = 10
        Me.lblvalue.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Value:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ATP:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(313, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "52W H:"
        '
        'LblLastRate
        '
        Me.LblLastRate.AutoSize = True
        Me.LblLastRate.Location = New System.Drawing.Point(72, 30)
        Me.LblLastRate.Name = "LblLastRate"
        Me.LblLastRate.Size = New System.Drawing.Size(13, 13)
        Me.LblLastRate.TabIndex = 1
        Me.LblLastRate.Text = "0"
        '
        'lblTradeH
        '
        Me.lblTradeH.AutoSize = True
        Me.lblTradeH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeH.Location = New System.Drawing.Point(6, 30)
        Me.lblTradeH.Name = "lblTradeH"
        Me.lblTradeH.Size = New System.Drawing.Size(68, 13)
        Me.lblTradeH.TabIndex = 0
        Me.lblTradeH.Text = "Last Trade"
        '
        'ScripAdd1
        '
        Me.ScripAdd1.Location = New System.Drawing.Point(6, 8)
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(717, 27)
        Me.ScripAdd1.TabIndex = 0
        '
        'MarketDepth
        '
        Me.MarketDepth.BackColor = System.Drawing.Color.White
        Me.MarketDepth.Exchange = Nothing
        Me.MarketDepth.ExchType = Nothing
        Me.MarketDepth.FontSize = 10
        Me.MarketDepth.Location = New System.Drawing.Point(3, 21)
        Me.MarketDepth.Name = "MarketDepth"
        Me.MarketDepth.Size = New System.Drawing.Size(325, 160)
        Me.MarketDepth.Symbol = Nothing
        Me.MarketDepth.TabIndex = 5
        Me.MarketDepth.TokenNo = Nothing
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(753, 239)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(10, 10)
        Me.CmdCancel.TabIndex = 6
        Me.CmdCancel.Text = "Close"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FrmNewMarketDepth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(775, 218)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.GrpOtherDetail)
        Me.Controls.Add(Me.GrpAddScrip)
        Me.Controls.Add(Me.MarketDepth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmNewMarketDepth"
        Me.Text = "FrmNewMarketDepth"
        Me.GrpAddScrip.ResumeLayout(False)
        Me.GrpOtherDetail.ResumeLayout(False)
        Me.GrpOtherDetail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ScripAdd1 As Client.ScripAdd
    Friend WithEvents GrpAddScrip As System.Windows.Forms.GroupBox
    Friend WithEvents GrpOtherDetail As System.Windows.Forms.GroupBox
    Friend WithEvents LblLastRate As System.Windows.Forms.Label
    Friend WithEvents lblTradeH As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblatp As System.Windows.Forms.Label
    Friend WithEvents lblvalue As System.Windows.Forms.Label
    Friend WithEvents lbl52h As System.Windows.Forms.Label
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
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblChangeP As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MarketDepth As Client.MarketDepthControl
    Friend WithEvents lblFullname As System.Windows.Forms.Label
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class

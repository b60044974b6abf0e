<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarketStatus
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lblNSECash = New System.Windows.Forms.Label()
        Me.NSEFO = New System.Windows.Forms.Label()
        Me.BSE = New System.Windows.Forms.Label()
        Me.lblUserRights = New System.Windows.Forms.Label()
        Me.lblNSECashrights = New System.Windows.Forms.Label()
        Me.lblNSEDeriRights = New System.Windows.Forms.Label()
        Me.lblBSECashRights = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBSEDeri = New System.Windows.Forms.Label()
        Me.lblBSEFORights = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNSECurr = New System.Windows.Forms.Label()
        Me.lblNSECurrRights = New System.Windows.Forms.Label()
        Me.lblMCX = New System.Windows.Forms.Label()
        Me.lblMCXRights = New System.Windows.Forms.Label()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.lblMCXClose = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblNCDEXRights = New System.Windows.Forms.Label()
        Me.lblNCDEXClose = New System.Windows.Forms.Label()
        Me.lblNCDEX = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exchange"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(151, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Status"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "NSE Cash"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "NSE Derivatives"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "BSE Cash"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(6, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(6, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(6, 72)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 96)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(0, 33)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox8.TabIndex = 11
        Me.GroupBox8.TabStop = False
        '
        'lblNSECash
        '
        Me.lblNSECash.AutoSize = True
        Me.lblNSECash.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSECash.Location = New System.Drawing.Point(154, 33)
        Me.lblNSECash.Name = "lblNSECash"
        Me.lblNSECash.Size = New System.Drawing.Size(34, 15)
        Me.lblNSECash.TabIndex = 13
        Me.lblNSECash.Text = "Close"
        '
        'NSEFO
        '
        Me.NSEFO.AutoSize = True
        Me.NSEFO.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NSEFO.Location = New System.Drawing.Point(154, 57)
        Me.NSEFO.Name = "NSEFO"
        Me.NSEFO.Size = New System.Drawing.Size(34, 15)
        Me.NSEFO.TabIndex = 14
        Me.NSEFO.Text = "Close"
        '
        'BSE
        '
        Me.BSE.AutoSize = True
        Me.BSE.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BSE.Location = New System.Drawing.Point(154, 82)
        Me.BSE.Name = "BSE"
        Me.BSE.Size = New System.Drawing.Size(34, 15)
        Me.BSE.TabIndex = 15
        Me.BSE.Text = "Close"
        '
        'lblUserRights
        '
        Me.lblUserRights.AutoSize = True
        Me.lblUserRights.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserRights.Location = New System.Drawing.Point(259, 5)
        Me.lblUserRights.Name = "lblUserRights"
        Me.lblUserRights.Size = New System.Drawing.Size(73, 15)
        Me.lblUserRights.TabIndex = 21
        Me.lblUserRights.Text = "User Rights"
        '
        'lblNSECashrights
        '
        Me.lblNSECashrights.AutoSize = True
        Me.lblNSECashrights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSECashrights.Location = New System.Drawing.Point(275, 33)
        Me.lblNSECashrights.Name = "lblNSECashrights"
        Me.lblNSECashrights.Size = New System.Drawing.Size(16, 15)
        Me.lblNSECashrights.TabIndex = 22
        Me.lblNSECashrights.Text = "N"
        '
        'lblNSEDeriRights
        '
        Me.lblNSEDeriRights.AutoSize = True
        Me.lblNSEDeriRights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSEDeriRights.Location = New System.Drawing.Point(275, 57)
        Me.lblNSEDeriRights.Name = "lblNSEDeriRights"
        Me.lblNSEDeriRights.Size = New System.Drawing.Size(16, 15)
        Me.lblNSEDeriRights.TabIndex = 23
        Me.lblNSEDeriRights.Text = "N"
        '
        'lblBSECashRights
        '
        Me.lblBSECashRights.AutoSize = True
        Me.lblBSECashRights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBSECashRights.Location = New System.Drawing.Point(275, 82)
        Me.lblBSECashRights.Name = "lblBSECashRights"
        Me.lblBSECashRights.Size = New System.Drawing.Size(16, 15)
        Me.lblBSECashRights.TabIndex = 24
        Me.lblBSECashRights.Text = "N"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 121)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox9.TabIndex = 28
        Me.GroupBox9.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(0, 33)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox10.TabIndex = 11
        Me.GroupBox10.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 15)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "BSE Derivatives"
        '
        'lblBSEDeri
        '
        Me.lblBSEDeri.AutoSize = True
        Me.lblBSEDeri.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBSEDeri.Location = New System.Drawing.Point(154, 107)
        Me.lblBSEDeri.Name = "lblBSEDeri"
        Me.lblBSEDeri.Size = New System.Drawing.Size(34, 15)
        Me.lblBSEDeri.TabIndex = 30
        Me.lblBSEDeri.Text = "Close"
        '
        'lblBSEFORights
        '
        Me.lblBSEFORights.AutoSize = True
        Me.lblBSEFORights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBSEFORights.Location = New System.Drawing.Point(275, 109)
        Me.lblBSEFORights.Name = "lblBSEFORights"
        Me.lblBSEFORights.Size = New System.Drawing.Size(16, 15)
        Me.lblBSEFORights.TabIndex = 31
        Me.lblBSEFORights.Text = "N"
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(6, 145)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox11.TabIndex = 32
        Me.GroupBox11.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 15)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "NSE Currency"
        '
        'lblNSECurr
        '
        Me.lblNSECurr.AutoSize = True
        Me.lblNSECurr.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSECurr.Location = New System.Drawing.Point(154, 130)
        Me.lblNSECurr.Name = "lblNSECurr"
        Me.lblNSECurr.Size = New System.Drawing.Size(34, 15)
        Me.lblNSECurr.TabIndex = 34
        Me.lblNSECurr.Text = "Close"
        '
        'lblNSECurrRights
        '
        Me.lblNSECurrRights.AutoSize = True
        Me.lblNSECurrRights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSECurrRights.Location = New System.Drawing.Point(275, 130)
        Me.lblNSECurrRights.Name = "lblNSECurrRights"
        Me.lblNSECurrRights.Size = New System.Drawing.Size(16, 15)
        Me.lblNSECurrRights.TabIndex = 35
        Me.lblNSECurrRights.Text = "N"
        '
        'lblMCX
        '
        Me.lblMCX.AutoSize = True
        Me.lblMCX.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMCX.Location = New System.Drawing.Point(12, 156)
        Me.lblMCX.Name = "lblMCX"
        Me.lblMCX.Size = New System.Drawing.Size(36, 15)
        Me.lblMCX.TabIndex = 40
        Me.lblMCX.Text = "MCX"
        '
        'lblMCXRights
        '
        Me.lblMCXRights.AutoSize = True
        Me.lblMCXRights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMCXRights.Location = New System.Drawing.Point(275, 157)
        Me.lblMCXRights.Name = "lblMCXRights"
        Me.lblMCXRights.Size = New System.Drawing.Size(16, 15)
        Me.lblMCXRights.TabIndex = 42
        Me.lblMCXRights.Text = "N"
        '
        'GroupBox13
        '
        Me.GroupBox13.Location = New System.Drawing.Point(6, 171)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox13.TabIndex = 43
        Me.GroupBox13.TabStop = False
        '
        'lblMCXClose
        '
        Me.lblMCXClose.AutoSize = True
        Me.lblMCXClose.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMCXClose.Location = New System.Drawing.Point(154, 157)
        Me.lblMCXClose.Name = "lblMCXClose"
        Me.lblMCXClose.Size = New System.Drawing.Size(34, 15)
        Me.lblMCXClose.TabIndex = 41
        Me.lblMCXClose.Text = "Close"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(6, 195)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(349, 8)
        Me.GroupBox5.TabIndex = 47
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Visible = False
        '
        'lblNCDEXRights
        '
        Me.lblNCDEXRights.AutoSize = True
        Me.lblNCDEXRights.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCDEXRights.Location = New System.Drawing.Point(275, 181)
        Me.lblNCDEXRights.Name = "lblNCDEXRights"
        Me.lblNCDEXRights.Size = New System.Drawing.Size(16, 15)
        Me.lblNCDEXRights.TabIndex = 46
        Me.lblNCDEXRights.Text = "N"
        '
        'lblNCDEXClose
        '
        Me.lblNCDEXClose.AutoSize = True
        Me.lblNCDEXClose.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCDEXClose.Location = New System.Drawing.Point(154, 181)
        Me.lblNCDEXClose.Name = "lblNCDEXClose"
        Me.lblNCDEXClose.Size = New System.Drawing.Size(34, 15)
        Me.lblNCDEXClose.TabIndex = 45
        Me.lblNCDEXClose.Text = "Close"
        '
        'lblNCDEX
        '
        Me.lblNCDEX.AutoSize = True
        Me.lblNCDEX.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNCDEX.Location = New System.Drawing.Point(12, 180)
        Me.lblNCDEX.Name = "lblNCDEX"
        Me.lblNCDEX.Size = New System.Drawing.Size(49, 15)
        Me.lblNCDEX.TabIndex = 44
        Me.lblNCDEX.Text = "NCDEX"
        '
        'frmMarketStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 203)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lblNCDEXRights)
        Me.Controls.Add(Me.lblNCDEXClose)
        Me.Controls.Add(Me.lblNCDEX)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.lblMCXRights)
        Me.Controls.Add(Me.lblMCXClose)
        Me.Controls.Add(Me.lblMCX)
        Me.Controls.Add(Me.lblNSECurrRights)
        Me.Controls.Add(Me.lblNSECurr)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.lblBSEFORights)
        Me.Controls.Add(Me.lblBSEDeri)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.lblBSECashRights)
        Me.Controls.Add(Me.lblNSEDeriRights)
        Me.Controls.Add(Me.lblNSECashrights)
        Me.Controls.Add(Me.lblUserRights)
        Me.Controls.Add(Me.BSE)
        Me.Controls.Add(Me.NSEFO)
        Me.Controls.Add(Me.lblNSECash)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMarketStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Market Status"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lblNSECash As Label
    Friend WithEvents NSEFO As Label
    Friend WithEvents BSE As Label
    Friend WithEvents lblUserRights As Label
    Friend WithEvents lblNSECashrights As Label
    Friend WithEvents lblNSEDeriRights As Label
    Friend WithEvents lblBSECashRights As Label
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents lblBSEDeri As Label
    Friend WithEvents lblBSEFORights As Label
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lblNSECurr As Label
    Friend WithEvents lblNSECurrRights As Label
    Friend WithEvents lblMCX As Label
    Friend WithEvents lblMCXRights As Label
    Friend WithEvents GroupBox13 As GroupBox
    Friend WithEvents lblMCXClose As Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNCDEXRights As System.Windows.Forms.Label
    Friend WithEvents lblNCDEXClose As System.Windows.Forms.Label
    Friend WithEvents lblNCDEX As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainSetting))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabpGeneral = New System.Windows.Forms.TabPage
        Me.chkSoundOnMarketStatus = New System.Windows.Forms.CheckBox
        Me.chkBeepOnTradeCon = New System.Windows.Forms.CheckBox
        Me.chkNumericalOnReport = New System.Windows.Forms.CheckBox
        Me.chkNotDisOtherUserConfirmation = New System.Windows.Forms.CheckBox
        Me.chkNotDisPreClientCode = New System.Windows.Forms.CheckBox
        Me.grbMessageFont = New System.Windows.Forms.GroupBox
        Me.txtMessageFont = New System.Windows.Forms.TextBox
        Me.btnMessageFont = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkRemoveColorSetting = New System.Windows.Forms.CheckBox
        Me.cmbRepWinStatus = New System.Windows.Forms.ComboBox
        Me.txtReportwinSetting = New System.Windows.Forms.TextBox
        Me.btnReportFont = New System.Windows.Forms.Button
        Me.txtIndicesFont = New System.Windows.Forms.TextBox
        Me.lblIndicesFont = New System.Windows.Forms.Label
        Me.cmbReportWinlook = New System.Windows.Forms.ComboBox
        Me.lblReport = New System.Windows.Forms.Label
        Me.lblMinite = New System.Windows.Forms.Label
        Me.quavotraLockTime = New QUAVOTRA
        Me.lblLockTime = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblDownColor1 = New System.Windows.Forms.Label
        Me.lblDownColor = New System.Windows.Forms.Label
        Me.lblUpColor1 = New System.Windows.Forms.Label
        Me.lblUpColor = New System.Windows.Forms.Label
        Me.tabpMarketWatch = New System.Windows.Forms.TabPage
        Me.lblBringOnTop = New System.Windows.Forms.Label
        Me.lstBringOnTop = New System.Windows.Forms.CheckedListBox
        Me.cmbOpenMarketDepthOn = New System.Windows.Forms.ComboBox
        Me.cmbOpenChartOn = New System.Windows.Forms.ComboBox
        Me.lblOpenMarketDepthon = New System.Windows.Forms.Label
        Me.lblOpenChartOn = New System.Windows.Forms.Label
        Me.grbGridSetting = New System.Windows.Forms.GroupBox
        Me.lblBackColorForEvenRow = New System.Windows.Forms.Label
        Me.btnGridFont = New System.Windows.Forms.Button
        Me.btnGridTextColor = New System.Windows.Forms.Button
        Me.txtGridSetting = New System.Windows.Forms.TextBox
        Me.grbHeaderSetting = New System.Windows.Forms.GroupBox
        Me.btnHeaderFont = New System.Windows.Forms.Button
        Me.btnHeaderTextColor = New System.Windows.Forms.Button
        Me.btnHeaderBackColor = New System.Windows.Forms.Button
        Me.txtHeaderSetting = New System.Windows.Forms.TextBox
        Me.btndownColumns = New System.Windows.Forms.Button
        Me.btnUpcolumns = New System.Windows.Forms.Button
        Me.lstColumnName = New System.Windows.Forms.CheckedListBox
        Me.tabpOtherSetting = New System.Windows.Forms.TabPage
        Me.lblInMillisecond = New System.Windows.Forms.Label
        Me.lblBulkUploadTime = New System.Windows.Forms.Label
        Me.quavotraBulkUploadTime = New QUAVOTRA
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.CD1 = New System.Windows.Forms.ColorDialog
        Me.FontD1 = New System.Windows.Forms.FontDialog
        Me.TabControl1.SuspendLayout()
        Me.tabpGeneral.SuspendLayout()
        Me.grbMessageFont.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabpMarketWatch.SuspendLayout()
        Me.grbGridSetting.SuspendLayout()
        Me.grbHeaderSetting.SuspendLayout()
        Me.tabpOtherSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabpGeneral)
        Me.TabControl1.Controls.Add(Me.tabpMarketWatch)
        Me.TabControl1.Controls.Add(Me.tabpOtherSetting)
        Me.TabControl1.Location = New System.Drawing.Point(1, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(369, 304)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'tabpGeneral
        '
        Me.tabpGeneral.Controls.Add(Me.chkSoundOnMarketStatus)
        Me.tabpGeneral.Controls.Add(Me.chkBeepOnTradeCon)
        Me.tabpGeneral.Controls.Add(Me.chkNumericalOnReport)
        Me.tabpGeneral.Controls.Add(Me.chkNotDisOtherUserConfirmation)
        Me.tabpGeneral.Controls.Add(Me.chkNotDisPreClientCode)
        Me.tabpGeneral.Controls.Add(Me.grbMessageFont)
        Me.tabpGeneral.Controls.Add(Me.GroupBox2)
        Me.tabpGeneral.Controls.Add(Me.txtIndicesFont)
        Me.tabpGeneral.Controls.Add(Me.lblIndicesFont)
        Me.tabpGeneral.Controls.Add(Me.cmbReportWinlook)
        Me.tabpGeneral.Controls.Add(Me.lblReport)
        Me.tabpGeneral.Controls.Add(Me.lblMinite)
        Me.tabpGeneral.Controls.Add(Me.quavotraLockTime)
        Me.tabpGeneral.Controls.Add(Me.lblLockTime)
        Me.tabpGeneral.Controls.Add(Me.GroupBox1)
        Me.tabpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabpGeneral.Name = "tabpGeneral"
        Me.tabpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpGeneral.Size = New System.Drawing.Size(361, 278)
        Me.tabpGeneral.TabIndex = 0
        Me.tabpGeneral.Text = "General"
        Me.tabpGeneral.UseVisualStyleBackColor = True
        '
        'chkSoundOnMarketStatus
        '
        Me.chkSoundOnMarketStatus.AutoSize = True
        Me.chkSoundOnMarketStatus.Location = New System.Drawing.Point(9, 195)
        Me.chkSoundOnMarketStatus.Name = "chkSoundOnMarketStatus"
        Me.chkSoundOnMarketStatus.Size = New System.Drawing.Size(248, 17)
        Me.chkSoundOnMarketStatus.TabIndex = 18
        Me.chkSoundOnMarketStatus.Text = "Bell on market status change (Open and Close)"
        Me.chkSoundOnMarketStatus.UseVisualStyleBackColor = True
        '
        'chkBeepOnTradeCon
        '
        Me.chkBeepOnTradeCon.AutoSize = True
        Me.chkBeepOnTradeCon.Location = New System.Drawing.Point(9, 175)
        Me.chkBeepOnTradeCon.Name = "chkBeepOnTradeCon"
        Me.chkBeepOnTradeCon.Size = New System.Drawing.Size(164, 17)
        Me.chkBeepOnTradeCon.TabIndex = 17
        Me.chkBeepOnTradeCon.Text = "Sound on Trade Confirmation"
        Me.chkBeepOnTradeCon.UseVisualStyleBackColor = True
        '
        'chkNumericalOnReport
        '
        Me.chkNumericalOnReport.AutoSize = True
        Me.chkNumericalOnReport.Location = New System.Drawing.Point(9, 214)
        Me.chkNumericalOnReport.Name = "chkNumericalOnReport"
        Me.chkNumericalOnReport.Size = New System.Drawing.Size(202, 17)
        Me.chkNumericalOnReport.TabIndex = 16
        Me.chkNumericalOnReport.Text = "Report window with numerical format "
        Me.chkNumericalOnReport.UseVisualStyleBackColor = True
        '
        'chkNotDisOtherUserConfirmation
        '
        Me.chkNotDisOtherUserConfirmation.AutoSize = True
        Me.chkNotDisOtherUserConfirmation.Location = New System.Drawing.Point(9, 253)
        Me.chkNotDisOtherUserConfirmation.Name = "chkNotDisOtherUserConfirmation"
        Me.chkNotDisOtherUserConfirmation.Size = New System.Drawing.Size(276, 17)
        Me.chkNotDisOtherUserConfirmation.TabIndex = 15
        Me.chkNotDisOtherUserConfirmation.Text = "Don't display other users order and trade confirmation"
        Me.chkNotDisOtherUserConfirmation.UseVisualStyleBackColor = True
        '
        'chkNotDisPreClientCode
        '
        Me.chkNotDisPreClientCode.AutoSize = True
        Me.chkNotDisPreClientCode.Location = New System.Drawing.Point(9, 234)
        Me.chkNotDisPreClientCode.Name = "chkNotDisPreClientCode"
        Me.chkNotDisPreClientCode.Size = New System.Drawing.Size(232, 17)
        Me.chkNotDisPreClientCode.TabIndex = 14
        Me.chkNotDisPreClientCode.Text = "Display previous clientcode in order window"
        Me.chkNotDisPreClientCode.UseVisualStyleBackColor = True
        '
        'grbMessageFont
        '
        Me.grbMessageFont.Controls.Add(Me.txtMessageFont)
        Me.grbMessageFont.Controls.Add(Me.btnMessageFont)
        Me.grbMessageFont.Location = New System.Drawing.Point(185, 120)
        Me.grbMessageFont.Name = "grbMessageFont"
        Me.grbMessageFont.Size = New System.Drawing.Size(175, 64)
        Me.grbMessageFont.TabIndex = 13
        Me.grbMessageFont.TabStop = False
        Me.grbMessageFont.Text = "Message Window Font"
        '
        'txtMessageFont
        '
        Me.txtMessageFont.BackColor = System.Drawing.Color.White
        Me.txtMessageFont.Location = New System.Drawing.Point(5, 28)
        Me.txtMessageFont.Name = "txtMessageFont"
        Me.txtMessageFont.ReadOnly = True
        Me.txtMessageFont.Size = New System.Drawing.Size(111, 20)
        Me.txtMessageFont.TabIndex = 1
        Me.txtMessageFont.TabStop = False
        '
        'btnMessageFont
        '
        Me.btnMessageFont.Location = New System.Drawing.Point(119, 25)
        Me.btnMessageFont.Name = "btnMessageFont"
        Me.btnMessageFont.Size = New System.Drawing.Size(53, 24)
        Me.btnMessageFont.TabIndex = 0
        Me.btnMessageFont.Text = "Font"
        Me.btnMessageFont.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkRemoveColorSetting)
        Me.GroupBox2.Controls.Add(Me.cmbRepWinStatus)
        Me.GroupBox2.Controls.Add(Me.txtReportwinSetting)
        Me.GroupBox2.Controls.Add(Me.btnReportFont)
        Me.GroupBox2.Location = New System.Drawing.Point(185, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 109)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report window Setting"
        '
        'chkRemoveColorSetting
        '
        Me.chkRemoveColorSetting.AutoSize = True
        Me.chkRemoveColorSetting.Location = New System.Drawing.Point(6, 86)
        Me.chkRemoveColorSetting.Name = "chkRemoveColorSetting"
        Me.chkRemoveColorSetting.Size = New System.Drawing.Size(164, 17)
        Me.chkRemoveColorSetting.TabIndex = 3
        Me.chkRemoveColorSetting.Text = "Remove Report Color Setting"
        Me.chkRemoveColorSetting.UseVisualStyleBackColor = True
        '
        'cmbRepWinStatus
        '
        Me.cmbRepWinStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRepWinStatus.FormattingEnabled = True
        Me.cmbRepWinStatus.Location = New System.Drawing.Point(4, 55)
        Me.cmbRepWinStatus.Name = "cmbRepWinStatus"
        Me.cmbRepWinStatus.Size = New System.Drawing.Size(114, 21)
        Me.cmbRepWinStatus.TabIndex = 2
        '
        'txtReportwinSetting
        '
        Me.txtReportwinSetting.BackColor = System.Drawing.Color.White
        Me.txtReportwinSetting.ForeColor = System.Drawing.Color.White
        Me.txtReportwinSetting.Location = New System.Drawing.Point(4, 22)
        Me.txtReportwinSetting.MaximumSize = New System.Drawing.Size(165, 20)
        Me.txtReportwinSetting.MaxLength = 20
        Me.txtReportwinSetting.Name = "txtReportwinSetting"
        Me.txtReportwinSetting.ReadOnly = True
        Me.txtReportwinSetting.Size = New System.Drawing.Size(165, 20)
        Me.txtReportwinSetting.TabIndex = 1
        Me.txtReportwinSetting.TabStop = False
        '
        'btnReportFont
        '
        Me.btnReportFont.Location = New System.Drawing.Point(120, 55)
        Me.btnReportFont.Name = "btnReportFont"
        Me.btnReportFont.Size = New System.Drawing.Size(50, 22)
        Me.btnReportFont.TabIndex = 0
        Me.btnReportFont.Text = "Font"
        Me.btnReportFont.UseVisualStyleBackColor = True
        '
        'txtIndicesFont
        '
        Me.txtIndicesFont.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtIndicesFont.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIndicesFont.Location = New System.Drawing.Point(109, 111)
        Me.txtIndicesFont.MaximumSize = New System.Drawing.Size(68, 20)
        Me.txtIndicesFont.MinimumSize = New System.Drawing.Size(68, 20)
        Me.txtIndicesFont.Name = "txtIndicesFont"
        Me.txtIndicesFont.ReadOnly = True
        Me.txtIndicesFont.Size = New System.Drawing.Size(68, 20)
        Me.txtIndicesFont.TabIndex = 11
        Me.txtIndicesFont.Text = "TEST"
        Me.txtIndicesFont.WordWrap = False
        '
        'lblIndicesFont
        '
        Me.lblIndicesFont.AutoSize = True
        Me.lblIndicesFont.Location = New System.Drawing.Point(5, 114)
        Me.lblIndicesFont.Name = "lblIndicesFont"
        Me.lblIndicesFont.Size = New System.Drawing.Size(65, 13)
        Me.lblIndicesFont.TabIndex = 10
        Me.lblIndicesFont.Text = "Indices Font"
        '
        'cmbReportWinlook
        '
        Me.cmbReportWinlook.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportWinlook.FormattingEnabled = True
        Me.cmbReportWinlook.Location = New System.Drawing.Point(109, 142)
        Me.cmbReportWinlook.Name = "cmbReportWinlook"
        Me.cmbReportWinlook.Size = New System.Drawing.Size(70, 21)
        Me.cmbReportWinlook.TabIndex = 9
        '
        'lblReport
        '
        Me.lblReport.AutoSize = True
        Me.lblReport.Location = New System.Drawing.Point(6, 145)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(101, 13)
        Me.lblReport.TabIndex = 8
        Me.lblReport.Text = "Report window look"
        '
        'lblMinite
        '
        Me.lblMinite.AutoSize = True
        Me.lblMinite.Location = New System.Drawing.Point(147, 85)
        Me.lblMinite.Name = "lblMinite"
        Me.lblMinite.Size = New System.Drawing.Size(27, 13)
        Me.lblMinite.TabIndex = 5
        Me.lblMinite.Text = "Min."
        '
        'quavotraLockTime
        '
        Me.quavotraLockTime.AllowNegative = False
        Me.quavotraLockTime.AllowSpaces = False
        Me.quavotraLockTime.AllowSplChars = False
        Me.quavotraLockTime.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraLockTime.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraLockTime.DecimalPlaces = 0
        Me.quavotraLockTime.Location = New System.Drawing.Point(109, 78)
        Me.quavotraLockTime.Name = "quavotraLockTime"
        Me.quavotraLockTime.Required = False
        Me.quavotraLockTime.Size = New System.Drawing.Size(37, 20)
        Me.quavotraLockTime.TabIndex = 2
        Me.quavotraLockTime.TabOnReturnKey = False
        Me.quavotraLockTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLockTime
        '
        Me.lblLockTime.AutoSize = True
        Me.lblLockTime.Location = New System.Drawing.Point(5, 78)
        Me.lblLockTime.Name = "lblLockTime"
        Me.lblLockTime.Size = New System.Drawing.Size(92, 13)
        Me.lblLockTime.TabIndex = 1
        Me.lblLockTime.Text = "Terminal lock time"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDownColor1)
        Me.GroupBox1.Controls.Add(Me.lblDownColor)
        Me.GroupBox1.Controls.Add(Me.lblUpColor1)
        Me.GroupBox1.Controls.Add(Me.lblUpColor)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 61)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Price alert color"
        '
        'lblDownColor1
        '
        Me.lblDownColor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDownColor1.ForeColor = System.Drawing.Color.Maroon
        Me.lblDownColor1.Location = New System.Drawing.Point(71, 38)
        Me.lblDownColor1.Name = "lblDownColor1"
        Me.lblDownColor1.Size = New System.Drawing.Size(81, 11)
        Me.lblDownColor1.TabIndex = 3
        '
        'lblDownColor
        '
        Me.lblDownColor.AutoSize = True
        Me.lblDownColor.Location = New System.Drawing.Point(3, 36)
        Me.lblDownColor.Name = "lblDownColor"
        Me.lblDownColor.Size = New System.Drawing.Size(61, 13)
        Me.lblDownColor.TabIndex = 2
        Me.lblDownColor.Text = "Down color"
        '
        'lblUpColor1
        '
        Me.lblUpColor1.BackColor = System.Drawing.Color.Lime
        Me.lblUpColor1.Location = New System.Drawing.Point(71, 22)
        Me.lblUpColor1.Name = "lblUpColor1"
        Me.lblUpColor1.Size = New System.Drawing.Size(81, 11)
        Me.lblUpColor1.TabIndex = 1
        '
        'lblUpColor
        '
        Me.lblUpColor.AutoSize = True
        Me.lblUpColor.Location = New System.Drawing.Point(3, 22)
        Me.lblUpColor.Name = "lblUpColor"
        Me.lblUpColor.Size = New System.Drawing.Size(47, 13)
        Me.lblUpColor.TabIndex = 0
        Me.lblUpColor.Text = "Up color"
        '
        'tabpMarketWatch
        '
        Me.tabpMarketWatch.Controls.Add(Me.lblBringOnTop)
        Me.tabpMarketWatch.Controls.Add(Me.lstBringOnTop)
        Me.tabpMarketWatch.Controls.Add(Me.cmbOpenMarketDepthOn)
        Me.tabpMarketWatch.Controls.Add(Me.cmbOpenChartOn)
        Me.tabpMarketWatch.Controls.Add(Me.lblOpenMarketDepthon)
        Me.tabpMarketWatch.Controls.Add(Me.lblOpenChartOn)
        Me.tabpMarketWatch.Controls.Add(Me.grbGridSetting)
        Me.tabpMarketWatch.Controls.Add(Me.grbHeaderSetting)
        Me.tabpMarketWatch.Controls.Add(Me.btndownColumns)
        Me.tabpMarketWatch.Controls.Add(Me.btnUpcolumns)
        Me.tabpMarketWatch.Controls.Add(Me.lstColumnName)
        Me.tabpMarketWatch.Location = New System.Drawing.Point(4, 22)
        Me.tabpMarketWatch.Name = "tabpMarketWatch"
        Me.tabpMarketWatch.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpMarketWatch.Size = New System.Drawing.Size(361, 278)
        Me.tabpMarketWatch.TabIndex = 1
        Me.tabpMarketWatch.Text = "Market Watch"
        Me.tabpMarketWatch.UseVisualStyleBackColor = True
        '
        'lblBringOnTop
        '
        Me.lblBringOnTop.AutoSize = True
        Me.lblBringOnTop.Location = New System.Drawing.Point(155, 194)
        Me.lblBringOnTop.Name = "lblBringOnTop"
        Me.lblBringOnTop.Size = New System.Drawing.Size(70, 13)
        Me.lblBringOnTop.TabIndex = 10
        Me.lblBringOnTop.Text = "Bring On Top"
        '
        'lstBringOnTop
        '
        Me.lstBringOnTop.FormattingEnabled = True
        Me.lstBringOnTop.Location = New System.Drawing.Point(231, 193)
        Me.lstBringOnTop.Name = "lstBringOnTop"
        Me.lstBringOnTop.Size = New System.Drawing.Size(121, 79)
        Me.lstBringOnTop.TabIndex = 9
        '
        'cmbOpenMarketDepthOn
        '
        Me.cmbOpenMarketDepthOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOpenMarketDepthOn.FormattingEnabled = True
        Me.cmbOpenMarketDepthOn.Location = New System.Drawing.Point(230, 167)
        Me.cmbOpenMarketDepthOn.Name = "cmbOpenMarketDepthOn"
        Me.cmbOpenMarketDepthOn.Size = New System.Drawing.Size(125, 21)
        Me.cmbOpenMarketDepthOn.TabIndex = 8
        '
        'cmbOpenChartOn
        '
        Me.cmbOpenChartOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOpenChartOn.FormattingEnabled = True
        Me.cmbOpenChartOn.Location = New System.Drawing.Point(230, 144)
        Me.cmbOpenChartOn.Name = "cmbOpenChartOn"
        Me.cmbOpenChartOn.Size = New System.Drawing.Size(126, 21)
        Me.cmbOpenChartOn.TabIndex = 7
        '
        'lblOpenMarketDepthon
        '
        Me.lblOpenMarketDepthon.AutoSize = True
        Me.lblOpenMarketDepthon.Location = New System.Drawing.Point(133, 171)
        Me.lblOpenMarketDepthon.Name = "lblOpenMarketDepthon"
        Me.lblOpenMarketDepthon.Size = New System.Drawing.Size(97, 13)
        Me.lblOpenMarketDepthon.TabIndex = 6
        Me.lblOpenMarketDepthon.Text = "Open M. Depth On"
        '
        'lblOpenChartOn
        '
        Me.lblOpenChartOn.AutoSize = True
        Me.lblOpenChartOn.Location = New System.Drawing.Point(154, 146)
        Me.lblOpenChartOn.Name = "lblOpenChartOn"
        Me.lblOpenChartOn.Size = New System.Drawing.Size(76, 13)
        Me.lblOpenChartOn.TabIndex = 5
        Me.lblOpenChartOn.Text = "Open Chart on"
        '
        'grbGridSetting
        '
        Me.grbGridSetting.Controls.Add(Me.lblBackColorForEvenRow)
        Me.grbGridSetting.Controls.Add(Me.btnGridFont)
        Me.grbGridSetting.Controls.Add(Me.btnGridTextColor)
        Me.grbGridSetting.Controls.Add(Me.txtGridSetting)
        Me.grbGridSetting.Location = New System.Drawing.Point(170, 72)
        Me.grbGridSetting.Name = "grbGridSetting"
        Me.grbGridSetting.Size = New System.Drawing.Size(187, 68)
        Me.grbGridSetting.TabIndex = 4
        Me.grbGridSetting.TabStop = False
        Me.grbGridSetting.Text = "Grid Setting"
        '
        'lblBackColorForEvenRow
        '
        Me.lblBackColorForEvenRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBackColorForEvenRow.Location = New System.Drawing.Point(5, 40)
        Me.lblBackColorForEvenRow.Name = "lblBackColorForEvenRow"
        Me.lblBackColorForEvenRow.Size = New System.Drawing.Size(108, 19)
        Me.lblBackColorForEvenRow.TabIndex = 4
        Me.lblBackColorForEvenRow.Text = "Even Row  Color"
        '
        'btnGridFont
        '
        Me.btnGridFont.Location = New System.Drawing.Point(117, 12)
        Me.btnGridFont.Name = "btnGridFont"
        Me.btnGridFont.Size = New System.Drawing.Size(66, 21)
        Me.btnGridFont.TabIndex = 3
        Me.btnGridFont.Text = "Font"
        Me.btnGridFont.UseVisualStyleBackColor = True
        '
        'btnGridTextColor
        '
        Me.btnGridTextColor.Location = New System.Drawing.Point(117, 39)
        Me.btnGridTextColor.Name = "btnGridTextColor"
        Me.btnGridTextColor.Size = New System.Drawing.Size(66, 21)
        Me.btnGridTextColor.TabIndex = 2
        Me.btnGridTextColor.Text = "Text Color"
        Me.btnGridTextColor.UseVisualStyleBackColor = True
        '
        'txtGridSetting
        '
        Me.txtGridSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGridSetting.Location = New System.Drawing.Point(6, 14)
        Me.txtGridSetting.Name = "txtGridSetting"
        Me.txtGridSetting.ReadOnly = True
        Me.txtGridSetting.Size = New System.Drawing.Size(109, 20)
        Me.txtGridSetting.TabIndex = 0
        Me.txtGridSetting.Text = "Odd Row Color"
        '
        'grbHeaderSetting
        '
        Me.grbHeaderSetting.Controls.Add(Me.btnHeaderFont)
        Me.grbHeaderSetting.Controls.Add(Me.btnHeaderTextColor)
        Me.grbHeaderSetting.Controls.Add(Me.btnHeaderBackColor)
        Me.grbHeaderSetting.Controls.Add(Me.txtHeaderSetting)
        Me.grbHeaderSetting.Location = New System.Drawing.Point(170, 0)
        Me.grbHeaderSetting.Name = "grbHeaderSetting"
        Me.grbHeaderSetting.Size = New System.Drawing.Size(186, 70)
        Me.grbHeaderSetting.TabIndex = 3
        Me.grbHeaderSetting.TabStop = False
        Me.grbHeaderSetting.Text = "Header Setting"
        '
        'btnHeaderFont
        '
        Me.btnHeaderFont.Location = New System.Drawing.Point(8, 41)
        Me.btnHeaderFont.Name = "btnHeaderFont"
        Me.btnHeaderFont.Size = New System.Drawing.Size(84, 22)
        Me.btnHeaderFont.TabIndex = 3
        Me.btnHeaderFont.Text = "Font"
        Me.btnHeaderFont.UseVisualStyleBackColor = True
        '
        'btnHeaderTextColor
        '
        Me.btnHeaderTextColor.Location = New System.Drawing.Point(96, 41)
        Me.btnHeaderTextColor.Name = "btnHeaderTextColor"
        Me.btnHeaderTextColor.Size = New System.Drawing.Size(85, 21)
        Me.btnHeaderTextColor.TabIndex = 2
        Me.btnHeaderTextColor.Text = "Text Color"
        Me.btnHeaderTextColor.UseVisualStyleBackColor = True
        '
        'btnHeaderBackColor
        '
        Me.btnHeaderBackColor.Location = New System.Drawing.Point(96, 15)
        Me.btnHeaderBackColor.Name = "btnHeaderBackColor"
        Me.btnHeaderBackColor.Size = New System.Drawing.Size(85, 20)
        Me.btnHeaderBackColor.TabIndex = 1
        Me.btnHeaderBackColor.Text = "Back Color"
        Me.btnHeaderBackColor.UseVisualStyleBackColor = True
        '
        'txtHeaderSetting
        '
        Me.txtHeaderSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHeaderSetting.Location = New System.Drawing.Point(6, 16)
        Me.txtHeaderSetting.Name = "txtHeaderSetting"
        Me.txtHeaderSetting.ReadOnly = True
        Me.txtHeaderSetting.Size = New System.Drawing.Size(87, 20)
        Me.txtHeaderSetting.TabIndex = 0
        Me.txtHeaderSetting.Text = "ABCD"
        '
        'btndownColumns
        '
        Me.btndownColumns.Image = CType(resources.GetObject("btndownColumns.Image"), System.Drawing.Image)
        Me.btndownColumns.Location = New System.Drawing.Point(134, 88)
        Me.btndownColumns.Name = "btndownColumns"
        Me.btndownColumns.Size = New System.Drawing.Size(31, 24)
        Me.btndownColumns.TabIndex = 2
        Me.btndownColumns.UseVisualStyleBackColor = True
        '
        'btnUpcolumns
        '
        Me.btnUpcolumns.Image = CType(resources.GetObject("btnUpcolumns.Image"), System.Drawing.Image)
        Me.btnUpcolumns.Location = New System.Drawing.Point(134, 57)
        Me.btnUpcolumns.Name = "btnUpcolumns"
        Me.btnUpcolumns.Size = New System.Drawing.Size(31, 25)
        Me.btnUpcolumns.TabIndex = 1
        Me.btnUpcolumns.UseVisualStyleBackColor = True
        '
        'lstColumnName
        '
        Me.lstColumnName.FormattingEnabled = True
        Me.lstColumnName.Location = New System.Drawing.Point(6, 6)
        Me.lstColumnName.Name = "lstColumnName"
        Me.lstColumnName.Size = New System.Drawing.Size(122, 259)
        Me.lstColumnName.TabIndex = 0
        '
        'tabpOtherSetting
        '
        Me.tabpOtherSetting.Controls.Add(Me.lblInMillisecond)
        Me.tabpOtherSetting.Controls.Add(Me.lblBulkUploadTime)
        Me.tabpOtherSetting.Controls.Add(Me.quavotraBulkUploadTime)
        Me.tabpOtherSetting.Location = New System.Drawing.Point(4, 22)
        Me.tabpOtherSetting.Name = "tabpOtherSetting"
        Me.tabpOtherSetting.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpOtherSetting.Size = New System.Drawing.Size(361, 278)
        Me.tabpOtherSetting.TabIndex = 2
        Me.tabpOtherSetting.Text = "Other Setting"
        Me.tabpOtherSetting.UseVisualStyleBackColor = True
        '
        'lblInMillisecond
        '
        Me.lblInMillisecond.AutoSize = True
        Me.lblInMillisecond.Location = New System.Drawing.Point(170, 14)
        Me.lblInMillisecond.Name = "lblInMillisecond"
        Me.lblInMillisecond.Size = New System.Drawing.Size(71, 13)
        Me.lblInMillisecond.TabIndex = 2
        Me.lblInMillisecond.Text = "In Millisecond"
        '
        'lblBulkUploadTime
        '
        Me.lblBulkUploadTime.AutoSize = True
        Me.lblBulkUploadTime.Location = New System.Drawing.Point(6, 14)
        Me.lblBulkUploadTime.Name = "lblBulkUploadTime"
        Me.lblBulkUploadTime.Size = New System.Drawing.Size(91, 13)
        Me.lblBulkUploadTime.TabIndex = 0
        Me.lblBulkUploadTime.Text = "Bulk Upload Time"
        '
        'quavotraBulkUploadTime
        '
        Me.quavotraBulkUploadTime.AllowNegative = False
        Me.quavotraBulkUploadTime.AllowSpaces = False
        Me.quavotraBulkUploadTime.AllowSplChars = False
        Me.quavotraBulkUploadTime.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraBulkUploadTime.DataType = QUAVOTRA.MyStringType.Numeric
        Me.quavotraBulkUploadTime.DecimalPlaces = 0
        Me.quavotraBulkUploadTime.Location = New System.Drawing.Point(103, 11)
        Me.quavotraBulkUploadTime.Name = "quavotraBulkUploadTime"
        Me.quavotraBulkUploadTime.Required = False
        Me.quavotraBulkUploadTime.Size = New System.Drawing.Size(61, 20)
        Me.quavotraBulkUploadTime.TabIndex = 1
        Me.quavotraBulkUploadTime.TabOnReturnKey = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(299, 313)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 22)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(214, 313)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 22)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmMainSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 337)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainSetting"
        Me.ShowIcon = False
        Me.Text = "Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.tabpGeneral.ResumeLayout(False)
        Me.tabpGeneral.PerformLayout()
        Me.grbMessageFont.ResumeLayout(False)
        Me.grbMessageFont.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabpMarketWatch.ResumeLayout(False)
        Me.tabpMarketWatch.PerformLayout()
        Me.grbGridSetting.ResumeLayout(False)
        Me.grbGridSetting.PerformLayout()
        Me.grbHeaderSetting.ResumeLayout(False)
        Me.grbHeaderSetting.PerformLayout()
        Me.tabpOtherSetting.ResumeLayout(False)
        Me.tabpOtherSetting.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabpMarketWatch As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUpColor As System.Windows.Forms.Label
    Friend WithEvents lblDownColor As System.Windows.Forms.Label
    Friend WithEvents lblUpColor1 As System.Windows.Forms.Label
    Friend WithEvents lblDownColor1 As System.Windows.Forms.Label
    Friend WithEvents lblLockTime As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents CD1 As System.Windows.Forms.ColorDialog
    Friend WithEvents quavotraLockTime As Client.QUAVOTRA
    Friend WithEvents lstColumnName As System.Windows.Forms.CheckedListBox
    Friend WithEvents btndownColumns As System.Windows.Forms.Button
    Friend WithEvents btnUpcolumns As System.Windows.Forms.Button
    Friend WithEvents lblMinite As System.Windows.Forms.Label
    Friend WithEvents grbHeaderSetting As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeaderSetting As System.Windows.Forms.TextBox
    Friend WithEvents btnHeaderBackColor As System.Windows.Forms.Button
    Friend WithEvents btnHeaderTextColor As System.Windows.Forms.Button
    Friend WithEvents btnHeaderFont As System.Windows.Forms.Button
    Friend WithEvents grbGridSetting As System.Windows.Forms.GroupBox
    Friend WithEvents btnGridFont As System.Windows.Forms.Button
    Friend WithEvents btnGridTextColor As System.Windows.Forms.Button
    Friend WithEvents txtGridSetting As System.Windows.Forms.TextBox
    Friend WithEvents FontD1 As System.Windows.Forms.FontDialog
    Friend WithEvents cmbOpenMarketDepthOn As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOpenChartOn As System.Windows.Forms.ComboBox
    Friend WithEvents lblOpenMarketDepthon As System.Windows.Forms.Label
    Friend WithEvents lblOpenChartOn As System.Windows.Forms.Label
    Friend WithEvents cmbReportWinlook As System.Windows.Forms.ComboBox
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents tabpOtherSetting As System.Windows.Forms.TabPage
    Friend WithEvents lblInMillisecond As System.Windows.Forms.Label
    Friend WithEvents quavotraBulkUploadTime As Client.QUAVOTRA
    Friend WithEvents lblBulkUploadTime As System.Windows.Forms.Label
    Friend WithEvents lblIndicesFont As System.Windows.Forms.Label
    Friend WithEvents txtIndicesFont As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbRepWinStatus As System.Windows.Forms.ComboBox
    Friend WithEvents txtReportwinSetting As System.Windows.Forms.TextBox
    Friend WithEvents btnReportFont As System.Windows.Forms.Button
    Friend WithEvents grbMessageFont As System.Windows.Forms.GroupBox
    Friend WithEvents txtMessageFont As System.Windows.Forms.TextBox
    Friend WithEvents btnMessageFont As System.Windows.Forms.Button
    Friend WithEvents chkRemoveColorSetting As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotDisPreClientCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotDisOtherUserConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents chkNumericalOnReport As System.Windows.Forms.CheckBox
    Friend WithEvents lstBringOnTop As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblBringOnTop As System.Windows.Forms.Label
    Friend WithEvents chkBeepOnTradeCon As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoundOnMarketStatus As System.Windows.Forms.CheckBox
    Friend WithEvents lblBackColorForEvenRow As System.Windows.Forms.Label
End Class

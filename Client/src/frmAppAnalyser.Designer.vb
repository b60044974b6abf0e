<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppAnalyser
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppAnalyser))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabpConnection = New System.Windows.Forms.TabPage
        Me.grbNetStat = New System.Windows.Forms.GroupBox
        Me.btnSaveNetStat = New System.Windows.Forms.Button
        Me.btnRefreshNetStat = New System.Windows.Forms.Button
        Me.txtNetStatRes = New System.Windows.Forms.TextBox
        Me.txtNetStatComm = New System.Windows.Forms.TextBox
        Me.grbBroadCastServer = New System.Windows.Forms.GroupBox
        Me.lblReceiverLoopCount = New System.Windows.Forms.Label
        Me.lblReceiverCount = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblHalfProcess = New System.Windows.Forms.Label
        Me.lblInternaldt = New System.Windows.Forms.Label
        Me.lblProcessedBytes = New System.Windows.Forms.Label
        Me.lblBytesProcessed = New System.Windows.Forms.Label
        Me.lblPPFP = New System.Windows.Forms.Label
        Me.lblTotalPendingPacketFProc = New System.Windows.Forms.Label
        Me.lblByteRec = New System.Windows.Forms.Label
        Me.lblBytesReceived = New System.Windows.Forms.Label
        Me.lblServerStatus = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.lblConnectionState = New System.Windows.Forms.Label
        Me.tabpPing = New System.Windows.Forms.TabPage
        Me.lblServerName = New System.Windows.Forms.Label
        Me.btnSavePing = New System.Windows.Forms.Button
        Me.btnStartPing = New System.Windows.Forms.Button
        Me.txtPingRes = New System.Windows.Forms.TextBox
        Me.cmbServer = New System.Windows.Forms.ComboBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabpConnection.SuspendLayout()
        Me.grbNetStat.SuspendLayout()
        Me.grbBroadCastServer.SuspendLayout()
        Me.tabpPing.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabpConnection)
        Me.TabControl1.Controls.Add(Me.tabpPing)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(469, 420)
        Me.TabControl1.TabIndex = 0
        '
        'tabpConnection
        '
        Me.tabpConnection.Controls.Add(Me.grbNetStat)
        Me.tabpConnection.Controls.Add(Me.grbBroadCastServer)
        Me.tabpConnection.Location = New System.Drawing.Point(4, 22)
        Me.tabpConnection.Name = "tabpConnection"
        Me.tabpConnection.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpConnection.Size = New System.Drawing.Size(461, 394)
        Me.tabpConnection.TabIndex = 0
        Me.tabpConnection.Text = "  Connection  "
        Me.tabpConnection.UseVisualStyleBackColor = True
        '
        'grbNetStat
        '
        Me.grbNetStat.Controls.Add(Me.btnSaveNetStat)
        Me.grbNetStat.Controls.Add(Me.btnRefreshNetStat)
        Me.grbNetStat.Controls.Add(Me.txtNetStatRes)
        Me.grbNetStat.Controls.Add(Me.txtNetStatComm)
        Me.grbNetStat.Location = New System.Drawing.Point(5, 135)
        Me.grbNetStat.Name = "grbNetStat"
        Me.grbNetStat.Size = New System.Drawing.Size(436, 225)
        Me.grbNetStat.TabIndex = 1
        Me.grbNetStat.TabStop = False
        Me.grbNetStat.Text = "NetStat"
        '
        'btnSaveNetStat
        '
        Me.btnSaveNetStat.Location = New System.Drawing.Point(332, 16)
        Me.btnSaveNetStat.Name = "btnSaveNetStat"
        Me.btnSaveNetStat.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveNetStat.TabIndex = 3
        Me.btnSaveNetStat.Text = "Save Report"
        Me.btnSaveNetStat.UseVisualStyleBackColor = True
        '
        'btnRefreshNetStat
        '
        Me.btnRefreshNetStat.Location = New System.Drawing.Point(185, 18)
        Me.btnRefreshNetStat.Name = "btnRefreshNetStat"
        Me.btnRefreshNetStat.Size = New System.Drawing.Size(72, 23)
        Me.btnRefreshNetStat.TabIndex = 2
        Me.btnRefreshNetStat.Text = "Refresh"
        Me.btnRefreshNetStat.UseVisualStyleBackColor = True
        '
        'txtNetStatRes
        '
        Me.txtNetStatRes.BackColor = System.Drawing.Color.White
        Me.txtNetStatRes.Location = New System.Drawing.Point(5, 46)
        Me.txtNetStatRes.Multiline = True
        Me.txtNetStatRes.Name = "txtNetStatRes"
        Me.txtNetStatRes.ReadOnly = True
        Me.txtNetStatRes.Size = New System.Drawing.Size(426, 175)
        Me.txtNetStatRes.TabIndex = 1
        '
        'txtNetStatComm
        '
        Me.txtNetStatComm.Location = New System.Drawing.Point(6, 19)
        Me.txtNetStatComm.MaxLength = 255
        Me.txtNetStatComm.Name = "txtNetStatComm"
        Me.txtNetStatComm.Size = New System.Drawing.Size(173, 20)
        Me.txtNetStatComm.TabIndex = 0
        Me.txtNetStatComm.Text = "NetStat"
        '
        'grbBroadCastServer
        '
        Me.grbBroadCastServer.Controls.Add(Me.lblReceiverLoopCount)
        Me.grbBroadCastServer.Controls.Add(Me.lblReceiverCount)
        Me.grbBroadCastServer.Controls.Add(Me.Label1)
        Me.grbBroadCastServer.Controls.Add(Me.lblHalfProcess)
        Me.grbBroadCastServer.Controls.Add(Me.lblInternaldt)
        Me.grbBroadCastServer.Controls.Add(Me.lblProcessedBytes)
        Me.grbBroadCastServer.Controls.Add(Me.lblBytesProcessed)
        Me.grbBroadCastServer.Controls.Add(Me.lblPPFP)
        Me.grbBroadCastServer.Controls.Add(Me.lblTotalPendingPacketFProc)
        Me.grbBroadCastServer.Controls.Add(Me.lblByteRec)
        Me.grbBroadCastServer.Controls.Add(Me.lblBytesReceived)
        Me.grbBroadCastServer.Controls.Add(Me.lblServerStatus)
        Me.grbBroadCastServer.Controls.Add(Me.btnRefresh)
        Me.grbBroadCastServer.Controls.Add(Me.lblConnectionState)
        Me.grbBroadCastServer.Location = New System.Drawing.Point(4, 6)
        Me.grbBroadCastServer.Name = "grbBroadCastServer"
        Me.grbBroadCastServer.Size = New System.Drawing.Size(438, 123)
        Me.grbBroadCastServer.TabIndex = 0
        Me.grbBroadCastServer.TabStop = False
        Me.grbBroadCastServer.Text = "BroadCast Server"
        '
        'lblReceiverLoopCount
        '
        Me.lblReceiverLoopCount.AutoSize = True
        Me.lblReceiverLoopCount.Location = New System.Drawing.Point(384, 94)
        Me.lblReceiverLoopCount.Name = "lblReceiverLoopCount"
        Me.lblReceiverLoopCount.Size = New System.Drawing.Size(13, 13)
        Me.lblReceiverLoopCount.TabIndex = 13
        Me.lblReceiverLoopCount.Text = "0"
        '
        'lblReceiverCount
        '
        Me.lblReceiverCount.AutoSize = True
        Me.lblReceiverCount.Location = New System.Drawing.Point(274, 94)
        Me.lblReceiverCount.Name = "lblReceiverCount"
        Me.lblReceiverCount.Size = New System.Drawing.Size(114, 13)
        Me.lblReceiverCount.TabIndex = 12
        Me.lblReceiverCount.Text = "Receiver Loop Count :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(207, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "----"
        '
        'lblHalfProcess
        '
        Me.lblHalfProcess.AutoSize = True
        Me.lblHalfProcess.Location = New System.Drawing.Point(232, 67)
        Me.lblHalfProcess.Name = "lblHalfProcess"
        Me.lblHalfProcess.Size = New System.Drawing.Size(25, 13)
        Me.lblHalfProcess.TabIndex = 10
        Me.lblHalfProcess.Text = "0(0)"
        '
        'lblInternaldt
        '
        Me.lblInternaldt.AutoSize = True
        Me.lblInternaldt.Location = New System.Drawing.Point(317, 44)
        Me.lblInternaldt.Name = "lblInternaldt"
        Me.lblInternaldt.Size = New System.Drawing.Size(0, 13)
        Me.lblInternaldt.TabIndex = 9
        '
        'lblProcessedBytes
        '
        Me.lblProcessedBytes.AutoSize = True
        Me.lblProcessedBytes.Location = New System.Drawing.Point(98, 68)
        Me.lblProcessedBytes.Name = "lblProcessedBytes"
        Me.lblProcessedBytes.Size = New System.Drawing.Size(28, 13)
        Me.lblProcessedBytes.TabIndex = 8
        Me.lblProcessedBytes.Text = "0 (0)"
        '
        'lblBytesProcessed
        '
        Me.lblBytesProcessed.AutoSize = True
        Me.lblBytesProcessed.Location = New System.Drawing.Point(6, 67)
        Me.lblBytesProcessed.Name = "lblBytesProcessed"
        Me.lblBytesProcessed.Size = New System.Drawing.Size(92, 13)
        Me.lblBytesProcessed.TabIndex = 7
        Me.lblBytesProcessed.Text = "Bytes Processed :"
        '
        'lblPPFP
        '
        Me.lblPPFP.AutoSize = True
        Me.lblPPFP.Location = New System.Drawing.Point(198, 94)
        Me.lblPPFP.Name = "lblPPFP"
        Me.lblPPFP.Size = New System.Drawing.Size(13, 13)
        Me.lblPPFP.TabIndex = 6
        Me.lblPPFP.Text = "0"
        '
        'lblTotalPendingPacketFProc
        '
        Me.lblTotalPendingPacketFProc.AutoSize = True
        Me.lblTotalPendingPacketFProc.Location = New System.Drawing.Point(6, 93)
        Me.lblTotalPendingPacketFProc.Name = "lblTotalPendingPacketFProc"
        Me.lblTotalPendingPacketFProc.Size = New System.Drawing.Size(194, 13)
        Me.lblTotalPendingPacketFProc.TabIndex = 5
        Me.lblTotalPendingPacketFProc.Text = "Total Pending Packets For Processing :"
        '
        'lblByteRec
        '
        Me.lblByteRec.AutoSize = True
        Me.lblByteRec.Location = New System.Drawing.Point(98, 44)
        Me.lblByteRec.Name = "lblByteRec"
        Me.lblByteRec.Size = New System.Drawing.Size(28, 13)
        Me.lblByteRec.TabIndex = 4
        Me.lblByteRec.Text = "0 (0)"
        '
        'lblBytesReceived
        '
        Me.lblBytesReceived.AutoSize = True
        Me.lblBytesReceived.Location = New System.Drawing.Point(6, 44)
        Me.lblBytesReceived.Name = "lblBytesReceived"
        Me.lblBytesReceived.Size = New System.Drawing.Size(88, 13)
        Me.lblBytesReceived.TabIndex = 3
        Me.lblBytesReceived.Text = "Bytes Received :"
        '
        'lblServerStatus
        '
        Me.lblServerStatus.AutoSize = True
        Me.lblServerStatus.Location = New System.Drawing.Point(98, 22)
        Me.lblServerStatus.Name = "lblServerStatus"
        Me.lblServerStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblServerStatus.TabIndex = 2
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(330, 17)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(102, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Start Refreshing"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lblConnectionState
        '
        Me.lblConnectionState.AutoSize = True
        Me.lblConnectionState.Location = New System.Drawing.Point(6, 22)
        Me.lblConnectionState.Name = "lblConnectionState"
        Me.lblConnectionState.Size = New System.Drawing.Size(77, 13)
        Me.lblConnectionState.TabIndex = 0
        Me.lblConnectionState.Text = "Server Status :"
        '
        'tabpPing
        '
        Me.tabpPing.Controls.Add(Me.lblServerName)
        Me.tabpPing.Controls.Add(Me.btnSavePing)
        Me.tabpPing.Controls.Add(Me.btnStartPing)
        Me.tabpPing.Controls.Add(Me.txtPingRes)
        Me.tabpPing.Controls.Add(Me.cmbServer)
        Me.tabpPing.Controls.Add(Me.lblServer)
        Me.tabpPing.Location = New System.Drawing.Point(4, 22)
        Me.tabpPing.Name = "tabpPing"
        Me.tabpPing.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpPing.Size = New System.Drawing.Size(461, 394)
        Me.tabpPing.TabIndex = 1
        Me.tabpPing.Text = "    Ping    "
        Me.tabpPing.UseVisualStyleBackColor = True
        '
        'lblServerName
        '
        Me.lblServerName.AutoSize = True
        Me.lblServerName.Location = New System.Drawing.Point(252, 12)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(0, 13)
        Me.lblServerName.TabIndex = 6
        '
        'btnSavePing
        '
        Me.btnSavePing.Location = New System.Drawing.Point(362, 6)
        Me.btnSavePing.Name = "btnSavePing"
        Me.btnSavePing.Size = New System.Drawing.Size(76, 24)
        Me.btnSavePing.TabIndex = 5
        Me.btnSavePing.Text = "Save Report"
        Me.btnSavePing.UseVisualStyleBackColor = True
        '
        'btnStartPing
        '
        Me.btnStartPing.Location = New System.Drawing.Point(180, 7)
        Me.btnStartPing.Name = "btnStartPing"
        Me.btnStartPing.Size = New System.Drawing.Size(65, 24)
        Me.btnStartPing.TabIndex = 3
        Me.btnStartPing.Text = "&Ping Start"
        Me.btnStartPing.UseVisualStyleBackColor = True
        '
        'txtPingRes
        '
        Me.txtPingRes.BackColor = System.Drawing.Color.White
        Me.txtPingRes.Location = New System.Drawing.Point(3, 36)
        Me.txtPingRes.Multiline = True
        Me.txtPingRes.Name = "txtPingRes"
        Me.txtPingRes.ReadOnly = True
        Me.txtPingRes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPingRes.Size = New System.Drawing.Size(439, 324)
        Me.txtPingRes.TabIndex = 2
        '
        'cmbServer
        '
        Me.cmbServer.FormattingEnabled = True
        Me.cmbServer.Location = New System.Drawing.Point(42, 9)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(134, 21)
        Me.cmbServer.TabIndex = 1
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(2, 9)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(38, 13)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'frmAppAnalyser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 420)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(475, 445)
        Me.MinimumSize = New System.Drawing.Size(473, 443)
        Me.Name = "frmAppAnalyser"
        Me.ShowIcon = False
        Me.Text = "Diagnosis Tool"
        Me.TabControl1.ResumeLayout(False)
        Me.tabpConnection.ResumeLayout(False)
        Me.grbNetStat.ResumeLayout(False)
        Me.grbNetStat.PerformLayout()
        Me.grbBroadCastServer.ResumeLayout(False)
        Me.grbBroadCastServer.PerformLayout()
        Me.tabpPing.ResumeLayout(False)
        Me.tabpPing.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabpConnection As System.Windows.Forms.TabPage
    Friend WithEvents tabpPing As System.Windows.Forms.TabPage
    Friend WithEvents cmbServer As System.Windows.Forms.ComboBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents btnStartPing As System.Windows.Forms.Button
    Friend WithEvents txtPingRes As System.Windows.Forms.TextBox
    Friend WithEvents btnSavePing As System.Windows.Forms.Button
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents grbBroadCastServer As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblConnectionState As System.Windows.Forms.Label
    Friend WithEvents lblServerStatus As System.Windows.Forms.Label
    Friend WithEvents lblByteRec As System.Windows.Forms.Label
    Friend WithEvents lblBytesReceived As System.Windows.Forms.Label
    Friend WithEvents lblPPFP As System.Windows.Forms.Label
    Friend WithEvents lblTotalPendingPacketFProc As System.Windows.Forms.Label
    Friend WithEvents grbNetStat As System.Windows.Forms.GroupBox
    Friend WithEvents lblProcessedBytes As System.Windows.Forms.Label
    Friend WithEvents lblBytesProcessed As System.Windows.Forms.Label
    Friend WithEvents txtNetStatRes As System.Windows.Forms.TextBox
    Friend WithEvents txtNetStatComm As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveNetStat As System.Windows.Forms.Button
    Friend WithEvents btnRefreshNetStat As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblInternaldt As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblHalfProcess As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblReceiverCount As System.Windows.Forms.Label
    Friend WithEvents lblReceiverLoopCount As System.Windows.Forms.Label
End Class

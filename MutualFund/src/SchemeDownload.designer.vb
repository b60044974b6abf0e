<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SchemeDownload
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SchemeDownload))
        Me.chkNSE = New System.Windows.Forms.CheckBox
        Me.chkBSE = New System.Windows.Forms.CheckBox
        Me.GroupBoxExch = New System.Windows.Forms.GroupBox
        Me.GroupBoxExchType = New System.Windows.Forms.GroupBox
        Me.chkFO = New System.Windows.Forms.CheckBox
        Me.chkCash = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnDownload = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnUpdateDownload = New System.Windows.Forms.Button
        Me.btnDownLoadMaster = New System.Windows.Forms.Button
        Me.btnClientMap = New System.Windows.Forms.Button
        Me.GroupBoxExch.SuspendLayout()
        Me.GroupBoxExchType.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkNSE
        '
        Me.chkNSE.AutoSize = True
        Me.chkNSE.Checked = True
        Me.chkNSE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNSE.Location = New System.Drawing.Point(15, 20)
        Me.chkNSE.Name = "chkNSE"
        Me.chkNSE.Size = New System.Drawing.Size(48, 17)
        Me.chkNSE.TabIndex = 1
        Me.chkNSE.Text = "NSE"
        Me.chkNSE.UseVisualStyleBackColor = True
        '
        'chkBSE
        '
        Me.chkBSE.AutoSize = True
        Me.chkBSE.Checked = True
        Me.chkBSE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBSE.Location = New System.Drawing.Point(71, 20)
        Me.chkBSE.Name = "chkBSE"
        Me.chkBSE.Size = New System.Drawing.Size(47, 17)
        Me.chkBSE.TabIndex = 2
        Me.chkBSE.Text = "BSE"
        Me.chkBSE.UseVisualStyleBackColor = True
        '
        'GroupBoxExch
        '
        Me.GroupBoxExch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxExch.Controls.Add(Me.chkBSE)
        Me.GroupBoxExch.Controls.Add(Me.chkNSE)
        Me.GroupBoxExch.Location = New System.Drawing.Point(1, 1)
        Me.GroupBoxExch.Name = "GroupBoxExch"
        Me.GroupBoxExch.Size = New System.Drawing.Size(120, 43)
        Me.GroupBoxExch.TabIndex = 0
        Me.GroupBoxExch.TabStop = False
        Me.GroupBoxExch.Text = "Exchange"
        '
        'GroupBoxExchType
        '
        Me.GroupBoxExchType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxExchType.Controls.Add(Me.chkFO)
        Me.GroupBoxExchType.Controls.Add(Me.chkCash)
        Me.GroupBoxExchType.Location = New System.Drawing.Point(125, 1)
        Me.GroupBoxExchType.Name = "GroupBoxExchType"
        Me.GroupBoxExchType.Size = New System.Drawing.Size(132, 43)
        Me.GroupBoxExchType.TabIndex = 1
        Me.GroupBoxExchType.TabStop = False
        Me.GroupBoxExchType.Text = "Market type"
        '
        'chkFO
        '
        Me.chkFO.AutoSize = True
        Me.chkFO.Checked = True
        Me.chkFO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFO.Location = New System.Drawing.Point(66, 20)
        Me.chkFO.Name = "chkFO"
        Me.chkFO.Size = New System.Drawing.Size(52, 17)
        Me.chkFO.TabIndex = 2
        Me.chkFO.Text = "F && O"
        Me.chkFO.UseVisualStyleBackColor = True
        '
        'chkCash
        '
        Me.chkCash.AutoSize = True
        Me.chkCash.Checked = True
        Me.chkCash.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCash.Location = New System.Drawing.Point(11, 20)
        Me.chkCash.Name = "chkCash"
        Me.chkCash.Size = New System.Drawing.Size(50, 17)
        Me.chkCash.TabIndex = 1
        Me.chkCash.Text = "Cash"
        Me.chkCash.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 98)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeftLayout = True
        Me.ProgressBar1.Size = New System.Drawing.Size(372, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 7
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(1, 50)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(85, 23)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "&Scrip Master"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(266, 50)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(102, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'btnUpdateDownload
        '
        Me.btnUpdateDownload.Enabled = False
        Me.btnUpdateDownload.Location = New System.Drawing.Point(92, 50)
        Me.btnUpdateDownload.Name = "btnUpdateDownload"
        Me.btnUpdateDownload.Size = New System.Drawing.Size(129, 23)
        Me.btnUpdateDownload.TabIndex = 3
        Me.btnUpdateDownload.Text = "&Incremental Download"
        Me.btnUpdateDownload.UseVisualStyleBackColor = True
        '
        'btnDownLoadMaster
        '
        Me.btnDownLoadMaster.Location = New System.Drawing.Point(266, 23)
        Me.btnDownLoadMaster.Name = "btnDownLoadMaster"
        Me.btnDownLoadMaster.Size = New System.Drawing.Size(102, 21)
        Me.btnDownLoadMaster.TabIndex = 4
        Me.btnDownLoadMaster.Text = "&Default Group"
        Me.btnDownLoadMaster.UseVisualStyleBackColor = True
        '
        'btnClientMap
        '
        Me.btnClientMap.Location = New System.Drawing.Point(266, 1)
        Me.btnClientMap.Name = "btnClientMap"
        Me.btnClientMap.Size = New System.Drawing.Size(102, 21)
        Me.btnClientMap.TabIndex = 8
        Me.btnClientMap.Text = "Client Master"
        Me.btnClientMap.UseVisualStyleBackColor = True
        '
        'MastersDownload
        '
        Me.AcceptButton = Me.btnDownload
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(372, 108)
        Me.Controls.Add(Me.btnClientMap)
        Me.Controls.Add(Me.btnDownLoadMaster)
        Me.Controls.Add(Me.btnUpdateDownload)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBoxExchType)
        Me.Controls.Add(Me.GroupBoxExch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MastersDownload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Masters Download"
        Me.GroupBoxExch.ResumeLayout(False)
        Me.GroupBoxExch.PerformLayout()
        Me.GroupBoxExchType.ResumeLayout(False)
        Me.GroupBoxExchType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkNSE As System.Windows.Forms.CheckBox
    Friend WithEvents chkBSE As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxExch As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxExchType As System.Windows.Forms.GroupBox
    Friend WithEvents chkFO As System.Windows.Forms.CheckBox
    Friend WithEvents chkCash As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUpdateDownload As System.Windows.Forms.Button
    Friend WithEvents btnDownLoadMaster As System.Windows.Forms.Button
    Friend WithEvents btnClientMap As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessages))
        Me.tabpNewUpdates = New System.Windows.Forms.TabPage
        Me.ExchMessage = New System.Windows.Forms.TabPage
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.tabMarketNews = New System.Windows.Forms.TabPage
        Me.txtMarketNews = New System.Windows.Forms.TextBox
        Me.tabPFOCalls = New System.Windows.Forms.TabPage
        Me.txtFOCalls = New System.Windows.Forms.TextBox
        Me.PageDataTransfer = New System.Windows.Forms.TabPage
        Me.txt5pcalls = New System.Windows.Forms.TextBox
        Me.tabConfirmation = New System.Windows.Forms.TabPage
        Me.rtxtConfirmation = New System.Windows.Forms.RichTextBox
        Me.PageSystem = New System.Windows.Forms.TabPage
        Me.txtSys = New System.Windows.Forms.RichTextBox
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.ExchMessage.SuspendLayout()
        Me.tabMarketNews.SuspendLayout()
        Me.tabPFOCalls.SuspendLayout()
        Me.PageDataTransfer.SuspendLayout()
        Me.tabConfirmation.SuspendLayout()
        Me.PageSystem.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabpNewUpdates
        '
        Me.tabpNewUpdates.Location = New System.Drawing.Point(4, 25)
        Me.tabpNewUpdates.Name = "tabpNewUpdates"
        Me.tabpNewUpdates.Size = New System.Drawing.Size(910, 124)
        Me.tabpNewUpdates.TabIndex = 7
        Me.tabpNewUpdates.Text = "What's New"
        Me.tabpNewUpdates.UseVisualStyleBackColor = True
        '
        'ExchMessage
        '
        Me.ExchMessage.Controls.Add(Me.txtMessage)
        Me.ExchMessage.Location = New System.Drawing.Point(4, 25)
        Me.ExchMessage.Name = "ExchMessage"
        Me.ExchMessage.Size = New System.Drawing.Size(910, 124)
        Me.ExchMessage.TabIndex = 3
        Me.ExchMessage.Text = "Exch Message"
        Me.ExchMessage.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.BackColor = System.Drawing.Color.White
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessage.Location = New System.Drawing.Point(0, 0)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(910, 124)
        Me.txtMessage.TabIndex = 0
        '
        'tabMarketNews
        '
        Me.tabMarketNews.Controls.Add(Me.txtMarketNews)
        Me.tabMarketNews.Location = New System.Drawing.Point(4, 25)
        Me.tabMarketNews.Name = "tabMarketNews"
        Me.tabMarketNews.Size = New System.Drawing.Size(910, 124)
        Me.tabMarketNews.TabIndex = 5
        Me.tabMarketNews.Text = "Market News"
        Me.tabMarketNews.UseVisualStyleBackColor = True
        '
        'txtMarketNews
        '
        Me.txtMarketNews.BackColor = System.Drawing.Color.White
        Me.txtMarketNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMarketNews.Location = New System.Drawing.Point(0, 0)
        Me.txtMarketNews.Multiline = True
        Me.txtMarketNews.Name = "txtMarketNews"
        Me.txtMarketNews.ReadOnly = True
        Me.txtMarketNews.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMarketNews.Size = New System.Drawing.Size(910, 124)
        Me.txtMarketNews.TabIndex = 0
        '
        'tabPFOCalls
        '
        Me.tabPFOCalls.Controls.Add(Me.txtFOCalls)
        Me.tabPFOCalls.Location = New System.Drawing.Point(4, 25)
        Me.tabPFOCalls.Name = "tabPFOCalls"
        Me.tabPFOCalls.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPFOCalls.Size = New System.Drawing.Size(910, 124)
        Me.tabPFOCalls.TabIndex = 4
        Me.tabPFOCalls.Text = "BELDAVEX F&O Calls"
        Me.tabPFOCalls.UseVisualStyleBackColor = True
        '
        'txtFOCalls
        '
        Me.txtFOCalls.BackColor = System.Drawing.Color.White
        Me.txtFOCalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFOCalls.Location = New System.Drawing.Point(3, 3)
        Me.txtFOCalls.Multiline = True
        Me.txtFOCalls.Name = "txtFOCalls"
        Me.txtFOCalls.ReadOnly = True
        Me.txtFOCalls.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFOCalls.Size = New System.Drawing.Size(904, 118)
        Me.txtFOCalls.TabIndex = 0
        '
        'PageDataTransfer
        '
        Me.PageDataTransfer.Controls.Add(Me.txt5pcalls)
        Me.PageDataTransfer.Location = New System.Drawing.Point(4, 25)
        Me.PageDataTransfer.Name = "PageDataTransfer"
        Me.PageDataTransfer.Padding = New System.Windows.Forms.Padding(3)
        Me.PageDataTransfer.Size = New System.Drawing.Size(910, 124)
        Me.PageDataTransfer.TabIndex = 1
        Me.PageDataTransfer.Text = "BELDAVEX Equity Calls"
        Me.PageDataTransfer.UseVisualStyleBackColor = True
        '
        'txt5pcalls
        '
        Me.txt5pcalls.BackColor = System.Drawing.Color.White
        Me.txt5pcalls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt5pcalls.Location = New System.Drawing.Point(3, 3)
        Me.txt5pcalls.Multiline = True
        Me.txt5pcalls.Name = "txt5pcalls"
        Me.txt5pcalls.ReadOnly = True
        Me.txt5pcalls.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt5pcalls.Size = New System.Drawing.Size(904, 118)
        Me.txt5pcalls.TabIndex = 0
        '
        'tabConfirmation
        '
        Me.tabConfirmation.Controls.Add(Me.rtxtConfirmation)
        Me.tabConfirmation.Location = New System.Drawing.Point(4, 25)
        Me.tabConfirmation.Name = "tabConfirmation"
        Me.tabConfirmation.Size = New System.Drawing.Size(910, 124)
        Me.tabConfirmation.TabIndex = 6
        Me.tabConfirmation.Text = "Confirmations"
        Me.tabConfirmation.UseVisualStyleBackColor = True
        '
        'rtxtConfirmation
        '
        Me.rtxtConfirmation.BackColor = System.Drawing.Color.White
        Me.rtxtConfirmation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxtConfirmation.Location = New System.Drawing.Point(0, 0)
        Me.rtxtConfirmation.Name = "rtxtConfirmation"
        Me.rtxtConfirmation.ReadOnly = True
        Me.rtxtConfirmation.Size = New System.Drawing.Size(910, 124)
        Me.rtxtConfirmation.TabIndex = 0
        Me.rtxtConfirmation.Text = ""
        '
        'PageSystem
        '
        Me.PageSystem.Controls.Add(Me.txtSys)
        Me.PageSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageSystem.Location = New System.Drawing.Point(4, 25)
        Me.PageSystem.Name = "PageSystem"
        Me.PageSystem.Padding = New System.Windows.Forms.Padding(3)
        Me.PageSystem.Size = New System.Drawing.Size(910, 124)
        Me.PageSystem.TabIndex = 0
        Me.PageSystem.Text = "System"
        Me.PageSystem.UseVisualStyleBackColor = True
        '
        'txtSys
        '
        Me.txtSys.BackColor = System.Drawing.Color.White
        Me.txtSys.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSys.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSys.Location = New System.Drawing.Point(3, 3)
        Me.txtSys.Name = "txtSys"
        Me.txtSys.ReadOnly = True
        Me.txtSys.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtSys.Size = New System.Drawing.Size(904, 118)
        Me.txtSys.TabIndex = 0
        Me.txtSys.Text = ""
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.PageSystem)
        Me.TabControl.Controls.Add(Me.tabConfirmation)
        Me.TabControl.Controls.Add(Me.PageDataTransfer)
        Me.TabControl.Controls.Add(Me.tabPFOCalls)
        Me.TabControl.Controls.Add(Me.tabMarketNews)
        Me.TabControl.Controls.Add(Me.ExchMessage)
        Me.TabControl.Controls.Add(Me.tabpNewUpdates)
        Me.TabControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.ItemSize = New System.Drawing.Size(120, 21)
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(918, 153)
        Me.TabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl.TabIndex = 0
        '
        'frmMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(918, 153)
        Me.Controls.Add(Me.TabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessages"
        Me.ShowIcon = False
        Me.Text = "Messages"
        Me.ExchMessage.ResumeLayout(False)
        Me.ExchMessage.PerformLayout()
        Me.tabMarketNews.ResumeLayout(False)
        Me.tabMarketNews.PerformLayout()
        Me.tabPFOCalls.ResumeLayout(False)
        Me.tabPFOCalls.PerformLayout()
        Me.PageDataTransfer.ResumeLayout(False)
        Me.PageDataTransfer.PerformLayout()
        Me.tabConfirmation.ResumeLayout(False)
        Me.PageSystem.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabpNewUpdates As System.Windows.Forms.TabPage
    Friend WithEvents ExchMessage As System.Windows.Forms.TabPage
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents tabMarketNews As System.Windows.Forms.TabPage
    Friend WithEvents txtMarketNews As System.Windows.Forms.TextBox
    Friend WithEvents tabPFOCalls As System.Windows.Forms.TabPage
    Friend WithEvents txtFOCalls As System.Windows.Forms.TextBox
    Friend WithEvents PageDataTransfer As System.Windows.Forms.TabPage
    Friend WithEvents txt5pcalls As System.Windows.Forms.TextBox
    Friend WithEvents tabConfirmation As System.Windows.Forms.TabPage
    Friend WithEvents rtxtConfirmation As System.Windows.Forms.RichTextBox
    Friend WithEvents PageSystem As System.Windows.Forms.TabPage
    Friend WithEvents txtSys As System.Windows.Forms.RichTextBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
End Class

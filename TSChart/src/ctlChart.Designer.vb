<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlChart
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlChart))
        Me.tcChartMain = New System.Windows.Forms.TabControl()
        Me.tsProjection = New System.Windows.Forms.TabPage()
        Me.tsNews = New System.Windows.Forms.TabPage()
        Me.tsMarketInfo = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.numChartIndex = New System.Windows.Forms.NumericUpDown()
        Me.tsCompanyInfo = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.tsMyPortfolio = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.tsInsiderActivities = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.tsSettings = New System.Windows.Forms.TabPage()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.toolTipChart = New System.Windows.Forms.ToolTip(Me.components)
        Me.StackTraceBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.ReminderTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tcChartMain.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numChartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl3.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl4.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcChartMain
        '
        Me.tcChartMain.Controls.Add(Me.tsProjection)
        Me.tcChartMain.Controls.Add(Me.tsNews)
        Me.tcChartMain.Controls.Add(Me.tsMarketInfo)
        Me.tcChartMain.Controls.Add(Me.tsCompanyInfo)
        Me.tcChartMain.Controls.Add(Me.tsMyPortfolio)
        Me.tcChartMain.Controls.Add(Me.tsInsiderActivities)
        Me.tcChartMain.Controls.Add(Me.tsSettings)
        Me.tcChartMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcChartMain.Location = New System.Drawing.Point(0, 0)
        Me.tcChartMain.Name = "tcChartMain"
        Me.tcChartMain.SelectedIndex = 0
        Me.tcChartMain.Size = New System.Drawing.Size(1109, 533)
        Me.tcChartMain.TabIndex = 1
        '
        'tsProjection
        '
        Me.tsProjection.Location = New System.Drawing.Point(4, 22)
        Me.tsProjection.Name = "tsProjection"
        Me.tsProjection.Padding = New System.Windows.Forms.Padding(3)
        Me.tsProjection.Size = New System.Drawing.Size(1101, 507)
        Me.tsProjection.TabIndex = 0
        Me.tsProjection.Text = "Projection"
        Me.tsProjection.UseVisualStyleBackColor = True
        '
        'tsNews
        '
        Me.tsNews.Location = New System.Drawing.Point(4, 22)
        Me.tsNews.Name = "tsNews"
        Me.tsNews.Padding = New System.Windows.Forms.Padding(3)
        Me.tsNews.Size = New System.Drawing.Size(1101, 507)
        Me.tsNews.TabIndex = 1
        Me.tsNews.Text = "News"
        Me.tsNews.UseVisualStyleBackColor = True
        '
        'tsMarketInfo
        '
        Me.tsMarketInfo.Controls.Add(Me.DataGridView1)
        Me.tsMarketInfo.Controls.Add(Me.numChartIndex)
        Me.tsMarketInfo.Location = New System.Drawing.Point(4, 22)
        Me.tsMarketInfo.Name = "tsMarketInfo"
        Me.tsMarketInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tsMarketInfo.Size = New System.Drawing.Size(1101, 507)
        Me.tsMarketInfo.TabIndex = 2
        Me.tsMarketInfo.Text = "Market Info"
        Me.tsMarketInfo.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1095, 501)
        Me.DataGridView1.TabIndex = 0
        '
        'numChartIndex
        '
        Me.numChartIndex.DecimalPlaces = 2
        Me.numChartIndex.Location = New System.Drawing.Point(227, 150)
        Me.numChartIndex.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numChartIndex.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.numChartIndex.Name = "numChartIndex"
        Me.numChartIndex.Size = New System.Drawing.Size(120, 20)
        Me.numChartIndex.TabIndex = 0
        Me.numChartIndex.Value = New Decimal(New Integer() {100, 0, 0, 131072})
        '
        'tsCompanyInfo
        '
        Me.tsCompanyInfo.Controls.Add(Me.DataGridView2)
        Me.tsCompanyInfo.Location = New System.Drawing.Point(4, 22)
        Me.tsCompanyInfo.Name = "tsCompanyInfo"
        Me.tsCompanyInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tsCompanyInfo.Size = New System.Drawing.Size(1101, 507)
        Me.tsCompanyInfo.TabIndex = 3
        Me.tsCompanyInfo.Text = "Company Info"
        Me.tsCompanyInfo.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(1095, 501)
        Me.DataGridView2.TabIndex = 1
        '
        'tsMyPortfolio
        '
        Me.tsMyPortfolio.Controls.Add(Me.TabControl2)
        Me.tsMyPortfolio.Location = New System.Drawing.Point(4, 22)
        Me.tsMyPortfolio.Name = "tsMyPortfolio"
        Me.tsMyPortfolio.Padding = New System.Windows.Forms.Padding(3)
        Me.tsMyPortfolio.Size = New System.Drawing.Size(1101, 507)
        Me.tsMyPortfolio.TabIndex = 4
        Me.tsMyPortfolio.Text = "My Portfolio"
        Me.tsMyPortfolio.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(189, 75)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(459, 273)
        Me.TabControl2.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(451, 247)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Default"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DataGridView3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(451, 247)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(445, 241)
        Me.DataGridView3.TabIndex = 0
        '
        'tsInsiderActivities
        '
        Me.tsInsiderActivities.Controls.Add(Me.TabControl3)
        Me.tsInsiderActivities.Location = New System.Drawing.Point(4, 22)
        Me.tsInsiderActivities.Name = "tsInsiderActivities"
        Me.tsInsiderActivities.Padding = New System.Windows.Forms.Padding(3)
        Me.tsInsiderActivities.Size = New System.Drawing.Size(1101, 507)
        Me.tsInsiderActivities.TabIndex = 5
        Me.tsInsiderActivities.Text = "Insider Activities"
        Me.tsInsiderActivities.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage5)
        Me.TabControl3.Controls.Add(Me.TabPage6)
        Me.TabControl3.Location = New System.Drawing.Point(241, 106)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(457, 253)
        Me.TabControl3.TabIndex = 1
        '
        'TabPage5
        '
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(449, 227)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Tab1"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.DataGridView4)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(449, 227)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Tab2"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'DataGridView4
        '
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(443, 221)
        Me.DataGridView4.TabIndex = 0
        '
        'tsSettings
        '
        Me.tsSettings.Controls.Add(Me.TabControl4)
        Me.tsSettings.Location = New System.Drawing.Point(4, 22)
        Me.tsSettings.Name = "tsSettings"
        Me.tsSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tsSettings.Size = New System.Drawing.Size(1101, 507)
        Me.tsSettings.TabIndex = 6
        Me.tsSettings.Text = "Settings"
        Me.tsSettings.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage7)
        Me.TabControl4.Controls.Add(Me.TabPage8)
        Me.TabControl4.Location = New System.Drawing.Point(227, 153)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(397, 211)
        Me.TabControl4.TabIndex = 1
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(389, 185)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.DataGridView5)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(389, 185)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'DataGridView5
        '
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView5.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(383, 179)
        Me.DataGridView5.TabIndex = 0
        '
        'StackTraceBackgroundWorker
        '
        '
        'ReminderTimer
        '
        '
        'ctlChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcChartMain)
        Me.Name = "ctlChart"
        Me.Size = New System.Drawing.Size(1109, 533)
        Me.tcChartMain.ResumeLayout(False)
        Me.tsMarketInfo.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numChartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsCompanyInfo.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMyPortfolio.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsInsiderActivities.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsSettings.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcChartMain As TabControl
    Friend WithEvents tsProjection As TabPage
    Friend WithEvents tsNews As TabPage
    Friend WithEvents tsMarketInfo As TabPage
    Friend WithEvents tsCompanyInfo As TabPage
    Friend WithEvents tsMyPortfolio As TabPage
    Friend WithEvents tsInsiderActivities As TabPage
    Friend WithEvents tsSettings As TabPage
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents numChartIndex As NumericUpDown
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents TabControl3 As TabControl
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents TabControl4 As TabControl
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents TabPage8 As TabPage
    Friend WithEvents DataGridView5 As DataGridView
    Friend WithEvents toolTipChart As ToolTip
    Friend WithEvents StackTraceBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ReminderTimer As Timer
End Class

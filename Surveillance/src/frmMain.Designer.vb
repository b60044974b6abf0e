<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lbStatus = New System.Windows.Forms.Label
        Me.btnBind = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbGroups = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.comALB = New System.Windows.Forms.ComboBox
        Me.txtALB = New System.Windows.Forms.TextBox
        Me.txtM2M = New System.Windows.Forms.TextBox
        Me.ComM2M = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNval = New System.Windows.Forms.TextBox
        Me.comNval = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.chkLstClientWise = New System.Windows.Forms.CheckedListBox
        Me.btnExcel = New System.Windows.Forms.Button
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.ProBar = New System.Windows.Forms.ProgressBar
        Me.lbInfo = New System.Windows.Forms.Label
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.Location = New System.Drawing.Point(781, 5)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(39, 13)
        Me.lbStatus.TabIndex = 2
        Me.lbStatus.Text = "Label1"
        '
        'btnBind
        '
        Me.btnBind.Location = New System.Drawing.Point(2, 2)
        Me.btnBind.Name = "btnBind"
        Me.btnBind.Size = New System.Drawing.Size(58, 22)
        Me.btnBind.TabIndex = 3
        Me.btnBind.Text = "&Refresh"
        Me.btnBind.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(115, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Group :"
        Me.Label2.Visible = False
        '
        'cmbGroups
        '
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.FormattingEnabled = True
        Me.cmbGroups.Location = New System.Drawing.Point(162, 2)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(136, 21)
        Me.cmbGroups.TabIndex = 10
        Me.cmbGroups.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(302, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "ALB"
        '
        'comALB
        '
        Me.comALB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comALB.FormattingEnabled = True
        Me.comALB.Items.AddRange(New Object() {">", "<", "="})
        Me.comALB.Location = New System.Drawing.Point(331, 2)
        Me.comALB.Name = "comALB"
        Me.comALB.Size = New System.Drawing.Size(44, 21)
        Me.comALB.TabIndex = 14
        '
        'txtALB
        '
        Me.txtALB.Location = New System.Drawing.Point(377, 2)
        Me.txtALB.Name = "txtALB"
        Me.txtALB.Size = New System.Drawing.Size(85, 20)
        Me.txtALB.TabIndex = 15
        '
        'txtM2M
        '
        Me.txtM2M.Location = New System.Drawing.Point(550, 3)
        Me.txtM2M.Name = "txtM2M"
        Me.txtM2M.Size = New System.Drawing.Size(85, 20)
        Me.txtM2M.TabIndex = 18
        '
        'ComM2M
        '
        Me.ComM2M.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComM2M.FormattingEnabled = True
        Me.ComM2M.Items.AddRange(New Object() {">", "<", "="})
        Me.ComM2M.Location = New System.Drawing.Point(504, 3)
        Me.ComM2M.Name = "ComM2M"
        Me.ComM2M.Size = New System.Drawing.Size(44, 21)
        Me.ComM2M.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(468, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "M2M"
        '
        'txtNval
        '
        Me.txtNval.Location = New System.Drawing.Point(706, 3)
        Me.txtNval.Name = "txtNval"
        Me.txtNval.Size = New System.Drawing.Size(85, 20)
        Me.txtNval.TabIndex = 21
        Me.txtNval.Visible = False
        '
        'comNval
        '
        Me.comNval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comNval.FormattingEnabled = True
        Me.comNval.Items.AddRange(New Object() {">", "<", "="})
        Me.comNval.Location = New System.Drawing.Point(659, 2)
        Me.comNval.Name = "comNval"
        Me.comNval.Size = New System.Drawing.Size(44, 21)
        Me.comNval.TabIndex = 20
        Me.comNval.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(646, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Nvalue"
        Me.Label5.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1002, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(31, 14)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'chkLstClientWise
        '
        Me.chkLstClientWise.CheckOnClick = True
        Me.chkLstClientWise.FormattingEnabled = True
        Me.chkLstClientWise.Location = New System.Drawing.Point(641, 5)
        Me.chkLstClientWise.Name = "chkLstClientWise"
        Me.chkLstClientWise.Size = New System.Drawing.Size(174, 19)
        Me.chkLstClientWise.TabIndex = 23
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(60, 2)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(58, 22)
        Me.btnExcel.TabIndex = 24
        Me.btnExcel.Text = "Excel"
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'ProBar
        '
        Me.ProBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProBar.Location = New System.Drawing.Point(0, 616)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(827, 13)
        Me.ProBar.TabIndex = 25
        Me.ProBar.Visible = False
        '
        'lbInfo
        '
        Me.lbInfo.AutoSize = True
        Me.lbInfo.Location = New System.Drawing.Point(118, 7)
        Me.lbInfo.Name = "lbInfo"
        Me.lbInfo.Size = New System.Drawing.Size(0, 13)
        Me.lbInfo.TabIndex = 26
        '
        'Grid
        '
        Me.Grid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.Grid.ColumnInfo = "5,1,0,0,0,85,Columns:"
        Me.Grid.EditOptions = C1.Win.C1FlexGrid.EditFlags.AutoSearch
        Me.Grid.Location = New System.Drawing.Point(2, 30)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.Count = 5
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(911, 580)
        Me.Grid.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("Grid.Styles"))
        Me.Grid.TabIndex = 27
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(827, 629)
        Me.Controls.Add(Me.chkLstClientWise)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.lbInfo)
        Me.Controls.Add(Me.ProBar)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtNval)
        Me.Controls.Add(Me.comNval)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtM2M)
        Me.Controls.Add(Me.ComM2M)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtALB)
        Me.Controls.Add(Me.comALB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbGroups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBind)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Survelliance"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents btnBind As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents comALB As System.Windows.Forms.ComboBox
    Friend WithEvents txtALB As System.Windows.Forms.TextBox
    Friend WithEvents txtM2M As System.Windows.Forms.TextBox
    Friend WithEvents ComM2M As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNval As System.Windows.Forms.TextBox
    Friend WithEvents comNval As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkLstClientWise As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lbInfo As System.Windows.Forms.Label
    Friend WithEvents Grid As C1.Win.C1FlexGrid.C1FlexGrid


End Class

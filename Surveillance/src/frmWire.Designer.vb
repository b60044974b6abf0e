<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWire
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWire))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtClientCode = New System.Windows.Forms.TextBox
        Me.btnShow = New System.Windows.Forms.Button
        Me.TabCtrlHOLD = New System.Windows.Forms.TabControl
        Me.TabPgCASH = New System.Windows.Forms.TabPage
        Me.lbSellVal = New System.Windows.Forms.Label
        Me.lbBuyVal = New System.Windows.Forms.Label
        Me.GridRealTime = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.GridCash = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPgFNO = New System.Windows.Forms.TabPage
        Me.GridFNO = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPgUNDLV = New System.Windows.Forms.TabPage
        Me.GridUndlv = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPgRequests = New System.Windows.Forms.TabPage
        Me.GridRequest = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPgContactInfo = New System.Windows.Forms.TabPage
        Me.GridConact = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPgBrokInFo = New System.Windows.Forms.TabPage
        Me.GridBrokInfo = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lbCashLmtStatus = New System.Windows.Forms.Label
        Me.lbFNOLmtStatus = New System.Windows.Forms.Label
        Me.lbStatus = New System.Windows.Forms.Label
        Me.lnkLbWire = New System.Windows.Forms.LinkLabel
        Me.GridInfo = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabCtrlHOLD.SuspendLayout()
        Me.TabPgCASH.SuspendLayout()
        CType(Me.GridRealTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridCash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgFNO.SuspendLayout()
        CType(Me.GridFNO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgUNDLV.SuspendLayout()
        CType(Me.GridUndlv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgRequests.SuspendLayout()
        CType(Me.GridRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgContactInfo.SuspendLayout()
        CType(Me.GridConact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPgBrokInFo.SuspendLayout()
        CType(Me.GridBrokInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "ClientId "
        '
        'txtClientCode
        '
        Me.txtClientCode.AcceptsReturn = True
        Me.txtClientCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClientCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClientCode.Location = New System.Drawing.Point(56, 4)
        Me.txtClientCode.MaxLength = 10
        Me.txtClientCode.Name = "txtClientCode"
        Me.txtClientCode.Size = New System.Drawing.Size(99, 21)
        Me.txtClientCode.TabIndex = 0
        '
        'btnShow
        '
        Me.btnShow.BackColor = System.Drawing.Color.White
        Me.btnShow.Location = New System.Drawing.Point(156, 3)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(48, 23)
        Me.btnShow.TabIndex = 1
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = False
        '
        'TabCtrlHOLD
        '
        Me.TabCtrlHOLD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgCASH)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgFNO)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgUNDLV)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgRequests)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgContactInfo)
        Me.TabCtrlHOLD.Controls.Add(Me.TabPgBrokInFo)
        Me.TabCtrlHOLD.Location = New System.Drawing.Point(203, 29)
        Me.TabCtrlHOLD.Name = "TabCtrlHOLD"
        Me.TabCtrlHOLD.SelectedIndex = 0
        Me.TabCtrlHOLD.Size = New System.Drawing.Size(646, 476)
        Me.TabCtrlHOLD.TabIndex = 2
        '
        'TabPgCASH
        '
        Me.TabPgCASH.Controls.Add(Me.lbSellVal)
        Me.TabPgCASH.Controls.Add(Me.lbBuyVal)
        Me.TabPgCASH.Controls.Add(Me.GridRealTime)
        Me.TabPgCASH.Controls.Add(Me.GridCash)
        Me.TabPgCASH.Location = New System.Drawing.Point(4, 22)
        Me.TabPgCASH.Name = "TabPgCASH"
        Me.TabPgCASH.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgCASH.Size = New System.Drawing.Size(638, 450)
        Me.TabPgCASH.TabIndex = 0
        Me.TabPgCASH.Text = "Cash"
        Me.TabPgCASH.UseVisualStyleBackColor = True
        '
        'lbSellVal
        '
        Me.lbSellVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSellVal.AutoSize = True
        Me.lbSellVal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSellVal.Location = New System.Drawing.Point(382, 276)
        Me.lbSellVal.Name = "lbSellVal"
        Me.lbSellVal.Size = New System.Drawing.Size(142, 13)
        Me.lbSellVal.TabIndex = 7
        Me.lbSellVal.Text = "Sell Value for Today:"
        '
        'lbBuyVal
        '
        Me.lbBuyVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbBuyVal.AutoSize = True
        Me.lbBuyVal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbBuyVal.Location = New System.Drawing.Point(382, 252)
        Me.lbBuyVal.Name = "lbBuyVal"
        Me.lbBuyVal.Size = New System.Drawing.Size(142, 13)
        Me.lbBuyVal.TabIndex = 6
        Me.lbBuyVal.Text = "Buy Value for Today:"
        '
        'GridRealTime
        '
        Me.GridRealTime.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridRealTime.AllowEditing = False
        Me.GridRealTime.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.GridRealTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridRealTime.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridRealTime.ColumnInfo = "2,1,0,0,0,80,Columns:"
        Me.GridRealTime.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridRealTime.Location = New System.Drawing.Point(0, 250)
        Me.GridRealTime.Name = "GridRealTime"
        Me.GridRealTime.Rows.Count = 2
        Me.GridRealTime.Rows.DefaultSize = 16
        Me.GridRealTime.Size = New System.Drawing.Size(375, 198)
        Me.GridRealTime.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridRealTime.Styles"))
        Me.GridRealTime.TabIndex = 1
        '
        'GridCash
        '
        Me.GridCash.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridCash.AllowEditing = False
        Me.GridCash.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridCash.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridCash.ColumnInfo = "2,1,0,0,0,80,Columns:"
        Me.GridCash.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridCash.Location = New System.Drawing.Point(0, 1)
        Me.GridCash.Name = "GridCash"
        Me.GridCash.Rows.Count = 2
        Me.GridCash.Rows.DefaultSize = 16
        Me.GridCash.Size = New System.Drawing.Size(636, 246)
        Me.GridCash.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridCash.Styles"))
        Me.GridCash.TabIndex = 0
        '
        'TabPgFNO
        '
        Me.TabPgFNO.Controls.Add(Me.GridFNO)
        Me.TabPgFNO.Location = New System.Drawing.Point(4, 22)
        Me.TabPgFNO.Name = "TabPgFNO"
        Me.TabPgFNO.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPgFNO.Size = New System.Drawing.Size(638, 450)
        Me.TabPgFNO.TabIndex = 1
        Me.TabPgFNO.Text = "Fno"
        Me.TabPgFNO.UseVisualStyleBackColor = True
        '
        'GridFNO
        '
        Me.GridFNO.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridFNO.AllowEditing = False
        Me.GridFNO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridFNO.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridFNO.ColumnInfo = "2,1,0,0,0,80,Columns:"
        Me.GridFNO.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFNO.Location = New System.Drawing.Point(0, 0)
        Me.GridFNO.Name = "GridFNO"
        Me.GridFNO.Rows.Count = 2
        Me.GridFNO.Rows.DefaultSize = 16
        Me.GridFNO.Size = New System.Drawing.Size(857, 448)
        Me.GridFNO.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridFNO.Styles"))
        Me.GridFNO.TabIndex = 0
        '
        'TabPgUNDLV
        '
        Me.TabPgUNDLV.Controls.Add(Me.GridUndlv)
        Me.TabPgUNDLV.Location = New System.Drawing.Point(4, 22)
        Me.TabPgUNDLV.Name = "TabPgUNDLV"
        Me.TabPgUNDLV.Size = New System.Drawing.Size(638, 450)
        Me.TabPgUNDLV.TabIndex = 2
        Me.TabPgUNDLV.Text = "Undlv"
        Me.TabPgUNDLV.UseVisualStyleBackColor = True
        '
        'GridUndlv
        '
        Me.GridUndlv.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridUndlv.AllowEditing = False
        Me.GridUndlv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridUndlv.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridUndlv.ColumnInfo = "2,1,0,0,0,80,Columns:"
        Me.GridUndlv.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridUndlv.Location = New System.Drawing.Point(0, 1)
        Me.GridUndlv.Name = "GridUndlv"
        Me.GridUndlv.Rows.Count = 2
        Me.GridUndlv.Rows.DefaultSize = 16
        Me.GridUndlv.Size = New System.Drawing.Size(861, 446)
        Me.GridUndlv.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridUndlv.Styles"))
        Me.GridUndlv.TabIndex = 0
        '
        'TabPgRequests
        '
        Me.TabPgRequests.Controls.Add(Me.GridRequest)
        Me.TabPgRequests.Location = New System.Drawing.Point(4, 22)
        Me.TabPgRequests.Name = "TabPgRequests"
        Me.TabPgRequests.Size = New System.Drawing.Size(638, 450)
        Me.TabPgRequests.TabIndex = 3
        Me.TabPgRequests.Text = "Requests"
        Me.TabPgRequests.UseVisualStyleBackColor = True
        '
        'GridRequest
        '
        Me.GridRequest.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridRequest.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.GridRequest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridRequest.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridRequest.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.GridRequest.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridRequest.Location = New System.Drawing.Point(1, 3)
        Me.GridRequest.Name = "GridRequest"
        Me.GridRequest.Rows.Count = 2
        Me.GridRequest.Rows.DefaultSize = 15
        Me.GridRequest.Size = New System.Drawing.Size(854, 444)
        Me.GridRequest.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridRequest.Styles"))
        Me.GridRequest.TabIndex = 0
        '
        'TabPgContactInfo
        '
        Me.TabPgContactInfo.Controls.Add(Me.GridConact)
        Me.TabPgContactInfo.Location = New System.Drawing.Point(4, 22)
        Me.TabPgContactInfo.Name = "TabPgContactInfo"
        Me.TabPgContactInfo.Size = New System.Drawing.Size(638, 450)
        Me.TabPgContactInfo.TabIndex = 4
        Me.TabPgContactInfo.Text = "Contact Info"
        Me.TabPgContactInfo.UseVisualStyleBackColor = True
        '
        'GridConact
        '
        Me.GridConact.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridConact.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.GridConact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridConact.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridConact.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.GridConact.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridConact.Location = New System.Drawing.Point(0, 1)
        Me.GridConact.Name = "GridConact"
        Me.GridConact.Rows.Count = 2
        Me.GridConact.Rows.DefaultSize = 15
        Me.GridConact.Size = New System.Drawing.Size(641, 448)
        Me.GridConact.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridConact.Styles"))
        Me.GridConact.TabIndex = 2
        '
        'TabPgBrokInFo
        '
        Me.TabPgBrokInFo.Controls.Add(Me.GridBrokInfo)
        Me.TabPgBrokInFo.Location = New System.Drawing.Point(4, 22)
        Me.TabPgBrokInFo.Name = "TabPgBrokInFo"
        Me.TabPgBrokInFo.Size = New System.Drawing.Size(638, 450)
        Me.TabPgBrokInFo.TabIndex = 5
        Me.TabPgBrokInFo.Text = "Brokrage Info"
        Me.TabPgBrokInFo.UseVisualStyleBackColor = True
        '
        'GridBrokInfo
        '
        Me.GridBrokInfo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridBrokInfo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.GridBrokInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridBrokInfo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridBrokInfo.ColumnInfo = "2,1,0,0,0,75,Columns:"
        Me.GridBrokInfo.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridBrokInfo.Location = New System.Drawing.Point(0, 1)
        Me.GridBrokInfo.Name = "GridBrokInfo"
        Me.GridBrokInfo.Rows.Count = 2
        Me.GridBrokInfo.Rows.DefaultSize = 15
        Me.GridBrokInfo.Size = New System.Drawing.Size(636, 447)
        Me.GridBrokInfo.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridBrokInfo.Styles"))
        Me.GridBrokInfo.TabIndex = 2
        '
        'lbCashLmtStatus
        '
        Me.lbCashLmtStatus.AutoSize = True
        Me.lbCashLmtStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCashLmtStatus.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbCashLmtStatus.Location = New System.Drawing.Point(3, 331)
        Me.lbCashLmtStatus.Name = "lbCashLmtStatus"
        Me.lbCashLmtStatus.Size = New System.Drawing.Size(56, 15)
        Me.lbCashLmtStatus.TabIndex = 4
        Me.lbCashLmtStatus.Text = "CASH :-"
        '
        'lbFNOLmtStatus
        '
        Me.lbFNOLmtStatus.AutoSize = True
        Me.lbFNOLmtStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFNOLmtStatus.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbFNOLmtStatus.Location = New System.Drawing.Point(3, 350)
        Me.lbFNOLmtStatus.Name = "lbFNOLmtStatus"
        Me.lbFNOLmtStatus.Size = New System.Drawing.Size(46, 15)
        Me.lbFNOLmtStatus.TabIndex = 5
        Me.lbFNOLmtStatus.Text = "FAO :-"
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.lbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStatus.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbStatus.Location = New System.Drawing.Point(210, 8)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(10, 13)
        Me.lbStatus.TabIndex = 6
        Me.lbStatus.Text = "|"
        Me.lbStatus.Visible = False
        '
        'lnkLbWire
        '
        Me.lnkLbWire.AutoSize = True
        Me.lnkLbWire.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLbWire.Location = New System.Drawing.Point(226, 9)
        Me.lnkLbWire.Name = "lnkLbWire"
        Me.lnkLbWire.Size = New System.Drawing.Size(120, 13)
        Me.lnkLbWire.TabIndex = 8
        Me.lnkLbWire.TabStop = True
        Me.lnkLbWire.Text = "Link For Webwire"
        '
        'GridInfo
        '
        Me.GridInfo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.GridInfo.AllowEditing = False
        Me.GridInfo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.GridInfo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.GridInfo.AutoSearchDelay = 2
        Me.GridInfo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.GridInfo.ColumnInfo = "2,1,0,0,0,90,Columns:0{Width:95;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:92;}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.GridInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridInfo.Location = New System.Drawing.Point(3, 32)
        Me.GridInfo.Name = "GridInfo"
        Me.GridInfo.Rows.Count = 2
        Me.GridInfo.Rows.DefaultSize = 18
        Me.GridInfo.Rows.Fixed = 0
        Me.GridInfo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GridInfo.Size = New System.Drawing.Size(193, 296)
        Me.GridInfo.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("GridInfo.Styles"))
        Me.GridInfo.TabIndex = 1
        '
        'ToolTip1
        '
        '
        'frmWire
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 507)
        Me.Controls.Add(Me.GridInfo)
        Me.Controls.Add(Me.lnkLbWire)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.lbFNOLmtStatus)
        Me.Controls.Add(Me.lbCashLmtStatus)
        Me.Controls.Add(Me.TabCtrlHOLD)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.txtClientCode)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.Name = "frmWire"
        Me.Text = "Wire"
        Me.TabCtrlHOLD.ResumeLayout(False)
        Me.TabPgCASH.ResumeLayout(False)
        Me.TabPgCASH.PerformLayout()
        CType(Me.GridRealTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridCash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgFNO.ResumeLayout(False)
        CType(Me.GridFNO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgUNDLV.ResumeLayout(False)
        CType(Me.GridUndlv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgRequests.ResumeLayout(False)
        CType(Me.GridRequest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgContactInfo.ResumeLayout(False)
        CType(Me.GridConact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPgBrokInFo.ResumeLayout(False)
        CType(Me.GridBrokInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtClientCode As System.Windows.Forms.TextBox
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents TabCtrlHOLD As System.Windows.Forms.TabControl
    Friend WithEvents TabPgCASH As System.Windows.Forms.TabPage
    Friend WithEvents TabPgFNO As System.Windows.Forms.TabPage
    Friend WithEvents TabPgUNDLV As System.Windows.Forms.TabPage
    Friend WithEvents lbCashLmtStatus As System.Windows.Forms.Label
    Friend WithEvents lbFNOLmtStatus As System.Windows.Forms.Label
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents lnkLbWire As System.Windows.Forms.LinkLabel
    Friend WithEvents GridInfo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GridCash As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GridFNO As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GridUndlv As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPgRequests As System.Windows.Forms.TabPage
    Friend WithEvents GridRequest As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPgContactInfo As System.Windows.Forms.TabPage
    Friend WithEvents GridConact As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPgBrokInFo As System.Windows.Forms.TabPage
    Friend WithEvents GridBrokInfo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GridRealTime As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lbSellVal As System.Windows.Forms.Label
    Friend WithEvents lbBuyVal As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

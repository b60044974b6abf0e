<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMarketWatch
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMarketWatch))
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Buy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Sell = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_AddScheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemovScheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemove_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PicAddScrip = New System.Windows.Forms.PictureBox()
        Me.PBRemoveScrip = New System.Windows.Forms.PictureBox()
        Me.btnSell = New System.Windows.Forms.Button()
        Me.btnBuy = New System.Windows.Forms.Button()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PicAddScrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBRemoveScrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Both
        Me.Grid.AllowEditing = False
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.Grid.AutoSearchDelay = 3.0R
        Me.Grid.ColumnInfo = "0,0,0,0,0,85,Columns:"
        Me.Grid.ContextMenuStrip = Me.CMS
        Me.Grid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.Grid.Location = New System.Drawing.Point(0, 0)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(1030, 283)
        Me.Grid.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("Grid.Styles"))
        Me.Grid.TabIndex = 2
        '
        'CMS
        '
        Me.CMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Buy, Me.mnu_Sell, Me.ToolStripSeparator2, Me.mnu_AddScheme, Me.mnuSaveGroup, Me.mnuRemovScheme, Me.mnuRemove_All})
        Me.CMS.Name = "CMS"
        Me.CMS.Size = New System.Drawing.Size(187, 164)
        '
        'mnu_Buy
        '
        Me.mnu_Buy.Name = "mnu_Buy"
        Me.mnu_Buy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnu_Buy.Size = New System.Drawing.Size(186, 22)
        Me.mnu_Buy.Text = "Buy"
        '
        'mnu_Sell
        '
        Me.mnu_Sell.Name = "mnu_Sell"
        Me.mnu_Sell.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnu_Sell.Size = New System.Drawing.Size(186, 22)
        Me.mnu_Sell.Text = "Sell"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'mnu_AddScheme
        '
        Me.mnu_AddScheme.Name = "mnu_AddScheme"
        Me.mnu_AddScheme.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.mnu_AddScheme.Size = New System.Drawing.Size(186, 22)
        Me.mnu_AddScheme.Text = "Add Scheme"
        '
        'mnuSaveGroup
        '
        Me.mnuSaveGroup.Name = "mnuSaveGroup"
        Me.mnuSaveGroup.Size = New System.Drawing.Size(186, 22)
        Me.mnuSaveGroup.Text = "Save MF Scheme"
        '
        'mnuRemovScheme
        '
        Me.mnuRemovScheme.Name = "mnuRemovScheme"
        Me.mnuRemovScheme.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuRemovScheme.Size = New System.Drawing.Size(186, 22)
        Me.mnuRemovScheme.Text = "Remove Scheme"
        '
        'mnuRemove_All
        '
        Me.mnuRemove_All.Name = "mnuRemove_All"
        Me.mnuRemove_All.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuRemove_All.Size = New System.Drawing.Size(186, 22)
        Me.mnuRemove_All.Text = "Remove All"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "green-arrow11.gif")
        Me.ImageList1.Images.SetKeyName(1, "red-arrow11.gif")
        Me.ImageList1.Images.SetKeyName(2, "equal-sign11.gif")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Panel1.BackgroundImage = My.Resources.Resources.table_title_bg
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.PicAddScrip)
        Me.Panel1.Controls.Add(Me.PBRemoveScrip)
        Me.Panel1.Controls.Add(Me.btnSell)
        Me.Panel1.Controls.Add(Me.btnBuy)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 263)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 22)
        Me.Panel1.TabIndex = 10
        '
        'PicAddScrip
        '
        Me.PicAddScrip.BackgroundImage = My.Resources.Resources.icon_addscrip
        Me.PicAddScrip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicAddScrip.Location = New System.Drawing.Point(141, 3)
        Me.PicAddScrip.Name = "PicAddScrip"
        Me.PicAddScrip.Size = New System.Drawing.Size(20, 16)
        Me.PicAddScrip.TabIndex = 9
        Me.PicAddScrip.TabStop = False
        '
        'PBRemoveScrip
        '
        Me.PBRemoveScrip.BackColor = System.Drawing.Color.Transparent
        Me.PBRemoveScrip.Image = CType(resources.GetObject("PBRemoveScrip.Image"), System.Drawing.Image)
        Me.PBRemoveScrip.Location = New System.Drawing.Point(119, 3)
        Me.PBRemoveScrip.Name = "PBRemoveScrip"
        Me.PBRemoveScrip.Size = New System.Drawing.Size(16, 16)
        Me.PBRemoveScrip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBRemoveScrip.TabIndex = 2
        Me.PBRemoveScrip.TabStop = False
        '
        'btnSell
        '
        Me.btnSell.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSell.BackgroundImage = My.Resources.Resources.btn_sell
        Me.btnSell.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSell.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSell.Location = New System.Drawing.Point(64, 2)
        Me.btnSell.Name = "btnSell"
        Me.btnSell.Size = New System.Drawing.Size(46, 18)
        Me.btnSell.TabIndex = 1
        Me.btnSell.UseVisualStyleBackColor = False
        '
        'btnBuy
        '
        Me.btnBuy.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.btnBuy.BackgroundImage = My.Resources.Resources.btn_buy
        Me.btnBuy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBuy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuy.Location = New System.Drawing.Point(11, 2)
        Me.btnBuy.Name = "btnBuy"
        Me.btnBuy.Size = New System.Drawing.Size(42, 18)
        Me.btnBuy.TabIndex = 0
        Me.btnBuy.UseVisualStyleBackColor = False
        '
        'frmMarketWatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1030, 285)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Grid)
        Me.Name = "frmMarketWatch"
        Me.ShowIcon = False
        Me.Text = "Mutual Fund Market Watch"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PicAddScrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBRemoveScrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CMS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnu_Buy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Sell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_AddScheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemovScheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PBRemoveScrip As System.Windows.Forms.PictureBox
    Friend WithEvents btnSell As System.Windows.Forms.Button
    Friend WithEvents btnBuy As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PicAddScrip As System.Windows.Forms.PictureBox
End Class

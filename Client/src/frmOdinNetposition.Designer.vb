<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOdinNetposition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOdinNetposition))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.trvHeader = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lsvGrid = New System.Windows.Forms.ListView
        Me.PopUpMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSizeToFit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSquareOff = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefreshAll = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PopUpMenu1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.trvHeader)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lsvGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(945, 476)
        Me.SplitContainer1.SplitterDistance = 194
        Me.SplitContainer1.TabIndex = 0
        '
        'trvHeader
        '
        Me.trvHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvHeader.ImageIndex = 0
        Me.trvHeader.ImageList = Me.ImageList1
        Me.trvHeader.Location = New System.Drawing.Point(0, 0)
        Me.trvHeader.Name = "trvHeader"
        Me.trvHeader.SelectedImageIndex = 1
        Me.trvHeader.Size = New System.Drawing.Size(194, 476)
        Me.trvHeader.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "BOOK01A.ICO")
        Me.ImageList1.Images.SetKeyName(1, "BOOK01B.ICO")
        Me.ImageList1.Images.SetKeyName(2, "ZennetoUp.ico")
        Me.ImageList1.Images.SetKeyName(3, "ZennetoDown.ico")
        '
        'lsvGrid
        '
        Me.lsvGrid.AllowColumnReorder = True
        Me.lsvGrid.ContextMenuStrip = Me.PopUpMenu1
        Me.lsvGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvGrid.FullRowSelect = True
        Me.lsvGrid.Location = New System.Drawing.Point(0, 0)
        Me.lsvGrid.Name = "lsvGrid"
        Me.lsvGrid.Size = New System.Drawing.Size(747, 476)
        Me.lsvGrid.StateImageList = Me.ImageList1
        Me.lsvGrid.TabIndex = 0
        Me.lsvGrid.UseCompatibleStateImageBehavior = False
        Me.lsvGrid.View = System.Windows.Forms.View.Details
        '
        'PopUpMenu1
        '
        Me.PopUpMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSizeToFit, Me.mnuSquareOff, Me.mnuCopy, Me.mnuGrid, Me.mnuRefresh, Me.mnuRefreshAll})
        Me.PopUpMenu1.Name = "PopUpMenu1"
        Me.PopUpMenu1.Size = New System.Drawing.Size(133, 136)
        '
        'mnuSizeToFit
        '
        Me.mnuSizeToFit.Name = "mnuSizeToFit"
        Me.mnuSizeToFit.Size = New System.Drawing.Size(132, 22)
        Me.mnuSizeToFit.Text = "Size To Fit"
        '
        'mnuSquareOff
        '
        Me.mnuSquareOff.Name = "mnuSquareOff"
        Me.mnuSquareOff.Size = New System.Drawing.Size(132, 22)
        Me.mnuSquareOff.Text = "Square-Off"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(132, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuGrid
        '
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(132, 22)
        Me.mnuGrid.Text = "Grid"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(132, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuRefreshAll
        '
        Me.mnuRefreshAll.Name = "mnuRefreshAll"
        Me.mnuRefreshAll.Size = New System.Drawing.Size(132, 22)
        Me.mnuRefreshAll.Text = "Refresh All"
        '
        'frmOdinNetposition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(945, 476)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmOdinNetposition"
        Me.ShowIcon = False
        Me.Text = "Net Position"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.PopUpMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lsvGrid As System.Windows.Forms.ListView
    Friend WithEvents trvHeader As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PopUpMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSizeToFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSquareOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefreshAll As System.Windows.Forms.ToolStripMenuItem
End Class

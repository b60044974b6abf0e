<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntegratedNet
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIntegratedNet))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.cmbSymbol = New System.Windows.Forms.ComboBox()
        Me.lblScrip = New System.Windows.Forms.Label()
        Me.cmbClient = New System.Windows.Forms.ComboBox()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.cmbExchType = New System.Windows.Forms.ComboBox()
        Me.lblMktSegment = New System.Windows.Forms.Label()
        Me.cmbExch = New System.Windows.Forms.ComboBox()
        Me.lblExch = New System.Windows.Forms.Label()
        Me.lsvGrid = New System.Windows.Forms.ListView()
        Me.mnuPopUp1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSizeToFit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSquareOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.mnuPopUp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnShow)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbSymbol)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblScrip)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbClient)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblClient)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbExchType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMktSegment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbExch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblExch)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lsvGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(999, 535)
        Me.SplitContainer1.SplitterDistance = 65
        Me.SplitContainer1.TabIndex = 0
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(467, 25)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(80, 22)
        Me.btnShow.TabIndex = 8
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'cmbSymbol
        '
        Me.cmbSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbol.FormattingEnabled = True
        Me.cmbSymbol.Location = New System.Drawing.Point(260, 26)
        Me.cmbSymbol.Name = "cmbSymbol"
        Me.cmbSymbol.Size = New System.Drawing.Size(201, 21)
        Me.cmbSymbol.TabIndex = 7
        '
        'lblScrip
        '
        Me.lblScrip.AutoSize = True
        Me.lblScrip.Location = New System.Drawing.Point(257, 9)
        Me.lblScrip.Name = "lblScrip"
        Me.lblScrip.Size = New System.Drawing.Size(96, 13)
        Me.lblScrip.TabIndex = 6
        Me.lblScrip.Text = "Security / Contract"
        '
        'cmbClient
        '
        Me.cmbClient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClient.FormattingEnabled = True
        Me.cmbClient.Location = New System.Drawing.Point(167, 25)
        Me.cmbClient.Name = "cmbClient"
        Me.cmbClient.Size = New System.Drawing.Size(85, 21)
        Me.cmbClient.TabIndex = 5
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Location = New System.Drawing.Point(169, 9)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(33, 13)
        Me.lblClient.TabIndex = 4
        Me.lblClient.Text = "Client"
        '
        'cmbExchType
        '
        Me.cmbExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExchType.FormattingEnabled = True
        Me.cmbExchType.Location = New System.Drawing.Point(78, 25)
        Me.cmbExchType.Name = "cmbExchType"
        Me.cmbExchType.Size = New System.Drawing.Size(84, 21)
        Me.cmbExchType.TabIndex = 3
        '
        'lblMktSegment
        '
        Me.lblMktSegment.AutoSize = True
        Me.lblMktSegment.Location = New System.Drawing.Point(76, 9)
        Me.lblMktSegment.Name = "lblMktSegment"
        Me.lblMktSegment.Size = New System.Drawing.Size(70, 13)
        Me.lblMktSegment.TabIndex = 2
        Me.lblMktSegment.Text = "Mkt Segment"
        '
        'cmbExch
        '
        Me.cmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExch.FormattingEnabled = True
        Me.cmbExch.Items.AddRange(New Object() {"ALL", "NSE", "BSE", "MCX"})
        Me.cmbExch.Location = New System.Drawing.Point(10, 25)
        Me.cmbExch.Name = "cmbExch"
        Me.cmbExch.Size = New System.Drawing.Size(62, 21)
        Me.cmbExch.TabIndex = 1
        '
        'lblExch
        '
        Me.lblExch.AutoSize = True
        Me.lblExch.Location = New System.Drawing.Point(10, 9)
        Me.lblExch.Name = "lblExch"
        Me.lblExch.Size = New System.Drawing.Size(55, 13)
        Me.lblExch.TabIndex = 0
        Me.lblExch.Text = "Exchnage"
        '
        'lsvGrid
        '
        Me.lsvGrid.AllowColumnReorder = True
        Me.lsvGrid.ContextMenuStrip = Me.mnuPopUp1
        Me.lsvGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvGrid.FullRowSelect = True
        Me.lsvGrid.Location = New System.Drawing.Point(0, 0)
        Me.lsvGrid.Name = "lsvGrid"
        Me.lsvGrid.Size = New System.Drawing.Size(995, 462)
        Me.lsvGrid.SmallImageList = Me.ImageList1
        Me.lsvGrid.TabIndex = 0
        Me.lsvGrid.UseCompatibleStateImageBehavior = False
        Me.lsvGrid.View = System.Windows.Forms.View.Details
        '
        'mnuPopUp1
        '
        Me.mnuPopUp1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSizeToFit, Me.mnuSquareOff, Me.mnuCopy, Me.mnuGrid, Me.mnuSaveToFile, Me.mnuRefresh, Me.mnuRefreshAll})
        Me.mnuPopUp1.Name = "mnuPopUp1"
        Me.mnuPopUp1.Size = New System.Drawing.Size(137, 158)
        '
        'mnuSizeToFit
        '
        Me.mnuSizeToFit.Name = "mnuSizeToFit"
        Me.mnuSizeToFit.Size = New System.Drawing.Size(136, 22)
        Me.mnuSizeToFit.Text = "Size To Fit"
        '
        'mnuSquareOff
        '
        Me.mnuSquareOff.Name = "mnuSquareOff"
        Me.mnuSquareOff.Size = New System.Drawing.Size(136, 22)
        Me.mnuSquareOff.Text = "Sqare-Off"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(136, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuGrid
        '
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(136, 22)
        Me.mnuGrid.Text = "Grid"
        '
        'mnuSaveToFile
        '
        Me.mnuSaveToFile.Name = "mnuSaveToFile"
        Me.mnuSaveToFile.Size = New System.Drawing.Size(136, 22)
        Me.mnuSaveToFile.Text = "Save To File"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(136, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'mnuRefreshAll
        '
        Me.mnuRefreshAll.Name = "mnuRefreshAll"
        Me.mnuRefreshAll.Size = New System.Drawing.Size(136, 22)
        Me.mnuRefreshAll.Text = "Refresh All"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ZennetoUp.ico")
        Me.ImageList1.Images.SetKeyName(1, "ZennetoDown.ico")
        '
        'frmIntegratedNet
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 535)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.Name = "frmIntegratedNet"
        Me.ShowIcon = False
        Me.Text = "Integrated Net Position"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.mnuPopUp1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents lblExch As System.Windows.Forms.Label
    Friend WithEvents cmbExchType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMktSegment As System.Windows.Forms.Label
    Friend WithEvents cmbSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents lblScrip As System.Windows.Forms.Label
    Friend WithEvents cmbClient As System.Windows.Forms.ComboBox
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents lsvGrid As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuPopUp1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSizeToFit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSquareOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefreshAll As System.Windows.Forms.ToolStripMenuItem
End Class

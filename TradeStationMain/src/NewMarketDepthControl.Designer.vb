<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewMarketDepthControl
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
        Me.TbFooter = New System.Windows.Forms.TableLayoutPanel()
        Me.TbHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.TblMarketDepth = New System.Windows.Forms.TableLayoutPanel()
        Me.SuspendLayout()
        '
        'TbFooter
        '
        Me.TbFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbFooter.BackColor = System.Drawing.Color.White
        Me.TbFooter.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TbFooter.ColumnCount = 2
        Me.TbFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TbFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TbFooter.Location = New System.Drawing.Point(1, 114)
        Me.TbFooter.Name = "TbFooter"
        Me.TbFooter.RowCount = 1
        Me.TbFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TbFooter.Size = New System.Drawing.Size(221, 15)
        Me.TbFooter.TabIndex = 5
        '
        'TbHeader
        '
        Me.TbHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbHeader.BackColor = System.Drawing.Color.White
        Me.TbHeader.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TbHeader.ColumnCount = 2
        Me.TbHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TbHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TbHeader.Location = New System.Drawing.Point(1, 0)
        Me.TbHeader.Name = "TbHeader"
        Me.TbHeader.RowCount = 1
        Me.TbHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TbHeader.Size = New System.Drawing.Size(221, 17)
        Me.TbHeader.TabIndex = 4
        '
        'TblMarketDepth
        '
        Me.TblMarketDepth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TblMarketDepth.BackColor = System.Drawing.Color.White
        Me.TblMarketDepth.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TblMarketDepth.ColumnCount = 6
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.37736!))
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.86792!))
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.75472!))
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.75472!))
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.86792!))
        Me.TblMarketDepth.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.37736!))
        Me.TblMarketDepth.Location = New System.Drawing.Point(1, 14)
        Me.TblMarketDepth.Name = "TblMarketDepth"
        Me.TblMarketDepth.RowCount = 6
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TblMarketDepth.Size = New System.Drawing.Size(221, 103)
        Me.TblMarketDepth.TabIndex = 3
        '
        'NewMarketDepthControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.TbFooter)
        Me.Controls.Add(Me.TbHeader)
        Me.Controls.Add(Me.TblMarketDepth)
        Me.Name = "NewMarketDepthControl"
        Me.Size = New System.Drawing.Size(223, 131)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TbFooter As TableLayoutPanel
    Friend WithEvents TbHeader As TableLayoutPanel
    Friend WithEvents TblMarketDepth As TableLayoutPanel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmShort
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShort))
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.lbCount = New System.Windows.Forms.Label
        Me.btnExcel = New System.Windows.Forms.Button
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(0, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lbCount
        '
        Me.lbCount.AutoSize = True
        Me.lbCount.Location = New System.Drawing.Point(162, 5)
        Me.lbCount.Name = "lbCount"
        Me.lbCount.Size = New System.Drawing.Size(0, 13)
        Me.lbCount.TabIndex = 2
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(79, 0)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(75, 23)
        Me.btnExcel.TabIndex = 3
        Me.btnExcel.Text = "Excel"
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'Grid
        '
        Me.Grid.AllowEditing = False
        Me.Grid.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromTop
        Me.Grid.ColumnInfo = "2,1,0,0,0,85,Columns:"
        Me.Grid.Location = New System.Drawing.Point(0, 29)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.Count = 5
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(626, 462)
        Me.Grid.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("Grid.Styles"))
        Me.Grid.TabIndex = 4
        '
        'frmShort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 491)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.lbCount)
        Me.Controls.Add(Me.btnRefresh)
        Me.Name = "frmShort"
        Me.Text = "Short Clients"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lbCount As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Grid As C1.Win.C1FlexGrid.C1FlexGrid
End Class

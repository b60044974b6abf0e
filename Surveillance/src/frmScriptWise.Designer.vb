<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmScriptWise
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScriptWise))
        Me.gridInfo = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.gridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridInfo
        '
        Me.gridInfo.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.gridInfo.Location = New System.Drawing.Point(3, 1)
        Me.gridInfo.Name = "gridInfo"
        Me.gridInfo.Rows.DefaultSize = 17
        Me.gridInfo.Size = New System.Drawing.Size(582, 413)
        Me.gridInfo.Styles = New C1.Win.C1FlexGrid.CellStyleCollection(resources.GetString("gridInfo.Styles"))
        Me.gridInfo.TabIndex = 0
        '
        'frmScriptWise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 418)
        Me.Controls.Add(Me.gridInfo)
        Me.KeyPreview = True
        Me.Name = "frmScriptWise"
        Me.ShowInTaskbar = False
        Me.Text = "frmScriptWise"
        Me.TopMost = True
        CType(Me.gridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridInfo As C1.Win.C1FlexGrid.C1FlexGrid
End Class

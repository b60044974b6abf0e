<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmClientActivation
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnRefresh = New Button
        Me.lbStatus = New Label
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.Location = New Point(2, 2)
        Me.btnRefresh.Name = "btnRefresh"
        Me.lbStatus.Location = New Point(90, 7)
        Me.lbStatus.AutoSize = True
        Me.lbStatus.Name = "lbStatus"
        Me.Grid.Location = New Point(2, 30)
        Me.Grid.Size = New Size(680, 400)
        Me.Grid.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        Me.Grid.AllowEditing = False
        Me.Grid.Name = "Grid"
        Me.Name = "frmClientActivation"
        Me.Text = "Survelliance : Client Activation"
        Me.ClientSize = New Size(686, 434)
        Me.Controls.AddRange(New Control() {Me.btnRefresh, Me.lbStatus, Me.Grid})
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents btnRefresh As Button
    Friend WithEvents lbStatus As Label
    Friend WithEvents Grid As C1.Win.C1FlexGrid.C1FlexGrid
End Class

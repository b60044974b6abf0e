<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNewScheme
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
        Me.chkNSE = New CheckBox
        Me.chkBSE = New CheckBox
        Me.txtCodeName = New TextBox
        Me.Grid1 = New DataGridView
        Me.cmdOk = New Button
        Me.btnCancel = New Button
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.chkNSE.Text = "NSE"
        Me.chkNSE.Checked = True
        Me.chkNSE.Location = New Point(8, 8)
        Me.chkNSE.Width = 60
        Me.chkNSE.Name = "chkNSE"
        Me.chkBSE.Text = "BSE"
        Me.chkBSE.Checked = True
        Me.chkBSE.Location = New Point(72, 8)
        Me.chkBSE.Width = 60
        Me.chkBSE.Name = "chkBSE"
        Me.txtCodeName.Location = New Point(136, 8)
        Me.txtCodeName.Width = 200
        Me.txtCodeName.Name = "txtCodeName"
        Me.Grid1.Location = New Point(8, 36)
        Me.Grid1.Size = New Size(460, 300)
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.ReadOnly = True
        Me.Grid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.Name = "Grid1"
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.Location = New Point(312, 344)
        Me.cmdOk.Name = "cmdOk"
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.Location = New Point(393, 344)
        Me.btnCancel.Name = "btnCancel"
        Me.Name = "frmNewScheme"
        Me.Text = "Add Scheme"
        Me.ClientSize = New Size(476, 376)
        Me.Controls.AddRange(New Control() {Me.chkNSE, Me.chkBSE, Me.txtCodeName, Me.Grid1, Me.cmdOk, Me.btnCancel})
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.btnCancel
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents chkNSE As CheckBox
    Friend WithEvents chkBSE As CheckBox
    Friend WithEvents txtCodeName As TextBox
    Friend WithEvents Grid1 As DataGridView
    Friend WithEvents cmdOk As Button
    Friend WithEvents btnCancel As Button
End Class

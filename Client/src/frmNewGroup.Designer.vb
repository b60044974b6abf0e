<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewGroup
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
        Me.lblGroupName = New System.Windows.Forms.Label
        Me.lblScope = New System.Windows.Forms.Label
        Me.OptPublic = New System.Windows.Forms.RadioButton
        Me.optPrivate = New System.Windows.Forms.RadioButton
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.quavotraGroupName = New QUAVOTRA
        Me.SuspendLayout()
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.Location = New System.Drawing.Point(6, 12)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(73, 13)
        Me.lblGroupName.TabIndex = 0
        Me.lblGroupName.Text = "Group Name :"
        '
        'lblScope
        '
        Me.lblScope.AutoSize = True
        Me.lblScope.Location = New System.Drawing.Point(6, 40)
        Me.lblScope.Name = "lblScope"
        Me.lblScope.Size = New System.Drawing.Size(44, 13)
        Me.lblScope.TabIndex = 2
        Me.lblScope.Text = "Scope :"
        '
        'OptPublic
        '
        Me.OptPublic.AutoSize = True
        Me.OptPublic.Enabled = False
        Me.OptPublic.Location = New System.Drawing.Point(85, 38)
        Me.OptPublic.Name = "OptPublic"
        Me.OptPublic.Size = New System.Drawing.Size(54, 17)
        Me.OptPublic.TabIndex = 3
        Me.OptPublic.TabStop = True
        Me.OptPublic.Text = "Public"
        Me.OptPublic.UseVisualStyleBackColor = True
        '
        'optPrivate
        '
        Me.optPrivate.AutoSize = True
        Me.optPrivate.Checked = True
        Me.optPrivate.Location = New System.Drawing.Point(145, 38)
        Me.optPrivate.Name = "optPrivate"
        Me.optPrivate.Size = New System.Drawing.Size(58, 17)
        Me.optPrivate.TabIndex = 4
        Me.optPrivate.TabStop = True
        Me.optPrivate.Text = "Private"
        Me.optPrivate.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(85, 64)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(59, 20)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(160, 64)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(59, 19)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'quavotraGroupName
        '
        Me.quavotraGroupName.AllowNegative = False
        Me.quavotraGroupName.AllowSpaces = True
        Me.quavotraGroupName.AllowSplChars = False
        Me.quavotraGroupName.CaseType = QUAVOTRA.eCase.Mixed
        Me.quavotraGroupName.DataType = QUAVOTRA.MyStringType.AlphaNumeric
        Me.quavotraGroupName.DecimalPlaces = 0
        Me.quavotraGroupName.Location = New System.Drawing.Point(85, 12)
        Me.quavotraGroupName.MaxLength = 20
        Me.quavotraGroupName.Name = "quavotraGroupName"
        Me.quavotraGroupName.Required = False
        Me.quavotraGroupName.Size = New System.Drawing.Size(135, 20)
        Me.quavotraGroupName.TabIndex = 1
        Me.quavotraGroupName.TabOnReturnKey = True
        '
        'frmNewGroup
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(232, 90)
        Me.Controls.Add(Me.quavotraGroupName)
        Me.Controls.Add(Me.lblGroupName)
        Me.Controls.Add(Me.lblScope)
        Me.Controls.Add(Me.OptPublic)
        Me.Controls.Add(Me.optPrivate)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewGroup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "New Group"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents quavotraGroupName As QUAVOTRA
    Friend WithEvents lblScope As System.Windows.Forms.Label
    Friend WithEvents OptPublic As System.Windows.Forms.RadioButton
    Friend WithEvents optPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

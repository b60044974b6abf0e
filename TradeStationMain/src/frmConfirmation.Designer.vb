<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirmation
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
        Me.btnConfirm = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtMessage = New System.Windows.Forms.RichTextBox
        Me.lblIsDuplicate = New System.Windows.Forms.Label
        Me.chkpledge = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnConfirm
        '
        Me.btnConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfirm.BackColor = System.Drawing.Color.LightGray
        Me.btnConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirm.Location = New System.Drawing.Point(251, 227)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(58, 21)
        Me.btnConfirm.TabIndex = 1
        Me.btnConfirm.Text = "&Send"
        Me.btnConfirm.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.LightGray
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(12, 227)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 22)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.BackColor = System.Drawing.Color.White
        Me.txtMessage.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.Location = New System.Drawing.Point(1, 3)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtMessage.Size = New System.Drawing.Size(319, 218)
        Me.txtMessage.TabIndex = 3
        Me.txtMessage.Text = ""
        '
        'lblIsDuplicate
        '
        Me.lblIsDuplicate.AutoSize = True
        Me.lblIsDuplicate.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblIsDuplicate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIsDuplicate.ForeColor = System.Drawing.Color.Red
        Me.lblIsDuplicate.Location = New System.Drawing.Point(409, 5)
        Me.lblIsDuplicate.Name = "lblIsDuplicate"
        Me.lblIsDuplicate.Size = New System.Drawing.Size(15, 15)
        Me.lblIsDuplicate.TabIndex = 4
        Me.lblIsDuplicate.Text = "D"
        Me.lblIsDuplicate.Visible = False
        '
        'chkpledge
        '
        Me.chkpledge.AutoSize = True
        Me.chkpledge.Checked = True
        Me.chkpledge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkpledge.Enabled = False
        Me.chkpledge.Location = New System.Drawing.Point(12, 133)
        Me.chkpledge.Name = "chkpledge"
        Me.chkpledge.Size = New System.Drawing.Size(15, 14)
        Me.chkpledge.TabIndex = 5
        Me.chkpledge.UseVisualStyleBackColor = True
        Me.chkpledge.Visible = False
        '
        'frmConfirmation
        '
        Me.AcceptButton = Me.btnConfirm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(321, 252)
        Me.Controls.Add(Me.chkpledge)
        Me.Controls.Add(Me.lblIsDuplicate)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfirm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfirmation"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirmation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents lblIsDuplicate As System.Windows.Forms.Label
    Friend WithEvents chkpledge As System.Windows.Forms.CheckBox


End Class

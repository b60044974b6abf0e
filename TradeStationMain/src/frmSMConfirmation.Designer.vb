<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMConfirmation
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
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtAtMarket = New System.Windows.Forms.RichTextBox()
        Me.lblIsDuplicate = New System.Windows.Forms.Label()
        Me.txtStopLoss = New System.Windows.Forms.RichTextBox()
        Me.txtLimit = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'btnConfirm
        '
        Me.btnConfirm.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnConfirm.BackColor = System.Drawing.Color.White
        Me.btnConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirm.Location = New System.Drawing.Point(488, 166)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(58, 21)
        Me.btnConfirm.TabIndex = 1
        Me.btnConfirm.Text = "&Send"
        Me.btnConfirm.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(426, 166)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 22)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtAtMarket
        '
        Me.txtAtMarket.BackColor = System.Drawing.Color.White
        Me.txtAtMarket.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAtMarket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAtMarket.Location = New System.Drawing.Point(1, 3)
        Me.txtAtMarket.Name = "txtAtMarket"
        Me.txtAtMarket.ReadOnly = True
        Me.txtAtMarket.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtAtMarket.Size = New System.Drawing.Size(319, 158)
        Me.txtAtMarket.TabIndex = 3
        Me.txtAtMarket.Text = ""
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
        'txtStopLoss
        '
        Me.txtStopLoss.BackColor = System.Drawing.Color.White
        Me.txtStopLoss.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStopLoss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtStopLoss.Location = New System.Drawing.Point(326, 3)
        Me.txtStopLoss.Name = "txtStopLoss"
        Me.txtStopLoss.ReadOnly = True
        Me.txtStopLoss.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtStopLoss.Size = New System.Drawing.Size(319, 158)
        Me.txtStopLoss.TabIndex = 5
        Me.txtStopLoss.Text = ""
        '
        'txtLimit
        '
        Me.txtLimit.BackColor = System.Drawing.Color.White
        Me.txtLimit.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLimit.Location = New System.Drawing.Point(651, 3)
        Me.txtLimit.Name = "txtLimit"
        Me.txtLimit.ReadOnly = True
        Me.txtLimit.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtLimit.Size = New System.Drawing.Size(319, 158)
        Me.txtLimit.TabIndex = 6
        Me.txtLimit.Text = ""
        '
        'frmSMConfirmation
        '
        Me.AcceptButton = Me.btnConfirm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(973, 192)
        Me.Controls.Add(Me.txtLimit)
        Me.Controls.Add(Me.txtStopLoss)
        Me.Controls.Add(Me.lblIsDuplicate)
        Me.Controls.Add(Me.txtAtMarket)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfirm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSMConfirmation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirmation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAtMarket As System.Windows.Forms.RichTextBox
    Friend WithEvents lblIsDuplicate As System.Windows.Forms.Label
    Friend WithEvents txtStopLoss As System.Windows.Forms.RichTextBox
    Friend WithEvents txtLimit As System.Windows.Forms.RichTextBox
End Class

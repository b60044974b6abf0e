<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunningAccount
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.rtxtMessage = New System.Windows.Forms.RichTextBox()
        Me.optAgreeAndAuthorize = New System.Windows.Forms.RadioButton()
        Me.optDisagree = New System.Windows.Forms.RadioButton()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmbOption = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'rtxtMessage
        '
        Me.rtxtMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtxtMessage.Location = New System.Drawing.Point(0, 2)
        Me.rtxtMessage.Name = "rtxtMessage"
        Me.rtxtMessage.ReadOnly = True
        Me.rtxtMessage.Size = New System.Drawing.Size(507, 473)
        Me.rtxtMessage.TabIndex = 0
        Me.rtxtMessage.Text = ""
        '
        'optAgreeAndAuthorize
        '
        Me.optAgreeAndAuthorize.AutoSize = True
        Me.optAgreeAndAuthorize.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgreeAndAuthorize.Location = New System.Drawing.Point(8, 480)
        Me.optAgreeAndAuthorize.Name = "optAgreeAndAuthorize"
        Me.optAgreeAndAuthorize.Size = New System.Drawing.Size(154, 18)
        Me.optAgreeAndAuthorize.TabIndex = 1
        Me.optAgreeAndAuthorize.TabStop = True
        Me.optAgreeAndAuthorize.Text = "I AGREE AND AUTHORISE"
        Me.optAgreeAndAuthorize.UseVisualStyleBackColor = True
        '
        'optDisagree
        '
        Me.optDisagree.AutoSize = True
        Me.optDisagree.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDisagree.Location = New System.Drawing.Point(168, 480)
        Me.optDisagree.Name = "optDisagree"
        Me.optDisagree.Size = New System.Drawing.Size(83, 18)
        Me.optDisagree.TabIndex = 2
        Me.optDisagree.TabStop = True
        Me.optDisagree.Text = "I DISAGREE"
        Me.optDisagree.UseVisualStyleBackColor = True
        '
        'btnContinue
        '
        Me.btnContinue.Enabled = False
        Me.btnContinue.Location = New System.Drawing.Point(322, 523)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(91, 23)
        Me.btnContinue.TabIndex = 3
        Me.btnContinue.Text = "&Continue"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(419, 524)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(79, 23)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(7, 504)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(397, 13)
        Me.lblMessage.TabIndex = 5
        Me.lblMessage.Text = "I WISH TO HAVE SETTLEMENT OF MY ACCOUNT (FUNDS AND SECURITIES)"
        Me.lblMessage.Visible = False
        '
        'cmbOption
        '
        Me.cmbOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOption.FormattingEnabled = True
        Me.cmbOption.Items.AddRange(New Object() {"ONCE IN A QUARTER", "ONCE IN A MONTH"})
        Me.cmbOption.Location = New System.Drawing.Point(8, 526)
        Me.cmbOption.Name = "cmbOption"
        Me.cmbOption.Size = New System.Drawing.Size(149, 21)
        Me.cmbOption.TabIndex = 6
        Me.cmbOption.Visible = False
        '
        'frmRunningAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(510, 556)
        Me.Controls.Add(Me.cmbOption)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.optDisagree)
        Me.Controls.Add(Me.optAgreeAndAuthorize)
        Me.Controls.Add(Me.rtxtMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunningAccount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Running Account Authorization"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rtxtMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents optAgreeAndAuthorize As System.Windows.Forms.RadioButton
    Friend WithEvents optDisagree As System.Windows.Forms.RadioButton
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmbOption As System.Windows.Forms.ComboBox
End Class

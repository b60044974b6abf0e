<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecurityQuestions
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
        Me.gbSecurityQ = New System.Windows.Forms.GroupBox
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnsubmit = New System.Windows.Forms.Button
        Me.gbque1 = New System.Windows.Forms.GroupBox
        Me.rdbopt4 = New System.Windows.Forms.RadioButton
        Me.rdbopt3 = New System.Windows.Forms.RadioButton
        Me.rdbopt2 = New System.Windows.Forms.RadioButton
        Me.rdbopt1 = New System.Windows.Forms.RadioButton
        Me.lblVerifyQ = New System.Windows.Forms.Label
        Me.lblQuestions = New System.Windows.Forms.Label
        Me.lblClientCode = New System.Windows.Forms.Label
        Me.lblQnumber = New System.Windows.Forms.Label
        Me.btnClientcode = New System.Windows.Forms.Button
        Me.txtClientCode = New System.Windows.Forms.TextBox
        Me.lblmsg = New System.Windows.Forms.Label
        Me.gbSecurityQ.SuspendLayout()
        Me.gbque1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSecurityQ
        '
        Me.gbSecurityQ.Controls.Add(Me.btnNext)
        Me.gbSecurityQ.Controls.Add(Me.btnsubmit)
        Me.gbSecurityQ.Controls.Add(Me.gbque1)
        Me.gbSecurityQ.Controls.Add(Me.lblVerifyQ)
        Me.gbSecurityQ.Controls.Add(Me.lblQuestions)
        Me.gbSecurityQ.Controls.Add(Me.lblClientCode)
        Me.gbSecurityQ.Controls.Add(Me.lblQnumber)
        Me.gbSecurityQ.Location = New System.Drawing.Point(9, 34)
        Me.gbSecurityQ.Name = "gbSecurityQ"
        Me.gbSecurityQ.Size = New System.Drawing.Size(635, 237)
        Me.gbSecurityQ.TabIndex = 21
        Me.gbSecurityQ.TabStop = False
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(478, 206)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 17
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnsubmit
        '
        Me.btnsubmit.Location = New System.Drawing.Point(554, 206)
        Me.btnsubmit.Name = "btnsubmit"
        Me.btnsubmit.Size = New System.Drawing.Size(75, 23)
        Me.btnsubmit.TabIndex = 16
        Me.btnsubmit.Text = "Submit"
        Me.btnsubmit.UseVisualStyleBackColor = True
        '
        'gbque1
        '
        Me.gbque1.Controls.Add(Me.rdbopt4)
        Me.gbque1.Controls.Add(Me.rdbopt3)
        Me.gbque1.Controls.Add(Me.rdbopt2)
        Me.gbque1.Controls.Add(Me.rdbopt1)
        Me.gbque1.Location = New System.Drawing.Point(9, 59)
        Me.gbque1.Name = "gbque1"
        Me.gbque1.Size = New System.Drawing.Size(620, 149)
        Me.gbque1.TabIndex = 15
        Me.gbque1.TabStop = False
        Me.gbque1.Text = "Option"
        '
        'rdbopt4
        '
        Me.rdbopt4.AutoSize = True
        Me.rdbopt4.Location = New System.Drawing.Point(7, 107)
        Me.rdbopt4.Name = "rdbopt4"
        Me.rdbopt4.Size = New System.Drawing.Size(49, 17)
        Me.rdbopt4.TabIndex = 3
        Me.rdbopt4.Text = "Ans4"
        Me.rdbopt4.UseVisualStyleBackColor = True
        '
        'rdbopt3
        '
        Me.rdbopt3.AutoSize = True
        Me.rdbopt3.Location = New System.Drawing.Point(7, 75)
        Me.rdbopt3.Name = "rdbopt3"
        Me.rdbopt3.Size = New System.Drawing.Size(49, 17)
        Me.rdbopt3.TabIndex = 2
        Me.rdbopt3.Text = "Ans3"
        Me.rdbopt3.UseVisualStyleBackColor = True
        '
        'rdbopt2
        '
        Me.rdbopt2.AutoSize = True
        Me.rdbopt2.Location = New System.Drawing.Point(7, 46)
        Me.rdbopt2.Name = "rdbopt2"
        Me.rdbopt2.Size = New System.Drawing.Size(49, 17)
        Me.rdbopt2.TabIndex = 1
        Me.rdbopt2.Text = "Ans2"
        Me.rdbopt2.UseVisualStyleBackColor = True
        '
        'rdbopt1
        '
        Me.rdbopt1.AutoSize = True
        Me.rdbopt1.Location = New System.Drawing.Point(8, 18)
        Me.rdbopt1.Name = "rdbopt1"
        Me.rdbopt1.Size = New System.Drawing.Size(49, 17)
        Me.rdbopt1.TabIndex = 0
        Me.rdbopt1.Text = "Ans1"
        Me.rdbopt1.UseVisualStyleBackColor = True
        '
        'lblVerifyQ
        '
        Me.lblVerifyQ.AutoSize = True
        Me.lblVerifyQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerifyQ.Location = New System.Drawing.Point(210, 13)
        Me.lblVerifyQ.Name = "lblVerifyQ"
        Me.lblVerifyQ.Size = New System.Drawing.Size(131, 13)
        Me.lblVerifyQ.TabIndex = 14
        Me.lblVerifyQ.Text = "Verification Questions"
        '
        'lblQuestions
        '
        Me.lblQuestions.AutoSize = True
        Me.lblQuestions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestions.Location = New System.Drawing.Point(32, 35)
        Me.lblQuestions.Name = "lblQuestions"
        Me.lblQuestions.Size = New System.Drawing.Size(0, 13)
        Me.lblQuestions.TabIndex = 15
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientCode.Location = New System.Drawing.Point(376, 13)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(68, 13)
        Me.lblClientCode.TabIndex = 13
        Me.lblClientCode.Text = "ClientCode"
        '
        'lblQnumber
        '
        Me.lblQnumber.AutoSize = True
        Me.lblQnumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQnumber.Location = New System.Drawing.Point(12, 39)
        Me.lblQnumber.Name = "lblQnumber"
        Me.lblQnumber.Size = New System.Drawing.Size(14, 13)
        Me.lblQnumber.TabIndex = 14
        Me.lblQnumber.Text = "1"
        Me.lblQnumber.Visible = False
        '
        'btnClientcode
        '
        Me.btnClientcode.Location = New System.Drawing.Point(380, 17)
        Me.btnClientcode.Name = "btnClientcode"
        Me.btnClientcode.Size = New System.Drawing.Size(75, 23)
        Me.btnClientcode.TabIndex = 24
        Me.btnClientcode.Text = "Submit"
        Me.btnClientcode.UseVisualStyleBackColor = True
        '
        'txtClientCode
        '
        Me.txtClientCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClientCode.Location = New System.Drawing.Point(227, 18)
        Me.txtClientCode.Name = "txtClientCode"
        Me.txtClientCode.Size = New System.Drawing.Size(111, 20)
        Me.txtClientCode.TabIndex = 23
        Me.txtClientCode.Text = " "
        '
        'lblmsg
        '
        Me.lblmsg.AutoSize = True
        Me.lblmsg.BackColor = System.Drawing.SystemColors.Window
        Me.lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmsg.ForeColor = System.Drawing.Color.Maroon
        Me.lblmsg.Location = New System.Drawing.Point(102, 4)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(439, 13)
        Me.lblmsg.TabIndex = 22
        Me.lblmsg.Text = "Callee no is not register with us. Please enter The clientcode for verification"
        '
        'SecurityQuestions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 286)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClientcode)
        Me.Controls.Add(Me.txtClientCode)
        Me.Controls.Add(Me.lblmsg)
        Me.Controls.Add(Me.gbSecurityQ)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "SecurityQuestions"
        Me.Text = "SecurityQuestions"
        Me.gbSecurityQ.ResumeLayout(False)
        Me.gbSecurityQ.PerformLayout()
        Me.gbque1.ResumeLayout(False)
        Me.gbque1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbSecurityQ As System.Windows.Forms.GroupBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnsubmit As System.Windows.Forms.Button
    Friend WithEvents gbque1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbopt4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbopt3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbopt2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbopt1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblVerifyQ As System.Windows.Forms.Label
    Friend WithEvents lblQuestions As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents lblQnumber As System.Windows.Forms.Label
    Friend WithEvents btnClientcode As System.Windows.Forms.Button
    Friend WithEvents txtClientCode As System.Windows.Forms.TextBox
    Friend WithEvents lblmsg As System.Windows.Forms.Label
End Class

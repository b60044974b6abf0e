<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAspectAgentLogin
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
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblPortal = New System.Windows.Forms.Label()
        Me.lblusername = New System.Windows.Forms.Label()
        Me.lbldomain = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.RichTextBox()
        Me.QuavotraDomain = New TradeStationMain.QUAVOTRA()
        Me.QuavotraUserName = New TradeStationMain.QUAVOTRA()
        Me.QuavotraPortalName = New TradeStationMain.QUAVOTRA()
        Me.SuspendLayout()
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(59, 96)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(60, 23)
        Me.btnLogin.TabIndex = 3
        Me.btnLogin.Text = "Login"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(125, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblPortal
        '
        Me.lblPortal.AutoSize = True
        Me.lblPortal.Location = New System.Drawing.Point(14, 11)
        Me.lblPortal.Name = "lblPortal"
        Me.lblPortal.Size = New System.Drawing.Size(40, 13)
        Me.lblPortal.TabIndex = 5
        Me.lblPortal.Text = "Portal :"
        '
        'lblusername
        '
        Me.lblusername.AutoSize = True
        Me.lblusername.Location = New System.Drawing.Point(14, 37)
        Me.lblusername.Name = "lblusername"
        Me.lblusername.Size = New System.Drawing.Size(66, 13)
        Me.lblusername.TabIndex = 6
        Me.lblusername.Text = "User Name :"
        '
        'lbldomain
        '
        Me.lbldomain.AutoSize = True
        Me.lbldomain.Location = New System.Drawing.Point(14, 63)
        Me.lbldomain.Name = "lbldomain"
        Me.lbldomain.Size = New System.Drawing.Size(49, 13)
        Me.lbldomain.TabIndex = 7
        Me.lbldomain.Text = "Domain :"
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtMessage.Location = New System.Drawing.Point(0, 120)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.Size = New System.Drawing.Size(321, 67)
        Me.txtMessage.TabIndex = 11
        Me.txtMessage.Text = ""
        '
        'QuavotraDomain
        '
        Me.QuavotraDomain.AllowNegative = False
        Me.QuavotraDomain.AllowSpaces = False
        Me.QuavotraDomain.AllowSplChars = False
        Me.QuavotraDomain.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraDomain.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.QuavotraDomain.DecimalPlaces = 0
        Me.QuavotraDomain.Location = New System.Drawing.Point(85, 61)
        Me.QuavotraDomain.Name = "QuavotraDomain"
        Me.QuavotraDomain.Required = False
        Me.QuavotraDomain.Size = New System.Drawing.Size(100, 20)
        Me.QuavotraDomain.TabIndex = 2
        Me.QuavotraDomain.TabOnReturnKey = True
        '
        'QuavotraUserName
        '
        Me.QuavotraUserName.AllowNegative = False
        Me.QuavotraUserName.AllowSpaces = False
        Me.QuavotraUserName.AllowSplChars = False
        Me.QuavotraUserName.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraUserName.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.QuavotraUserName.DecimalPlaces = 0
        Me.QuavotraUserName.Location = New System.Drawing.Point(85, 35)
        Me.QuavotraUserName.Name = "QuavotraUserName"
        Me.QuavotraUserName.Required = False
        Me.QuavotraUserName.Size = New System.Drawing.Size(100, 20)
        Me.QuavotraUserName.TabIndex = 1
        Me.QuavotraUserName.TabOnReturnKey = True
        '
        'QuavotraPortalName
        '
        Me.QuavotraPortalName.AllowNegative = False
        Me.QuavotraPortalName.AllowSpaces = False
        Me.QuavotraPortalName.AllowSplChars = False
        Me.QuavotraPortalName.CaseType = TradeStationMain.QUAVOTRA.eCase.Mixed
        Me.QuavotraPortalName.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.QuavotraPortalName.DecimalPlaces = 0
        Me.QuavotraPortalName.Location = New System.Drawing.Point(85, 9)
        Me.QuavotraPortalName.Name = "QuavotraPortalName"
        Me.QuavotraPortalName.Required = False
        Me.QuavotraPortalName.Size = New System.Drawing.Size(100, 20)
        Me.QuavotraPortalName.TabIndex = 0
        Me.QuavotraPortalName.TabOnReturnKey = True
        '
        'frmAspectAgentLogin
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(322, 188)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lbldomain)
        Me.Controls.Add(Me.lblusername)
        Me.Controls.Add(Me.lblPortal)
        Me.Controls.Add(Me.QuavotraDomain)
        Me.Controls.Add(Me.QuavotraUserName)
        Me.Controls.Add(Me.QuavotraPortalName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnLogin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAspectAgentLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Agent Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents QuavotraPortalName As QUAVOTRA
    Friend WithEvents QuavotraUserName As QUAVOTRA
    Friend WithEvents QuavotraDomain As QUAVOTRA
    Friend WithEvents lblPortal As System.Windows.Forms.Label
    Friend WithEvents lblusername As System.Windows.Forms.Label
    Friend WithEvents lbldomain As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.RichTextBox
End Class

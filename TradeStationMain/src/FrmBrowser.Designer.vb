<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrowser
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
        Me.atbclientcode = New Bidder.QUAVOTRA()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'atbclientcode
        '
        Me.atbclientcode.AllowNegative = False
        Me.atbclientcode.AllowSpaces = False
        Me.atbclientcode.AllowSplChars = False
        Me.atbclientcode.CaseType = Bidder.QUAVOTRA.eCase.UPPER
        Me.atbclientcode.DataType = Bidder.QUAVOTRA.MyStringType.None
        Me.atbclientcode.DecimalPlaces = CType(0, Short)
        Me.atbclientcode.Location = New System.Drawing.Point(70, 5)
        Me.atbclientcode.Name = "atbclientcode"
        Me.atbclientcode.Required = False
        Me.atbclientcode.Size = New System.Drawing.Size(100, 20)
        Me.atbclientcode.TabIndex = 19
        Me.atbclientcode.TabOnReturnKey = True
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(175, 4)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(65, 20)
        Me.btnShow.TabIndex = 18
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Location = New System.Drawing.Point(5, 10)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(67, 13)
        Me.lblClientCode.TabIndex = 17
        Me.lblClientCode.Text = "Client Code :"
        '
        'FrmBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 611)
        Me.Controls.Add(Me.atbclientcode)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.lblClientCode)
        Me.Name = "FrmBrowser"
        Me.ShowIcon = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents atbclientcode As Bidder.QUAVOTRA
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
End Class

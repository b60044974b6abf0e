<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmwebBrowser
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmwebBrowser))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.WebDisplay = New System.Windows.Forms.WebBrowser()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.quavotraClientCode = New TradeStationMain.QUAVOTRA()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'WebDisplay
        '
        Me.WebDisplay.Location = New System.Drawing.Point(0, 25)
        Me.WebDisplay.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebDisplay.Name = "WebDisplay"
        Me.WebDisplay.Size = New System.Drawing.Size(789, 444)
        Me.WebDisplay.TabIndex = 7
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.Location = New System.Drawing.Point(4, 4)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(67, 13)
        Me.lblClientCode.TabIndex = 8
        Me.lblClientCode.Text = "Client Code :"
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(174, 2)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(65, 20)
        Me.btnShow.TabIndex = 10
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'quavotraClientCode
        '
        Me.quavotraClientCode.AllowNegative = False
        Me.quavotraClientCode.AllowSpaces = False
        Me.quavotraClientCode.AllowSplChars = False
        Me.quavotraClientCode.CaseType = TradeStationMain.QUAVOTRA.eCase.UPPER
        Me.quavotraClientCode.DataType = TradeStationMain.QUAVOTRA.MyStringType.None
        Me.quavotraClientCode.DecimalPlaces = 0
        Me.quavotraClientCode.Location = New System.Drawing.Point(70, 2)
        Me.quavotraClientCode.MaxLength = 15
        Me.quavotraClientCode.Name = "quavotraClientCode"
        Me.quavotraClientCode.Required = False
        Me.quavotraClientCode.Size = New System.Drawing.Size(98, 20)
        Me.quavotraClientCode.TabIndex = 9
        Me.quavotraClientCode.TabOnReturnKey = True
        '
        'frmwebBrowser
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(790, 470)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.quavotraClientCode)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.WebDisplay)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmwebBrowser"
        Me.ShowIcon = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents WebDisplay As System.Windows.Forms.WebBrowser
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents quavotraClientCode As TradeStationMain.QUAVOTRA
    Friend WithEvents btnShow As System.Windows.Forms.Button
End Class

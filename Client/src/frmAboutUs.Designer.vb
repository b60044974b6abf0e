<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutUs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutUs))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblInteractiveIP = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblInteractiveIP1 = New System.Windows.Forms.Label()
        Me.lblBroadcastIP1 = New System.Windows.Forms.Label()
        Me.lblApplicationPath = New System.Windows.Forms.Label()
        Me.txtAppPath = New System.Windows.Forms.TextBox()
        Me.lblIISServer = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(170, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(182, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Trader Terminal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(183, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "2005 SolroRia"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(183, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "All rights reserved"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(183, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Version :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(231, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "1.0.0.0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(16, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(303, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Warning : This Computer program is protected by Copyright law"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(17, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(307, 39)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(244, 177)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 22)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Location = New System.Drawing.Point(8, 158)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 8)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'lblInteractiveIP
        '
        Me.lblInteractiveIP.AutoSize = True
        Me.lblInteractiveIP.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractiveIP.Location = New System.Drawing.Point(17, 177)
        Me.lblInteractiveIP.Name = "lblInteractiveIP"
        Me.lblInteractiveIP.Size = New System.Drawing.Size(76, 13)
        Me.lblInteractiveIP.TabIndex = 11
        Me.lblInteractiveIP.Text = "Interactive IP :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(17, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "BroadCast IP :"
        '
        'lblInteractiveIP1
        '
        Me.lblInteractiveIP1.AutoSize = True
        Me.lblInteractiveIP1.BackColor = System.Drawing.Color.Transparent
        Me.lblInteractiveIP1.Location = New System.Drawing.Point(95, 178)
        Me.lblInteractiveIP1.Name = "lblInteractiveIP1"
        Me.lblInteractiveIP1.Size = New System.Drawing.Size(0, 13)
        Me.lblInteractiveIP1.TabIndex = 13
        '
        'lblBroadcastIP1
        '
        Me.lblBroadcastIP1.AutoSize = True
        Me.lblBroadcastIP1.BackColor = System.Drawing.Color.Transparent
        Me.lblBroadcastIP1.Location = New System.Drawing.Point(95, 199)
        Me.lblBroadcastIP1.Name = "lblBroadcastIP1"
        Me.lblBroadcastIP1.Size = New System.Drawing.Size(0, 13)
        Me.lblBroadcastIP1.TabIndex = 14
        '
        'lblApplicationPath
        '
        Me.lblApplicationPath.AutoSize = True
        Me.lblApplicationPath.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationPath.Location = New System.Drawing.Point(18, 243)
        Me.lblApplicationPath.Name = "lblApplicationPath"
        Me.lblApplicationPath.Size = New System.Drawing.Size(69, 13)
        Me.lblApplicationPath.TabIndex = 15
        Me.lblApplicationPath.Text = "App. Path    :"
        '
        'txtAppPath
        '
        Me.txtAppPath.BackColor = System.Drawing.Color.White
        Me.txtAppPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAppPath.Location = New System.Drawing.Point(76, 244)
        Me.txtAppPath.Multiline = True
        Me.txtAppPath.Name = "txtAppPath"
        Me.txtAppPath.ReadOnly = True
        Me.txtAppPath.Size = New System.Drawing.Size(251, 39)
        Me.txtAppPath.TabIndex = 16
        '
        'lblIISServer
        '
        Me.lblIISServer.AutoSize = True
        Me.lblIISServer.Location = New System.Drawing.Point(18, 218)
        Me.lblIISServer.Name = "lblIISServer"
        Me.lblIISServer.Size = New System.Drawing.Size(39, 13)
        Me.lblIISServer.TabIndex = 17
        Me.lblIISServer.Text = "IIS IP :"
        '
        'frmAboutUs
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(339, 294)
        Me.Controls.Add(Me.lblIISServer)
        Me.Controls.Add(Me.txtAppPath)
        Me.Controls.Add(Me.lblApplicationPath)
        Me.Controls.Add(Me.lblBroadcastIP1)
        Me.Controls.Add(Me.lblInteractiveIP1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblInteractiveIP)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutUs"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Us"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInteractiveIP As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblInteractiveIP1 As System.Windows.Forms.Label
    Friend WithEvents lblBroadcastIP1 As System.Windows.Forms.Label
    Friend WithEvents lblApplicationPath As System.Windows.Forms.Label
    Friend WithEvents txtAppPath As System.Windows.Forms.TextBox
    Friend WithEvents lblIISServer As System.Windows.Forms.Label
End Class

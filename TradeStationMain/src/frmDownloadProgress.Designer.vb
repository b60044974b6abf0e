<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadProgress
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
        Me.components = New System.ComponentModel.Container()
        Me.Cmdok = New System.Windows.Forms.Button()
        Me.LblTopMsg1 = New System.Windows.Forms.Label()
        Me.lblInstalling = New System.Windows.Forms.Label()
        Me.LblDownloading = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LblBotmsg1 = New System.Windows.Forms.Label()
        Me.TimeDownload = New System.Windows.Forms.Timer(Me.components)
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.TimeInstalling = New System.Windows.Forms.Timer(Me.components)
        Me.lblUrl = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'Cmdok
        '
        Me.Cmdok.Location = New System.Drawing.Point(380, 171)
        Me.Cmdok.Name = "Cmdok"
        Me.Cmdok.Size = New System.Drawing.Size(83, 23)
        Me.Cmdok.TabIndex = 60
        Me.Cmdok.Text = "OK"
        Me.Cmdok.UseVisualStyleBackColor = True
        '
        'LblTopMsg1
        '
        Me.LblTopMsg1.AutoSize = True
        Me.LblTopMsg1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTopMsg1.Location = New System.Drawing.Point(14, 89)
        Me.LblTopMsg1.Name = "LblTopMsg1"
        Me.LblTopMsg1.Size = New System.Drawing.Size(172, 15)
        Me.LblTopMsg1.TabIndex = 58
        Me.LblTopMsg1.Text = "Please wait while we update..."
        '
        'lblInstalling
        '
        Me.lblInstalling.AutoSize = True
        Me.lblInstalling.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstalling.Location = New System.Drawing.Point(220, 180)
        Me.lblInstalling.Name = "lblInstalling"
        Me.lblInstalling.Size = New System.Drawing.Size(108, 14)
        Me.lblInstalling.TabIndex = 57
        Me.lblInstalling.Text = "00:00:00: Installing...."
        '
        'LblDownloading
        '
        Me.LblDownloading.AutoSize = True
        Me.LblDownloading.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDownloading.Location = New System.Drawing.Point(220, 194)
        Me.LblDownloading.Name = "LblDownloading"
        Me.LblDownloading.Size = New System.Drawing.Size(127, 14)
        Me.LblDownloading.TabIndex = 56
        Me.LblDownloading.Text = "00:00:00: Downloading..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Lime
        Me.ProgressBar1.Location = New System.Drawing.Point(17, 107)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(436, 21)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 55
        Me.ProgressBar1.Visible = False
        '
        'LblBotmsg1
        '
        Me.LblBotmsg1.AutoSize = True
        Me.LblBotmsg1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBotmsg1.Location = New System.Drawing.Point(10, 126)
        Me.LblBotmsg1.Name = "LblBotmsg1"
        Me.LblBotmsg1.Size = New System.Drawing.Size(402, 14)
        Me.LblBotmsg1.TabIndex = 52
        Me.LblBotmsg1.Text = "If you still have a problem while updating, you can use the following link to upd" & _
    "ate "
        '
        'TimeDownload
        '
        Me.TimeDownload.Enabled = True
        Me.TimeDownload.Interval = 1000
        '
        'LblVersion
        '
        Me.LblVersion.AutoSize = True
        Me.LblVersion.BackColor = System.Drawing.Color.Transparent
        Me.LblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.Location = New System.Drawing.Point(372, 25)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(80, 14)
        Me.LblVersion.TabIndex = 62
        Me.LblVersion.Text = "Version 1.0.0.0"
        '
        'TimeInstalling
        '
        Me.TimeInstalling.Enabled = True
        Me.TimeInstalling.Interval = 1000
        '
        'lblUrl
        '
        Me.lblUrl.AutoSize = True
        Me.lblUrl.LinkColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(91, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblUrl.Location = New System.Drawing.Point(5, 142)
        Me.lblUrl.Name = "lblUrl"
        Me.lblUrl.Size = New System.Drawing.Size(0, 13)
        Me.lblUrl.TabIndex = 54
        Me.lblUrl.Visible = False
        '
        'frmDownloadProgress
        '
        Me.AcceptButton = Me.Cmdok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(480, 246)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.Cmdok)
        Me.Controls.Add(Me.LblTopMsg1)
        Me.Controls.Add(Me.lblInstalling)
        Me.Controls.Add(Me.LblDownloading)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblUrl)
        Me.Controls.Add(Me.LblBotmsg1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDownloadProgress"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "evrera Trade Station"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmdok As System.Windows.Forms.Button
    Friend WithEvents LblTopMsg1 As System.Windows.Forms.Label
    Friend WithEvents lblInstalling As System.Windows.Forms.Label
    Friend WithEvents LblDownloading As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LblBotmsg1 As System.Windows.Forms.Label
    Friend WithEvents TimeDownload As System.Windows.Forms.Timer
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents TimeInstalling As System.Windows.Forms.Timer
    Friend WithEvents lblUrl As System.Windows.Forms.LinkLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncrementalDownload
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblDownloadMess = New System.Windows.Forms.Label()
        Me.lblNSECash = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(138, 98)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(285, 17)
        Me.ProgressBar1.TabIndex = 3
        '
        'lblDownloadMess
        '
        Me.lblDownloadMess.AutoSize = True
        Me.lblDownloadMess.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadMess.Location = New System.Drawing.Point(12, 62)
        Me.lblDownloadMess.Name = "lblDownloadMess"
        Me.lblDownloadMess.Size = New System.Drawing.Size(295, 16)
        Me.lblDownloadMess.TabIndex = 4
        Me.lblDownloadMess.Text = "Please wait while we update your scrip master....."
        '
        'lblNSECash
        '
        Me.lblNSECash.AutoSize = True
        Me.lblNSECash.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNSECash.Location = New System.Drawing.Point(12, 98)
        Me.lblNSECash.Name = "lblNSECash"
        Me.lblNSECash.Size = New System.Drawing.Size(120, 16)
        Me.lblNSECash.TabIndex = 6
        Me.lblNSECash.Text = "Cash (NSE + BSE)"
        '
        'frmIncrementalDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 143)
        Me.Controls.Add(Me.lblNSECash)
        Me.Controls.Add(Me.lblDownloadMess)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIncrementalDownload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Incremental Download"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDownloadMess As System.Windows.Forms.Label
    Friend WithEvents lblNSECash As System.Windows.Forms.Label
End Class

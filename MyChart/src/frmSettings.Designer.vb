<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.picBackground = New System.Windows.Forms.PictureBox()
        Me.picLines = New System.Windows.Forms.PictureBox()
        Me.picGridlines = New System.Windows.Forms.PictureBox()
        Me.picStudies = New System.Windows.Forms.PictureBox()
        Me.picUpColor = New System.Windows.Forms.PictureBox()
        Me.picDowncolor = New System.Windows.Forms.PictureBox()
        Me.picVolume = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.picTextColor = New System.Windows.Forms.PictureBox()
        Me.cDialog = New System.Windows.Forms.ColorDialog()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGridlines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStudies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUpColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDowncolor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTextColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Chart Background"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Lines and Line Drawings"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Grid Lines"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Technical Studies"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 157)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Price Up Color"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Price Down Color"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Volume Bars Color"
        '
        'picBackground
        '
        Me.picBackground.BackColor = System.Drawing.Color.Black
        Me.picBackground.Location = New System.Drawing.Point(139, 8)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(106, 19)
        Me.picBackground.TabIndex = 14
        Me.picBackground.TabStop = False
        '
        'picLines
        '
        Me.picLines.BackColor = System.Drawing.Color.GreenYellow
        Me.picLines.Location = New System.Drawing.Point(139, 67)
        Me.picLines.Name = "picLines"
        Me.picLines.Size = New System.Drawing.Size(106, 19)
        Me.picLines.TabIndex = 15
        Me.picLines.TabStop = False
        '
        'picGridlines
        '
        Me.picGridlines.BackColor = System.Drawing.Color.DimGray
        Me.picGridlines.Location = New System.Drawing.Point(139, 96)
        Me.picGridlines.Name = "picGridlines"
        Me.picGridlines.Size = New System.Drawing.Size(106, 19)
        Me.picGridlines.TabIndex = 16
        Me.picGridlines.TabStop = False
        '
        'picStudies
        '
        Me.picStudies.BackColor = System.Drawing.Color.White
        Me.picStudies.Location = New System.Drawing.Point(139, 125)
        Me.picStudies.Name = "picStudies"
        Me.picStudies.Size = New System.Drawing.Size(106, 19)
        Me.picStudies.TabIndex = 17
        Me.picStudies.TabStop = False
        '
        'picUpColor
        '
        Me.picUpColor.BackColor = System.Drawing.Color.Lime
        Me.picUpColor.Location = New System.Drawing.Point(139, 152)
        Me.picUpColor.Name = "picUpColor"
        Me.picUpColor.Size = New System.Drawing.Size(106, 19)
        Me.picUpColor.TabIndex = 18
        Me.picUpColor.TabStop = False
        '
        'picDowncolor
        '
        Me.picDowncolor.BackColor = System.Drawing.Color.Red
        Me.picDowncolor.Location = New System.Drawing.Point(139, 179)
        Me.picDowncolor.Name = "picDowncolor"
        Me.picDowncolor.Size = New System.Drawing.Size(106, 19)
        Me.picDowncolor.TabIndex = 19
        Me.picDowncolor.TabStop = False
        '
        'picVolume
        '
        Me.picVolume.BackColor = System.Drawing.Color.Blue
        Me.picVolume.Location = New System.Drawing.Point(139, 206)
        Me.picVolume.Name = "picVolume"
        Me.picVolume.Size = New System.Drawing.Size(106, 19)
        Me.picVolume.TabIndex = 20
        Me.picVolume.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(54, 240)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 21)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Apply"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(165, 240)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 22)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Text Color"
        '
        'picTextColor
        '
        Me.picTextColor.BackColor = System.Drawing.Color.White
        Me.picTextColor.Location = New System.Drawing.Point(139, 37)
        Me.picTextColor.Name = "picTextColor"
        Me.picTextColor.Size = New System.Drawing.Size(106, 19)
        Me.picTextColor.TabIndex = 24
        Me.picTextColor.TabStop = False
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(262, 267)
        Me.ControlBox = False
        Me.Controls.Add(Me.picTextColor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.picVolume)
        Me.Controls.Add(Me.picDowncolor)
        Me.Controls.Add(Me.picUpColor)
        Me.Controls.Add(Me.picStudies)
        Me.Controls.Add(Me.picGridlines)
        Me.Controls.Add(Me.picLines)
        Me.Controls.Add(Me.picBackground)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Display Properties"
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGridlines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStudies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUpColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDowncolor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTextColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox
    Friend WithEvents picLines As System.Windows.Forms.PictureBox
    Friend WithEvents picGridlines As System.Windows.Forms.PictureBox
    Friend WithEvents picStudies As System.Windows.Forms.PictureBox
    Friend WithEvents picUpColor As System.Windows.Forms.PictureBox
    Friend WithEvents picDowncolor As System.Windows.Forms.PictureBox
    Friend WithEvents picVolume As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents picTextColor As System.Windows.Forms.PictureBox
    Friend WithEvents cDialog As System.Windows.Forms.ColorDialog
End Class

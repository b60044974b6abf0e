<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScripAdd
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmbExch = New System.Windows.Forms.ComboBox
        Me.CmbExchType = New System.Windows.Forms.ComboBox
        Me.TxtScripName = New System.Windows.Forms.TextBox
        Me.CmbSeries = New System.Windows.Forms.ComboBox
        Me.TxtScripCode = New System.Windows.Forms.TextBox
        Me.CmbInstrument = New System.Windows.Forms.ComboBox
        Me.CmbExpiry = New System.Windows.Forms.ComboBox
        Me.CmbStrikeRate = New System.Windows.Forms.ComboBox
        Me.CmbOptionType = New System.Windows.Forms.ComboBox
        Me.TxtDerivScripName = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Add Scrip >>"
        '
        'CmbExch
        '
        Me.CmbExch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbExch.FormattingEnabled = True
        Me.CmbExch.Location = New System.Drawing.Point(92, 3)
        Me.CmbExch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbExch.Name = "CmbExch"
        Me.CmbExch.Size = New System.Drawing.Size(48, 21)
        Me.CmbExch.TabIndex = 1
        '
        'CmbExchType
        '
        Me.CmbExchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbExchType.FormattingEnabled = True
        Me.CmbExchType.Location = New System.Drawing.Point(147, 3)
        Me.CmbExchType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbExchType.Name = "CmbExchType"
        Me.CmbExchType.Size = New System.Drawing.Size(96, 21)
        Me.CmbExchType.TabIndex = 2
        '
        'TxtScripName
        '
        Me.TxtScripName.AcceptsReturn = True
        Me.TxtScripName.Location = New System.Drawing.Point(249, 2)
        Me.TxtScripName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.TxtScripName.Name = "TxtScripName"
        Me.TxtScripName.Size = New System.Drawing.Size(97, 20)
        Me.TxtScripName.TabIndex = 3
        '
        'CmbSeries
        '
        Me.CmbSeries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSeries.FormattingEnabled = True
        Me.CmbSeries.Location = New System.Drawing.Point(356, 3)
        Me.CmbSeries.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbSeries.Name = "CmbSeries"
        Me.CmbSeries.Size = New System.Drawing.Size(43, 21)
        Me.CmbSeries.TabIndex = 4
        '
        'TxtScripCode
        '
        Me.TxtScripCode.AcceptsReturn = True
        Me.TxtScripCode.Enabled = False
        Me.TxtScripCode.Location = New System.Drawing.Point(404, 3)
        Me.TxtScripCode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.TxtScripCode.Name = "TxtScripCode"
        Me.TxtScripCode.Size = New System.Drawing.Size(49, 20)
        Me.TxtScripCode.TabIndex = 5
        Me.TxtScripCode.Visible = False
        '
        'CmbInstrument
        '
        Me.CmbInstrument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInstrument.FormattingEnabled = True
        Me.CmbInstrument.Location = New System.Drawing.Point(459, 3)
        Me.CmbInstrument.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbInstrument.Name = "CmbInstrument"
        Me.CmbInstrument.Size = New System.Drawing.Size(70, 21)
        Me.CmbInstrument.TabIndex = 5
        '
        'CmbExpiry
        '
        Me.CmbExpiry.FormattingEnabled = True
        Me.CmbExpiry.Location = New System.Drawing.Point(535, 3)
        Me.CmbExpiry.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbExpiry.Name = "CmbExpiry"
        Me.CmbExpiry.Size = New System.Drawing.Size(110, 21)
        Me.CmbExpiry.TabIndex = 7
        '
        'CmbStrikeRate
        '
        Me.CmbStrikeRate.FormattingEnabled = True
        Me.CmbStrikeRate.Location = New System.Drawing.Point(651, 3)
        Me.CmbStrikeRate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbStrikeRate.Name = "CmbStrikeRate"
        Me.CmbStrikeRate.Size = New System.Drawing.Size(56, 21)
        Me.CmbStrikeRate.TabIndex = 9
        '
        'CmbOptionType
        '
        Me.CmbOptionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOptionType.FormattingEnabled = True
        Me.CmbOptionType.Location = New System.Drawing.Point(714, 3)
        Me.CmbOptionType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.CmbOptionType.Name = "CmbOptionType"
        Me.CmbOptionType.Size = New System.Drawing.Size(41, 21)
        Me.CmbOptionType.TabIndex = 8
        '
        'TxtDerivScripName
        '
        Me.TxtDerivScripName.AcceptsReturn = True
        Me.TxtDerivScripName.Location = New System.Drawing.Point(248, 2)
        Me.TxtDerivScripName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.TxtDerivScripName.Name = "TxtDerivScripName"
        Me.TxtDerivScripName.Size = New System.Drawing.Size(97, 20)
        Me.TxtDerivScripName.TabIndex = 6
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(761, 3)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(36, 21)
        Me.CmdAdd.TabIndex = 10
        Me.CmdAdd.Text = "Add"
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'ScripAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.TxtDerivScripName)
        Me.Controls.Add(Me.CmbOptionType)
        Me.Controls.Add(Me.CmbStrikeRate)
        Me.Controls.Add(Me.CmbExpiry)
        Me.Controls.Add(Me.CmbInstrument)
        Me.Controls.Add(Me.TxtScripCode)
        Me.Controls.Add(Me.CmbSeries)
        Me.Controls.Add(Me.TxtScripName)
        Me.Controls.Add(Me.CmbExchType)
        Me.Controls.Add(Me.CmbExch)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ScripAdd"
        Me.Size = New System.Drawing.Size(800, 27)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbExch As System.Windows.Forms.ComboBox
    Friend WithEvents CmbExchType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtScripName As System.Windows.Forms.TextBox
    Friend WithEvents CmbSeries As System.Windows.Forms.ComboBox
    Friend WithEvents TxtScripCode As System.Windows.Forms.TextBox
    Friend WithEvents CmbInstrument As System.Windows.Forms.ComboBox
    Friend WithEvents CmbExpiry As System.Windows.Forms.ComboBox
    Friend WithEvents CmbStrikeRate As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOptionType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDerivScripName As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button

End Class

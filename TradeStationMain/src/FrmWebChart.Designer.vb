<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmWebChart
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ScripAdd1 = New ScripAdd()
        Me.PnlWebChart = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'ScripAdd1
        '
        Me.ScripAdd1.BackColor = System.Drawing.Color.Transparent
        Me.ScripAdd1.BackgroundImage = My.Resources.Resources.table_title_bg
        Me.ScripAdd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ScripAdd1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ScripAdd1.Location = New System.Drawing.Point(0, 0)
        Me.ScripAdd1.MarketAnalyasisToolVisible = False
        Me.ScripAdd1.Name = "ScripAdd1"
        Me.ScripAdd1.Size = New System.Drawing.Size(572, 27)
        Me.ScripAdd1.TabIndex = 1
        '
        'PnlWebChart
        '
        Me.PnlWebChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlWebChart.Location = New System.Drawing.Point(0, 27)
        Me.PnlWebChart.Name = "PnlWebChart"
        Me.PnlWebChart.Size = New System.Drawing.Size(572, 285)
        Me.PnlWebChart.TabIndex = 2
        '
        'FrmWebChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 312)
        Me.Controls.Add(Me.PnlWebChart)
        Me.Controls.Add(Me.ScripAdd1)
        Me.Name = "FrmWebChart"
        Me.ShowIcon = False
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ScripAdd1 As ScripAdd
    Friend WithEvents PnlWebChart As System.Windows.Forms.Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSnapQuote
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
        Me.SuspendLayout()
        '
        'frmSnapQuote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 50)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSnapQuote"
        Me.Text = "Snap Quote"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmbExch As New System.Windows.Forms.ComboBox
    Public WithEvents quavotraScripcode As New QUAVOTRA
    Public WithEvents quavotraInstrument As QUAVOTRA
    Public WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Public WithEvents cmbStrikPrice As System.Windows.Forms.ComboBox
    Public WithEvents cmbOptionType As System.Windows.Forms.ComboBox
    Public WithEvents quavotraName As New QUAVOTRA
    Public WithEvents quavotraSeries As QUAVOTRA
    Public WithEvents quavotraMarketType As New QUAVOTRA
    Public WithEvents lblBuyQty As New System.Windows.Forms.Label
    Public WithEvents lblBuyPrice As New System.Windows.Forms.Label
    Public WithEvents lblSellQty As New System.Windows.Forms.Label
    Public WithEvents lblSellPrice As New System.Windows.Forms.Label
    Public WithEvents lblCurrentPrice As New System.Windows.Forms.Label
    Public WithEvents tltTipControl As New System.Windows.Forms.ToolTip
End Class

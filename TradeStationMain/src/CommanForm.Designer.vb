Partial Class CommanForm

    '*********************************************************
    ' Init Control
    ' Name:- Variables for showing contorls on Form
    '*********************************************************
    Dim lblClientID As New System.Windows.Forms.Label
    Dim lblPANNo As New System.Windows.Forms.Label
    Dim lblDOB As New System.Windows.Forms.Label
    Dim lblMobileNo As New System.Windows.Forms.Label
    Dim lblLabels(19) As System.Windows.Forms.Label
    Dim lblLabel5 As New System.Windows.Forms.Label
    Public WithEvents cmbExch As New System.Windows.Forms.ComboBox
    Private WithEvents cmbExpiry As System.Windows.Forms.ComboBox
    Private grbGroup1 As New System.Windows.Forms.GroupBox
    Private grbGroup2 As New System.Windows.Forms.GroupBox
    Private grbGroup As New System.Windows.Forms.GroupBox
    Private quavotraClientID As New QUAVOTRA
    Private WithEvents quavotraPANNo As New QUAVOTRA
    Friend WithEvents QuavotraMclient As QUAVOTRA

    Private WithEvents quavotraMobileNo As New QUAVOTRA
    Private WithEvents quavotraGr As New QUAVOTRA
    Private dtbDOB As New System.Windows.Forms.DateTimePicker
    Private dtbFrom As System.Windows.Forms.DateTimePicker
    Private dtbTo As System.Windows.Forms.DateTimePicker
    Private quavotraSecurityDetail As System.Windows.Forms.TextBox
    Friend WithEvents QuavotraOwnerID As QUAVOTRA
    Private optCashExch(2) As System.Windows.Forms.RadioButton
    Private optCashMkt(2) As System.Windows.Forms.RadioButton
    Private optFOMkt(2) As System.Windows.Forms.RadioButton
    Private WithEvents nupFOQty As System.Windows.Forms.NumericUpDown
    Private lbl52WeekHighOn As System.Windows.Forms.Label
    Private lbl52WeekHighRate As System.Windows.Forms.Label
    Private lbl52WeekLowOn As System.Windows.Forms.Label
    Private lbl52WeekLowRate As System.Windows.Forms.Label

    Private chkCash(2) As System.Windows.Forms.CheckBox
    Private chkFO(2) As System.Windows.Forms.CheckBox

    Private WithEvents quavotraCashScrip As QUAVOTRA
    Private WithEvents quavotraCashQty As QUAVOTRA
    Private WithEvents quavotraCashDiscQty As QUAVOTRA
    Private WithEvents quavotraCashTrigPrice As QUAVOTRA
    Private WithEvents quavotraCashLimPrice As QUAVOTRA
    Private WithEvents quavotraFOInstrument As QUAVOTRA
    Private WithEvents quavotraFOScrip As QUAVOTRA
    Private WithEvents quavotraFOExpiry As QUAVOTRA
    Private WithEvents quavotraFOOptType As QUAVOTRA
    Private WithEvents quavotraFOStrikePrice As QUAVOTRA
    Private WithEvents quavotraFOTrigPrice As QUAVOTRA
    Private WithEvents quavotraFOLimPrice As QUAVOTRA
    Private WithEvents btnOk As New System.Windows.Forms.Button
    Private WithEvents btnCancel As New System.Windows.Forms.Button
    Friend WithEvents gbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblIWIN As System.Windows.Forms.Label
    Friend WithEvents lblOwnerID As System.Windows.Forms.Label
    Friend WithEvents lblMClientID As System.Windows.Forms.Label  'WILL CONTAIN CODE ENTERED
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPlace As System.Windows.Forms.Button
    Friend WithEvents txtIWIN As System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Try

            Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(CommanForm))
            Me.SuspendLayout()
            Me.BackColor = System.Drawing.Color.WhiteSmoke
            Me.ClientSize = New System.Drawing.Size(292, 273)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Name = "CommanForm"
            Me.ResumeLayout(False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class

Partial Class CommanForm
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CommanForm))
        Try
            Me.SuspendLayout()
            'CommanForm
            Me.ClientSize = New System.Drawing.Size(292, 273)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Name = "CommanForm"
            Me.ResumeLayout(False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Friend WithEvents gbDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblIWIN As System.Windows.Forms.Label
    Friend WithEvents lblOwnerID As System.Windows.Forms.Label
    Friend WithEvents lblMClientID As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPlace As System.Windows.Forms.Button
    Friend WithEvents QuavotraMclient As MyChart.QUAVOTRA
    Friend WithEvents QuavotraOwnerID As MyChart.QUAVOTRA
    Friend WithEvents txtIWIN As System.Windows.Forms.TextBox
End Class

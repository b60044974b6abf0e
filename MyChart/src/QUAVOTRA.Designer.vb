Partial Class QUAVOTRA
    Inherits System.Windows.Forms.TextBox

    Private components As System.ComponentModel.IContainer

    Friend WithEvents erpShowError As System.Windows.Forms.ErrorProvider
    Friend WithEvents erpShowRequired As System.Windows.Forms.ErrorProvider

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.erpShowError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erpShowRequired = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'erpShowRequired
        '
        CType(Me.erpShowError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpShowRequired, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
